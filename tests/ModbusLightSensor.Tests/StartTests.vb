Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensWithItsListsAndCrcTables()
        UiThread.Run(Sub()
                         Dim form As FrmMain = UiThread.MainForm()
                         Assert.Equal("9600", form.CboBaudRate.Text)
                         Assert.Equal(7, form.CboBaudRate.Items.Count)
                         Assert.Equal({"NONE", "ODD", "EVEN"}, form.CboParity.Items.Cast(Of String)())
                         Assert.NotNull(form.Icon)
                         Assert.True(UiThread.PumpUntil(Function() form.txtTx.Text = "Comm port not configured"))
                         Modbus.OutBuf(0) = 1 : Modbus.OutBuf(1) = 3 : Modbus.OutBuf(2) = 0
                         Modbus.OutBuf(3) = 0 : Modbus.OutBuf(4) = 0 : Modbus.OutBuf(5) = 4
                         Modbus.CRC16(0, 6, Modbus.OUTP)
                         Assert.Equal({&H44, &H9}, {Modbus.CRCHi, Modbus.CRCLo})
                     End Sub)
    End Sub
End Class
