''' <summary>
''' An interface for a task that can be processed
''' </summary>
Public Interface IGraphicsTask
    ''' <summary>
    ''' Takes and returns nothing, so each task must carry its own state.
    ''' </summary>
    Sub Process()
End Interface
