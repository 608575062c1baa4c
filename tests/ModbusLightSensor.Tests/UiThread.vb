<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one thread for the whole run: My.Forms default instances belong to the thread
''' that asks for them. Also pumps that thread's messages and answers its modal boxes.
''' </summary>
Friend Module UiThread
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly Worker As Threading.Thread = StartWorker()

    Private Function StartWorker() As Threading.Thread
        Dim t As New Threading.Thread(Sub()
                                          For Each a As Action In Work.GetConsumingEnumerable()
                                              a()
                                          Next
                                      End Sub)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    Public Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Using done As New Threading.ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' The main window as the program shows it, with its messages pumped once.
    ''' </summary>
    Public Function MainForm() As FrmMain
        Dim form As FrmMain = Global.ModbusLightSensor.My.MyProject.Forms.FrmMain
        If Not form.Visible Then form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Runs body while every modal window that it opens is answered: a file dialog gets the next of
    ''' fileNames and its Open or Save button; any other box is closed and its caption returned.
    ''' </summary>
    Public Function Answering(ByVal body As Action, ByVal ParamArray fileNames() As String) As List(Of String)
        Dim captions As New List(Of String)
        Dim names As New Queue(Of String)(fileNames)
        Using answer As New Timer With {.Interval = 100}
            AddHandler answer.Tick, Sub()
                                        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            If Not box.Modal Then Continue For
                                            If box.GetType().Name = "DialogForm" Then
                                                box.Controls.OfType(Of ComboBox)().First(Function(c) c.Focused).Text = names.Dequeue()
                                                box.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                                            Else
                                                captions.Add(box.Text)
                                                box.Close()
                                            End If
                                        Next
                                    End Sub
            answer.Start()
            body()
        End Using
        Return captions
    End Function

    ''' <summary>
    ''' Pumps messages until done holds, for at most ten seconds.
    ''' </summary>
    Public Function PumpUntil(ByVal done As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(10)
        Do Until done()
            If Date.Now > deadline Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function
End Module
