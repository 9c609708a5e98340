Imports System.Runtime.InteropServices

Namespace calneRel
''' <summary>
''' The desktop capture input's parameters, as its setup dialog reads them.
''' </summary>
Public Class cIPCInputDesktopCapture

    <DllImport("dwmapi.dll")>
    Private Shared Function DwmIsCompositionEnabled(ByRef enabled As Boolean) As Integer
    End Function

    ''' <summary>
    ''' True when desktop composition (DWM) is on under Windows 7 or later, where a hidden window
    ''' cannot be captured; False elsewhere.
    ''' </summary>
    Public Function Windows7DWMActive() As Boolean
        Dim os As OperatingSystem = Environment.OSVersion
        If os.Platform <> PlatformID.Win32NT OrElse os.Version < New Version(6, 1) Then Return False
        Dim enabled As Boolean = False
        DwmIsCompositionEnabled(enabled)
        Return enabled
    End Function

End Class
End Namespace
