' Sends a file to a remote CP/M system over the serial port with the XModem checksum protocol, and
' hosts assorted form handlers for serial settings, an AltairZ80 simulator and text display.
' XModemZSend drives the transfer: it types ERA and XMODEMF R commands through StringToPacket,
' waits for the receiver's NAK, then builds each 132-byte packet in XOut and hands it to
' OutputZicog, which copies it to OutPacket and writes it out. Replies are read one byte at a time
' into InPacket, and serial reads and writes in XModemZSend and OutputZicog are skipped when
' SerialPortFound is False. The simulator handlers write script and batch files, start the
' simulator, and in Button22 talk to its telnet console through w3sock.
Option Strict Off
Imports System.io.Ports
Imports System.runtime.InteropServices
Imports System.io
Imports System.Math

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Streams FName in 128-byte blocks and updates Label1, Label2, Label3 and ProgressBar1 as it
    ''' goes. When TimerRestart is True, Timer1 is turned off for the transfer and turned back on at
    ''' the end and in the error handler; when False, pending input is cleared instead.
    ''' </summary>
    Public Sub XModemZSend(ByRef FName As String, ByVal TimerRestart As Boolean)
        Dim ProgName, CpmName, LastMessage, Received, ReadSTR As String
        Dim fin As BinaryReader
        Dim fstream As FileStream
        Dim filesize, datac, Chksum As Long
        Dim dataIn, PacketCount, NakWait, AckWait As Integer
        Dim ErrorCount As Byte
        Dim bytes As Byte
        Dim nsec As Byte

        Dim DataPercent As Single
        ProgName = FName
        ProgressBar1.Maximum = 100
        ProgressBar1.Minimum = 0
        PacketCount = 1
        Try
            fstream = New FileStream(ProgName, FileMode.Open, FileAccess.Read)
            fin = New BinaryReader(fstream)
            Label3.Text = "Error Count"
            Label2.Text = "0%"
            ' filesize is the index of the last byte, so datac <= filesize means bytes remain. An
            ' empty file gives -1, which sends a single packet made only of padding.
            filesize = fin.BaseStream.Length - 1
            Get_CPM_Filename(ProgName, CpmName)
            CpmName = UCase(CpmName)
            ' ERA removes any existing copy of the CP/M file before the receive command is
            ' started; the 500 ms pauses give the remote side time to handle each line.
            ReadSTR = "ERA " + CpmName + CHR(13)
            StringToPacket(ReadSTR)
            Sleep(500)
            ReadSTR = "XMODEMF R " + CpmName + CHR(13)
            StringToPacket(ReadSTR)
            Sleep(500)
            If TimerRestart = False Then ClearInputBuffer()
            If TimerRestart = True Then Timer1.Enabled = False

            ' Polls every 10 ms for the NAK (0x15) that starts the transfer, and gives up with
            ' "Timeout" after 200 polls, about 2 seconds. The packet loop below runs whichever way
            ' this loop ends.
            Do
                Received = ""
                If SerialPortFound = True Then
                    If SerialPort.BytesToRead > 0 Then
                        SerialPort.Read(InPacket, 0, 1)
                        Received = Chr(InPacket(0))
                    End If
                End If
                If Received = Chr(&H15) Then
                    LastMessage = "NAK"
                    Exit Do
                End If

                NakWait = NakWait + 1
                Sleep(10)
                Label1.Text = "Waiting for NAK to start" & Str(NakWait * 10) & "ms"
                Application.DoEvents()
                If NakWait > 200 Then
                    LastMessage = "Timeout"
                    Exit Do
                End If
                If LastMessage <> "" Then Exit Do
            Loop
            Label1.Text = LastMessage

            Do
                Sleep(1)
                ' Packet layout: SOH (0x01), block number, its complement 255 minus the number,
                ' 128 data bytes at indexes 3 to 130, and the checksum at 131. Block numbers start
                ' at 1 and wrap from 255 to 0.
                XOut(0) = &H1
                XOut(1) = PacketCount
                nsec = 255 - PacketCount
                XOut(2) = nsec
                PacketCount = PacketCount + 1
                If PacketCount > 255 Then PacketCount = PacketCount - 256
                Chksum = 0
                For X = 0 To 127

                    ' Past the end of the file the block is padded with 26, the CP/M end-of-file
                    ' mark. For a 1000-byte file filesize is 999, so the eighth packet reads bytes
                    ' 896 to 999 and pads the last 24.
                    If datac <= filesize Then
                        bytes = fin.ReadByte
                    Else : bytes = 26
                    End If
                    XOut(X + 3) = bytes

                    Chksum = Chksum + bytes
                    datac = datac + 1
                Next
                ' Reduces the sum modulo 256 by repeated subtraction; a sum of 300 becomes 44.
                Do
                    If Chksum < 256 Then
                        Exit Do
                    End If
                    Chksum = Chksum - 256
                Loop
                XOut(131) = Chksum
                OutputZicog()
                Application.DoEvents()

                ' Waits up to 300 polls of 10 ms, about 3 seconds, for one reply byte; a timeout
                ' stores 0 in InPacket(0) so it is handled like a NAK.
                Do
                    AckWait = 0
                    Do
                        Sleep(10)
                        If SerialPortFound = True Then
                            dataIn = SerialPort.BytesToRead()
                        End If
                        If dataIn >= 1 Then
                            If SerialPortFound = True Then SerialPort.Read(InPacket, 0, 1)
                            Exit Do
                        End If
                        AckWait = AckWait + 1
                        If AckWait > 300 Then
                            InPacket(0) = 0
                            Exit Do
                        End If
                    Loop
                    ' ACK (0x06) accepts the packet. NAK or timeout counts an error and calls
                    ' OutputXout before waiting again; any other byte just waits again without
                    ' counting.
                    If InPacket(0) = &H6 Then Exit Do
                    If InPacket(0) = &H15 Or InPacket(0) = &H0 Then
                        ErrorCount = ErrorCount + 1
                        OutputXout()
                        If InPacket(0) = &H0 Then
                            Label3.Text = "Timeout error"
                        Else
                            Label3.Text = "Error: " & Str(ErrorCount)
                        End If
                        Application.DoEvents()
                    End If


                    Label3.Text = "Error: " & Str(ErrorCount)
                    Application.DoEvents()
                    ' Retries stop once the running total reaches 3, and the transfer is aborted.
                    If ErrorCount >= 3 Then Exit Do
                Loop
                If ErrorCount >= 3 Then
                    Label1.Text = "3 errors - aborting"
                    Label2.Text = "0%"
                    ' On abort, sends CAN (0x18) followed by 0x03.
                    OutPacket(0) = &H18
                    If SerialPortFound = True Then
                        SerialPort.Write(OutPacket, 0, 1)
                        OutPacket(0) = &H3
                        SerialPort.Write(OutPacket, 0, 1)
                    End If
                    Exit Do
                End If


                ' Leaves once datac has passed the last byte index, so the final, padded packet
                ' has already been acknowledged; this exit also comes before the division below
                ' when filesize is 0 or -1.
                If datac > filesize Then Exit Do
                ' PacketCount has already been advanced, so the label shows the next block number.
                Label1.Text = "Sent packet: " & Str(PacketCount) & " = OK"
                ' Progress example: with filesize 999, after the first packet datac is 128, giving
                ' 12.8, truncated to 12%.
                DataPercent = datac / filesize
                DataPercent = DataPercent * 100
                DataPercent = Int(DataPercent)
                Label2.Text = Str(DataPercent) & "%"
                ProgressBar1.Value = DataPercent
            Loop

            ' A successful run ends with EOT (0x04) after a 100 ms pause.
            If ErrorCount < 3 Then
                Sleep(100)
                OutPacket(0) = &H4
                If SerialPortFound = True Then SerialPort.Write(OutPacket, 0, 1)
                Label2.Text = "100%"
                Label1.Text = "Finished"
                ProgressBar1.Value = 0
            End If
            fstream.Close()
            Sleep(200)
            If TimerRestart = True Then Timer1.Enabled = True
            Application.DoEvents()
        Catch ex As Exception
            ' fstream is still Nothing here when opening the file failed, hence the check; Timer1
            ' is restored just as on the normal path.
            If fstream IsNot Nothing Then fstream.Close()
            Label1.Text = If(TypeOf ex Is FileNotFoundException, ProgName & " not found", ex.Message)
            If TimerRestart = True Then Timer1.Enabled = True
            Application.DoEvents()
            Sleep(1000)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the 132-byte packet from XOut to OutPacket and writes it in one call.
    ''' </summary>
    Public Sub OutputZicog()
        'This is for outputting to the Zicog.

        For x = 0 To 131
            OutPacket(x) = XOut(x)
        Next
        If SerialPortFound = True Then SerialPort.Write(OutPacket, 0, 132)
    End Sub

    ''' <summary>
    ''' Switches to 19200 baud, waits 300 ms, then sends CR LF to the remote side.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If SerialPortFound = True Then SerialPort.BaudRate = "19200"
        Sleep(300)
        StringToPacket(Chr(13) + Chr(10))
    End Sub

    ''' <summary>
    ''' Same as the handler above, at 38400 baud.
    ''' </summary>
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        If SerialPortFound = True Then SerialPort.BaudRate = "38400"
        Sleep(300)
        StringToPacket(Chr(13) + Chr(10))
    End Sub

    ''' <summary>
    ''' Connects w3sock to port 23 on the local machine in TTY telnet mode and blocks until an "A"
    ''' arrives, with a TimeOut of 5000, then closes it.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Label44.Text = "Waiting"
        w3sock.TimeOut = 5000
        w3sock.DoTelnetEmulation = True
        w3sock.TelnetEmulation = "TTY"
        w3sock.Host = "Localhost:23"
        w3sock.Open()
        w3sock.WaitFor("A")
        w3sock.Close()
        Label44.Text = "A received"
    End Sub

    ''' <summary>
    ''' Writes a simulator script named Punch that puts the console on telnet port 23, attaches
    ''' punch.txt and reader.txt, sets up the CPU and boots the CP/M disk, plus a batch file that
    ''' runs altairz80 with that script.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Dim secondProcess As New Process()
        FileOpen(1, "C:\EVNEREX\AltairSIMH\Punch", OpenMode.Output)
        PrintLine(1, "set console telnet=23")
        PrintLine(1, "attach ptp punch.txt")
        PrintLine(1, "attach ptr reader.txt")
        PrintLine(1, "d tracks[0-7] 254")
        PrintLine(1, "attach dsk cpm2.dsk")
        PrintLine(1, "set cpu 64k")
        PrintLine(1, "set cpu noitrap")
        PrintLine(1, "set cpu z80")
        PrintLine(1, "set cpu altairrom")
        PrintLine(1, "set cpu nonbanked")
        PrintLine(1, "Reset cpu ")
        PrintLine(1, "set sio ansi")
        PrintLine(1, "set sio nosleep")
        PrintLine(1, "boot dsk")
        PrintLine(1, "bye")
        FileClose(1)
        FileOpen(1, "C:\EVNEREX\AltairSIMH\AltairPunch.bat", OpenMode.Output)
        PrintLine(1, "altairz80 punch")
        FileClose(1)
        ' The batch file is started with the simulator folder as working directory, so the
        ' relative file names in the script resolve there.
        secondProcess.StartInfo.FileName = "AltairPunch.bat"
        'You can start the execution of any file you want here:
        secondProcess.StartInfo.WorkingDirectory = "C:\evnerex\AltairSIMH"
        'the source file location (no arguments here...).
        'This is important if you're planning to execute a file
        'that operates with the files in it's own folder (example: msquery)
        secondProcess.Start()

        w3sock.TimeOut = 5000
        w3sock.DoTelnetEmulation = True
        w3sock.TelnetEmulation = "TTY"
        w3sock.Host = "Localhost:23"
        w3sock.Open()
        ' Waits for the prompt ending in ">", types PUNCH, and waits for the next prompt before
        ' showing the refreshed TextBox1 on tab 2, scrolled to the end.
        w3sock.WaitFor(">")
        w3sock.SendText("PUNCH" + Chr(13) + Chr(10))
        w3sock.WaitFor(">")
        RefreshTextBox1()
        TextBox1.SelectionStart = TextBox1.TextLength
        TextBox1.ScrollToCaret()
        TabControl1.SelectedIndex = 2
        TextBox1.Focus()
        w3sock.Close()


    End Sub

    ''' <summary>
    ''' Builds a simulator run that compiles and links the current file: SIM.BAT runs altairZ80 with
    ''' sim_cmd, which attaches the disk images, attaches sio to cpm_cmd and boots CP/M.
    ''' </summary>
    Private Sub Button41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button41.Click
        Dim CFile As String
        Dim secondProcess As New Process()
        SaveBDSC()
        FileOpen(1, "C:\EVNEREX\AltairSIMH\SIM.BAT", OpenMode.Output)
        PrintLine(1, "altairZ80 sim_cmd")
        FileClose(1)
        FileOpen(1, "C:\EVNEREX\AltairSIMH\sim_cmd", OpenMode.Output)
        PrintLine(1, "d tracks[0-7] 254")
        PrintLine(1, "attach dsk cpm2.dsk")
        PrintLine(1, "attach dsk1 wordstar.dsk")
        PrintLine(1, "attach dsk2 bdsc160.dsk")
        PrintLine(1, "attach dsk3 bdsc160source.dsk")
        PrintLine(1, "attach dsk4 supercalc.dsk")
        PrintLine(1, "attach dsk5 tools.dsk")
        PrintLine(1, "attach dsk6 basic.dsk")
        PrintLine(1, "attach hdsk i.dsk")
        PrintLine(1, "set cpu 64k")
        PrintLine(1, "set cpu noitrap")
        PrintLine(1, "set cpu z80")
        PrintLine(1, "set cpu altairrom")
        PrintLine(1, "set cpu nonbanked")
        PrintLine(1, "Reset cpu ")
        PrintLine(1, "set sio ansi")
        PrintLine(1, "set sio nosleep")
        PrintLine(1, "attach sio cpm_cmd")
        PrintLine(1, "boot dsk")
        PrintLine(1, "bye")
        FileClose(1)
        ' Drops the last two characters of BDSCfile; "HELLO.C" gives "HELLO".
        CFile = Strings.Left(BDSCfile, Len(BDSCfile) - 2)
        FileCopy("C:\EVNEREX\" + CFile + ".C", "C:\EVNEREX\AltairSIMH\" + CFile + ".C")
        ' C.SUB compiles with CC -p, links with CLINK, then runs the resulting program by name.
        FileOpen(1, "C:\EVNEREX\C.SUB", OpenMode.Output)
        PrintLine(1, "CC " + CFile + " -p")
        PrintLine(1, "CLINK " + CFile)
        PrintLine(1, CFile)
        FileClose(1)
        FileCopy("C:\EVNEREX\C.SUB", "C:\EVNEREX\AltairSIMH\C.SUB")
        ' cpm_cmd holds the commands for CP/M: switch to drive C, R the source and C.SUB, then
        ' SUBMIT C.
        FileOpen(1, "C:\EVNEREX\AltairSIMH\cpm_cmd", OpenMode.Output)
        PrintLine(1, "C:")
        PrintLine(1, "R " + CFile + ".C")
        PrintLine(1, "R C.SUB")
        PrintLine(1, "SUBMIT C")
        FileClose(1)
        Sleep(100)
        secondProcess.StartInfo.FileName = "SIM.BAT"
        'You can start the execution of any file you want here:
        secondProcess.StartInfo.WorkingDirectory = "C:\evnerex\AltairSIMH"
        'the source file location (no arguments here...).
        'This is important if you're planning to execute a file
        'that operates with the files in it's own folder (example: msquery)
        secondProcess.Start()
        ' The copied source is deleted after a fixed 2-second pause, so the simulator has to read
        ' it within that time.
        Sleep(2000)
        Kill("C:\EVNEREX\AltairSIMH\" + CFile + ".C")
    End Sub


    Private Sub Button42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button42.Click
        ' Sends the seven values typed as numbers in the text boxes, parsed with Val, in one
        ' write.
        OutPacket(0) = Val(TextBox13.Text)
        OutPacket(1) = Val(TextBox14.Text)
        OutPacket(2) = Val(TextBox17.Text)
        OutPacket(3) = Val(TextBox18.Text)
        OutPacket(4) = Val(TextBox19.Text)
        OutPacket(5) = Val(TextBox20.Text)
        OutPacket(6) = Val(TextBox21.Text)
        SerialPort.Write(OutPacket, 0, 7)
    End Sub

    Private Sub Button43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button43.Click
        'Baud rates currently are 1200 and 19200
        Label59.Text = "Baudrate = 1200"
        SerialPort.BaudRate = "1200"
        ' Timer1 runs only at 19200 baud; this handler stops it and Button44 starts it again.
        Timer1.Enabled = False
        Label7.Text = "Baud rate: 1200"
    End Sub

    Private Sub Button44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button44.Click
        'Baud rates currently are 1200 and 19200
        Label59.Text = "Baudrate = 19200"
        SerialPort.BaudRate = "19200"
        Timer1.Enabled = True
        Label7.Text = "Baud rate: 19200"
    End Sub

    Private Sub Button45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button45.Click
        Dim a, c As Integer
        Dim st As String

        ' Drains the serial input into TextBox22 as decimal byte values, at most 2000 bytes per
        ' read, until no bytes are waiting. Str puts a leading space before each number.
        While (1)
            If SerialPort.BytesToRead() = 0 Then Exit While
            c = SerialPort.BytesToRead()
            If c > 2000 Then c = 2000
            SerialPort.Read(InPacket, 0, c)
            For a = 1 To c
                st = Str(InPacket(a - 1))
                TextBox22.Text &= st & " "
            Next
        End While
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        TextBox3.ForeColor = Color.Black
        TextBox3.BackColor = Color.White
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Unlike RadioButton7, this and the green-on-black scheme also switch the font to bold.
    ''' </summary>
    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        TextBox3.ForeColor = Color.White
        TextBox3.BackColor = Color.DarkBlue
        TextBox3.Font = New Font(TextBox3.Font.Name, TextBox3.Font.Size, FontStyle.Bold)
        TextBox3.Focus()
    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged
        TextBox3.ForeColor = Color.LightGreen
        TextBox3.BackColor = Color.Black
        TextBox3.Focus()
        TextBox3.Font = New Font(TextBox3.Font.Name, TextBox3.Font.Size, FontStyle.Bold)

    End Sub

    ''' <summary>
    ''' Copies RichTextBox6 into RichTextBox7 with a line number before each line, with wrapping
    ''' off.
    ''' </summary>
    Private Sub Button46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button46.Click
        Dim Lines As Integer
        Dim I As Integer
        Lines = RichTextBox6.Lines.Length
        RichTextBox7.WordWrap = False
        RichTextBox7.Clear()
        For I = 0 To Lines - 1
            With RichTextBox7
                .Text &= Str(I + 1) & ":" & Space(Math.Max(0, 4 - Len(Str(I + 1)))) & RichTextBox6.Lines(I) & vbCrLf
            End With
        Next
    End Sub


End Class
