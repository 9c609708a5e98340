' Tool window that edits an audio delay in milliseconds through a text box and a track bar kept in
' step, pushing every track bar change to the attached AudioDelayFilter as a converted time value.
Imports System.Windows.Forms

Namespace calneRel
Public Class frmDelay
    Friend DelayFilter As AudioDelayFilter

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub txtDelay_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDelay.TextChanged
        If txtDelay.Enabled = True Then
            Dim val As Integer = 0
            If Integer.TryParse(txtDelay.Text, val) = True Then
                ' Only parsed values inside the track bar's range are applied; other text stays as
                ' typed without changing the delay.
                If val >= tDelay.Minimum And val <= tDelay.Maximum Then
                    tDelay.Value = val
                End If
            End If
        End If
    End Sub

    Private Sub tDelay_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tDelay.ValueChanged
        ' Leaves the box alone when it already shows the value, as when the change came from
        ' typing.
        If txtDelay.Text <> tDelay.Value.ToString() Then
            txtDelay.Text = tDelay.Value
        End If
        If Not DelayFilter Is Nothing Then
            DelayFilter.Delay = TimeUtility.MillisecondsToTime(tDelay.Value)
        End If
    End Sub

    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        tDelay.Value = 0
    End Sub

    Private Sub frmDelay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TopMost = True
        ThemeStore.InitializeComponentWithStore(Me)

        If Not DelayFilter Is Nothing Then
            ' A negative filter delay is not loaded, so the track bar keeps its initial value.
            If DelayFilter.Delay >= 0 Then
                tDelay.Value = TimeUtility.TimeToMilliseconds(DelayFilter.Delay)
            End If
        End If
    End Sub
End Class
End Namespace
