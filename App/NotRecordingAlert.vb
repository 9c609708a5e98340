''' <summary>
''' Recording alert, disabled when created, whose check returns True whenever the host is not
''' recording.
''' </summary>
Friend Class NotRecordingAlert
    Inherits Alert

    Public Sub New()
        MyBase.New(calneRel.AlertType.Recording, "NOT RECORDING")
        Enabled = False
    End Sub

    Protected Overrides Function ProcessInternal() As Boolean
        Return Not AppState.Host.IsRecording()
    End Function

End Class
