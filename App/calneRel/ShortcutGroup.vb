Namespace calneRel
''' <summary>
''' The rows of the shortcut list that share one key tag, and the colour they are drawn in
''' (Color.Empty until a second row shares the tag).
''' </summary>
Public Class ShortcutGroup
    Public Items2 As New List(Of ListViewItem)
    Public Colour As Color = Color.Empty
End Class
End Namespace
