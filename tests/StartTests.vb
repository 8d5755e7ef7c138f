''' <summary>Start, the first-run question, history, registration and version information.</summary>
Public Class StartTests
    Inherits Sandbox

    <Fact>
    Public Sub Start_MakesDataFoldersAndDisablesUnregisteredButtons()
        ' StartMain saves "1" as the base data setting, and the Sandbox constructor cleared every
        ' "reg" setting, so the window opens unregistered.
        StartMain()
        Dim root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "ntaQA")
        Assert.True(Directory.Exists(Path.Combine(root, "temp")))
        Assert.True(File.Exists(Path.Combine(root, "Master", "kensaku.xsl")))
        Assert.True(File.Exists(Path.Combine(root, "Master", "stylexml.css")))
        ' FileInfo.Length throws when the file is absent, so this checks both that the history
        ' file exists and that it is empty.
        Assert.Equal(0L, New FileInfo(Path.Combine(root, "rireki.txt")).Length)
        ' Default form instances are kept per thread, so the buttons must be read on the forms'
        ' thread.
        OnUi(Sub()
                 For Each button In {Main.ToolStripDropDownButton10, Main.ToolStripDropDownButton9, Main.ToolStripDropDownButton7,
                                     Main.ToolStripDropDownButton5, Main.ToolStripDropDownButton4, Main.ToolStripDropDownButton3}
                     Assert.False(button.Enabled, button.Text)
                 Next
                 Assert.False(Main.ToolStripButton5.Enabled)
                 For Each button In {Main.ToolStripDropDownButton11, Main.ToolStripDropDownButton8, Main.ToolStripDropDownButton6}
                     Assert.True(button.Enabled, button.Text)
                 Next
             End Sub)
    End Sub

    <Fact>
    Public Sub FirstRunQuestion_AnsweredNo_ImportsNothing()
        ' Every message box, the first-run question included, is answered No.
        Reply = DialogResult.No
        ' Passing "" saves no base setting, which makes the program ask the first-run question.
        StartMain("")
        Assert.Contains("これから質疑応答事例を取り込みます", Messages.Single())
        Assert.Equal("", GetSetting("nta", "base", "data", ""))
        ' DataFolders is sorted, so the expected order is fixed.
        Assert.Equal({"Master", "temp"}, DataFolders())
    End Sub

    <Fact>
    Public Sub HistoryDialog_ShowsKRireki()
        StartMain()
        Dim shown As String = Nothing
        ' The dialog is shown modally inside the click, and the timer hands it here, so this must
        ' be set before the click.
        OnDialog = Sub(dialog)
                       shown = CType(dialog, ntaQA.rireki).TextBox1.Text
                       dialog.Close()
                   End Sub
        OnUi(Sub()
                 Main.KRireki = "所得税 の 20230515 データを取り込みました。" & vbCrLf
                 Main.データの取得履歴を表示ToolStripMenuItem.PerformClick()
             End Sub)
        Assert.Equal("所得税 の 20230515 データを取り込みました。" & vbCrLf, shown)
    End Sub

    <Fact>
    Public Sub Registration_RefusesEmptyAndUnacceptedCodes()
        StartMain()
        OnDialog = Sub(dialog)
                       Dim form = CType(dialog, ntaQA.regist)
                       ' The first click runs with an empty box and gives the first message; the
                       ' second uses a code and gives the second, matching the list's order.
                       form.Button1.PerformClick()
                       form.TextBox1.Text = "ABCD-1234"
                       form.Button1.PerformClick()
                       dialog.Close()
                   End Sub
        OnUi(Sub() Main.登録ToolStripMenuItem.PerformClick())
        Assert.Equal({"登録コードを入力してください。", "登録コードが受け付けられませんでした。"}, Messages)
        Assert.Equal("", GetSetting("nta", "reg", "pass", ""))
    End Sub

    <Fact>
    Public Sub VersionInformation_ShowsItsMessage()
        StartMain()
        OnUi(Sub() Main.バージョン情報ToolStripMenuItem.PerformClick())
        Assert.Equal({"ntaQAのバージョンは、2.00 です。"}, Messages)
    End Sub
End Class
