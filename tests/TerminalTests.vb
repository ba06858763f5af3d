''' <summary>
''' Checks the terminal emulation: characters fed one at a time are drawn into an 80-column grid in
''' TextBox3 and mirrored as plain text in RichTextBox3, while escape codes move the cursor, erase,
''' delete and insert lines, and scroll. The early tests call the drawing methods on a form that is
''' never shown. Later ones start the form on a serial line and go through board output or through
''' keys sent to the KeyPress handler. Rows are read back by fixed offset, so the helpers depend on
''' the grid's row width.
''' </summary>
Public Class TerminalTests

    ''' <summary>
    ''' The grid text is rebuilt only once, after every character has reached both the grid and the
    ''' scroll tab.
    ''' </summary>
    Private Shared Sub Feed(ByVal Form As frmMain, ByVal Text As String)
        For Each Character As Char In Text
            Form.DisplayCharacter(Character.ToString())
            Form.ScrollWindow(Character.ToString())
        Next
        Form.RedrawDisplay()
    End Sub

    ''' <summary>
    ''' Each row is 80 columns plus CR LF, 82 characters, so row 1 starts at offset 82; trimming
    ''' makes a blank row compare as empty.
    ''' </summary>
    Private Shared Function Row(ByVal Form As frmMain, ByVal Number As Integer) As String
        Return Form.TextBox3.Text.Substring(Number * 82, 80).TrimEnd()
    End Function

    <Fact>
    Public Sub BoardOutputIsDrawnAndMirroredInTheScrollTab()
        Using Form = NewForm()
            Form.StartScreen()
            Feed(Form, "A>DIR" & vbCr & vbLf & "PIP     COM")
            Assert.Equal("A>DIR", Row(Form, 0))
            Assert.Equal("PIP     COM", Row(Form, 1))
            ' The caret follows the cursor: row 1 starts at 82, and "PIP     COM" is 11 characters
            ' long.
            Assert.Equal(82 + 11, Form.TextBox3.SelectionStart)
            Assert.Equal("A>DIR" & vbLf & "PIP     COM", Form.RichTextBox3.Text.Replace(vbCr, vbLf))
        End Using
    End Sub

    <Fact>
    Public Sub ScreenCodesMoveTheCursorAndClear()
        Dim Esc As String = Chr(27)
        Using Form = NewForm()
            Form.StartScreen()
            Feed(Form, "HELLO" & Chr(8) & "P")
            Assert.Equal("HELLP", Row(Form, 0))
            ' ESC[row;colH is one-based, so X goes to row index 4, column 9; ESC= takes characters
            ' offset by 32, "%" (37) giving row 5 and "(" (40) giving column 8.
            Feed(Form, Esc & "[5;10HX" & Esc & "=%(Y")
            Assert.Equal(New String(" "c, 9) & "X", Row(Form, 4))
            Assert.Equal(New String(" "c, 8) & "Y", Row(Form, 5))
            Feed(Form, Esc & "[HAB" & Chr(1) & Chr(200))
            ' Control characters appear as a caret and letter, and codes above ASCII as their
            ' number in braces.
            Assert.Equal("AB^A{200}", Row(Form, 0))
            Feed(Form, Esc & "[H" & Esc & "[K")
            Assert.Equal("", Row(Form, 0))
            Feed(Form, Esc & "[5;1H" & Esc & "[J")
            Assert.Equal("", Row(Form, 4))
            Assert.Equal("", Row(Form, 5))
            Feed(Form, Esc & "[1;1HTOP" & Esc & "[2J")
            Assert.Equal("", Row(Form, 0))
            Assert.Equal(0, Form.CursX)
            Assert.Equal(0, Form.CursY)
        End Using
    End Sub

    <Fact>
    Public Sub LinesAreDeletedAndInsertedAtTheCursorAndPositionsStayOnTheScreen()
        Dim Esc As String = Chr(27)
        Using Form = NewForm()
            Form.StartScreen()
            Feed(Form, "TOP")
            For Line As Integer = 1 To 30
                Feed(Form, Esc & "[" & (Line + 1) & ";1HROW" & Line)
            Next
            ' Deleting row index 5 drops ROW5 and pulls the rows below up one.
            Feed(Form, Esc & "[6;1H" & Esc & "[M")
            Assert.Equal("TOP", Row(Form, 0))
            Assert.Equal("ROW6", Row(Form, 5))
            Assert.Equal("ROW30", Row(Form, 29))
            ' The blank inserted at index 25 pushes ROW26, which the delete moved up, back down to
            ' 26.
            Feed(Form, Esc & "[26;1H" & Esc & "[L")
            Assert.Equal("", Row(Form, 25))
            Assert.Equal("ROW26", Row(Form, 26))
            Assert.Equal("ROW30", Row(Form, 30))
            ' Positions are clamped: 0;0 acts as the top-left cell, and row 60 by either code
            ' lands on index 40, the last row.
            Feed(Form, Esc & "[0;0HA" & Esc & "[60;5HB" & Esc & "=" & Chr(32 + 60) & Chr(32 + 10) & "C")
            Assert.Equal("AOP", Row(Form, 0))
            Assert.Equal("    B     C", Row(Form, 40))
        End Using
    End Sub

    <Fact>
    Public Sub LineFeedOnTheLastRowScrollsUp()
        Using Form = NewForm()
            Form.StartScreen()
            Feed(Form, "FIRST" & vbCr & vbLf & "SECOND")
            ' SECOND is on row 1, so 39 line feeds reach row 40 and the 40th scrolls, dropping
            ' FIRST.
            For Line As Integer = 1 To 40
                Feed(Form, vbCr & vbLf)
            Next
            Assert.Equal("SECOND", Row(Form, 0))
            Assert.Equal(40, Form.CursY)
        End Using
    End Sub

    <Fact>
    Public Sub BoardOutputWithTextSelectedInAScrolledTerminal()
        Using Line As New SerialLine(False)
            Dim Form = StartForm()
            Pump(Function() Not Form.Startup)
            For Number As Integer = 1 To 45
                Line.Send(Text.Encoding.ASCII.GetBytes("LINE" & Number & vbCrLf))
            Next
            Assert.True(Pump(Function() Screen(Form).Contains("LINE45")))
            Form.TextBox3.SelectAll()
            Line.Send(Text.Encoding.ASCII.GetBytes("MORE"))
            Assert.True(Pump(Function() Form.TextBox3.Text.Contains("MORE")))
        End Using
    End Sub

    <Fact>
    Public Sub TypedLinesAreEchoedOnce()
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            For Each Word As String In {"ONE", "THREE", "DIRECT", "ERASE", "ZEBRA", "QUARTZ", "HOLLOW", "PIPELINE"}
                Type(Form, Word & vbCr)
                Assert.True(Pump(Function() Screen(Form).Contains(Word & "?")))
                ' The typed line appears once, followed directly by the board's reply.
                Assert.Contains("A>" & Word & vbLf & Word & "?", Form.RichTextBox3.Text.Replace(vbCr, vbLf))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ScreenCodesTypedByTheBoardAreDrawn()
        Dim Esc As String = Chr(27)
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            ' Chr(26) ends the typed text, so HIDDEN must never reach the screen.
            IO.File.WriteAllText(Line.BoardFile("SCREEN.TXT"), Esc & "[2JTOP" & Esc & "[5;10HX" & Esc & "=%(Y" & vbCrLf & "AB" & Chr(8) & "C" & Chr(26) & "HIDDEN")
            Type(Form, "TYPE SCREEN.TXT" & vbCr)
            Assert.True(Pump(Function() Screen(Form).Contains("AC" & New String(" "c, 78) & vbCrLf & "A>")))
            Assert.Equal("TOP", Row(Form, 0))
            Assert.Equal(New String(" "c, 9) & "X", Row(Form, 4))
            Assert.Equal(New String(" "c, 8) & "Y", Row(Form, 5))
            Assert.DoesNotContain("HIDDEN", Screen(Form))
        End Using
    End Sub

    <Fact>
    Public Sub ColourButtonsRecolourTheTerminal()
        Using Form = NewForm()
            Form.RadioButton9.Checked = True
            Assert.Equal(Color.LightGreen, Form.TextBox3.ForeColor)
            Assert.Equal(Color.Black, Form.TextBox3.BackColor)
            Assert.True(Form.TextBox3.Font.Bold)
            Form.RadioButton8.Checked = True
            Assert.Equal(Color.White, Form.TextBox3.ForeColor)
            Assert.Equal(Color.DarkBlue, Form.TextBox3.BackColor)
            Form.RadioButton7.Checked = True
            Assert.Equal(Color.Black, Form.TextBox3.ForeColor)
            Assert.Equal(Color.White, Form.TextBox3.BackColor)
        End Using
    End Sub

End Class
