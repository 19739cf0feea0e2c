''' <summary>
''' Shows a folder pair's properties in PropertyGrid1 for editing; the grid edits the pair itself.
''' </summary>
Public Class frmPropertyShow
End Class
