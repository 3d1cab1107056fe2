''' <summary>
''' Polls a serial-attached fan control card and runs a script for each fan channel that turns a
''' chosen temperature into a fan level. On each timer tick with the port open, run_Script asks
''' my_sc for a level per channel, sends the card an open or close command, and queues a set_ch0
''' command in the shared send_cmd_buf ring instead of writing it directly. With the port closed,
''' the tick tries to reconnect through main's Button1. The query helpers send a command only when
''' the port is idle, wait cmd_wait, and accept a reply only when it has the expected byte count.
''' </summary>
Public Class get_status


    ''' <summary>
    ''' Counts rejected jumps for each temperature channel, using elements 1 to 8, so that get_temps
    ''' ignores one sudden change before accepting it.
    ''' </summary>
    Dim temp_get_error(8) As Byte
    Dim tick_count As Long


    Private Sub get_card_status()

    End Sub

    Public Sub run_Script()
        Dim ch As Byte

        ' Channels run from 1 to 8, and each one that has scripting enabled is handled on its own.
        For ch = 1 To 8
            If my_fan(ch).script_enable Then
                Try
                    Dim level As Integer
                    ' Index 0 to 7 passes NTC_temp(selectindex) minus 20, 8 passes LM75, 9 GPU and
                    ' 10 CPU; above 10 it passes soft_temp(selectindex - 9), so 11 reads
                    ' soft_temp(2).
                    Select Case my_fan(ch).selectindex
                        Case 0, 1, 2, 3, 4, 5, 6, 7
                            level = my_sc(ch).Run("LEVEL", fan_speed_level(ch), NTC_temp(my_fan(ch).selectindex) - 20)
                        Case 8
                            level = my_sc(ch).Run("LEVEL", fan_speed_level(ch), LM75_temp)
                        Case 9
                            level = my_sc(ch).Run("LEVEL", fan_speed_level(ch), GPU_TEMP)
                        Case 10
                            level = my_sc(ch).Run("LEVEL", fan_speed_level(ch), CPU_TEMP)
                        Case Else
                            level = my_sc(ch).Run("LEVEL", fan_speed_level(ch), soft_temp(my_fan(ch).selectindex - 9))
                    End Select

                    ' Odd levels are rounded up to even so that halving is exact: 37 becomes 38,
                    ' and 255 stays 255 until it is clamped to 254 below.
                    If level Mod 2 = 1 And level < 255 Then
                        level = level + 1      '255级
                    End If

                    ' Nothing is sent when the script result matches the level the card last
                    ' reported through get_levels.
                    If level <> fan_speed_level(ch) Then


                        If level > 254 Then       '255级0-254
                            level = 254
                        End If

                        ' A negative script result switches the fan off; the command carries the
                        ' channel as a raw byte.
                        If level < 0 Then
                            my_fan(ch).enable = False
                            my_SerialPort.DiscardInBuffer()
                            my_SerialPort.WriteLine("close_afan" & Chr(ch))
                            wait1ms(cmd_wait)
                        End If

                        If level >= 0 Then

                            my_fan(ch).enable = True

                            my_SerialPort.DiscardInBuffer()
                            my_SerialPort.WriteLine("open__afan" & Chr(ch))
                            wait1ms(cmd_wait)

                        End If

                        If my_SerialPort.IsOpen Then

                            ' ch + 48 gives the ASCII digit, so channel 3 sends '3', and the level
                            ' is halved into one byte, so 254 becomes 127.
                            send_cmd_buf(send_cmd_buf_p) = "set_ch0" & Chr(ch + 48) & Chr(level / 2)
                            '不能立刻发送，否则可能卡死，必须在主循环中发送
                            send_cmd_buf_p = send_cmd_buf_p + 1
                            ' Queue slots run from 1 to 8 and wrap back to 1.
                            If send_cmd_buf_p > 8 Then
                                send_cmd_buf_p = 1
                            End If

                        End If
                    End If

                Catch ex As Exception
                    ' Because the error is caught per channel, one failing script is logged and
                    ' the loop moves on to the next channel.
                    main.TextBox1.Text = main.TextBox1.Text & Now & "第" & Str(ch) & "脚本运行错误" & vbCrLf
                End Try
            End If
        Next

    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        main.CheckBox11.Checked = True
        ' The timer is stopped for the duration of the tick so ticks cannot overlap while serial
        ' waits run.
        Timer1.Enabled = False
        tick_count = tick_count + 1
        TextBox2.Text = tick_count

        If my_SerialPort.IsOpen Then

            run_Script()

        Else
            Try
                If Not my_SerialPort.IsOpen Then
                    main.TextBox1.Text = main.TextBox1.Text & Now & "  尝试重新连接" & vbCrLf
                    Beep()
                    ' Reconnecting reuses main's connect button; if that throws, the catch logs
                    ' the failure and plays my_sound.
                    main.Button1.PerformClick()

                End If

            Catch
                main.TextBox1.Text = main.TextBox1.Text & Now & "  尝试再打开控制卡连接失败" & vbCrLf

                my_sound.Play()
            End Try

        End If

        ' The timer restarts only when no form named fan_setting is open, so polling pauses while
        ' that form is shown.
        If My.Application.OpenForms("fan_setting") Is Nothing Then
            Timer1.Enabled = True
        End If

        main.Label5.Text = CPU_TEMP
        main.Label6.Text = GPU_TEMP
        main.Label13.Text = Mainboard_TEMP
        main.CheckBox11.Checked = False
    End Sub

    Private Sub get_LM75()

        Dim databuf(7) As Byte

        ' A query is sent only when the line is not in a break state and both buffers are empty,
        ' so a reply is not mixed with other traffic.
        If Not my_SerialPort.BreakState And my_SerialPort.BytesToRead = 0 And my_SerialPort.BytesToWrite = 0 Then

            Try
                my_SerialPort.DiscardInBuffer()
                my_SerialPort.WriteLine("get_LM75")
                wait1ms(cmd_wait)
                ' Only a 7-byte reply is used; bytes 5 and 6 form a big-endian value, so 0x01,
                ' 0x2C gives 300.
                If my_SerialPort.BytesToRead = 7 Then
                    my_SerialPort.Read(databuf, 0, 7)
                    ' STM32里面接收的字符串长度
                    LM75_temp = databuf(5) * 256 + databuf(6)

                    my_SerialPort.DiscardInBuffer()
                End If

            Catch
                main.TextBox1.Text = main.TextBox1.Text & Now & "  get the LM75 temperature error!" & vbCrLf
            End Try
        End If

    End Sub

    '奇偶校验
    Private Sub get_temps()
        Dim i As Integer
        Dim NTC_temp_temp(8) As Byte
        Dim databuf(8) As Byte
        Dim databuf1(1024) As Byte


        If Not my_SerialPort.BreakState And my_SerialPort.BytesToRead = 0 And my_SerialPort.BytesToWrite = 0 Then

            Try
                ' The query is repeated while the last reply byte is &H7E, which is logged as a
                ' parity error, and the loop stops at once when nothing arrives.
                Do
                    my_SerialPort.DiscardInBuffer()
                    my_SerialPort.WriteLine("get_TEMPS")
                    wait1ms(cmd_wait)
                    i = my_SerialPort.BytesToRead

                    If i = 0 Then
                        Exit Do
                    End If

                    my_SerialPort.Read(databuf1, 0, i)

                    If databuf1(i - 1) = &H7E Then

                        main.TextBox1.Text = main.TextBox1.Text & Now & "  奇偶校验错误!" & vbCrLf
                    End If
                Loop While (databuf1(i - 1) = &H7E)
                ' Only a 9-byte reply is used; byte 0 is skipped and bytes 1 to 8 are the channel
                ' temperatures.
                If i = 9 Then
                    Array.Copy(databuf1, databuf, 9)
                    For i = 1 To 8
                        ' While timer is below 15, every reading is stored directly.
                        If timer < 15 Then    '开始十秒之内强制接受，防止启动时突然冲到最大
                            NTC_temp(i) = databuf(i)
                        End If
                        ' A change of more than 6 is ignored once and accepted on the next
                        ' reading: with 40 stored and 50 read twice, the first read is dropped and
                        ' the second is kept.
                        If Math.Abs(databuf(i) - NTC_temp(i)) > 6 And temp_get_error(i) < 1 Then
                            temp_get_error(i) += 1
                        Else
                            NTC_temp(i) = databuf(i)
                            temp_get_error(i) = 0
                        End If
                    Next
                Else

                    my_SerialPort.DiscardInBuffer()
                End If


            Catch ex As Exception
                main.TextBox1.Text = main.TextBox1.Text & Now & "  get the temperature error!:" & ex.Message & vbCrLf
            End Try
        End If

    End Sub

    Private Sub get_speeds()
        Dim databuf(18) As Byte
        Dim ch As Byte


        If Not my_SerialPort.BreakState And my_SerialPort.BytesToRead = 0 And my_SerialPort.BytesToWrite = 0 Then

            Try
                my_SerialPort.DiscardInBuffer()
                my_SerialPort.WriteLine("get_SPEEDS")
                wait1ms(cmd_wait)
                ' Any other length discards the reply, leaving databuf zeroed, so the loop below
                ' then sets every speed to 0.
                If my_SerialPort.BytesToRead = 17 Then
                    my_SerialPort.Read(databuf, 0, 17)
                Else
                    my_SerialPort.DiscardInBuffer()
                End If

            Catch ex As Exception
                main.TextBox1.Text = main.TextBox1.Text & "get the fans speed error! " & ex.Message & vbCrLf
            End Try
            For ch = 1 To 8
                ' Each speed is built from a low byte at ch and a high byte at ch + 8, so 0xE8 and
                ' 0x03 give 1000.
                speed(ch) = databuf(ch) + databuf(ch + 8) * 256
            Next
        End If

    End Sub
    '     回传9个字节

    Private Sub get_levels()


        If Not my_SerialPort.BreakState And my_SerialPort.BytesToRead = 0 And my_SerialPort.BytesToWrite = 0 Then
            Try
                my_SerialPort.DiscardInBuffer()
                my_SerialPort.WriteLine("get_LEVELS")
                wait1ms(cmd_wait)
                ' At least 9 bytes are read straight into fan_speed_level from element 0;
                ' run_Script compares its results against these values.
                If my_SerialPort.BytesToRead >= 9 Then
                    my_SerialPort.Read(fan_speed_level, 0, 9) '目的转速
                Else
                    my_SerialPort.DiscardInBuffer()
                End If
            Catch ex As Exception
                main.TextBox1.Text = main.TextBox1.Text & "get_LEVELS Data receiving error!" & ex.Message & vbCrLf
            End Try
        End If
    End Sub

    Private Sub get_status_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
