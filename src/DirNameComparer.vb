' Orders directory keys segment by segment, comparing segments with StringLogicalComparer so
' digits compare by value, and a path precedes any path it is a prefix of.
Imports System.IO.Path

Public Class DirNameComparer
    Implements IComparer(Of String)

    Private Shared Sep() As String = {DirectorySeparatorChar, AltDirectorySeparatorChar}

    Public Function Compare(ByVal x As String, ByVal y As String) As Integer _
           Implements System.Collections.Generic.IComparer(Of String).Compare
        If x Is Nothing Then
            If y Is Nothing Then Return 0
            Return -1
        ElseIf y Is Nothing Then
            Return 1
        End If
        ' \Pics\2020 gives Pics and 2020; the lone \ gives no parts.
        Dim xpart() As String = x.Split(Sep, StringSplitOptions.RemoveEmptyEntries)
        Dim ypart() As String = y.Split(Sep, StringSplitOptions.RemoveEmptyEntries)
        Dim result, level As Integer
        Dim minLength As Integer = Math.Min(xpart.Length, ypart.Length)
        level = 0
        result = 0
        While (result = 0 AndAlso level < minLength)
            result = StringLogicalComparer.Compare(xpart(level), ypart(level))
            level += 1
        End While
        ' Tied so far: fewer parts sorts first, so \ precedes everything and \Pics precedes
        ' \Pics\2020.
        If result = 0 Then result = xpart.Length - ypart.Length
        Return result
    End Function

End Class
