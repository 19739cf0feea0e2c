<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Source")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"  Directories", ""}, -1)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"  Files", ""}, -1)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"  Bytes", ""}, -1)
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Target")
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"  Directories", ""}, -1)
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"  Files", ""}, -1)
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"  Bytes", ""}, -1)
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"  To Overwrite", "20,123", "20,123", "100,123,123"}, -1)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportAllPairsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportPairsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GlobalDirExcludesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GlobalFileExcludesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditGlobalDirIgnoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditGlobalFileIgnoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LogOptionsViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewCurrentLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LogOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowTreesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveStatsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tsslLeft = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslMiddle = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslRight = New System.Windows.Forms.ToolStripStatusLabel
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.laButton0 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.pnlRight = New System.Windows.Forms.Panel
        Me.pnlProcess = New System.Windows.Forms.Panel
        Me.cmdProcDetails = New System.Windows.Forms.Button
        Me.lvStats = New System.Windows.Forms.ListView
        Me.chStatName = New System.Windows.Forms.ColumnHeader
        Me.chStatCount = New System.Windows.Forms.ColumnHeader
        Me.grpbOptions = New System.Windows.Forms.GroupBox
        Me.laUseGlobalIgnore = New System.Windows.Forms.Label
        Me.laDeleteExcluded = New System.Windows.Forms.Label
        Me.laHasFileIgnore = New System.Windows.Forms.Label
        Me.laHasDirIgnore = New System.Windows.Forms.Label
        Me.laHasFileExcl = New System.Windows.Forms.Label
        Me.laHasDirExcl = New System.Windows.Forms.Label
        Me.laUseGlobalOpt = New System.Windows.Forms.Label
        Me.laOverOpt = New System.Windows.Forms.Label
        Me.laPairName = New System.Windows.Forms.Label
        Me.laProcStatus = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.laProcTarget = New System.Windows.Forms.Label
        Me.laProcSource = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lvResults = New System.Windows.Forms.ListView
        Me.chResName = New System.Windows.Forms.ColumnHeader
        Me.chFoundCount = New System.Windows.Forms.ColumnHeader
        Me.chDoneCount = New System.Windows.Forms.ColumnHeader
        Me.chBytes = New System.Windows.Forms.ColumnHeader
        Me.laProcCaption = New System.Windows.Forms.Label
        Me.cmdProcCancel = New System.Windows.Forms.Button
        Me.cmdProcPreview = New System.Windows.Forms.Button
        Me.cmdProcExecute = New System.Windows.Forms.Button
        Me.pnlNewPair = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkbUseGlobalIgnores = New System.Windows.Forms.CheckBox
        Me.cmdEditFileIgnoreList = New System.Windows.Forms.Button
        Me.cmdEditDirIgnoreList = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkbDeleteExcludes = New System.Windows.Forms.CheckBox
        Me.cmdAddEditFileExc = New System.Windows.Forms.Button
        Me.cmdEditDirExcl = New System.Windows.Forms.Button
        Me.chkUseGlobalExcludes = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbAlwaysOverwrite = New System.Windows.Forms.RadioButton
        Me.rbNeverOverwrite = New System.Windows.Forms.RadioButton
        Me.rbAsk = New System.Windows.Forms.RadioButton
        Me.cmdFolderPairCancel = New System.Windows.Forms.Button
        Me.cmdNewPairOK = New System.Windows.Forms.Button
        Me.txtNewPairName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.laBrowseforTarget = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtTarget = New System.Windows.Forms.TextBox
        Me.laBrowseForSource = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSource = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ctxmPairButtons = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxPairButtonProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxPairButtonDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxPairButtonRename = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxPairButtonShowOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.fldbLeft = New System.Windows.Forms.FolderBrowserDialog
        Me.fldbRight = New System.Windows.Forms.FolderBrowserDialog
        Me.bgwSource = New System.ComponentModel.BackgroundWorker
        Me.bgwTarget = New System.ComponentModel.BackgroundWorker
        Me.ofdOpenImportList = New System.Windows.Forms.OpenFileDialog
        Me.ofdOpenPairFile = New System.Windows.Forms.OpenFileDialog
        Me.sfdPreviewStats = New System.Windows.Forms.SaveFileDialog
        Me.sfdSavePairs = New System.Windows.Forms.SaveFileDialog
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        Me.pnlProcess.SuspendLayout()
        Me.grpbOptions.SuspendLayout()
        Me.pnlNewPair.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ctxmPairButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(815, 25)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.ToolsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(815, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportAllPairsToolStripMenuItem, Me.ImportPairsToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'ExportAllPairsToolStripMenuItem
        '
        Me.ExportAllPairsToolStripMenuItem.Name = "ExportAllPairsToolStripMenuItem"
        Me.ExportAllPairsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.ExportAllPairsToolStripMenuItem.Text = "&Export All Pairs"
        '
        'ImportPairsToolStripMenuItem
        '
        Me.ImportPairsToolStripMenuItem.Name = "ImportPairsToolStripMenuItem"
        Me.ImportPairsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.ImportPairsToolStripMenuItem.Text = "&Import Pairs"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GlobalDirExcludesToolStripMenuItem, Me.GlobalFileExcludesToolStripMenuItem, Me.EditGlobalDirIgnoresToolStripMenuItem, Me.EditGlobalFileIgnoresToolStripMenuItem, Me.LogOptionsViewToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'GlobalDirExcludesToolStripMenuItem
        '
        Me.GlobalDirExcludesToolStripMenuItem.Name = "GlobalDirExcludesToolStripMenuItem"
        Me.GlobalDirExcludesToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.GlobalDirExcludesToolStripMenuItem.Text = "Edit Global &Dir Excludes"
        '
        'GlobalFileExcludesToolStripMenuItem
        '
        Me.GlobalFileExcludesToolStripMenuItem.Name = "GlobalFileExcludesToolStripMenuItem"
        Me.GlobalFileExcludesToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.GlobalFileExcludesToolStripMenuItem.Text = "Edit Global &File Excludes"
        '
        'EditGlobalDirIgnoresToolStripMenuItem
        '
        Me.EditGlobalDirIgnoresToolStripMenuItem.Name = "EditGlobalDirIgnoresToolStripMenuItem"
        Me.EditGlobalDirIgnoresToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.EditGlobalDirIgnoresToolStripMenuItem.Text = "Edit Global Dir Ignores"
        '
        'EditGlobalFileIgnoresToolStripMenuItem
        '
        Me.EditGlobalFileIgnoresToolStripMenuItem.Name = "EditGlobalFileIgnoresToolStripMenuItem"
        Me.EditGlobalFileIgnoresToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.EditGlobalFileIgnoresToolStripMenuItem.Text = "Edit Global File Ignores"
        '
        'LogOptionsViewToolStripMenuItem
        '
        Me.LogOptionsViewToolStripMenuItem.Name = "LogOptionsViewToolStripMenuItem"
        Me.LogOptionsViewToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.LogOptionsViewToolStripMenuItem.Text = "Log Options/View"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewCurrentLogToolStripMenuItem, Me.LogOptionsToolStripMenuItem, Me.ShowTreesToolStripMenuItem, Me.SaveStatsToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'ViewCurrentLogToolStripMenuItem
        '
        Me.ViewCurrentLogToolStripMenuItem.Name = "ViewCurrentLogToolStripMenuItem"
        Me.ViewCurrentLogToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.ViewCurrentLogToolStripMenuItem.Text = "&View Current Log"
        '
        'LogOptionsToolStripMenuItem
        '
        Me.LogOptionsToolStripMenuItem.Name = "LogOptionsToolStripMenuItem"
        Me.LogOptionsToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.LogOptionsToolStripMenuItem.Text = "&Log View/Options"
        '
        'ShowTreesToolStripMenuItem
        '
        Me.ShowTreesToolStripMenuItem.Name = "ShowTreesToolStripMenuItem"
        Me.ShowTreesToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.ShowTreesToolStripMenuItem.Text = "&Show Trees"
        '
        'SaveStatsToolStripMenuItem
        '
        Me.SaveStatsToolStripMenuItem.Name = "SaveStatsToolStripMenuItem"
        Me.SaveStatsToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.SaveStatsToolStripMenuItem.Text = "Save/View Stats"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslLeft, Me.tsslMiddle, Me.tsslRight})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 425)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(815, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsslLeft
        '
        Me.tsslLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsslLeft.Name = "tsslLeft"
        Me.tsslLeft.Size = New System.Drawing.Size(38, 17)
        Me.tsslLeft.Text = "Ready"
        '
        'tsslMiddle
        '
        Me.tsslMiddle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsslMiddle.Name = "tsslMiddle"
        Me.tsslMiddle.Size = New System.Drawing.Size(762, 17)
        Me.tsslMiddle.Spring = True
        '
        'tsslRight
        '
        Me.tsslRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsslRight.Name = "tsslRight"
        Me.tsslRight.Size = New System.Drawing.Size(0, 17)
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.SystemColors.Window
        Me.pnlLeft.Controls.Add(Me.pnlButtons)
        Me.pnlLeft.Controls.Add(Me.Panel1)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 49)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(144, 376)
        Me.pnlLeft.TabIndex = 8
        '
        'pnlButtons
        '
        Me.pnlButtons.AutoScroll = True
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlButtons.Location = New System.Drawing.Point(0, 53)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(144, 320)
        Me.pnlButtons.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.laButton0)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(144, 53)
        Me.Panel1.TabIndex = 2
        '
        'laButton0
        '
        Me.laButton0.AutoSize = True
        Me.laButton0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laButton0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.laButton0.Location = New System.Drawing.Point(12, 33)
        Me.laButton0.Name = "laButton0"
        Me.laButton0.Size = New System.Drawing.Size(116, 13)
        Me.laButton0.TabIndex = 4
        Me.laButton0.Text = "Create New Folder Pair"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Folder Pairs"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(144, 49)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 376)
        Me.Splitter1.TabIndex = 9
        Me.Splitter1.TabStop = False
        '
        'pnlRight
        '
        Me.pnlRight.BackColor = System.Drawing.SystemColors.Window
        Me.pnlRight.Controls.Add(Me.pnlProcess)
        Me.pnlRight.Controls.Add(Me.pnlNewPair)
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRight.Location = New System.Drawing.Point(147, 49)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(668, 376)
        Me.pnlRight.TabIndex = 10
        '
        'pnlProcess
        '
        Me.pnlProcess.Controls.Add(Me.cmdProcDetails)
        Me.pnlProcess.Controls.Add(Me.lvStats)
        Me.pnlProcess.Controls.Add(Me.grpbOptions)
        Me.pnlProcess.Controls.Add(Me.laPairName)
        Me.pnlProcess.Controls.Add(Me.laProcStatus)
        Me.pnlProcess.Controls.Add(Me.Label10)
        Me.pnlProcess.Controls.Add(Me.laProcTarget)
        Me.pnlProcess.Controls.Add(Me.laProcSource)
        Me.pnlProcess.Controls.Add(Me.Label8)
        Me.pnlProcess.Controls.Add(Me.Label7)
        Me.pnlProcess.Controls.Add(Me.lvResults)
        Me.pnlProcess.Controls.Add(Me.laProcCaption)
        Me.pnlProcess.Controls.Add(Me.cmdProcCancel)
        Me.pnlProcess.Controls.Add(Me.cmdProcPreview)
        Me.pnlProcess.Controls.Add(Me.cmdProcExecute)
        Me.pnlProcess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProcess.Location = New System.Drawing.Point(0, 0)
        Me.pnlProcess.Name = "pnlProcess"
        Me.pnlProcess.Size = New System.Drawing.Size(668, 376)
        Me.pnlProcess.TabIndex = 1
        '
        'cmdProcDetails
        '
        Me.cmdProcDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdProcDetails.Enabled = False
        Me.cmdProcDetails.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdProcDetails.Location = New System.Drawing.Point(383, 341)
        Me.cmdProcDetails.Name = "cmdProcDetails"
        Me.cmdProcDetails.Size = New System.Drawing.Size(62, 23)
        Me.cmdProcDetails.TabIndex = 14
        Me.cmdProcDetails.Text = "Details"
        Me.cmdProcDetails.UseVisualStyleBackColor = True
        '
        'lvStats
        '
        Me.lvStats.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvStats.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chStatName, Me.chStatCount})
        Me.lvStats.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lvStats.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvStats.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9})
        Me.lvStats.Location = New System.Drawing.Point(495, 143)
        Me.lvStats.Name = "lvStats"
        Me.lvStats.Scrollable = False
        Me.lvStats.Size = New System.Drawing.Size(156, 153)
        Me.lvStats.TabIndex = 13
        Me.lvStats.UseCompatibleStateImageBehavior = False
        Me.lvStats.View = System.Windows.Forms.View.Details
        Me.lvStats.Visible = False
        '
        'chStatName
        '
        Me.chStatName.Text = "StatName"
        Me.chStatName.Width = 69
        '
        'chStatCount
        '
        Me.chStatCount.Text = "Count"
        Me.chStatCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chStatCount.Width = 84
        '
        'grpbOptions
        '
        Me.grpbOptions.Controls.Add(Me.laUseGlobalIgnore)
        Me.grpbOptions.Controls.Add(Me.laDeleteExcluded)
        Me.grpbOptions.Controls.Add(Me.laHasFileIgnore)
        Me.grpbOptions.Controls.Add(Me.laHasDirIgnore)
        Me.grpbOptions.Controls.Add(Me.laHasFileExcl)
        Me.grpbOptions.Controls.Add(Me.laHasDirExcl)
        Me.grpbOptions.Controls.Add(Me.laUseGlobalOpt)
        Me.grpbOptions.Controls.Add(Me.laOverOpt)
        Me.grpbOptions.Location = New System.Drawing.Point(302, 138)
        Me.grpbOptions.Name = "grpbOptions"
        Me.grpbOptions.Size = New System.Drawing.Size(180, 187)
        Me.grpbOptions.TabIndex = 12
        Me.grpbOptions.TabStop = False
        Me.grpbOptions.Text = "Option Settings  - Click to Change"
        '
        'laUseGlobalIgnore
        '
        Me.laUseGlobalIgnore.AutoSize = True
        Me.laUseGlobalIgnore.ForeColor = System.Drawing.Color.MidnightBlue
        Me.laUseGlobalIgnore.Location = New System.Drawing.Point(14, 56)
        Me.laUseGlobalIgnore.Name = "laUseGlobalIgnore"
        Me.laUseGlobalIgnore.Size = New System.Drawing.Size(131, 13)
        Me.laUseGlobalIgnore.TabIndex = 20
        Me.laUseGlobalIgnore.Text = "Apply Global Ignores - Yes"
        '
        'laDeleteExcluded
        '
        Me.laDeleteExcluded.AutoSize = True
        Me.laDeleteExcluded.ForeColor = System.Drawing.Color.MidnightBlue
        Me.laDeleteExcluded.Location = New System.Drawing.Point(14, 74)
        Me.laDeleteExcluded.Name = "laDeleteExcluded"
        Me.laDeleteExcluded.Size = New System.Drawing.Size(112, 13)
        Me.laDeleteExcluded.TabIndex = 19
        Me.laDeleteExcluded.Text = "Delete Excluded - Yes"
        '
        'laHasFileIgnore
        '
        Me.laHasFileIgnore.AutoSize = True
        Me.laHasFileIgnore.ForeColor = System.Drawing.Color.MidnightBlue
        Me.laHasFileIgnore.Location = New System.Drawing.Point(14, 163)
        Me.laHasFileIgnore.Name = "laHasFileIgnore"
        Me.laHasFileIgnore.Size = New System.Drawing.Size(124, 13)
        Me.laHasFileIgnore.TabIndex = 17
        Me.laHasFileIgnore.Text = "Has File Ignore List - Yes"
        '
        'laHasDirIgnore
        '
        Me.laHasDirIgnore.AutoSize = True
        Me.laHasDirIgnore.ForeColor = System.Drawing.Color.MidnightBlue
        Me.laHasDirIgnore.Location = New System.Drawing.Point(14, 119)
        Me.laHasDirIgnore.Name = "laHasDirIgnore"
        Me.laHasDirIgnore.Size = New System.Drawing.Size(121, 13)
        Me.laHasDirIgnore.TabIndex = 16
        Me.laHasDirIgnore.Text = "Has Dir Ignore List - Yes"
        '
        'laHasFileExcl
        '
        Me.laHasFileExcl.AutoSize = True
        Me.laHasFileExcl.ForeColor = System.Drawing.Color.MidnightBlue
        Me.laHasFileExcl.Location = New System.Drawing.Point(14, 145)
        Me.laHasFileExcl.Name = "laHasFileExcl"
        Me.laHasFileExcl.Size = New System.Drawing.Size(132, 13)
        Me.laHasFileExcl.TabIndex = 15
        Me.laHasFileExcl.Text = "Has File Exclude List - Yes"
        '
        'laHasDirExcl
        '
        Me.laHasDirExcl.AutoSize = True
        Me.laHasDirExcl.ForeColor = System.Drawing.Color.MidnightBlue
        Me.laHasDirExcl.Location = New System.Drawing.Point(14, 101)
        Me.laHasDirExcl.Name = "laHasDirExcl"
        Me.laHasDirExcl.Size = New System.Drawing.Size(129, 13)
        Me.laHasDirExcl.TabIndex = 14
        Me.laHasDirExcl.Text = "Has Dir Exclude List - Yes"
        '
        'laUseGlobalOpt
        '
        Me.laUseGlobalOpt.AutoSize = True
        Me.laUseGlobalOpt.ForeColor = System.Drawing.Color.MidnightBlue
        Me.laUseGlobalOpt.Location = New System.Drawing.Point(14, 38)
        Me.laUseGlobalOpt.Name = "laUseGlobalOpt"
        Me.laUseGlobalOpt.Size = New System.Drawing.Size(139, 13)
        Me.laUseGlobalOpt.TabIndex = 13
        Me.laUseGlobalOpt.Text = "Apply Global Excludes - Yes"
        '
        'laOverOpt
        '
        Me.laOverOpt.AutoSize = True
        Me.laOverOpt.ForeColor = System.Drawing.Color.MidnightBlue
        Me.laOverOpt.Location = New System.Drawing.Point(14, 20)
        Me.laOverOpt.Name = "laOverOpt"
        Me.laOverOpt.Size = New System.Drawing.Size(130, 13)
        Me.laOverOpt.TabIndex = 12
        Me.laOverOpt.Text = "Overwrite Setting - Always"
        '
        'laPairName
        '
        Me.laPairName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laPairName.ForeColor = System.Drawing.Color.RoyalBlue
        Me.laPairName.Location = New System.Drawing.Point(73, 37)
        Me.laPairName.Name = "laPairName"
        Me.laPairName.Size = New System.Drawing.Size(409, 16)
        Me.laPairName.TabIndex = 11
        Me.laPairName.Text = "Folder Pair"
        Me.laPairName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'laProcStatus
        '
        Me.laProcStatus.AutoSize = True
        Me.laProcStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laProcStatus.ForeColor = System.Drawing.Color.RoyalBlue
        Me.laProcStatus.Location = New System.Drawing.Point(85, 109)
        Me.laProcStatus.Name = "laProcStatus"
        Me.laProcStatus.Size = New System.Drawing.Size(45, 15)
        Me.laProcStatus.TabIndex = 10
        Me.laProcStatus.Text = "Label9"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label10.Location = New System.Drawing.Point(26, 109)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 15)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Status:"
        '
        'laProcTarget
        '
        Me.laProcTarget.AutoSize = True
        Me.laProcTarget.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laProcTarget.ForeColor = System.Drawing.Color.RoyalBlue
        Me.laProcTarget.Location = New System.Drawing.Point(85, 87)
        Me.laProcTarget.Name = "laProcTarget"
        Me.laProcTarget.Size = New System.Drawing.Size(77, 15)
        Me.laProcTarget.TabIndex = 8
        Me.laProcTarget.Text = "laProcTarget"
        '
        'laProcSource
        '
        Me.laProcSource.AutoSize = True
        Me.laProcSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laProcSource.ForeColor = System.Drawing.Color.RoyalBlue
        Me.laProcSource.Location = New System.Drawing.Point(85, 66)
        Me.laProcSource.Name = "laProcSource"
        Me.laProcSource.Size = New System.Drawing.Size(81, 15)
        Me.laProcSource.TabIndex = 7
        Me.laProcSource.Text = "laProcSource"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label8.Location = New System.Drawing.Point(26, 87)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 15)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Target: "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label7.Location = New System.Drawing.Point(27, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 15)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Source: "
        '
        'lvResults
        '
        Me.lvResults.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chResName, Me.chFoundCount, Me.chDoneCount, Me.chBytes})
        Me.lvResults.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lvResults.FullRowSelect = True
        Me.lvResults.GridLines = True
        Me.lvResults.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvResults.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem10})
        Me.lvResults.Location = New System.Drawing.Point(3, 138)
        Me.lvResults.MultiSelect = False
        Me.lvResults.Name = "lvResults"
        Me.lvResults.Size = New System.Drawing.Size(283, 227)
        Me.lvResults.TabIndex = 4
        Me.lvResults.UseCompatibleStateImageBehavior = False
        Me.lvResults.View = System.Windows.Forms.View.Details
        '
        'chResName
        '
        Me.chResName.Text = "Action"
        Me.chResName.Width = 77
        '
        'chFoundCount
        '
        Me.chFoundCount.Text = "Found"
        Me.chFoundCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chFoundCount.Width = 52
        '
        'chDoneCount
        '
        Me.chDoneCount.Text = "Done"
        Me.chDoneCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chDoneCount.Width = 51
        '
        'chBytes
        '
        Me.chBytes.Text = "Bytes"
        Me.chBytes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chBytes.Width = 73
        '
        'laProcCaption
        '
        Me.laProcCaption.AutoSize = True
        Me.laProcCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laProcCaption.ForeColor = System.Drawing.Color.RoyalBlue
        Me.laProcCaption.Location = New System.Drawing.Point(73, 16)
        Me.laProcCaption.Name = "laProcCaption"
        Me.laProcCaption.Size = New System.Drawing.Size(409, 16)
        Me.laProcCaption.TabIndex = 3
        Me.laProcCaption.Text = "Create a Mirror Image of the Source Directory in the Target Directory"
        '
        'cmdProcCancel
        '
        Me.cmdProcCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdProcCancel.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdProcCancel.Location = New System.Drawing.Point(572, 341)
        Me.cmdProcCancel.Name = "cmdProcCancel"
        Me.cmdProcCancel.Size = New System.Drawing.Size(62, 23)
        Me.cmdProcCancel.TabIndex = 2
        Me.cmdProcCancel.Text = "Cancel"
        Me.cmdProcCancel.UseVisualStyleBackColor = True
        '
        'cmdProcPreview
        '
        Me.cmdProcPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdProcPreview.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdProcPreview.Location = New System.Drawing.Point(306, 341)
        Me.cmdProcPreview.Name = "cmdProcPreview"
        Me.cmdProcPreview.Size = New System.Drawing.Size(62, 23)
        Me.cmdProcPreview.TabIndex = 1
        Me.cmdProcPreview.Text = "Preview"
        Me.cmdProcPreview.UseVisualStyleBackColor = True
        '
        'cmdProcExecute
        '
        Me.cmdProcExecute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdProcExecute.Enabled = False
        Me.cmdProcExecute.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdProcExecute.Location = New System.Drawing.Point(495, 341)
        Me.cmdProcExecute.Name = "cmdProcExecute"
        Me.cmdProcExecute.Size = New System.Drawing.Size(62, 23)
        Me.cmdProcExecute.TabIndex = 0
        Me.cmdProcExecute.Text = "Execute"
        Me.cmdProcExecute.UseVisualStyleBackColor = True
        '
        'pnlNewPair
        '
        Me.pnlNewPair.Controls.Add(Me.GroupBox3)
        Me.pnlNewPair.Controls.Add(Me.GroupBox2)
        Me.pnlNewPair.Controls.Add(Me.GroupBox1)
        Me.pnlNewPair.Controls.Add(Me.cmdFolderPairCancel)
        Me.pnlNewPair.Controls.Add(Me.cmdNewPairOK)
        Me.pnlNewPair.Controls.Add(Me.txtNewPairName)
        Me.pnlNewPair.Controls.Add(Me.Label4)
        Me.pnlNewPair.Controls.Add(Me.laBrowseforTarget)
        Me.pnlNewPair.Controls.Add(Me.Label6)
        Me.pnlNewPair.Controls.Add(Me.txtTarget)
        Me.pnlNewPair.Controls.Add(Me.laBrowseForSource)
        Me.pnlNewPair.Controls.Add(Me.Label3)
        Me.pnlNewPair.Controls.Add(Me.txtSource)
        Me.pnlNewPair.Controls.Add(Me.Label2)
        Me.pnlNewPair.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNewPair.Location = New System.Drawing.Point(0, 0)
        Me.pnlNewPair.Name = "pnlNewPair"
        Me.pnlNewPair.Size = New System.Drawing.Size(668, 376)
        Me.pnlNewPair.TabIndex = 0
        Me.pnlNewPair.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkbUseGlobalIgnores)
        Me.GroupBox3.Controls.Add(Me.cmdEditFileIgnoreList)
        Me.GroupBox3.Controls.Add(Me.cmdEditDirIgnoreList)
        Me.GroupBox3.Location = New System.Drawing.Point(371, 180)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(157, 100)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ignore in Target"
        Me.ToolTip1.SetToolTip(Me.GroupBox3, "Set Lists of Files and Directories to Ignore in Target")
        '
        'chkbUseGlobalIgnores
        '
        Me.chkbUseGlobalIgnores.AutoSize = True
        Me.chkbUseGlobalIgnores.ForeColor = System.Drawing.Color.MidnightBlue
        Me.chkbUseGlobalIgnores.Location = New System.Drawing.Point(6, 70)
        Me.chkbUseGlobalIgnores.Name = "chkbUseGlobalIgnores"
        Me.chkbUseGlobalIgnores.Size = New System.Drawing.Size(116, 17)
        Me.chkbUseGlobalIgnores.TabIndex = 16
        Me.chkbUseGlobalIgnores.Text = "Use Global Ignores"
        Me.ToolTip1.SetToolTip(Me.chkbUseGlobalIgnores, "Check to use Global Exclusions along with Pair specif ic Exclusions")
        Me.chkbUseGlobalIgnores.UseVisualStyleBackColor = True
        '
        'cmdEditFileIgnoreList
        '
        Me.cmdEditFileIgnoreList.FlatAppearance.BorderSize = 0
        Me.cmdEditFileIgnoreList.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdEditFileIgnoreList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEditFileIgnoreList.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdEditFileIgnoreList.Location = New System.Drawing.Point(5, 43)
        Me.cmdEditFileIgnoreList.Name = "cmdEditFileIgnoreList"
        Me.cmdEditFileIgnoreList.Size = New System.Drawing.Size(148, 23)
        Me.cmdEditFileIgnoreList.TabIndex = 15
        Me.cmdEditFileIgnoreList.Text = "Add/Edit Ignore File"
        Me.cmdEditFileIgnoreList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.cmdEditFileIgnoreList, "Modify File Ignore list.")
        Me.cmdEditFileIgnoreList.UseVisualStyleBackColor = True
        '
        'cmdEditDirIgnoreList
        '
        Me.cmdEditDirIgnoreList.FlatAppearance.BorderSize = 0
        Me.cmdEditDirIgnoreList.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdEditDirIgnoreList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEditDirIgnoreList.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdEditDirIgnoreList.Location = New System.Drawing.Point(5, 18)
        Me.cmdEditDirIgnoreList.Name = "cmdEditDirIgnoreList"
        Me.cmdEditDirIgnoreList.Size = New System.Drawing.Size(148, 23)
        Me.cmdEditDirIgnoreList.TabIndex = 14
        Me.cmdEditDirIgnoreList.Text = "Add/Edit Ignore Directory"
        Me.cmdEditDirIgnoreList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.cmdEditDirIgnoreList, "Modify Directory Directory Ignore list.")
        Me.cmdEditDirIgnoreList.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkbDeleteExcludes)
        Me.GroupBox2.Controls.Add(Me.cmdAddEditFileExc)
        Me.GroupBox2.Controls.Add(Me.cmdEditDirExcl)
        Me.GroupBox2.Controls.Add(Me.chkUseGlobalExcludes)
        Me.GroupBox2.Location = New System.Drawing.Point(198, 180)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(157, 118)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Exclude From Target"
        Me.ToolTip1.SetToolTip(Me.GroupBox2, "Modify Lists of Files and Directories to Exclude from Target")
        '
        'chkbDeleteExcludes
        '
        Me.chkbDeleteExcludes.AutoSize = True
        Me.chkbDeleteExcludes.Checked = True
        Me.chkbDeleteExcludes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkbDeleteExcludes.ForeColor = System.Drawing.Color.MidnightBlue
        Me.chkbDeleteExcludes.Location = New System.Drawing.Point(6, 93)
        Me.chkbDeleteExcludes.Name = "chkbDeleteExcludes"
        Me.chkbDeleteExcludes.Size = New System.Drawing.Size(104, 17)
        Me.chkbDeleteExcludes.TabIndex = 16
        Me.chkbDeleteExcludes.Text = "Delete Excluded"
        Me.ToolTip1.SetToolTip(Me.chkbDeleteExcludes, "Check to use Global Exclusions along with Pair specif ic Exclusions")
        Me.chkbDeleteExcludes.UseVisualStyleBackColor = True
        '
        'cmdAddEditFileExc
        '
        Me.cmdAddEditFileExc.FlatAppearance.BorderSize = 0
        Me.cmdAddEditFileExc.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdAddEditFileExc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddEditFileExc.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdAddEditFileExc.Location = New System.Drawing.Point(6, 43)
        Me.cmdAddEditFileExc.Name = "cmdAddEditFileExc"
        Me.cmdAddEditFileExc.Size = New System.Drawing.Size(148, 23)
        Me.cmdAddEditFileExc.TabIndex = 15
        Me.cmdAddEditFileExc.Text = "Add/Edit File Excludes"
        Me.cmdAddEditFileExc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.cmdAddEditFileExc, "Modify File Exclusion list.")
        Me.cmdAddEditFileExc.UseVisualStyleBackColor = True
        '
        'cmdEditDirExcl
        '
        Me.cmdEditDirExcl.FlatAppearance.BorderSize = 0
        Me.cmdEditDirExcl.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdEditDirExcl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEditDirExcl.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdEditDirExcl.Location = New System.Drawing.Point(6, 18)
        Me.cmdEditDirExcl.Name = "cmdEditDirExcl"
        Me.cmdEditDirExcl.Size = New System.Drawing.Size(148, 23)
        Me.cmdEditDirExcl.TabIndex = 14
        Me.cmdEditDirExcl.Text = "Add/Edit Directory Excludes"
        Me.cmdEditDirExcl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.cmdEditDirExcl, "Modify Directory Exclusion list.")
        Me.cmdEditDirExcl.UseVisualStyleBackColor = True
        '
        'chkUseGlobalExcludes
        '
        Me.chkUseGlobalExcludes.AutoSize = True
        Me.chkUseGlobalExcludes.ForeColor = System.Drawing.Color.MidnightBlue
        Me.chkUseGlobalExcludes.Location = New System.Drawing.Point(6, 70)
        Me.chkUseGlobalExcludes.Name = "chkUseGlobalExcludes"
        Me.chkUseGlobalExcludes.Size = New System.Drawing.Size(124, 17)
        Me.chkUseGlobalExcludes.TabIndex = 13
        Me.chkUseGlobalExcludes.Text = "Use Global Excludes"
        Me.ToolTip1.SetToolTip(Me.chkUseGlobalExcludes, "Check to use Global Exclusions along with Pair specif ic Exclusions")
        Me.chkUseGlobalExcludes.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbAlwaysOverwrite)
        Me.GroupBox1.Controls.Add(Me.rbNeverOverwrite)
        Me.GroupBox1.Controls.Add(Me.rbAsk)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 180)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(167, 100)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Overwrite Newer Files Options"
        Me.ToolTip1.SetToolTip(Me.GroupBox1, "Select how to handle the case where a newer file exists in the Target")
        '
        'rbAlwaysOverwrite
        '
        Me.rbAlwaysOverwrite.AutoSize = True
        Me.rbAlwaysOverwrite.ForeColor = System.Drawing.Color.MidnightBlue
        Me.rbAlwaysOverwrite.Location = New System.Drawing.Point(12, 66)
        Me.rbAlwaysOverwrite.Name = "rbAlwaysOverwrite"
        Me.rbAlwaysOverwrite.Size = New System.Drawing.Size(106, 17)
        Me.rbAlwaysOverwrite.TabIndex = 2
        Me.rbAlwaysOverwrite.Text = "Always Overwrite"
        Me.ToolTip1.SetToolTip(Me.rbAlwaysOverwrite, "Always Overwrite All Files,"+Global.Microsoft.VisualBasic.ChrW(13)+Global.Microsoft.VisualBasic.ChrW(10)+"inclulding ones that are Newer in the Target."+Global.Microsoft.VisualBasic.ChrW(13)+Global.Microsoft.VisualBasic.ChrW(10)+"Use with caution!")
        Me.rbAlwaysOverwrite.UseVisualStyleBackColor = True
        '
        'rbNeverOverwrite
        '
        Me.rbNeverOverwrite.AutoSize = True
        Me.rbNeverOverwrite.ForeColor = System.Drawing.Color.MidnightBlue
        Me.rbNeverOverwrite.Location = New System.Drawing.Point(13, 43)
        Me.rbNeverOverwrite.Name = "rbNeverOverwrite"
        Me.rbNeverOverwrite.Size = New System.Drawing.Size(102, 17)
        Me.rbNeverOverwrite.TabIndex = 1
        Me.rbNeverOverwrite.Text = "Never Overwrite"
        Me.ToolTip1.SetToolTip(Me.rbNeverOverwrite, "Consider for Remote PC with different OS")
        Me.rbNeverOverwrite.UseVisualStyleBackColor = True
        '
        'rbAsk
        '
        Me.rbAsk.AutoSize = True
        Me.rbAsk.Checked = True
        Me.rbAsk.ForeColor = System.Drawing.Color.MidnightBlue
        Me.rbAsk.Location = New System.Drawing.Point(13, 20)
        Me.rbAsk.Name = "rbAsk"
        Me.rbAsk.Size = New System.Drawing.Size(43, 17)
        Me.rbAsk.TabIndex = 0
        Me.rbAsk.TabStop = True
        Me.rbAsk.Text = "Ask"
        Me.ToolTip1.SetToolTip(Me.rbAsk, "Default - Always ask whether or not to overwrite")
        Me.rbAsk.UseVisualStyleBackColor = True
        '
        'cmdFolderPairCancel
        '
        Me.cmdFolderPairCancel.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdFolderPairCancel.Location = New System.Drawing.Point(146, 326)
        Me.cmdFolderPairCancel.Name = "cmdFolderPairCancel"
        Me.cmdFolderPairCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdFolderPairCancel.TabIndex = 10
        Me.cmdFolderPairCancel.Text = "Cancel"
        Me.cmdFolderPairCancel.UseVisualStyleBackColor = True
        '
        'cmdNewPairOK
        '
        Me.cmdNewPairOK.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdNewPairOK.Location = New System.Drawing.Point(303, 326)
        Me.cmdNewPairOK.Name = "cmdNewPairOK"
        Me.cmdNewPairOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdNewPairOK.TabIndex = 9
        Me.cmdNewPairOK.Text = "OK"
        Me.cmdNewPairOK.UseVisualStyleBackColor = True
        '
        'txtNewPairName
        '
        Me.txtNewPairName.Location = New System.Drawing.Point(163, 119)
        Me.txtNewPairName.Name = "txtNewPairName"
        Me.txtNewPairName.Size = New System.Drawing.Size(172, 20)
        Me.txtNewPairName.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label4.Location = New System.Drawing.Point(43, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Folder Pair Name"
        '
        'laBrowseforTarget
        '
        Me.laBrowseforTarget.AutoSize = True
        Me.laBrowseforTarget.Image = CType(resources.GetObject("laBrowseforTarget.Image"), System.Drawing.Image)
        Me.laBrowseforTarget.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.laBrowseforTarget.Location = New System.Drawing.Point(453, 90)
        Me.laBrowseforTarget.Name = "laBrowseforTarget"
        Me.laBrowseforTarget.Size = New System.Drawing.Size(37, 13)
        Me.laBrowseforTarget.TabIndex = 6
        Me.laBrowseforTarget.Text = "       ..."
        Me.laBrowseforTarget.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.laBrowseforTarget, "Browse for Target Directory")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label6.Location = New System.Drawing.Point(43, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Target:"
        '
        'txtTarget
        '
        Me.txtTarget.Location = New System.Drawing.Point(91, 86)
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(346, 20)
        Me.txtTarget.TabIndex = 4
        '
        'laBrowseForSource
        '
        Me.laBrowseForSource.AutoSize = True
        Me.laBrowseForSource.Image = CType(resources.GetObject("laBrowseForSource.Image"), System.Drawing.Image)
        Me.laBrowseForSource.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.laBrowseForSource.Location = New System.Drawing.Point(453, 55)
        Me.laBrowseForSource.Name = "laBrowseForSource"
        Me.laBrowseForSource.Size = New System.Drawing.Size(37, 13)
        Me.laBrowseForSource.TabIndex = 3
        Me.laBrowseForSource.Text = "       ..."
        Me.laBrowseForSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.laBrowseForSource, "Browse for Source Directory")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(43, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Source:"
        '
        'txtSource
        '
        Me.txtSource.Location = New System.Drawing.Point(91, 51)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.Size = New System.Drawing.Size(346, 20)
        Me.txtSource.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(95, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(343, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Choose the Source, Target, and Name of this Folder Pair"
        '
        'ctxmPairButtons
        '
        Me.ctxmPairButtons.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxPairButtonProperties, Me.ctxPairButtonDelete, Me.ctxPairButtonRename, Me.ctxPairButtonShowOptions})
        Me.ctxmPairButtons.Name = "ctxmPairButtons"
        Me.ctxmPairButtons.Size = New System.Drawing.Size(141, 92)
        '
        'ctxPairButtonProperties
        '
        Me.ctxPairButtonProperties.Name = "ctxPairButtonProperties"
        Me.ctxPairButtonProperties.Size = New System.Drawing.Size(140, 22)
        Me.ctxPairButtonProperties.Text = "Properties"
        '
        'ctxPairButtonDelete
        '
        Me.ctxPairButtonDelete.Name = "ctxPairButtonDelete"
        Me.ctxPairButtonDelete.Size = New System.Drawing.Size(140, 22)
        Me.ctxPairButtonDelete.Text = "Delete"
        Me.ctxPairButtonDelete.ToolTipText = "Delete this Folder Pair"
        '
        'ctxPairButtonRename
        '
        Me.ctxPairButtonRename.Name = "ctxPairButtonRename"
        Me.ctxPairButtonRename.Size = New System.Drawing.Size(140, 22)
        Me.ctxPairButtonRename.Text = "Rename"
        '
        'ctxPairButtonShowOptions
        '
        Me.ctxPairButtonShowOptions.Name = "ctxPairButtonShowOptions"
        Me.ctxPairButtonShowOptions.Size = New System.Drawing.Size(140, 22)
        Me.ctxPairButtonShowOptions.Text = "Show Options"
        '
        'fldbLeft
        '
        Me.fldbLeft.Description = "Select the Source Member of the Pair"
        Me.fldbLeft.SelectedPath = "C:\"
        Me.fldbLeft.ShowNewFolderButton = False
        '
        'fldbRight
        '
        Me.fldbRight.Description = "Select the Target Member of the Pair"
        Me.fldbRight.SelectedPath = "C:\"
        '
        'bgwSource
        '
        Me.bgwSource.WorkerReportsProgress = True
        Me.bgwSource.WorkerSupportsCancellation = True
        '
        'bgwTarget
        '
        Me.bgwTarget.WorkerReportsProgress = True
        Me.bgwTarget.WorkerSupportsCancellation = True
        '
        'ofdOpenImportList
        '
        Me.ofdOpenImportList.DefaultExt = "xml"
        Me.ofdOpenImportList.FileName = "FP.xml"
        Me.ofdOpenImportList.Filter = "XML files|*.xml|All Files|*.*"
        Me.ofdOpenImportList.RestoreDirectory = True
        '
        'ofdOpenPairFile
        '
        Me.ofdOpenPairFile.DefaultExt = "pair"
        Me.ofdOpenPairFile.Filter = "Pair Files|*.pair|All Files|*.*"
        '
        'sfdPreviewStats
        '
        Me.sfdPreviewStats.DefaultExt = "txt"
        Me.sfdPreviewStats.Filter = "TextFile|*.txt|All files|*.*"
        Me.sfdPreviewStats.RestoreDirectory = True
        Me.sfdPreviewStats.Title = "Choose Where To Save Preview Statistics"
        '
        'sfdSavePairs
        '
        Me.sfdSavePairs.DefaultExt = "xml"
        Me.sfdSavePairs.Filter = "XML File|*.xml|All files|*.*"
        Me.sfdSavePairs.RestoreDirectory = True
        Me.sfdSavePairs.Title = "Choose Where To Save Preview Statistics"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(815, 447)
        Me.Controls.Add(Me.pnlRight)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Directory Mirror"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.pnlLeft.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlRight.ResumeLayout(False)
        Me.pnlProcess.ResumeLayout(False)
        Me.pnlProcess.PerformLayout()
        Me.grpbOptions.ResumeLayout(False)
        Me.grpbOptions.PerformLayout()
        Me.pnlNewPair.ResumeLayout(False)
        Me.pnlNewPair.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ctxmPairButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslLeft As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslMiddle As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslRight As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents pnlNewPair As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents laBrowseForSource As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents laBrowseforTarget As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdFolderPairCancel As System.Windows.Forms.Button
    Friend WithEvents cmdNewPairOK As System.Windows.Forms.Button
    Friend WithEvents txtNewPairName As System.Windows.Forms.TextBox
    Friend WithEvents pnlProcess As System.Windows.Forms.Panel
    Friend WithEvents cmdProcPreview As System.Windows.Forms.Button
    Friend WithEvents cmdProcExecute As System.Windows.Forms.Button
    Friend WithEvents cmdProcCancel As System.Windows.Forms.Button
    Friend WithEvents laProcCaption As System.Windows.Forms.Label
    Friend WithEvents lvResults As System.Windows.Forms.ListView
    Friend WithEvents chResName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chFoundCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents laProcStatus As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents laProcTarget As System.Windows.Forms.Label
    Friend WithEvents laProcSource As System.Windows.Forms.Label
    Friend WithEvents chDoneCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ctxmPairButtons As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxPairButtonDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPairButtonProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fldbLeft As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents fldbRight As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GlobalDirExcludesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GlobalFileExcludesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents laPairName As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAlwaysOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents rbNeverOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents rbAsk As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdEditDirExcl As System.Windows.Forms.Button
    Friend WithEvents chkUseGlobalExcludes As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAddEditFileExc As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdEditFileIgnoreList As System.Windows.Forms.Button
    Friend WithEvents cmdEditDirIgnoreList As System.Windows.Forms.Button
    Friend WithEvents bgwSource As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwTarget As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewCurrentLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpbOptions As System.Windows.Forms.GroupBox
    Friend WithEvents laHasFileIgnore As System.Windows.Forms.Label
    Friend WithEvents laHasDirIgnore As System.Windows.Forms.Label
    Friend WithEvents laHasFileExcl As System.Windows.Forms.Label
    Friend WithEvents laHasDirExcl As System.Windows.Forms.Label
    Friend WithEvents laUseGlobalOpt As System.Windows.Forms.Label
    Friend WithEvents laOverOpt As System.Windows.Forms.Label
    Friend WithEvents laDeleteExcluded As System.Windows.Forms.Label
    Friend WithEvents lvStats As System.Windows.Forms.ListView
    Friend WithEvents chStatName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chStatCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents EditGlobalDirIgnoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditGlobalFileIgnoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents laUseGlobalIgnore As System.Windows.Forms.Label
    Friend WithEvents chBytes As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdProcDetails As System.Windows.Forms.Button
    Friend WithEvents LogOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPairButtonRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPairButtonShowOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkbDeleteExcludes As System.Windows.Forms.CheckBox
    Friend WithEvents chkbUseGlobalIgnores As System.Windows.Forms.CheckBox
    Friend WithEvents ShowTreesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogOptionsViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofdOpenImportList As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ofdOpenPairFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ExportAllPairsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportPairsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveStatsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sfdPreviewStats As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents laButton0 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents sfdSavePairs As System.Windows.Forms.SaveFileDialog

End Class
