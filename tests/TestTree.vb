<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A scratch folder for one test, with the program's shared state pointed at it: AppDataPath, a
''' running log, no pairs and empty global lists. Src and Tgt are the two folders of a pair.
''' Disposing deletes the folder.
''' </summary>
Public Class TestTree
    Implements IDisposable

    Public ReadOnly Root As String
    Public ReadOnly Src As String
    Public ReadOnly Tgt As String
    Public SrcList As DirList
    Public TgtList As DirList

    Public Sub New()
        Root = Path.Combine(Path.GetTempPath(), "dirmirror-test-" & Guid.NewGuid.ToString("N"))
        Src = Directory.CreateDirectory(Path.Combine(Root, "src")).FullName
        Tgt = Directory.CreateDirectory(Path.Combine(Root, "tgt")).FullName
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
    ''' Writes a file of Size bytes at a path relative to Root, with the given write time if one is
    ''' given, and returns its full path.
    ''' </summary>
    Public Function MakeFile(ByVal RelPath As String, ByVal Size As Integer, Optional ByVal WriteTimeUtc As Date = Nothing) As String
        Dim Full As String = Path.Combine(Root, RelPath)
        Directory.CreateDirectory(Path.GetDirectoryName(Full))
        File.WriteAllBytes(Full, Enumerable.Repeat(CByte(65 + Size Mod 26), Size).ToArray)
        If WriteTimeUtc <> Nothing Then File.SetLastWriteTimeUtc(Full, WriteTimeUtc)
        Return Full
    End Function

    Public Function MakeDir(ByVal RelPath As String) As String
        Return Directory.CreateDirectory(Path.Combine(Root, RelPath)).FullName
    End Function

    ''' <summary>
    ''' A pair of Src and Tgt that overwrites newer target files, as the preview would after
    ''' "Yes for All".
    ''' </summary>
    Public Function Pair() As FolderPair
        Dim FP As New FolderPair("Test", Src, Tgt)
        FP.Overwrite = OverwriteOption.Always
        Return FP
    End Function

    ''' <summary>
    ''' Scans both folders and previews the pair, as frmMain does when a pair is clicked.
    ''' </summary>
    Public Sub Analyze(ByVal FP As FolderPair)
        ActiveFP = FP
        SrcList = New DirList(FP.Source)
        TgtList = New DirList(FP.Target)
        Analysis.AnalyzePair(SrcList, TgtList, FP)
    End Sub

    ''' <summary>
    ''' The sorted keys of a result list.
    ''' </summary>
    Public Shared Function Keys(ByVal List As Dictionary(Of String, Item)) As String()
        Dim K() As String = KeyArray(List.Keys)
        Array.Sort(K, StringComparer.Ordinal)
        Return K
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        MyLog.Close()
        Directory.Delete(Root, True)
    End Sub
End Class
