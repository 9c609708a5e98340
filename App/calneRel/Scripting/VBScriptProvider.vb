Imports System.IO
Imports System.Reflection
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.VisualBasic

Namespace calneRel.Scripting

    ''' <summary>
    ''' Compiles a Visual Basic script (the statements of RunScriptInternal) with Roslyn into a class
    ''' deriving from ScriptTemplateBase. Each statement line first sets CurrentLine, so a failure
    ''' while running names its line; a compile error names its line too.
    ''' </summary>
    Public Class VBScriptProvider
        Inherits ScriptProvider

        ''' <summary>
        ''' Script code is compiled as this class, and Compile looks the type up by this same name
        ''' after loading the assembly.
        ''' </summary>
        Private Const ClassName As String = "calneRelScript"
        Private Const Header As String =
            "Imports System" & vbCrLf &
            "Imports System.Collections.Generic" & vbCrLf &
            "Imports System.Linq" & vbCrLf &
            "Imports System.Xml" & vbCrLf &
            "Imports Microsoft.VisualBasic" & vbCrLf &
            "Public Class " & ClassName & vbCrLf &
            "Inherits calneRel.Scripting.ScriptTemplateBase" & vbCrLf &
            "Public Overrides Sub RunScriptInternal()" & vbCrLf
        Private Const HeaderLines As Integer = 8

        ' lines that cannot take a statement in front of them
        Private Shared ReadOnly NoMarkPrefixes As String() = {"case ", "case" & vbTab, "else", "elseif ", "end ", "catch", "finally", "loop", "next", "wend", "'", "#"}

        ''' <summary>
        ''' Set only when Compile succeeds, so CreateInstance needs a successful Compile first.
        ''' </summary>
        Private m_Type As Type

        Public Overrides Sub Compile(ByVal code As String)
            Dim source As New System.Text.StringBuilder(Header)
            ' Line endings are normalised so that i + 1 is the script's own line number.
            Dim lines As String() = If(code, "").Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
            Dim continued As Boolean = False
            For i As Integer = 0 To lines.Length - 1
                Dim line As String = lines(i)
                Dim t As String = line.Trim.ToLowerInvariant
                ' A line is marked only when it is not empty, does not continue the line before
                ' it, and does not start with a keyword such as Case or End that cannot follow
                ' another statement on the same line.
                If Not continued AndAlso t.Length > 0 AndAlso Not NoMarkPrefixes.Any(Function(p) t.StartsWith(p) OrElse t = p.Trim) Then
                    ' "CurrentLine = n :" keeps the statement on the same source line
                    line = "CurrentLine = " & (i + 1) & " : " & line
                End If
                ' Looks ahead for the next line: after "x = f(a," the next line is part of the
                ' same statement, so it gets no mark.
                continued = t.EndsWith(" _") OrElse t.EndsWith(",") OrElse t.EndsWith("(") OrElse t.EndsWith("&")
                source.AppendLine(line)
            Next
            source.AppendLine("End Sub")
            source.AppendLine("End Class")

            Dim tree As SyntaxTree = VisualBasicSyntaxTree.ParseText(source.ToString)
            Dim references As New List(Of MetadataReference)
            ' Scripts can use only these assemblies: the core library, System, LINQ, XML, the
            ' Visual Basic runtime and the program's own assembly.
            For Each a As Assembly In {GetType(Object).Assembly, GetType(Uri).Assembly, GetType(Enumerable).Assembly, GetType(Xml.XmlDocument).Assembly, GetType(Microsoft.VisualBasic.Constants).Assembly, GetType(ScriptTemplateBase).Assembly}
                references.Add(MetadataReference.CreateFromFile(a.Location))
            Next
            ' Each compile gets a new assembly name, so scripts compiled in the same process do
            ' not clash; Option Strict Off lets scripts use late binding.
            Dim compilation As VisualBasicCompilation = VisualBasicCompilation.Create("calneRelScript_" & Guid.NewGuid.ToString("N"), {tree}, references,
                New VisualBasicCompilationOptions(OutputKind.DynamicallyLinkedLibrary, optionStrict:=OptionStrict.Off))

            Using ms As New MemoryStream
                Dim result As Emit.EmitResult = compilation.Emit(ms)
                If Not result.Success Then
                    Dim first As Diagnostic = result.Diagnostics.First(Function(d) d.Severity = DiagnosticSeverity.Error)
                    ' Only the first error is reported. An error inside the header gives a line of
                    ' zero or less, which is clamped to 0.
                    Dim line As Integer = first.Location.GetLineSpan.StartLinePosition.Line + 1 - HeaderLines
                    Throw New ScriptingException(first.GetMessage, Math.Max(line, 0))
                End If
                m_Type = Assembly.Load(ms.ToArray).GetType(ClassName)
            End Using
        End Sub

        Public Overrides Function CreateInstance() As ScriptTemplateBase
            Return CType(Activator.CreateInstance(m_Type), ScriptTemplateBase)
        End Function

    End Class

End Namespace
