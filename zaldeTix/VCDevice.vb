''' <summary>
''' A graphics device that encoders and decoders may work on. Without one they work in system
''' memory.
''' </summary>
Public Class VCDevice
    Inherits VCBase
End Class
