''' <summary>
''' The colours of the mix input's Preview and Output titles, as the input list's tally colours.
''' </summary>
Partial Friend Class ButtonTheme

    Friend Shared PreviewTitleColour As Color = Color.FromArgb(0, 140, 60)

    Friend Shared OutputTitleColour As Color = Color.FromArgb(180, 20, 20)

End Class
