''' <summary>
''' A block of encoded bytes. Data may be longer than DataLength.
''' </summary>
Public Class VCData
    Public Data() As Byte
    Public DataOffset As Integer
    Public DataLength As Integer
    Public Timestamp As Long

    Public Sub New()

    End Sub

    Public Sub New(len As Integer)
        ReDim Data(len - 1)
        DataLength = len
    End Sub
End Class
