''' <summary>
''' This is the licence edition that GE reads from the signed edition file with the
''' XmlSerializer, so the root element is Edition and each field is an element of that name.
''' </summary>
Public Class Edition
    Public description As String
    Public machineKey As String
    Public expiryDate As Date
    Public maximumWidth As Integer
    Public maximumHeight As Integer
    Public inputs As Integer
End Class
