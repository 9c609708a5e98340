' Grants web server access as combinable bits, so Controller Or Tally is 9. There is no zero
' member, so an empty set prints as 0.
Namespace calneRel
<Flags()> Public Enum WebServerPermissions
    Controller = 1
    Shortcuts = 2
    Titles = 4
    Tally = 8
    API = 16
End Enum
End Namespace
