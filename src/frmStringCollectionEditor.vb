''' <summary>
''' Edits a list of names or wildcard patterns as text, one entry a line. OK and Cancel close it
''' with DialogResult OK and Cancel; the caller reads txtListValues.
''' </summary>
Public Class frmStringCollectionEditor
End Class
