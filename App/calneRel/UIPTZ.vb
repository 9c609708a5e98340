Imports PTZProvider

Namespace calneRel
''' <summary>
''' PTZ camera pad: pan/tilt arrows, zoom and focus buttons. Pressing a button raises its command at
''' the set speed; releasing it raises Stop.
''' </summary>
Public Class UIPTZ
    Inherits UserControl

    ''' <summary>
    ''' Each event is raised only from the button handlers wired in the constructor: once on press
    ''' with the command, and once on release with Stop.
    ''' </summary>
    Public Event PanTilt(ByVal sender As Object, ByVal e As UIPTEventArgs)
    Public Event Zoom(ByVal sender As Object, ByVal e As UIZEventArgs)
    Public Event Focus(ByVal sender As Object, ByVal e As UIFEventArgs)

    ''' <summary>
    ''' The speeds are read inside the handlers when a button is pressed, so a change takes effect
    ''' on the next press.
    ''' </summary>
    Public Property PanTiltSpeed As Single
    Public Property ZoomSpeed As Single
    Public Property FocusSpeed As Single
    Public Property PositionSpeed As Single
    Public Property PositionSpeedEnabled As Boolean
    Public Property TallyEnabled As Boolean

    ''' <summary>
    ''' Filled by the constructor with the Near, Far and Auto buttons, in that order.
    ''' </summary>
    Private _focusButtons As New List(Of Button)

    Public Property FocusEnabled As Boolean
        Get
            ' Only the first button is read. The setter changes every focus button together, so
            ' the first one stands for all.
            Return _focusButtons(0).Enabled
        End Get
        Set(value As Boolean)
            For Each b As Button In _focusButtons
                b.Enabled = value
            Next
        End Set
    End Property

    Public Property FocusVisible As Boolean
        Get
            Return _focusButtons(0).Visible
        End Get
        Set(value As Boolean)
            For Each b As Button In _focusButtons
                b.Visible = value
            Next
        End Set
    End Property

    Public Sub New()
        ' The nine commands fill a 3×3 grid row by row, with Home in the centre.
        Dim pad As PanTiltCommand() = {PanTiltCommand.UpLeft, PanTiltCommand.Up, PanTiltCommand.UpRight, PanTiltCommand.Left, PanTiltCommand.Home, PanTiltCommand.Right, PanTiltCommand.DownLeft, PanTiltCommand.Down, PanTiltCommand.DownRight}
        For i As Integer = 0 To pad.Length - 1
            ' Declared inside the loop, so each lambda captures its own command, not the last one.
            Dim cmd As PanTiltCommand = pad(i)
            ' Column is i Mod 3 and row is i \ 3, at a 50 px pitch. For example, Right (i = 5)
            ' lands at x 100, y 50. The enum name becomes the label.
            Dim b As Button = AddButton(cmd.ToString, (i Mod 3) * 50, (i \ 3) * 50)
            ' Pan and tilt both get PanTiltSpeed.
            AddHandler b.MouseDown, Sub() RaiseEvent PanTilt(Me, New UIPTEventArgs(cmd, PanTiltSpeed, PanTiltSpeed))
            ' Releasing any pad button sends Stop with zero speeds, whatever was pressed.
            AddHandler b.MouseUp, Sub() RaiseEvent PanTilt(Me, New UIPTEventArgs(PanTiltCommand.Stop, 0, 0))
        Next
        Dim zoomCmds As ZoomCommand() = {ZoomCommand.In, ZoomCommand.Out}
        For i As Integer = 0 To zoomCmds.Length - 1
            Dim cmd As ZoomCommand = zoomCmds(i)
            ' The zoom buttons form a column at x 170, 50 px apart.
            Dim b As Button = AddButton("Zoom " & cmd.ToString, 170, i * 50)
            AddHandler b.MouseDown, Sub() RaiseEvent Zoom(Me, New UIZEventArgs(cmd, ZoomSpeed))
            AddHandler b.MouseUp, Sub() RaiseEvent Zoom(Me, New UIZEventArgs(ZoomCommand.Stop, 0))
        Next
        Dim focusCmds As FocusCommand() = {FocusCommand.Near, FocusCommand.Far, FocusCommand.Auto}
        For i As Integer = 0 To focusCmds.Length - 1
            Dim cmd As FocusCommand = focusCmds(i)
            ' The focus buttons form a column at x 240, so Auto sits at y 100.
            Dim b As Button = AddButton("Focus " & cmd.ToString, 240, i * 50)
            AddHandler b.MouseDown, Sub() RaiseEvent Focus(Me, New UIFEventArgs(cmd, FocusSpeed))
            ' Auto gets no release handler, so it raises one event per press and never a Stop.
            If cmd <> FocusCommand.Auto Then AddHandler b.MouseUp, Sub() RaiseEvent Focus(Me, New UIFEventArgs(FocusCommand.Stop, 0))
            _focusButtons.Add(b)
        Next
    End Sub

    Private Function AddButton(ByVal text As String, ByVal x As Integer, ByVal y As Integer) As Button
        ' Buttons at x ≥ 170 (zoom and focus) are 66 wide, so zoom ends at 236, before focus at
        ' 240. Pad buttons are 48 wide, leaving 2 px gaps at the 50 px pitch.
        Dim b As New Button With {.Text = text, .Location = New Point(x, y), .Size = New Size(If(x >= 170, 66, 48), 48)}
        Controls.Add(b)
        Return b
    End Function

End Class
End Namespace
