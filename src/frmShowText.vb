''' <summary>
''' Shows lines of text (a log, a list of paths, options, errors) read-only. Its callers fill
''' txtDisplay and show it modal or modeless.
''' </summary>
Public Class frmShowText
End Class
