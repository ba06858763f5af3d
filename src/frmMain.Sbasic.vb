' Gives the form its SBASIC editor: programs are created, opened, saved and merged with library
' files in RichTextBox1, coloured by keyword, and compiled either on the board or in an Altair
' SIMH emulator. SbasicFile holds only a file name, and the load, save and compile paths join it
' to C:\EVNEREX\; Label5 mirrors it. The compile paths call SaveSbasicFile first so the disk copy
' matches the editor, then drop the last four characters of the name to get the base used in
' commands. Board compilation sends the source by XModem and types SBASIC at the board; the telnet
' path drives the emulator prompt by prompt, logs to TextBox1 and can send the resulting .COM to
' the board. ColorOn gates ColorSbasic, and TextChanged sets SbasicChanged, which SaveSbasicFile
' clears.
Imports System.Threading
Imports System.Drawing
Imports System.IO
Imports System.IO.Ports
Imports Microsoft.VisualBasic

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Win32 message that stops a window repainting when wParam is zero and lets it repaint again
    ''' when wParam is nonzero; ColorSbasic wraps its many selections in this pair so the editor
    ''' doesn't flicker.
    ''' </summary>
    Public Const WM_SETREDRAW As Integer = 11
    Public Declare Auto Function SendMessage Lib "user32.dll" _
    (ByVal hWnd As IntPtr, ByVal wMsg As Int32, _
     ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    ''' <summary>
    ''' RichTextBox1 is the program editor and RichTextBox2 holds library text that Button17 merges;
    ''' TextBox1 logs the emulator session and Label5 shows the current file name.
    ''' </summary>
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label

    ''' <summary>
    ''' Compiles on the board: it saves the editor, sends the .BAS over XModem, then types the
    ''' SBASIC command with the base name, leaving the console tab focused.
    ''' </summary>
    Public Sub CompileEVNEREX()
        TabControl1.SelectedIndex = 0
        SaveSbasicFile()
        Dim TempStr As String
        ' Drops the last four characters, taken to be the extension: MYFILE.BAS gives MYFILE. A
        ' name shorter than four characters gives a negative length, and Strings.Left raises an
        ' exception.
        TempStr = Strings.Left(SbasicFile, Len(SbasicFile) - 4)
        ' The file has to reach the board before the SBASIC command that compiles it is sent.
        XModemSend("C:\EVNEREX\" & SbasicFile, True)
        StringToPacket("SBASIC " & TempStr & vbNewLine)
        TabControl1.SelectedIndex = 0
        TextBox3.Focus()
    End Sub
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SaveSbasicFile()
    End Sub

    ''' <summary>
    ''' Writes the editor to C:\EVNEREX under SbasicFile and asks for a name only when none is set;
    ''' a name typed here is used as given, not uppercased as in New and Open.
    ''' </summary>
    Public Sub SaveSbasicFile()
        If SbasicFile = "" Then
            SbasicFile = InputBox("Filename eg MYFILE.BAS: ", "", SbasicFile)
            Label5.Text = SbasicFile
        End If
        ' PlainText writes the text alone, so colouring never reaches the file; clearing
        ' SbasicChanged afterwards marks the editor as matching the disk.
        RichTextBox1.SaveFile("C:\EVNEREX\" & SbasicFile, RichTextBoxStreamType.PlainText)
        RichTextBox1.Focus()
        SbasicChanged = False
    End Sub
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NewSbasic()
    End Sub

    ''' <summary>
    ''' Starts a new program: NEW.BAS is offered, the answer is uppercased, and the editor is filled
    ''' with a template; nothing is written to disk until a save.
    ''' </summary>
    Public Sub NewSbasic()
        SbasicFile = "NEW.BAS"
        SbasicFile = InputBox("Filename eg MYFILE.BAS (no more than 8 characters):", "", SbasicFile)
        SbasicFile = UCase(SbasicFile)
        Label5.Text = SbasicFile
        RichTextBox1.Text = ""
        ' The template uses bare LF line ends and a comment … end block, the same forms
        ' ColorSbasic scans for, so the block shows green and the rem lines show as comments.
        RichTextBox1.AppendText("comment" & vbLf & vbTab & "call small procedures first then bigger procedures" & vbLf & vbTab & "as can't call/reference a later procedure (one pass compiler)" & vbLf & vbTab & "Dim common variables eg arrays at beginning of program" & vbLf & "end" & vbLf)
        RichTextBox1.AppendText("rem *** functions and procedures ***" & vbLf & vbLf)
        RichTextBox1.AppendText("rem ************ MAIN **************" & vbLf & vbLf)
        RichTextBox1.AppendText("print ""Hello World""" & vbLf)
        RichTextBox1.AppendText("end" & vbLf)
        ' Colours only if ColorOn is set; the editor tab is shown afterwards.
        ColorSbasic()
        TabControl1.SelectedIndex = 1
        RichTextBox1.Focus()
    End Sub
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenSbasic()
    End Sub

    ''' <summary>
    ''' Loads a chosen .BAS into the editor and keeps the previous name so that a failed load can
    ''' put it back.
    ''' </summary>
    Public Sub OpenSbasic()
        Dim filepath As String
        Dim OldFile As String = SbasicFile, OldLabel As String = Label5.Text

        filepath = "c:\EVNEREX"
        OpenFileDialog1.Multiselect = False 'Allows single file to be selected
        OpenFileDialog1.InitialDirectory = filepath  'Sets loction to where folder is going to be opened.
        OpenFileDialog1.FileName = "*.BAS"

        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub 'opens the OpenFileDialog control
        SbasicFile = OpenFileDialog1.FileName()
        ' Only the file name is kept, and the load below always reads from C:\EVNEREX, whichever
        ' folder the dialog ended in.
        SbasicFile = IO.Path.GetFileName(SbasicFile)
        SbasicFile = UCase(SbasicFile)
        Label5.Text = SbasicFile
        ' A file that cannot be loaded is reported, and the program in the editor keeps its name.
        Try
            RichTextBox1.LoadFile("C:\EVNEREX\" & SbasicFile, RichTextBoxStreamType.PlainText)
            TabControl1.SelectedIndex = 1
            RichTextBox1.Focus()
            ' ColorSbasic searches the whole text again for every match, so its cost grows with
            ' length; files of 5000 characters or more open uncoloured, with ColorOn cleared.
            If RichTextBox1.TextLength < 5000 Then
                ColorSbasic()
                ColorOn = True
            Else
                ColorOn = False
            End If
        Catch ex As Exception
            SbasicFile = OldFile
            Label5.Text = OldLabel
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Every edit marks the program unsaved and clears SbasicRedraw, which ColorSbasic sets again
    ''' once it has coloured the text.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        SbasicRedraw = 0
        SbasicChanged = True
    End Sub
    ''' <summary>
    ''' Colours the editor in passes: everything black, keyword substrings blue, " as " gold, then
    ''' one character scan that paints comments green and quoted text red. Matches are plain
    ''' case-insensitive substrings with no word boundaries, so end inside friend turns blue too;
    ''' the trailing spaces and brackets in the entries narrow what matches.
    ''' </summary>
    Public Sub ColorSbasic()
        Dim i As Integer
        Dim j As Integer
        Dim n As Integer
        Dim Caret As Integer
        Dim Str As String
        Dim Comment As Boolean
        Dim InQuotes As Boolean
        Dim Blue As Boolean 'load lists here with elements you want to color
        Dim BlueList As New List(Of String)()
        Dim GoldList As New List(Of String)()
        Dim PinkList As New List(Of String)()
        Dim SearchWord As String
        Dim IndexPos As Integer

        PinkList.Add("rem")
        GoldList.Add(" as ")
        BlueList.Add("abs(")
        BlueList.Add(" and ")
        BlueList.Add("atn(")
        BlueList.Add("begin")
        BlueList.Add("call ")
        BlueList.Add("case ")
        BlueList.Add("chain ")
        BlueList.Add("chr$(")
        BlueList.Add("close ")
        BlueList.Add("comment")
        BlueList.Add("cos(")
        BlueList.Add("data ")
        BlueList.Add("delete ")
        BlueList.Add("dim ")
        BlueList.Add(" do")
        BlueList.Add("else")
        BlueList.Add("end")
        BlueList.Add("exp")
        BlueList.Add("fcb")
        BlueList.Add("files")
        BlueList.Add("fint")
        BlueList.Add("for ")
        BlueList.Add("fre(")
        BlueList.Add("function ")
        BlueList.Add("gosub ")
        BlueList.Add("goto ")
        BlueList.Add("hex$(")
        BlueList.Add("if ")
        BlueList.Add("input ")
        BlueList.Add("instr(")
        BlueList.Add("int(")
        BlueList.Add("left$(")
        BlueList.Add("left(")
        BlueList.Add("len(")
        BlueList.Add("let ")
        BlueList.Add("log(")
        BlueList.Add("mid(")
        BlueList.Add("mid$(")
        BlueList.Add("next ")
        BlueList.Add("not ")
        BlueList.Add("num$(")
        BlueList.Add("of ")
        BlueList.Add("open ")
        BlueList.Add("or ")
        BlueList.Add("out ")
        BlueList.Add("peek(")
        BlueList.Add("poke ")
        BlueList.Add("print ")
        BlueList.Add("procedure ")
        BlueList.Add("repeat")
        BlueList.Add("restore")
        BlueList.Add("return" & vbLf)
        BlueList.Add("right(")
        BlueList.Add("right$(")
        BlueList.Add("rnd(")
        BlueList.Add("sgn(")
        BlueList.Add("sin(")
        BlueList.Add("space$(")
        BlueList.Add("sqr(")
        BlueList.Add("step ")
        BlueList.Add("str$(")
        BlueList.Add("string(")
        BlueList.Add("string$(")
        BlueList.Add("tan(")
        BlueList.Add("then ")
        BlueList.Add("to ")
        BlueList.Add("until ")
        BlueList.Add("var ")
        BlueList.Add("while ")
        BlueList.Add("write ")
        BlueList.Add("xor ")

        ' Does nothing on empty text or with colouring off; painting is suspended first so the
        ' many selections below are drawn once.
        If RichTextBox1.Text.Length > 0 And ColorOn = True Then
            SendMessage(RichTextBox1.Handle, WM_SETREDRAW, New IntPtr(0), IntPtr.Zero)
            ' The caret is restored after the colouring selections.
            Caret = RichTextBox1.SelectionStart
            ' Resetting to black first removes colours left by an earlier pass over text that has
            ' since changed.
            RichTextBox1.Select(0, RichTextBox1.Text.Length)
            RichTextBox1.SelectionColor = Color.Black
            RichTextBox1.DeselectAll()

            For Each SearchWord In BlueList
                IndexPos = 0

                ' Each hit is coloured and the search resumes one character on, so overlapping
                ' hits are found; the loop ends when IndexOf returns -1. The text is uppercased
                ' afresh on every test.
                Do While RichTextBox1.Text.ToUpper().IndexOf(SearchWord.ToUpper(), IndexPos) >= 0
                    IndexPos = RichTextBox1.Text.ToUpper().IndexOf(SearchWord.ToUpper(), IndexPos)
                    RichTextBox1.Select(IndexPos, SearchWord.Length)
                    RichTextBox1.SelectionColor = Color.Blue
                    IndexPos += 1
                Loop
            Next
            ' Runs after the blue pass, so gold overrides blue where " as " overlaps a keyword.
            For Each SearchWord In GoldList
                IndexPos = 0

                Do While RichTextBox1.Text.ToUpper().IndexOf(SearchWord.ToUpper(), IndexPos) >= 0
                    IndexPos = RichTextBox1.Text.ToUpper().IndexOf(SearchWord.ToUpper(), IndexPos)
                    RichTextBox1.Select(IndexPos, SearchWord.Length)
                    RichTextBox1.SelectionColor = Color.Gold
                    IndexPos += 1
                Loop
            Next
            Comment = False
            ' The scan works on a lowercased copy with 1-based Mid positions, while Select takes
            ' 0-based ones, hence i - 1 below.
            Str = LCase(RichTextBox1.Text)
            n = Len(Str)
            For i = 1 To n
                If i > 8 Then
                    ' Mid(i - 8, 8) is the eight characters before i, so colouring starts on the
                    ' character after the line end: for comment, LF, x the flag is set at x, and
                    ' the word comment itself stays blue.
                    If Mid(Str, i - 8, 8) = "comment" & vbLf Then Comment = True
                End If
                If i < n - 3 Then
                    ' The flag clears at the LF before end, so neither that LF nor end is green.
                    ' The test needs i < n - 3, so an end that closes the text with nothing after
                    ' it isn't seen and is painted green.
                    If Mid(Str, i, 4) = vbLf & "end" Then Comment = False
                End If
                ' Any rem substring, even inside a word, starts a comment that Blue ends at the
                ' next LF; that LF also clears Comment, whichever check set it.
                If Mid(Str, i, 3) = "rem" Then
                    Blue = True
                    Comment = True
                End If
                If Blue And Mid(Str, i, 1) = vbLf Then
                    Blue = False
                    Comment = False
                End If
                ' A quote sets InQuotes; a quote met inside a string changes nothing here, since
                ' the string only closes in the check below.
                If Mid(Str, i, 1) = Chr(34) Then 'if (") change to red if last char is not (") else change back to previous color
                    InQuotes = True
                End If
                ' j counts characters painted red since the quote opened, and a string closes only
                ' one character after a quote once j > 1, so the opening quote isn't taken as a
                ' closing one. For "hi" both quotes are red and the character after them is not;
                ' an empty pair "" closes the same way.
                If i > 2 And j > 1 Then
                    If InQuotes And Mid(Str, i - 1, 1) = Chr(34) Then
                        InQuotes = False
                        j = 0
                    End If
                End If
                ' Green is painted before red, so a quoted string inside a comment shows red.
                If Comment Then
                    RichTextBox1.Select(i - 1, 1)
                    RichTextBox1.SelectionColor = Color.Green
                End If
                If InQuotes Then j = j + 1
                If InQuotes Then
                    RichTextBox1.Select(i - 1, 1)
                    RichTextBox1.SelectionColor = Color.Red
                End If
            Next i
            ' Puts back the caret saved at the start and collapses the selection, so the user
            ' keeps their place.
            RichTextBox1.SelectionStart = Caret
            RichTextBox1.SelectionLength = 0
            SbasicRedraw = True
            ' A nonzero wParam lets the box paint again; Refresh then redraws it, since nothing
            ' was painted while drawing was off.
            SendMessage(RichTextBox1.Handle, WM_SETREDRAW, New IntPtr(-1), IntPtr.Zero)
            RichTextBox1.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' Fills the function library list with the SBASIC sources in C:\EVNEREX, by file name
    ''' alone, since Button17 joins the chosen one to "C:\EVNEREX\".
    ''' </summary>
    Public Sub LoadSbasicLibrary()
        ComboBox1.Items.Clear()
        ' The list is cleared first so that repeated calls don't add names twice.
        For Each LibraryFile As IO.FileInfo In New IO.DirectoryInfo("C:\EVNEREX").GetFiles("*.BAS")
            ComboBox1.Items.Add(LibraryFile.Name)
        Next
    End Sub

    ''' <summary>
    ''' Inserts the library file chosen in ComboBox1 at the caret and recolours. With text ABCD and
    ''' the caret at 2, Left gives AB and Mid gives CD, so the library lands between them; any
    ''' selected text is kept and the insert goes at its start.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Dim TempStr As String
        Dim MerString As String
        Dim CharCount As Integer
        TempStr = RichTextBox1.Text
        CharCount = RichTextBox1.SelectionStart
        MerString = "C:\EVNEREX\" & ComboBox1.Text
        ' The file is read as it stands on disk: LoadFile under Mono drops its last line end.
        RichTextBox2.Text = IO.File.ReadAllText(MerString)
        TempStr = Strings.Left(TempStr, CharCount) & RichTextBox2.Text & Mid(TempStr, CharCount + 1)
        ' Setting Text drops all formatting, which is why ColorSbasic runs again.
        RichTextBox1.Text = TempStr
        ColorSbasic()
    End Sub
    Private Sub SaveToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SaveAsSbasic()
    End Sub

    ''' <summary>
    ''' Saves to the full path chosen in the dialog but keeps only its file name; later Save and
    ''' compile calls join that name to C:\EVNEREX, not to the folder picked here.
    ''' </summary>
    Public Sub SaveAsSbasic()
        Dim FilePath As String
        Dim Filepath2 As String

        Filepath2 = "c:\EVNEREX"
        SaveFileDialog1.InitialDirectory = Filepath2
        SaveFileDialog1.FileName = SbasicFile
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub 'opens the SaveFileDialog control
        FilePath = SaveFileDialog1.FileName
        ' On failure the old name and label stay as they were, since they are set only after
        ' SaveFile returns.
        Try
            RichTextBox1.SaveFile(FilePath, RichTextBoxStreamType.PlainText)
            SbasicFile = IO.Path.GetFileName(FilePath)
            Label5.Text = SbasicFile
            RichTextBox1.Focus()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Toggles ColorOn; the button text names what the next click does. Turning colour off paints
    ''' all text black in one selection and keeps the caret.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ColorOn = False Then
            ColorOn = True
            Button1.Text = "Color Off"
            ColorSbasic()
        Else
            ColorOn = False
            Button1.Text = "Color On"
            Dim Caret = RichTextBox1.SelectionStart
            RichTextBox1.Select(0, RichTextBox1.Text.Length)
            RichTextBox1.SelectionColor = Color.Black
            RichTextBox1.SelectionStart = Caret
            RichTextBox1.SelectionLength = 0
        End If

    End Sub
    Private Sub DocumentationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Shows the SBASIC help text in the editor. Colouring is switched off first so the help isn't
    ''' coloured, and a named program is saved before Clear replaces it; an unnamed one is skipped
    ''' so SaveSbasicFile doesn't ask for a name.
    ''' </summary>
    Public Sub HelpSbasic()
        ColorOn = False
        Button1.Text = "Color On"
        If SbasicFile <> "" Then
            SaveSbasicFile()
        End If
        RichTextBox1.Clear()
        RichTextBox1.LoadFile("C:\EVNEREX\SBEntire.txt", RichTextBoxStreamType.PlainText)
        ' The help names no file, as before New, so that no later save writes it over the program.
        SbasicFile = ""
        Label5.Text = "Filename"
        TabControl1.SelectedIndex = 1
        RichTextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Prepares a board: the name goes to MYNAME.TXT, FormatNew and KeyboardLCD run, the startup
    ''' file is replaced, utilities are sent, and the local port drops to 1200 baud to follow the
    ''' board.
    ''' </summary>
    Private Sub NewBoardProgramAndNameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBoardProgramAndNameToolStripMenuItem.Click
        Dim BoardName As String
        BoardName = InputBox("Board name (1 to 8 characters): ", "")
        FileOpen(1, "C:\EVNEREX\MYNAME.TXT", OpenMode.Output)
        PrintLine(1, BoardName)
        FileClose(1)
        FormatNew()
        KeyboardLCD()
        StringToPacket("LCD20X4" & vbCr)
        ' The Sleep calls between typed commands give the board time to act before the next packet
        ' arrives.
        Sleep(300)
        ' AUTORAD.SUB is sent, the old AUTOEXEC.SUB is erased, and the new file is renamed into
        ' its place, in that order, so the rename doesn't meet an existing AUTOEXEC.SUB.
        XModemSend("C:\EVNEREX\AUTORAD.SUB", True)
        StringToPacket("ERA AUTOEXEC.SUB" & vbCr)
        Sleep(300)
        StringToPacket("REN AUTOEXEC.SUB=AUTORAD.SUB" & vbCr)
        Sleep(300)
        XModemSend("C:\EVNEREX\MYNAME.TXT", True)
        XModemSend("C:\EVNEREX\1200.COM", True)
        XModemSend("C:\EVNEREX\38400.COM", True)
        XModemSend("C:\EVNEREX\ECHOOFF.COM", True)
        XModemSend("C:\EVNEREX\ECHOON.COM", True)
        XModemSend("C:\EVNEREX\NAMEME.COM", True)
        XModemSend("C:\EVNEREX\REPEATER.COM", True)
        XModemSend("C:\EVNEREX\DIRLST2.COM", True)
        Sleep(300)
        StringToPacket("SUPERSUB AUTOEXEC" & vbCr)
        Sleep(300)
        ' The local baud rate changes only when a port was found; the message below is shown
        ' either way.
        If SerialPortFound = True Then
            SerialPort.BaudRate = "1200"
        End If
        MsgBox("Now communicating at 1200 baud and Echo is off")
        TextBox3.Focus()
    End Sub

    Private Sub CompileUsingSIMHToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CompileSIMHN8VEM("Send")
    End Sub
    ''' <summary>
    ''' Compiles through the emulator over telnet: the source is copied into AltairSIMH, the
    ''' emulator is started by batch file, and each command is typed after waiting for its prompt,
    ''' with output logged to TextBox1 between stages. The resulting .COM is copied back to
    ''' C:\EVNEREX and, when Download is exactly Send, sent to the board by XModemFSend.
    ''' </summary>
    Public Sub CompileSIMHN8VEM(ByVal Download As String)
        Dim SbasicFileAlt As String
        Dim r As Integer
        Dim Process1 As New Process
        Try
            SaveSbasicFile()
            TextBox1.Text = ""
            TextBox1.Refresh()
            ' This has the same four-character rule as CompileEVNEREX.
            SbasicFileAlt = Strings.Left(SbasicFile, Len(SbasicFile) - 4)
            FileCopy("C:\EVNEREX\" & SbasicFileAlt & ".BAS", "C:\EVNEREX\AltairSIMH\" & SbasicFileAlt & ".BAS")
            Process1.StartInfo.FileName = "AltairAllTelnet.bat"
            Process1.StartInfo.WorkingDirectory = "C:\evnerex\AltairSIMH"
            Process1.Start()

            w3sock.TimeOut = 5000
            w3sock.DoTelnetEmulation = True
            w3sock.TelnetEmulation = "TTY"
            w3sock.Host = "Localhost:23"

            w3sock.Open()
            w3sock.WaitFor(">")
            w3sock.SendText("D:" & vbCrLf)
            Sleep(200)
            w3sock.WaitFor(">")
            w3sock.SendText("R " & SbasicFileAlt & ".BAS" & vbCrLf)
            Sleep(200)
            w3sock.WaitFor(">")
            w3sock.SendText("SBASIC " & SbasicFileAlt & vbNewLine)
            Sleep(100)
            ' After SBASIC the code waits for the D> drive prompt before reading the compiler's
            ' output.
            w3sock.WaitFor("D>")
            RefreshTextBox1()
            For r = 1 To 2
                w3sock.SendText(vbCrLf)
                Sleep(200)
                w3sock.WaitFor(">")
            Next
            ' W names the .COM that is copied back from AltairSIMH below; the two ERA commands
            ' then remove both files from the emulated disk.
            w3sock.SendText("W " & SbasicFileAlt & ".COM" & vbCrLf)
            Sleep(100)
            w3sock.WaitFor(">")
            RefreshTextBox1()
            For r = 1 To 2
                w3sock.SendText(vbCrLf)
                Sleep(100)
                w3sock.WaitFor(">")
            Next
            w3sock.SendText("ERA " & SbasicFileAlt & ".BAS" & vbCrLf)
            Sleep(100)
            w3sock.WaitFor(">")
            RefreshTextBox1()
            w3sock.SendText("ERA " & SbasicFileAlt & ".COM" & vbCrLf)
            Sleep(100)
            w3sock.WaitFor(">")
            w3sock.SendText("HALT" & vbNewLine)
            RefreshTextBox1()
            ' The copies in AltairSIMH are deleted once the .COM is in C:\EVNEREX.
            FileCopy("C:\EVNEREX\AltairSIMH\" & SbasicFileAlt & ".COM", "C:\EVNEREX\" & SbasicFileAlt & ".COM")
            Kill("C:\EVNEREX\AltairSIMH\" & SbasicFileAlt & ".BAS")
            Kill("C:\EVNEREX\AltairSIMH\" & SbasicFileAlt & ".COM")
            w3sock.Close()
            If Download = "Send" Then
                TabControl1.SelectedIndex = 0
                TextBox3.Focus()
                ' DoEvents lets the tab switch paint before the transfer begins.
                System.Windows.Forms.Application.DoEvents()
                XModemFSend("C:\EVNEREX\" & SbasicFileAlt & ".COM", True)
            End If
        Catch ex As Exception
            ' Any failure, a timeout or a missing file alike, closes the socket and is logged as a
            ' syntax error, with the log tab shown.
            w3sock.Close()
            TextBox1.Text &= vbCrLf & "Syntax error - aborting" & vbCrLf
            TextBox1.Refresh()
            TextBox1.SelectionStart = TextBox1.TextLength
            TextBox1.ScrollToCaret()
            TabControl1.SelectedIndex = 2
            TextBox1.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Appends w3sock.Buffer to the log and scrolls to its end; it is called after each stage so
    ''' the log follows the session.
    ''' </summary>
    Private Sub RefreshTextBox1()
        TextBox1.Text &= w3sock.Buffer
        TextBox1.Refresh()
        TextBox1.SelectionStart = TextBox1.TextLength
        TextBox1.ScrollToCaret()
    End Sub
    Private Sub HelpSIMHCompilerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HelpSimhCompiler()
    End Sub
    ''' <summary>
    ''' Works like HelpSbasic, but loads the emulator compiler help and leaves the current tab as it
    ''' is.
    ''' </summary>
    Public Sub HelpSimhCompiler()
        ColorOn = False
        Button1.Text = "Color On"
        If SbasicFile <> "" Then
            SaveSbasicFile()
        End If
        RichTextBox1.Clear()
        RichTextBox1.LoadFile("C:\EVNEREX\SBSIMH.txt", RichTextBoxStreamType.PlainText)
        ' The help names no file, as before New, so that no later save writes it over the program.
        SbasicFile = ""
        Label5.Text = "Filename"
        RichTextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Compiles in the emulator, sends the .COM, then types its base name so the board runs it.
    ''' CompileSIMHN8VEM handles its own exceptions, so the name is typed whether or not the compile
    ''' succeeded.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        CompileSIMHN8VEM("Send")
        Dim TempStr As String
        TempStr = Strings.Left(SbasicFile, Len(SbasicFile) - 4)
        StringToPacket(TempStr & vbNewLine)
    End Sub
    Private Sub CompuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CompileSimh()
    End Sub
    ''' <summary>
    ''' Compiles in the emulator without telnet: writes SIM.BAT, the emulator command file sim_cmd
    ''' and the console script cpm_cmd, then starts SIM.BAT and returns.
    ''' </summary>
    Public Sub CompileSIMH()
        Dim SbasicFileAlt As String
        Dim Process1 As New Process
        SaveSbasicFile()
        ' Each FileOpen in OpenMode.Output replaces its file, so the scripts are rewritten on
        ' every call.
        FileOpen(1, "C:\EVNEREX\AltairSIMH\SIM.BAT", OpenMode.Output)
        PrintLine(1, "altairZ80 sim_cmd")
        FileClose(1)
        FileOpen(1, "C:\EVNEREX\AltairSIMH\sim_cmd", OpenMode.Output)
        PrintLine(1, "d tracks[0-7] 254")
        PrintLine(1, "attach dsk cpm2.dsk")
        PrintLine(1, "attach dsk1 basic.dsk")
        PrintLine(1, "attach dsk2 games.dsk")
        PrintLine(1, "attach dsk3 sbasic.dsk")
        PrintLine(1, "attach dsk4 supercalc.dsk")
        PrintLine(1, "attach dsk5 tools.dsk")
        PrintLine(1, "attach dsk6 wordstar.dsk")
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
        SbasicFileAlt = Strings.Left(SbasicFile, Len(SbasicFile) - 4)
        FileCopy("C:\EVNEREX\" & SbasicFileAlt & ".BAS", "C:\EVNEREX\AltairSIMH\" & SbasicFileAlt & ".BAS")
        FileOpen(1, "C:\EVNEREX\AltairSIMH\cpm_cmd", OpenMode.Output)
        ' cpm_cmd holds the console commands D:, R with the source name, and SBASIC, the same
        ' sequence the telnet path types.
        PrintLine(1, "D:")
        PrintLine(1, "R " & SbasicFileAlt & ".BAS")
        PrintLine(1, "SBASIC " & SbasicFileAlt)
        FileClose(1)
        Process1.StartInfo.FileName = "SIM.BAT"
        Process1.StartInfo.WorkingDirectory = "C:\evnerex\AltairSIMH"
        Process1.Start()
        ' The .BAS copy is deleted after a fixed pause rather than when the emulator ends;
        ' Process1 is never waited on.
        Sleep(2000)
        Kill("C:\EVNEREX\AltairSIMH\" & SbasicFileAlt & ".BAS")
    End Sub

    ''' <summary>
    ''' Button3 compiles on the board and Button4 through the SIMH script; Button2 takes the telnet
    ''' path.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        CompileEVNEREX()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        CompileSIMH()
    End Sub

End Class
