''' <summary>
''' The preview: Analysis.AnalyzePair on trees made by the test, one rule a test, asserted on the
''' Results lists.
''' </summary>
Public Class AnalysisTests
    Private Shared ReadOnly Stamp As New Date(2022, 6, 1, 12, 0, 0, DateTimeKind.Utc)

    <Fact>
    Public Sub FileOnlyInSourceIsCreated()
        Using T As New TestTree
            T.MakeFile("src/new.txt", 5)
            T.Analyze(T.Pair)
            Assert.Equal({"/new.txt"}, TestTree.Keys(Results.FilesToCreate))
            Assert.Empty(Results.FilesToDelete)
        End Using
    End Sub

    <Fact>
    Public Sub FileOnlyInTargetIsDeleted()
        Using T As New TestTree
            T.MakeFile("tgt/old.txt", 5)
            T.Analyze(T.Pair)
            Assert.Equal({"/old.txt"}, TestTree.Keys(Results.FilesToDelete))
            Assert.Empty(Results.FilesToCreate)
        End Using
    End Sub

    <Fact>
    Public Sub SameFileIsUnchanged()
        Using T As New TestTree
            T.MakeFile("src/same.txt", 5, Stamp)
            T.MakeFile("tgt/same.txt", 5, Stamp)
            T.Analyze(T.Pair)
            Assert.Equal({"/same.txt"}, TestTree.Keys(Results.FilesUnchanged))
            Assert.Empty(Results.FilesToOverWrite)
        End Using
    End Sub

    <Fact>
    Public Sub OlderTargetIsOverwritten()
        Using T As New TestTree
            T.MakeFile("src/f.txt", 5, Stamp)
            T.MakeFile("tgt/f.txt", 5, Stamp.AddDays(-1))
            Dim FP As FolderPair = T.Pair
            FP.Overwrite = OverwriteOption.Never
            T.Analyze(FP)
            Assert.Equal({"/f.txt"}, TestTree.Keys(Results.FilesToOverWrite))
        End Using
    End Sub

    <Theory>
    <InlineData(OverwriteOption.Always, True)>
    <InlineData(OverwriteOption.Never, False)>
    Public Sub NewerTargetFollowsTheOverwriteOption(ByVal Option_ As OverwriteOption, ByVal Overwritten As Boolean)
        Using T As New TestTree
            T.MakeFile("src/f.txt", 5, Stamp)
            T.MakeFile("tgt/f.txt", 7, Stamp.AddDays(1))
            Dim FP As FolderPair = T.Pair
            FP.Overwrite = Option_
            T.Analyze(FP)
            Assert.Equal(Overwritten, Results.FilesToOverWrite.ContainsKey("/f.txt"))
            Assert.Equal(Not Overwritten, Results.FilesSkipped.ContainsKey("/f.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub FolderOnlyInSourceIsCopiedWhole()
        Using T As New TestTree
            T.MakeFile("src/new/deep/f.txt", 5)
            T.Analyze(T.Pair)
            Assert.Equal({"/new"}, TestTree.Keys(Results.DirsToCopy))
            Assert.Equal({"/new/deep"}, TestTree.Keys(Results.SubDirUpdate))
            Assert.Empty(Results.FilesToCreate)
        End Using
    End Sub

    <Fact>
    Public Sub FolderOnlyInTargetIsDeletedWhole()
        Using T As New TestTree
            T.MakeFile("tgt/old/deep/f.txt", 5)
            T.Analyze(T.Pair)
            Assert.Equal({"/old"}, TestTree.Keys(Results.DirsToDelete))
            Assert.Empty(Results.FilesToDelete)
        End Using
    End Sub

    ''' <summary>
    ''' Excluded names, also inside a folder that only one side has, are neither copied nor, unless
    ''' DeleteExcluded, deleted from the target.
    ''' </summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub ExcludedNamesAndDeleteExcluded(ByVal DeleteExcluded As Boolean)
        Using T As New TestTree
            T.MakeFile("src/x.tmp", 1)
            T.MakeFile("src/bin/a.dll", 1)
            T.MakeFile("src/new/bin/a.dll", 1)
            T.MakeFile("tgt/y.tmp", 1)
            T.MakeFile("tgt/bin/b.dll", 1)
            T.MakeFile("tgt/old/bin/b.dll", 1)
            Dim FP As FolderPair = T.Pair
            FP.FileExclude = New List(Of String)({"*.tmp"})
            FP.DirExclude = New List(Of String)({"/bin/"})
            FP.DeleteExcluded = DeleteExcluded
            T.Analyze(FP)
            Assert.Equal({"/x.tmp"}, TestTree.Keys(Results.FilesExcluded))
            Assert.Empty(Results.FilesToCreate)
            Assert.Empty(Results.DirsToCopy)
            If DeleteExcluded Then
                Assert.Equal({"/y.tmp"}, TestTree.Keys(Results.FilesToDelete))
                Assert.Equal({"/bin", "/old/bin"}, TestTree.Keys(Results.DirsToDelete))
            Else
                Assert.Empty(Results.FilesToDelete)
                Assert.Empty(Results.DirsToDelete)
                Assert.Equal({"/bin", "/new/bin", "/old/bin"}, TestTree.Keys(Results.DirsExcluded))
            End If
        End Using
    End Sub

    <Fact>
    Public Sub IgnoredNamesStayInTheTarget()
        Using T As New TestTree
            T.MakeFile("tgt/notes.keep", 1)
            T.MakeFile("tgt/cache/c.bin", 1)
            T.MakeFile("tgt/old/kept.keep", 1)
            T.MakeFile("tgt/old/gone.txt", 1)
            T.MakeFile("tgt/old/cache/c.bin", 1)
            Dim FP As FolderPair = T.Pair
            FP.FileIgnore = New List(Of String)({"*.keep"})
            FP.DirIgnore = New List(Of String)({"/cache/"})
            T.Analyze(FP)
            Assert.Equal({"/notes.keep", "/old/kept.keep"}, TestTree.Keys(Results.FilesIgnored))
            Assert.Equal({"/cache", "/old/cache"}, TestTree.Keys(Results.DirsIgnored))
            ' A target-only folder holding an ignored file is kept and only cleaned.
            Assert.Equal({"/old"}, TestTree.Keys(Results.DirsRetained))
            Assert.Equal({"/old/gone.txt"}, TestTree.Keys(Results.FilesToDelete))
            Assert.Empty(Results.DirsToDelete)
        End Using
    End Sub

    ''' <summary>
    ''' The global lists apply only to pairs that use them.
    ''' </summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub GlobalListsFollowUseGlobal(ByVal UseGlobal As Boolean)
        Using T As New TestTree
            T.MakeFile("src/x.tmp", 1)
            T.MakeFile("tgt/y.keep", 1)
            FolderPairs.FileExclude = New List(Of String)({"*.TMP"})
            FolderPairs.FileIgnore = New List(Of String)({"*.keep"})
            Dim FP As FolderPair = T.Pair
            FP.UseGlobalExcludes = UseGlobal
            FP.UseGlobalIgnores = UseGlobal
            T.Analyze(FP)
            Assert.Equal(UseGlobal, Results.FilesExcluded.ContainsKey("/x.tmp"))
            Assert.Equal(Not UseGlobal, Results.FilesToCreate.ContainsKey("/x.tmp"))
            Assert.Equal(UseGlobal, Results.FilesIgnored.ContainsKey("/y.keep"))
            Assert.Equal(Not UseGlobal, Results.FilesToDelete.ContainsKey("/y.keep"))
        End Using
    End Sub

    <Fact>
    Public Sub GetResultsRowsCellsAndTags()
        Using T As New TestTree
            T.MakeFile("src/new/a.bin", 100)
            T.MakeFile("src/b.bin", 20)
            T.MakeFile("tgt/c.bin", 3)
            T.Analyze(T.Pair)

            Dim Rows() As ListViewItem = Results.GetResults(ResSet.Preview Or ResSet.Dirs Or ResSet.Files Or ResSet.Headers)
            Assert.Equal({"Directories", "   To Create", "   To Delete", "   Excluded", "   Ignored", "   Skipped", "Files",
                          "   To Create", "   To Overwrite", "   To Delete", "   Unchanged", "   Excluded", "   Ignored", "   Skipped"},
                         Rows.Select(Function(R) R.Text))
            Assert.All(Rows, Sub(R) Assert.Equal(4, R.SubItems.Count))
            Assert.Null(Rows(0).SubItems(1).Tag)
            Assert.Equal({"1", "", "100"}, {Rows(1).SubItems(1).Text, Rows(1).SubItems(2).Text, Rows(1).SubItems(3).Text})
            Assert.Same(Results.DirsToCopy, Rows(1).SubItems(1).Tag)
            Assert.Equal("20", Rows(7).SubItems(3).Text)
            Assert.Same(Results.FilesToDelete, Rows(9).SubItems(1).Tag)

            ' After a mirror the Done cells count and hold what was done.
            Results.FilesDeleted.Add("/c.bin", Results.FilesToDelete("/c.bin"))
            Rows = Results.GetResults(ResSet.All)
            Assert.Equal("   Deleted", Rows(9).Text)
            Assert.Equal({"1", "1", "3"}, {Rows(9).SubItems(1).Text, Rows(9).SubItems(2).Text, Rows(9).SubItems(3).Text})
            Assert.Same(Results.FilesDeleted, Rows(9).SubItems(2).Tag)

            ' The details dialog asks for one part without headers.
            Assert.Equal(5, Results.GetResults(ResSet.Preview Or ResSet.Dirs).Length)
        End Using
    End Sub
End Class
