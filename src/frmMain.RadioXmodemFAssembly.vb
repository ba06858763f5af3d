' Operates a CP/M machine over a serial link from the main form. Handlers send command lines
' through StringToPacket, switch the local baud rate to follow the remote one, and push files
' across with an XMODEM checksum sender. A Z80 assembly editor saves its source under C:\EVNEREX,
' builds it with an external assembler started from a batch file, and uploads the resulting COM
' file. The methods share SerialPort, SerialPortFound, EchoOn, TypematicSlow, Timer1 and
' AssemblyFile, and rely on fixed Sleep delays so the remote side has finished each command before
' the next bytes arrive.
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading
Imports System.IO.Ports
Imports Socket

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bare file name of the source in RichTextBox4, with no folder. Every load, save and build
    ''' joins it to C:\EVNEREX. The build drops its last four characters to get the base name, so
    ''' MYFILE.ASM yields MYFILE.
    ''' </summary>
    Public AssemblyFile As String


    ''' <summary>
    ''' Writes a one-line batch file and a simulator command script, then runs the batch file. The
    ''' script sets up the CPU and serial ports and attaches romimage.bin and ramimage.bin. It
    ''' prints how to quit, runs with go and ends with bye, so the simulator exits once the run is
    ''' stopped. Both files are rewritten on each click.
    ''' </summary>
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        Dim prc1 As New System.Diagnostics.Process()
        ' The batch file and the config file are both written into C:\EVNEREX. The process starts
        ' with that as its working directory so the relative names in them resolve.
        FileOpen(1, "C:\EVNEREX\OneMeg.BAT", OpenMode.Output)
        PrintLine(1, "altairZ80 evnerex")
        ' FileClose(1) must run before the next FileOpen(1), because every file in this form is
        ' opened on file number 1 and that number cannot be open twice.
        FileClose(1)

        'create the config file
        FileOpen(1, "C:\EVNEREX\evnerex", OpenMode.Output)
        PrintLine(1, "set cpu z80")
        PrintLine(1, "set cpu noaltairrom")
        PrintLine(1, "set evnerex enabled")
        PrintLine(1, "set sio ansi")
        PrintLine(1, "set sio port=68/0/0/0/0/f/0/t")
        PrintLine(1, "set sio port=6d/00/01/0/20/f/0/f")
        PrintLine(1, "d evnerex saverom 1")
        PrintLine(1, "d evnerex saveram 1")
        PrintLine(1, "att evnerex0 romimage.bin")
        PrintLine(1, "att evnerex1 ramimage.bin")
        PrintLine(1, "set sio nosleep")
        PrintLine(1, "echo *************************************")
        PrintLine(1, "echo Type ^E to save and exit (Ctrl and E)")
        PrintLine(1, "echo *************************************")
        PrintLine(1, "go")
        PrintLine(1, "bye")
        FileClose(1)

        prc1.StartInfo.FileName = "OneMeg.BAT"
        prc1.StartInfo.WorkingDirectory = "C:\evnerex"
        prc1.Start()
    End Sub


    ''' <summary>
    ''' Each XModemFSend call completes its whole transfer before it returns, so the files go across
    ''' one after another.
    ''' </summary>
    Private Sub NameMeAndRepeaterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NameMeAndRepeaterToolStripMenuItem.Click
        XModemFSend("C:\EVNEREX\NAMEME.COM", True)
        XModemFSend("C:\EVNEREX\REPEATER.COM", True)
    End Sub

    Private Sub And38400COMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles And38400COMToolStripMenuItem.Click
        SendBaudFiles()
    End Sub

    Private Sub EchoonToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EchoonToolStripMenuItem.Click
        EchoOn = True
        StringToPacket("Echoon" & ControlChars.Cr)
        TextBox3.Focus()
    End Sub

    Private Sub EchoOffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EchoOffToolStripMenuItem.Click
        EchoOn = False
        StringToPacket("EchoOff" & ControlChars.Cr)
        TextBox3.Focus()
    End Sub

    Private Sub EchoOnAnd38400ForDownloadingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EchoOnAnd38400ForDownloadingToolStripMenuItem.Click
        Echo38400()
    End Sub

    ''' <summary>
    ''' Switches both ends to 38400 baud and turns echo on. The "38400" command goes out at 1200
    ''' baud, the rate the remote is expected to be using. After 500 ms the local port follows, and
    ''' only then is "Echoon" sent at the new rate. TypematicSlow is held True for the duration.
    ''' Without a serial port nothing is sent and only the focus moves.
    ''' </summary>
    Public Sub Echo38400()
        If SerialPortFound = True Then
            TypematicSlow = True
            SerialPort.BaudRate = 1200
            StringToPacket("38400" & ControlChars.Cr)
            Sleep(500)
            SerialPort.BaudRate = "38400"
            StringToPacket("Echoon" & ControlChars.Cr)
            Sleep(500)
            EchoOn = True
            TypematicSlow = False

        End If
        TextBox3.Focus()
    End Sub

    Private Sub NewToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        SaveINI()
    End Sub

    ''' <summary>
    ''' Reads Settings.INI as two lines, port name and then baud rate, in the same order SaveINI
    ''' writes them. Any exception, including a missing file, closes handle 1 and asks for new
    ''' settings through SaveINI. It then shows a message and ends the program with End, so the new
    ''' values only apply on the next start.
    ''' </summary>
    Public Sub LoadINI()
        Dim MyLine As String

        Try
            FileOpen(1, "C:\EVNEREX\Settings.INI", OpenMode.Input)
            MyLine = LineInput(1)
            If SerialPortFound = True Then SerialPort.PortName = MyLine  'the BaudRate and the PortName properties have to be set before opening the serial port
            MyLine = LineInput(1)
            If SerialPortFound = True Then SerialPort.BaudRate = MyLine
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
            SaveINI()
            MsgBox("C:\EVNEREX\Settings.INI saved, please restart the program. Also, if you got a fatal exception error when this program started, it could be because the winsock dll is not installed. You need to get the w3scokets.zip file, put the dll in c:\windows\system32, and run the registration program")
            End
        End Try
    End Sub


    ''' <summary>
    ''' Prompts for the port name and the baud rate and writes each as its own line, in the order
    ''' LoadINI reads them. Opening for Output truncates any existing file first.
    ''' </summary>
    Public Sub SaveINI()
        FileOpen(1, "C:\EVNEREX\Settings.INI", OpenMode.Output)
        Dim MyLine As String
        MyLine = InputBox("Serial com port eg COM1 or COM4 :", , "COM1")
        PrintLine(1, MyLine)
        MyLine = InputBox("Baud rate eg 1200 9600 or 38400", , "38400")
        PrintLine(1, MyLine)
        FileClose(1)
    End Sub

    Private Sub MenuOnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOnToolStripMenuItem.Click
        TextBox3.Focus()
    End Sub

    Private Sub SlowTypematicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlowTypematicToolStripMenuItem.Click
        TypematicSlow = True
    End Sub

    Private Sub FastTypematicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FastTypematicToolStripMenuItem.Click
        TypematicSlow = False
    End Sub

    Private Sub DisplayAsciiCharactersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayAsciiCharactersToolStripMenuItem.Click
        RadioAsciiCharacters = True
    End Sub

    ''' <summary>
    ''' Repeats the Echo38400 switch to 38400 with echo on, but clears TypematicSlow first. After a
    ''' bare Cr and a 300 ms pause it runs CompileSIMHN8VEM("Send"). It then sends the name in
    ''' SbasicFile minus its last four characters as a command, so PROG.BAS would be sent as PROG.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        TypematicSlow = False
        TextBox3.Focus()
        Application.DoEvents()

        SerialPort.BaudRate = 1200
        StringToPacket("38400" & ControlChars.Cr)
        Sleep(500)
        SerialPort.BaudRate = "38400"
        StringToPacket("Echoon" & ControlChars.Cr)
        Sleep(500)
        EchoOn = True

        StringToPacket(ControlChars.Cr)
        Sleep(300)

        CompileSIMHN8VEM("Send")

        Dim BasicProgram As String
        BasicProgram = Microsoft.VisualBasic.Left(SbasicFile, Len(SbasicFile) - 4)
        StringToPacket(BasicProgram & ControlChars.Cr)

    End Sub

    ''' <summary>
    ''' Sends one raw byte whose value is Val of TextBox15, so both "65" and "&amp;H41" send 65. It
    ''' writes to SerialPort directly instead of going through StringToPacket.
    ''' </summary>
    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        OutPacket(0) = Val(TextBox15.Text)
        SerialPort.Write(OutPacket, 0, 1)

    End Sub

    ''' <summary>
    ''' The rate command goes out at the current rate. The local port then changes, and after 300 ms
    ''' the CrLf is sent at the new rate, so the first thing the remote receives after switching
    ''' arrives at the matching speed.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        StringToPacket("50" & ControlChars.CrLf)
        If SerialPortFound = True Then SerialPort.BaudRate = "50"
        Sleep(300)
        StringToPacket(ControlChars.CrLf)
    End Sub

    ''' <summary>
    ''' Same sequence as the 50 baud item, for 300 baud.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        StringToPacket("300" & ControlChars.CrLf)
        If SerialPortFound = True Then SerialPort.BaudRate = "300"
        Sleep(300)
        StringToPacket(ControlChars.CrLf)
    End Sub

    ''' <summary>
    ''' Opens a telnet session through w3sock with TTY emulation. It types "dir" and CrLf one
    ''' character at a time, 50 ms apart. It then shows the first reply line from GetLine in a
    ''' message box.
    ''' </summary>
    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        Dim TelnetCommand As String
        Dim CharPTR As Integer
        Dim TelnetReply As String

        TelnetCommand = "dir" & ControlChars.CrLf
        w3sock.TimeOut = 5000
        w3sock.DoTelnetEmulation = True
        w3sock.TelnetEmulation = "TTY"

        w3sock.Host = "telnet.example:3001"
        w3sock.Open()
        For CharPTR = 1 To Len(TelnetCommand)
            w3sock.SendText(Mid(TelnetCommand, CharPTR, 1))
            Sleep(50)
        Next CharPTR

        TelnetReply = w3sock.GetLine()
        CharPTR = w3sock.BytesInBuffer
        w3sock.Wait()
        w3sock.Close()

        MsgBox(TelnetReply)
    End Sub

    Private Sub Port0comPort1comPort2comPort3comToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Port0comPort1comPort2comPort3comToolStripMenuItem.Click
        XModemFSend("C:\EVNEREX\PORT0.COM", True)
        XModemFSend("C:\EVNEREX\PORT1.COM", True)
        XModemFSend("C:\EVNEREX\PORT2.COM", True)
        XModemFSend("C:\EVNEREX\PORT3.COM", True)
    End Sub
    ''' <summary>
    ''' Sends one file to the remote CP/M machine over XMODEM, using 128-byte blocks and an additive
    ''' checksum. It first issues ERA and XMODEMF R with the CP/M form of the name and waits for the
    ''' receiver's NAK. It then sends blocks until the file is used up and finishes with EOT. When
    ''' TimerRestart is True, Timer1 stays off for the whole transfer, and both the normal end and
    ''' the Catch switch it back on. Status goes to Label1 to Label3 and ProgressBar1.
    ''' </summary>
    Public Sub XModemFSend(ByRef FName As String, ByVal TimerRestart As Boolean)
        ProgressBar1.Maximum = 100
        ProgressBar1.Minimum = 0
        Dim CharToSend, FSize As Long
        Dim ByteIn As Byte
        Dim ByteCount, Pause As Integer
        Dim ErrorCount As Byte
        Dim CPM_FName, XOSend, XOReply As String
        Dim PacketCount As Integer = 1
        Dim XoutChecksum As Long
        Dim FPercent As Single
        Dim FullFName As String
        Dim SerialBuffer As String
        FullFName = FName
        Dim RFile As FileStream
        Try

            Dim SBinaryFile As BinaryReader

            RFile = New FileStream(FullFName, FileMode.Open, FileAccess.Read)
            SBinaryFile = New BinaryReader(RFile)
            Label3.Text = "Error Count"
            Label2.Text = "0%"
            ' FSize is the index of the last byte, not the length. A 200-byte file gives 199, and
            ' because CharToSend starts at 0 and is compared with <=, exactly 200 bytes are read.
            ' An empty file gives -1, so its single block is all padding.
            FSize = SBinaryFile.BaseStream.Length - 1

            Get_CPM_Filename(FullFName, CPM_FName)
            CPM_FName = UCase(CPM_FName)

            'Delete old file and start new file
            XOSend = "ERA " & CPM_FName & ControlChars.Cr
            ' ERA removes any earlier copy on the remote, then XMODEMF R starts the receiver. The
            ' 500 ms pauses give each command time to run before the next bytes arrive.
            StringToPacket(XOSend)
            Sleep(500)

            XOSend = "XMODEMF R " & CPM_FName & ControlChars.Cr
            StringToPacket(XOSend)
            Sleep(500)
            If TimerRestart = True Then
            Else
                ClearInputBuffer() 'if we're running the timer, don't clear the buffer
            End If
            If TimerRestart = True Then Timer1.Enabled = False
            ' Polls for the receiver's NAK (&H15) one byte at a time every 10 ms, discarding any
            ' other byte. After more than 200 polls, about two seconds, XOReply becomes "Timeout".
            ' The block loop below starts in either case.
            While True 'wait for a nak
                SerialBuffer = ""
                If SerialPortFound = True Then
                    If SerialPort.BytesToRead > 0 Then
                        SerialPort.Read(InPacket, 0, 1)
                        SerialBuffer = Chr(InPacket(0))
                    End If
                End If
                If SerialBuffer = Chr(&H15) Then
                    XOReply = "NAK"
                    Exit While
                End If
                Pause = Pause + 1
                Sleep(10)
                Label1.Text = "Waiting for NAK to start" & Str(Pause * 10) & "ms"
                Application.DoEvents()
                If Pause > 200 Then XOReply = "Timeout" : Exit While
                If XOReply <> "" Then Exit While
            End While

            Label1.Text = XOReply

            'send the file bytes in blocks of 128 bytes
            While True
                Sleep(1)
                XOut(0) = &H1               'SOH header
                XOut(1) = PacketCount       'packet number
                ByteIn = CByte(255 - PacketCount) 'one's complement of packet number
                XOut(2) = ByteIn
                PacketCount = PacketCount + 1
                If PacketCount > 255 Then PacketCount = PacketCount - 256
                XoutChecksum = 0
                For ByteCount = 0 To 127
                    ' Once the file runs out, the rest of the block is filled with &H1A (Ctrl-Z,
                    ' the CP/M end-of-file mark). For a 200-byte file, block 2 carries bytes 128
                    ' to 199 and then 56 pad bytes, after which CharToSend is 256 and the outer
                    ' loop ends.
                    If CharToSend <= FSize Then
                        ByteIn = SBinaryFile.ReadByte
                    Else
                        ByteIn = &H1A 'pad last packet
                    End If
                    XOut(ByteCount + 3) = ByteIn
                    XoutChecksum = XoutChecksum + ByteIn
                    CharToSend = CharToSend + 1
                Next ByteCount
                ' Reduces the sum modulo 256 by repeated subtraction. A block of 128 pad bytes
                ' sums to 3328, which is exactly 13 times 256, giving a checksum of 0.
                Do
                    If XoutChecksum < 256 Then Exit Do
                    XoutChecksum = XoutChecksum - 256
                Loop
                XOut(131) = XoutChecksum
                ' OutputXout receives the finished block. The same call resends it unchanged after
                ' a NAK or a timeout below.
                OutputXout()

                Application.DoEvents()

                'wait for the Ack
                Do
                    ByteCount = 0
                    While True
                        Sleep(10)
                        Dim BytesAvailable As Integer
                        If SerialPortFound = True Then BytesAvailable = SerialPort.BytesToRead
                        If BytesAvailable >= 1 Then
                            If SerialPortFound = True Then SerialPort.Read(InPacket, 0, 1) 'assume that Ack is only 1 byte
                            Exit While
                        Else
                            ByteCount = ByteCount + 1
                            If ByteCount > 70 Then InPacket(0) = 0 : Exit While
                        End If
                    End While
                    If InPacket(0) = 6 Then
                        Exit Do
                    ElseIf InPacket(0) = &H15 Or InPacket(0) = 0 Then
                        ErrorCount = ErrorCount + 1
                        OutputXout()
                        If InPacket(0) = 0 Then
                            Label3.Text = "Timeout waiting for Ack"
                            Application.DoEvents()
                        Else
                            Label3.Text = "Nak: " & Str(ErrorCount)
                            Application.DoEvents()
                        End If
                    End If
                    If ErrorCount >= 2 Then Exit Do
                Loop

                ' On abort, sends CAN (&H18) and then &H3 straight to SerialPort. It then leaves
                ' the block loop, and the EOT step below is skipped.
                If ErrorCount >= 2 Then
                    Label1.Text = "2 errors - aborting"

                    Label2.Text = "0%"
                    OutPacket(0) = &H18
                    If SerialPortFound = True Then
                        SerialPort.Write(OutPacket, 0, 1)
                        OutPacket(0) = &H3
                        SerialPort.Write(OutPacket, 0, 1)
                    End If
                    Exit While
                ElseIf CharToSend > FSize Then

                    Exit While
                Else
                    Label1.Text = "Sent packet: " & Str(PacketCount) & " = OK"

                    ' Progress is bytes sent divided by FSize, truncated. After block 1 of a
                    ' 200-byte file, 128 / 199 * 100 = 64.3, shown as 64%. Here CharToSend is at
                    ' most FSize and FSize is above 0, so the value stays within the 0 to 100
                    ' range set on ProgressBar1.
                    FPercent = CharToSend / FSize
                    FPercent = FPercent * 100
                    FPercent = Int(FPercent)
                    Label2.Text = Str(FPercent) & "%"
                    ProgressBar1.Value = CInt(FPercent)
                End If
            End While

            ' EOT (&H4) closes a successful transfer, 100 ms after the last ACK.
            If ErrorCount < 2 Then
                Sleep(100)
                OutPacket(0) = &H4
                If SerialPortFound = True Then SerialPort.Write(OutPacket, 0, 1)
                Label2.Text = "100%"
                Label1.Text = "Finished"
                ProgressBar1.Value = 0
            End If
            RFile.Close()

            Sleep(200)
            If TimerRestart = True Then Timer1.Enabled = True
            Application.DoEvents()
        Catch ex As Exception
            If RFile IsNot Nothing Then RFile.Close()
            Label1.Text = If(TypeOf ex Is FileNotFoundException, FullFName & " not found", ex.Message)
            If TimerRestart = True Then Timer1.Enabled = True
            Application.DoEvents()
            Sleep(1000)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new source. It asks for a name with ASSEMBLY.ASM as the default and uppercases it.
    ''' It then fills the editor with a minimal Z80 program at origin 100H, the load address of CP/M
    ''' COM programs. Nothing is written to disk until a save.
    ''' </summary>
    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        AssemblyFile = "ASSEMBLY.ASM"
        AssemblyFile = InputBox("Filename eg MYFILE.ASM (no more than 8 characters):", , AssemblyFile)
        AssemblyFile = UCase(AssemblyFile)
        Label41.Text = AssemblyFile
        RichTextBox4.Text = ""
        RichTextBox4.AppendText(ControlChars.Tab & ".Z80" & ControlChars.CrLf)
        RichTextBox4.AppendText(ControlChars.Tab & "org 100H" & ControlChars.CrLf)
        RichTextBox4.AppendText("main:" & ControlChars.Tab & "ld a,1" & ControlChars.CrLf)
        RichTextBox4.AppendText(ControlChars.Tab & "ret" & ControlChars.CrLf)
        RichTextBox4.AppendText(ControlChars.Tab & "end" & ControlChars.CrLf)
        RichTextBox4.Focus()
    End Sub

    ''' <summary>
    ''' Builds and uploads the current source. It saves the editor, writes ASM.BAT to run rasm on
    ''' the base name, starts it and waits for it to exit. The last line of the listing file decides
    ''' the outcome. Exactly "No error(s) found" uploads the binary as a COM file. Anything else
    ''' reruns the assembler through ERROR.BAT, which ends with Pause so its console stays open.
    ''' </summary>
    Private Sub Button32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button32.Click
        Dim prc1 As New System.Diagnostics.Process()
        Dim RasmCommand, Line, AssemblyFileNoExt, ComFile As String
        SaveAssemblyFile()
        AssemblyFileNoExt = AssemblyFile
        'remove the extension from the file name
        AssemblyFileNoExt = Microsoft.VisualBasic.Left(AssemblyFileNoExt, Len(AssemblyFileNoExt) - 4)

        ' CP/M names allow at most eight characters before the extension. A longer name only
        ' triggers this warning, and the build still goes ahead.
        If Len(AssemblyFileNoExt) > 8 Then MsgBox("Warning - filename is >8 characters long and won't work with CP/M. Suggest renaming file")
        ComFile = AssemblyFileNoExt & ".COM"

        RasmCommand = "rasm -b -l " & AssemblyFileNoExt

        FileOpen(1, "C:\Evnerex\ASM.BAT", OpenMode.Output)
        PrintLine(1, RasmCommand)
        FileClose(1)
        prc1.StartInfo.FileName = "ASM.BAT"
        prc1.StartInfo.WorkingDirectory = "C:\evnerex"
        prc1.Start()

