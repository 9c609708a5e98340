' Draws a string as vector geometry, filled with one brush and outlined with another. A change to
' any styling property calls CreateText, which lays the text out with FormattedText and caches two
' geometries that OnRender paints. Text holding a {0:...} placeholder is formatted against the
' current time through TitleFormatter. A one-second timer keeps rebuilding it until the
' placeholder is removed or the element unloads. CreateText also writes Height back from the
' laid-out lines.
Imports System.Windows, System.Windows.Media, System.Windows.Media.Imaging

Public Class TextBlockDesign
    Inherits FrameworkElement

    ''' <summary>
    ''' Set by CreateText and only read by OnRender: the glyph outlines and the outlines of the line
    ''' boxes, both Nothing until the first build.
    ''' </summary>
    Dim _textGeometry, _textHighLightGeometry As Geometry

    ''' <summary>
    ''' Runs only while the text holds a placeholder; each tick rebuilds and redraws so the shown
    ''' time advances.
    ''' </summary>
    Private WithEvents _timer As New Threading.DispatcherTimer(Threading.DispatcherPriority.Render)
    Private _formatter As New TitleFormatter

    ''' <summary>
    ''' Every property below uses AffectsRender plus OnOutlineTextInvalidated, so a change rebuilds
    ''' the geometry and schedules OnRender; none is registered as inheritable, so values set on a
    ''' parent element do not flow into this one.
    ''' </summary>
    Public Shared ReadOnly FontWeightProperty As DependencyProperty = _
   DependencyProperty.Register("FontWeight", GetType(FontWeight), _
   GetType(TextBlockDesign), New FrameworkPropertyMetadata(FontWeights.Normal, _
   FrameworkPropertyMetadataOptions.AffectsRender, New PropertyChangedCallback(AddressOf OnOutlineTextInvalidated)))
    Public Shared ReadOnly FontFamilyProperty As DependencyProperty = _
    DependencyProperty.Register("FontFamily", GetType(FontFamily), _
    GetType(TextBlockDesign), New FrameworkPropertyMetadata(New FontFamily("Arial"), _
    FrameworkPropertyMetadataOptions.AffectsRender, New PropertyChangedCallback(AddressOf OnOutlineTextInvalidated)))
    Public Shared ReadOnly FontStyleProperty As DependencyProperty = _
   DependencyProperty.Register("FontStyle", GetType(FontStyle), _
   GetType(TextBlockDesign), New FrameworkPropertyMetadata(FontStyles.Normal, _
   FrameworkPropertyMetadataOptions.AffectsRender, New PropertyChangedCallback(AddressOf OnOutlineTextInvalidated)))
    Public Shared ReadOnly TextDecorationsProperty As DependencyProperty = _
    DependencyProperty.Register("TextDecorations", GetType(TextDecorationCollection), _
    GetType(TextBlockDesign), New FrameworkPropertyMetadata(Nothing, _
    FrameworkPropertyMetadataOptions.AffectsRender, New PropertyChangedCallback(AddressOf OnOutlineTextInvalidated)))
    Public Shared ReadOnly FillProperty As DependencyProperty = _
        DependencyProperty.Register("Fill", GetType(Brush), _
        GetType(TextBlockDesign), New FrameworkPropertyMetadata(New SolidColorBrush(Colors.Black), _
        FrameworkPropertyMetadataOptions.AffectsRender, New PropertyChangedCallback(AddressOf OnOutlineTextInvalidated)))
    Public Shared ReadOnly FontSizeProperty As DependencyProperty = _
        DependencyProperty.Register("FontSize", GetType(Double), _
        GetType(TextBlockDesign), New FrameworkPropertyMetadata(48.0, _
        FrameworkPropertyMetadataOptions.AffectsRender, New PropertyChangedCallback(AddressOf OnOutlineTextInvalidated)))
    Public Shared ReadOnly HighlightProperty As DependencyProperty =
        DependencyProperty.Register("Highlight", GetType(Boolean),
        GetType(TextBlockDesign), New FrameworkPropertyMetadata(False,
        FrameworkPropertyMetadataOptions.AffectsRender, New PropertyChangedCallback(AddressOf OnOutlineTextInvalidated)))
    Public Shared ReadOnly StrokeProperty As DependencyProperty =
        DependencyProperty.Register("Stroke", GetType(Brush),
        GetType(TextBlockDesign), New FrameworkPropertyMetadata(New SolidColorBrush(Colors.Teal),
        FrameworkPropertyMetadataOptions.AffectsRender, New PropertyChangedCallback(AddressOf OnOutlineTextInvalidated)))
    Public Shared ReadOnly TextAlignmentProperty As DependencyProperty =
        DependencyProperty.Register("TextAlignment", GetType(TextAlignment),
        GetType(TextBlockDesign), New FrameworkPropertyMetadata(TextAlignment.Left,
        FrameworkPropertyMetadataOptions.AffectsRender, New PropertyChangedCallback(AddressOf OnOutlineTextInvalidated)))
    ''' <summary>
    ''' Widened to Double for the Pen; the default 0 gives a zero-width pen, so by default only the
    ''' fill shows.
    ''' </summary>
    Public Shared ReadOnly StrokeThicknessProperty As DependencyProperty =
        DependencyProperty.Register("StrokeThickness", GetType(UInt16),
        GetType(TextBlockDesign), New FrameworkPropertyMetadata(CType(0, UInt16),
        FrameworkPropertyMetadataOptions.AffectsRender, New PropertyChangedCallback(AddressOf OnOutlineTextInvalidated)))
    ''' <summary>
    ''' A value such as Left {0:HH:mm:ss} switches CreateText into clock mode.
    ''' </summary>
    Public Shared ReadOnly TextProperty As DependencyProperty =
        DependencyProperty.Register("Text", GetType(String),
        GetType(TextBlockDesign), New FrameworkPropertyMetadata("Text",
        FrameworkPropertyMetadataOptions.AffectsRender, New PropertyChangedCallback(AddressOf OnOutlineTextInvalidated)))

 
    Private Shared Sub OnOutlineTextInvalidated(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        CType(d, TextBlockDesign).CreateText()
    End Sub

    Protected Overrides Sub OnPropertyChanged(ByVal e As DependencyPropertyChangedEventArgs)
        ' Width and Height have no callback here, so they are caught by name: Width is the
        ' wrapping limit, and a Height set from outside is replaced by the measured one once text
        ' is laid out.
        If e.Property.Name = "Width" Or e.Property.Name = "Height" Then
            CreateText()
        End If
        MyBase.OnPropertyChanged(e)
    End Sub

    Protected Overrides Sub OnRender(ByVal drawingContext As System.Windows.Media.DrawingContext)
        If _textGeometry IsNot Nothing Then
            drawingContext.DrawGeometry(Fill, New Pen(Stroke, CDbl(StrokeThickness)), _textGeometry)
        End If
        If _textHighLightGeometry IsNot Nothing Then
            ' The line boxes are only outlined, never filled; they are built even when Highlight
            ' is False, because CreateText needs them for Height.
            If Highlight Then
                drawingContext.DrawGeometry(Nothing, New Pen(Stroke, CDbl(StrokeThickness)), _textHighLightGeometry)
            End If
        End If
    End Sub

    Public Sub CreateText()
        ' A Nothing Text counts as empty, so it has no placeholder and the timer stops.
        Dim txt = If(Text, "")
        If txt.Contains("{0:") Then
            Try
                ' Now is argument 0 and TitleFormatter the provider; a malformed pattern throws,
                ' and the empty catch leaves txt as the raw text, placeholder included.
                txt = String.Format(_formatter, Text, Now)

            Catch ex As Exception

            End Try
            ' CreateText also runs on every Tick, so an already running timer is left untouched.
            If _timer.IsEnabled = False Then
                _timer.Interval = TimeSpan.FromSeconds(1)
                _timer.IsEnabled = True
            End If
        Else
            _timer.IsEnabled = False

        End If
        ' Culture and flow direction are fixed regardless of the machine; the Black brush never
        ' shows, since only the built geometry is drawn, with Fill.
        Dim _formattedText As New FormattedText(txt, Globalization.CultureInfo.GetCultureInfo("en-us"), _
                   FlowDirection.LeftToRight, _
                   New Typeface(FontFamily, _
                   FontStyle, _
                   FontWeight, FontStretches.Normal), _
                   FontSize, _
                   Brushes.Black)

        _formattedText.TextAlignment = TextAlignment
        _formattedText.SetTextDecorations(TextDecorations)
        ' Width is NaN until set and NaN > 0 is False, so an unsized element never wraps; with
        ' Width 200, lines wrap at 200 units.
        If Width > 0 Then
            _formattedText.MaxTextWidth = Width
        End If

        ' Build the geometry object that represents the text.
        _textGeometry = _formattedText.BuildGeometry(New Point(0, 0))
        _textHighLightGeometry = _formattedText.BuildHighlightGeometry(New Point(0, 0))
        If _textHighLightGeometry IsNot Nothing Then
            ' Setting Height reenters CreateText through OnPropertyChanged; that pass yields the
            ' same height, and an unchanged value raises no change, so the recursion stops there.
            Height = _textHighLightGeometry.Bounds.Height
        End If
    End Sub

    Public Property TextDecorations() As TextDecorationCollection
        Get
            Return GetValue(TextDecorationsProperty)
        End Get
        Set(ByVal value As TextDecorationCollection)
            SetValue(TextDecorationsProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' FontStyle is a structure, so the Nothing branch returns its default value, not a null.
    ''' </summary>
    Public Property FontStyle() As FontStyle
        Get
            Dim res = GetValue(FontStyleProperty)
            If res Is Nothing Then
                Return Nothing
            Else
                Return CType(res, System.Windows.FontStyle)
            End If
        End Get
        Set(ByVal value As FontStyle)
            SetValue(FontStyleProperty, value)
        End Set
    End Property

    Public Property FontWeight() As FontWeight
        Get
            Dim res = GetValue(FontWeightProperty)
            If res Is Nothing Then
                Return Nothing
            Else
                Return CType(res, FontWeight)
            End If
        End Get
        Set(ByVal value As FontWeight)
            SetValue(FontWeightProperty, value)
        End Set
    End Property


    Public Property FontFamily() As FontFamily
        Get
            Return GetValue(FontFamilyProperty)
        End Get
        Set(ByVal value As FontFamily)
            SetValue(FontFamilyProperty, value)
        End Set
    End Property

    Public Property Fill() As Brush
        Get
            Return CType(GetValue(FillProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(FillProperty, value)
        End Set
    End Property

    Public Property FontSize() As Double
        Get
            Return CType(GetValue(FontSizeProperty), Double)
        End Get
        Set(ByVal value As Double)
            SetValue(FontSizeProperty, value)
        End Set
    End Property
    Public Property Highlight() As Boolean
        Get
            Return CType(GetValue(HighlightProperty), Boolean)
        End Get
        Set(ByVal value As Boolean)
            SetValue(HighlightProperty, value)
        End Set
    End Property
    Public Property Stroke() As Brush
        Get
            Return CType(GetValue(StrokeProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(StrokeProperty, value)
        End Set
    End Property
    Public Property TextAlignment() As TextAlignment
        Get
            Return CType(GetValue(TextAlignmentProperty), TextAlignment)
        End Get
        Set(ByVal value As TextAlignment)
            SetValue(TextAlignmentProperty, value)
        End Set
    End Property
    Public Property StrokeThickness() As UInt16
        Get
            Return CType(GetValue(StrokeThicknessProperty), UInt16)
        End Get
        Set(ByVal value As UInt16)
            SetValue(StrokeThicknessProperty, value)
        End Set
    End Property
    Public Property Text() As String
        Get
            Return CType(GetValue(TextProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(TextProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Stops ticks while the element is off the visual tree; Loaded calls CreateText, which re-arms
    ''' the timer if a placeholder remains.
    ''' </summary>
    Private Sub TextBlockDesign_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        _timer.IsEnabled = False
    End Sub

    Private Sub TextBlockDesign_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        CreateText()
        InvalidateVisual()
    End Sub

    ''' <summary>
    ''' Forces a redraw because no property changed, so AffectsRender alone would not repaint the
    ''' new time.
    ''' </summary>
    Private Sub _timer_Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        CreateText()
        InvalidateVisual()
    End Sub
End Class
