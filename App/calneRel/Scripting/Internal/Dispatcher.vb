Namespace calneRel.Scripting.Internal

    ''' <summary>
    ''' The objects every script is given (API, Console, Overlays, Inputs), one of each.
    ''' </summary>
    Public NotInheritable Class Dispatcher
        Public Shared ReadOnly API As New API
        Public Shared ReadOnly Console As New Console
        Public Shared ReadOnly Overlays As New Overlays
        Public Shared ReadOnly Inputs As New Inputs
    End Class

    ''' <summary>
    ''' An input as a script names it (number, -1 output, 0 preview, or a name or key), running
    ''' functions on it through the API.
    ''' </summary>
    Public Class Input
        Inherits ScriptObjectBase

        Private m_Input As String

        Public Sub New(ByVal number As Integer)
            m_Input = number.ToString
        End Sub

        Public Sub New(ByVal name As String)
            m_Input = name
        End Sub

        Public Sub [Function](ByVal functionName As String, Optional ByVal value As String = "", Optional ByVal duration As Integer = 0, Optional ByVal selectedName As String = "", Optional ByVal selectedIndex As Integer = 0, Optional ByVal mix As Integer = 0)
            Me.API.[Function](functionName, m_Input, value, duration, selectedName, selectedIndex, mix)
        End Sub

    End Class

End Namespace
