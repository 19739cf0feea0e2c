''' <summary>
''' Picks the parts of the results that GetResults returns: the preview counts, the folder rows,
''' the file rows, the "Directories" and "Files" headers, and All, which adds what a mirror did.
''' </summary>
<Flags()> _
Public Enum ResSet
    Preview = 1
    Dirs = 2
    Files = 4
    Headers = 8
    All = Preview Or Dirs Or Files Or Headers Or 16
End Enum

''' <summary>
''' The lists of one preview and of the mirror that follows it, keyed by path relative to the pair's
''' folders. All state is Shared, like Analysis, which fills the preview lists, and DoOperations,
''' which fills the lists of what was done.
''' </summary>
Public Class Results
    Public Shared DirsToCopy As New Dictionary(Of String, Item)
    Public Shared DirsToDelete As New Dictionary(Of String, Item)
    Public Shared DirsExcluded As New Dictionary(Of String, Item)
    Public Shared DirsIgnored As New Dictionary(Of String, Item)
    Public Shared DirsRetained As New Dictionary(Of String, Item)
    Public Shared DirsUnchanged As New Dictionary(Of String, Item)
    Public Shared DirsSkipped As New Dictionary(Of String, Item)
    Public Shared SubDirUpdate As New Dictionary(Of String, Item)
    Public Shared DirsCreated As New Dictionary(Of String, Item)
    Public Shared DirsDeleted As New Dictionary(Of String, Item)
    Public Shared DirsUpdated As New Dictionary(Of String, Item)
    Public Shared FilesToCreate As New Dictionary(Of String, Item)
    Public Shared FilesToOverWrite As New Dictionary(Of String, Item)
    Public Shared FilesToDelete As New Dictionary(Of String, Item)
    Public Shared FilesUnchanged As New Dictionary(Of String, Item)
    Public Shared FilesExcluded As New Dictionary(Of String, Item)
    Public Shared FilesIgnored As New Dictionary(Of String, Item)
    Public Shared FilesSkipped As New Dictionary(Of String, Item)
    Public Shared FilesCreated As New Dictionary(Of String, Item)
    Public Shared FilesOverWritten As New Dictionary(Of String, Item)
    Public Shared FilesDeleted As New Dictionary(Of String, Item)

    ''' <summary>
    ''' Empties every list before a new preview.
    ''' </summary>
    Public Shared Sub ResetLists()
        For Each D As Dictionary(Of String, Item) In New Dictionary(Of String, Item)() { _
            DirsToCopy, DirsToDelete, DirsExcluded, DirsIgnored, DirsRetained, DirsUnchanged, DirsSkipped, _
            SubDirUpdate, DirsCreated, DirsDeleted, DirsUpdated, FilesToCreate, FilesToOverWrite, FilesToDelete, _
            FilesUnchanged, FilesExcluded, FilesIgnored, FilesSkipped, FilesCreated, FilesOverWritten, FilesDeleted}
            D.Clear()
        Next
    End Sub

    ''' <summary>
    ''' Rows of four cells (Action, Found, Done, Bytes), in the order of frmMain's PreviewText. The
    ''' Found and Done cells hold their list in Tag. Done is filled only for ResSet.All, and then
    ''' Bytes is the size of what was done rather than of what was found.
    ''' </summary>
    Public Shared Function GetResults(ByVal Sets As ResSet) As ListViewItem()
        Dim Rows As New List(Of ListViewItem)
        Dim Done As Boolean = (Sets And ResSet.All) = ResSet.All
        If (Sets And ResSet.Dirs) <> 0 Then
            If (Sets And ResSet.Headers) <> 0 Then Rows.Add(MakeRow("Directories", Nothing, Nothing, False))
            Rows.Add(MakeRow(IIf(Done, "   Created", "   To Create"), DirsToCopy, DirsCreated, Done))
            Rows.Add(MakeRow(IIf(Done, "   Deleted", "   To Delete"), DirsToDelete, DirsDeleted, Done))
            Rows.Add(MakeRow("   Excluded", DirsExcluded, Nothing, Done))
            Rows.Add(MakeRow("   Ignored", DirsIgnored, Nothing, Done))
            Rows.Add(MakeRow("   Skipped", DirsSkipped, Nothing, Done))
        End If
        If (Sets And ResSet.Files) <> 0 Then
            If (Sets And ResSet.Headers) <> 0 Then Rows.Add(MakeRow("Files", Nothing, Nothing, False))
            Rows.Add(MakeRow(IIf(Done, "   Created", "   To Create"), FilesToCreate, FilesCreated, Done))
            Rows.Add(MakeRow(IIf(Done, "   Overwritten", "   To Overwrite"), FilesToOverWrite, FilesOverWritten, Done))
            Rows.Add(MakeRow(IIf(Done, "   Deleted", "   To Delete"), FilesToDelete, FilesDeleted, Done))
            Rows.Add(MakeRow("   Unchanged", FilesUnchanged, Nothing, Done))
            Rows.Add(MakeRow("   Excluded", FilesExcluded, Nothing, Done))
            Rows.Add(MakeRow("   Ignored", FilesIgnored, Nothing, Done))
            Rows.Add(MakeRow("   Skipped", FilesSkipped, Nothing, Done))
        End If
        Return Rows.ToArray
    End Function

    ''' <summary>
    ''' A header row has no Found list and keeps its three other cells empty.
    ''' </summary>
    Private Shared Function MakeRow(ByVal Action As String, ByVal Found As Dictionary(Of String, Item), _
                                    ByVal DoneList As Dictionary(Of String, Item), ByVal Done As Boolean) As ListViewItem
        Dim Row As New ListViewItem(Action)
        Dim FoundCell As ListViewItem.ListViewSubItem = Row.SubItems.Add("")
        Dim DoneCell As ListViewItem.ListViewSubItem = Row.SubItems.Add("")
        Dim BytesCell As ListViewItem.ListViewSubItem = Row.SubItems.Add("")
        If Found Is Nothing Then Return Row
        FoundCell.Text = Found.Count.ToString("#,##0")
        FoundCell.Tag = Found
        Dim Sized As Dictionary(Of String, Item) = Found
        If Done AndAlso DoneList IsNot Nothing Then
            DoneCell.Text = DoneList.Count.ToString("#,##0")
            DoneCell.Tag = DoneList
            Sized = DoneList
        End If
        BytesCell.Text = Size(Sized).ToString("#,##0")
        Return Row
    End Function

    ''' <summary>
    ''' Files count their length and folders the bytes of their whole tree.
    ''' </summary>
    Private Shared Function Size(ByVal List As Dictionary(Of String, Item)) As Decimal
        Dim Bytes As Decimal = 0
        For Each It As Item In List.Values
            If TypeOf It Is FileItem Then
                Bytes += CType(It, FileItem).Length
            Else
                Bytes += CType(It, DirectoryItem).TotBytes
            End If
        Next
        Return Bytes
    End Function
End Class
