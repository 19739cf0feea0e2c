Imports System.ComponentModel
Imports System.Windows.Forms.Design

''' <summary>
''' The list editor as the property grid calls it.
''' </summary>
Public Class EditorTests
    ''' <summary>
    ''' The property grid's editor service: it answers the dialog as a user would, after typing
    ''' Typed into its text box.
    ''' </summary>
    Private Class EditorService
        Implements IServiceProvider, IWindowsFormsEditorService

        ''' <summary>
        ''' Text that ShowDialog writes into the editor's text box, in place of what the editor
        ''' filled in, so the dialog returns with this as the user's input.
        ''' </summary>
        Private ReadOnly m_Typed As String
        Private ReadOnly m_Answer As DialogResult
        ''' <summary>
        ''' Holds the text box contents as the editor set them before the dialog opened, so a test
        ''' can check how the incoming list was rendered.
        ''' </summary>
        Public Shown As String

        Public Sub New(ByVal Typed As String, ByVal Answer As DialogResult)
            m_Typed = Typed
            m_Answer = Answer
        End Sub

        Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
            ' Only the editor service is answered; any other service request gets Nothing.
            If serviceType Is GetType(IWindowsFormsEditorService) Then Return Me
            Return Nothing
        End Function

        Public Function ShowDialog(ByVal dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
            ' The assignment narrows Form to frmStringCollectionEditor, so any other dialog type
            ' would throw InvalidCastException here.
            Dim Editor As frmStringCollectionEditor = dialog
            Shown = Editor.txtListValues.Text
            ' The editor's text is read into Shown before it is replaced; the reverse order would
            ' record the typed text instead.
            Editor.txtListValues.Text = m_Typed
            Return m_Answer
        End Function

        Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
        End Sub

        Public Sub DropDownControl(ByVal control As Control) Implements IWindowsFormsEditorService.DropDownControl
        End Sub
    End Class

    <Fact>
    Public Sub EditedListIsNewTrimmedAndPrefixed()
        Dim FP As New FolderPair("P", "/a", "/b")
        FP.DirExclude = New List(Of String)({"bin"})
        ' The editor is taken from the property descriptor, as the property grid takes it, rather
        ' than built by hand.
        Dim Editor = TypeDescriptor.GetProperties(FP)("DirExclude").GetEditor(GetType(Drawing.Design.UITypeEditor))
        ' The typed input has padded spaces, a blank line and a trailing line break; the result at
        ' the Assert below keeps two trimmed entries and drops the blank line.
        Dim Service As New EditorService("  obj  " & vbCrLf & vbCrLf & "*/cache/" & vbCrLf, DialogResult.OK)

        Dim Edited = Editor.EditValue(Service, FP.DirExclude)

        ' The list was assigned as {"bin"} but is shown as "*bin", one entry per line each ending
        ' in a line break, so the prefix was added when the property was set.
        Assert.Equal("*bin" & vbCrLf, Service.Shown)
        ' A new list is returned rather than the old one edited in place, so the assignment below
        ' goes through the property setter.
        Assert.NotSame(FP.DirExclude, Edited)
        Assert.Equal({"obj", "*/cache/"}, Edited)
        FP.DirExclude = Edited
        Assert.Equal({"*obj", "*/cache/"}, FP.DirExclude)
    End Sub

    <Fact>
    Public Sub CancelledEditKeepsTheList()
        Dim Original As New List(Of String)({"*.tmp"})
        Dim Service As New EditorService("changed", DialogResult.Cancel)

        ' On Cancel the editor hands back the very list it was given.
        Assert.Same(Original, New StringListCollectionEditor().EditValue(Service, Original))
        ' The list keeps its contents even though "changed" was typed.
        Assert.Equal({"*.tmp"}, Original)
    End Sub
End Class
