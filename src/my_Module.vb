''' <summary>
''' Holds the shared state and serial-port routines for a board with eight fan channels. init_all
''' sets up the port, per-fan defaults, a sound and one VBScript interpreter per fan; send_set
''' writes each fan's packed index and type to the board; the data-received handler decodes 55-byte
''' status frames into the public uid, temperature, speed, level and version fields. get_temp_fun
''' turns each raw NTC byte into a column of the ntc table, using the row for that channel's type.
''' load_setting_ini and save_setting_ini read and write the same line layout of setting.ini, moving
''' fan flags, NTC types and the timer interval between the file, my_fan and the main form. Per-fan
''' arrays are used at indexes 1 to 8 and leave slot 0 unused, except NTC_temp, which runs 0 to 7.
''' </summary>
Module my_Module
    'DECLARACION VARIABLES


    Public Structure fan 'Estructura de cada fan
        Public code As String
        Public script_enable As Boolean
        Public enable As Boolean
        Public selectindex As Integer
        ''' <summary>
        ''' Is OR-ed into the low bits of the same byte, so it must stay below 16 to keep clear of
        ''' the index bits.
        ''' </summary>
        Public fan_type As Byte
        Public setting As Integer
    End Structure


    Public send_cmd_buf(16) As String
    Public send_cmd_buf_p As Byte = 1
    ''' <summary>
    ''' Both default to 180 ms; send_set blocks for cmd_wait2 after every write.
    ''' </summary>
    Public cmd_wait As Integer = 180
    Public cmd_wait2 As Integer = 180

    Public timer As Long

    Public timer6s As Long

    ''' <summary>
    ''' Only entries 2 to 9 are filled, from frame bytes 1 to 8.
    ''' </summary>
    Public uid(9) As Byte
    Public comm_temp(255) As Byte
    Public my_uid As String
    Public my_ADC As String


    ''' <summary>
    ''' Indexed 0 to 7 for channels 1 to 8, one below NTC_temp_ntc_type, which uses 1 to 8; each
    ''' value is a table column or the -253 marker from get_temp_fun.
    ''' </summary>
    Public NTC_temp(7) As Integer
    Public NTC_temp_ntc_type(8) As Integer
    ''' <summary>
    ''' Entries 1 to 8 hold 16-bit speeds built from a low frame byte and a high frame byte.
    ''' </summary>
    Public speed(8) As Long
    Public old_set_level(8) As Integer
    Public ver As String

    Public my_temp As String
    Public my_speed As String
    ''' <summary>
    ''' All nine start at 255; a valid frame overwrites entries 1 to 8, so 255 remains until the
    ''' first frame arrives and entry 0 keeps it.
    ''' </summary>
    Public fan_speed_level() As Byte = {255, 255, 255, 255, 255, 255, 255, 255, 255}

    Public cmd_buffer(100) As String
    Public cmd_buffer_pointer As Byte = 0
    ''' <summary>
    ''' Entries 1 to 8 are used, one per fan.
    ''' </summary>
    Public my_fan(9) As fan


    Public LM75_temp As Short
    Public soft_temp(200) As Short
    Public GPU_TEMP As Short
    Public CPU_TEMP As Short
    Public HDD_TEMP As Short
    Public Mainboard_TEMP As Short
    Public GPU_TEMPS(128) As Short
    Public GPU_TEMP_counter As Byte
    Public CPU_TEMPS(128) As Short
    Public CPU_TEMP_counter As Byte
    Public HDD_TEMPS(128) As Short
    Public HDD_TEMP_counter As Byte
    Public Mainboard_TEMPS(128) As Short
    Public Mainboard_TEMP_counter As Byte
    Public sensor_name(200) As String
    Public soft_temp_counter As Integer

    Public BreakState_counter As Long = 0


    'DECLARACION SCRIPTS
    Public sc As New MSScriptControl.ScriptControl
    ''' <summary>
    ''' init_all creates entries 1 to 8, one interpreter per fan; entry 0 stays Nothing.
    ''' </summary>
    Public my_sc(8) As MSScriptControl.ScriptControl


    'PUERTO SERIE PC
    Public my_SerialPort As New IO.Ports.SerialPort
    ''' <summary>
    ''' init_all points this at ringout.wav in the program folder and loads it.
    ''' </summary>
    Public my_sound As New Media.SoundPlayer

    ''' <summary>
    ''' Four rows, one per NTC type 0 to 3, each with 191 descending entries; get_temp_fun returns
    ''' the first column whose entry its computed ratio reaches, so the column number itself is the
    ''' result.
    ''' </summary>
    Private ntc(,) As Single = {
        {975.8038, 920.5962, 868.8615, 820.3603, 774.871, 732.1889, 692.1238, 654.4999, 619.154, 585.9346,
         554.7016, 525.3245, 497.6821, 471.6621, 447.1599, 424.0781, 402.3264, 381.8204, 362.4818, 344.2375,
         327.0195, 310.764, 295.4121, 280.9084, 267.2014, 254.2428, 241.9877, 230.394, 219.4224, 209.0361,
         199.2007, 189.8841, 181.0559, 172.6881, 164.754, 157.229, 150.0898, 143.3144, 136.8825, 130.7749,
         124.9734, 119.4612, 114.2223, 109.2417, 104.5053, 100, 95.7132, 91.6333, 87.7492, 84.0505,
         80.5274, 77.1707, 73.9717, 70.9222, 68.0144, 65.2411, 62.5954, 60.0707, 57.661, 55.3604,
         53.1635, 51.0651, 49.0602, 47.1443, 45.313, 43.5621, 41.8878, 40.2862, 38.7539, 37.2876,
         35.8842, 34.5405, 33.2538, 32.0214, 30.8408, 29.7096, 28.6253, 27.586, 26.5895, 25.6338,
         24.7171, 23.8376, 22.9937, 22.1836, 21.4061, 20.6594, 19.9424, 19.2537, 18.592, 17.9562,
         17.3452, 16.7578, 16.193, 15.6499, 15.1276, 14.6251, 14.1417, 13.6764, 13.2286, 12.7976,
         12.3825, 11.9828, 11.5978, 11.227, 10.8697, 10.5254, 10.1935, 9.8736, 9.5652, 9.2678,
         8.9809, 8.7042, 8.4373, 8.1797, 7.9312, 7.6912, 7.4596, 7.236, 7.0201, 6.8115,
         6.6101, 6.4155, 6.2274, 6.0457, 5.8701, 5.7003, 5.5362, 5.3775, 5.224, 5.0755,
         4.9319, 4.793, 4.6586, 4.5285, 4.4026, 4.2807, 4.1627, 4.0484, 3.9378, 3.8306,
         3.7268, 3.6263, 3.5289, 3.4345, 3.343, 3.2543, 3.1683, 3.085, 3.0042, 2.9258,
         2.8498, 2.7761, 2.7045, 2.6352, 2.5678, 2.5025, 2.4391, 2.3775, 2.3178, 2.2598,
         2.2034, 2.1487, 2.0956, 2.044, 1.9939, 1.9452, 1.8978, 1.8518, 1.8071, 1.7637,
         1.7215, 1.6804, 1.6405, 1.6017, 1.564, 1.5273, 1.4915, 1.4568, 1.423, 1.3901,
         1.3582, 1.327, 1.2967, 1.2672, 1.2385, 1.2106, 1.1833, 1.1568, 1.131, 1.1059,
         1.0814},
        {497.3822, 494.7644, 492.1466, 489.5288, 486.911, 484.2932, 481.6754, 479.0576, 476.4398, 473.822,
         471.2042, 468.5864, 465.9686, 463.3508, 460.733, 458.1152, 455.4974, 452.8796, 450.2618, 447.644,
         445.0262, 442.4084, 439.7906, 437.1728, 434.555, 431.9372, 429.3194, 426.7016, 424.0838, 421.466,
         418.8482, 416.2304, 413.6126, 410.9948, 408.377, 405.7592, 403.1414, 400.5236, 397.9058, 395.288,
         392.6702, 390.0524, 387.4345, 384.8167, 382.1989, 379.5811, 376.9633, 374.3456, 371.7278, 369.11,
         366.4922, 363.8744, 361.2565, 358.6387, 356.0209, 353.4031, 350.7853, 348.1675, 345.5497, 342.9319,
         340.3141, 337.6964, 335.0785, 332.4607, 329.8429, 327.2251, 324.6073, 321.9895, 319.3717, 316.7539,
         314.1361, 311.5183, 308.9005, 306.2827, 303.6649, 301.0471, 298.4293, 295.8115, 293.1937, 290.5759,
         287.9581, 285.3403, 282.7225, 280.1047, 277.4869, 274.8691, 272.2513, 269.6335, 267.0157, 264.3979,
         261.7801, 259.1623, 256.5445, 253.9267, 251.3089, 248.6911, 246.0733, 243.4555, 240.8377, 238.2199,
         235.6021, 232.9843, 230.3665, 227.7487, 225.1309, 222.5131, 219.8953, 217.2775, 214.6597, 212.0419,
         209.4241, 206.8063, 204.1885, 201.5707, 198.9529, 196.3351, 193.7173, 191.0995, 188.4817, 185.8639,
         183.2461, 180.6283, 178.0105, 175.3927, 172.7749, 170.1571, 167.5393, 164.9215, 162.3037, 159.6859,
         157.0681, 154.4503, 151.8325, 149.2147, 146.5969, 143.9791, 141.3613, 138.7435, 136.1257, 133.5079,
         130.89, 128.2722, 125.6544, 123.0367, 120.4188, 117.801, 115.1832, 112.5654, 109.9476, 107.3298,
         104.712, 102.0942, 99.47644, 96.85863, 94.24084, 91.62304, 89.00523, 86.38744, 83.76963, 81.15183,
         78.53403, 75.91623, 73.29843, 70.68063, 68.06283, 65.44502, 62.82722, 60.20942, 57.59162, 54.97382,
         52.35602, 49.73822, 47.12042, 44.50262, 41.88482, 39.26702, 36.64922, 34.03141, 31.41361, 28.79581,
         26.17801, 23.56021, 20.94241, 18.32461, 15.70681, 13.08901, 10.4712, 7.853403, 5.235602, 2.617801,
         0},
        {1000, 994.74, 989.47, 984.21, 978.95, 973.68, 968.42, 963.16, 957.89, 952.63,
         947.37, 942.11, 936.84, 931.58, 926.32, 921.05, 915.79, 910.53, 905.26, 900,
         894.74, 889.47, 884.21, 878.95, 873.68, 868.42, 863.16, 857.89, 852.63, 847.37,
         842.11, 836.84, 831.58, 826.32, 821.05, 815.79, 810.53, 805.26, 800, 794.74,
         789.47, 784.21, 778.95, 773.68, 768.42, 763.16, 757.89, 752.63, 747.37, 742.11,
         736.84, 731.58, 726.32, 721.05, 715.79, 710.53, 705.26, 700, 694.74, 689.47,
         684.21, 678.95, 673.68, 668.42, 663.16, 657.89, 652.63, 647.37, 642.11, 636.84,
         631.58, 626.32, 621.05, 615.79, 610.53, 605.26, 600, 594.74, 589.47, 584.21,
         578.95, 573.68, 568.42, 563.16, 557.89, 552.63, 547.37, 542.11, 536.84, 531.58,
         526.32, 521.05, 515.79, 510.53, 505.26, 500, 494.74, 489.47, 484.21, 478.95,
         473.68, 468.42, 463.16, 457.89, 452.63, 447.37, 442.11, 436.84, 431.58, 426.32,
         421.05, 415.79, 410.53, 405.26, 400, 394.74, 389.47, 384.21, 378.95, 373.68,
         368.42, 363.16, 357.89, 352.63, 347.37, 342.11, 336.84, 331.58, 326.32, 321.05,
         315.79, 310.53, 305.26, 300, 294.74, 289.47, 284.21, 278.95, 273.68, 268.42,
         263.16, 257.89, 252.63, 247.37, 242.11, 236.84, 231.58, 226.32, 221.05, 215.79,
         210.53, 205.26, 200, 194.74, 189.47, 184.21, 178.95, 173.68, 168.42, 163.16,
         157.89, 152.63, 147.37, 142.11, 136.84, 131.58, 126.32, 121.05, 115.79, 110.53,
         105.26, 100, 94.74, 89.47, 84.21, 78.95, 73.68, 68.42, 63.16, 57.89,
         52.63, 47.37, 42.11, 36.84, 31.58, 26.32, 21.05, 15.79, 10.53, 5.26,
         0},
        {10, 9.95, 9.89, 9.84, 9.79, 9.74, 9.68, 9.63, 9.58, 9.53,
         9.47, 9.42, 9.37, 9.32, 9.26, 9.21, 9.16, 9.11, 9.05, 9,
         8.95, 8.89, 8.84, 8.79, 8.74, 8.68, 8.63, 8.58, 8.53, 8.47,
         8.42, 8.37, 8.32, 8.26, 8.21, 8.16, 8.11, 8.05, 8, 7.95,
         7.89, 7.84, 7.79, 7.74, 7.68, 7.63, 7.58, 7.53, 7.47, 7.42,
         7.37, 7.32, 7.26, 7.21, 7.16, 7.11, 7.05, 7, 6.95, 6.89,
         6.84, 6.79, 6.74, 6.68, 6.63, 6.58, 6.53, 6.47, 6.42, 6.37,
         6.32, 6.26, 6.21, 6.16, 6.11, 6.05, 6, 5.95, 5.89, 5.84,
         5.79, 5.74, 5.68, 5.63, 5.58, 5.53, 5.47, 5.42, 5.37, 5.32,
         5.26, 5.21, 5.16, 5.11, 5.05, 5, 4.95, 4.89, 4.84, 4.79,
         4.74, 4.68, 4.63, 4.58, 4.53, 4.47, 4.42, 4.37, 4.32, 4.26,
         4.21, 4.16, 4.11, 4.05, 4, 3.95, 3.89, 3.84, 3.79, 3.74,
         3.68, 3.63, 3.58, 3.53, 3.47, 3.42, 3.37, 3.32, 3.26, 3.21,
         3.16, 3.11, 3.05, 3, 2.95, 2.89, 2.84, 2.79, 2.74, 2.68,
         2.63, 2.58, 2.53, 2.47, 2.42, 2.37, 2.32, 2.26, 2.21, 2.16,
         2.11, 2.05, 2, 1.95, 1.89, 1.84, 1.79, 1.74, 1.68, 1.63,
         1.58, 1.53, 1.47, 1.42, 1.37, 1.32, 1.26, 1.21, 1.16, 1.11,
         1.05, 1, 0.95, 0.89, 0.84, 0.79, 0.74, 0.68, 0.63, 0.58,
         0.53, 0.47, 0.42, 0.37, 0.32, 0.26, 0.21, 0.16, 0.11, 0.05,
         0}
    }


    'procedimientos
    Public Sub send_set()
        ' Nineteen bytes are allocated but only the first 18 are sent: a fixed ten-byte header in
        ' 0 to 9 and one byte per fan in 10 to 17.
        Dim set_buf(18) As Byte
        set_buf(0) = 99
        set_buf(1) = 104
        set_buf(2) = 97
        set_buf(3) = 110
        set_buf(4) = 103
        set_buf(5) = 101
        set_buf(6) = 95
        set_buf(7) = 115
        set_buf(8) = 101
        set_buf(9) = 116


        For i = 1 To 8
            ' Fan i lands at byte 9 + i; for example, selectindex 2 and fan_type 1 give (2 << 4)
            ' Or 1 = &H21 = 33.
            set_buf(9 + i) = ((my_fan(i).selectindex << 4) And &HF0) Or my_fan(i).fan_type
        Next

        ' Drops pending input so that no bytes received before this command remain in the input
        ' buffer.
        my_SerialPort.DiscardInBuffer()
        my_SerialPort.Write(set_buf, 0, 18)

        ' Holds the caller for cmd_wait2 ms, 180 by default, after the write.
        Threading.Thread.Sleep(cmd_wait2)

    End Sub

    Public Declare Function CloseWindow Lib "user32" (ByVal hwnd As Long) As Long
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Long
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Long) As Long


    Public Sub wait1ms(ByVal t As Long)
        ' Blocks the calling thread for t milliseconds.
        Threading.Thread.Sleep(t)
    End Sub

    Public Sub init_all()
        Dim i As Integer
        'Configuracion del puerto serie 
        my_SerialPort.BaudRate = 2000000
        ' ReadLine and WriteLine on this port end lines with @ rather than a newline.
        my_SerialPort.NewLine = "@"
        AddHandler my_SerialPort.ErrorReceived, AddressOf my_SerialPort_ErrorReceived
        'Configuracion de la estructura
        For i = 1 To 8
            my_fan(i).script_enable = True
            my_fan(i).enable = True
            my_fan(i).code = ""
            ' Fan 1 gets index 0 and fan 8 gets 7, which fits in the four bits send_set reserves
            ' for it.
            my_fan(i).selectindex = i - 1
            my_fan(i).fan_type = 0
            my_fan(i).setting = 0
        Next
        ' Load reads the file at once, so a missing file fails here rather than at play time.
        my_sound.SoundLocation = Application.StartupPath + "/ringout.wav"
        my_sound.Load()

        ' One interpreter for each fan 1 to 8; slot 0 is not created.
        my_sc(1) = CreateObject("ScriptControl")
        my_sc(2) = CreateObject("ScriptControl")
        my_sc(3) = CreateObject("ScriptControl")
        my_sc(4) = CreateObject("ScriptControl")
        my_sc(5) = CreateObject("ScriptControl")
        my_sc(6) = CreateObject("ScriptControl")
        my_sc(7) = CreateObject("ScriptControl")
        my_sc(8) = CreateObject("ScriptControl")
        my_sc(1).Language = "VBScript"
        my_sc(2).Language = "VBScript"
        my_sc(3).Language = "VBScript"
        my_sc(4).Language = "VBScript"
        my_sc(5).Language = "VBScript"
        my_sc(6).Language = "VBScript"
        my_sc(7).Language = "VBScript"
        my_sc(8).Language = "VBScript"
        sc.Language = "VBScript"

    End Sub



    Public Sub my_SerialPort_ErrorReceived(sender As Object, e As IO.Ports.SerialErrorReceivedEventArgs)
        ' An overrun means bytes were already lost, so the partial input is dropped and the next
        ' frame starts from an empty buffer.
        If (e.EventType = IO.Ports.SerialError.Overrun) Then
            my_SerialPort.DiscardInBuffer()
        End If
    End Sub

    Public Sub my_SerialPort_DataReceivedHandler(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        ' Nothing is read until at least 55 bytes are waiting; smaller batches stay buffered for a
        ' later event.
        Dim len As Long = my_SerialPort.BytesToRead
        Dim i As Integer

        If len >= 55 Then
            ' Fifty-five bytes go into a 56-element array, so index 55 is never written.
            Dim ask_buffer(55) As Byte
            Try
                For i = 0 To 54
                    ask_buffer(i) = my_SerialPort.ReadByte
                Next
            Catch ex As Exception
                ' The failure is logged to the main form, and decoding still goes on with the
                ' bytes read so far, the rest staying zero.
                main.TextBox1.Text = main.TextBox1.Text & "同步数据读取超时 error:" & ex.ToString & vbCrLf
            End Try


            ' Anything after the 55 bytes is dropped, so each event decodes at most one frame.
            my_SerialPort.DiscardInBuffer()

            ' Frames whose first byte is not &H55 are skipped and leave every decoded field
            ' unchanged.
            If (ask_buffer(0) = &H55) Then



                uid(2) = ask_buffer(1)
                uid(3) = ask_buffer(2)
                uid(4) = ask_buffer(3)
                uid(5) = ask_buffer(4)
                uid(6) = ask_buffer(5)
                uid(7) = ask_buffer(6)
                uid(8) = ask_buffer(7)
                uid(9) = ask_buffer(8)
                ' Byte 14 is the high half and byte 15 the low half of a signed 16-bit value;
                ' &H01, &H20 give 288 and &HFF, &HF0 give -16.
                LM75_temp = CShort(ask_buffer(14)) << 8 Or ask_buffer(15)

                ' Each channel is converted with the table row of its own NTC type, which must be
                ' 0 to 3, and it is narrowed to Byte.
                NTC_temp(0) = get_temp_fun(ask_buffer(17), NTC_temp_ntc_type(1))
                ' Channel n reads frame byte 16 + n with type NTC_temp_ntc_type(n) and stores into
                ' NTC_temp(n - 1).
                NTC_temp(1) = get_temp_fun(ask_buffer(18), NTC_temp_ntc_type(2))
                NTC_temp(2) = get_temp_fun(ask_buffer(19), NTC_temp_ntc_type(3))
                NTC_temp(3) = get_temp_fun(ask_buffer(20), NTC_temp_ntc_type(4))
                NTC_temp(4) = get_temp_fun(ask_buffer(21), NTC_temp_ntc_type(5))
                NTC_temp(5) = get_temp_fun(ask_buffer(22), NTC_temp_ntc_type(6))
                NTC_temp(6) = get_temp_fun(ask_buffer(23), NTC_temp_ntc_type(7))
                NTC_temp(7) = get_temp_fun(ask_buffer(24), NTC_temp_ntc_type(8))
                'FAN
                speed(1) = ask_buffer(26) Or CLng(ask_buffer(34)) << 8
                speed(2) = ask_buffer(27) Or CLng(ask_buffer(35)) << 8
                speed(3) = ask_buffer(28) Or CLng(ask_buffer(36)) << 8
                speed(4) = ask_buffer(29) Or CLng(ask_buffer(37)) << 8
                speed(5) = ask_buffer(30) Or CLng(ask_buffer(38)) << 8
                speed(6) = ask_buffer(31) Or CLng(ask_buffer(39)) << 8
                speed(7) = ask_buffer(32) Or CLng(ask_buffer(40)) << 8
                speed(8) = ask_buffer(33) Or CLng(ask_buffer(41)) << 8

                ' Frame bytes 43 to 50 give the levels for fans 1 to 8.
                fan_speed_level(1) = ask_buffer(43)
                fan_speed_level(2) = ask_buffer(44)
                fan_speed_level(3) = ask_buffer(45)
                fan_speed_level(4) = ask_buffer(46)
                fan_speed_level(5) = ask_buffer(47)
                fan_speed_level(6) = ask_buffer(48)
                fan_speed_level(7) = ask_buffer(49)
                fan_speed_level(8) = ask_buffer(50)

                ' The three bytes are joined as decimal text with no separator, so 1, 2 and 10
                ' give "1210".
                ver = ask_buffer(52).ToString + ask_buffer(53).ToString + ask_buffer(54).ToString
            End If

            ' Drops bytes that arrived while the frame was being decoded.
            my_SerialPort.DiscardInBuffer()

        End If

    End Sub

    ''' <summary>
    ''' Converts a raw byte to a table column: the ratio 100 * adc / (256 - adc) is compared against
    ''' row ntc_type. For example, adc_data 128 gives ratio 100, which in row 0 first matches column
    ''' 45, so 45 is returned. For 255 the ratio is 25500, above the first entry of every row, so
    ''' column 0 gives -253. For 0 the ratio is 0 and every row gives column 190.
    ''' </summary>
    Public Function get_temp_fun(ByVal adc_data As Integer, ByVal ntc_type As Byte) As Integer
        Dim tries = 0
        Dim column As Byte
        Dim ratio As Single
        Do
            ' For adc_data 0 to 255 the denominator stays between 1 and 256.
            ratio = (100 * adc_data) / (256 - adc_data)
            ' Each row descends, so the scan stops at the first entry not above the ratio. If none
            ' matches, column is left at 190. ntc_type must be 0 to 3 because the table has four rows.
            For column = 0 To 189
                If (ratio >= ntc(ntc_type, column)) Then Exit For
            Next
            tries = tries + 1
        Loop While (column > 150) And (tries < 3)

        ' Column 0 means the ratio reached the first entry of the row, and it is reported as -253
        ' rather than 0.
        If column = 0 Then
            Return -253
        End If

        Return column
    End Function


    ' Line 32 holds the interval, so the eighth NTC type stands on line 36.
    Private Function ntc_type_line(ByVal i As Integer) As Integer
        Return If(i < 8, i + 24, 36)
    End Function

    Public Sub load_setting_ini()
        Dim b(10240) As String
        ' ReadAllLines replaces the array declared above, so the file sets its length.
        b = IO.File.ReadAllLines(Application.StartupPath & "/风扇控制脚本/setting.ini")

        For i = 1 To 8
            ' Only a value of exactly 1 enables; text Val cannot parse gives 0 and disables.
            If Val(b(i + 8)) = 1 Then
                my_fan(i).script_enable = True
            Else
                my_fan(i).script_enable = False
            End If

        Next

        For i = 1 To 8
            ' The text is converted to Integer implicitly, so a non-numeric line throws here,
            ' unlike the Val reads.
            my_fan(i).selectindex = b(i)
        Next

        For i = 1 To 8
            If Val(b(i + 16)) = 1 Then
                my_fan(i).enable = True
            Else
                my_fan(i).enable = False
            End If

        Next
        For i = 1 To 8
            NTC_temp_ntc_type(i) = Val(b(ntc_type_line(i)))
        Next
        ' The interval is never below 1000 ms; a line of 500 and an empty line both give 1000.
        main.Timer2.Interval = Math.Max(1000, Val(b(32)))
        ' Conversion to whole seconds rounds halves to even, so 2500 ms shows as 2 and 3500 as 4,
        ' both here and in the label.
        main.TrackBar1.Value = main.Timer2.Interval / 1000
        main.label10.Text = "动作时间:" & CInt(main.Timer2.Interval / 1000).ToString() & "s"


        ' get_status.Timer1 copies the interval only after Timer2 has been clamped.
        get_status.Timer1.Interval = main.Timer2.Interval

        ' save_setting_ini writes True or False on these lines, and CBool reads those back.
        main.RadioButton1.Checked = CBool(b(33))
        main.RadioButton2.Checked = CBool(b(34))
        main.RadioButton3.Checked = CBool(b(35))
        ' Setting Checked does not raise Click, so PerformClick runs the click handler of each
        ' button left checked.
        If (main.RadioButton1.Checked = True) Then main.RadioButton1.PerformClick()
        If (main.RadioButton2.Checked = True) Then main.RadioButton2.PerformClick()
        If (main.RadioButton3.Checked = True) Then main.RadioButton3.PerformClick()

    End Sub

    ''' <summary>
    ''' Builds each line from my_fan, NTC_temp_ntc_type and the main form, then overwrites
    ''' setting.ini in a single write.
    ''' </summary>
    Public Sub save_setting_ini()
        ' Entries 0 and 37 to 40 stay Nothing and are written as empty lines. The saved file
        ' therefore always has 41 lines, which covers the 37 lines load_setting_ini reads.
        Dim b(40) As String
        Dim i As Byte
        For i = 1 To 8
            ' For fan i: selectindex goes on line i, the script flag on i + 8 and the enable flag
            ' on i + 16 as 1 or 0, and the NTC type on the line from ntc_type_line.
            b(i) = my_fan(i).selectindex.ToString
            If my_fan(i).script_enable = True Then
                b(i + 8) = "1"
            Else
                b(i + 8) = "0"
            End If
            If my_fan(i).enable = True Then
                b(i + 16) = "1"
            Else
                b(i + 16) = "0"
            End If

            b(ntc_type_line(i)) = NTC_temp_ntc_type(i).ToString
        Next

        ' Saved in milliseconds, the unit that load_setting_ini clamps to at least 1000.
        b(32) = main.Timer2.Interval.ToString

        ' Boolean.ToString writes True or False.
        b(33) = main.RadioButton1.Checked.ToString
        b(34) = main.RadioButton2.Checked.ToString
        b(35) = main.RadioButton3.Checked.ToString


        ' WriteAllLines replaces any existing file, and the folder must already exist.
        System.IO.File.WriteAllLines(Application.StartupPath & "/风扇控制脚本/setting.ini", b)

    End Sub

End Module
