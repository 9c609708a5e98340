''' <summary>
''' Declares the native libvlc entry points with the cdecl convention, together with the structures,
''' enums and callback delegates that match its C layouts. A caller creates an instance, builds
''' media from a location or path, adds options, and creates a player from that media. It then
''' registers video and audio formats and callbacks before playing, and releases handles in reverse
''' order. Callbacks cross as IntPtr, so the caller turns delegates into function pointers and must
''' keep those delegates referenced while the native side can still call them.
''' </summary>
Friend Class libvlc
    ''' <summary>
    ''' Every import here resolves against this file name, and the loader looks for it on first
    ''' call, so a missing DLL surfaces then as DllNotFoundException.
    ''' </summary>
    Public Const LibraryName = "libvlc.dll"

    ''' <summary>
    ''' argv points to an array of argc ANSI string pointers built by the caller; a zero result
    ''' means creation failed, and libvlc_errmsg then gives the reason.
    ''' </summary>
    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_new", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function libvlc_new(argc As Integer, argv As IntPtr) As IntPtr
    End Function

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_release", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Sub libvlc_release(instance As IntPtr)
    End Sub

    ''' <summary>
    ''' The native text stays owned by libvlc, so this is kept private and exposed only through the
    ''' wrapper below.
    ''' </summary>
    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_errmsg", CharSet:=Runtime.InteropServices.CharSet.Ansi, CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Private Shared Function libvlc_errmsg_native() As IntPtr
    End Function

    Public Shared Function libvlc_errmsg() As String
        ' PtrToStringAnsi copies the text into a managed string and yields Nothing when no error
        ' message is set.
        Return Runtime.InteropServices.Marshal.PtrToStringAnsi(libvlc_errmsg_native())
    End Function

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_clock", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function libvlc_clock() As Long
    End Function

    ''' <summary>
    ''' libvlc_clock counts microseconds, so multiplying by 10 puts it in 100-nanosecond units; for
    ''' example, clock 1,000,000 and timestamp 10,500,000 give 500,000, meaning 50 ms in the future.
    ''' </summary>
    Public Shared Function Delay(timestamp As Long) As Long
        Return timestamp - (libvlc_clock() * 10)
    End Function

    ''' <summary>
    ''' Field order must stay as declared because instances are read from native memory in
    ''' sequential layout.
    ''' </summary>
    Public Structure AudioTrack
        Public Channels As UInteger
        Public Rate As UInteger
    End Structure

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_media_new_location", CharSet:=Runtime.InteropServices.CharSet.Ansi, CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function libvlc_media_new_location(instance As IntPtr, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> mrl As String) As IntPtr
    End Function

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_media_new_path", CharSet:=Runtime.InteropServices.CharSet.Ansi, CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function libvlc_media_new_path(instance As IntPtr, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> path As String) As IntPtr
    End Function

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_media_add_option", CharSet:=Runtime.InteropServices.CharSet.Ansi, CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Sub libvlc_media_add_option(media As IntPtr, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> options As String)
    End Sub

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_media_release", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Sub libvlc_media_release(media As IntPtr)
    End Sub

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_media_tracks_get", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function libvlc_media_tracks_get(media As IntPtr, ByRef tracks As IntPtr) As UInteger
    End Function

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_media_tracks_release", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Sub libvlc_media_tracks_release(tracks As IntPtr, count As UInteger)
    End Sub

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_media_player_new_from_media", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function libvlc_media_player_new_from_media(media As IntPtr) As IntPtr
    End Function

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_media_player_play", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Function libvlc_media_player_play(player As IntPtr) As Integer
    End Function

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_media_player_pause", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Sub libvlc_media_player_pause(player As IntPtr)
    End Sub

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_media_player_stop", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Sub libvlc_media_player_stop(player As IntPtr)
    End Sub

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_media_player_release", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Sub libvlc_media_player_release(player As IntPtr)
    End Sub

    ''' <summary>
    ''' Height precedes Width to match the native layout; frame rate is a ratio, e.g. 30000/1001 ≈
    ''' 29.97 fps.
    ''' </summary>
    Public Structure VideoTrack
        Public Height As UInteger
        Public Width As UInteger
        Public SarNum As UInteger
        Public SarDen As UInteger
        Public FrameRateNum As UInteger
        Public FrameRateDen As UInteger
    End Structure

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_video_set_format", CharSet:=Runtime.InteropServices.CharSet.Ansi, CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Sub libvlc_video_set_format(player As IntPtr, chroma As String, width As UInteger, height As UInteger, pitch As UInteger)
    End Sub

    <Runtime.InteropServices.UnmanagedFunctionPointer(Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Delegate Function LockCallback(opaque As IntPtr, planes As IntPtr) As IntPtr
    <Runtime.InteropServices.UnmanagedFunctionPointer(Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Delegate Sub UnlockCallback(opaque As IntPtr, picture As IntPtr, planes As IntPtr)
    <Runtime.InteropServices.UnmanagedFunctionPointer(Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Delegate Sub DisplayCallback(opaque As IntPtr, picture As IntPtr)
    <Runtime.InteropServices.UnmanagedFunctionPointer(Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Delegate Function FormatCallback(opaque As IntPtr, chroma As IntPtr, width As IntPtr, height As IntPtr, pitches As IntPtr, lines As IntPtr) As UInteger
    <Runtime.InteropServices.UnmanagedFunctionPointer(Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Delegate Sub CleanupCallback(opaque As IntPtr)

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_video_set_format_callbacks", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Sub libvlc_video_set_format_callbacks(player As IntPtr, setup As IntPtr, cleanup As IntPtr)
    End Sub

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_video_set_callbacks", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Sub libvlc_video_set_callbacks(player As IntPtr, lock As IntPtr, unlock As IntPtr, display As IntPtr, opaque As IntPtr)
    End Sub

    <Runtime.InteropServices.UnmanagedFunctionPointer(Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Delegate Sub AudioPlayCallback(data As IntPtr, samples As IntPtr, count As UInteger, pts As Long)
    <Runtime.InteropServices.UnmanagedFunctionPointer(Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Delegate Sub AudioPauseCallback(data As IntPtr, pts As Long)
    <Runtime.InteropServices.UnmanagedFunctionPointer(Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Delegate Sub AudioResumeCallback(data As IntPtr, pts As Long)
    <Runtime.InteropServices.UnmanagedFunctionPointer(Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Delegate Sub AudioFlushCallback(data As IntPtr, pts As Long)

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_audio_set_format", CharSet:=Runtime.InteropServices.CharSet.Ansi, CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Sub libvlc_audio_set_format(player As IntPtr, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> format As String, rate As UInteger, channels As UInteger)
    End Sub

    <Runtime.InteropServices.DllImport(LibraryName, EntryPoint:="libvlc_audio_set_callbacks", CallingConvention:=Runtime.InteropServices.CallingConvention.Cdecl)>
    Public Shared Sub libvlc_audio_set_callbacks(player As IntPtr, play As IntPtr, pause As IntPtr, [resume] As IntPtr, flush As IntPtr, drain As IntPtr, opaque As IntPtr)
    End Sub

    Public Enum TrackType As Integer
        Unknown = -1
        Audio = 0
        Video = 1
        Text = 2
    End Enum

    Public Enum State As Integer
        NothingSpecial = 0
        Opening = 1
        Buffering = 2
        Playing = 3
        Paused = 4
        Stopped = 5
        Ended = 6
        [Error] = 7
    End Enum

    ''' <summary>
    ''' Trusted is 2 to match the native flag, and the values combine as bit flags.
    ''' </summary>
    Public Enum MediaOptionFlag As Integer
        ''' <summary>
        ''' As the first member without an initializer, None takes the value 0.
        ''' </summary>
        None
        Trusted = 2
        Unique = &H100
    End Enum

    ''' <summary>
    ''' Track points to an AudioTrack when Kind is Audio or a VideoTrack when Kind is Video, read
    ''' with Marshal.PtrToStructure; Language and Description are native ANSI strings that may be
    ''' zero.
    ''' </summary>
    Public Structure MediaTrack
        Public Codec As UInteger
        Public OriginalFourcc As UInteger
        Public Id As Integer
        Public Kind As TrackType
        Public Profile As Integer
        Public Level As Integer
        Public Track As IntPtr
        Public Bitrate As UInteger
        Public Language As IntPtr
        Public Description As IntPtr
    End Structure

End Class
