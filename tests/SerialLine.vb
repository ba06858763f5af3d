''' <summary>The serial line for a test: a pseudo-terminal pair whose PC end is COM1 in the run
''' folder (named in Settings.INI), with the stand-in board on the far end, or the test itself as
''' a raw peer.</summary>
Public Class SerialLine
    Implements IDisposable

    Private ReadOnly Pair As Process
    Private ReadOnly Board As Process
    Private ReadOnly Link As IO.FileStream
    Private ReadOnly Received As New Concurrent.BlockingCollection(Of Integer)
    Public ReadOnly Drives As String = IO.Path.Combine(Root, "board")

    Public Sub New(ByVal WithBoard As Boolean)
        Dim PcEnd As String = IO.Path.Combine(Root, "COM1"), FarEnd As String = IO.Path.Combine(Root, "PEER")
        IO.File.Delete(PcEnd)
        IO.File.Delete(FarEnd)
        Pair = Process.Start("socat", "pty,raw,echo=0,link=" & PcEnd & " pty,raw,echo=0,link=" & FarEnd)
        Pump(Function() IO.File.Exists(FarEnd) AndAlso IO.File.Exists(PcEnd))
        WriteFile("Settings.INI", "COM1" & vbCrLf & "38400" & vbCrLf)
        If WithBoard Then
            If IO.Directory.Exists(Drives) Then IO.Directory.Delete(Drives, True)
            Board = Process.Start("mono", IO.Path.Combine(Repository, "stubs", "Board", "bin", "Debug", "net48", "Board.exe") & " " & FarEnd & " " & Drives & " 3001")
            Pump(Function() IO.Directory.Exists(IO.Path.Combine(Drives, "B")))
        Else
            Link = New IO.FileStream(FarEnd, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite, 1)
            Dim Reader As New Threading.Thread(Sub()
                                                   Dim Data(4095) As Byte
                                                   Try
                                                       Do
                                                           Dim Count As Integer = Link.Read(Data, 0, Data.Length)
                                                           For i As Integer = 0 To Count - 1
                                                               Received.Add(Data(i))
                                                           Next
                                                       Loop
                                                   Catch ex As Exception
                                                   End Try
                                               End Sub)
            Reader.IsBackground = True
            Reader.Start()
        End If
    End Sub

    ''' <summary>A file on the board's drive A: (or the drive named).</summary>
    Public Function BoardFile(ByVal Name As String, Optional ByVal Drive As String = "A") As String
        Return IO.Path.Combine(Drives, Drive, Name)
    End Function

    ''' <summary>The text of a file on the board's drive A:, without the Ctrl-Z padding of its
    ''' last XMODEM block.</summary>
    Public Function BoardText(ByVal Name As String) As String
        Return IO.File.ReadAllText(BoardFile(Name)).TrimEnd(Chr(26))
    End Function

    ''' <summary>The next byte the PC sent, or -1 after the milliseconds pass.</summary>
    Public Function Take(Optional ByVal Milliseconds As Integer = 5000) As Integer
        Dim Value As Integer
        Return If(Received.TryTake(Value, Milliseconds), Value, -1)
    End Function

    ''' <summary>Bytes the PC sent, skipping text until First arrives (when given).</summary>
    Public Function TakeBlock(ByVal Count As Integer, Optional ByVal First As Integer = -1) As Byte()
        Dim Result As New List(Of Byte)
        Do While Result.Count < Count
            Dim Value As Integer = Take()
            If Value < 0 Then Exit Do
            If Result.Count > 0 OrElse First < 0 OrElse Value = First Then Result.Add(CByte(Value))
        Loop
        Return Result.ToArray()
    End Function

    ''' <summary>What the PC sent until Milliseconds of silence, or until the text ends with
    ''' Ending (when given), as text.</summary>
    Public Function TakeText(Optional ByVal Milliseconds As Integer = 1500, Optional ByVal Ending As String = Nothing) As String
        Dim Text As New Text.StringBuilder
        Do
            Dim Value As Integer = Take(Milliseconds)
            If Value < 0 Then Return Text.ToString()
            Text.Append(ChrW(Value))
            If Ending IsNot Nothing AndAlso Text.ToString().EndsWith(Ending) Then Return Text.ToString()
        Loop
    End Function

    Public Sub Send(ByVal ParamArray Data() As Byte)
        Link.Write(Data, 0, Data.Length)
        Link.Flush()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Form As frmMain In Application.OpenForms.OfType(Of frmMain)().ToList()
            Port(Form).Close()
            Form.Dispose()
        Next
        If Board IsNot Nothing AndAlso Not Board.HasExited Then Board.Kill()
        If Link IsNot Nothing Then Link.Dispose()
        If Not Pair.HasExited Then Pair.Kill()
    End Sub

End Class
