Imports System.Runtime.InteropServices

''' <summary>
''' The decoder of MPEG replay segments over the codec stand-in (qzzzzzo): Decode takes a queued block
''' (a frame: header and picture) and decodes it; TakePicture hands out the decoded picture once. In a
''' DecodeResult, IsEmpty is set while no picture is waiting.
''' </summary>
Friend Class Decoder
    Implements IDisposable

    Private m_Codec As IntPtr
    Private m_Size As Size
    Private m_Picture As DecodedPicture
    Private m_Pending As Boolean

    ''' <summary>
    ''' handle is a decoder to share (another reader's Handle), or zero for a new one; the stand-in keeps
    ''' one codec per decoder either way.
    ''' </summary>
    Public Sub New(ByVal handle As IntPtr)
    End Sub

    Public ReadOnly Property Handle As IntPtr
        Get
            Return m_Codec
        End Get
    End Property

    Public Function Decode(ByVal input As SampleBuffer) As DecodeResult
        Dim data As Byte() = input.Data
        If data Is Nothing OrElse input.Length < 8 Then Return New DecodeResult With {.IsEmpty = True}
        Dim size As New Size(BitConverter.ToInt32(data, 0), BitConverter.ToInt32(data, 4))
        If size <> m_Size OrElse m_Codec = IntPtr.Zero Then
            Me.Release()
            m_Size = size
            m_Codec = qzzzzzo.CodecCreate(size.Width, size.Height)
            m_Picture = New DecodedPicture With {.Width = size.Width, .Stride = size.Width * 2, .Area = New Rectangle(Point.Empty, size), .FieldOrder = 1, .DisplaySize = size}
            m_Picture.Pointer = Marshal.AllocHGlobal(m_Picture.Stride * size.Height)
        End If
        If qzzzzzo.CodecLoadFrom_1(m_Codec, data, input.Length) <> 0 Then Return New DecodeResult With {.IsEmpty = True}
        If qzzzzzo.CodecDecodeUYVY_1(m_Codec, m_Picture.Pointer, m_Picture.Stride) <> 0 Then Return New DecodeResult With {.IsEmpty = True}
        m_Pending = True
        Return New DecodeResult With {.IsEmpty = False, .Picture = m_Picture}
    End Function

    Public Function TakePicture() As DecodeResult
        If Not m_Pending Then Return New DecodeResult With {.IsEmpty = True}
        m_Pending = False
        Return New DecodeResult With {.IsEmpty = False, .Picture = m_Picture}
    End Function

    Private Sub Release()
        If m_Codec <> IntPtr.Zero Then qzzzzzo.CodecDestroy(m_Codec)
        m_Codec = IntPtr.Zero
        If m_Picture IsNot Nothing AndAlso m_Picture.Pointer <> IntPtr.Zero Then Marshal.FreeHGlobal(m_Picture.Pointer)
        m_Picture = Nothing
        m_Pending = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Release()
    End Sub

End Class

''' <summary>
''' A decoder's answer: IsEmpty is set when no picture came out, Picture is the picture.
''' </summary>
Friend Class DecodeResult
    Public IsEmpty As Boolean
    Public Picture As DecodedPicture
End Class

''' <summary>
''' A decoded UYVY picture: Pointer its memory, Width its width, Stride its row length in bytes, Area its area,
''' FieldOrder the field order (1 progressive, 2 upper field first, else lower), DisplaySize its display size.
''' </summary>
Friend Class DecodedPicture
    Public Pointer As IntPtr
    Public Width As Integer
    Public Stride As Integer
    Public Area As Rectangle
    Public FieldOrder As Integer
    Public DisplaySize As Size
End Class

''' <summary>
''' The block a reader queues for its decoder.
''' </summary>
Friend Class SampleBuffer
    Implements IDisposable

    Private m_Data As Byte()
    Private m_Length As Integer

    Public Sub New(ByVal capacity As Integer)
        m_Data = New Byte(capacity - 1) {}
    End Sub

    Public Sub CopyFrom(ByVal buffer As Byte(), ByVal count As Integer)
        If count > m_Data.Length Then m_Data = New Byte(count - 1) {}
        System.Buffer.BlockCopy(buffer, 0, m_Data, 0, count)
        m_Length = count
    End Sub

    Public ReadOnly Property Data As Byte()
        Get
            Return m_Data
        End Get
    End Property

    Public ReadOnly Property Length As Integer
        Get
            Return m_Length
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Data = Nothing
    End Sub

End Class
