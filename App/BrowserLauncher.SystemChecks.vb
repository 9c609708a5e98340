''' <summary>
''' System checks and audio settings that the SRT input uses.
''' </summary>
Partial Friend Class BrowserLauncher

    ''' <summary>
    ''' Windows 10 or later, or a system that is not Windows, whose own libraries do the work
    ''' Windows 10 is needed for.
    ''' </summary>
    Friend Shared Function IsWindows10() As Boolean
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return True
        Return Environment.OSVersion.Version.Major >= 10
    End Function

    ''' <summary>
    ''' The sample rate of the audio settings, 48000 while there are none.
    ''' </summary>
    Friend Shared Function GetSampleRate(ByVal settings As AudioConfig) As Integer
        If settings Is Nothing Then Return 48000
        Return settings.SampleRate
    End Function

End Class
