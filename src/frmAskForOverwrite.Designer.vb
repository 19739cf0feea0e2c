<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAskForOverwrite
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdYes = New System.Windows.Forms.Button()
        Me.cmdYesForAll = New System.Windows.Forms.Button()
        Me.cmdNo = New System.Windows.Forms.Button()
        Me.cmdNoToAll = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.laTgtFile = New System.Windows.Forms.Label()
        Me.laTgtModified = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.laSrcFile = New System.Windows.Forms.Label()
        Me.laSrcModified = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdYes
        '
        Me.cmdYes.Location = New System.Drawing.Point(199, 200)
        Me.cmdYes.Name = "cmdYes"
        Me.cmdYes.Size = New System.Drawing.Size(75, 23)
        Me.cmdYes.TabIndex = 1
        Me.cmdYes.Text = "Yes"
        Me.cmdYes.UseVisualStyleBackColor = True
        '
        'cmdYesForAll
        '
        Me.cmdYesForAll.Location = New System.Drawing.Point(80, 200)
        Me.cmdYesForAll.Name = "cmdYesForAll"
        Me.cmdYesForAll.Size = New System.Drawing.Size(94, 23)
        Me.cmdYesForAll.TabIndex = 2
        Me.cmdYesForAll.Text = "Yes for All"
        Me.cmdYesForAll.UseVisualStyleBackColor = True
        '
        'cmdNo
        '
        Me.cmdNo.Location = New System.Drawing.Point(434, 200)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.Size = New System.Drawing.Size(75, 23)
        Me.cmdNo.TabIndex = 0
        Me.cmdNo.Text = "No"
        Me.cmdNo.UseVisualStyleBackColor = True
        '
        'cmdNoToAll
        '
        Me.cmdNoToAll.Location = New System.Drawing.Point(318, 200)
        Me.cmdNoToAll.Name = "cmdNoToAll"
        Me.cmdNoToAll.Size = New System.Drawing.Size(94, 23)
        Me.cmdNoToAll.TabIndex = 3
        Me.cmdNoToAll.Text = "No for All"
        Me.cmdNoToAll.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(240, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "The File"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'laTgtFile
        '
        Me.laTgtFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laTgtFile.Location = New System.Drawing.Point(12, 39)
        Me.laTgtFile.Name = "laTgtFile"
        Me.laTgtFile.Size = New System.Drawing.Size(565, 16)
        Me.laTgtFile.TabIndex = 5
        Me.laTgtFile.Text = "Newer Target"
        Me.laTgtFile.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'laTgtModified
        '
        Me.laTgtModified.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laTgtModified.Location = New System.Drawing.Point(12, 63)
        Me.laTgtModified.Name = "laTgtModified"
        Me.laTgtModified.Size = New System.Drawing.Size(565, 16)
        Me.laTgtModified.TabIndex = 6
        Me.laTgtModified.Text = "Last Modified: 04/09/2009 10:44 PM"
        Me.laTgtModified.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(565, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "is More Recent than"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'laSrcFile
        '
        Me.laSrcFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laSrcFile.Location = New System.Drawing.Point(12, 110)
        Me.laSrcFile.Name = "laSrcFile"
        Me.laSrcFile.Size = New System.Drawing.Size(565, 16)
        Me.laSrcFile.TabIndex = 8
        Me.laSrcFile.Text = "Older Source"
        Me.laSrcFile.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'laSrcModified
        '
        Me.laSrcModified.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laSrcModified.Location = New System.Drawing.Point(12, 135)
        Me.laSrcModified.Name = "laSrcModified"
        Me.laSrcModified.Size = New System.Drawing.Size(565, 16)
        Me.laSrcModified.TabIndex = 9
        Me.laSrcModified.Text = "Last Modified: 04/08/2009 11:32 PM"
        Me.laSrcModified.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 163)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(565, 16)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Do you wish to Overwrite the Newer file with the Older File?"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmAskForOverwrite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(589, 239)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.laSrcModified)
        Me.Controls.Add(Me.laSrcFile)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.laTgtModified)
        Me.Controls.Add(Me.laTgtFile)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdNoToAll)
        Me.Controls.Add(Me.cmdNo)
        Me.Controls.Add(Me.cmdYesForAll)
        Me.Controls.Add(Me.cmdYes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmAskForOverwrite"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Overwrite Newer File?"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdYes As System.Windows.Forms.Button
    Friend WithEvents cmdYesForAll As System.Windows.Forms.Button
    Friend WithEvents cmdNo As System.Windows.Forms.Button
    Friend WithEvents cmdNoToAll As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents laTgtFile As System.Windows.Forms.Label
    Friend WithEvents laTgtModified As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents laSrcFile As System.Windows.Forms.Label
    Friend WithEvents laSrcModified As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
