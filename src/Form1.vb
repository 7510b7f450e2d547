' Converts C# source to VB.NET by parsing it with NRefactory, printing the syntax tree as VB, and
' then patching the printed text with regular expressions. There are three entry points: text
' pasted into txtCS, a single chosen file, or a whole folder tree. ConvertFolder walks the tree
' and hands each folder's files to ConvertFiles. ConvertFiles sends .cs files through ConvertFile
' and ConvertCodes, and rewrites project and solution files as text. txtOutputDirectory.Text is
' shared state: every write reads it, and ConvertFolder changes it while recursing. txtVB shows
' either the converted code or a running log.
Option Compare Text

Imports System.IO
Imports System.Text.RegularExpressions
Imports ICSharpCode.NRefactory
Imports ICSharpCode.NRefactory.Ast
Imports ICSharpCode.NRefactory.PrettyPrinter

Public Class Form1

    ''' <summary>
    ''' Returns the VB text, or Nothing on an exception. Parser errors are appended to sError
    ''' instead of stopping the conversion, so the output can come from a partly parsed tree.
    ''' </summary>
    Private Function ConvertCodes(ByVal sCodes As String, ByRef sError As String) As String
        Try
            'Parse the program
            Dim cu As Ast.CompilationUnit
            Dim p As IParser = ParserFactory.CreateParser(SupportedLanguage.CSharp, New StringReader(sCodes))
            Dim sVBNetOutputCode As String
            p.Parse()
            If p.Errors.Count > 0 Then
                sError = sError & p.Errors.ErrorOutput
            End If

            cu = p.CompilationUnit

            'Create the .NET code
            Dim net As New VBNetOutputVisitor

            cu.AcceptVisitor(net, DBNull.Value)

            sVBNetOutputCode = net.Text

            ' Shared classes are rewritten only when the printed text contains one.
            If Regex.IsMatch(sVBNetOutputCode, "\bShared Class\b", RegexOptions.IgnoreCase) Then
                SharedClass2Module(sVBNetOutputCode)
            End If
            ' This replaces every occurrence, including any inside string literals and comments.
            sVBNetOutputCode = sVBNetOutputCode.Replace("DirectCast", "CType")
            ' The lambda assigns back to sVBNetOutputCode, so each call works on the result of the
            ' one before.
            Dim ReplaceText = Sub(sFrom As String, sTo As String) sVBNetOutputCode = Regex.Replace(sVBNetOutputCode, sFrom, sTo, RegexOptions.IgnoreCase)
            ' Nothing must be followed by a space and a non-space character, so comparisons change
            ' but a line ending in "= Nothing" does not. For example, "If x = Nothing Then"
            ' becomes "If x Is Nothing Then".
            ReplaceText("= (Nothing \S)", "Is ${1}")
            ReplaceText("<> (Nothing \S)", "IsNot ${1}")
            ' The lookahead skips calls that already have AddressOf. For example, "New
            ' ThreadStart(Run)" becomes "New ThreadStart(AddressOf Run)".
            ReplaceText("New ThreadStart\((?!AddressOf\b)", "New ThreadStart(AddressOf ")

            Return sVBNetOutputCode

        Catch ex As Exception
            ErrMsg(ex)
            ' On failure the callers get Nothing: ConvertFile then writes no file, and the others
            ' show an empty result.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Turns each Shared Class into a Module by tracking nesting with iLevel. Level 1 is the shared
    ''' class itself, and higher levels are classes nested inside it. Only the End Class seen at
    ''' level 1 becomes End Module.
    ''' </summary>
    Private Sub SharedClass2Module(ByRef sVBNetOutputCode As String)
        Dim MC As MatchCollection

        ' The matches are found once, on the text before any edits; iShift is how far the edits
        ' so far have moved the text after them.
        MC = Regex.Matches(sVBNetOutputCode, "^\s*(?:(?:(?:Public |Private |Friend |Protected Friend )?(?'ClassStart'(?:Shared )?Class\b))|(?:End (?'ClassEnd'Class\b)))", RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.Singleline)

        ' Each match holds either a ClassStart group or a ClassEnd group, matched at the start of
        ' a line with an optional access modifier in front.
        If Not MC Is Nothing Then
            Dim iLevel As Integer = 0
            Dim iShift As Integer = 0
            Dim ClassStartGroup As Group
            Dim ClassEndGroup As Group
            For Each m As Match In MC
                ClassStartGroup = m.Groups("ClassStart")
                ClassEndGroup = m.Groups("ClassEnd")
                If Not ClassStartGroup Is Nothing AndAlso Not String.IsNullOrEmpty(ClassStartGroup.Value) Then
                    If ClassStartGroup.Value.ToLower.Contains("shared") Then
                        iLevel = 1
                        ' The 12 characters of "Shared Class" become 6 spaces and "Module", which
                        ' is also 12 characters. Offsets do not move, so iShift stays unchanged.
                        ' For example, "Public Shared Class Util" becomes "Public       Module
                        ' Util".
                        sVBNetOutputCode = sVBNetOutputCode.Substring(0, ClassStartGroup.Index + iShift) & Space(Len("Shared Class") - Len("Module")) & "Module" & sVBNetOutputCode.Substring(ClassStartGroup.Index + iShift + ClassStartGroup.Length)
                    ElseIf iLevel > 0 Then
                        iLevel += 1
                    End If
                ElseIf Not ClassEndGroup Is Nothing AndAlso Not String.IsNullOrEmpty(ClassEndGroup.Value) Then
                    If iLevel = 1 Then
                        ' "Module" is one character longer than "Class", so every later match
                        ' index is off by one more. iShift adds that offset.
                        sVBNetOutputCode = sVBNetOutputCode.Substring(0, ClassEndGroup.Index + iShift) & "Module" & sVBNetOutputCode.Substring(ClassEndGroup.Index + iShift + ClassEndGroup.Length)
                        iShift += Len("Module") - Len("Class")
                    ElseIf iLevel > 1 Then
                        iLevel -= 1
                    End If
                End If
            Next
        End If
        ' Only Shared inside a module is rewritten: after a Module line, with no End Module line
        ' between them. Classes that stay classes keep their Shared members.
        Dim sInModule As String = "(?<=^[ \t]*(?!End )(?:\w+ +)*Module\b(?:(?!^[ \t]*End Module\b).)*)"
        ' The word Shared with no word before it becomes Public. For example, "    Shared Sub X"
        ' becomes "    Public Sub X".
        sVBNetOutputCode = Regex.Replace(sVBNetOutputCode, "(?<!\w )\bShared\b" & sInModule, "Public", RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.Singleline)
        ' A Shared that follows a word, such as "Public Shared Function F", is simply removed
        ' because a modifier is already there. This leaves "Public  Function F" with two spaces.
        sVBNetOutputCode = Regex.Replace(sVBNetOutputCode, "(?<=\w )Shared\b" & sInModule, "", RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.Singleline)
    End Sub

    ''' <summary>
    ''' Converts one .cs file, writes the .vb file into txtOutputDirectory, and logs the error and
    ''' file lines to txtVB. It returns the VB text, or Nothing on failure.
    ''' </summary>
    Private Function ConvertFile(ByVal sFile As String) As String
        Try
            Dim sContent As String = File.ReadAllText(sFile)
            Dim sError As String = ""

            ' With no output folder set, the output goes next to the source file.
            If String.IsNullOrEmpty(Me.txtOutputDirectory.Text) Then
                Me.txtOutputDirectory.Text = Path.GetDirectoryName(sFile)
            End If
            ' A folder run points the output at subfolders that may not exist yet.
            Directory.CreateDirectory(Me.txtOutputDirectory.Text)

            Dim sVB As String = ConvertCodes(sContent, sError)
            ' A failed conversion (Nothing) writes no file, so a later run tries it again.
            If Not sVB Is Nothing AndAlso (Me.OverWrite.Checked OrElse Dir(Me.txtOutputDirectory.Text, vbDirectory) <> "") Then
                ' Every ".cs" in the file name becomes ".vb". For example, "Form1.Designer.cs"
                ' becomes "Form1.Designer.vb".
                Dim sVBFile As String = Me.txtOutputDirectory.Text & "\" & Replace(Path.GetFileName(sFile), ".cs", ".vb")
                File.WriteAllText(sVBFile, sVB)
            End If

            If Not sError = "" Then
                txtVB.AppendText("'Error: " & sError & vbCrLf & vbCrLf)
            End If
            ' DoEvents lets the form repaint the log between files during a long folder run.
            Application.DoEvents()
            txtVB.AppendText("'File: " & sFile & vbCrLf & vbCrLf)

            Return sVB
        Catch ex As Exception
            ErrMsg(ex)
            Return Nothing
        End Try
    End Function

    Private Sub ConvertClick(sender As Object, e As EventArgs) Handles cmdConvert.Click
        Try
            Dim sError As String = ""
            Dim sVB As String
            ' A file path takes priority over pasted text. In the file branch, errors go to the
            ' log through ConvertFile, so the local sError stays empty and no message box appears.
            If Me.txtCSFile.Text <> "" Then
                sVB = ConvertFile(Me.txtCSFile.Text)
                txtVB.AppendText(sVB)
            Else
                sVB = ConvertCodes(txtCS.Text, sError)
                Me.txtVB.Text = sVB
            End If
            If Trim(sError) <> "" Then
                MsgBox(sError)
            End If
        Catch ex As Exception
            ErrMsg(ex)
        End Try

    End Sub

    Private Sub cmdCSFiles_Click(sender As System.Object, e As System.EventArgs) Handles cmdCSFiles.Click
        Try
            Dim result As DialogResult = Me.folderBrowserDialog.ShowDialog(Me)
            If result = Windows.Forms.DialogResult.OK Then
                txtCSFiles.Text = folderBrowserDialog.SelectedPath
                ' Setting txtCSFiles also fires txtCSFiles_TextChanged, which points the output
                ' folder at the chosen folder.
                Me.txtCS.Text = ""
            End If
        Catch ex As Exception
            ErrMsg(ex)
        End Try
    End Sub

    Private Sub cmdOutputDirectory_Click(sender As System.Object, e As System.EventArgs) Handles cmdOutputDirectory.Click
        Try
            Dim result As DialogResult = Me.folderBrowserDialog.ShowDialog(Me)
            If result = Windows.Forms.DialogResult.OK Then
                txtOutputDirectory.Text = folderBrowserDialog.SelectedPath
            End If
        Catch ex As Exception
            ErrMsg(ex)
        End Try
    End Sub

    Private Sub cmdCSFile_Click(sender As System.Object, e As System.EventArgs) Handles cmdCSFile.Click
        Dim result As DialogResult

        Try
            result = Me.openFileDialog.ShowDialog(Me)
            If result = Windows.Forms.DialogResult.OK Then
                txtCSFile.Text = Me.openFileDialog.FileName
                ' The file's path is kept as well as its text, so a later Convert click takes the
                ' file branch of ConvertClick.
                txtCS.Text = File.ReadAllText(Me.openFileDialog.FileName)
            End If
        Catch ex As Exception
            ErrMsg(ex)
        End Try
    End Sub

    Private Sub Convert_CS2VB_Files_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            ' The source folder must exist before anything is cleared or written.
            If Not Directory.Exists(Me.txtCSFiles.Text) Then
                MsgBox("Please Choose the folder that contains your files")
                Exit Sub
            End If
            txtVB.Text = ""
            ConvertFolder(Me.txtCSFiles.Text)
            txtVB.AppendText("Done")
        Catch ex As Exception
            ErrMsg(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recursive walk of a folder. Its own files are handled first, then each subfolder with
    ''' txtOutputDirectory pointed at the matching output subfolder.
    ''' </summary>
    Private Sub ConvertFolder(ByVal sfolder As String)
        Dim sFiles() As String
        Dim sDirs() As String

        Dim i As Integer
        Try
            ' Build output and .svn folders are skipped, after a \ or a / separator. Like ignores
            ' case under Option Compare Text.
            If sfolder Like "*[\/]bin" Then Exit Sub
            If sfolder Like "*[\/]obj" Then Exit Sub
            If sfolder Like "*[\/]debug" Then Exit Sub
            If sfolder Like "*[\/]release" Then Exit Sub
            If sfolder Like "*[\/].svn" Then Exit Sub

            ' The leading ' keeps the log lines valid as VB comments.
            txtVB.AppendText("'       Manage Folder: " & sfolder & vbCrLf & vbCrLf)

            sFiles = Directory.GetFiles(sfolder)
            ConvertFiles(sFiles)

            sDirs = Directory.GetDirectories(sfolder)

            ' Each subfolder's output goes into the subfolder of the same name in this folder's
            ' output, which is set back after the loop. UBound of an empty array is -1, so a
            ' folder with no subfolders skips the loop.
            Dim sOutputDirectory As String = txtOutputDirectory.Text
            For i = 0 To UBound(sDirs)
                txtOutputDirectory.Text = Path.Combine(sOutputDirectory, Path.GetFileName(sDirs(i)))
                ConvertFolder(sDirs(i))
            Next
            txtOutputDirectory.Text = sOutputDirectory
        Catch ex As Exception
            ErrMsg(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles one folder's files. .cs files go through ConvertFile, and project and solution files
    ''' are rewritten as text. Other files are ignored. An existing output file is left alone unless
    ''' OverWrite is checked.
    ''' </summary>
    Private Sub ConvertFiles(ByRef files() As String)
        Dim i As Integer
        Dim sOutputFile As String
        Dim sOutputContent As String
        Dim iPos As Integer
        Try

            For i = 0 To UBound(files)
                sOutputFile = ""
                ' Like must match the whole name, so "*.cs" does not match ".csproj" files.
                If files(i) Like "*.cs" Then
                    sOutputFile = txtOutputDirectory.Text & "\" & Replace(Path.GetFileName(files(i)), ".cs", ".vb")
                    If Me.OverWrite.Checked OrElse Not File.Exists(sOutputFile) Then
                        ConvertFile(files(i))
                    End If
                ElseIf files(i) Like "*.csproj*" Or files(i) Like "*.sln" Then
                    Dim sExt As String = System.IO.Path.GetExtension(files(i))
                    If sExt = ".exe" Then
                        Continue For
                    ElseIf sExt = ".dll" Then
                        Continue For
                    ElseIf sExt = ".pdb" Then
                        Continue For
                    End If
                    sOutputContent = File.ReadAllText(files(i))
                    ' Applied to both project and solution files. The ".cs" to ".vb" replacement
                    ' also renames the source and project paths listed inside them.
                    sOutputContent = Replace(sOutputContent, "CSharp", "VisualBasic")
                    sOutputContent = Replace(sOutputContent, ".cs", ".vb")
                    If files(i) Like "*.csproj" Then
                        ' All three DefineConstants forms are removed.
                        sOutputContent = Replace(sOutputContent, "<DefineConstants>DEBUG;TRACE</DefineConstants>", "")
                        sOutputContent = Replace(sOutputContent, "<DefineConstants>TRACE</DefineConstants>", "")
                        sOutputContent = Replace(sOutputContent, "<DefineConstants>DEBUG</DefineConstants>", "")
                        If Not sOutputContent.Contains("<Import Include=""Microsoft.VisualBasic"" />") Then
                            iPos = sOutputContent.IndexOf("<ItemGroup>")
                            If iPos > -1 Then
                                ' A new ItemGroup with the Microsoft.VisualBasic import is
                                ' inserted before the first existing one. If the project has no
                                ' ItemGroup, nothing is added.
                                sOutputContent = sOutputContent.Substring(0, iPos) & vbCrLf & "<ItemGroup>" & vbCrLf & "  <Import Include=""Microsoft.VisualBasic"" />" & vbCrLf & "</ItemGroup>" & vbCrLf & sOutputContent.Substring(iPos)
                            End If
                        End If

                    End If

                    If files(i) Like "*.sln" Then
                        ' Solutions already named "_vb.sln" are skipped, so a repeated run does
                        ' not produce "App_vb_vb.sln".
                        If files(i) Like "*_vb.sln" Then
                        Else
                            sOutputFile = txtOutputDirectory.Text & "\" & Replace(Path.GetFileName(files(i)), ".sln", "_vb.sln")
                            If Me.OverWrite.Checked OrElse Not File.Exists(sOutputFile) Then
                                ' One project-type GUID is swapped for another, only in solution
                                ' output.
                                sOutputContent = Replace(sOutputContent, "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}")

                                Directory.CreateDirectory(txtOutputDirectory.Text)
                                File.WriteAllText(sOutputFile, sOutputContent)
                                txtVB.AppendText("File: " & files(i) & vbCrLf & vbCrLf)
                            End If
                        End If
                    Else
                        ' For example, "App.csproj" becomes "App.vbproj" and "App.csproj.user"
                        ' becomes "App.vbproj.user".
                        sOutputFile = txtOutputDirectory.Text & "\" & Replace(Path.GetFileName(files(i)), ".cs", ".vb")
                        If Me.OverWrite.Checked OrElse Not File.Exists(sOutputFile) Then
                            Directory.CreateDirectory(txtOutputDirectory.Text)
                            File.WriteAllText(sOutputFile, sOutputContent)
                            txtVB.AppendText("File: " & files(i) & vbCrLf & vbCrLf)
                        End If
                    End If

                End If
            Next
        Catch ex As Exception
            ErrMsg(ex)
        End Try

    End Sub

    Private Sub txtCSFiles_TextChanged(sender As Object, e As EventArgs) Handles txtCSFiles.TextChanged
        ' The output folder follows the source folder, so by default the converted files are
        ' written beside the originals.
        Me.txtOutputDirectory.Text = txtCSFiles.Text
    End Sub

    ''' <summary>Shows the exception's message to the user.</summary>
    Private Sub ErrMsg(ByVal ex As Exception)
        MsgBox(ex.Message, MsgBoxStyle.Critical)
    End Sub

    Private Sub btnConvertCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvertCode.Click
        Dim sError As String = ""
        Dim sVB As String = ConvertCodes(Me.txtCS.Text, sError)
        If Not String.IsNullOrEmpty(sError) Then
            ' The pattern "^" matches at every line start because of Multiline, so each error line
            ' gets a ' prefix. The errors then read as VB comments above the converted code.
            sError = Regex.Replace(sError, "^", "'", RegexOptions.Multiline Or RegexOptions.Singleline)
        End If
        Me.txtVB.Text = sError & vbCrLf & sVB
    End Sub
End Class
