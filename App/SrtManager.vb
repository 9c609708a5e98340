' Manages up to four outgoing SRT sessions built from stream settings, and provides shared helpers
' used by SrtInput and the settings UI for type conversion, validation, endpoint resolution and
' list binding. RefreshAll calls SetupExtRec for each slot. That step creates, updates or disposes
' the slot's SrtSession and SrtOutput pair depending on whether a renderer exists and the setting
' is enabled, then posts a UI update to the main form. Menu clicks flip a slot's enabled flag in
' the stored settings and refresh all slots. _sessions and _outputs are parallel arrays indexed by
' slot.
Imports System.Net
Imports System.Net.Sockets
Imports calneRel
Imports zaldeTix

Friend Class SrtManager
    Implements IDisposable

#Region "Private Variables"

    ''' <summary>
    ''' Slots 0 to 3, parallel to _outputs. Dispose sets this array to Nothing, after which
    ''' GetSession and RefreshAll would fail.
    ''' </summary>
    Private _sessions() As SrtSession = New SrtSession(3) {}
    Private _outputs() As SrtOutput = New SrtOutput(3) {}
    ''' <summary>
    ''' Created from the window handle in the constructor and handed out through GetDevice.
    ''' </summary>
    Private _device As VCDevice
    Public Const MaxConnections As Integer = 200
    ''' <summary>
    ''' Matches the "32" entry that BindBitDepth selects by default.
    ''' </summary>
    Public Const DefaultBitDepth As Integer = 32
    Private _disposed As Boolean
    Private Shared _libraryStarted As Boolean = False
    ''' <summary>
    ''' The address listeners bind: all local addresses; tests keep it to 127.0.0.1.
    ''' </summary>
    Friend Shared ListenAddress As IPAddress = IPAddress.Any

#End Region

    ''' <summary>
    ''' The initial refresh passes False, so setup errors are reported to the slot's output instead
    ''' of being thrown from the constructor.
    ''' </summary>
    Public Sub New(ByVal windowHandle As IntPtr)
        If Not _libraryStarted Then _libraryStarted = True
        _device = New VCD3D9Device(windowHandle)
        RefreshAll(False)
    End Sub

#Region "SRT functions"

    ''' <summary>
    ''' Any non-empty slot makes the result at least Enabled, but the last non-empty slot decides
    ''' whether it is EnabledAndConnected. For example, slot 0 connected and slot 1 not connected
    ''' gives Enabled.
    ''' </summary>
    Public Function GetStatus() As SRTStatus
        Dim statusSummary As SRTStatus = SRTStatus.Disabled
        ' Iterates a local reference, so Dispose clearing _sessions mid-loop does not affect this
        ' pass.
        Dim sessions() As SrtSession = _sessions
        For Each item As SrtSession In sessions
            If (item IsNot Nothing) Then
                statusSummary = SRTStatus.Enabled
                If (item.IsConnected()) Then statusSummary = SRTStatus.EnabledAndConnected
            End If
        Next
        Return statusSummary
    End Function

    ''' <summary>
    ''' The setting's current quality becomes the first, selected entry, ahead of the fixed presets.
    ''' </summary>
    Public Shared Sub BindQuality(combo As ComboBox, item As SettingItem)
        BindQualities(combo, New SRTQuality(item.VideoCodec, item.VideoBandwidth, item.AudioBandwidth))
    End Sub

    Public Shared Sub BindBitDepth(combo As ComboBox, bits As Integer)
        combo.Items.Clear()
        combo.Items.Add("32")
        combo.Items.Add("24")
        combo.Items.Add("16")
        If bits = 24 Then combo.SelectedIndex = 1
        If bits = 16 Then combo.SelectedIndex = 2
        ' Any value other than 24 or 16 selects "32".
        If bits <> 24 AndAlso bits <> 16 Then combo.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Shows one slot, or four when the engine performs better. Menu items are created only on the
    ''' first call; later calls just update text, check state and enabled state. Each Tag holds the
    ''' zero-based slot index read by OnMenuClick.
    ''' </summary>
    Public Sub PopulateMenu(item As ToolStripMenuItem)
        Dim total As Integer = 1
        If AppHost.Engine.PerformsBetter() Then total = 4
        Dim item2 As ToolStripMenuItem
        If item.DropDownItems.Count = 0 Then
            For j As Integer = 0 To total - 1
                item2 = CType(item.DropDownItems.Add(j + 1 & " Enabled"), ToolStripMenuItem)
                item2.Tag = j
            Next
        End If
        For count As Integer = 0 To total - 1
            Dim sRT As SettingItem = AppState.StreamSettings.GetStreamSetting(count)
            Dim item3 As ToolStripMenuItem = CType(item.DropDownItems(count), ToolStripMenuItem)
            If CanSetupExtRec(sRT) Then
                If sRT.IsEnabled Then
                    item3.Text = GetSRTName(count, sRT) & " (Enabled)"
                Else
                    item3.Text = GetSRTName(count, sRT) & " (Disabled)"
                End If
                item3.Checked = sRT.IsEnabled
                item3.Enabled = True
            Else
                item3.Checked = False
                item3.Enabled = False
                ' Slots that cannot be set up are shown greyed out with only their one-based
                ' number.
                item3.Text = count + 1 & " (Disabled)"
            End If
        Next
    End Sub

    ''' <summary>
    ''' For example, slot 0 as a listener on 9000 gives "1 Listener 9000", and slot 1 as a caller
    ''' gives "2 Caller host:9000".
    ''' </summary>
    Private Function GetSRTName(index As Integer, item As SettingItem) As String
        If item.Type = SRTType.Listener Then
            Return CStr(index + 1) + " " + item.Type.ToString() + " " + CStr(item.Port)
        Else
            Return CStr(index + 1) + " " + item.Type.ToString() + " " + item.Hostname + ":" + CStr(item.Port)
        End If
    End Function

    ''' <summary>
    ''' Returns False only for a disabled non-listener slot without a hostname; enabled slots and
    ''' listeners always pass.
    ''' </summary>
    Private Function CanSetupExtRec(item As SettingItem) As Boolean
        If Not item.IsEnabled Then
            If item.Type = SRTType.Listener Then
                Return True
            Else
                If String.IsNullOrEmpty(item.Hostname) Then Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Any failure, including a hostname rejected while enabling, is shown to the user instead of
    ''' propagating out of the click handler.
    ''' </summary>
    Public Sub OnMenuClick(item As ToolStripMenuItem)
        Try
            Dim index As Integer = CInt(item.Tag)
            ToggleSession(index)
        Catch ex As Exception
            Logger.Show(ex, "SRT.MenuClick")
        End Try
    End Sub

    Public Sub ToggleSession(index As Integer)
        Dim srt As SettingItem = AppState.StreamSettings.GetStreamSetting(index)
        SetEnabled(index, Not srt.IsEnabled)
    End Sub

    ''' <summary>
    ''' The host is checked only when enabling, and before the setting is saved, so a bad hostname
    ''' leaves the stored setting unchanged. RefreshAll(True) rethrows setup errors to the caller.
    ''' </summary>
    Public Sub SetEnabled(index As Integer, enabled As Boolean)
        Dim srt As SettingItem = AppState.StreamSettings.GetStreamSetting(index)
        If enabled Then ValidateHost(srt.Type, srt.Hostname)
        srt.IsEnabled = enabled
        AppState.StreamSettings.SetStreamSetting(srt)
        RefreshAll(True)
    End Sub

    ''' <summary>
    ''' The supplied quality is added first and selected, so the current choice shows even if it
    ''' equals one of the presets that follow.
    ''' </summary>
    Public Shared Sub BindQualities(combo As ComboBox, srtQuality As SRTQuality)
        combo.BeginUpdate()
        combo.Items.Clear()
        combo.DisplayMember = "DisplayName"

        combo.Items.Add(srtQuality)
        combo.Items.Add(New SRTQuality(SRTVideoCodec.HEVC, 8000000, 384000))
        combo.Items.Add(New SRTQuality(SRTVideoCodec.HEVC, 4000000, 128000))
        combo.Items.Add(New SRTQuality(SRTVideoCodec.HEVC, 2000000, 128000))
        combo.Items.Add(New SRTQuality(SRTVideoCodec.HEVC, 1500000, 128000))
        combo.Items.Add(New SRTQuality(SRTVideoCodec.HEVC, 800000, 64000))
        combo.Items.Add(New SRTQuality(SRTVideoCodec.HEVC, 500000, 64000))

        combo.Items.Add(New SRTQuality(SRTVideoCodec.H264, 10000000, 384000))
        combo.Items.Add(New SRTQuality(SRTVideoCodec.H264, 8000000, 384000))
        combo.Items.Add(New SRTQuality(SRTVideoCodec.H264, 6000000, 128000))
        combo.Items.Add(New SRTQuality(SRTVideoCodec.H264, 4000000, 128000))
        combo.Items.Add(New SRTQuality(SRTVideoCodec.H264, 2500000, 128000))
        combo.Items.Add(New SRTQuality(SRTVideoCodec.H264, 1500000, 128000))

        combo.EndUpdate()
        combo.SelectedIndex = 0
    End Sub

    Public Function GetSession(outIndex As Integer) As SrtSession
        Return _sessions(outIndex)
    End Function

    ''' <summary>
    ''' Returns the live array itself, including Nothing for unused slots, so callers see later
    ''' changes to it.
    ''' </summary>
    Public Function GetOutputs() As IStatisticsSource()
        Return _outputs
    End Function

    ''' <summary>
    ''' Collects every current input that is an SrtInput; returns an empty array when there are no
    ''' inputs.
    ''' </summary>
    Public Function GetInputs() As IStatisticsSource()
        Dim vx As New List(Of IStatisticsSource)
        Dim inputs As CallPanelBase() = AppState.Channels.Inputs
        If inputs IsNot Nothing Then
            For Each input As CallPanelBase In inputs
                If input IsNot Nothing AndAlso TypeOf input Is SrtInput Then
                    vx.Add(CType(input, IStatisticsSource))
                End If
            Next
        End If
        Return vx.ToArray()
    End Function

    ''' <summary>
    ''' Stream types other than the three SRT types throw.
    ''' </summary>
    Public Shared Function ToConnectionType(item As calneRel.StreamType) As SRTConnectionType
        Select Case item
            Case calneRel.StreamType.SRTCaller : Return SRTConnectionType.Caller
            Case calneRel.StreamType.SRTListener : Return SRTConnectionType.Listener
            Case calneRel.StreamType.SRTRendezvous : Return SRTConnectionType.Rendezvous
            Case Else : Throw New Exception("Invalid SRT Stream Type")
        End Select
    End Function

    Public Shared Function ToSrtType(item As calneRel.StreamType) As SRTType
        Select Case item
            Case calneRel.StreamType.SRTCaller : Return SRTType.Caller
            Case calneRel.StreamType.SRTListener : Return SRTType.Listener
            Case calneRel.StreamType.SRTRendezvous : Return SRTType.Rendezvous
            Case Else : Throw New Exception("Invalid SRT Stream Type")
        End Select
    End Function

    Public Shared Function ToConnectionType(item As SRTType) As SRTConnectionType
        Select Case item
            Case SRTType.Caller : Return SRTConnectionType.Caller
            Case SRTType.Listener : Return SRTConnectionType.Listener
            Case SRTType.Rendezvous : Return SRTConnectionType.Rendezvous
            Case Else : Throw New Exception("Invalid SRT Stream Type")
        End Select
    End Function

    ''' <summary>
    ''' Integer.TryParse sets its result to 0 on failure, so unparsable latency or port text is
    ''' rejected just like 0. Latency must be 1 to 29999, and the port must be positive.
    ''' </summary>
    Public Shared Sub ValidateSettings(streamType As SRTType, quality As SRTQuality, channels As AudioChannelType, passphrase As String, hostname As String, port As String, latencyMS As String, hardwareEncoder As Boolean, capture As Boolean)

        Dim lcy As Integer = -1
        Integer.TryParse(latencyMS, lcy)
        If (lcy <= 0 Or lcy >= 30000) Then Throw New VMIXException(VMIXError.INVALID_LATENCY, "ValidateSRT", Nothing)

        Dim portx As Integer = -1
        Integer.TryParse(port, portx)
        If portx <= 0 Then
            Throw New VMIXException(VMIXError.INVALID_PORT, "ValidateSRT", Nothing)
        End If

        ValidateHost(streamType, hostname)

        ' An empty or Nothing passphrase skips the check; otherwise its length must be 10 to 79
        ' characters.
        If Not String.IsNullOrEmpty(passphrase) Then
            If passphrase.Length < 10 Or passphrase.Length > 79 Then
                Throw New VMIXException(VMIXError.INVALID_PASS_PHRASE, "ValidateSRT", Nothing)
            End If
        End If

        ' Encoder availability and channel count are checked only for outgoing streams (capture
        ' False), and quality must not be Nothing here.
        If Not capture Then
            If quality.VideoCodec = SRTVideoCodec.H264 Then
                If Not MFCodec.IsVideoCodecAvailable(zaldeTix.MediaFoundation.MFMediaType.H264, False, hardwareEncoder) Then
                    Throw New VMIXException(VMIXError.VC_H264_ENCODER_NOT_FOUND, "ValidateH264", Nothing)
                End If
            ElseIf quality.VideoCodec = SRTVideoCodec.HEVC Then
                If Not MFCodec.IsVideoCodecAvailable(zaldeTix.MediaFoundation.MFMediaType.HEVC, False, hardwareEncoder) Then
                    Throw New VMIXException(VMIXError.VC_HEVC_ENCODER_NOT_FOUND, "ValidateHEVC", Nothing)
                End If
            End If

            If channels = AudioChannelType.MABCDEFG Then Throw New VMIXException(VMIXError.AUDIO_CHANNELS_NOT_SUPPORTED_8_SRT, "ValidateChannels", Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Only caller and rendezvous need a host. A purely numeric host such as "9000" is rejected,
    ''' and anything else must resolve to an IPv4 address or GetIP throws.
    ''' </summary>
    Public Shared Sub ValidateHost(streamType As SRTType, hostname As String)
        If streamType = SRTType.Caller Or streamType = SRTType.Rendezvous Then
            Dim ha As Integer = 0
            If Integer.TryParse(hostname, ha) Then
                Throw New VMIXException(VMIXError.INVALID_HOSTNAME, "ValidateSRT", Nothing)
            Else
                GetIP(hostname)
            End If
        End If

    End Sub

    ''' <summary>
    ''' For an enabled slot with a renderer, the output is created once and named "Out1" to "Out4".
    ''' Settings equal to the running session's leave it untouched; different settings are applied
    ''' to the existing session. Disabled slots or slots without a renderer drop both session and
    ''' output. Exceptions go to the slot's output and are rethrown only when log is True.
    ''' </summary>
    Private Sub SetupExtRec(index As Integer, log As Boolean)
        Try
            If AppState.Renderer(index) IsNot Nothing Then
                Dim srt As SettingItem = AppState.StreamSettings.GetStreamSetting(index)
                If srt.IsEnabled Then
                    If _outputs(index) Is Nothing Then _
                         _outputs(index) = New SrtOutput("Out" & index + 1)

                    Dim item As New SRTSettings()
                    item.Type = ToConnectionType(srt.Type)
                    item.VideoBandwidth = srt.VideoBandwidth
                    item.AudioBandwidth = srt.AudioBandwidth
                    ' H264 is the default; it is replaced only when the setting asks for HEVC.
                    item.VideoCodec = TSCodec.H264
                    item.LatencyMS = srt.LatencyMS
                    item.PassPhrase = srt.PassPhrase
                    item.KeyLengthBytes = srt.KeySize
                    item.HardwareEncoder = srt.Hardware
                    item.HWLowPower = srt.LowPower
                    item.StreamID = srt.StreamID

                    If srt.VideoCodec = SRTVideoCodec.HEVC Then item.VideoCodec = TSCodec.HEVC

                    ' Source and Destination are properties passed ByRef, so VB copies them in and
                    ' writes the resolved endpoints back after the call.
                    ResolveEndPoints(item.Type, srt.Hostname, srt.Port, item.Source, item.Destination)

                    If _sessions(index) Is Nothing Then
                        _sessions(index) = New SrtSession(AppState.Renderer(index), item, _outputs(index))
                    ElseIf _sessions(index).Settings.Equals(item) Then
                        Return
                    Else
                        _sessions(index).ChangeStreamSettings(AppState.Renderer(index), item, _outputs(index))
                    End If
                Else
                    If _sessions(index) Is Nothing Then Return
                    _sessions(index).Dispose()
                    _sessions(index) = Nothing
                    _outputs(index) = Nothing
                End If
            Else
                If _sessions(index) IsNot Nothing Then
                    _sessions(index).Dispose()
                    _sessions(index) = Nothing
                    _outputs(index) = Nothing
                End If
            End If
        Catch exp As Exception
            ' The output can still be Nothing if the failure happened before it was created, in
            ' which case the error is not reported anywhere.
            Dim rx As SrtOutput = _outputs(index)
            If rx IsNot Nothing Then
                rx.OnError(New VCExceptionEventArgs(exp, "Create"))
            End If
            If log Then Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' Walks all four slots whatever the menu shows. With force True, an exception from one slot
    ''' stops the loop, so later slots and the UI update are skipped.
    ''' </summary>
    Public Sub RefreshAll(force As Boolean)
        For i As Integer = 0 To _sessions.Length - 1
            SetupExtRec(i, force)
        Next
        ScheduleStreamUpdate()
    End Sub

    ''' <summary>
    ''' Posts the update to the main form's UI thread and returns at once; errors inside the update
    ''' are swallowed.
    ''' </summary>
    Public Shared Sub ScheduleStreamUpdate()
        AppHost.MainForm.BeginInvoke(New NotifyCallback(Sub()
                                                            Try
                                                                AppHost.MainForm.UpdateStreamExtRec()
                                                            Catch
                                                            End Try
                                                        End Sub))
    End Sub

    Public Function GetDevice() As VCDevice
        Return _device
    End Function

    Public Shared Sub ResolveEndPoints(connectionType As SRTConnectionType, hostname As String, port As Integer, ByRef localEP As IPEndPoint, ByRef remoteEP As IPEndPoint)
        If Not String.IsNullOrEmpty(hostname) AndAlso hostname.ToLower() = "localhost" Then
            hostname = "127.0.0.1"
        End If

        Select Case connectionType
            Case SRTConnectionType.Listener

                localEP = New IPEndPoint(ListenAddress, port)
                remoteEP = Nothing

            Case SRTConnectionType.Caller

                localEP = Nothing
                remoteEP = New IPEndPoint(GetIP(hostname), port)

            Case SRTConnectionType.Rendezvous
                localEP = New IPEndPoint(IPAddress.Any, port)
                remoteEP = New IPEndPoint(GetIP(hostname), port)

        End Select

    End Sub

    ''' <summary>
    ''' Returns the first IPv4 address DNS reports. An empty hostname, a lookup failure or an
    ''' IPv6-only result all end in the same VCException, because DNS errors are caught and
    ''' discarded.
    ''' </summary>
    Private Shared Function GetIP(hostname As String) As IPAddress

        Try
            If Not String.IsNullOrEmpty(hostname) Then
                Dim hostEntry As IPAddress() = Dns.GetHostAddresses(hostname)
                Dim i As Integer
                Dim add As IPAddress
                For i = 0 To hostEntry.Length - 1
                    add = hostEntry(i)
                    If add.AddressFamily = AddressFamily.InterNetwork Then
                        Return add
                    End If

                Next
            End If
        Catch
        End Try

        Throw New VCException("Invalid Hostname: " + hostname)
    End Function

    ''' <summary>
    ''' Sessions are disposed once and the array is cleared; outputs and the device are not disposed
    ''' here. _disposed is set even when there was nothing to dispose, so repeated calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposed AndAlso _sessions IsNot Nothing Then
            For Each item As SrtSession In _sessions
                If item IsNot Nothing Then
                    item.Dispose()
                End If
            Next
            _sessions = Nothing
        End If
        _disposed = True
    End Sub

#End Region

    ''' <summary>
    ''' Dispose implementation
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose

        ' Call overridden dispose method and pass 'true' since we want the object to fully dispose
        Dispose(True)

        ' Remove the object from the finalization queue since the class is now disposed
        GC.SuppressFinalize(Me)

    End Sub

End Class
