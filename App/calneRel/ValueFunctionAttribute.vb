' Declares an attribute marking a member as a shortcut function with a named value, passing fixed
' flags and zeros to the base attribute.
Namespace calneRel
<AttributeUsage(AttributeTargets.All)> Public Class ValueFunctionAttribute
    Inherits ShortcutFunctionAttribute
    Public Sub New(ByVal category As ShortcutFunctionCategory, ByVal valueName As String, Optional ByVal description As String = "")
        MyBase.New(category, True, valueName, False, False, 0, 0, False, description)
    End Sub
End Class

End Namespace
