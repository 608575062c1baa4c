<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents mnuLoad As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents RB2Lux As System.Windows.Forms.RadioButton
    Public WithEvents RB2Temp As System.Windows.Forms.RadioButton
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents RBIConf1 As System.Windows.Forms.RadioButton
    Public WithEvents RBIConf0 As System.Windows.Forms.RadioButton
    Public WithEvents TxtLux As System.Windows.Forms.TextBox
    Public WithEvents TxtTemp As System.Windows.Forms.TextBox
    Public WithEvents LblOC2 As System.Windows.Forms.Label
    Public WithEvents LblOC1 As System.Windows.Forms.Label
    Public WithEvents Shape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents Simulate As System.Windows.Forms.Timer
    Public WithEvents txtRx As System.Windows.Forms.TextBox
    Public WithEvents txtTx As System.Windows.Forms.TextBox
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents CboParity As System.Windows.Forms.ComboBox
    Public WithEvents CboBaudRate As System.Windows.Forms.ComboBox
    Public WithEvents TxtAddress As System.Windows.Forms.TextBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public CMFile1Open As System.Windows.Forms.OpenFileDialog
    Public CMFile1Save As System.Windows.Forms.SaveFileDialog
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents ChkRelay1 As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents Label22 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label31 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents OptCombine1 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents OptCombine2 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents Option1 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents Option2 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.Shape4 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.Shape3 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.Shape2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.Shape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLoad = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuComms = New System.Windows.Forms.ToolStripMenuItem
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.RB2Outside = New System.Windows.Forms.RadioButton
        Me.RB2Whithin = New System.Windows.Forms.RadioButton
        Me.OC2HiThreshEnable = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.RB2Lux = New System.Windows.Forms.RadioButton
        Me.RB2Temp = New System.Windows.Forms.RadioButton
        Me.OC2LoThreshEnable = New System.Windows.Forms.CheckBox
        Me.txtOC2Hyst = New System.Windows.Forms.TextBox
        Me.txtOC2Hi = New System.Windows.Forms.TextBox
        Me.txtOC2Lo = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Command6 = New System.Windows.Forms.Button
        Me.Command5 = New System.Windows.Forms.Button
        Me.LblOC2 = New System.Windows.Forms.Label
        Me.ChkRelay2 = New System.Windows.Forms.CheckBox
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.txtLuxLo = New System.Windows.Forms.TextBox
        Me.txtLuxHi = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtTempHigh = New System.Windows.Forms.TextBox
        Me.txtTempLow = New System.Windows.Forms.TextBox
        Me.TxtLux = New System.Windows.Forms.TextBox
        Me.TxtTemp = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.RBIConf1 = New System.Windows.Forms.RadioButton
        Me.RBIConf0 = New System.Windows.Forms.RadioButton
        Me.LblOC1 = New System.Windows.Forms.Label
        Me.Simulate = New System.Windows.Forms.Timer(Me.components)
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtRx = New System.Windows.Forms.TextBox
        Me.txtTx = New System.Windows.Forms.TextBox
        Me.Command9 = New System.Windows.Forms.Button
        Me.Command8 = New System.Windows.Forms.Button
        Me.CboParity = New System.Windows.Forms.ComboBox
        Me.CboBaudRate = New System.Windows.Forms.ComboBox
        Me.TxtAddress = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.CMFile1Open = New System.Windows.Forms.OpenFileDialog
        Me.CMFile1Save = New System.Windows.Forms.SaveFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.RB1Outside = New System.Windows.Forms.RadioButton
        Me.RB1Whithin = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RB1Lux = New System.Windows.Forms.RadioButton
        Me.RB1Temp = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.OC1HiThreshEnable = New System.Windows.Forms.CheckBox
        Me.OC1LoThreshEnable = New System.Windows.Forms.CheckBox
        Me.txtOC1Hyst = New System.Windows.Forms.TextBox
        Me.txtOC1Hi = New System.Windows.Forms.TextBox
        Me.txtOC1Lo = New System.Windows.Forms.TextBox
        Me.Command4 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.ChkRelay10 = New System.Windows.Forms.CheckBox
        Me.ChkRelay1 = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.Label22 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label31 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.OptCombine1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.OptCombine2 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Option1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Option2 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Comm1 = New System.IO.Ports.SerialPort(Me.components)
        Me.RBVModeL = New System.Windows.Forms.RadioButton
        Me.RBVModeT = New System.Windows.Forms.RadioButton
        Me.RBIModeL = New System.Windows.Forms.RadioButton
        Me.RBIModeT = New System.Windows.Forms.RadioButton
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.IoutWrite = New System.Windows.Forms.Button
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.IoutRead = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtIHi = New System.Windows.Forms.TextBox
        Me.txtILo = New System.Windows.Forms.TextBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.VoutWrite = New System.Windows.Forms.Button
        Me.VoutRead = New System.Windows.Forms.Button
        Me.txtVHi = New System.Windows.Forms.TextBox
        Me.txtVLo = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.MainMenu1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.ChkRelay1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OptCombine1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OptCombine2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 13)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Shape4, Me.Shape3, Me.Shape2, Me.Shape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(590, 66)
        Me.ShapeContainer1.TabIndex = 90
        Me.ShapeContainer1.TabStop = False
        '
        'Shape4
        '
        Me.Shape4.BackColor = System.Drawing.Color.Red
        Me.Shape4.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.Shape4.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Shape4.FillColor = System.Drawing.Color.Black
        Me.Shape4.Location = New System.Drawing.Point(316, 31)
        Me.Shape4.Name = "Shape4"
        Me.Shape4.Size = New System.Drawing.Size(91, 20)
        '
        'Shape3
        '
        Me.Shape3.BackColor = System.Drawing.SystemColors.Window
        Me.Shape3.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Shape3.FillColor = System.Drawing.Color.Black
        Me.Shape3.Location = New System.Drawing.Point(316, 31)
        Me.Shape3.Name = "Shape3"
        Me.Shape3.Size = New System.Drawing.Size(256, 20)
        '
        'Shape2
        '
        Me.Shape2.BackColor = System.Drawing.Color.Red
        Me.Shape2.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.Shape2.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Shape2.FillColor = System.Drawing.Color.Black
        Me.Shape2.Location = New System.Drawing.Point(11, 33)
        Me.Shape2.Name = "Shape2"
        Me.Shape2.Size = New System.Drawing.Size(91, 20)
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.Window
        Me.Shape1.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Shape1.FillColor = System.Drawing.Color.Black
        Me.Shape1.Location = New System.Drawing.Point(11, 33)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(256, 20)
        '
        'MainMenu1
        '
        Me.MainMenu1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuComms})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(615, 24)
        Me.MainMenu1.TabIndex = 72
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLoad, Me.mnuSaveAs, Me.mnuSave, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuLoad
        '
        Me.mnuLoad.Name = "mnuLoad"
        Me.mnuLoad.Size = New System.Drawing.Size(114, 22)
        Me.mnuLoad.Text = "&Load"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Size = New System.Drawing.Size(114, 22)
        Me.mnuSaveAs.Text = "Save &As"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(114, 22)
        Me.mnuSave.Text = "&Save"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(114, 22)
        Me.mnuExit.Text = "E&xit"
        '
        'mnuComms
        '
        Me.mnuComms.Name = "mnuComms"
        Me.mnuComms.Size = New System.Drawing.Size(61, 20)
        Me.mnuComms.Text = "&Comms"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Panel4)
        Me.Frame3.Controls.Add(Me.OC2HiThreshEnable)
        Me.Frame3.Controls.Add(Me.Panel3)
        Me.Frame3.Controls.Add(Me.OC2LoThreshEnable)
        Me.Frame3.Controls.Add(Me.txtOC2Hyst)
        Me.Frame3.Controls.Add(Me.txtOC2Hi)
        Me.Frame3.Controls.Add(Me.txtOC2Lo)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Controls.Add(Me.Command6)
        Me.Frame3.Controls.Add(Me.Command5)
        Me.Frame3.Controls.Add(Me.LblOC2)
        Me.Frame3.Controls.Add(Me.ChkRelay2)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(317, 112)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(285, 254)
        Me.Frame3.TabIndex = 70
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Open Collector Output 2"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.RB2Outside)
        Me.Panel4.Controls.Add(Me.RB2Whithin)
        Me.Panel4.Location = New System.Drawing.Point(135, 22)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(124, 51)
        Me.Panel4.TabIndex = 77
        '
        'RB2Outside
        '
        Me.RB2Outside.AutoSize = True
        Me.RB2Outside.Location = New System.Drawing.Point(3, 28)
        Me.RB2Outside.Name = "RB2Outside"
        Me.RB2Outside.Size = New System.Drawing.Size(116, 17)
        Me.RB2Outside.TabIndex = 1
        Me.RB2Outside.TabStop = True
        Me.RB2Outside.Text = "Outside Thresholds"
        Me.RB2Outside.UseVisualStyleBackColor = True
        '
        'RB2Whithin
        '
        Me.RB2Whithin.AutoSize = True
        Me.RB2Whithin.Location = New System.Drawing.Point(3, 3)
        Me.RB2Whithin.Name = "RB2Whithin"
        Me.RB2Whithin.Size = New System.Drawing.Size(110, 17)
        Me.RB2Whithin.TabIndex = 0
        Me.RB2Whithin.TabStop = True
        Me.RB2Whithin.Text = "Within Thresholds"
        Me.RB2Whithin.UseVisualStyleBackColor = True
        '
        'OC2HiThreshEnable
        '
        Me.OC2HiThreshEnable.AutoSize = True
        Me.OC2HiThreshEnable.Location = New System.Drawing.Point(188, 115)
        Me.OC2HiThreshEnable.Name = "OC2HiThreshEnable"
        Me.OC2HiThreshEnable.Size = New System.Drawing.Size(15, 14)
        Me.OC2HiThreshEnable.TabIndex = 98
        Me.OC2HiThreshEnable.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.RB2Lux)
        Me.Panel3.Controls.Add(Me.RB2Temp)
        Me.Panel3.Location = New System.Drawing.Point(24, 22)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(105, 46)
        Me.Panel3.TabIndex = 76
        '
        'RB2Lux
        '
        Me.RB2Lux.BackColor = System.Drawing.SystemColors.Control
        Me.RB2Lux.Checked = True
        Me.RB2Lux.Cursor = System.Windows.Forms.Cursors.Default
        Me.RB2Lux.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptCombine2.SetIndex(Me.RB2Lux, CType(1, Short))
        Me.RB2Lux.Location = New System.Drawing.Point(3, 27)
        Me.RB2Lux.Name = "RB2Lux"
        Me.RB2Lux.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RB2Lux.Size = New System.Drawing.Size(49, 17)
        Me.RB2Lux.TabIndex = 72
        Me.RB2Lux.TabStop = True
        Me.RB2Lux.Text = "Light"
        Me.RB2Lux.UseVisualStyleBackColor = False
        '
        'RB2Temp
        '
        Me.RB2Temp.BackColor = System.Drawing.SystemColors.Control
        Me.RB2Temp.Cursor = System.Windows.Forms.Cursors.Default
        Me.RB2Temp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptCombine2.SetIndex(Me.RB2Temp, CType(0, Short))
        Me.RB2Temp.Location = New System.Drawing.Point(3, 4)
        Me.RB2Temp.Name = "RB2Temp"
        Me.RB2Temp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RB2Temp.Size = New System.Drawing.Size(92, 17)
        Me.RB2Temp.TabIndex = 71
        Me.RB2Temp.TabStop = True
        Me.RB2Temp.Text = "Temperature"
        Me.RB2Temp.UseVisualStyleBackColor = False
        '
        'OC2LoThreshEnable
        '
        Me.OC2LoThreshEnable.AutoSize = True
        Me.OC2LoThreshEnable.Location = New System.Drawing.Point(188, 91)
        Me.OC2LoThreshEnable.Name = "OC2LoThreshEnable"
        Me.OC2LoThreshEnable.Size = New System.Drawing.Size(15, 14)
        Me.OC2LoThreshEnable.TabIndex = 97
        Me.OC2LoThreshEnable.UseVisualStyleBackColor = True
        '
        'txtOC2Hyst
        '
        Me.txtOC2Hyst.Location = New System.Drawing.Point(137, 135)
        Me.txtOC2Hyst.Name = "txtOC2Hyst"
        Me.txtOC2Hyst.Size = New System.Drawing.Size(47, 20)
        Me.txtOC2Hyst.TabIndex = 96
        Me.txtOC2Hyst.Text = "0"
        '
        'txtOC2Hi
        '
        Me.txtOC2Hi.Location = New System.Drawing.Point(137, 112)
        Me.txtOC2Hi.Name = "txtOC2Hi"
        Me.txtOC2Hi.Size = New System.Drawing.Size(46, 20)
        Me.txtOC2Hi.TabIndex = 95
        Me.txtOC2Hi.Text = "65535"
        '
        'txtOC2Lo
        '
        Me.txtOC2Lo.Location = New System.Drawing.Point(138, 89)
        Me.txtOC2Lo.Name = "txtOC2Lo"
        Me.txtOC2Lo.Size = New System.Drawing.Size(45, 20)
        Me.txtOC2Lo.TabIndex = 94
        Me.txtOC2Lo.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(76, 138)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 93
        Me.Label6.Text = "Hysteresis"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(45, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 13)
        Me.Label5.TabIndex = 92
        Me.Label5.Text = "Upper Threshold"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(45, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "Lower Threshold"
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(43, 217)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(76, 29)
        Me.Command6.TabIndex = 88
        Me.Command6.Text = "Read"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(177, 217)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(72, 29)
        Me.Command5.TabIndex = 87
        Me.Command5.Text = "Write"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'LblOC2
        '
        Me.LblOC2.BackColor = System.Drawing.SystemColors.Control
        Me.LblOC2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOC2.ForeColor = System.Drawing.Color.Black
        Me.Label31.SetIndex(Me.LblOC2, CType(1, Short))
        Me.LblOC2.Location = New System.Drawing.Point(138, 181)
        Me.LblOC2.Name = "LblOC2"
        Me.LblOC2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOC2.Size = New System.Drawing.Size(39, 15)
        Me.LblOC2.TabIndex = 61
        Me.LblOC2.Text = "OFF"
        '
        'ChkRelay2
        '
        Me.ChkRelay2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkRelay2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkRelay2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkRelay2.Location = New System.Drawing.Point(46, 181)
        Me.ChkRelay2.Name = "ChkRelay2"
        Me.ChkRelay2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkRelay2.Size = New System.Drawing.Size(85, 17)
        Me.ChkRelay2.TabIndex = 22
        Me.ChkRelay2.Text = "Force OC2"
        Me.ChkRelay2.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.txtLuxLo)
        Me.Frame6.Controls.Add(Me.txtLuxHi)
        Me.Frame6.Controls.Add(Me.Label15)
        Me.Frame6.Controls.Add(Me.Label14)
        Me.Frame6.Controls.Add(Me.txtTempHigh)
        Me.Frame6.Controls.Add(Me.txtTempLow)
        Me.Frame6.Controls.Add(Me.TxtLux)
        Me.Frame6.Controls.Add(Me.TxtTemp)
        Me.Frame6.Controls.Add(Me.Label12)
        Me.Frame6.Controls.Add(Me.Label13)
        Me.Frame6.Controls.Add(Me.ShapeContainer1)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(12, 27)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(590, 79)
        Me.Frame6.TabIndex = 18
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "Readings"
        '
        'txtLuxLo
        '
        Me.txtLuxLo.Location = New System.Drawing.Point(11, 20)
        Me.txtLuxLo.Name = "txtLuxLo"
        Me.txtLuxLo.Size = New System.Drawing.Size(47, 20)
        Me.txtLuxLo.TabIndex = 96
        Me.txtLuxLo.Text = "0"
        '
        'txtLuxHi
        '
        Me.txtLuxHi.Location = New System.Drawing.Point(227, 19)
        Me.txtLuxHi.Name = "txtLuxHi"
        Me.txtLuxHi.Size = New System.Drawing.Size(42, 20)
        Me.txtLuxHi.TabIndex = 95
        Me.txtLuxHi.Text = "800"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(479, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(14, 13)
        Me.Label15.TabIndex = 94
        Me.Label15.Text = "C"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(169, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(24, 13)
        Me.Label14.TabIndex = 93
        Me.Label14.Text = "Lux"
        '
        'txtTempHigh
        '
        Me.txtTempHigh.Location = New System.Drawing.Point(531, 18)
        Me.txtTempHigh.Name = "txtTempHigh"
        Me.txtTempHigh.Size = New System.Drawing.Size(42, 20)
        Me.txtTempHigh.TabIndex = 92
        Me.txtTempHigh.Text = "35"
        '
        'txtTempLow
        '
        Me.txtTempLow.Location = New System.Drawing.Point(315, 18)
        Me.txtTempLow.Name = "txtTempLow"
        Me.txtTempLow.Size = New System.Drawing.Size(47, 20)
        Me.txtTempLow.TabIndex = 91
        Me.txtTempLow.Text = "15"
        '
        'TxtLux
        '
        Me.TxtLux.AcceptsReturn = True
        Me.TxtLux.BackColor = System.Drawing.SystemColors.Window
        Me.TxtLux.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtLux.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLux.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLux.Location = New System.Drawing.Point(123, 20)
        Me.TxtLux.MaxLength = 0
        Me.TxtLux.Name = "TxtLux"
        Me.TxtLux.ReadOnly = True
        Me.TxtLux.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLux.Size = New System.Drawing.Size(40, 20)
        Me.TxtLux.TabIndex = 25
        Me.TxtLux.Text = "FAIL"
        Me.TxtLux.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtTemp
        '
        Me.TxtTemp.AcceptsReturn = True
        Me.TxtTemp.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTemp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTemp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTemp.Location = New System.Drawing.Point(444, 19)
        Me.TxtTemp.MaxLength = 0
        Me.TxtTemp.Name = "TxtTemp"
        Me.TxtTemp.ReadOnly = True
        Me.TxtTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTemp.Size = New System.Drawing.Size(33, 20)
        Me.TxtTemp.TabIndex = 24
        Me.TxtTemp.Text = "FAIL"
        Me.TxtTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(77, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(41, 14)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "Light"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(374, 21)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(70, 17)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "Temperature"
        '
        'RBIConf1
        '
        Me.RBIConf1.BackColor = System.Drawing.SystemColors.Control
        Me.RBIConf1.Cursor = System.Windows.Forms.Cursors.Default
        Me.RBIConf1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me.RBIConf1, CType(1, Short))
        Me.RBIConf1.Location = New System.Drawing.Point(3, 28)
        Me.RBIConf1.Name = "RBIConf1"
        Me.RBIConf1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RBIConf1.Size = New System.Drawing.Size(73, 17)
        Me.RBIConf1.TabIndex = 43
        Me.RBIConf1.TabStop = True
        Me.RBIConf1.Text = "4-20mA"
        Me.RBIConf1.UseVisualStyleBackColor = False
        '
        'RBIConf0
        '
        Me.RBIConf0.BackColor = System.Drawing.SystemColors.Control
        Me.RBIConf0.Checked = True
        Me.RBIConf0.Cursor = System.Windows.Forms.Cursors.Default
        Me.RBIConf0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me.RBIConf0, CType(0, Short))
        Me.RBIConf0.Location = New System.Drawing.Point(3, 2)
        Me.RBIConf0.Name = "RBIConf0"
        Me.RBIConf0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RBIConf0.Size = New System.Drawing.Size(73, 21)
        Me.RBIConf0.TabIndex = 42
        Me.RBIConf0.TabStop = True
        Me.RBIConf0.Text = "0-20mA"
        Me.RBIConf0.UseVisualStyleBackColor = False
        '
        'LblOC1
        '
        Me.LblOC1.BackColor = System.Drawing.SystemColors.Control
        Me.LblOC1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOC1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.SetIndex(Me.LblOC1, CType(0, Short))
        Me.LblOC1.Location = New System.Drawing.Point(150, 180)
        Me.LblOC1.Name = "LblOC1"
        Me.LblOC1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOC1.Size = New System.Drawing.Size(29, 16)
        Me.LblOC1.TabIndex = 60
        Me.LblOC1.Text = "OFF"
        '
        'Simulate
        '
        Me.Simulate.Interval = 500
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Button1)
        Me.Frame5.Controls.Add(Me.txtRx)
        Me.Frame5.Controls.Add(Me.txtTx)
        Me.Frame5.Controls.Add(Me.Command9)
        Me.Frame5.Controls.Add(Me.Command8)
        Me.Frame5.Controls.Add(Me.CboParity)
        Me.Frame5.Controls.Add(Me.CboBaudRate)
        Me.Frame5.Controls.Add(Me.TxtAddress)
        Me.Frame5.Controls.Add(Me.Label17)
        Me.Frame5.Controls.Add(Me.Label11)
        Me.Frame5.Controls.Add(Me.Label20)
        Me.Frame5.Controls.Add(Me.Label19)
        Me.Frame5.Controls.Add(Me.Label18)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(12, 616)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(596, 106)
        Me.Frame5.TabIndex = 11
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Communications"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(506, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(84, 25)
        Me.Button1.TabIndex = 96
        Me.Button1.Text = "Read"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtRx
        '
        Me.txtRx.AcceptsReturn = True
        Me.txtRx.BackColor = System.Drawing.SystemColors.Window
        Me.txtRx.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRx.Location = New System.Drawing.Point(60, 78)
        Me.txtRx.MaxLength = 0
        Me.txtRx.Name = "txtRx"
        Me.txtRx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRx.Size = New System.Drawing.Size(422, 20)
        Me.txtRx.TabIndex = 93
        Me.txtRx.Text = "Text1"
        '
        'txtTx
        '
        Me.txtTx.AcceptsReturn = True
        Me.txtTx.BackColor = System.Drawing.SystemColors.Window
        Me.txtTx.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTx.Location = New System.Drawing.Point(60, 51)
        Me.txtTx.MaxLength = 0
        Me.txtTx.Name = "txtTx"
        Me.txtTx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTx.Size = New System.Drawing.Size(422, 20)
        Me.txtTx.TabIndex = 92
        Me.txtTx.Text = "Text1"
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.SystemColors.Control
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(506, 78)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(85, 24)
        Me.Command9.TabIndex = 91
        Me.Command9.Text = "Reset Comms"
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.SystemColors.Control
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(506, 48)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(84, 24)
        Me.Command8.TabIndex = 90
        Me.Command8.Text = "Write"
        Me.Command8.UseVisualStyleBackColor = False
        '
        'CboParity
        '
        Me.CboParity.BackColor = System.Drawing.SystemColors.Window
        Me.CboParity.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboParity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboParity.Location = New System.Drawing.Point(417, 17)
        Me.CboParity.Name = "CboParity"
        Me.CboParity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboParity.Size = New System.Drawing.Size(65, 21)
        Me.CboParity.TabIndex = 16
        '
        'CboBaudRate
        '
        Me.CboBaudRate.BackColor = System.Drawing.SystemColors.Window
        Me.CboBaudRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBaudRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboBaudRate.Location = New System.Drawing.Point(256, 17)
        Me.CboBaudRate.Name = "CboBaudRate"
        Me.CboBaudRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboBaudRate.Size = New System.Drawing.Size(65, 21)
        Me.CboBaudRate.TabIndex = 14
        '
        'TxtAddress
        '
        Me.TxtAddress.AcceptsReturn = True
        Me.TxtAddress.BackColor = System.Drawing.SystemColors.Window
        Me.TxtAddress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress.Location = New System.Drawing.Point(111, 19)
        Me.TxtAddress.MaxLength = 0
        Me.TxtAddress.Name = "TxtAddress"
        Me.TxtAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress.Size = New System.Drawing.Size(41, 20)
        Me.TxtAddress.TabIndex = 12
        Me.TxtAddress.Text = "1"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(3, 78)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(49, 17)
        Me.Label17.TabIndex = 95
        Me.Label17.Text = "Receive:"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(3, 54)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(49, 17)
        Me.Label11.TabIndex = 94
        Me.Label11.Text = "Transmit:"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(374, 19)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(39, 17)
        Me.Label20.TabIndex = 17
        Me.Label20.Text = "Parity"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(194, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(57, 17)
        Me.Label19.TabIndex = 15
        Me.Label19.Text = "BaudRate"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(16, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(89, 17)
        Me.Label18.TabIndex = 13
        Me.Label18.Text = "Modbus Address"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 200
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Panel2)
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.OC1HiThreshEnable)
        Me.Frame1.Controls.Add(Me.OC1LoThreshEnable)
        Me.Frame1.Controls.Add(Me.txtOC1Hyst)
        Me.Frame1.Controls.Add(Me.txtOC1Hi)
        Me.Frame1.Controls.Add(Me.txtOC1Lo)
        Me.Frame1.Controls.Add(Me.Command4)
        Me.Frame1.Controls.Add(Me.Command3)
        Me.Frame1.Controls.Add(Me.ChkRelay10)
        Me.Frame1.Controls.Add(Me.LblOC1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 112)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(269, 254)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Open Collector Output 1"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.RB1Outside)
        Me.Panel2.Controls.Add(Me.RB1Whithin)
        Me.Panel2.Location = New System.Drawing.Point(125, 22)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(137, 58)
        Me.Panel2.TabIndex = 83
        '
        'RB1Outside
        '
        Me.RB1Outside.AutoSize = True
        Me.RB1Outside.Location = New System.Drawing.Point(9, 27)
        Me.RB1Outside.Name = "RB1Outside"
        Me.RB1Outside.Size = New System.Drawing.Size(116, 17)
        Me.RB1Outside.TabIndex = 71
        Me.RB1Outside.TabStop = True
        Me.RB1Outside.Text = "Outside Thresholds"
        Me.RB1Outside.UseVisualStyleBackColor = True
        '
        'RB1Whithin
        '
        Me.RB1Whithin.AutoSize = True
        Me.RB1Whithin.Location = New System.Drawing.Point(9, 4)
        Me.RB1Whithin.Name = "RB1Whithin"
        Me.RB1Whithin.Size = New System.Drawing.Size(110, 17)
        Me.RB1Whithin.TabIndex = 70
        Me.RB1Whithin.TabStop = True
        Me.RB1Whithin.Text = "Within Thresholds"
        Me.RB1Whithin.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RB1Lux)
        Me.Panel1.Controls.Add(Me.RB1Temp)
        Me.Panel1.Location = New System.Drawing.Point(24, 22)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(104, 58)
        Me.Panel1.TabIndex = 76
        '
        'RB1Lux
        '
        Me.RB1Lux.BackColor = System.Drawing.SystemColors.Control
        Me.RB1Lux.Checked = True
        Me.RB1Lux.Cursor = System.Windows.Forms.Cursors.Default
        Me.RB1Lux.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB1Lux.Location = New System.Drawing.Point(8, 26)
        Me.RB1Lux.Name = "RB1Lux"
        Me.RB1Lux.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RB1Lux.Size = New System.Drawing.Size(49, 17)
        Me.RB1Lux.TabIndex = 68
        Me.RB1Lux.TabStop = True
        Me.RB1Lux.Text = "Light"
        Me.RB1Lux.UseVisualStyleBackColor = False
        '
        'RB1Temp
        '
        Me.RB1Temp.BackColor = System.Drawing.SystemColors.Control
        Me.RB1Temp.Cursor = System.Windows.Forms.Cursors.Default
        Me.RB1Temp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB1Temp.Location = New System.Drawing.Point(8, 3)
        Me.RB1Temp.Name = "RB1Temp"
        Me.RB1Temp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RB1Temp.Size = New System.Drawing.Size(93, 17)
        Me.RB1Temp.TabIndex = 69
        Me.RB1Temp.TabStop = True
        Me.RB1Temp.Text = "Temperature"
        Me.RB1Temp.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(77, 145)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 82
        Me.Label3.Text = "Hysteresis"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(46, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "Upper Threshold"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(46, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 80
        Me.Label1.Text = "Lower Threshold"
        '
        'OC1HiThreshEnable
        '
        Me.OC1HiThreshEnable.AutoSize = True
        Me.OC1HiThreshEnable.Location = New System.Drawing.Point(203, 118)
        Me.OC1HiThreshEnable.Name = "OC1HiThreshEnable"
        Me.OC1HiThreshEnable.Size = New System.Drawing.Size(15, 14)
        Me.OC1HiThreshEnable.TabIndex = 79
        Me.OC1HiThreshEnable.UseVisualStyleBackColor = True
        '
        'OC1LoThreshEnable
        '
        Me.OC1LoThreshEnable.AutoSize = True
        Me.OC1LoThreshEnable.Location = New System.Drawing.Point(203, 93)
        Me.OC1LoThreshEnable.Name = "OC1LoThreshEnable"
        Me.OC1LoThreshEnable.Size = New System.Drawing.Size(15, 14)
        Me.OC1LoThreshEnable.TabIndex = 78
        Me.OC1LoThreshEnable.UseVisualStyleBackColor = True
        '
        'txtOC1Hyst
        '
        Me.txtOC1Hyst.Location = New System.Drawing.Point(150, 141)
        Me.txtOC1Hyst.Name = "txtOC1Hyst"
        Me.txtOC1Hyst.Size = New System.Drawing.Size(47, 20)
        Me.txtOC1Hyst.TabIndex = 77
        Me.txtOC1Hyst.Text = "0"
        '
        'txtOC1Hi
        '
        Me.txtOC1Hi.Location = New System.Drawing.Point(150, 115)
        Me.txtOC1Hi.Name = "txtOC1Hi"
        Me.txtOC1Hi.Size = New System.Drawing.Size(47, 20)
        Me.txtOC1Hi.TabIndex = 76
        Me.txtOC1Hi.Text = "65535"
        '
        'txtOC1Lo
        '
        Me.txtOC1Lo.Location = New System.Drawing.Point(150, 90)
        Me.txtOC1Lo.Name = "txtOC1Lo"
        Me.txtOC1Lo.Size = New System.Drawing.Size(47, 20)
        Me.txtOC1Lo.TabIndex = 75
        Me.txtOC1Lo.Text = "0"
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(153, 217)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(81, 29)
        Me.Command4.TabIndex = 65
        Me.Command4.Text = "Write"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(19, 217)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(79, 29)
        Me.Command3.TabIndex = 64
        Me.Command3.Text = "Read"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'ChkRelay10
        '
        Me.ChkRelay10.BackColor = System.Drawing.SystemColors.Control
        Me.ChkRelay10.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkRelay10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkRelay10.Location = New System.Drawing.Point(52, 181)
        Me.ChkRelay10.Name = "ChkRelay10"
        Me.ChkRelay10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkRelay10.Size = New System.Drawing.Size(80, 17)
        Me.ChkRelay10.TabIndex = 23
        Me.ChkRelay10.Text = "Force OC1"
        Me.ChkRelay10.UseVisualStyleBackColor = False
        '
        'Label22
        '
        '
        'Label31
        '
        '
        'OptCombine1
        '
        '
        'OptCombine2
        '
        '
        'Option1
        '
        '
        'Option2
        '
        '
        'RBVModeL
        '
        Me.RBVModeL.AutoSize = True
        Me.RBVModeL.Location = New System.Drawing.Point(8, 27)
        Me.RBVModeL.Name = "RBVModeL"
        Me.RBVModeL.Size = New System.Drawing.Size(48, 17)
        Me.RBVModeL.TabIndex = 1
        Me.RBVModeL.TabStop = True
        Me.RBVModeL.Text = "Light"
        Me.RBVModeL.UseVisualStyleBackColor = True
        '
        'RBVModeT
        '
        Me.RBVModeT.AutoSize = True
        Me.RBVModeT.Location = New System.Drawing.Point(8, 3)
        Me.RBVModeT.Name = "RBVModeT"
        Me.RBVModeT.Size = New System.Drawing.Size(85, 17)
        Me.RBVModeT.TabIndex = 0
        Me.RBVModeT.TabStop = True
        Me.RBVModeT.Text = "Temperature"
        Me.RBVModeT.UseVisualStyleBackColor = True
        '
        'RBIModeL
        '
        Me.RBIModeL.AutoSize = True
        Me.RBIModeL.Location = New System.Drawing.Point(6, 29)
        Me.RBIModeL.Name = "RBIModeL"
        Me.RBIModeL.Size = New System.Drawing.Size(48, 17)
        Me.RBIModeL.TabIndex = 1
        Me.RBIModeL.TabStop = True
        Me.RBIModeL.Text = "Light"
        Me.RBIModeL.UseVisualStyleBackColor = True
        '
        'RBIModeT
        '
        Me.RBIModeT.AutoSize = True
        Me.RBIModeT.Location = New System.Drawing.Point(6, 3)
        Me.RBIModeT.Name = "RBIModeT"
        Me.RBIModeT.Size = New System.Drawing.Size(85, 17)
        Me.RBIModeT.TabIndex = 0
        Me.RBIModeT.TabStop = True
        Me.RBIModeT.Text = "Temperature"
        Me.RBIModeT.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.IoutWrite)
        Me.GroupBox8.Controls.Add(Me.Panel6)
        Me.GroupBox8.Controls.Add(Me.IoutRead)
        Me.GroupBox8.Controls.Add(Me.Panel5)
        Me.GroupBox8.Controls.Add(Me.Label8)
        Me.GroupBox8.Controls.Add(Me.Label7)
        Me.GroupBox8.Controls.Add(Me.txtIHi)
        Me.GroupBox8.Controls.Add(Me.txtILo)
        Me.GroupBox8.Location = New System.Drawing.Point(12, 386)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(269, 198)
        Me.GroupBox8.TabIndex = 74
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Current Output"
        '
        'IoutWrite
        '
        Me.IoutWrite.Location = New System.Drawing.Point(167, 155)
        Me.IoutWrite.Name = "IoutWrite"
        Me.IoutWrite.Size = New System.Drawing.Size(81, 30)
        Me.IoutWrite.TabIndex = 79
        Me.IoutWrite.Text = "Write"
        Me.IoutWrite.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.RBIConf1)
        Me.Panel6.Controls.Add(Me.RBIConf0)
        Me.Panel6.Location = New System.Drawing.Point(159, 19)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(89, 52)
        Me.Panel6.TabIndex = 77
        '
        'IoutRead
        '
        Me.IoutRead.Location = New System.Drawing.Point(26, 156)
        Me.IoutRead.Name = "IoutRead"
        Me.IoutRead.Size = New System.Drawing.Size(79, 30)
        Me.IoutRead.TabIndex = 78
        Me.IoutRead.Text = "Read"
        Me.IoutRead.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.RBIModeL)
        Me.Panel5.Controls.Add(Me.RBIModeT)
        Me.Panel5.Location = New System.Drawing.Point(26, 19)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(93, 51)
        Me.Panel5.TabIndex = 76
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(49, 120)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 13)
        Me.Label8.TabIndex = 77
        Me.Label8.Text = "Upper Bound"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(49, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 13)
        Me.Label7.TabIndex = 76
        Me.Label7.Text = "Lower Bound"
        '
        'txtIHi
        '
        Me.txtIHi.Location = New System.Drawing.Point(132, 117)
        Me.txtIHi.Name = "txtIHi"
        Me.txtIHi.Size = New System.Drawing.Size(70, 20)
        Me.txtIHi.TabIndex = 75
        '
        'txtILo
        '
        Me.txtILo.Location = New System.Drawing.Point(132, 86)
        Me.txtILo.Name = "txtILo"
        Me.txtILo.Size = New System.Drawing.Size(70, 20)
        Me.txtILo.TabIndex = 74
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Panel7)
        Me.GroupBox9.Controls.Add(Me.VoutWrite)
        Me.GroupBox9.Controls.Add(Me.VoutRead)
        Me.GroupBox9.Controls.Add(Me.txtVHi)
        Me.GroupBox9.Controls.Add(Me.txtVLo)
        Me.GroupBox9.Controls.Add(Me.Label10)
        Me.GroupBox9.Controls.Add(Me.Label9)
        Me.GroupBox9.Location = New System.Drawing.Point(317, 386)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(285, 198)
        Me.GroupBox9.TabIndex = 75
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Voltage Output"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.RBVModeL)
        Me.Panel7.Controls.Add(Me.RBVModeT)
        Me.Panel7.Location = New System.Drawing.Point(66, 21)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(139, 50)
        Me.Panel7.TabIndex = 78
        '
        'VoutWrite
        '
        Me.VoutWrite.Location = New System.Drawing.Point(165, 155)
        Me.VoutWrite.Name = "VoutWrite"
        Me.VoutWrite.Size = New System.Drawing.Size(90, 31)
        Me.VoutWrite.TabIndex = 7
        Me.VoutWrite.Text = "Write"
        Me.VoutWrite.UseVisualStyleBackColor = True
        '
        'VoutRead
        '
        Me.VoutRead.Location = New System.Drawing.Point(24, 155)
        Me.VoutRead.Name = "VoutRead"
        Me.VoutRead.Size = New System.Drawing.Size(88, 31)
        Me.VoutRead.TabIndex = 6
        Me.VoutRead.Text = "Read"
        Me.VoutRead.UseVisualStyleBackColor = True
        '
        'txtVHi
        '
        Me.txtVHi.Location = New System.Drawing.Point(135, 110)
        Me.txtVHi.Name = "txtVHi"
        Me.txtVHi.Size = New System.Drawing.Size(70, 20)
        Me.txtVHi.TabIndex = 5
        '
        'txtVLo
        '
        Me.txtVLo.Location = New System.Drawing.Point(135, 84)
        Me.txtVLo.Name = "txtVLo"
        Me.txtVLo.Size = New System.Drawing.Size(70, 20)
        Me.txtVLo.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(49, 113)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Upper Bound"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(49, 89)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Lower Bound"
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(615, 754)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(10, 36)
        Me.MaximizeBox = False
        Me.Name = "FrmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CYLELIX-275 Modbus Light Sensor Configurator"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.ChkRelay1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OptCombine1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OptCombine2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Comm1 As System.IO.Ports.SerialPort
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtTempHigh As System.Windows.Forms.TextBox
    Friend WithEvents txtTempLow As System.Windows.Forms.TextBox
    Public WithEvents Shape2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Shape4 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents Shape3 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents RB1Temp As System.Windows.Forms.RadioButton
    Public WithEvents RB1Lux As System.Windows.Forms.RadioButton
    Friend WithEvents RB1Outside As System.Windows.Forms.RadioButton
    Friend WithEvents RB1Whithin As System.Windows.Forms.RadioButton
    Friend WithEvents RB2Outside As System.Windows.Forms.RadioButton
    Friend WithEvents RB2Whithin As System.Windows.Forms.RadioButton
    Friend WithEvents RBVModeL As System.Windows.Forms.RadioButton
    Friend WithEvents RBVModeT As System.Windows.Forms.RadioButton
    Friend WithEvents RBIModeL As System.Windows.Forms.RadioButton
    Friend WithEvents RBIModeT As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OC1HiThreshEnable As System.Windows.Forms.CheckBox
    Friend WithEvents OC1LoThreshEnable As System.Windows.Forms.CheckBox
    Friend WithEvents txtOC1Hyst As System.Windows.Forms.TextBox
    Friend WithEvents txtOC1Hi As System.Windows.Forms.TextBox
    Friend WithEvents txtOC1Lo As System.Windows.Forms.TextBox
    Friend WithEvents OC2HiThreshEnable As System.Windows.Forms.CheckBox
    Friend WithEvents OC2LoThreshEnable As System.Windows.Forms.CheckBox
    Friend WithEvents txtOC2Hyst As System.Windows.Forms.TextBox
    Friend WithEvents txtOC2Hi As System.Windows.Forms.TextBox
    Friend WithEvents txtOC2Lo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtIHi As System.Windows.Forms.TextBox
    Friend WithEvents txtILo As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents txtVHi As System.Windows.Forms.TextBox
    Friend WithEvents txtVLo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents IoutWrite As System.Windows.Forms.Button
    Friend WithEvents IoutRead As System.Windows.Forms.Button
    Friend WithEvents VoutWrite As System.Windows.Forms.Button
    Friend WithEvents VoutRead As System.Windows.Forms.Button
    Friend WithEvents txtLuxLo As System.Windows.Forms.TextBox
    Friend WithEvents txtLuxHi As System.Windows.Forms.TextBox
    Public WithEvents ChkRelay2 As System.Windows.Forms.CheckBox
    Public WithEvents ChkRelay10 As System.Windows.Forms.CheckBox
    Public WithEvents mnuComms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
#End Region
End Class
