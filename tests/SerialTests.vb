''' <summary>
''' These tests exercise the form's serial terminal, file transfers and menus over the
''' pseudo-terminal that SerialLine builds. With True, the board process on the far end answers
''' typed commands and keeps XMODEM files in its drive folders. With False, the test itself reads
''' the raw bytes the PC sends and can send bytes back. The line is created before the form because
''' its constructor writes Settings.INI, which the form reads at start. Disposing the line closes
''' each open form's port.
''' </summary>
Public Class SerialTests

    <Fact>
    Public Sub StartOpensThePortAndTheBoardPrompts()
        Using Line As New SerialLine(True)
            Dim Form = StartForm()
            Assert.True(Port(Form).IsOpen)
            ' The label shows the baud from Settings.INI, and Shown stays empty because no message
            ' box came up.
            Assert.True(Pump(Function() Screen(Form).Contains("A>") AndAlso Form.Label7.Text.Contains("38400")))
            Assert.Empty(Shown)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsMenuAsksAgainAndSaves()
        Using Form = NewForm()
            ' The two answers go to the port prompt and then the baud prompt.
            Answer("COM4", "9600")
            Click(Form.NewToolStripMenuItem)
        End Using
        Assert.Equal("COM4" & vbCrLf & "9600" & vbCrLf, ReadFile("Settings.INI"))
    End Sub

    <Fact>
    Public Sub KeysGoToTheBoardAndSlowTypematicHoldsThemUntilCr()
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Type(Form, "DIR" & vbCr)
            Assert.True(Pump(Function() Screen(Form).Contains("NO FILE")))
            Click(Form.SlowTypematicToolStripMenuItem)
            Type(Form, "ABC")
            ' With slow typematic on, the typed keys are held back, so nothing shows within the
            ' limit of 1.
            Assert.False(Pump(Function() Screen(Form).Contains("ABC"), 1))
            Type(Form, vbCr)
            ' After the carriage return, the line goes out and the board answers it.
            Assert.True(Pump(Function() Screen(Form).Contains("ABC?")))
        End Using
    End Sub

    <Fact>
    Public Sub FilesGoToTheBoardAndComeBack()
        IO.File.WriteAllBytes(InFolder("HELLO.COM"), Enumerable.Range(0, 300).Select(Function(I) CByte(I Mod 256)).ToArray())
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Answer(InFolder("HELLO.COM"))
            Click(Form.ComPortToolStripMenuItem)
            Dim Sent() As Byte = IO.File.ReadAllBytes(Line.BoardFile("HELLO.COM"))
            ' 384 is three 128-byte XMODEM blocks; the 84 bytes past the 300 are Ctrl-Z padding.
            Assert.Equal(384, Sent.Length)
            Assert.Equal(IO.File.ReadAllBytes(InFolder("HELLO.COM")), Sent.Take(300))
            Assert.All(Sent.Skip(300), Sub(B) Assert.Equal(26, B))

            ' Renaming on the board makes the receive fetch a file that does not already exist in
            ' the run folder.
            IO.File.Move(Line.BoardFile("HELLO.COM"), Line.BoardFile("BACK.COM"))
            Answer(InFolder("BACK.COM"))
            Click(Form.ReceiveFileToolStripMenuItem)
            ' The received file keeps the padding, so it matches all 384 bytes.
            Assert.Equal(Sent, IO.File.ReadAllBytes(InFolder("BACK.COM")))
            Assert.Equal("Finished transfer", Form.Label1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub InstallBundleSendsItsFilesAndGoesOnPastAMissingOne()
        WriteFile("DDT.COM", "ddt")
        ' DDTZ.COM is removed so the second file of the bundle is missing; the form reports it and
        ' stays open, and the next bundle still sends.
        IO.File.Delete(InFolder("DDTZ.COM"))
        WriteFile("WS.COM", "wordstar")
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Click(Form.DDTAndDDTZToolStripMenuItem)
            Assert.Equal("ddt", Line.BoardText("DDT.COM"))
            Assert.Equal("C:\EVNEREX\DDTZ.COM not found", Form.Label1.Text)
            Assert.True(Form.Visible)
            Click(Form.WordstarToolStripMenuItem)
            Assert.Equal("wordstar", Line.BoardText("WS.COM"))
        End Using
    End Sub

    <Fact>
    Public Sub PropellerAndZicogSendsReachTheBoard()
        WriteFile("PROP.BIN", "propeller")
        WriteFile("ZICOG.COM", "zicog")
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Answer(InFolder("PROP.BIN"))
            Click(Form.PropellerXmodemToolStripMenuItem)
            Assert.Equal("propeller", Line.BoardText("PROP.BIN"))
            Answer(InFolder("ZICOG.COM"))
            Click(Form.PCToZicogToolStripMenuItem)
            Assert.Equal("zicog", Line.BoardText("ZICOG.COM"))
            ' Called directly with a file that does not exist, to check the message and that the
            ' form stays visible.
            Form.XModemZSend(InFolder("NOSUCH.COM"), True)
            Assert.Equal(InFolder("NOSUCH.COM") & " not found", Form.Label1.Text)
            Assert.True(Form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub CaptureWritesBoardOutputToTheFile()
        IO.File.Delete(InFolder("capture.txt"))
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Click(Form.OnToolStripMenuItem)
            ' Turning capture on announces the capture file's path in a message.
            Assert.Contains("File captured in c:\evnerex\capture.txt (rename as .bin to view hidden characters)", Shown)
            Type(Form, "DIR" & vbCr)
            Pump(Function() Screen(Form).Contains("NO FILE"))
            Click(Form.OffToolStripMenuItem)
            Type(Form, "ERA X" & vbCr)
            ' This wait only lets the echo arrive; text typed after capture is off must not reach
            ' the file.
            Pump(Function() Screen(Form).Contains("ERA X"), 1)
        End Using
        Dim Captured As String = ReadFile("capture.txt")
        ' The echoed command is followed by CR LF and the board's reply.
        Assert.Contains("DIR" & vbCr & vbLf & "NO FILE", Captured)
        Assert.DoesNotContain("ERA", Captured)
    End Sub

    <Fact>
    Public Sub BaudMenuTellsTheBoardThenSwitchesThePort()
        Using Line As New SerialLine(False)
            Using Form = StartForm()
                Pump(Function() Not Form.Startup)
                ' Drains what the form sent during startup, so the next read holds only the menu's
                ' output.
                Line.TakeText()
                Click(Form.ToolStripMenuItem7)
                ' The new rate is sent to the board as text, followed by two CR LF pairs, before
                ' the port itself switches.
                Assert.Equal("9600" & vbCrLf & vbCrLf, Line.TakeText())
                Assert.Equal(9600, Port(Form).BaudRate)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub RadioMenuSwitchesEchoBaudAndTypematic()
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            ' This menu sets 1200 baud, echo off and slow typematic together.
            Click(Form.Radio1200AndONToolStripMenuItem)
            Assert.Equal(1200, Port(Form).BaudRate)
            Assert.False(Form.EchoOn)
            Assert.True(Form.TypematicSlow)
            Type(Form, "DIR" & vbCr)
            Assert.True(Pump(Function() Screen(Form).Contains("NO FILE")))
            ' After the EchoOff text, the typed DIR is not echoed back to the screen.
            Assert.DoesNotContain("DIR", Screen(Form).Substring(Screen(Form).IndexOf("EchoOff")))
            Click(Form.EchoOnAnd38400ForDownloadingToolStripMenuItem)
            Assert.Equal(38400, Port(Form).BaudRate)
            Assert.True(Form.EchoOn)
            Assert.False(Form.TypematicSlow)
            Click(Form.DisplayAsciiCharactersToolStripMenuItem)
            Type(Form, "X")
            ' With ASCII display on, each character is shown followed by its code in brackets, 88
            ' for X.
            Assert.True(Pump(Function() Screen(Form).Contains("X[88]")))
        End Using
    End Sub

    <Fact>
    Public Sub CompileEvnerexSendsTheSourceAndRunsSbasic()
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Form.SbasicFile = "HELLO.BAS"
            Form.RichTextBox1.Text = "print ""hi"""
            ' Button3 sends the source to the board and types the compile command.
            Click(Form.Button3)
            Assert.Equal("print ""hi""", Line.BoardText("HELLO.BAS").Trim())
            Assert.True(Pump(Function() Screen(Form).Contains("SBASIC HELLO?")))
        End Using
    End Sub

    <Fact>
    Public Sub LantronixTelnetTestAndOneByte()
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Click(Form.Button26)
            Assert.Contains("dir", Shown)
            ' 65 is sent as one byte, and it shows right after the A> prompt as "A".
            Form.TextBox15.Text = "65"
            Click(Form.Button25)
            Assert.True(Pump(Function() Screen(Form).Contains("A>A")))
        End Using
    End Sub

    <Fact>
    Public Sub PicaxePacketRatesAndReceive()
        Using Line As New SerialLine(False)
            Using Form = StartForm()
                Pump(Function() Not Form.Startup)
                Line.TakeText()
                Dim Boxes = {Form.TextBox13, Form.TextBox14, Form.TextBox17, Form.TextBox18, Form.TextBox19, Form.TextBox20, Form.TextBox21}
                For i As Integer = 0 To 6
                    ' The seven boxes get 0, 40, ... 240, each under 256, so each fits in one
                    ' byte.
                    Boxes(i).Text = CStr(i * 40)
                Next
                Click(Form.Button42)
                ' TakeBlock(7) reads the seven raw bytes the PC sent, one for each box.
                Assert.Equal({0, 40, 80, 120, 160, 200, 240}, Line.TakeBlock(7).Select(Function(B) CInt(B)))
                Click(Form.Button43)
                ' Button43 switches to 1200 and stops Timer1, so the bytes sent next wait in the
                ' port for Button45.
                Assert.Equal(1200, Port(Form).BaudRate)
                Assert.False(Form.Timer1.Enabled)
                Line.Send(7, 200)
                Threading.Thread.Sleep(300)
                Click(Form.Button45)
                ' Both received bytes are shown as numbers, each with spaces around it.
                Assert.Equal(" 7  200 ", Form.TextBox22.Text)
                Click(Form.Button44)
                ' Button44 returns the port to 19200 and restarts the timer.
                Assert.Equal(19200, Port(Form).BaudRate)
                Assert.True(Form.Timer1.Enabled)
            End Using
        End Using
    End Sub

End Class
