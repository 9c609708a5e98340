''' <summary>
''' Shows the wait cursor and the given text in the active form's caption until disposed.
''' </summary>
Friend NotInheritable Class BusyIndicator
    Implements IDisposable

    Private ReadOnly _form As Form
    Private ReadOnly _caption As String

    Sub New(text As String)
        Cursor.Current = Cursors.WaitCursor
        _form = Form.ActiveForm
        If _form IsNot Nothing Then
            _caption = _form.Text
            _form.Text = text
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _form IsNot Nothing Then _form.Text = _caption
        Cursor.Current = Cursors.Default
    End Sub
End Class
