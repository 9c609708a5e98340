''' <summary>
''' The type of AppState.Bundle.
''' </summary>
Friend Class AppBundle

End Class
