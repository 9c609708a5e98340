' Declares attributes that tag input shortcut functions. Each one fixes most of the arguments to
' ShortcutFunctionAttribute's constructor, so a use sets only the category, the description and a
' few value details. The variants differ in the second, third, fourth, seventh and eighth base
' arguments.
Namespace calneRel

    <AttributeUsage(AttributeTargets.All)>
    Public Class InputFunctionAttribute
        Inherits ShortcutFunctionAttribute
        Public Sub New(ByVal category As ShortcutFunctionCategory, Optional ByVal description As String = "", Optional ByVal shwMix As Boolean = False)
            MyBase.New(category, False, "Value", False, True, 0, 0, False, description)
            ' m_ShowMix is an inherited field, set after the base constructor has run. It stays
            ' False unless shwMix is given.
            m_ShowMix = shwMix
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.All)>
    Public Class InputNumberValueFunctionAttribute
        Inherits ShortcutFunctionAttribute
        Public Sub New(ByVal category As ShortcutFunctionCategory, ByVal valueName As String, ByVal minValue As Single, ByVal maxValue As Single, Optional ByVal int As Boolean = False, Optional ByVal description As String = "")
            ' The label joins the name and the range, so valueName "Volume" with 0 and 100 gives
            ' "Volume 0-100". Minimum and maximum are also passed on as separate values.
            MyBase.New(category, True, valueName & " " & minValue & "-" & maxValue, False, True, minValue, maxValue, int, description)
        End Sub
    End Class


    ''' <summary>
    ''' A function that asks for an input and a free text value (the label is valueName as given).
    ''' </summary>
    <AttributeUsage(AttributeTargets.All)>
    Public Class InputValueFunctionAttribute
        Inherits ShortcutFunctionAttribute
        Public Sub New(ByVal category As ShortcutFunctionCategory, ByVal valueName As String, Optional ByVal description As String = "")
            MyBase.New(category, True, valueName, False, True, 0, 0, False, description)
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.All)>
    Public Class InputDurationFunctionAttribute
        Inherits ShortcutFunctionAttribute
        Public Sub New(ByVal category As ShortcutFunctionCategory, Optional ByVal description As String = "")
            ' This differs from InputFunctionAttribute only in passing True as the fourth base
            ' argument, and it sets no m_ShowMix.
            MyBase.New(category, False, "Value", True, True, 0, 0, False, description)
        End Sub
    End Class

End Namespace
