' Converts fonts between WinForms System.Drawing font families and WPF font families, where WPF
' carries weight and style separately. It also exports WPF elements to XAML text. The font code
' reads weight and style from the words after the first space of a family name. It matches those
' words against a shared table of weight words, which the shared constructor fills once, and
' searches the installed font lists. Before serializing, the export code registers a type
' converter on BindingExpression, so bindings are written as binding markup rather than as their
' evaluated values.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design

Imports valdaTix

#Region "Font converter to convert WPF fonts to .NET winforms fonts"

Friend Class WPFFontConverter

    ''' <summary>
    ''' Installed WPF font families, read once and scanned by the WinForms-to-WPF lookup for exact
    ''' and prefix name matches.
    ''' </summary>
    Private Shared m_Collection As ICollection(Of System.Windows.Media.FontFamily)

    ''' <summary>
    ''' Weight words, compared as lowercased substrings of a name tail. The first matching key
    ''' reached wins, so key order decides between overlapping words such as "Ultra Black" and
    ''' "Black".
    ''' </summary>
    Private Shared m_WeightMappings As Dictionary(Of String, System.Windows.FontWeight) =
        New Dictionary(Of String, System.Windows.FontWeight)

    Shared Sub New()
        '  1. Copy all installed fonts names to vector 
        '  2. Copy custom WPF weoght to a collection
        m_Collection = System.Windows.Media.Fonts.SystemFontFamilies
        ' Every key must be unique because Dictionary.Add throws on a duplicate. Pairs such as
        ' "Semi Bold" and "SemiBold" cover both spellings found in face names.
        _AWM("Ultra Black", System.Windows.FontWeights.UltraBlack)
        _AWM("Ultra Bold", System.Windows.FontWeights.UltraBold)
        _AWM("Ultra Light", System.Windows.FontWeights.UltraLight)
        _AWM("Extra Black", System.Windows.FontWeights.ExtraBlack)
        _AWM("Extra Bold", System.Windows.FontWeights.ExtraBold)
        _AWM("Extra Light", System.Windows.FontWeights.ExtraLight)
        _AWM("Demi Bold", System.Windows.FontWeights.DemiBold)
        _AWM("Semi Bold", System.Windows.FontWeights.SemiBold)
        _AWM("SemiBold", System.Windows.FontWeights.SemiBold)
        _AWM("Semi Light", System.Windows.FontWeights.ExtraLight)
        _AWM("SemiLight", System.Windows.FontWeights.ExtraLight)
        _AWM("Medium", System.Windows.FontWeights.Medium)
        _AWM("Heavy", System.Windows.FontWeights.Heavy)
        _AWM("Black", System.Windows.FontWeights.Black)
        _AWM("Bold", System.Windows.FontWeights.Bold)
        _AWM("Light", System.Windows.FontWeights.Light)
        _AWM("Thin", System.Windows.FontWeights.Thin)
        _AWM("Demi", System.Windows.FontWeights.DemiBold)
        _AWM("Extra", System.Windows.FontWeights.ExtraBold)
        _AWM("Ultra", System.Windows.FontWeights.UltraBold)

    End Sub

    Private Shared Sub _AWM(ByVal name As String, ByVal fontWeight As System.Windows.FontWeight)
        m_WeightMappings.Add(name, fontWeight)
    End Sub

    ''' <summary>
    ''' Maps a WinForms family to a WPF family and returns weight and style through w and s, which
    ''' start as Regular and Normal. An exact Source match wins. Otherwise, for multi-word names,
    ''' weight and style come from the name tail, and the family is a WPF family whose name is a
    ''' prefix of it. If nothing matches, a WPF family is created from the name itself.
    ''' </summary>
    Public Shared Function FindNearest(ByVal src As System.Drawing.FontFamily,
                                       ByRef w As System.Windows.FontWeight,
                                       ByRef s As System.Windows.FontStyle) As System.Windows.Media.FontFamily

        w = System.Windows.FontWeights.Regular
        s = System.Windows.FontStyles.Normal
        Dim dst As System.Windows.Media.FontFamily
        Dim srcName As String = src.Name

        dst = Nothing

        For Each family In m_Collection
            If family.Source = srcName Then
                dst = family
                Exit For
            End If
        Next

        If dst Is Nothing Then
            ' For example, "Segoe UI Semibold" gives the tail "ui semibold", which yields SemiBold
            ' through the "semibold" key, a Normal style, and the family "Segoe UI" if that entry
            ' is the prefix kept.
            If srcName.Contains(" ") Then
                w = FindNearestFontWeight(src)
                s = FindNearestFontStyle(src)
            End If

            ' There is no Exit For, so a later prefix match replaces an earlier one. A name
            ' without a space never takes a prefix match.
            For Each newFentFamily In m_Collection
                If srcName.StartsWith(newFentFamily.Source) Then
                    If srcName.Contains(" ") Then dst = newFentFamily
                End If
            Next
        End If

        If dst Is Nothing Then
            dst = New System.Windows.Media.FontFamily(src.Name)
        End If
        Return dst
    End Function

    ''' <summary>
    ''' Maps a WPF family and a requested weight and style to an installed WinForms family. It
    ''' prefers a face whose name-derived weight and style equal the request, then the base family,
    ''' then a family built from the name, and finally Segoe UI.
    ''' </summary>
    Public Shared Function FindNearest(ByVal src As System.Windows.Media.FontFamily, ByVal w As System.Windows.FontWeight,
                                       ByVal s As System.Windows.FontStyle) As System.Drawing.FontFamily

        Dim dst As System.Drawing.FontFamily = Nothing
        Dim expCatch As Exception


        Using inst As System.Drawing.Text.InstalledFontCollection = New System.Drawing.Text.InstalledFontCollection

            Dim fa = inst.Families

            For Each fd In fa
                '  1. try ti find first fontfamily having the same name
                '     This is the basic font family face, matches when weight
                '     And style are default values
                If fd.Name = src.Source Then
                    Dim wt = FindNearestFontWeight(fd)
                    Dim st = FindNearestFontStyle(fd)
                    If wt = w And s = st Then
                        dst = fd
                        Exit For
                    End If
                    ' The loop stops at the first name match even when weight or style differ,
                    ' which leaves dst Nothing so the suffix search below runs.
                    Exit For
                End If
            Next
            If dst Is Nothing Then
                ' 2. Match any font by name without properties
                '    Only descendent fonts names are checked
                Dim fm As System.Drawing.FontFamily = Nothing
                For Each fd In fa
                    Dim name As String = fd.Name
                    ' fm ends as the base family if installed, else the first face of it seen.
                    ' For example, "Segoe UI" with weight SemiBold matches "Segoe UI Semibold",
                    ' whose suffix "ui semibold" contains "semibold".
                    If name.StartsWith(src.Source) AndAlso IsFaceSuffix(name.Substring(src.Source.Length)) Then
                        ' this is the basic font family face, no weight or style
                        If fm Is Nothing OrElse name = src.Source Then fm = fd

                        Dim wt = FindNearestFontWeight(fd)
                        Dim st = FindNearestFontStyle(fd)
                        '  3. If weight and style match, save and exit
                        If wt = w And s = st Then
                            dst = fd
                            Exit For
                        End If
                    End If
                Next
                ' 4. No match found in the loop above, save last found
                '    basic font family 
                If dst Is Nothing Then dst = fm
            End If
        End Using

        ' The System.Drawing.FontFamily constructor throws when no family of that name is
        ' installed, which is why a fixed family is used in the Catch.
        If dst Is Nothing Then
            Try
                dst = New System.Drawing.FontFamily(src.Source)
            Catch exp As Exception
                expCatch = exp
                dst = New System.Drawing.FontFamily("Segoe UI")
            End Try

        End If

        Return dst

    End Function

    ''' <summary>
    ''' Returns the weight of the first key whose lowercased text occurs in the name tail, else
    ''' Regular. Because this is substring matching, "demi" also matches inside "demibold".
    ''' </summary>
    Private Shared Function FindNearestFontWeight(ByVal src As System.Drawing.FontFamily) As System.Windows.FontWeight
        Dim properties As String = GetProperties(src)
        Dim fw As System.Windows.FontWeight

        If Not String.IsNullOrEmpty(properties) Then
            For Each key In m_WeightMappings.Keys
                If properties.Contains(key.ToLower) Then
                    fw = m_WeightMappings(key)
                    Return fw
                End If
            Next
        End If

        Return System.Windows.FontWeights.Regular
    End Function

    ''' <summary>
    ''' Accepts an empty tail, or a tail that starts with a space and whose every word is "italic"
    ''' or a word of some weight key, ignoring case. For the family "Segoe UI", this accepts "Segoe
    ''' UI Light" and rejects "Segoe UI Symbol".
    ''' </summary>
    Private Shared Function IsFaceSuffix(ByVal suffix As String) As Boolean
        If suffix.Length > 0 AndAlso Not suffix.StartsWith(" ") Then Return False
        For Each word In suffix.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim known As Boolean = String.Equals(word, "italic", StringComparison.OrdinalIgnoreCase)
            For Each key In m_WeightMappings.Keys
                For Each part In key.Split(" "c)
                    If String.Equals(part, word, StringComparison.OrdinalIgnoreCase) Then known = True
                Next
            Next
            If Not known Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns the lowercased text after the first space, or an empty string for a one-word name.
    ''' The family's own later words stay in it, so "Segoe UI Light" gives "ui light".
    ''' </summary>
    Private Shared Function GetProperties(ByVal src As System.Drawing.FontFamily) As String
        Dim srcName = src.Name
        If srcName.Contains(" ") Then
            Return srcName.Substring(srcName.IndexOf(" ") + 1).ToLower
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Returns Italic only when the tail contains "italic". Oblique faces come back as Normal.
    ''' </summary>
    Private Shared Function FindNearestFontStyle(ByVal src As System.Drawing.FontFamily) As System.Windows.FontStyle
        Dim properties As String = GetProperties(src)
        If Not String.IsNullOrEmpty(properties) Then
            If properties.Contains("italic") Then Return System.Windows.FontStyles.Italic
        End If
        Return System.Windows.FontStyles.Normal
    End Function
