''' <summary>
''' One replay event (clip) in one of the session's 20 event lists: in and out point in session
''' ticks (100 ns; an out point of Long.MaxValue is open, a mark still pending), the cameras it
''' plays, a text per camera column, its list, speed and repeat count. Copies made for playback
''' (one per camera) point back through Source.
''' </summary>
Friend Class ChannelInfo
    Implements ICloneable

    Public Const CameraSlots As Integer = 8
    Public Const DefaultSpeed As Integer = -1

    Private m_Cameras As Boolean() = New Boolean(CameraSlots - 1) {}
    Private m_Texts As String() = Enumerable.Repeat("", CameraSlots).ToArray()
    Private m_Speed As Integer = DefaultSpeed

    Public InPoint As Long
    Public OutPoint As Long = Long.MaxValue
    Public ListIndex As Integer
    ''' <summary>
    ''' The camera a playback copy plays; -1 on an event of a list.
    ''' </summary>
    Public Camera As Integer = -1
    Public Source As ChannelInfo
    ''' <summary>
    ''' The event's number for Play By ID, given when it is put in a list; 0 until then.
    ''' </summary>
    Public Id As Integer
    ''' <summary>
    ''' How many times the event plays in a row.
    ''' </summary>
    Public RepeatCount As Integer = 1

    ''' <summary>
    ''' Which cameras (0 to 7) the event plays.
    ''' </summary>
    Public ReadOnly Property Cameras As Boolean()
        Get
            Return m_Cameras
        End Get
    End Property

    ''' <summary>
    ''' One text per camera column of the event list.
    ''' </summary>
    Public Property Texts As String()
        Get
            Return m_Texts
        End Get
        Set(value As String())
            m_Texts = value
        End Set
    End Property

    ''' <summary>
    ''' The text column the event's own camera fills: the camera of a playback copy, else the first
    ''' camera it plays.
    ''' </summary>
    Public ReadOnly Property TextColumn As Integer
        Get
            If Camera >= 0 Then Return Camera
            Return Me.StartCamera()
        End Get
    End Property

    ''' <summary>
    ''' The event itself for a playback copy's source.
    ''' </summary>
    Public ReadOnly Property Parent As ChannelInfo
        Get
            Return Source
        End Get
    End Property

    ''' <summary>
    ''' The camera the event starts on: the copy's camera, else the first one set, else 0.
    ''' </summary>
    Public Function StartCamera() As Integer
        If Camera >= 0 Then Return Camera
        For i As Integer = 0 To m_Cameras.Length - 1
            If m_Cameras(i) Then Return i
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The speed in percent as stored: -1 plays at the channel's speed.
    ''' </summary>
    Public Property Speed As Integer
        Get
            Return m_Speed
        End Get
        Set(value As Integer)
            m_Speed = value
        End Set
    End Property

    ''' <summary>
    ''' The speed in percent, 100 while the event has none of its own.
    ''' </summary>
    Public ReadOnly Property SpeedPercent As Integer
        Get
            If m_Speed < 0 Then Return 100
            Return m_Speed
        End Get
    End Property

    ''' <summary>
    ''' Sets the speed in percent, 0 to 100; -1 (or less) clears it.
    ''' </summary>
    Public Sub SetSpeedPercent(ByVal percent As Integer)
        If percent < 0 Then
            m_Speed = DefaultSpeed
        Else
            m_Speed = Math.Min(100, percent)
        End If
    End Sub

    ''' <summary>
    ''' The event's own speed as a factor (1 = normal).
    ''' </summary>
    Public ReadOnly Property SpeedFactor As Single
        Get
            Return CSng(Me.SpeedPercent / 100)
        End Get
    End Property

    ''' <summary>
    ''' True when the event has a speed of its own.
    ''' </summary>
    Public Function HasOwnSpeed() As Boolean
        Return m_Speed >= 0
    End Function

    ''' <summary>
    ''' Out minus in point; 0 while the out point is open.
    ''' </summary>
    Public ReadOnly Property Length As Long
        Get
            If OutPoint = Long.MaxValue OrElse OutPoint < InPoint Then Return 0
            Return OutPoint - InPoint
        End Get
    End Property

    ''' <summary>
    ''' The out point, or the in point while the out point is open.
    ''' </summary>
    Public ReadOnly Property EndPoint As Long
        Get
            If OutPoint = Long.MaxValue Then Return InPoint
            Return OutPoint
        End Get
    End Property

    ''' <summary>
    ''' A copy for another list: same points, cameras, texts and speed, no Id yet.
    ''' </summary>
    Public Function Copy() As ChannelInfo
        Dim result As ChannelInfo = DirectCast(Me.MemberwiseClone(), ChannelInfo)
        result.m_Cameras = DirectCast(m_Cameras.Clone(), Boolean())
        result.m_Texts = DirectCast(m_Texts.Clone(), String())
        result.Id = 0
        Return result
    End Function

    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.Copy()
    End Function

    ''' <summary>
    ''' The event as an element of replay.xml.
    ''' </summary>
    Friend Sub WriteTo(ByVal writer As Xml.XmlWriter)
        writer.WriteStartElement("event")
        writer.WriteAttributeString("in", InPoint.ToString(Globalization.CultureInfo.InvariantCulture))
        writer.WriteAttributeString("out", OutPoint.ToString(Globalization.CultureInfo.InvariantCulture))
        writer.WriteAttributeString("id", Id.ToString(Globalization.CultureInfo.InvariantCulture))
        writer.WriteAttributeString("speed", m_Speed.ToString(Globalization.CultureInfo.InvariantCulture))
        writer.WriteAttributeString("repeat", RepeatCount.ToString(Globalization.CultureInfo.InvariantCulture))
        writer.WriteAttributeString("cameras", String.Join(",", m_Cameras.Select(Function(x) If(x, "1", "0"))))
        For Each text As String In m_Texts
            writer.WriteElementString("text", If(text, ""))
        Next
        writer.WriteEndElement()
    End Sub

    Friend Shared Function ReadFrom(ByVal node As Xml.XmlElement, ByVal listIndex As Integer) As ChannelInfo
        Dim result As New ChannelInfo With {.ListIndex = listIndex}
        Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        result.InPoint = Long.Parse(node.GetAttribute("in"), culture)
        result.OutPoint = Long.Parse(node.GetAttribute("out"), culture)
        Integer.TryParse(node.GetAttribute("id"), Globalization.NumberStyles.Integer, culture, result.Id)
        If Not Integer.TryParse(node.GetAttribute("speed"), Globalization.NumberStyles.Integer, culture, result.m_Speed) Then result.m_Speed = DefaultSpeed
        If Not Integer.TryParse(node.GetAttribute("repeat"), Globalization.NumberStyles.Integer, culture, result.RepeatCount) Then result.RepeatCount = 1
        Dim flags As String() = node.GetAttribute("cameras").Split(","c)
        For i As Integer = 0 To Math.Min(flags.Length, CameraSlots) - 1
            result.m_Cameras(i) = flags(i) = "1"
        Next
        Dim i2 As Integer = 0
        For Each textNode As Xml.XmlNode In node.SelectNodes("text")
            If i2 >= result.m_Texts.Length Then Exit For
            result.m_Texts(i2) = textNode.InnerText
            i2 += 1
        Next
        Return result
    End Function

End Class
