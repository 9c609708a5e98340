Namespace calneRel
''' <summary>
''' Functions that do not need a number value input when using a keypress (ie: just pressing the A key will do something)
''' </summary>
<AttributeUsage(AttributeTargets.All)> _
Public Class NoInputFunctionAttribute
    Inherits ShortcutFunctionAttribute

    Sub New(ByVal category As ShortcutFunctionCategory, Optional ByVal description As String = "")
        ' Passes False where NumberValueFunctionAttribute passes True, with a 0 to 0 range, so a
        ' keypress runs it without a number.
        MyBase.new(category, False, "Value", False, False, 0.0, 0.0, False, description)
    End Sub

End Class

''' <summary>
''' Base of every function attribute: what a function asks for (value, duration, input, mix,
''' replay channel) and the category it is listed under.
''' </summary>
<AttributeUsage(AttributeTargets.All)> _
Public Class ShortcutFunctionAttribute
    Inherits Attribute

    Protected m_Category As ShortcutFunctionCategory
    Protected m_ShowValue As Boolean
    Protected m_ValueName As String
    Protected m_ShowDuration As Boolean
    Protected m_ShowInput As Boolean
    Protected m_MinValue As Single
    Protected m_MaxValue As Single
    Protected m_IsInteger As Boolean
    Protected m_Description As String
    Protected m_ShowMix As Boolean = False
    Protected m_ShowChannel As Boolean = False

    Public Sub New(ByVal category As ShortcutFunctionCategory, ByVal showValue As Boolean, ByVal valueName As String, ByVal showDuration As Boolean, ByVal showInput As Boolean, ByVal minValue As Single, ByVal maxValue As Single, ByVal isInteger As Boolean, ByVal description As String)
        m_Category = category
        m_ShowValue = showValue
        m_ValueName = valueName
        m_ShowDuration = showDuration
        m_ShowInput = showInput
        m_MinValue = minValue
        m_MaxValue = maxValue
        m_IsInteger = isInteger
        m_Description = description
    End Sub

    Public ReadOnly Property Category() As ShortcutFunctionCategory
        Get
            Return m_Category
        End Get
    End Property

    Public ReadOnly Property ShowValue() As Boolean
        Get
            Return m_ShowValue
        End Get
    End Property

    Public ReadOnly Property ValueName() As String
        Get
            Return m_ValueName
        End Get
    End Property

    Public ReadOnly Property ShowDuration() As Boolean
        Get
            Return m_ShowDuration
        End Get
    End Property

    Public ReadOnly Property ShowInput() As Boolean
        Get
            Return m_ShowInput
        End Get
    End Property

    Public ReadOnly Property MinValue() As Single
        Get
            Return m_MinValue
        End Get
    End Property

    Public ReadOnly Property MaxValue() As Single
        Get
            Return m_MaxValue
        End Get
    End Property

    Public ReadOnly Property IsInteger() As Boolean
        Get
            Return m_IsInteger
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return m_Description
        End Get
    End Property

    Public ReadOnly Property ShowMix() As Boolean
        Get
            Return m_ShowMix
        End Get
    End Property

    Public ReadOnly Property ShowChannel() As Boolean
        Get
            Return m_ShowChannel
        End Get
    End Property

    ''' <summary>
    ''' The attribute of the ShortcutFunction member of that name (case ignored). A transition
    ''' effect name (Fade, Cut, ...) gives a TransitionFunctionAttribute. Any other name gives a
    ''' General attribute asking for nothing, so callers never get Nothing.
    ''' </summary>
    Public Shared Function GetAttribute(ByVal name As String) As ShortcutFunctionAttribute
        If Not String.IsNullOrEmpty(name) Then
            Dim field As Reflection.FieldInfo = GetType(ShortcutFunction).GetField(name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.IgnoreCase)
            If field IsNot Nothing Then
                Dim attr As ShortcutFunctionAttribute = CType(Attribute.GetCustomAttribute(field, GetType(ShortcutFunctionAttribute)), ShortcutFunctionAttribute)
                If attr IsNot Nothing Then Return attr
            End If
            For Each effect As TransitionEffect In [Enum].GetValues(GetType(TransitionEffect))
                If String.Equals(effect.ToString, name, StringComparison.OrdinalIgnoreCase) Then Return New TransitionFunctionAttribute()
            Next
        End If
        Return New NoInputFunctionAttribute(ShortcutFunctionCategory.General)
    End Function

End Class

<AttributeUsage(AttributeTargets.All)> _
Public Class NoNoteToActivatorAttribute
    Inherits ActivatorAttribute

    Sub New()
        MyBase.New(False, False)
    End Sub

End Class

End Namespace
