Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ComPortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReceiveFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CancelSessionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KeyboardAnd20x4LCDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Udrive = New System.Windows.Forms.ToolStripMenuItem
        Me.MBASICToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SBASICToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WordstarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AssemblyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AssemblyASMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NameMeAndRepeaterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.And38400COMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Port0comPort1comPort2comPort3comToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DDTAndDDTZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RadioLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PropellerXmodemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PCToZicogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CaptureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BaudRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.RadioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Radio1200AndONToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AndOFFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EchoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EchoOffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EchoOnAnd38400ForDownloadingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewBoardProgramAndNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SlowTypematicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FastTypematicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisplayAsciiCharactersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UdriveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormatToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.FormatAndEssentialsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RadioASMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoexecToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.NamemeAndRoutcommToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Button24 = New System.Windows.Forms.Button
        Me.Button23 = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button14 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Button17 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Button6 = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Button36 = New System.Windows.Forms.Button
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Button9 = New System.Windows.Forms.Button
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckBox12 = New System.Windows.Forms.CheckBox
        Me.CheckBox11 = New System.Windows.Forms.CheckBox
        Me.CheckBox10 = New System.Windows.Forms.CheckBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.Label29 = New System.Windows.Forms.Label
        Me.Button10 = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Button20 = New System.Windows.Forms.Button
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Button19 = New System.Windows.Forms.Button
        Me.Button18 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.RichTextBox5 = New System.Windows.Forms.RichTextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Button35 = New System.Windows.Forms.Button
        Me.Button29 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.Button26 = New System.Windows.Forms.Button
        Me.Label39 = New System.Windows.Forms.Label
        Me.Button25 = New System.Windows.Forms.Button
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.Button27 = New System.Windows.Forms.Button
        Me.Label42 = New System.Windows.Forms.Label
        Me.Button33 = New System.Windows.Forms.Button
        Me.Label41 = New System.Windows.Forms.Label
        Me.Button32 = New System.Windows.Forms.Button
        Me.Button31 = New System.Windows.Forms.Button
        Me.Button30 = New System.Windows.Forms.Button
        Me.Button28 = New System.Windows.Forms.Button
        Me.RichTextBox4 = New System.Windows.Forms.RichTextBox
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.RichTextBox7 = New System.Windows.Forms.RichTextBox
        Me.Button46 = New System.Windows.Forms.Button
        Me.Button41 = New System.Windows.Forms.Button
        Me.Button40 = New System.Windows.Forms.Button
        Me.Button39 = New System.Windows.Forms.Button
        Me.Button38 = New System.Windows.Forms.Button
        Me.Button37 = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Button34 = New System.Windows.Forms.Button
        Me.RichTextBox6 = New System.Windows.Forms.RichTextBox
        Me.SIMH = New System.Windows.Forms.TabPage
        Me.Button22 = New System.Windows.Forms.Button
        Me.Button21 = New System.Windows.Forms.Button
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Button45 = New System.Windows.Forms.Button
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.Button44 = New System.Windows.Forms.Button
        Me.Button43 = New System.Windows.Forms.Button
        Me.Label59 = New System.Windows.Forms.Label
        Me.Button42 = New System.Windows.Forms.Button
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoexecToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.SIMH.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.CaptureToolStripMenuItem, Me.BaudRateToolStripMenuItem, Me.RadioToolStripMenuItem, Me.UdriveToolStripMenuItem, Me.RadioASMToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1022, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.NewToolStripMenuItem.Text = "Settings"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(121, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComPortToolStripMenuItem, Me.ReceiveFileToolStripMenuItem, Me.CancelSessionToolStripMenuItem, Me.FormatToolStripMenuItem, Me.KeyboardAnd20x4LCDToolStripMenuItem, Me.Udrive, Me.MBASICToolStripMenuItem, Me.SBASICToolStripMenuItem, Me.WordstarToolStripMenuItem, Me.AssemblyToolStripMenuItem, Me.AssemblyASMToolStripMenuItem, Me.NameMeAndRepeaterToolStripMenuItem, Me.And38400COMToolStripMenuItem, Me.Port0comPort1comPort2comPort3comToolStripMenuItem, Me.DDTAndDDTZToolStripMenuItem, Me.RadioLinkToolStripMenuItem, Me.PropellerXmodemToolStripMenuItem, Me.PCToZicogToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.EditToolStripMenuItem.Text = "Transfer"
        '
        'ComPortToolStripMenuItem
        '
        Me.ComPortToolStripMenuItem.Name = "ComPortToolStripMenuItem"
        Me.ComPortToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.ComPortToolStripMenuItem.Text = "PC to EVNEREX File(s)"
        '
        'ReceiveFileToolStripMenuItem
        '
        Me.ReceiveFileToolStripMenuItem.Name = "ReceiveFileToolStripMenuItem"
        Me.ReceiveFileToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.ReceiveFileToolStripMenuItem.Text = "EVNEREX to PC"
        '
        'CancelSessionToolStripMenuItem
        '
        Me.CancelSessionToolStripMenuItem.Name = "CancelSessionToolStripMenuItem"
        Me.CancelSessionToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.CancelSessionToolStripMenuItem.Text = "Cancel Xmodem"
        '
        'FormatToolStripMenuItem
        '
        Me.FormatToolStripMenuItem.Name = "FormatToolStripMenuItem"
        Me.FormatToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.FormatToolStripMenuItem.Text = "Format and Send Essential Files"
        '
        'KeyboardAnd20x4LCDToolStripMenuItem
        '
        Me.KeyboardAnd20x4LCDToolStripMenuItem.Name = "KeyboardAnd20x4LCDToolStripMenuItem"
        Me.KeyboardAnd20x4LCDToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.KeyboardAnd20x4LCDToolStripMenuItem.Text = "Keyboard and LCD20x4"
        '
        'Udrive
        '
        Me.Udrive.Name = "Udrive"
        Me.Udrive.Size = New System.Drawing.Size(292, 22)
        Me.Udrive.Text = "Udrive"
        '
        'MBASICToolStripMenuItem
        '
        Me.MBASICToolStripMenuItem.Name = "MBASICToolStripMenuItem"
        Me.MBASICToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.MBASICToolStripMenuItem.Text = "MBASIC"
        '
        'SBASICToolStripMenuItem
        '
        Me.SBASICToolStripMenuItem.Name = "SBASICToolStripMenuItem"
        Me.SBASICToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.SBASICToolStripMenuItem.Text = "SBASIC"
        '
        'WordstarToolStripMenuItem
        '
        Me.WordstarToolStripMenuItem.Name = "WordstarToolStripMenuItem"
        Me.WordstarToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.WordstarToolStripMenuItem.Text = "Wordstar"
        '
        'AssemblyToolStripMenuItem
        '
        Me.AssemblyToolStripMenuItem.Name = "AssemblyToolStripMenuItem"
        Me.AssemblyToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.AssemblyToolStripMenuItem.Text = "Assembly Microsoft M80 MAC"
        '
        'AssemblyASMToolStripMenuItem
        '
        Me.AssemblyASMToolStripMenuItem.Name = "AssemblyASMToolStripMenuItem"
        Me.AssemblyASMToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.AssemblyASMToolStripMenuItem.Text = "Assembly ASM"
        '
        'NameMeAndRepeaterToolStripMenuItem
        '
        Me.NameMeAndRepeaterToolStripMenuItem.Name = "NameMeAndRepeaterToolStripMenuItem"
        Me.NameMeAndRepeaterToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.NameMeAndRepeaterToolStripMenuItem.Text = "NameMe and Repeater"
        '
        'And38400COMToolStripMenuItem
        '
        Me.And38400COMToolStripMenuItem.Name = "And38400COMToolStripMenuItem"
        Me.And38400COMToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.And38400COMToolStripMenuItem.Text = "50 300 1200 9600 38400 and 115200.COM"
        '
        'Port0comPort1comPort2comPort3comToolStripMenuItem
        '
        Me.Port0comPort1comPort2comPort3comToolStripMenuItem.Name = "Port0comPort1comPort2comPort3comToolStripMenuItem"
        Me.Port0comPort1comPort2comPort3comToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.Port0comPort1comPort2comPort3comToolStripMenuItem.Text = "Port0.com Port1.com Port2.com Port3.com"
        '
        'DDTAndDDTZToolStripMenuItem
        '
        Me.DDTAndDDTZToolStripMenuItem.Name = "DDTAndDDTZToolStripMenuItem"
        Me.DDTAndDDTZToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.DDTAndDDTZToolStripMenuItem.Text = "DDT and DDTZ"
        '
        'RadioLinkToolStripMenuItem
        '
        Me.RadioLinkToolStripMenuItem.Name = "RadioLinkToolStripMenuItem"
        Me.RadioLinkToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.RadioLinkToolStripMenuItem.Text = "Radio link"
        '
        'PropellerXmodemToolStripMenuItem
        '
        Me.PropellerXmodemToolStripMenuItem.Name = "PropellerXmodemToolStripMenuItem"
        Me.PropellerXmodemToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.PropellerXmodemToolStripMenuItem.Text = "Propeller xmodem"
        '
        'PCToZicogToolStripMenuItem
        '
        Me.PCToZicogToolStripMenuItem.Name = "PCToZicogToolStripMenuItem"
        Me.PCToZicogToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.PCToZicogToolStripMenuItem.Text = "PC to Zicog slow baud"
        '
        'CaptureToolStripMenuItem
        '
        Me.CaptureToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnToolStripMenuItem, Me.OffToolStripMenuItem})
        Me.CaptureToolStripMenuItem.Name = "CaptureToolStripMenuItem"
        Me.CaptureToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.CaptureToolStripMenuItem.Text = "Capture"
        '
        'OnToolStripMenuItem
        '
        Me.OnToolStripMenuItem.Name = "OnToolStripMenuItem"
        Me.OnToolStripMenuItem.Size = New System.Drawing.Size(101, 22)
        Me.OnToolStripMenuItem.Text = "On"
        '
        'OffToolStripMenuItem
        '
        Me.OffToolStripMenuItem.Name = "OffToolStripMenuItem"
        Me.OffToolStripMenuItem.Size = New System.Drawing.Size(101, 22)
        Me.OffToolStripMenuItem.Text = "Off"
        '
        'BaudRateToolStripMenuItem
        '
        Me.BaudRateToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
        Me.BaudRateToolStripMenuItem.Name = "BaudRateToolStripMenuItem"
        Me.BaudRateToolStripMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.BaudRateToolStripMenuItem.Text = "Baud Rate"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem2.Text = "50"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem3.Text = "300"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem5.Text = "1200"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem6.Text = "4800"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem7.Text = "9600"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem8.Text = "19200"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(115, 22)
        Me.ToolStripMenuItem9.Text = "38400"
        '
        'RadioToolStripMenuItem
        '
        Me.RadioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Radio1200AndONToolStripMenuItem, Me.AndOFFToolStripMenuItem, Me.EchoonToolStripMenuItem, Me.EchoOffToolStripMenuItem, Me.EchoOnAnd38400ForDownloadingToolStripMenuItem, Me.NewBoardProgramAndNameToolStripMenuItem, Me.MenuOnToolStripMenuItem, Me.SlowTypematicToolStripMenuItem, Me.FastTypematicToolStripMenuItem, Me.DisplayAsciiCharactersToolStripMenuItem})
        Me.RadioToolStripMenuItem.Name = "RadioToolStripMenuItem"
        Me.RadioToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.RadioToolStripMenuItem.Text = "Radio "
        '
        'Radio1200AndONToolStripMenuItem
        '
        Me.Radio1200AndONToolStripMenuItem.Name = "Radio1200AndONToolStripMenuItem"
        Me.Radio1200AndONToolStripMenuItem.Size = New System.Drawing.Size(343, 22)
        Me.Radio1200AndONToolStripMenuItem.Text = "1200 baud, echo off, slow typematic for radio"
        '
        'AndOFFToolStripMenuItem
        '
        Me.AndOFFToolStripMenuItem.Name = "AndOFFToolStripMenuItem"
        Me.AndOFFToolStripMenuItem.Size = New System.Drawing.Size(343, 22)
        Me.AndOFFToolStripMenuItem.Text = "38400"
        '
        'EchoonToolStripMenuItem
        '
        Me.EchoonToolStripMenuItem.Name = "EchoonToolStripMenuItem"
        Me.EchoonToolStripMenuItem.Size = New System.Drawing.Size(343, 22)
        Me.EchoonToolStripMenuItem.Text = "Echo On"
        '
        'EchoOffToolStripMenuItem
        '
        Me.EchoOffToolStripMenuItem.Name = "EchoOffToolStripMenuItem"
        Me.EchoOffToolStripMenuItem.Size = New System.Drawing.Size(343, 22)
        Me.EchoOffToolStripMenuItem.Text = "Echo Off"
        '
        'EchoOnAnd38400ForDownloadingToolStripMenuItem
        '
        Me.EchoOnAnd38400ForDownloadingToolStripMenuItem.Name = "EchoOnAnd38400ForDownloadingToolStripMenuItem"
        Me.EchoOnAnd38400ForDownloadingToolStripMenuItem.Size = New System.Drawing.Size(343, 22)
        Me.EchoOnAnd38400ForDownloadingToolStripMenuItem.Text = "Echo On and 38400 for downloading"
        '
        'NewBoardProgramAndNameToolStripMenuItem
        '
        Me.NewBoardProgramAndNameToolStripMenuItem.Name = "NewBoardProgramAndNameToolStripMenuItem"
        Me.NewBoardProgramAndNameToolStripMenuItem.Size = New System.Drawing.Size(343, 22)
        Me.NewBoardProgramAndNameToolStripMenuItem.Text = "New board -  format program name 1200 autorad.sub"
        '
        'MenuOnToolStripMenuItem
        '
        Me.MenuOnToolStripMenuItem.Name = "MenuOnToolStripMenuItem"
        Me.MenuOnToolStripMenuItem.Size = New System.Drawing.Size(343, 22)
        Me.MenuOnToolStripMenuItem.Text = "Menu on"
        '
        'SlowTypematicToolStripMenuItem
        '
        Me.SlowTypematicToolStripMenuItem.Name = "SlowTypematicToolStripMenuItem"
        Me.SlowTypematicToolStripMenuItem.Size = New System.Drawing.Size(343, 22)
        Me.SlowTypematicToolStripMenuItem.Text = "Slow typematic"
        '
        'FastTypematicToolStripMenuItem
        '
        Me.FastTypematicToolStripMenuItem.Name = "FastTypematicToolStripMenuItem"
        Me.FastTypematicToolStripMenuItem.Size = New System.Drawing.Size(343, 22)
        Me.FastTypematicToolStripMenuItem.Text = "Fast typematic"
        '
        'DisplayAsciiCharactersToolStripMenuItem
        '
        Me.DisplayAsciiCharactersToolStripMenuItem.Name = "DisplayAsciiCharactersToolStripMenuItem"
        Me.DisplayAsciiCharactersToolStripMenuItem.Size = New System.Drawing.Size(343, 22)
        Me.DisplayAsciiCharactersToolStripMenuItem.Text = "Display ascii characters"
        '
        'UdriveToolStripMenuItem
        '
        Me.UdriveToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FormatToolStripMenuItem1, Me.FormatAndEssentialsToolStripMenuItem})
        Me.UdriveToolStripMenuItem.Name = "UdriveToolStripMenuItem"
        Me.UdriveToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.UdriveToolStripMenuItem.Text = "Udrive"
        '
        'FormatToolStripMenuItem1
        '
        Me.FormatToolStripMenuItem1.Name = "FormatToolStripMenuItem1"
        Me.FormatToolStripMenuItem1.Size = New System.Drawing.Size(202, 22)
        Me.FormatToolStripMenuItem1.Text = "Format and download all"
        '
        'FormatAndEssentialsToolStripMenuItem
        '
        Me.FormatAndEssentialsToolStripMenuItem.Name = "FormatAndEssentialsToolStripMenuItem"
        Me.FormatAndEssentialsToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.FormatAndEssentialsToolStripMenuItem.Text = "Format and essentials"
        '
        'RadioASMToolStripMenuItem
        '
        Me.RadioASMToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoexecToolStripMenuItem1, Me.NamemeAndRoutcommToolStripMenuItem})
        Me.RadioASMToolStripMenuItem.Name = "RadioASMToolStripMenuItem"
        Me.RadioASMToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.RadioASMToolStripMenuItem.Text = "Mesh"
        '
        'AutoexecToolStripMenuItem1
        '
        Me.AutoexecToolStripMenuItem1.Name = "AutoexecToolStripMenuItem1"
        Me.AutoexecToolStripMenuItem1.Size = New System.Drawing.Size(192, 22)
        Me.AutoexecToolStripMenuItem1.Text = "Autoexec (MESH.SUB)"
        '
        'NamemeAndRoutcommToolStripMenuItem
        '
        Me.NamemeAndRoutcommToolStripMenuItem.Name = "NamemeAndRoutcommToolStripMenuItem"
        Me.NamemeAndRoutcommToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.NamemeAndRoutcommToolStripMenuItem.Text = "MESH program"
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(600, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Transfer"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(217, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Percent"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(396, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Error Count"
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.White
        Me.TextBox3.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.ForeColor = System.Drawing.Color.Black
        Me.TextBox3.Location = New System.Drawing.Point(75, 27)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(815, 621)
        Me.TextBox3.TabIndex = 12
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(6, 6)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(788, 650)
        Me.RichTextBox1.TabIndex = 13
        Me.RichTextBox1.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Filename"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(6, 32)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(150, 21)
        Me.ComboBox1.TabIndex = 17
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Location = New System.Drawing.Point(929, 637)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(57, 19)
        Me.RichTextBox2.TabIndex = 20
        Me.RichTextBox2.Text = ""
        '
        'Button1
        '
        Me.Button1.ForeColor = System.Drawing.Color.Red
        Me.Button1.Location = New System.Drawing.Point(852, 176)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(66, 23)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "Color On"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'RichTextBox3
        '
        Me.RichTextBox3.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.RichTextBox3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox3.Location = New System.Drawing.Point(3, 3)
        Me.RichTextBox3.Name = "RichTextBox3"
        Me.RichTextBox3.ReadOnly = True
        Me.RichTextBox3.Size = New System.Drawing.Size(986, 650)
        Me.RichTextBox3.TabIndex = 22
        Me.RichTextBox3.Text = ""
        Me.RichTextBox3.WordWrap = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.TextBox1.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.Black
        Me.TextBox1.Location = New System.Drawing.Point(3, 3)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox1.Size = New System.Drawing.Size(784, 650)
        Me.TextBox1.TabIndex = 25
        Me.TextBox1.WordWrap = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(800, 234)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(186, 23)
        Me.Button2.TabIndex = 27
        Me.Button2.Text = "CompileSIMH => EVNEREX"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(793, 34)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(172, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Altair files in C:\EVNEREX\AltairSIMH"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.SIMH)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Location = New System.Drawing.Point(12, 28)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1000, 690)
        Me.TabControl1.TabIndex = 29
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.RadioButton9)
        Me.TabPage1.Controls.Add(Me.RadioButton8)
        Me.TabPage1.Controls.Add(Me.RadioButton7)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.ProgressBar1)
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(992, 664)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "EVNEREX"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(896, 87)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(86, 17)
        Me.RadioButton9.TabIndex = 34
        Me.RadioButton9.Text = "Green/Black"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(896, 64)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(79, 17)
        Me.RadioButton8.TabIndex = 33
        Me.RadioButton8.Text = "White/Blue"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Checked = True
        Me.RadioButton7.Location = New System.Drawing.Point(896, 41)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(85, 17)
        Me.RadioButton7.TabIndex = 32
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "Black/White"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(766, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Baud rate"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(44, 6)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(167, 15)
        Me.ProgressBar1.TabIndex = 30
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Button24)
        Me.TabPage2.Controls.Add(Me.Button23)
        Me.TabPage2.Controls.Add(Me.GroupBox8)
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.Button4)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me.RichTextBox1)
        Me.TabPage2.Controls.Add(Me.RichTextBox2)
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(992, 664)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "SBasic"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(800, 387)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(186, 23)
        Me.Button24.TabIndex = 36
        Me.Button24.Text = "REPEATER.BAS=>mesh"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(800, 358)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(186, 23)
        Me.Button23.TabIndex = 35
        Me.Button23.Text = "(Reboot) Compile SIMH Radio"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Button16)
        Me.GroupBox8.Controls.Add(Me.Button15)
        Me.GroupBox8.Location = New System.Drawing.Point(800, 535)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(186, 79)
        Me.GroupBox8.TabIndex = 34
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Help (saves files first)"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(43, 19)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(99, 23)
        Me.Button16.TabIndex = 1
        Me.Button16.Text = "SBasic help"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(43, 48)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(99, 23)
        Me.Button15.TabIndex = 0
        Me.Button15.Text = "SIMH help"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.Button14)
        Me.GroupBox7.Controls.Add(Me.Button13)
        Me.GroupBox7.Controls.Add(Me.Button11)
        Me.GroupBox7.Controls.Add(Me.Button12)
        Me.GroupBox7.Location = New System.Drawing.Point(800, 12)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(186, 158)
        Me.GroupBox7.TabIndex = 33
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Files"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "Filename"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(52, 129)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(66, 23)
        Me.Button14.TabIndex = 33
        Me.Button14.Text = "Save As"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(52, 100)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(66, 23)
        Me.Button13.TabIndex = 32
        Me.Button13.Text = "Save"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(52, 42)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(66, 23)
        Me.Button11.TabIndex = 30
        Me.Button11.Text = "New"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(52, 71)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(66, 23)
        Me.Button12.TabIndex = 31
        Me.Button12.Text = "Open"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Button17)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.ComboBox1)
        Me.GroupBox6.Location = New System.Drawing.Point(800, 431)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(186, 98)
        Me.GroupBox6.TabIndex = 32
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Function Library"
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(43, 59)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(99, 23)
        Me.Button17.TabIndex = 20
        Me.Button17.Text = "Add at cursor"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(800, 205)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(186, 23)
        Me.Button4.TabIndex = 29
        Me.Button4.Text = "Compile SIMH (Halt to end)"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(800, 263)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(186, 24)
        Me.Button3.TabIndex = 28
        Me.Button3.Text = "Compile EVNEREX"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.TextBox1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(992, 664)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Altair SIMH"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.RichTextBox3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(992, 664)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "EVNEREX Scroll"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label43)
        Me.TabPage5.Controls.Add(Me.Label38)
        Me.TabPage5.Controls.Add(Me.Label37)
        Me.TabPage5.Controls.Add(Me.Label36)
        Me.TabPage5.Controls.Add(Me.Label35)
        Me.TabPage5.Controls.Add(Me.Button7)
        Me.TabPage5.Controls.Add(Me.Label17)
        Me.TabPage5.Controls.Add(Me.TextBox9)
        Me.TabPage5.Controls.Add(Me.Button6)
        Me.TabPage5.Controls.Add(Me.GroupBox4)
        Me.TabPage5.Controls.Add(Me.GroupBox3)
        Me.TabPage5.Controls.Add(Me.GroupBox2)
        Me.TabPage5.Controls.Add(Me.GroupBox1)
        Me.TabPage5.Controls.Add(Me.Label8)
        Me.TabPage5.Controls.Add(Me.TextBox2)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(992, 664)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Rom Image"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(450, 610)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(19, 20)
        Me.Label43.TabIndex = 33
        Me.Label43.Text = "9"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(13, 537)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(231, 13)
        Me.Label38.TabIndex = 32
        Me.Label38.Text = "** Default for mini is all checked except this one"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(13, 504)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(366, 26)
        Me.Label37.TabIndex = 31
        Me.Label37.Text = "*Check to use LCD and echooff TSRs " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(doesn't actually turn echo off unless run the " & _
            "ECHOFF.COM or RADIO.COM)"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(509, 535)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(161, 13)
        Me.Label36.TabIndex = 30
        Me.Label36.Text = "Burn Eprom using Romimage.Bin"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(484, 530)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(19, 20)
        Me.Label35.TabIndex = 29
        Me.Label35.Text = "8"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(363, 610)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(81, 23)
        Me.Button7.TabIndex = 9
        Me.Button7.Text = "Save"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(230, 577)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(87, 13)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "Settings filename"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(322, 574)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(106, 20)
        Me.TextBox9.TabIndex = 7
        Me.TextBox9.Text = "ROMSettings.txt"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(250, 610)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(81, 23)
        Me.Button6.TabIndex = 6
        Me.Button6.Text = "Load"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button36)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.Label31)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.TextBox11)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.Button9)
        Me.GroupBox4.Controls.Add(Me.TextBox8)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Location = New System.Drawing.Point(438, 209)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(506, 112)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "(3) Batch file and romimage file"
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(209, 20)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(103, 28)
        Me.Button36.TabIndex = 31
        Me.Button36.Text = "Create batch file"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(184, 65)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(19, 20)
        Me.Label32.TabIndex = 28
        Me.Label32.Text = "5"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(184, 23)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(19, 20)
        Me.Label31.TabIndex = 27
        Me.Label31.Text = "4"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(14, 65)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(57, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Romimage"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(77, 62)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(92, 20)
        Me.TextBox11.TabIndex = 1
        Me.TextBox11.Text = "Romimage.bin"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(326, 72)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(130, 13)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "Create 32k Romimage.Bin"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(209, 62)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(103, 28)
        Me.Button9.TabIndex = 2
        Me.Button9.Text = "Run batch file"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(77, 25)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(95, 20)
        Me.TextBox8.TabIndex = 1
        Me.TextBox8.Text = "Makerom.bat"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(14, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(51, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Batch file"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox12)
        Me.GroupBox3.Controls.Add(Me.CheckBox11)
        Me.GroupBox3.Controls.Add(Me.CheckBox10)
        Me.GroupBox3.Controls.Add(Me.CheckBox9)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.CheckBox8)
        Me.GroupBox3.Controls.Add(Me.CheckBox7)
        Me.GroupBox3.Controls.Add(Me.CheckBox6)
        Me.GroupBox3.Controls.Add(Me.CheckBox5)
        Me.GroupBox3.Controls.Add(Me.CheckBox4)
        Me.GroupBox3.Controls.Add(Me.Button8)
        Me.GroupBox3.Controls.Add(Me.CheckBox3)
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.TextBox10)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.TextBox6)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.TextBox4)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 40)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(418, 461)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "(1) Essential files and CP/M"
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Checked = True
        Me.CheckBox12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox12.Location = New System.Drawing.Point(211, 383)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(128, 17)
        Me.CheckBox12.TabIndex = 30
        Me.CheckBox12.Text = "Drive A if invalid drive"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Checked = True
        Me.CheckBox11.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox11.Location = New System.Drawing.Point(25, 382)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(114, 17)
        Me.CheckBox11.TabIndex = 29
        Me.CheckBox11.Text = "Drive A and B only"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Checked = True
        Me.CheckBox10.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox10.Location = New System.Drawing.Point(211, 360)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(120, 17)
        Me.CheckBox10.TabIndex = 28
        Me.CheckBox10.Text = "CONIN masks >127"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(25, 359)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(114, 17)
        Me.CheckBox9.TabIndex = 27
        Me.CheckBox9.Text = "A1> user number**"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(230, 414)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(19, 20)
        Me.Label30.TabIndex = 26
        Me.Label30.Text = "2"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RadioButton5)
        Me.GroupBox5.Controls.Add(Me.RadioButton6)
        Me.GroupBox5.Controls.Add(Me.RadioButton4)
        Me.GroupBox5.Controls.Add(Me.RadioButton3)
        Me.GroupBox5.Controls.Add(Me.RadioButton2)
        Me.GroupBox5.Controls.Add(Me.RadioButton1)
        Me.GroupBox5.Controls.Add(Me.Label29)
        Me.GroupBox5.Controls.Add(Me.Button10)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.TextBox12)
        Me.GroupBox5.Controls.Add(Me.TextBox5)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 45)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(401, 174)
        Me.GroupBox5.TabIndex = 24
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Monitor "
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(14, 114)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(174, 17)
        Me.RadioButton5.TabIndex = 38
        Me.RadioButton5.Text = "Auto boot CP/M at 38400 baud"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Checked = True
        Me.RadioButton6.Location = New System.Drawing.Point(15, 137)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(216, 17)
        Me.RadioButton6.TabIndex = 37
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "Auto boot CP/M, Keyboard, LCD, 38400"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(15, 88)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(168, 17)
        Me.RadioButton4.TabIndex = 36
        Me.RadioButton4.Text = "Auto boot CP/M at 9600 baud"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(15, 65)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(168, 17)
        Me.RadioButton3.TabIndex = 35
        Me.RadioButton3.Text = "Auto boot CP/M at 1200 baud"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(15, 42)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(173, 17)
        Me.RadioButton2.TabIndex = 34
        Me.RadioButton2.Text = "Monitor program at 38400 baud"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(15, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(167, 17)
        Me.RadioButton1.TabIndex = 33
        Me.RadioButton1.Text = "Monitor program at 9600 baud"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(296, 111)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(19, 20)
        Me.Label29.TabIndex = 25
        Me.Label29.Text = "1"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(318, 108)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(72, 28)
        Me.Button10.TabIndex = 22
        Me.Button10.Text = "Create"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(249, 61)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(96, 13)
        Me.Label23.TabIndex = 20
        Me.Label23.Text = "Copy to monitor file"
        '
        'TextBox12
        '
        Me.TextBox12.Enabled = False
        Me.TextBox12.Location = New System.Drawing.Point(249, 75)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(96, 20)
        Me.TextBox12.TabIndex = 21
        Me.TextBox12.Text = "dbgmon.asm"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(194, 19)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(198, 20)
        Me.TextBox5.TabIndex = 3
        Me.TextBox5.Text = "dbgmon_autocpm_38400_key_lcd.asm"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(252, 32)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(146, 13)
        Me.Label21.TabIndex = 18
        Me.Label21.Text = "Starts at 0000H, loads CP/M "
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Checked = True
        Me.CheckBox8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox8.Location = New System.Drawing.Point(211, 336)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(185, 17)
        Me.CheckBox8.TabIndex = 17
        Me.CheckBox8.Text = "LCD and echo TSR ready to use*"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Checked = True
        Me.CheckBox7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox7.Location = New System.Drawing.Point(211, 313)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(126, 17)
        Me.CheckBox7.TabIndex = 16
        Me.CheckBox7.Text = "Scan PS/2 keyboard"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Checked = True
        Me.CheckBox6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox6.Location = New System.Drawing.Point(211, 290)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(140, 17)
        Me.CheckBox6.TabIndex = 15
        Me.CheckBox6.Text = "Add autoexec/supersub"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Checked = True
        Me.CheckBox5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox5.Location = New System.Drawing.Point(211, 267)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(148, 17)
        Me.CheckBox5.TabIndex = 14
        Me.CheckBox5.Text = "Short warm boot message"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Checked = True
        Me.CheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox4.Location = New System.Drawing.Point(25, 336)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(110, 17)
        Me.CheckBox4.TabIndex = 13
        Me.CheckBox4.Text = "Add TSR routines"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(255, 411)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(72, 28)
        Me.Button8.TabIndex = 9
        Me.Button8.Text = "Create"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Location = New System.Drawing.Point(25, 313)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(165, 17)
        Me.CheckBox3.TabIndex = 12
        Me.CheckBox3.Text = "Warm boot skips cp/m reload"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(25, 290)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(149, 17)
        Me.CheckBox2.TabIndex = 11
        Me.CheckBox2.Text = "Skip IDE check on reboot"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(25, 267)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(128, 17)
        Me.CheckBox1.TabIndex = 10
        Me.CheckBox1.Text = "Drive A=ram, B=ROM"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(123, 225)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(95, 20)
        Me.TextBox10.TabIndex = 8
        Me.TextBox10.Text = "cpm22-raw.asm"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(22, 228)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(76, 13)
        Me.Label18.TabIndex = 7
        Me.Label18.Text = "Raw CP/M file"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(22, 94)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(0, 13)
        Me.Label10.TabIndex = 6
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(123, 411)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(95, 20)
        Me.TextBox6.TabIndex = 5
        Me.TextBox6.Text = "cpm22-zz.asm"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(22, 414)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(84, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Edited CP/M file"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(36, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Loader"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(124, 19)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(96, 20)
        Me.TextBox4.TabIndex = 0
        Me.TextBox4.Text = "loader-m.asm"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.Button20)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.Button19)
        Me.GroupBox2.Controls.Add(Me.Button18)
        Me.GroupBox2.Location = New System.Drawing.Point(438, 335)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(506, 166)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "(4) Drive F 8000H-100000H"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(13, 91)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(19, 20)
        Me.Label34.TabIndex = 30
        Me.Label34.Text = "7"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(13, 20)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(19, 20)
        Me.Label33.TabIndex = 29
        Me.Label33.Text = "6"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(122, 129)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(190, 13)
        Me.Label28.TabIndex = 10
        Me.Label28.Text = "use ^E to save the new Romimage.Bin"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(120, 116)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(322, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Select one or more (with Shift/arrow keys) files and copy to drive F."
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(122, 81)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(119, 13)
        Me.Label27.TabIndex = 8
        Me.Label27.Text = "and ^E to save and exit"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(122, 68)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(334, 13)
        Me.Label26.TabIndex = 7
        Me.Label26.Text = "Run SIMH using Romimage.Bin  Use R.COM to read in files to drive F"
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(42, 68)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(72, 23)
        Me.Button20.TabIndex = 6
        Me.Button20.Text = "SIMH"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(122, 32)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(177, 13)
        Me.Label25.TabIndex = 5
        Me.Label25.Text = "and save as a bigger Romimage.Bin"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(120, 19)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(353, 13)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "Merge 32k Romimage.Bin above with blank drive F file OneMegBlank.Bin"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(42, 116)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(72, 23)
        Me.Button19.TabIndex = 3
        Me.Button19.Text = "Add files"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(42, 20)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(72, 23)
        Me.Button18.TabIndex = 1
        Me.Button18.Text = "New"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.RichTextBox5)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.Button35)
        Me.GroupBox1.Controls.Add(Me.Button29)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.ListBox2)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Location = New System.Drawing.Point(438, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(506, 158)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "(2) Drive B 2800H to 7FFFH"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(326, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 13)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "Progress"
        '
        'RichTextBox5
        '
        Me.RichTextBox5.Location = New System.Drawing.Point(329, 38)
        Me.RichTextBox5.Name = "RichTextBox5"
        Me.RichTextBox5.Size = New System.Drawing.Size(157, 109)
        Me.RichTextBox5.TabIndex = 31
        Me.RichTextBox5.Text = ""
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(184, 118)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(19, 20)
        Me.Label40.TabIndex = 30
        Me.Label40.Text = "3"
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(209, 106)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(103, 41)
        Me.Button35.TabIndex = 11
        Me.Button35.Text = "Build disk image BDRIVE.BIN"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(188, 19)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(77, 26)
        Me.Button29.TabIndex = 10
        Me.Button29.Text = "Add file"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(188, 51)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(77, 28)
        Me.Button5.TabIndex = 9
        Me.Button5.Text = "Remove file"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Items.AddRange(New Object() {"FORMAT.COM", "RTC.COM", "XMODEM.COM"})
        Me.ListBox2.Location = New System.Drawing.Point(16, 38)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(155, 108)
        Me.ListBox2.TabIndex = 6
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(14, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(28, 13)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Files"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(167, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Source file location eg C:\EVNEREX"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(186, 14)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(108, 20)
        Me.TextBox2.TabIndex = 0
        Me.TextBox2.Text = "C:\EVNEREX"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.TextBox16)
        Me.TabPage6.Controls.Add(Me.Button26)
        Me.TabPage6.Controls.Add(Me.Label39)
        Me.TabPage6.Controls.Add(Me.Button25)
        Me.TabPage6.Controls.Add(Me.TextBox15)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(992, 664)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Lantronix"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(254, 205)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(78, 20)
        Me.TextBox16.TabIndex = 4
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(206, 56)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(73, 28)
        Me.Button26.TabIndex = 3
        Me.Button26.Text = "Telnet test"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(9, 87)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(58, 13)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "Byte 0-255"
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(73, 51)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(70, 27)
        Me.Button25.TabIndex = 1
        Me.Button25.Text = "Send"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(73, 84)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(44, 20)
        Me.TextBox15.TabIndex = 0
        Me.TextBox15.Text = "65"
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Button27)
        Me.TabPage7.Controls.Add(Me.Label42)
        Me.TabPage7.Controls.Add(Me.Button33)
        Me.TabPage7.Controls.Add(Me.Label41)
        Me.TabPage7.Controls.Add(Me.Button32)
        Me.TabPage7.Controls.Add(Me.Button31)
        Me.TabPage7.Controls.Add(Me.Button30)
        Me.TabPage7.Controls.Add(Me.Button28)
        Me.TabPage7.Controls.Add(Me.RichTextBox4)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(992, 664)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Assembly"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(896, 212)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(86, 25)
        Me.Button27.TabIndex = 8
        Me.Button27.Text = "View .LST"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(896, 8)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(71, 26)
        Me.Label42.TabIndex = 7
        Me.Label42.Text = "Use RASM" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " by Sam Porter"
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(896, 181)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(86, 25)
        Me.Button33.TabIndex = 6
        Me.Button33.Text = "Save As"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(896, 72)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(49, 13)
        Me.Label41.TabIndex = 5
        Me.Label41.Text = "Filename"
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(896, 295)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(86, 25)
        Me.Button32.TabIndex = 4
        Me.Button32.Text = "Compile/Run"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(896, 150)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(86, 25)
        Me.Button31.TabIndex = 3
        Me.Button31.Text = "Save"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(896, 119)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(86, 25)
        Me.Button30.TabIndex = 2
        Me.Button30.Text = "Open"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(896, 88)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(86, 25)
        Me.Button28.TabIndex = 1
        Me.Button28.Text = "New"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'RichTextBox4
        '
        Me.RichTextBox4.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox4.Location = New System.Drawing.Point(6, 6)
        Me.RichTextBox4.Name = "RichTextBox4"
        Me.RichTextBox4.Size = New System.Drawing.Size(884, 652)
        Me.RichTextBox4.TabIndex = 0
        Me.RichTextBox4.Text = ""
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.RichTextBox7)
        Me.TabPage8.Controls.Add(Me.Button46)
        Me.TabPage8.Controls.Add(Me.Button41)
        Me.TabPage8.Controls.Add(Me.Button40)
        Me.TabPage8.Controls.Add(Me.Button39)
        Me.TabPage8.Controls.Add(Me.Button38)
        Me.TabPage8.Controls.Add(Me.Button37)
        Me.TabPage8.Controls.Add(Me.Label22)
        Me.TabPage8.Controls.Add(Me.Label12)
        Me.TabPage8.Controls.Add(Me.Button34)
        Me.TabPage8.Controls.Add(Me.RichTextBox6)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(992, 664)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "BDS C"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'RichTextBox7
        '
        Me.RichTextBox7.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox7.Location = New System.Drawing.Point(772, 344)
        Me.RichTextBox7.Name = "RichTextBox7"
        Me.RichTextBox7.Size = New System.Drawing.Size(214, 314)
        Me.RichTextBox7.TabIndex = 10
        Me.RichTextBox7.Text = ""
        Me.RichTextBox7.WordWrap = False
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(772, 312)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(121, 26)
        Me.Button46.TabIndex = 9
        Me.Button46.Text = "Display Line Numbers"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(768, 209)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(214, 25)
        Me.Button41.TabIndex = 8
        Me.Button41.Text = "Compile SIMH "
        Me.Button41.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(768, 240)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(214, 25)
        Me.Button40.TabIndex = 7
        Me.Button40.Text = "Compile SIMH and Download"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(771, 165)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(71, 28)
        Me.Button39.TabIndex = 6
        Me.Button39.Text = "Save As"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(771, 131)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(71, 28)
        Me.Button38.TabIndex = 5
        Me.Button38.Text = "Save"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(771, 97)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(71, 28)
        Me.Button37.TabIndex = 4
        Me.Button37.Text = "Open"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(768, 6)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(218, 13)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "http://www.bdsoft.com/resources/bdsc.html"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(768, 38)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Filename"
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(771, 63)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(71, 28)
        Me.Button34.TabIndex = 1
        Me.Button34.Text = "New"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'RichTextBox6
        '
        Me.RichTextBox6.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox6.Location = New System.Drawing.Point(6, 6)
        Me.RichTextBox6.Name = "RichTextBox6"
        Me.RichTextBox6.Size = New System.Drawing.Size(756, 652)
        Me.RichTextBox6.TabIndex = 0
        Me.RichTextBox6.Text = ""
        '
        'SIMH
        '
        Me.SIMH.Controls.Add(Me.Button22)
        Me.SIMH.Controls.Add(Me.Button21)
        Me.SIMH.Controls.Add(Me.TextBox7)
        Me.SIMH.Controls.Add(Me.Label44)
        Me.SIMH.Location = New System.Drawing.Point(4, 22)
        Me.SIMH.Name = "SIMH"
        Me.SIMH.Padding = New System.Windows.Forms.Padding(3)
        Me.SIMH.Size = New System.Drawing.Size(992, 664)
        Me.SIMH.TabIndex = 8
        Me.SIMH.Text = "SIMH"
        Me.SIMH.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(246, 124)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(98, 44)
        Me.Button22.TabIndex = 3
        Me.Button22.Text = "Send character to punch"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(249, 70)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(96, 40)
        Me.Button21.TabIndex = 2
        Me.Button21.Text = "Wait for Punch output"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(109, 77)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(85, 20)
        Me.TextBox7.TabIndex = 1
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(36, 28)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(224, 13)
        Me.Label44.TabIndex = 0
        Me.Label44.Text = "Experiments talking to the SIMH punch reader"
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.Label62)
        Me.TabPage9.Controls.Add(Me.Label61)
        Me.TabPage9.Controls.Add(Me.Button45)
        Me.TabPage9.Controls.Add(Me.TextBox22)
        Me.TabPage9.Controls.Add(Me.Label60)
        Me.TabPage9.Controls.Add(Me.Button44)
        Me.TabPage9.Controls.Add(Me.Button43)
        Me.TabPage9.Controls.Add(Me.Label59)
        Me.TabPage9.Controls.Add(Me.Button42)
        Me.TabPage9.Controls.Add(Me.Label58)
        Me.TabPage9.Controls.Add(Me.Label57)
        Me.TabPage9.Controls.Add(Me.Label56)
        Me.TabPage9.Controls.Add(Me.Label55)
        Me.TabPage9.Controls.Add(Me.Label54)
        Me.TabPage9.Controls.Add(Me.Label53)
        Me.TabPage9.Controls.Add(Me.Label52)
        Me.TabPage9.Controls.Add(Me.TextBox21)
        Me.TabPage9.Controls.Add(Me.TextBox20)
        Me.TabPage9.Controls.Add(Me.TextBox19)
        Me.TabPage9.Controls.Add(Me.TextBox18)
        Me.TabPage9.Controls.Add(Me.TextBox17)
        Me.TabPage9.Controls.Add(Me.TextBox14)
        Me.TabPage9.Controls.Add(Me.Label51)
        Me.TabPage9.Controls.Add(Me.Label50)
        Me.TabPage9.Controls.Add(Me.Label49)
        Me.TabPage9.Controls.Add(Me.Label48)
        Me.TabPage9.Controls.Add(Me.Label47)
        Me.TabPage9.Controls.Add(Me.Label46)
        Me.TabPage9.Controls.Add(Me.Label45)
        Me.TabPage9.Controls.Add(Me.TextBox13)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(992, 664)
        Me.TabPage9.TabIndex = 9
        Me.TabPage9.Text = "Picaxe Net"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(324, 245)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(200, 13)
        Me.Label62.TabIndex = 29
        Me.Label62.Text = "If leaving this page, restore the baud rate"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(193, 297)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(342, 13)
        Me.Label61.TabIndex = 28
        Me.Label61.Text = "Timer must be off otherwise serial input goes to EVNEREX console screen"
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(70, 326)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(88, 32)
        Me.Button45.TabIndex = 27
        Me.Button45.Text = "Receive"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(208, 326)
        Me.TextBox22.Multiline = True
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(222, 99)
        Me.TextBox22.TabIndex = 26
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(193, 282)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(185, 13)
        Me.Label60.TabIndex = 25
        Me.Label60.Text = "Connect serial cable to propeller port2"
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(174, 243)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(124, 19)
        Me.Button44.TabIndex = 24
        Me.Button44.Text = "19200 and timer on"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(174, 218)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(124, 19)
        Me.Button43.TabIndex = 23
        Me.Button43.Text = "1200 and timer off"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(44, 224)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(50, 13)
        Me.Label59.TabIndex = 22
        Me.Label59.Text = "Baudrate"
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(70, 278)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(88, 32)
        Me.Button42.TabIndex = 21
        Me.Button42.Text = "Send"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(142, 187)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(57, 13)
        Me.Label58.TabIndex = 20
        Me.Label58.Text = "Footer ^W"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(142, 158)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(90, 13)
        Me.Label57.TabIndex = 19
        Me.Label57.Text = "Checksum = data"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(142, 135)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(30, 13)
        Me.Label56.TabIndex = 18
        Me.Label56.Text = "Data"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(142, 106)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(60, 13)
        Me.Label55.TabIndex = 17
        Me.Label55.Text = "Destination"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(142, 80)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(41, 13)
        Me.Label54.TabIndex = 16
        Me.Label54.Text = "Source"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(142, 54)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(79, 13)
        Me.Label53.TabIndex = 15
        Me.Label53.Text = "Packet number"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(142, 32)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(58, 13)
        Me.Label52.TabIndex = 14
        Me.Label52.Text = "Header ^A"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(95, 184)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(25, 20)
        Me.TextBox21.TabIndex = 13
        Me.TextBox21.Text = "23"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(95, 158)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(25, 20)
        Me.TextBox20.TabIndex = 12
        Me.TextBox20.Text = "5"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(95, 132)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(25, 20)
        Me.TextBox19.TabIndex = 11
        Me.TextBox19.Text = "5"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(95, 106)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(25, 20)
        Me.TextBox18.TabIndex = 10
        Me.TextBox18.Text = "2"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(95, 80)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(25, 20)
        Me.TextBox17.TabIndex = 9
        Me.TextBox17.Text = "1"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(95, 54)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(25, 20)
        Me.TextBox14.TabIndex = 8
        Me.TextBox14.Text = "4"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(44, 187)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(34, 13)
        Me.Label51.TabIndex = 7
        Me.Label51.Text = "Byte7"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(44, 161)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(34, 13)
        Me.Label50.TabIndex = 6
        Me.Label50.Text = "Byte6"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(44, 135)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(34, 13)
        Me.Label49.TabIndex = 5
        Me.Label49.Text = "Byte5"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(44, 109)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(34, 13)
        Me.Label48.TabIndex = 4
        Me.Label48.Text = "Byte4"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(44, 83)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(34, 13)
        Me.Label47.TabIndex = 3
        Me.Label47.Text = "Byte3"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(44, 57)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(34, 13)
        Me.Label46.TabIndex = 2
        Me.Label46.Text = "Byte2"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(44, 31)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(34, 13)
        Me.Label45.TabIndex = 1
        Me.Label45.Text = "Byte1"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(95, 28)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(25, 20)
        Me.TextBox13.TabIndex = 0
        Me.TextBox13.Text = "1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoexecToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(70, 20)
        Me.ToolStripMenuItem1.Text = "Radio ASM"
        '
        'AutoexecToolStripMenuItem
        '
        Me.AutoexecToolStripMenuItem.Name = "AutoexecToolStripMenuItem"
        Me.AutoexecToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.AutoexecToolStripMenuItem.Text = "Autoexec"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1022, 753)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EVNEREX "
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.SIMH.ResumeLayout(False)
        Me.SIMH.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComPortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReceiveFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelSessionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeyboardAnd20x4LCDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Udrive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MBASICToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SBASICToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WordstarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssemblyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssemblyASMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NameMeAndRepeaterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents And38400COMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CaptureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaudRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RadioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Radio1200AndONToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AndOFFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EchoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EchoOffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EchoOnAnd38400ForDownloadingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewBoardProgramAndNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
