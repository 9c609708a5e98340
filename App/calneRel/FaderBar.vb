Namespace calneRel
''' <summary>
''' Transition and position slider over TrackBar; StartValue and MarkerValue are held for its owner.
''' </summary>
Public Class FaderBar
    Inherits TrackBar

    ''' <summary>
    ''' These four are only stored here; nothing in this class draws with them or reads them.
    ''' </summary>
    Public Property BarColor As Color
    Public Property TickColor As Color
    Public Property StartValue As Integer
    Public Property MarkerValue As Integer
    Public Property Reversed As Boolean

    ''' <summary>
    ''' This and the properties below rename TrackBar members and add no checks of their own.
    ''' </summary>
    Public Property BarOrientation As Orientation
        Get
            Return Orientation
        End Get
        Set(value As Orientation)
            Orientation = value
        End Set
    End Property

    Public Property TickMarkStyle As TickStyle
        Get
            Return TickStyle
        End Get
        Set(value As TickStyle)
            TickStyle = value
        End Set
    End Property

    Public Property CurrentValue As Integer
        Get
            Return Value
        End Get
        Set(value As Integer)
            ' TrackBar throws when the value lies outside Minimum to Maximum, so set the range
            ' before a value beyond the old range.
            Me.Value = value
        End Set
    End Property

    Public Property MinValue As Integer
        Get
            Return Minimum
        End Get
        Set(value As Integer)
            Minimum = value
        End Set
    End Property

    Public Property MaxValue As Integer
        Get
            Return Maximum
        End Get
        Set(value As Integer)
            Maximum = value
        End Set
    End Property

    Public Property LargeStep As Integer
        Get
            Return LargeChange
        End Get
        Set(value As Integer)
            LargeChange = value
        End Set
    End Property

    Public Property SmallStep As Integer
        Get
            Return SmallChange
        End Get
        Set(value As Integer)
            SmallChange = value
        End Set
    End Property

    ''' <summary>
    ''' The ticks show only while TickMarkStyle is not None.
    ''' </summary>
    Public Property TickSpacing As Integer
        Get
            Return TickFrequency
        End Get
        Set(value As Integer)
            TickFrequency = value
        End Set
    End Property

End Class
End Namespace
