Imports System.Runtime.InteropServices

''' <summary>
''' Helpers of the replay readers and writers around the codec (qzzzzzo) and UYVY pictures.
''' </summary>
Friend NotInheritable Class CodecHelpers

    ''' <summary>
    ''' A codec for pictures of the size; segid (the reader's frame step) is not needed by it.
    ''' </summary>
    Public Shared Function CreateCodec(ByVal size As Size, ByVal segid As Integer) As IntPtr
        Return qzzzzzo.CodecCreate(size.Width, size.Height)
    End Function

    ''' <summary>
    ''' The first count bytes of buffer as a new array.
    ''' </summary>
    Public Shared Function CopyFirst(ByVal buffer As Byte(), ByVal count As Integer) As Byte()
        Dim result(count - 1) As Byte
        System.Buffer.BlockCopy(buffer, 0, result, 0, count)
        Return result
    End Function

    ''' <summary>
    ''' Fills count bytes at pointer with black UYVY (U and V 128, Y 16).
    ''' </summary>
    Public Shared Sub FillBlack(ByVal pointer As IntPtr, ByVal count As Integer)
        If pointer = IntPtr.Zero OrElse count <= 0 Then Return
        Dim black(count - 1) As Byte
        For i As Integer = 0 To count - 1
            black(i) = If(i Mod 2 = 0, CByte(128), CByte(16))
        Next
        Marshal.Copy(black, 0, pointer, count)
    End Sub

    ''' <summary>
    ''' A UYVY frame of the size in unmanaged memory (freed with FreeHGlobal): Height holds the row
    ''' length in bytes, Width all of its bytes.
    ''' </summary>
    Public Shared Function NewFrame(ByVal size As Size) As FrameInfo
        Dim pitch As Integer = size.Width * 2
        Dim frame As New FrameInfo With {.ImageSize = size, .DisplaySize = size, .Height = pitch, .Stride = pitch, .Width = pitch * size.Height}
        frame.ActiveRect = New Rectangle(Point.Empty, size)
        frame.ClipRect = frame.ActiveRect
        frame.FieldOrder = calneRel.FieldOrder.Progressive
        frame.Pointer = Marshal.AllocHGlobal(frame.Width)
        FillBlack(frame.Pointer, frame.Width)
        Return frame
    End Function

    ''' <summary>
    ''' Writes one BGRA pixel of luma y and chroma u, v (centred on 0), BT.601.
    ''' </summary>
    Public Shared Sub PutPixel(ByVal pixels As Byte(), ByVal offset As Integer, ByVal y As Integer, ByVal u As Integer, ByVal v As Integer)
        Dim c As Integer = 298 * (y - 16)
        pixels(offset) = Clamp((c + 516 * u + 128) >> 8)
        pixels(offset + 1) = Clamp((c - 100 * u - 208 * v + 128) >> 8)
        pixels(offset + 2) = Clamp((c + 409 * v + 128) >> 8)
        pixels(offset + 3) = 255
    End Sub

    ''' <summary>
    ''' The UYVY values of a BGRA pixel pair (BT.601): u, y0, v, y1.
    ''' </summary>
    Public Shared Sub ToUYVY(ByVal pixels As Byte(), ByVal offset As Integer, ByVal target As Byte(), ByVal targetOffset As Integer)
        Dim y0 As Integer = ((66 * pixels(offset + 2) + 129 * pixels(offset + 1) + 25 * pixels(offset) + 128) >> 8) + 16
        Dim y1 As Integer = ((66 * pixels(offset + 6) + 129 * pixels(offset + 5) + 25 * pixels(offset + 4) + 128) >> 8) + 16
        Dim u As Integer = ((-38 * pixels(offset + 2) - 74 * pixels(offset + 1) + 112 * pixels(offset) + 128) >> 8) + 128
        Dim v As Integer = ((112 * pixels(offset + 2) - 94 * pixels(offset + 1) - 18 * pixels(offset) + 128) >> 8) + 128
        target(targetOffset) = Clamp(u)
        target(targetOffset + 1) = Clamp(y0)
        target(targetOffset + 2) = Clamp(v)
        target(targetOffset + 3) = Clamp(y1)
    End Sub

    Private Shared Function Clamp(ByVal value As Integer) As Byte
        If value < 0 Then Return 0
        If value > 255 Then Return 255
        Return CByte(value)
    End Function

End Class
