''' <summary>
''' Keeps a list of named colour sets and recolours forms to the set named in My.Settings.Theme.
''' ThemeManager builds the Theme records once in its shared constructor and looks up the current
''' one on every read of its Theme property. SetupForm walks a form's control tree and swaps any
''' colour that matches a listed theme's background for the current theme's equivalent, so a form
''' designed in any listed theme is converted. FillTheme offers the theme names in a combo box.
''' </summary>
Class Theme
    Public Name As String
    Public LightSmall As Color
    Public Light As Color
    Public Dark As Color
    Public LightBackground As Color
    Public DarkBackground As Color
    Dim m_Flat As Boolean = False

    Sub New(ByVal n As String, ByVal ls As Color, ByVal l As Color, ByVal d As Color, ByVal lb As Color, ByVal db As Color, ByVal flat As Boolean)
        Name = n
        LightSmall = ls
        Light = l
        Dark = d
        LightBackground = lb
        DarkBackground = db
        m_Flat = flat
    End Sub
End Class
Class ThemeManager
    Private Shared m_Themes As New List(Of Theme)
    Private Shared m_DefaultTheme As Theme
    ''' <summary>
    ''' The lookup runs on every access, so a changed setting applies at the next call, and a name
    ''' that matches no theme gives the default.
    ''' </summary>
    Shared ReadOnly Property Theme() As Theme
        Get
            For Each t In m_Themes
                If t.Name = My.Settings.Theme Then
                    Return t
                End If
            Next
            Return m_DefaultTheme
        End Get
    End Property

    Public Shared PreviewColour As Color
    Public Shared ActiveColour As Color

    Public Shared NormalColour As Color = Color.FromArgb(26, 60, 117)

    ''' <summary>
    ''' Charcoal8 is added last and becomes the default, and the preview and active colours are read
    ''' from settings only once, when the type is first used.
    ''' </summary>
    Shared Sub New()
        Dim t As Theme
        'Blue
        t = New Theme("Blue", Color.SteelBlue, Color.DodgerBlue, Color.FromArgb(26, 60, 117), Color.FromArgb(40, 81, 155), Color.FromArgb(26, 60, 117), False)
        m_Themes.Add(t)

        t = New Theme("Charcoal7", Color.FromArgb(30, 35, 40), Color.FromArgb(30, 35, 40), Color.FromArgb(10, 15, 20), Color.FromArgb(30, 35, 40), Color.FromArgb(10, 15, 20), False)
        m_Themes.Add(t)

        t = New Theme("Charcoal8", Color.FromArgb(30, 35, 40), Color.FromArgb(64, 75, 86), Color.FromArgb(41, 48, 56), Color.FromArgb(30, 35, 40), Color.FromArgb(10, 15, 20), True)
        m_Themes.Add(t)
        m_DefaultTheme = t

        PreviewColour = My.Settings.PreviewColour
        ActiveColour = My.Settings.ActiveColour
    End Sub

    ''' <summary>
    ''' Matches exact runtime types, so subclasses other than UIButton are skipped, yet it still
    ''' recurses into every child.
    ''' </summary>
    Private Shared Sub _GetAllThemeControls(ByVal l As List(Of Control), ByVal parent As Control)
        Dim ctrl As Control
        For Each ctrl In parent.Controls
            If ctrl IsNot Nothing Then
                If ctrl.[GetType]().Equals(GetType(UIButton)) Or ctrl.[GetType]().Equals(GetType(Panel)) Or ctrl.[GetType]().Equals(GetType(TableLayoutPanel)) Or ctrl.[GetType]().Equals(GetType(SplitContainer)) Or ctrl.[GetType]().Equals(GetType(Button)) Or ctrl.[GetType]().Equals(GetType(TextBox)) Or ctrl.[GetType]().Equals(GetType(ToolStrip)) Then
                    l.Add(ctrl)
                End If
                _GetAllThemeControls(l, ctrl)
            End If
        Next
    End Sub

    Shared Sub SetupForm(ByVal frm As Form)
        For Each t In m_Themes
            ' Only the form's light background is swapped, and any other form colour is kept.
            If frm.BackColor = t.LightBackground Then
                frm.BackColor = Theme.LightBackground
                Exit For
            End If
        Next


        Dim list As New List(Of Control)()
        _GetAllThemeControls(list, frm)

        For Each c In list
            If TypeOf c Is Panel Or TypeOf c Is TableLayoutPanel Or TypeOf c Is SplitContainer Or TypeOf c Is TextBox Then
                ' Themes are tried in list order, light before dark, so a panel of (10,15,20)
                ' first matches Charcoal7's dark background and takes the current theme's dark
                ' one.
                For Each t In m_Themes
                    If c.BackColor = t.LightBackground Then
                        c.BackColor = Theme.LightBackground
                        Exit For
                    ElseIf c.BackColor = t.DarkBackground Then
                        c.BackColor = Theme.DarkBackground
                        Exit For
                    End If

                Next
            ElseIf TypeOf c Is Button Then
                ' UIButton also passes the Button test, so it takes the theme's light colour and
                ' its setter recomputes the border and hover colours. Buttons whose parent is
                ' white, window, control or transparent keep their colours.
                If c.Parent Is Nothing OrElse c.Parent.BackColor <> Color.White And c.Parent.BackColor <> SystemColors.Window And c.Parent.BackColor <> SystemColors.Control And c.Parent.BackColor <> Color.Transparent Then
                    c.BackColor = Theme.Light
                    c.ForeColor = Color.White
                End If
            ElseIf TypeOf c Is ToolStrip Then
                c.BackColor = Theme.LightBackground
            End If
        Next

    End Sub

    Shared Function GetTheme()
        Return My.Settings.Theme

    End Function

    Shared Sub FillTheme(ByVal cbo As ComboBox, ByVal selected As String)
        cbo.Items.Clear()
        For Each t In m_Themes
            cbo.Items.Add(t.Name)
            If selected = t.Name Then cbo.SelectedItem = t.Name

        Next

        ' When selected matches no theme, this falls back to the default theme's name.
        If cbo.SelectedIndex < 0 Then cbo.SelectedItem = m_DefaultTheme.Name
    End Sub
End Class
