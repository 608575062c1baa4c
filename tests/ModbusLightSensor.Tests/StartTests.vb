''' <summary>
''' Builds the main window the way application start-up does and checks its baud and parity lists,
''' icon and first status text, then a CRC computed over OutBuf.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensWithItsListsAndCrcTables()
        UiThread.Run(Sub()
                         ' A new main window, made as My.Application makes it.
                         Global.ModbusLightSensor.My.MyProject.Forms.FrmMain = Nothing
                         Dim app As New Global.ModbusLightSensor.My.MyApplication()
                         ' OnCreateMainForm and MainForm are non-public members of the My
                         ' application class, so reflection reaches them; clearing the default
                         ' instance first makes the call build a new form.
                         app.GetType().GetMethod("OnCreateMainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app, Nothing)
                         Dim form As FrmMain = app.GetType().GetProperty("MainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(app)
                         Assert.Same(form, UiThread.MainForm())
                         Assert.Equal("9600", form.CboBaudRate.Text)
                         Assert.Equal(7, form.CboBaudRate.Items.Count)
                         Assert.Equal({"NONE", "ODD", "EVEN"}, form.CboParity.Items.Cast(Of String)())
                         Assert.NotNull(form.Icon)
                         Assert.True(UiThread.PumpUntil(Function() form.txtTx.Text = "Comm port not configured"))
                         Modbus.OutBuf(0) = 1 : Modbus.OutBuf(1) = 3 : Modbus.OutBuf(2) = 0
                         Modbus.OutBuf(3) = 0 : Modbus.OutBuf(4) = 0 : Modbus.OutBuf(5) = 4
                         Modbus.CRC16(0, 6, Modbus.OUTP)
                         ' The CRC of 01 03 00 00 00 04 must come out as 0x44 high and 0x09 low.
                         Assert.Equal({&H44, &H9}, {Modbus.CRCHi, Modbus.CRCLo})
                     End Sub)
    End Sub
End Class
