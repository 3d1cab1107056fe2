''' <summary>
''' Tests the EQ curve window, which is reached from flash's Button4 once the card is connected. Its
''' ten boxes are anchor levels for -20 to 70 °C in 10 °C steps. Button2 saves the selected curve as
''' a 128-line file, choosing a curve loads its file, Button4 reloads that file and Button1 closes
''' the window. Button3 flashes all eight files to the card, and Button5 turns the anchors into a
''' LEVEL script.
''' </summary>
Public Class EqTests

    Private Shared Function Anchors() As TextBox()
        Dim eq = Forms.EQ
        Return {eq.TextBox1, eq.TextBox2, eq.TextBox3, eq.TextBox4, eq.TextBox5, eq.TextBox6, eq.TextBox7, eq.TextBox8, eq.TextBox9, eq.TextBox10}
    End Function

    Private Shared Sub OpenEq()
        Connect()
        Forms.main.Button2.PerformClick()
        ' A zero wait lets flashing finish without pausing the test.
        Forms.flash.flash_wait_time = 0
        Forms.flash.Button4.PerformClick()
    End Sub

    <Fact>
    Public Sub Eq_keeps_levels_in_range_saves_the_curve_and_loads_it_back()
        Run(Sub()
                OpenEq()
                Dim eq = Forms.EQ
                eq.TextBox1.Text = "300"
                ' Entries clamp to 0..254, and the scroll bar holds the level negated.
                Assert.Equal("254", eq.TextBox1.Text)
                Assert.Equal(-254, eq.VScrollBar1.Value)
                eq.TextBox1.Text = "-7"
                Assert.Equal("0", eq.TextBox1.Text)

                eq.ComboBox1.SelectedIndex = 2
                Dim levels = {10, 20, 30, 40, 0, 254, 100, 100, 100, 100}
                For n = 0 To 9
                    Anchors()(n).Text = levels(n).ToString
                Next
                ' A cleared box saves as 0.
                eq.TextBox5.Text = ""
                eq.Button2.PerformClick()
                ' The file is named after the selected index.
                Dim lines = IO.File.ReadAllLines(Application.StartupPath & "/EQ_set2.ini")
                Assert.Equal(128, lines.Length)
                Assert.Equal("-20C:LEVEL=010", lines(0))
                ' The step 25.4 is rounded to 25 before it is multiplied.
                Assert.Equal(" 29C:LEVEL=225", lines(49))
                Assert.Equal(" 30C:LEVEL=254", lines(50))
                Assert.Equal(" 107C:LEVEL=255", lines(127))

                eq.ComboBox1.SelectedIndex = 3
                eq.ComboBox1.SelectedIndex = 2
                ' Choosing another curve and coming back reloads EQ_set2.ini, and the cleared box
                ' returns as 0.
                Assert.Equal(levels, Anchors().Select(Function(box) CInt(Val(box.Text))))
                eq.TextBox1.Text = "99"
                eq.Button4.PerformClick()
                ' Button4 reloads the saved file, which drops the unsaved 99.
                Assert.Equal(10, CInt(Val(eq.TextBox1.Text)))

                eq.Button1.PerformClick()
                Assert.True(eq.IsDisposed)
                Forms.flash.Button2.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub Eq_flashes_the_eight_curve_files_to_the_card()
        Run(Sub()
                OpenEq()
                Dim eq = Forms.EQ
                For n = 0 To 7
                    eq.ComboBox1.SelectedIndex = n
                    For Each box In Anchors()
                        ' Curve n is flat at 10n + 5.
                        box.Text = (10 * n + 5).ToString
                    Next
                    eq.Button2.PerformClick()
                Next
                Forget()
                eq.Button3.PerformClick()
                Assert.True(Until(Function() Got("save_myset")))
                ' Each fan gets 128 bytes. Rows 0 to 90 (-20 to 70 °C) hold its level and the rest
                ' hold 255, so fan 3's rows 256 to 346 are 25.
                Assert.Equal(Enumerable.Range(0, 1024).Select(Function(i) CByte(If(i Mod 128 <= 90, 10 * (i \ 128) + 5, 255))), Card.Tables)
                Assert.True(Got("change_set"))
                Assert.True(eq.IsDisposed)
                Assert.True(Forms.flash.Button1.Enabled)
                Forms.flash.Button2.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub Eq_script_gives_the_anchor_levels_and_mylevel_outside_the_curve()
        Run(Sub()
                OpenEq()
                Dim levels = {0, 20, 0, 254, 60, 80, 100, 120, 140, 160}
                For n = 0 To 9
                    Anchors()(n).Text = levels(n).ToString
                Next
                Forms.EQ.Button5.PerformClick()
                Dim engine As New MSScriptControl.ScriptControl With {.Language = "VBScript"}
                engine.AddCode(Forms.EQ_script.TextBox1.Text)
                For n = 0 To 9
                    ' The anchor at n·10 − 20 °C comes back exactly.
                    Assert.Equal(levels(n), CInt(engine.Run("LEVEL", 77, n * 10 - 20)))
                Next
                ' Unlike the file, the slope is not rounded: 0 + 25.4 * 9.
                Assert.Equal(229, CInt(engine.Run("LEVEL", 77, 9)))
                ' Outside -20..70 °C the script returns mylevel, here 77.
                Assert.Equal(77, CInt(engine.Run("LEVEL", 77, -21)))
                Assert.Equal(77, CInt(engine.Run("LEVEL", 77, 71)))

                ' Cleared boxes give 0.
                Forms.EQ.TextBox1.Text = ""
                Forms.EQ.TextBox10.Text = ""
                Forms.EQ.Button5.PerformClick()
                ' AddCode appends to what the engine already holds, so without Reset the new
                ' script would add a second LEVEL.
                engine.Reset()
                engine.AddCode(Forms.EQ_script.TextBox1.Text)
                Assert.Equal(0, CInt(engine.Run("LEVEL", 77, -20)))
                Assert.Equal(0, CInt(engine.Run("LEVEL", 77, 70)))

                Dim window = Forms.EQ_script
                window.Button1.PerformClick()
                Assert.True(window.IsDisposed)
                Forms.EQ.Button1.PerformClick()
                Forms.flash.Button2.PerformClick()
            End Sub)
    End Sub
End Class
