' Font settings for TextBlockDesign elements: family, weight, size, style and alignment, each read
' from and written to the element. Family and size are chosen through custom drop-down editors.
' Weights and styles are translated by Select Case between WPF's FontWeights and FontStyles values
' and the DesignFontWeights and DesignFontStyles enumerations, with unlisted values falling to a
' default. Every setter ends by asking the canvas to refresh its text editor, so the in-place
' editor picks up the new font.
Option Strict On
Option Explicit On

Imports System.Windows

Class DesignPropertiesWithFont
    Inherits DesignPropertiesWithColor
    Public Sub New(ByVal element As System.Windows.FrameworkElement, ByVal canvas As DesignCanvas)
        MyBase.New(element, canvas)
    End Sub

    Private Function _PointsToPixels(ByVal points As Double) As Double
        Return points * (4.0 / 3.0)
    End Function

    <System.ComponentModel.Category("Font")> _
    <System.ComponentModel.Editor(GetType(FontFamilyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property FontName() As String
        Get
            Dim textBlock As valdaTix.TextBlockDesign = CType(m_Element, valdaTix.TextBlockDesign)
            ' WPFFontConverter.FindNearest is used in both directions. Here it turns the WPF
            ' family, weight and style into a System.Drawing family whose name is shown.
            Dim font As System.Drawing.FontFamily = WPFFontConverter.FindNearest(textBlock.FontFamily, textBlock.FontWeight, textBlock.FontStyle)
            Return font.Name
        End Get
        Set(ByVal value As String)
            Dim textBlock As valdaTix.TextBlockDesign = CType(m_Element, valdaTix.TextBlockDesign)
            ' Builds a System.Drawing family from the chosen name and keeps the current weight and
            ' style when finding the WPF family. An unknown name makes the FontFamily constructor
            ' throw before anything on the element changes.
            textBlock.FontFamily = WPFFontConverter.FindNearest(New System.Drawing.FontFamily(value), textBlock.FontWeight, textBlock.FontStyle)
            m_Canvas.RefreshTextEditor()
        End Set
    End Property

    <System.ComponentModel.Category("Font")> _
    Public Property FontWeight() As DesignFontWeights
        Get
            Dim textBlock As valdaTix.TextBlockDesign = CType(m_Element, valdaTix.TextBlockDesign)
            ' Several WPF weights share a value: Black and Heavy are both 900, and Normal and
            ' Regular are both 400. Select Case takes the first matching Case, so a weight set as
            ' Heavy reads back as Black, and one set as Regular reads back as Normal.
            Select Case textBlock.FontWeight
                Case FontWeights.Black
                    Return DesignFontWeights.Black
                Case FontWeights.Bold
                    Return DesignFontWeights.Bold
                Case FontWeights.DemiBold
                    Return DesignFontWeights.DemiBold
                Case FontWeights.ExtraBlack
                    Return DesignFontWeights.ExtraBlack
                Case FontWeights.ExtraBold
                    Return DesignFontWeights.ExtraBold
                Case FontWeights.ExtraLight
                    Return DesignFontWeights.ExtraLight
                Case FontWeights.Heavy
                    Return DesignFontWeights.Heavy
                Case FontWeights.Light
                    Return DesignFontWeights.Light
                Case FontWeights.Medium
                    Return DesignFontWeights.Medium
                Case FontWeights.Normal
                    Return DesignFontWeights.Normal
                Case FontWeights.SemiBold
                    Return DesignFontWeights.SemiBold
                Case FontWeights.Thin
                    Return DesignFontWeights.Thin
                Case FontWeights.UltraBlack
                    Return DesignFontWeights.UltraBlack
                Case FontWeights.UltraBold
                    Return DesignFontWeights.UltraBold
                Case FontWeights.UltraLight
                    Return DesignFontWeights.UltraLight
                ' Reached only for non-standard weights, for example 350, which read as Regular.
                Case Else
                    Return DesignFontWeights.Regular
            End Select
        End Get
        Set(ByVal value As DesignFontWeights)
            Dim textBlock As valdaTix.TextBlockDesign = CType(m_Element, valdaTix.TextBlockDesign)
            Select Case value
                Case DesignFontWeights.Black
                    textBlock.FontWeight = FontWeights.Black
                Case DesignFontWeights.Bold
                    textBlock.FontWeight = FontWeights.Bold
                Case DesignFontWeights.DemiBold
                    textBlock.FontWeight = FontWeights.DemiBold
                Case DesignFontWeights.ExtraBlack
                    textBlock.FontWeight = FontWeights.ExtraBlack
                Case DesignFontWeights.ExtraBold
                    textBlock.FontWeight = FontWeights.ExtraBold
                Case DesignFontWeights.ExtraLight
                    textBlock.FontWeight = FontWeights.ExtraLight
                Case DesignFontWeights.Heavy
                    textBlock.FontWeight = FontWeights.Heavy
                Case DesignFontWeights.Light
                    textBlock.FontWeight = FontWeights.Light
                Case DesignFontWeights.Medium
                    textBlock.FontWeight = FontWeights.Medium
                Case DesignFontWeights.Normal
                    textBlock.FontWeight = FontWeights.Normal
                Case DesignFontWeights.SemiBold
                    textBlock.FontWeight = FontWeights.SemiBold
                Case DesignFontWeights.Thin
                    textBlock.FontWeight = FontWeights.Thin
                Case DesignFontWeights.UltraBlack
                    textBlock.FontWeight = FontWeights.UltraBlack
                Case DesignFontWeights.UltraBold
                    textBlock.FontWeight = FontWeights.UltraBold
                Case DesignFontWeights.UltraLight
                    textBlock.FontWeight = FontWeights.UltraLight
                ' Enum values not listed, including Regular, set FontWeights.Regular. Because that
                ' equals Normal, the getter then reports Normal.
                Case Else
                    textBlock.FontWeight = FontWeights.Regular
            End Select
            m_Canvas.RefreshTextEditor()
        End Set
    End Property

    <System.ComponentModel.Category("Font")> _
    <System.ComponentModel.Editor(GetType(FontSizeEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property FontSize() As Double
        Get
            Dim textBlock As valdaTix.TextBlockDesign = CType(m_Element, valdaTix.TextBlockDesign)
            ' The size is returned as stored on the element, in WPF units, with no conversion.
            Return textBlock.FontSize
        End Get
        Set(ByVal value As Double)
            Dim textBlock As valdaTix.TextBlockDesign = CType(m_Element, valdaTix.TextBlockDesign)
            textBlock.FontSize = value
            m_Canvas.RefreshTextEditor()
        End Set
    End Property

    <System.ComponentModel.Category("Font")> _
    Public Property FontStyle() As DesignFontStyles
        Get
            Dim textBlock As valdaTix.TextBlockDesign = CType(m_Element, valdaTix.TextBlockDesign)
            ' Any style other than Italic or Oblique reads as Normal.
            Select Case textBlock.FontStyle
                Case FontStyles.Italic
                    Return DesignFontStyles.Italic
                Case FontStyles.Oblique
                    Return DesignFontStyles.Oblique
                Case Else
                    Return DesignFontStyles.Normal
            End Select
        End Get
        Set(ByVal value As DesignFontStyles)
            Dim textBlock As valdaTix.TextBlockDesign = CType(m_Element, valdaTix.TextBlockDesign)
            Select Case value
                Case DesignFontStyles.Italic
                    textBlock.FontStyle = FontStyles.Italic
                Case DesignFontStyles.Oblique
                    textBlock.FontStyle = FontStyles.Oblique
                Case Else
                    ' Normal and any unlisted enum value both set FontStyles.Normal.
                    textBlock.FontStyle = FontStyles.Normal
            End Select
            m_Canvas.RefreshTextEditor()
        End Set
    End Property

    Public Property TextAlignment() As Windows.TextAlignment
        Get
            Dim textBlock As valdaTix.TextBlockDesign = CType(m_Element, valdaTix.TextBlockDesign)
            Return textBlock.TextAlignment
        End Get
        Set(ByVal value As Windows.TextAlignment)
            Dim textBlock As valdaTix.TextBlockDesign = CType(m_Element, valdaTix.TextBlockDesign)
            textBlock.TextAlignment = value
            m_Canvas.RefreshTextEditor()
        End Set
    End Property

End Class
