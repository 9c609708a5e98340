''' <summary>
''' The colours of the program's buttons.
''' </summary>
Partial Friend Class ButtonTheme

    ''' <summary>
    ''' The theme in use.
    ''' </summary>
    Friend Shared ReadOnly Current As New ButtonTheme

    ''' <summary>
    ''' Button face colour, as the main window's buttons.
    ''' </summary>
    Friend FaceColour As Color = Color.FromArgb(26, 60, 117)

End Class
