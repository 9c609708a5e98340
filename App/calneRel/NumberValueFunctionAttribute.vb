Namespace calneRel
''' <summary>
'''     Maps a function that sets a value for use with shortcuts and web api
''' </summary>
<AttributeUsage(AttributeTargets.All)> _
Public Class NumberValueFunctionAttribute
    Inherits ShortcutFunctionAttribute

    Public Sub New(ByVal category As ShortcutFunctionCategory, ByVal valueName As String, ByVal minValue As Single, ByVal maxValue As Single, ByVal int As Boolean, Optional ByVal description As String = "")
        ' The label joins the name and range, e.g. "Volume" with 0 and 100 gives "Volume 0-100".
        ' Fractions use the current culture's decimal mark.
        MyBase.new(category, True, valueName & " " & minValue & "-" & maxValue, False, False, minValue, maxValue, int, description)
    End Sub

End Class


End Namespace
