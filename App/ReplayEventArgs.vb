''' <summary>
''' What a replay channel reports to its input.
''' </summary>
Friend Enum ReplayChange
    ''' <summary>Position, progress and clip text changed (b).</summary>
    Info
    ''' <summary>The camera angle changed (c).</summary>
    Angle
    ''' <summary>Playback reached or left the end of the recording (d); Flag is set at the end.</summary>
    AtEnd
    ''' <summary>The playlist moved on to another event (e).</summary>
    ClipReplaced
    ''' <summary>The events finished playing (f); Flag is set when they played to the output.</summary>
    Finished
    ''' <summary>The renderer is loading (g); Flag while it loads.</summary>
    Loading
    ''' <summary>The channel shows the live picture or not (h); Flag while live.</summary>
    Live
    ''' <summary>Play or pause (i).</summary>
    Playing
    ''' <summary>An event's in, out or speed changed (j).</summary>
    ClipUpdated
    ''' <summary>The speed changed (k).</summary>
    Speed
    b = Info
    c = Angle
    d = AtEnd
    e = ClipReplaced
    f = Finished
    g = Loading
    h = Live
    i = Playing
    j = ClipUpdated
    k = Speed
End Enum

''' <summary>
''' A replay channel's notification: the kind and, for Info, the display values.
''' </summary>
Friend Class ReplayEventArgs
    Inherits EventArgs

    Public ReadOnly Kind As ReplayChange
    Public Time As Long
    Public Speed As Single
    Public Duration As Long
    Public Text As String = ""
    Public Name As String = ""
    Public Position As Long
    Public Clip As ChannelInfo
    Public Flag As Boolean
    Public Value As Integer

    Public Sub New(ByVal kind As ReplayChange)
        Me.Kind = kind
    End Sub

    Public Sub New(ByVal kind As ReplayChange, ByVal flag As Boolean)
        Me.Kind = kind
        Me.Flag = flag
    End Sub

    Public Sub New(ByVal kind As ReplayChange, ByVal value As Integer)
        Me.Kind = kind
        Me.Value = value
    End Sub

End Class
