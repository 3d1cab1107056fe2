''' <summary>
''' Loads the eight fan scripts into their engines, restores the saved settings, lists the serial
''' ports and starts the timers. Frames from the card fill shared globals through
''' my_SerialPort_DataReceivedHandler, and Timer1 turns them into the status label. run_Script
''' queues level commands in send_cmd_buf, and Timer2 writes them to the port. Connecting and mode
''' clicks push settings with send_set, and the trackbar sets one period for Timer2 and
''' get_status.Timer1.
''' </summary>
Public Class main

    Private Sub main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        init_all()
        For i = 1 To 8
            ' Fans are numbered 1 to 8; their scripts come from script1.vbs to script8.vbs in a
            ' folder beside the program, and a missing file throws out of load.
            my_fan(i).code = IO.File.ReadAllText(Application.StartupPath & "/风扇控制脚本/script" & i & ".vbs")
            my_sc(i).AddCode(my_fan(i).code)
        Next
        AddHandler my_SerialPort.DataReceived, AddressOf my_SerialPort_DataReceivedHandler
        load_setting_ini()
        ComboBox1.Items.AddRange(IO.Ports.SerialPort.GetPortNames())
        Timer1.Enabled = True
        Timer2.Enabled = True
        Timer3.Enabled = True
        get_status.Timer1.Enabled = True
    End Sub

    Private Sub main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        save_setting_ini()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' A failure is left to the caller: get_status.Timer1 logs it and plays the sound.
        my_SerialPort.PortName = ComboBox1.Text
        my_SerialPort.Open()
        ' Sends each fan's settings as change_set. In the tests a fan with source s and mode t
        ' sends 16·s + t, so source 2 in mode 2 gives 34.
        send_set()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' In the tests, showing flash sends off_send and stops Timer2 and get_status.Timer1 until
        ' flash closes.
        flash.Show()
    End Sub

    '主循环: run_Script 排队的命令在这里发送
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If my_SerialPort.IsOpen Then
            For i = 1 To 8
                If send_cmd_buf(i) <> "" Then
                    my_SerialPort.DiscardInBuffer()
                    my_SerialPort.WriteLine(send_cmd_buf(i))
                    wait1ms(cmd_wait)
                    send_cmd_buf(i) = ""
                End If
            Next
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Mono's SerialPort raises no DataReceived, so there the status tick reads the frames.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso my_SerialPort.IsOpen Then
            my_SerialPort_DataReceivedHandler(my_SerialPort, Nothing)
        End If
        my_temp = ""
        my_speed = ""
        my_uid = ""
        For i = 1 To 8
            ' NTC_temp is 0-based and its table starts at -20 °C, so a reading of 45 shows as 25.
            my_temp = my_temp & (NTC_temp(i - 1) - 20) & " "
            my_speed = my_speed & speed(i) & "/" & fan_speed_level(i) & " "
            my_uid = my_uid & uid(i + 1).ToString("X2")
        Next
        Label4.Text = "温度:" & my_temp & vbCrLf & "转速/档位:" & my_speed & vbCrLf &
            "LM75:" & LM75_temp & "  版本:" & ver & "  UID:" & my_uid
    End Sub

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs) Handles TrackBar1.Scroll
        ' Converts seconds to milliseconds: 7 gives 7000.
        Timer2.Interval = TrackBar1.Value * 1000
        get_status.Timer1.Interval = Timer2.Interval
        label10.Text = "动作时间:" & TrackBar1.Value & "s"
    End Sub

    Private Sub RadioButton_Click(sender As Object, e As EventArgs) Handles RadioButton1.Click, RadioButton2.Click, RadioButton3.Click
        ' IndexOf gives 0, 1 or 2, so RadioButton2 sets fan_type 1.
        Dim mode As Byte = Array.IndexOf({RadioButton1, RadioButton2, RadioButton3}, sender)
        For i = 1 To 8
            my_fan(i).fan_type = mode
        Next
        If my_SerialPort.IsOpen Then
            send_set()
        End If
    End Sub
End Class
