''' <summary>
''' The mirror: DoOperations.Execute after AnalyzePair, as frmMain runs it, and the statistics that
''' Save/View Stats writes through Analysis.ShowState.
''' </summary>
Public Class MirrorTests
    ''' <summary>
    ''' A fixed UTC time, so write times can be compared exactly; files made without it keep the
    ''' time they were written.
    ''' </summary>
    Private Shared ReadOnly Stamp As New Date(2022, 6, 1, 12, 0, 0, DateTimeKind.Utc)

    ''' <summary>
    ''' Relative paths of every file and folder below Base, folders ending in "/".
    ''' </summary>
    Private Shared Function Tree(ByVal Base As String) As String()
        ' Cutting Base.Length characters keeps each entry's leading separator, and ordinal
        ' ordering makes the two trees sort the same way whatever the culture.
        Return Directory.GetFileSystemEntries(Base, "*", SearchOption.AllDirectories).Select(
            Function(P) P.Substring(Base.Length) & If(Directory.Exists(P), "/", "")).OrderBy(Function(P) P, StringComparer.Ordinal).ToArray
    End Function

    <Fact>
    Public Sub ExecuteMakesTheTargetAMirror()
        Using T As New TestTree
            ' new.txt exists only in the source and must be created.
            T.MakeFile("src/new.txt", 11, Stamp)
            ' changed.txt is bigger and newer in the source than in the target, so it must be
            ' overwritten.
            T.MakeFile("src/changed.txt", 12, Stamp)
            T.MakeFile("tgt/changed.txt", 3, Stamp.AddDays(-2))
            ' same.txt has the same size and time on both sides and must be left alone.
            T.MakeFile("src/sub/same.txt", 4, Stamp)
            T.MakeFile("tgt/sub/same.txt", 4, Stamp)
            T.MakeFile("src/newdir/deep/f.bin", 500, Stamp)
            ' x.tmp matches the exclude pattern, so it is never copied.
            T.MakeFile("src/x.tmp", 1)
            ' gone.txt and olddir exist only in the target and must go.
            T.MakeFile("tgt/gone.txt", 5)
            T.MakeFile("tgt/olddir/o.txt", 5)
            ' y.tmp is excluded, yet the assertions further down expect it among the deleted
            ' files.
            T.MakeFile("tgt/y.tmp", 1)
            ' notes.keep matches the ignore pattern and must survive in the target.
            T.MakeFile("tgt/notes.keep", 2)
            ' Creating deep/f.bin changes newdir's write time, so the stamp is set afterwards; the
            ' assertion below expects the copied folder to carry it.
            Directory.SetLastWriteTimeUtc(Path.Combine(T.Src, "newdir"), Stamp)
            Dim FP As FolderPair = T.Pair
            FP.FileExclude = New List(Of String)({"*.tmp"})
            FP.FileIgnore = New List(Of String)({"*.keep"})
            ' Fills T.SrcList, T.TgtList and the preview lists in Results that Execute works from.
            T.Analyze(FP)
            Dim Reports As New List(Of String)

            ' The callback records every report title and returns False for each.
            DoOperations.Execute(T.SrcList, T.TgtList,
                Function(Title, Key, Lst)
                    Reports.Add(Title)
                    Return False
                End Function)

            Assert.DoesNotContain(Reports, Function(R) R.StartsWith("Error"))
            ' The expected target is the source tree without the excluded x.tmp, plus the ignored
            ' notes.keep.
            Dim Expected As String() = Tree(T.Src).Where(Function(P) P <> "/x.tmp").Concat({"/notes.keep"}).OrderBy(Function(P) P, StringComparer.Ordinal).ToArray
            Assert.Equal(Expected, Tree(T.Tgt))
            For Each Rel As String In {"/new.txt", "/changed.txt", "/newdir/deep/f.bin"}
                Assert.Equal(File.ReadAllBytes(T.Src & Rel), File.ReadAllBytes(T.Tgt & Rel))
                ' Write times are copied as well as bytes, which is what lets the second preview
                ' find nothing changed.
                Assert.Equal(File.GetLastWriteTimeUtc(T.Src & Rel), File.GetLastWriteTimeUtc(T.Tgt & Rel))
            Next
            Assert.Equal(Stamp, Directory.GetLastWriteTimeUtc(T.Tgt & "/newdir"))
            Assert.Equal({"/gone.txt", "/y.tmp"}, TestTree.Keys(Results.FilesDeleted))
            ' olddir counts as one folder deletion; its file o.txt does not appear among the
            ' deleted files.
            Assert.Equal({"/olddir"}, TestTree.Keys(Results.DirsDeleted))

            ' A second preview finds nothing to do.
            T.Analyze(FP)
            ' A preview of the mirrored tree leaves every to-do list empty.
            Assert.Empty(Results.FilesToCreate)
            Assert.Empty(Results.FilesToOverWrite)
            Assert.Empty(Results.FilesToDelete)
            Assert.Empty(Results.DirsToCopy)
            Assert.Empty(Results.DirsToDelete)
        End Using
    End Sub

    <Fact>
    Public Sub FileThatCannotBeCopiedIsReportedAndSkipped()
        Using T As New TestTree
            T.MakeFile("src/vanishes.txt", 5)
            T.MakeFile("src/stays.txt", 5)
            T.Analyze(T.Pair)
            ' The file is deleted after the preview has listed it, so copying it fails during
            ' Execute.
            File.Delete(Path.Combine(T.Src, "vanishes.txt"))
            Dim Errors As New List(Of String)

            DoOperations.Execute(T.SrcList, T.TgtList,
                Function(Title, Key, Lst)
                    ' The key of each item reported under an "Error" title is collected.
                    If Title.StartsWith("Error") Then Errors.Add(Key)
                    Return False
                End Function)

            ' Exactly one error is reported; the file is counted as skipped, and Execute goes on
            ' to create the other file.
            Assert.Equal({"/vanishes.txt"}, Errors)
            Assert.Equal({"/vanishes.txt"}, TestTree.Keys(Results.FilesSkipped))
            Assert.Equal({"/stays.txt"}, TestTree.Keys(Results.FilesCreated))
        End Using
    End Sub

    <Fact>
    Public Sub ShowStateWritesThePreviewAndThenWhatWasDone()
        Using T As New TestTree
            T.MakeFile("src/new.txt", 5)
            T.MakeFile("src/changed.txt", 6, Stamp)
            T.MakeFile("tgt/changed.txt", 3, Stamp.AddDays(-2))
            T.MakeFile("tgt/gone.txt", 5)
            T.MakeFile("src/newdir/f.txt", 5)
            T.MakeFile("tgt/olddir/o.txt", 5)
            T.Analyze(T.Pair)
            ' The stats file is kept under Root, so disposing the tree removes it.
            Dim Stats As String = Path.Combine(T.Root, "Stats.txt")
            Using SW As New StreamWriter(Stats, False)
                ' With False, only the preview lists are written, each under a header of the form
                ' "Name -- (count)".
                Analysis.ShowState(SW, False)
            End Using
            Dim Lines As String() = File.ReadAllLines(Stats)
            For Each Header As String In {"DirsToCopy -- (1)", "DirsToDelete -- (1)", "FilesToCreate -- (1)", "FilesToOverWrite -- (1)", "FilesToDelete -- (1)"}
                Assert.Contains(Header, Lines)
            Next
            ' Entries are tab-indented and start with the item's full path, followed by " -- (".
            Assert.Contains(Lines, Function(L) L.StartsWith(vbTab & Path.Combine(T.Src, "new.txt") & " -- ("))
            ' Nothing is written about completed work before Execute has run.
            Assert.DoesNotContain(Lines, Function(L) L.StartsWith("FilesCreated"))

            DoOperations.Execute(T.SrcList, T.TgtList, Function(Title, Key, Lst) False)
            ' Append is False, so the file is replaced and the lines read next come only from the
            ' second ShowState.
            Using SW As New StreamWriter(Stats, False)
                Analysis.ShowState(SW, True)
            End Using
            Lines = File.ReadAllLines(Stats)
            ' With True, the lists of work done are written, each holding the one item done.
            For Each Header As String In {"DirsCopied -- (1)", "DirsDeleted -- (1)", "FilesCreated -- (1)", "FilesOverwritten -- (1)", "FilesDeleted -- (1)"}
                Assert.Contains(Header, Lines)
            Next
        End Using
    End Sub
End Class
