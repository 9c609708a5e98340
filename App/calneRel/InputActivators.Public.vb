' Declares an attribute that passes True for both of its base constructor's flags.
Namespace calneRel

    <AttributeUsage(AttributeTargets.All)>
    Public Class InputActivatorAttribute
        Inherits ActivatorAttribute
        Public Sub New()
            MyBase.New(True, True)
        End Sub
    End Class

End Namespace
