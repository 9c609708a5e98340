''' <summary>
''' Value type holding overlay offsets, scale, opacity, flags, index, count and visibility;
''' assignment copies every field.
''' </summary>
Friend Structure OverlayLayout
    Public OffsetX As Single
    Public OffsetY As Single
    Public Flags As Integer
    Public Enabled As Boolean
    Public Index As Integer
    Public Count As Integer
    Public Visible As Boolean
    Public Scale As Single
    Public Opacity As Single
End Structure
