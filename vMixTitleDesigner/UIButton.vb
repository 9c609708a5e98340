' A flat, white-text button that paints its own caption and border over the base button's
' background. OnPaint first lets the base class draw while Text reports an empty string, then
' outlines the client area and draws the caption. When ExtraText is set, the caption is split into
' two lines. The background colour drives the border, hover and pressed colours through
' UIFramework.Brighten. The classes in the Extra Properties region are wrappers created anew on
' each access; they forward a few members to the owning button and discard the rest.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Design

Friend Class UIButton : Inherits Button

    ''' <summary>
    ''' This is true only while the base class paints, so the Text getter hides the caption from it
    ''' and the text is not drawn twice.
    ''' </summary>
    Private m_Painting As Boolean = False

    ''' <summary>
    ''' Factor for the border, hover and pressed colours. With the default grey (64,75,86), 1.5
    ''' gives (96,112,129), because CInt rounds 112.5 to even.
    ''' </summary>
    Protected m_Multiplier As Single = 1.5
    Protected m_BorderColor As Color
    Private m_ExtraText As String

    Public Sub New()
        MyBase.FlatStyle = Windows.Forms.FlatStyle.Flat
        MyBase.ForeColor = Color.White
        Me.FlatAppearance.BorderSize = 0
        SetColor(Color.FromArgb(64, 75, 86))
    End Sub

    ''' <summary>
    ''' Both the constructor and the BackColor setter go through here, so the border, hover and
    ''' pressed colours stay in step with the background.
    ''' </summary>
    Protected Overridable Sub SetColor(ByVal c As Color)
        MyBase.BackColor = c
        m_BorderColor = UIFramework.Brighten(c, m_Multiplier)

        Me.FlatAppearance.MouseOverBackColor = UIFramework.Brighten(c, m_Multiplier)
        Me.FlatAppearance.MouseDownBackColor = UIFramework.Brighten(c, m_Multiplier)
    End Sub

    ''' <summary>
    ''' Assigned values are ignored, so the flat style fixed in the constructor stays.
    ''' </summary>
    Shadows Property FlatStyle As FlatStyle
        Get
            Return MyBase.FlatStyle
        End Get
        Set(ByVal value As FlatStyle)

        End Set
    End Property

    Public Overrides Property BackColor As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal c As Color)
            SetColor(c)
        End Set
    End Property

    ''' <summary>
    ''' Assigned values are ignored, and DrawText paints text white whatever this returns.
    ''' </summary>
    Public Overrides Property ForeColor As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal c As Color)
        End Set
    End Property

    Property PaletteMode As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    ''' <summary>
    ''' Each read returns a new wrapper bound to this button, and the wrapper holds no state of its
    ''' own.
    ''' </summary>
    ReadOnly Property Values As UIButtonValues
        Get
            Return New UIButtonValues(Me)
        End Get
    End Property

    ReadOnly Property StateCommon As UIButtonState
        Get
            Return New UIButtonState(Me)
        End Get
    End Property

    Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        DrawBorderAndBackground(pevent)

        ' Without extra text the caption fills the client area. Otherwise the top half holds the
        ' caption and the bottom half holds a smaller second line.
        If String.IsNullOrEmpty(m_ExtraText) Then
            DrawText(pevent.Graphics, Me.ClientRectangle)
        Else
            Dim r As Rectangle = Me.ClientRectangle
            ' A button 30 pixels high gives two halves of 15 pixels, with the second starting at Y
            ' = 15.
            r.Height /= 2
            DrawText(pevent.Graphics, r)
            r.Y += r.Height
            Using f As New Font(FontFamily.GenericSansSerif, 8.25, FontStyle.Regular)
                DrawText(pevent.Graphics, r, f, m_ExtraText, True, Me.TextAlign)
            End Using
        End If
    End Sub

    Protected Sub DrawBorderAndBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        ' The flag must wrap exactly the base call, because the Text getter checks it to return an
        ' empty caption only during base painting.
        m_Painting = True
        MyBase.OnPaint(pevent)
        m_Painting = False

        Using p As New Pen(m_BorderColor)
            Dim r As Rectangle = Me.ClientRectangle
            ' DrawRectangle covers width plus one pixels, so shrinking by one keeps the outline
            ' inside: a 100×30 button is outlined from 0,0 to 99,29.
            r.Width -= 1
            r.Height -= 1
            pevent.Graphics.DrawRectangle(p, r)
        End Using
    End Sub

    ''' <summary>
    ''' This is called outside the base paint, so Text returns the real caption here.
    ''' </summary>
    Protected Overridable Sub DrawText(ByVal g As Graphics, ByVal c As Rectangle)
        DrawText(g, c, Me.Font, Me.Text, True, Me.TextAlign)
    End Sub

    ''' <summary>
    ''' The clearType flag picks antialiased or one-bit grid-fitted text. The compatible-rendering
    ''' setting picks GDI+ DrawString or GDI TextRenderer, and both paths map ContentAlignment onto
    ''' separate horizontal and vertical settings, with the right and top variants falling to Case
    ''' Else.
    ''' </summary>
    Protected Sub DrawText(ByVal g As Graphics, ByVal c As Rectangle, ByVal f As Font, ByVal value As String, ByVal clearType As Boolean, ByVal align As ContentAlignment)
        If clearType Then
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Else
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
        End If

        If (Me.UseCompatibleTextRendering) Then
            Using sf As New StringFormat
                Select Case align
                    Case ContentAlignment.BottomCenter, ContentAlignment.MiddleCenter, ContentAlignment.TopCenter
                        sf.Alignment = StringAlignment.Center
                    Case ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft
                        sf.Alignment = StringAlignment.Near
                    Case Else
                        sf.Alignment = StringAlignment.Far
                End Select

                Select Case align
                    Case ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft, ContentAlignment.MiddleRight
                        sf.LineAlignment = StringAlignment.Center
                    Case ContentAlignment.BottomCenter, ContentAlignment.BottomLeft, ContentAlignment.BottomRight
                        sf.LineAlignment = StringAlignment.Far
                    Case Else
                        sf.LineAlignment = StringAlignment.Near
                End Select


                g.DrawString(value, f, Brushes.White, New RectangleF(c.X, c.Y, c.Width, c.Height), sf)
            End Using
        Else
            Dim flags As TextFormatFlags = TextFormatFlags.Default
            Select Case align
                Case ContentAlignment.BottomCenter, ContentAlignment.MiddleCenter, ContentAlignment.TopCenter
                    flags = flags Or TextFormatFlags.HorizontalCenter
                Case ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft
                    flags = flags Or TextFormatFlags.Left
                Case Else
                    flags = flags Or TextFormatFlags.Right
            End Select

            Select Case align
                Case ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft, ContentAlignment.MiddleRight
                    flags = flags Or TextFormatFlags.VerticalCenter
                Case ContentAlignment.BottomCenter, ContentAlignment.BottomLeft, ContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Bottom
                Case Else
                    flags = flags Or TextFormatFlags.Top
            End Select

            ' Only the TextRenderer path makes room for an image: a 200-pixel-wide area with an
            ' image becomes X + 32 and 168 wide.
            If (Me.Image IsNot Nothing) Then
                ' Push text to the right 32 pixels
                c.X += 32
                c.Width -= 32
            End If

            TextRenderer.DrawText(g, value, f, c, Color.White, flags)
        End If
    End Sub

    Overrides Property Text As String
        Get
            ' Returns an empty string only during base painting, so every other reader, including
            ' DrawText, gets the stored text.
            If m_Painting Then
                Return ""
            End If

            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property

    Property ExtraText As String
        Get
            Return m_ExtraText
        End Get
        Set(ByVal value As String)
            ' Invalidate schedules a repaint, so the second line shows the new value.
            m_ExtraText = value
            Me.Invalidate()
        End Set
    End Property

End Class


#Region "Extra Properties"

Friend Class UIButtonProperty

    Protected m_Button As UIButton

    Public Sub New(ByVal b As UIButton)
        m_Button = b
    End Sub

End Class

Friend Class UIButtonValues : Inherits UIButtonProperty
    Public Sub New(ByVal b As UIButton)
        MyBase.New(b)
    End Sub

    Property Text As String
        Get
            Return m_Button.Text
        End Get
        Set(ByVal value As String)
            m_Button.Text = value
        End Set
    End Property

    Property ExtraText As String
        Get
            Return m_Button.ExtraText
        End Get
        Set(ByVal value As String)
            m_Button.ExtraText = value
        End Set
    End Property

    Property Image As Image
        Get
            Return m_Button.Image
        End Get
        Set(ByVal value As Image)
            m_Button.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Description and Heading always read empty and drop any assigned value.
    ''' </summary>
    Property Description As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    Property Heading As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)

        End Set
    End Property
End Class

Friend Class UIButtonState : Inherits UIButtonProperty
    Public Sub New(ByVal b As UIButton)
        MyBase.New(b)
    End Sub

    ReadOnly Property Content As UIButtonContent
        Get
            Return New UIButtonContent(m_Button)
        End Get
    End Property

    ReadOnly Property Back As UIButtonValues
        Get
            Return New UIButtonValues(m_Button)
        End Get
    End Property
End Class

Friend Class UIButtonContent : Inherits UIButtonProperty
    Public Sub New(ByVal b As UIButton)
        MyBase.New(b)
    End Sub

    ReadOnly Property ShortText As UIButtonShortText
        Get
            Return New UIButtonShortText(m_Button)
        End Get
    End Property
End Class

Friend Class UIButtonShortText : Inherits UIButtonProperty
    Public Sub New(ByVal b As UIButton)
        MyBase.New(b)
    End Sub

    Property Font As Font
        Get
            Return m_Button.Font
        End Get
        Set(ByVal value As Font)
            m_Button.Font = value
        End Set
    End Property

    ''' <summary>
    ''' This always reads 0, and assigned values are dropped.
    ''' </summary>
    Property Trim As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property
End Class

#End Region
