''' <summary>
''' A scratch folder for one test, with the program's shared state pointed at it: AppDataPath, a
''' running log, no pairs and empty global lists. Disposing deletes the folder.
''' </summary>
Public Class TestTree
    Implements IDisposable

    Public ReadOnly Root As String

    Public Sub New()
        Root = Path.Combine(Path.GetTempPath(), "dirmirror-test-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Root)
        AppDataPath = Path.Combine(Root, "appdata")
        MyLog = New Logger
        MyLog.NoLog = False
        For Each Key As String In FolderPairs.Keys
            FolderPairs.Remove(Key)
        Next
        FolderPairs.DirExclude = New List(Of String)
        FolderPairs.FileExclude = New List(Of String)
        FolderPairs.DirIgnore = New List(Of String)
        FolderPairs.FileIgnore = New List(Of String)
    End Sub

    ''' <summary>
    ''' Writes a file of Size bytes at the relative path (made with "/"), with the given write
    ''' time if one is given, and returns its full path.
    ''' </summary>
    Public Function MakeFile(ByVal RelPath As String, ByVal Size As Integer, Optional ByVal WriteTimeUtc As Date = Nothing) As String
        Dim Full As String = Path.Combine(Root, RelPath)
        Directory.CreateDirectory(Path.GetDirectoryName(Full))
        File.WriteAllBytes(Full, Enumerable.Repeat(CByte(65), Size).ToArray)
        If WriteTimeUtc <> Nothing Then File.SetLastWriteTimeUtc(Full, WriteTimeUtc)
        Return Full
    End Function

    Public Function MakeDir(ByVal RelPath As String) As String
        Return Directory.CreateDirectory(Path.Combine(Root, RelPath)).FullName
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        MyLog.Close()
        Directory.Delete(Root, True)
    End Sub
End Class
