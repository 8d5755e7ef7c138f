Imports System.Xml

''' <summary>Importing from the site (first run, update check, 強制取得).</summary>
Public Class ImportTests
    Inherits Sandbox

    ''' <summary>
    ''' Each row holds a category's folder name under DataFolderP, its section under "nta" for the
    ''' pass and date settings, and the yyyyMMdd release it is expected to import. Rows 1 to 8 are
    ''' every category but 所得税, which the failure case relies on.
    ''' </summary>
    Private Shared ReadOnly Releases As String(,) = {
        {"所得税", "syotoku", "20230515"}, {"源泉所得税", "gensen", "20230403"}, {"譲渡所得", "jouto", "20221201"},
        {"相続税・贈与税", "souzoku", "20230210"}, {"財産の評価", "zaisan", "20190422"}, {"法人税", "houjin", "20230630"},
        {"消費税", "syouhi", "20190510"}, {"印紙税", "inshi", "20180702"}, {"法定調書", "houtei", "20230301"}}

    ''' <summary>
    ''' The import history that Form1 keeps. It must stay empty until an import succeeds, and each
    ''' import adds its own line.
    ''' </summary>
    Private Shared Function History() As String
        Return File.ReadAllText(DataFolderP & "\rireki.txt")
    End Function

    ''' <summary>Chooses 所得税 and imports it with 強制取得; returns the release folder.</summary>
    Private Shared Function ForceShotoku() As String
        StartMain()
        OnUi(Sub()
                 Main.所得税ToolStripMenuItem.PerformClick()
                 Main.強制取得ToolStripMenuItem1.PerformClick()
             End Sub)
        ' The folder name is the fixed release that the site's 所得税 pages give.
        Return DataFolderP & "\所得税\20230515"
    End Function

    ''' <summary>
    ''' Cuts the first case out of qa.xml, from the h1 whose id is ★01-01★ up to the next
    ''' &lt;/Honbun&gt;, so the assertions see only that case's cleaned markup.
    ''' </summary>
    Private Shared Function Case0101(release As String) As String
        Dim xml = File.ReadAllText(release & "\Text\qa.xml")
        Dim start = xml.IndexOf("<h1 id=""★01-01★"">")
        Return xml.Substring(start, xml.IndexOf("</Honbun>", start) - start)
    End Function

    <Fact>
    Public Sub FirstRun_AnsweredYes_ImportsEveryCategory()
        ' Answering Yes to the first-run question imports all nine categories in one run.
        Reply = DialogResult.Yes
        StartMain("")
        ' Each category needs five files, an Images folder, pass and date settings equal to its
        ' release, and a history line.
        For i = 0 To 8
            Dim release = DataFolderP & "\" & Releases(i, 0) & "\" & Releases(i, 2)
            For Each part In {"\Text\qa.html", "\Text\qa.xml", "\Text\kensaku.xsl", "\Styles\stylexml.css", "\mokuji.txt"}
                Assert.True(File.Exists(release & part), release & part)
            Next
            Assert.True(Directory.Exists(release & "\Images"))
            Assert.Equal(Releases(i, 2), GetSetting("nta", Releases(i, 1), "pass", ""))
            Assert.Equal(Releases(i, 2), GetSetting("nta", Releases(i, 1), "date", ""))
            Assert.Contains(Releases(i, 0) & " の " & Releases(i, 2) & " データを取り込みました。", History())
            ' The report is checked in the second recorded message, not the first.
            Assert.Contains(Releases(i, 0) & " の " & Releases(i, 2) & " データを取り込みました。", Messages(1))
        Next
        ' After the first-run import, the base/data setting is expected to read "1".
        Assert.Equal("1", GetSetting("nta", "base", "data", ""))
    End Sub

    <Fact>
    Public Sub UpdateCheck_ImportsOnlyCategoriesWithNewerPages()
        ' With every pass and date already at its release, an update check against unchanged pages
        ' must import nothing: no message, an empty history, and only Master and temp under
        ' DataFolderP.
        For i = 0 To 8
            SaveSetting("nta", Releases(i, 1), "pass", Releases(i, 2))
            SaveSetting("nta", Releases(i, 1), "date", Releases(i, 2))
        Next
        StartMain()
        OnUi(Sub() Main.最新データの確認ToolStripMenuItem.PerformClick())
        Assert.Empty(Messages)
        Assert.Equal("", History())
        Assert.Equal({"Master", "temp"}, DataFolders())

        ' Moving one 源泉所得税 page's write time forward makes that category the only one with a newer
        ' page. The new folder and the date setting take that time as yyyyMMdd, 20240110.
        File.SetLastWriteTimeUtc(Path.Combine(Site, "gensen", "01.htm"), New Date(2024, 1, 10, 12, 0, 0, DateTimeKind.Utc))
        OnUi(Sub() Main.最新データの確認ToolStripMenuItem.PerformClick())
        Assert.StartsWith("源泉所得税 の 20240110 データを取り込みました。", Messages.Single())
        Assert.StartsWith("源泉所得税 の 20240110 データを取り込みました。", History())
        Assert.True(File.Exists(DataFolderP & "\源泉所得税\20240110\Text\qa.html"))
        Assert.Equal("20240110", GetSetting("nta", "gensen", "date", ""))
        Assert.Equal({"Master", "temp", "源泉所得税"}, DataFolders())
    End Sub

    <Fact>
    Public Sub CasePageThatFails_IsReportedAndItsCategoryFetchedAgainLater()
        ' Rows 1 to 8 get a date, but 所得税 (row 0) does not, so the update check tries to fetch
        ' 所得税.
        For i = 1 To 8
            SaveSetting("nta", Releases(i, 1), "date", Releases(i, 2))
        Next
        StartMain()
        Dim page = Path.Combine(Site, "shotoku", "03", "01.htm")
        ' Renaming the page makes the site answer 404 for case 03-01. The Finally puts the page
        ' back even if a click throws, so the rest of the site stays whole.
        File.Move(page, page & ".aside")
        Try
            OnUi(Sub()
                     Main.最新データの確認ToolStripMenuItem.PerformClick()
                     Main.所得税ToolStripMenuItem.PerformClick()
                     Main.強制取得ToolStripMenuItem1.PerformClick()
                 End Sub)
        Finally
            File.Move(page & ".aside", page)
        End Try
        ' Of the three messages, the update check's (first) and 強制取得's (third) must report the
        ' 404. The failed import must leave the date unset and add no history line.
        Assert.Equal(3, Messages.Count)
        Assert.All({Messages(0), Messages(2)}, Sub(message) Assert.Contains("404", message))
        Assert.Equal("", GetSetting("nta", "syotoku", "date", ""))
        Assert.Equal("", History())
        ' With the page restored, the next update check fetches 所得税 again. 確定申告書の提出先 is case
        ' 03-01's title, so its presence shows the once-missing page made it into qa.html.
        OnUi(Sub() Main.最新データの確認ToolStripMenuItem.PerformClick())
        Assert.Equal("20230515", GetSetting("nta", "syotoku", "date", ""))
        Assert.Contains("確定申告書の提出先", File.ReadAllText(DataFolderP & "\所得税\20230515\Text\qa.html"))
    End Sub

    <Fact>
    Public Sub ForcedImport_ImportsShowsAndRecordsTheChosenCategory()
        SaveSetting("nta", "syotoku", "date", "20230515")
        StartMain()
        ' With no category chosen first, 強制取得 must create no release folder.
        OnUi(Sub() Main.強制取得ToolStripMenuItem1.PerformClick())
        Assert.Equal({"Master", "temp"}, DataFolders())
        Dim release = ForceShotoku()
        Assert.True(File.Exists(release & "\Text\qa.html"))
        OnUi(Sub()
                 ' The root label turns the stamp 20230515 into the era form 令和5(2023)年05月15日.
                 Assert.Equal("所得税質疑応答事例【令和5(2023)年05月15日】", Main.TreeView1.Nodes(0).Text)
                 Assert.EndsWith("/Text/qa.html", Main.WebBrowser1.Url.AbsolutePath)
             End Sub)
        ' A forced import writes its own history line, dated today as yyyy年MM月dd日 and followed by
        ' vbCrLf and one more Environment.NewLine.
        Assert.Equal("所得税 の最新データを強制取得で取り込みました。(" & Now.ToString("yyyy年MM月dd日") & ")" & vbCrLf & Environment.NewLine, History())
    End Sub

    <Fact>
    Public Sub Contents_KeepFixedColumnsAndSkipCommentedAndBunshokaitoLines()
        Dim release = ForceShotoku()
        ' Each line is a page name padded to 15 characters (blank for a section), an eight-digit
        ' number, then the title. The upper four digits count sections and the lower four count
        ' cases, so 00010001 is section 1's first case. The 41-character bunshokaito name is not
        ' cut and runs straight into its number. The last element shows that the file ends with an
        ' empty line.
        Assert.Equal({
            "               00000000（所得の区分）収入金額",
            "01-01.htm      00000001給与所得の収入金額の計算",
            "01-02.htm      00000002賞与の収入すべき時期",
            "01-03.htm      00000003【New】通勤手当の非課税限度額",
            "               00010000★（必要経費）必要経費の範囲",
            "02-01.htm      00010001事業用資産の修繕費",
            "02-02.htm      00010002研修費用の取扱い",
            "               00020000（参考）",
            "03-01.htm      00020001確定申告書の提出先",
            "-law-bunshokaito-shotoku-250101-index.htm00020002文書回答事例（所得税）", ""},
            File.ReadAllLines(release & "\mokuji.txt"))
        OnUi(Sub()
                 Dim sections = Main.TreeView1.Nodes(0).Nodes
                 ' The third section holds only 03-01: the bunshokaito line adds no node, so the
                 ' counts are 3, 2 and 1.
                 Assert.Equal({3, 2, 1}, sections.Cast(Of TreeNode).Select(Function(n) n.Nodes.Count))
                 ' A case node's Tag is the fragment built from its page name, so 01-03.htm
                 ' becomes #★01-03★. Section nodes have no Tag.
                 Assert.Equal("#★01-03★", sections(0).Nodes(2).Tag)
                 Assert.Null(sections(0).Tag)
             End Sub)
    End Sub

    <Fact>
    Public Sub CasePages_AreCleanedIntoWellFormedXml()
        Dim release = ForceShotoku()
        Dim page = Case0101(release)
        Assert.Contains("給与所得の収入金額の計算（所得税）の取扱い", page)
        ' No ASCII parenthesis may remain; the title keeps its full-width （）.
        Assert.DoesNotContain("(", page)
        Assert.Contains("<p>給与所得の収入金額の計算については", page)
        ' Images point at ../Images, relative to Text, and img is written self-closing so the XML
        ' parses.
        Assert.Contains("<p><img src=""../Images/zu1.gif"" alt=""図"" />の計算は①のとおりです。</p>", page)
        Assert.Contains("<a href=""https://www.nta.go.jp/law/shitsugi/shotoku/01.htm"">", page)
        ' The same cleaned case must also appear, character for character, in qa.html.
        Assert.Contains(page, File.ReadAllText(release & "\Text\qa.html"))
        Dim xml As New XmlDocument
        xml.Load(release & "\Text\qa.xml")
        ' There are six cases, matching the six case pages in mokuji.txt (01-01 to 03-01); the
        ' bunshokaito line adds none.
        Assert.Equal(6, xml.SelectNodes("/Joubun/Jou/Honbun/h1").Count)
    End Sub

    <Fact>
    Public Sub Images_AreSavedOnceAndSameNamesOfOtherSizesGetASuffix()
        Dim release = ForceShotoku()
        Dim images = Directory.GetFiles(release & "\Images").Select(AddressOf Path.GetFileName).OrderBy(Function(n) n)
        ' Two different site files are both named zu1.gif. The first keeps its name, and the
        ' second is saved as zu1.gif(0).gif.
        Assert.Equal({"zu1.gif", "zu1.gif(0).gif"}, images)
        Assert.Equal(File.ReadAllBytes(Path.Combine(Site, "shotoku/01/img/zu1.gif")), File.ReadAllBytes(release & "\Images\zu1.gif"))
        Assert.Equal(File.ReadAllBytes(Path.Combine(Site, "shotoku/02/img/zu1.gif")), File.ReadAllBytes(release & "\Images\zu1.gif(0).gif"))
        Dim xml = File.ReadAllText(release & "\Text\qa.xml")
        ' Splitting on the reference and subtracting one counts its uses: the first zu1.gif is
        ' used twice but stored once.
        Assert.Equal(2, xml.Split({"src=""../Images/zu1.gif"""}, StringSplitOptions.None).Length - 1)
        Assert.Contains("src=""../Images/zu1.gif(0).gif""", xml)
        OnUi(Sub()
                 Main.財産の評価ToolStripMenuItem.PerformClick()
                 Main.強制取得ToolStripMenuItem1.PerformClick()
             End Sub)
        ' hyo1.gif has no name clash, so it keeps its name.
        Assert.True(File.Exists(DataFolderP & "\財産の評価\20190422\Images\hyo1.gif"))
        Assert.Contains("src=""../Images/hyo1.gif""", File.ReadAllText(DataFolderP & "\財産の評価\20190422\Text\qa.xml"))
    End Sub

    ''' <summary>
    ''' The stamps straddle the change of era: 20190430 is still 平成31, while 20190501 is 令和元, whose
    ''' first year is written 元 rather than 1.
    ''' </summary>
    <Theory>
    <InlineData("20181231", "平成30(2018)年12月31日")>
    <InlineData("20190430", "平成31(2019)年04月30日")>
    <InlineData("20190501", "令和元(2019)年05月01日")>
    <InlineData("20230515", "令和5(2023)年05月15日")>
    Public Sub ContentsRoot_NamesTheEra(stamp As String, label As String)
        StartMain()
        ' A one-line contents file is enough because only the root label is checked. The file is
        ' deleted before the assertion runs.
        Dim contents = Path.GetTempFileName()
        File.WriteAllText(contents, "               00000000（所得の区分）収入金額" & vbCrLf)
        OnUi(Sub() Main.MokujiTreeView(contents, stamp, "所得税"))
        File.Delete(contents)
        OnUi(Sub() Assert.Equal("所得税質疑応答事例【" & label & "】", Main.TreeView1.Nodes(0).Text))
    End Sub
End Class
