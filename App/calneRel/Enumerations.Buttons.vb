' Enumerations for what a mouse click on a button does and how a shortcut is drawn; overlay and
' transition values sit in blocks starting at 100 and 200.
Namespace calneRel
Public Enum MouseClickAction
    Preview = 0
    Cut = 10
    QuickPlay = 20
    Overlay1 = 100
    Overlay2 = 101
    Overlay3 = 102
    Overlay4 = 103
    Transition1 = 200
    Transition2 = 201
    Transition3 = 202
    Transition4 = 203
    [Nothing] = 1000
End Enum

''' <summary>
''' Each value is a separate bit, so display styles combine with Or, and Default (0) means no bit is
''' set.
''' </summary>
<Flags()> _
Public Enum ShortcutDisplay
    [Default] = 0
    Colour = 1
    Image = 2
    Thumbnail = 4
End Enum

End Namespace
