' AAC decoder on top of FFAudioDecoder. A shared helper creates the native instance before the
' base constructor runs, and the codec is then set to AAC with the given rate and channels.
Imports zaldeTix.calneRelCodecLibrary

Public Class VCAACDecoder
    Inherits FFAudioDecoder

    Public Sub New(sampleRate As Integer, channels As Integer)
        MyBase.New(CreateInstance, channels, sampleRate)

        Dim res As Integer = FF_SetAudioCodec(m_Instance, "aac", 0, m_SampleRate, m_Channels, 0, 0, 1)

        If res <> 0 Then
            Throw New VCException("Error configuring decoder: " & res)
        End If

    End Sub

    ''' <summary>
    ''' Shared because it runs as an argument to MyBase.New; it throws rather than pass on a zero
    ''' handle.
    ''' </summary>
    Private Shared Function CreateInstance() As IntPtr

        Dim res As IntPtr
        res = FF_CreateInstance()
        If res = IntPtr.Zero Then
            Throw New VCException("Error creating decoder instance.")
        Else
            Return res
        End If

    End Function


End Class
