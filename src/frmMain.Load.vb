' Prepares the main window when it loads. It creates the two TCP socket objects, sets the timer
' period and two flags, and runs the start-screen and settings loaders. It then opens the serial
' port with fixed 8-N-1 framing; if anything in that step throws, the user is told and
' SerialPortFound is cleared so the program carries on without serial comms. Finally it loads a
' library, lets three editors take Tab keys, starts the timer, loads ROM settings and maximizes
' the form.
Imports System.IO.Ports
Imports System

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in this partial class attach to these controls through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents FormatAndEssentialsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropellerXmodemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents RichTextBox6 As System.Windows.Forms.RichTextBox
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents Button39 As System.Windows.Forms.Button
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents PCToZicogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SIMH As System.Windows.Forms.TabPage
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button41 As System.Windows.Forms.Button
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Button42 As System.Windows.Forms.Button
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Button44 As System.Windows.Forms.Button
    Friend WithEvents Button43 As System.Windows.Forms.Button
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Button45 As System.Windows.Forms.Button
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents Button46 As System.Windows.Forms.Button
    Friend WithEvents RichTextBox7 As System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' Both sockets are declared as Socket.TCP but get Socket.TCPClass instances in Form1_Load, so
    ''' their events can only fire after the form has loaded.
    ''' </summary>
    Private WithEvents w3sock As Socket.TCP
    Private WithEvents w3sock2 As Socket.TCP

    ''' <summary>
    ''' Uses fixed file number 1 and opens test.txt in the current directory for output, so any
    ''' existing content is replaced by the single line. File number 1 must not already be open when
    ''' this runs.
    ''' </summary>
    Public Sub SaveTextFileExample()
        FileOpen(1, "test.txt", OpenMode.Output)
        PrintLine(1, "line1")
        FileClose(1)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A read that gets no data throws a TimeoutException after 100 ms instead of blocking the
        ' caller.
        SerialPort.ReadTimeout = 100
        w3sock = New Socket.TCPClass
        w3sock2 = New Socket.TCPClass


        ' Sets 150 ms between ticks. Timer1 is enabled only near the end of this method, after the
        ' port and library are set up.
        Timer1.Interval = 150
        CaptureFlag = False
        TypematicSlow = False
        StartScreen()
        LoadINI()


        ' Only parity, data bits and stop bits are set here. Port name and baud rate are whatever
        ' was configured before this point, for example by LoadINI.
        Try
            SerialPort.Parity = IO.Ports.Parity.None
            SerialPort.DataBits = 8
            SerialPort.StopBits = IO.Ports.StopBits.One
            SerialPort.Open()
            ' Clears bytes that arrived before the program was ready, so the first read sees only
            ' new data.
            SerialPort.DiscardInBuffer()
        Catch ex As Exception
            MsgBox("Error opening serial port - is another program using the selected COM port? This program will continue running but with no serial port comms. Also another possible error is the w3sockets.dll is not installed (needed to talk to the altair). Get the w3sockets.zip from the Mini Evnerex Files folder on the wiki, then unzip and put the sockets.dll in c:\windows\system32. Then run the registration program")
            ' Any exception in the Try lands here, including bad settings as well as a busy port.
            SerialPortFound = False

        End Try

        RichTextBox2.Visible = False
        LoadSbasicLibrary()
        ' With AcceptsTab set, pressing Tab inserts a tab character in these editors instead of
        ' moving focus to the next control.
        RichTextBox1.AcceptsTab = True
        RichTextBox4.AcceptsTab = True
        RichTextBox6.AcceptsTab = True
        Timer1.Enabled = True

        LoadRomSettings()
        ' Maximizing is the last step, after all loading is done.
        Me.WindowState = FormWindowState.Maximized
    End Sub

End Class
