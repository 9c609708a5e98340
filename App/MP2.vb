''' <summary>
''' Declares plain data holders with public fields and no behavior. FrameInfo describes one image in
''' memory by pointer, sizes, rectangles, stride and timestamp; BufferState and LastFrame group
''' FrameInfo and Block objects, and Block carries a byte array with its layout values.
''' </summary>
Friend Class FrameInfo
    Public Pointer As IntPtr
    Public ImageSize As Size
    Public Width As Integer
    Public Height As Integer
    Public ActiveRect As Rectangle
    Public ClipRect As Rectangle
    Public Timestamp As Long
    Public FieldOrder As calneRel.FieldOrder
    Public Stride As Integer
    Public DisplaySize As Size
End Class

Friend Class BufferState
    ''' <summary>
    ''' An upper bound of 7 gives eight entries, indices 0 to 7, the same count as Slots.
    ''' </summary>
    Public SlotUsed(7) As Boolean
    Public Slots(7) As FrameInfo
    Public IsFinal As Boolean
    Public Position As Long
    Public Blocks(8)() As Block
    Public Duration As Long
End Class

Friend Class LastFrame
    Public Current As FrameInfo
    Public Previous As FrameInfo
    Public Time As Long
    Public Forward() As Block
    Public Backward() As Block
    Public Offset As Long
    Public Count As Integer
    Public Index As Integer
    Public [Next] As FrameInfo
End Class

Friend Class Block
    Public Data() As Byte
    Public Index As Integer
    Public Length As Integer
    Public Stride As Integer
    Public Level As Integer
    Public Timestamp As Long
    Public IsKeyFrame As Boolean
    Public Weight As Single
End Class
