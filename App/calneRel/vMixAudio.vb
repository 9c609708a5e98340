' Declares a COM class by its CLSID. It also keeps a device path whose final GUID repeats that
' CLSID.
Imports System.Runtime.InteropServices
Namespace calneRel
<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927E940")> _
Public Class vMixAudio
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927E940}"
End Class
End Namespace
