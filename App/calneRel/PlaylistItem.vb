Namespace calneRel
''' <summary>
''' One entry of a playlist as PlaylistItemDialog edits it: the input it plays (by its key), for how
''' long and from which position (a negative Position means none), the transition into it or a
''' stinger (1 to 4, 0 for none), the item chosen in an input that has several, and how it is shown.
''' </summary>
Public Class PlaylistItem
    Public InputKey As Guid
    Public Duration As TimeSpan
    Public Position As TimeSpan
    Public Transition As TransitionEffect
    Public TransitionDuration As TimeSpan
    Public Stinger As Integer
    Public VideoSelectedIndex As Integer
    Public DisplayType As Integer

    ''' <summary>
    ''' Lists the display types, OverlayMode's members by index, and selects this item's.
    ''' </summary>
    Public Sub FillDisplayType(ByVal combo As ComboBox)
        BrowserLauncher.FillEnumComboBox(combo, CType(DisplayType, OverlayMode), DisplayType)
    End Sub
End Class
End Namespace
