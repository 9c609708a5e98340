''' <summary>
''' Declares kernel32 entry points and matching structures for opening a serial device as a file
''' handle, setting its line options and timeouts, and waiting on its events. A caller opens the
''' device with CreateFile, fills a DeviceControlBlock (using SetDcbFlagBits for its packed flag
''' word) and a CommTimeouts, then passes them by reference to SetCommState and SetCommTimeouts.
''' SetCommMask chooses which events a blocking WaitCommEvent reports. A thread waiting there can be
''' released by CancelIoEx on the port handle, or by CancelSynchronousIo on a thread handle from
''' GetCurrentThreadId and OpenThread, which is later freed with CloseHandle.
''' </summary>
Friend Class NativeSerialMethods

    ''' <summary>
    ''' Because SetLastError is set, a failure code can be read through Marshal.GetLastWin32Error;
    ''' on failure the returned handle reports IsInvalid.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="CreateFile", CharSet:=System.Runtime.InteropServices.CharSet.Auto, setlasterror:=True)> _
    Public Shared Function CreateFile(ByVal fileName As String, _
                          ByVal desiredAccess As FileAccess2, _
                          ByVal shareMode As Integer, _
                          ByVal securityAttributes As IntPtr, _
                          ByVal creationDisposition As FileCreationMode, _
                          ByVal flagsAndAttributes As Integer, _
                          ByVal templateFile As IntPtr) As Microsoft.Win32.SafeHandles.SafeFileHandle
    End Function

    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="SetCommState", CharSet:=System.Runtime.InteropServices.CharSet.Auto, setlasterror:=True)> _
    Public Shared Function SetCommState(ByVal handle As Microsoft.Win32.SafeHandles.SafeFileHandle, _
                         ByRef dcb As DeviceControlBlock) As Boolean
    End Function

    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="SetCommTimeouts", CharSet:=System.Runtime.InteropServices.CharSet.Auto, setlasterror:=True)> _
    Public Shared Function SetCommTimeouts(ByVal handle As Microsoft.Win32.SafeHandles.SafeFileHandle, _
                            ByRef timeouts As CommTimeouts) As Boolean
    End Function

    ''' <summary>
    ''' With overlapped set to IntPtr.Zero, the call blocks until an event chosen by SetCommMask
    ''' occurs, then writes the event bits into eventMask.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="WaitCommEvent", CharSet:=System.Runtime.InteropServices.CharSet.Auto, setlasterror:=True)> _
    Public Shared Function WaitCommEvent(ByVal handle As Microsoft.Win32.SafeHandles.SafeFileHandle, _
                          ByRef eventMask As UInteger, _
                          ByVal overlapped As IntPtr) As Boolean
    End Function

    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="SetCommMask", CharSet:=System.Runtime.InteropServices.CharSet.Auto, setlasterror:=True)> _
    Public Shared Function SetCommMask(ByVal handle As Microsoft.Win32.SafeHandles.SafeFileHandle, _
                        ByVal eventMask As UInteger) As Boolean
    End Function

    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="CancelSynchronousIo", CharSet:=System.Runtime.InteropServices.CharSet.Auto, setlasterror:=True)> _
    Public Shared Function CancelSynchronousIo(ByVal threadHandle As IntPtr) As Boolean
    End Function

    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="CancelIoEx", CharSet:=System.Runtime.InteropServices.CharSet.Auto, setlasterror:=True)> _
    Public Shared Function CancelIoEx(ByVal handle As Microsoft.Win32.SafeHandles.SafeFileHandle, _
                       ByVal overlapped As IntPtr) As Boolean
    End Function

    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="OpenThread")> _
    Public Shared Function OpenThread( _
  ByVal dwDesiredAccess As ThreadAccess, _
  ByVal bInheritHandle As Boolean, _
  ByVal dwThreadId As UInt32 _
    ) As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="GetCurrentThreadId")> _
    Public Shared Function GetCurrentThreadId() As System.UInt32
    End Function

    <System.Runtime.InteropServices.DllImport("kernel32.dll", setlasterror:=True)> _
    Public Shared Function CloseHandle(ByVal handle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Writes value into a bit field of dcb.Flags that starts at bitPosition and leaves other bits
    ''' alone. The fields at 4 and 12 are two bits wide, the field at 15 is seventeen bits, and any
    ''' other position is one bit. For example, bitPosition 4 with value 2 shifts value to &amp;H20,
    ''' clears bits 4 and 5 with mask &amp;H30, then sets bit 5.
    ''' </summary>
    Public Shared Sub SetDcbFlagBits(ByRef dcb As DeviceControlBlock, ByVal bitPosition As Integer, ByVal value As UInteger)
        value <<= bitPosition
        Dim mask As UInteger
        Select Case bitPosition
            Case 4, 12
                mask = 3UI
            Case 15
                mask = &H1FFFFUI
            Case Else
                mask = 1UI
        End Select
        dcb.Flags = dcb.Flags And Not (mask << bitPosition)
        ' Value is ORed in unmasked, so callers must pass a number that fits the field's width.
        dcb.Flags = dcb.Flags Or value
    End Sub

    ''' <summary>
    ''' Field order and types follow the native COMMTIMEOUTS layout so it can be passed ByRef to
    ''' SetCommTimeouts; values are milliseconds.
    ''' </summary>
    Public Structure CommTimeouts
        Public ReadIntervalTimeout As UInteger
        Public ReadTotalTimeoutMultiplier As UInteger
        Public ReadTotalTimeoutConstant As UInteger
        Public WriteTotalTimeoutMultiplier As UInteger
        Public WriteTotalTimeoutConstant As UInteger
    End Structure

    ''' <summary>
    ''' Follows the native DCB layout field for field, because SetCommState reads it by position.
    ''' </summary>
    Public Structure DeviceControlBlock
        ''' <summary>
        ''' Win32 expects this to hold the structure's byte size before SetCommState is called.
        ''' </summary>
        Public DcbLength As UInteger
        Public BaudRate As UInteger
        Public Flags As UInteger
        Public Reserved As UShort
        Public XonLimit As UShort
        Public XoffLimit As UShort
        Public ByteSize As Byte
        Public Parity As Byte
        Public StopBits As Byte
        Public XonChar As Byte
        Public XoffChar As Byte
        Public ErrorChar As Byte
        Public EofChar As Byte
        Public EvtChar As Byte
        Public Reserved1 As UShort

    End Structure

    ''' <summary>
    ''' Values match the Win32 generic read and write rights and may be combined with Or.
    ''' </summary>
    <Flags()> _
    Public Enum FileAccess2 As Integer
        Read = &H80000000
        Write = &H40000000
    End Enum

    Public Enum FileCreationMode As Integer
        ''' <summary>
        ''' Communication devices must be opened with the open-existing disposition.
        ''' </summary>
        OpenExisting = 3
    End Enum

    ''' <summary>
    ''' Access rights requested from OpenThread when a thread handle is needed, for example for
    ''' CancelSynchronousIo.
    ''' </summary>
    Public Enum ThreadAccess As UInteger
        Delete = &H10000UI
        ReadControl = &H20000UI
        WriteDac = &H40000UI
        WriteOwner = &H80000UI
        Synchronize = &H100000UI
        DirectImpersonation = &H200UI
        GetContext = &H8UI
        Impersonate = &H100UI
        QueryInformation = &H40UI
        QueryLimitedInformation = &H800UI
        SetContext = &H10UI
        SetInformation = &H20UI
        Reserved = &H400UI
        SetThreadToken = &H80UI
        SuspendResume = &H2UI
        Terminate = &H1UI
    End Enum
End Class
