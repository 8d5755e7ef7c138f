''' <summary>
''' Registration: the code goes to the maker's registration server, and only a code that it
''' accepts is saved under nta/reg/pass, which Form1_Load reads.
''' </summary>
Public Class regist

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim code As String = TextBox1.Text.Trim()
        If code = "" Then
            MsgBox("登録コードを入力してください。", MsgBoxStyle.Exclamation, "登録")
        ElseIf Stubs.RegistrationServer.Accepts(code) Then
            SaveSetting("nta", "reg", "pass", code)
            MsgBox("登録しました。次回の起動から有効になります。", MsgBoxStyle.Information, "登録")
            Me.Close()
        Else
            MsgBox("登録コードが受け付けられませんでした。", MsgBoxStyle.Exclamation, "登録")
        End If
    End Sub
End Class
