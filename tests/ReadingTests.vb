Imports System.Diagnostics

''' <summary>Reading the imported Q&amp;A (categories, tree, search, extraction, styles, past releases).</summary>
Public Class ReadingTests
    Inherits Sandbox

    ''' <summary>Starts the program for the first time and answers Yes, so every category is imported.</summary>
    Private Shared Sub StartImported()
        Reply = DialogResult.Yes
        StartMain("")
        ' Clearing Messages drops the first run's question and report, so each test counts only
        ' its own messages. Dialogs after this are answered with OK.
        Messages.Clear()
        Reply = DialogResult.OK
    End Sub

    Private Shared Function Page() As mshtml.HTMLDocument
        ' WebBrowser1.Document stays Nothing until the first Navigate, so this needs a page to
        ' have been shown.
        Return Main.WebBrowser1.Document.DomDocument
    End Function

    ''' <summary>The page's text from the selection (or caret) to the end.</summary>
    Private Shared Function FromSelection() As String
        Dim text As String = Nothing
        OnUi(Sub()
                 ' createRange spans the current selection. Moving its end by "textedit" takes it
                 ' to the end of the text, so text returns everything from the selection start on.
                 ' An empty range gives Nothing, not "".
                 Dim range As mshtml.IHTMLTxtRange = Page().selection.createRange()
                 range.moveEnd("textedit", 1)
                 text = range.text
             End Sub)
        Return text
    End Function

    Private Shared Sub Search(keyword As String)
        ' Puts the keyword in the search box and clicks search. Clicking search again, without a
        ' new keyword, moves on to the next match.
        OnUi(Sub()
                 Main.ToolStripTextBox2.Text = keyword
                 Main.ToolStripButton6.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub Category_ShowsLatestReleaseAndItsContents()
        StartMain()
        OnUi(Sub()
                 Main.法人税ToolStripMenuItem.PerformClick()
                 ' Before any import, choosing 法人税 gives an empty tree.
                 Assert.Equal(0, Main.TreeView1.Nodes.Count)
             End Sub)
        OnUi(Sub()
                 ' Nothing is dated yet, so the update check imports; the tree and page then show
                 ' 法人税's 20230630 release.
                 Main.最新データの確認ToolStripMenuItem.PerformClick()
                 Main.ToolStripDropDownButton6.PerformClick()
                 Assert.Equal("法人税質疑応答事例【令和5(2023)年06月30日】", Main.TreeView1.Nodes(0).Text)
                 Assert.Equal({"（収益の計上）収益の帰属時期", "（損金の額）役員給与"}, Main.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                 Assert.Equal("【New】事前確定届出給与の届出", Main.TreeView1.Nodes(0).Nodes(1).Nodes(1).Text)
                 Assert.EndsWith("/法人税/20230630/Text/qa.html", Uri.UnescapeDataString(Main.WebBrowser1.Url.AbsolutePath))
                 ' With no fragment, the view's caret is at 0, so the whole page text comes back,
                 ' starting with 工事進行基準の適用.
                 Assert.StartsWith("工事進行基準の適用", FromSelection())
                 ' Showing a category also sets the shared values: SiteAdd to its site page, Kubun
                 ' to its settings section and DF to its release stamp.
                 Assert.Equal({"https://www.nta.go.jp/law/shitsugi/hojin/01.htm", "法人税", "houjin", "20230630"}, {SiteAdd, Main.TaxName, Kubun, DF})
             End Sub)
    End Sub

    <Fact>
    Public Sub ContentsTree_OpensCasesAndExpandsOrCollapses()
        StartImported()
        OnUi(Sub()
                 Main.ToolStripDropDownButton6.PerformClick()
                 Dim root = Main.TreeView1.Nodes(0)
                 ' Selecting a case node navigates to its #★02-02★ fragment, and the view's caret
                 ' moves to that case.
                 Main.TreeView1.SelectedNode = root.Nodes(1).Nodes(1)
                 Assert.Equal("#★02-02★", Uri.UnescapeDataString(Main.WebBrowser1.Url.Fragment))
                 Assert.StartsWith("事前確定届出給与の届出", FromSelection())
                 ' A section node and the root have no Tag, so selecting them keeps the current
                 ' page and fragment.
                 Main.TreeView1.SelectedNode = root.Nodes(0)
                 Main.TreeView1.SelectedNode = root
                 Assert.Equal("#★02-02★", Uri.UnescapeDataString(Main.WebBrowser1.Url.Fragment))
                 ' ToolStripButton13 expands every section. ToolStripButton14 collapses them but
                 ' leaves the root open.
                 Main.ToolStripButton13.PerformClick()
                 Assert.True(root.Nodes(0).IsExpanded AndAlso root.Nodes(1).IsExpanded)
                 Main.ToolStripButton14.PerformClick()
                 Assert.True(root.IsExpanded)
                 Assert.False(root.Nodes(0).IsExpanded OrElse root.Nodes(1).IsExpanded)
             End Sub)
    End Sub

    <Fact>
    Public Sub KeywordSearch_FindsNextAndPreviousOrSaysNotFound()
        StartImported()
        OnUi(Sub()
                 Main.ToolStripDropDownButton6.PerformClick()
                 Main.ToolStripTextBox2.PerformClick()
                 Assert.Equal("", Main.ToolStripTextBox2.Text)
             End Sub)
        ' An empty keyword leaves the caret at the top.
        Search("")
        Assert.StartsWith("工事進行基準の適用", FromSelection())
        Search("定期同額給与")
        Dim first = FromSelection()
        Assert.StartsWith("定期同額給与の判定", first)
        ' Searching again finds the next match. It lies further down, so the text from it is
        ' shorter.
        OnUi(Sub() Main.ToolStripButton6.PerformClick())
        Dim second = FromSelection()
        Assert.StartsWith("定期同額給与の判定（法人税）", second)
        Assert.True(second.Length < first.Length)
        OnUi(Sub()
                 Main.WebBrowser1.Focus()
                 ' Holding Shift makes the same button search backwards, back to the first match.
                 ' The key is sent with xdotool, and the loop waits up to 5 seconds, through
                 ' DoEvents, until Control.ModifierKeys reports it.
                 Process.Start("xdotool", "keydown shift").WaitForExit()
                 Dim waited = Stopwatch.StartNew()
                 Do Until (Control.ModifierKeys And Keys.Shift) = Keys.Shift OrElse waited.ElapsedMilliseconds > 5000
                     Application.DoEvents()
                 Loop
                 Main.ToolStripButton6.PerformClick()
                 Process.Start("xdotool", "keyup shift").WaitForExit()
             End Sub)
        Assert.Equal(first, FromSelection())
        OnUi(Sub()
                 Main.ToolStripTextBox2.Text = "減価償却"
                 ' Pressing Enter (ChrW(13)) in the box, raised through the non-public OnKeyPress
                 ' by reflection, also searches. A keyword absent from the page yields only the
                 ' not-found message.
                 Main.ToolStripTextBox2.GetType.GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                     Invoke(Main.ToolStripTextBox2, {New KeyPressEventArgs(ChrW(13))})
             End Sub)
        Assert.Equal({"「減価償却」は見つかりませんでした。"}, Messages)
    End Sub

    <Fact>
    Public Sub LastModified_ShowsThePageDate()
        StartImported()
        OnUi(Sub()
                 Main.ToolStripDropDownButton6.PerformClick()
                 Main.ToolStripButton2.PerformClick()
             End Sub)
        Dim written = File.GetLastWriteTime(DataFolderP & "\法人税\20230630\Text\qa.html")
        ' lastModified carries only whole seconds ("MM/dd/yyyy HH:mm:ss"). The expected value
        ' therefore drops the file time's sub-second ticks before CStr formats it, so 12:00:00.75
        ' becomes 12:00:00.
        Assert.Equal({CStr(written.AddTicks(-(written.Ticks Mod TimeSpan.TicksPerSecond)))}, Messages)
    End Sub

    <Fact>
    Public Sub SiteButton_StaysShutWhileUnregistered()
        StartImported()
        OnUi(Sub()
                 ' Before a category is shown, the site button opens the vendor site. Once a
                 ' category page is shown, it stays on qa.html while the program is unregistered.
                 Click(Main.ToolStripButton5)
                 Assert.Contains("vendor-site.example", Main.WebBrowser1.Url.Host)
                 Main.ToolStripDropDownButton6.PerformClick()
                 Click(Main.ToolStripButton5)
                 Assert.EndsWith("qa.html", Main.WebBrowser1.Url.AbsolutePath)
             End Sub)
    End Sub

    <Fact>
    Public Sub Extraction_ShowsOnlyCasesWithTheKeyword()
        StartImported()
        OnUi(Sub()
                 Main.ToolStripDropDownButton6.PerformClick()
                 Main.ToolStripTextBox1.Text = "定期同額"
                 ' Extraction shows qa.xml rather than qa.html, keeping only the cases that
                 ' contain the keyword.
                 Main.ToolStripButton4.PerformClick()
                 Assert.EndsWith("/Text/qa.xml", Main.WebBrowser1.Url.AbsolutePath)
                 Dim shown = Page().body.createTextRange().text
                 Assert.Contains("定期同額給与の判定", shown)
                 Assert.DoesNotContain("工事進行基準の適用", shown)
                 Main.ToolStripTextBox1.Text = "Q&A"
                 Main.ToolStripButton4.PerformClick()
                 ' A keyword containing & must leave the shown text unchanged.
                 Assert.Equal(shown, Page().body.createTextRange().text)
                 Main.ToolStripTextBox1.Text = "<O'Neil>"
                 Main.ToolStripButton4.PerformClick()
                 ' A keyword with <, > and ' matches no case, so the view is empty and text
                 ' returns Nothing.
                 Assert.Null(Page().body.createTextRange().text)
                 Main.最新データの確認ToolStripMenuItem.PerformClick()
                 Main.ToolStripButton4.PerformClick()
             End Sub)
        ' The keyword reaches kensaku.xsl escaped as &lt;O&apos;Neil&gt;. It is still there after
        ' the later update check and extraction click.
        Assert.Contains("&lt;O&apos;Neil&gt;", File.ReadAllText(DataFolderP & "\法人税\20230630\Text\kensaku.xsl"))
    End Sub

    <Fact>
    Public Sub StyleCopy_PushesMasterCssToEveryRelease()
        StartImported()
        ' The master is changed first so that each copy visibly carries the new content.
        File.AppendAllText(DataFolderPM & "\stylexml.css", "h1 { color: #C00; }")
        Dim master = File.ReadAllText(DataFolderPM & "\stylexml.css")
        OnUi(Sub() Main.書式のコピーToolStripMenuItem.PerformClick())
        Dim copies = Directory.GetFiles(DataFolderP, "stylexml.css", SearchOption.AllDirectories).Where(Function(f) Not f.Contains("Master"))
        ' There is one copy per release imported on the first run, each equal to the master, and
        ' the master itself stays the same.
        Assert.Equal(9, copies.Count)
        Assert.All(copies, Sub(copy) Assert.Equal(master, File.ReadAllText(copy)))
        Assert.Equal(master, File.ReadAllText(DataFolderPM & "\stylexml.css"))
    End Sub

    <Fact>
    Public Sub PastReleases_ShowsTheChosenOlderRelease()
        StartImported()
        ' Touching 01.htm makes the update check import a second 所得税 release, 20240201.
        File.SetLastWriteTimeUtc(Path.Combine(Site, "shotoku", "01.htm"), New Date(2024, 2, 1, 12, 0, 0, DateTimeKind.Utc))
        Dim listed As String() = Nothing
        Dim stayedOpen As Boolean
        ' Clicking the button with nothing selected must leave Form2 open. Choosing 所得税\20230515
        ' and clicking again then shows that older release.
        OnDialog = Sub(dialog)
                       Dim past = CType(dialog, ntaQA.Form2)
                       listed = past.ListBox1.Items.Cast(Of String).ToArray()
                       past.Button1.PerformClick()
                       stayedOpen = past.Visible
                       past.ListBox1.SelectedItem = "所得税\20230515"
                       past.Button1.PerformClick()
                   End Sub
        OnUi(Sub()
                 Main.最新データの確認ToolStripMenuItem.PerformClick()
                 Main.過去データの閲覧ToolStripMenuItem.PerformClick()
                 Assert.Equal("所得税質疑応答事例【令和5(2023)年05月15日】", Main.TreeView1.Nodes(0).Text)
                 Assert.EndsWith("/所得税/20230515/Text/qa.html", Uri.UnescapeDataString(Main.WebBrowser1.Url.AbsolutePath))
                 ' Form2 passes DF and the category to MokujiTreeView, so a case node in the older
                 ' release stays within that release's qa.html.
                 Main.TreeView1.SelectedNode = Main.TreeView1.Nodes(0).Nodes(1).Nodes(0)
                 Assert.EndsWith("/所得税/20230515/Text/qa.html", Uri.UnescapeDataString(Main.WebBrowser1.Url.AbsolutePath))
                 Assert.StartsWith("事業用資産の修繕費", FromSelection())
             End Sub)
        Assert.True(stayedOpen)
        Assert.Contains("所得税\20240201", listed)
        ' The list has ten entries: nine first-run releases plus the new 所得税 one. Master and temp
        ' are skipped.
        Assert.Equal(10, listed.Length)
    End Sub
End Class
