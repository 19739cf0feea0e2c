<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportPair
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportPair))
        Me.Label1 = New System.Windows.Forms.Label
        Me.lvPairs = New System.Windows.Forms.ListView
        Me.chName = New System.Windows.Forms.ColumnHeader
        Me.chSrc = New System.Windows.Forms.ColumnHeader
        Me.chTarget = New System.Windows.Forms.ColumnHeader
        Me.cmdImport = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.laFileInfo = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(607, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select FolderPairs to Import"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lvPairs
        '
        Me.lvPairs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName, Me.chSrc, Me.chTarget})
        Me.lvPairs.Dock = System.Windows.Forms.DockStyle.Top
        Me.lvPairs.FullRowSelect = True
        Me.lvPairs.GridLines = True
        Me.lvPairs.Location = New System.Drawing.Point(0, 18)
        Me.lvPairs.Name = "lvPairs"
        Me.lvPairs.Size = New System.Drawing.Size(607, 257)
        Me.lvPairs.TabIndex = 1
        Me.lvPairs.UseCompatibleStateImageBehavior = False
        Me.lvPairs.View = System.Windows.Forms.View.Details
        '
        'chName
        '
        Me.chName.Text = "Pair Name"
        Me.chName.Width = 64
        '
        'chSrc
        '
        Me.chSrc.Text = "Source Directory"
        Me.chSrc.Width = 224
        '
        'chTarget
        '
        Me.chTarget.Text = "Target Directory"
        Me.chTarget.Width = 225
        '
        'cmdImport
        '
        Me.cmdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImport.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdImport.Location = New System.Drawing.Point(514, 318)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(75, 23)
        Me.cmdImport.TabIndex = 2
        Me.cmdImport.Text = "Import"
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdCancel.Location = New System.Drawing.Point(359, 318)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'laFileInfo
        '
        Me.laFileInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.laFileInfo.ForeColor = System.Drawing.Color.RoyalBlue
        Me.laFileInfo.Location = New System.Drawing.Point(0, 275)
        Me.laFileInfo.Name = "laFileInfo"
        Me.laFileInfo.Size = New System.Drawing.Size(607, 18)
        Me.laFileInfo.TabIndex = 4
        Me.laFileInfo.Text = "None to Display"
        Me.laFileInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmImportPair
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(607, 348)
        Me.Controls.Add(Me.laFileInfo)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.lvPairs)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmImportPair"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import FolderPair"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lvPairs As System.Windows.Forms.ListView
    Friend WithEvents chName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chSrc As System.Windows.Forms.ColumnHeader
    Friend WithEvents chTarget As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents laFileInfo As System.Windows.Forms.Label
End Class
