' Edits the shared serial settings held in Modbus. Load fills the lists from the saved settings.
' Clicking Command1 copies the choices back, opens the port with 8 data bits and 1 stop bit,
' closes the form and refreshes the main form. The download and upload handlers each just raise a
' flag in Modbus.
Partial Friend Class FrmComms
	Inherits System.Windows.Forms.Form
	
	
	Private Sub CmdDLoad_Click()
        Modbus.bCommsDownload = True
	End Sub
	
	
	Private Sub CmdULoad_Click()
        Modbus.bCommsUpload = True
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Modbus.Baudrate = CboBaudRate.Text
        Modbus.BaudIndex = CboBaudRate.SelectedIndex
		' The upper-case list text becomes the mixed-case name passed to OpenComPort1, and unknown
		' text falls back to "None".
		Select Case CboParity.Text
			Case "NONE"
                Modbus.Parity = "None"
			Case "ODD"
                Modbus.Parity = "Odd"
			Case "EVEN"
                Modbus.Parity = "Even"
			Case Else
                Modbus.Parity = "None"
		End Select
        Modbus.ParityIndex = CboParity.SelectedIndex
        Modbus.PollAddress = Val(TxtAddress.Text)
        With CboPort
            Dim strPort As String
            strPort = CStr(.SelectedItem)
            Call Modbus.OpenComPort1(strPort, Modbus.Baudrate, 8, Modbus.Parity, 1)
            .SelectedItem = strPort
        End With

        Me.Close()
        My.Forms.FrmMain.DisplayValues()
		
	End Sub
	
	
	Private Sub FrmComms_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
        TxtAddress.Text = CStr(Modbus.PollAddress)

		CboBaudRate.Items.Clear()
		CboBaudRate.Items.Add("2400")
		CboBaudRate.Items.Add("4800")
		CboBaudRate.Items.Add("9600")
		CboBaudRate.Items.Add("19200")
		CboBaudRate.Items.Add("38400")
        CboBaudRate.Items.Add("57600")
        CboBaudRate.Items.Add("115200")
        ' BaudIndex must lie within -1 to 6 or this assignment throws. The next line then reselects
        ' by the saved rate text.
        CboBaudRate.SelectedIndex = Modbus.BaudIndex
        CboBaudRate.Text = Modbus.Baudrate
		
		CboParity.Items.Clear()
		CboParity.Items.Add("NONE")
		CboParity.Items.Add("ODD")
		CboParity.Items.Add("EVEN")
        ' ParityIndex must lie within -1 to 2.
        CboParity.SelectedIndex = Modbus.ParityIndex

        CboPort.Items.AddRange(IO.Ports.SerialPort.GetPortNames())
        ' With no ports found nothing is selected, so Command1 passes an empty port name.
        If CboPort.Items.Count > 0 Then
            CboPort.SelectedIndex = 0
        End If
	End Sub
	
	Private Sub TxtAddress_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress.TextChanged
		' Clamps the address to 1 to 243, so "abc" becomes "1" and "300" becomes "243". Each
		' reassignment raises this event again, which then finds the value in range.
		If Val(TxtAddress.Text) < 1 Then TxtAddress.Text = "1"
		If Val(TxtAddress.Text) > 243 Then TxtAddress.Text = "243"
	End Sub
End Class
