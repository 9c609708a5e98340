''' <summary>
''' Shows a source's title, or FallbackTitle ("None" unless changed) when Source is Nothing.
''' </summary>
Friend Class SourceDisplay
    Friend Source As CallPanelBase
    Friend FallbackTitle As String
    Public Sub New()
        Me.FallbackTitle = "None"
    End Sub
    Public ReadOnly Property DisplayTitle() As String
        Get
            If Me.Source Is Nothing Then
                Return Me.FallbackTitle
            Else
                Return Me.Source.DisplayTitle
            End If
        End Get
    End Property
    ''' <summary>
    ''' What a combo shows (its DisplayMember): number and title.
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return Me.DisplayTitleAndNumber
        End Get
    End Property
    Public ReadOnly Property DisplayTitleAndNumber As String
        Get
            If Me.Source Is Nothing Then
                Return Me.FallbackTitle
            Else
                ' Number and title joined by one space; without a source, only the fallback is
                ' shown.
                Return Me.Source.Number & " " & Me.Source.DisplayTitle
            End If
        End Get
    End Property
End Class
