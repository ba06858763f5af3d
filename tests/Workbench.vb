' Test helpers: a run folder that holds C:/EVNEREX (with the links for the other spellings), the
' form made as the program makes it, clicks through the form's own handlers, and answers to the
' dialogs the program shows, so that none is left waiting.

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Workbench

    ''' <summary>The run folder, and in it the folder the program knows as C:\EVNEREX.</summary>
    Public ReadOnly Root As String
    Public ReadOnly Folder As String
    ''' <summary>The repository, where the stand-ins are built.</summary>
    Public ReadOnly Repository As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    ''' <summary>The answer that cancels a dialog.</summary>
    Public Const Cancel As String = "<Cancel>"
    ''' <summary>The texts of the dialogs that were answered, newest last.</summary>
    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly Answers As New Queue(Of String)
    Private AnswerTimer As Timer

    Sub New()
        Root = IO.Path.Combine(IO.Path.GetTempPath(), "evnerex-tests-" & Process.GetCurrentProcess().Id)
        Folder = IO.Path.Combine(Root, "C:", "EVNEREX")
        IO.Directory.CreateDirectory(Folder)
        Link("C:", IO.Path.Combine(Root, "c:"))
        Link("EVNEREX", IO.Path.Combine(Root, "C:", "evnerex"))
        Link("EVNEREX", IO.Path.Combine(Root, "C:", "Evnerex"))
        Environment.CurrentDirectory = Root
    End Sub

    Private Sub Link(ByVal Target As String, ByVal Name As String)
        If Not IO.Directory.Exists(Name) Then Process.Start("ln", "-s " & Target & " " & Name).WaitForExit()
    End Sub

    Public Function InFolder(ByVal Name As String) As String
        Return IO.Path.Combine(Folder, Name)
    End Function

    Public Sub WriteFile(ByVal Name As String, ByVal Text As String)
        IO.File.WriteAllText(InFolder(Name), Text)
    End Sub

    Public Function ReadFile(ByVal Name As String) As String
        Return IO.File.ReadAllText(InFolder(Name))
    End Function

    ''' <summary>A new form, as the program's Main makes it, not yet shown; message boxes it
    ''' shows are accepted.</summary>
    Public Function NewForm() As frmMain
        Shown.Clear()
        Answers.Clear()
        If AnswerTimer IsNot Nothing Then AnswerTimer.Dispose()
        AnswerTimer = Nothing
        Answer()
        Return New frmMain
    End Function

    ''' <summary>The form after its Load, as the program starts it: settings read, port opened.</summary>
    Public Function StartForm() As frmMain
        Dim Form As frmMain = NewForm()
        Form.Show()
        Return Form
    End Function

    ''' <summary>The started form once the board's prompt is on its screen.</summary>
    Public Function StartAtPrompt() As frmMain
        Dim Form As frmMain = StartForm()
        Pump(Function() Screen(Form).Contains("A>"))
        Return Form
    End Function

    Public Function Port(ByVal Form As frmMain) As IO.Ports.SerialPort
        Return CType(GetType(frmMain).GetProperty("SerialPort", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Form), IO.Ports.SerialPort)
    End Function

    ''' <summary>Lets the form's timer and events run until Done or the seconds have passed.</summary>
    Public Function Pump(ByVal Done As Func(Of Boolean), Optional ByVal Seconds As Double = 10) As Boolean
        Dim Deadline As Date = Date.Now.AddSeconds(Seconds)
        Do Until Done()
            If Date.Now > Deadline Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>The terminal as text.</summary>
    Public Function Screen(ByVal Form As frmMain) As String
        Form.RedrawDisplay()
        Return Form.TextBox3.Text
    End Function

    ''' <summary>Keys typed in the terminal, through its KeyPress handler.</summary>
    Public Sub Type(ByVal Form As frmMain, ByVal Keys As String)
        For Each Key As Char In Keys
            GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Form.TextBox3, New Object() {New KeyPressEventArgs(Key)})
        Next
    End Sub

    ''' <summary>Runs the control's Click event, so its Handles clause runs as on a real click.</summary>
    Public Sub Click(ByVal Item As Object)
        Item.GetType().GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Item, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Queues answers for the next dialogs: an InputBox gets the text, a file dialog the
    ''' path; Nothing just accepts the dialog, Cancel cancels it. A message box is accepted without taking one.</summary>
    Public Sub Answer(ByVal ParamArray Texts() As String)
        For Each Text As String In Texts
            Answers.Enqueue(Text)
        Next
        If AnswerTimer Is Nothing Then
            AnswerTimer = New Timer With {.Interval = 200}
            AddHandler AnswerTimer.Tick, AddressOf AnswerDialog
            AnswerTimer.Start()
        End If
    End Sub

    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf Dialog Is frmMain OrElse Not Dialog.Visible Then Continue For
            Dim Controls As List(Of Control) = AllControls(Dialog)
            Dim Buttons = Controls.OfType(Of Button)().ToList()
            Dim Message = Dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Shown.Add(If(Message IsNot Nothing, CStr(Message.GetValue(Dialog)), String.Join(" ", Controls.OfType(Of Label)().Select(Function(L) L.Text))))
            If Buttons.Count = 1 Then
                Buttons(0).PerformClick()
                Continue For
            End If
            Dim Text As String = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
            Dim Box As Control = Controls.FirstOrDefault(Function(C) C.GetType() Is GetType(TextBox) OrElse (C.GetType() Is GetType(ComboBox) AndAlso CType(C, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList))
            If Text IsNot Nothing AndAlso Text <> Cancel AndAlso Box IsNot Nothing Then Box.Text = Text
            Buttons.First(Function(B) If(Text = Cancel, {"Cancel"}, {"OK", "Open", "Save", "Yes"}).Contains(B.Text.Replace("&", ""))).PerformClick()
        Next
    End Sub

    Private Function AllControls(ByVal Parent As Control) As List(Of Control)
        Dim Result As New List(Of Control)
        For Each Child As Control In Parent.Controls
            Result.Add(Child)
            Result.AddRange(AllControls(Child))
        Next
        Return Result
    End Function

End Module
