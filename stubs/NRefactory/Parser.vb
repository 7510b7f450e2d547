' Stand-in for NRefactory's parser API: ParserFactory, IParser, Errors and Ast.CompilationUnit.
' C# parsing is handed to Roslyn (Microsoft.CodeAnalysis.CSharp); VBNetOutputVisitor.vb prints
' the tree it gives as VB.NET.
Imports System.IO
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.CSharp
Imports Microsoft.CodeAnalysis.CSharp.Syntax

Namespace ICSharpCode.NRefactory

    Public Enum SupportedLanguage
        CSharp
    End Enum

    Public Interface IParser
        ReadOnly Property Errors As Errors
        ReadOnly Property CompilationUnit As Ast.CompilationUnit
        Sub Parse()
    End Interface

    Public Class ParserFactory
        Public Shared Function CreateParser(ByVal language As SupportedLanguage, ByVal reader As TextReader) As IParser
            ' The language argument is ignored, so every parser made here reads C#; in NRefactory
            ' the same call with SupportedLanguage.VBNet gives a VB.NET parser.
            Return New CSharpParser(reader.ReadToEnd())
        End Function
    End Class

    ''' <summary>The syntax errors of one parse.</summary>
    Public Class Errors
        Private ReadOnly messages As New List(Of String)

        Public ReadOnly Property Count As Integer
            Get
                Return messages.Count
            End Get
        End Property

        ''' <summary>One line per error: its line, column and message.</summary>
        Public ReadOnly Property ErrorOutput As String
            Get
                Return String.Join(vbCrLf, messages)
            End Get
        End Property

        Friend Sub Add(ByVal diagnostic As Diagnostic)
            Dim position = diagnostic.Location.GetLineSpan().StartLinePosition
            messages.Add(String.Format("Line {0}, column {1}: {2}", position.Line + 1, position.Character + 1, diagnostic.GetMessage()))
        End Sub
    End Class

    Friend Class CSharpParser
        Implements IParser

        Private ReadOnly code As String
        Private ReadOnly parseErrors As New Errors
        Private unit As Ast.CompilationUnit

        Public Sub New(ByVal code As String)
            Me.code = code
        End Sub

        Public ReadOnly Property Errors As Errors Implements IParser.Errors
            Get
                Return parseErrors
            End Get
        End Property

        Public ReadOnly Property CompilationUnit As Ast.CompilationUnit Implements IParser.CompilationUnit
            Get
                Return unit
            End Get
        End Property

        ''' <summary>Parses the code; a tree comes back after syntax errors too.</summary>
        Public Sub Parse() Implements IParser.Parse
            Dim tree = CSharpSyntaxTree.ParseText(code)
            For Each diagnostic In tree.GetDiagnostics().Where(Function(d) d.Severity = DiagnosticSeverity.Error)
                parseErrors.Add(diagnostic)
            Next
            unit = New Ast.CompilationUnit(tree.GetCompilationUnitRoot())
        End Sub
    End Class

End Namespace

Namespace ICSharpCode.NRefactory.Ast

    Public Class CompilationUnit
        Friend ReadOnly Root As CompilationUnitSyntax

        Friend Sub New(ByVal root As CompilationUnitSyntax)
            Me.Root = root
        End Sub

        Public Function AcceptVisitor(ByVal visitor As PrettyPrinter.VBNetOutputVisitor, ByVal data As Object) As Object
            visitor.VisitCompilationUnit(Root)
            Return Nothing
        End Function
    End Class

End Namespace
