Public Class PreviewDetails
    Dim DateFormat As String = "MM/dd/yyyy HH:mm:ss"
    Dim NumFormat As String = "#,##0"
    ''' <summary>
    ''' These three arrays run in parallel. Index i of RptLists, RptActionText and RptContent must
    ''' describe the same list. The dictionary references are captured when the form instance is
    ''' created.
    ''' </summary>
    Dim RptLists() As Dictionary(Of String, Item) = _
        New Dictionary(Of String, Item)() _
        {Results.DirsToDelete, Results.DirsToCopy, _
        Results.FilesToDelete, Results.FilesToCreate, _
        Results.FilesToOverWrite}
    Dim RptActionText() As String = {"Dir Delete", "Dir Copy", "File Delete", _
                                  "File Copy", "File Overwrite"}
    ''' <summary>
    ''' Delete lists hold target items, copy lists hold source items, and overwrite lists hold the
    ''' source file whose target twin is looked up.
    ''' </summary>
    Dim RptContent() As RptC = {RptC.HasTgt, RptC.HasSrc, RptC.HasTgt, RptC.HasSrc, RptC.HasBoth}
    Dim ChangeList As List(Of ListViewItem)

    Private Sub cmdCloseForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseForm.Click
        ' The caller reads DialogResult; Cancel means the run is not executed.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecute.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub PreviewDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'PARTS OF THIS PROCESS INVOLVE LOAD EVENTS FOR SELECTED CONTROLS WITH SIMILAR LOGIC.
        'NOTE THE LOGIC HERE...CHANGES HERE NEED TO BE CAREFULLY ASSESSED.

        'prepare each of the lists for expected changes.
        'Files/Dirs in source that are on the target whose last
        'write times are newer or have a lower rank or older last write times.
        ChangeList = New List(Of ListViewItem)

        laPairName.Text = ActiveFP.Name

        'the tlist "lists" represent the roots of both the source and targets that
        'the user has selected. we start there.
        laSrcBase.Text = MainForm.SrcList.FullName
        laTgtBase.Text = MainForm.TgtList.FullName

        'display the info.
        lvActions.Items.Clear()

        For Each it As ListViewItem In lvNoAction.Items
            it.SubItems(1).Text = "0"
        Next

        For RptIndx As Integer = 0 To RptLists.Length - 1
            Dim ItemDict As Dictionary(Of String, Item) = RptLists(RptIndx)
            Dim Keyar() As String = KeyArray(ItemDict.Keys)
            ' Rows appear in DirNameComparer order, not dictionary order.
            Array.Sort(Keyar, New DirNameComparer)
            For Each K As String In Keyar

                'target deletes. the creation time on target is
                'an indicator of how old the item behind to be deleted is.
                Dim Bd As Item = ItemDict(K)
                Dim Lvi As ListViewItem = MakeLvi(RptActionText(RptIndx), Bd.Name, _
                                                  IO.Path.GetDirectoryName(K))

                With Lvi
                    ' Nothing marks an original row. A "No Action" row instead holds the original
                    ' row here.
                    .Tag = Nothing

                    'this tag is a reference to the dictionary from the results collection (which is cleared/rebuilt each "refresh". It will
                    'be used to remove/revert an item's action to "none".
                    .SubItems(0).Tag = Bd
                    .SubItems(1).Tag = ItemDict

                    ' The action text decides the cast, so every directory list needs text
                    ' starting with "Dir".
                    If RptActionText(RptIndx).StartsWith("Dir") Then
                        Dim BdItm As DirectoryItem = Bd
                        .SubItems(2).Tag = BdItm.DirAction
                        Select Case RptContent(RptIndx)
                            Case RptC.HasTgt
                                .SubItems(4).Text = BdItm.CreationTime.ToString(DateFormat)
                                .SubItems(6).Text = BdItm.TotBytes.ToString(NumFormat)

                            Case RptC.HasSrc
                                .SubItems(3).Text = BdItm.CreationTime.ToString(DateFormat)
                                .SubItems(5).Text = BdItm.TotBytes.ToString(NumFormat)

                        End Select
                    Else
                        Dim BdItm As FileItem = Bd
                        .SubItems(2).Tag = BdItm.FileAction
                        Select Case RptContent(RptIndx)
                            Case RptC.HasTgt
                                .SubItems(4).Text = BdItm.CreationTime.ToString(DateFormat)
                                .SubItems(6).Text = BdItm.Length.ToString(NumFormat)

                            Case RptC.HasSrc
                                .SubItems(3).Text = BdItm.CreationTime.ToString(DateFormat)
                                .SubItems(5).Text = BdItm.Length.ToString(NumFormat)

                            Case RptC.HasBoth
                                'in the case of overwrites, the bd reference is in the source file, not the target.
                                'I need to find the corresponding target---not just potential--in order 
                                'to show both dates.
                                Dim TgtFil As FileItem = Nothing
                                Dim SrcFil As FileItem = BdItm
                                ' Source and target lists share relative keys, so the source
                                ' parent's key finds the matching target directory.
                                Dim Key As String = SrcFil.Parent.Key
                                Dim Tdir As DirectoryItem = MainForm.TgtList(Key)
                                For Each Tfile As FileItem In Tdir.Files
                                    ' File names are compared case-insensitively.
                                    If Tfile.Name.ToLower.Equals(SrcFil.Name.ToLower) Then
                                        TgtFil = Tfile
                                        Exit For
                                    End If
                                Next
                                .SubItems(4).Text = TgtFil.LastWriteTime.ToString(DateFormat)
                                .SubItems(6).Text = TgtFil.Length.ToString(NumFormat)
                                .SubItems(3).Text = BdItm.LastWriteTime.ToString(DateFormat)
                                .SubItems(5).Text = BdItm.Length.ToString(NumFormat)

                        End Select

                    End If
                End With

                'create an array of objects for each subitem. I'll provide a reference to the item (type may vary) and item list somewhere.

                If RptActionText(RptIndx).IndexOf("Copy") < 0 Then
                    Lvi.ForeColor = Color.Red
                End If

                'add the listviewitem.
                lvActions.Items.Add(Lvi)
            Next
        Next

        'add events for the hierarchy that has no expansion capability. The user has to be able to
        'get at the listing. This only applies to the file name, not the record count.

        AddHandler lvDirResults.MouseClick, AddressOf lvResults_MouseClick
        AddHandler lvFileResults.MouseClick, AddressOf lvResults_MouseClick


        'now go for the results.
        SetCounts()

    End Sub

    Private Function MakeLvi(ByVal Action As String, ByVal Name As String, _
                             ByVal DirPath As String) As ListViewItem
        ' Columns are 0 action, 1 name, 2 path, 3 src date, 4 tgt date, 5 src size, 6 tgt size.
        ' The four "n/a" placeholders make indices 3-6 exist before Load writes them.
        Dim lvi As New ListViewItem(New String() {Action, Name, DirPath})
        With lvi.SubItems
            'NOTE: DON'T INSERT VALUES IN LastWrite times unless the underlying value is approp. This is relevant for overwrites.
            'something will show up in lfiles from src and tfiles from tgt. Lwrite times can vary from those of the Bd value.
            .Add("  n/a  ")
            .Add("  n/a  ")
            .Add("  n/a  ")
            .Add("  n/a  ")

        End With
        Return lvi
    End Function

    Private Enum RptC
        HasSrc
        HasTgt
        HasBoth
    End Enum

    Private Sub lvResults_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If Not (TypeOf (sender) Is ListView) Then Exit Sub
        Dim lv As ListView = DirectCast(sender, ListView)

        Dim MouseSpot As ListViewHitTestInfo = lv.HitTest(e.Location)
        Dim Dlist As Dictionary(Of String, Item)

        If MouseSpot.Item IsNot Nothing Then
            ' Rows with no dictionary tag, or an empty one, only show a message.
            If MouseSpot.SubItem.Tag Is Nothing OrElse MouseSpot.SubItem.Tag.count = 0 Then
                MsgBox("No additional information is available for this aspect of " & MouseSpot.Item.Text.Trim, _
                       MsgBoxStyle.Exclamation)
            Else

                Dim sb As New System.Text.StringBuilder
                sb.Append("Preview Information for ")
                ' "lvFileResults" has "File" at index 2, so that list gets the "Files" caption.
                If lv.Name.IndexOf("File") > 0 Then
                    sb.Append("Files ")
                Else
                    sb.Append("Directories ")
                End If
                sb.Append(MouseSpot.Item.Text.Trim)
                With New frmShowText
                    Dlist = DirectCast(MouseSpot.SubItem.Tag, Dictionary(Of String, Item))
                    .Text = sb.ToString

                    Dim Keys() As String = KeyArray(Dlist.Keys)
                    'switch here to full names so that the text box can handle a sort better.
                    For n1 As Integer = 0 To Keys.Length - 1
                        ' Keys are replaced by full names before the sort, so the listing shows
                        ' full paths.
                        Keys(n1) = (Dlist.Item(Keys(n1)).FullName)
                    Next
                    Array.Sort(Keys, New DirNameComparer)
                    .txtDisplay.Lines = Keys
                    .txtDisplay.SelectionStart = 0
                    .txtDisplay.SelectionLength = 0

                    .StartPosition = FormStartPosition.CenterScreen
                    .ShowDialog()
                    .Dispose()

                End With
            End If
        End If
    End Sub

    Dim UCDirs As Integer = 0
    Dim UCFiles As Integer = 0
    Dim UCBytes As Long = 0
    Private Sub CountUnchanged(ByVal BaseDir As DirectoryItem)
        'recursive call to count non. changed Src items. asume "directory" input.
        If BaseDir.DirAction = DirectoryItem.DirState.None Then
            UCDirs += 1
            For Each F As FileItem In BaseDir.Files
                If F.FileAction = FileItem.FileState.None Then
                    UCFiles += 1
                    UCBytes += F.Length
                End If
            Next

            For Each D As DirectoryItem In BaseDir.Directories
                CountUnchanged(D)
            Next
        End If
    End Sub

    Private Sub SetCounts()
        'maintain the Preview "add" results and the source count of Not Copied items.
        'It's not strictly the source but that all of it will be in src dirs.
        UCDirs = 0
        UCFiles = 0
        UCBytes = 0
        With lvDirResults
            .Items.Clear()
            .Items.AddRange(Results.GetResults(ResSet.Preview Or ResSet.Dirs))
        End With
        With lvFileResults
            .Items.Clear()
            .Items.AddRange(Results.GetResults(ResSet.Preview Or ResSet.Files))
        End With
        ' A lone separator is the root key of the source list.
        CountUnchanged(MainForm.SrcList(IO.Path.DirectorySeparatorChar))
        lvNoAction.Items(0).SubItems(1).Text = UCDirs.ToString(NumFormat)
        lvNoAction.Items(1).SubItems(1).Text = UCFiles.ToString(NumFormat)
        lvNoAction.Items(2).SubItems(1).Text = UCBytes.ToString(NumFormat)


    End Sub


    Private Sub lvActions_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvActions.MouseDoubleClick
        'only change state with a double click. I will be either un doing or doing the action.

        If e.Button <> MouseButtons.Left Then Exit Sub

        Dim MouseSpot As ListViewHitTestInfo = lvActions.HitTest(e.Location)

        If MouseSpot.Item Is Nothing Then Exit Sub

        'I need index in order to revert or show the new item.
        Dim lvi As ListViewItem = MouseSpot.Item
        ' The row is replaced by assigning at this index, so the index must be taken before the
        ' swap.
        Dim Indx As Integer = lvActions.Items.IndexOf(lvi)

        DoOrUnDoChange(lvi, Indx)

    End Sub

    ''' <summary>
    ''' Toggles one row. A "No Action" row keeps its original row in Tag, so a Tag holding a
    ''' ListViewItem means revert. Both paths read the item, its dictionary and its original action
    ''' from SubItems 0-2 of the row passed in.
    ''' </summary>
    Private Sub DoOrUnDoChange(ByVal lvi As ListViewItem, ByVal Indx As Integer)

        lvActions.BeginUpdate()

        Dim It As Item = lvi.SubItems(0).Tag
        Dim Dict As Dictionary(Of String, Item) = lvi.SubItems(1).Tag
        ' Dir versus file is decided by the Directory attribute, not by which list the row came
        ' from.
        Dim IsDir As Boolean = (It.Attributes And FileAttribute.Directory) = FileAttribute.Directory


        'is there a pre-existing value on the tag property of this lvi?
        'if so, this event prob emanates from a revert. remove the existing value.
        'if not, remove the value, but set it as the lvi.tag property.

        If TypeOf (lvi.Tag) Is ListViewItem Then


            'reverting. 
            'restore original values. 
            If IsDir Then
                Dim BD As DirectoryItem = It
                BD.DirAction = lvi.SubItems(2).Tag
                ' The original action comes back from SubItems(2).Tag, which Load filled before
                ' any change was made.
                Results.DirsUnchanged.Remove(It.Key)
            Else
                Dim BF As FileItem = It
                BF.FileAction = lvi.SubItems(2).Tag
                Results.FilesUnchanged.Remove(It.Key)
            End If
            ' Dictionary.Add throws on a duplicate key. This only holds because the change path
            ' removed the key from the same dictionary.
            Dict.Add(It.Key, It)
            'replace line item, remove from changelist.
            lvActions.Items(Indx) = lvi.Tag
            ChangeList.Remove(lvi.Tag)

        Else
            'making a change.
            'create new "No Action" item.
            Dim NoAction As ListViewItem = lvi.Clone
            ' Mono's Clone leaves the cells' Tags empty, and the revert reads them from this row.
            For n1 As Integer = 0 To lvi.SubItems.Count - 1
                NoAction.SubItems(n1).Tag = lvi.SubItems(n1).Tag
            Next
            NoAction.Text = ("No Action")
            NoAction.ForeColor = Color.MidnightBlue
            'update item.
            If IsDir Then
                Dim BD As DirectoryItem = It
                BD.DirAction = DirectoryItem.DirState.None
                'update dictionary.
                Results.DirsUnchanged.Add(It.Key, It)

            Else
                Dim BF As FileItem = It
                BF.FileAction = FileItem.FileState.None
                'update dictionary.
                Results.FilesUnchanged.Add(It.Key, It)
            End If

            Dict.Remove(It.Key)

            'record relationship
            NoAction.Tag = lvi

            'replace line item with "no action".
            lvActions.Items(Indx) = NoAction

            ' ChangeList keeps original rows in the order they were switched off. Ctrl+Z takes the
            ' last one, and the revert path removes it again.
            ChangeList.Add(lvi)
        End If


        ' Rows have been swapped and the dictionaries edited. Recount now so the summary lists
        ' match the new state.
        SetCounts()
        lvActions.SelectedItems.Clear()
        lvActions.EndUpdate()

        ' The main form's results list is rebuilt from the same Results sets, so it stays in step
        ' with this preview.
        With MainForm.lvResults
            .BeginUpdate()
            .Items.Clear()
            .Items.AddRange(Results.GetResults(ResSet.Preview Or ResSet.Dirs Or ResSet.Files Or ResSet.Headers))
            .EndUpdate()
        End With

    End Sub

    Private Sub lvActions_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvActions.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.Z Then
            If ChangeList.Count > 0 Then

                Dim Lvi As ListViewItem = ChangeList(ChangeList.Count - 1)

                Dim Indx As Integer
                For n1 As Integer = 0 To lvActions.Items.Count - 1
                    ' The current row for a change is the "No Action" row whose Tag is the saved
                    ' original row.
                    If lvActions.Items(n1).Tag Is Lvi Then
                        Indx = n1
                        Exit For
                    End If
                Next

                DoOrUnDoChange(lvActions.Items(Indx), Indx)
            End If
        End If
    End Sub
End Class
