Namespace calneRel
' The replay part of the licence: how many cameras the licensed edition may record.
Partial Public Class LicenseManager

    ''' <summary>
    ''' The edition's inputs, at most the 8 replay cameras; 0 without a licensed edition.
    ''' </summary>
    Public Function GetCameraCount() As Integer
        Dim edition As EC.Edition = License.Edition
        If edition Is Nothing Then Return 0
        Return Math.Max(0, Math.Min(8, edition.inputs))
    End Function

End Class
End Namespace
