Imports System.Configuration
''' <summary>
''' Opening web pages, and reading back an enum combo box.
''' </summary>
Partial Friend Class BrowserLauncher

    ''' <summary>
    ''' Every web page the program opens goes through here. A run names its browser program in the
    ''' app setting "Browser" (it gets the address as its argument); without it the system's default
    ''' browser opens the address.
    ''' </summary>
    Friend Shared Opener As Action(Of String) = AddressOf StartBrowser

    Friend Shared Sub OpenUrl(url As String)
        Opener(url)
    End Sub

    Private Shared Sub StartBrowser(url As String)
        Dim browser As String = ConfigurationManager.AppSettings("Browser")
        Dim p As New Process
        If String.IsNullOrEmpty(browser) Then
            p.StartInfo.FileName = url
            p.StartInfo.UseShellExecute = True
        Else
            p.StartInfo.FileName = browser
            p.StartInfo.Arguments = """" & url & """"
            p.StartInfo.UseShellExecute = False
        End If
        p.Start()
    End Sub

    ''' <summary>
    ''' The member named by the combo's selection (as FillEnumComboBox lists them), or value when
    ''' nothing is selected.
    ''' </summary>
    Friend Shared Function GetSelectedEnum(cb As ComboBox, value As [Enum]) As [Enum]
        If cb.SelectedItem Is Nothing Then Return value
        Return ParseEnum(cb.SelectedItem.ToString, value)
    End Function

End Class
