<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmComms
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
        InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents CboParity As System.Windows.Forms.ComboBox
	Public WithEvents CboBaudRate As System.Windows.Forms.ComboBox
	Public WithEvents TxtAddress As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmComms))
Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
Me.Command1 = New System.Windows.Forms.Button()
Me.CboParity = New System.Windows.Forms.ComboBox()
Me.CboBaudRate = New System.Windows.Forms.ComboBox()
Me.TxtAddress = New System.Windows.Forms.TextBox()
Me.Label4 = New System.Windows.Forms.Label()
Me.Label3 = New System.Windows.Forms.Label()
Me.Label2 = New System.Windows.Forms.Label()
Me.Label1 = New System.Windows.Forms.Label()
Me.CboPort = New System.Windows.Forms.ComboBox()
Me.SuspendLayout()
'
'Command1
'
Me.Command1.BackColor = System.Drawing.SystemColors.Control
Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Command1.Location = New System.Drawing.Point(176, 48)
Me.Command1.Name = "Command1"
Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Command1.Size = New System.Drawing.Size(65, 25)
Me.Command1.TabIndex = 6
Me.Command1.Text = "OK"
Me.Command1.UseVisualStyleBackColor = False
'
'CboParity
'
Me.CboParity.BackColor = System.Drawing.SystemColors.Window
Me.CboParity.Cursor = System.Windows.Forms.Cursors.Default
Me.CboParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.CboParity.ForeColor = System.Drawing.SystemColors.WindowText
Me.CboParity.Location = New System.Drawing.Point(96, 88)
Me.CboParity.Name = "CboParity"
Me.CboParity.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.CboParity.Size = New System.Drawing.Size(65, 21)
Me.CboParity.TabIndex = 4
'
'CboBaudRate
'
Me.CboBaudRate.BackColor = System.Drawing.SystemColors.Window
Me.CboBaudRate.Cursor = System.Windows.Forms.Cursors.Default
Me.CboBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.CboBaudRate.ForeColor = System.Drawing.SystemColors.WindowText
Me.CboBaudRate.Location = New System.Drawing.Point(96, 64)
Me.CboBaudRate.Name = "CboBaudRate"
Me.CboBaudRate.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.CboBaudRate.Size = New System.Drawing.Size(65, 21)
Me.CboBaudRate.TabIndex = 2
'
'TxtAddress
'
Me.TxtAddress.AcceptsReturn = True
Me.TxtAddress.BackColor = System.Drawing.SystemColors.Window
Me.TxtAddress.Cursor = System.Windows.Forms.Cursors.IBeam
Me.TxtAddress.ForeColor = System.Drawing.SystemColors.WindowText
Me.TxtAddress.Location = New System.Drawing.Point(96, 40)
Me.TxtAddress.MaxLength = 0
Me.TxtAddress.Name = "TxtAddress"
Me.TxtAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.TxtAddress.Size = New System.Drawing.Size(65, 20)
Me.TxtAddress.TabIndex = 0
Me.TxtAddress.Text = "1"
Me.TxtAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
'
'Label4
'
Me.Label4.BackColor = System.Drawing.SystemColors.Control
Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label4.Location = New System.Drawing.Point(63, 16)
Me.Label4.Name = "Label4"
Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label4.Size = New System.Drawing.Size(34, 19)
Me.Label4.TabIndex = 8
Me.Label4.Text = "Port"
'
'Label3
'
Me.Label3.BackColor = System.Drawing.SystemColors.Control
Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label3.Location = New System.Drawing.Point(51, 91)
Me.Label3.Name = "Label3"
Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label3.Size = New System.Drawing.Size(39, 18)
Me.Label3.TabIndex = 5
Me.Label3.Text = "Parity"
'
'Label2
'
Me.Label2.BackColor = System.Drawing.SystemColors.Control
Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label2.Location = New System.Drawing.Point(26, 64)
Me.Label2.Name = "Label2"
Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label2.Size = New System.Drawing.Size(64, 21)
Me.Label2.TabIndex = 3
Me.Label2.Text = "Baud Rate"
'
'Label1
'
Me.Label1.BackColor = System.Drawing.SystemColors.Control
Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label1.Location = New System.Drawing.Point(1, 40)
Me.Label1.Name = "Label1"
Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label1.Size = New System.Drawing.Size(89, 19)
Me.Label1.TabIndex = 1
Me.Label1.Text = "Modbus Address"
'
'CboPort
'
Me.CboPort.FormattingEnabled = True
Me.CboPort.Location = New System.Drawing.Point(96, 16)
Me.CboPort.Name = "CboPort"
Me.CboPort.Size = New System.Drawing.Size(64, 21)
Me.CboPort.TabIndex = 9
'
'FrmComms
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.Control
Me.ClientSize = New System.Drawing.Size(251, 132)
Me.Controls.Add(Me.CboPort)
Me.Controls.Add(Me.Command1)
Me.Controls.Add(Me.CboParity)
Me.Controls.Add(Me.CboBaudRate)
Me.Controls.Add(Me.TxtAddress)
Me.Controls.Add(Me.Label4)
Me.Controls.Add(Me.Label3)
Me.Controls.Add(Me.Label2)
Me.Controls.Add(Me.Label1)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.Location = New System.Drawing.Point(3, 29)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "FrmComms"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
Me.Text = "Communication Setup"
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
    Friend WithEvents CboPort As System.Windows.Forms.ComboBox
#End Region
End Class
