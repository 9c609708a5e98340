Namespace calneRel
''' <summary>
''' Gives a dialog the program's look: the main window's blue on its flat buttons and white text on
''' them. CurrentTheme is this module under another name.
''' </summary>
Public Module ThemeStore

    Private ReadOnly ButtonColor As Color = Color.FromArgb(26, 60, 117)
    Private ReadOnly ButtonHoverColor As Color = Color.FromArgb(39, 90, 176)

    Public Sub InitializeComponentWithStore(ByVal frm As Form)
        ApplyToControls(frm.Controls)
    End Sub

    Private Sub ApplyToControls(ByVal controls As Control.ControlCollection)
        For Each c As Control In controls
            If TypeOf c Is Button AndAlso CType(c, Button).FlatStyle = FlatStyle.Flat Then
                Dim b As Button = CType(c, Button)
                b.BackColor = ButtonColor
                b.ForeColor = Color.White
                b.FlatAppearance.MouseOverBackColor = ButtonHoverColor
                b.FlatAppearance.MouseDownBackColor = ButtonHoverColor
            End If
            ApplyToControls(c.Controls)
        Next
    End Sub

    Public Sub ApplyTheme(ByVal frm As Form)
        InitializeComponentWithStore(frm)
    End Sub

    Public Sub ApplyDefaultFormatting(ByVal frm As Form)
        InitializeComponentWithStore(frm)
    End Sub

End Module
End Namespace
