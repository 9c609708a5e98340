Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The licence is checked before the main window opens. Without a valid edition the manual
        ''' registration is offered; closed without registering, the program runs with no edition held.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If AppHost.Current.c() <> Global.EC.EC.EditionResult.OK Then
                ' A registration ends the start: its files apply at the next one.
                e.Cancel = My.Forms.frmManual.ShowDialog() = DialogResult.OK
                My.Forms.frmManual = Nothing
            End If
        End Sub

    End Class

End Namespace
