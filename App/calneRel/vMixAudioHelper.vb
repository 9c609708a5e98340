Namespace calneRel
''' <summary>
''' Holds no state, so its one shared function can be called without creating an instance.
''' </summary>
Public Class vMixAudioHelper

    ''' <summary>
    ''' Returns True only when the whole string equals one of the fixed paths below; Nothing returns
    ''' False. The paths differ only in the last group of the second GUID, and each recognised
    ''' device needs its own line.
    ''' </summary>
    Public Shared Function IsDevicePath(ByVal devicePath As String) As Boolean
        ' VB's = treats Nothing like an empty string, so without this line Nothing would still
        ' give False; the line only skips the thirteen comparisons.
        If devicePath Is Nothing Then Return False
        ' Under Option Compare Binary, which is the default, each match is case-sensitive, so the
        ' same path with lowercase hex digits returns False.
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927E940}") Then Return True
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927E944}") Then Return True
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927E948}") Then Return True
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927E952}") Then Return True
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927E956}") Then Return True
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927E958}") Then Return True
        ' The checks do not depend on each other, so their order only changes how many comparisons
        ' run before the first match returns.
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F001}") Then Return True
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F101}") Then Return True
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F002}") Then Return True
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F003}") Then Return True
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F004}") Then Return True
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F005}") Then Return True
        If devicePath = ("@device:sw:{33D9A762-90C8-11D0-BD43-00A0C911CE86}\{008E145B-DB61-4309-AEA1-3578E927F006}") Then Return True

        ' Reached only when none of the thirteen literals matched, which includes an empty string.
        Return False
    End Function

End Class
End Namespace
