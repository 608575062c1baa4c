''' <summary>
''' The sensor stand-in started by stubs/sensor.sh on the tests' own link, and the registers that it
''' says were written to it.
''' </summary>
Friend NotInheritable Class Sensor
    Implements IDisposable
    ''' <summary>
    ''' The program's port name; sensor.sh takes it as its first argument.
    ''' </summary>
    Public Const Link As String = "/dev/ttyUSB9"
    ''' <summary>
    ''' Found by walking up from the test binaries to the first folder that holds stubs.
    ''' </summary>
    Public Shared ReadOnly Root As String = FindRoot(AppDomain.CurrentDomain.BaseDirectory)
    Private ReadOnly Script As Process
    Private ReadOnly Lines As New List(Of String)

    Public Sub New(ByVal light As Integer, ByVal temperatureTenths As Integer)
        Script = Process.Start(New ProcessStartInfo("bash", String.Format("""{0}/stubs/sensor.sh"" {1} 1 {2} {3}", Root, Link, light, temperatureTenths)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Lines arrive on another thread, hence the lock shared with Said.
        AddHandler Script.OutputDataReceived, Sub(sender, e)
                                                  SyncLock Lines
                                                      Lines.Add(e.Data)
                                                  End SyncLock
                                              End Sub
        Script.BeginOutputReadLine()
        Assert.True(UiThread.PumpUntil(Function() Said("Sensor stand-in at address 1")))
    End Sub

    Private Shared Function FindRoot(ByVal folder As String) As String
        Do Until IO.Directory.Exists(IO.Path.Combine(folder, "stubs"))
            folder = IO.Path.GetDirectoryName(folder.TrimEnd("/"c))
        Loop
        Return folder
    End Function

    Public Function Said(ByVal start As String) As Boolean
        SyncLock Lines
            Return Lines.Any(Function(l) l IsNot Nothing AndAlso l.StartsWith(start))
        End SyncLock
    End Function

    Public Function Holds(ByVal first As Integer, ByVal values() As Integer) As Boolean
        ' True when every value was at some point reported as written, one "register N = V" line
        ' per register from first on.
        Return Enumerable.Range(0, values.Length).All(Function(k) Said(String.Format("register {0} = {1}", first + k, values(k))))
    End Function

    ''' <summary>
    ''' Closes the program's port first: the line goes away with the stand-in.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        UiThread.MainForm().Comm1.Close()
        Process.Start("kill", CStr(Script.Id)).WaitForExit()
        Script.WaitForExit()
        ' Waits for the link to disappear so the next Sensor's script can create it afresh.
        UiThread.PumpUntil(Function() Not IO.File.Exists(Link))
    End Sub
End Class
