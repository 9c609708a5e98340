Imports System.Runtime.InteropServices

' Stand-in for the Media Foundation H.264/HEVC decoder transform, which exists only on Windows.
' It unpacks the frames MFEncoder makes (a 24-byte header, then the NV12 picture) into decoded
' frames in system memory (VCVideoFormat.H264), with or without a device: there are no GPU
' surfaces here. The frame interval comes from the header, else from defFrameRate.

Public Class MFDecoder
    Inherits VCVideoDecoderBase

    Private Const MAX_QUEUE_COUNT As Integer = 8

    Private m_Subtype As Guid
    Private m_Device As VCDevice
    Private m_DefaultInterval As Long
    Private m_OutQueue As New VCFrameQueue(MAX_QUEUE_COUNT)

    Public Sub New(subtype As Guid, dev As VCDevice, defFrameRate As Integer)
        m_Subtype = subtype
        m_Device = dev
        m_DefaultInterval = defFrameRate
    End Sub

    Public Overrides Function CreateFrame(len As Integer) As VCFrame
        Return New VCFrame(Nothing, len)
    End Function

    ''' <summary>
    ''' False while 8 decoded frames wait to be read. The caller keeps and releases its frame.
    ''' </summary>
    Public Overrides Function WriteFrame(f As VCFrame) As Boolean
        If m_OutQueue.IsFull Then Return False

        Dim src As VCBuffer = f.GetBuffer(0)
        Dim p As IntPtr = src.LockBuffer
        Try
            If src.CurrentLength < MFEncoder.HEADER_LENGTH OrElse Marshal.ReadInt32(p, 0) <> MFEncoder.HEADER_MAGIC Then
                Throw New VCException("MF.Decode: frame not understood")
            End If
            Dim w As Integer = Marshal.ReadInt32(p, 4)
            Dim h As Integer = Marshal.ReadInt32(p, 8)
            Dim stride As Integer = Marshal.ReadInt32(p, 12)
            Dim interval As Long = Marshal.ReadInt64(p, 16)
            If interval <= 0 Then interval = m_DefaultInterval
            Dim len As Integer = src.CurrentLength - MFEncoder.HEADER_LENGTH

            Dim info As New VCVideoInfo(VCVideoFormat.H264, New VCSize(w, h), New VCRectangle(0, 0, w, h), interval, stride)
            Dim o As New VCFrame(info, len)
            Dim dst As VCBuffer = o.GetBuffer(0)
            Kernel32.CopyMemory(dst.LockBuffer, IntPtr.Add(p, MFEncoder.HEADER_LENGTH), CUInt(len))
            dst.UnlockBuffer()
            dst.SetCurrentLength(len)
            o.Timestamp = f.Timestamp
            o.KeyFrame = True

            m_OutQueue.Enqueue(o)
        Finally
            src.UnlockBuffer()
        End Try
        Return True
    End Function

    Public Overrides Function ReadFrame(ByRef f As VCFrame) As Boolean
        Return m_OutQueue.Dequeue(f)
    End Function

    Protected Overrides Sub DisposeInternal()
        m_OutQueue.Clear()
        MyBase.DisposeInternal()
    End Sub
End Class
