' Declares COM-imported audio classes, each identified by the CLSID in its GuidAttribute. Each
' class also holds a path constant made of one shared category GUID followed by the class's own
' CLSID, so the two GUIDs of a class must stay equal. The CLSIDs differ only in their last group.
' The constant has the same name in every class, so callers choose one by qualifying it with the
' class name.
Imports System.Runtime.InteropServices
Namespace calneRel
''' <summary>
''' Using New on a ComImport class asks COM to create the object with this CLSID, so the class needs
''' no members of its own. Its constant can be read without creating an instance.
''' </summary>
<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927F001")> _
Public Class vMixAudio16Ch
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F001}"
End Class

''' <summary>
''' The 8-channel class uses F101, which is separate from the F001 used by the 16-channel class
''' above.
''' </summary>
<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927F101")> _
Public Class vMixAudio8Ch
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F101}"
End Class

''' <summary>
''' Example: this class's CLSID ends in 3578E927E944, and its path ends with the same value in
''' braces after the shared category GUID.
''' </summary>
<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927E944")> _
Public Class vMixAudioA
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927E944}"
End Class

<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927E948")> _
Public Class vMixAudioB
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927E948}"
End Class


''' <summary>
''' The lettered classes from here to G use F002 to F006, while A and B use E944 and E948.
''' </summary>
<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927F002")> _
Public Class vMixAudioC
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F002}"
End Class

<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927F003")> _
Public Class vMixAudioD
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F003}"
End Class

<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927F004")> _
Public Class vMixAudioE
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F004}"
End Class

<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927F005")> _
Public Class vMixAudioF
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F005}"
End Class

''' <summary>
''' FG, MA and MAB use E958, E956 and E952, so their numbers do not follow declaration order.
''' </summary>
<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927E958")> _
Public Class vMixAudioFG
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927E958}"
End Class

<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927F006")> _
Public Class vMixAudioG
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F006}"
End Class

<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927E956")> _
Public Class vMixAudioMA
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927E956}"
End Class

<ComImportAttribute()> _
<GuidAttribute("008E145B-DB61-4309-AEA1-3578E927E952")> _
Public Class vMixAudioMAB
    Public Const vMixAudioDevicePath As String = "@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927E952}"
End Class
End Namespace
