Namespace calneRel

    ''' <summary>
    ''' Base of the tags on ActivatorEvent members: whether the event follows an input, and whether
    ''' a MIDI note range (note to) may be mapped onto it.
    ''' </summary>
    <AttributeUsage(AttributeTargets.All)>
    Public Class ActivatorAttribute
        Inherits Attribute

        Private m_Input As Boolean
        Private m_NoteTo As Boolean

        Public Sub New(ByVal input As Boolean, ByVal noteTo As Boolean)
            m_Input = input
            m_NoteTo = noteTo
        End Sub

        Public ReadOnly Property Input() As Boolean
            Get
                Return m_Input
            End Get
        End Property

        Public ReadOnly Property NoteTo() As Boolean
            Get
                Return m_NoteTo
            End Get
        End Property

    End Class

End Namespace
