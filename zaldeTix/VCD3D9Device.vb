' Wraps a Direct3D 9 device COM pointer and, on Windows NT, creates a DXVA2 device manager bound
' to it. The manager is reset with that device and its reset token, and its raw interface pointer
' is exposed as DeviceManager. Disposal releases both the managed wrapper and that raw pointer.
Imports System.Runtime.InteropServices

Public Class VCD3D9Device
	Inherits VCDevice
	Private m_Com As IntPtr
	Private m_DevManager As IDirect3DDeviceManager9
	Private m_pDevManager As IntPtr
	Private m_ResetToken As UInteger

	Public Sub New(comPtr As IntPtr)
		m_Com = comPtr
		If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return ' No DXVA2 off Windows: the device works without a device manager.
		Call Marshal.ThrowExceptionForHR(DXVA2CreateDirect3DDeviceManager9(m_ResetToken, m_DevManager))
		Call Marshal.ThrowExceptionForHR(m_DevManager.ResetDevice(m_Com, m_ResetToken))
		' QueryInterface adds a reference that m_pDevManager keeps until DisposeInternal; the
		' temporary IUnknown is released at once.
		Dim ip = Marshal.GetIUnknownForObject(m_DevManager)
		Dim g = GetType(IDirect3DDeviceManager9).GUID
		Call Marshal.QueryInterface(ip, g, m_pDevManager)
		Call Marshal.Release(ip)
	End Sub

	Public ReadOnly Property DeviceManager As IntPtr
		Get
			Return m_pDevManager
		End Get
	End Property

	Public ReadOnly Property ComPointer As Object
		Get
			Return m_Com
		End Get
	End Property

	Protected Overrides Sub DisposeInternal()

		If m_DevManager IsNot Nothing Then
			Marshal.ReleaseComObject(m_DevManager)
			m_DevManager = Nothing
		End If

		If m_pDevManager <> IntPtr.Zero Then
			Marshal.Release(m_pDevManager)
			m_pDevManager = IntPtr.Zero
		End If

		MyBase.DisposeInternal()
	End Sub

	<DllImport("Dxva2.dll")>
	Private Shared Function DXVA2CreateDirect3DDeviceManager9(ByRef pResetToken As UInteger, <MarshalAs(UnmanagedType.Interface)> ByRef ppDeviceManager As Object) As Integer

	End Function
End Class
