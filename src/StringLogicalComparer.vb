''' <summary>
''' Natural-order comparer: runs of digits compare by value and letters ignore case. The constructor
''' is private, so callers use Default or the shared Compare.
''' </summary>
Public NotInheritable Class StringLogicalComparer
    Implements IComparer
    Private Sub New()
    End Sub
    Public Shared ReadOnly Property [Default]() As IComparer
        Get
            Return _default
        End Get
    End Property

    Private Shared ReadOnly _default As IComparer = New StringLogicalComparer()

    ' Returns an integer instructing the sorter how to sort items. 
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
    Implements System.Collections.IComparer.Compare
        ' Equality tests.
        If x Is Nothing AndAlso y Is Nothing Then
            Return 0
        End If
        If x Is Nothing Then
            Return -1
        End If
        If y Is Nothing Then
            Return 1
        End If

        ' Use string comparison if possible.
        If TypeOf x Is System.String AndAlso TypeOf y Is System.String Then
            Return Compare(CStr(x), CStr(y))
        End If

        ' Fall back to the default comparer.
        Return System.Collections.Comparer.Default.Compare(x, y)
    End Function

    ' Compares the two strings 
    Public Shared Function Compare(ByVal s1$, ByVal s2$) As Integer
        ' Equality tests.
        If s1 Is Nothing OrElse 0 = s1.Length Then
            ' Nothing and the empty string count as equal here and sort before any other string.
            If s2 Is Nothing OrElse 0 = s2.Length Then
                Return 0
            End If
            Return -1
        End If
        If s2 Is Nothing OrElse 0 = s2.Length Then
            Return 1
        End If
        ' Compare the two strings.
        Dim c1 As Char, c2 As Char, l1 As Boolean, l2 As Boolean, i As Integer, s1Length% = s1.Length, s2Length% = s2.Length

        ' A string starting with a letter or digit sorts after one that does not.
        Dim isa As Boolean = Char.IsLetterOrDigit(s1(0))
        Dim isb As Boolean = Char.IsLetterOrDigit(s2(0))
        If isa AndAlso Not isb Then
            Return 1
        End If
        If Not isa AndAlso isb Then
            Return -1
        End If
        Dim ix1% = 0, ix2% = 0
        i = 0
        ' Both indexes step together, except that after a number each one moves past its own digit
        ' run, whose length may differ between the strings.
        While True
            c1 = s1(ix1)
            c2 = s2(ix2)
            ' Determine whether the characters are digits.
            l1 = Char.IsDigit(c1)
            l2 = Char.IsDigit(c2)
            ' If neither character is a digit, use character comparison.
            ' If both are digits, compare the digits as integers.
            ' If only one is a digit, the digit sorts first.
            If Not l1 AndAlso Not l2 Then
                ' Compare characters.
                If c1 <> c2 Then
                    Dim cl1 As Boolean = Char.IsLetter(c1)
                    Dim cl2 As Boolean = Char.IsLetter(c2)
                    ' Letters compare case-insensitively, so abc and ABC return 0. The result is
                    ' the code difference, not just 1 or -1.
                    If cl1 AndAlso cl2 Then
                        c1 = Char.ToUpper(c1)
                        c2 = Char.ToUpper(c2)
                        ' Compare the characters.
                        i = AscW(c1) - AscW(c2)
                        If 0 <> i Then
                            Return i
                        End If
                    ElseIf Not cl1 AndAlso Not cl2 Then
                        i = AscW(c1) - AscW(c2)
                        If 0 <> i Then
                            Return i
                        End If
                    ElseIf cl1 Then
                        Return 1
                    ElseIf cl2 Then
                        Return -1
                    End If
                End If
            ElseIf l1 AndAlso l2 Then
                i = CompareNumbers(s1, s1Length, ix1, s2, s2Length, ix2)
                If 0 <> i Then
                    Return i
                End If
            Else
                If l1 Then
                    Return -1
                End If
                If l2 Then
                    Return 1
                End If
            End If
            ix1 += 1
            ix2 += 1
            ' If we have gotten here, the substrings are equal so far.
            ' Check to see if we have reached the end of either string.
            If ix1 >= s1Length Then
                If ix2 >= s2Length Then
                    Return 0
                End If
                ' The shorter string sorts first: 1 before 1a.
                Return -1
            End If
            ' s2 ran out first while s1 still has characters, so s1 sorts after.
            If ix2 >= s2Length Then
                Return 1
            End If
        End While
    End Function

    ' These numbers are presumed to be integers. 
    ' We do a number comparison that is not culture-aware.
    ' Latin-based digits only.
    Private Shared Function CompareNumbers(ByVal s1$, ByVal s1Length%, _
                            ByRef i1%, ByVal s2$, ByVal s2Length%, _
                            ByRef i2%) As Integer
        ' leftLength ends up holding the significant length of the number in s2 and rightLength
        ' that in s1, so the final -1 means the number in s1 is shorter. Digits are compared as
        ' characters and never parsed, so runs of any length cannot overflow. Example: file9
        ' against file10 gives lengths 2 and 1 and returns -1.
        Dim nzStart1% = i1, nzStart2% = i2, end1% = i1, end2% = i2, leftLength%, rightLength%
        Dim ix1% = i1, ix2% = i2

        ScanNumber(s1, s1Length, ix1, nzStart1, end1)
        ScanNumber(s2, s2Length, ix2, nzStart2, end2)

        ' Set index variables to one before end, so they will be at the last 
        ' character of digits when returning to the top of the While loop.
        i1 = end1 - 1
        i2 = end2 - 1

        ' Lengths of the non-zero segments of the numbers.
        ' The longer number is always greater.
        leftLength = end2 - nzStart2
        rightLength = end1 - nzStart1

        If leftLength = rightLength Then
            Dim ix3 As Integer = nzStart1, ix4 As Integer = nzStart2
            While ix3 <= i1
                ' Compare each digit, and return the first nonzero difference.
                Dim diff As Integer = AscW(s1.Chars(ix3)) - AscW(s2.Chars(ix4))
                If 0 <> diff Then Return diff
                ix3 += 1
                ix4 += 1
            End While
            ' Equal values: the number with more leading zeros sorts first.
            leftLength = end1 - ix1
            rightLength = end2 - ix2
            If leftLength = rightLength Then Return 0
        End If
        If leftLength > rightLength Then Return -1 Else Return 1
    End Function

    ' This method scans for the end of a number, starting at the given index.
    ' end is set to the index just past the last digit of the number.
    ' nzStart is set to the index of the first non-zero digit.
    Private Shared Sub ScanNumber(ByVal s$, ByVal length%, ByVal [start] As Integer, _
                    ByRef nzStart%, ByRef [end] As Integer)
        'initialize the start and end points to the same point.
        nzStart = [start]
        [end] = [start]
        Dim c As Char
        Dim foundZero As Boolean = True
        ' start must index a digit inside s, which the caller ensures by scanning only from a
        ' digit. Example: a0042b scanned from index 1 gives nzStart 3 and end 5. A run of only
        ' zeros leaves nzStart equal to end, a significant length of zero.
        c = s([end])
        While True
            ' Keep track of whether we are still looking for leading zeros.
            ' Once a non-zero digit is found, we stop looking.
            If foundZero Then
                If "0"c = c Then
                    nzStart += 1
                Else
                    foundZero = False
                End If
            End If
            [end] += 1
            If [end] >= length Then
                Return
            End If
            c = s([end])
            If Not Char.IsDigit(c) Then
                Return
            End If
        End While
    End Sub

End Class
