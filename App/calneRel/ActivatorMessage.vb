' Describes one activator event by its location (message type, channel, a note or note span, and a
' context string) together with a changeable value and off flag. It is built from fields, cloned,
' or read from an XML node, and written back to XML with ToXML. The location fields drive the
' range checks and IsLocationMatch. Key is filled only by the field constructor, so messages read
' from XML have an empty key until cloned.
Imports System.Xml

Namespace calneRel
    Public Class ActivatorMessage

        Private _type As ActivatorMessageType
        Private _channel As Integer
        Private _note As Integer
        Private _noteTo As Integer
        Private _value As Integer
        Private _off As Boolean = False
        Private _key As String = ""
        Private _context As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal t As ActivatorMessageType, ByVal ch As Integer, ByVal n As Integer, ByVal nto As Integer, ByVal ctx As String, ByVal v As Integer, ByVal off As Boolean)
            Me._type = t
            Me._channel = ch
            Me._note = n
            Me._value = v
            Me._off = off
            Me._noteTo = nto
            Me._context = ctx
            ' Key joins the type as an integer, the channel, the note and the context with commas.
            ' For example, type 2, channel 1, note 60 and context "a" give "2,1,60,a". NoteTo,
            ' value and off are left out, so two messages that differ only in noteTo share a key.
            Me._key = CInt(Me._type) & "," & Me._channel & "," & Me._note & "," & Me._context
        End Sub

        ''' <summary>
        ''' Every element is optional, and a missing one leaves its field at the default.
        ''' Integer.TryParse writes 0 into the field when the text does not parse. Value, off and
        ''' the key are not read here.
        ''' </summary>
        Public Sub New(ByVal n As XmlNode)
            Dim child As XmlNode = n.SelectSingleNode("messageType")
            If child IsNot Nothing Then Me._type = CType(Utility.ParseEnum(child.InnerText, Me._type), ActivatorMessageType)
            child = n.SelectSingleNode("channel")
            If child IsNot Nothing Then Integer.TryParse(child.InnerText, Me._channel)
            child = n.SelectSingleNode("note")
            If child IsNot Nothing Then Integer.TryParse(child.InnerText, Me._note)
            child = n.SelectSingleNode("noteTo")
            If child IsNot Nothing Then Integer.TryParse(child.InnerText, Me._noteTo)
            child = n.SelectSingleNode("context")
            If child IsNot Nothing Then Me._context = child.InnerText
        End Sub

        Public ReadOnly Property Type As ActivatorMessageType
            Get
                Return Me._type
            End Get
        End Property

        Public ReadOnly Property Context As String
            Get
                Return Me._context
            End Get
        End Property

        Public ReadOnly Property Channel As Integer
            Get
                Return Me._channel
            End Get
        End Property

        Public ReadOnly Property Note As Integer
            Get
                Return Me._note
            End Get
        End Property

        Public ReadOnly Property NoteTo As Integer
            Get
                Return Me._noteTo
            End Get
        End Property

        Public ReadOnly Property Value As Integer
            Get
                Return Me._value
            End Get
        End Property

        Public ReadOnly Property Off As Boolean
            Get
                Return Me._off
            End Get
        End Property

        ''' <summary>
        ''' Only value and off change here; the location fields and the key stay as they were.
        ''' </summary>
        Public Sub Update(ByVal v As Integer, ByVal off As Boolean)
            Me._value = v
            Me._off = off
        End Sub

        ''' <summary>
        ''' Checks whether this message's note, or its whole span, lies inside the queried range in
        ''' the same context. A queried noteTo of 0 means a single note. For example, a query of
        ''' 60..72 matches note 64 with noteTo 0, but it does not match a span of 64..80, because 80
        ''' is above 72.
        ''' </summary>
        Public Function IsInNoteRange(ByVal noteFrom As Integer, ByVal noteTo As Integer, ByVal ctx As String) As Boolean
            If Me._context <> ctx Then Return False
            If noteTo = 0 Then noteTo = noteFrom
            If Me._noteTo = 0 Then
                If noteFrom <= Me._note And noteTo >= Me._note Then Return True
            Else
                If noteFrom <= Me._note And noteTo >= Me._noteTo Then Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Checks the other way round: whether one note falls on this message's note, or inside its
        ''' inclusive span when noteTo is not 0.
        ''' </summary>
        Public Function IsNoteInRange(ByVal note As Integer) As Boolean
            If Me._noteTo = 0 Then
                If note = Me._note Then Return True
            Else
                If note >= Me._note And note <= Me._noteTo Then Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Compares the location fields only, so differing values or off flags still match.
        ''' </summary>
        Public Function IsLocationMatch(ByVal compare As ActivatorMessage) As Boolean
            If compare Is Nothing Then Return False
            If compare._channel = Me._channel And compare._type = Me._type And compare._noteTo = Me._noteTo And compare._note = Me._note And compare._context = Me._context Then Return True
            Return False
        End Function

        Public ReadOnly Property Key As String
            Get
                Return Me._key
            End Get
        End Property

        ''' <summary>
        ''' The copy goes through the field constructor, so it gets a freshly built key even when
        ''' this message's key is empty.
        ''' </summary>
        Public Function Clone() As ActivatorMessage
            Return New ActivatorMessage(Me._type, Me._channel, Me._note, Me._noteTo, Me._context, Me._value, Me._off)
        End Function

        ''' <summary>
        ''' Writes the same five elements that the XML constructor reads, with the type written by
        ''' name, so the location survives a round trip. Value and off are not written.
        ''' </summary>
        Public Sub ToXML(ByVal eventNode As XmlNode)
            Dim node As XmlNode
            Dim doc As XmlDocument = eventNode.OwnerDocument
            node = doc.CreateElement("channel")
            node.InnerText = CStr(Me._channel)
            eventNode.AppendChild(node)
            node = doc.CreateElement("messageType")
            node.InnerText = Me._type.ToString()
            eventNode.AppendChild(node)
            node = doc.CreateElement("note")
            node.InnerText = Me._note.ToString()
            eventNode.AppendChild(node)
            node = doc.CreateElement("noteTo")
            node.InnerText = Me._noteTo.ToString()
            eventNode.AppendChild(node)
            node = doc.CreateElement("context")
            node.InnerText = Me._context.ToString()
            eventNode.AppendChild(node)
        End Sub

    End Class
End Namespace
