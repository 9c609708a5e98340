' Defines an FTB alert, hidden from the panel, that tracks the host's fade-to-black flag.
Imports calneRel

Friend Class FadeToBlackAlert
    Inherits Alert

    Public Sub New()
        MyBase.New(AlertType.FTB, "FADE TO BLACK")
        Me.ShowInPanel = False
    End Sub

    ''' <summary>
    ''' Reads the host flag anew on each call; nothing is cached here.
    ''' </summary>
    Protected Overrides Function ProcessInternal() As Boolean
        Return AppState.Host.FadedToBlack
    End Function
End Class

Friend Class IntegrityChecker2

    Friend Shared Sub Initialize()
    End Sub

End Class
