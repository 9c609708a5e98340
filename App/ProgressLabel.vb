''' <summary>
''' A Label that paints a filled bar behind its text, covering the fraction of its width set by
''' Progress (0 to 1). The bar's brush is derived from BackColor through ColorScaler.RelativeAdd and
''' is rebuilt whenever BackColor is set. Drawing happens in OnPaintBackground, so the label's text
''' is painted over the bar.
''' </summary>
Friend Class ProgressLabel
    Inherits Label

    Private _progress As Single
    Private _fillBrush As SolidBrush

    Public Sub New()
        DoubleBuffered = True
        UpdateBrush()
    End Sub

    Public Property Progress() As Single
        Get
            Return _progress
        End Get
        Set(ByVal Value As Single)
            ' Out-of-range values are clamped to 0..1, so 1.7 becomes 1 and -0.2 becomes 0.
            If Value > 1 Then
                Value = 1
            End If
            If Value < 0 Then
                Value = 0
            End If
            ' Repaint only when the clamped value actually changes.
            If Not Value = _progress Then
                _progress = Value
                Invalidate()
            End If
        End Set
    End Property

    Private Sub UpdateBrush()
        ' The old brush is disposed before being replaced, so repeated BackColor changes do not
        ' pile up undisposed brushes.
        If _fillBrush IsNot Nothing Then
            _fillBrush.Dispose()
        End If
        _fillBrush = New SolidBrush(ColorScaler.RelativeAdd(BackColor, 1.5))
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _fillBrush IsNot Nothing Then
            _fillBrush.Dispose()
            _fillBrush = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
            UpdateBrush()
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
        MyBase.OnPaintBackground(pevent)

        ' With a width of 200 and progress 0.25, the bar is 50 pixels wide from the left edge;
        ' CInt rounds, and a width of 0 skips the fill.
        Dim v As Integer = CInt(ClientSize.Width * _progress)
        If v > 0 Then
            Dim s As Rectangle = ClientRectangle
            s.Width = v
            pevent.Graphics.FillRectangle(_fillBrush, s)
        End If


    End Sub

End Class
