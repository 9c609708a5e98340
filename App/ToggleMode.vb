''' <summary>
''' Three-way switch of Off, On or Auto; Off is the zero default.
''' </summary>
Friend Enum ToggleMode As Integer
    Off = 0
    [On] = 1
    Auto = 2
End Enum
