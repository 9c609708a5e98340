Imports System.Globalization
Imports System.Xml

''' <summary>
''' Named values kept as attributes of one XML element, read back with a default when missing or
''' unreadable. The whole document is Settings; its InnerXml loads again through New(xml) or Load.
''' </summary>
Friend Class SettingsStore

    Private Const RootName As String = "settings"

    Private m_Settings As XmlDocument

    Public Sub New()
        Load(Nothing)
    End Sub

    Public Sub New(ByVal xml As String)
        Load(xml)
    End Sub

    ''' <summary>
    ''' Empty XML starts an empty store; malformed XML throws from LoadXml.
    ''' </summary>
    Public Sub Load(ByVal xml As String)
        Dim doc As New XmlDocument
        If Not String.IsNullOrEmpty(xml) Then doc.LoadXml(xml)
        If doc.DocumentElement Is Nothing Then doc.AppendChild(doc.CreateElement(RootName))
        m_Settings = doc
    End Sub

    Public ReadOnly Property Settings As XmlDocument
        Get
            Return m_Settings
        End Get
    End Property

    Public Function GetIntegerAttribute(ByVal name As String, ByVal defaultValue As Integer) As Integer
        Dim value As Integer
        If Integer.TryParse(m_Settings.DocumentElement.GetAttribute(name), NumberStyles.Integer, CultureInfo.InvariantCulture, value) Then Return value
        Return defaultValue
    End Function

    Public Sub SetIntegerAttribute(ByVal name As String, ByVal value As Integer)
        m_Settings.DocumentElement.SetAttribute(name, value.ToString(CultureInfo.InvariantCulture))
    End Sub

    Public Function GetSingleAttribute(ByVal name As String, ByVal defaultValue As Single) As Single
        Dim value As Single
        If Single.TryParse(m_Settings.DocumentElement.GetAttribute(name), NumberStyles.Float, CultureInfo.InvariantCulture, value) Then Return value
        Return defaultValue
    End Function

    Public Sub SetSingleAttribute(ByVal name As String, ByVal value As Single)
        m_Settings.DocumentElement.SetAttribute(name, value.ToString("R", CultureInfo.InvariantCulture))
    End Sub

End Class
