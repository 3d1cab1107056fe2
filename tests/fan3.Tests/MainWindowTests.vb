''' <summary>
''' Tests the main window against the card on its pseudo-terminal. Covered here are the state left
''' by start-up, reconnecting, decoding a status frame, the NTC conversion, scripts switching fans
''' and queueing levels, the trackbar, the mode buttons and the setting.ini round trip. Each body
''' runs on the program's thread with polling stopped. Forget clears the card's command log before
''' the step whose commands are checked.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub Start_opens_main_loads_the_scripts_and_applies_setting_ini()
        ' The empty body only makes sure start-up has happened.
        Run(Sub()
            End Sub)
        ' Started holds what Ui read right after start-up, from a setting.ini rewritten to sources
        ' 7..0, 7000 ms and the second mode.
        Assert.Equal(True, Started("visible"))
        ' Every script file loaded by main_Load returns the given mylevel, 9, at 0 °C.
        Assert.Equal({9, 9, 9, 9, 9, 9, 9, 9}, Started("levels"))
        Assert.Equal({7, 6, 5, 4, 3, 2, 1, 0}, Started("sources"))
        Assert.Equal(7, Started("trackbar"))
        Assert.Equal("动作时间:7s", Started("label"))
        Assert.Equal(7000, Started("interval"))
        Assert.Equal(7000, Started("status interval"))
        ' The checked mode was clicked again on load.
        Assert.Equal(True, Started("mode"))
        ' RadioButton2 is index 1 of the three buttons.
        Assert.Equal({1, 1, 1, 1, 1, 1, 1, 1}, Started("fan types"))
    End Sub

    <Fact>
    Public Sub Connect_logs_a_failed_reconnect_and_opens_the_cards_port()
        Run(Sub()
                my_SerialPort.Close()
                Forms.main.ComboBox1.Text = ""
                Forms.main.TextBox1.Text = ""
                ' A 10 ms period makes get_status.Timer1 run at once; with the port closed and no
                ' name, it logs a failed attempt.
                Forms.get_status.Timer1.Interval = 10
                Forms.get_status.Timer1.Enabled = True
                Assert.True(Until(Function() Forms.main.TextBox1.Text.Contains("尝试再打开控制卡连接失败")))
                Forms.get_status.Timer1.Enabled = False
                Assert.Contains("尝试重新连接", Forms.main.TextBox1.Text)
                Assert.False(my_SerialPort.IsOpen)

                For i = 1 To 8
                    my_fan(i).selectindex = i - 1
                    my_fan(i).fan_type = 2
                Next
                Forget()
                Connect()
                Assert.True(my_SerialPort.IsOpen)
                Assert.True(Until(Function() Got("change_set")))
                ' Source i − 1 and mode 2 give 16(i − 1) + 2 per fan.
                Assert.Equal(New Byte() {2, 18, 34, 50, 66, 82, 98, 114}, Card.Settings)
            End Sub)
    End Sub

    <Fact>
    Public Sub Status_frame_is_decoded_and_shown_and_another_frame_changes_nothing()
        Run(Sub()
                Connect()
                ' Stopping the card's own frames leaves only the frame built here.
                Card.Sending = False
                ' Each channel converts with its own NTC type: the second with row 1.
                NTC_temp_ntc_type = {0, 0, 1, 0, 0, 0, 0, 0, 0}
                ' Channel 2 reads 192 through row 1; the others read 128 through row 0.
                Card.Ntc = New Byte() {128, 192, 128, 128, 128, 128, 128, 128}
                For i = 0 To 7
                    Card.Speeds(i) = 1000 * i + 5
                    Card.Levels(i + 1) = 20 * i
                    Card.Uid(i) = &HA0 + i
                Next
                Card.LM75 = 300
                Card.Version = New Byte() {1, 2, 10}
                ' Frame puts 0x55 first, the UID at 1..8, LM75 high and low at 14 and 15, NTC at
                ' 17..24, speed low bytes at 26..33 and high bytes at 34..41, levels at 43..50 and
                ' the version at 52..54.
                Receive(Card.Frame())
                Assert.Equal({45, 76}, NTC_temp.Take(2))
                ' Speeds are rebuilt from their two bytes: 7005 is 0x1B5D, sent as 0x5D and 0x1B.
                Assert.Equal({5L, 1005, 2005, 3005, 4005, 5005, 6005, 7005}, speed.Skip(1))
                Assert.Equal(New Byte() {0, 20, 40, 60, 80, 100, 120, 140}, fan_speed_level.Skip(1))
                Assert.Equal(300, LM75_temp)
                ' ver joins the version bytes as decimal text, so 1, 2, 10 gives 1210.
                Assert.Equal("1210", ver)
                Assert.Equal(New Byte() {&HA0, &HA1, &HA2, &HA3, &HA4, &HA5, &HA6, &HA7}, uid.Skip(2))
                ' The label changes only on main.Timer1's next tick.
                Assert.True(Until(Function() Forms.main.Label4.Text.Contains("1210")))
                ' 45 and 76, each less 20, give 25 and 56.
                Assert.Contains("温度:25 56 25", Forms.main.Label4.Text)
                Assert.Contains("UID:A0A1A2A3A4A5A6A7", Forms.main.Label4.Text)

                Card.Version = New Byte() {9, 9, 9}
                Card.Ntc(0) = 200
                Dim other = Card.Frame()
                ' A first byte other than 0x55 makes the whole frame ignored.
                other(0) = &H54
                Receive(other)
                Assert.Equal("1210", ver)
                Assert.Equal(45, NTC_temp(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub Ntc_reading_converts_to_a_table_column_and_a_full_scale_reading_to_minus_253()
        ' A reading of 128 with type 0 gives 45, which the label shows as 25 °C.
        Assert.Equal(45, get_temp_fun(128, 0))
        Assert.Equal(-253, get_temp_fun(255, 0))
    End Sub

    <Fact>
    Public Sub Scripts_switch_fans_and_queue_levels_that_the_main_loop_sends()
        Run(Sub()
                Connect()
                Card.Sending = False
                For i = 1 To 8
                    my_fan(i).script_enable = False
                Next
                my_fan(1).script_enable = True
                my_fan(1).selectindex = 0
                fan_speed_level(1) = 0
                my_sc(1).Reset()
                ' Above 30 °C the script gives -1; otherwise it gives temp · 4 + 1.
                my_sc(1).AddCode("Function LEVEL(mylevel,temp)" & vbCrLf & "If temp > 30 Then" & vbCrLf &
                                 "LEVEL = -1" & vbCrLf & "Else" & vbCrLf & "LEVEL = temp * 4 + 1" & vbCrLf &
                                 "End If" & vbCrLf & "End Function")
                ' 25 °C gives 101, rounded up to 102, queued as 51.
                NTC_temp(0) = 45
                Forget()
                ' The level 102 opens fan 1 and is queued in send_cmd_buf, not sent.
                Forms.get_status.run_Script()
                Assert.True(Until(Function() Card.FanOn(1)))
                Assert.True(my_fan(1).enable)
                ' A 50 ms Timer2 sends the queued set_ch0, and the card doubles the 51 it receives
                ' back to 102.
                Forms.main.Timer2.Interval = 50
                Forms.main.Timer2.Enabled = True
                Assert.True(Until(Function() Card.Levels(1) = 102))
                Forms.main.Timer2.Enabled = False
                Assert.All(send_cmd_buf.Skip(1).Take(8), Sub(cmd) Assert.True(String.IsNullOrEmpty(cmd)))

                ' 60 is 40 °C, which is above 30, so LEVEL gives -1 and fan 1 is closed.
                NTC_temp(0) = 60
                Forms.get_status.run_Script()
                Assert.True(Until(Function() Got("close_afan") And Not Card.FanOn(1)))
                Assert.False(my_fan(1).enable)
            End Sub)
    End Sub

    <Fact>
    Public Sub Failing_script_is_logged_and_a_channel_whose_script_is_off_is_left_alone()
        Run(Sub()
                Connect()
                Card.Sending = False
                For i = 1 To 8
                    my_fan(i).script_enable = False
                    fan_speed_level(i) = 0
                Next
                Array.Clear(send_cmd_buf, 0, send_cmd_buf.Length)
                my_fan(1).script_enable = True
                my_sc(1).Reset()
                my_sc(1).AddCode("Function LEVEL(mylevel,temp)" & vbCrLf & "Err.Raise(5)" & vbCrLf & "End Function")
                my_sc(2).Reset()
                ' Fan 2's script works but is switched off, so it must send nothing.
                my_sc(2).AddCode("Function LEVEL(mylevel,temp)" & vbCrLf & "LEVEL = 10" & vbCrLf & "End Function")
                Forms.main.TextBox1.Text = ""
                Forget()
                Forms.get_status.run_Script()
                Assert.Contains("第 1脚本运行错误", Forms.main.TextBox1.Text)
                Threading.Thread.Sleep(300)
                ' The failed script neither switches its fan nor queues a level.
                Assert.False(Got("open__afan") Or Got("close_afan"))
                Assert.All(send_cmd_buf, Sub(cmd) Assert.True(String.IsNullOrEmpty(cmd)))
            End Sub)
    End Sub

    <Fact>
    Public Sub TrackBar_sets_both_intervals_and_the_label()
        Run(Sub()
                Forms.main.TrackBar1.Value = 12
                ' Setting Value raises no Scroll, so OnScroll is called directly.
                GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Forms.main.TrackBar1, {EventArgs.Empty})
                Assert.Equal(12000, Forms.main.Timer2.Interval)
                Assert.Equal(12000, Forms.get_status.Timer1.Interval)
                Assert.Equal("动作时间:12s", Forms.main.label10.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Mode_click_sets_every_fan_type_and_reaches_the_card()
        Run(Sub()
                Connect()
                For i = 1 To 8
                    my_fan(i).selectindex = i - 1
                    my_fan(i).fan_type = 0
                Next
                Forget()
                Forms.main.RadioButton2.PerformClick()
                Assert.All(my_fan.Skip(1).Take(8), Sub(fan) Assert.Equal(1, fan.fan_type))
                Assert.True(Until(Function() Got("change_set")))
                ' Mode 1 with source i − 1 gives 16(i − 1) + 1.
                Assert.Equal(New Byte() {1, 17, 33, 49, 65, 81, 97, 113}, Card.Settings)
            End Sub)
    End Sub

    <Fact>
    Public Sub Settings_saved_to_setting_ini_load_back()
        Run(Sub()
                For i = 1 To 8
                    my_fan(i).selectindex = 8 - i
                    my_fan(i).script_enable = i Mod 2 = 0
                    my_fan(i).enable = i Mod 3 <> 0
                    NTC_temp_ntc_type(i) = (i + 1) Mod 4
                Next
                Forms.main.Timer2.Interval = 6000
                Forms.main.RadioButton3.Checked = True
                ' Saves, then wipes the fans, the mode and the period, then loads.
                save_setting_ini()
                For i = 1 To 8
                    my_fan(i) = New fan()
                    NTC_temp_ntc_type(i) = 0
                Next
                Forms.main.RadioButton1.Checked = True
                Forms.main.Timer2.Interval = 1000
                load_setting_ini()
                For i = 1 To 8
                    Assert.Equal(8 - i, my_fan(i).selectindex)
                    Assert.Equal(i Mod 2 = 0, my_fan(i).script_enable)
                    Assert.Equal(i Mod 3 <> 0, my_fan(i).enable)
                    ' fan_type comes back as 2 because loading clicks the checked RadioButton3.
                    Assert.Equal(2, my_fan(i).fan_type)
                Next
                Assert.Equal({2, 3, 0, 1, 2, 3, 0, 1}, NTC_temp_ntc_type.Skip(1))
                Assert.True(Forms.main.RadioButton3.Checked)
                Assert.Equal(6000, Forms.main.Timer2.Interval)
                Assert.Equal(6000, Forms.get_status.Timer1.Interval)
                ' The trackbar shows seconds, so 6000 ms gives 6.
                Assert.Equal(6, Forms.main.TrackBar1.Value)
                Assert.Equal("动作时间:6s", Forms.main.label10.Text)
            End Sub)
    End Sub
End Class
