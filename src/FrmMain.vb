' Presents a setup and monitoring form for a device reached over Modbus RTU on the serial port
' Comm1, with the shared HoldRegs array holding the register values. Buttons and menus only raise
' request flags or copy values between HoldRegs and the controls. Timer1_Tick serves those
' requests in a fixed priority order and otherwise cycles through four register reads. The shared
' skip flag gates sending: a tick that sends sets it, and ReadComPort_Modbus clears it when a
' reply completes or times out, with a forced clear every 21 ticks. ReadDisplay and DisplayValues
' convert between controls and registers, and setup files store a fixed subset of registers in the
' same order on save and load.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class FrmMain
	Inherits System.Windows.Forms.Form
	Public debug As Integer = 0
	Public debug1 As Integer = 0
	Dim WindSpeed As Single
	Dim WindDirn As Single
	Dim WindTime As Object
	Dim WindDirnTime As Single
	Dim WindSpeedAlarm As Object
	Dim WindDirnAlm As Boolean
	Dim WindDirnAlarm As Boolean
	Dim Relay1 As Object
	Dim Relay2 As Byte
	Dim iStage As Byte
	Dim FileVersion As String
	''' <summary>
	''' Path of the current setup file; Load and Save As set it, and Timer1_Tick enables Save only
	''' while it is non-empty.
	''' </summary>
	Dim gSourceFile As String
	Dim mComPtr As Short
	Dim iCommand As Short
	''' <summary>
	''' Stage of the background poll: 0 to 3 select which register block Timer1_Tick reads next,
	''' wrapping from 3 back to 0.
	''' </summary>
	Dim gUpLoad As Short
	Dim bMaxReset As Object
	Dim bUpLoad4 As Object
	Dim bUpLoad2 As Object
	Dim bUpLoad1 As Object
	Dim bUpLoad3 As Object
	Dim bDownLoad As Object
	Dim bSetSTransMode As Object
	
	''' <summary>
	''' Set by IoutWrite_Click and VoutWrite_Click; Timer1_Tick writes the matching output registers
	''' and clears the flag.
	''' </summary>
	Dim bUPimode As Object
	Dim bUPiconf As Object
	Dim bUPVmode As Object
	Dim bSetDTransMode As Boolean
	Dim bDLCal As Boolean
	Dim bDLForce2 As Boolean
	''' <summary>
	''' bDLAlarm1, bDLAlarm2, bDLComms and bResetComms are requests raised by buttons or by loading
	''' a file, and cleared by Timer1_Tick once it has acted on them on a tick where skip is clear.
	''' </summary>
	Dim bDLAlarm2 As Boolean
	Dim bDLAlarm1 As Boolean
	Dim bDLForce1 As Boolean
	Dim bResetMaxMin As Boolean
	Dim bDLComms As Boolean
	Dim bResetComms As Boolean
	Dim Force1 As Object
	Dim Force2 As Object
	Dim CalVal As Byte
    Dim Baud As Integer


	Private Sub CmdDownload_Click()
		bDownLoad = True
	End Sub
	
	
	''' <summary>
	''' Closes the port before Application.Exit; the End statement that follows stops the process at
	''' once, so no later form events run.
	''' </summary>
	Private Sub CmdExit_Click()
		Comm1.Close()
		System.Windows.Forms.Application.Exit()
		End
	End Sub
	
	
	
	Private Sub CmdMaxReset_Click()
		bMaxReset = True
	End Sub
	
	
	''' <summary>
	''' Refreshes the first alarm panel from the last values read into HoldRegs without any serial
	''' traffic; register 10 equal to 1 means the values are tenths, so 235 shows as 23.5, while any
	''' other value shows whole numbers.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		If HoldRegs(10) = 1 Then
			RB1Temp.Checked = True
			RB1Lux.Checked = False
			txtOC1Lo.Text = CStr(HoldRegs(12) / 10)
			txtOC1Hi.Text = CStr(HoldRegs(13) / 10)
			txtOC1Hyst.Text = CStr(HoldRegs(14) / 10)
		Else
			RB1Temp.Checked = False
			RB1Lux.Checked = True
			txtOC1Lo.Text = CStr(HoldRegs(12))
			txtOC1Hi.Text = CStr(HoldRegs(13))
			txtOC1Hyst.Text = CStr(HoldRegs(14))
		End If
		' Register 11 holds flag bits: 4 selects outside the window, 1 enables the low threshold
		' and 2 the high threshold, so a value of 5 reads as outside with only the low limit on.
		If (HoldRegs(11) And 4) = 0 Then
			RB1Whithin.Checked = True
			RB1Outside.Checked = False
		Else
			RB1Whithin.Checked = False
			RB1Outside.Checked = True
		End If
		If (HoldRegs(11) And &H1) = 1 Then
			OC1LoThreshEnable.Checked = True
		Else
			OC1LoThreshEnable.Checked = False
		End If
		If (HoldRegs(11) And &H2) = 2 Then
			OC1HiThreshEnable.Checked = True
		Else
			OC1HiThreshEnable.Checked = False
		End If
	End Sub
	
	''' <summary>
	''' Only raises the request; the next tick with skip clear reads the panel and writes it to the
	''' device.
	''' </summary>
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		bDLAlarm1 = True
	End Sub
	
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		bDLAlarm2 = True
	End Sub
	
	''' <summary>
	''' Same as Command3_Click for the second panel, using registers 15 to 19, with register 16
	''' carrying the flag bits.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		If HoldRegs(15) = 1 Then
			RB2Temp.Checked = True
			RB2Lux.Checked = False
			txtOC2Lo.Text = CStr(HoldRegs(17) / 10)
			txtOC2Hi.Text = CStr(HoldRegs(18) / 10)
			txtOC2Hyst.Text = CStr(HoldRegs(19) / 10)
		Else
			RB2Temp.Checked = False
			RB2Lux.Checked = True
			txtOC2Lo.Text = CStr(HoldRegs(17))
			txtOC2Hi.Text = CStr(HoldRegs(18))
			txtOC2Hyst.Text = CStr(HoldRegs(19))
		End If
		If (HoldRegs(16) And 4) = 0 Then
			RB2Whithin.Checked = True
			RB2Outside.Checked = False
		Else
			RB2Whithin.Checked = False
			RB2Outside.Checked = True
		End If
		If (HoldRegs(16) And 1) = 1 Then
			OC2LoThreshEnable.Checked = True
		Else
			OC2LoThreshEnable.Checked = False
		End If
		If (HoldRegs(16) And 2) = 2 Then
			OC2HiThreshEnable.Checked = True
		Else
			OC2HiThreshEnable.Checked = False
		End If
	End Sub
	
	
	Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		bResetMaxMin = True
	End Sub
	
	
	''' <summary>
	''' Copies the combo selections into BaudIndex and ParityIndex, which Timer1_Tick turns into
	''' registers 31 and 32 when it serves bDLComms.
	''' </summary>
	Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
		BaudIndex = CboBaudRate.SelectedIndex
		ParityIndex = CboParity.SelectedIndex
		bDLComms = True
	End Sub
	
	''' <summary>
	''' The next eligible tick only closes Comm1, after which Timer1_Tick shows the not-configured
	''' message in both text boxes.
	''' </summary>
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
		bResetComms = True
	End Sub
	
	Private Sub FrmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Comm1.DataReceived is raised on a thread other than the UI thread, and Data_Received
		' reaches the controls through ReadComPort_Modbus, so cross-thread checks are turned off
		' for all controls.
		System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
		' Index 2 is the third baud entry, 9600, and parity index 0 is NONE; the combo lists must
		' keep this order because registers 31 and 32 are derived from the indexes.
		BaudIndex = 2
		ParityIndex = 0
		
		CboBaudRate.Items.Clear()
		CboBaudRate.Items.Add("2400")
		CboBaudRate.Items.Add("4800")
		CboBaudRate.Items.Add("9600")
		CboBaudRate.Items.Add("19200")
		CboBaudRate.Items.Add("38400")
		CboBaudRate.Items.Add("57600")
		CboBaudRate.Items.Add("115200")
		CboBaudRate.SelectedIndex = BaudIndex
		
		CboParity.Items.Clear()
		CboParity.Items.Add("NONE")
		CboParity.Items.Add("ODD")
		CboParity.Items.Add("EVEN")
		CboParity.SelectedIndex = ParityIndex
		
		Call InitArrays()
		
    End Sub
	
	Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
		Comm1.Close()
		System.Windows.Forms.Application.Exit()
		End
	End Sub
	
	''' <summary>
	''' Reads a setup file written by SaveAFile, whose record order must match exactly: the version
	''' string, then registers 3 to 6, 10 to 26 and 30 to 32.
	''' </summary>
	Public Sub mnuLoad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLoad.Click
		Dim CMFile1Open As New System.Windows.Forms.OpenFileDialog
        Dim n As Integer

        On Error GoTo LoadError

		CMFile1Open.Title = "Open SetUp File"
		CMFile1Open.Filter = "All files (*.SUF)|*.SUF"
		CMFile1Open.FilterIndex = 2
        If CMFile1Open.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        gSourceFile = CMFile1Open.FileName
		' Dir returns the bare file name when the file exists and an empty string otherwise.
		Dim FoundFile As String = Dir(gSourceFile)
		Dim FoundAt As Short
		FoundAt = InStr(1, gSourceFile, FoundFile, CompareMethod.Text)

        ' An empty name from Dir, or a name that InStr cannot find in the chosen path, leaves the
        ' If empty and falls through to LoadError, so a missing file shows the same message as a
        ' read failure.
        If FoundAt = 0 Or FoundFile = "" Then
		Else
			FileOpen(1, gSourceFile, OpenMode.Random)
			FileGet(1, FileVersion)
			For n = 3 To 6
                FileGet(1, HoldRegs(n))
            Next n
            For n = 10 To 26
                FileGet(1, HoldRegs(n))
			Next n
			For n = 30 To 32
				FileGet(1, HoldRegs(n))
			Next n
			FileClose(1)
			' output HoldRegs to displayed values
			DisplayValues()
			' Queues a write of the address, baud and parity registers; the tick builds them from
			' TxtAddress and the combo indexes that DisplayValues has just set.
			bDLComms = True
			Exit Sub
		End If

LoadError: 
		FileClose(1)
		MsgBox("Error reading from file", MsgBoxStyle.OkOnly, "LOAD ERROR")
	End Sub
	
	''' <summary>
	''' ReadDisplay runs first so the file holds what the controls show, not only what was last read
	''' from the device.
	''' </summary>
	Public Sub mnuSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSave.Click
        On Error GoTo SaveError

		ReadDisplay()
		Call SaveAFile()
		Exit Sub
		
SaveError: 
		MsgBox("Error writing to file", MsgBoxStyle.OkOnly, "SAVE ERROR")
	End Sub
	
	''' <summary>
	''' ReadDisplay fills HoldRegs before the dialog opens, so cancelling keeps the previous
	''' gSourceFile while the registers have already been updated from the controls.
	''' </summary>
	Public Sub mnuSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveAs.Click
		Dim CMFile1Save As New System.Windows.Forms.SaveFileDialog
        
		ReadDisplay()
		CMFile1Save.Title = "Save SetUp File"
		CMFile1Save.Filter = "All files (*.SUF)|*.SUF"
		CMFile1Save.FileName = ""
        If CMFile1Save.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        gSourceFile = CMFile1Save.FileName
        Call SaveAFile()
    End Sub
	
	''' <summary>
	''' Drives all serial requests from the UI thread, then refreshes the readings. Each pending
	''' request below runs only when skip is clear and sets skip afterwards, so later branches in
	''' the same tick wait.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Static Ticks As Byte
        Dim BarLength As Integer
		If gSourceFile = "" Then
			mnuSave.Enabled = False
		Else
			mnuSave.Enabled = True
		End If
		
		If Comm1.IsOpen = False Then
			txtTx.Text = "Comm port not configured"
			txtRx.Text = "Comm port not configured"
		End If
		
		'READ
		Ticks = Ticks + 1
		' Ticks counts 1 to 21 and then resets to 0, so skip is forced clear once every 21 ticks
		' even if no reply ever clears it.
		If Ticks > 20 Then
			Ticks = 0
            skip = False
        End If
		' Register 31 stores the baud index plus one, so 9600 at index 2 becomes 3; Val yields 0
		' for a non-numeric address.
		If bDLComms And Not skip Then
            HoldRegs(30) = Val(TxtAddress.Text)
			HoldRegs(31) = BaudIndex + 1
			HoldRegs(32) = ParityIndex
			WriteHoldRegs_Modbus(0, PollAddress, 30, 3)
            skip = True
			bDLComms = False
        End If
		If bResetComms And Not skip Then
            If Comm1.IsOpen Then Comm1.Close()
            skip = True
			bResetComms = False
		End If
		
		' Temperature mode stores tenths, so 23.5 typed becomes 235, while lux mode stores the
		' whole number; Option Strict Off lets the text be multiplied directly.
		If bDLAlarm1 And Not skip Then
			If RB1Temp.Checked Then
                HoldRegs(10) = 1
                HoldRegs(12) = txtOC1Lo.Text * 10
				HoldRegs(13) = txtOC1Hi.Text * 10
				HoldRegs(14) = txtOC1Hyst.Text * 10
			Else
                HoldRegs(10) = 0
				HoldRegs(12) = CInt(txtOC1Lo.Text)
				HoldRegs(13) = CInt(txtOC1Hi.Text)
				HoldRegs(14) = CInt(txtOC1Hyst.Text)
			End If
			If RB1Outside.Checked Then
                ' And with 251 clears the outside bit 4 along with any bit above the low byte, and
                ' 254 and 253 do the same for bits 1 and 2; Or sets each bit, so flag bits not
                ' touched here keep their last read values.
                HoldRegs(11) = HoldRegs(11) Or 4
			Else
                HoldRegs(11) = HoldRegs(11) And 251
			End If
			If OC1LoThreshEnable.Checked Then
                HoldRegs(11) = HoldRegs(11) Or 1
			Else
                HoldRegs(11) = HoldRegs(11) And 254
			End If
			If OC1HiThreshEnable.Checked Then
                HoldRegs(11) = HoldRegs(11) Or 2
			Else
                HoldRegs(11) = HoldRegs(11) And 253
			End If

            ' Register 3 goes as its own one-register write before the five alarm registers 10 to
            ' 14. The half-second Sleep between the two writes holds up the UI thread, and
            ' Data_Received may handle the first reply during that time.
            If ChkRelay10.CheckState = System.Windows.Forms.CheckState.Checked Then
                HoldRegs(3) = 1
			Else
                HoldRegs(3) = 0
			End If
            WriteHoldRegs_Modbus(0, PollAddress, 3, 1)
            System.Threading.Thread.Sleep(500)
            WriteHoldRegs_Modbus(0, PollAddress, 10, 5)
            skip = True
			bDLAlarm1 = False
		End If
		' Mirror of the first alarm block for the second output: register 4 alone, then registers
		' 15 to 19.
		If bDLAlarm2 And Not skip Then
			If RB2Temp.Checked Then
                HoldRegs(15) = 1
                HoldRegs(17) = txtOC2Lo.Text * 10
				HoldRegs(18) = txtOC2Hi.Text * 10
				HoldRegs(19) = txtOC2Hyst.Text * 10
			Else
                HoldRegs(15) = 0
				HoldRegs(17) = CInt(txtOC2Lo.Text)
				HoldRegs(18) = CInt(txtOC2Hi.Text)
				HoldRegs(19) = CInt(txtOC2Hyst.Text)
			End If
			If RB2Outside.Checked Then
                HoldRegs(16) = HoldRegs(16) Or 4
			Else
                HoldRegs(16) = HoldRegs(16) And 251
			End If
			If OC2LoThreshEnable.Checked Then
                HoldRegs(16) = HoldRegs(16) Or 1
			Else
                HoldRegs(16) = HoldRegs(16) And 254
			End If
			If OC2HiThreshEnable.Checked Then
                HoldRegs(16) = HoldRegs(16) Or 2
			Else
                HoldRegs(16) = HoldRegs(16) And 253
			End If

            If ChkRelay2.CheckState = System.Windows.Forms.CheckState.Checked Then
                HoldRegs(4) = 1
			Else
                HoldRegs(4) = 0
			End If
            WriteHoldRegs_Modbus(0, PollAddress, 4, 1)
            System.Threading.Thread.Sleep(500)
            WriteHoldRegs_Modbus(0, PollAddress, 15, 5)
            skip = True
			bDLAlarm2 = False
		End If
		
		' Registers 20 to 23 go as one write of four registers: mode, configuration, low and high,
		' with tenths stored in temperature mode.
		If bUPimode = True And Not skip Then
			If RBIModeT.Checked Then
                HoldRegs(20) = 1
                HoldRegs(22) = txtILo.Text * 10
				HoldRegs(23) = txtIHi.Text * 10
			Else
                HoldRegs(20) = 0
				HoldRegs(22) = txtILo.Text
				HoldRegs(23) = txtIHi.Text
			End If
			' RBIConf0 checked stores 1 in register 21 and anything else stores 0; DisplayValues
			' and IoutRead_Click apply the same mapping back.
			If RBIConf0.Checked Then
                HoldRegs(21) = 1
            Else
                HoldRegs(21) = 0
			End If
            WriteHoldRegs_Modbus(0, PollAddress, 20, 4)
            skip = True
			bUPimode = False
		End If
		' Writes registers 24 to 26, which hold mode, low and high, with tenths stored in
		' temperature mode.
		If bUPVmode = True And Not skip Then
			If RBVModeT.Checked Then
                HoldRegs(24) = 1
                HoldRegs(25) = txtVLo.Text * 10
				HoldRegs(26) = txtVHi.Text * 10
			Else
                HoldRegs(24) = 0
				HoldRegs(25) = txtVLo.Text
				HoldRegs(26) = txtVHi.Text
			End If
            WriteHoldRegs_Modbus(0, PollAddress, 24, 3)
            skip = True
			bUPVmode = False
		End If
		
		
		' With no request pending, one of four reads is sent per eligible tick, in the order
		' registers 1 to 4, 10 to 19, 20 to 26 and 30 to 32, then back to the first; gReadReg is
		' set to the block's first register before each read.
		If (gUpLoad = 0) And Not skip Then
			gReadReg = 1
            ReadHoldRegs_Modbus(0, PollAddress, 1, 4)
            skip = True
			gUpLoad = 1
		End If
		If (gUpLoad = 1) And Not skip Then
            gReadReg = 10
            ReadHoldRegs_Modbus(0, PollAddress, 10, 10)
            skip = True
            gUpLoad = 2
		End If
		If (gUpLoad = 2) And Not skip Then
            gReadReg = 20
            ReadHoldRegs_Modbus(0, PollAddress, 20, 7)
            skip = True
            gUpLoad = 3
        End If
            If (gUpLoad = 3) And Not skip Then
                gReadReg = 30
                ReadHoldRegs_Modbus(0, PollAddress, 30, 3)
                skip = True
                gUpLoad = 0
            End If

            ' Mono never raises Comm1.DataReceived, so there each tick hands waiting bytes to its handler.
            If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Comm1.IsOpen AndAlso Comm1.BytesToRead > 0 Then Data_Received(Comm1, EventArgs.Empty)

            ' The display below is refreshed from HoldRegs on every tick, whether or not a reply
            ' arrived; register 2 is shown divided by ten, so 215 shows 21.5.
            TxtLux.Text = CStr(HoldRegs(1))
            TxtTemp.Text = CStr(HoldRegs(2) / 10)

            If HoldRegs(3) = 1 Then
                LblOC1.Text = "ON"
                LblOC1.ForeColor = Color.Red
            Else
                LblOC1.Text = "OFF"
                LblOC1.ForeColor = Color.Black
            End If

            If HoldRegs(4) = 1 Then
                LblOC2.Text = "ON"
                LblOC2.ForeColor = Color.Red
            Else
                LblOC2.Text = "OFF"
                LblOC2.ForeColor = Color.Black
            End If

            ' Mirrors registers 30 to 32 into shared globals; a parity code outside 0 to 2 leaves
            ' gsParity unchanged.
            gAddress = HoldRegs(30)
            gBaudRate = HoldRegs(31)
            If HoldRegs(32) = 0 Then gsParity = "NONE"
            If HoldRegs(32) = 1 Then gsParity = "ODD"
            If HoldRegs(32) = 2 Then gsParity = "EVEN"

            ' The bar is the reading's fraction of the Lo to Hi range times the frame width,
            ' worked in twips, converted back to pixels and clamped to between 0 and full width.
            ' With lux 500, a range of 0 to 1000 and Shape1 200 pixels wide at 15 twips per pixel,
            ' that gives 1500 twips, a 100-pixel bar. A zero reading or a zero high limit empties
            ' the bar.
            If (Val(TxtLux.Text) <> 0) And (Val(txtLuxHi.Text) <> 0) Then
                BarLength = (Val(TxtLux.Text) - Val(txtLuxLo.Text)) / (Val(txtLuxHi.Text) - Val(txtLuxLo.Text)) * VB6.PixelsToTwipsX(Shape1.Width)
                Shape2.BackColor = Color.Lime
                If BarLength > VB6.PixelsToTwipsX(Shape1.Width) Then
                    Shape2.Width = Shape1.Width
                Else
                    If BarLength < 0 Then
                        Shape2.Width = 0
                    Else
                        Shape2.Width = VB6.TwipsToPixelsX(BarLength)
                    End If
                End If
            Else
                Shape2.Width = 0
            End If
            ' Same scaling for temperature against txtTempLow and txtTempHigh within Shape3.
            If (Val(TxtTemp.Text) <> 0) And (Val(txtTempHigh.Text) <> 0) Then
                BarLength = (Val(TxtTemp.Text) - Val(txtTempLow.Text)) / (Val(txtTempHigh.Text) - Val(txtTempLow.Text)) * VB6.PixelsToTwipsX(Shape3.Width)
                Shape4.BackColor = Color.Lime
                If BarLength > VB6.PixelsToTwipsX(Shape3.Width) Then
                    Shape4.Width = Shape3.Width
                Else
                    If BarLength < 0 Then
                        Shape4.Width = 0
                    Else
                        Shape4.Width = VB6.TwipsToPixelsX(BarLength)
                    End If
                End If
            Else
                Shape4.Width = 0
        End If
    End Sub

	''' <summary>
	''' Copies every setup control into HoldRegs without any serial traffic, ready for SaveAFile. A
	''' scale counts as temperature only when its Temp button is checked and its Lux button is not;
	''' any other combination stores the whole-number form.
	''' </summary>
	Public Sub ReadDisplay()
		'Outputs 1
		If OC1LoThreshEnable.Checked Then
            HoldRegs(11) = HoldRegs(11) Or 1
		Else
            HoldRegs(11) = HoldRegs(11) And 254
		End If
		If OC1HiThreshEnable.Checked Then
            HoldRegs(11) = HoldRegs(11) Or 2
		Else
            HoldRegs(11) = HoldRegs(11) And 253
		End If
		If RB1Temp.Checked And Not RB1Lux.Checked Then
            HoldRegs(10) = 1
            ' Here the text is multiplied before Val, so 12.5 gives 125, while the second panel
            ' applies Val first; both store tenths.
            HoldRegs(12) = Val(txtOC1Lo.Text * 10)
			HoldRegs(13) = Val(txtOC1Hi.Text * 10)
			HoldRegs(14) = Val(txtOC1Hyst.Text * 10)
		Else
			HoldRegs(10) = 0
			HoldRegs(12) = Val(txtOC1Lo.Text)
			HoldRegs(13) = Val(txtOC1Hi.Text)
			HoldRegs(14) = Val(txtOC1Hyst.Text)
		End If
		If Not RB1Whithin.Checked And RB1Outside.Checked Then
            HoldRegs(11) = HoldRegs(11) Or 4
		Else
            HoldRegs(11) = HoldRegs(11) And 251
		End If
		'Outputs 2
		If OC2LoThreshEnable.Checked Then
            HoldRegs(16) = HoldRegs(16) Or 1
		Else
            HoldRegs(16) = HoldRegs(16) And 254
		End If
		If OC2HiThreshEnable.Checked Then
            HoldRegs(16) = HoldRegs(16) Or 2
		Else
            HoldRegs(16) = HoldRegs(16) And 253
		End If
		If RB2Temp.Checked And Not RB2Lux.Checked Then
            HoldRegs(15) = 1
            HoldRegs(17) = Val(txtOC2Lo.Text) * 10
			HoldRegs(18) = Val(txtOC2Hi.Text) * 10
			HoldRegs(19) = Val(txtOC2Hyst.Text) * 10
		Else
			HoldRegs(15) = 0
			HoldRegs(17) = CInt(Val(txtOC2Lo.Text))
			HoldRegs(18) = CInt(Val(txtOC2Hi.Text))
			HoldRegs(19) = CInt(Val(txtOC2Hyst.Text))
		End If
		If Not RB2Whithin.Checked And RB2Outside.Checked Then
            HoldRegs(16) = HoldRegs(16) Or 4
		Else
            HoldRegs(16) = HoldRegs(16) And 251
		End If
		'IOUT
		If RBIModeT.Checked And Not RBIModeL.Checked Then
            HoldRegs(20) = 1
            HoldRegs(22) = Val(txtILo.Text) * 10
			HoldRegs(23) = Val(txtIHi.Text) * 10
		Else
			HoldRegs(20) = 0
			HoldRegs(22) = CInt(Val(txtILo.Text))
			HoldRegs(23) = CInt(Val(txtIHi.Text))
		End If
		'VOUT
		If RBVModeT.Checked And Not RBVModeL.Checked Then
            HoldRegs(24) = 1
            HoldRegs(25) = Val(txtVLo.Text) * 10
			HoldRegs(26) = Val(txtVHi.Text) * 10
		Else
			HoldRegs(24) = 0
			HoldRegs(25) = CInt(Val(txtVLo.Text))
			HoldRegs(26) = CInt(Val(txtVHi.Text))
		End If
		'IOUT
		If (RBIConf0.Checked And Not RBIConf1.Checked) Then
            HoldRegs(21) = 1
		Else
            HoldRegs(21) = 0
		End If

        ' Register 30 takes the address text directly, so a non-numeric entry raises an error
        ' here, which the On Error in mnuSave_Click turns into its message.
        HoldRegs(30) = TxtAddress.Text
        BaudIndex = CboBaudRate.SelectedIndex
		' The baud code is the index plus one, the inverse of DisplayValues, so 9600 at index 2 is
		' stored as 3.
		HoldRegs(31) = BaudIndex + 1
		ParityIndex = CboParity.SelectedIndex
		HoldRegs(32) = ParityIndex
		
    End Sub
	
	
	''' <summary>
	''' Writes HoldRegs back into the setup controls, the inverse of ReadDisplay. Bits 1, 2 and 4 of
	''' registers 11 and 16 set the threshold and window controls, and a mode register equal to 1
	''' shows its values divided by ten.
	''' </summary>
	Public Sub DisplayValues()
		'Outputs 1
		If (HoldRegs(11) And 1) = 1 Then
			OC1LoThreshEnable.Checked = True
		Else
			OC1LoThreshEnable.Checked = False
		End If
		If (HoldRegs(11) And 2) = 2 Then
			OC1HiThreshEnable.Checked = True
		Else
			OC1HiThreshEnable.Checked = False
		End If
		If HoldRegs(10) = 1 Then
			RB1Temp.Checked = True
			RB1Lux.Checked = False
			txtOC1Lo.Text = CStr(HoldRegs(12) / 10)
			txtOC1Hi.Text = CStr(HoldRegs(13) / 10)
			txtOC1Hyst.Text = CStr(HoldRegs(14) / 10)
		Else
			RB1Temp.Checked = False
			RB1Lux.Checked = True
			txtOC1Lo.Text = CStr(HoldRegs(12))
			txtOC1Hi.Text = CStr(HoldRegs(13))
			txtOC1Hyst.Text = CStr(HoldRegs(14))
		End If
		If (HoldRegs(11) And 4) = 0 Then
			RB1Whithin.Checked = True
			RB1Outside.Checked = False
		Else
			RB1Whithin.Checked = False
			RB1Outside.Checked = True
		End If
		'Outputs 2
        If (HoldRegs(16) And 1) = 1 Then
            OC2LoThreshEnable.Checked = True
		Else
            OC2LoThreshEnable.Checked = False
		End If
		If (HoldRegs(16) And 2) = 2 Then
			OC2HiThreshEnable.Checked = True
		Else
			OC2HiThreshEnable.Checked = False
		End If
		If HoldRegs(15) = 1 Then
			RB2Temp.Checked = True
			RB2Lux.Checked = False
            txtOC2Lo.Text = CStr(HoldRegs(17) / 10)
            txtOC2Hi.Text = CStr(HoldRegs(18) / 10)
            txtOC2Hyst.Text = CStr(HoldRegs(19) / 10)
        Else
			RB2Temp.Checked = False
			RB2Lux.Checked = True
			txtOC2Lo.Text = CStr(HoldRegs(17))
			txtOC2Hi.Text = CStr(HoldRegs(18))
			txtOC2Hyst.Text = CStr(HoldRegs(19))
		End If
        If (HoldRegs(16) And 4) = 0 Then
			RB2Whithin.Checked = True
			RB2Outside.Checked = False
		Else
			RB2Whithin.Checked = False
			RB2Outside.Checked = True
		End If
		
		If HoldRegs(20) = 1 Then
			RBIModeT.Checked = True
			RBIModeL.Checked = False
            txtILo.Text = CStr(HoldRegs(22) / 10)
            txtIHi.Text = CStr(HoldRegs(23) / 10)
        Else
			RBIModeT.Checked = False
			RBIModeL.Checked = True
			txtILo.Text = CStr(HoldRegs(22))
			txtIHi.Text = CStr(HoldRegs(23))
		End If
		If HoldRegs(24) = 1 Then
			RBVModeT.Checked = True
			RBVModeL.Checked = False
			txtVLo.Text = CStr(HoldRegs(25) / 10)
			txtVHi.Text = CStr(HoldRegs(26) / 10)
		Else
			RBVModeT.Checked = False
			RBVModeL.Checked = True
			txtVLo.Text = CStr(HoldRegs(25))
			txtVHi.Text = CStr(HoldRegs(26))
		End If
		If HoldRegs(21) = 0 Then
			RBIConf1.Checked = True
			RBIConf0.Checked = False
		Else
			RBIConf1.Checked = False
			RBIConf0.Checked = True
		End If
		
		'DISPLAY COMMS
        TxtAddress.Text = HoldRegs(30)
        ' A baud code of 0 leaves BaudIndex as it was, so the current selection stays; code 3
        ' gives index 2, which is 9600.
        If HoldRegs(31) > 0 Then
            BaudIndex = HoldRegs(31) - 1
        End If
        CboBaudRate.SelectedIndex = BaudIndex
        ' Register 32 is used directly as the index, so it must be 0, 1 or 2 to match the three
        ' parity entries.
        ParityIndex = HoldRegs(32)
        CboParity.SelectedIndex = ParityIndex

    End Sub
	
	
	''' <summary>
	''' Writes the records in the exact order mnuLoad_Click reads them: a fixed version string, then
	''' registers 3 to 6, 10 to 26 and 30 to 32. Any failure closes file 1 and shows a message
	''' instead of raising.
	''' </summary>
	Private Sub SaveAFile()
		On Error GoTo SaveError
		FileOpen(1, gSourceFile, OpenMode.Random)
        FileVersion = "FVxMD_0101"
		FilePut(1, FileVersion)
		Dim X As Integer
		For X = 3 To 6
            FilePut(1, HoldRegs(X))
        Next X
        For X = 10 To 26
            FilePut(1, HoldRegs(X))
        Next X
        For X = 30 To 32
            FilePut(1, HoldRegs(X))
        Next X
        FileClose(1)
        Exit Sub