' The label loop polls HasExited with no pause, so the UI thread stays busy until the assembler
' has finished and the LST file is complete.
waitforexithandle:
        If prc1.HasExited() = False Then GoTo waitforexithandle
        Try
            Kill("C:\EVNEREX\" & AssemblyFileNoExt & ".COM") 'we don't need the com output from rasm
        Catch ex As Exception
        End Try

        ' Only the last line read survives the loop, so the check depends on the assembler writing
        ' its summary as the final line of the listing.
        FileOpen(1, "C:\Evnerex\" & AssemblyFileNoExt & ".LST", OpenMode.Input)
        While EOF(1) = False
            Line = LineInput(1)
        End While
        FileClose(1)
        If Line = "No error(s) found" Then
            TabControl1.SelectedIndex = 0
            TextBox3.Focus()
            ' Rename raises an error when the target already exists, which is why the COM output
            ' from rasm is deleted first. The BIN output then becomes the COM file that
            ' XModemFSend uploads.
            Rename("C:\EVNEREX\" & AssemblyFileNoExt & ".BIN", "C:\EVNEREX\" & AssemblyFileNoExt & ".COM")
            StringToPacket(ControlChars.CrLf) 'put the readfile command
            Sleep(100)
            StringToPacket(ControlChars.CrLf) 'put the readfile command
            Sleep(100)
            XModemFSend("C:\EVNEREX\" & ComFile, True)
            StringToPacket(AssemblyFileNoExt & ControlChars.Lf) 'get readfile to echo then go directly to CCP
        Else
            FileOpen(1, "C:\Evnerex\ERROR.BAT", OpenMode.Output)
            PrintLine(1, RasmCommand)
            PrintLine(1, "Pause")
            FileClose(1)
            prc1.StartInfo.FileName = "ERROR.BAT"
            prc1.StartInfo.WorkingDirectory = "C:\evnerex"
            prc1.Start()
        End If

    End Sub

    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button31.Click
        SaveAssemblyFile()
    End Sub

    ''' <summary>
    ''' Prompts only when no name is set yet, then writes the editor as plain text to C:\EVNEREX
    ''' under that name, replacing any existing file. A name entered here is not uppercased.
    ''' </summary>
    Public Sub SaveAssemblyFile()
        If AssemblyFile = "" Then
            AssemblyFile = InputBox("Filename eg MYFILE.ASM: ", , AssemblyFile)
            Label41.Text = AssemblyFile
        End If
        RichTextBox4.SaveFile("C:\EVNEREX\" & AssemblyFile, RichTextBoxStreamType.PlainText)
        RichTextBox4.Focus()
    End Sub

    ''' <summary>
    ''' Save As dialog opening in C:\EVNEREX. Only the file name is kept in AssemblyFile, so later
    ''' saves and builds use C:\EVNEREX under that name, whatever folder was chosen. Cancelling
    ''' leaves everything unchanged.
    ''' </summary>
    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        Dim InitialPath As String
        Dim FileToSave As String
        InitialPath = "c:\EVNEREX"
        SaveFileDialog1.InitialDirectory = InitialPath
        SaveFileDialog1.FileName = AssemblyFile
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        FileToSave = SaveFileDialog1.FileName

        Try
            RichTextBox4.SaveFile(FileToSave, RichTextBoxStreamType.PlainText)
            AssemblyFile = IO.Path.GetFileName(FileToSave)
            Label41.Text = AssemblyFile
            RichTextBox4.Focus()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens an ASM file picked in the dialog. Only the picked name is used, uppercased, and the
    ''' file is loaded from C:\EVNEREX whatever folder the dialog showed. The previous name and
    ''' label are captured first so they can be restored if loading fails.
    ''' </summary>
    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        Dim InitialPath As String
        Dim OldFile As String = AssemblyFile, OldLabel As String = Label41.Text
        InitialPath = "c:\EVNEREX"
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.InitialDirectory = InitialPath
        OpenFileDialog1.FileName = "*.ASM"
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        AssemblyFile = OpenFileDialog1.FileName
        AssemblyFile = IO.Path.GetFileName(AssemblyFile)
        AssemblyFile = UCase(AssemblyFile)
        Label41.Text = AssemblyFile
        Try
            RichTextBox4.LoadFile("C:\EVNEREX\" & AssemblyFile, RichTextBoxStreamType.PlainText)
            RichTextBox4.Focus()
        Catch ex As Exception
            ' The source in the editor keeps its name.
            AssemblyFile = OldFile
            Label41.Text = OldLabel
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the listing of the current source by replacing the last four characters of Label41
    ''' with .LST, so MYFILE.ASM gives MYFILE.LST.
    ''' </summary>
    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        Dim prc1 As New System.Diagnostics.Process()
        prc1.StartInfo.FileName = Microsoft.VisualBasic.Left(Label41.Text, Len(Label41.Text) - 4) & ".LST"
        prc1.StartInfo.WorkingDirectory = "C:\evnerex"
        prc1.Start()
    End Sub


    Private Sub DDTAndDDTZToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DDTAndDDTZToolStripMenuItem.Click
        XModemFSend("C:\EVNEREX\DDT.COM", True)
        XModemFSend("C:\EVNEREX\DDTZ.COM", True)
    End Sub

    ''' <summary>
    ''' Uploads five COM files and AUTOU.SUB, then makes AUTOU.SUB the new AUTOEXEC.SUB and runs it
    ''' with SUPERSUB. ERA clears the old name first so REN has a free target, and the 300 ms pause
    ''' lets the erase finish.
    ''' </summary>
    Private Sub Udrive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Udrive.Click
        XModemFSend("C:\EVNEREX\USTART.COM", True)
        XModemFSend("C:\EVNEREX\UREAD.COM", True)
        XModemFSend("C:\EVNEREX\UWRITE.COM", True)
        XModemFSend("C:\EVNEREX\UERASE.COM", True)
        XModemFSend("C:\EVNEREX\UDIR.COM", True)
        XModemFSend("C:\EVNEREX\AUTOU.SUB", True)
        StringToPacket("ERA AUTOEXEC.SUB" & ControlChars.CrLf)
        Sleep(300)
        StringToPacket("REN AUTOEXEC.SUB=AUTOU.SUB" & ControlChars.CrLf)
        StringToPacket("SUPERSUB AUTOEXEC" & ControlChars.CrLf)
    End Sub

    ''' <summary>
    ''' Follows the same sequence as Udrive_Click, with three COM files and AUTORAD.SUB.
    ''' </summary>
    Private Sub RadioLinkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioLinkToolStripMenuItem.Click
        XModemFSend("C:\EVNEREX\ECHOOFF.COM", True)
        XModemFSend("C:\EVNEREX\ECHOON.COM", True)
        XModemFSend("C:\EVNEREX\KEYOFF.COM", True)
        XModemFSend("C:\EVNEREX\AUTORAD.SUB", True)
        StringToPacket("ERA AUTOEXEC.SUB" & ControlChars.CrLf)
        Sleep(300)
        StringToPacket("REN AUTOEXEC.SUB=AUTORAD.SUB" & ControlChars.CrLf)
        StringToPacket("SUPERSUB AUTOEXEC" & ControlChars.CrLf)
    End Sub

    ''' <summary>
    ''' Uploads UMBASIC.SUB and starts it with SUPERSUB.
    ''' </summary>
    Private Sub MbasicToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        XModemFSend("C:\EVNEREX\UMBASIC.SUB", True)
        StringToPacket("SUPERSUB UMBASIC" & ControlChars.CrLf)
    End Sub
    ''' <summary>
    ''' Builds a one-line submit file naming the program to start. For example, mesh919.com becomes
    ''' MESH919 after uppercasing and dropping .COM, and a name without .COM is only uppercased. The
    ''' file goes up as MESH.SUB and is copied over AUTOEXEC.SUB with PIP, so MESH.SUB also stays on
    ''' the remote.
    ''' </summary>
    Private Sub AutoexecToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoexecToolStripMenuItem1.Click
        Dim MyCom As String
        MyCom = InputBox("Name of file in autoexec eg MESH919.COM", , "MESH919.COM")
        MyCom = UCase(MyCom)
        If Microsoft.VisualBasic.Right(MyCom, 4) = ".COM" Then MyCom = Microsoft.VisualBasic.Left(MyCom, Len(MyCom) - 4)

        FileOpen(1, "C:\EVNEREX\MESH.SUB", OpenMode.Output)
        PrintLine(1, MyCom)
        FileClose(1)

        XModemFSend("C:\EVNEREX\MESH.SUB", True)
        StringToPacket("ERA AUTOEXEC.SUB" & ControlChars.CrLf)
        Sleep(300)
        StringToPacket("PIP AUTOEXEC.SUB=MESH.SUB" & ControlChars.CrLf)
        Sleep(500)
    End Sub

    ''' <summary>
    ''' Uploads the file named in the prompt from C:\EVNEREX, using the name exactly as typed.
    ''' </summary>
    Private Sub NamemeAndRoutcommToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NamemeAndRoutcommToolStripMenuItem.Click
        Dim ComFile As String
        ComFile = InputBox("Name eg MESH919.COM", , "MESH919.COM")
        XModemFSend("C:\EVNEREX\" & ComFile, True)
    End Sub

    ''' <summary>
    ''' Writes N to the ByRef Hexstring as $ followed by at least two hex digits. For example, 10
    ''' gives $0A, 255 gives $FF and 300 gives $12C. Any N below 16 gets the extra 0, including
    ''' negative values.
    ''' </summary>
    Public Sub NumberToHex(ByRef N As Integer, ByRef Hexstring As String)
        Hexstring = Hex(N)
        Hexstring = Trim(Hexstring)
        If N < 16 Then Hexstring = "0" & Hexstring
        Hexstring = "$" & Hexstring
    End Sub

    ''' <summary>
    ''' Removes the selected ListBox2 entry. With nothing selected, SelectedIndex is -1 and only a
    ''' message is shown.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim CurrentIndex As Integer
        CurrentIndex = ListBox2.SelectedIndex
        If CurrentIndex = -1 Then MsgBox("No item selected") : Exit Sub
        ListBox2.Items.RemoveAt(CurrentIndex)
    End Sub

End Class
