Namespace calneRel
''' <summary>
''' Sizes scaled to the screen's DPI, and the program's list view style.
''' </summary>
Public NotInheritable Class ListViewStyler

    Private Shared _scaleX As Single = 0
    Private Shared _scaleY As Single = 0

    Private Shared Sub ReadDpi()
        If _scaleX = 0 Then
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                _scaleX = g.DpiX / 96.0!
                _scaleY = g.DpiY / 96.0!
            End Using
        End If
    End Sub

    ''' <summary>
    ''' A width or left in 96 DPI pixels, scaled to the screen.
    ''' </summary>
    Public Shared Function Scale(ByVal value As Integer) As Integer
        ReadDpi()
        Return CInt(value * _scaleX)
    End Function

    ''' <summary>
    ''' A height or top in 96 DPI pixels, scaled to the screen.
    ''' </summary>
    Public Shared Function ScaleHeight(ByVal value As Integer) As Integer
        ReadDpi()
        Return CInt(value * _scaleY)
    End Function

    Public Shared Function DPIRestore(ByVal value As Integer) As Integer
        Return Scale(value)
    End Function

    Public Shared Function DPIRestoreY(ByVal value As Integer) As Integer
        Return ScaleHeight(value)
    End Function

    ''' <summary>
    ''' The program's list style: flat, full rows, the selection kept visible.
    ''' </summary>
    Public Shared Sub ApplyStyle(ByVal lv As ListView)
        lv.BorderStyle = BorderStyle.FixedSingle
        lv.FullRowSelect = True
        lv.HideSelection = False
        lv.BackColor = Color.White
        lv.ForeColor = Color.Black
    End Sub

End Class
End Namespace
