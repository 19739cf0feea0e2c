''' <summary>
''' Asks the user a four-way yes/no question: each button stores its answer in Response and then
''' closes the form, while the closing handler refuses any close made before an answer is stored, so
''' a caller reading Response after the form closes normally finds one of the four answers.
''' </summary>
Public Class frmAskForOverwrite
    Friend Response As Analysis.YNStatus = Analysis.YNStatus.Unset

    Private Sub frmAskForOverwrite_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing through the title bar or keyboard leaves Response Unset, so that close is
        ' cancelled with a warning.
        If Response = Analysis.YNStatus.Unset Then
            MsgBox("Must Answer the Question", MsgBoxStyle.Exclamation, "Response Required")
            e.Cancel = True
        End If
    End Sub

    Private Sub cmdYesForAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYesForAll.Click
        ' Response is set before Close so the closing check lets the form shut; the other buttons
        ' keep the same order.
        Response = Analysis.YNStatus.YesToAll
        Me.Close()
    End Sub

    Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
        Response = Analysis.YNStatus.Yes
        Me.Close()
    End Sub

    Private Sub cmdNoToAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNoToAll.Click
        Response = Analysis.YNStatus.NoToAll
        Me.Close()
    End Sub

    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
        Response = Analysis.YNStatus.No
        Me.Close()
    End Sub
End Class
