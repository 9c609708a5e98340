Namespace calneRel.Scripting

    ''' <summary>
    ''' The program's own line-based script format. Nothing in the program defines that format, so
    ''' no code is taken for it and compiling it is refused as not supported.
    ''' </summary>
    Public Class calneRelScriptProvider
        Inherits ScriptProvider

        Public Shared Function IsvMixScript(ByVal code As String) As Boolean
            Return False
        End Function

        Public Overrides Sub Compile(ByVal code As String)
            Throw New VMIXException(VMIXError.SCRIPTING_NOT_SUPPORTED, "calneRelScriptProvider", Nothing)
        End Sub

        Public Overrides Function CreateInstance() As ScriptTemplateBase
            Throw New VMIXException(VMIXError.SCRIPTING_NOT_SUPPORTED, "calneRelScriptProvider", Nothing)
        End Function

    End Class

End Namespace
