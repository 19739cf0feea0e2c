' Lets the user switch future logging on or off, set how many days logs are kept, start or stop
' logging for this session, and view or delete earlier log files. Load copies the LogOptions and
' MyLog state into the controls, and OK writes the radio choice and day count back to LogOptions.
' SetUpLogList fills the drop-down from the *.log files in MyLog.LogPath, with each button's Tag
' holding its FileInfo. LogSelector shows the chosen log and records it in SelectedLog, which the
' delete button then uses.
Imports System.Windows.Forms
Imports System.IO

Public Class frmLogging
    ''' <summary>
    ''' The FileInfo of the earlier log on display, or Nothing when the current log is shown or none
    ''' has been picked.
    ''' </summary>
    Dim SelectedLog As FileInfo

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The user is asked to confirm only when disabling while a log is running; declining exits
        ' before either option is written.
        If Me.rbDisable.Checked AndAlso MyLog.IsLogging Then
            Dim result As DialogResult = MsgBox( _
                "Do you really want to Disable all Future Logging?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, _
                "Confirm Disable Logging")
            If result <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If
        LogOptions.Logging_On = Not Me.rbDisable.Checked

        ' The up-down value is a Decimal, so Convert.ToInt32 rounds it to a whole day count.
        LogOptions.LogRetain = Convert.ToInt32(nudDaysToKeep.Value)
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub frmLogging_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If LogOptions.Logging_On Then
            rbEnable.Checked = True
        Else
            Me.rbDisable.Checked = True
        End If
        If MyLog.IsLogging Then
            Me.laCurLogState.Text = "Logging"
            Me.cmdChangeLogState.Text = "Stop Logging"
        Else
            Me.laCurLogState.Text = "Not Logging"
            Me.cmdChangeLogState.Text = "Begin Logging"
        End If
        nudDaysToKeep.Value = LogOptions.LogRetain

        SetUpLogList()
    End Sub

    Private Sub SetUpLogList()
        Dim lnew As ToolStripButton


        Me.tsddbLogList.DropDownItems.Clear()

        Dim ldi As New DirectoryInfo(MyLog.LogPath)

        Dim lList As New List(Of ToolStripButton)

        For Each fi As FileInfo In ldi.GetFiles("*.log")
            ' The active log file is left out because it is offered separately as "Current Log".
            If Not fi.FullName.Equals(MyLog.LogFileName) Then
                ' The size gets thousands separators and is padded to 7 characters, so 12345 bytes
                ' shows as " 12,345".
                Dim ltsb As New ToolStripButton(fi.Name & " -- " & fi.Length.ToString("#,##0").PadLeft(7))
                AddHandler ltsb.Click, AddressOf LogSelector
                ltsb.Tag = fi
                lList.Add(ltsb)
            End If
        Next
        ' Sorting by text and then reversing puts the names in descending order.
        lList.Sort(New TsbCompare)
        lList.Reverse()

        Me.tsddbLogList.DropDownItems.AddRange(lList.ToArray)

        lnew = New ToolStripButton("Current Log")
        AddHandler lnew.Click, AddressOf LogSelector
        ' Inserted at index 0 after the file entries so it sits at the top; its Tag stays Nothing,
        ' which is how LogSelector recognises it.
        Me.tsddbLogList.DropDownItems.Insert(0, lnew)

    End Sub

    Private Sub LogSelector(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tsb As ToolStripButton
        Dim lines As List(Of String)

        Me.txtDisplay.Clear()

        If TypeOf sender Is ToolStripButton Then
            tsb = CType(sender, ToolStripButton)

            lines = New List(Of String)

            If tsb.Tag Is Nothing Then 'current file
                lines.AddRange(MyLog.GetLogEntries)
                Me.tslShownLog.Text = "Current Log"
                SelectedLog = Nothing
                Me.tsbDeleteSelectedLog.Enabled = False
            Else
                Dim sr = New StreamReader(CType(sender.tag, FileInfo).FullName)
                Dim Text As String = sr.ReadToEnd

                ' Splitting on the carriage return alone leaves the line feed of a CRLF pair at
                ' the start of each following line.
                lines.AddRange(Text.Split(Chr(13)))

                sr.Close()
                ' Removes the " -- size" suffix added in SetUpLogList, leaving only the file name.
                Me.tslShownLog.Text = tsb.Text.Substring(0, tsb.Text.IndexOf(" -- "))
                SelectedLog = CType(sender.tag, FileInfo)
                Me.tsbDeleteSelectedLog.Enabled = True
            End If


            If lines.Count > 0 Then
                Me.txtDisplay.Lines = lines.ToArray

            Else
                Me.txtDisplay.AppendText("No Log Entries to Display")
            End If

            ' Puts the caret at the end of the text, bringing the last entries into view.
            txtDisplay.SelectionStart = txtDisplay.TextLength
            txtDisplay.SelectionLength = 0

        End If
    End Sub

    Private Sub tsbDeleteSelectedLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDeleteSelectedLog.Click
        For Each tsb As ToolStripButton In tsddbLogList.DropDownItems
            ' The match is by reference, and it works because Tag and SelectedLog are the same
            ' FileInfo object set in LogSelector.
            If tsb.Tag Is SelectedLog Then
                Me.tsddbLogList.DropDownItems.Remove(tsb)
                SelectedLog.Delete()
                MyLog.WriteLine("User Deleted Log: " & SelectedLog.Name)
                Me.txtDisplay.AppendText(vbCrLf & vbCrLf & "Log Deleted")
                ' Leaving the loop right after Remove avoids continuing to enumerate a collection
                ' that has just changed.
                Exit For
            End If
        Next
    End Sub

    Private Sub cmdChangeLogState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeLogState.Click
        If MyLog.IsLogging Then
            Dim result As DialogResult = MsgBox( _
               "Do you really want to stop Logging of this session?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, _
               "Confirm Stop Logging")
            If result <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
            ' Written before Close so that the message goes into the log being stopped.
            Globals.MyLog.WriteLine("Logging Stopped by User")
            MyLog.Close()
            Me.cmdChangeLogState.Text = "Start Logging"
            Me.laCurLogState.Text = "Not Logging"

        Else
            Globals.MyLog.NoLog = False
            Me.cmdChangeLogState.Text = "Stop Logging"
            Me.laCurLogState.Text = "Logging"
        End If

        ' Rebuilds the list so that it reflects the log files as they are after the state change.
        SetUpLogList()

    End Sub

    Private Class TsbCompare
        Implements IComparer(Of ToolStripButton)

        Public Function Compare(ByVal x As System.Windows.Forms.ToolStripButton, ByVal y As System.Windows.Forms.ToolStripButton) As Integer Implements System.Collections.Generic.IComparer(Of System.Windows.Forms.ToolStripButton).Compare
            Return x.Text.CompareTo(y.Text)

        End Function
    End Class


End Class
