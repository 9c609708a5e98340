Namespace calneRel
''' <summary>
''' Compares names as a file list orders them: runs of digits by their value, so "Photo 2" comes
''' before "Photo 10", and the rest of the text without regard to case.
''' </summary>
Public Class ComparerHelper
    Implements IComparer(Of String)

    Public Function Compare(ByVal x As String, ByVal y As String) As Integer Implements IComparer(Of String).Compare
        If x Is Nothing OrElse y Is Nothing Then Return String.Compare(x, y, StringComparison.OrdinalIgnoreCase)
        Dim i As Integer = 0
        Dim j As Integer = 0
        While i < x.Length AndAlso j < y.Length
            If Char.IsDigit(x(i)) AndAlso Char.IsDigit(y(j)) Then
                Dim si As Integer = i
                Dim sj As Integer = j
                While i < x.Length AndAlso Char.IsDigit(x(i))
                    i += 1
                End While
                While j < y.Length AndAlso Char.IsDigit(y(j))
                    j += 1
                End While
                Dim a As String = x.Substring(si, i - si).TrimStart("0"c)
                Dim b As String = y.Substring(sj, j - sj).TrimStart("0"c)
                If a.Length <> b.Length Then Return a.Length.CompareTo(b.Length)
                Dim c As Integer = String.CompareOrdinal(a, b)
                If c <> 0 Then Return Math.Sign(c)
            Else
                Dim c As Integer = Char.ToUpperInvariant(x(i)).CompareTo(Char.ToUpperInvariant(y(j)))
                If c <> 0 Then Return Math.Sign(c)
                i += 1
                j += 1
            End If
        End While
        Return (x.Length - i).CompareTo(y.Length - j)
    End Function
End Class
End Namespace
