Imports System.Runtime.InteropServices

''' <summary>
''' The DXVA2 device manager, as far as VCD3D9Device uses it.
''' </summary>
<ComImport, Guid("a0cade0f-06d5-4cf4-a1c7-f3cdd725aa75"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
Public Interface IDirect3DDeviceManager9
    <PreserveSig>
    Function ResetDevice(pDevice As IntPtr, resetToken As UInteger) As Integer
End Interface
