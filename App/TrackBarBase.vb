''' <summary>
''' The replay panel's sliders (position, speed): the FaderBar under the names the replay
''' designer sets, TickPlacement the tick style, SliderOrientation the orientation, SliderBarColor
''' and SliderTickColor the bar and tick colour, SmallScrollStep and LargeScrollStep the small and
''' large step, TickInterval the tick spacing, RangeMaximum and RangeMinimum the maximum and
''' minimum, ClampedValue the value. The panel listens to Scroll, which only the user raises.
''' </summary>
Friend Class TrackBarBase
    Inherits calneRel.FaderBar

    Public Property TickPlacement As TickStyle
        Get
            Return TickMarkStyle
        End Get
        Set(value As TickStyle)
            TickMarkStyle = value
        End Set
    End Property

    Public Property SliderOrientation As Orientation
        Get
            Return BarOrientation
        End Get
        Set(value As Orientation)
            BarOrientation = value
        End Set
    End Property

    Public Property SliderBarColor As Color
        Get
            Return BarColor
        End Get
        Set(value As Color)
            BarColor = value
        End Set
    End Property

    Public Property SliderTickColor As Color
        Get
            Return TickColor
        End Get
        Set(value As Color)
            TickColor = value
        End Set
    End Property

    Public Property SmallScrollStep As Integer
        Get
            Return SmallStep
        End Get
        Set(value As Integer)
            SmallStep = value
        End Set
    End Property

    Public Property LargeScrollStep As Integer
        Get
            Return LargeStep
        End Get
        Set(value As Integer)
            LargeStep = value
        End Set
    End Property

    Public Property TickInterval As Integer
        Get
            Return TickSpacing
        End Get
        Set(value As Integer)
            TickSpacing = Math.Max(1, value)
        End Set
    End Property

    Public Property RangeMaximum As Integer
        Get
            Return MaxValue
        End Get
        Set(value As Integer)
            MaxValue = value
        End Set
    End Property

    Public Property RangeMinimum As Integer
        Get
            Return MinValue
        End Get
        Set(value As Integer)
            MinValue = value
        End Set
    End Property

    ''' <summary>
    ''' The value, held inside minimum and maximum.
    ''' </summary>
    Public Property ClampedValue As Integer
        Get
            Return CurrentValue
        End Get
        Set(value As Integer)
            CurrentValue = Math.Max(MinValue, Math.Min(MaxValue, value))
        End Set
    End Property

End Class
