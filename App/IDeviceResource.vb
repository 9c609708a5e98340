''' <summary>
''' Managed contract for a device-side resource. It takes data by buffer mapping, byte upload or
''' pointer read with timestamps, accepts a Direct3D9 surface, and reports ready, lost and disposed
''' states.
''' </summary>
Friend Interface IDeviceResource
    Sub Begin()
    Sub Map(ByVal buffer As IntPtr, ByVal offset As Long, ByVal length As Long)
    Sub SetSurface(ByVal surface As SlimDX.Direct3D9.Surface)
    Sub UploadData(ByVal data As Byte(), ByVal length As Integer, ByVal timestamp As Long)
    Function IsReady() As Boolean
    Function IsLost() As Boolean
    Function IsDisposed() As Boolean
    Sub SetParameter(ByVal sender As Object, ByVal e As SampleEventArgs)
    Sub ReadData(ByVal buffer As IntPtr, ByVal length As Integer, ByVal timestamp As Long)
End Interface
