''' <summary>The program run as its own process, as a user starts it, driven with xdotool, for the
''' jobs that end the process.</summary>
Public Class ProgramTests

    ''' <summary>
    ''' Runs the built program under mono as its own process with Root as working directory, so the
    ''' test can wait for it to end and read its exit code.
    ''' </summary>
    Private Shared Function Launch() As Process
        Dim Info As New ProcessStartInfo("mono", IO.Path.Combine(Repository, "src", "bin", "Debug", "net48", "WindowsApplication1.exe")) With {.WorkingDirectory = Root, .UseShellExecute = False}
        Return Process.Start(Info)
    End Function

    Private Shared Sub Xdotool(ByVal Arguments As String)
        Process.Start("xdotool", Arguments).WaitForExit()
    End Sub

    <Fact>
    Public Sub FirstStartAsksForPortAndBaudSavesAndEnds()
        IO.File.Delete(InFolder("Settings.INI"))
        Using Program = Launch()
            ' Waits up to 30 seconds, one second at a time; each second the program is still
            ' running, Return accepts whatever dialog is open, so the default port and baud are
            ' chosen.
            For Attempt As Integer = 1 To 30
                If Program.WaitForExit(1000) Then Exit For
                Xdotool("key Return")
            Next
            Assert.True(Program.HasExited)
        End Using
        ' The defaults written are COM1 and 38400.
        Assert.Equal("COM1" & vbCrLf & "38400" & vbCrLf, ReadFile("Settings.INI"))
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgram()
        Using Line As New SerialLine(True)
            Using Program = Launch()
                ' Gives the window time to appear before xdotool looks for it.
                Threading.Thread.Sleep(8000)
                ' The first click, at (30,14) in the window whose title starts with EVNEREX, opens
                ' a menu. After one second for it to open, the second click hits the item at
                ' (60,68).
                Xdotool("search --sync --name ^EVNEREX mousemove --window %1 30 14 click 1")
                Threading.Thread.Sleep(1000)
                Xdotool("search --name ^EVNEREX mousemove --window %1 60 68 click 1")
                Assert.True(Program.WaitForExit(10000))
                Assert.Equal(0, Program.ExitCode)
            End Using
        End Using
    End Sub

End Class
