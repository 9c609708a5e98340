' Pairs a display label with a privacy value string, fills a ComboBox with six fixed pairs, and
' selects the entry whose value matches the one passed in, falling back to the first entry.
Namespace calneRel
Public Class VimeoPrivacy
    Private _name As String
    Private _value As String

    Public Sub New(ByVal szName As String, ByVal szValue As String)
        _name = szName
        _value = szValue
    End Sub

    Public ReadOnly Property DisplayName() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return _value
        End Get
    End Property

    Public Shared Sub Fill(ByVal cbo As ComboBox, ByVal selectedValue As String)
        cbo.Items.Clear()

        ' DisplayMember makes the list show DisplayName, while SelectedItem still holds the whole
        ' object, so callers read Value from it.
        cbo.DisplayMember = "DisplayName"
        cbo.Items.Add(New VimeoPrivacy("Anyone", "anybody"))
        cbo.Items.Add(New VimeoPrivacy("Only people I follow", "contacts"))
        cbo.Items.Add(New VimeoPrivacy("Only me", "nobody"))
        cbo.Items.Add(New VimeoPrivacy("Only people with a password", "password"))
        cbo.Items.Add(New VimeoPrivacy("Only people with the private link", "unlisted"))
        cbo.Items.Add(New VimeoPrivacy("Hide this video from Vimeo.com", "disable"))

        For Each privacy As VimeoPrivacy In cbo.Items
            If privacy.Value = selectedValue Then
                cbo.SelectedItem = privacy
                Exit For
            End If
        Next

        ' After Clear, SelectedIndex is -1, so when selectedValue is Nothing or matches no entry,
        ' the first entry ("anybody") is chosen.
        If cbo.SelectedIndex < 0 Then cbo.SelectedIndex = 0

    End Sub
End Class
End Namespace