End Class

#End Region

#Region "XAML export from WPF controls"

Public Class XAMLExport


    ''' <summary>
    ''' Serializes a WPF element tree to indented XAML without an XML declaration. Register must run
    ''' before Save so that, in Expression writer mode, bindings go through the converter below and
    ''' are written as Binding markup instead of their current values.
    ''' </summary>
    Public Shared Function ToXML(ByVal e As Windows.FrameworkElement) As String
        BindingConverter.Register()

        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim xws As System.Xml.XmlWriterSettings = New System.Xml.XmlWriterSettings
        xws.Indent = True
        xws.OmitXmlDeclaration = True
        Using xw As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(sb, xws)
            Dim dsm As Windows.Markup.XamlDesignerSerializationManager = New Windows.Markup.XamlDesignerSerializationManager(xw)
            dsm.XamlWriterMode = Windows.Markup.XamlWriterMode.Expression
            System.Windows.Markup.XamlWriter.Save(e, dsm)
        End Using
        Return sb.ToString
    End Function

End Class

Public Class BindingConverter
    Inherits System.Windows.ExpressionConverter

    ''' <summary>
    ''' Keeps the converter attribute from being added more than once per process.
    ''' </summary>
    Private Shared m_Registered As Boolean = False

    Public Shared Sub Register()
        If Not m_Registered Then
            Dim tc As TypeConverterAttribute = New TypeConverterAttribute(GetType(BindingConverter))
            Dim attr(0) As Attribute
            attr(0) = tc
            ' Attaches the converter to BindingExpression at run time, so serialization finds it
            ' through TypeDescriptor.
            ComponentModel.TypeDescriptor.AddAttributes(GetType(System.Windows.Data.BindingExpression), attr)
            m_Registered = True
        End If
    End Sub

    ''' <summary>
    ''' Only MarkupExtension is offered as a target, which is the form the XAML writer requests for
    ''' expressions.
    ''' </summary>
    Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
        If destinationType.Equals(GetType(Windows.Markup.MarkupExtension)) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Returns the Binding that produced the expression, which serializes as binding markup. Any
    ''' other value or target goes to the base converter.
    ''' </summary>
    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType.Equals(GetType(Windows.Markup.MarkupExtension)) Then
            If TypeOf value Is System.Windows.Data.BindingExpression Then
                Dim be As Windows.Data.BindingExpression = CType(value, System.Windows.Data.BindingExpression)
                Return be.ParentBinding
            End If
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class

#End Region
