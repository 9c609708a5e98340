Imports System.IO
Imports System.Xml
Imports calneRel
Imports calneRel.Replay

''' <summary>
''' A replay session as stored in replay.xml in its folder: the recording format, the 9 slots (8
''' cameras and the audio slot) with their segments, the 20 event lists with their names, and the
''' settings the configuration and the input read.
''' </summary>
Friend Class RecordingSession

    Public Const SlotCount As Integer = 9
    Public Const SettingsFileName As String = "replay.xml"

    Private ReadOnly m_File As String
    Private ReadOnly m_Folder As String
    Private ReadOnly m_Slots As SegmentIndex() = New SegmentIndex(SlotCount - 1) {}
    Private ReadOnly m_Events As New RecordingEvents()
    Private ReadOnly m_OutputVisible As Boolean() = {True, True}
    Private ReadOnly m_CameraSelection As Integer() = {0, 1}

    Public ReadOnly Format As New RecordingFormat()
    Public AudioSource As ReplayAudioSource = ReplayAudioSource.Camera1
    Public MasterAudioChannels As ReplayMasterAudioChannels = ReplayMasterAudioChannels.Master
    Public InTransition As String = TransitionEffect.Fade.ToString()
    Public OutTransition As String = TransitionEffect.Fade.ToString()
    Public EventTransition As String = TransitionEffect.Fade.ToString()
    Public InDuration As Integer = 500
    Public OutDuration As Integer = 500
    Public EventDuration As Integer = 500
    Public DeleteSegments As Boolean
    Public MatchReplaySpeed As Boolean
    Public SortEvents As Boolean = True
    ''' <summary>
    ''' Seconds a new event starts before the mark in, and ends after the mark out.
    ''' </summary>
    Public PreRoll As Integer
    Public PostRoll As Integer
    Public MusicFile As String = ""
    Public MusicEnabled As Boolean
    Public LiveMode As Boolean = True
    Public SlowMotionAudio As Boolean
    Public DoubleClickPlay As Boolean = True
    Public ContinuePlayback As Boolean
    Public SourcePreviews As Boolean
    Public PlayEventsOutput As Boolean
    Public IdDigits As Integer = 3
    Public Tags As String() = New String() {}
    ''' <summary>
    ''' The colour settings of the 8 camera shaders as XML.
    ''' </summary>
    Public VideoShaders As String = ""

    ''' <summary>
    ''' Opens the session stored at settingsFile; a missing file is a new session when create is
    ''' set, else an error.
    ''' </summary>
    Public Sub New(ByVal settingsFile As String, ByVal create As Boolean)
        m_File = settingsFile
        m_Folder = Path.GetDirectoryName(settingsFile)
        For i As Integer = 0 To SlotCount - 1
            m_Slots(i) = New SegmentIndex(m_Folder)
        Next
        If File.Exists(settingsFile) Then
            Me.Load()
        ElseIf Not create Then
            Throw New ReplayException("Session settings not found: " & settingsFile)
        End If
    End Sub

    ''' <summary>
    ''' A new session of the given format.
    ''' </summary>
    Public Sub New(ByVal settingsFile As String, ByVal frameSize As Size, ByVal order As FieldOrder, ByVal duration As Integer, ByVal bitrate As Integer, ByVal fileFormat As ReplayFileFormat)
        Me.New(settingsFile, True)
        Format.FrameSize = frameSize
        Format.FieldOrder = order
        Format.FrameRate = duration
        Format.Bitrate = bitrate
        Format.FileFormat = fileFormat
    End Sub

    ''' <summary>
    ''' replay.xml in the folder, or replay2.xml where only that one exists.
    ''' </summary>
    Public Shared Function GetSettingsPath(ByVal folder As String) As String
        Dim second As String = Path.Combine(folder, "replay2.xml")
        If Not File.Exists(Path.Combine(folder, SettingsFileName)) AndAlso File.Exists(second) Then Return second
        Return Path.Combine(folder, SettingsFileName)
    End Function

    Public ReadOnly Property SettingsFile As String
        Get
            Return m_File
        End Get
    End Property

    Public ReadOnly Property Folder As String
        Get
            Return m_Folder
        End Get
    End Property

    ''' <summary>
    ''' Slots including the audio slot.
    ''' </summary>
    Public ReadOnly Property ChannelCount As Integer
        Get
            Return SlotCount
        End Get
    End Property

    Public ReadOnly Property CameraCount As Integer
        Get
            Return SlotCount - 1
        End Get
    End Property

    ''' <summary>
    ''' The slot the master audio is recorded in: the last one.
    ''' </summary>
    Public Function GetAudioSlot() As Integer
        Return SlotCount - 1
    End Function

    ''' <summary>
    ''' The slot whose audio plays with the given source, playing angle: a camera's own, the
    ''' master slot, or (Follow) the angle's.
    ''' </summary>
    Public Function GetAudioReaderIndex(ByVal source As ReplayAudioSource, ByVal angle As Integer) As Integer
        Select Case source
            Case ReplayAudioSource.Master
                Return Me.GetAudioSlot()
            Case ReplayAudioSource.Follow
                Return Math.Max(0, Math.Min(Me.CameraCount - 1, angle))
            Case Else
                Return Math.Max(0, Math.Min(Me.CameraCount - 1, CInt(source)))
        End Select
    End Function

    Default Public ReadOnly Property Item(ByVal index As Integer) As SegmentIndex
        Get
            Return m_Slots(index)
        End Get
    End Property

    Public ReadOnly Property Events As RecordingEvents
        Get
            Return m_Events
        End Get
    End Property

    ''' <summary>
    ''' The name of event list index.
    ''' </summary>
    Public Function GetEventListName(ByVal index As Integer) As String
        Return m_Events(index)
    End Function

    ''' <summary>
    ''' Whether channel A (0) or B (1) shows the live picture while it is not playing.
    ''' </summary>
    Public Property OutputVisible(ByVal channel As Integer) As Boolean
        Get
            Return m_OutputVisible(channel)
        End Get
        Set(value As Boolean)
            m_OutputVisible(channel) = value
        End Set
    End Property

    ''' <summary>
    ''' The camera angle channel A (0) and B (1) last showed.
    ''' </summary>
    Public Property CameraSelection(ByVal channel As Integer) As Integer
        Get
            Return m_CameraSelection(channel)
        End Get
        Set(value As Integer)
            m_CameraSelection(channel) = value
        End Set
    End Property

    ''' <summary>
    ''' Source previews need the VMXAVI format, which stores the small pictures.
    ''' </summary>
    Public ReadOnly Property SourcePreviewsAvailable As Boolean
        Get
            Return Format.FileFormat = ReplayFileFormat.VMXAVI
        End Get
    End Property

    Public Function GetIdDigitCount() As Integer
        If IdDigits = 4 Then Return 4
        Return 3
    End Function

    Public Sub FillIdDigits(ByVal combo As ComboBox)
        combo.Items.Clear()
        combo.Items.Add("3")
        combo.Items.Add("4")
        combo.SelectedIndex = If(Me.GetIdDigitCount() = 4, 1, 0)
    End Sub

    Public Function GetIdDigits(ByVal combo As ComboBox) As Integer
        If combo.SelectedIndex = 1 Then Return 4
        Return 3
    End Function

    ''' <summary>
    ''' The audio format of the session's recordings.
    ''' </summary>
    Public Function GetAudioFormat() As AudioFormat
        If Format.FileFormat = ReplayFileFormat.VMXAVI Then Return New AudioFormat(48000, 32, 4, AudioStreamSampleType.Float, AudioStreamChannelLayout.Default)
        Return New AudioFormat(48000, 16, 2, AudioStreamSampleType.PCM, AudioStreamChannelLayout.Default)
    End Function

    ''' <summary>
    ''' True once any slot holds a segment.
    ''' </summary>
    Public Function HasRecordedData() As Boolean
        Return m_Slots.Any(Function(s) s.Count > 0)
    End Function

    ''' <summary>
    ''' With deleteFiles, deletes every segment's files and forgets the segments; without, leaves
    ''' them as they are (RotateFileCleaner calls it so before it closes the streams).
    ''' </summary>
    Public Sub ClearRecordings(ByVal deleteFiles As Boolean)
        For Each slot As SegmentIndex In m_Slots
            If deleteFiles Then
                For Each segment As SegmentInfo In slot.GetAll()
                    For Each file2 As String In {segment.FilePath(), segment.IndexPath(False), segment.IndexPath(True)}
                        Try
                            If File.Exists(file2) Then File.Delete(file2)
                        Catch ex As IOException
                        End Try
                    Next
                    segment.Deleted = True
                Next
                slot.Clear()
            End If
        Next
    End Sub

    Public Sub ClearEvents()
        m_Events.Clear()
    End Sub

    ''' <summary>
    ''' Forgets the music file and deletes its converted audio.
    ''' </summary>
    Public Sub ClearAudio()
        MusicFile = ""
        Dim raw As String = Path.Combine(m_Folder, "music", "audio.raw")
        If File.Exists(raw) Then File.Delete(raw)
    End Sub

    ''' <summary>
    ''' The events and audio of the session go; the list names and settings stay.
    ''' </summary>
    Public Sub ClearEventsAndAudio()
        Me.ClearEvents()
        Me.ClearAudio()
    End Sub

    ''' <summary>
    ''' Writes replay.xml (through a temporary file, so a failed write keeps the last one).
    ''' </summary>
    Public Sub Save()
        SyncLock Me
            If Not Directory.Exists(m_Folder) Then Directory.CreateDirectory(m_Folder)
            Dim temp As String = m_File & ".tmp"
            Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            Using writer As XmlWriter = XmlWriter.Create(temp, New XmlWriterSettings With {.Indent = True})
                writer.WriteStartElement("replay")
                writer.WriteStartElement("format")
                writer.WriteAttributeString("width", Format.FrameSize.Width.ToString(culture))
                writer.WriteAttributeString("height", Format.FrameSize.Height.ToString(culture))
                writer.WriteAttributeString("frameDuration", Format.FrameRate.ToString(culture))
                writer.WriteAttributeString("fieldOrder", Format.FieldOrder.ToString())
                writer.WriteAttributeString("bitrate", Format.Bitrate.ToString(culture))
                writer.WriteAttributeString("fileFormat", Format.FileFormat.ToString())
                writer.WriteEndElement()
                writer.WriteStartElement("settings")
                For Each pair As KeyValuePair(Of String, String) In Me.GetSettings()
                    writer.WriteAttributeString(pair.Key, pair.Value)
                Next
                writer.WriteEndElement()
                writer.WriteElementString("videoShaders", If(VideoShaders, ""))
                writer.WriteStartElement("tags")
                For Each tag As String In If(Tags, New String() {})
                    writer.WriteElementString("tag", tag)
                Next
                writer.WriteEndElement()
                For index As Integer = 0 To SlotCount - 1
                    writer.WriteStartElement("slot")
                    m_Slots(index).WriteTo(writer)
                    writer.WriteEndElement()
                Next
                m_Events.WriteTo(writer)
                writer.WriteEndElement()
            End Using
            If File.Exists(m_File) Then File.Delete(m_File)
            File.Move(temp, m_File)
        End SyncLock
    End Sub

    Private Function GetSettings() As Dictionary(Of String, String)
        Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Return New Dictionary(Of String, String) From {
            {"audioSource", AudioSource.ToString()}, {"masterAudioChannels", MasterAudioChannels.ToString()},
            {"inTransition", InTransition}, {"outTransition", OutTransition}, {"eventTransition", EventTransition},
            {"inDuration", InDuration.ToString(culture)}, {"outDuration", OutDuration.ToString(culture)}, {"eventDuration", EventDuration.ToString(culture)},
            {"deleteSegments", DeleteSegments.ToString()}, {"matchReplaySpeed", MatchReplaySpeed.ToString()}, {"sortEvents", SortEvents.ToString()},
            {"preRoll", PreRoll.ToString(culture)}, {"postRoll", PostRoll.ToString(culture)}, {"musicFile", If(MusicFile, "")}, {"musicEnabled", MusicEnabled.ToString()},
            {"liveMode", LiveMode.ToString()}, {"slowMotionAudio", SlowMotionAudio.ToString()}, {"doubleClickPlay", DoubleClickPlay.ToString()},
            {"continuePlayback", ContinuePlayback.ToString()}, {"sourcePreviews", SourcePreviews.ToString()}, {"playEventsOutput", PlayEventsOutput.ToString()},
            {"idDigits", IdDigits.ToString(culture)}, {"outputVisibleA", m_OutputVisible(0).ToString()}, {"outputVisibleB", m_OutputVisible(1).ToString()},
            {"cameraA", m_CameraSelection(0).ToString(culture)}, {"cameraB", m_CameraSelection(1).ToString(culture)}}
    End Function

    Private Sub Load()
        Dim doc As New XmlDocument()
        doc.Load(m_File)
        Dim root As XmlElement = doc.DocumentElement
        Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim formatNode As XmlElement = TryCast(root.SelectSingleNode("format"), XmlElement)
        If formatNode IsNot Nothing Then
            Format.FrameSize = New Size(Integer.Parse(formatNode.GetAttribute("width"), culture), Integer.Parse(formatNode.GetAttribute("height"), culture))
            Format.FrameRate = Integer.Parse(formatNode.GetAttribute("frameDuration"), culture)
            Format.FieldOrder = DirectCast([Enum].Parse(GetType(FieldOrder), formatNode.GetAttribute("fieldOrder")), FieldOrder)
            Format.Bitrate = Integer.Parse(formatNode.GetAttribute("bitrate"), culture)
            Format.FileFormat = DirectCast([Enum].Parse(GetType(ReplayFileFormat), formatNode.GetAttribute("fileFormat")), ReplayFileFormat)
        End If
        Dim settings As XmlElement = TryCast(root.SelectSingleNode("settings"), XmlElement)
        If settings IsNot Nothing Then
            Dim getText As Func(Of String, String, String) = Function(name, fallback) If(settings.HasAttribute(name), settings.GetAttribute(name), fallback)
            Dim getBool As Func(Of String, Boolean, Boolean) = Function(name, fallback) Boolean.Parse(getText(name, fallback.ToString()))
            Dim getInt As Func(Of String, Integer, Integer) = Function(name, fallback) Integer.Parse(getText(name, fallback.ToString(culture)), culture)
            AudioSource = DirectCast([Enum].Parse(GetType(ReplayAudioSource), getText("audioSource", AudioSource.ToString())), ReplayAudioSource)
            MasterAudioChannels = DirectCast([Enum].Parse(GetType(ReplayMasterAudioChannels), getText("masterAudioChannels", MasterAudioChannels.ToString())), ReplayMasterAudioChannels)
            InTransition = getText("inTransition", InTransition)
            OutTransition = getText("outTransition", OutTransition)
            EventTransition = getText("eventTransition", EventTransition)
            InDuration = getInt("inDuration", InDuration)
            OutDuration = getInt("outDuration", OutDuration)
            EventDuration = getInt("eventDuration", EventDuration)
            DeleteSegments = getBool("deleteSegments", DeleteSegments)
            MatchReplaySpeed = getBool("matchReplaySpeed", MatchReplaySpeed)
            SortEvents = getBool("sortEvents", SortEvents)
            PreRoll = getInt("preRoll", PreRoll)
            PostRoll = getInt("postRoll", PostRoll)
            MusicFile = getText("musicFile", MusicFile)
            MusicEnabled = getBool("musicEnabled", MusicEnabled)
            LiveMode = getBool("liveMode", LiveMode)
            SlowMotionAudio = getBool("slowMotionAudio", SlowMotionAudio)
            DoubleClickPlay = getBool("doubleClickPlay", DoubleClickPlay)
            ContinuePlayback = getBool("continuePlayback", ContinuePlayback)
            SourcePreviews = getBool("sourcePreviews", SourcePreviews)
            PlayEventsOutput = getBool("playEventsOutput", PlayEventsOutput)
            IdDigits = getInt("idDigits", IdDigits)
            m_OutputVisible(0) = getBool("outputVisibleA", True)
            m_OutputVisible(1) = getBool("outputVisibleB", True)
            m_CameraSelection(0) = getInt("cameraA", 0)
            m_CameraSelection(1) = getInt("cameraB", 1)
        End If
        Dim shaders As XmlNode = root.SelectSingleNode("videoShaders")
        If shaders IsNot Nothing Then VideoShaders = shaders.InnerText
        Tags = root.SelectNodes("tags/tag").Cast(Of XmlNode)().Select(Function(n) n.InnerText).ToArray()
        Dim slotNodes As XmlNodeList = root.SelectNodes("slot")
        For index As Integer = 0 To Math.Min(SlotCount, slotNodes.Count) - 1
            m_Slots(index).ReadFrom(DirectCast(slotNodes(index), XmlElement))
        Next
        m_Events.ReadFrom(root)
    End Sub

End Class

''' <summary>
''' The recording format: frame size, frame duration in 100 ns ticks (FrameRate; 400000 is 25
''' frames a second), field order, video bitrate (20 to 100 Mbit/s) and file format.
''' </summary>
Friend Class RecordingFormat
    Public FrameSize As Size = New Size(1920, 1080)
    Public FrameRate As Integer = 400000
    Public FieldOrder As calneRel.FieldOrder = calneRel.FieldOrder.Progressive
    Public Bitrate As Integer = 100
    Public FileFormat As ReplayFileFormat = ReplayFileFormat.VMXAVI
End Class
