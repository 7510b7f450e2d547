' Stand-in for NRefactory's VB output visitor: prints the Roslyn C# syntax tree of a
' CompilationUnit as VB.NET, indented 4 spaces a level. It is not a full converter: it covers
' the constructs of an everyday C# file, and prints anything else as a VB comment line holding
' the C# text. Comments and # directives are dropped.
Imports System.Globalization
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.CSharp
Imports Microsoft.CodeAnalysis.CSharp.Syntax

Namespace ICSharpCode.NRefactory.PrettyPrinter

    ''' <summary>
    ''' The only output member here is Text. NRefactory's visitor also has Options and Errors
    ''' properties, so in this stub the layout cannot be changed and no errors are collected.
    ''' </summary>
    Public Class VBNetOutputVisitor
        Private ReadOnly output As New StringBuilder
        Private level As Integer
        ' The enclosing loops and Select blocks, innermost on top, for Exit and Continue.
        Private ReadOnly blocks As New Stack(Of String)

        Private Shared ReadOnly KeywordTypes As New Dictionary(Of String, String) From {
            {"int", "Integer"}, {"uint", "UInteger"}, {"short", "Short"}, {"ushort", "UShort"},
            {"long", "Long"}, {"ulong", "ULong"}, {"byte", "Byte"}, {"sbyte", "SByte"},
            {"string", "String"}, {"bool", "Boolean"}, {"object", "Object"}, {"double", "Double"},
            {"float", "Single"}, {"char", "Char"}, {"decimal", "Decimal"}, {"void", "Void"}}

        Private Shared ReadOnly ModifierWords As New Dictionary(Of String, String) From {
            {"public", "Public"}, {"private", "Private"}, {"protected", "Protected"}, {"internal", "Friend"},
            {"static", "Shared"}, {"virtual", "Overridable"}, {"override", "Overrides"},
            {"readonly", "ReadOnly"}, {"partial", "Partial"}, {"const", "Const"}}

        ' C# operators written differently in VB; the others are the same in both.
        Private Shared ReadOnly Operators As New Dictionary(Of String, String) From {
            {"==", "="}, {"!=", "<>"}, {"&&", "AndAlso"}, {"||", "OrElse"}, {"%", "Mod"},
            {"&", "And"}, {"|", "Or"}, {"^", "Xor"}}

        Private Shared ReadOnly LiteralSuffixes As New Dictionary(Of Type, String) From {
            {GetType(Long), "L"}, {GetType(UInteger), "UI"}, {GetType(ULong), "UL"},
            {GetType(Single), "F"}, {GetType(Decimal), "D"}}

        Public ReadOnly Property Text As String
            Get
                Return output.ToString()
            End Get
        End Property

        ''' <summary>
        ''' This takes a Roslyn CompilationUnitSyntax and is Friend, reached only through
        ''' CompilationUnit.AcceptVisitor. NRefactory's public VisitCompilationUnit takes its own
        ''' Ast.CompilationUnit and a data argument.
        ''' </summary>
        Friend Sub VisitCompilationUnit(ByVal unit As CompilationUnitSyntax)
            Visit(unit)
        End Sub

        Private Sub Line(ByVal text As String)
            output.Append(" "c, level * 4).Append(text).Append(vbCrLf)
        End Sub

        ' Prints a node; one that this visitor cannot print becomes comment lines of its C# text.
        Private Sub Visit(ByVal node As SyntaxNode)
            Dim mark = output.Length, savedLevel = level, depth = blocks.Count
            Try
                Dim member = TryCast(node, MemberDeclarationSyntax)
                If member IsNot Nothing Then
                    For Each attributes In member.AttributeLists
                        Line("' " & attributes.ToString())
                    Next
                End If
                Print(node)
            Catch ex As NotSupportedException
                output.Length = mark
                level = savedLevel
                While blocks.Count > depth
                    blocks.Pop()
                End While
                For Each source In node.ToString().Split({vbCrLf, vbLf}, StringSplitOptions.None)
                    Line("' " & source.Trim())
                Next
            End Try
        End Sub

        ' Prints a statement, or the statements of a block, one level in.
        Private Sub Nested(ByVal node As SyntaxNode)
            level += 1
            Visit(node)
            level -= 1
        End Sub

        Private Sub LoopBody(ByVal kind As String, ByVal node As SyntaxNode)
            blocks.Push(kind)
            Nested(node)
            blocks.Pop()
        End Sub

        Private Sub Print(ByVal node As SyntaxNode)
            Select Case node.Kind()
                Case SyntaxKind.CompilationUnit
                    Dim unit As CompilationUnitSyntax = node
                    For Each child In unit.Usings.Cast(Of SyntaxNode).Concat(unit.Members)
                        Visit(child)
                    Next
                Case SyntaxKind.UsingDirective
                    Dim u As UsingDirectiveSyntax = node
                    Line("Imports " & If(u.Alias Is Nothing, "", u.Alias.Name.Identifier.ValueText & " = ") & TypeName(u.Name))
                Case SyntaxKind.NamespaceDeclaration, SyntaxKind.FileScopedNamespaceDeclaration
                    Dim n As BaseNamespaceDeclarationSyntax = node
                    For Each u In n.Usings
                        Visit(u)
                    Next
                    Line("Namespace " & TypeName(n.Name))
                    For Each m In n.Members
                        Nested(m)
                    Next
                    Line("End Namespace")
                Case SyntaxKind.ClassDeclaration, SyntaxKind.StructDeclaration, SyntaxKind.InterfaceDeclaration
                    TypeBlock(node)
                Case SyntaxKind.EnumDeclaration
                    Dim e As EnumDeclarationSyntax = node
                    Line(Modifiers(e) & "Enum " & e.Identifier.ValueText & If(e.BaseList Is Nothing, "", " As " & TypeName(e.BaseList.Types(0).Type)))
                    For Each m In e.Members
                        Nested(m)
                    Next
                    Line("End Enum")
                Case SyntaxKind.EnumMemberDeclaration
                    Dim m As EnumMemberDeclarationSyntax = node
                    Line(m.Identifier.ValueText & If(m.EqualsValue Is Nothing, "", " = " & Expr(m.EqualsValue.Value)))
                Case SyntaxKind.FieldDeclaration
                    Dim f As FieldDeclarationSyntax = node
                    Line(Modifiers(f) & Declarators(f.Declaration))
                Case SyntaxKind.MethodDeclaration
                    Dim m As MethodDeclarationSyntax = node
                    Dim isSub = m.ReturnType.ToString() = "void"
                    Dim kind = If(isSub, "Sub", "Function")
                    Line(Modifiers(m) & kind & " " & m.Identifier.ValueText & TypeParameters(m.TypeParameterList) & Parameters(m.ParameterList) & If(isSub, "", " As " & TypeName(m.ReturnType)))
                    ' An abstract, interface or partial method has no body and no End line.
                    If m.Body IsNot Nothing OrElse m.ExpressionBody IsNot Nothing Then
                        Body(m.Body, m.ExpressionBody, isSub)
                        Line("End " & kind)
                    End If
                Case SyntaxKind.ConstructorDeclaration
                    Dim c As ConstructorDeclarationSyntax = node
                    Line(Modifiers(c) & "Sub New" & Parameters(c.ParameterList))
                    If c.Initializer IsNot Nothing Then
                        level += 1
                        Line(If(c.Initializer.ThisOrBaseKeyword.IsKind(SyntaxKind.BaseKeyword), "MyBase", "Me") & ".New" & Arguments(c.Initializer.ArgumentList))
                        level -= 1
                    End If
                    Body(c.Body, c.ExpressionBody, True)
                    Line("End Sub")
                Case SyntaxKind.PropertyDeclaration
                    PropertyBlock(node)
                Case SyntaxKind.Block
                    For Each statement In CType(node, BlockSyntax).Statements
                        Visit(statement)
                    Next
                Case SyntaxKind.EmptyStatement
                Case SyntaxKind.LocalDeclarationStatement
                    Dim d As LocalDeclarationStatementSyntax = node
                    Line(If(d.IsConst, "Const ", "Dim ") & Declarators(d.Declaration))
                Case SyntaxKind.ExpressionStatement
                    Line(Expr(CType(node, ExpressionStatementSyntax).Expression))
                Case SyntaxKind.ReturnStatement
                    Dim r As ReturnStatementSyntax = node
                    Line("Return" & If(r.Expression Is Nothing, "", " " & Expr(r.Expression)))
                Case SyntaxKind.ThrowStatement
                    Dim t As ThrowStatementSyntax = node
                    Line("Throw" & If(t.Expression Is Nothing, "", " " & Expr(t.Expression)))
                Case SyntaxKind.IfStatement
                    Dim current As IfStatementSyntax = node
                    Line("If " & Expr(current.Condition) & " Then")
                    Do
                        Nested(current.Statement)
                        If current.Else Is Nothing Then Exit Do
                        Dim nextIf = TryCast(current.Else.Statement, IfStatementSyntax)
                        If nextIf Is Nothing Then
                            Line("Else")
                            Nested(current.Else.Statement)
                            Exit Do
                        End If
                        Line("ElseIf " & Expr(nextIf.Condition) & " Then")
                        current = nextIf
                    Loop
                    Line("End If")
                Case SyntaxKind.WhileStatement
                    Dim w As WhileStatementSyntax = node
                    Line("While " & Expr(w.Condition))
                    LoopBody("While", w.Statement)
                    Line("End While")
                Case SyntaxKind.DoStatement
                    Dim d As DoStatementSyntax = node
                    Line("Do")
                    LoopBody("Do", d.Statement)
                    Line("Loop While " & Expr(d.Condition))
                Case SyntaxKind.ForStatement
                    ForLoop(node)
                Case SyntaxKind.ForEachStatement
                    Dim f As ForEachStatementSyntax = node
                    Line("For Each " & f.Identifier.ValueText & If(f.Type.IsVar, "", " As " & TypeName(f.Type)) & " In " & Expr(f.Expression))
                    LoopBody("For", f.Statement)
                    Line("Next")
                Case SyntaxKind.BreakStatement
                    Line("Exit " & blocks.Peek())
                Case SyntaxKind.ContinueStatement
                    Line("Continue " & blocks.First(Function(b) b <> "Select"))
                Case SyntaxKind.SwitchStatement
                    Dim s As SwitchStatementSyntax = node
                    Line("Select Case " & Expr(s.Expression))
                    blocks.Push("Select")
                    level += 1
                    For Each section In s.Sections
                        Line("Case " & String.Join(", ", section.Labels.Select(AddressOf CaseLabel)))
                        ' A Case never falls through, so the break that ends a section is left out.
                        For Each statement In section.Statements
                            If statement IsNot section.Statements.Last() OrElse Not statement.IsKind(SyntaxKind.BreakStatement) Then Nested(statement)
                        Next
                    Next
                    level -= 1
                    blocks.Pop()
                    Line("End Select")
                Case SyntaxKind.TryStatement
                    Dim t As TryStatementSyntax = node
                    Line("Try")
                    Nested(t.Block)
                    For Each c In t.Catches
                        Dim d = c.Declaration
                        Line("Catch" & If(d Is Nothing, "", " " & If(d.Identifier.ValueText = "", "ex", d.Identifier.ValueText) & " As " & TypeName(d.Type)) & If(c.Filter Is Nothing, "", " When " & Expr(c.Filter.FilterExpression)))
                        Nested(c.Block)
                    Next
                    If t.Finally IsNot Nothing Then
                        Line("Finally")
                        Nested(t.Finally.Block)
                    End If
                    Line("End Try")
                Case SyntaxKind.UsingStatement
                    Dim u As UsingStatementSyntax = node
                    Line("Using " & If(u.Declaration Is Nothing, Expr(u.Expression), Declarators(u.Declaration)))
                    Nested(u.Statement)
                    Line("End Using")
                Case Else
                    Throw New NotSupportedException()
            End Select
        End Sub

        Private Sub TypeBlock(ByVal t As TypeDeclarationSyntax)
            Dim keyword = If(t.IsKind(SyntaxKind.ClassDeclaration), "Class", If(t.IsKind(SyntaxKind.StructDeclaration), "Structure", "Interface"))
            Line(Modifiers(t) & keyword & " " & t.Identifier.ValueText & TypeParameters(t.TypeParameterList))
            level += 1
            If t.BaseList IsNot Nothing Then
                For Each base In t.BaseList.Types
                    ' A class tells an interface from its base class by the name: I and a capital letter.
                    Dim name = base.Type.ToString().Split("<"c)(0).Split("."c).Last()
                    Dim isInterface = t.IsKind(SyntaxKind.StructDeclaration) OrElse (t.IsKind(SyntaxKind.ClassDeclaration) AndAlso name Like "I[A-Z]*")
                    Line(If(isInterface, "Implements ", "Inherits ") & TypeName(base.Type))
                Next
            End If
            level -= 1
            For Each member In t.Members
                Nested(member)
            Next
            Line("End " & keyword)
        End Sub

        Private Sub PropertyBlock(ByVal p As PropertyDeclarationSyntax)
            Dim accessors = If(p.AccessorList Is Nothing, New List(Of AccessorDeclarationSyntax), p.AccessorList.Accessors.ToList())
            Dim getter = accessors.FirstOrDefault(Function(a) a.IsKind(SyntaxKind.GetAccessorDeclaration))
            Dim setter = accessors.FirstOrDefault(Function(a) Not a.IsKind(SyntaxKind.GetAccessorDeclaration))
            Dim type = TypeName(p.Type)
            Dim head = Modifiers(p) & If(setter Is Nothing, "ReadOnly ", If(getter Is Nothing AndAlso p.ExpressionBody Is Nothing, "WriteOnly ", "")) & "Property " & p.Identifier.ValueText & " As " & type
            If p.ExpressionBody Is Nothing AndAlso accessors.All(Function(a) a.Body Is Nothing AndAlso a.ExpressionBody Is Nothing) Then
                ' An auto property, or one with no bodies in an interface or abstract class.
                Line(head & If(p.Initializer Is Nothing, "", " = " & Expr(p.Initializer.Value)))
                Return
            End If
            Line(head)
            level += 1
            If getter IsNot Nothing OrElse p.ExpressionBody IsNot Nothing Then
                Line("Get")
                Body(getter?.Body, If(p.ExpressionBody, getter?.ExpressionBody), False)
                Line("End Get")
            End If
            If setter IsNot Nothing Then
                Line("Set(ByVal value As " & type & ")")
                Body(setter.Body, setter.ExpressionBody, True)
                Line("End Set")
            End If
            level -= 1
            Line("End Property")
        End Sub

        ' The body of a method or accessor, one level in: a block, or an arrow body that a Sub runs
        ' as a statement and a Function returns.
        Private Sub Body(ByVal block As BlockSyntax, ByVal arrow As ArrowExpressionClauseSyntax, ByVal isSub As Boolean)
            If block IsNot Nothing Then
                Nested(block)
            ElseIf arrow IsNot Nothing Then
                level += 1
                Line(If(isSub, "", "Return ") & Expr(arrow.Expression))
                level -= 1
            End If
        End Sub

        ' The plain counting loop, for (int i = a; i < b; i++) with <, <=, >, >= and ++, --, +=, -=,
        ' becomes For … To … Next; any other for becomes its initializers and a While loop.
        Private Sub ForLoop(ByVal f As ForStatementSyntax)
            Dim counter As String = Nothing, start As ExpressionSyntax = Nothing, type = ""
            If f.Declaration IsNot Nothing AndAlso f.Declaration.Variables.Count = 1 Then
                counter = f.Declaration.Variables(0).Identifier.ValueText
                start = f.Declaration.Variables(0).Initializer?.Value
                type = If(f.Declaration.Type.IsVar, "", " As " & TypeName(f.Declaration.Type))
            ElseIf f.Initializers.Count = 1 AndAlso f.Initializers(0).IsKind(SyntaxKind.SimpleAssignmentExpression) Then
                Dim assignment As AssignmentExpressionSyntax = f.Initializers(0)
                counter = assignment.Left.ToString()
                start = assignment.Right
            End If
            Dim condition = TryCast(f.Condition, BinaryExpressionSyntax)
            Dim stepText As String = Nothing
            If f.Incrementors.Count = 1 Then
                Dim increment = f.Incrementors(0)
                Dim operand = If(TryCast(increment, PostfixUnaryExpressionSyntax)?.Operand, If(TryCast(increment, PrefixUnaryExpressionSyntax)?.Operand, TryCast(increment, AssignmentExpressionSyntax)?.Left))
                If operand IsNot Nothing AndAlso operand.ToString() = counter Then
                    Select Case increment.Kind()
                        Case SyntaxKind.PostIncrementExpression, SyntaxKind.PreIncrementExpression : stepText = "1"
                        Case SyntaxKind.PostDecrementExpression, SyntaxKind.PreDecrementExpression : stepText = "-1"
                        Case SyntaxKind.AddAssignmentExpression : stepText = Expr(CType(increment, AssignmentExpressionSyntax).Right)
                        Case SyntaxKind.SubtractAssignmentExpression
                            Dim amount = CType(increment, AssignmentExpressionSyntax).Right
                            If amount.IsKind(SyntaxKind.NumericLiteralExpression) Then stepText = "-" & Expr(amount)
                    End Select
                End If
            End If
            If start IsNot Nothing AndAlso stepText IsNot Nothing AndAlso condition IsNot Nothing AndAlso condition.Left.ToString() = counter Then
                Dim upward = Not stepText.StartsWith("-")
                Dim upper As String = Nothing
                Select Case condition.Kind()
                    Case SyntaxKind.LessThanExpression : If upward Then upper = Bound(condition.Right, -1)
                    Case SyntaxKind.LessThanOrEqualExpression : If upward Then upper = Expr(condition.Right)
                    Case SyntaxKind.GreaterThanExpression : If Not upward Then upper = Bound(condition.Right, 1)
                    Case SyntaxKind.GreaterThanOrEqualExpression : If Not upward Then upper = Expr(condition.Right)
                End Select
                If upper IsNot Nothing Then
                    Line("For " & counter & type & " = " & Expr(start) & " To " & upper & If(stepText = "1", "", " Step " & stepText))
                    LoopBody("For", f.Statement)
                    Line("Next")
                    Return
                End If
            End If
            If f.Declaration IsNot Nothing Then Line("Dim " & Declarators(f.Declaration))
            For Each initializer In f.Initializers
                Line(Expr(initializer))
            Next
            Line("While " & If(f.Condition Is Nothing, "True", Expr(f.Condition)))
            LoopBody("While", f.Statement)
            level += 1
            For Each incrementor In f.Incrementors
                Line(Expr(incrementor))
            Next
            level -= 1
            Line("End While")
        End Sub

        ' The VB modifiers, in the order written. A member with no access word gets C#'s default,
        ' Private; a top-level type and the members of an interface get none.
        Private Function Modifiers(ByVal node As MemberDeclarationSyntax) As String
            Dim isType = TypeOf node Is BaseTypeDeclarationSyntax
            Dim words As New List(Of String)
            For Each token In node.Modifiers
                If token.IsKind(SyntaxKind.AbstractKeyword) Then
                    words.Add(If(isType, "MustInherit", "MustOverride"))
                ElseIf token.IsKind(SyntaxKind.SealedKeyword) Then
                    words.Add(If(isType, "NotInheritable", "NotOverridable"))
                ElseIf ModifierWords.ContainsKey(token.Text) Then
                    words.Add(ModifierWords(token.Text))
                End If
            Next
            Dim hasAccess = node.Modifiers.Any(Function(m) {"public", "private", "protected", "internal"}.Contains(m.Text))
            If Not hasAccess AndAlso TypeOf node.Parent Is TypeDeclarationSyntax AndAlso Not node.Parent.IsKind(SyntaxKind.InterfaceDeclaration) Then words.Insert(0, "Private")
            Return String.Concat(words.Select(Function(w) w & " "))
        End Function

        Private Function TypeParameters(ByVal list As TypeParameterListSyntax) As String
            Return If(list Is Nothing, "", "(Of " & String.Join(", ", list.Parameters.Select(Function(t) t.Identifier.ValueText)) & ")")
        End Function

        Private Function Parameters(ByVal list As ParameterListSyntax) As String
            Return "(" & String.Join(", ", list.Parameters.Select(Function(p) If(p.Default Is Nothing, "", "Optional ") &
                If(p.Modifiers.Any(Function(m) m.IsKind(SyntaxKind.RefKeyword) OrElse m.IsKind(SyntaxKind.OutKeyword)), "ByRef ", "ByVal ") &
                p.Identifier.ValueText & " As " & TypeName(p.Type) & If(p.Default Is Nothing, "", " = " & Expr(p.Default.Value)))) & ")"
        End Function

        Private Function Arguments(ByVal list As BaseArgumentListSyntax) As String
            Return "(" & String.Join(", ", list.Arguments.Select(Function(a) If(a.NameColon Is Nothing, "", a.NameColon.Name.Identifier.ValueText & ":=") & Expr(a.Expression))) & ")"
        End Function

        ' "x As Integer = 0" for each variable; with var the value gives the type.
        Private Function Declarators(ByVal declaration As VariableDeclarationSyntax) As String
            Dim type = If(declaration.Type.IsVar, "", " As " & TypeName(declaration.Type))
            Return String.Join(", ", declaration.Variables.Select(Function(v) v.Identifier.ValueText & type & If(v.Initializer Is Nothing, "", " = " & Expr(v.Initializer.Value))))
        End Function

        Private Function CaseLabel(ByVal label As SwitchLabelSyntax) As String
            If label.IsKind(SyntaxKind.DefaultSwitchLabel) Then Return "Else"
            If label.IsKind(SyntaxKind.CaseSwitchLabel) Then Return Expr(CType(label, CaseSwitchLabelSyntax).Value)
            Throw New NotSupportedException()
        End Function

        Private Function Rank(ByVal specifier As ArrayRankSpecifierSyntax) As String
            Return "(" & New String(","c, specifier.Rank - 1) & ")"
        End Function

        ' e + delta, worked out where e is a whole number: the upper bound of a loop or array.
        Private Function Bound(ByVal e As ExpressionSyntax, ByVal delta As Integer) As String
            Dim value = TryCast(e, LiteralExpressionSyntax)?.Token.Value
            If TypeOf value Is Integer Then Return CStr(value + delta)
            Return Expr(e) & If(delta < 0, " - ", " + ") & Math.Abs(delta)
        End Function

        Private Function TypeName(ByVal type As TypeSyntax) As String
            Select Case type.Kind()
                Case SyntaxKind.PredefinedType
                    Return KeywordTypes(CType(type, PredefinedTypeSyntax).Keyword.Text)
                Case SyntaxKind.IdentifierName
                    Return CType(type, IdentifierNameSyntax).Identifier.ValueText
                Case SyntaxKind.GenericName
                    Dim g As GenericNameSyntax = type
                    Return g.Identifier.ValueText & "(Of " & String.Join(", ", g.TypeArgumentList.Arguments.Select(AddressOf TypeName)) & ")"
                Case SyntaxKind.QualifiedName
                    Dim q As QualifiedNameSyntax = type
                    Return TypeName(q.Left) & "." & TypeName(q.Right)
                Case SyntaxKind.AliasQualifiedName
                    Return "Global." & TypeName(CType(type, AliasQualifiedNameSyntax).Name)
                Case SyntaxKind.ArrayType
                    Dim a As ArrayTypeSyntax = type
                    Return TypeName(a.ElementType) & String.Concat(a.RankSpecifiers.Select(AddressOf Rank))
                Case SyntaxKind.NullableType
                    Return TypeName(CType(type, NullableTypeSyntax).ElementType) & "?"
            End Select
            Throw New NotSupportedException()
        End Function

        Private Function Expr(ByVal e As ExpressionSyntax) As String
            If TypeOf e Is TypeSyntax Then Return TypeName(e)
            Select Case e.Kind()
                Case SyntaxKind.NumericLiteralExpression
                    Dim value = CType(e, LiteralExpressionSyntax).Token.Value
                    Dim text = Convert.ToString(value, CultureInfo.InvariantCulture)
                    Dim suffix As String = Nothing
                    If Not LiteralSuffixes.TryGetValue(value.GetType(), suffix) AndAlso TypeOf value Is Double AndAlso Not text.Contains(".") AndAlso Not text.Contains("E") Then suffix = ".0"
                    Return text & suffix
                Case SyntaxKind.StringLiteralExpression
                    Return Quote(CType(e, LiteralExpressionSyntax).Token.ValueText, False)
                Case SyntaxKind.CharacterLiteralExpression
                    Return Quote(CType(e, LiteralExpressionSyntax).Token.ValueText, True)
                Case SyntaxKind.NullLiteralExpression
                    Return "Nothing"
                Case SyntaxKind.TrueLiteralExpression
                    Return "True"
                Case SyntaxKind.FalseLiteralExpression
                    Return "False"
                Case SyntaxKind.ThisExpression
                    Return "Me"
                Case SyntaxKind.BaseExpression
                    Return "MyBase"
                Case SyntaxKind.ParenthesizedExpression
                    Return "(" & Expr(CType(e, ParenthesizedExpressionSyntax).Expression) & ")"
                Case SyntaxKind.ConditionalExpression
                    Dim c As ConditionalExpressionSyntax = e
                    Return "If(" & Expr(c.Condition) & ", " & Expr(c.WhenTrue) & ", " & Expr(c.WhenFalse) & ")"
                Case SyntaxKind.CoalesceExpression
                    Dim b As BinaryExpressionSyntax = e
                    Return "If(" & Expr(b.Left) & ", " & Expr(b.Right) & ")"
                Case SyntaxKind.IsExpression
                    Dim b As BinaryExpressionSyntax = e
                    Return "TypeOf " & Expr(b.Left) & " Is " & TypeName(b.Right)
                Case SyntaxKind.AsExpression
                    Dim b As BinaryExpressionSyntax = e
                    Return "TryCast(" & Expr(b.Left) & ", " & TypeName(b.Right) & ")"
                Case SyntaxKind.CastExpression
                    Dim c As CastExpressionSyntax = e
                    Return "DirectCast(" & Expr(c.Expression) & ", " & TypeName(c.Type) & ")"
                Case SyntaxKind.TypeOfExpression
                    Return "GetType(" & TypeName(CType(e, TypeOfExpressionSyntax).Type) & ")"
                Case SyntaxKind.ObjectCreationExpression
                    Dim o As ObjectCreationExpressionSyntax = e
                    If o.Initializer IsNot Nothing Then Throw New NotSupportedException()
                    Return "New " & TypeName(o.Type) & If(o.ArgumentList Is Nothing, "()", Arguments(o.ArgumentList))
                Case SyntaxKind.ArrayCreationExpression
                    ' C# gives each dimension's length, VB its upper bound.
                    Dim a As ArrayCreationExpressionSyntax = e
                    Dim sizes = a.Type.RankSpecifiers(0).Sizes
                    Dim first = If(sizes(0).IsKind(SyntaxKind.OmittedArraySizeExpression), Rank(a.Type.RankSpecifiers(0)), "(" & String.Join(", ", sizes.Select(Function(s) Bound(s, -1))) & ")")
                    Return "New " & TypeName(a.Type.ElementType) & first & String.Concat(a.Type.RankSpecifiers.Skip(1).Select(AddressOf Rank)) & " " & If(a.Initializer Is Nothing, "{}", Expr(a.Initializer))
                Case SyntaxKind.ArrayInitializerExpression
                    Return "{" & String.Join(", ", CType(e, InitializerExpressionSyntax).Expressions.Select(AddressOf Expr)) & "}"
                Case SyntaxKind.ElementAccessExpression
                    Dim a As ElementAccessExpressionSyntax = e
                    Return Expr(a.Expression) & Arguments(a.ArgumentList)
                Case SyntaxKind.InvocationExpression
                    Dim i As InvocationExpressionSyntax = e
                    Return Expr(i.Expression) & Arguments(i.ArgumentList)
                Case SyntaxKind.SimpleMemberAccessExpression
                    Dim m As MemberAccessExpressionSyntax = e
                    Return Expr(m.Expression) & "." & Expr(m.Name)
                Case SyntaxKind.PostIncrementExpression, SyntaxKind.PreIncrementExpression, SyntaxKind.PostDecrementExpression, SyntaxKind.PreDecrementExpression
                    Dim operand = If(TryCast(e, PostfixUnaryExpressionSyntax)?.Operand, CType(e, PrefixUnaryExpressionSyntax).Operand)
                    Return Expr(operand) & If(e.IsKind(SyntaxKind.PostIncrementExpression) OrElse e.IsKind(SyntaxKind.PreIncrementExpression), " += 1", " -= 1")
                Case SyntaxKind.LogicalNotExpression, SyntaxKind.BitwiseNotExpression
                    Return "Not " & Expr(CType(e, PrefixUnaryExpressionSyntax).Operand)
                Case SyntaxKind.UnaryMinusExpression, SyntaxKind.UnaryPlusExpression
                    Dim u As PrefixUnaryExpressionSyntax = e
                    Return u.OperatorToken.Text & Expr(u.Operand)
            End Select
            Dim binary = TryCast(e, BinaryExpressionSyntax)
            If binary IsNot Nothing Then Return Expr(binary.Left) & " " & VBOperator(binary.OperatorToken.Text) & " " & Expr(binary.Right)
            Dim assignment = TryCast(e, AssignmentExpressionSyntax)
            If assignment IsNot Nothing Then
                ' a op= b keeps its form where VB has it, else becomes a = a op b.
                Dim op = assignment.OperatorToken.Text.TrimEnd("="c)
                Dim target = Expr(assignment.Left)
                If op = "" Then Return target & " = " & Expr(assignment.Right)
                If Operators.ContainsKey(op) Then Return target & " = " & target & " " & Operators(op) & " " & Expr(assignment.Right)
                If op <> "??" Then Return target & " " & op & "= " & Expr(assignment.Right)
            End If
            Throw New NotSupportedException()
        End Function

        Private Shared Function VBOperator(ByVal op As String) As String
            Return If(Operators.ContainsKey(op), Operators(op), op)
        End Function

        ' A string or char as a VB literal: quotes doubled, control characters as vbCr, vbLf,
        ' vbTab or ChrW(n), the pieces joined with &.
        Private Shared Function Quote(ByVal value As String, ByVal isChar As Boolean) As String
            Dim pieces As New List(Of String)
            Dim run As New StringBuilder
            For Each c In value
                If Char.IsControl(c) Then
                    If run.Length > 0 Then pieces.Add("""" & run.ToString() & """")
                    run.Clear()
                    pieces.Add(If(c = ControlChars.Cr, "vbCr", If(c = ControlChars.Lf, "vbLf", If(c = ControlChars.Tab, "vbTab", "ChrW(" & AscW(c) & ")"))))
                Else
                    run.Append(If(c = """"c, """""", CStr(c)))
                End If
            Next
            If run.Length > 0 OrElse pieces.Count = 0 Then pieces.Add("""" & run.ToString() & """" & If(isChar, "c", ""))
            Return String.Join(" & ", pieces)
        End Function
    End Class

End Namespace
