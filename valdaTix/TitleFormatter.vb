''' <summary>
''' Custom formatter for String.Format: a format written as target|pattern parses target as a date
''' and renders the time remaining until it, clamped at zero, as a Date of that many ticks using
''' pattern. Formats without a bar, or with an unparsable target, fall back to ordinary formatting
''' of the argument.
''' </summary>
Public Class TitleFormatter
    Implements IFormatProvider, ICustomFormatter

    Public Function Format(format1 As String, arg As Object, formatProvider As IFormatProvider) As String Implements ICustomFormatter.Format
        If format1 IsNot Nothing AndAlso format1.Contains("|") Then
            Dim x = format1.Split("|")
            Dim d1 As Date
            If Date.TryParse(x(0), d1) Then
                Dim d = d1.Subtract(Now)
                Dim t = d.Ticks
                If t < 0 Then
                    t = 0
                End If
                Dim d3 = New Date(t)
                Return d3.ToString(x(1))
            End If


        End If

        Return String.Format("{0:" & format1 & "}", arg)
    End Function

    Public Function GetFormat(formatType As Type) As Object Implements IFormatProvider.GetFormat
        If formatType Is GetType(ICustomFormatter) Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
End Class
