' Stand-in for the FastColoredTextBox control: a plain multi-line text box with scroll bars
' and no word wrap, holding the properties Form1.Designer.vb sets that a TextBox lacks.
' It does no syntax colouring.
Imports System.Drawing
Imports System.Windows.Forms

Namespace FastColoredTextBoxNS

    Public Enum Language
        CSharp
        VB
    End Enum

    Public Class FastColoredTextBox
        Inherits TextBox

        Public Sub New()
            Multiline = True
            ScrollBars = ScrollBars.Both
            WordWrap = False
        End Sub

        Public Property Language As Language
        Public Property LeftBracket As Char
        Public Property RightBracket As Char
        Public Property AutoScrollMinSize As Size
    End Class

End Namespace
