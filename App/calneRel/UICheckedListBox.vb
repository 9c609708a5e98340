' Checked list box that accepts a check change only when the cursor is over an item and within 10
' pixels of its left edge. SetChecked bypasses this rule for changes made in code.
Namespace calneRel
Public Class UICheckedListBox
    Inherits CheckedListBox

    Private bSkipCheck As Boolean = False

    Protected Overrides Sub OnItemCheck(ByVal ice As System.Windows.Forms.ItemCheckEventArgs)
        If Not bSkipCheck Then
            Dim n As Integer
            Dim pt As Point = Me.PointToClient(Cursor.Position)
            n = Me.IndexFromPoint(pt)
            ' For example, a click at X=40 reverts NewValue to CurrentValue. Keyboard toggles are
            ' judged by wherever the cursor happens to be.
            If n < 0 Or pt.X > 10 Then
                ice.NewValue = ice.CurrentValue
            End If
        End If
        MyBase.OnItemCheck(ice)
    End Sub

    Public Sub SetChecked(ByVal index As Integer, ByVal value As Boolean)
        bSkipCheck = True
        Me.SetItemChecked(index, value)
        bSkipCheck = False
    End Sub
End Class
End Namespace
