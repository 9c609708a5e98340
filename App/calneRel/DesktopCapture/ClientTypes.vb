' Defines plain serializable data classes for desktop capture: version and OS details, a window
' identified by a 64-bit handle and title, capture setup options, and a capture result pairing a
' rectangle with a byte buffer. They hold data only, with no logic.
Imports System.Drawing

Namespace calneRel.DesktopCapture

<Serializable()> _
Public Class VersionInfo

    Public Version As String
    Public OSVersion As String
    Public OSPlatform As String

End Class

<Serializable()> _
Public Class Window

    Private m_Handle As Int64
    Private m_Title As String

    Public Property Handle As Int64
        Get
            Return m_Handle
        End Get
        Set(value As Int64)
            m_Handle = value
        End Set
    End Property

    Public Property Title As String
        Get
            Return m_Title
        End Get
        Set(value As String)
            m_Title = value
        End Set
    End Property

End Class

<Serializable()> _
Public Class Setup

    ''' <summary>
    ''' Int64, the same type as Window.Handle.
    ''' </summary>
    Public Window As Int64
    Public Rectangle As Rectangle
    Public ShowCursor As Boolean
    Public CompressionFormat As Int32
    Public Direct As Boolean

End Class

<Serializable()> _
Public Class CaptureResult

    Public Rectangle As Rectangle
    Public Buffer As Byte()

End Class

End Namespace
