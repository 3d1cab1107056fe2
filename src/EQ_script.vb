''' <summary>
''' Window that closes itself when Button1 is clicked, and runs no code of its own on load.
''' </summary>
Public Class EQ_script

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub EQ_script_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
