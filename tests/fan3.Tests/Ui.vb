<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once as it starts itself (My.Application, whose main form is main) on a
''' thread of its own, and runs every test body on that thread: My.Forms default instances are
''' per thread. A FanCard stand-in plays the card; MsgBox and InputBox dialogs are answered here.
''' </summary>
Friend Module Ui
    Public ReadOnly Card As New FanCard()
    ' What the start left in the main window, read before any test changes it.
    Public ReadOnly Started As New Dictionary(Of String, Object)
    Private ReadOnly answers As New Queue(Of String)
    Private window As Form
    Private ReadOnly ready As New Threading.ManualResetEvent(False)

    Friend ReadOnly Property Forms As Global.fan3.My.MyProject.MyForms
        Get
            Return Global.fan3.My.MyProject.Forms
        End Get
    End Property

    ' Mono's Application.StartupPath is the folder of argv[0], here the SDK's test host; argv[0]
    ' becomes fan3.exe in this folder, so the program finds its files beside it as when started.
    Private Declare Function mono_runtime_set_main_args Lib "__Internal" (ByVal argc As Integer, ByVal argv As String()) As Integer

    Private Sub Start()
        mono_runtime_set_main_args(1, {IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "fan3.exe")})
        ' A setting.ini unlike the designer's defaults: sources 7..0, 7 s, the second mode.
        Dim ini = Application.StartupPath & "/风扇控制脚本/setting.ini"
        Dim lines = IO.File.ReadAllLines(ini)
        For i = 1 To 8
            lines(i) = (8 - i).ToString
        Next
        lines(32) = "7000"
        lines(33) = "False"
        lines(34) = "True"
        lines(35) = "False"
        IO.File.WriteAllLines(ini, lines)
        Dim program As New Threading.Thread(Sub()
                                                AddHandler Application.Idle, AddressOf Loaded
                                                Global.fan3.My.MyProject.Application.Run(New String() {})
                                            End Sub)
        program.IsBackground = True
        program.SetApartmentState(Threading.ApartmentState.STA)
        program.Start()
        ready.WaitOne()
        window.Invoke(Sub()
                          Started("visible") = Forms.main.Visible
                          Started("trackbar") = Forms.main.TrackBar1.Value
                          Started("label") = Forms.main.label10.Text
                          Started("interval") = Forms.main.Timer2.Interval
                          Started("status interval") = Forms.get_status.Timer1.Interval
                          Started("mode") = Forms.main.RadioButton2.Checked
                          Started("fan types") = Enumerable.Range(1, 8).Select(Function(i) CInt(my_fan(i).fan_type)).ToArray()
                          Started("sources") = Enumerable.Range(1, 8).Select(Function(i) my_fan(i).selectindex).ToArray()
                          Started("levels") = Enumerable.Range(1, 8).Select(Function(i) CInt(my_sc(i).Run("LEVEL", 9, 0))).ToArray()
                          Dim answerer As New Timer With {.Interval = 100}
                          AddHandler answerer.Tick, AddressOf AnswerDialogs
                          answerer.Start()
                      End Sub)
    End Sub

    ' The program's message loop has started: main is loaded and shown.
    Private Sub Loaded(sender As Object, e As EventArgs)
        RemoveHandler Application.Idle, AddressOf Loaded
        window = Forms.main
        ready.Set()
    End Sub

    ' OK for a message box; the next queued answer for an input box (Nothing cancels it).
    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
            Dim box = dialog.Controls.OfType(Of TextBox).FirstOrDefault()
            If box Is Nothing Then
                dialog.DialogResult = DialogResult.OK
            ElseIf answers.Count > 0 Then
                Dim answer = answers.Dequeue()
                If answer Is Nothing Then
                    dialog.DialogResult = DialogResult.Cancel
                Else
                    box.Text = answer
                    dialog.DialogResult = DialogResult.OK
                End If
            End If
        Next
    End Sub

    Public Sub Answer(ParamArray texts As String())
        Array.ForEach(texts, AddressOf answers.Enqueue)
    End Sub

    ''' <summary>Runs a test body on the program's thread, with the polling timers stopped.</summary>
    Public Sub Run(ByVal body As Action)
        If window Is Nothing Then
            Start()
        End If
        Try
            window.Invoke(Sub()
                              Forms.get_status.Timer1.Enabled = False
                              Forms.main.Timer2.Enabled = False
                              body()
                          End Sub)
        Catch ex As Reflection.TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    ''' <summary>Lets the program's timers and the card run until done holds, 15 s at most.</summary>
    Public Function Until(ByVal done As Func(Of Boolean)) As Boolean
        Dim limit = Now.AddSeconds(15)
        Do Until done() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return done()
    End Function

    Public Sub Connect()
        If Not my_SerialPort.IsOpen Then
            Forms.main.ComboBox1.Text = Card.Path
            Forms.main.Button1.PerformClick()
        End If
    End Sub

    Public Function Got(ByVal command As String) As Boolean
        SyncLock Card.Commands
            Return Card.Commands.Contains(command)
        End SyncLock
    End Function

    Public Sub Forget()
        SyncLock Card.Commands
            Card.Commands.Clear()
        End SyncLock
    End Sub

    ''' <summary>The card sends one frame; waits until the program's main.Timer1 has read it.</summary>
    Public Sub Receive(ByVal frame As Byte())
        my_SerialPort.DiscardInBuffer()
        Card.Send(frame)
        Until(Function() my_SerialPort.BytesToRead >= 55)
        Until(Function() my_SerialPort.BytesToRead = 0)
    End Sub
End Module
