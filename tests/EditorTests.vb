''' <summary>
''' Drives the editor form through its buttons and checks labels, file-name fields, text box
''' contents and the files left in the program's folder. It covers the SBASIC, assembly and BDS C
''' editors, plus colouring, the library merge and the help buttons. Each step sets up files or
''' dialog answers, then clicks, then asserts. Each of the three editors ends with the same cancel
''' check, run against the name the Save As just before it set.
''' </summary>
Public Class EditorTests

    ''' <summary>
    ''' Selecting one character makes SelectionColor report that character alone; the box's
    ''' selection is left moved.
    ''' </summary>
    Private Shared Function ColourAt(ByVal Box As RichTextBox, ByVal Index As Integer) As Color
        Box.Select(Index, 1)
        Return Box.SelectionColor
    End Function

    ''' <summary>A cancelled Save As and then a cancelled Open: the editor keeps its name, and
    ''' nothing is written into the program's folder under it.</summary>
    Private Shared Sub CancelSaveAsAndOpen(ByVal SaveAs As Button, ByVal Open As Button, ByVal Name As Label)
        ' Before is taken while the last Save As name is current; after both cancels the label
        ' must still show it and no file of that name may sit in Root.
        Dim Before As String = Name.Text
        Answer(Cancel, Cancel)
        Click(SaveAs)
        Click(Open)
        Assert.Equal(Before, Name.Text)
        Assert.False(IO.File.Exists(IO.Path.Combine(Root, Before)))
    End Sub

    <Fact>
    Public Sub SbasicNewSaveOpenSaveAsAndColourButton()
        Using Form = NewForm()
            Answer("hello.bas")
            Click(Form.Button11)
            ' The answer was "hello.bas", but the label shows "HELLO.BAS": the name is kept
            ' upper-cased.
            Assert.Equal("HELLO.BAS", Form.Label5.Text)
            Assert.Contains("print ""Hello World""", Form.RichTextBox1.Text)
            Click(Form.Button13)
            Assert.Contains("print ""Hello World""", ReadFile("HELLO.BAS"))
            Assert.False(Form.SbasicChanged)

            WriteFile("OPENME.BAS", "print 1" & vbLf)
            Answer(InFolder("OPENME.BAS"))
            Click(Form.Button12)
            Assert.Equal("OPENME.BAS", Form.SbasicFile)
            ' TrimEnd drops the line end, which the box and the file ("print 1" and LF) need not
            ' hold alike.
            Assert.Equal("print 1", Form.RichTextBox1.Text.TrimEnd())

            Answer(InFolder("COPY.BAS"))
            Click(Form.Button14)
            Assert.Equal("COPY.BAS", Form.Label5.Text)
            Assert.Equal("print 1", ReadFile("COPY.BAS").TrimEnd())
            ' COPY.BAS is current here, so the cancel check expects the label to stay "COPY.BAS".
            CancelSaveAsAndOpen(Form.Button14, Form.Button12, Form.Label5)

            ' The button's caption names the next action: after turning colouring off it reads
            ' "Color On" and the "p" of print is black; a second click turns colouring back on,
            ' showing blue.
            Click(Form.Button1)
            Assert.Equal("Color On", Form.Button1.Text)
            Assert.Equal(Color.Black, ColourAt(Form.RichTextBox1, 0))
            Click(Form.Button1)
            Assert.Equal("Color Off", Form.Button1.Text)
            Assert.Equal(Color.Blue, ColourAt(Form.RichTextBox1, 0))
        End Using
    End Sub

    <Fact>
    Public Sub ColouringMarksKeywordsCommentsAndStrings()
        Using Form = NewForm()
            ' Expected colours: "comment" opens a block that keeps "x" green until "end" (blue);
            ' "rem" makes "note" green; "print" is blue, "ab" and its closing quote (IndexOf("ab")
            ' + 2) red, "as" gold, and "y" stays black.
            Dim Source As String = "comment" & vbLf & "x" & vbLf & "end" & vbLf & "rem note" & vbLf & "print ""ab"" as y" & vbLf
            Dim Box As RichTextBox = Form.RichTextBox1
            Box.Text = Source
            Form.ColorSbasic()
            Assert.Equal(Color.Green, ColourAt(Box, Source.IndexOf("x")))
            Assert.Equal(Color.Blue, ColourAt(Box, Source.IndexOf("end")))
            Assert.Equal(Color.Green, ColourAt(Box, Source.IndexOf("note")))
            Assert.Equal(Color.Blue, ColourAt(Box, Source.IndexOf("print")))
            Assert.Equal(Color.Red, ColourAt(Box, Source.IndexOf("ab")))
            Assert.Equal(Color.Red, ColourAt(Box, Source.IndexOf("ab") + 2))
            Assert.Equal(Color.Gold, ColourAt(Box, Source.IndexOf(" as ") + 1))
            Assert.Equal(Color.Black, ColourAt(Box, Source.IndexOf(" y") + 1))
        End Using
    End Sub

    <Fact>
    Public Sub LibraryIsListedAtStartAndMergedAtTheCursor()
        WriteFile("SQUARE.BAS", "procedure square" & vbCrLf & "end" & vbCrLf)
        ' Both files are written before NewForm, since the library list is filled when the form
        ' starts.
        WriteFile("Settings.INI", "NOPORT" & vbCrLf & "38400" & vbCrLf)
        Using Form = NewForm()
            Form.Show()
            Assert.Contains("SQUARE.BAS", Form.ComboBox1.Items.Cast(Of String))
            Form.RichTextBox1.Text = "ABCDE" & vbLf & "rem MAIN"
            ' Offset 6 is just past "ABCDE" and its LF, the start of "rem MAIN", so the library's
            ' two lines land between the existing ones.
            Form.RichTextBox1.SelectionStart = 6
            Form.ComboBox1.Text = "SQUARE.BAS"
            Click(Form.Button17)
            Assert.Equal({"ABCDE", "procedure square", "end", "rem MAIN"}, Form.RichTextBox1.Lines)
        End Using
    End Sub

    <Fact>
    Public Sub HelpButtonsLoadTheHelpFiles()
        WriteFile("SBEntire.txt", "SBASIC reference")
        WriteFile("SBSIMH.txt", "SIMH compiler notes")
        Using Form = NewForm()
            ' PROG.BAS is set as the current file with unsaved text, so the check after the Using
            ' shows whether a help button saved it first.
            Form.SbasicFile = "PROG.BAS"
            Form.RichTextBox1.Text = "print 1"
            Click(Form.Button16)
            Assert.Equal("SBASIC reference", Form.RichTextBox1.Text)
            Assert.False(Form.ColorOn)
            Assert.Equal("Filename", Form.Label5.Text)
            Click(Form.Button15)
            Assert.Equal("SIMH compiler notes", Form.RichTextBox1.Text)
        End Using
        ' Checked after the form is gone: PROG.BAS holds "print 1", so loading help text did not
        ' lose the program.
        Assert.Equal("print 1", ReadFile("PROG.BAS").TrimEnd())
    End Sub

    <Fact>
    Public Sub AssemblyNewSaveOpenSaveAs()
        Using Form = NewForm()
            Answer("test.asm")
            Click(Form.Button28)
            Assert.Equal("TEST.ASM", Form.Label41.Text)
            Assert.Contains("org 100H", Form.RichTextBox4.Text)
            Click(Form.Button31)
            Assert.Contains("org 100H", ReadFile("TEST.ASM"))

            WriteFile("OTHER.ASM", vbTab & "ret")
            Answer(InFolder("OTHER.ASM"))
            Click(Form.Button30)
            Assert.Equal("OTHER.ASM", Form.AssemblyFile)
            Assert.Equal(vbTab & "ret", Form.RichTextBox4.Text.TrimEnd())

            Answer(InFolder("KEPT.ASM"))
            Click(Form.Button33)
            Assert.Equal("KEPT.ASM", Form.Label41.Text)
            Assert.Equal(vbTab & "ret", ReadFile("KEPT.ASM").TrimEnd())
            CancelSaveAsAndOpen(Form.Button33, Form.Button30, Form.Label41)
        End Using
    End Sub

    <Fact>
    Public Sub BdsCNewSaveOpenSaveAsAndLineNumbers()
        Using Form = NewForm()
            Answer("hello.c")
            Click(Form.Button34)
            Assert.Equal("HELLO.C", Form.Label12.Text)
            Click(Form.Button38)
            Assert.Contains("#include <stdio.h>", ReadFile("HELLO.C"))

            WriteFile("TWO.C", "main()" & vbLf & "{}")
            Answer(InFolder("TWO.C"))
            Click(Form.Button37)
            Assert.Equal("TWO.C", Form.BDSCfile)
            Click(Form.Button46)
            ' Each line gets a " n:  " prefix; the two Replace calls turn LF, CR LF or CR CR LF
            ' endings into one CR LF, so " 1:  main()" and " 2:  {}" compare whatever ending the
            ' box uses.
            Assert.Equal(" 1:  main()" & vbCrLf & " 2:  {}" & vbCrLf, Form.RichTextBox7.Text.Replace(vbLf, vbCrLf).Replace(vbCr & vbCr, vbCr))

            Answer(InFolder("THREE.C"))
            Click(Form.Button39)
            Assert.Equal("THREE.C", Form.Label12.Text)
            ' THREE.C keeps the single LF of the opened TWO.C text.
            Assert.Equal("main()" & vbLf & "{}", ReadFile("THREE.C").TrimEnd())
            CancelSaveAsAndOpen(Form.Button39, Form.Button37, Form.Label12)
        End Using
    End Sub

End Class
