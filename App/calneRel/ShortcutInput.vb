Imports System.Xml.Serialization

Namespace calneRel
''' <summary>
''' The input a shortcut runs on: a number (1 to 300), one of the specials below, an input's key
''' (Guid) or its title. Specials: -1 the output, 0 the preview, -3 the selected input, -4 to -7
''' the web remote's dynamic inputs 1 to 4.
''' </summary>
Public Class ShortcutInput

    Public Property Number As Integer
    Public Property Key As Guid = Guid.Empty
    Public Property Title As String = ""

    Public Sub New()
        Number = -1
    End Sub

    Public Sub New(ByVal number As Integer)
        Me.Number = number
    End Sub

    ''' <summary>
    ''' A number, a dynamic input name (Dynamic1 to Dynamic4), an input key or an input title.
    ''' </summary>
    Public Sub New(ByVal text As String)
        Dim n As Integer
        Dim g As Guid
        If String.IsNullOrEmpty(text) Then
            Number = -1
        ElseIf Integer.TryParse(text, n) Then
            Number = n
        ElseIf text.StartsWith("Dynamic", StringComparison.OrdinalIgnoreCase) AndAlso Integer.TryParse(text.Substring(7), n) AndAlso n >= 1 AndAlso n <= 4 Then
            Number = -3 - n
        ElseIf Guid.TryParse(text, g) Then
            Number = 0
            Key = g
        Else
            Number = 0
            Title = text
        End If
    End Sub

    ''' <summary>
    ''' Nothing or "" gives Nothing.
    ''' </summary>
    Public Shared Function Parse(ByVal text As String) As ShortcutInput
        If String.IsNullOrEmpty(text) Then Return Nothing
        Return New ShortcutInput(text)
    End Function

    Public Function IsDynamic() As Boolean
        Return Key = Guid.Empty AndAlso String.IsNullOrEmpty(Title) AndAlso Number <= -4 AndAlso Number >= -7
    End Function

    ''' <summary>
    ''' The input panel this refers to, looked up in the program's input list (by key, title or
    ''' number, -1 the output and 0 the preview; a dynamic input through
    ''' AppState.Bridge.GetInputHandle). Nothing when no input matches.
    ''' </summary>
    Friend Function GetInput(ByVal forScript As Boolean) As CallPanelBase
        Dim channels As InputSwitcher = AppState.Channels
        If Key <> Guid.Empty Then Return channels.FindInput(Key)
        If Not String.IsNullOrEmpty(Title) Then Return channels.Inputs.FirstOrDefault(Function(input) String.Equals(input.DisplayTitle, Title, StringComparison.OrdinalIgnoreCase))
        Select Case Number
            Case -1
                Return channels.Active
            Case 0
                Return channels.Preview
            Case -4, -5, -6, -7
                Return AppState.Bridge.GetInputHandle(-4 - Number)
        End Select
        Return channels.FindByNumber(Number)
    End Function

    <XmlIgnore()> Friend ReadOnly Property Command As CallPanelBase
        Get
            Return GetInput(False)
        End Get
    End Property

    <XmlIgnore()> Public ReadOnly Property Name As String
        Get
            Return GetDisplayName(True)
        End Get
    End Property

    ''' <summary>
    ''' The text shown in lists: by number ("Input 3", "Output", "Dynamic1") or by title.
    ''' </summary>
    Public Function GetDisplayName(ByVal byNumber As Boolean) As String
        If Not byNumber AndAlso Not String.IsNullOrEmpty(Title) Then Return Title
        If Key <> Guid.Empty OrElse Not String.IsNullOrEmpty(Title) Then Return ToString()
        Select Case Number
            Case -1
                Return "Output"
            Case 0
                Return "Preview"
            Case -3
                Return "Selected"
            Case -4, -5, -6, -7
                Return "Dynamic" & (-3 - Number)
        End Select
        Return "Input " & Number
    End Function

    Public Overrides Function ToString() As String
        If Key <> Guid.Empty Then Return Key.ToString
        If Not String.IsNullOrEmpty(Title) Then Return Title
        If IsDynamic() Then Return "Dynamic" & (-3 - Number)
        Return Number.ToString
    End Function

End Class
End Namespace
