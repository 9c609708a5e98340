''' <summary>
''' The type of AppState.Decoder.
''' </summary>
Friend Class AppDecoder

End Class
