Imports System.Xml.Serialization

Namespace calneRel
''' <summary>
''' One shortcut: the key (or controller event) that triggers it, the function it runs with its
''' input, value, duration and mix, and how its button is shown on the desktop and the web remote.
''' Serialized with XmlSerializer into the settings and template files.
''' </summary>
Public Class Shortcut

    Private _value As String

    Public Property ID As Guid = Guid.NewGuid()
    Public Property Key As vMixKeys = vMixKeys.None
    Public Property Disabled As Boolean
    Public Property ControllerHidden As Boolean
    Public Property [Function] As String = ""
    Public Property Input As ShortcutInput = New ShortcutInput(-1)
    Public Property GetInputByNumber As Boolean
    Public Property Duration As Integer
    Public Property Mix As Integer
    Public Property StaticValue As String = ""
    Public Property SelectedName As String = ""
    Public Property SelectedIndex As Integer
    Public Property ReplayChannel As ReplayChannelType = ReplayChannelType.Current
    Public Property Title As String = ""
    Public Property Description1 As String = ""
    Public Property Description2 As String = ""
    Public Property DisplayType As ShortcutDisplay = ShortcutDisplay.Default
    Public Property DisplayValue As String = ""
    ''' <summary>
    ''' The phrase of a Voice shortcut.
    ''' </summary>
    Public Property ExtraData As String = ""
    Public Property MIDIChannel As Integer
    Public Property MIDINote As Integer
    Public Property MIDIValue As Integer
    Public Property MIDIValueEnabled As Boolean
    Public Property JSIndex As Integer
    Public Property JSButton As Integer

    ''' <summary>
    ''' The desktop button drawn for this shortcut, if any.
    ''' </summary>
    <XmlIgnore()> Public Button As ActionButton

    ''' <summary>
    ''' The value the function runs with: the one a request or controller gave, else the stored
    ''' StaticValue.
    ''' </summary>
    <XmlIgnore()> Public Property Value As String
        Get
            If _value IsNot Nothing Then Return _value
            Return StaticValue
        End Get
        Set(value As String)
            _value = value
        End Set
    End Property

    Public ReadOnly Property DisplayDescription1 As String
        Get
            Return Description1
        End Get
    End Property

    Public ReadOnly Property DisplayDescription2 As String
        Get
            Return Description2
        End Get
    End Property

    ''' <summary>
    ''' True gives the key as shown in the shortcut list (with MIDI channel and note or joystick
    ''' index and button); False gives the button title, or the function name when no title is set.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal keyText As Boolean) As String
        Get
            If keyText Then
                Select Case Key
                    Case vMixKeys.MIDINoteOn, vMixKeys.MIDINoteOff, vMixKeys.MIDIControlChange
                        Return Key.ToString & " " & MIDIChannel & "/" & MIDINote
                    Case vMixKeys.JoystickButton, vMixKeys.JoystickButtonUp
                        Return Key.ToString & " " & JSIndex & "/" & JSButton
                    Case vMixKeys.Voice
                        Return Key.ToString & " " & ExtraData
                End Select
                Return Key.ToString
            End If
            If Not String.IsNullOrEmpty(Title) Then Return Title
            Return [Function]
        End Get
    End Property

    ''' <summary>
    ''' Shortcuts with the same tag are triggered by the same key or controller event. Imported
    ''' (profile) shortcuts are tagged apart, as they take the key over from a global one.
    ''' </summary>
    Public Function GetKeyTag(ByVal imported As Boolean) As String
        Dim tag As String = CInt(Key) & "," & MIDIChannel & "," & MIDINote & "," & JSIndex & "," & JSButton & "," & ExtraData
        If imported Then Return "I," & tag
        Return tag
    End Function

    ''' <summary>
    ''' The input as the API names it, or "" when the shortcut has none.
    ''' </summary>
    Public Function GetAPIName() As String
        If Input Is Nothing Then Return ""
        Return Input.ToString
    End Function

    Public Function Clone() As Shortcut
        Dim copy As Shortcut = CType(Me.MemberwiseClone(), Shortcut)
        copy.ID = Guid.NewGuid()
        copy.Button = Nothing
        If Input IsNot Nothing Then copy.Input = ShortcutInput.Parse(Input.ToString)
        Return copy
    End Function

    Public Sub UpdateListItemDisabled(ByVal item As ListViewItem)
        If Disabled Then item.ForeColor = Color.Gray
    End Sub

    ''' <summary>
    ''' An HTML colour (#RRGGBB or a colour name); Black when empty or not a colour.
    ''' </summary>
    Public Shared Function GetDisplayColour(ByVal value As String) As Color
        If String.IsNullOrEmpty(value) Then Return Color.Black
        Try
            Return ColorTranslator.FromHtml(value)
        Catch
            Return Color.Black
        End Try
    End Function

End Class
End Namespace
