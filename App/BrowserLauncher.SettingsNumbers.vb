Partial Friend Class BrowserLauncher

    ''' <summary>
    ''' A number stored in settings XML, read the way AppHost.FormatProvider writes it.
    ''' </summary>
    Friend Shared Function ParseSettingNumber(ByVal text As String) As Single
        Return Single.Parse(text, AppHost.FormatProvider)
    End Function

End Class