SaveError: 
        FileClose(1)
        MsgBox("Error Saving Setup to File", MsgBoxStyle.OkOnly, "SAVE ERROR")
    End Sub
    ''' <summary>
    ''' Raised by Comm1 whenever bytes arrive; Stage is passed as 0, so the reader resets its frame
    ''' state on every call.
    ''' </summary>
    Private Sub Data_Received(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Comm1.DataReceived
        If Comm1.IsOpen Then
            ReadComPort_Modbus(0, PollAddress, 0)
        End If
    End Sub
	
	
	''' <summary>
	''' Builds one Modbus RTU reply byte by byte in InBuf and returns 1 only after a frame whose CRC
	''' matches has been handed to StoreReadings_Modbus. The outer loop keeps reading until that
	''' happens, or returns 0 once a second passes with no byte, as after a bad CRC, a partial frame
	''' or a closed port. Clearing skip on the way out lets the next Timer1 tick send its request.
	''' </summary>
	Public Function ReadComPort_Modbus(ByRef Index As Short, ByVal iRTU As Short, ByRef Stage As Short) As Object
		' These Statics hold the frame in progress between inner loop passes; because Stage
		' arrives as 0, they are reset at the start of each call.
		Static NumBytes As Short
        Static InPkt As Short
        Static mInIndex As Short
        Static ModbusPktLen As Short
        Dim Len As Short
        Dim LookAt As Short
        Dim RetVal As Short
        Dim done As Short
        Dim Waiting As Stopwatch = Stopwatch.StartNew()
        done = 0

        Do
            If Stage = 0 Then
                NumBytes = 0
                InPkt = 0
                mInIndex = 0
                Stage = 1
            End If
            Do
                Len = 0
                If Comm1.IsOpen Then
                    ' BytesToRead is tested as a Boolean, so any non-zero count reads one byte.
                    ' Len keeps the count seen before this read and ends the inner loop only when
                    ' a pass finds nothing.
                    If Comm1.BytesToRead Then
                        Len = Comm1.BytesToRead
                        LookAt = Comm1.ReadByte()
                        ' The one-second limit counts from the latest byte, so a steady stream of
                        ' bytes keeps the call running.
                        Waiting.Restart()
                        ' If comms working on reply
                        txtRx.Text = txtRx.Text & " " & Str(LookAt)
                        RetVal = -1
                        ' Byte 0 must equal iRTU, the polled address; any other byte is dropped
                        ' and the search for a frame restarts at the next byte.
                        If NumBytes = 0 Then
                            InPkt = 0
                            If LookAt = iRTU Then    ' If Address
                                InBuf(NumBytes) = LookAt
                            Else
                                RetVal = 0
                            End If
                        End If
                        ' Byte 1 must be one of the listed function codes; an exception reply,
                        ' whose function byte has its top bit set, is discarded like any other
                        ' unknown code.
                        If NumBytes = 1 Then
                            Select Case LookAt
                                Case &H1, &H2, &H3, &H4, &H5, &H6, &HF, &H10
                                    InBuf(NumBytes) = LookAt
                                    InPkt = LookAt
                                Case Else
                                    ' flush
                                    NumBytes = 0 'invalid reply
                                    RetVal = 0
                            End Select
                        End If
                        ' Byte 2 sets the frame length. For codes 1 to 4 it is a data byte count,
                        ' to which the address, function, count and two CRC bytes add 5, so a
                        ' reply with four registers has count 8 and is 13 bytes long; the write
                        ' codes echo a fixed 8-byte frame.
                        If NumBytes = 2 Then
                            Select Case InPkt
                                Case &H1, &H2
                                    InBuf(NumBytes) = LookAt
                                    ModbusPktLen = LookAt + 5
                                Case &H3, &H4
                                    InBuf(NumBytes) = LookAt
                                    ModbusPktLen = LookAt + 5
                                Case &H5, &H6, &HF, &H10
                                    InBuf(NumBytes) = LookAt
                                    ModbusPktLen = 8
                                Case Else
                                    ' flush
                                    NumBytes = 0
                                    RetVal = 0
                            End Select
                        End If
                        If NumBytes > 2 Then
                            InBuf(NumBytes) = LookAt
                        End If
                        ' At the last byte, CRC16 is called with ModbusPktLen - 2, and the CRCHi
                        ' and CRCLo it leaves must equal the last two bytes in that order. In
                        ' either case NumBytes returns to 0, so a bad frame is dropped and the
                        ' loop waits for another.
                        If NumBytes = ModbusPktLen - 1 Then
                            'eof
                            CRC16(Index, ModbusPktLen - 2, Inp)
                            If (CRCHi = InBuf(NumBytes - 1)) And (CRCLo = InBuf(NumBytes)) Then
                                StoreReadings_Modbus()
                                done = 1
                            End If
                            NumBytes = 0
                            RetVal = 0
                        End If
                        ' RetVal stays -1 only for an accepted byte, which advances NumBytes; 0
                        ' means the byte ended the frame or restarted the search.
                        If RetVal = -1 Then
                            NumBytes = NumBytes + 1
                        End If
                    End If
                End If
            Loop While Len > 0
        Loop While done = 0 And Waiting.ElapsedMilliseconds < 1000
        ' Returns 1 after a stored frame and 0 on timeout; skip is cleared in both cases so
        ' Timer1_Tick may send its next request.
        ReadComPort_Modbus = done
        skip = False
    End Function
	
	''' <summary>
	''' Closes the port before showing FrmComms; while it is shut, each tick reports the port as not
	''' configured.
	''' </summary>
	Private Sub mnuComms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComms.Click
		If Comm1.IsOpen Then Comm1.Close()
		FrmComms.Show()
	End Sub
	
	''' <summary>
	''' Shows the address, baud and parity last read from registers 30 to 32. Baud codes 1 to 7 map
	''' to the seven list entries in order and any other code falls back to 9600, while a parity
	''' code outside 0 to 2 leaves the selection unchanged.
	''' </summary>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Dim Baud As Integer
		Dim parity As Integer
		
		TxtAddress.Text = HoldRegs(30)
		Baud = HoldRegs(31)
		parity = HoldRegs(32)
		Select Case Baud
			Case 1
				CboBaudRate.SelectedItem = "2400"
			Case 2
				CboBaudRate.SelectedItem = "4800"
			Case 3
				CboBaudRate.SelectedItem = "9600"
			Case 4
				CboBaudRate.SelectedItem = "19200"
			Case 5
				CboBaudRate.SelectedItem = "38400"
			Case 6
				CboBaudRate.SelectedItem = "57600"
			Case 7
				CboBaudRate.SelectedItem = "115200"
			Case Else
				CboBaudRate.SelectedItem = "9600"
		End Select
		Select Case parity
			Case 0
				CboParity.SelectedItem = "NONE"
			Case 1
				CboParity.SelectedItem = "ODD"
			Case 2
				CboParity.SelectedItem = "EVEN"
		End Select
    End Sub
	
	''' <summary>
	''' Refreshes the current-output panel from registers 20 to 23 only, without serial traffic; a
	''' value of 1 in register 20 means the values are shown divided by ten.
	''' </summary>
	Private Sub IoutRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IoutRead.Click
		If HoldRegs(20) = 1 Then
			RBIModeT.Checked = True
			RBIModeL.Checked = False
			txtILo.Text = HoldRegs(22) / 10
			txtIHi.Text = HoldRegs(23) / 10
		Else
			RBIModeT.Checked = False
			RBIModeL.Checked = True
			txtILo.Text = CStr(HoldRegs(22))
			txtIHi.Text = CStr(HoldRegs(23))
		End If
		If HoldRegs(21) = 1 Then
			RBIConf0.Checked = True
			RBIConf1.Checked = False
        Else
            RBIConf0.Checked = False
            RBIConf1.Checked = True
        End If
	End Sub
	
	''' <summary>
	''' Same for the voltage panel, from registers 24 to 26.
	''' </summary>
	Private Sub VoutRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VoutRead.Click
        If HoldRegs(24) = 1 Then
            RBVModeT.Checked = True
            RBVModeL.Checked = False
            txtVLo.Text = HoldRegs(25) / 10
            txtVHi.Text = HoldRegs(26) / 10
        Else
            RBVModeT.Checked = False
            RBVModeL.Checked = True
            txtVLo.Text = HoldRegs(25)
            txtVHi.Text = HoldRegs(26)
        End If
    End Sub
	
	''' <summary>
	''' Only raises bUPimode; Timer1_Tick reads the panel when it serves the request, so edits made
	''' before that tick are included.
	''' </summary>
	Private Sub IoutWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IoutWrite.Click
		bUPimode = True
	End Sub
	
	Private Sub VoutWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VoutWrite.Click
		bUPVmode = True
	End Sub
End Class
