''' <summary>
''' Tests the flash window. Opening it sends off_send and stops polling. Button1 runs each fan's
''' LEVEL script for -20 to 107 °C and writes the 1024-byte table before save_myset. Button3 asks
''' for one fixed level per fan through input boxes. Button2 closes the window, sends auto_send and
''' resumes polling.
''' </summary>
Public Class FlashTests

    <Fact>
    Public Sub Flash_writes_each_scripts_levels_and_pauses_polling_while_open()
        Run(Sub()
                Connect()
                Forms.get_status.Timer1.Enabled = True
                Forget()
                Forms.main.Button2.PerformClick()
                Assert.True(Until(Function() Got("off_send")))
                Assert.False(Forms.get_status.Timer1.Enabled)
                Assert.False(Forms.main.Timer2.Enabled)
                Forms.flash.flash_wait_time = 0
                For i = 1 To 8
                    ' Fan i's script gives temp + 20 + i, so its row r (r − 20 °C) holds r + i:
                    ' byte 130, which is fan 2 row 2, is 4.
                    my_fan(i).code = "Function LEVEL(mylevel,temp)" & vbCrLf & "LEVEL = temp + 20 + " & i & vbCrLf & "End Function"
                Next
                Forms.flash.Button1.PerformClick()
                Assert.True(Until(Function() Got("save_myset")))
                Dim expected(1023) As Byte
                For i = 0 To 1023
                    expected(i) = i Mod 128 + i \ 128 + 1
                Next
                Assert.Equal(expected, Card.Tables)
                ' The saved copy matches, so save_myset came after the write.
                Assert.Equal(expected, Card.SavedTables)
                Assert.True(Got("change_set"))
                Assert.True(Forms.flash.Button1.Enabled)

                ' Levels outside 0..255 are clamped; a failing script sends 255 and is logged.
                my_fan(1).code = "Function LEVEL(mylevel,temp)" & vbCrLf & "If temp = 20 Then Err.Raise(5)" & vbCrLf & "LEVEL = temp * 10" & vbCrLf & "End Function"
                Forget()
                Forms.flash.Button1.PerformClick()
                Assert.True(Until(Function() Got("save_myset")))
                For j = -20 To 107
                    ' At 30 °C, 300 clamps to 255; at -5 °C, -50 becomes 0; the error at 20 °C
                    ' gives 255.
                    expected(j + 20) = If(j = 20, 255, Math.Min(Math.Max(j * 10, 0), 255))
                Next
                Assert.Equal(expected, Card.Tables)
                Assert.Contains("第 1脚本运行错误 20", Forms.flash.TextBox1.Text)
                Assert.True(Forms.flash.Button1.Enabled)

                Forms.flash.Button2.PerformClick()
                Assert.True(Until(Function() Got("auto_send")))
                Assert.True(Forms.get_status.Timer1.Enabled)
                Assert.True(Forms.main.Timer2.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub Flash_defaults_clamps_each_answer_and_cancel_sends_nothing()
        Run(Sub()
                Connect()
                Forms.main.Button2.PerformClick()
                Forms.flash.flash_wait_time = 0
                ' One answer per fan, in fan order.
                Answer("300", "-5", "64", "0", "255", "128", "abc", "2")
                Forget()
                Forms.flash.Button3.PerformClick()
                Assert.True(Until(Function() Got("save_myset")))
                ' Text that is no number reads as 0.
                Dim levels As Byte() = {255, 0, 64, 0, 255, 128, 0, 2}
                Assert.Equal(Enumerable.Range(0, 1024).Select(Function(i) levels(i \ 128)), Card.Tables)

                ' Cancelling the second input box drops the whole flash, the first answer
                ' included.
                Answer("10", Nothing)
                Forget()
                Forms.flash.Button3.PerformClick()
                ' Waits in case a command is still on its way.
                Threading.Thread.Sleep(300)
                Assert.Empty(Card.Commands)
                Forms.flash.Button2.PerformClick()
            End Sub)
    End Sub
End Class
