''' <summary>
''' Checks the Modbus module's frame rules without a device: CRC-16 and LRC over its InBuf and
''' OutBuf buffers, the request frames that ReadHoldRegs_Modbus and WriteHoldRegs_Modbus build, and
''' how StoreReadings_Modbus accepts a reply only when it matches the Rx fields the last request
''' set. The last test takes registers through the main form and back, with DisplayValues turning
''' HoldRegs into control states and ReadDisplay rebuilding them. The buffers and registers are
''' shared module state, so each test sets the values it reads back.
''' </summary>
Public Class ModbusRulesTests
    <Fact>
    Public Sub Crc16CoversTheReplyInInBuf()
        Modbus.InitArrays()
        ' A read reply for address 1, function 3, 8 data bytes (0x0190 = 400, 0x00EB = 235, then
        ' two zeros); the CRC is taken over all 11 bytes.
        Dim reply() As Integer = {1, 3, 8, 1, &H90, 0, &HEB, 0, 0, 0, 0}
        reply.CopyTo(Modbus.InBuf, 0)
        Assert.Equal(&HE005, Modbus.CRC16(0, 11, Modbus.Inp))
        Assert.Equal({&HE0, 5}, {Modbus.CRCHi, Modbus.CRCLo})
    End Sub

    <Fact>
    Public Sub RequestFramesCarryAddressRegisterCountAndCrc()
        UiThread.Run(Sub()
                         Dim form As FrmMain = UiThread.MainForm()
                         form.Comm1.Close()
                         Modbus.ReadHoldRegs_Modbus(0, 1, 10, 10)
                         ' Register 10 goes out as 9, one-based here and zero-based on the wire;
                         ' 21 and 207 are the CRC, low byte first.
                         Assert.Equal({1, 3, 0, 9, 0, 10, 21, 207}, Modbus.OutBuf.Take(8))
                         Assert.Equal({1, 3, 10, 10}, {Modbus.RxRTUAddr, Modbus.RxModFunc, Modbus.RxStartReg, Modbus.RxNoOfRegs})

                         Modbus.HoldRegs(30) = 1
                         Modbus.HoldRegs(31) = 3
                         Modbus.HoldRegs(32) = 0
                         Modbus.WriteHoldRegs_Modbus(0, 1, 30, 3)
                         ' Start 29 for register 30, 3 registers, 6 data bytes, then each register
                         ' high byte first (1, 3, 0) and the CRC.
                         Assert.Equal({1, 16, 0, 29, 0, 3, 6, 0, 1, 0, 3, 0, 0, 187, 47}, Modbus.OutBuf.Take(15))
                         Assert.Equal(16, Modbus.RxModFunc)
                     End Sub)
    End Sub

    <Fact>
    Public Sub LrcIsTheTwosComplementOfTheByteSum()
        ' The LRC is 256 minus the byte sum, mod 256: 1+3+1 = 5 gives 251, and a frame of zeros
        ' gives 0.
        For Each frame As Integer() In {({1, 3, 0, 0, 0, 1, 251}), ({0, 0, 0})}
            frame.CopyTo(Modbus.OutBuf, 0)
            frame.CopyTo(Modbus.InBuf, 0)
            Assert.Equal({frame(frame.Length - 1), frame(frame.Length - 1)}, {Modbus.CalcTxLRC(frame.Length - 1), Modbus.CalcRxLRC(frame.Length - 1)})
        Next
    End Sub

    <Fact>
    Public Sub StoreReadingsKeepsOnlyTheReplyToTheRequest()
        Modbus.RxRTUAddr = 1
        Modbus.RxModFunc = 3
        Modbus.RxNoOfRegs = 2
        Modbus.gReadReg = 20
        ' 4 data bytes for 2 registers: 1*256+44 = 300 goes to register 20 and 7 to 21; no CRC
        ' follows, so only the matching rules are tested.
        Dim reply() As Integer = {1, 3, 4, 1, 44, 0, 7}
        reply.CopyTo(Modbus.InBuf, 0)
        Modbus.StoreReadings_Modbus()
        Assert.Equal({300, 7}, {Modbus.HoldRegs(20), Modbus.HoldRegs(21)})

        ' Each frame differs from the request in one field (address 2, function 4, byte count 6)
        ' and must leave registers 20 and 21 as they were.
        For Each other() As Integer In {New Integer() {2, 3, 4, 0, 1, 0, 2}, New Integer() {1, 4, 4, 0, 1, 0, 2}, New Integer() {1, 3, 6, 0, 1, 0, 2}}
            other.CopyTo(Modbus.InBuf, 0)
            Modbus.StoreReadings_Modbus()
            Assert.Equal({300, 7}, {Modbus.HoldRegs(20), Modbus.HoldRegs(21)})
        Next
    End Sub

    <Fact>
    Public Sub DisplayValuesAndReadDisplayMirrorTheRegisters()
        UiThread.Run(Sub()
                         Dim form As FrmMain = UiThread.MainForm()
                         Modbus.HoldRegs(15) = 1
                         Modbus.HoldRegs(16) = 5
                         Modbus.HoldRegs(17) = 235
                         Modbus.HoldRegs(20) = 0
                         Modbus.HoldRegs(21) = 0
                         Modbus.HoldRegs(22) = 150
                         Modbus.HoldRegs(24) = 1
                         Modbus.HoldRegs(25) = 42
                         Modbus.HoldRegs(30) = 1
                         Modbus.HoldRegs(31) = 4
                         Modbus.HoldRegs(32) = 2
                         form.DisplayValues()
                         Assert.True(form.RB2Temp.Checked AndAlso form.RB2Outside.Checked AndAlso form.OC2LoThreshEnable.Checked)
                         Assert.False(form.OC2HiThreshEnable.Checked)
                         ' Register 17 shows in tenths because register 15 chose temperature; 150
                         ' shows as is under current mode 0, 42 in tenths under voltage mode 1; 4
                         ' and 2 pick 19200 and EVEN.
                         Assert.Equal({"23.5", "150", "4.2", "19200", "EVEN"}, {form.txtOC2Lo.Text, form.txtILo.Text, form.txtVLo.Text, form.CboBaudRate.Text, form.CboParity.Text})
                         Assert.True(form.RBIModeL.Checked AndAlso form.RBIConf1.Checked)

                         Array.Clear(Modbus.HoldRegs, 15, 20)
                         form.ReadDisplay()
                         Assert.Equal({1, 5, 235, 0, 0, 150, 1, 42}, {Modbus.HoldRegs(15), Modbus.HoldRegs(16), Modbus.HoldRegs(17), Modbus.HoldRegs(20), Modbus.HoldRegs(21), Modbus.HoldRegs(22), Modbus.HoldRegs(24), Modbus.HoldRegs(25)})
                         Assert.Equal({1, 4, 2}, {Modbus.HoldRegs(30), Modbus.HoldRegs(31), Modbus.HoldRegs(32)})
                     End Sub)
    End Sub
End Class
