''' <summary>
''' H264 is the layout the H.264 decoder hands out in system memory (NV12); Generic4 is a
''' decoder's GPU surface.
''' </summary>
Public Enum VCVideoFormat
    H264
    Generic4
End Enum

Public Structure VCSize
    Public Width As Integer
    Public Height As Integer

    Public Sub New(w As Integer, h As Integer)
        Width = w
        Height = h
    End Sub

    Public Overrides Function ToString() As String
        Return Width & "x" & Height
    End Function
End Structure

Public Structure VCRectangle
    Public X As Integer
    Public Y As Integer
    Public Width As Integer
    Public Height As Integer

    Public Sub New(x As Integer, y As Integer, w As Integer, h As Integer)
        Me.X = x
        Me.Y = y
        Width = w
        Height = h
    End Sub

    Public Shared Operator =(a As VCRectangle, b As VCRectangle) As Boolean
        Return a.X = b.X AndAlso a.Y = b.Y AndAlso a.Width = b.Width AndAlso a.Height = b.Height
    End Operator

    Public Shared Operator <>(a As VCRectangle, b As VCRectangle) As Boolean
        Return Not a = b
    End Operator
End Structure

''' <summary>
''' Size is the allocated picture, DisplayRectangle the part that is shown. Interval is the frame
''' duration in 100 ns units, 0 when unknown.
''' </summary>
Public Class VCVideoInfo
    Public Format As VCVideoFormat
    Public Size As VCSize
    Public DisplayRectangle As VCRectangle
    Public Interval As Long
    Private m_Strides() As Integer

    Public Sub New(format As VCVideoFormat, size As VCSize, displayRectangle As VCRectangle, interval As Long, ParamArray strides() As Integer)
        Me.Format = format
        Me.Size = size
        Me.DisplayRectangle = displayRectangle
        Me.Interval = interval
        m_Strides = strides
    End Sub

    Public Function GetBufferStride(index As Integer) As Integer
        Return m_Strides(index)
    End Function
End Class

''' <summary>
''' FrameRate is in frames per second and Bandwidth in bits per second.
''' </summary>
Public Class VCVideoProfile
    Public Name As String
    Public Size As VCSize
    Public FrameRate As Integer
    Public Bandwidth As Integer
    Public KeyFrameInterval As Integer
    Public Profile As Integer

    Public Sub New(name As String, size As VCSize, frameRate As Integer, bandwidth As Integer, keyFrameInterval As Integer, profile As Integer)
        Me.Name = name
        Me.Size = size
        Me.FrameRate = frameRate
        Me.Bandwidth = bandwidth
        Me.KeyFrameInterval = keyFrameInterval
        Me.Profile = profile
    End Sub
End Class
