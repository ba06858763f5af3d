Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Get the free space on the drive that holds the path; 0 if it cannot be read
    Private Function GetDiskFreeSpaceEx(ByVal lpDirectoryName As String, ByRef lpFreeBytesAvailableToCaller As Long, ByRef lpTotalNumberOfBytes As Long, ByRef lpTotalNumberOfFreeBytes As Long) As Long
        Try
            Dim Drive As New IO.DriveInfo(IO.Path.GetPathRoot(IO.Path.GetFullPath(lpDirectoryName)))
            lpFreeBytesAvailableToCaller = Drive.AvailableFreeSpace
            lpTotalNumberOfBytes = Drive.TotalSize
            lpTotalNumberOfFreeBytes = Drive.TotalFreeSpace
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public CursX As Integer
    Public CursY As Integer
    Public OldCursorPos As Integer  'used in redrawdisplay for character at screen update
    Public KeyCounter As Integer
    '   Terminal Emulation goes here              ***************************************************************
    '

    Sub DisplayCharacter(ByRef CharacterChanged As String)
        'Display characters on on our own display buffer
        Static StatusString As String
        Dim Temp As String
        Dim NumberValue As Integer
        Dim Pos As Integer, X As Integer, CharNum As Integer, StringNum As Integer, L As Integer
        Dim A As Integer
        ' Only the column wraps here; the row is not advanced.
        If CursX > 79 Then CursX = 0      'need to wrap the line around here if not the ANSI
        CharNum = Asc(CharacterChanged)
        Select Case CharNum
            Case 13
                CursX = 0
            Case 10
                If CursY < 40 Then
                    CursY = CursY + 1    ' We were deviating from tera term
                Else
                    ' Row 41 is a spare row below the visible rows 0 to 40. It is blanked first,
                    ' so shifting rows 1 to 41 up leaves row 40 empty.
                    For A = 0 To 79
                        Display(A, 41) = " "
                    Next
                    For L = 1 To 41
                        For X = 0 To 79
                            Display(X, L - 1) = Display(X, L)
                        Next
                    Next
                    CursY = 40
                End If
            Case 8
                ' Backspace erases the cell it moves onto and stops at column 0.
                CursX = CursX - 1
                If CursX < 0 Then CursX = 0
                Display(CursX, CursY) = " "
                If CursX < 0 Then CursX = 0
            ' These codes print as "{n}", up to five cells. The line breaks early past column 74
            ' so that "{255}" stays inside columns 0 to 79.
            Case 0, 28 To 31, 128 To 255
                Temp = "{" + Trim(Str$(CharNum)) + "}"
                If CursX > 74 Then Scroll()
                For StringNum = 1 To Len(Temp)
                    Display(CursX, CursY) = Mid(Temp, StringNum, 1)
                    CursX = CursX + 1
                Next
                ' NUMBER MAY NEED TO LOOK LIKE THIS: "{179}"
            Case 1 To 7, 9, 11, 12, 14 To 26
                If CursX > 74 Then Scroll()
                Temp = "^" + Chr(64 + CharNum)
                For StringNum = 1 To Len(Temp)
                    Display(CursX, CursY) = Mid(Temp, StringNum, 1)
                    CursX = CursX + 1
                Next
            Case 27
                StatusString = "]"
        End Select
        'Put the character in the end
        If CharNum >= 32 And StatusString = "" And CharNum < 128 Then
            Display(CursX, CursY) = CharacterChanged
            CursX = CursX + 1
            If CursX > 79 Then
                CursX = 0
                CursY = CursY + 1 'Tis used for Basic yes
            End If
            If CursY > 40 Then      'scroll if necessary
                For A = 0 To 79
                    Display(A, 41) = " " 'get rid of blinking curosr (after scroll)
                Next
                For L = 1 To 41
                    For X = 0 To 79
                        Display(X, L - 1) = Display(X, L)
                    Next
                Next
                CursY = 40
                CursX = 0
            End If
        End If
        'Now the words are outside this
        If StatusString <> "" And CharNum >= 32 Then
            StatusString = StatusString + CharacterChanged
        End If
        ' Unrecognised sequences are dropped once they pass 40 characters, so later printable
        ' output is drawn again.
        If Len(StatusString) > 40 Then StatusString = ""
        'Result will be replaced by some commands
        If StatusString = "][H" Then      'Cursor home
            CursX = 0
            CursY = 0
            RedrawDisplay()
            StatusString = ""
        End If
        ' Clears whole rows from the cursor row down, including text left of the cursor. The
        ' cursor does not move.
        If StatusString = "][J" Then    'Clear to end of screen - Cursor must not move
            For L = CursY To 40
                For X = 0 To 79
                    Display(X, L) = " "
                Next
            Next
            RedrawDisplay()
            StatusString = ""
        End If
        If StatusString = "][0m" Then ' cursor attribute off
            StatusString = ""
        End If
        'Cursor position: ESC[row;colH
        If Len(StatusString) >= 6 And Len(StatusString) <= 8 And Microsoft.VisualBasic.Right(StatusString, 1) = "H" Then
            Pos = InStr(StatusString, ";")
            If Pos <> 0 Then
                Temp = Microsoft.VisualBasic.Left(StatusString, Pos - 1)
                Temp = Mid$(Temp, 3)
                NumberValue = Val(Temp)
                ' Rows outside 1 to 41 and column 0 stop at the screen's edge.
                CursY = Math.Min(Math.Max(NumberValue - 1, 0), 40)
                Temp = Mid$(StatusString, Pos + 1)
                Temp = Microsoft.VisualBasic.Left(Temp, Len(Temp) - 1)
                NumberValue = Val(Temp)
                CursX = Math.Max(NumberValue - 1, 0)
                RedrawDisplay()
            End If
            StatusString = ""
        End If
        If StatusString = "][0;1m" Then
            StatusString = ""
        End If
        If StatusString = "][K" Or StatusString = "][0K" Then
            For Pos = CursX To 79 'Clear from cursor to end of line
                Display(Pos, CursY) = " "
            Next
            RedrawDisplay()
            StatusString = ""
        End If
        If StatusString = "][D" Then
            CursX = CursX - 1
            If CursX < 0 Then CursX = 0
            RedrawDisplay()
            StatusString = ""
        End If
        If StatusString = "][M" Then 'Delete line and scroll up
            For X = 0 To 79
                Display(X, CursY) = " "
            Next
            L = 41
            For X = 0 To 79
                Display(X, L) = " "
            Next
            ' Rows below the cursor move up one, and the blank row 41 fills row 40.
            For L = CursY To 40
                For X = 0 To 79
                    Display(X, L) = Display(X, L + 1)
                Next
            Next
            RedrawDisplay()
            StatusString = ""
        End If
        If StatusString = "][L" Then
            ' insert line at cursor; rows below it move down and row 40 drops off the screen
            For L = 39 To CursY Step -1
                For X = 0 To 79
                    Display(X, L + 1) = Display(X, L)
                Next
            Next
            For X = 0 To 79
                Display(X, CursY) = " "
            Next
            RedrawDisplay()
            StatusString = ""
        End If
        If StatusString = "][2J" Then 'Clear all screen
            For L = 0 To 41
                For X = 0 To 79
                    Display(X, L) = " "
                Next
            Next
            CursX = 0
            CursY = 0
            RedrawDisplay()
            StatusString = ""
        End If
        If StatusString = "];" Or StatusString = "]*" Then 'Clear screen
            For L = 0 To 41
                For X = 0 To 79
                    Display(X, L) = " "
                Next
            Next
            CursX = 0
            CursY = 0
            RedrawDisplay()
            StatusString = ""
        End If
        ' ESC = followed by two characters, each the row or column plus 32. "%" (37) and "(" (40)
        ' put the cursor at row 5, column 8.
        If Len(StatusString) = 4 And Microsoft.VisualBasic.Left(StatusString, 2) = "]=" Then
            ' Position Cursor
            CursY = Math.Min(Asc(Mid(StatusString, 3, 1)) - 32, 40)
            CursX = Asc(Mid(StatusString, 4, 1)) - 32
            'REFRESH THE DISPLAY
            RedrawDisplay()
            StatusString = ""
        End If
        If Len(StatusString) > 2 And Microsoft.VisualBasic.Left(StatusString, 1) = "]" And Mid$(StatusString, 3, 1) <> "[" Then
            If StatusString = "].0" Then
                StatusString = ""
            End If
            If StatusString = "].1" Then
                StatusString = ""
            End If
        End If
        'Detect commands here. 
        If StatusString <> "" And Mid$(StatusString, 2, 1) = "{" And Microsoft.VisualBasic.Right(StatusString, 1) = "}" Then
            StatusString = UCase(StatusString)
            If Mid$(StatusString, 2, 5) = "{DIR}" Then
                SendDIRXmodem("*.*")
            End If
            ' "]{DIR}" is six characters, so this branch only acts when a pattern follows "{DIR ".
            If Mid$(StatusString, 2, 4) = "{DIR" And Len(StatusString) > 7 Then
                Temp = Mid$(StatusString, 7)
                Temp = Microsoft.VisualBasic.Left(Temp, Len(Temp) - 1)
                SendDIRXmodem(Temp)
            End If
            If Mid$(StatusString, 2, 4) = "{PIP" Then
                Pip(StatusString)
            End If
            If Mid$(StatusString, 2, 4) = "{ERA" Then
                Era(StatusString)
            End If
            If Mid$(StatusString, 2, 5) = "{STAT" Then
                Stat()
            End If
            StatusString = ""
            ' Every recognised command clears StatusString and ends the call.
            Exit Sub
        End If
    End Sub
    Sub Scroll()
        CursX = 0 'This is really a partial carriage return (CR - Cursor Return) and Line Feed (LF - Down one line, scroll of necessary)
        If CursY < 40 Then
            CursY = CursY + 1    ' We were deviating from tera term
        Else
            For A = 0 To 79
                Display(A, 41) = " "  'get rid of blinking cursor
            Next
            For L = 1 To 41
                For X = 0 To 79
                    Display(X, L - 1) = Display(X, L)
                Next
            Next
            CursY = 40
        End If
    End Sub
    Sub SendDIRXmodem(ByRef Extension As String)
        Dim FileSlot As Integer
        Dim files() As IO.FileInfo
        Dim dir As IO.DirectoryInfo
        Dim Ext As String
        Dim FileData As IO.FileInfo
        Dim FileName As String
        Dim FileSize As String
        Dim DataOut As String
        Dim FileOut As String
        FileSize = ""
        dir = New IO.DirectoryInfo("C:\EVNEREX")
        files = dir.GetFiles(Extension)
        ' Now we write to a file lets go
        FileOpen(1, "C:\EVNEREX\ToEVNEREX.txt", OpenMode.Output)
        FileOut = "P: "
        For Each FileData In files
            FileSize = Math.Round(FileData.Length / 1024).ToString()
            FileName = FileData.Name
            FileName = UCase(FileName)
            Ext = Microsoft.VisualBasic.Right(FileName, 3)
            ' Assumes a dot and a three-letter extension. "pip.com" becomes "PIP      " plus
            ' "COM", giving "PIP      COM". A name under four characters leaves no stem.
            DataOut = Microsoft.VisualBasic.Left(FileName, Math.Max(Len(FileName) - 4, 0))
            DataOut = DataOut + "         "
            DataOut = Microsoft.VisualBasic.Left(DataOut, 9)
            FileOut = FileOut + DataOut + Ext
            ' Four names per line, with " : " after each of the first three.
            If FileSlot < 3 Then
                FileOut = FileOut + " : "
            End If
            FileSlot = FileSlot + 1
            If FileSlot = 4 Then
                PrintLine(1, FileOut)
                FileSlot = 0
                FileOut = "P: "
            End If
        Next FileData
        ' Strips the trailing " : " of a partial line. After a full group of four, or with no
        ' files, FileOut is just "P: " and an empty line is written. FileOut always holds at least
        ' three characters here.
        FileOut = Microsoft.VisualBasic.Left(FileOut, Len(FileOut) - 3)
        PrintLine(1, FileOut)
        FileClose(1)
        Sleep(500)
        ClearInputBuffer()
        XModemSend("C:\EVNEREX\ToEVNEREX.txt", False)
        Sleep(200)
        ClearInputBuffer()
        StringToPacket("P" + Chr(13) + Chr(10))
    End Sub
    Sub Pip(ByRef Lineoftext As String)
        Dim FileName As String
        Dim SourceDevice As String
        Dim FileNext As IO.FileInfo
        Dim dir As IO.DirectoryInfo
        Dim NextDrive As Integer
        Dim CommandText As String
        FileName = ""
        dir = New IO.DirectoryInfo("C:\EVNEREX")
        ' For "]{PIP B:=A:*.PRN}" this leaves "PIP B:=A:*.PRN". That gives DestDevice "B:", "=" at
        ' position 7, SourceDevice "A:" and FileName "*.PRN".
        CommandText = Mid(Lineoftext, 3)    'Remove ]{                       'line     is now like:  PIP B:=A:*.PRN}
        CommandText = Microsoft.VisualBasic.Left(CommandText, Len(CommandText) - 1)   'Remove the } at the end
        Dim DestDevice As String = Mid(CommandText, 5, 2) 'get destination drive
        NextDrive = InStr(CommandText, "=")
        FileName = Mid(CommandText, NextDrive + 3)   'get file name
        SourceDevice = Mid(CommandText, NextDrive + 1, 2)
        Sleep(500)
        ' P: is the PC folder, so files are sent to the remote. A leading * sends every match.
        If SourceDevice = "P:" Then
            If Microsoft.VisualBasic.Left(FileName, 1) = "*" Then
                For Each FileNext In dir.GetFiles(FileName)
                    Lineoftext = FileNext.Name
                    Lineoftext = UCase(Lineoftext)
                    FileName = "C:\EVNEREX\" + Lineoftext
                    XModemSend(FileName, False)
                    ClearInputBuffer()
                Next
                Sleep(200)
                StringToPacket("P" + Chr(13) + Chr(10))
            Else
                ' A named file is used only if it resolves inside C:\EVNEREX.
                If PathInBaseFolder(FileName) Then
                    FileName = "C:\EVNEREX\" + FileName
                    XModemSend(FileName, False)
                End If
                Sleep(200)
                ClearInputBuffer()
                StringToPacket("P" + Chr(13) + Chr(10))
            End If
        End If
        ' A: receives a file from the remote into the folder. Wildcard names are not received.
        If SourceDevice = "A:" Then
            If Microsoft.VisualBasic.Left(FileName, 1) = "*" Then
            Else
                If PathInBaseFolder(FileName) Then
                    FileName = "C:\EVNEREX\" + FileName
                    XModemReceive(FileName, False)
                End If
                Sleep(200)
                ClearInputBuffer()
                StringToPacket("P" + Chr(13) + Chr(10))
            End If
        End If
    End Sub
    Sub Era(ByRef Lineoftext As String)
        Dim FileName As String
        ' "]{ERA PIP.COM}" reduces to "PIP.COM". Wildcard names are never deleted.
        FileName = Mid(Lineoftext, 3)    'Remove ]{                       'line     is now like:  ERA PIP.COM}
        FileName = Microsoft.VisualBasic.Left(FileName, Len(FileName) - 1)   'Remove the } at the end            
        FileName = Mid(FileName, 5)   'get file name
        If Microsoft.VisualBasic.Left(FileName, 1) <> "*" AndAlso PathInBaseFolder(FileName) Then
            Kill("C:\EVNEREX\" + FileName)
        End If
        Sleep(200)
        ClearInputBuffer()
        StringToPacket("P" + Chr(13) + Chr(10))
    End Sub
    Private Function PathInBaseFolder(ByVal FileName As String) As Boolean
        ' A backslash separates folders on every system here, and a drive letter roots a name.
        FileName = FileName.Replace("\"c, IO.Path.DirectorySeparatorChar)
        If FileName Like "?:*" Then Return False
        Dim BaseDir As String = IO.Path.GetFullPath("C:\EVNEREX\".Replace("\"c, IO.Path.DirectorySeparatorChar))
        Dim FullName As String = IO.Path.GetFullPath(IO.Path.Combine(BaseDir, FileName))
        ' The full path must lie strictly under C:\EVNEREX. "..\x", a rooted name and the folder
        ' itself all return False.
        Return FullName.Length > BaseDir.Length AndAlso FullName.StartsWith(BaseDir, StringComparison.OrdinalIgnoreCase)
    End Function
    Sub Stat()
        Dim FileName As String
        ' Writes a line like "P: R/W  Space: 5120MB". GetFreeSpace throws if C:\ cannot be read.
        FileName = "P: R/W" & "  Space: " & GetFreeSpace("C:\") & "MB"
        'Now write to file
        FileOpen(1, "C:\EVNEREX\ToEVNEREX.txt", OpenMode.Output)
        PrintLine(1, FileName)
        FileClose(1)
        Sleep(500)
        ClearInputBuffer()
        XModemSend("C:\EVNEREX\ToEVNEREX.txt", False)
        Sleep(200)
        ClearInputBuffer()
        StringToPacket("STAT" + Chr(13) + Chr(10))
        StringToPacket("P" + Chr(13) + Chr(10))
    End Sub
    Sub RedrawDisplay()
        'Former Send Display to text writen here
        Dim CursorWrite As Integer
        Dim Outstring As String
        Dim X, Y As Integer
        ' Redrawing is False while the text is rebuilt and the caret placed.
        Redrawing = False
        For Y = 0 To 40
            For X = 0 To 79
                Outstring = Outstring + Display(X, Y)
            Next X
            Outstring = Outstring + vbCrLf
        Next Y
        'Because unmodified textbox in winforms runs S-L-O-W we put straight into variable and update all at once
        ' A selection left in place (as when copying) would outlive the text it covered.
        TextBox3.SelectionLength = 0
        TextBox3.Text = Outstring
        ' Each row is 80 cells plus vbCrLf, so a row takes 82 characters of text. Row 2, column 5
        ' lands at 2*82+5 = 169.
        CursorWrite = (CursY * 82) + CursX
        TextBox3.SelectionStart = CursorWrite
        Redrawing = True
        OldCursorPos = CursorWrite
        ' Lets the text box repaint before control returns.
        Application.DoEvents()
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        'this removes the need for the need for the keyreleased event and a select textbox area as this return gets trapped within the textbox display.
        'Adds an extra line. 
        Dim KeyText As String
        KeyText = e.KeyChar.ToString
        ' OutPacket must hold at least one byte, since only element 0 is sent.
        OutPacket(0) = Asc(KeyText)
        If TypematicSlow = True Then
            StoreKeyPress(KeyText)
        ElseIf SerialPortFound = True Then
            SerialPort.Write(OutPacket, 0, 1)
        End If
    End Sub
    ''' <summary>
    ''' Keys are held until CR, then the backlog and a CR go out one byte at a time. An empty string
    ''' flushes the backlog without adding a CR.
    ''' </summary>
    Sub StoreKeyPress(ByRef SingleCharacter As String)
        Static BufferedKeyPress As String
        Dim chrasc As Integer

        'null character, just send the backlog
        If SingleCharacter = "" Then
            If BufferedKeyPress <> "" Then
                For x = 1 To Len(BufferedKeyPress)
                    OutPacket(0) = Asc(Mid(BufferedKeyPress, x, 1))
                    If SerialPortFound = True Then
                        SerialPort.Write(OutPacket, 0, 1)
                    End If
                Next
            End If
            BufferedKeyPress = ""
            Exit Sub
        End If

        KeyCounter = 0
        chrasc = Asc(SingleCharacter)
        'Send the backlog and empty it out
        If chrasc = 13 Then
            For x = 1 To Len(BufferedKeyPress)
                OutPacket(0) = Asc(Mid(BufferedKeyPress, x, 1))
                If SerialPortFound = True Then
                    SerialPort.Write(OutPacket, 0, 1)
                End If
            Next
            BufferedKeyPress = ""
            OutPacket(0) = 13   'This needed to be writen to a packet before it can be called, also note the packet size.
            If SerialPortFound = True Then
                SerialPort.Write(OutPacket, 0, 1)
            End If
        Else
            BufferedKeyPress = BufferedKeyPress + SingleCharacter
        End If

    End Sub

    Function GetFreeSpace(ByVal Drive As String) As Long
        Dim intB As Long
        Dim lDT As Long
        Dim lTB As Long
        Dim lFB As Long

        ' A nonzero return means the call succeeded. The total free bytes are reported, not the
        ' caller's quota.
        intB = GetDiskFreeSpaceEx(Drive, lDT, lTB, lFB)     'Call again
        If (intB > 0) Then                          'Found disk and received info
            GetFreeSpace = BytesToMegabytes(lFB)    'Return value
        Else                    'Something is wrong; probably invalid or no disk
            Throw New Exception("Invalid or unreadable drive")
        End If
    End Function
    Private Function BytesToMegabytes(ByVal Bytes As Long) As Long
        ' Return the byte value rounded to megabytes
        Dim intMB As Double
        ' 5,368,709,120 bytes give 5120.00, which is returned as 5120.
        intMB = (Bytes / 1024) / 1024
        Return CLng(Format(intMB, "###,###,##0.00"))
    End Function
    Private Sub OnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnToolStripMenuItem.Click
        CaptureFlag = True
        MsgBox("File captured in c:\evnerex\capture.txt (rename as .bin to view hidden characters)")
    End Sub

    Private Sub OffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OffToolStripMenuItem.Click
        CaptureFlag = False
    End Sub
    Public Sub CaptureText(ByRef lineoftext As String)
        Dim newchar As String
        ' File number 2 keeps the capture file apart from number 1, which is used for
        ' ToEVNEREX.txt. The file is opened and closed on each call, so every piece is appended.
        FileOpen(2, "c:\evnerex\capture.txt", OpenMode.Append)
        For i = 1 To Len(lineoftext)
            newchar = Mid(lineoftext, i, 1)
            Print(2, newchar)
        Next
        FileClose(2)
    End Sub
    Public Sub SendBaudFiles()
        XModemFSend("C:\EVNEREX\50.COM", True)
        XModemFSend("C:\EVNEREX\300.COM", True)
        XModemFSend("C:\EVNEREX\1200.COM", True)
        XModemFSend("C:\EVNEREX\9600.COM", True)
        XModemFSend("C:\EVNEREX\19200.COM", True)
        XModemFSend("C:\EVNEREX\38400.COM", True)
        XModemFSend("C:\EVNEREX\115200.COM", True)
    End Sub

    Private Sub BufferAndSendfor1200ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SerialPortFound = True Then
            SerialPort.BaudRate = "1200"
            TypematicSlow = True
        End If
    End Sub

    Private Sub BufferAndSendOFFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TypematicSlow = False
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        ' The speed request is sent before the local rate changes. CR LF follows at the new rate
        ' after a pause.
        StringToPacket("1200" + Chr(13) + Chr(10))
        If SerialPortFound = True Then
            SerialPort.BaudRate = "1200"
        End If
        Sleep(300)
        StringToPacket(Chr(13) + Chr(10))
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        TypematicSlow = False
        StringToPacket("4800" + Chr(13) + Chr(10))
        If SerialPortFound = True Then
            SerialPort.BaudRate = "4800"
        End If
        Sleep(300)
        StringToPacket(Chr(13) + Chr(10))
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        TypematicSlow = False
        StringToPacket("9600" + Chr(13) + Chr(10))
        If SerialPortFound = True Then
            SerialPort.BaudRate = "9600"
        End If
        Sleep(300)
        StringToPacket(Chr(13) + Chr(10))
    End Sub

    Private Sub Radio1200AndONToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio1200AndONToolStripMenuItem.Click
        EchoOff1200()
    End Sub
    Sub EchoOff1200()
        ' Unlike the other speed items, this waits before switching the port. It ends with keys
        ' buffered until CR (TypematicSlow).
        StringToPacket("1200" + Chr(13))
        Sleep(300)
        If SerialPortFound = True Then
            SerialPort.BaudRate = "1200"
        End If
        StringToPacket(Chr(13))
        EchoOn = False                 'Turn  echo off....
        StringToPacket("EchoOff" + Chr(13))
        TypematicSlow = True
        TextBox3.Focus()
    End Sub

    Private Sub AndOFFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AndOFFToolStripMenuItem.Click
        StringToPacket("38400" + Chr(13) + Chr(10))
        If SerialPortFound = True Then
            SerialPort.BaudRate = "38400"
        End If
        Sleep(300)
        StringToPacket(Chr(13) + Chr(10))
        TypematicSlow = False
        TextBox3.Focus()
    End Sub

    Private Sub AssemblyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssemblyToolStripMenuItem.Click
        XModemFSend("C:\EVNEREX\L80.COM", True)
        XModemFSend("C:\EVNEREX\M80.COM", True)
        XModemFSend("C:\EVNEREX\ZASM.SUB", True)
        XModemFSend("C:\EVNEREX\ASSMBLYM.TXT", True)
    End Sub

    Private Sub AssemblyASMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssemblyASMToolStripMenuItem.Click
        XModemFSend("C:\EVNEREX\ASM.COM", True)
        XModemFSend("C:\EVNEREX\LOAD.COM", True)
        XModemFSend("C:\EVNEREX\ASM.SUB", True)
        XModemFSend("C:\EVNEREX\ASSEMBLY.TXT", True)
    End Sub
    Private Sub SBASICToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SBASICToolStripMenuItem.Click
        Sbasic()
    End Sub
    Sub Sbasic()
        XModemFSend("C:\EVNEREX\SBASIC.COM", True)
        XModemFSend("C:\EVNEREX\OVERLAYB.COM", True)
        XModemFSend("C:\EVNEREX\BASICLIB.REL", True)
        XModemFSend("C:\EVNEREX\USERLIB.REL", True)
    End Sub

    Private Sub CompileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CompileEVNEREX()
    End Sub
End Class
