Public Class SerialTests
    ''' <summary>
    ''' Opens the program's port on the stand-in's link as FrmComms does, and waits for a first poll.
    ''' </summary>
    Private Shared Function Connect(ByVal light As String) As FrmMain
        Dim form As FrmMain = UiThread.MainForm()
        Modbus.PollAddress = 1
        Modbus.skip = False
        Modbus.HoldRegs(1) = 0
        Modbus.HoldRegs(2) = 0
        ' Port, baud, data bits, parity and stop bits, as FrmComms passes them.
        Modbus.OpenComPort1(Sensor.Link, "9600", 8, "None", 1)
        Assert.True(UiThread.PumpUntil(Function() form.TxtLux.Text = light))
        Return form
    End Function

    <Fact>
    Public Sub CommsSetupOpensTheChosenPortAndHoldsTheAddress()
        UiThread.Run(Sub()
                         Using sensor As New Sensor(321, 200)
                             Dim form As FrmMain = UiThread.MainForm()
                             form.mnuComms.PerformClick()
                             Dim comms As FrmComms = Global.ModbusLightSensor.My.MyProject.Forms.FrmComms
                             ' Address entry is held to 1..243: 0 and text become 1, and 300
                             ' becomes 243.
                             For Each typed As String() In {({"0", "1"}), ({"300", "243"}), ({"abc", "1"}), ({"7", "7"})}
                                 comms.TxtAddress.Text = typed(0)
                                 Assert.Equal(typed(1), comms.TxtAddress.Text)
                             Next
                             ' With no baud rate chosen, Command1 must show an Error message and
                             ' leave the port shut.
                             comms.CboBaudRate.SelectedIndex = -1
                             Assert.Equal({"Error"}, UiThread.Answering(Sub() comms.Command1.PerformClick()))
                             Assert.False(form.Comm1.IsOpen)

                             form.mnuComms.PerformClick()
                             comms = Global.ModbusLightSensor.My.MyProject.Forms.FrmComms
                             comms.TxtAddress.Text = "1"
                             comms.CboPort.SelectedItem = Sensor.Link
                             comms.CboBaudRate.SelectedItem = "9600"
                             comms.Command1.PerformClick()
                             Assert.True(form.Comm1.IsOpen)
                             Assert.Equal({Sensor.Link, "9600"}, {form.Comm1.PortName, CStr(form.Comm1.BaudRate)})
                             Assert.Equal(1, Modbus.PollAddress)
                             Assert.True(UiThread.PumpUntil(Function() form.TxtLux.Text = "321"))
                         End Using
                     End Sub)
    End Sub

    <Fact>
    Public Sub PollShowsWhatTheSensorHolds()
        UiThread.Run(Sub()
                         ' Light and temperature in tenths; 187 must show as 18.7 and 301 as 30.1.
                         For Each reading As Integer() In {({123, 187}), ({750, 301})}
                             Using sensor As New Sensor(reading(0), reading(1))
                                 Dim form As FrmMain = Connect(CStr(reading(0)))
                                 Assert.True(UiThread.PumpUntil(Function() form.TxtTemp.Text = CStr(reading(1) / 10)))
                                 ' The bars scale light over 800 and tenths above 150 over 200
                                 ' onto 256 pixels, give or take one: 123*256\800 = 39, and
                                 ' (187-150)*256\200 = 47.
                                 Assert.InRange(form.Shape2.Width, reading(0) * 256 \ 800 - 1, reading(0) * 256 \ 800 + 1)
                                 Assert.InRange(form.Shape4.Width, (reading(1) - 150) * 256 \ 200 - 1, (reading(1) - 150) * 256 \ 200 + 1)
                                 Assert.Equal({"OFF", "OFF"}, {form.LblOC1.Text, form.LblOC2.Text})
                                 ' txtTx shows the sent frame as three-wide numbers: address 1,
                                 ' function 3, then the start register's high byte.
                                 Assert.StartsWith("  1  3  0", form.txtTx.Text)
                             End Using
                         Next
                     End Sub)
    End Sub

    <Fact>
    Public Sub AReplyWithABadCrcIsDropped()
        Dim device As String = IO.Path.Combine(IO.Path.GetTempPath(), "line-" & Guid.NewGuid().ToString("N"))
        ' socat joins two raw pseudo-terminals with echo off, one at the program's link and one at
        ' a fresh path the test writes replies into.
        Using pair As Process = Process.Start("socat", String.Format("pty,raw,echo=0,link={0} pty,raw,echo=0,link={1}", Sensor.Link, device))
            UiThread.Run(Sub()
                             Dim form As FrmMain = UiThread.MainForm()
                             Assert.True(UiThread.PumpUntil(Function() IO.File.Exists(device) AndAlso IO.File.Exists(Sensor.Link)))
                             ' Stopped so no poll sends or reads while the test handles the line
                             ' itself.
                             form.Timer1.Enabled = False
                             Try
                                 Modbus.OpenComPort1(Sensor.Link, "9600", 8, "None", 1)
                                 Modbus.gReadReg = 1
                                 ' Sets the Rx fields for a 2-register read into registers 1 and
                                 ' 2, which the replies must match.
                                 Modbus.ReadHoldRegs_Modbus(0, 1, 1, 2)
                                 ' The valid reply, then one with other readings whose CRC bytes are the first one's.
                                 Dim replies() As Byte = {1, 3, 4, 0, 5, 0, 6, 106, 48, 1, 3, 4, 0, 7, 0, 8, 106, 48}
                                 Using line As New IO.FileStream(device, IO.FileMode.Open, IO.FileAccess.Write)
                                     line.Write(replies, 0, replies.Length)
                                 End Using
                                 Assert.True(UiThread.PumpUntil(Function() form.Comm1.BytesToRead = replies.Length))
                                 ' A return of 1 and registers 5 and 6 show the first frame was
                                 ' taken; the later wait for exactly 9 bytes needs the forged
                                 ' frame gone from the port too.
                                 Assert.Equal(1, form.ReadComPort_Modbus(0, 1, 0))
                                 Assert.Equal({5, 6}, {Modbus.HoldRegs(1), Modbus.HoldRegs(2)})

                                 ' A lone reply with a bad CRC ends the read with 0; ClearComPort empties the line and returns
                                 ' rather than wait on a read past its end.
                                 Using line As New IO.FileStream(device, IO.FileMode.Open, IO.FileAccess.Write)
                                     line.Write(replies, 9, 9)
                                 End Using
                                 Assert.True(UiThread.PumpUntil(Function() form.Comm1.BytesToRead = 9))
                                 ' Run off the UI thread with a 5-second limit, so a read that
                                 ' blocks fails the test instead of hanging it.
                                 Dim read As Threading.Tasks.Task(Of Object) = Threading.Tasks.Task.Run(Function() form.ReadComPort_Modbus(0, 1, 0))
                                 Assert.True(read.Wait(5000))
                                 Assert.Equal(0, read.Result)
                                 Assert.Equal({5, 6}, {Modbus.HoldRegs(1), Modbus.HoldRegs(2)})
                                 Using line As New IO.FileStream(device, IO.FileMode.Open, IO.FileAccess.Write)
                                     line.Write(replies, 0, 3)
                                 End Using
                                 Assert.True(UiThread.PumpUntil(Function() form.Comm1.BytesToRead = 3))
                                 ' Bounds any read ClearComPort makes on this partial frame.
                                 form.Comm1.ReadTimeout = 1000
                                 Modbus.ClearComPort()
                                 Assert.Equal(0, form.Comm1.BytesToRead)
                             Finally
                                 ' Restores what the test changed on the shared form: port shut,
                                 ' blocking reads and the polling timer back on.
                                 form.Comm1.Close()
                                 form.Comm1.ReadTimeout = IO.Ports.SerialPort.InfiniteTimeout
                                 form.Timer1.Enabled = True
                             End Try
                         End Sub)
            pair.Kill()
        End Using
    End Sub

    ''' <summary>
    ''' Sets a frame's controls and presses its Write until the stand-in holds values from register
    ''' first on; then clears those registers, waits for the poll to bring them back, blanks the frame,
    ''' presses its Read and checks what it shows.
    ''' </summary>
    Private Shared Sub WriteAndReadBack(ByVal setControls As Action(Of FrmMain), ByVal write As Func(Of FrmMain, Button), ByVal first As Integer, ByVal values() As Integer, ByVal read As Func(Of FrmMain, Button), ByVal check As Action(Of FrmMain, Sensor))
        UiThread.Run(Sub()
                         Using sensor As New Sensor(400, 235)
                             Dim form As FrmMain = Connect("400")
                             setControls(form)
                             write(form).PerformClick()
                             Assert.True(UiThread.PumpUntil(Function() sensor.Holds(first, values)))
                             Array.Clear(Modbus.HoldRegs, first, values.Length)
                             Assert.True(UiThread.PumpUntil(Function() Enumerable.Range(0, values.Length).All(Function(k) Modbus.HoldRegs(first + k) = values(k))))
                             ' Blanking the Read button's frame first means every value checked
                             ' afterwards was set by the read.
                             Blank(read(form).Parent)
                             read(form).PerformClick()
                             check(form, sensor)
                         End Using
                     End Sub)
    End Sub

    Private Shared Sub Blank(ByVal frame As Control)
        For Each c As Control In frame.Controls
            If TypeOf c Is TextBox Then c.Text = ""
            If TypeOf c Is RadioButton Then CType(c, RadioButton).Checked = False
            If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = False
            ' Combo boxes go to their first item rather than none, so a read must move them off
            ' it.
            If TypeOf c Is ComboBox Then CType(c, ComboBox).SelectedIndex = 0
            Blank(c)
        Next
    End Sub

    <Fact>
    Public Sub Output1WriteAndRead()
        ' Thresholds for temperature are in tenths: 20.5, 30 and 1.5 become 205, 300 and 15 in
        ' registers 12 to 14, after 1 (temperature) and 5 (low threshold on, outside) in 10 and
        ' 11.
        WriteAndReadBack(Sub(f)
                             f.RB1Temp.Checked = True
                             f.txtOC1Lo.Text = "20.5"
                             f.txtOC1Hi.Text = "30"
                             f.txtOC1Hyst.Text = "1.5"
                             f.OC1LoThreshEnable.Checked = True
                             f.OC1HiThreshEnable.Checked = False
                             f.RB1Outside.Checked = True
                             f.ChkRelay10.Checked = True
                         End Sub, Function(f) f.Command4, 10, {1, 5, 205, 300, 15}, Function(f) f.Command3,
                         Sub(f, sensor)
                             Assert.True(sensor.Holds(3, {1}))
                             Assert.True(f.RB1Temp.Checked AndAlso f.RB1Outside.Checked AndAlso f.OC1LoThreshEnable.Checked)
                             Assert.False(f.RB1Lux.Checked OrElse f.OC1HiThreshEnable.Checked)
                             Assert.Equal({"20.5", "30", "1.5"}, {f.txtOC1Lo.Text, f.txtOC1Hi.Text, f.txtOC1Hyst.Text})
                             Assert.True(UiThread.PumpUntil(Function() f.LblOC1.Text = "ON"))
                         End Sub)
    End Sub

    <Fact>
    Public Sub Output2WriteAndRead()
        ' Light keeps values unscaled (100, 700, 25); 2 in register 16 means high threshold on,
        ' within.
        WriteAndReadBack(Sub(f)
                             f.RB2Lux.Checked = True
                             f.txtOC2Lo.Text = "100"
                             f.txtOC2Hi.Text = "700"
                             f.txtOC2Hyst.Text = "25"
                             f.OC2LoThreshEnable.Checked = False
                             f.OC2HiThreshEnable.Checked = True
                             f.RB2Whithin.Checked = True
                             f.ChkRelay2.Checked = False
                         End Sub, Function(f) f.Command5, 15, {0, 2, 100, 700, 25}, Function(f) f.Command6,
                         Sub(f, sensor)
                             Assert.True(sensor.Holds(4, {0}))
                             Assert.True(f.RB2Lux.Checked AndAlso f.RB2Whithin.Checked AndAlso f.OC2HiThreshEnable.Checked)
                             Assert.False(f.RB2Temp.Checked OrElse f.OC2LoThreshEnable.Checked)
                             Assert.Equal({"100", "700", "25"}, {f.txtOC2Lo.Text, f.txtOC2Hi.Text, f.txtOC2Hyst.Text})
                         End Sub)
    End Sub

    <Fact>
    Public Sub CurrentOutputWriteAndRead()
        ' Temperature mode (1) takes tenths, so 10 and 40.5 become 100 and 405; RBIConf1 is stored
        ' as 0.
        WriteAndReadBack(Sub(f)
                             f.RBIModeT.Checked = True
                             f.RBIConf1.Checked = True
                             f.txtILo.Text = "10"
                             f.txtIHi.Text = "40.5"
                         End Sub, Function(f) f.IoutWrite, 20, {1, 0, 100, 405}, Function(f) f.IoutRead,
                         Sub(f, sensor)
                             Assert.True(f.RBIModeT.Checked AndAlso f.RBIConf1.Checked)
                             Assert.Equal({"10", "40.5"}, {f.txtILo.Text, f.txtIHi.Text})
                         End Sub)
    End Sub

    <Fact>
    Public Sub VoltageOutputWriteAndRead()
        ' Light mode (0) keeps 50 and 900 as they are.
        WriteAndReadBack(Sub(f)
                             f.RBVModeL.Checked = True
                             f.txtVLo.Text = "50"
                             f.txtVHi.Text = "900"
                         End Sub, Function(f) f.VoutWrite, 24, {0, 50, 900}, Function(f) f.VoutRead,
                         Sub(f, sensor)
                             Assert.True(f.RBVModeL.Checked)
                             Assert.Equal({"50", "900"}, {f.txtVLo.Text, f.txtVHi.Text})
                         End Sub)
    End Sub

    <Fact>
    Public Sub SensorCommsWriteReadAndReset()
        WriteAndReadBack(Sub(f)
                             f.TxtAddress.Text = "1"
                             f.CboBaudRate.SelectedItem = "19200"
                             f.CboParity.SelectedItem = "ODD"
                         End Sub, Function(f) f.Command8, 30, {1, 4, 1}, Function(f) f.Button1,
                         Sub(f, sensor)
                             Assert.Equal({"1", "19200", "ODD"}, {f.TxtAddress.Text, f.CboBaudRate.Text, f.CboParity.Text})
                             ' The program's own parity must come to ODD, the value just written
                             ' to the sensor.
                             Assert.True(UiThread.PumpUntil(Function() Modbus.gsParity = "ODD"))
                             ' Command9 must close the port and bring the status back to the
                             ' not-configured text.
                             f.Command9.PerformClick()
                             Assert.True(UiThread.PumpUntil(Function() Not f.Comm1.IsOpen AndAlso f.txtTx.Text = "Comm port not configured"))
                         End Sub)
    End Sub
End Class
