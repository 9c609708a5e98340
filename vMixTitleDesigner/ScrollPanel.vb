Public Class ScrollPanel
    Inherits Panel

    ''' <summary>
    ''' While locked (the default), focusing a child does not scroll the panel.
    ''' </summary>
    Public Property ScrollLocked As Boolean = True

    ''' <summary>
    ''' Returns the current display position rather than one that reveals activeControl, so
    ''' focusing a child does not scroll the panel.
    ''' </summary>
    Protected Overrides Function ScrollToControl(ByVal activeControl As Control) As Point
        If Not ScrollLocked Then Return MyBase.ScrollToControl(activeControl)
        Dim displayPoint As Point = MyBase.DisplayRectangle.Location
        displayPoint.X = displayPoint.X - Padding.Left
        displayPoint.Y = displayPoint.Y - Padding.Top

        Return displayPoint
    End Function
End Class
