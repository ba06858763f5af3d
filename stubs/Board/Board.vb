' Stand-in for the EVNEREX board (a device): its CP/M console on the far end of the serial line's
' pseudo-terminal, and the same console on TCP 127.0.0.1 (the Lantronix device server), one client
' at a time. Drives A: and B: are folders, so what arrived can be looked at.
' Usage: Board DEVICE DRIVES-FOLDER [TCP-PORT]

Module Board

    Public DrivesFolder As String

    Sub Main(ByVal Args() As String)
        DrivesFolder = Path.GetFullPath(Args(1))
        Directory.CreateDirectory(Path.Combine(DrivesFolder, "A"))
        Directory.CreateDirectory(Path.Combine(DrivesFolder, "B"))
        If Args.Length > 2 Then
            Dim Listener As New TcpListener(IPAddress.Loopback, CInt(Args(2)))
            Listener.Start()
            Dim Server As New Thread(Sub()
                                         Do
                                             Using Client As TcpClient = Listener.AcceptTcpClient()
                                                 Dim Console As New CpmConsole(Client.GetStream(), Client.GetStream())
                                                 Console.Run(False)
                                             End Using
                                         Loop
                                     End Sub)
            Server.IsBackground = True
            Server.Start()
        End If
        Do
            ' The PC end may close and open the line again; the console starts afresh each time.
            ' Reading and writing go through streams of their own: one FileStream used from two
            ' threads writes its buffered bytes twice.
            Using Line As New FileStream(Args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1), Output As New FileStream(Args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
                Dim Console As New CpmConsole(Line, Output)
                Console.Run(True)
            End Using
            Thread.Sleep(200)
        Loop
    End Sub

End Module

''' <summary>The CP/M console: echo, the prompt, the built-in commands, XMODEM both ways, and the
''' lines of the P: drive programs handed to the PC.</summary>
Public Class CpmConsole

    Private Const SOH As Integer = 1, EOT As Integer = 4, ACK As Integer = 6, NAK As Integer = 21, CAN As Integer = 24
    Private ReadOnly Link As Stream, Output As Stream
    Private ReadOnly Received As New BlockingCollection(Of Integer)
    Private Echo As Boolean = True
    Private Drive As String = "A"

    Public Sub New(ByVal Link As Stream, ByVal Output As Stream)
        Me.Link = Link
        Me.Output = Output
        Dim Reader As New Thread(AddressOf ReadLink)
        Reader.IsBackground = True
        Reader.Start()
    End Sub

    Private Sub ReadLink()
        Dim Data(4095) As Byte
        Try
            Do
                Dim Count As Integer = Link.Read(Data, 0, Data.Length)
                If Count = 0 Then Exit Do
                For i As Integer = 0 To Count - 1
                    Received.Add(Data(i))
                Next
            Loop
        Catch ex As Exception
        End Try
        Received.CompleteAdding()
    End Sub

    ''' <summary>The next byte, -1 after Milliseconds of silence, -2 once the line is closed.</summary>
    Private Function Take(ByVal Milliseconds As Integer) As Integer
        Dim Value As Integer
        Try
            If Received.TryTake(Value, Milliseconds) Then Return Value
        Catch ex As InvalidOperationException
        End Try
        Return If(Received.IsCompleted, -2, -1)
    End Function

    Private Sub Send(ByVal Text As String)
        Dim Data() As Byte = Encoding.GetEncoding(28591).GetBytes(Text)
        Send(Data)
    End Sub

    Private Sub Send(ByVal Data() As Byte)
        Output.Write(Data, 0, Data.Length)
        Output.Flush()
    End Sub

    ''' <summary>Answers the line until it closes; on a TCP connection, as through a device
    ''' server, nothing is said before the first command.</summary>
    Public Sub Run(ByVal Greeting As Boolean)
        Dim Typed As New StringBuilder
        Dim Previous As Integer
        If Greeting Then Send(vbCrLf & Drive & ">")
        Do
            Dim Value As Integer = Take(Timeout.Infinite)
            Select Case Value
                Case -2
                    Return
                Case 13, 10
                    ' CR or LF ends a line; the LF of a CR LF is part of the same end.
                    If Value = 10 AndAlso Previous = 13 Then Continue Do
                    If Echo Then Send(vbCrLf)
                    Dim Prompt As Boolean = True
                    Try
                        Prompt = Command(Typed.ToString().Trim())
                    Catch ex As IOException
                        ' A missing source, or a name taken, as CP/M reports them.
                        Send(If(TypeOf ex Is FileNotFoundException OrElse TypeOf ex Is DirectoryNotFoundException, "NO FILE", "FILE EXISTS"))
                    End Try
                    If Prompt Then Send(vbCrLf & Drive & ">")
                    Typed.Clear()
                Case 8, 127
                    If Typed.Length > 0 Then
                        Typed.Length -= 1
                        If Echo Then Send(Chr(8) & " " & Chr(8))
                    End If
                Case 32 To 126
                    Typed.Append(ChrW(Value))
                    If Echo Then Send(New Byte() {CByte(Value)})
            End Select
            Previous = Value
        Loop
    End Sub

    ''' <summary>Runs one command line; False when no prompt is to follow.</summary>
    Private Function Command(ByVal Line As String) As Boolean
        If Line.StartsWith("{") AndAlso Line.EndsWith("}") Then
            ' What the board's P: drive programs do: the request goes to the PC, which then
            ' answers with commands of its own.
            Send(Chr(27) & Line)
            Return False
        End If
        Dim Words() As String = Line.ToUpperInvariant().Split(New Char() {" "c}, 3, StringSplitOptions.RemoveEmptyEntries)
        If Words.Length = 0 Then Return True
        Dim Argument As String = If(Words.Length > 1, Words(1), "")
        Select Case Words(0)
            Case "A:", "B:"
                Drive = Words(0).Substring(0, 1)
            Case "DIR"
                Directory()
            Case "ERA"
                For Each Found As String In Matching(Argument)
                    File.Delete(Found)
                Next
            Case "REN"
                Dim Names() As String = Argument.Split("="c)
                File.Move(DriveFile(Names(1)), DriveFile(Names(0)))
            Case "PIP"
                Dim Names() As String = Argument.Split("="c)
                Dim Target As String = If(Names(0).EndsWith(":"), Names(0) & Path.GetFileName(DriveFile(Names(1))), Names(0))
                File.Copy(DriveFile(Names(1)), DriveFile(Target), True)
            Case "TYPE"
                ' The file's bytes as they are, screen codes and all, up to the first Ctrl-Z.
                Dim Data() As Byte = File.ReadAllBytes(DriveFile(Argument))
                Dim Length As Integer = Array.IndexOf(Data, CByte(26))
                Send(Data.Take(If(Length < 0, Data.Length, Length)).ToArray())
            Case "FORMAT"
                For Each Found As String In IO.Directory.GetFiles(DriveFolder(Drive))
                    File.Delete(Found)
                Next
            Case "ECHOOFF"
                Echo = False
            Case "ECHOON"
                Echo = True
            Case "XMODEM", "XMODEMF", "XMODEMP"
                Dim Name As String = If(Words.Length > 2, Words(2), "")
                If Argument = "R" Then
                    XmodemReceive(DriveFile(Name))
                ElseIf Argument = "S" AndAlso Words(0) = "XMODEM" Then
                    XmodemSend(DriveFile(Name))
                Else
                    Send(Line.ToUpperInvariant() & "?")
                End If
            Case Else
                Send(Line.ToUpperInvariant() & "?")
        End Select
        Return True
    End Function

    Private Function DriveFolder(ByVal Letter As String) As String
        Return Path.Combine(DrivesFolder, Letter)
    End Function

    ''' <summary>A drive file: "NAME.EXT" on the current drive or "B:NAME.EXT".</summary>
    Private Function DriveFile(ByVal Name As String) As String
        Dim Letter As String = Drive
        If Name.Length > 1 AndAlso Name(1) = ":"c Then
            Letter = Name.Substring(0, 1)
            Name = Name.Substring(2)
        End If
        Return Path.Combine(DriveFolder(Letter), Name)
    End Function

    Private Function Matching(ByVal Pattern As String) As String()
        Dim Target As String = DriveFile(Pattern)
        Return IO.Directory.GetFiles(Path.GetDirectoryName(Target), Path.GetFileName(Target))
    End Function

    Private Sub Directory()
        Dim Names = IO.Directory.GetFiles(DriveFolder(Drive)).Select(Function(F) Path.GetFileName(F)).OrderBy(Function(F) F).ToList()
        If Names.Count = 0 Then
            Send("NO FILE")
            Return
        End If
        For First As Integer = 0 To Names.Count - 1 Step 4
            Dim Entries = Names.Skip(First).Take(4).Select(Function(N) Path.GetFileNameWithoutExtension(N).PadRight(8) & " " & Path.GetExtension(N).TrimStart("."c))
            Send(If(First > 0, vbCrLf, "") & Drive & ": " & String.Join(" : ", Entries))
        Next
    End Sub

    ''' <summary>XMODEM checksum receive: NAK until the first block, ACK a good block, NAK a bad one,
    ''' ACK the EOT; CAN ends it with nothing saved.</summary>
    Private Sub XmodemReceive(ByVal Target As String)
        Dim Data As New MemoryStream
        Dim Expected As Integer = 1
        Dim Started As Boolean = False
        Dim Silences As Integer = 0
        Do
            Dim Value As Integer = Take(If(Started, 10000, 1000))
            Select Case Value
                Case -2
                    Return
                Case -1
                    Silences += 1
                    If Silences > 30 Then Return
                    Send(New Byte() {NAK})
                Case SOH
                    Started = True
                    Dim Block(130) As Byte
                    Dim Complete As Boolean = True
                    For i As Integer = 0 To 130
                        Dim Part As Integer = Take(1000)
                        If Part < 0 Then Complete = False : Exit For
                        Block(i) = CByte(Part)
                    Next
                    Dim Sum As Integer = 0
                    For i As Integer = 2 To 129
                        Sum += Block(i)
                    Next
                    If Not Complete OrElse Block(0) + Block(1) <> 255 OrElse (Sum And 255) <> Block(130) Then
                        Send(New Byte() {NAK})
                    ElseIf Block(0) = Expected Then
                        Data.Write(Block, 2, 128)
                        Expected = (Expected + 1) And 255
                        Send(New Byte() {ACK})
                    ElseIf Block(0) = ((Expected + 255) And 255) Then
                        ' The last block again, its ACK was lost.
                        Send(New Byte() {ACK})
                    Else
                        Send(New Byte() {NAK})
                    End If
                Case EOT
                    Send(New Byte() {ACK})
                    File.WriteAllBytes(Target, Data.ToArray())
                    Return
                Case CAN
                    Return
            End Select
        Loop
    End Sub

    ''' <summary>XMODEM checksum send: waits for NAK, 128-byte blocks padded with Ctrl-Z, each
    ''' resent on NAK, then EOT.</summary>
    Private Sub XmodemSend(ByVal Source As String)
        If Not File.Exists(Source) Then
            Send("NO FILE")
            Return
        End If
        Dim Data() As Byte = File.ReadAllBytes(Source)
        Do
            Dim Value As Integer = Take(60000)
            If Value = NAK Then Exit Do
            If Value < 0 OrElse Value = CAN Then Return
        Loop
        Dim Blocks As Integer = Math.Max(1, (Data.Length + 127) \ 128)
        For Number As Integer = 1 To Blocks
            Dim Block(131) As Byte
            Block(0) = SOH
            Block(1) = CByte(Number And 255)
            Block(2) = CByte(255 - (Number And 255))
            Dim Sum As Integer = 0
            For i As Integer = 0 To 127
                Dim Offset As Integer = (Number - 1) * 128 + i
                Block(3 + i) = If(Offset < Data.Length, Data(Offset), CByte(26))
                Sum += Block(3 + i)
            Next
            Block(131) = CByte(Sum And 255)
            For Attempt As Integer = 1 To 10
                Send(Block)
                Dim Reply As Integer = Take(10000)
                If Reply = ACK Then Exit For
                If Reply = CAN OrElse Reply = -2 OrElse Attempt = 10 Then Return
            Next
        Next
        For Attempt As Integer = 1 To 3
            Send(New Byte() {EOT})
            If Take(5000) = ACK Then Exit For
        Next
    End Sub

End Class
