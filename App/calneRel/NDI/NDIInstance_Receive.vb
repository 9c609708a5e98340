' Describes NDI sources by a combined name and wraps a receiver with native recording, PTZ camera
' control and a web-control URL lookup. NDISource splits names of the form "machine (source)" into
' two parts. NDIReceiveEx reuses the base receiver's native handle m_Instance. UpdateConfiguration
' must run after that handle exists so the cached support flags and web URL are filled. Until it
' succeeds, the support checks are False, so recording queries return empty defaults and PTZ calls
' do nothing.
Namespace calneRel.NDI
    Public Class NDISource
        Public Name As String
        Public IPAddress As String
        Public LowBandwidth As Boolean
        Public AudioOnly As Boolean

        Public Sub New()
        End Sub

        Public ReadOnly Property DisplayName As String
            Get
                Return Name
            End Get
        End Property

        ''' <summary>
        ''' Takes the text before the first opening parenthesis, trimmed, so "Cam1 (Studio)" gives
        ''' "Cam1". A name without a parenthesis is returned whole but trimmed, and a null name
        ''' gives an empty string.
        ''' </summary>
        Public ReadOnly Property MachineName() As String
            Get
                If Name IsNot Nothing Then
                    Return Name.Split("("c)(0).Trim
                Else
                    Return ""
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns the text between the first "(" and the last ")", so "Cam1 (Studio (B))" gives
        ''' "Studio (B)". A name lacking either parenthesis is returned unchanged, and null gives an
        ''' empty string.
        ''' </summary>
        Public ReadOnly Property SourceName() As String
            Get
                If Name IsNot Nothing Then
                    If Name.Contains("(") And Name.Contains(")") Then
                        Dim str As String = Name.Substring(Name.IndexOf("(") + 1)
                        str = str.Substring(0, str.LastIndexOf(")"))
                        Return str
                    Else
                        Return Name
                    End If
                Else
                    Return ""
                End If
            End Get
        End Property


        ''' <summary>
        ''' Copies all four fields into a new instance, so later field assignments on either object
        ''' leave the other unchanged.
        ''' </summary>
        Public Function Clone() As NDISource
            Dim item As New NDISource
            item.Name = Name
            item.IPAddress = IPAddress
            item.LowBandwidth = LowBandwidth
            item.AudioOnly = AudioOnly
            Return item
        End Function
    End Class

    Public Class NDIReceiveEx
        Inherits NDIReceive

        Private _ptz As Boolean
        Private _rec As Boolean
        Private _weburl As String
        Public Sub New(ByVal s As NDISource, ByVal preferUYVY As Boolean)
            MyBase.New(s, preferUYVY)
        End Sub
        ''' <summary>
        ''' Queries the native receiver for PTZ support, recording support and its web-control URL,
        ''' and caches them. When the handle is zero, nothing is changed and the previous cached
        ''' values stay.
        ''' </summary>
        Public Sub UpdateConfiguration()
            If Me.m_Instance <> IntPtr.Zero Then
                _ptz = NDIUnmanagedEx.NDIlib_recv_ptz_is_supported(m_Instance)
                _rec = NDIUnmanagedEx.NDIlib_recv_recording_is_supported(m_Instance)
                Dim ptrString As IntPtr = NDIUnmanagedEx.NDIlib_recv_get_web_control(m_Instance)
                If ptrString <> IntPtr.Zero Then
                    ' The native string is copied into a managed string before being released back
                    ' to the SDK with the same receiver handle.
                    _weburl = NDIUnmanaged.GetUTF8String(ptrString)
                    NDIUnmanagedEx.NDIlib_recv_free_string(m_Instance, ptrString)
                Else
                    _weburl = Nothing
                End If
            End If
        End Sub

        Public ReadOnly Property WebURL() As String
            Get
                Return _weburl
            End Get
        End Property

        Public ReadOnly Property PTZEnabled() As Boolean
            Get
                Return _ptz
            End Get
        End Property

        Public ReadOnly Property RecordingEnabled() As Boolean
            Get
                Return _rec
            End Get
        End Property

        Public Function IsRecording() As Boolean
            ' AndAlso skips the native query entirely when recording support was not detected.
            Return _rec AndAlso NDIUnmanagedEx.NDIlib_recv_recording_is_recording(m_Instance)
        End Function

        Public Function GetRecordingTime() As TimeSpan
            If _rec Then
                Dim times As New NDIUnmanagedEx.NDIlib_recv_recording_time_t
                If NDIUnmanagedEx.NDIlib_recv_recording_get_times(m_Instance, times) Then
                    ' The difference is used as TimeSpan ticks of 100 nanoseconds, so start
                    ' 10,000,000 and last 30,000,000 give two seconds. Equal or reversed times, a
                    ' failed query or no recording support all give zero.
                    If times.last_Time > times.start_Time Then
                        Return New TimeSpan(times.last_Time - times.start_Time)
                    End If
                End If
            End If
            Return TimeSpan.Zero
        End Function

        Public Function GetRecordingFilename() As String
            If _rec Then
                Dim ptr As IntPtr = NDIUnmanagedEx.NDIlib_recv_recording_get_filename(m_Instance)
                If ptr <> IntPtr.Zero Then
                    Dim s As String = NDIUnmanaged.GetUTF8String(ptr)
                    NDIUnmanagedEx.NDIlib_recv_free_string(m_Instance, ptr)
                    Return s
                End If
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Starting while already recording does nothing. Stopping is sent regardless of state or
        ''' cached support. A null or empty filename passes a zero pointer to the native start call.
        ''' </summary>
        Public Sub StartStopRecording(ByVal start As Boolean, ByVal filename As String)
            If start Then
                If IsRecording() = False Then
                    Dim pFilename As IntPtr = IntPtr.Zero
                    If String.IsNullOrEmpty(filename) = False Then
                        pFilename = NDIUnmanaged.CreateUTF8String(filename)
                    End If
                    ' Finally releases the unmanaged filename buffer even when the start fails and
                    ' NDIException is thrown.
                    Try
                        If NDIUnmanagedEx.NDIlib_recv_recording_start(m_Instance, pFilename) = False Then
                            Throw New NDIException("Could not start recording")
                        End If
                    Finally
                        NDIUnmanaged.FreeUTF8String(pFilename)
                    End Try
                End If
            Else
                NDIUnmanagedEx.NDIlib_recv_recording_stop(m_Instance)
            End If
        End Sub

        Public Sub PTZZoom(ByVal speed As Single)
            If _ptz Then
                NDIUnmanagedEx.NDIlib_recv_ptz_zoom_speed(Me.m_Instance, speed)
            End If
        End Sub

        Public Sub PTZFocus(ByVal speed As Single)
            If _ptz Then
                NDIUnmanagedEx.NDIlib_recv_ptz_focus_speed(Me.m_Instance, speed)
            End If
        End Sub

        Public Sub PTZFocusEnabled(ByVal enabled As Boolean)
            If _ptz Then
                If enabled Then
                    NDIUnmanagedEx.NDIlib_recv_ptz_focus(Me.m_Instance, 0)
                Else
                    NDIUnmanagedEx.NDIlib_recv_ptz_auto_focus(Me.m_Instance)
                End If
            End If
        End Sub

        Public Sub PTZPanTilt(ByVal panSpeed As Single, ByVal tiltSpeed As Single)
            If _ptz Then
                NDIUnmanagedEx.NDIlib_recv_ptz_pan_tilt_speed(Me.m_Instance, panSpeed, tiltSpeed)
            End If
        End Sub


        Public Sub GetPosition(ByRef pan As Single, ByRef tilt As Single, ByRef zoom As Single, ByRef focus As Single)

        End Sub

        ''' <summary>
        ''' Sends absolute pan/tilt, then zoom, then either a manual focus value or auto focus. All
        ''' of these are skipped when PTZ support was not detected.
        ''' </summary>
        Public Sub SetPosition(ByVal pan As Single, ByVal tilt As Single, ByVal zoom As Single, ByVal focusEnabled As Boolean, ByVal focus As Single)
            If _ptz Then
                NDIUnmanagedEx.NDIlib_recv_ptz_pan_tilt(m_Instance, pan, tilt)
                NDIUnmanagedEx.NDIlib_recv_ptz_zoom(m_Instance, zoom)
                If focusEnabled Then
                    NDIUnmanagedEx.NDIlib_recv_ptz_focus(m_Instance, focus)
                Else
                    NDIUnmanagedEx.NDIlib_recv_ptz_auto_focus(m_Instance)
                End If
            End If
        End Sub
    End Class


End Namespace
