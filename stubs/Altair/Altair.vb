' Stand-in for the AltairZ80 (SIMH) emulator with CP/M, SBASIC and BDS C, a host program whose
' disk images cannot be had here. It runs the command file named by its argument in its working
' folder, and a CP/M-like console on stdin/stdout or, after "set console telnet=N", on TCP
' 127.0.0.1:N. Drives live in memory; R and W move files between them and the working folder.
' SBASIC, CC and CLINK do not compile: their output holds their input's bytes.
' Usage: altairZ80 COMMAND-FILE

Module Altair

    Private TelnetPort As Integer
    Private ReadOnly SioLines As New Queue(Of String)
    Private PunchFile As String
    Private Halted As Boolean
    Private ReadOnly Drives As New Dictionary(Of String, Dictionary(Of String, Byte()))
    Private Drive As String = "A"
    Private Output As Stream

    Sub Main(ByVal Args() As String)
        For Each Line As String In File.ReadAllLines(Args(0))
            Dim Words() As String = Line.Trim().Split(New Char() {" "c}, 3, StringSplitOptions.RemoveEmptyEntries)
            If Words.Length = 0 Then Continue For
            Dim Verb As String = Words(0).ToLowerInvariant()
            Dim Unit As String = If(Words.Length > 1, Words(1).ToLowerInvariant(), "")
            If Verb = "set" AndAlso Unit.StartsWith("console") AndAlso Line.Contains("telnet=") Then
                TelnetPort = CInt(Line.Substring(Line.IndexOf("telnet=") + 7).Trim())
            ElseIf (Verb = "attach" OrElse Verb = "att") AndAlso Unit = "sio" Then
                For Each Typed As String In File.ReadAllLines(Words(2))
                    SioLines.Enqueue(Typed)
                Next
            ElseIf (Verb = "attach" OrElse Verb = "att") AndAlso Unit = "ptp" Then
                PunchFile = Path.GetFullPath(Words(2))
            ElseIf Verb = "echo" Then
                System.Console.WriteLine(Line.Trim().Substring(4).Trim())
            ElseIf Verb = "boot" OrElse Verb = "go" Then
                RunConsole()
            ElseIf Verb = "bye" Then
                Exit For
            Else
                System.Console.WriteLine(Line.Trim())
            End If
            If Halted Then Exit For
        Next
    End Sub

    ''' <summary>Runs the console until HALT, or the end of input on stdin; on telnet, one client
    ''' after another.</summary>
    Private Sub RunConsole()
        If TelnetPort = 0 Then
            Output = System.Console.OpenStandardOutput()
            Session(System.Console.OpenStandardInput(), System.Console.IsInputRedirected)
            Return
        End If
        Dim Listener As New TcpListener(IPAddress.Loopback, TelnetPort)
        Listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        Listener.Start()
        Do Until Halted
            Using Client As TcpClient = Listener.AcceptTcpClient()
                Output = Client.GetStream()
                Session(Client.GetStream(), True)
            End Using
        Loop
        Listener.Stop()
    End Sub

    Private Sub Send(ByVal Text As String)
        Dim Data() As Byte = Encoding.GetEncoding(28591).GetBytes(Text)
        Output.Write(Data, 0, Data.Length)
        Output.Flush()
    End Sub

    ''' <summary>One console session: lines from the attached sio file first, then from Input.</summary>
    Private Sub Session(ByVal Input As Stream, ByVal Echo As Boolean)
        Dim Typed As New StringBuilder
        Send(vbCrLf & Drive & ">")
        Do Until Halted
            Dim Value As Integer
            If SioLines.Count > 0 Then
                Dim Line As String = SioLines.Dequeue()
                Send(Line & vbCrLf)
                Command(Line.Trim())
                Continue Do
            End If
            Try
                Value = Input.ReadByte()
            Catch ex As IOException
                Value = -1
            End Try
            Select Case Value
                Case -1
                    Return
                Case 5
                    Halted = True
                Case 13
                    If Echo Then Send(vbCrLf)
                    Command(Typed.ToString().Trim())
                    Typed.Clear()
                Case 8, 127
                    If Typed.Length > 0 Then Typed.Length -= 1
                Case 32 To 126
                    Typed.Append(ChrW(Value))
                    If Echo Then Send(ChrW(Value).ToString())
            End Select
        Loop
    End Sub

    Private Function Files() As Dictionary(Of String, Byte())
        If Not Drives.ContainsKey(Drive) Then Drives(Drive) = New Dictionary(Of String, Byte())
        Return Drives(Drive)
    End Function

    ''' <summary>Runs one command line and prompts again, unless it halted the run.</summary>
    Private Sub Command(ByVal Line As String)
        Dim Words() As String = Line.ToUpperInvariant().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim Name As String = If(Words.Length > 1, Words(1), "")
        If Words.Length = 0 Then
        ElseIf Words(0).Length = 2 AndAlso Words(0).EndsWith(":") Then
            Drive = Words(0).Substring(0, 1)
        ElseIf Words(0) = "R" Then
            Dim Source As String = Directory.GetFiles(".").FirstOrDefault(Function(F) String.Equals(Path.GetFileName(F), Name, StringComparison.OrdinalIgnoreCase))
            If Source Is Nothing Then Send("FILE NOT FOUND: " & Name & vbCrLf) Else Files()(Name) = File.ReadAllBytes(Source)
        ElseIf Words(0) = "W" Then
            If Files().ContainsKey(Name) Then File.WriteAllBytes(Name, Files()(Name)) Else Send("NO FILE: " & Name & vbCrLf)
        ElseIf Words(0) = "ERA" Then
            For Each Found As String In Files().Keys.Where(Function(K) K Like Name).ToList()
                Files().Remove(Found)
            Next
        ElseIf Words(0) = "DIR" Then
            Send(If(Files().Count = 0, "NO FILE", Drive & ": " & String.Join(" : ", Files().Keys.OrderBy(Function(K) K))) & vbCrLf)
        ElseIf Words(0) = "SBASIC" Then
            Translate(Name, ".BAS", ".COM")
        ElseIf Words(0) = "CC" Then
            Translate(Name, ".C", ".CRL")
        ElseIf Words(0) = "CLINK" Then
            Translate(Name, ".CRL", ".COM")
        ElseIf Words(0) = "SUBMIT" AndAlso Files().ContainsKey(Name & ".SUB") Then
            ' Each submitted line is shown after the prompt of the one before, as if typed.
            Send(Drive & ">")
            For Each Submitted As String In Encoding.ASCII.GetString(Files()(Name & ".SUB")).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Send(Submitted.Trim() & vbCrLf)
                Command(Submitted.Trim())
                If Halted Then Return
            Next
            Return
        ElseIf Words(0) = "PUNCH" Then
            File.AppendAllText(PunchFile, If(Words.Length > 1, Line.Substring(6).Trim(), "A") & vbCrLf)
        ElseIf Words(0) = "HALT" Then
            Halted = True
            Return
        ElseIf Files().ContainsKey(Words(0) & ".COM") Then
            Send(Words(0) & ".COM ran" & vbCrLf)
        Else
            Send(Words(0) & "?" & vbCrLf)
        End If
        Send(vbCrLf & Drive & ">")
    End Sub

    ''' <summary>A compile or link step: the output is the input's bytes under the new extension.</summary>
    Private Sub Translate(ByVal Name As String, ByVal FromExtension As String, ByVal ToExtension As String)
        If Files().ContainsKey(Name & FromExtension) Then
            Files()(Name & ToExtension) = Files()(Name & FromExtension)
            Send(Name & ToExtension & " written" & vbCrLf)
        Else
            Send("Can't open " & Name & FromExtension & vbCrLf)
        End If
    End Sub

End Module
