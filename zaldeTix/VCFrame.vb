Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>
''' One plane of frame memory, allocated in unmanaged system memory. LockBuffer gives its address;
''' system memory needs no unlock, so UnlockBuffer only ends the caller's use.
''' </summary>
Public Class VCBuffer
    Private m_Pointer As IntPtr
    Private m_MaxLength As Integer
    Private m_CurrentLength As Integer

    Public Sub New(maxLength As Integer)
        m_MaxLength = maxLength
        m_Pointer = Marshal.AllocHGlobal(Math.Max(maxLength, 1))
    End Sub

    Public Function LockBuffer() As IntPtr
        Return m_Pointer
    End Function

    Public Sub UnlockBuffer()

    End Sub

    Public Sub SetCurrentLength(len As Integer)
        m_CurrentLength = len
    End Sub

    Public ReadOnly Property CurrentLength As Integer
        Get
            Return m_CurrentLength
        End Get
    End Property

    Public ReadOnly Property MaxLength As Integer
        Get
            Return m_MaxLength
        End Get
    End Property

    Friend Sub Free()
        If m_Pointer <> IntPtr.Zero Then
            Marshal.FreeHGlobal(m_Pointer)
            m_Pointer = IntPtr.Zero
        End If
    End Sub
End Class

''' <summary>
''' A reference-counted frame: it starts with one reference, and the last Release frees its
''' buffers. Timestamps are in 100 ns units.
''' </summary>
Public Class VCFrame
    Private m_Buffers() As VCBuffer
    Private m_RefCount As Integer = 1

    Public Timestamp As Long
    Public KeyFrame As Boolean
    Public Info As VCVideoInfo

    Public Sub New(info As VCVideoInfo, ParamArray lengths() As Integer)
        Me.Info = info
        ReDim m_Buffers(lengths.Length - 1)
        For i As Integer = 0 To lengths.Length - 1
            m_Buffers(i) = New VCBuffer(lengths(i))
        Next
    End Sub

    Public Function GetBuffer(index As Integer) As VCBuffer
        Return m_Buffers(index)
    End Function

    Public Sub AddRef()
        Interlocked.Increment(m_RefCount)
    End Sub

    Public Sub Release()
        If Interlocked.Decrement(m_RefCount) = 0 Then
            For Each b As VCBuffer In m_Buffers
                b.Free()
            Next
        End If
    End Sub
End Class
