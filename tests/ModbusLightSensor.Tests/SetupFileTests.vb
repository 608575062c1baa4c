''' <summary>
''' Saves the form's settings with Save As and then Save, clears registers and controls, loads the
''' file and checks that both come back; a file of bytes it cannot read must bring the LOAD ERROR
''' message. Files go into a fresh temporary folder made once for the class.
''' </summary>
Public Class SetupFileTests
    Private Shared ReadOnly Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "suf-" & Guid.NewGuid().ToString("N"))).FullName

    <Fact>
    Public Sub SaveAsSaveAndLoadKeepTheRegistersInASetupFile()
        UiThread.Run(Sub()
                         Dim form As FrmMain = UiThread.MainForm()
                         Dim path As String = IO.Path.Combine(Folder, "setup.SUF")
                         form.RB1Temp.Checked = True
                         form.txtOC1Lo.Text = "20.5"
                         form.txtOC1Hi.Text = "30"
                         form.OC1LoThreshEnable.Checked = False
                         form.OC1HiThreshEnable.Checked = True
                         form.RB1Whithin.Checked = True
                         form.RB2Lux.Checked = True
                         form.txtOC2Lo.Text = "150"
                         form.RBVModeL.Checked = True
                         form.txtVHi.Text = "900"
                         form.CboBaudRate.SelectedIndex = 2
                         form.TxtAddress.Text = "1"
                         ' Set directly, not through a control, to show the file also keeps
                         ' registers apart from the controls.
                         Modbus.HoldRegs(3) = 1
                         Modbus.HoldRegs(6) = 66
                         ' An empty result means the save showed no message.
                         Assert.Empty(UiThread.Answering(Sub() form.mnuSaveAs_Click(Nothing, Nothing), path))
                         Assert.Contains("FVxMD_0101", IO.File.ReadAllText(path))
                         ' Save becomes usable once a file has a name; the second Save writes 640
                         ' into the same file without asking.
                         Assert.True(UiThread.PumpUntil(Function() form.mnuSave.Enabled))
                         form.txtOC2Hi.Text = "640"
                         form.mnuSave_Click(Nothing, Nothing)

                         Array.Clear(Modbus.HoldRegs, 0, Modbus.HoldRegs.Length)
                         form.txtOC1Lo.Text = ""
                         form.RB1Lux.Checked = True
                         Assert.Empty(UiThread.Answering(Sub() form.mnuLoad_Click(Nothing, Nothing), path))
                         ' OC1 high on and within gives 2 in register 11, 20.5 and 30 give 205 and
                         ' 300, light on output 2 gives 0, and the later Save's 640 lands in
                         ' register 18.
                         Assert.Equal({1, 66, 1, 2, 205, 300, 0, 150, 640}, {Modbus.HoldRegs(3), Modbus.HoldRegs(6), Modbus.HoldRegs(10), Modbus.HoldRegs(11), Modbus.HoldRegs(12), Modbus.HoldRegs(13), Modbus.HoldRegs(15), Modbus.HoldRegs(17), Modbus.HoldRegs(18)})
                         ' CboBaudRate index 2 is stored as 3 in register 31.
                         Assert.Equal({900, 1, 3}, {Modbus.HoldRegs(26), Modbus.HoldRegs(30), Modbus.HoldRegs(31)})
                         Assert.True(form.RB1Temp.Checked)
                         Assert.Equal("20.5", form.txtOC1Lo.Text)
                         Assert.True(form.OC1HiThreshEnable.Checked)
                         Assert.Equal("640", form.txtOC2Hi.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub AFileThatCannotBeReadShowsTheLoadError()
        UiThread.Run(Sub()
                         Dim form As FrmMain = UiThread.MainForm()
                         Dim path As String = IO.Path.Combine(Folder, "broken.SUF")
                         IO.File.WriteAllBytes(path, {255, 255, 255, 255})
                         Assert.Equal({"LOAD ERROR"}, UiThread.Answering(Sub() form.mnuLoad_Click(Nothing, Nothing), path))
                     End Sub)
    End Sub
End Class
