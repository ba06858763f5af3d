' Stand-in for the w3sockets COM library (Socket.TCP / Socket.TCPClass), which cannot be had
' here. Only the members the workbench calls are written, and they do the real work over TCP.

Namespace Socket

    Public Interface TCP
        Property Host As String
        Property TimeOut As Integer
        Property DoTelnetEmulation As Boolean
        Property TelnetEmulation As String
        ReadOnly Property Buffer As String
        ReadOnly Property BytesInBuffer As Integer
        Sub Open()
        Sub SendText(ByVal Text As String)
        Sub WaitFor(ByVal Text As String)
        Function GetLine() As String
        Sub Wait()
        Sub Close()
    End Interface

    Public Class TCPClass
        Implements TCP

        Private Const IAC As Byte = 255
        Private Client As TcpClient
        Private Stream As NetworkStream
        Private Pending As New StringBuilder
        Private LastRead As String = ""
        ' Telnet parser state between reads: 0 data, 1 after IAC, 2 after an option verb, 3 in a
        ' sub-negotiation, 4 after IAC in a sub-negotiation.
        Private TelnetState As Integer
        Private TelnetVerb As Byte

        Public Property Host As String = "" Implements TCP.Host
        Public Property TimeOut As Integer = 5000 Implements TCP.TimeOut
        Public Property DoTelnetEmulation As Boolean Implements TCP.DoTelnetEmulation
        Public Property TelnetEmulation As String = "TTY" Implements TCP.TelnetEmulation

        ''' <summary>What the last WaitFor or GetLine read.</summary>
        Public ReadOnly Property Buffer As String Implements TCP.Buffer
            Get
                Return LastRead
            End Get
        End Property

        ''' <summary>Received and not yet read.</summary>
        Public ReadOnly Property BytesInBuffer As Integer Implements TCP.BytesInBuffer
            Get
                Receive(Date.MinValue)
                Return Pending.Length
            End Get
        End Property

        ''' <summary>Connects to Host ("name:port"), retrying until TimeOut, since the server may
        ''' still be starting.</summary>
        Public Sub Open() Implements TCP.Open
            Dim Parts() As String = Host.Split(":"c)
            Dim Port As Integer = If(Parts.Length > 1, CInt(Parts(1)), 23)
            Dim Deadline As Date = Date.Now.AddMilliseconds(TimeOut)
            Close()
            Pending.Clear()
            TelnetState = 0
            Do
                Try
                    Client = New TcpClient(Parts(0), Port)
                    Stream = Client.GetStream()
                    Exit Do
                Catch ex As SocketException
                    Client = Nothing
                    If Date.Now >= Deadline Then Throw
                    Threading.Thread.Sleep(100)
                End Try
            Loop
        End Sub

        Public Sub SendText(ByVal Text As String) Implements TCP.SendText
            Dim Data() As Byte = Encoding.GetEncoding(28591).GetBytes(Text)
            Stream.Write(Data, 0, Data.Length)
        End Sub

        ''' <summary>Reads until Text has arrived; an exception at TimeOut.</summary>
        Public Sub WaitFor(ByVal Text As String) Implements TCP.WaitFor
            Dim Deadline As Date = Date.Now.AddMilliseconds(TimeOut)
            Do
                Dim Found As Integer = Pending.ToString().IndexOf(Text, StringComparison.Ordinal)
                If Found >= 0 Then
                    LastRead = Take(Found + Text.Length)
                    Return
                End If
                If Date.Now >= Deadline Then
                    LastRead = Take(Pending.Length)
                    Throw New TimeoutException("Timed out waiting for """ & Text & """")
                End If
                Receive(Deadline)
            Loop
        End Sub

        ''' <summary>One line, without its line end; what has arrived if TimeOut passes first.</summary>
        Public Function GetLine() As String Implements TCP.GetLine
            Dim Deadline As Date = Date.Now.AddMilliseconds(TimeOut)
            Do
                Dim Found As Integer = Pending.ToString().IndexOf(vbLf, StringComparison.Ordinal)
                If Found >= 0 Then
                    LastRead = Take(Found + 1)
                    Exit Do
                End If
                If Date.Now >= Deadline Then
                    LastRead = Take(Pending.Length)
                    Exit Do
                End If
                Receive(Deadline)
            Loop
            Return LastRead.TrimEnd(ControlChars.Cr, ControlChars.Lf)
        End Function

        ''' <summary>Waits until data is there or TimeOut has passed.</summary>
        Public Sub Wait() Implements TCP.Wait
            Dim Deadline As Date = Date.Now.AddMilliseconds(TimeOut)
            Do While Pending.Length = 0 AndAlso Date.Now < Deadline
                Receive(Deadline)
            Loop
        End Sub

        Public Sub Close() Implements TCP.Close
            If Client IsNot Nothing Then Client.Close()
            Client = Nothing
            Stream = Nothing
        End Sub

        Private Function Take(ByVal Count As Integer) As String
            Dim Result As String = Pending.ToString(0, Count)
            Pending.Remove(0, Count)
            Return Result
        End Function

        ''' <summary>Reads what the server has sent, waiting until Deadline for the first byte
        ''' (not at all when Deadline has passed).</summary>
        Private Sub Receive(ByVal Deadline As Date)
            If Stream Is Nothing Then Return
            Dim Ms As Integer = CInt(Math.Max(0, (Deadline - Date.Now).TotalMilliseconds))
            If Not Client.Client.Poll(Math.Min(Ms, 100) * 1000, SelectMode.SelectRead) Then Return
            Dim Data(4095) As Byte
            Dim Count As Integer = Stream.Read(Data, 0, Data.Length)
            If Count = 0 Then
                ' The server has closed the connection: nothing more will arrive.
                If Ms > 0 Then Threading.Thread.Sleep(Math.Min(Ms, 100))
                Return
            End If
            For i As Integer = 0 To Count - 1
                Accept(Data(i))
            Next
        End Sub

        ''' <summary>Takes one received byte: telnet option sequences are taken out and every
        ''' option the server offers or asks for is refused.</summary>
        Private Sub Accept(ByVal B As Byte)
            If Not DoTelnetEmulation Then
                Pending.Append(ChrW(B))
                Return
            End If
            Select Case TelnetState
                Case 0
                    If B = IAC Then TelnetState = 1 Else Pending.Append(ChrW(B))
                Case 1
                    Select Case B
                        Case IAC
                            Pending.Append(ChrW(B))
                            TelnetState = 0
                        Case 251 To 254 ' WILL, WONT, DO, DONT
                            TelnetVerb = B
                            TelnetState = 2
                        Case 250 ' SB
                            TelnetState = 3
                        Case Else
                            TelnetState = 0
                    End Select
                Case 2
                    If TelnetVerb = 251 Then Stream.Write(New Byte() {IAC, 254, B}, 0, 3) ' WILL: DONT
                    If TelnetVerb = 253 Then Stream.Write(New Byte() {IAC, 252, B}, 0, 3) ' DO: WONT
                    TelnetState = 0
                Case 3
                    If B = IAC Then TelnetState = 4
                Case 4
                    TelnetState = If(B = 240, 0, 3) ' SE ends the sub-negotiation
            End Select
        End Sub

    End Class

End Namespace
