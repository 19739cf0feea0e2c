<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PreviewDetails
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
        Dim lvi As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Create Dir", "SomeDirectoryName", "\GARDEVEL.Library.Strings\GARDEVEL.Library.Strings", "04/10/2009 15:00:00", "04/09/2009 15:00:00", "1,321,456", "2,123,123"}, -1)
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Directories", "0"}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Files", "0"}, -1)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Bytes", "0"}, -1)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PreviewDetails))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.laTgtBase = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.laSrcBase = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.laPairName = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lvActions = New System.Windows.Forms.ListView
        Me.chAction = New System.Windows.Forms.ColumnHeader
        Me.chName = New System.Windows.Forms.ColumnHeader
        Me.chPath = New System.Windows.Forms.ColumnHeader
        Me.chSrcModified = New System.Windows.Forms.ColumnHeader
        Me.chTgtModified = New System.Windows.Forms.ColumnHeader
        Me.chSrcSize = New System.Windows.Forms.ColumnHeader
        Me.chTgtSize = New System.Windows.Forms.ColumnHeader
        Me.cmdExecute = New System.Windows.Forms.Button
        Me.lvNoAction = New System.Windows.Forms.ListView
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmdCloseForm = New System.Windows.Forms.Button
        Me.lvFileResults = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lvDirResults = New System.Windows.Forms.ListView
        Me.chResName = New System.Windows.Forms.ColumnHeader
        Me.chFoundCount = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.chBytes = New System.Windows.Forms.ColumnHeader
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(804, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmdExecute)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvNoAction)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmdCloseForm)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvFileResults)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvDirResults)
        Me.SplitContainer1.Size = New System.Drawing.Size(804, 484)
        Me.SplitContainer1.SplitterDistance = 338
        Me.SplitContainer1.TabIndex = 9
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.laTgtBase)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer2.Panel1.Controls.Add(Me.laSrcBase)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer2.Panel1.Controls.Add(Me.laPairName)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.lvActions)
        Me.SplitContainer2.Size = New System.Drawing.Size(804, 338)
        Me.SplitContainer2.SplitterDistance = 32
        Me.SplitContainer2.TabIndex = 0
        '
        'laTgtBase
        '
        Me.laTgtBase.AutoEllipsis = True
        Me.laTgtBase.ForeColor = System.Drawing.Color.MidnightBlue
        Me.laTgtBase.Location = New System.Drawing.Point(570, 14)
        Me.laTgtBase.Name = "laTgtBase"
        Me.laTgtBase.Size = New System.Drawing.Size(222, 15)
        Me.laTgtBase.TabIndex = 5
        Me.laTgtBase.Text = "\\backuphost.example\Save\NetLibraries\"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label6.Location = New System.Drawing.Point(506, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Target Base:"
        '
        'laSrcBase
        '
        Me.laSrcBase.AutoEllipsis = True
        Me.laSrcBase.ForeColor = System.Drawing.Color.MidnightBlue
        Me.laSrcBase.Location = New System.Drawing.Point(278, 14)
        Me.laSrcBase.Name = "laSrcBase"
        Me.laSrcBase.Size = New System.Drawing.Size(222, 15)
        Me.laSrcBase.TabIndex = 3
        Me.laSrcBase.Text = "C:\NetLibraries\"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label3.Location = New System.Drawing.Point(210, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Source Base:"
        '
        'laPairName
        '
        Me.laPairName.AutoEllipsis = True
        Me.laPairName.ForeColor = System.Drawing.Color.MidnightBlue
        Me.laPairName.Location = New System.Drawing.Point(61, 14)
        Me.laPairName.Name = "laPairName"
        Me.laPairName.Size = New System.Drawing.Size(153, 15)
        Me.laPairName.TabIndex = 1
        Me.laPairName.Text = "NetLibrariesToBackupHost"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label1.Location = New System.Drawing.Point(5, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pair Name:"
        '
        'lvActions
        '
        Me.lvActions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chAction, Me.chName, Me.chPath, Me.chSrcModified, Me.chTgtModified, Me.chSrcSize, Me.chTgtSize})
        Me.lvActions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvActions.FullRowSelect = True
        Me.lvActions.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        lvi.Checked = True
        lvi.StateImageIndex = 1
        Me.lvActions.Items.AddRange(New System.Windows.Forms.ListViewItem() {lvi})
        Me.lvActions.Location = New System.Drawing.Point(0, 0)
        Me.lvActions.Name = "lvActions"
        Me.lvActions.Size = New System.Drawing.Size(804, 302)
        Me.lvActions.TabIndex = 1
        Me.lvActions.UseCompatibleStateImageBehavior = False
        Me.lvActions.View = System.Windows.Forms.View.Details
        '
        'chAction
        '
        Me.chAction.Text = "Action"
        Me.chAction.Width = 76
        '
        'chName
        '
        Me.chName.Text = "Name"
        Me.chName.Width = 104
        '
        'chPath
        '
        Me.chPath.Text = "Path"
        Me.chPath.Width = 236
        '
        'chSrcModified
        '
        Me.chSrcModified.Text = "Src Modified/Created"
        Me.chSrcModified.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chSrcModified.Width = 115
        '
        'chTgtModified
        '
        Me.chTgtModified.Text = "Tgt Modified/Created"
        Me.chTgtModified.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chTgtModified.Width = 117
        '
        'chSrcSize
        '
        Me.chSrcSize.Text = "Src Size"
        Me.chSrcSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chSrcSize.Width = 66
        '
        'chTgtSize
        '
        Me.chTgtSize.Text = "Tgt Size"
        Me.chTgtSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdExecute
        '
        Me.cmdExecute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExecute.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdExecute.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdExecute.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExecute.ForeColor = System.Drawing.Color.DarkBlue
        Me.cmdExecute.Location = New System.Drawing.Point(573, 112)
        Me.cmdExecute.Name = "cmdExecute"
        Me.cmdExecute.Size = New System.Drawing.Size(86, 23)
        Me.cmdExecute.TabIndex = 23
        Me.cmdExecute.Text = "Execute"
        Me.cmdExecute.UseVisualStyleBackColor = True
        '
        'lvNoAction
        '
        Me.lvNoAction.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvNoAction.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lvNoAction.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lvNoAction.FullRowSelect = True
        Me.lvNoAction.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvNoAction.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3})
        Me.lvNoAction.Location = New System.Drawing.Point(594, 29)
        Me.lvNoAction.MultiSelect = False
        Me.lvNoAction.Name = "lvNoAction"
        Me.lvNoAction.Scrollable = False
        Me.lvNoAction.Size = New System.Drawing.Size(161, 59)
        Me.lvNoAction.TabIndex = 22
        Me.lvNoAction.UseCompatibleStateImageBehavior = False
        Me.lvNoAction.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Elements"
        Me.ColumnHeader6.Width = 64
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Count"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 87
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label9.Location = New System.Drawing.Point(627, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(97, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Source Not Copied"
        '
        'cmdCloseForm
        '
        Me.cmdCloseForm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCloseForm.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdCloseForm.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCloseForm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCloseForm.ForeColor = System.Drawing.Color.DarkBlue
        Me.cmdCloseForm.Location = New System.Drawing.Point(695, 112)
        Me.cmdCloseForm.Name = "cmdCloseForm"
        Me.cmdCloseForm.Size = New System.Drawing.Size(86, 23)
        Me.cmdCloseForm.TabIndex = 19
        Me.cmdCloseForm.Text = "Close Form"
        Me.cmdCloseForm.UseVisualStyleBackColor = True
        '
        'lvFileResults
        '
        Me.lvFileResults.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvFileResults.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader5, Me.ColumnHeader3})
        Me.lvFileResults.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lvFileResults.FullRowSelect = True
        Me.lvFileResults.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvFileResults.Location = New System.Drawing.Point(274, 28)
        Me.lvFileResults.MultiSelect = False
        Me.lvFileResults.Name = "lvFileResults"
        Me.lvFileResults.Scrollable = False
        Me.lvFileResults.Size = New System.Drawing.Size(241, 104)
        Me.lvFileResults.TabIndex = 9
        Me.lvFileResults.UseCompatibleStateImageBehavior = False
        Me.lvFileResults.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Action"
        Me.ColumnHeader1.Width = 93
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Found"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 47
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.DisplayIndex = 3
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.DisplayIndex = 2
        Me.ColumnHeader3.Text = "Bytes Affected"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 90
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label8.Location = New System.Drawing.Point(356, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "File Operations"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label7.Location = New System.Drawing.Point(77, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(103, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Directory Operations"
        '
        'lvDirResults
        '
        Me.lvDirResults.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvDirResults.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chResName, Me.chFoundCount, Me.ColumnHeader4, Me.chBytes})
        Me.lvDirResults.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lvDirResults.FullRowSelect = True
        Me.lvDirResults.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvDirResults.Location = New System.Drawing.Point(8, 28)
        Me.lvDirResults.MultiSelect = False
        Me.lvDirResults.Name = "lvDirResults"
        Me.lvDirResults.Scrollable = False
        Me.lvDirResults.Size = New System.Drawing.Size(241, 104)
        Me.lvDirResults.TabIndex = 5
        Me.lvDirResults.UseCompatibleStateImageBehavior = False
        Me.lvDirResults.View = System.Windows.Forms.View.Details
        '
        'chResName
        '
        Me.chResName.Text = "Action"
        Me.chResName.Width = 93
        '
        'chFoundCount
        '
        Me.chFoundCount.Text = "Found"
        Me.chFoundCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chFoundCount.Width = 47
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.DisplayIndex = 3
        Me.ColumnHeader4.Width = 0
        '
        'chBytes
        '
        Me.chBytes.DisplayIndex = 2
        Me.chBytes.Text = "Bytes Affected"
        Me.chBytes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chBytes.Width = 90
        '
        'PreviewDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(804, 508)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "PreviewDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PreviewDetails"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents laPairName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lvActions As System.Windows.Forms.ListView
    Friend WithEvents chAction As System.Windows.Forms.ColumnHeader
    Friend WithEvents chName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents chSrcModified As System.Windows.Forms.ColumnHeader
    Friend WithEvents chTgtModified As System.Windows.Forms.ColumnHeader
    Friend WithEvents chSrcSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents laTgtBase As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents laSrcBase As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lvDirResults As System.Windows.Forms.ListView
    Friend WithEvents chResName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chFoundCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBytes As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvFileResults As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdCloseForm As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chTgtSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvNoAction As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdExecute As System.Windows.Forms.Button
End Class
