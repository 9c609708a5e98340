' Sets title menu visibility. None at 0 is a separate value from Hidden at 1.
Namespace calneRel
Public Enum UITitleMenuVisibility
    None = 0
    Hidden = 1
    Visible = 2
End Enum
End Namespace
