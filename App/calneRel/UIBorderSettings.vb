' Lets the user edit a border's colour, thickness and radius through a colour swatch and two text
' boxes, keeping each value in a backing field and raising BorderChanged when the user changes
' one. The public property setters update the fields and controls without raising the event. While
' a setter writes a text box, bNoChangeEvents mutes the TextChanged handlers. Double-clicking the
' swatch opens a colour dialog whose custom colours are read from and written back to
' BrowserLauncher's shared list.
Namespace calneRel
Public Class UIBorderSettings
    Private tmpColour As Color
    Private tmpThickness As Integer
    Private tmpRadius As Integer

    ''' <summary>
    ''' True only while a setter is writing a text box, so the TextChanged handlers ignore that
    ''' write.
    ''' </summary>
    Private bNoChangeEvents As Boolean = False

    Public Event BorderChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColourPictureBox.DoubleClick
        Using clrDlg As New ColorDialog()
            clrDlg.Color = ColourPictureBox.BackColor
            ' Seeding the dialog from the shared list lets custom colours carry over between
            ' dialogs. If the dialog is cancelled, neither the colour nor the list changes.
            clrDlg.CustomColors = BrowserLauncher.DialogGetCustomColourList.ToArray

            If (clrDlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                ColourPictureBox.BackColor = clrDlg.Color
                tmpColour = clrDlg.Color
                BrowserLauncher.DialogSetCustomColourList(clrDlg.CustomColors)
                OnBorderChanged()
            End If
        End Using
    End Sub

    Public Property Colour() As Color
        Get
            Return tmpColour
        End Get
        Set(ByVal value As Color)
            ' A programmatic colour change updates the swatch but does not raise BorderChanged.
            If tmpColour <> value Then
                tmpColour = value
                ColourPictureBox.BackColor = tmpColour
            End If
        End Set
    End Property

    Public Property Thickness() As Integer
        Get
            Return tmpThickness
        End Get
        Set(ByVal value As Integer)
            If tmpThickness <> value Then
                tmpThickness = value
                ' Without this flag the handler would parse the text again and raise BorderChanged
                ' for a change made in code.
                bNoChangeEvents = True
                ThicknessTextBox.Text = value.ToString
                bNoChangeEvents = False
            End If
        End Set
    End Property

    Public Property Radius() As Integer
        Get
            Return tmpRadius
        End Get
        Set(ByVal value As Integer)
            If tmpRadius <> value Then
                tmpRadius = value
                bNoChangeEvents = True
                RadiusTextBox.Text = value.ToString
                bNoChangeEvents = False
            End If
        End Set
    End Property

    Protected Sub OnBorderChanged()
        RaiseEvent BorderChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub txtThickness_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThicknessTextBox.TextChanged
        If bNoChangeEvents Then Exit Sub

        Dim i As Integer = 0
        ' Text that does not parse, such as "3x" or an empty box, turns the box pink and leaves
        ' the previous valid value in the field. In that case Thickness still returns the last
        ' number that parsed.
        If Integer.TryParse(ThicknessTextBox.Text, i) Then
            tmpThickness = i
            ThicknessTextBox.BackColor = SystemColors.Window
            OnBorderChanged()
        Else
            ThicknessTextBox.BackColor = Color.LightPink
        End If
    End Sub

    Private Sub txtRadius_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadiusTextBox.TextChanged
        If bNoChangeEvents Then Exit Sub

        Dim i As Integer = 0
        ' Radius uses the same parse-or-pink rule as thickness.
        If Integer.TryParse(RadiusTextBox.Text, i) Then
            tmpRadius = i
            OnBorderChanged()
            RadiusTextBox.BackColor = SystemColors.Window
        Else
            RadiusTextBox.BackColor = Color.LightPink
        End If
    End Sub

End Class
End Namespace
