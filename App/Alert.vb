''' <summary>
''' A status warning: polled once a second while enabled, active while its condition
''' (ProcessInternal) holds. The main window shows the text of each active alert in its tAlert
''' status label.
''' </summary>
Friend MustInherit Class Alert

    Private ReadOnly m_Type As calneRel.AlertType
    Private ReadOnly m_Text As String
    Private m_Active As Boolean

    Protected Sub New(ByVal type As calneRel.AlertType, ByVal text As String)
        m_Type = type
        m_Text = text
    End Sub

    Public ReadOnly Property Type As calneRel.AlertType
        Get
            Return m_Type
        End Get
    End Property

    Public ReadOnly Property Text As String
        Get
            Return m_Text
        End Get
    End Property

    ''' <summary>
    ''' A disabled alert is not polled and is never active.
    ''' </summary>
    Public Property Enabled As Boolean = True

    ''' <summary>
    ''' False for alerts that show in the status bar only.
    ''' </summary>
    Public Property ShowInPanel As Boolean = True

    ''' <summary>
    ''' How many polls (seconds) a condition that builds up over time must hold before the alert goes
    ''' on.
    ''' </summary>
    Public Property NumSecondsToProcess As Integer = 5

    Public ReadOnly Property Active As Boolean
        Get
            Return m_Active
        End Get
    End Property

    ''' <summary>
    ''' Polls the condition and returns whether the alert is now active.
    ''' </summary>
    Public Function Process() As Boolean
        If Me.Enabled Then
            m_Active = Me.ProcessInternal()
        Else
            m_Active = False
        End If
        Return m_Active
    End Function

    ''' <summary>
    ''' True while the warning condition holds.
    ''' </summary>
    Protected MustOverride Function ProcessInternal() As Boolean

End Class
