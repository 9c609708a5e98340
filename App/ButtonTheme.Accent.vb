' ButtonTheme's accent: the accent colour of the selected list button, and StyleButtons, which
' gives a control's styled buttons the theme.
Partial Friend Class ButtonTheme

    Friend Shared ReadOnly Accent As Color = Color.FromArgb(0, 140, 60)

    Friend Shared Sub StyleButtons(ByVal control As Control)
        ApplyTheme(control)
    End Sub

    Friend Shared Sub Apply(ByVal control As Control)
        ApplyTheme(control)
    End Sub

End Class
