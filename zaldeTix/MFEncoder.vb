Imports System.Runtime.InteropServices

' Stand-in for the Media Foundation H.264/HEVC encoder transform, which exists only on Windows.
' It carries each picture uncompressed: the "encoded" frame is a 24-byte header (VCRF, width,
' height, stride, frame interval) followed by the NV12 picture, and MFDecoder unpacks it again.
' Every such frame stands alone, so every frame is a key frame. The bandwidth of the profile is
' not applied: a frame takes width x height x 1.5 bytes.

''' <summary>
''' Pictures are NV12 in system memory: GetFrame gives one of the profile's size to fill.
''' </summary>
Public Class MFEncoder
    Inherits VCVideoEncoderBase

    Friend Const HEADER_LENGTH As Integer = 24
    Friend Const HEADER_MAGIC As Integer = &H46524356
    Private Const MAX_QUEUE_COUNT As Integer = 30

    Private m_Subtype As Guid
    Private m_Device As VCDevice
    Private m_Info As VCVideoInfo
    Private m_OutQueue As New VCFrameQueue(MAX_QUEUE_COUNT)

    Public Sub New(subtype As Guid, dev As VCDevice)
        m_Subtype = subtype
        m_Device = dev
    End Sub

    Public Overrides Sub Initialize(profile As VCVideoProfile)
        Dim interval As Long = 0
        If profile.FrameRate > 0 Then interval = 10000000 \ profile.FrameRate
        m_Info = New VCVideoInfo(VCVideoFormat.H264, profile.Size, New VCRectangle(0, 0, profile.Size.Width, profile.Size.Height), interval, profile.Size.Width)
    End Sub

    Public Overrides Function GetFrame() As VCFrame
        Return New VCFrame(m_Info, m_Info.GetBufferStride(0) * m_Info.Size.Height * 3 \ 2)
    End Function

    ''' <summary>
    ''' The picture is copied, so the caller keeps and releases its frame. False while 30 encoded
    ''' frames wait to be read.
    ''' </summary>
    Public Overrides Function WriteFrame(f As VCFrame) As Boolean
        If m_OutQueue.IsFull Then Return False

        Dim info As VCVideoInfo = If(f.Info, m_Info)
        Dim src As VCBuffer = f.GetBuffer(0)
        Dim len As Integer = If(src.CurrentLength > 0, src.CurrentLength, src.MaxLength)

        Dim o As New VCFrame(info, HEADER_LENGTH + len)
        Dim dst As VCBuffer = o.GetBuffer(0)
        Dim p As IntPtr = dst.LockBuffer
        Try
            Marshal.WriteInt32(p, 0, HEADER_MAGIC)
            Marshal.WriteInt32(p, 4, info.Size.Width)
            Marshal.WriteInt32(p, 8, info.Size.Height)
            Marshal.WriteInt32(p, 12, info.GetBufferStride(0))
            Marshal.WriteInt64(p, 16, info.Interval)
            Kernel32.CopyMemory(IntPtr.Add(p, HEADER_LENGTH), src.LockBuffer, CUInt(len))
            src.UnlockBuffer()
            dst.SetCurrentLength(HEADER_LENGTH + len)
        Finally
            dst.UnlockBuffer()
        End Try
        o.Timestamp = f.Timestamp
        o.KeyFrame = True

        m_OutQueue.Enqueue(o)
        Return True
    End Function

    Public Overrides Function ReadFrame(ByRef f As VCFrame) As Boolean
        Return m_OutQueue.Dequeue(f)
    End Function

    ''' <summary>
    ''' Every frame is a key frame already.
    ''' </summary>
    Public Overrides Sub ForceKeyFrame()

    End Sub

    Protected Overrides Sub DisposeInternal()
        m_OutQueue.Clear()
        MyBase.DisposeInternal()
    End Sub
End Class
