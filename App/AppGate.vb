''' <summary>
''' The type of AppState.Gate.
''' </summary>
Friend Class AppGate

End Class
