Namespace calneRel
' More message helpers: a tooltip of the shared settings, and a question box.
Partial Public Module MessageDialogs

    Public Function CreateToolTip() As ToolTip
        Return GetToolTip()
    End Function

    ''' <summary>
    ''' Shows text with the buttons and icon of style, over owner; gives the button chosen.
    ''' </summary>
    Public Function ShowQuestion(ByVal text As String, ByVal style As MsgBoxStyle, ByVal owner As IWin32Window) As MsgBoxResult
        Return MsgBox(text, style)
    End Function

    Public Function ShowMessage(ByVal text As String, ByVal style As MsgBoxStyle, ByVal owner As IWin32Window) As MsgBoxResult
        Return ShowQuestion(text, style, owner)
    End Function

End Module
End Namespace
