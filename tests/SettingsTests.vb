''' <summary>
''' What outlives a session: the pairs file that Sub Main loads and saves, the log, and export and
''' import of pairs.
''' </summary>
Public Class SettingsTests
    ''' <summary>
    ''' Every list is filled and every option is set, so a round trip has to carry real values; the
    ''' folders themselves are never created.
    ''' </summary>
    Private Shared Function MakePair(ByVal Name As String, ByVal Root As String) As FolderPair
        Dim FP As New FolderPair(Name, Path.Combine(Root, Name & "-src"), Path.Combine(Root, Name & "-tgt"))
        FP.DirExclude = New List(Of String)({"/bin/"})
        FP.FileExclude = New List(Of String)({"*.tmp"})
        FP.DirIgnore = New List(Of String)({"/cache/"})
        FP.FileIgnore = New List(Of String)({"*.keep", "*.bak"})
        FP.Overwrite = OverwriteOption.Never
        FP.UseGlobalExcludes = True
        FP.DeleteExcluded = False
        Return FP
    End Function

    Private Shared Sub AssertSamePair(ByVal Expected As FolderPair, ByVal Actual As FolderPair)
        Assert.Equal({Expected.Name, Expected.Source, Expected.Target}, {Actual.Name, Actual.Source, Actual.Target})
        ' The options are compared as strings, so values of different types fit into one
        ' Assert.Equal.
        Assert.Equal({Expected.Overwrite.ToString, Expected.UseGlobalExcludes.ToString, Expected.UseGlobalIgnores.ToString, Expected.DeleteExcluded.ToString},
                     {Actual.Overwrite.ToString, Actual.UseGlobalExcludes.ToString, Actual.UseGlobalIgnores.ToString, Actual.DeleteExcluded.ToString})
        Assert.Equal(Expected.DirExclude, Actual.DirExclude)
        Assert.Equal(Expected.FileExclude, Actual.FileExclude)
        Assert.Equal(Expected.DirIgnore, Actual.DirIgnore)
        Assert.Equal(Expected.FileIgnore, Actual.FileIgnore)
    End Sub

    <Fact>
    Public Sub PairsFileRoundTrip()
        Using T As New TestTree
            Dim A As FolderPair = MakePair("Alpha", T.Root)
            Dim B As FolderPair = MakePair("Beta", T.Root)
            FolderPairs.Add(A)
            FolderPairs.Add(B)
            ' Global lists live in shared FolderPairs state, which TestTree empties before each
            ' test.
            FolderPairs.DirExclude.Add("*/obj/")
            FolderPairs.FileIgnore.Add("*.lock")
            ' Non-default log options are set before saving, so the reset below can show that Load
            ' restores them from the file.
            LogOptions.Logging_On = False
            LogOptions.LogRetain = 7
            Try
                Assert.True(FolderPairs.Save())

                ' The in-memory pairs, lists and log options are cleared or changed, so everything
                ' checked after Load must come from the saved file.
                FolderPairs.Remove("Alpha")
                FolderPairs.Remove("Beta")
                FolderPairs.DirExclude = New List(Of String)
                FolderPairs.FileIgnore = New List(Of String)
                LogOptions.Logging_On = True
                LogOptions.LogRetain = 30

                ' Load returns the number of pairs read back.
                Assert.Equal(2, FolderPairs.Load())
                Assert.Equal({"Alpha", "Beta"}, FolderPairs.Keys)
                AssertSamePair(A, FolderPairs.Item("Alpha"))
                AssertSamePair(B, FolderPairs.Item("Beta"))
                Assert.Equal({"*/obj/"}, FolderPairs.DirExclude)
                Assert.Equal({"*.lock"}, FolderPairs.FileIgnore)
                ' FileExclude was never filled, so it comes back empty.
                Assert.Empty(FolderPairs.FileExclude)
                Assert.False(LogOptions.Logging_On)
                Assert.Equal(7, LogOptions.LogRetain)
            Finally
                ' LogOptions are shared between tests and TestTree does not reset them, so the
                ' defaults are restored even when an assertion fails.
                LogOptions.Logging_On = True
                LogOptions.LogRetain = 30
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LogWritesOnlyWhileLogging()
        Using T As New TestTree
            ' TestTree turned NoLog off, so this line opens the log and is written.
            MyLog.WriteLine("first")
            MyLog.Close()
            Assert.False(MyLog.IsLogging)
            ' After Close, a write is dropped rather than reopening the log.
            MyLog.WriteLine("while stopped")
            ' Clearing NoLog again lets the next write reopen the log, and both entries land in
            ' the same file.
            MyLog.NoLog = False
            MyLog.WriteLine("second")
            MyLog.Close()

            Assert.Equal(2, MyLog.GetLogEntries.Count)
            Assert.EndsWith(" first", MyLog.GetLogEntries(0))
            Assert.EndsWith(" second", MyLog.GetLogEntries(1))
            Assert.Equal(Path.Combine(T.Root, "appdata", "Logs"), Path.GetDirectoryName(MyLog.LogFileName))
            Dim Text As String = File.ReadAllText(MyLog.LogFileName)
            ' The file holds the entries in order, each followed by a line break.
            Assert.Equal(MyLog.GetLogEntries(0) & vbCrLf & MyLog.GetLogEntries(1) & vbCrLf, Text)
        End Using
    End Sub

    <Fact>
    Public Sub OldLogsAreRemovedAtStart()
        Using T As New TestTree
            Dim OldLog As String = Path.Combine(MyLog.LogPath, "old.log")
            Dim NewLog As String = Path.Combine(MyLog.LogPath, "new.log")
            File.WriteAllText(OldLog, "x")
            File.WriteAllText(NewLog, "x")
            ' Eleven and nine days old fall either side of the ten-day limit passed below; these
            ' times are local, not UTC.
            File.SetLastWriteTime(OldLog, Date.Now.AddDays(-11))
            File.SetLastWriteTime(NewLog, Date.Now.AddDays(-9))
            ' A current log is opened first, so the test also shows RemoveOldLogs keeping the log
            ' in use.
            MyLog.WriteLine("current")

            MyLog.RemoveOldLogs(10)

            Assert.False(File.Exists(OldLog))
            Assert.True(File.Exists(NewLog))
            Assert.True(File.Exists(MyLog.LogFileName))
        End Using
    End Sub

    ''' <summary>
    ''' OK with Disable checked keeps logging off when this session writes no log (no question asked).
    ''' </summary>
    <Fact>
    Public Sub DisableStaysOffWhenNotLogging()
        Using T As New TestTree
            ' Closing the log means this session has written nothing, so the form asks no question
            ' on OK.
            MyLog.Close()
            LogOptions.Logging_On = False
            Try
                Using F As New frmLogging
                    F.Show()
                    ' With logging off, the form opens with Disable selected.
                    Assert.True(F.rbDisable.Checked)
                    F.cmdOK.PerformClick()
                End Using
                Assert.False(LogOptions.Logging_On)
            Finally
                LogOptions.Logging_On = True
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' An export read back by the import dialog lists the same pairs; names that exist are grey.
    ''' </summary>
    <Fact>
    Public Sub ExportedPairsImport()
        Using T As New TestTree
            Dim A As FolderPair = MakePair("Alpha", T.Root)
            Dim B As FolderPair = MakePair("Beta", T.Root)
            FolderPairs.Add(A)
            FolderPairs.Add(B)
            FolderPairs.FileExclude.Add("*.tmp")
            Dim ExportFile As String = Path.Combine(T.Root, "AllPairs.xml")
            Assert.True(FolderPairs.ExportAll(ExportFile))
            ' Beta is removed, so the import finds Alpha already present and Beta new.
            FolderPairs.Remove("Beta")

            Using Import As New frmImportPair
                Import.FilePath = ExportFile
                Import.Show()
                ' Items come in the order the pairs were exported.
                Dim Items = Import.lvPairs.Items.Cast(Of ListViewItem).ToArray

                Assert.Equal(2, Items.Length)
                ' Each item's Tag holds the complete pair read from the file.
                AssertSamePair(A, Items(0).Tag)
                AssertSamePair(B, Items(1).Tag)
                Assert.Equal({B.Name, B.Source, B.Target}, Items(1).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(S) S.Text))
                ' Alpha still exists, so it is grey; Beta does not, so it keeps its normal color.
                Assert.Equal(Color.Gray, Items(0).ForeColor)
                Assert.NotEqual(Color.Gray, Items(1).ForeColor)
                Import.Close()
            End Using
        End Using
    End Sub
End Class
