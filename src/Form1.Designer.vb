<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdConvert = New System.Windows.Forms.Button()
        Me.txtCS = New FastColoredTextBoxNS.FastColoredTextBox()
        Me.txtVB = New FastColoredTextBoxNS.FastColoredTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCSFiles = New System.Windows.Forms.TextBox()
        Me.cmdCSFiles = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.openFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.cmdOutputDirectory = New System.Windows.Forms.Button()
        Me.folderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.txtOutputDirectory = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtCSFile = New System.Windows.Forms.TextBox()
        Me.cmdCSFile = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.OverWrite = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnConvertCode = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdConvert
        '
        Me.cmdConvert.AutoSize = True
        Me.cmdConvert.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmdConvert.Location = New System.Drawing.Point(380, 83)
        Me.cmdConvert.Name = "cmdConvert"
        Me.cmdConvert.Size = New System.Drawing.Size(134, 23)
        Me.cmdConvert.TabIndex = 0
        Me.cmdConvert.Text = "Convert File"
        Me.cmdConvert.UseVisualStyleBackColor = True
        '
        'txtCS
        '
        Me.txtCS.AutoScrollMinSize = New System.Drawing.Size(200, 90)
        Me.txtCS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCS.Language = FastColoredTextBoxNS.Language.CSharp
        Me.txtCS.LeftBracket = Global.Microsoft.VisualBasic.ChrW(40)
        Me.txtCS.Location = New System.Drawing.Point(3, 3)
        Me.txtCS.Name = "txtCS"
        Me.txtCS.RightBracket = Global.Microsoft.VisualBasic.ChrW(41)
        Me.txtCS.Size = New System.Drawing.Size(252, 51)
        Me.txtCS.TabIndex = 0
        Me.txtCS.Text = "class Class1{void sub1(){" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    //your code start" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    int x =0;" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    //your code end" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtVB
        '
        Me.txtVB.AutoScrollMinSize = New System.Drawing.Size(25, 15)
        Me.txtVB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVB.Language = FastColoredTextBoxNS.Language.VB
        Me.txtVB.Location = New System.Drawing.Point(261, 3)
        Me.txtVB.Name = "txtVB"
        Me.txtVB.Size = New System.Drawing.Size(253, 51)
        Me.txtVB.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 172)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 29)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "C# Input"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(240, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 29)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Output"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtCSFiles
        '
        Me.txtCSFiles.AccessibleName = "textBoxCSharpProject"
        Me.txtCSFiles.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtCSFiles.Location = New System.Drawing.Point(84, 37)
        Me.txtCSFiles.Name = "txtCSFiles"
        Me.txtCSFiles.Size = New System.Drawing.Size(150, 20)
        Me.txtCSFiles.TabIndex = 5
        '
        'cmdCSFiles
        '
        Me.cmdCSFiles.AutoSize = True
        Me.cmdCSFiles.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmdCSFiles.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCSFiles.Location = New System.Drawing.Point(240, 37)
        Me.cmdCSFiles.Name = "cmdCSFiles"
        Me.cmdCSFiles.Size = New System.Drawing.Size(134, 23)
        Me.cmdCSFiles.TabIndex = 6
        Me.cmdCSFiles.Text = "..."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Gray
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label3, 4)
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.LightYellow
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(3, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(2)
        Me.Label3.Size = New System.Drawing.Size(511, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Convert all files in folder contains C# files: (dose not work on cd rom or readon" & _
    "ly folders)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'openFileDialog
        '
        Me.openFileDialog.DefaultExt = "csproj"
        Me.openFileDialog.Filter = "C# Files|*.cs*|All files|*.*"
        '
        'cmdOutputDirectory
        '
        Me.cmdOutputDirectory.AutoSize = True
        Me.cmdOutputDirectory.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmdOutputDirectory.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdOutputDirectory.Location = New System.Drawing.Point(240, 129)
        Me.cmdOutputDirectory.Name = "cmdOutputDirectory"
        Me.cmdOutputDirectory.Size = New System.Drawing.Size(134, 23)
        Me.cmdOutputDirectory.TabIndex = 8
        Me.cmdOutputDirectory.Text = "..."
        '
        'folderBrowserDialog
        '
        Me.folderBrowserDialog.Description = "Select the folder where you want to write the converted project."
        '
        'txtOutputDirectory
        '
        Me.txtOutputDirectory.AccessibleName = "textBoxOutputDirectory"
        Me.txtOutputDirectory.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtOutputDirectory.Location = New System.Drawing.Point(84, 129)
        Me.txtOutputDirectory.Name = "txtOutputDirectory"
        Me.txtOutputDirectory.Size = New System.Drawing.Size(150, 20)
        Me.txtOutputDirectory.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(3, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 29)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Out Put folder"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button1
        '
        Me.Button1.AutoSize = True
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Button1.Location = New System.Drawing.Point(380, 37)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(134, 23)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Convert All C# Files"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtCSFile
        '
        Me.txtCSFile.AccessibleName = "textBoxCSharpProject"
        Me.txtCSFile.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtCSFile.Location = New System.Drawing.Point(84, 83)
        Me.txtCSFile.Name = "txtCSFile"
        Me.txtCSFile.ReadOnly = True
        Me.txtCSFile.Size = New System.Drawing.Size(150, 20)
        Me.txtCSFile.TabIndex = 11
        '
        'cmdCSFile
        '
        Me.cmdCSFile.AutoSize = True
        Me.cmdCSFile.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmdCSFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdCSFile.Location = New System.Drawing.Point(240, 83)
        Me.cmdCSFile.Name = "cmdCSFile"
        Me.cmdCSFile.Size = New System.Drawing.Size(134, 23)
        Me.cmdCSFile.TabIndex = 12
        Me.cmdCSFile.Text = "..."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(3, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 29)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Load C# File:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OverWrite
        '
        Me.OverWrite.AutoSize = True
        Me.OverWrite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OverWrite.Location = New System.Drawing.Point(380, 129)
        Me.OverWrite.Name = "OverWrite"
        Me.OverWrite.Size = New System.Drawing.Size(134, 23)
        Me.OverWrite.TabIndex = 14
        Me.OverWrite.Text = "Over Write"
        Me.OverWrite.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LinkLabel1, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 2, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnConvertCode, 3, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCSFiles, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdCSFiles, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Button1, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdCSFile, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCSFile, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdConvert, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtOutputDirectory, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdOutputDirectory, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.OverWrite, 3, 6)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(517, 201)
        Me.TableLayoutPanel1.TabIndex = 15
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Gray
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label10, 4)
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.LightYellow
        Me.Label10.Location = New System.Drawing.Point(3, 109)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(2)
        Me.Label10.Size = New System.Drawing.Size(511, 17)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Options"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Gray
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label6, 4)
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.LightYellow
        Me.Label6.Location = New System.Drawing.Point(3, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(2)
        Me.Label6.Size = New System.Drawing.Size(511, 17)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Code Converter: Convert code in the left text box below"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Gray
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label9, 4)
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.LightYellow
        Me.Label9.Location = New System.Drawing.Point(3, 63)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(2)
        Me.Label9.Size = New System.Drawing.Size(511, 17)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "File Converter: Convert C# file to VB file"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Gray
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label7, 4)
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.LightYellow
        Me.Label7.Location = New System.Drawing.Point(3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Padding = New System.Windows.Forms.Padding(2)
        Me.Label7.Size = New System.Drawing.Size(511, 17)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Folder Converter"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnConvertCode
        '
        Me.btnConvertCode.Location = New System.Drawing.Point(380, 175)
        Me.btnConvertCode.Name = "btnConvertCode"
        Me.btnConvertCode.Size = New System.Drawing.Size(134, 23)
        Me.btnConvertCode.TabIndex = 20
        Me.btnConvertCode.Text = "Convert Code"
        Me.btnConvertCode.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(3, 34)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 29)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Input Folder:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.txtVB, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtCS, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 201)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(517, 57)
        Me.TableLayoutPanel2.TabIndex = 16
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinkLabel1.Location = New System.Drawing.Point(84, 172)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(150, 26)
        Me.LinkLabel1.TabIndex = 17
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://tools.example/CS2VB.php"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(517, 258)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MinimumSize = New System.Drawing.Size(425, 38)
        Me.Name = "Form1"
        Me.Text = "C# to VB"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdConvert As System.Windows.Forms.Button
    Friend WithEvents txtCS As FastColoredTextBoxNS.FastColoredTextBox
    Friend WithEvents txtVB As FastColoredTextBoxNS.FastColoredTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents txtCSFiles As System.Windows.Forms.TextBox
    Private WithEvents cmdCSFiles As System.Windows.Forms.Button
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents openFileDialog As OpenFileDialog
    Private WithEvents cmdOutputDirectory As Button
    Private WithEvents folderBrowserDialog As FolderBrowserDialog
    Private WithEvents txtOutputDirectory As TextBox
    Private WithEvents Label4 As Label
    Friend WithEvents Button1 As Button
    Private WithEvents txtCSFile As TextBox
    Private WithEvents cmdCSFile As Button
    Private WithEvents Label5 As Label
    Friend WithEvents OverWrite As CheckBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents btnConvertCode As System.Windows.Forms.Button
    Friend WithEvents Label10 As Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

End Class
