''' <summary>The SIMH, ROM and assembly jobs, with the emulator, batch and assembler stand-ins of
''' stubs/bin on PATH.</summary>
Public Class EmulatorTests

    ''' <summary>
    ''' Console calls this to keep copies of descriptors 0 and 1, so the process-wide stdin and
    ''' stdout can be put back after they are pointed at files.
    ''' </summary>
    <DllImport("libc")>
    Private Shared Function dup(ByVal Descriptor As Integer) As Integer
    End Function

    ''' <summary>
    ''' Makes Target refer to the same open file as Descriptor; Console uses it both to redirect 0
    ''' and 1 and to restore the saved copies.
    ''' </summary>
    <DllImport("libc")>
    Private Shared Function dup2(ByVal Descriptor As Integer, ByVal Target As Integer) As Integer
    End Function

    ''' <summary>
    ''' Emulator folder shared by every test in the class; the batch, command and source files the
    ''' jobs write are checked here.
    ''' </summary>
    Private Shared ReadOnly Simh As String = InFolder("AltairSIMH")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this copy runs before every test. Overwriting
    ''' (True) puts back any file a test changed, such as the batch file that
    ''' CompileWhoseEmulatorNeverAnswersAborts rewrites.
    ''' </summary>
    Sub New()
        IO.Directory.CreateDirectory(Simh)
        For Each Kept As String In IO.Directory.GetFiles(IO.Path.Combine(Repository, "stubs", "AltairSIMH"))
            IO.File.Copy(Kept, IO.Path.Combine(Simh, IO.Path.GetFileName(Kept)), True)
        Next
    End Sub

    ''' <summary>Runs Action with stdin at its end and stdout into a file, so that a console program
    ''' it starts reads no input and writes there; then waits until Expected shows in the file.</summary>
    Private Shared Function Console(ByVal Action As Action, ByVal Expected As String) As String
        ' FileMode.Create below empties this file on each call, so text from an earlier job cannot
        ' satisfy Expected.
        Dim Captured As String = IO.Path.Combine(Root, "console.txt")
        ' Without these saved copies, the Finally block could not put stdout back, and later
        ' output would keep going into a closed capture file.
        Dim SavedIn As Integer = dup(0), SavedOut As Integer = dup(1)
        ' /dev/null as stdin gives a started console program an immediate end of input, so a pause
        ' or key prompt does not block. FileShare.ReadWrite on the output lets the polling reader
        ' open the file while programs that inherited descriptor 1 may still be writing to it.
        Using Output As New IO.FileStream(Captured, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.ReadWrite), Input As New IO.FileStream("/dev/null", IO.FileMode.Open, IO.FileAccess.Read)
            ' The handle value is passed as a descriptor number, which is what dup2 expects here.
            dup2(CInt(Input.SafeFileHandle.DangerousGetHandle()), 0)
            dup2(CInt(Output.SafeFileHandle.DangerousGetHandle()), 1)
            Try
                ' Processes started during Action inherit descriptors 0 and 1 as redirected, so
                ' their console goes to the capture file.
                Action()
            Finally
                ' Restoring in Finally keeps stdin and stdout right even when Action throws.
                dup2(SavedIn, 0)
                dup2(SavedOut, 1)
            End Try
        End Using
        ' Declared outside the lambda, so the last text read is returned even when Expected never
        ' appears and Pump gives up; the caller's asserts then see the actual console.
        Dim Text As String = ""
        Pump(Function()
                 ' Reopened on each poll with shared access, because writers can still hold the
                 ' file open.
                 Using Reader As New IO.StreamReader(New IO.FileStream(Captured, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
                     Text = Reader.ReadToEnd()
                 End Using
                 Return Text.Contains(Expected)
             End Function, 15)
        Return Text
    End Function

    ''' <summary>
    ''' Opens a TCP connection to the emulator's console port on this machine and writes five bytes.
    ''' The 500 ms sleep gives the far side time to read them before the connection closes.
    ''' </summary>
    Private Shared Sub Halt(ByVal Port As Integer)
        Using Client As New Net.Sockets.TcpClient("127.0.0.1", Port)
            Client.GetStream().Write({72, 65, 76, 84, 13}, 0, 5)
            Threading.Thread.Sleep(500)
        End Using
    End Sub

    <Fact>
    Public Sub CompileSimhWritesItsFilesAndStartsTheEmulator()
        Using Form = NewForm()
            Form.SbasicFile = "SIMHONE.BAS"
            Form.RichTextBox1.Text = "print 1"
            ' The click runs inside Console, so the emulator the job starts writes its console to
            ' the capture file; the call returns once "SIMHONE.COM written" shows.
            Dim Shown As String = Console(Sub() Click(Form.Button4), "SIMHONE.COM written")
            Assert.Contains("altairZ80 sim_cmd", IO.File.ReadAllText(IO.Path.Combine(Simh, "SIM.BAT")))
            Assert.Contains("attach sio cpm_cmd", IO.File.ReadAllText(IO.Path.Combine(Simh, "sim_cmd")))
            ' Command file lines in order: switch to D:, read the source with R, then compile with
            ' SBASIC.
            Assert.Equal({"D:", "R SIMHONE.BAS", "SBASIC SIMHONE"}, IO.File.ReadAllLines(IO.Path.Combine(Simh, "cpm_cmd")))
            ' The emulator echoes the typed command after the D> prompt, and the compiler's result
            ' follows on the next line.
            Assert.Contains("D>SBASIC SIMHONE" & vbCrLf & "SIMHONE.COM written", Shown)
            ' The source sent into the emulator folder is not left behind after the job.
            Assert.False(IO.File.Exists(IO.Path.Combine(Simh, "SIMHONE.BAS")))
        End Using
    End Sub

    <Fact>
    Public Sub CompileSimhToEvnerexCopiesSendsAndRuns()
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Form.SbasicFile = "TOBOARD.BAS"
            Form.RichTextBox1.Text = "print 2"
            Click(Form.Button2)
            ' The same text in the run folder and on board drive A: shows that the output was
            ' copied back and then sent over the serial line.
            Assert.Equal("print 2", ReadFile("TOBOARD.COM").Trim())
            Assert.Equal("print 2", Line.BoardText("TOBOARD.COM").Trim())
            Assert.Contains("TOBOARD.COM written", Form.TextBox1.Text)
            ' The compiled file does not stay in the emulator folder once it has been copied out.
            Assert.False(IO.File.Exists(IO.Path.Combine(Simh, "TOBOARD.COM")))
            ' The board's reply to the program name shows that the name was typed as a command
            ' after the send.
            Assert.True(Pump(Function() Screen(Form).Contains("TOBOARD?")))
        End Using
    End Sub

    <Fact>
    Public Sub RebootCompileSimhRadioSwitchesToEchoOnAndSends()
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Form.SbasicFile = "RADIO.BAS"
            Form.RichTextBox1.Text = "print 3"
            Click(Form.Button23)
            ' After this job the port is left at 38400 with echo on.
            Assert.Equal(38400, Port(Form).BaudRate)
            Assert.True(Form.EchoOn)
            Assert.Equal("print 3", Line.BoardText("RADIO.COM").Trim())
            Assert.True(Pump(Function() Screen(Form).Contains("RADIO?")))
        End Using
    End Sub

    <Fact>
    Public Sub CompileWhoseEmulatorNeverAnswersAborts()
        Dim Batch As String = IO.Path.Combine(Simh, "AltairAllTelnet.bat")
        ' A batch that only holds a remark starts no emulator, so the compile hears no answer.
        IO.File.WriteAllText(Batch, "rem no emulator" & vbCrLf)
        Try
            Using Form = StartForm()
                Form.SbasicFile = "SILENT.BAS"
                Form.RichTextBox1.Text = "print 4"
                ' Called directly with "Send", the same entry the buttons use.
                Form.CompileSIMHN8VEM("Send")
                Assert.EndsWith("Syntax error - aborting" & vbCrLf, Form.TextBox1.Text)
                ' On abort, the form switches to tab index 2 and no compiled file reaches the run
                ' folder.
                Assert.Equal(2, Form.TabControl1.SelectedIndex)
                Assert.False(IO.File.Exists(InFolder("SILENT.COM")))
            End Using
        Finally
            ' Restored in Finally so a failed assert still leaves the real batch in place.
            IO.File.Copy(IO.Path.Combine(Repository, "stubs", "AltairSIMH", "AltairAllTelnet.bat"), Batch, True)
        End Try
    End Sub

    <Fact>
    Public Sub BdsCCompileSimhAndDownload()
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Form.BDSCfile = "HELLOC.C"
            Form.RichTextBox6.Text = "main(){}"
            Click(Form.Button40)
            Assert.Equal("main(){}", ReadFile("HELLOC.COM").Trim())
            Assert.Equal("main(){}", Line.BoardText("HELLOC.COM").Trim())
            Assert.Contains("HELLOC.COM written", Form.TextBox1.Text)
            Assert.True(Pump(Function() Screen(Form).Contains("HELLOC?")))
        End Using
    End Sub

    <Fact>
    Public Sub BdsCCompileSimhSubmitsCSub()
        Using Form = NewForm()
            Form.BDSCfile = "SUBC.C"
            Form.RichTextBox6.Text = "main(){}"
            Dim Shown As String = Console(Sub() Click(Form.Button41), "SUBC.COM ran")
            ' C.SUB chains compile, link and run of the named program.
            Assert.Equal({"CC SUBC -p", "CLINK SUBC", "SUBC"}, IO.File.ReadAllLines(InFolder("C.SUB")))
            ' On drive C:, the source and the submit file are both read in with R before SUBMIT C
            ' runs them.
            Assert.Equal({"C:", "R SUBC.C", "R C.SUB", "SUBMIT C"}, IO.File.ReadAllLines(IO.Path.Combine(Simh, "cpm_cmd")))
            Assert.Contains("C>CC SUBC -p" & vbCrLf & "SUBC.CRL written", Shown)
        End Using
    End Sub

    <Fact>
    Public Sub PunchSendsPunchAndWaitSeesTheConsole()
        ' Removing old output means the assert below reads only what this click punched.
        IO.File.Delete(IO.Path.Combine(Simh, "punch.txt"))
        Using Form = StartForm()
            Try
                ' Button22 punches and Button21 waits on the console; the second reports what the
                ' emulator received.
                Click(Form.Button22)
                Assert.Equal({"A"}, IO.File.ReadAllLines(IO.Path.Combine(Simh, "punch.txt")))
                Assert.Contains("PUNCH", Form.TextBox1.Text)
                Click(Form.Button21)
                Assert.Equal("A received", Form.Label44.Text)
            Finally
                ' The emulator started by the punch job is stopped through its console port 23
                ' even when an assert fails.
                Halt(23)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RomImageIsAssembledFromTheWrittenCpmSource()
        WriteFile("loader-m.asm", vbTab & "org 0" & vbCrLf & vbTab & "ld a,1" & vbCrLf)
        WriteFile("dbgmon.asm", vbTab & "org 0" & vbCrLf & vbTab & "ret" & vbCrLf)
        ' The byte 7 in the expected image shows the .IF branch was assembled, so the flag Button8
        ' writes into cpm22-zz.asm for it came out true.
        WriteFile("cpm22-raw.asm", vbTab & ".ORG 0" & vbCrLf & vbTab & ".IF CONDTSR" & vbCrLf & vbTab & ".DB 7" & vbCrLf & vbTab & ".ELSE" & vbCrLf & vbTab & ".DB 8" & vbCrLf & vbTab & ".ENDIF" & vbCrLf & vbTab & ".END" & vbCrLf)
        IO.File.WriteAllBytes(InFolder("BDRIVE.BIN"), {&HE5, &HE5})
        ' Deleted so the Pump below can only succeed on an image built by this run.
        IO.File.Delete(InFolder("Romimage.bin"))
        Using Form = NewForm()
            Form.CheckBox4.Checked = False
            ' Button8 writes cpm22-zz.asm, Button36 writes Makerom.bat, and Button9 runs that
            ' batch.
            Click(Form.Button8)
            Click(Form.Button36)
            ' The three sources are assembled to binaries, then concatenated with BDRIVE.BIN in
            ' that order.
            Assert.Equal({"tasm -t80 -b loader-m.asm loader-m.bin", "tasm -t80 -b dbgmon.asm dbgmon.bin", "tasm -t80 -b cpm22-zz.asm cpm22-zz.bin", "copy /B loader-m.bin+dbgmon.bin+cpm22-zz.bin+BDRIVE.BIN Romimage.bin", "pause"}, IO.File.ReadAllLines(InFolder("Makerom.bat")))
            Click(Form.Button9)
        End Using
        ' The batch can still be running after the form closes, so this polls. Length 6 is 2 bytes
        ' from loader-m, 1 from dbgmon, 1 from cpm22-zz and 2 from BDRIVE.BIN.
        Assert.True(Pump(Function() IO.File.Exists(InFolder("Romimage.bin")) AndAlso New IO.FileInfo(InFolder("Romimage.bin")).Length = 6))
        ' 3E 01 comes from ld a,1, C9 from ret, 7 from the .IF branch, and E5 E5 from BDRIVE.BIN.
        Assert.Equal(New Byte() {&H3E, 1, &HC9, 7, &HE5, &HE5}, IO.File.ReadAllBytes(InFolder("Romimage.bin")))
    End Sub

    <Fact>
    Public Sub DriveFFilesAndRomImageStartTheEmulator()
        WriteFile("FONE.COM", "1")
        WriteFile("FTWO.COM", "2")
        Using Form = NewForm()
            ' Both paths are given as one quoted string, the way a multi-file selection is
            ' answered.
            Answer("""" & InFolder("FONE.COM") & """ """ & InFolder("FTWO.COM") & """")
            Dim Shown As String = Console(Sub() Click(Form.Button19), "F>R FTWO.COM")
            ' Sorting by length, then text, makes the order F:, R FONE.COM, R FTWO.COM whatever
            ' order the R lines were written in.
            Assert.Equal({"F:", "R FONE.COM", "R FTWO.COM"}, IO.File.ReadAllLines(InFolder("cpm_cmd")).OrderBy(Function(L) L.Length).ThenBy(Function(L) L))
            Assert.Equal({"altairZ80 evnerex"}, IO.File.ReadAllLines(InFolder("OneMeg.BAT")))
            ' The emulator's console shows the ROM image attached to the board device.
            Assert.Contains("att evnerex0 romimage.bin", Shown)
            ' The second job reuses the capture file, which Console empties first.
            Shown = Console(Sub() Click(Form.Button20), "Type ^E to save and exit (Ctrl and E)")
            ' The board configuration that Button20 uses has no serial attach to the command file.
            Assert.DoesNotContain("attach sio cpm_cmd", IO.File.ReadAllText(InFolder("evnerex")))
        End Using
    End Sub

    <Fact>
    Public Sub AssemblyCompileSendsAndRunsTheCom()
        WriteFile("RUNME.ASM", vbTab & ".Z80" & vbCrLf & vbTab & "org 100H" & vbCrLf & "main:" & vbTab & "ld a,1" & vbCrLf & vbTab & "ret" & vbCrLf & vbTab & "end" & vbCrLf)
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Answer(InFolder("RUNME.ASM"))
            ' Button30 takes the answered source path; Button32 assembles and sends.
            Click(Form.Button30)
            Click(Form.Button32)
            Assert.Equal("No error(s) found", IO.File.ReadAllLines(InFolder("RUNME.LST")).Last())
            ' 3E 01 is ld a,1 and C9 is ret; the fourth byte, 26, is the Ctrl-Z padding of the
            ' XMODEM block.
            Assert.Equal(New Byte() {&H3E, 1, &HC9, 26}, IO.File.ReadAllBytes(Line.BoardFile("RUNME.COM")).Take(4))
            Assert.True(Pump(Function() Screen(Form).Contains("RUNME?")))
        End Using
    End Sub

    <Fact>
    Public Sub AssemblyErrorsRunErrorBatAndSendNothing()
        ' Deleted so the assert reads the batch this failing job writes.
        IO.File.Delete(InFolder("ERROR.BAT"))
        Using Line As New SerialLine(True)
            Dim Form = StartAtPrompt()
            Form.AssemblyFile = "BROKEN.ASM"
            Form.RichTextBox4.Text = vbTab & "ld a," & vbCrLf
            ' "Press any key" is the batch Pause prompt; stdin at /dev/null lets that pause end.
            Dim Shown As String = Console(Sub() Click(Form.Button32), "Press any key")
            Assert.Equal({"rasm -b -l BROKEN", "Pause"}, IO.File.ReadAllLines(InFolder("ERROR.BAT")))
            Assert.NotEqual("No error(s) found", IO.File.ReadAllLines(InFolder("BROKEN.LST")).Last())
            ' Pump gets a limit of 2 and must stay false: no .COM reaches the board after an
            ' assembly error.
            Assert.False(Pump(Function() IO.File.Exists(Line.BoardFile("BROKEN.COM")), 2))
        End Using
    End Sub

End Class
