''' <summary>
''' These tests cover the form's P: drive commands, typed at the board prompt inside braces, which
''' the PC carries out against the run folder. Each test starts a SerialLine with the board process
''' and a form at the prompt, then checks what arrives on the board's drive A:. DIR sends its
''' listing as TOEVNEREX.TXT, with each name padded to eight characters and up to four entries to a
''' line joined by " : ", so five names give two lines. PIP copies in both directions and reports a
''' missing source in Label1 without closing the form. ERA deletes inside the folder but not through
''' a "..\" path. STAT answers with a single free-space line in megabytes.
''' </summary>
Public Class PDriveTests

    <Fact>
    Public Sub DirListsFourNamesALineForTheBoard()
        For Each Name As String In {"A1.PRN", "B2.PRN", "C3.PRN", "D4.PRN", "LONGNAME.PRN"}
            WriteFile(Name, "x")
        Next
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Type(Form, "{DIR *.PRN}" & vbCr)
            Assert.True(Pump(Function() IO.File.Exists(Line.BoardFile("TOEVNEREX.TXT")), 20))
            Dim Lines() As String = Line.BoardText("TOEVNEREX.TXT").Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal(2, Lines.Length)
            Assert.Equal(4, Lines(0).Split({" : "}, StringSplitOptions.None).Length)
            Assert.StartsWith("P: ", Lines(1))
            Dim Entries = String.Join(" : ", Lines.Select(Function(L) L.Substring(3)))
            For Each Entry As String In {"A1       PRN", "B2       PRN", "C3       PRN", "D4       PRN", "LONGNAME PRN"}
                Assert.Contains(Entry, Entries)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PipCopiesBothWaysAndEraStaysInTheFolder()
        WriteFile("TOBOARD.TXT", "to the board")
        WriteFile("GONE.PRN", "x")
        IO.File.WriteAllText(IO.Path.Combine(Root, "C:", "OUTSIDE.TXT"), "keep")
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Type(Form, "{PIP A:=P:NOSUCH.TXT}" & vbCr)
            Assert.True(Pump(Function() Form.Label1.Text = "C:\EVNEREX\NOSUCH.TXT not found", 20))
            Assert.True(Form.Visible)
            Type(Form, "{PIP A:=P:TOBOARD.TXT}" & vbCr)
            Assert.True(Pump(Function() IO.File.Exists(Line.BoardFile("TOBOARD.TXT")), 20))
            Assert.Equal("to the board", Line.BoardText("TOBOARD.TXT"))

            Pump(Function() Screen(Form).Contains("P?"))
            IO.File.WriteAllText(Line.BoardFile("FROMBRD.TXT"), "from the board")
            Type(Form, "{PIP P:=A:FROMBRD.TXT}" & vbCr)
            Assert.True(Pump(Function() IO.File.Exists(InFolder("FROMBRD.TXT")) AndAlso ReadFile("FROMBRD.TXT").Contains("board"), 30))
            Assert.Equal("from the board", ReadFile("FROMBRD.TXT").TrimEnd(Chr(26)))

            Type(Form, "{ERA ..\OUTSIDE.TXT}" & vbCr)
            Type(Form, "{ERA GONE.PRN}" & vbCr)
            Assert.True(Pump(Function() Not IO.File.Exists(InFolder("GONE.PRN")), 20))
            Assert.True(IO.File.Exists(IO.Path.Combine(Root, "C:", "OUTSIDE.TXT")))
        End Using
    End Sub

    <Fact>
    Public Sub StatSendsTheFreeSpaceLine()
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Type(Form, "{STAT}" & vbCr)
            Assert.True(Pump(Function() IO.File.Exists(Line.BoardFile("TOEVNEREX.TXT")), 20))
            Dim Text As String = Line.BoardText("TOEVNEREX.TXT").TrimEnd()
            Assert.Matches("^P: R/W  Space: [1-9][0-9]*MB$", Text)
            Assert.True(Pump(Function() Screen(Form).Contains("STAT?")))
        End Using
    End Sub

End Class
