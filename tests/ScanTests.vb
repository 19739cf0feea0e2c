''' <summary>
''' DirList over trees made by the test: the walk through WinAPI and the kernel32 stand-in.
''' </summary>
Public Class ScanTests
    <Fact>
    Public Sub DirListKeysTotalsAndFileData()
        Using T As New TestTree
            Dim Stamp As New Date(2021, 3, 4, 5, 6, 7, DateTimeKind.Utc)
            T.MakeFile("src/a.txt", 10, Stamp.AddTicks(1234560))
            T.MakeFile("src/sub/b.bin", 300)
            T.MakeFile("src/sub/deep/c.bin", 5000)
            T.MakeFile("src/.hidden/d.txt", 7)
            T.MakeDir("src/empty")
            Dim Base As String = Path.Combine(T.Root, "src")

            Dim DL As New DirList(Base)

            Dim Sep As String = Path.DirectorySeparatorChar
            Assert.Equal({Sep, Sep & "empty", Sep & "sub", Sep & "sub" & Sep & "deep"}, DL.Keys)
            Dim RootDir As DirectoryItem = DL(Sep)
            Assert.Equal(Base, DL.FullName)
            Assert.Equal(3, RootDir.TotDirs)
            Assert.Equal(3, RootDir.TotFiles)
            Assert.Equal(5310D, RootDir.TotBytes)
            Dim A As FileItem = RootDir.Files.Single
            Assert.Equal("a.txt", A.Name)
            Assert.Equal(Path.Combine(Base, "a.txt"), A.FullName)
            Assert.Equal(10L, A.Length)
            Assert.Equal(Stamp.AddTicks(1234560), A.LastWriteTimeUTC)
            Assert.Equal(File.GetLastWriteTimeUtc(A.FullName), A.LastWriteTimeUTC)
            Assert.Equal(FileAttribute.Archive, A.Attributes)
            Assert.Same(A, DL.GetFileItem(Path.Combine(Base, "a.txt")))
            Assert.True(DL.IsNTFS)
        End Using
    End Sub
End Class
