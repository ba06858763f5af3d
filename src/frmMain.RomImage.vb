' Handles form buttons for building a Z80 ROM image: one writes an assembler source whose
' conditional-assembly switches come from twelve check boxes, and others copy a chosen monitor
' source into place, pad the ROM image out to one megabyte, and script a simulator run that loads
' the files the user picks. The form's text boxes, check boxes and radio buttons also act as a
' settings record, which SaveRomSettings writes and LoadRomSettings reads back one line per value
' in the same fixed order. TextBox2 holds the working folder that most file names are joined to,
' while several handlers use fixed paths under C:\evnerex instead. The handlers share VB file
' numbers 1 and 2 and close them before returning.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls are declared WithEvents so the Handles clauses below can bind to them.
    ''' TextBox2 is the working folder, TextBox10 and TextBox6 are the template and output source
    ''' names, TextBox9 is the settings file, TextBox8 is the program Button9 starts, and TextBox5
    ''' is the file Button10 copies.
    ''' </summary>
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents Button8 As Button
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents Button9 As Button
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents CheckBox8 As CheckBox
    Friend WithEvents CheckBox7 As CheckBox
    Friend WithEvents CheckBox6 As CheckBox
    Friend WithEvents CheckBox5 As CheckBox
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Button10 As Button
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents Button18 As Button

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        ' Only slots 1 to 12 of str are used, one per check box. Slot 0 and slots 13 to 20 stay
        ' Nothing.
        Dim str(20), dbgmoncmd, firstline As String

        ' The button turns green and DoEvents repaints it before the file work starts, so the
        ' colour shows that the build is running.
        Button8.ForeColor = Color.Green

        Application.DoEvents()

        ' The mapping is inverted on purpose: a checked box writes FALSE, which selects the new
        ' code in the generated source. An unchecked box writes TRUE and keeps the original
        ' instructions. For example, ticking CheckBox4 emits CONDTSR .EQU FALSE.
        If CheckBox1.Checked = True Then
            str(1) = "FALSE"
        Else
            str(1) = "TRUE"
        End If
        If CheckBox2.Checked = True Then
            str(2) = "FALSE"
        Else
            str(2) = "TRUE"
        End If
        If CheckBox3.Checked = True Then
            str(3) = "FALSE"
        Else
            str(3) = "TRUE"
        End If
        If CheckBox4.Checked = True Then
            str(4) = "FALSE"
        Else
            str(4) = "TRUE"
        End If
        If CheckBox5.Checked = True Then
            str(5) = "FALSE"
        Else
            str(5) = "TRUE"
        End If
        If CheckBox6.Checked = True Then
            str(6) = "FALSE"
        Else
            str(6) = "TRUE"
        End If
        If CheckBox7.Checked = True Then
            str(7) = "FALSE"
        Else
            str(7) = "TRUE"
        End If
        If CheckBox8.Checked = True Then
            str(8) = "FALSE"
        Else
            str(8) = "TRUE"
        End If
        If CheckBox9.Checked = True Then
            str(9) = "FALSE"
        Else
            str(9) = "TRUE"
        End If
        If CheckBox10.Checked = True Then
            str(10) = "FALSE"
        Else
            str(10) = "TRUE"
        End If
        If CheckBox11.Checked = True Then
            str(11) = "FALSE"
        Else
            str(11) = "TRUE"
        End If
        If CheckBox12.Checked = True Then
            str(12) = "FALSE"
        Else
            str(12) = "TRUE"
        End If

        ' The template and the output are both joined onto the folder in TextBox2. If TextBox6
        ' names the same file as TextBox10, the output open truncates the template before it has
        ' been read.
        dbgmoncmd = TextBox2.Text & "\" & TextBox10.Text
        FileOpen(1, dbgmoncmd, OpenMode.Input)
        dbgmoncmd = TextBox2.Text & "\" & TextBox6.Text
        FileOpen(2, dbgmoncmd, OpenMode.Output)

        PrintLine(2, ";**************************************************************")
        PrintLine(2, ";*")
        PrintLine(2, ";*             C P / M   VERSION   2 . 2")
        PrintLine(2, ";*")
        PrintLine(2, ";*   RECONSTRUCTED FROM MEMORY IMAGE ON FEBRUARY 27, 1981")
        PrintLine(2, ";*")
        PrintLine(2, ";*                BY PETER J. HOLLAND")
        PrintLine(2, ";*")
        PrintLine(2, ";**************************************************************")
        PrintLine(2, ";")

        PrintLine(2, ";   SET MEMORY LIMIT HERE. THIS IS THE AMOUNT OF CONTIGEOUS")
        PrintLine(2, "; RAM STARTING FROM 0000. CP/M WILL RESIDE AT THE END OF THIS SPACE.")
        PrintLine(2, "; all instructions changed to .z80 mnemonics with XIZ.COM")
        PrintLine(2, "; change dbgmonitor so it boots into cp/m directly")
        PrintLine(2, "; changed 3 files on b drive ")
        PrintLine(2, ";")
        PrintLine(2, "; add conditional assembly instructions here either .equ true or .equ false")
        PrintLine(2, "; all conditional assembly groups start with CONDxxxx:")
        PrintLine(2, "; default is true ie the original instructions eg .IF TSR is the original code")
        PrintLine(2, "; so to add a new group set the name to false else set it to true for the old code")

        ' FALSE and TRUE are defined ahead of the CONDxxxx equates that use them, and all of these
        ' come before the copied template lines. The template's conditional blocks can then refer
        ' to them.
        PrintLine(2, "FALSE:" & vbTab & vbTab & ".EQU 0")
        PrintLine(2, "TRUE:" & vbTab & vbTab & ".EQU ~FALSE")
        PrintLine(2, "")
        PrintLine(2, "; list of conditional assembly instructions")
        PrintLine(2, "")
        PrintLine(2, "CONDSWAPAB:" & vbTab & ".EQU" & vbTab & str(1) & "   ; true for original, false for new code=A=ram")
        PrintLine(2, "CONDIDESOFT:" & vbTab & ".EQU" & vbTab & str(2) & vbTab & "; if no ide drive, has a significant delay on soft boot (true) or quick (false)")
        PrintLine(2, "CONDWBOOT:" & vbTab & ".EQU" & vbTab & str(3) & vbTab & "; warm boot completely reloads cp/m (true) or doesn't (false)")
        PrintLine(2, "CONDTSR" & vbTab & vbTab & ".EQU" & vbTab & str(4) & vbTab & "; true for original, false to add TSR routines")
        PrintLine(2, "CONDSHORTMSG" & vbTab & ".EQU" & vbTab & str(5) & vbTab & "; true for original warm boot signon, false for shorter one with less <CR>")
        PrintLine(2, "CONDSUPERSUB" & vbTab & ".EQU" & vbTab & str(6) & vbTab & "; true for no supersub autoexec, false to run supersub autoexec")
        PrintLine(2, "CONDKEYBOARD" & vbTab & ".EQU" & vbTab & str(7) & vbTab & "; true for original, false to scan PS2 keyboard in CONIN as well as serial")
        PrintLine(2, "CONDCONOUT" & vbTab & ".EQU" & vbTab & str(8) & vbTab & "; true for original, false to run echooff.com TSR to maintain radio silence and LCD")
        PrintLine(2, "CONDUSRPATCH" & vbTab & ".EQU" & vbTab & str(9) & vbTab & "; true for original, false to add A1> for user number as well as drive")
        ' These three lines use spaces instead of tabs, so they line up differently from the ones
        ' above. The assembler sees the same label, directive and value either way.
        PrintLine(2, "CONDMASKCONIN" & " .EQU    " & str(10) & "   ; true for original, false to add a >127 mask for conin")
        PrintLine(2, "CONDABONLY    .EQU    " & str(11) & "   ; true for original, false to only have drive A and B")
        PrintLine(2, "CONDINVALIDDRV    .EQU    " & str(12) & "   ; true for original, false to go to A if an invalid drive selected")

        ' Every template line is copied verbatim after the generated header, until EOF on file 1.
        Do Until EOF(1)
            firstline = LineInput(1)
            PrintLine(2, firstline)
        Loop

        ' Both file numbers are released here because the other handlers reuse number 1.
        FileClose(1)
        FileClose(2)

        Button8.ForeColor = Color.Black

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim sim As New Process
        Button9.ForeColor = Color.Green
        Application.DoEvents()
        ' Start does not wait for the program to exit, so the button turns black again right away.
        sim.StartInfo.FileName = TextBox8.Text
        sim.StartInfo.WorkingDirectory = TextBox2.Text
        sim.Start()
        Button9.ForeColor = Color.Black
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        SaveRomSettings()
    End Sub
    Public Sub SaveRomSettings()

        ' The settings file lists, in this order: the ListBox2 item count, each item, eight text
        ' box values, twelve check box states and one radio-button group number. LoadRomSettings
        ' must read the lines in exactly this order.
        Dim strlistboxcount, savec As String
        Dim savecpmfilesselected As String, x1 As Integer


        savec = TextBox2.Text & "\" & TextBox9.Text

        FileOpen(1, savec, OpenMode.Output)


        ' Str puts a leading space before a non-negative number, for example " 3". CDbl here and
        ' Val in LoadRomSettings both accept it. With zero items the loop runs from 0 to -1, so no
        ' item lines are written.
        strlistboxcount = Str(ListBox2.Items.Count)
        PrintLine(1, strlistboxcount)
        For x1 = 0 To (CDbl(strlistboxcount) - 1)
            PrintLine(1, ListBox2.Items(x1))
        Next


        PrintLine(1, TextBox2.Text)

        PrintLine(1, TextBox4.Text)

        PrintLine(1, TextBox5.Text)

        PrintLine(1, TextBox6.Text)

        PrintLine(1, TextBox8.Text)

        PrintLine(1, TextBox10.Text)

        PrintLine(1, TextBox11.Text)

        PrintLine(1, TextBox12.Text)

        ' PrintLine writes each Boolean as the text True or False, which LoadRomSettings converts
        ' straight back to Checked.
        PrintLine(1, CheckBox1.Checked)

        PrintLine(1, CheckBox2.Checked)

        PrintLine(1, CheckBox3.Checked)

        PrintLine(1, CheckBox4.Checked)

        PrintLine(1, CheckBox5.Checked)

        PrintLine(1, CheckBox6.Checked)

        PrintLine(1, CheckBox7.Checked)

        PrintLine(1, CheckBox8.Checked)

        PrintLine(1, CheckBox9.Checked)

        PrintLine(1, CheckBox10.Checked)

        PrintLine(1, CheckBox11.Checked)

        PrintLine(1, CheckBox12.Checked)

        ' The last button found checked wins. Since these buttons normally form one exclusive
        ' group, the value is a single digit from 1 to 6.
        If RadioButton1.Checked = True Then
            savecpmfilesselected = "1"
        End If
        If RadioButton2.Checked = True Then
            savecpmfilesselected = "2"
        End If
        If RadioButton3.Checked = True Then
            savecpmfilesselected = "3"
        End If
        If RadioButton4.Checked = True Then
            savecpmfilesselected = "4"
        End If
        If RadioButton5.Checked = True Then
            savecpmfilesselected = "5"
        End If
        If RadioButton6.Checked = True Then
            savecpmfilesselected = "6"
        End If

        PrintLine(1, savecpmfilesselected)
        FileClose(1)

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        LoadRomSettings()
    End Sub
    ''' <summary>
    ''' Reads the file written by SaveRomSettings back into the controls. TextBox2 is read before
    ''' anything else is loaded and is then overwritten from the file, so a later save goes to the
    ''' folder stored in the settings.
    ''' </summary>
    Public Sub LoadRomSettings()
        Dim str3, savel As String
        Dim x1 As Integer, strlistboxcount As Double
        Dim strcpmfilegroup As String
        Try
            savel = TextBox2.Text & "\" & TextBox9.Text
            FileOpen(1, savel, OpenMode.Input)

            str3 = LineInput(1)
            ListBox2.Items.Clear()
            ' Val turns the count line into a number; a blank or non-numeric line gives 0, so no
            ' list items are read. For example, " 2" reads the next two lines as list entries.
            For x1 = 1 To Val(str3)
                ListBox2.Items.Add(LineInput(1))
            Next

            TextBox2.Text = LineInput(1)

            TextBox4.Text = LineInput(1)

            TextBox5.Text = LineInput(1)

            TextBox6.Text = LineInput(1)

            TextBox8.Text = LineInput(1)

            TextBox10.Text = LineInput(1)

            TextBox11.Text = LineInput(1)

            TextBox12.Text = LineInput(1)

            ' The string True or False is converted to Boolean on assignment. Any other text
            ' throws, which sends control to the Catch block.
            CheckBox1.Checked = LineInput(1)

            CheckBox2.Checked = LineInput(1)

            CheckBox3.Checked = LineInput(1)

            CheckBox4.Checked = LineInput(1)

            CheckBox5.Checked = LineInput(1)

            CheckBox6.Checked = LineInput(1)

            CheckBox7.Checked = LineInput(1)

            CheckBox8.Checked = LineInput(1)

            CheckBox9.Checked = LineInput(1)

            CheckBox10.Checked = LineInput(1)

            CheckBox11.Checked = LineInput(1)

            CheckBox12.Checked = LineInput(1)
            strcpmfilegroup = LineInput(1)
            FileClose(1)
            ' A group number outside 1 to 6 leaves the radio buttons as they were.
            strlistboxcount = Val(strcpmfilegroup)
            If strlistboxcount = 1 Then
                RadioButton1.Checked = True
            ElseIf strlistboxcount = 2 Then
                RadioButton2.Checked = True
            ElseIf strlistboxcount = 3 Then
                RadioButton3.Checked = True
            ElseIf strlistboxcount = 4 Then
                RadioButton4.Checked = True
            ElseIf strlistboxcount = 5 Then
                RadioButton5.Checked = True
            ElseIf strlistboxcount = 6 Then
                RadioButton6.Checked = True
            End If
        Catch ex As Exception

            ' The input file may still be open when a read fails partway through. It is closed
            ' here so number 1 is free for SaveRomSettings and the other handlers.
            FileClose(1)

            ' Only a missing file is made anew; an unreadable one is left for the user.
            If Not File.Exists(savel) Then SaveRomSettings()

        End Try

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Button10.ForeColor = Color.Green
        Application.DoEvents()
        Sleep(100)
        ' Source and destination are fixed to C:\evnerex, unlike the TextBox2-based paths used
        ' elsewhere. The file named in TextBox5 becomes dbgmon.asm.
        FileCopy("C:\evnerex\" & TextBox5.Text, "c:\evnerex\dbgmon.asm")

        Button10.ForeColor = Color.Black
    End Sub


    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        NewSbasic()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        OpenSbasic()
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        SaveSbasicFile()
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        HelpSbasic()
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        HelpSimhCompiler()
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        SaveAsSbasic()
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        ' blank starts at 0
        ' romimage starts below 64k and blank fills the rest to 1M
        Dim BW As BinaryWriter
        Dim cpmbyte, blankbyte As Byte
        Dim counter As Long
        Dim br As BinaryReader
        Dim br2 As BinaryReader

        ' The blank image supplies every byte above the ROM part. The second argument to
        ' File.Create is a buffer size of 3 bytes.
        br = New BinaryReader(File.Open("c:\evnerex\OneMegBlank.bin", FileMode.Open))
        br2 = New BinaryReader(File.Open("c:\evnerex\Romimage.bin", FileMode.Open))
        BW = New BinaryWriter(File.Create("c:\evnerex\OneMeg.bin", 3))

        Button18.ForeColor = Color.Green
        Application.DoEvents()
        counter = 0

        ' The first loop copies bytes 0 to 32767 (32768 bytes) from Romimage.bin. It also reads
        ' and discards one blank byte each time, so the blank reader stays at the same offset as
        ' the output.
        Do
            cpmbyte = br2.ReadByte
            blankbyte = br.ReadByte
            BW.Write(cpmbyte)
            counter = counter + 1
        Loop Until counter > 32767

        counter = 32768

        ' The second loop writes blank bytes from offset 32768 through 1048575, which is 1015808
        ' more bytes. The output is exactly 1048576 bytes. Either input running short throws
        ' EndOfStreamException from ReadByte.
        Do
            blankbyte = br.ReadByte
            BW.Write(blankbyte)
            counter = counter + 1
        Loop Until counter > 1048575

        ' All three streams must be closed before Kill and Rename, or the files would still be
        ' held open.
        br.Close()
        BW.Close()
        br2.Close()

        Try
            ' If the delete fails, Rename is skipped and the padded result stays in OneMeg.bin.
            Kill("c:\evnerex\Romimage.bin")
            Rename("c:\evnerex\OneMeg.bin", "c:\evnerex\Romimage.bin")
        Catch ex As Exception
            MsgBox("Unable to delete Romimage.bin - is another process using this file?")
        End Try

        Button18.ForeColor = Color.Black
    End Sub
    Public Sub Fill16k()
        Dim BW As BinaryWriter
        Dim blankbyte2 As Byte
        Dim counter As Long

        ' Val("&HFF") gives 255, so every byte written is 0xFF. The loop runs for counter 0
        ' through 16383, writing 16384 bytes (16 KB).
        blankbyte2 = Val("&HFF")
        BW = New BinaryWriter(File.Create("c:\evnerex\16kFF.bin", 3))
        counter = 0

        Do
            BW.Write(blankbyte2)
            counter = counter + 1
        Loop Until counter > 16383

        BW.Close()
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click

        Dim strpath As String
        Dim filenamelistout As String
        Dim xdir As String
        Dim appInfo As New Process
        xdir = "c:\EVNEREX"

        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.InitialDirectory = xdir
        OpenFileDialog1.FileName = "*.*"
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' cpm_cmd is the console input script. It switches to drive F, then adds one R line per
        ' selected file name with the folder removed. For example, picking C:\x\TEST.COM writes R
        ' TEST.COM.
        FileOpen(1, "C:\EVNEREX\cpm_cmd", OpenMode.Output)
        PrintLine(1, "F:")
        For Each strpath In OpenFileDialog1.FileNames
            filenamelistout = IO.Path.GetFileName(strpath)

            filenamelistout = "R " & filenamelistout
            PrintLine(1, filenamelistout)


        Next
        FileClose(1)

        FileOpen(1, "C:\EVNEREX\OneMeg.BAT", OpenMode.Output)
        ' The batch file passes the script name evnerex to altairZ80, so both files must stay in
        ' C:\EVNEREX, which is the working directory set below.
        PrintLine(1, "altairZ80 evnerex")
        FileClose(1)

        ' This simulator script attaches romimage.bin and ramimage.bin to the evnerex device,
        ' feeds cpm_cmd to the serial port as typed input, then runs and exits. It must be written
        ' before the batch file is launched below.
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

        PrintLine(1, "attach sio cpm_cmd")
        PrintLine(1, "go")
        PrintLine(1, "bye")
        FileClose(1)

        ' The batch file name is relative, so it is found through the working directory. The
        ' process is not waited on; the handler returns while the simulator runs.
        appInfo.StartInfo.FileName = "OneMeg.BAT"
        appInfo.StartInfo.WorkingDirectory = "C:\evnerex"

        appInfo.Start()

    End Sub


End Class
