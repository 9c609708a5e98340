' Pairs a privacy option's display label with the value that FacebookLiveVideo.ToXML writes into
' its privacy element; both are fixed at construction.
Namespace calneRel.Facebook
Public Class FacebookPrivacy

    Private m_displayName As String
    Private m_value As String

    Public Sub New(displayName As String, value As String)
        m_displayName = displayName
        m_value = value
    End Sub

    Public ReadOnly Property DisplayName As String
        Get
            Return m_displayName
        End Get
    End Property

    Public ReadOnly Property Value As String
        Get
            Return m_value
        End Get
    End Property
End Class
End Namespace
