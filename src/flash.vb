''' <summary>
''' Drives a serial write of eight 128-byte channel tables to a controller. While the form is shown,
''' the timers of other forms are stopped and the device is sent "off_send"; closing reverses both
''' with "auto_send". Button1 fills each table by running the channel's VBScript LEVEL function once
''' for each input from -20 to 107, and Button3 fills each table with one value the user types. Both
''' then follow the same order: wait for no break state, send "write_data", stream the bytes, call
''' save_setting for the packed channel settings and send "save_myset".
''' </summary>
Public Class flash
    ''' <summary>
    ''' Multiplied by 10 to give the pause in milliseconds before and after each channel, so the
    ''' default 200 gives 2000 ms on each side.
    ''' </summary>
    Public flash_wait_time As UInt16 = 200
    Private Sub flash_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        my_SerialPort.DiscardInBuffer()
        my_SerialPort.WriteLine("auto_send")
        wait1ms(cmd_wait)
        ' Undoes flash_Shown: the four timers it stopped run again once the form closes.
        get_status.Timer1.Enabled = True
        main.Timer1.Enabled = True
        main.Timer2.Enabled = True
        main.Timer3.Enabled = True
    End Sub

    Private Sub flash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    Sub save_setting()
        ' Holds 19 bytes: indices 0 to 9 hold a fixed header and 10 to 17 the eight channel
        ' settings. Index 18 is never set, so it goes out as 0.
        Dim save_array(18) As Byte
        Dim cnt As Int16
        For cnt = 1 To 8
            ' Shift binds tighter than And, and And tighter than Or, so the high nibble is
            ' selectindex and the low one fan_type: selectindex 3 with fan_type 5 gives 0x30 Or 5
            ' = 0x35.
            my_fan(cnt).setting = my_fan(cnt).selectindex << 4 And &HF0 Or my_fan(cnt).fan_type
            ' A setting of 0xFF is replaced by 0x80, which is what selectindex 8 with fan_type 0
            ' packs to, and the channel's fields are reset to match.
            If my_fan(cnt).setting = &HFF Then
                my_fan(cnt).setting = &H80
                my_fan(cnt).fan_type = 0
                my_fan(cnt).selectindex = 8
            End If
            save_array(9 + cnt) = my_fan(cnt).setting
        Next cnt
        save_array(0) = &H63
        save_array(1) = &H68
        save_array(2) = &H61
        save_array(3) = &H6E
        save_array(4) = &H67
        save_array(5) = &H65
        save_array(6) = &H5F
        save_array(7) = &H73
        save_array(8) = &H65
        save_array(9) = &H74
        my_SerialPort.DiscardInBuffer()
        ' Half-second pauses keep this packet apart from the table bytes before it and the
        ' save_myset line after it.
        System.Threading.Thread.Sleep(500)
        my_SerialPort.Write(save_array, 0, 19)
        System.Threading.Thread.Sleep(500)
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim s As New MSScriptControl.ScriptControl
        s.Language = "VBScript"
        Dim temp_array(1) As Byte
        Dim data_array(1024) As Byte
        Dim mystr As String = ""
        Dim i, j As Integer

        TextBox1.Text = ""
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        ProgressBar1.Value = 0
        If my_SerialPort.IsOpen = False Then
            my_SerialPort.Open()
        End If
        ' Polls every 3 ms and goes on only once the port reports no break state.
        Do
            wait1ms(3)
        Loop While my_SerialPort.BreakState
        my_SerialPort.DiscardInBuffer()
        ' The one-second pause after this command comes before any table byte is sent.
        my_SerialPort.WriteLine("write_data")
        System.Threading.Thread.Sleep(1000)


        TextBox1.Text = TextBox1.Text & "开始写入脚本请勿中途关闭软件和控制器,写入中红灯常亮不闪为正在写入" & vbCrLf & vbCrLf
        For i = 1 To 8
            s.Reset()
            s.AddCode(my_fan(i).code)
            mystr = ""
            Label2.Text = (i * 12.5).ToString & "%"
            System.Threading.Thread.Sleep(flash_wait_time * 10)
            ' Runs 128 inputs per channel. Adding 20 to j maps them to 0..127, so channel i fills
            ' data_array from (i-1)*128: channel 2 starts at 128, and channel 8 ends at 1023.
            For j = -20 To 107
                ' The script must define LEVEL taking two arguments; a result outside 0..255 is
                ' clamped, and a failing script is logged and sends 255, so all 128 bytes go out.
                Try
                    temp_array(0) = Math.Min(Math.Max(CInt(s.Run("LEVEL", &HFF, j)), 0), 255)
                Catch ex As Exception
                    temp_array(0) = &HFF
                    TextBox1.Text = TextBox1.Text & "第" & Str(i) & "脚本运行错误" & Str(j) & vbCrLf
                End Try
                my_SerialPort.Write(temp_array, 0, 1)
                data_array(((i - 1) * 128) + j + 20) = temp_array(0)
                ' Pads to two hex digits, so 10 is shown as 0AH and 255 as FFH.
                If Hex(temp_array(0)).Length > 1 Then
                    mystr = mystr & Hex(temp_array(0)) & "H "
                Else
                    mystr = mystr & "0" & Hex(temp_array(0)) & "H "
                End If

            Next j
            TextBox1.Text = TextBox1.Text & "script" & Str(i) & vbCrLf & mystr & vbCrLf
            TextBox1.Text = TextBox1.Text & "写入脚本script" & Str(i) & "  到控制器......" & vbCrLf & vbCrLf
            System.Threading.Thread.Sleep(flash_wait_time * 10)
            ProgressBar1.PerformStep()
        Next i

        ' Runs only after all eight tables have been sent, and save_myset follows it.
        save_setting()

        wait1ms(1000)
        my_SerialPort.DiscardInBuffer()
        my_SerialPort.WriteLine("save_myset")
        wait1ms(1000)
        ProgressBar1.PerformStep()
        TextBox1.Text = TextBox1.Text & "写入完成" & vbCrLf & vbCrLf
        ProgressBar1.PerformStep()
        MsgBox("刷写完成")
        Button1.Enabled = True
        Button2.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True

    End Sub

    Private Sub flash_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Stops the timers of the other forms before sending off_send; they stay stopped until
        ' flash_FormClosing turns them back on.
        get_status.Timer1.Enabled = False
        main.Timer1.Enabled = False
        main.Timer2.Enabled = False
        main.Timer3.Enabled = False
        my_SerialPort.DiscardInBuffer()
        my_SerialPort.WriteLine("off_send")
        wait1ms(cmd_wait)
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim default_vl(8) As Byte
        Dim temp_array(1) As Byte
        Dim data_array(1024) As Byte
        Dim inputStr As String
        Dim mystr As String = ""
        Dim i, j As Integer

        For i = 1 To 8
            inputStr = InputBox("请输入要刷入" & Str(i) & "通道的默认档位(64)(0~255):", "设置各通道档位", 32)
            ' Cancel returns an empty string and leaves before anything is sent; other text is read
            ' with Val, so text that is no number gives 0.
            If inputStr = "" Then
                Exit Sub
            ElseIf Val(inputStr) < 0 Then
                default_vl(i) = 0
            ElseIf Val(inputStr) > 255 Then
                default_vl(i) = 255
            ElseIf Val(inputStr) < 256 And Val(inputStr) >= 0 Then
                default_vl(i) = CByte(Val(inputStr))
            End If
        Next i

        TextBox1.Text = ""
        ProgressBar1.Value = 0
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        If my_SerialPort.IsOpen = False Then
            my_SerialPort.Open()
        End If
        Do
            wait1ms(3)
        Loop While my_SerialPort.BreakState
        my_SerialPort.DiscardInBuffer()
        my_SerialPort.WriteLine("write_data")
        System.Threading.Thread.Sleep(1000)
        TextBox1.Text = TextBox1.Text & "开始写入脚本请勿中途关闭软件和控制器,写入中红灯常亮不闪为正在写入" & vbCrLf
        For i = 1 To 8
            mystr = ""
            System.Threading.Thread.Sleep(flash_wait_time * 10)
            ' Every one of the 128 bytes for channel i is the same typed value, so the table is
            ' flat.
            For j = -20 To 107
                temp_array(0) = default_vl(i)
                my_SerialPort.Write(temp_array, 0, 1)
                data_array(((i - 1) * 128) + j + 20) = temp_array(0)
                If Hex(temp_array(0)).Length > 1 Then
                    mystr = mystr & Hex(temp_array(0)) & "H "
                Else
                    mystr = mystr & "0" & Hex(temp_array(0)) & "H "
                End If

            Next j
            TextBox1.Text = TextBox1.Text & "script" & Str(i) & vbCrLf & mystr & vbCrLf
            System.Threading.Thread.Sleep(flash_wait_time * 10)
            ProgressBar1.PerformStep()
            Label2.Text = (i * 12.5).ToString & "%"
        Next i
        ' Same closing steps as Button1: the packed settings, then save_myset.
        save_setting()
        wait1ms(1000)
        my_SerialPort.DiscardInBuffer()
        my_SerialPort.WriteLine("save_myset")
        ProgressBar1.PerformStep()
        wait1ms(1000)
        ProgressBar1.PerformStep()
        MsgBox("刷写完成")
        Button1.Enabled = True
        Button2.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True

    End Sub


    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        EQ.Show()
    End Sub
End Class
