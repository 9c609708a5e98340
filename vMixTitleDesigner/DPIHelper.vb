' Converts sizes laid out for 96 DPI into pixels on the current screen. The screen DPI is read
' once, before the class is first used.
Option Strict On
Option Explicit On

Class DPIHelper
    Private Shared m_DPI As System.Drawing.SizeF

    ''' <summary>
    ''' The screen's DPI as a factor of 96, so 144 DPI gives 1.5.
    ''' </summary>
    Shared Sub New()
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
            m_DPI = New System.Drawing.SizeF(g.DpiX / 96.0F, g.DpiY / 96.0F)
        End Using
    End Sub

    Public Shared Function ScaleWidth(ByVal width As Integer) As Integer
        ' For example, 100 at a factor of 1.5 gives 150. CInt rounds halves to even.
        Return CInt(width * m_DPI.Width)
    End Function

    Public Shared Function ScaleHeight(ByVal height As Integer) As Integer
        Return CInt(height * m_DPI.Height)
    End Function
End Class
