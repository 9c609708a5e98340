' The main window's part for the alerts and the mix and call inputs: the alerts polled on the
' refresh timer into the tAlert status label, the calls' status lines, the Add Input entries, and the
' call manager shown.
Namespace calneRel
Partial Class frmmain

    ''' <summary>
    ''' The status alerts, polled once a second by the refresh timer.
    ''' </summary>
    Friend ReadOnly Alerts As New List(Of Alert) From {New LowVolumeAlert, New NotRecordingAlert, New FadeToBlackAlert}

    Private Sub frmmain_LoadAlerts(sender As Object, e As EventArgs)
        RefreshTimer.Start()
    End Sub

    ''' <summary>
    ''' "Add Input" entries for the mix and video call inputs; an input whose making fails (its
    ''' edition or licence gate) is not added and the error is shown.
    ''' </summary>
    Private Sub AddMixAndCallEntries()
        If AppState.Transitions Is Nothing Then AppState.Transitions = New TransitionStore
        cmAddInput.Items.Add("Mix", Nothing, Sub() AddInputOrShowError(Function() New MixInput(Guid.NewGuid)))
        cmAddInput.Items.Add("Video Call", Nothing, Sub() AddInputOrShowError(Function() NewHostCall()))
    End Sub

    ''' <summary>
    ''' A host call sending the output, with a new password for the guest to join with.
    ''' </summary>
    Private Shared Function NewHostCall() As VideoCall
        Return New VideoCall(Guid.NewGuid, Guid.NewGuid.ToString("N").Substring(0, 10), "Output", 0, True, CallProfile.Menu(1), Nothing, False, False, 0, False)
    End Function

    Private Sub AddInputOrShowError(ByVal make As Func(Of CallPanelBase))
        Try
            AppState.Channels.AddInput(make(), True, True, True)
        Catch ex As Exception
            TraceLogger.Show(ex, "AddInput")
        End Try
    End Sub

    Private Sub RefreshTimer_TickAlerts(sender As Object, e As EventArgs) Handles RefreshTimer.Tick
        UpdateAlerts()
        VideoCall.RefreshStatus()
    End Sub

    ''' <summary>
    ''' Polls each alert and shows the texts of the active ones in the status label.
    ''' </summary>
    Friend Sub UpdateAlerts()
        Dim texts As New List(Of String)
        For Each a As Alert In Alerts
            If AppState.Host IsNot Nothing AndAlso a.Process() Then texts.Add(a.Text)
        Next
        tAlert.Text = String.Join("  ", texts)
    End Sub

    ''' <summary>
    ''' Shows one of the program's windows over the main window, restored if minimised.
    ''' </summary>
    Friend Sub DisplayForm(ByVal form As Form)
        If form.WindowState = FormWindowState.Minimized Then form.WindowState = FormWindowState.Normal
        If Not form.Visible Then form.Show(Me)
        form.BringToFront()
    End Sub

End Class
End Namespace
