Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public BDSCfile As String
    Public BDSCchanged As Boolean

    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        Dim path As String
        Dim filePath As String
        Dim fileName As String

        path = "c:\EVNEREX"
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.InitialDirectory = path
        OpenFileDialog1.FileName = "*.*"
        OpenFileDialog1.ShowDialog()

        For Each filePath In OpenFileDialog1.FileNames    'full file name
            fileName = IO.Path.GetFileName(filePath)   'just file name - no path
            fileName = UCase(fileName)     'BDOS is uppercase FILENAME.ABC
            ListBox2.Items.Add(fileName)
        Next
    End Sub
    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button35.Click
        'To make BDRIVE.BIN - a CPM disk image
        'TRACKS 0 and 1 are left absolute
        'TRACK 2 onwards: first 1k block (1024 bytes = 32 directory entries) is the Directory, then the file code in 1k blocks

        Dim n As Integer
        Dim i As Long
        Dim NW As Long
        Dim filestream2 As System.IO.FileStream
        Dim BlockCount As Integer
        Dim k As Byte
        Dim Site As Long
        Dim DiskImage(32767) As Byte
        Dim SectNum As Long
        Dim l As Long
        Dim DirArray(31) As Byte

        'Clear the RichTextBox5
        RichTextBox5.Clear()

        'Indicate that this is running...make button Green whilst copying
        Button35.ForeColor = Color.Green
        Application.DoEvents()    'Re-draw button for green colour
        Sleep(200)

        ' 10240 bytes for TRACKS 0 and 1 plus 1024 for the directory gives 11264.
        l = 11264     'file code starts after TRACKS 0 and 1 (10k) and the directory (1k)
        Dim DiskNM As String
        Dim filename As String         'my "output" file
        Dim StW As Long = 11264
        Dim j As Integer
        Dim ItemName As String
        Dim DisplayWrite As String
        Dim m As Long
        Dim DCount As Integer
        ' Free space for file code: 32768 - 11264 = 21504 bytes in DiskImage().
        Dim Freek As Long = 21504

        'What we will do is first load all the code sequentially, then write the directory

        'Fill the memory image of BDRIVE.BIN with E5 (empty CPM disk)
        For j = 0 To 32767
            ' Unwritten sectors and unused directory entries keep E5, which CP/M reads as empty.
            DiskImage(j) = &HE5
        Next
        'STEP 1: LOAD ALL THE FILE CODE sequentially to the disk after the directory
        For n = 0 To ListBox2.Items.Count - 1
            ItemName = ListBox2.Items(n)
            filename = "C:\EVNEREX\" + ItemName            'file to open

            Dim filestream As System.IO.FileStream = New System.IO.FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim BinReader As System.IO.BinaryReader = New System.IO.BinaryReader(filestream)
            NW = BinReader.BaseStream.Length - 1  'number of bytes (numbered from zero as an array)
            ' A file must fit in the free space and in the 16 blocks of its one directory entry.
            If NW >= Freek Or NW >= 16384 Then
                filestream.Close()
                MsgBox(ItemName + " does not fit on the disk")
                Button35.ForeColor = Color.Black
                Exit Sub
            End If
            DCount = 0     'number of 128 byte CPM sectors
            ' Rounds up to whole 128 byte sectors. Example: a 300 byte file has NW = 299, m = 0,
            ' 128, 256, so DCount = 3. An empty file has NW = -1, so both counts stay 0 and no
            ' bytes are copied.
            For m = 0 To NW Step 128
                DCount = DCount + 1
            Next m
            BlockCount = 0     'number of 1k blocks
            ' Rounds up to whole 1k blocks, so the 300 byte file takes 1 block.
            For i = 0 To NW Step 1024
                BlockCount = BlockCount + 1
            Next i
            For j = 0 To NW      'READ BYTES one by one from the disk and keep going until the last byte.
                k = BinReader.ReadByte
                DiskImage(l) = k
                l = l + 1
            Next j
            filestream.Close()
            'Next file starts on a new 1k block
            StW = StW + (BlockCount * 1024)
            l = StW
            DisplayWrite = ItemName + " " + Str(BlockCount) + "k" + vbCrLf
            RichTextBox5.AppendText(DisplayWrite)
            Freek = Freek - BlockCount * 1024
            DisplayWrite = "Free: " + Str(Freek) + vbCrLf
            RichTextBox5.AppendText(DisplayWrite)
        Next n

        'STEP 2 make the Directory and write the Directory
        'Each directory entry is 32 bytes:
        '1 - 11 = file name with capital letters (as in CPM)
        '15 = length in 128 byte sectors
        '16 - 31 = 1k block numbers of the file
        SectNum = 1    'first 1k block after the directory
        ' Each entry takes 32 bytes from 10240. After 32 files Site reaches 11264, where file code
        ' begins.
        Site = 10240   'Directory starts at TRACK 2

        ' This loop must walk ListBox2 in the same order as STEP 1. Block numbers are handed out
        ' one after another, and they only match where the code was placed because each file there
        ' also began on a fresh 1k block.
        For n = 0 To ListBox2.Items.Count - 1
            ItemName = ListBox2.Items(n)
            filename = "C:\EVNEREX\" + ItemName            'file to open

            Dim filestream As System.IO.FileStream = New System.IO.FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim BinReader As System.IO.BinaryReader = New System.IO.BinaryReader(filestream)
            NW = BinReader.BaseStream.Length - 1  'number of bytes (numbered from zero as an array)
            filestream.Close()
            DCount = 0     'number of 128 byte CPM sectors
            For m = 0 To NW Step 128
                DCount = DCount + 1
            Next m
            BlockCount = 0     'number of 1k blocks
            For i = 0 To NW Step 1024
                BlockCount = BlockCount + 1
            Next i
            For j = 0 To 31
                DirArray(j) = &H0          'set array to zero
            Next j
            'First 8 characters of the name, then 3 of the extension
            j = InStr(ItemName, ".")
            ' A name without a dot has no extension. Example: "PIP.COM" gives "PIP     COM", and
            ' "MYFILE.C" gives "MYFILE  C  ", padded with spaces as CP/M matches names.
            If j = 0 Then j = Len(ItemName) + 1
            DiskNM = Strings.Left(ItemName, j - 1) + "        "
            DiskNM = Strings.Left(DiskNM, 8)
            DiskNM = DiskNM + Strings.Left(Mid(ItemName, j + 1, 3) + "   ", 3)       'CPM File Name complete

            ' Name bytes start at offset 1, so byte 0 stays zero, the CP/M user number. Bytes
            ' 12-14 also stay zero.
            For j = 1 To Len(DiskNM)
                DirArray(j) = Asc(Mid(DiskNM, j, 1))
            Next j
            ' DirArray is Byte, so a DCount above 255 sectors (over 32640 bytes) fails the
            ' conversion instead of wrapping.
            DirArray(15) = DCount       'Length in sectors
            ' Entry bytes 16-31 hold 16 block numbers. STEP 1 refused files over 16k.
            For j = 1 To BlockCount
                DirArray(j + 15) = SectNum
                SectNum = SectNum + 1
            Next j
            'Load directory entry to its memory location
            For j = 0 To 31
                DiskImage(Site) = DirArray(j)
                Site = Site + 1
            Next j
        Next n
        'Have stored the whole of BDRIVE.BIN in DiskImage() so write it to disk
        filename = "C:\EVNEREX\BDRIVE.BIN"
        filestream2 = New System.IO.FileStream(filename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        ' Writes from offset 10240 onward, so the output file starts at the directory and leaves
        ' out the 10k of TRACKS 0 and 1.
        filestream2.Write(DiskImage, 10240, 22528)    'lose first 10k of array for TRACKS 0 and 1
        filestream2.Close()
        Button35.ForeColor = Color.Black
    End Sub
    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button36.Click
        'Makes a batch file that compiles the modules with TASM
        'and joins them with BDRIVE.BIN into one image file
        Button36.ForeColor = Color.Green
        Application.DoEvents()
        Sleep(200)

        Dim CopyCommand As String
        Dim filenamebin As String
        Dim batchfile As String = TextBox2.Text + "\" + TextBox8.Text

        ' File number 1 is used. No other file opened as 1 can still be open here.
        FileOpen(1, batchfile, OpenMode.Output)

        'BIOS COMPILE
        filenamebin = Strings.Left(TextBox4.Text, Len(TextBox4.Text) - 4) + ".bin"
        PrintLine(1, "tasm -t80 -b " + TextBox4.Text + " " + filenamebin)
        CopyCommand = "copy /B " + filenamebin

        'BOOTSTRAP COMPILE
        filenamebin = Strings.Left(TextBox12.Text, Len(TextBox12.Text) - 4) + ".bin"
        PrintLine(1, "tasm -t80 -b " + TextBox12.Text + " " + filenamebin)
        CopyCommand = CopyCommand + "+" + filenamebin

        'THIRD MODULE COMPILE
        filenamebin = Strings.Left(TextBox6.Text, Len(TextBox6.Text) - 4) + ".bin"
        PrintLine(1, "tasm -t80 -b " + TextBox6.Text + " " + filenamebin)
        CopyCommand = CopyCommand + "+" + filenamebin

        'MAKE the image with all modules + BDRIVE
        PrintLine(1, CopyCommand + "+BDRIVE.BIN " + TextBox11.Text)
        PrintLine(1, "pause")
        FileClose(1)
        Button36.ForeColor = Color.Black
    End Sub
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        TextBox5.Text = "dbgmon96.asm"
    End Sub
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        TextBox5.Text = "dbgmon38.asm"
    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        TextBox5.Text = "dbgmon_autocpm_1200.asm"
    End Sub
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        TextBox5.Text = "dbgmon_autocpm_9600.asm"
    End Sub
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        TextBox5.Text = "dbgmon_autocpm_38400.asm"
    End Sub
    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        TextBox5.Text = "dbgmon_autocpm_38400_key_lcd.asm"
    End Sub
    Private Sub FormatToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatToolStripMenuItem1.Click
        'Format the disk, then send and run the submit file
        Dim fnameZ As String

        'FORMAT
        FormatU()

        'Send the AUTO submit file A:UALL.SUB
        fnameZ = "C:\EVNEREX\UALL.SUB"
        XModemFSend(fnameZ, True)
        StringToPacket("A:" + Chr(13))
        Sleep(500)
        StringToPacket("SUPERSUB UALL" + Chr(13))
    End Sub
    Public Sub FormatU()
        'Formats drive B, copies PIP and XMODEM and sends the start-up files
        StringToPacket(Chr(13))
        Sleep(500)
        StringToPacket(Chr(13))
        Sleep(500)
        StringToPacket("B:" + Chr(13))
        Sleep(500)
        StringToPacket("FORMAT" + Chr(13))
        Sleep(5000)
        StringToPacket("B:" + Chr(13) + Chr(10))
        Sleep(300)
        XModemSend("C:\EVNEREX\PIP.COM", True)
        'If PIP is corrupt then cannot write next programs to disk
        StringToPacket("A:" + Chr(13) + Chr(10))
        Sleep(300)
        ' Copies XMODEM.COM from drive B to drive A with PIP. This runs after the A: prompt has
        ' been selected.
        StringToPacket("PIP A:XMODEM.COM=B:XMODEM.COM" + Chr(13) + Chr(10))
        Sleep(2000)
        XModemSend("C:\EVNEREX\XMODEMF.COM", True)
        XModemFSend("C:\EVNEREX\USTART.COM", True)
        XModemFSend("C:\EVNEREX\UREAD.COM", True)    'UREAD just in case of abort
        XModemFSend("C:\EVNEREX\SUPERSUB.COM", True)
        'Start the USTART.COM file
        StringToPacket("USTART" + Chr(13))
        Sleep(3000)
    End Sub
    Private Sub FormatAndEssentialsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatAndEssentialsToolStripMenuItem.Click

        'FORMAT
        FormatU()

        'Send the AUTO submit file A:UTINY.SUB and run it
        XModemFSend("C:\EVNEREX\UTINY.SUB", True)
        StringToPacket("A:" + Chr(13))
        Sleep(500)
        StringToPacket("SUPERSUB UTINY" + Chr(13))
    End Sub
    Private Sub PropellerXmodemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropellerXmodemToolStripMenuItem.Click
        'Download binary files to the Propeller using a modification of the
        'XModem protocol called PXModem.

        Dim FileName As String
        Dim path As String

        path = "c:\EVNEREX"
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.InitialDirectory = path
        OpenFileDialog1.FileName = "*.*"
        OpenFileDialog1.ShowDialog()

        For Each FileName In OpenFileDialog1.FileNames
            XModemPSend(FileName, True)        'selected file name with path
        Next
    End Sub
    Public Sub XModemPSend(ByRef FName As String, ByVal TimerRestart As Boolean)
        'Based on XModem: 128 byte packets with a packet number and a checksum
        'ACK from the Propeller sends the next packet, NAK (or no answer) sends the packet again
        'After 10 errors the transmission is terminated

        ProgressBar1.Maximum = 100
        ProgressBar1.Minimum = 0

        Dim xk As Long        'Byte counter out
        Dim XNW As Long       'Number of bytes to send
        Dim XByte As Byte
        Dim ChkSum As Long
        Dim NakWait As Integer
        Dim fileName As String
        Dim LineError As Byte
        Dim ID As String
        Dim filePath As String
        Dim BytesThere As Integer   'Number of bytes there
        Dim AckWait As Integer
        Dim Queue As String
        Dim PacketCheck As Byte
        Dim CountAK As Integer = 1
        Dim XPerCent As Single
        Dim xchar As String
        Dim BinReader As System.IO.BinaryReader
        Dim filestream As System.IO.FileStream  'Read directly from disk
        Dim XIdx As Integer

        filePath = FName

        Try
            filestream = New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            BinReader = New System.IO.BinaryReader(filestream)
            Label3.Text = "Error Count"
            Label2.Text = "0%"

            XNW = BinReader.BaseStream.Length - 1  'number of bytes (numbered from zero as an array)

            'READ FILE NAME
            Call Get_CPM_Filename(filePath, fileName)
            fileName = UCase(fileName)

            'Delete the file on the Propeller drive
            Queue = "ERA " + fileName + Chr(13)       'Send once
            StringToPacket(Queue)
            Sleep(5000)
            Queue = "XMODEMP R " + fileName + Chr(13)       'Send once
            StringToPacket(Queue)
            Sleep(500)
            'Receive the file
            If TimerRestart = False Then ClearInputBuffer()
            If TimerRestart = True Then Timer1.Enabled = False

            Do
                xchar = ""

                If SerialPortFound Then
                    If SerialPort.BytesToRead > 0 Then
                        SerialPort.Read(InPacket, 0, 1)   'Read MAIN
                        xchar = Chr(InPacket(0))
                    End If
                End If

                ' NAK (&H15) from the receiver starts the transfer.
                If xchar = Chr(&H15) Then
                    ID = "NAK"
                    Exit Do    'Continue on to send data
                End If

                NakWait = NakWait + 1
                Sleep(10)
                Label1.Text = "Waiting for NAK to start" + Str(NakWait * 10) + "ms"
                Application.DoEvents()

                ' 5000 passes of Sleep(10) is about 50 seconds before giving up.
                If NakWait > 5000 Then
                    ID = "Timeout"
                    Exit Do      'No data
                End If

                If ID <> "" Then Exit Do

            Loop
            Label1.Text = ID
            ' Without a NAK no receiver is waiting, so nothing is sent and no EOT follows.
            If ID = "Timeout" Then LineError = 10

            'Send the data
            Do While LineError < 10
                Sleep(1)  'no need for a byte sending delay.

                ' Packet layout is SOH, packet number, 255 minus the number, 128 data bytes,
                ' checksum: 132 bytes in XOut(0..131).
                XOut(0) = 1         'Packet Start
                XOut(1) = CountAK   'start with count 1
                PacketCheck = 255 - CountAK
                XOut(2) = PacketCheck
                CountAK = CountAK + 1
                ' The packet number runs 1..255 and then wraps to 0, as XModem counts.
                If CountAK > 255 Then CountAK = CountAK - 256  'PC character counting

                ChkSum = 0
                For XIdx = 0 To 127
                    If xk <= XNW Then
                        XByte = BinReader.ReadByte
                    Else
                        ' Past the end of the file the packet is filled with &H1A, the CP/M end of
                        ' file mark. An empty file (XNW = -1) still sends one packet of all &H1A.
                        XByte = &H1A     'pad the last packet
                    End If
                    XOut(XIdx + 3) = XByte
                    ChkSum = ChkSum + XByte
                    xk = xk + 1
                Next

                ' Keeps the checksum to its low 8 bits. Example: a byte sum of 300 leaves 44.
                Do While ChkSum >= 256      'DONT JUST AND it
                    ChkSum = ChkSum - 256
                Loop

                XOut(131) = ChkSum    'Check Sum

                'SEND PACKET
                OutputXout()
                Application.DoEvents()

                'Wait for Byte
                Do
                    AckWait = 0      'TIMER FOR CHARACTER

                    Do
                        Sleep(10)
                        If SerialPortFound Then BytesThere = SerialPort.BytesToRead
                        If BytesThere >= 1 Then
                            If SerialPortFound = True Then
                                SerialPort.Read(InPacket, 0, 1)     'Read the byte
                            End If
                            Exit Do
                        Else
                            AckWait = AckWait + 1
                        End If

                        ' About 50 seconds with no reply. The reply is set to 0 so it counts like
                        ' a NAK below.
                        If AckWait > 5000 Then
                            InPacket(0) = 0
                            Exit Do
                        End If
                    Loop

                    ' ACK (6) moves on to the next packet.
                    If InPacket(0) = 6 Then
                        Exit Do      'Send next packet
                    End If

                    ' NAK (21) or a timeout resends the same packet. Any other byte resends
                    ' nothing and just waits again.
                    If (InPacket(0) = 21 Or InPacket(0) = 0) Then
                        LineError = LineError + 1       'Increment the number of errors
                        OutputXout()   'retransmit
                        Label3.Text = "Error: " + Str(LineError)
                        Application.DoEvents()
                    End If

                    Label3.Text = "Error: " + Str(LineError)
                    Application.DoEvents()

                    If LineError >= 10 Then Exit Do

                Loop
                If LineError >= 10 Then
                    Label1.Text = "10 errors - aborting"
                    Label2.Text = "0%"
                    ' Sends CAN (24) and then 3 (Ctrl-C) to stop the receiver after 10 errors.
                    OutPacket(0) = 24
                    If SerialPortFound Then
                        SerialPort.Write(OutPacket, 0, 1)
                        OutPacket(0) = 3
                        SerialPort.Write(OutPacket, 0, 1)
                    End If

                    Exit Do
                End If

                ' xk counts padded bytes too, so it passes XNW once the packet holding the last
                ' file byte is ACKed.
                If xk > XNW Then Exit Do 'we are finished all good

                Label1.Text = "Sent packet: " + Str(CountAK) + " = OK"
                ' This line is reached only while xk <= XNW, so XNW is not zero here and the
                ' percent stays within 0..100.
                XPerCent = xk / XNW
                XPerCent = XPerCent * 100
                XPerCent = Int(XPerCent)
                Label2.Text = Str(XPerCent) + "%"
                ProgressBar1.Value = XPerCent
            Loop

            If LineError < 10 Then
                Sleep(100)
                ' EOT (4) ends the transfer. It is sent only when fewer than 10 errors occurred.
                OutPacket(0) = 4
                If SerialPortFound Then SerialPort.Write(OutPacket, 0, 1)
                Label2.Text = "100%"
                Label1.Text = "Finished all OK"
                ProgressBar1.Value = 0
            End If

            filestream.Close()
            Sleep(200)
            If TimerRestart = True Then Timer1.Enabled = True
            Application.DoEvents()


        Catch ex As Exception
            If filestream IsNot Nothing Then filestream.Close()
            Label1.Text = _
                If(TypeOf ex Is System.IO.FileNotFoundException, filePath + " not found", ex.Message)
            If TimerRestart = True Then Timer1.Enabled = True
            Application.DoEvents()
            Sleep(1000)
        End Try

    End Sub


    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click
        'GIVE the file C a name
        BDSCfile = "NEW.C"
        ' Uppercase before storing, to match CP/M file names.
        BDSCfile = InputBox("Filename eg MYFILE.C " + "(no more than 8 characters):", "", BDSCfile)
        'convert any lower-case to upper-case before making permanent
        BDSCfile = UCase(BDSCfile)
        Label12.Text = BDSCfile

        RichTextBox6.Text = ""
        RichTextBox6.AppendText("/*" + Chr(13) + Chr(10))
        RichTextBox6.AppendText("Hello world example in BDS C" + Chr(13) + Chr(10))
        RichTextBox6.AppendText("*/" + Chr(13) + Chr(10))
        RichTextBox6.AppendText("#include <stdio.h>" + Chr(13) + Chr(10))
        RichTextBox6.AppendText("main()" + Chr(13) + Chr(10))
        RichTextBox6.AppendText("{" + Chr(13) + Chr(10))
        RichTextBox6.AppendText("     printf(" + Chr(34) + "Hello World" + Chr(92) + "n" + Chr(34) + ");" + Chr(13) + Chr(10))
        RichTextBox6.AppendText("}" + Chr(13) + Chr(10))
        ' Index 7 is the tab holding the C editor, RichTextBox6.
        TabControl1.SelectedIndex = 7                ' CHANGE TAB
        RichTextBox6.Focus()
    End Sub
    Private Sub Button37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button37.Click
        Dim path As String
        Dim OldFile As String = BDSCfile, OldLabel As String = Label12.Text

        path = "c:\EVNEREX"
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.InitialDirectory = path
        OpenFileDialog1.FileName = "*.C"
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        BDSCfile = OpenFileDialog1.FileName         'full file name
        BDSCfile = IO.Path.GetFileName(BDSCfile)   'just file name - no path
        BDSCfile = UCase(BDSCfile)
        Label12.Text = BDSCfile

        'Loads BDS C file from disk into the editor
        Try
            RichTextBox6.LoadFile("C:\EVNEREX\" + BDSCfile, RichTextBoxStreamType.PlainText)
            TabControl1.SelectedIndex = 7                ' CHANGE TAB
            RichTextBox6.Focus()
        Catch ex As Exception
            'The file in the editor keeps its name
            BDSCfile = OldFile
            Label12.Text = OldLabel
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub Button38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button38.Click
        'Save BDS C file
        'Name is MYFILE.C in textbox
        SaveBDSC()
    End Sub
    Public Sub SaveBDSC()
        ' Asks for a name only when none has been set yet.
        If BDSCfile = "" Then
            BDSCfile = InputBox("Filename eg MYFILE.C: ", "", BDSCfile)
            Label12.Text = BDSCfile
        End If
        RichTextBox6.SaveFile("C:\EVNEREX\" + BDSCfile, RichTextBoxStreamType.PlainText)
        RichTextBox6.Focus()
        ' Marks the editor as saved so the text is not seen as changed.
        BDSCchanged = False
    End Sub
    Private Sub Button39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button39.Click
        'Save the BDS C file with Save As
        Dim FileToSave As String
        Dim path As String

        path = "c:\EVNEREX"
        SaveFileDialog1.InitialDirectory = path
        SaveFileDialog1.FileName = BDSCfile
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        FileToSave = SaveFileDialog1.FileName

        Try
            RichTextBox6.SaveFile(FileToSave, RichTextBoxStreamType.PlainText)
            BDSCfile = IO.Path.GetFileName(FileToSave)   'just file name - no path
            Label12.Text = BDSCfile
            RichTextBox6.Focus()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button40.Click
        CompileBDSC()
    End Sub
    Public Sub CompileBDSC()
        Dim FR As String
        Dim Rrr As Integer
        Dim proc As New System.Diagnostics.Process()

        Try
            'Save the file
            SaveBDSC()

            'Compile
            TextBox1.Text = ""
            TextBox1.Refresh()

            ' Drops the last 2 characters, so the name must end in ".C". Example: "HELLO.C" gives
            ' "HELLO".
            FR = Strings.Left(BDSCfile, Len(BDSCfile) - 2)      'strips off .C assumes we always have a .C
            'Copies to SIMH from EVNEREX

            FileCopy("C:\EVNEREX\" + FR + ".C", "C:\EVNEREX\AltairSIMH\" + FR + ".C")
            proc.StartInfo.FileName = "AltairAllTelnet.bat"
            proc.StartInfo.WorkingDirectory = "C:\evnerex\AltairSIMH"

            TabControl1.SelectedIndex = 2                ' CHANGE TAB
            Application.DoEvents()

            proc.Start()        'Starts the SIMH

            'Get .COM file from SIMH
            w3sock.TimeOut = 5000    'SIMH will be below this time to compile and make file
            w3sock.DoTelnetEmulation = True
            w3sock.TelnetEmulation = "TTY"
            w3sock.Host = "Localhost:23"
            w3sock.Open()

            'Get rid of first block of Telnet output

            w3sock.WaitFor(">")
            w3sock.SendText("E:" + Chr(13) + Chr(10))
            Application.DoEvents()

            w3sock.WaitFor(">")        'pick up = (">" is only visible character)
            w3sock.SendText("R " + FR + ".C" + Chr(13) + Chr(10))
            Sleep(200)
            w3sock.WaitFor(">")
            w3sock.SendText("CC " + FR + Chr(13) + Chr(10))
            Sleep(100)
            w3sock.WaitFor(">")
            w3sock.SendText("CLINK " + FR + Chr(13) + Chr(10))
            Sleep(100)


            'SHOW WHAT SIMH DOES AT THIS POINT
            w3sock.WaitFor(">")

            RefreshTextBox1()

            For Rrr = 1 To 2
                w3sock.SendText(Chr(13) + Chr(10))  'SIMH echo
                Sleep(200)
                w3sock.WaitFor(">")        'pick up = (">" is only visible character)
            Next

            ' The .COM is written back only after CC and CLINK have run.
            w3sock.SendText("W " + FR + ".COM" + Chr(13) + Chr(10))
            Sleep(100)
            w3sock.WaitFor(">")         'pick up = (">" is only visible character)
            RefreshTextBox1()

            For Rrr = 1 To 2
                w3sock.SendText(Chr(13) + Chr(10))  'SIMH echo
                Sleep(100)
                w3sock.WaitFor(">")        'pick up = (">" is only visible character)
            Next

            ' Clears the work files on the emulated drive so the next compile starts from an empty
            ' state.
            w3sock.SendText("ERA " + FR + ".C" + Chr(13) + Chr(10))
            Sleep(100)
            w3sock.WaitFor(">")         'pick up = (">" is only visible character)
            RefreshTextBox1()

            w3sock.SendText("ERA " + FR + ".COM" + Chr(13) + Chr(10))
            Sleep(100)
            w3sock.WaitFor(">")         'pick up = (">" is only visible character)
            w3sock.SendText("ERA " + FR + ".CRL" + Chr(13) + Chr(10))
            Sleep(100)
            w3sock.WaitFor(">")         'pick up = (">" is only visible character)
            w3sock.SendText("HALT" + Chr(13) + Chr(10))
            RefreshTextBox1()

            ' Copies only the .COM back. The .CRL link file is left behind.
            FileCopy("C:\EVNEREX\AltairSIMH\" + FR + ".COM", "C:\EVNEREX\" + FR + ".COM")         'DO NOT COPY CRL file
            'Kill the original files in the SIMH directory
            Kill("C:\EVNEREX\AltairSIMH\" + FR + ".C")
            Kill("C:\EVNEREX\AltairSIMH\" + FR + ".COM")

            w3sock.Close()
            Application.DoEvents()

            'Xmodems the COM file from the PC to the P-drive
            XModemFSend("C:\EVNEREX\" + FR + ".COM", True)

            TabControl1.SelectedIndex = 0            ' CHANGE TAB BACK
            TextBox3.Focus()
            StringToPacket(FR + Chr(13) + Chr(10))
        Catch ex As Exception
            ' The Telnet session is closed on every failure as well as on success.
            w3sock.Close()             'Close if an error occured
            TextBox1.Text += Chr(13) + Chr(10) + "Syntax error - aborting. Compile on the SIMH to see errors" + Chr(13) + Chr(10)
            TextBox1.Refresh()
            TextBox1.SelectionStart = TextBox1.TextLength
            TextBox1.ScrollToCaret()
            TabControl1.SelectedIndex = 2                ' CHANGE TAB CPM RUNNING SCREEN
            TextBox1.Focus()
        End Try
    End Sub

    Private Sub PCToZicogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PCToZicogToolStripMenuItem.Click
        Dim FileName As String

        Dim path As String
        path = "c:\EVNEREX"
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.InitialDirectory = path
        OpenFileDialog1.FileName = "*.*"
        ' Nothing is sent when the dialog is cancelled.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            For Each FileName In OpenFileDialog1.FileNames
                'Take full filename with path for Xmodem
                XModemZSend(FileName, True)
            Next
        End If
    End Sub


End Class
