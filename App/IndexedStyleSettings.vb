Imports System.Xml

''' <summary>
''' Border style values kept per index; each attribute name carries the index, e.g. Enabled2 or
''' Colour2.
''' </summary>
Friend Class IndexedStyleSettings
    Inherits SettingsStore
    Public Sub New(ByVal xml As String)
        MyBase.New(xml)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub LoadFromText(ByVal xml As String)
        MyBase.Load(xml)
    End Sub
    Default Public Overloads Property Enabled(ByVal index As Integer) As Boolean
        Get
            ' Stored as 1 or 0. A missing value or any other number reads as False.
            Dim iEnabled As Integer = MyBase.GetIntegerAttribute("Enabled" & index, 0)
            If iEnabled = 1 Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                MyBase.SetIntegerAttribute("Enabled" & index, 1)
            Else
                MyBase.SetIntegerAttribute("Enabled" & index, 0)
            End If
        End Set
    End Property
    Public Overloads Property Colour(ByVal index As Integer) As Color
        Get
            With Me
                ' Stored as a signed ARGB integer; a missing value reads as opaque white.
                Return Color.FromArgb(.GetIntegerAttribute("Colour" & index, Color.White.ToArgb))
            End With
        End Get
        Set(ByVal value As Color)
            MyBase.SetIntegerAttribute("Colour" & index, value.ToArgb)
        End Set
    End Property
    Public Overloads Property Thickness(ByVal index As Integer) As Single
        Get
            ' A missing thickness or radius reads as 0.
            Return MyBase.GetSingleAttribute("Thickness" & index, 0.0)
        End Get
        Set(ByVal value As Single)
            MyBase.SetSingleAttribute("Thickness" & index, value)
        End Set
    End Property
    Public Overloads Property Radius(ByVal index As Integer) As Single
        Get
            Return MyBase.GetSingleAttribute("Radius" & index, 0.0)
        End Get
        Set(ByVal value As Single)
            MyBase.SetSingleAttribute("Radius" & index, value)
        End Set
    End Property

    Public Function ToXml() As String
        Return MyBase.Settings.InnerXml
    End Function
End Class
