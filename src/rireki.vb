''' <summary>Shows the import history, Form1.KRireki.</summary>
Public Class rireki

    Private Sub rireki_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = Form1.KRireki
        TextBox1.Select(0, 0)
    End Sub
End Class
