' Stand-in for the online streaming services and the calls' server, for a run of the program: starts them all on
' 127.0.0.1 and writes the app settings that point the program at them.
Imports System.Xml

Module Program
    ''' <summary>
    ''' With a path (App.exe.config), the settings are added to that file's appSettings; without
    ''' one they are printed.
    ''' </summary>
    Sub Main(args As String())
        Using youTube As New YouTubeService, twitter As New TwitterService, restream As New RestreamService, cloud As New CloudAuthService, calls As New CallService
            Dim config As New XmlDocument
            If args.Length > 0 AndAlso IO.File.Exists(args(0)) Then config.Load(args(0)) Else config.LoadXml("<configuration/>")
            Dim settings As XmlNode = config.SelectSingleNode("configuration/appSettings")
            If settings Is Nothing Then settings = config.DocumentElement.AppendChild(config.CreateElement("appSettings"))
            For Each setting As String() In {({"YouTube", youTube.Address}), ({"GoogleSignIn", youTube.Address}), ({"Twitter", twitter.Address}), ({"Restream", restream.Address}), ({"CloudAuth", cloud.Address}), ({"CallServer", calls.Address})}
                Dim add As XmlElement = CType(settings.SelectSingleNode("add[@key='" & setting(0) & ".BaseAddress']"), XmlElement)
                If add Is Nothing Then add = CType(settings.AppendChild(config.CreateElement("add")), XmlElement)
                add.SetAttribute("key", setting(0) & ".BaseAddress")
                add.SetAttribute("value", setting(1))
            Next
            If args.Length > 0 Then config.Save(args(0)) Else Console.WriteLine(config.OuterXml)
            Console.WriteLine("Serving until this process ends.")
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Using
    End Sub
End Module
