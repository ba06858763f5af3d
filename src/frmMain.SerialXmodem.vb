' Runs a serial terminal and XMODEM file transfers with a remote machine that takes commands such
' as ERA, REN and PIP. Timer1 polls the port, echoes each received byte to the display and
' RichTextBox3, and now and then scrolls the box and refreshes the baud-rate label. Text goes out
' one byte at a time with fixed pauses. Transfers use 132-byte packets (SOH, block number, its
' complement, 128 data bytes, additive checksum): sending types ERA and XMODEM R and then waits
' for NAK, while receiving types XMODEM S, sends NAK and checks each packet before ACK. Both
' transfer routines stop Timer1 while they read the port themselves, and the shared buffers
' InPacket, OutPacket and XOut carry bytes between the methods.
Imports System.IO
Imports System.IO.Ports
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Blocks the UI thread, so the transfer loops call Application.DoEvents between sleeps to keep
    ''' the form painting and responding.
    ''' </summary>
    Public Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

    Public Redrawing As Boolean
    ''' <summary>
    ''' When True, ReadSerialPort passes every received character to CaptureText.
    ''' </summary>
    Public CaptureFlag As Boolean
    ''' <summary>
    ''' Selects the slow path in StringToPacket: 300 ms per character with local display, instead of
    ''' 50 ms per character.
    ''' </summary>
    Public TypematicSlow As Boolean
    ''' <summary>
    ''' A non-empty name together with SbasicChanged makes the Exit menu save the file before
    ''' quitting.
    ''' </summary>
    Public SbasicFile As String
    ''' <summary>
    ''' Tick counter for a pending recolour. Any value of 0 or more counts up once per timer tick,
    ''' ColorSbasic runs once it passes 40, and -1 switches counting off again.
    ''' </summary>
    Public SbasicRedraw As Integer

    ''' <summary>
    ''' Timer1 drives port polling. XModemSend and XModemReceive turn it off while they own the
    ''' port, and turn it back on when called with TimerRestart True.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents RichTextBox3 As System.Windows.Forms.RichTextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label7 As System.Windows.Forms.Label

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) _
        Handles ExitToolStripMenuItem.Click

        ' The port is closed and any pending file is saved before End, because End stops the
        ' process at once without the usual form closing events.
        If (SerialPortFound) Then
            SerialPort.Close()
        End If
        If (SbasicFile <> "") And (SbasicChanged = True) Then
            SaveSbasicFile()
        End If
        End
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
            Handles Timer1.Tick
        ' Static, so the count survives between ticks. It is reset only when a scroll happens, so
        ' with no new text it keeps rising and the next change scrolls on the very next tick.
        Static Count As Integer
        Dim BaudRate As String
        ' The timer stays off for the whole tick and is switched back on at the end, so a slow
        ' read does not start another tick on top of this one.
        Timer1.Enabled = False
        If SerialPortFound Then
            ReadSerialPort()
            If SbasicRedraw >= 0 Then
                SbasicRedraw = SbasicRedraw + 1
            End If
            If SbasicRedraw > 40 Then
                ColorSbasic()
                SbasicRedraw = -1
            End If
            Count = Count + 1
            If Count > 12 Then
                ' Scrolls only when ScrollWindow has added text since the last scroll, and then
                ' puts the caret at the end of the box.
                If Richtext3Updated = False Then
                    Count = 0
                    RichTextBox3.SelectionStart = RichTextBox3.TextLength
                    RichTextBox3.ScrollToCaret()
                    Richtext3Updated = True
                    If SerialPortFound Then
                        ' Str puts a leading space before a positive number, so 9600 shows as
                        ' "Baud rate:  9600".
                        BaudRate = Str(SerialPort.BaudRate)
                    End If
                    Label7.Text = "Baud rate: " + BaudRate
                End If
            End If
            ' On the third tick after start-up, the first tab is selected, the input box gets
            ' focus and a CR LF is sent to bring up a prompt on the remote side; Startup then goes
            ' False so this happens once.
            If Startup = True Then
                If Count > 2 Then
                    TabControl1.SelectedIndex = 0
                    TextBox3.Focus()
                    StringToPacket(Chr(13) + Chr(10))
                    Startup = False
                End If
            End If
        End If
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Drains the port in chunks of at most 2000 bytes, so InPacket must hold at least 2000 bytes.
    ''' Each byte is displayed, logged to RichTextBox3 and optionally captured. The display is
    ''' redrawn once per chunk rather than once per byte.
    ''' </summary>
    Public Sub ReadSerialPort()
        Dim kk As Integer
        Dim BytesReceived As Integer
        ' Static, so an XMODEM header that is split across two reads or two ticks is still
        ' recognised.
        Static Pstring As String
        Dim Character As String
        Static Flag As Boolean
        Dim XmodemString As String
        Dim XmodemLength As Long
        Dim b As Integer

        If SerialPortFound Then
            While SerialPort.BytesToRead <> 0
                BytesReceived = SerialPort.BytesToRead
                If BytesReceived > 2000 Then BytesReceived = 2000
                SerialPort.Read(InPacket, 0, BytesReceived)
                For kk = 1 To BytesReceived
                    Character = Chr(InPacket(kk - 1))
                    ' The timer is off while a character is handled and back on afterwards. After
                    ' this method the timer is therefore enabled even if the caller had switched
                    ' it off.
                    Timer1.Enabled = False
                    If Character = Chr(1) Then
                        Flag = True
                    Else : Flag = False
                    End If
                    ' Collection starts at an SOH (1) and then takes every following byte,
                    ' whatever it is, until the string is cleared.
                    If Flag = True Or Len(Pstring) <> 0 Then
                        Pstring = Pstring + Character
                    End If
                    ' With three bytes collected, the second must equal 255 minus the third. Block
                    ' 3, for example, needs a complement byte of 252.
                    If Len(Pstring) = 3 Then
                       If Asc(Mid(Pstring, 2, 1)) = (255 - Asc(Mid(Pstring, 3, 1))) Then
                            ' Block number times 128 is the running byte total up to that block.
                            ' Block 3 shows "[ Packet number: 3 = 384 Bytes ]". Block numbers wrap
                            ' at 255, so the total wraps with them.
                            XmodemLength = Asc(Mid(Pstring, 2, 1)) * 128
                            XmodemString = vbCrLf & "[ Packet number:" & Str((Asc(Mid(Pstring, 2, 1)))) & " =" & Str(XmodemLength) & " Bytes ]" & vbCrLf
                            For b = 1 To Len(XmodemString)
                                DisplayCharacter(Mid(XmodemString, b, 1))
                            Next
                        End If
                    End If
                    ' The string is cleared only at five bytes, so an SOH among the two bytes
                    ' after a header does not start a new header.
                    If Len(Pstring) > 4 Then
                        Pstring = ""
                    End If
                    DisplayCharacter(Character)
                    ' In code-display mode each character is followed by its decimal code in
                    ' brackets and a new line, so "A" appears as "A[65]".
                    If (RadioAsciiCharacters = True) Then
                        XmodemString = Trim(Str(Asc(Character)))
                        DisplayCharacter("[")
                        For b = 1 To Len(XmodemString)
                            DisplayCharacter(Mid(XmodemString, b, 1))
                        Next
                        DisplayCharacter("]")
                        DisplayCharacter(Chr(13))
                        DisplayCharacter(Chr(10))
                    End If
                    ScrollWindow(Character)
                    Timer1.Enabled = True
                    If CaptureFlag Then
                        CaptureText(Character)
                    End If
                Next
                RedrawDisplay()
            End While
        End If
    End Sub

    Public Sub ScrollWindow(ByVal Character As String)
        ' Line feeds are not appended, so a CR LF pair adds only the carriage return. Clearing
        ' Richtext3Updated tells the timer that a scroll is due.
        If Asc(Character) <> 10 Then
            RichTextBox3.AppendText(Character)
            Richtext3Updated = False
        End If
    End Sub

    ''' <summary>
    ''' kk and Length are Bytes, so lineoftext must be at most 255 characters; a longer string
    ''' overflows on the Length assignment. There is one pause before the first byte and one after
    ''' every byte, so "DIR"+CR in fast mode takes about 5 × 50 = 250 ms.
    ''' </summary>
    Public Sub StringToPacket(ByVal lineoftext As String)
        Dim kk As Byte
        Dim Length As Byte
        Dim DisplayStr As String
        Dim Delay As Integer

        Length = Len(lineoftext)
        Delay = 50
        If TypematicSlow = False Then
            Sleep(Delay)
            For kk = 1 To Length
                OutPacket(0) = Asc(Mid(lineoftext, kk, 1))
                If (SerialPortFound) Then
                    SerialPort.Write(OutPacket, 0, 1)
                End If
                Sleep(Delay)
                Application.DoEvents()
            Next
        Else
            Delay = 300
            Sleep(Delay)
            For kk = 1 To Length
                OutPacket(0) = Asc(Mid(lineoftext, kk, 1))
                If (SerialPortFound) Then
                    SerialPort.Write(OutPacket, 0, 1)
                End If
                Sleep(Delay)
                DisplayStr = Mid(lineoftext, kk, 1)
                ' With remote echo off, slow mode shows each typed character locally, because no
                ' echo will come back from the remote side.
                If EchoOn = False Then
                    DisplayCharacter(DisplayStr)
                    RedrawDisplay()
                    Application.DoEvents()
                End If
            Next
        End If
        Application.DoEvents()
    End Sub

    Private Sub ComPortToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) _
                                            Handles ComPortToolStripMenuItem.Click
        Dim InitialDir As String = "c:\EVNEREX"
        Dim FName As String
        Dim Resp As Object

        ' Despite the menu name, this opens a multi-select file dialog and sends the chosen files
        ' by XMODEM.
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.InitialDirectory = InitialDir
        OpenFileDialog1.FileName = "*.*"
        Resp = OpenFileDialog1.ShowDialog
        ' Each selected file is sent in turn.
        If Resp = DialogResult.OK Then
            For Each FName In OpenFileDialog1.FileNames
                XModemFSend(FName, True)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The file is opened before anything is typed to the remote side, so a missing file ends in
    ''' the Catch without sending commands. Packets go out one at a time. Each packet is resent
    ''' until ACK arrives, and ten errors over the whole file abort the transfer.
    ''' </summary>
    Public Sub XModemSend(ByRef FName As String, _
                ByVal TimerRestart As Boolean)

        Dim ByteToRead As Long
        Dim ByteRead As Byte
        Dim ByteForPacket As Long
        Dim CheckSumCalc As Long
        Dim Byte_kk As Integer
        Dim PacketReceived As String
        Dim SerialPortErrorCount As Byte
        Dim bytesread As Integer
        Dim timeout As Integer
        Dim SerialPortString As String
        Dim CommandString As String
        Dim packetnumber As Integer = 1
        Dim FloatP As Single

        ProgressBar1.Maximum = 100
        ProgressBar1.Minimum = 0
        Dim oFileReadStream As FileStream
        Try
            oFileReadStream = New FileStream(FName, FileMode.Open, FileAccess.Read)
            'read binary file stream to binary reader.
            Dim oBinaryReader As New BinaryReader(oFileReadStream)
            Label3.Text = "Error Count"

            Label2.Text = "0%"
            ' Index of the last byte, not the length. For a 300-byte file this is 299, which gives
            ' three packets, the last one padded with 84 bytes of value 26. An empty file gives -1
            ' and sends a single all-padding packet.
            ByteToRead = oBinaryReader.BaseStream.Length - 1

            Dim Filename As String
            Call Get_CPM_Filename(FName, Filename)
            Filename = UCase(Filename)

            ' Any existing copy on the remote side is erased before XMODEM R is started there to
            ' receive it.
            CommandString = "ERA " + Filename + Chr(13)
            Call StringToPacket(CommandString)
            Sleep(300)
            CommandString = "XMODEM R " + Filename + Chr(13)

            Call StringToPacket(CommandString)
            Sleep(500)
            ' When TimerRestart is False, stale input is flushed. When it is True, the timer is
            ' only stopped and nothing is flushed.
            If TimerRestart = False Then
                Call ClearInputBuffer()
            End If
            If TimerRestart = True Then
                Timer1.Enabled = False
            End If

            ' Waits for the receiver's first NAK (21) in 10 ms steps and throws away any other
            ' byte. After 800 tries, about 8 s plus DoEvents time, a timeout is reported, but the
            ' packet loop still starts and relies on its own retries.
            Do
                PacketReceived = ""
                If SerialPortFound Then
                    If SerialPort.BytesToRead > 0 Then
                        SerialPort.Read(InPacket, 0, 1)
                        PacketReceived = Chr(InPacket(0))
                    End If
                End If
                If PacketReceived = Chr(21) Then
                    SerialPortString = "NAK"
                    Exit Do
                End If
                timeout = timeout + 1
                Sleep(10)
                Label1.Text = "Waiting for NAK to start" + Str(timeout * 10) + "ms"
                Application.DoEvents()

                If timeout > 800 Then
                    SerialPortString = "Timeout"
                    Exit Do
                End If
                If SerialPortString <> "" Then
                    Exit Do
                End If
            Loop

            Label1.Text = SerialPortString
            Do
                Sleep(1)
                XOut(0) = 1
                ' packetnumber always lies between 0 and 255 here, so 255 - packetnumber fits the
                ' Byte x. Block 1 is followed by 254.
                XOut(1) = packetnumber
                Dim x As Byte
                x = 255 - packetnumber
                XOut(2) = x
                packetnumber = packetnumber + 1

                ' Block numbers wrap from 255 to 0, as the header check in ReadSerialPort expects.
                If packetnumber > 255 Then
                    packetnumber = packetnumber - 256
                End If

                CheckSumCalc = 0
                For Byte_kk = 0 To 127
                    ' Real file bytes are used until ByteForPacket passes ByteToRead; after that
                    ' the block is filled with 26.
                    If ByteForPacket <= ByteToRead Then
                        ByteRead = oBinaryReader.ReadByte()
                    Else
                        ByteRead = 26
                    End If

                    XOut(Byte_kk + 3) = ByteRead
                    CheckSumCalc = CheckSumCalc + ByteRead
                    ByteForPacket = ByteForPacket + 1
                Next

                ' Reduces the sum modulo 256 by repeated subtraction. A data sum of 20000 leaves
                ' 20000 - 78 × 256 = 32 in XOut(131).
                Do
                    If CheckSumCalc < 256 Then
                        Exit Do
                    End If
                    CheckSumCalc = CheckSumCalc - 256
                Loop
                XOut(131) = CheckSumCalc
                OutputXout()
                Application.DoEvents()
                ' Waits up to 70 × 10 ms for one reply byte. ACK (6) moves on to the next block.
                ' NAK or silence (marked as 0) resends the unchanged XOut and counts an error. Any
                ' other byte is only read, and the wait starts again.
                Do
                    Dim timek As Integer
                    timek = 0
                    Do
                        Sleep(10)
                        If SerialPortFound Then
                            bytesread = SerialPort.BytesToRead
                        End If
                        If bytesread >= 1 Then
                            If SerialPortFound Then
                                SerialPort.Read(InPacket, 0, 1)
                            End If
                            Exit Do
                        End If
                        timek = timek + 1
                        If timek > 70 Then
                            InPacket(0) = 0
                            Exit Do
                        End If

                    Loop
                    If InPacket(0) = 6 Then
                        Exit Do
                    End If
                    If InPacket(0) = 21 Or InPacket(0) = 0 Then
                        SerialPortErrorCount = SerialPortErrorCount + 1
                        OutputXout()

                        Label3.Text = "Error: " + Str(SerialPortErrorCount)
                        Application.DoEvents()
                    End If

                    Label3.Text = "Error: " + Str(SerialPortErrorCount)
                    Application.DoEvents()

                    ' The count is cumulative for the whole file, not per packet. The tenth error
                    ' from any packet leaves this loop.
                    If SerialPortErrorCount >= 10 Then
                        Exit Do
                    End If
                Loop

                If SerialPortErrorCount >= 10 Then
                    Label1.Text = "10 errors - aborting"
                    Label2.Text = "0%"
                    ' Abort sends CAN (24) and then byte 3 to the remote side.
                    OutPacket(0) = 24
                    If SerialPortFound Then
                        SerialPort.Write(OutPacket, 0, 1)
                        OutPacket(0) = 3
                        SerialPort.Write(OutPacket, 0, 1)
                    End If

                    Exit Do
                End If

                ' All file bytes have been sent once ByteForPacket passes the last index, so no
                ' further packet is built.
                If ByteForPacket > ByteToRead Then
                    Exit Do
                End If
                ' packetnumber was already advanced, so this label shows the number of the next
                ' block.
                Label1.Text = "Sent packet: " + Str(packetnumber) + " = OK"

                ' Reached only while bytes remain, so ByteToRead is at least 1 here. For 300
                ' bytes, the first packet shows Int(128/299 × 100) = 42%.
                FloatP = ByteForPacket / ByteToRead
                FloatP = FloatP * 100
                FloatP = Int(FloatP)
                Label2.Text = Str(FloatP) + "%"
                ProgressBar1.Value = FloatP


            Loop
            If SerialPortErrorCount < 10 Then
                Sleep(100)
                ' EOT (4) is sent once. No reply is waited for before reporting success.
                OutPacket(0) = 4
                If SerialPortFound Then
                    SerialPort.Write(OutPacket, 0, 1)
                End If

                Label2.Text = "100%"
                Label1.Text = "Finished all OK"
                ProgressBar1.Value = 0
            End If
            oFileReadStream.Close()
            Sleep(200)
            If TimerRestart Then
                Timer1.Enabled = True
            End If
            Application.DoEvents()
        Catch ex As Exception
            If oFileReadStream IsNot Nothing Then oFileReadStream.Close()
            Label1.Text = If(TypeOf ex Is FileNotFoundException, FName + " not found", ex.Message)
            If TimerRestart Then
                Timer1.Enabled = True
            End If
            Application.DoEvents()
            Sleep(1000)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the 132-byte packet into OutPacket and writes it in one call, so OutPacket must hold
    ''' at least 132 bytes. A resend after NAK writes the same XOut again.
    ''' </summary>
    Public Sub OutputXout()
        Dim kk As Integer
        For kk = 0 To 131
            OutPacket(kk) = XOut(kk)
        Next
        If SerialPortFound Then
            SerialPort.Write(OutPacket, 0, 132)
        End If
    End Sub

    ''' <summary>
    ''' Writes eleven CAN bytes (kk from 0 to 10), 200 ms apart, which takes about 2.2 s.
    ''' </summary>
    Public Sub CancelXmodem()

        Dim kk As Integer
        If SerialPortFound Then
            For kk = 0 To 10
                OutPacket(0) = 24
                SerialPort.Write(OutPacket, 0, 1)
                Sleep(200)
            Next
        End If
    End Sub

    Private Sub CancelSessionToolStripMenuItem_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles CancelSessionToolStripMenuItem.Click
        CancelXmodem()
    End Sub

    Private Sub ReceiveFileToolStripMenuItem_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) _
                            Handles ReceiveFileToolStripMenuItem.Click
        Dim InitialDir As String = "c:\EVNEREX"
        Dim Filenamepath As String
        Dim Resp As Object


        SaveFileDialog1.InitialDirectory = InitialDir
        SaveFileDialog1.FileName = "*.*"
        Resp = SaveFileDialog1.ShowDialog
        If Resp = DialogResult.OK Then

            Filenamepath = SaveFileDialog1.FileName
            XModemReceive(Filenamepath, True)
        End If
    End Sub

    ''' <summary>
    ''' The local file is created or truncated at once, so a failed transfer leaves an empty or
    ''' partial file. Each accepted packet adds its full 128 bytes, including padding, so a 300-byte
    ''' source arrives as 384 bytes.
    ''' </summary>
    Public Sub XModemReceive(ByRef Filenamepath As String, _
                            ByVal TimerRestart As Boolean)

        Dim ByteToWrite As Long
        Dim CheckSumActual As Long
        Dim Outfileop As System.IO.BinaryWriter
        Dim ErrorCount As Byte
        Dim ErrorMessage As String
        Dim FIn As FileStream
        Dim packetnumber As Integer
        Dim IPacket(131) As Byte
        Dim XmodemPacket(127) As Byte
        Dim PacketOk As Boolean
        Dim k As Integer
        Dim XModemString As String
        Dim Filename As String

        packetnumber = 1
        FIn = New FileStream(Filenamepath, FileMode.Create, FileAccess.Write)
        Outfileop = New System.IO.BinaryWriter(FIn)

        ByteToWrite = Outfileop.BaseStream.Length - 1
        Call Get_CPM_Filename(Filenamepath, Filename)
        Filename = UCase(Filename)

        ' Types CR, then "XMODEM S name", then CR LF, and waits 3 s for the remote program to
        ' start sending.
        XModemString = Chr(13)
        Call StringToPacket(XModemString)
        Sleep(300)
        Application.DoEvents()
        XModemString = "XMODEM S " + Filename
        Call StringToPacket(XModemString)
        XModemString = Chr(13) + Chr(10)

        Call StringToPacket(XModemString)
        Application.DoEvents()
        Sleep(3000)
        Application.DoEvents()
        If TimerRestart = False Then
            Call ClearInputBuffer()
        End If
        If TimerRestart = True Then
            Timer1.Enabled = False
        End If
        ' This first NAK asks the sender to begin.
        OutPacket(0) = 21
        If SerialPortFound Then
            SerialPort.Write(OutPacket, 0, 1)
        End If
        Sleep(1000)
        packetnumber = 1
        Label2.Text = ""
        Do
            PacketOk = True
            Try
                If SerialPortFound Then
                    ' A read that runs past the port's ReadTimeout raises an exception, which is
                    ' counted as an error below.
                    SerialPort.Read(InPacket, 0, 1)
                End If
            Catch
                PacketOk = False
                ErrorCount = ErrorCount + 1
                ErrorMessage = "Serial port timeout"
                ' The byte left from the last packet is not taken for EOT or SOH.
                InPacket(0) = 0
            End Try
            If InPacket(0) = 4 Then
                Label1.Text = "Finished transfer"
                Label2.Text = "100%"
                Exit Do
            End If
            ' After SOH, the remaining 131 bytes are read one at a time into IPacket(1) to
            ' IPacket(131).
            If InPacket(0) = 1 Then
                IPacket(0) = InPacket(0)

                If SerialPortFound Then


                    ' A sender that stalls inside the packet times out like a missing first byte.
                    Try
                        For k = 1 To 131
                            SerialPort.Read(InPacket, 0, 1)
                            IPacket(k) = InPacket(0)
                        Next
                    Catch
                        PacketOk = False
                        ErrorCount = ErrorCount + 1
                        ErrorMessage = "Serial port timeout"
                    End Try
                End If
                Label1.Text = "Packet " + Str(packetnumber)

                Application.DoEvents()
            End If

            ' IPacket keeps the previous packet when no SOH arrived. After the first packet, a
            ' stray byte is therefore caught by the block-number check rather than by this one.
            If (IPacket(0) <> 1) And (PacketOk = True) Then
                PacketOk = False
                ErrorMessage = "First # not ^A SOH"
                ErrorCount = ErrorCount + 1
            End If

            ' Brings the expected number into 0 to 255 (256 becomes 0), so the Byte complement
            ' below cannot overflow.
            Do

                If packetnumber < 256 Then
                    Exit Do
                End If
                packetnumber = packetnumber - 256

            Loop

            Dim tpacket As Byte
            tpacket = 255 - packetnumber

            ' Only the expected next block number is accepted.
            If (packetnumber <> IPacket(1)) And (PacketOk = True) Then
                PacketOk = False
                ErrorMessage = "Packet number mismatch"
                ErrorCount = ErrorCount + 1
            End If

            If (IPacket(2) <> (tpacket)) And (PacketOk = True) Then
                PacketOk = False
                ErrorMessage = "Ones complement not valid"
                ErrorCount = ErrorCount + 1
            End If
            ' Same modulo-256 sum over the 128 data bytes as the sender uses.
            CheckSumActual = 0
            For k = 3 To 130
                CheckSumActual = CheckSumActual + IPacket(k)
            Next

            Do
                If CheckSumActual < 256 Then

                    Exit Do

                End If
                CheckSumActual = CheckSumActual - 256
            Loop

            If (CheckSumActual <> IPacket(131)) And (PacketOk = True) Then
                PacketOk = False

                ErrorMessage = "Checksum invalid"
                ErrorCount = ErrorCount + 1
            End If
            ' ACK is sent before the data is written, and the expected block number advances only
            ' for an accepted packet.
            If (PacketOk = True) Then
                Sleep(1)
                OutPacket(0) = 6
                If SerialPortFound Then
                    SerialPort.Write(OutPacket, 0, 1)
                End If
                Sleep(50)
                For k = 3 To 130
                    XmodemPacket(k - 3) = IPacket(k)
                Next
                FIn.Write(XmodemPacket, 0, 128)
                packetnumber = packetnumber + 1
            Else
                ' A rejected packet gets NAK followed by a 3 s pause before the next read.
                Sleep(50)

                OutPacket(0) = 21
                If SerialPortFound Then

                    SerialPort.Write(OutPacket, 0, 1)
                End If
                Sleep(3000)
            End If
            Label3.Text = "Error: " & Str(ErrorCount) & " " & ErrorMessage
            Application.DoEvents()

            ' Errors are counted over the whole transfer. Ten in total end the loop and take the
            ' failure path.
            If ErrorCount >= 10 Then
                Exit Do
            End If
        Loop
        ' After EOT the reply is NAK and then, 100 ms later, ACK.
        If ErrorCount < 10 Then
            OutPacket(0) = 21
            If SerialPortFound Then
                SerialPort.Write(OutPacket, 0, 1)
            End If
            Sleep(100)

            OutPacket(0) = 6
            If SerialPortFound Then
                SerialPort.Write(OutPacket, 0, 1)
            End If

        Else
            Label1.Text = "File transfer failed"
            Label2.Text = "0%"
            Application.DoEvents()
            ' Failure sends ten CAN bytes 200 ms apart and then byte 3.
            For k = 1 To 10
                OutPacket(0) = 24
                If SerialPortFound Then
                    SerialPort.Write(OutPacket, 0, 1)
                End If
                Sleep(200)
            Next
            OutPacket(0) = 3
            If SerialPortFound Then
                SerialPort.Write(OutPacket, 0, 1)
            End If
        End If
        If TimerRestart Then
            Timer1.Enabled = True
        End If
        ' Data was written through FIn directly, so closing FIn completes the file.
        FIn.Close()
    End Sub

    ''' <summary>
    ''' Reads and throws away everything waiting on the port, in chunks of at most 2000 bytes, until
    ''' BytesToRead is zero.
    ''' </summary>
    Public Sub ClearInputBuffer()
        If SerialPortFound Then
            Dim BytesReceived As Integer
            While SerialPort.BytesToRead <> 0
                BytesReceived = SerialPort.BytesToRead
                If BytesReceived > 2000 Then BytesReceived = 2000
                SerialPort.Read(InPacket, 0, BytesReceived)
            End While
        End If
    End Sub

    Public Sub Get_CPM_Filename(ByRef Filenamepath As String, ByRef CPMFilename As String)
        Dim len1 As Integer
        Dim BackSlash As String

        ' This scans backwards to the last backslash or slash and returns whatever follows it, for
        ' example "PIP.COM" from "C:\X\PIP.COM" or "/x/C:/EVNEREX/PIP.COM". The path must contain
        ' at least one of them.
        len1 = Len(Filenamepath)
        Do
            BackSlash = Mid(Filenamepath, len1, 1)
            If BackSlash = "\" Or BackSlash = "/" Then Exit Do
            len1 -= 1
        Loop
        ' The result comes back through the ByRef CPMFilename. A path ending in a separator, such
        ' as "C:\X\", gives an empty name.
        CPMFilename = Mid(Filenamepath, len1 + 1)
    End Sub

    Private Sub FormatToolStripMenuItem_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles FormatToolStripMenuItem.Click

        ' Format drive B and install XModemf and the
        ' autoexec.sub
        FormatNew()
    End Sub

    ''' <summary>
    ''' Runs a fixed script of commands and transfers with no check of the remote replies; each step
    ''' relies only on its sleep (5 s after FORMAT) or on a transfer call returning. PIP.COM goes to
    ''' B:, XMODEM.COM is copied from B: to A:, and AUTODIR.SUB ends up renamed to AUTOEXEC.SUB.
    ''' </summary>
    Public Sub FormatNew()

        StringToPacket(Chr(13) + Chr(10))
        StringToPacket("B:" & Chr(13) + Chr(10))
        Sleep(300)

        StringToPacket("FORMAT" + Chr(13) + Chr(10))
        Sleep(5000)
        StringToPacket("B:" & Chr(13) + Chr(10))
        Sleep(300)

        Me.XModemSend("C:\EVNEREX\PIP.COM", True)
        StringToPacket("A:" & Chr(13) + Chr(10))
        Sleep(300)

        StringToPacket("PIP A:XMODEM.COM=B:XMODEM.COM" & Chr(13) & Chr(10))
        Sleep(2000)
        Me.XModemSend("C:\EVNEREX\XMODEMF.COM", True)


        Me.XModemFSend("C:\EVNEREX\DIRX.COM", True)

        Me.XModemFSend("C:\EVNEREX\SUPERSUB.COM", True)

        Me.XModemFSend("C:\EVNEREX\AUTODIR.SUB", True)
        StringToPacket("REN AUTOEXEC.SUB=AUTODIR.SUB" + Chr(13) + Chr(10))
        Sleep(300)
    End Sub

    Private Sub MBASICToolStripMenuItem_Click(ByVal sender As System.Object, _
              ByVal e As System.EventArgs) Handles MBASICToolStripMenuItem.Click

        ' Each transfer returns only after finishing or failing, so the seven files go one after
        ' another.
        Me.XModemFSend("C:\EVNEREX\MBASIC.COM", True)
        Me.XModemFSend("C:\EVNEREX\BAS.SUB", True)
        Me.XModemFSend("C:\EVNEREX\BASCOM.COM", True)
        Me.XModemFSend("C:\EVNEREX\BASLIB.REL", True)
        Me.XModemFSend("C:\EVNEREX\BCLOAD", True)
        Me.XModemFSend("C:\EVNEREX\BRUN.COM", True)
        Me.XModemFSend("C:\EVNEREX\L80.COM", True)

    End Sub

    Private Sub WordstarToolStripMenuItem_Click(ByVal sender As System.Object, _
             ByVal e As System.EventArgs) Handles WordstarToolStripMenuItem.Click

        Me.XModemFSend("C:\EVNEREX\WS.COM", True)
        Me.XModemFSend("C:\EVNEREX\WS.OVR", True)
        Me.XModemFSend("C:\EVNEREX\WSMSGS.OVR", True)
    End Sub

    Private Sub KeyboardAnd20x4LCDToolStripMenuItem_Click(ByVal sender As System.Object, _
             ByVal e As System.EventArgs) Handles KeyboardAnd20x4LCDToolStripMenuItem.Click

        ' After the files are installed, SUPERSUB AUTOEXEC runs the new AUTOEXEC.SUB.
        KeyboardLCD()

        StringToPacket("SUPERSUB AUTOEXEC" & Chr(13) & Chr(10))
        Sleep(300)
    End Sub

    Public Sub KeyboardLCD()

        Me.XModemFSend("C:\EVNEREX\KEYBOARD.COM", True)
        Me.XModemFSend("C:\EVNEREX\LCD20X4.COM", True)
        Me.XModemFSend("C:\EVNEREX\LCDOFF.COM", True)
        Me.XModemFSend("C:\EVNEREX\AUTOKEY.SUB", True)
        Me.XModemFSend("C:\EVNEREX\KEYOFF.COM", True)
        ' The old AUTOEXEC.SUB is erased first so its name is free for the rename.
        StringToPacket("ERA AUTOEXEC.SUB" & Chr(13) & Chr(10))
        Sleep(300)
        StringToPacket("REN AUTOEXEC.SUB=AUTOKEY.SUB" & Chr(13) & Chr(10))
        Sleep(300)

    End Sub

    ''' <summary>
    ''' Fills the 80-column by 42-row Display grid, indexed (column, row), with spaces, redraws it
    ''' and sets Redrawing.
    ''' </summary>
    Public Sub StartScreen()
        Dim ii As Integer
        Dim jj As Integer
        For ii = 0 To 41
            For jj = 0 To 79
                Display(jj, ii) = " "
            Next
        Next
        RedrawDisplay()
        TextBox3.SelectionStart = 0
        Redrawing = True
    End Sub

    ''' <summary>
    ''' Sends the code of the first character as a single byte. Asc raises an error on an empty
    ''' string, so CharacterChanged must not be empty.
    ''' </summary>
    Public Sub SendCharacter(ByRef CharacterChanged As String)
        If SerialPortFound Then
            OutPacket(0) = Asc(CharacterChanged)
            SerialPort.Write(OutPacket, 0, 1)
        End If
    End Sub


End Class
