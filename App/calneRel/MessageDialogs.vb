Namespace calneRel
''' <summary>
''' Program-wide message helpers; here the tooltip the controls share their settings from.
''' </summary>
Public Module MessageDialogs

    Public Function GetToolTip() As ToolTip
        Return New ToolTip With {.InitialDelay = 500, .ShowAlways = True}
    End Function

End Module
End Namespace
