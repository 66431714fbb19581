''' <summary>
''' A password prompt: OK keeps the text typed into TextBox3, while Cancel empties it before
''' closing, so callers read no password.
''' </summary>
Public Class Dialog5
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        TextBox3.Text = ""
        Me.Close()
    End Sub
End Class
