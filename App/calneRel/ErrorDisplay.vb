Namespace calneRel
''' <summary>
''' The dialogs' names for the program's error display (AppState.Logger's Show).
''' </summary>
Public Module ErrorDisplay

    Public Sub Show(ByVal ex As Exception)
        TraceLogger.Show(ex)
    End Sub

    Public Sub LogException(ByVal ex As Exception)
        TraceLogger.Show(ex)
    End Sub

End Module
End Namespace
