''' <summary>
''' The arguments an IDeviceResource gets with SetParameter.
''' </summary>
Partial Friend Class SampleEventArgs
    Inherits EventArgs
End Class
