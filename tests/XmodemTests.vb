''' <summary>
''' Exercises the form's XMODEM routines against a peer that runs as a task on the other end of a
''' serial line. It covers sending with numbering, padding, checksums and a resend, and the error
''' limits of each send variant. It also covers receiving with NAKs for bad blocks, cancelling, and
''' the packet header shown in the terminal. The timer is stopped first so its tick does not read
''' bytes meant for a transfer, and each transfer call blocks while the peer task answers.
''' </summary>
Public Class XmodemTests

    Private Const SOH As Byte = 1, EOT As Byte = 4, ACK As Byte = 6, NAK As Byte = 21, CAN As Byte = 24

    ''' <summary>The form with its port open and its timer stopped, as inside a timer tick, where
    ''' the P: drive calls the transfers.</summary>
    Private Shared Function Started(ByVal Line As SerialLine) As frmMain
        Dim Form = StartForm()
        Pump(Function() Not Form.Startup)
        Form.Timer1.Enabled = False
        Return Form
    End Function

    ''' <summary>
    ''' Builds a 132-byte checksum block: SOH, the number, its complement, 128 Fill bytes and the
    ''' low byte of their sum. Fill 65 gives 8320 And 255 = 128, and a SumOffset of 1 makes it a
    ''' wrong 129.
    ''' </summary>
    Private Shared Function Block(ByVal Number As Integer, ByVal Fill As Byte, Optional ByVal SumOffset As Integer = 0) As Byte()
        Dim Data = New Byte() {SOH, CByte(Number), CByte(255 - Number)}.Concat(Enumerable.Repeat(Fill, 128)).ToList()
        Data.Add(CByte((128 * Fill + SumOffset) And 255))
        Return Data.ToArray()
    End Function

    <Fact>
    Public Sub SendNumbersWrapsPadsChecksumsResendsOnNakAndEnds()
        ' 32684 bytes need 256 blocks, so numbers wrap from 255 to 0 and the last block holds 44
        ' bytes and 84 of padding.
        Dim Content = Enumerable.Range(0, 255 * 128 + 44).Select(Function(I) CByte(I Mod 253)).ToArray()
        IO.File.WriteAllBytes(InFolder("BIG.COM"), Content)
        Using Line As New SerialLine(False)
            Dim Form = Started(Line)
            Dim Blocks As New List(Of Byte())
            Dim Peer = Task.Run(Sub()
                                    Assert.Contains("XMODEM R BIG.COM" & vbCr, Line.TakeText())
                                    Line.Send(NAK)
                                    Do
                                        Dim First As Integer = Line.Take()
                                        ' EOT, or a negative result when nothing arrives, ends the
                                        ' loop and is stored as a one-byte entry.
                                        If First = EOT OrElse First < 0 Then Blocks.Add({CByte(First And 255)}) : Exit Do
                                        Dim Received = {CByte(First)}.Concat(Line.TakeBlock(131)).ToArray()
                                        Blocks.Add(Received)
                                        ' Only the second block received is NAKed, so it must come
                                        ' again.
                                        Line.Send(If(Blocks.Count = 2, NAK, ACK))
                                    Loop
                                End Sub)
            Form.XModemSend(InFolder("BIG.COM"), False)
            Peer.Wait()
            ' 256 blocks, one resent copy and the EOT.
            Assert.Equal(258, Blocks.Count)
            Assert.Equal(Blocks(1), Blocks(2))
            ' Index 1 is the NAKed first copy of block 2; dropping it leaves each number once, and
            ' the length test drops the EOT.
            Dim Data = Blocks.Where(Function(B, I) I <> 1 AndAlso B.Length = 132).ToList()
            Assert.Equal(Enumerable.Range(1, 256).Select(Function(N) N And 255), Data.Select(Function(B) CInt(B(1))))
            Assert.All(Data, Sub(B) Assert.Equal(255, B(1) + B(2)))
            Assert.All(Data, Sub(B) Assert.Equal(B.Skip(3).Take(128).Sum(Function(X) CInt(X)) And 255, CInt(B(131))))
            Assert.Equal(Content, Data.SelectMany(Function(B) B.Skip(3).Take(128)).Take(Content.Length))
            Assert.All(Data.Last().Skip(3 + 44).Take(84), Sub(X) Assert.Equal(26, X))
            Assert.Equal({EOT}, Blocks.Last())
            Assert.Equal("Finished all OK", Form.Label1.Text)
        End Using
    End Sub

    ''' <summary>A raw peer that NAKs the opening and then Count blocks; its result is what the PC
    ''' sends after that, until a silence.</summary>
    Private Shared Function Naks(ByVal Line As SerialLine, ByVal Count As Integer) As Task(Of String)
        Return Task.Run(Function()
                            Line.TakeText()
                            Line.Send(NAK)
                            For i As Integer = 1 To Count
                                Line.TakeBlock(132, SOH)
                                Line.Send(NAK)
                            Next
                            Return Line.TakeText()
                        End Function)
    End Function

    <Fact>
    Public Sub SendsAbortAfterTenNaksTwoSilencesThreeZicogErrorsOrNoNak()
        WriteFile("NAKED.COM", "x")
        Using Line As New SerialLine(False)
            Dim Form = Started(Line)
            ' Ten NAKs reach the limit: the send stops with CAN and 3 and never sends EOT.
            Dim Peer = Naks(Line, 10)
            Form.XModemSend(InFolder("NAKED.COM"), False)
            Dim Tail As String = Peer.Result
            Assert.Equal("10 errors - aborting", Form.Label1.Text)
            Assert.EndsWith(Chr(CAN) & Chr(3), Tail)
            Assert.DoesNotContain(ChrW(EOT).ToString(), Tail)

            ' The NAK wait sends nothing, and on a slow machine it lasts far longer than its 2 s.
            Peer = Task.Run(Function() Line.TakeText(30000, Chr(CAN) & Chr(3)))
            Form.XModemFSend(InFolder("NAKED.COM"), True)
            Assert.Equal("2 errors - aborting", Form.Label1.Text)
            Assert.EndsWith(Chr(CAN) & Chr(3), Peer.Result)
            ' That send restarted the timer, whose tick would take the peer's NAKs.
            Form.Timer1.Enabled = False

            ' The Z variant gives up after three.
            Peer = Naks(Line, 3)
            Form.XModemZSend(InFolder("NAKED.COM"), False)
            Assert.Equal("3 errors - aborting", Form.Label1.Text)
            Assert.EndsWith(Chr(CAN) & Chr(3), Peer.Result)

            ' With no NAK in 50 s, no block goes to the Propeller.
            Peer = Task.Run(Function() Line.TakeText(8000))
            Form.XModemPSend(InFolder("NAKED.COM"), False)
            Assert.Equal("Timeout", Form.Label1.Text)
            ' The P variant sends the erase and receive commands before waiting.
            Assert.Equal("ERA NAKED.COM" & vbCr & "XMODEMP R NAKED.COM" & vbCr, Peer.Result)
        End Using
    End Sub

    <Fact>
    Public Sub SendsOnAClosedPortReportTheErrorNotAMissingFile()
        WriteFile("HERE.COM", "x")
        Using Line As New SerialLine(False)
            Dim Form = Started(Line)
            Port(Form).Close()
            ' The file exists, so each of the four sends must report the closed port's exception
            ' text.
            For Each Send As Action In {Sub() Form.XModemSend(InFolder("HERE.COM"), False), Sub() Form.XModemFSend(InFolder("HERE.COM"), False), Sub() Form.XModemZSend(InFolder("HERE.COM"), False), Sub() Form.XModemPSend(InFolder("HERE.COM"), False)}
                Form.Label1.Text = ""
                Send()
                Assert.Equal("Specified port is not open.", Form.Label1.Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ReceiveNaksBadChecksumWrongNumberAndAStallThenSavesOnEot()
        Using Line As New SerialLine(False)
            Dim Form = Started(Line)
            Dim Replies As New List(Of Integer)
            Dim Peer = Task.Run(Sub()
                                    Line.TakeBlock(1, NAK)
                                    ' Replies expected in turn: NAK for the bad sum, ACK for the
                                    ' good block 1, NAK for block 3 out of turn, ACK for block 2,
                                    ' NAK for a block cut at 60 bytes once the receiver stops
                                    ' waiting, and ACK for the full block 3.
                                    For Each Sent In {Block(1, 65, 1), Block(1, 65), Block(3, 66), Block(2, 66), Block(3, 67).Take(60).ToArray(), Block(3, 67)}
                                        Line.Send(Sent)
                                        Replies.Add(Line.Take(8000))
                                    Next
                                    Line.Send(EOT)
                                    ' The single EOT is answered with a NAK and then an ACK.
                                    Replies.Add(Line.Take(8000))
                                    Replies.Add(Line.Take(8000))
                                End Sub)
            Form.XModemReceive(InFolder("RECEIVED.TXT"), False)
            Peer.Wait()
            Assert.Equal({CInt(NAK), ACK, NAK, ACK, NAK, ACK, NAK, ACK}, Replies)
            ' Only the accepted blocks are written: 384 bytes of A, B and C.
            Assert.Equal(New String("A"c, 128) & New String("B"c, 128) & New String("C"c, 128), ReadFile("RECEIVED.TXT"))
            Assert.Equal("Finished transfer", Form.Label1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CancelSendsElevenCans()
        Using Line As New SerialLine(False)
            Dim Form = Started(Line)
            ' Drains what arrived since startup, so only the cancel bytes are read next.
            Line.TakeText(300)
            Click(Form.CancelSessionToolStripMenuItem)
            Assert.Equal(New String(Chr(CAN), 11), Line.TakeText(500))
        End Using
    End Sub

    <Fact>
    Public Sub XmodemHeadersAreShownInTheTerminal()
        Using Line As New SerialLine(False)
            Dim Form = StartForm()
            ' SOH, number 3 and its complement 252 form a header shown as 3 blocks of 128, 384
            ' bytes.
            Line.Send(SOH, 3, 252)
            Assert.True(Pump(Function() Screen(Form).Contains("[ Packet number: 3 = 384 Bytes ]")))
        End Using
    End Sub

End Class
