' Lets the user define named pairs of source and target directories, then mirror a chosen pair's
' source onto its target. Each pair in FolderPairs appears as a label in pnlButtons. Clicking a
' label checks both directories, then scans the target and the source on two BackgroundWorkers
' into TgtList and SrcList. Each completion handler sets a flag and calls CheckPairInfoDone; the
' call that finds both flags set fills the stats list and starts a preview through
' Analysis.AnalyzePair and Results. Execute passes the scanned lists to DoOperations.Execute,
' rescans the target and swaps result entries for items read from it. ActiveFP, CurrentButton and
' the text of laProcStatus are shared state that decides whether preview, execute, details and
' saving may run.
Imports System.ComponentModel
Imports System.Text

Public Class frmMain
    ''' <summary>
    ''' Holds one label per pair, in placement order from top to bottom. AddButton places each new
    ''' label under the last entry, WhichButton searches it for the label under a context menu, and
    ''' the delete handler restacks the remaining entries from it.
    ''' </summary>
    Private PairButtons As New List(Of Label)
    ''' <summary>
    ''' Row captions for lvResults as built by ClearResults. Indexes 0 to 5 form the directory
    ''' section and 6 to 13 the file section. lvResults_MouseClick uses the same boundary, index
    ''' &gt; 5, when it titles its detail window.
    ''' </summary>
    Private PreviewText() As String = {"Directories", _
                                                 "   To Create", _
                                                 "   To Delete", _
                                                 "   Excluded", _
                                                 "   Ignored", _
                                                 "   Skipped", _
                                                 "Files", _
                                                 "   To Create", _
                                                 "   To Overwrite", _
                                                 "   To Delete", _
                                                 "   Unchanged", _
                                                 "   Excluded", _
                                                 "   Ignored", _
                                                 "   Skipped"}
    ''' <summary>
    ''' Captions for the same fourteen rows after a mirror, in the same order as PreviewText, so
    ''' each row index means the same category.
    ''' </summary>
    Private ResultsText() As String = {"Directories", _
                                                 "   Created", _
                                                 "   Deleted", _
                                                 "   Excluded", _
                                                 "   Ignored", _
                                                 "   Skipped", _
                                                 "Files", _
                                                 "   Created", _
                                                 "   Overwritten", _
                                                 "   Deleted", _
                                                 "   Unchanged", _
                                                 "   Excluded", _
                                                 "   Ignored", _
                                                 "   Skipped"}

    ''' <summary>
    ''' Each flag is set True only in its worker's RunWorkerCompleted handler, and CheckPairInfoDone
    ''' acts only when both are True. laButtonOthers_Click resets both flags, and BothBuilt, before
    ''' it starts a new scan.
    ''' </summary>
    Private TargetBuilt As Boolean = False
    Private SourceBuilt As Boolean = False
    Private BothBuilt As New Threading.ManualResetEvent(False)
    ''' <summary>
    ''' The pair being assembled in the new-pair panel. laButton0_Click creates it and the four
    ''' per-pair list editors write into it, so those editors rely on the panel having been opened
    ''' first. cmdNewPairOK_Click fills in the rest, and the cancel handler drops it.
    ''' </summary>
    Private NewFP As FolderPair
    ''' <summary>
    ''' Assigned on the worker threads in the DoWork handlers. Read on the UI thread only after the
    ''' matching RunWorkerCompleted reports no error. Execute later replaces TgtList with a fresh
    ''' scan.
    ''' </summary>
    Friend SrcList As DirList
    Friend TgtList As DirList
    ''' <summary>
    ''' CurrentButton is the label of the pair being processed, and PrevFont is its font before it
    ''' was made bold. The font is restored when both scans finish or one fails, and Cancel clears
    ''' CurrentButton.
    ''' </summary>
    Private CurrentButton As Label
    Private PrevFont As Font
    ''' <summary>
    ''' Stacks a label for each stored pair at laButton0's X, starting at Y 8. Y is passed ByRef, so
    ''' each MakePairButton call leaves it just below the label it placed. Clicks on every control
    ''' inside grpbOptions go to grpbOptions_Click, so clicking any option label opens the property
    ''' editor just as clicking the group does.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Y As Integer = 8
        If PairCount > 0 Then
            Dim j As Integer = 1
            For Each ele As FolderPair In FolderPairs.Values
                MakePairButton(laButton0.Location.X, Y, j, ele)
                j += 1
            Next
        End If
        For Each ctl As Control In grpbOptions.Controls
            AddHandler ctl.Click, AddressOf grpbOptions_Click
        Next
        ' ZeroState with its default False also clears lvResults and the processing labels, giving
        ' the idle layout.
        ZeroState()
    End Sub

    ''' <summary>
    ''' Returns the form to its idle layout: both panels are hidden and sent back, the stats are
    ''' hidden, the status bar is reset, and saving stats is disabled until a new preview.
    ''' PreserveResults True keeps lvResults and the source, target and status labels. Opening or
    ''' cancelling the new-pair panel uses this to leave a finished preview in place.
    ''' </summary>
    Private Sub ZeroState(Optional ByVal PreserveResults As Boolean = False)
        pnlNewPair.Visible() = False
        pnlNewPair.SendToBack()
        If PreserveResults = False Then
            ClearResults()
            laProcSource.Text = ""
            laProcTarget.Text = ""
            laProcStatus.Text = ""
        End If
        For Each lvi As ListViewItem In lvStats.Items
            ' Only value rows, a caption plus one subitem, are blanked; rows with any other
            ' subitem count are left untouched.
            If lvi.SubItems.Count = 2 Then
                lvi.SubItems(1).Text = ""
            End If
        Next
        lvStats.Visible = False
        pnlProcess.Visible() = False
        pnlProcess.SendToBack()
        tsslLeft.Text = "Ready"
        tsslMiddle.Text = ""
        SaveStatsToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Rebuilds the blank result grid: one row per PreviewText caption, each with two empty
    ''' subitems. lvResults_MouseClick reads subitem 1 as preview data and any later subitem as
    ''' execution data.
    ''' </summary>
    Private Sub ClearResults()
        lvResults.Items.Clear()
        For j As Integer = 0 To PreviewText.Length - 1
            Dim lvi As New ListViewItem(PreviewText(j))
            lvi.SubItems.Add("")
            lvi.SubItems.Add("")
            lvResults.Items.Add(lvi)
        Next
    End Sub


    ''' <summary>
    ''' Creates and places the label for one pair. Tag carries the FolderPair itself, which the
    ''' click and context-menu handlers read back, and the tooltip shows source and target on two
    ''' lines. On return NxtPairY has moved past the label plus an 8 pixel gap: a label 13 high
    ''' placed at Y 8 leaves NxtPairY at 29.
    ''' </summary>
    Private Function MakePairButton(ByVal NxtPairX As Integer, ByRef NxtPairY As Integer, ByVal Indx As Integer, ByVal FP As FolderPair) As Label
        Dim La As New Label()
        With La
            .AutoSize = True
            .ForeColor = Color.MidnightBlue
            .Location = New System.Drawing.Point(NxtPairX, NxtPairY)
            .Name = "laButton" & Indx.ToString()
            .Size = New System.Drawing.Size(116, 13)
            .TabIndex = (Indx + 1)
            .Text = FP.Name
            .Tag = FP
        End With

        pnlButtons.Controls.Add(La)
        PairButtons.Add(La)
        ToolTip1.SetToolTip(La, FP.Source & " --> " & vbCrLf & FP.Target)
        La.ContextMenuStrip = ctxmPairButtons
        AddHandler La.Click, AddressOf laButtonOthers_Click

        NxtPairY += La.Height + 8
        Return La
    End Function

    ''' <summary>
    ''' Shows Prop in the collection editor, one entry per line. On OK the text is split on carriage
    ''' return and line feed characters with empty pieces dropped, so blank lines vanish. The
    ''' caller's variable then receives a new list through ByRef. On any other result Prop is left
    ''' as it was. A line of only spaces survives the split and is trimmed to an empty entry.
    ''' </summary>
    Private Sub EditStringListProperty(ByVal Title As String, ByRef Prop As Generic.List(Of String))
        Dim FCE As New frmStringCollectionEditor
        With FCE
            .StartPosition = FormStartPosition.CenterScreen
            .Text = Title
            For Each Str As String In Prop
                .txtListValues.AppendText(Str)
                .txtListValues.AppendText(ControlChars.CrLf)
            Next
            Dim Ret As DialogResult = .ShowDialog()

            If Ret = Windows.Forms.DialogResult.OK Then
                ' a new collection was created - Trim any whitespace
                Dim temp() As String = .txtListValues.Text.Split(ControlChars.CrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                For j As Integer = 0 To temp.Length - 1
                    temp(j) = temp(j).Trim
                Next
                Prop = New Generic.List(Of String)(temp)
            End If
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Each of the four global menu items passes one of FolderPairs' global lists to
    ''' EditStringListProperty, with its own dialog title.
    ''' </summary>
    Private Sub GlobalDirExcludesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlobalDirExcludesToolStripMenuItem.Click
        EditStringListProperty("Modify Global Directory Exclusions", FolderPairs.DirExclude)
    End Sub

    Private Sub GlobalFileExcludesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlobalFileExcludesToolStripMenuItem.Click
        EditStringListProperty("Modify Global File Exclusions", FolderPairs.FileExclude)
    End Sub

    Private Sub EditGlobalDirIgnoresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditGlobalDirIgnoresToolStripMenuItem.Click
        EditStringListProperty("Modify Global Directory Ignore List", FolderPairs.DirIgnore)
    End Sub

    Private Sub EditGlobalFileIgnoresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditGlobalFileIgnoresToolStripMenuItem.Click
        EditStringListProperty("Modify Global File Ignore List", FolderPairs.FileIgnore)
    End Sub

    ''' <summary>
    ''' Delegates so that the view menu entry and the options menu entry open the same logging
    ''' dialog.
    ''' </summary>
    Private Sub LogOptionsViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOptionsViewToolStripMenuItem.Click
        LogOptionsToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ViewCurrentLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewCurrentLogToolStripMenuItem.Click
        ' Shows the log lines from MyLog, or a placeholder when there are none. The zero selection
        ' makes the modal viewer open at the top with no text highlighted.
        Dim lstlog As List(Of String) = MyLog.GetLogEntries
        Dim fst As New frmShowText
        With fst
            If lstlog.Count > 0 Then
                .txtDisplay.Lines = lstlog.ToArray
            Else
                .txtDisplay.AppendText("No Log Entries to Display")
            End If
            .txtDisplay.SelectionStart = 0
            .txtDisplay.SelectionLength = 0
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub LogOptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOptionsToolStripMenuItem.Click
        Dim flg As New frmLogging()
        flg.ShowDialog()
        flg.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the active pair's options and the result grid to a text file, then opens it. The
    ''' heading and the flag passed to Analysis.ShowState both depend on whether laProcStatus reads
    ''' "Mirror Complete", so the same command reports either a preview or a finished mirror. The
    ''' menu item is enabled only after a preview.
    ''' </summary>
    Private Sub SaveStatsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveStatsToolStripMenuItem.Click
        If ActiveFP Is Nothing Then Exit Sub
        Dim strFileName As String
        Dim sfd As SaveFileDialog = Me.sfdPreviewStats
        With sfd
            .Title = "Choose Where To Save Preview Statistics for " & ActiveFP.Name
            .FileName = "Stats_" & ActiveFP.Name & ".txt"
            ' Only on first use is the start folder set to an OutPut subfolder of AppDataPath,
            ' which is created if absent. Later dialogs start wherever the user last chose.
            If .InitialDirectory.Equals("") Then
                Dim path As String = AppDataPath & IO.Path.DirectorySeparatorChar & "OutPut"
                If IO.Directory.Exists(path) = False Then
                    IO.Directory.CreateDirectory(path)
                End If
                .InitialDirectory = path
            End If
            Dim dr As DialogResult = .ShowDialog()
            If dr <> Windows.Forms.DialogResult.OK Then Exit Sub
            strFileName = .FileName
        End With

        ' False means an existing file of that name is overwritten rather than appended to.
        Dim stw As New IO.StreamWriter(strFileName, False)
        Dim PreviewComplete As Boolean = laProcStatus.Text.Equals("Mirror Complete")
        If PreviewComplete Then
            stw.WriteLine("Operation Completed Status")
        Else
            stw.WriteLine("Preview Status")
        End If
        stw.WriteLine(ControlChars.CrLf & "Options for " & ActiveFP.Name)
        For Each str As String In OptList(ActiveFP)
            stw.WriteLine(str)
        Next
        stw.WriteLine(ControlChars.CrLf & "Results")
        ' Each grid row becomes one fixed-width line. The caption is left-aligned in 16
        ' characters, then subitems 1 to 3 are right-aligned in 8, 8 and 12 characters, so the
        ' counts line up in columns.
        For Each lvItem As ListViewItem In Me.lvResults.Items
            Dim box As New Text.StringBuilder(128)
            With box
                .Append(lvItem.Text.PadRight(16))
                .Append(lvItem.SubItems(1).Text.PadLeft(8))
                .Append(lvItem.SubItems(2).Text.PadLeft(8))
                .Append(lvItem.SubItems(3).Text.PadLeft(12))
            End With
            stw.WriteLine(box.ToString())
        Next
        stw.WriteLine("")
        Analysis.ShowState(stw, PreviewComplete)
        stw.Close()
        ' The writer is closed first, so everything written is flushed to disk before OpenDocument
        ' receives the path.
        OpenDocument(strFileName)
    End Sub

    Private Sub ShowTreesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowTreesToolStripMenuItem.Click
        ' Is and = share precedence and group left to right, so this reads as (ActiveFP Is
        ' Nothing) = False. The trees are printed only while a pair is active.
        If ActiveFP Is Nothing = False Then
            Analysis.PrintTree(SrcList.Dict)
            Analysis.PrintTree(TgtList.Dict)
        End If
    End Sub

    Private Sub ExportAllPairsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportAllPairsToolStripMenuItem.Click
        Dim sfd As SaveFileDialog = Me.sfdSavePairs
        Dim dr As DialogResult
        With sfd
            If .InitialDirectory.Equals("") Then .InitialDirectory = AppDataPath
            .FileName = "AllPairs.xml"
            dr = .ShowDialog()
        End With
        If dr <> Windows.Forms.DialogResult.OK Then Exit Sub
        tsslLeft.Text = "Exporting All Pairs"
        ' DoEvents lets the status text repaint before the export runs on the UI thread.
        Application.DoEvents()
        FolderPairs.ExportAll(sfdSavePairs.FileName)
        tsslLeft.Text = "Ready"

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closing the main window ends the program, and Sub Main then saves the pairs.
        Me.Close()
    End Sub

    ''' <summary>
    ''' The start folder defaults to AppDataPath on first use. Each pair the import dialog returns
    ''' goes through AddButton, which adds it to FolderPairs, saves and places its label; each
    ''' import is also logged.
    ''' </summary>
    Private Sub ImportPairsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportPairsToolStripMenuItem.Click
        If ofdOpenImportList.InitialDirectory.Equals("") Then
            ofdOpenImportList.InitialDirectory = AppDataPath
        End If

        Dim dr As DialogResult = ofdOpenImportList.ShowDialog()
        If dr <> Windows.Forms.DialogResult.OK Then Exit Sub

        Dim FPImp As New frmImportPair
        With FPImp
            .FilePath = ofdOpenImportList.FileName
            .ShowDialog()
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                If .ImportedPairs.count > 0 Then
                    For Each fp As FolderPair In .ImportedPairs
                        AddButton(fp)
                        MyLog.WriteLine("FolderPair Imported: " & fp.Name)
                    Next
                End If
            End If
        End With

    End Sub


    Private Sub laButton0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles laButton0.Click
        ' PreserveResults True keeps any finished preview underneath the panel. A fresh FolderPair
        ' each time means list edits from a cancelled attempt do not carry over.
        ZeroState(True)
        pnlNewPair.Visible = True
        pnlNewPair.BringToFront()
        NewFP = New FolderPair
    End Sub

    ''' <summary>
    ''' cmdNewPairOK_Click also calls this after a pair is added, to blank the fields and drop
    ''' NewFP.
    ''' </summary>
    Private Sub cmdFolderPairCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFolderPairCancel.Click
        txtTarget.Text = ""
        txtSource.Text = ""
        txtNewPairName.Text = ""
        ZeroState(True)
        NewFP = Nothing
    End Sub

    Private Sub laBrowseForSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles laBrowseForSource.Click
        Dim fld As FolderBrowserDialog = Me.fldbLeft
        Dim dr As Windows.Forms.DialogResult
        With fld
            dr = .ShowDialog()
        End With
        If dr <> Windows.Forms.DialogResult.OK Then Exit Sub

        ' Once a folder is chosen, BuildPairName may fill in a suggested name.
        txtSource.Text = fld.SelectedPath
        BuildPairName()
    End Sub

    Private Sub laBrowseforTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles laBrowseforTarget.Click
        Dim fld As FolderBrowserDialog = Me.fldbRight
        Dim dr As Windows.Forms.DialogResult
        With fld
            dr = .ShowDialog()
        End With
        If dr <> Windows.Forms.DialogResult.OK Then Exit Sub

        txtTarget.Text = fld.SelectedPath
        BuildPairName()
    End Sub

    ''' <summary>
    ''' Checks the source path, the target path and the name's uniqueness, in that order, and stops
    ''' at the first failure. IsValidDirName may create a missing directory after asking, so a
    ''' directory can be created even when a later check stops the add.
    ''' </summary>
    Private Sub cmdNewPairOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewPairOK.Click
        If Not IsValidDirName(Me.txtSource.Text) Then
            MsgBox(txtSource.Text & " is Not a Valid Directory Name", , "New Pair Name Error")
            Exit Sub
        End If
        If Not IsValidDirName(txtTarget.Text) Then
            MsgBox(txtTarget.Text & " is Not a Valid Directory Name", , "New Pair Name Error")
            Exit Sub
        End If
        If FolderPairs.Contains(txtNewPairName.Text) Then
            MsgBox(txtNewPairName.Text & " Already exists -- Choose another name", , "Duplicate Name")
            Exit Sub
        End If
        Dim fp As FolderPair = NewFP
        With fp
            .Name = txtNewPairName.Text
            .Source = txtSource.Text
            .Target = txtTarget.Text
            If chkbDeleteExcludes.Checked = True Then .DeleteExcluded = True Else .DeleteExcluded = False
            .UseGlobalExcludes = chkUseGlobalExcludes.Checked
            .UseGlobalIgnores = chkbUseGlobalIgnores.Checked
            ' Ask is the fallback when neither the Always nor the Never button is checked.
            If rbAlwaysOverwrite.Checked Then
                .Overwrite = OverwriteOption.Always

            ElseIf rbNeverOverwrite.Checked Then
                .Overwrite = OverwriteOption.Never

            Else
                .Overwrite = OverwriteOption.Ask

            End If
        End With
        ' AddButton must run before the cancel handler, which sets NewFP to Nothing and clears the
        ' fields.
        AddButton(NewFP)
        cmdFolderPairCancel_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Adds FP to FolderPairs, saves the collection and places the new label 8 pixels below the
    ''' last one. PairCount is used as the number of labels, so it must equal PairButtons.Count on
    ''' entry. With three labels and PairCount 3, the new label goes under PairButtons(2) and is
    ''' named laButton4. PairButtons(3) is then scrolled into view and PairCount becomes 4.
    ''' </summary>
    Private Sub AddButton(ByVal FP As FolderPair)
        FolderPairs.Add(FP)
        If FolderPairs.Keys.Length > 0 Then
            FolderPairs.Save()
        End If
        Dim X, Y As Integer
        If PairButtons.Count > 0 Then
            Y = PairButtons(PairCount - 1).Location.Y + PairButtons(PairCount - 1).Height + 8
            X = PairButtons(PairCount - 1).Location.X
        Else
            Y = 8
            X = laButton0.Location.X
        End If
        MakePairButton(X, Y, PairCount + 1, FP)
        ' MakePairButton has already appended the new label, so index PairCount, before the
        ' increment, is the label just made.
        pnlButtons.ScrollControlIntoView(PairButtons(PairCount))
        PairCount += 1
    End Sub

    ''' <summary>
    ''' The text is trimmed in place. An empty box passes, so the user can leave it. An invalid
    ''' directory, or a missing one that is not created, sets e.Cancel and keeps focus in the box.
    ''' BuildPairName runs whether or not validation failed.
    ''' </summary>
    Private Sub txtSource_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSource.Validating
        With Me.txtSource
            .Text = .Text.Trim()
            If .Text.Length = 0 Then Exit Sub
            If IsValidDirName(.Text) = False Then e.Cancel = True
            BuildPairName()
        End With
    End Sub

    Private Sub txtTarget_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTarget.Validating
        With Me.txtTarget
            .Text = .Text.Trim()
            If .Text.Length = 0 Then Exit Sub
            If IsValidDirName(.Text) = False Then e.Cancel = True
            BuildPairName()
        End With
    End Sub

    ''' <summary>
    ''' Applies the same duplicate rule as cmdNewPairOK_Click as soon as the box loses focus. Empty
    ''' text is allowed here; the OK handler repeats the duplicate check.
    ''' </summary>
    Private Sub txtNewPairName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNewPairName.Validating
        With Me.txtNewPairName
            .Text = .Text.Trim()
            If .Text.Length = 0 Then Exit Sub
            If FolderPairs.Contains(Me.txtNewPairName.Text) Then
                MsgBox(.Text & " Already exists -- Choose another name", , "Duplicate Name")
                e.Cancel = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills in a suggested name only when both paths are present and the name box is empty, so a
    ''' name the user typed is never replaced.
    ''' </summary>
    Private Sub BuildPairName()
        If txtTarget.Text.Length > 0 AndAlso txtSource.Text.Length > 0 AndAlso txtNewPairName.Text.Length = 0 Then
            Dim newpair As New Text.StringBuilder
            newpair.Append(IO.Path.GetFileName(txtSource.Text))
            newpair.Append("To")
            ' The target contributes only its drive letter. For example, source "D:\Work\Docs" and
            ' target "E:\Backup" give "DocsToE". A root that is only the directory separator (as
            ' "/" under Mono) adds nothing, so "/tmp/m/src" to "/tmp/m/tgt" gives "srcTo". Any other
            ' root that does not end in ":\" is appended whole. A drive-root source gives an empty
            ' file name, so the name starts with "To".
            Dim root As String = IO.Path.GetPathRoot(txtTarget.Text)
            If root.EndsWith(":\") Then
                root = root.Substring(0, root.Length - 2)
            ElseIf root = IO.Path.DirectorySeparatorChar Then
                root = ""
            End If
            newpair.Append(root)
            txtNewPairName.Text = newpair.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Splitting on the invalid path characters yields one piece only when none occur, so a name
    ''' containing one such character splits into two pieces and is refused. A well-formed name that
    ''' does not exist is offered for creation. Declining returns False, and so does a failed
    ''' CreateDirectory, after its message is shown. An existing directory returns True without a
    ''' prompt.
    ''' </summary>
    Private Function IsValidDirName(ByRef Name As String) As Boolean
        If Name.Split(IO.Path.GetInvalidPathChars()).Length <> 1 Then
            Return False
        End If
        If IO.Directory.Exists(Name) = False Then
            Dim dr As DialogResult = MsgBox("Directory " & Name & "Does not Exist " & ControlChars.CrLf & "Would you like to Create it?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Create Directory?")
            If dr = Windows.Forms.DialogResult.Yes Then
                Try
                    IO.Directory.CreateDirectory(Name)
                    Return True
                Catch ex As Exception
                    MsgBox("Error on Directory Creation: " & Name & ControlChars.CrLf & ex.Message(), , "Error Creating Directory")
                    Return False
                End Try
            Else
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Edits NewFP's directory exclusions the way EditStringListProperty edits a global list,
    ''' except that entries are not trimmed, so spaces around a line are kept. NewFP must exist,
    ''' which holds while the new-pair panel is open.
    ''' </summary>
    Private Sub cmdEditDirExcl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditDirExcl.Click
        Dim FCE As New frmStringCollectionEditor
        With FCE
            .StartPosition = FormStartPosition.CenterScreen
            .Text = "Modify " & NewFP.Name & "Specific Directory Exclusions"
            For Each Str As String In NewFP.DirExclude
                .txtListValues.AppendText(Str)
                .txtListValues.AppendText(ControlChars.CrLf)
            Next
            Dim Ret As DialogResult = .ShowDialog()
            If Ret = Windows.Forms.DialogResult.OK Then
                ' a new collection was created
                NewFP.DirExclude = New Generic.List(Of String)(.txtListValues.Text.Split(ControlChars.CrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries))
            End If
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Same pattern for NewFP's file exclusions: blank lines are dropped, entries are not trimmed,
    ''' and Cancel keeps the old list.
    ''' </summary>
    Private Sub cmdAddEditFileExc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddEditFileExc.Click
        Dim FCE As New frmStringCollectionEditor
        With FCE
            .StartPosition = FormStartPosition.CenterScreen
            .Text = "Modify " & NewFP.Name & "Specific File Exclusions"
            For Each Str As String In NewFP.FileExclude
                .txtListValues.AppendText(Str)
                .txtListValues.AppendText(ControlChars.CrLf)
            Next
            Dim Ret As DialogResult = .ShowDialog()
            If Ret = Windows.Forms.DialogResult.OK Then
                ' a new collection was created
                NewFP.FileExclude = New Generic.List(Of String)(.txtListValues.Text.Split(ControlChars.CrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries))
            End If
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Same pattern for NewFP's directory ignore list.
    ''' </summary>
    Private Sub cmdEditDirIgnoreList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditDirIgnoreList.Click
        Dim FCE As New frmStringCollectionEditor
        With FCE
            .StartPosition = FormStartPosition.CenterScreen
            .Text = "Modify " & NewFP.Name & "Specific Directory Ignore List"
            For Each Str As String In NewFP.DirIgnore
                .txtListValues.AppendText(Str)
                .txtListValues.AppendText(ControlChars.CrLf)
            Next
            Dim Ret As DialogResult = .ShowDialog()
            If Ret = Windows.Forms.DialogResult.OK Then
                ' a new collection was created
                NewFP.DirIgnore = New Generic.List(Of String)(.txtListValues.Text.Split(ControlChars.CrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries))
            End If
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Same pattern for NewFP's file ignore list.
    ''' </summary>
    Private Sub cmdEditFileIgnoreList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditFileIgnoreList.Click
        Dim FCE As New frmStringCollectionEditor
        With FCE
            .StartPosition = FormStartPosition.CenterScreen
            .Text = "Modify " & NewFP.Name & "Specific File Ignore List"
            For Each Str As String In NewFP.FileIgnore
                .txtListValues.AppendText(Str)
                .txtListValues.AppendText(ControlChars.CrLf)
            Next
            Dim Ret As DialogResult = .ShowDialog()
            If Ret = Windows.Forms.DialogResult.OK Then
                ' a new collection was created
                NewFP.FileIgnore = New Generic.List(Of String)(.txtListValues.Text.Split(ControlChars.CrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries))
            End If
            .Dispose()
        End With
    End Sub

    Private Sub laButtonOthers_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A right click raises Click too; it opens the context menu and must not start a scan,
        ' which disables that menu.
        If TypeOf e Is MouseEventArgs AndAlso CType(e, MouseEventArgs).Button = MouseButtons.Right Then Exit Sub
        ' A click while a pair is still being scanned or mirrored is passed over: the workers take
        ' one scan at a time, and the mirror works through the shared Results lists.
        If bgwSource.IsBusy OrElse bgwTarget.IsBusy OrElse laProcStatus.Text.Equals("Performing Mirror") Then Exit Sub
        ' ShownFP remembers the pair on screen, so a failed directory check can put it back.
        Dim ShownFP As FolderPair = ActiveFP
        ' sender is typed Object, so Tag is resolved at run time; it holds the FolderPair stored
        ' by MakePairButton.
        ActiveFP = sender.tag
        Me.CurrentButton = sender
        Me.PrevFont = CurrentButton.Font
        ' The bold font marks the pair being scanned until CheckPairInfoDone or ScanFailed puts
        ' PrevFont back.
        CurrentButton.Font = New Font(PrevFont, FontStyle.Bold)
        tsslLeft.Text = "Checking for Available Directories"
        Application.DoEvents()
        MyLog.WriteLine("Pair Selected -- " & ActiveFP.Name)
        ' Both directories are checked before any UI state changes. A failure only restores
        ' ActiveFP, the button font and the status text, so a pair already shown keeps its options.
        If IO.Directory.Exists(ActiveFP.Source) = False Then
            MsgBox(ActiveFP.Source & " Is not Available", MsgBoxStyle.Exclamation, "Directory Unavailable")
            MyLog.WriteLine(ActiveFP.Source & " Is not Available")
            CurrentButton.Font = PrevFont
            tsslLeft.Text = "Ready"
            ActiveFP = ShownFP
            Exit Sub
        End If
        If IO.Directory.Exists(ActiveFP.Target) = False Then
            MsgBox(ActiveFP.Target & " Is not Available", MsgBoxStyle.Exclamation, "Directory Unavailable")
            MyLog.WriteLine(ActiveFP.Target & " Is not Available")
            CurrentButton.Font = PrevFont
            tsslLeft.Text = "Ready"
            ActiveFP = ShownFP
            Exit Sub
        End If

        ' The pair's context menu is disabled during processing, and Cancel or the end of Execute
        ' re-enables it. The four process buttons stay disabled until CheckPairInfoDone enables
        ' them; ScanFailed enables Cancel alone.
        CurrentButton.ContextMenuStrip.Enabled = False
        cmdProcCancel.Text = "Cancel"
        cmdProcCancel.Enabled = False
        cmdProcPreview.Enabled = False
        cmdProcDetails.Enabled = False
        cmdProcExecute.Enabled = False
        ZeroState()
        pnlProcess.Visible = True
        pnlProcess.BringToFront()
        laPairName.Text = ActiveFP.Name()
        laProcSource.Text = ActiveFP.Source
        laProcTarget.Text = ActiveFP.Target
        SetOptionLabels()
        Me.Cursor = Cursors.WaitCursor
        laProcStatus.Text = "Building Content Lists"
        tsslLeft.Text = "Building Content Lists"
        Application.DoEvents()
        MyLog.WriteLine("Building Content for " & ActiveFP.Name)
        ' The event and both flags are reset before either worker starts so they cannot carry a
        ' Set or True left over from the previous pair.
        BothBuilt.Reset()
        SourceBuilt = False
        TargetBuilt = False
        ' The two scans run in parallel and may finish in either order. CheckPairInfoDone waits
        ' for both flags, not for a particular order.
        bgwTarget.RunWorkerAsync(ActiveFP.Target)
        bgwSource.RunWorkerAsync(ActiveFP.Source)
    End Sub

    ''' <summary>
    ''' Each option label keeps its designer text up to and including " - ", and the current value
    ''' is appended. Overwrite shows its enum member name, and the Boolean settings show Yes or No.
    ''' </summary>
    Private Sub SetOptionLabels()
        With ActiveFP
            laOverOpt.Text = GetTxtBase(Me.laOverOpt) & .Overwrite.ToString()
            laUseGlobalOpt.Text = GetTxtBase(Me.laUseGlobalOpt) & IIf(.UseGlobalExcludes, "Yes", "No")
            laUseGlobalIgnore.Text = GetTxtBase(Me.laUseGlobalIgnore) & IIf(.UseGlobalIgnores, "Yes", "No")
            laHasDirExcl.Text = GetTxtBase(Me.laHasDirExcl) & IIf(.DirExclude.Count > 0, "Yes", "No")
            laHasFileExcl.Text = GetTxtBase(Me.laHasFileExcl) & IIf(.FileExclude.Count > 0, "Yes", "No")
            laHasDirIgnore.Text = GetTxtBase(Me.laHasDirIgnore) & IIf(.DirIgnore.Count > 0, "Yes", "No")
            laHasFileIgnore.Text = GetTxtBase(Me.laHasFileIgnore) & IIf(.FileIgnore.Count > 0, "Yes", "No")
            laDeleteExcluded.Text = GetTxtBase(Me.laDeleteExcluded) & IIf(.DeleteExcluded, "Yes", "No")
        End With
    End Sub
    ''' <summary>
    ''' Returns the text up to and including " - ". For a label reading "Overwrite - Always" the
    ''' index is 9, so 12 characters, "Overwrite - ", are kept. Without " - ", IndexOf gives -1 and
    ''' only the first two characters survive.
    ''' </summary>
    Private Function GetTxtBase(ByVal la As Label) As String
        With la
            Return .Text.Substring(0, .Text.IndexOf(" - ") + 3)
        End With
    End Function

    ''' <summary>
    ''' Edits ActiveFP directly in a property grid and refreshes the option labels afterwards, the
    ''' same steps grpbOptions_Click takes.
    ''' </summary>
    Private Sub cmdChangeSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim prp As New frmPropertyShow
        With prp
            .Text = "Properties of " & ActiveFP.Name
            .PropertyGrid1.SelectedObject = ActiveFP
            .ShowDialog()
        End With
        SetOptionLabels()
    End Sub

    Private Sub grpbOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpbOptions.Click
        ' A click on the group before any pair is selected does nothing. The property grid edits
        ' the live pair object, so changes apply at once, and SetOptionLabels then shows them.
        If ActiveFP Is Nothing Then Exit Sub
        Dim prp As New frmPropertyShow
        With prp
            .Text = "Properties of " & ActiveFP.Name
            .PropertyGrid1.SelectedObject = ActiveFP
            .ShowDialog()
        End With
        SetOptionLabels()
    End Sub

    ''' <summary>
    ''' Both completion handlers call this, but only the call that finds both flags True does
    ''' anything. It sets BothBuilt, shows the scan times and root totals, restores the button font
    ''' and enables the process buttons. It then starts a preview at once, so the user sees results
    ''' without clicking Preview.
    ''' </summary>
    Private Sub CheckPairInfoDone()
        If SourceBuilt AndAlso TargetBuilt Then
            BothBuilt.Set()
            Me.cmdProcPreview.Enabled = True
            tsslMiddle.Text = "Src Scan ET: " & SrcList.ElapsedTime() & "  --  Tgt Scan ET: " & TgtList.ElapsedTime()
            laProcStatus.Text = "Awaiting Instructions"

            ' display element stats
            Dim di As DirectoryItem
            ' A lone separator is the key of a DirList's root entry. Its totals fill lvStats rows 1-3 for
            ' the source and 6-8 for the target, matching the row layout set up in the designer.
            di = Me.SrcList(IO.Path.DirectorySeparatorChar)
            With lvStats
                .Items(1).SubItems(1).Text = di.TotDirs.ToString()
                .Items(2).SubItems(1).Text = di.TotFiles.ToString()
                .Items(3).SubItems(1).Text = di.TotBytes.ToString("#,##0")
                di = Me.TgtList(IO.Path.DirectorySeparatorChar)
                .Items(6).SubItems(1).Text = di.TotDirs.ToString()
                .Items(7).SubItems(1).Text = di.TotFiles.ToString()
                .Items(8).SubItems(1).Text = di.TotBytes.ToString("#,##0")
                .Visible = True
            End With
            CurrentButton.Font = PrevFont
            Me.Cursor = Cursors.Default
            Me.cmdProcPreview.Enabled = True
            Me.cmdProcCancel.Enabled = True
            Me.cmdProcExecute.Enabled = True
            cmdProcPreview_Click(cmdProcPreview, New System.EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread. An exception thrown while building the list arrives in e.Error of
    ''' the completion handler, and SourceBuilt stays False.
    ''' </summary>
    Private Sub bgwSource_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwSource.DoWork
        SourceBuilt = False
        SrcList = New DirList(CStr(e.Argument))
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. A successful scan is logged and marked before CheckPairInfoDone
    ''' checks both flags.
    ''' </summary>
    Private Sub bgwSource_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwSource.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            ScanFailed(e.Error)
            Exit Sub
        End If
        MyLog.WriteLine("Src ET: " & SrcList.ElapsedTime())
        SourceBuilt = True
        CheckPairInfoDone()
    End Sub

    ''' <summary>
    ''' Does for the target directory what the source worker does for the source; the resulting list
    ''' lands in TgtList.
    ''' </summary>
    Private Sub bgwTarget_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwTarget.DoWork
        TargetBuilt = False
        TgtList = New DirList(CStr(e.Argument))
    End Sub

    Private Sub bgwTarget_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwTarget.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            ScanFailed(e.Error)
            Exit Sub
        End If
        MyLog.WriteLine("Tgt ET: " & TgtList.ElapsedTime())
        TargetBuilt = True
        CheckPairInfoDone()
    End Sub

    ''' <summary>
    ''' A scan that threw leaves its flag False, so CheckPairInfoDone never previews a missing or
    ''' earlier list. The user is told, and Cancel returns the form to its idle state.
    ''' </summary>
    Private Sub ScanFailed(ByVal Ex As Exception)
        MsgBox(Ex.Message, MsgBoxStyle.Exclamation, "Directory Scan Failed")
        MyLog.WriteLine("Error: Directory Scan -- " & Ex.Message)
        CurrentButton.Font = PrevFont
        Me.Cursor = Cursors.Default
        laProcStatus.Text = "Scan Failed"
        tsslLeft.Text = "Ready"
        ' Preview and Execute stay disabled from the pair click, so Cancel is the only process
        ' button left enabled.
        cmdProcCancel.Enabled = True
    End Sub

    ''' <summary>
    ''' Ends work on the current pair: ActiveFP is cleared, the pair's context menu comes back and
    ''' ZeroState hides the processing panel. CurrentButton must be set, which holds once a pair
    ''' click has passed its directory checks.
    ''' </summary>
    Private Sub cmdProcCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcCancel.Click
        ActiveFP = Nothing
        CurrentButton.ContextMenuStrip.Enabled = True
        CurrentButton = Nothing
        ZeroState()

    End Sub

    ''' <summary>
    ''' Analysis.AnalyzePair runs first because the rows from Results.GetResults and the counts
    ''' tested below come from the Results lists it fills. Execute is enabled only when something
    ''' would be created, overwritten or deleted. With two identical trees all five counts are zero,
    ''' and Execute stays disabled. Saving stats becomes available after any preview.
    ''' </summary>
    Private Sub cmdProcPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcPreview.Click
        laProcStatus.Text = "Previewing"
        tsslLeft.Text = "Previewing"
        Application.DoEvents()
        Dim PreviewOK As Boolean
        Dim saveCsr As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        Analysis.AnalyzePair(SrcList, TgtList, ActiveFP)
        PreviewOK = False
        With lvResults
            .BeginUpdate()
            .Items.Clear()
            .Items.AddRange(Results.GetResults(ResSet.Preview Or ResSet.Dirs Or ResSet.Files Or ResSet.Headers))
            ' figure out if it is even worth having the option to execute the preview
            PreviewOK = (Results.FilesToCreate.Count > 0 OrElse Results.FilesToDelete.Count > 0 OrElse Results.FilesToOverWrite.Count > 0 OrElse Results.DirsToCopy.Count > 0 OrElse Results.DirsToDelete.Count > 0)
            .EndUpdate()
        End With
        cmdProcDetails.Enabled = True
        laProcStatus.Text = "Preview Done"
        tsslLeft.Text = "Ready"
        Me.Cursor = saveCsr
        cmdProcExecute.Enabled = PreviewOK
        SaveStatsToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' A count above zero colours the subitem MidnightBlue and sets ActionNeeded. A zero count
    ''' colours it RoyalBlue and leaves ActionNeeded unchanged, so a caller can accumulate the flag
    ''' across calls. A subitem's own ForeColor shows only when UseItemStyleForSubItems is False,
    ''' and only the positive branch sets that.
    ''' </summary>
    Private Sub SetSubItems(ByVal ItemIndex As Integer, ByVal SubIndex As Integer, ByRef ActionNeeded As Boolean, ByVal Count As Integer)
        If Count > 0 Then
            ActionNeeded = True
            With lvResults
                .Items(ItemIndex).UseItemStyleForSubItems = False
                .Items(ItemIndex).SubItems(SubIndex).ForeColor = Color.MidnightBlue
            End With
        Else
            lvResults.Items(ItemIndex).SubItems(SubIndex).ForeColor = Color.RoyalBlue
        End If
    End Sub

    ''' <summary>
    ''' The callback passed to DoOperations.Execute. It logs the title, forwards it to ShowProgress
    ''' and always returns False.
    ''' </summary>
    Private Function ReportProgress(ByVal Title As String, ByVal CurrentKey As String, ByVal Lst As Generic.Dictionary(Of String, Item)) As Boolean
        MyLog.WriteLine(Title)
        ShowProgress(Title, CurrentKey, Lst)
        Return False
    End Function

    ''' <summary>
    ''' When the status is not "Preview Done", a preview runs first. If a mirror has already
    ''' completed, nothing happens, so a second Execute on the same pair is refused. ErrorList is
    ''' recreated before DoOperations.Execute, so ShowProgress collects only this run's errors.
    ''' </summary>
    Private Sub cmdProcExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcExecute.Click
        If laProcStatus.Text.Equals("Preview Done") = False Then
            If laProcStatus.Text.Equals("Mirror Complete") Then
                Exit Sub
            End If
            ' Preview must be done First
            cmdProcPreview_Click(sender, e)
        End If
        laProcStatus.Text = "Performing Mirror"
        Application.DoEvents()
        Dim saveCsr As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        ErrorList = New List(Of ErrorItem)
        Dim et As New ElapTimer("Elapsed Time to Execute", True)
        DoOperations.Execute(SrcList, TgtList, AddressOf ReportProgress)
        et.TimerStop()
        MyLog.WriteLine(et.ToString)
        With lvResults
            .BeginUpdate()
            .Items.Clear()
            .Items.AddRange(Results.GetResults(ResSet.All))
            .EndUpdate()
        End With

        ' Refresh the Target Directory to get an accurate size
        laProcStatus.Text = "Refreshing Target Info"
        MyLog.WriteLine("Refreshing Target -- " & ActiveFP.Target)
        Application.DoEvents()
        ' The target is rescanned on the UI thread after the mirror, so stats rows 6 to 8 show its
        ' new totals.
        TgtList = New DirList(ActiveFP.Target)   ' this is only for display
        MyLog.WriteLine("Refresh Complete -- ET: " & TgtList.ElapsedTime())
        With lvStats
            .BeginUpdate()
            Dim di As DirectoryItem
            di = Me.TgtList(IO.Path.DirectorySeparatorChar)
            .Items(6).SubItems(1).Text = di.TotDirs.ToString()
            .Items(7).SubItems(1).Text = di.TotFiles.ToString()
            .Items(8).SubItems(1).Text = di.TotBytes.ToString("#,##0")
            .EndUpdate()
            .Visible = True
        End With

        'Now that we have refreshed the Target directory,
        ' Remap all dirs created to their real Items from the Target Directory
        Dim key As String
        ' Each created directory's entry is swapped for the rescanned target's item, so the
        ' results carry real totals. A key the rescan cannot find is reported, and its entry is
        ' left as it was.
        For Each key In KeyArray(Results.DirsCreated.Keys)
            If Me.TgtList.Contains(key) Then
                ' Replace the Orig DirItem from the Source With the "Real" target
                ' The Orig has Zero Files, Dirs, and Bytes
                Results.DirsCreated(key) = TgtList(key)
            Else
                MsgBox(Me.TgtList.FullName & key & " was Copied but no longer exists", MsgBoxStyle.Exclamation, "Concurrent Access Error")
            End If
        Next


        ' Now Do the Same for all files
        For Each files As Generic.Dictionary(Of String, Item) In {Results.FilesCreated, Results.FilesOverWritten}
            ' File keys are joined to TgtList.FullName to form a full path for GetFileItem, while
            ' the directory keys above are looked up as they stand. A missing file is reported,
            ' and its entry is kept.
            For Each key In KeyArray(files.Keys)
                Dim fidtgt As FileItem = Me.TgtList.GetFileItem(Me.TgtList.FullName & key)
                If fidtgt Is Nothing = False Then
                    ' Replace the Orig FileItem from the Source With the "Real" target
                    ' The Orig has Zero Size and We Have Overwritten the LastWrite time
                    files(key) = fidtgt
                Else
                    MsgBox(Me.TgtList.FullName & key & " was Copied but no longer exists", MsgBoxStyle.Exclamation, "Concurrent Access Error")
                End If
            Next
        Next
        Me.Cursor = saveCsr
        laProcStatus.Text = "Mirror Complete"
        tsslMiddle.Text = et.ToString
        ' The pair's menu returns, Cancel is relabelled Done, and Details and Execute are
        ' disabled. The "Mirror Complete" status also keeps Execute from running again.
        CurrentButton.ContextMenuStrip.Enabled = True
        cmdProcCancel.Text = "Done"
        cmdProcDetails.Enabled = False
        cmdProcExecute.Enabled = False
        ' Errors collected by ShowProgress are listed in a non-modal window, so the main form
        ' stays usable while it is open.
        If ErrorList.Count > 0 Then
            Dim fst As New frmShowText
            Dim box As New List(Of String)
            With fst
                .Text = "Errors in Mirror Operation"
                .StartPosition = FormStartPosition.CenterScreen
                For Each eli As ErrorItem In ErrorList
                    box.Add(eli.Text)
                Next
                .txtDisplay.Lines = box.ToArray
                .txtDisplay.SelectionStart = 0
                .txtDisplay.SelectionLength = 0
                .Show()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Updates the status bar and pumps messages, so the window stays responsive during the mirror,
    ''' which runs on the UI thread. Any title starting with "Error" is kept in ErrorList, which
    ''' must already exist; Execute creates it before the run.
    ''' </summary>
    Friend Sub ShowProgress(ByVal Title As String, ByVal Key As String, ByVal Lst As Generic.Dictionary(Of String, Item))
        tsslMiddle.Text = Title
        Application.DoEvents()
        If Title.StartsWith("Error") Then
            ErrorList.Add(New ErrorItem(Title, Key, Lst))
        End If

    End Sub

    ''' <summary>
    ''' Works only after a preview. The details dialog is disposed before its OK result starts
    ''' Execute.
    ''' </summary>
    Private Sub cmdProcDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcDetails.Click
        If laProcStatus.Text.Equals("Preview Done") Then
            Dim prd As New PreviewDetails
            Dim dr As DialogResult = prd.ShowDialog()
            prd.Dispose()
            If dr = Windows.Forms.DialogResult.OK Then
                cmdProcExecute_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' WhichButton finds the label under the context menu, or returns Nothing when none lies there.
    ''' The property grid edits the pair object held in the label's Tag directly.
    ''' </summary>
    Private Sub ctxPairButtonProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxPairButtonProperties.Click
        Dim La As Label = WhichButton(ctxPairButtonProperties)
        If La Is Nothing Then Exit Sub
        Dim fp As FolderPair = La.Tag
        tsslLeft.Text = "Showing Properties for " & La.Text
        Application.DoEvents()

        Dim prp As New frmPropertyShow
        With prp
            .Text = "Properties of " & fp.Name
            .PropertyGrid1.SelectedObject = fp
            .ShowDialog()
        End With
        tsslLeft.Text = "Ready"
    End Sub

    Private Sub ctxPairButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxPairButtonDelete.Click
        Dim La As Label = WhichButton(ctxPairButtonDelete)
        If La Is Nothing Then Exit Sub
        Dim fp As FolderPair = La.Tag
        Dim dr As DialogResult = MsgBox("Do you really wish to permanently Delete the FolderPair " & fp.Name & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete FolderPair?")
        If dr <> Windows.Forms.DialogResult.Yes Then Exit Sub

        ' JustOne marks the cases where restacking starts at Y 8: a single pair, or the first
        ' label removed. Otherwise the remaining labels start at the first one's Y. With labels at
        ' 8, 29 and 50, each 13 high, deleting the middle one leaves 8 and 29. Deleting the first
        ' moves the others to 8 and 29.
        Dim JustOne As Boolean = False
        If PairCount = 1 OrElse PairButtons(0) Is La Then
            JustOne = True
        End If
        PairButtons.Remove(La)
        pnlButtons.Controls.Remove(La)
        RemoveHandler La.Click, AddressOf laButtonOthers_Click
        Dim Y As Integer = 8
        ' PairCount still holds the count before removal here; it is decremented at the end.
        If PairCount > 0 AndAlso JustOne = False Then
            Y = PairButtons(0).Location().Y
        End If
        For Each ele As Label In PairButtons
            ele.Location = New Point(12, Y)
            Y += ele.Height + 8
        Next
        FolderPairs.Remove(fp.Name)
        PairCount -= 1
    End Sub

    ''' <summary>
    ''' Shows the same option listing that the stats file contains, in a modal viewer.
    ''' </summary>
    Private Sub ctxPairButtonShowOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxPairButtonShowOptions.Click
        Dim La As Label = WhichButton(ctxPairButtonShowOptions)
        If La Is Nothing Then Exit Sub
        Dim fp As FolderPair = La.Tag
        Dim fst As New frmShowText
        With fst
            .Text = "Options for " & fp.Name
            .txtDisplay.Lines = OptList(fp).ToArray
            .txtDisplay.SelectionStart = 0
            .txtDisplay.SelectionLength = 0
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Builds the option listing used by the stats file and the options viewer: both paths, the
    ''' four pair settings, then the pair's four global lists and its four pair-specific lists. Each
    ''' list gets a blank line and a title, followed by its entries, or "None" when empty. The CrLf
    ''' after the title line makes it show as two lines in a text box.
    ''' </summary>
    Private Function OptList(ByVal FP As FolderPair) As Generic.List(Of String)
        Dim OList As New List(Of String)(64)
        With OList
            .Add("Source: " & FP.Source)
            .Add("Target: " & FP.Target)
            .Add("")

            .Add(FP.Name() & " --- Options" & ControlChars.CrLf)
            .Add("Overwrite Newer Files -- " & FP.Overwrite.ToString)
            .Add("Use Global Excludes   -- " & FP.UseGlobalExcludes.ToString)
            .Add("Use Global Ignores    -- " & FP.UseGlobalIgnores.ToString)
            .Add("DeleteExcluded        -- " & FP.DeleteExcluded.ToString)

            Dim GLists() As Generic.List(Of String) = {FP.GlobalDirExclude, FP.GlobalDirIgnore, FP.GlobalFileExclude, FP.GlobalFileIgnore}
            Dim GLNames() As String = {"Global Directory Exclude List", "Global Directory Ignore List", "Global File Exclude List", "Global File Ignore List"}

            For j As Integer = 0 To GLists.Length - 1
                .Add("")
                .Add(GLNames(j))
                If GLists(j).Count > 0 Then
                    .AddRange(GLists(j))
                Else
                    .Add("None")
                End If
            Next
            ' The same arrays are reused for the pair-specific lists, so both loops write the same
            ' layout.
            GLists = {FP.DirExclude, FP.DirIgnore, FP.FileExclude, FP.FileIgnore}
            GLNames = {"Pair Specific Directory Exclude List", "Pair Specific Directory Ignore List", "Pair Specific File Exclude List", "Pair Specific File Ignore List"}
            For j As Integer = 0 To GLists.Length - 1
                .Add("")
                .Add(GLNames(j))
                If GLists(j).Count > 0 Then
                    .AddRange(GLists(j))
                Else
                    .Add("None")
                End If
            Next

        End With
        Return OList
    End Function

    ''' <summary>
    ''' Renames a pair after three checks. A change of case only counts as no change. Empty input,
    ''' including a cancelled InputBox, is refused, and so is an existing name.
    ''' </summary>
    Private Sub ctxPairButtonRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxPairButtonRename.Click
        Dim La As Label = WhichButton(ctxPairButtonRename)
        If La Is Nothing Then Exit Sub
        Dim fp As FolderPair = La.Tag
        Dim newname As String = InputBox("Rename: " & fp.Name, "Rename FolderPair", fp.Name)
        If newname.ToUpper.Equals(fp.Name.ToUpper) Then
            MsgBox("No Change Requested", MsgBoxStyle.Exclamation, "Rename FolderPair")
            Exit Sub
        End If
        If newname.Length < 1 Then
            MsgBox("No new name entered", MsgBoxStyle.Exclamation, "Rename FolderPair")
            Exit Sub
        End If
        If FolderPairs.Contains(newname) Then
            MsgBox(newname & " Already exists -- Choose another name", , "Rename FolderPair -- Duplicate Name")
            Exit Sub
        End If

        MyLog.WriteLine("Changed FolderPair Name From: " & fp.Name & " To: " & newname)
        ' remove from nested list
        FolderPairs.Remove(fp.Name)
        fp.Name = newname
        FolderPairs.Add(fp)
        La.Text = newname
    End Sub

    ''' <summary>
    ''' Converts the screen location of the menu strip holding MenuI into pnlButtons client
    ''' coordinates, makes a 2 by 2 box there and returns the first label whose bounds it touches. A
    ''' label is found only when the menu's top-left corner lies over it, as when the menu opens at
    ''' the clicked point; otherwise the result is Nothing.
    ''' </summary>
    Private Function WhichButton(ByVal MenuI As ToolStripMenuItem) As Label
        Dim rlocButton As Rectangle = New Rectangle(pnlButtons.PointToClient(MenuI.GetCurrentParent.Location), New Size(2, 2)) ' pnlbuttons Point
        For Each lb As Label In PairButtons
            Dim rect As New Rectangle(lb.Location, lb.Size)
            If rlocButton.IntersectsWith(rect) Then
                Return lb
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Clicking a count cell lists the items behind it. The cell's Tag is the dictionary of items;
    ''' when there is none, or it is empty, a message is shown instead.
    ''' </summary>
    Private Sub lvResults_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvResults.MouseClick
        Dim lvhti As ListViewHitTestInfo = lvResults.HitTest(e.Location)
        If lvhti.Item Is Nothing Then
            Exit Sub
        Else
            If lvhti.SubItem.Tag Is Nothing OrElse lvhti.SubItem.Tag.count = 0 Then
                MsgBox("No additional information is available for this aspect of " & lvhti.Item.Text.Trim, MsgBoxStyle.Exclamation)
            Else
                Dim sb As New Text.StringBuilder()

                ' The title is built from the column and the row. Column 1 reads as preview and
                ' any other column as execution; rows past index 5 read as files. Column 1 of row
                ' 7, captioned "   To Create", gives "Preview Information for Files To Create".
                Dim index As Integer = lvhti.Item.SubItems.IndexOf(lvhti.SubItem)
                If index = 1 Then
                    sb.Append("Preview Information for ")
                Else
                    sb.Append("Execution Information for ")
                End If
                index = lvResults.Items.IndexOf(lvhti.Item)
                If index > 5 Then
                    sb.Append("Files ")
                Else
                    sb.Append("Directories ")
                End If
                sb.Append(lvhti.Item.Text.Trim)

                Dim fsh As New frmShowText()
                With fsh
                    Dim lstSub As Generic.Dictionary(Of String, Item) = DirectCast(lvhti.SubItem.Tag, Generic.Dictionary(Of String, Item))
                    .Text = sb.ToString
                    ' Each key is replaced in place by its item's FullName, so the window lists
                    ' full names, sorted by DirNameComparer, rather than keys.
                    Dim sortkey() As String = KeyArray(lstSub.Keys)
                    For j As Integer = 0 To sortkey.Length - 1
                        sortkey(j) = lstSub(sortkey(j)).FullName()
                    Next
                    Array.Sort(sortkey, New DirNameComparer())

                    .txtDisplay.Lines = sortkey

                    .txtDisplay.SelectionStart = 0
                    .txtDisplay.SelectionLength = 0
                    .StartPosition = FormStartPosition.CenterScreen
                    .ShowDialog()
                    .Dispose()
                End With

            End If
        End If
    End Sub
End Class
