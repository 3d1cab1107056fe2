''' <summary>
''' Edits a ten-point level curve over temperature for one of eight channels. Each point is a paired
''' scroll bar and text box, kept in sync and clamped to 0–254, standing for -20, -10, …, 70
''' degrees. Button2 interpolates the points into 128 lines in EQ_set&lt;channel&gt;.ini. Button4
''' reads the points back from every tenth line, and changing the channel triggers that reload.
''' Button3 reads all eight files, previews them in hex on the flash form and streams each 128-byte
''' table over my_SerialPort between the write_data and save_myset commands. Button5 renders the
''' same curve as a Select Case script in EQ_script.
''' </summary>
Public Class EQ
    ''' <summary>
    ''' Written only by Button2_Click: entries 0–90 get interpolated levels and 91–127 get "255".
    ''' Slot 128 is never written here.
    ''' </summary>
    Dim levels(128) As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each bar holds the negated level, which the TextBox handlers write back, so Math.Abs
    ''' recovers the 0–254 value. Setting Value in code does not raise Scroll, so the two handlers
    ''' do not bounce between each other.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        TextBox1.Text = Math.Abs(VScrollBar1.Value).ToString
    End Sub

    ''' <summary>
    ''' Bars 2 to 10 repeat this pattern for the anchors at -10 through 70 degrees.
    ''' </summary>
    Private Sub VScrollBar2_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar2.Scroll
        TextBox2.Text = Math.Abs(VScrollBar2.Value).ToString
    End Sub

    Private Sub VScrollBar3_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar3.Scroll
        TextBox3.Text = Math.Abs(VScrollBar3.Value).ToString
    End Sub

    Private Sub VScrollBar4_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar4.Scroll
        TextBox4.Text = Math.Abs(VScrollBar4.Value).ToString
    End Sub

    Private Sub VScrollBar5_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar5.Scroll
        TextBox5.Text = Math.Abs(VScrollBar5.Value).ToString
    End Sub

    Private Sub VScrollBar6_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar6.Scroll
        TextBox6.Text = Math.Abs(VScrollBar6.Value).ToString
    End Sub

    Private Sub VScrollBar7_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar7.Scroll
        TextBox7.Text = Math.Abs(VScrollBar7.Value).ToString
    End Sub

    Private Sub VScrollBar8_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar8.Scroll
        TextBox8.Text = Math.Abs(VScrollBar8.Value).ToString
    End Sub

    Private Sub VScrollBar9_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar9.Scroll
        TextBox9.Text = Math.Abs(VScrollBar9.Value).ToString
    End Sub

    Private Sub VScrollBar10_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar10.Scroll
        TextBox10.Text = Math.Abs(VScrollBar10.Value).ToString
    End Sub

    ''' <summary>
    ''' Rewriting Text to clamp it re-enters this handler once with the clamped value: typing 300
    ''' becomes "254" and the bar gets -254. Val reads only leading digits, so empty or "abc" counts
    ''' as 0, and CInt rounds fractional input.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If Val(TextBox1.Text) > 254 Then
            TextBox1.Text = "254"
        End If
        If Val(TextBox1.Text) < 0 Then
            TextBox1.Text = "0"
        End If
        ' The negative value matches the Math.Abs read in the Scroll handler.
        VScrollBar1.Value = 0 - CInt(Val(TextBox1.Text))
    End Sub

    ''' <summary>
    ''' TextBox2 to TextBox10 follow the same clamp-then-negate steps for their own bars.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If Val(TextBox2.Text) > 254 Then
            TextBox2.Text = "254"
        End If
        If Val(TextBox2.Text) < 0 Then
            TextBox2.Text = "0"
        End If
        VScrollBar2.Value = 0 - CInt(Val(TextBox2.Text))
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If Val(TextBox3.Text) > 254 Then
            TextBox3.Text = "254"
        End If
        If Val(TextBox3.Text) < 0 Then
            TextBox3.Text = "0"
        End If
        VScrollBar3.Value = 0 - CInt(Val(TextBox3.Text))
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        If Val(TextBox4.Text) > 254 Then
            TextBox4.Text = "254"
        End If
        If Val(TextBox4.Text) < 0 Then
            TextBox4.Text = "0"
        End If
        VScrollBar4.Value = 0 - CInt(Val(TextBox4.Text))
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        If Val(TextBox5.Text) > 254 Then
            TextBox5.Text = "254"
        End If
        If Val(TextBox5.Text) < 0 Then
            TextBox5.Text = "0"
        End If
        VScrollBar5.Value = 0 - CInt(Val(TextBox5.Text))
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        If Val(TextBox6.Text) > 254 Then
            TextBox6.Text = "254"
        End If
        If Val(TextBox6.Text) < 0 Then
            TextBox6.Text = "0"
        End If
        VScrollBar6.Value = 0 - CInt(Val(TextBox6.Text))
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        If Val(TextBox7.Text) > 254 Then
            TextBox7.Text = "254"
        End If
        If Val(TextBox7.Text) < 0 Then
            TextBox7.Text = "0"
        End If
        VScrollBar7.Value = 0 - CInt(Val(TextBox7.Text))
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text) > 254 Then
            TextBox8.Text = "254"
        End If
        If Val(TextBox8.Text) < 0 Then
            TextBox8.Text = "0"
        End If
        VScrollBar8.Value = 0 - CInt(Val(TextBox8.Text))
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        If Val(TextBox9.Text) > 254 Then
            TextBox9.Text = "254"
        End If
        If Val(TextBox9.Text) < 0 Then
            TextBox9.Text = "0"
        End If
        VScrollBar9.Value = 0 - CInt(Val(TextBox9.Text))
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        If Val(TextBox10.Text) > 254 Then
            TextBox10.Text = "254"
        End If
        If Val(TextBox10.Text) < 0 Then
            TextBox10.Text = "0"
        End If
        VScrollBar10.Value = 0 - CInt(Val(TextBox10.Text))
    End Sub

    ''' <summary>
    ''' Expands the ten anchors into 128 per-degree levels for the selected channel and overwrites
    ''' that channel's file.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim setting(10) As Integer
        Dim step_length As Single
        Dim index As Byte
        setting(0) = CInt(Val(TextBox1.Text))
        setting(1) = CInt(Val(TextBox2.Text))
        setting(2) = CInt(Val(TextBox3.Text))
        setting(3) = CInt(Val(TextBox4.Text))
        setting(4) = CInt(Val(TextBox5.Text))
        setting(5) = CInt(Val(TextBox6.Text))
        setting(6) = CInt(Val(TextBox7.Text))
        setting(7) = CInt(Val(TextBox8.Text))
        setting(8) = CInt(Val(TextBox9.Text))
        setting(9) = CInt(Val(TextBox10.Text))
        ' An eleventh anchor of 255 gives the last segment a right-hand point. Index 90 has Mod 10
        ' of 0, so it still yields setting(9) exactly.
        setting(10) = 255
        ' Output mode creates or truncates the file. The combo index, which Button3 expects to be
        ' 0–7, picks the file name.
        FileOpen(1, Application.StartupPath + "/EQ_set" + ComboBox1.SelectedIndex.ToString + ".ini", OpenMode.Output)
        index = 0
        Do
            ' index \ 10 picks the segment and index Mod 10 the step within it. The per-degree
            ' step is rounded half-to-even before multiplying. Example: anchors 100 and 150 give
            ' step 50 and Math.Round(5) = 5, so index 3 gives 115. A rise of 25 rounds 2.5 to 2,
            ' so index 5 gives 110.
            step_length = setting(index \ 10 + 1) - setting(index \ 10)
            levels(index) = Math.Round(setting(index \ 10) + (index Mod 10) * Math.Round(step_length / 10)).ToString
            ' Line k is labelled with temperature k-20 in "00" format, giving "-20C:LEVEL=100" for
            ' early lines and " 05C:LEVEL=115" with a leading space from index 20 on. Every line
            ' ends in a three-digit level, which is all the readers take through Right(…, 3).
            If index > 19 Then
                PrintLine(1, " " & Format(index - 20, "00") & "C:LEVEL=" & Format(CInt(levels(index)), "000"))
            Else
                PrintLine(1, Format(index - 20, "00") & "C:LEVEL=" & Format(Val(levels(index)), "000"))
            End If
            index += 1
        Loop While index <= 90
        ' Indexes 91 to 127 are fixed at 255, so every file written here has exactly 128 lines.
        For index = 91 To 127
            levels(index) = "255"
            If index > 19 Then
                PrintLine(1, " " & Format(index - 20, "00") & "C:LEVEL=" & Format(CInt(levels(index)), "000"))
            Else
                PrintLine(1, Format(index - 20, "00") & "C:LEVEL=" & Format(Val(levels(index)), "000"))
            End If
        Next
        FileClose(1)
    End Sub

    ''' <summary>
    ''' This form stays hidden and the flash form's buttons stay disabled until all eight channels
    ''' are sent and saved.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim temp_hex(200) As Byte
        Dim index As Integer
        Dim str_value As String = ""
        Me.Visible = False
        flash.ProgressBar1.Value = 0
        flash.TextBox1.Text = ""
        flash.Button1.Enabled = False
        flash.Button2.Enabled = False
        flash.Button3.Enabled = False
        flash.Button4.Enabled = False

        ' The first pass only builds the preview. Files EQ_set0 to EQ_set7 must all exist, since
        ' Input mode does not create them.
        For i As Byte = 0 To 7
            FileOpen(1, Application.StartupPath + "/EQ_set" + i.ToString + ".ini", OpenMode.Input)
            While Not EOF(1)
                str_value = LineInput(1)
                str_value = Microsoft.VisualBasic.Right(str_value, 3)
                ' In-range values are kept and anything else becomes &HFF, after which negatives
                ' are pulled back to 0. Example: "-05" gives Val -5, is first set to &HFF, then to
                ' 0.
                If Val(str_value) < 256 And Val(str_value) >= 0 Then
                    temp_hex(index) = CByte(str_value)  '将byte大于254的设置为255,小于0为0
                Else
                    temp_hex(index) = &HFF
                End If
                If Val(str_value) < 0 Then
                    temp_hex(index) = 0
                End If
                index += 1
            End While
            index = 0
            FileClose(1)

            str_value = ""
            flash.TextBox1.Text = flash.TextBox1.Text + "开始写入脚本请勿中途关闭软件和控制器,写入中红灯常亮不闪为正在写入" + vbCrLf
            flash.TextBox1.Text = flash.TextBox1.Text + "script" + Str(i) + vbCrLf
            ' index1 walks the temperature labels -20 to 107, so index1 + 20 is the line number
            ' 0–127. Single hex digits are zero-padded, and a line break follows every 16 bytes,
            ' giving 8 rows per channel.
            For index1 As Integer = -20 To 107
                If Hex(temp_hex(index1 + 20)).Length > 1 Then
                    str_value = Hex(temp_hex(index1 + 20)) & "H "
                Else
                    str_value = "0" & Hex(temp_hex(index1 + 20)) & "H "
                End If
                flash.TextBox1.Text = flash.TextBox1.Text + str_value & " "
                If (index1 + 20) Mod 16 = 15 Then
                    flash.TextBox1.Text = flash.TextBox1.Text + vbCrLf
                End If
            Next
            flash.TextBox1.Text = flash.TextBox1.Text + vbCrLf
        Next
        MsgBox("烧录数据已生成，准备烧录")
        If my_SerialPort.IsOpen = False Then   '如果串口没打开就打开串口
            my_SerialPort.Open()
        End If
        ' Polls every 3 ms until the line leaves the break state. Stale input is then dropped
        ' before write_data is sent, and 1 s passes before the first table.
        Do
            wait1ms(3)
        Loop While my_SerialPort.BreakState
        my_SerialPort.DiscardInBuffer()
        my_SerialPort.WriteLine("write_data")
        System.Threading.Thread.Sleep(1000)
        For i As Byte = 0 To 7

            '写入数据
            FileOpen(1, Application.StartupPath + "/EQ_set" + i.ToString + ".ini", OpenMode.Input)
            index = 0
            While Not EOF(1)
                str_value = LineInput(1)

                str_value = Microsoft.VisualBasic.Right(str_value, 3)

                ' The second pass clamps the text to 0–255 so that CByte receives an in-range
                ' value. It refills temp_hex from slot 0 for each file.
                If Val(str_value) > 255 Then
                    str_value = "255"
                End If
                If Val(str_value) < 0 Then
                    str_value = "0"
                End If

                temp_hex(index) = CByte(str_value)
                index += 1
            End While
            FileClose(1)

            ' Each table goes out as 128 single-byte writes in line order, between two pauses of
            ' flash.flash_wait_time * 10 milliseconds.
            System.Threading.Thread.Sleep(flash.flash_wait_time * 10)
            For index1 As Integer = -20 To 107
                my_SerialPort.Write(temp_hex, index1 + 20, 1)
            Next
            System.Threading.Thread.Sleep(flash.flash_wait_time * 10)

            ' One progress step and 12.5 percent per channel, so the label reads 100% after
            ' channel 7.
            flash.ProgressBar1.PerformStep()
            flash.Label2.Text = ((i + 1) * 12.5).ToString + "%"
        Next
        ' Runs once after all eight tables are sent, before the save_myset command. Pauses of 500
        ' ms come before that command and 1000 ms after it.
        flash.save_setting()
        wait1ms(500)
        my_SerialPort.DiscardInBuffer()
        my_SerialPort.WriteLine("save_myset")
        wait1ms(1000)
        flash.ProgressBar1.PerformStep()
        flash.ProgressBar1.PerformStep()
        MsgBox("刷写完成")
        Me.Visible = True
        ' Close does not end this handler, so the flash buttons are still re-enabled after the
        ' form closes.
        Me.Close()
        flash.Button1.Enabled = True
        flash.Button2.Enabled = True
        flash.Button3.Enabled = True
        flash.Button4.Enabled = True
    End Sub


    ''' <summary>
    ''' Re-enables Button3 whenever focus leaves the form.
    ''' </summary>
    Private Sub EQ_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Leave
        Button3.Enabled = True
    End Sub

    Private Sub EQ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' When this changes the index from its initial value, SelectedIndexChanged fires and loads
        ' EQ_set0.ini through Button4.
        ComboBox1.SelectedIndex = 0   '设置默认通道号为0

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim lines(200) As String
        Dim index As Integer
        FileOpen(1, Application.StartupPath + "/EQ_set" + ComboBox1.SelectedIndex.ToString + ".ini", OpenMode.Input)
        While Not EOF(1)
            lines(index) = LineInput(1)
            index += 1
        End While
        FileClose(1)
        TextBox1.Text = Microsoft.VisualBasic.Right(lines(0), 3)
        TextBox2.Text = Microsoft.VisualBasic.Right(lines(10), 3)
        TextBox3.Text = Microsoft.VisualBasic.Right(lines(20), 3)
        TextBox4.Text = Microsoft.VisualBasic.Right(lines(30), 3)
        TextBox5.Text = Microsoft.VisualBasic.Right(lines(40), 3)
        TextBox6.Text = Microsoft.VisualBasic.Right(lines(50), 3)
        TextBox7.Text = Microsoft.VisualBasic.Right(lines(60), 3)
        TextBox8.Text = Microsoft.VisualBasic.Right(lines(70), 3)
        TextBox9.Text = Microsoft.VisualBasic.Right(lines(80), 3)
        TextBox10.Text = Microsoft.VisualBasic.Right(lines(90), 3)
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Switching channel reloads the boxes from that channel's file, and unsaved edits are
        ' replaced.
        Button4.PerformClick()
    End Sub

    ''' <summary>
    ''' Builds a copyable script function from the same ten anchors and shows it in the EQ_script
    ''' form.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim slope(8) As Double
        Dim a As Integer
        EQ_script.Text = "EQ(脚本生成器, 请右键选择复制脚本, 然后粘贴到相关通道脚本里面)"
        ' Slopes are unrounded per-degree Doubles, and CInt rounds each level half-to-even.
        ' Example: anchors 100 and 125 give 2.5, so -19 gives 102.5 → 102 and -15 gives 112.5 →
        ' 112.
        slope(0) = (Val(TextBox2.Text) - Val(TextBox1.Text)) / 10
        slope(1) = (Val(TextBox3.Text) - Val(TextBox2.Text)) / 10
        slope(2) = (Val(TextBox4.Text) - Val(TextBox3.Text)) / 10
        slope(3) = (Val(TextBox5.Text) - Val(TextBox4.Text)) / 10
        slope(4) = (Val(TextBox6.Text) - Val(TextBox5.Text)) / 10
        slope(5) = (Val(TextBox7.Text) - Val(TextBox6.Text)) / 10
        slope(6) = (Val(TextBox8.Text) - Val(TextBox7.Text)) / 10
        slope(7) = (Val(TextBox9.Text) - Val(TextBox8.Text)) / 10
        slope(8) = (Val(TextBox10.Text) - Val(TextBox9.Text)) / 10

        EQ_script.TextBox1.Text = ""
        EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "Function LEVEL(mylevel,temp)'本句不要改动,LEVEL为0-255,LEVEL<0停转,temp为所选通道的温度，mylevel是原档位" & vbCrLf
        EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "Select Case temp" + vbCrLf
        For a = -20 To -11
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + " Case " + a.ToString + ":"
            ' (a + 20) Mod 10 is the offset inside the band, 0 at each anchor, so a = -20 yields
            ' TextBox1's value exactly.
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "LEVEL=" + CInt(Val(TextBox1.Text) + slope(0) * ((a + 20) Mod 10)).ToString + vbCrLf
        Next
        For a = -10 To -1
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + " Case " + a.ToString + ":"
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "LEVEL=" + CInt(Val(TextBox2.Text) + slope(1) * ((a + 20) Mod 10)).ToString + vbCrLf
        Next
        For a = 0 To 9
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + " Case " + a.ToString + ":"
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "LEVEL=" + CInt(Val(TextBox3.Text) + slope(2) * ((a + 20) Mod 10)).ToString + vbCrLf
        Next
        For a = 10 To 19
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + " Case " + a.ToString + ":"
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "LEVEL=" + CInt(Val(TextBox4.Text) + slope(3) * ((a + 20) Mod 10)).ToString + vbCrLf
        Next

        For a = 20 To 29
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + " Case " + a.ToString + ":"
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "LEVEL=" + CInt(Val(TextBox5.Text) + slope(4) * ((a + 20) Mod 10)).ToString + vbCrLf
        Next

        For a = 30 To 39
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + " Case " + a.ToString + ":"
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "LEVEL=" + CInt(Val(TextBox6.Text) + slope(5) * ((a + 20) Mod 10)).ToString + vbCrLf
        Next

        For a = 40 To 49
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + " Case " + a.ToString + ":"
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "LEVEL=" + CInt(Val(TextBox7.Text) + slope(6) * ((a + 20) Mod 10)).ToString + vbCrLf
        Next

        For a = 50 To 59
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + " Case " + a.ToString + ":"
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "LEVEL=" + CInt(Val(TextBox8.Text) + slope(7) * ((a + 20) Mod 10)).ToString + vbCrLf
        Next

        For a = 60 To 69
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + " Case " + a.ToString + ":"
            EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "LEVEL=" + CInt(Val(TextBox9.Text) + slope(8) * ((a + 20) Mod 10)).ToString + vbCrLf
        Next
        ' 70 °C takes the last anchor, with no interpolation.
        EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + " Case 70:"
        EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "LEVEL=" + CInt(Val(TextBox10.Text)).ToString + vbCrLf
        ' Temperatures outside -20 to 70 keep the level passed in as mylevel.
        EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + " Case else "
        EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "LEVEL=mylevel" + vbCrLf
        EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "End Select" + vbCrLf
        EQ_script.TextBox1.Text = EQ_script.TextBox1.Text + "End Function'本句不要改动" + vbCrLf
        EQ_script.Show()
    End Sub
End Class
