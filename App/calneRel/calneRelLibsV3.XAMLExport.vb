' Serializes a WPF element tree to indented XAML text without an XML declaration.
Imports System.Text
Imports System.Windows
Imports System.Windows.Markup
Imports System.Xml

Namespace calneRel
	Public Class XAMLExport

		Public Shared Function ToXML(
			e As FrameworkElement
			) As String

			BindingConverter.Register()

			Dim s As New StringBuilder
			Dim settings As New XmlWriterSettings
			settings.Indent = True
			settings.OmitXmlDeclaration = True

			Using ms = XmlWriter.Create(s, settings)
				Dim d As New XamlDesignerSerializationManager(ms)
				' Expression mode writes expressions such as bindings as markup instead of their
				' current values.
				d.XamlWriterMode = XamlWriterMode.Expression
				XamlWriter.Save(e, d)
			End Using

			' Read after the Using block disposes the writer, which flushes pending output into
			' the builder.
			Return s.ToString

		End Function

	End Class
End Namespace
