Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' The property grid's editor for FolderPair's list properties: shows the list in
''' frmStringCollectionEditor, one entry a line, and on OK hands back a new, trimmed list, so the
''' property's setter runs.
''' </summary>
Public Class StringListCollectionEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim EdSvc As IWindowsFormsEditorService = Nothing
        If provider IsNot Nothing Then EdSvc = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
        If EdSvc Is Nothing Then Return value

        Using FCE As New frmStringCollectionEditor
            If context IsNot Nothing AndAlso context.PropertyDescriptor IsNot Nothing Then
                FCE.Text = "Modify " & context.PropertyDescriptor.DisplayName
            End If
            If value IsNot Nothing Then
                For Each Str As String In CType(value, List(Of String))
                    FCE.txtListValues.AppendText(Str & ControlChars.CrLf)
                Next
            End If
            If EdSvc.ShowDialog(FCE) <> DialogResult.OK Then Return value

            Dim NewList As New List(Of String)
            For Each Str As String In FCE.txtListValues.Text.Split(ControlChars.CrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                NewList.Add(Str.Trim)
            Next
            Return NewList
        End Using
    End Function
End Class
