Imports System.IO
Imports System.Windows.Forms
Imports Xunit

' Each test shows the program's window and uses it as a user does: it fills the boxes, clicks
' the buttons and reads the right box and the files written.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own form,
    ''' and the GUID in the folder name keeps runs from sharing files.
    ''' </summary>
    Private ReadOnly form As New Global.CS2VB.Form1()
    ' A capital letter in the path: the folder converter must keep the path's case.
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "CS2VB Test " & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' Button.PerformClick raises Click only when the button can be selected, which needs a
        ' visible form, so the form is shown before any test clicks.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' Passing True deletes the folder together with every file the conversions wrote into it.
        Directory.Delete(folder, True)
    End Sub

    Private Function Find(ByVal name As String) As Control
        ' Passing True searches nested containers as well, and Single throws when the name is
        ' missing or used twice, so a renamed control fails the test at once.
        Return form.Controls.Find(name, True).Single()
    End Function

    Private Sub Click(ByVal name As String)
        CType(Find(name), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs one conversion the way a user would: it fills the left box, clicks the button and
    ''' returns the right box as the form leaves it.
    ''' </summary>
    Private Function ConvertCode(ByVal cs As String) As String
        Find("txtCS").Text = cs
        Click("btnConvertCode")
        Return Find("txtVB").Text
    End Function

    Private Function Lines(ParamArray ByVal text() As String) As String
        ' Every line, the last one included, ends with vbCrLf, the same as the converter's output;
        ' for example, Lines("a", "b") gives "a" & vbCrLf & "b" & vbCrLf.
        Return String.Concat(text.Select(Function(l) l & vbCrLf))
    End Function

    <Fact>
    Public Sub ConvertCodeTurnsTheDefaultTextIntoVB()
        ' No text is set, so the conversion runs on whatever txtCS holds when the form opens.
        Click("btnConvertCode")
        Assert.Equal(Lines("", "Class Class1", "    Private Sub sub1()", "        Dim x As Integer = 0", "    End Sub", "End Class"), Find("txtVB").Text)
    End Sub

    <Fact>
    Public Sub ConvertCodeRewritesNothingCastsAndThreadStarts()
        ' A single input holds a null test, a cast and a delegate constructor, and the test checks
        ' each of the three rewrites.
        Dim vb = ConvertCode("class A { void F(object o) { if (o == null) return; string s = (string)o; var t = new Thread(new ThreadStart(Work)); } }")
        Assert.Contains("If o Is Nothing Then", vb)
        Assert.Contains("Dim s As String = CType(o, String)", vb)
        Assert.Contains("Dim t = New Thread(New ThreadStart(AddressOf Work))", vb)
    End Sub

    <Fact>
    Public Sub ConvertCodeTurnsEachSharedClassIntoAModule()
        ' A and B are static classes and must become modules, while C, a plain class with one
        ' static field, stays a class with a Shared member.
        Dim vb = ConvertCode("namespace N { public static class A { public static int Twice(int n) { return n * 2; } } public static class B { public static void Y() { } } public class C { public static int Z; } }")
        ' The runs of spaces are the exact spacing the converter leaves, so any change to its
        ' whitespace breaks this comparison.
        Assert.Equal(Lines("", "Namespace N", "    Public       Module A", "        Public  Function Twice(ByVal n As Integer) As Integer", "            Return n * 2", "        End Function", "    End Module",
                           "    Public       Module B", "        Public  Sub Y()", "        End Sub", "    End Module", "    Public Class C", "        Public Shared Z As Integer", "    End Class", "End Namespace"), vb)
    End Sub

    <Fact>
    Public Sub ConvertCodePutsParseErrorsAsCommentsAboveTheCode()
        ' The unclosed parameter list causes a parse error; StringSplitOptions.None keeps empty
        ' entries, so the final "" below comes from the last line end.
        Dim vb = ConvertCode("class A { void F( }").Split({vbCrLf}, StringSplitOptions.None)
        Assert.Matches("^'Line 1, column \d+: .+", vb(0))
        ' Once the leading error comments are skipped, the class and method the converter could
        ' still recover must remain.
        Assert.Equal({"Class A", "    Private Sub F()", "End Class", ""}, vb.SkipWhile(Function(l) l.StartsWith("'")))
    End Sub

    <Fact>
    Public Sub ConvertFileWritesTheVBFileIntoTheOutputFolder()
        Dim source = Path.Combine(folder, "Program.cs")
        File.WriteAllText(source, "class Program { }")
        Dim output = Directory.CreateDirectory(Path.Combine(folder, "Out")).FullName
        Find("txtCSFile").Text = source
        Find("txtOutputDirectory").Text = output
        Click("cmdConvert")
        ' The output file keeps the source's base name with a .vb extension and goes into the
        ' chosen folder.
        Assert.Equal(Lines("Class Program", "End Class"), File.ReadAllText(Path.Combine(output, "Program.vb")))
        ' The right box also logs which source file was converted.
        Assert.Contains("'File: " & source, Find("txtVB").Text)
    End Sub

    <Fact>
    Public Sub ConvertAllWalksTheFolderTreeAndKeepsExistingOutput()
        Dim write = Sub(name As String, text As String)
                        ' The parent folders are created first, so names with subpaths such as
                        ' "Sub/Helper.cs" can be written.
                        Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(folder, name)))
                        File.WriteAllText(Path.Combine(folder, name), text)
                    End Sub
        write("Program.cs", "class Program { }")
        write("Sub/Helper.cs", "class Helper { }")
        ' A source file under obj must not produce any .vb output.
        write("obj/Debug/App.AssemblyInfo.cs", "class Info { }")
        write("App.csproj", "<Project>" & vbCrLf & "<ItemGroup><Compile Include=""Program.cs"" /></ItemGroup>" & vbCrLf & "</Project>")
        write("App.sln", "Project(""{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}"") = ""App"", ""App.csproj""")
        ' Kept.vb already exists, so without OverWrite the first run must leave its text
        ' unchanged.
        write("Kept.cs", "class Kept { }")
        write("Kept.vb", "' kept")
        Find("txtCSFiles").Text = folder
        Click("Button1")
        Assert.Contains("Class Program", File.ReadAllText(Path.Combine(folder, "Program.vb")))
        Assert.Contains("Class Helper", File.ReadAllText(Path.Combine(folder, "Sub", "Helper.vb")))
        Assert.Empty(Directory.GetFiles(Path.Combine(folder, "obj"), "*.vb", SearchOption.AllDirectories))
        Dim project = File.ReadAllText(Path.Combine(folder, "App.vbproj"))
        Assert.Contains("<Import Include=""Microsoft.VisualBasic"" />", project)
        Assert.Contains("<Compile Include=""Program.vb"" />", project)
        Assert.Equal("Project(""{F184B08F-C81C-45F6-A57F-5ABD9991F28F}"") = ""App"", ""App.vbproj""", File.ReadAllText(Path.Combine(folder, "App_vb.sln")))
        Assert.Equal("' kept", File.ReadAllText(Path.Combine(folder, "Kept.vb")))
        ' The walk ends by writing "Done" to the right box.
        Assert.EndsWith("Done", Find("txtVB").Text)

        ' With OverWrite checked, a second run must replace the existing Kept.vb.
        CType(Find("OverWrite"), CheckBox).Checked = True
        Click("Button1")
        Assert.Contains("Class Kept", File.ReadAllText(Path.Combine(folder, "Kept.vb")))

        ' A chosen output folder takes the tree's copy; bin is skipped, so it is not walked.
        Find("txtOutputDirectory").Text = Path.Combine(folder, "bin")
        Click("Button1")
        ' The tree's subfolder layout is rebuilt under the chosen output folder.
        Assert.Contains("Class Helper", File.ReadAllText(Path.Combine(folder, "bin", "Sub", "Helper.vb")))
    End Sub
End Class
