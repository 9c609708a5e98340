Option Strict On
Option Explicit On

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

''' <summary>
''' The design surface of one title, shown in an ElementHost. The title is a Grid whose children are
''' placed by their Margin. Each child has a transparent stand-in (its designer) on an InkCanvas laid
''' over the title, which is what the user selects, moves and resizes; a designer's Tag holds its
''' title element. Only the title Grid is saved.
''' </summary>
Class DesignCanvas
    Public Event SelectionChanged(ByVal sender As Object, ByVal e As SelectionEventArgs)
    Public Event SelectionMoved(ByVal sender As Object, ByVal e As SelectionEventArgs)

    Private Const GRID_SIZE As Double = 32

    Private m_Host As System.Windows.Forms.Integration.ElementHost
    Private WithEvents m_Grid As System.Windows.Forms.PropertyGrid
    Private m_Root As Grid
    Private m_Surface As Grid
    Private m_Title As Grid
    Private m_GridLines As Shapes.Rectangle
    Private m_Background As Controls.Image
    Private m_EditCanvas As Canvas
    Private WithEvents m_Ink As InkCanvas
    Private WithEvents m_TextEditor As DesignText
    Private m_Designers As New Dictionary(Of FrameworkElement, FrameworkElement)
    Private m_Selected As FrameworkElement
    Private m_Filename As String
    Private m_BackgroundImage As String
    Private m_Changed As Boolean
    Private m_GridInverted As Boolean

    Private Sub New(ByVal host As System.Windows.Forms.Integration.ElementHost, ByVal grid As System.Windows.Forms.PropertyGrid)
        Me.m_Host = host
        Me.m_Grid = grid
    End Sub

    ''' <summary>
    ''' A blank title of the given size.
    ''' </summary>
    Public Sub New(ByVal host As System.Windows.Forms.Integration.ElementHost, ByVal grid As System.Windows.Forms.PropertyGrid, ByVal sz As System.Drawing.Size)
        Me.New(host, grid)
        Me.m_Title = New Grid()
        Me.m_Title.Width = sz.Width
        Me.m_Title.Height = sz.Height
        _Build()
    End Sub

    ''' <summary>
    ''' A title loaded from a XAML file. Its root must be a Grid with a fixed Width and Height.
    ''' </summary>
    Public Sub New(ByVal host As System.Windows.Forms.Integration.ElementHost, ByVal grid As System.Windows.Forms.PropertyGrid, ByVal file As String)
        Me.New(host, grid)
        Using s As New IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.Read)
            Me.m_Title = CType(Markup.XamlReader.Load(s), Grid)
        End Using
        If Double.IsNaN(m_Title.Width) Or Double.IsNaN(m_Title.Height) Then Throw New DesignException("The title has no size")
        Me.m_Filename = file
        _Build()
    End Sub

    ''' <summary>
    ''' Layers, back to front: the grid, the background image, the title, and a Canvas holding the
    ''' InkCanvas and the text editor. All of them are the title's size and scale together.
    ''' </summary>
    Private Sub _Build()
        m_Surface = New Grid()
        m_Surface.Width = m_Title.Width
        m_Surface.Height = m_Title.Height
        m_Surface.ClipToBounds = True
        m_Surface.HorizontalAlignment = Windows.HorizontalAlignment.Center
        m_Surface.VerticalAlignment = Windows.VerticalAlignment.Center

        m_GridLines = New Shapes.Rectangle()
        m_GridLines.IsHitTestVisible = False
        m_Surface.Children.Add(m_GridLines)
        _UpdateGrid()

        m_Background = New Controls.Image()
        m_Background.Stretch = Stretch.Fill
        m_Background.IsHitTestVisible = False
        m_Surface.Children.Add(m_Background)

        m_Surface.Children.Add(m_Title)

        m_EditCanvas = New Canvas()
        m_Ink = New InkCanvas()
        m_Ink.Width = m_Title.Width
        m_Ink.Height = m_Title.Height
        m_Ink.Background = Media.Brushes.Transparent
        m_Ink.EditingMode = InkCanvasEditingMode.Select
        m_Ink.EditingModeInverted = InkCanvasEditingMode.Select
        m_EditCanvas.Children.Add(m_Ink)
        m_TextEditor = New DesignText(m_EditCanvas)
        m_Surface.Children.Add(m_EditCanvas)

        For Each child As FrameworkElement In m_Title.Children
            _AddDesigner(child)
        Next

        m_Root = New Grid()
        m_Root.Background = New SolidColorBrush(Media.Color.FromRgb(64, 64, 64))
        m_Root.Children.Add(m_Surface)
        m_Host.Child = m_Root
        m_Grid.SelectedObject = Nothing
        Scale()
    End Sub

    Public ReadOnly Property Filename() As String
        Get
            Return m_Filename
        End Get
    End Property

    Public ReadOnly Property Changed() As Boolean
        Get
            Return m_Changed
        End Get
    End Property

    Public ReadOnly Property Size() As System.Drawing.Size
        Get
            Return New System.Drawing.Size(CInt(m_Title.Width), CInt(m_Title.Height))
        End Get
    End Property

    ''' <summary>
    ''' The title size in host pixels at the screen's DPI.
    ''' </summary>
    Public ReadOnly Property SizeDPI() As System.Drawing.Point
        Get
            Return New System.Drawing.Point(DPIHelper.ScaleWidth(Size.Width), DPIHelper.ScaleHeight(Size.Height))
        End Get
    End Property

    ''' <summary>
    ''' Fits the title into the host's current size, keeping its aspect ratio.
    ''' </summary>
    Public Sub Scale()
        Dim sz As System.Drawing.Point = SizeDPI
        If sz.X > 0 AndAlso sz.Y > 0 AndAlso m_Host.Width > 0 AndAlso m_Host.Height > 0 Then
            Dim f As Double = Math.Min(m_Host.Width / sz.X, m_Host.Height / sz.Y)
            m_Surface.LayoutTransform = New ScaleTransform(f, f)
        End If
    End Sub

    Public Sub Save(ByVal file As String)
        IO.File.WriteAllText(file, XAMLExport.ToXML(m_Title))
        m_Filename = file
        m_Changed = False
    End Sub

    ''' <summary>
    ''' A picture shown behind the title while designing. It is not part of the title and is not
    ''' saved.
    ''' </summary>
    Public Property BackgroundImage() As String
        Get
            Return m_BackgroundImage
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                m_Background.Source = Nothing
            Else
                m_Background.Source = New BitmapImage(New Uri(value))
            End If
            m_BackgroundImage = value
        End Set
    End Property

    Public Sub InvertGrid()
        m_GridInverted = Not m_GridInverted
        _UpdateGrid()
    End Sub

    ''' <summary>
    ''' Fills the title's empty area with squares of GRID_SIZE: grey lines on black, or on white
    ''' when inverted.
    ''' </summary>
    Private Sub _UpdateGrid()
        Dim back As Media.Color = Media.Colors.Black
        Dim line As Media.Color = Media.Color.FromRgb(48, 48, 48)
        If m_GridInverted Then back = Media.Colors.White : line = Media.Color.FromRgb(208, 208, 208)
        Dim tile As New GeometryDrawing(New SolidColorBrush(back), New Media.Pen(New SolidColorBrush(line), 1), New RectangleGeometry(New Rect(0, 0, GRID_SIZE, GRID_SIZE)))
        Dim b As New DrawingBrush(tile)
        b.TileMode = TileMode.Tile
        b.Viewport = New Rect(0, 0, GRID_SIZE, GRID_SIZE)
        b.ViewportUnits = BrushMappingMode.Absolute
        m_GridLines.Fill = b
    End Sub

    Public Sub AddText()
        Dim t As New valdaTix.TextBlockDesign()
        t.Width = m_Title.Width / 2
        _AddElement(t, "Text", m_Title.Width / 4, m_Title.Height / 4)
    End Sub

    ''' <summary>
    ''' The image is added at its own pixel size in the top left corner.
    ''' </summary>
    Public Sub AddImage(ByVal file As String)
        Dim bmp As New BitmapImage(New Uri(file))
        Dim img As New Controls.Image()
        img.Source = bmp
        img.Width = bmp.PixelWidth
        img.Height = bmp.PixelHeight
        _AddElement(img, "Image", 0, 0)
    End Sub

    Private Sub _AddElement(ByVal el As FrameworkElement, ByVal prefix As String, ByVal x As Double, ByVal y As Double)
        Dim names As New List(Of String)
        For Each child As FrameworkElement In m_Title.Children
            names.Add(child.Name)
        Next
        Dim n As Integer = 1
        While names.Contains(prefix & n)
            n += 1
        End While
        el.Name = prefix & n
        el.HorizontalAlignment = Windows.HorizontalAlignment.Left
        el.VerticalAlignment = Windows.VerticalAlignment.Top
        el.Margin = New Thickness(x, y, 0, 0)
        m_Title.Children.Add(el)
        _AddDesigner(el)
        m_Changed = True
        SelectObject(el)
    End Sub

    Private Sub _AddDesigner(ByVal el As FrameworkElement)
        Dim d As New Shapes.Rectangle()
        d.Fill = Media.Brushes.Transparent
        d.Stroke = Media.Brushes.Gray
        d.StrokeDashArray = New DoubleCollection(New Double() {4, 4})
        d.Tag = el
        m_Designers(el) = d
        m_Ink.Children.Add(d)
        _SyncDesigner(el)
        AddHandler el.SizeChanged, AddressOf _Element_SizeChanged
    End Sub

    ''' <summary>
    ''' Puts an element's designer over it again, after the element was moved, sized or reordered.
    ''' </summary>
    Private Sub _SyncDesigner(ByVal el As FrameworkElement)
        Dim d As FrameworkElement = m_Designers(el)
        InkCanvas.SetLeft(d, el.Margin.Left)
        InkCanvas.SetTop(d, el.Margin.Top)
        d.Width = _Length(el.Width, el.ActualWidth)
        d.Height = _Length(el.Height, el.ActualHeight)
        Controls.Panel.SetZIndex(d, Controls.Panel.GetZIndex(el))
        m_TextEditor.Move()
    End Sub

    Private Sub _Element_SizeChanged(ByVal sender As Object, ByVal e As Windows.SizeChangedEventArgs)
        _SyncDesigner(CType(sender, FrameworkElement))
    End Sub

    ''' <summary>
    ''' An Auto (NaN) length reads as the laid-out one.
    ''' </summary>
    Private Function _Length(ByVal value As Double, ByVal actual As Double) As Double
        If Double.IsNaN(value) Then Return actual
        Return value
    End Function

    Private Function _GetRectangle(ByVal el As FrameworkElement) As System.Drawing.Rectangle
        If el Is Nothing Then Return System.Drawing.Rectangle.Empty
        Return New System.Drawing.Rectangle(CInt(el.Margin.Left), CInt(el.Margin.Top), CInt(_Length(el.Width, el.ActualWidth)), CInt(_Length(el.Height, el.ActualHeight)))
    End Function

    ''' <summary>
    ''' Lists "None" and then the title's elements, and selects the current one.
    ''' </summary>
    Public Sub FillObjects(ByVal cbo As System.Windows.Forms.ComboBox)
        cbo.Items.Clear()
        cbo.DisplayMember = "Name"
        cbo.Items.Add(New DesignNullObject())
        For Each child As FrameworkElement In m_Title.Children
            cbo.Items.Add(child)
        Next
        If m_Selected Is Nothing Then cbo.SelectedIndex = 0 Else cbo.SelectedItem = m_Selected
    End Sub

    Public Sub SelectObject(ByVal el As FrameworkElement)
        If el Is m_Selected Then Return
        If el Is Nothing Then
            m_Ink.Select(New UIElement() {})
        Else
            m_Ink.Select(New UIElement() {m_Designers(el)})
        End If
        ' InkCanvas raises SelectionChanged only when its selection really changes.
        If el IsNot m_Selected Then _SetSelected(el)
    End Sub

    Private Sub _SetSelected(ByVal el As FrameworkElement)
        m_TextEditor.Deactivate()
        m_Selected = el
        m_Grid.SelectedObject = _GetProperties(el)
        RaiseEvent SelectionChanged(Me, New SelectionEventArgs(_GetRectangle(el)))
    End Sub

    ''' <summary>
    ''' The property set for an element's type; text and images get their own.
    ''' </summary>
    Private Function _GetProperties(ByVal el As FrameworkElement) As DesignProperties
        If el Is Nothing Then Return Nothing
        If TypeOf el Is valdaTix.TextBlockDesign Then Return New DesignPropertiesForTextBlockDesign(el, Me)
        If TypeOf el Is Controls.Image Then Return New DesignPropertiesWithImage(el, Me)
        Return New DesignProperties(el, Me)
    End Function

    ''' <summary>
    ''' Only a single selected designer selects its element; a lasso of several selects none.
    ''' </summary>
    Private Sub m_Ink_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_Ink.SelectionChanged
        Dim selected As System.Collections.ObjectModel.ReadOnlyCollection(Of UIElement) = m_Ink.GetSelectedElements()
        Dim el As FrameworkElement = Nothing
        If selected.Count = 1 Then el = CType(CType(selected(0), FrameworkElement).Tag, FrameworkElement)
        If el IsNot m_Selected Then _SetSelected(el)
    End Sub

    Private Sub m_Ink_SelectionMoved(ByVal sender As Object, ByVal e As EventArgs) Handles m_Ink.SelectionMoved
        _ApplyDesigners(False)
    End Sub

    Private Sub m_Ink_SelectionResized(ByVal sender As Object, ByVal e As EventArgs) Handles m_Ink.SelectionResized
        _ApplyDesigners(True)
    End Sub

    ''' <summary>
    ''' Copies the position, and with resize the size, of the selected designers to their elements.
    ''' </summary>
    Private Sub _ApplyDesigners(ByVal resize As Boolean)
        For Each d As FrameworkElement In m_Ink.GetSelectedElements()
            Dim el As FrameworkElement = CType(d.Tag, FrameworkElement)
            el.Margin = New Thickness(InkCanvas.GetLeft(d), InkCanvas.GetTop(d), 0, 0)
            If resize Then
                el.Width = d.Width
                el.Height = d.Height
            End If
        Next
        m_Changed = True
        m_TextEditor.Move()
        m_Grid.Refresh()
        RaiseEvent SelectionMoved(Me, New SelectionEventArgs(_GetRectangle(m_Selected)))
    End Sub

    ''' <summary>
    ''' A double click on the selected text element opens the in-place editor over it. Any other
    ''' click on the canvas closes it.
    ''' </summary>
    Private Sub m_Ink_PreviewMouseLeftButtonDown(ByVal sender As Object, ByVal e As Input.MouseButtonEventArgs) Handles m_Ink.PreviewMouseLeftButtonDown
        If e.ClickCount = 2 AndAlso m_Selected IsNot Nothing Then
            m_TextEditor.Activate(m_Designers(m_Selected))
            For Each child As UIElement In m_EditCanvas.Children
                If TypeOf child Is Controls.TextBox Then child.Focus()
            Next
            e.Handled = True
        Else
            m_TextEditor.Deactivate()
        End If
    End Sub

    Private Sub m_TextEditor_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_TextEditor.TextChanged
        m_Changed = True
    End Sub

    ''' <summary>
    ''' An edit in the grid may have moved, sized, renamed or reordered the element. The grid is
    ''' shared with any earlier canvas, so only the one on show answers.
    ''' </summary>
    Private Sub m_Grid_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles m_Grid.PropertyValueChanged
        If m_Host.Child Is m_Root AndAlso m_Selected IsNot Nothing Then
            _SyncDesigner(m_Selected)
            m_Changed = True
            RaiseEvent SelectionChanged(Me, New SelectionEventArgs(_GetRectangle(m_Selected)))
        End If
    End Sub

    Public Function GetObjectPosition(ByVal el As FrameworkElement) As System.Drawing.PointF
        Return New System.Drawing.PointF(CSng(el.Margin.Left), CSng(el.Margin.Top))
    End Function

    Public Sub SetObjectPosition(ByVal el As FrameworkElement, ByVal p As System.Drawing.PointF)
        el.Margin = New Thickness(p.X, p.Y, 0, 0)
        _SyncDesigner(el)
    End Sub

    Public Sub SetObjectZIndex(ByVal el As FrameworkElement, ByVal z As Integer)
        Controls.Panel.SetZIndex(m_Designers(el), z)
    End Sub

    Public Sub RefreshGrid()
        m_Grid.Refresh()
    End Sub

    Public Sub RefreshTextEditor()
        m_TextEditor.Change()
    End Sub

End Class
