Imports System.Reflection

''' <summary>
''' Selecting a pair in the main window: a click on its button scans both folders on the workers,
''' and the preview follows. Message boxes are closed as they open, as a user would close them.
''' </summary>
Public Class PairSelectTests
    Implements IDisposable

    Private ReadOnly T As New TestTree
    Private ReadOnly A As FolderPair
    Private ReadOnly F As frmMain
    Private ReadOnly Boxes As New List(Of String)
    Private WithEvents BoxCloser As New Timer With {.Interval = 50}

    ''' <summary>
    ''' Pair A has one file to create and one to delete; B is a second pair of its own folders.
    ''' </summary>
    Public Sub New()
        T.MakeFile("src/new.txt", 5)
        T.MakeFile("tgt/old.txt", 5)
        A = T.Pair
        A.Name = "A"
        FolderPairs.Add(A)
        T.MakeDir("bsrc")
        T.MakeDir("btgt")
        FolderPairs.Add(New FolderPair("B", Path.Combine(T.Root, "bsrc"), Path.Combine(T.Root, "btgt")))
        PairCount = 2
        ActiveFP = Nothing
        F = New frmMain
        F.Show()
        BoxCloser.Start()
    End Sub

    Private Sub BoxCloser_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles BoxCloser.Tick
        For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(O) O IsNot F).ToArray
            Boxes.Add(Box.Text)
            Box.Close()
        Next
    End Sub

    ''' <summary>
    ''' Clicks a pair's button with the left mouse button.
    ''' </summary>
    Private Sub ClickPair(ByVal Name As String)
        Dim La As Label = F.pnlButtons.Controls.OfType(Of Label).First(Function(L) L.Text = Name)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(La, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Runs the message loop until the status label reads Status, for 20 seconds at most.
    ''' </summary>
    Private Sub WaitForStatus(ByVal Status As String)
        Dim Deadline As Date = Date.Now.AddSeconds(20)
        Do While F.laProcStatus.Text <> Status AndAlso Date.Now < Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Assert.Equal(Status, F.laProcStatus.Text)
    End Sub

    ''' <summary>
    ''' A second click while the first pair is still being scanned is passed over.
    ''' </summary>
    <Fact>
    Public Sub ClickScansAndPreviewsThePair()
        ClickPair("A")
        ClickPair("B")
        WaitForStatus("Preview Done")

        Assert.Same(A, ActiveFP)
        Assert.Equal({"1", "1"}, {F.lvResults.Items(7).SubItems(1).Text, F.lvResults.Items(9).SubItems(1).Text})
        Assert.True(F.cmdProcExecute.Enabled)
    End Sub

    ''' <summary>
    ''' A pair whose folder is missing is refused, and the pair shown stays the active one.
    ''' </summary>
    <Fact>
    Public Sub UnavailablePairLeavesTheShownPair()
        ClickPair("A")
        WaitForStatus("Preview Done")
        Directory.Delete(Path.Combine(T.Root, "bsrc"))

        ClickPair("B")

        Assert.Equal({"Directory Unavailable"}, Boxes)
        Assert.Same(A, ActiveFP)
    End Sub

    ''' <summary>
    ''' A scan that throws (a typed folder ending in a separator) is reported, and nothing is
    ''' previewed or mirrored with the lists of the pair shown before.
    ''' </summary>
    <Fact>
    Public Sub FailedScanIsReportedAndNotPreviewed()
        ClickPair("A")
        WaitForStatus("Preview Done")
        FolderPairs.Item("B").Source &= Path.DirectorySeparatorChar

        ClickPair("B")
        WaitForStatus("Scan Failed")

        Assert.Equal({"Directory Scan Failed"}, Boxes)
        Assert.False(F.cmdProcExecute.Enabled)
        Assert.True(F.cmdProcCancel.Enabled)
    End Sub

    ''' <summary>
    ''' A click on another pair while the mirror runs is passed over.
    ''' </summary>
    <Fact>
    Public Sub ClickDuringTheMirrorIsPassedOver()
        ClickPair("A")
        WaitForStatus("Preview Done")

        F.BeginInvoke(New Action(Sub() ClickPair("B")))
        F.cmdProcExecute.PerformClick()
        WaitForStatus("Mirror Complete")

        Assert.Same(A, ActiveFP)
        Assert.True(File.Exists(Path.Combine(T.Tgt, "new.txt")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        BoxCloser.Dispose()
        F.Dispose()
        ActiveFP = Nothing
        T.Dispose()
    End Sub
End Class
