''' <summary>
''' DirList over trees made by the test: the walk through WinAPI and the kernel32 stand-in.
''' </summary>
Public Class ScanTests
    <Fact>
    Public Sub DirListKeysTotalsAndFileData()
        Using T As New TestTree
            Dim Stamp As New Date(2021, 3, 4, 5, 6, 7, DateTimeKind.Utc)
            ' 1234560 ticks is 0.123456 seconds, so the check below shows sub-second precision
            ' carried through the scan.
            T.MakeFile("src/a.txt", 10, Stamp.AddTicks(1234560))
            T.MakeFile("src/sub/b.bin", 300)
            T.MakeFile("src/sub/deep/c.bin", 5000)
            ' The folder whose name starts with a dot is left out of the scan: it has no key, and
            ' d.txt's 7 bytes are not counted.
            T.MakeFile("src/.hidden/d.txt", 7)
            T.MakeDir("src/empty")

            Dim DL As New DirList(T.Src)

            ' Keys are relative to the scanned folder, with "/" for the folder itself.
            Assert.Equal({"/", "/empty", "/sub", "/sub/deep"}, DL.Keys)
            Dim RootDir As DirectoryItem = DL("/")
            Assert.Equal(T.Src, DL.FullName)
            ' The three folders counted are empty, sub and sub/deep.
            Assert.Equal(3, RootDir.TotDirs)
            Assert.Equal(3, RootDir.TotFiles)
            ' 10 + 300 + 5000 = 5310 bytes, the three files outside the dot folder.
            Assert.Equal(5310D, RootDir.TotBytes)
            Dim A As FileItem = RootDir.Files.Single
            Assert.Equal("/a.txt", A.Key)
            Assert.Equal(Path.Combine(T.Src, "a.txt"), A.FullName)
            Assert.Equal(10L, A.Length)
            Assert.Equal(Stamp.AddTicks(1234560), A.LastWriteTimeUTC)
            Assert.Equal(File.GetLastWriteTimeUtc(A.FullName), A.LastWriteTimeUTC)
            ' A freshly written file carries only the Archive attribute.
            Assert.Equal(FileAttribute.Archive, A.Attributes)
            Assert.Equal(FileAttribute.Directory, DL("/sub").Attributes)
            ' Lookup by full path returns the same FileItem instance held in the folder's Files.
            Assert.Same(A, DL.GetFileItem(Path.Combine(T.Src, "a.txt")))
            Assert.True(DL.IsNTFS)
        End Using
    End Sub

    <Fact>
    Public Sub FolderAtFileSystemRootKeepsItsSeparator()
        ' A folder directly under "/" keeps its leading separator in FullName.
        Assert.Equal("/tmp", New RootItem("/tmp").FullName)
    End Sub

    <Fact>
    Public Sub MissingFolderFailsTheScan()
        Using T As New TestTree
            ' A folder that does not exist makes the constructor throw ApplicationException.
            Assert.Throws(Of ApplicationException)(Function() New DirList(Path.Combine(T.Root, "missing")))
        End Using
    End Sub
End Class
