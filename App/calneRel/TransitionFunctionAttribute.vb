' Attribute that puts a shortcut function in the Transition category and turns mix display on.
Namespace calneRel
<AttributeUsage(AttributeTargets.All)>
Public Class TransitionFunctionAttribute
    Inherits ShortcutFunctionAttribute
    Public Sub New()
        MyBase.New(ShortcutFunctionCategory.Transition, False, "Value", True, True, 0.0F, 0.0F, False, "")
        Me.m_ShowMix = True
    End Sub

End Class
End Namespace
