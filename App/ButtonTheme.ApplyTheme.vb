''' <summary>
''' The colours of the program's buttons, applied to a dialog.
''' </summary>
Partial Friend Class ButtonTheme

    ''' <summary>
    ''' Gives the dialog's styled buttons the main window's button face colour and white text.
    ''' </summary>
    Friend Shared Sub ApplyTheme(ByVal form As Control)
        For Each c As Control In form.Controls
            If TypeOf c Is StyledButton Then
                c.BackColor = Color.FromArgb(26, 60, 117)
                c.ForeColor = Color.White
            End If
            ApplyTheme(c)
        Next
    End Sub

End Class
