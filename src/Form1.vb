' Downloads the tax agency's question-and-answer case pages for nine tax categories, keeps each
' download as a dated release under the common application-data folder, and shows a release with a
' table-of-contents tree. Form1_Load prepares folders, master stylesheet files and registry-backed
' stamps, then calls Junkai, which loads each category's index page, reads its last-modified date
' and calls GetData when that date is newer than the stored stamp. GetData saves the index as
' mokuji_.txt, has mokuji1 turn it into mokuji.txt, downloads every linked case page, rewrites its
' HTML and images, writes Text\qa.html and Text\qa.xml and only then saves the stamp. Category
' buttons set the shared SiteAdd, RootAdd, TaxName, Kubun and DF, which the tree, the keyword
' filter, the online view and the forced import read afterwards, so those handlers act on
' whichever category was chosen last. MokujiTreeView builds the tree from mokuji.txt, and its node
' tags are anchors that match the h1 ids GetData writes.
Imports System.IO
Imports System.ComponentModel
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports System.Environment


Public Class Form1

    ''' <summary>
    ''' Japanese category name; it is both the folder name under DataFolderP and the value GetData
    ''' compares to choose category-specific image rewrites, so it must match the folder names
    ''' exactly.
    ''' </summary>
    Public TaxName As String
    ''' <summary>
    ''' Last-modified time of the index page most recently loaded in WebBrowser2, set by Junkai and
    ''' by LastModify.
    ''' </summary>
    Public LMDate As Date
    Public Ver As String
    ''' <summary>
    ''' Every local file is written and read as UTF-8; only downloaded pages are decoded with the
    ''' Shift-JIS encoding below.
    ''' </summary>
    Dim utf8 As Encoding = Encoding.GetEncoding("UTF-8")
    Dim shiftJis As Encoding = Encoding.GetEncoding("Shift-JIS")
    ''' <summary>
    ''' xsl1 and xsl2 are the parts of the filter stylesheet before and after the keyword;
    ''' ToolStripButton4_Click rebuilds all three on each use.
    ''' </summary>
    Dim xsl1 As String
    Dim xsl2 As String
    Dim kw As String
    ''' <summary>
    ''' 1 when a registration value was found at load; 0 makes Form1_Load disable the category
    ''' buttons and skip the update check.
    ''' </summary>
    Public regOK As Byte = 0
    ''' <summary>
    ''' Starts as the whole content of rireki.txt (or a header line on first run) and grows by each
    ''' history line written during the session.
    ''' </summary>
    Public KRireki As String  '最新更新の時だけ使用
    ''' <summary>
    ''' History lines for the current Junkai run; case 0 assigns it and later categories append, and
    ''' it is reset to "" after being written.
    ''' </summary>
    Dim NewData As String
    ''' <summary>
    ''' Set to 1 when any category is imported in a Junkai run; it decides whether the history file
    ''' is appended and the summary message shown.
    ''' </summary>
    Dim Koushin As Byte = 0
    ''' <summary>
    ''' Default stylesheet for qa.xml: it renders only Honbun elements whose text contains '。', maps
    ''' the page markup to HTML, and links ../Styles/stylexml.css, which resolves from a release's
    ''' Text folder to its Styles folder.
    ''' </summary>
    Dim kensaku_xsl As String = "<?xml version=""1.0"" encoding=""UTF-8"" ?>" & _
        "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform"">" & _
        "<xsl:output method=""html"" version=""4.01"" encoding=""UTF-8"" indent=""yes"" />" & _
        "<xsl:template match=""/"">" & _
        "<html>" & _
        "<head>" & _
        "<link rel=""stylesheet"" type=""text/css"" href=""../Styles/stylexml.css"" />" & _
        "<title>国税庁質疑応答事例</title>" & _
        "</head>" & _
        "<body>" & _
        "<xsl:apply-templates select=""Joubun/Jou/Honbun[contains(.,'。')]"" />" & _
        "</body></html>" & _
        "</xsl:template>" & _
        "<xsl:template match=""Honbun""><div><xsl:apply-templates /></div></xsl:template>" & _
        "<xsl:template match=""h1""><h1><b><xsl:apply-templates /></b></h1></xsl:template>" & _
        "<xsl:template match=""h2""><h2><xsl:apply-templates /></h2></xsl:template>" & _
        "<xsl:template match=""p""><p><xsl:apply-templates /></p></xsl:template>" & _
        "<xsl:template match=""pp4""><div class=""para4""><xsl:apply-templates /></div></xsl:template>" & _
        "<xsl:template match=""pp5""><div class=""para5""><xsl:apply-templates /></div></xsl:template>" & _
        "<xsl:template match=""pp6""><div class=""para6""><xsl:apply-templates /></div></xsl:template>" & _
        "<xsl:template match=""pp7""><div class=""para7""><xsl:apply-templates /></div></xsl:template>" & _
        "<xsl:template match=""pp8""><div class=""para8""><xsl:apply-templates /></div></xsl:template>" & _
        "<xsl:template match=""table""><table><xsl:apply-templates /></table></xsl:template>" & _
        "<xsl:template match=""th""><th><xsl:apply-templates /></th></xsl:template>" & _
        "<xsl:template match=""td""><td><xsl:apply-templates /></td></xsl:template>" & _
        "<xsl:template match=""tr""><tr><xsl:apply-templates /></tr></xsl:template>" & _
        "<xsl:template match=""li""><li><xsl:apply-templates /></li></xsl:template>" & _
        "<xsl:template match=""ul""><ul><xsl:apply-templates /></ul></xsl:template>" & _
        "<xsl:template match=""href""><xsl:element name=""a""><xsl:attribute name=""href""><xsl:value-of select=""@url"" /></xsl:attribute><xsl:value-of select=""."" /></xsl:element></xsl:template>" & _
        "<xsl:template match=""img""><span><xsl:element name=""img""><xsl:attribute name=""src""><xsl:value-of select=""@src"" /></xsl:attribute><xsl:attribute name=""border"">0</xsl:attribute><xsl:attribute name=""alt""><xsl:value-of select=""@alt"" /></xsl:attribute></xsl:element></span></xsl:template>" & _
        "</xsl:stylesheet>"
    ''' <summary>
    ''' Master CSS text with tab separators, written once to Master\stylexml.css; GetData copies
    ''' that file into each release's Styles folder.
    ''' </summary>
    Dim stylexml_css As String = "/*ページの基本デザイン用CSS*/h1 {" & vbTab & "font-size:large;" & vbTab & "color:#00C;" & vbTab & "height: 150%;" & vbTab & "line-height: 1.5em;" & _
        vbTab & "border-top-width: thin;" & vbTab & "border-right-width: thin;" & vbTab & "border-bottom-width: thin;" & vbTab & "border-left-width: thin;" & _
        vbTab & "border-top-style: outset;" & vbTab & "border-right-style: inset;" & vbTab & "border-bottom-style: inset;" & vbTab & "border-left-style: outset;" & _
        vbTab & "border-top-color: #03C;" & vbTab & "border-right-color: #03C;" & vbTab & "border-bottom-color: #03C;" & vbTab & "border-left-color: #03C;" & _
        vbTab & "margin-top: 2em;" & vbTab & "text-indent: 0.5em;" & vbTab & "background-color: #FFF; }h2 {" & vbTab & "font-size:medium;}img{" & vbTab & "/*margin-top: 1em;*/}p {" & _
        vbTab & "font-size:small;" & vbTab & "margin-left: 3em;" & vbTab & "text-indent: 1em;" & vbTab & "margin-top: 0em;" & vbTab & "margin-right:2em;" & vbTab & "line-height: 1.5em;}div {" & _
        vbTab & "font-size:small;" & vbTab & "margin-left: 3em;" & vbTab & "text-indent: 1em;" & vbTab & "margin-top: 0em;" & vbTab & "margin-right:2em;" & vbTab & "line-height: 1.5em;}BODY {" & _
        vbTab & "font-size:small;" & vbTab & "font-family:""メイリオ"";" & vbTab & "margin-left:1em;" & vbTab & "background-color: #FFE;}table{" & _
        vbTab & "margin-top/**/:0em;" & vbTab & "margin-bottom/**/:0em;" & vbTab & "text-indent: 2em;}li{" & vbTab & vbTab & "line-height: 1.5em;}.red{" & _
        vbTab & "color: #F00;" & vbTab & "}.noListImg{" & vbTab & "list-style-type: none;" & vbTab & "}.indent2em{" & vbTab & "margin-left: 2em;" & vbTab & "text-indent: 1em;" & vbTab & vbTab & "}"

    ''' <summary>
    ''' Order matters here: registration, folders and master files are set up before any import,
    ''' because GetData copies the master files and writes into the data folder.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' GetSetting reads the per-user VB settings area of the registry. When the nta key is
        ' empty, a value under the chouri key is copied into it so the next start finds it
        ' directly; either source sets regOK to 1.
        regdata = GetSetting("nta", "reg", "pass", "")
        If regdata = "" Then
            chouri = GetSetting("chouri", "reg", "pass", "")
            If chouri <> "" Then
                regdata = "chouri" & chouri
                SaveSetting("nta", "reg", "pass", chouri)
                regOK = 1
            Else
                regOK = 0
            End If
        Else
            regOK = 1
        End If

        ' All data lives under CommonApplicationData\ntaQA; Master holds the master CSS and
        ' stylesheet, temp holds scratch files that each import overwrites.
        DataFolder = GetFolderPath(SpecialFolder.CommonApplicationData)
        DataFolderP = DataFolder & "\ntaQA"
        DataFolderPM = DataFolder & "\ntaQA\Master"
        DataFolderTemp = DataFolderP & "\temp"
        ' Directory.CreateDirectory also creates every missing parent folder and does nothing when
        ' the folder already exists.
        System.IO.Directory.CreateDirectory(DataFolderTemp)
        If System.IO.Directory.Exists(DataFolderP) = False Then
            System.IO.Directory.CreateDirectory(DataFolderP)
            System.IO.Directory.CreateDirectory(DataFolderP & "\所得税")
            System.IO.Directory.CreateDirectory(DataFolderP & "\源泉所得税")
            System.IO.Directory.CreateDirectory(DataFolderP & "\譲渡所得")
            System.IO.Directory.CreateDirectory(DataFolderP & "\相続税・贈与税")
            System.IO.Directory.CreateDirectory(DataFolderP & "\財産の評価")
            System.IO.Directory.CreateDirectory(DataFolderP & "\法人税")
            System.IO.Directory.CreateDirectory(DataFolderP & "\消費税")
            System.IO.Directory.CreateDirectory(DataFolderP & "\印紙税")
            System.IO.Directory.CreateDirectory(DataFolderP & "\法定調書")
        End If
        If System.IO.Directory.Exists(DataFolderPM) = False Then
            System.IO.Directory.CreateDirectory(DataFolderPM)

        End If

        ' rireki.txt is the import history; when absent an empty file is created and KRireki
        ' begins with a header line, otherwise the whole file is loaded.
        If System.IO.File.Exists(DataFolderP & "\rireki.txt") = False Then
            System.IO.File.CreateText(DataFolderP & "\rireki.txt").Close()
            KRireki = "************更新履歴************"
        Else
            Dim sr As New System.IO.StreamReader(DataFolderP & "\rireki.txt", utf8)
            KRireki = sr.ReadToEnd
            sr.Close()


        End If
        ' Master files are written only when absent, so edits made to the Master copies survive
        ' later starts; GetData copies them into each release it builds.
        If System.IO.File.Exists(DataFolderPM & "\kensaku.xsl") = False Then
            Dim sw As New System.IO.StreamWriter(DataFolderPM & "\kensaku.xsl", False, utf8)
            sw.Write(kensaku_xsl)
            sw.Close()
        End If

        If System.IO.File.Exists(DataFolderPM & "\stylexml.css") = False Then
            Dim swc As New System.IO.StreamWriter(DataFolderPM & "\\stylexml.css", False, utf8)
            swc.Write(stylexml_css)
            swc.Close()
        End If


        ' For each category the pass and date keys hold the yyyyMMdd stamp of the last import;
        ' GetData saves both with the same value. The pass values pick the release folder a
        ' category button opens, the D_ values are what Junkai compares.
        Syotoku = GetSetting("nta", "syotoku", "pass", "")
        Gensen = GetSetting("nta", "gensen", "pass", "")
        Jouto = GetSetting("nta", "jouto", "pass", "")
        Souzoku = GetSetting("nta", "souzoku", "pass", "")
        Zaisan = GetSetting("nta", "zaisan", "pass", "")
        Houjin = GetSetting("nta", "houjin", "pass", "")
        Syouhi = GetSetting("nta", "syouhi", "pass", "")
        Inshi = GetSetting("nta", "inshi", "pass", "")
        Houtei = GetSetting("nta", "houtei", "pass", "")
        D_Syotoku = GetSetting("nta", "syotoku", "date", "")
        D_Gensen = GetSetting("nta", "gensen", "date", "")
        D_Jouto = GetSetting("nta", "jouto", "date", "")
        D_Souzoku = GetSetting("nta", "souzoku", "date", "")
        D_Zaisan = GetSetting("nta", "zaisan", "date", "")
        D_Houjin = GetSetting("nta", "houjin", "date", "")
        D_Syouhi = GetSetting("nta", "syouhi", "date", "")
        D_Inshi = GetSetting("nta", "inshi", "date", "")
        D_Houtei = GetSetting("nta", "houtei", "date", "")
        ' base/data becomes "1" after the first full import finishes; empty means this is the
        ' first start.
        datacheck = GetSetting("nta", "base", "data", "")

        ' First start: the user confirms the long download. Answering No returns from Form1_Load
        ' at once, so the registration check below is not reached on that start.
        If datacheck = "" Then
            Dim result As MsgBoxResult = MsgBox("これから質疑応答事例を取り込みます。この作業には高速通信下でも５分ほどかかります。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認")

            If result = MsgBoxResult.No Then
                Exit Sub
            End If
            ' The download runs only if a HEAD request to the tax agency home page succeeds; the
            ' first-run flag is saved only after Junkai returns.
            If IsInternetConnected() Then

                Junkai()
                SaveSetting("nta", "base", "data", "1")
            Else
                MsgBox("インターネットに接続されていないか国税庁のサーバーがダウンしています。更新データのチェックはできません。")
            End If
        ElseIf datacheck = "1" Then
        End If

        ' Without registration the category buttons are disabled and no update check runs; with
        ' registration every start checks all categories again.
        If regOK = 0 Or regOK = 0 Then
            ToolStripDropDownButton1.Enabled = False
            ToolStripButton5.Enabled = False
            ToolStripDropDownButton10.Enabled = False
            ToolStripDropDownButton9.Enabled = False
            ToolStripDropDownButton7.Enabled = False
            ToolStripDropDownButton5.Enabled = False
            ToolStripDropDownButton4.Enabled = False
            ToolStripDropDownButton3.Enabled = False
        Else
            ' On a first start with registration Junkai runs a second time here; the D_ stamps it
            ' updated in memory make this pass only compare dates, so nothing is downloaded again
            ' unless a page changed meanwhile.
            If IsInternetConnected() Then
                Junkai()
            Else
                MsgBox("更新データのチェックができません。" & vbCrLf & "インターネットに接続されていないか国税庁のサーバーがダウンしている可能性があります。")
            End If

        End If

    End Sub
    ''' <summary>
    ''' Checks all nine categories in the order of the index i. For each it sets the shared SiteAdd,
    ''' RootAdd and TaxName, loads the index page in WebBrowser2, turns its last-modified time into
    ''' a yyyyMMdd stamp and calls GetData when that stamp is newer than the stored one. An
    ''' exception in any category ends the loop, so later categories are not checked that time,
    ''' while stamps already saved for earlier ones stay.
    ''' </summary>
    Public Sub Junkai()
        ' The getting form is shown for the whole run; getting.fc(1) is called at the end whether
        ' or not an error occurred.
        getting.Show()
        ToolStripStatusLabel1.Text = "一括取込処理を開始しました。しばらくお待ちください。"
        Try

            ' The first Select chooses the page and names, the second uses the same i for the
            ' stored stamp and the Kubun registry section, so both lists must stay in the same
            ' order.
            For i = 0 To 8


                Select Case i

                    Case 0  '所得税

                        SiteAdd = "https://www.nta.go.jp/law/shitsugi/shotoku/01.htm"
                        RootAdd = "https://www.nta.go.jp"
                        TaxName = "所得税"
                    Case 1

                        SiteAdd = "https://www.nta.go.jp/law/shitsugi/gensen/01.htm"
                        RootAdd = "https://www.nta.go.jp"
                        TaxName = "源泉所得税"
                    Case 2

                        SiteAdd = "https://www.nta.go.jp/law/shitsugi/joto/01.htm"
                        RootAdd = "https://www.nta.go.jp"
                        TaxName = "譲渡所得"
                    Case 3

                        SiteAdd = "https://www.nta.go.jp/law/shitsugi/sozoku/01.htm"
                        RootAdd = "https://www.nta.go.jp"
                        TaxName = "相続税・贈与税"
                    Case 4

                        SiteAdd = "https://www.nta.go.jp/law/shitsugi/hyoka/01.htm"
                        RootAdd = "https://www.nta.go.jp"
                        TaxName = "財産の評価"
                    Case 5

                        SiteAdd = "https://www.nta.go.jp/law/shitsugi/hojin/01.htm"
                        RootAdd = "https://www.nta.go.jp"
                        TaxName = "法人税"
                    Case 6

                        SiteAdd = "https://www.nta.go.jp/law/shitsugi/shohi/01.htm"
                        RootAdd = "https://www.nta.go.jp"
                        TaxName = "消費税"
                    Case 7

                        SiteAdd = "https://www.nta.go.jp/law/shitsugi/inshi/01.htm"
                        RootAdd = "https://www.nta.go.jp"
                        TaxName = "印紙税"
                    Case 8

                        SiteAdd = "https://www.nta.go.jp/law/shitsugi/hotei/01.htm"
                        RootAdd = "https://www.nta.go.jp"
                        TaxName = "法定調書"

                End Select

                ' The wait loop pumps messages with Application.DoEvents until the document is
                ' complete, so other handlers on this form can run during the wait.
                WebBrowser2.Navigate(SiteAdd)

                Do While WebBrowser2.ReadyState <> WebBrowserReadyState.Complete
                    Application.DoEvents()
                Loop

                ' lastModified is the document's last-modified string from MSHTML; assigning it to
                ' a Date converts it with the current culture.
                Dim objHtmlDocument2 As mshtml.IHTMLDocument2 = WebBrowser2.Document.DomDocument
                LMDate = objHtmlDocument2.lastModified
                Dim DF As String
                ' This local DF shadows the shared DF; GetData computes the shared one again
                ' through LastModify. yyyyMMdd keeps year, month and day in falling significance,
                ' so a later date always gives a larger number under Val.
                DF = LMDate.ToString("yyyyMMdd")
                Select Case i
                    Case 0  '所得税

                        ToolStripStatusLabel1.Text = "所得税の処理中"
                        ' Stamps are compared as numbers, and Val("") is 0, so a category that was
                        ' never imported always fetches. Every index compares its own stored date
                        ' in the same way.
                        If Val(D_Syotoku) < Val(DF) Then
                            ' Kubun names the registry section GetData saves this category's stamp
                            ' under.
                            Kubun = "syotoku"

                            ' GetData(1) imports without showing the release; it loads the same
                            ' index page once more through LastModify to get the stamp it saves.
                            GetData(1)
                            ' Updating the in-memory stamp stops a later Junkai in the same
                            ' session from importing this release again.
                            D_Syotoku = DF
                            If Koushin = 0 Then
                                Koushin = 1
                            End If
                            ' Assigning rather than appending makes the first category start a new
                            ' summary for this run.
                            NewData = TaxName & " の " & DF & " データを取り込みました。(" & Now.ToString("yyyy年MM月dd日") & ")" & vbCrLf
                        End If

                        ToolStripStatusLabel1.Text = "所得税の処理終了"

                    Case 1  '源泉所得税

                        ToolStripStatusLabel1.Text = "源泉所得税の処理中"
                        If Val(D_Gensen) < Val(DF) Then
                            Kubun = "gensen"

                            GetData(1)
                            D_Gensen = DF
                            If Koushin = 0 Then
                                Koushin = 1
                            End If
                            NewData = NewData & TaxName & " の " & DF & " データを取り込みました。(" & Now.ToString("yyyy年MM月dd日") & ")" & vbCrLf
                        End If

                        ToolStripStatusLabel1.Text = "源泉所得税の処理終了"

                    Case 2  '譲渡所得

                        ToolStripStatusLabel1.Text = "譲渡所得の処理中"
                        If Val(D_Jouto) < Val(DF) Then
                            Kubun = "jouto"

                            GetData(1)
                            D_Jouto = DF
                            If Koushin = 0 Then
                                Koushin = 1
                            End If
                            NewData = NewData & TaxName & " の " & DF & " データを取り込みました。(" & Now.ToString("yyyy年MM月dd日") & ")" & vbCrLf
                        End If

                        ToolStripStatusLabel1.Text = "譲渡所得の処理終了"

                    Case 3  '相続税・贈与税

                        ToolStripStatusLabel1.Text = "相続税・贈与税の処理中"
                        If Val(D_Souzoku) < Val(DF) Then
                            Kubun = "souzoku"

                            GetData(1)
                            D_Souzoku = DF
                            If Koushin = 0 Then
                                Koushin = 1
                            End If
                            NewData = NewData & TaxName & " の " & DF & " データを取り込みました。(" & Now.ToString("yyyy年MM月dd日") & ")" & vbCrLf
                        End If

                        ToolStripStatusLabel1.Text = "相続税・贈与税の処理終了"

                    Case 4  '財産の評価

                        ToolStripStatusLabel1.Text = "財産の評価の処理中"
                        If Val(D_Zaisan) < Val(DF) Then
                            Kubun = "zaisan"

                            GetData(1)
                            D_Zaisan = DF
                            If Koushin = 0 Then
                                Koushin = 1
                            End If
                            NewData = NewData & TaxName & " の " & DF & " データを取り込みました。(" & Now.ToString("yyyy年MM月dd日") & ")" & vbCrLf
                        End If

                        ToolStripStatusLabel1.Text = "財産の評価の処理終了"

                    Case 5  '法人税

                        ToolStripStatusLabel1.Text = "法人税の処理中"
                        If Val(D_Houjin) < Val(DF) Then
                            Kubun = "houjin"

                            GetData(1)
                            D_Houjin = DF
                            If Koushin = 0 Then
                                Koushin = 1
                            End If
                            NewData = NewData & TaxName & " の " & DF & " データを取り込みました。(" & Now.ToString("yyyy年MM月dd日") & ")" & vbCrLf
                        End If

                        ToolStripStatusLabel1.Text = "法人税の処理終了"

                    Case 6  '消費税

                        ToolStripStatusLabel1.Text = "消費税の処理中"
                        If Val(D_Syouhi) < Val(DF) Then
                            Kubun = "syouhi"

                            GetData(1)
                            D_Syouhi = DF
                            If Koushin = 0 Then
                                Koushin = 1
                            End If
                            NewData = NewData & TaxName & " の " & DF & " データを取り込みました。(" & Now.ToString("yyyy年MM月dd日") & ")" & vbCrLf
                        End If

                        ToolStripStatusLabel1.Text = "消費税の処理終了"

                    Case 7  '印紙税

                        ToolStripStatusLabel1.Text = "印紙税の処理中"
                        If Val(D_Inshi) < Val(DF) Then
                            Kubun = "inshi"

                            GetData(1)
                            D_Inshi = DF
                            If Koushin = 0 Then
                                Koushin = 1
                            End If
                            NewData = NewData & TaxName & " の " & DF & " データを取り込みました。(" & Now.ToString("yyyy年MM月dd日") & ")" & vbCrLf
                        End If

                        ToolStripStatusLabel1.Text = "印紙税の処理終了"

                    Case 8  '法定調書

                        ToolStripStatusLabel1.Text = "法定調書の処理中"
                        If Val(D_Houtei) < Val(DF) Then
                            Kubun = "houtei"

                            GetData(1)
                            D_Houtei = DF
                            If Koushin = 0 Then
                                Koushin = 1
                            End If
                            NewData = NewData & TaxName & " の " & DF & " データを取り込みました。(" & Now.ToString("yyyy年MM月dd日") & ")" & vbCrLf
                        End If

                        ToolStripStatusLabel1.Text = "法定調書の処理終了"

                End Select

            Next
            ' The pass values are read back from the registry because GetData saved new stamps
            ' there, so category buttons now open the new releases.
            ToolStripStatusLabel1.Text = "一括取込処理が終了しました。"
            Syotoku = GetSetting("nta", "syotoku", "pass", "")
            Gensen = GetSetting("nta", "gensen", "pass", "")
            Jouto = GetSetting("nta", "jouto", "pass", "")
            Souzoku = GetSetting("nta", "souzoku", "pass", "")
            Zaisan = GetSetting("nta", "zaisan", "pass", "")
            Houjin = GetSetting("nta", "houjin", "pass", "")
            Syouhi = GetSetting("nta", "syouhi", "pass", "")
            Inshi = GetSetting("nta", "inshi", "pass", "")
            Houtei = GetSetting("nta", "houtei", "pass", "")
            ' rireki.txt is opened for appending; KRireki, Koushin and NewData are updated only
            ' after the summary has been written and shown.
            If Koushin = 1 Then
                Dim ss As New System.IO.StreamWriter(DataFolderP & "\rireki.txt", True, utf8)

                Try

                    ss.Write(NewData)
                    MsgBox(NewData, vbInformation, "更新データを入手しました。")
                    KRireki = KRireki & NewData
                    Koushin = 0
                    NewData = ""
                Catch ex As Exception

                Finally
                    ss.Close()
                End Try

            End If

        Catch ex As Exception
            ' A second message box shows the full exception text including the stack trace.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラーが発生しました。")
            MsgBox(ex.ToString)

        End Try

        ' Clearing SiteAdd, TaxName and Kubun leaves no category chosen, so ToolStripButton5 and
        ' the keyword filter do nothing until a category button is used.
        getting.fc(1)
        SiteAdd = ""
        TaxName = ""
        Kubun = ""
    End Sub
    ''' <summary>
    ''' Builds the tree from a mokuji.txt file written by mokuji1. Each line is fixed-width:
    ''' characters 0 to 14 the page id padded to 15, 15 to 18 the section index, 19 to 22 the item
    ''' counter, and the title from 23 on. Counter 0 makes a section node under the root; any other
    ''' counter adds an item under section p whose Tag is the anchor for qa.html. lm is the yyyyMMdd
    ''' stamp shown in the root's heading.
    ''' </summary>
    Public Sub MokujiTreeView(address As String, lm As String, tn As String)

        ' The expand and collapse buttons are enabled only once a tree has been loaded.
        TreeView1.Nodes.Clear()
        ToolStripButton13.Enabled = True
        ToolStripButton14.Enabled = True

        ' TaxName is set here so later tree selections and the keyword filter use this category's
        ' folder.
        TaxName = tn

        'StreamReaderオブジェクトを作成する


        Dim w As String
        Dim s As System.IO.StreamReader
        ' Opening the file is outside the Try below, so a missing mokuji.txt throws to the caller;
        ' the category handlers swallow it, leaving the tree empty.
        s = New System.IO.StreamReader(address, utf8)

        Dim id As String
        Dim p As Integer
        Dim c As Integer
        Dim name As String

        Dim nengou As String
        Dim month As String
        Dim day As String
        ' lm is split as year (0 to 3), month (4 to 5) and day (6 to 7).
        month = lm.Substring(4, 2)
        day = lm.Substring(6, 2)
        nengou = lm.Substring(0, 4)
        ' Converts the year to the Japanese era: before 2019 it is Heisei year-2000+12, so 2018
        ' gives Heisei 30; 2019 before May is Heisei 31.
        If Val(nengou) < 2019 Then
            nengou = "平成" & Val(nengou) - 2000 + 12 & "(" & nengou & ")年"

        ElseIf Val(nengou) = 2019 And Val(month) < 5 Then
            nengou = "平成" & Val(nengou) - 2000 + 12 & "(" & nengou & ")年"
        ElseIf Val(nengou) < 2018 Then
            nengou = "平成" & Val(nengou) - 2000 + 12 & "(" & nengou & ")年"
        ElseIf Val(nengou) = 2019 And Val(month) >= 5 Then
            nengou = "令和元(" & nengou & ")年"
        Else
            nengou = "令和" & Val(nengou) - 2018 & "(" & nengou & ")年"

        End If


        Try

            ' Root node: category name, then the era year, month and day of the release.
            TreeView1.Nodes.Add(TaxName & "質疑応答事例【" & nengou & month & "月" & day & "日】")

            'すべて読み取るまで繰り返す
            Do While s.EndOfStream = False

                ' Any exception while parsing a line ends the whole read, keeping the nodes added
                ' up to that line.
                w = s.ReadLine()
                name = w.Substring(23)
                If w = "" Or w = vbNullString Then

                Else

                    ' Lines containing law-bunshokaito are left out of the tree.
                    If w.Contains("law-bunshokaito") Then
                        Continue Do
                    End If
                    ' The id matches the h1 id GetData writes: a line starting with "01-01.htm"
                    ' gives "#★01-01★", and qa.html holds h1 id="★01-01★" for that page.
                    id = "#★" & Trim(w.Substring(0, 15).Replace(".htm", "")) & "★"
                    ' p and c are read as Integer from the four-digit text fields, so "0003"
                    ' becomes 3.
                    p = w.Substring(15, 4)
                    c = w.Substring(19, 4)
                    name = w.Substring(23)

                    ' Sections are added in file order, so section p is the p-th child of the
                    ' root, matching the section index mokuji1 wrote.
                    If c = 0 Then
                        '親ノードの追加
                        TreeView1.Nodes(0).Nodes.Add(name)
                    Else
                        '子ノードを親の下に追加する
                        TreeView1.Nodes(0).Nodes(p).Nodes.Add(name).Tag = id
                    End If
                End If
            Loop

        Catch ex As Exception
            '例外が発生した時の処理

        Finally
            '閉じる
            s.Close()
        End Try

        ' Only the root is expanded, showing the section titles.
        TreeView1.Nodes(0).Expand()


    End Sub
    ''' <summary>
    ''' Imports the category described by the shared SiteAdd, RootAdd, TaxName and Kubun into a
    ''' release folder DataFolderP\TaxName\stamp, where the stamp comes from the index page's
    ''' last-modified date. Importing the same stamp twice overwrites that folder's files. t = 0
    ''' also shows the release and its tree; Junkai and the forced import pass 1. The stamp is saved
    ''' only after qa.html and qa.xml are written, so a failure leaves the old stamp and Junkai
    ''' tries again next time.
    ''' </summary>
    Public Sub GetData(t As Byte)
        System.IO.Directory.CreateDirectory(DataFolderTemp)
        ' This sets the shared DF, which the tree selection and keyword filter later use as the
        ' current release.
        DF = LastModify(SiteAdd)
        DataFolderPT = DataFolderP & "\" & TaxName

        RecFolder = DataFolderPT & "\" & DF
        System.IO.Directory.CreateDirectory(RecFolder)
        System.IO.Directory.CreateDirectory(RecFolder & "\Images")
        System.IO.Directory.CreateDirectory(RecFolder & "\Styles")
        System.IO.Directory.CreateDirectory(RecFolder & "\Text")

        ' Copies overwrite, so every release gets the current master CSS and stylesheet; the Text
        ' copy of kensaku.xsl is the one qa.xml names and the one the keyword filter overwrites.
        System.IO.File.Copy(DataFolderPM & "\kensaku.xsl", RecFolder & "\Text\kensaku.xsl", True)
        System.IO.File.Copy(DataFolderPM & "\stylexml.css", RecFolder & "\Styles\stylexml.css", True)


        ' One WebClient serves the index and every case page; images use their own client.
        Dim Client As New WebClient
        Dim SB As New StringBuilder
        Dim SC As New StringBuilder
        Dim sr As Stream
        ' The index is decoded as Shift-JIS and saved as UTF-8 in mokuji_.txt, which both the link
        ' scan below and mokuji1 read.
        sr = Client.OpenRead(SiteAdd)

        Dim s As StreamReader
        s = New StreamReader(sr, shiftJis)
        Dim w As String

        w = s.ReadToEnd
        Dim srt As New StreamWriter(RecFolder & "\mokuji_.txt", False, utf8)
        srt.Write(w)
        srt.Close()
        s.Close()
        sr.Close()



        Dim ss As StreamReader
        ' kugiri is the scan state: 0 before a line with "InstanceBeginEditable name", 1 inside, 2
        ' after "InstanceEndEditable --></div>". Only state-1 lines are scanned; GoTo Line2 acts
        ' as Continue Do, and reading goes on to the end of the file even in state 2.
        Dim kugiri As Integer = 0
        ss = New StreamReader(RecFolder & "\mokuji_.txt", utf8)

        Do While ss.EndOfStream = False

            w = ss.ReadLine()
            If kugiri = 0 Then
                If w.Contains("InstanceBeginEditable name") Then
                    kugiri = 1
                    Continue Do
                End If
                Continue Do
            End If

            If kugiri = 2 Then

                GoTo Line2

            ElseIf kugiri = 1 Then

                If w = vbNullString Then

                Else
                    If w.Contains("InstanceEndEditable --></div>") Then
                        kugiri = 2
                        GoTo Line2
                    End If

                    ' Lines starting with an HTML comment are skipped. Only the first match on a
                    ' line is used, and the lazy pattern stops at the first "htm":
                    ' href="/law/shitsugi/shotoku/01/01.htm" gives that path, to which RootAdd is
                    ' prefixed.
                    If Regex.IsMatch(w, "/law/shitsugi/") Then
                        If Regex.IsMatch(w, "^<!--") Then
                        Else
                            Dim hn As String = Regex.Matches(w, "/law/shitsugi/.+?.htm")(0).ToString
                            SB.AppendLine(RootAdd & hn)
                        End If

                    End If

                End If

            End If
Line2:

        Loop


        ss.Close()

        ' list.txt holds one absolute case-page URL per line, in index order.
        Dim s2 As New StreamWriter(DataFolderTemp & "\list.txt", False, utf8)
        s2.Write(SB.ToString)
        s2.Close()

        ' mokuji1 reads mokuji_.txt from RecFolder, so it must run after both are set above.
        mokuji1()

        Dim s4 As New StreamReader(DataFolderTemp & "\list.txt", utf8)
        ' A download or write error is thrown on to the caller, so nothing is merged and the stamp
        ' is not saved.
        Try

            ' Each URL is downloaded and its category prefix cut off; the branches are tried in
            ' order and the first category word found in the URL wins.
            Do While s4.EndOfStream = False

                Dim ss4 As String
                ss4 = s4.ReadLine()
                Dim sr5 As Stream
                sr5 = Client.OpenRead(ss4)

                Dim s5 As StreamReader
                s5 = New StreamReader(sr5, shiftJis)
                Dim filename As String
                filename = ss4
                If filename.Contains("shotoku") Then
                    filename = Regex.Replace(filename, "^.+shotoku/", "")
                ElseIf filename.Contains("gensen") Then
                    filename = Regex.Replace(filename, "^.+gensen/", "")
                ElseIf filename.Contains("joto") Then
                    filename = Regex.Replace(filename, "^.+joto/", "")
                ElseIf filename.Contains("sozoku") Then
                    filename = Regex.Replace(filename, "^.+sozoku/", "")
                ElseIf filename.Contains("hyoka") Then
                    filename = Regex.Replace(filename, "^.+hyoka/", "")
                ElseIf filename.Contains("hojin") Then
                    filename = Regex.Replace(filename, "^.+hojin/", "")
                ElseIf filename.Contains("shohi") Then
                    filename = Regex.Replace(filename, "^.+shohi/", "")
                ElseIf filename.Contains("inshi") Then
                    filename = Regex.Replace(filename, "^.+inshi/", "")
                ElseIf filename.Contains("sake") Then
                    filename = Regex.Replace(filename, "^.+sake/", "")
                ElseIf filename.Contains("hotei") Then
                    filename = Regex.Replace(filename, "^.+hotei/", "")
                End If

                ' Flattening the path gives one file name per page: ".../shotoku/01/01.htm"
                ' becomes "01/01.htm", then "01-01.htm".
                filename = filename.Replace("/", "-")

                SC.AppendLine(filename)

                ' Pages are stored in temp under the flattened name; files left from earlier
                ' imports are overwritten when names match. SC keeps the names in download order
                ' for list2.txt.
                Dim ss5 As New StreamWriter(DataFolderTemp & "\" & filename, False, utf8)
                ss5.Write(s5.ReadToEnd)
                ss5.Close()
                s5.Close()

            Loop

        Catch ex As Exception
            '例外が発生した時の処理
            Throw
        Finally
            '閉じる
            s4.Close()
        End Try
        Dim s6 As New StreamWriter(DataFolderTemp & "\list2.txt", False, utf8)
        s6.Write(SC.ToString)
        s6.Close()

        ' Second pass: S8 collects the HTML release and S9 the XML release, which names
        ' kensaku.xsl in its processing instruction and has Joubun as root, so that stylesheet's
        ' select paths apply.
        Dim s7 As New StreamReader(DataFolderTemp & "\list2.txt", utf8)
        Dim S8 As New StringBuilder
        S8.AppendLine("<!DOCTYPE HTML><html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""><title></title><link href=""../Styles/stylexml.css"" rel=""stylesheet"" type=""text/css""></head><body>")
        Dim S9 As New StringBuilder
        S9.AppendLine("<?xml version=""1.0"" encoding=""UTF-8"" ?><?xml-stylesheet type=""text/xsl"" href=""kensaku.xsl"" ?><Joubun>")
        ' n marks the first page; the first page opens Jou and Honbun, each later page closes the
        ' previous pair first, and the last pair is closed after the loop.
        Dim n As Byte = 0


        Do While s7.EndOfStream = False

            Dim filename As String
            filename = s7.ReadLine()
            ' The list2.txt lines no longer contain RootAdd, so nu is the flattened name and id2
            ' drops the extension: "01-01.htm" gives "01-01".
            Dim nu As String = filename.Replace(RootAdd, "")
            nu = Replace(nu, "/", "-")
            Dim id2 As String
            id2 = Regex.Replace(nu, ".htm", "", RegexOptions.IgnoreCase)
            nu = DataFolderTemp & "\" & nu
            Dim s3 As StreamReader
            s3 = New StreamReader(nu, utf8)
            Dim ss3 As String

            Dim tbn As String

            If n = 0 Then
                n = 1
                S9.AppendLine("<Jou><Honbun>")
            Else
                S9.AppendLine("</Honbun></Jou><Jou><Honbun>")

            End If

            ' Copying starts at the first line containing <h1>. A line beginning "<!--
            ' InstanceEndEditable -->" ends the page; a line holding that marker elsewhere is
            ' still copied but stops copying until the next <h1>.
            Dim kaishi As Byte = 0
            Do While s3.EndOfStream = False

                ss3 = s3.ReadLine()
                If Regex.IsMatch(ss3, "<h1>", RegexOptions.IgnoreCase) Then
                    kaishi = 1
                End If
                If kaishi = 1 Then


                    If Regex.IsMatch(ss3, "InstanceEndEditable", RegexOptions.IgnoreCase) Then
                        If Regex.IsMatch(ss3, "^<!-- InstanceEndEditable -->") Then
                            Exit Do
                        Else
                            kaishi = 0
                        End If
                    End If

                    ' After these replacements the copied lines hold no ASCII parentheses, &nbsp;
                    ' is gone, and &emsp; becomes a full-width space.
                    ss3 = Regex.Replace(ss3, "\(", "（", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "\)", "）", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "&nbsp;", "", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "&emsp;", "　", RegexOptions.IgnoreCase)
                    ' Paragraph tags with an indent attribute, and any paragraph tag followed by
                    ' up to 30 ASCII or full-width spaces, become a bare <p>.
                    ss3 = Regex.Replace(ss3, "<p.+indent.+?>", "<p>", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "<p.*?>( |　){1,30}", "<p>", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "&times;", "×", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "&middot;", "・", RegexOptions.IgnoreCase)

                    ' With IgnoreCase this pattern also matches &hellip;.
                    ss3 = Regex.Replace(ss3, "&HELlip;", "・・・", RegexOptions.IgnoreCase)
                    ' Trimming before the image patterns lets lines that began with spaces match
                    ' the same way.
                    ss3 = ss3.Trim()
                    ' Number images 01.gif to 10.gif become the circled digits ① to ⑩; the
                    ' patterns run in this order on the same line.
                    ss3 = Regex.Replace(ss3, "<img [^>]+/01.gif.+?>", "①", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "<img [^>]+/02.gif.+?>", "②", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "<img [^>]+/03.gif.+?>", "③", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "<img [^>]+/04.gif.+?>", "④", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "<img [^>]+/05.gif.+?>", "⑤", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "<img [^>]+/06.gif.+?>", "⑥", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "<img [^>]+/07.gif.+?>", "⑦", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "<img [^>]+/08.gif.+?>", "⑧", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "<img [^>]+/09.gif.+?>", "⑨", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "<img [^>]+/10.gif.+?>", "⑩", RegexOptions.IgnoreCase)
                    ' Images whose alt text starts with てん, トン or 平方メートル are replaced by the
                    ' matching character, so the text reads without the image.
                    ss3 = Regex.Replace(ss3, "<img[^>]+alt=""てん.+?>", "填", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "<img[^>]+alt=""トン.+?>", "t", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "<img[^>]+alt=""平方メートル.+?>", "㎡", RegexOptions.IgnoreCase)
                    ' Site-relative links become absolute on the agency host, since the release is
                    ' opened from a local file.
                    ss3 = ss3.Replace("/law/shitsugi/", "https://www.nta.go.jp/law/shitsugi/")
                    ss3 = ss3.Replace("/taxes/tetsuzuki/shinsei/", "https://www.nta.go.jp/taxes/tetsuzuki/shinsei/")
                    ss3 = ss3.Replace("../Images/", "https://www.nta.go.jp/Images/")
                    'shotouk/joto-sanrin/010625
                    ss3 = Regex.Replace(ss3, "src=""/shared/images/decimal/", "src=""https://www.nta.go.jp/shared/images/decimal/", RegexOptions.IgnoreCase)
                    ' These rewrites cover image paths relative to the case page's own folder;
                    ' they must run before the image download below, which handles only src values
                    ' starting with http.
                    ss3 = Regex.Replace(ss3, "src=""../../../../../", "src=""https://www.nta.go.jp/", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "src=""../../../joho-zeikaishaku/shotoku/joto-sanrin/010625/img/", "src=""https://www.nta.go.jp/shiraberu/zeiho-kaishaku/joho-zeikaishaku/shotoku/joto-sanrin/010625/img/", RegexOptions.IgnoreCase)

                    ' This makes the no_img icon path five levels relative; for 財産の評価 the rule
                    ' below then turns that form into an absolute address, so the order of these
                    ' two matters.
                    ss3 = Regex.Replace(ss3, "src=""/category/icon_img/no_img/", "src=""../../../../../category/icon_img/no_img/", RegexOptions.IgnoreCase)
                    ' Category-specific image folders, chosen by TaxName.
                    If TaxName = "消費税" Then
                        ss3 = Regex.Replace(ss3, "src=""../img/", "src=""https://www.nta.go.jp/shiraberu/zeiho-kaishaku/shitsugi/shohi/img/", RegexOptions.IgnoreCase)
                        ss3 = Regex.Replace(ss3, "src=""../09/img/", "src=""https://www.nta.go.jp/shiraberu/zeiho-kaishaku/shitsugi/shohi/09/img/", RegexOptions.IgnoreCase)
                    End If
                    If TaxName = "法定調書" Then
                        ss3 = Regex.Replace(ss3, "src=""/law/shitsugi/hotei/img/", "src=""https://http://www.nta.go.jp/law/shitsugi/hotei/img/", RegexOptions.IgnoreCase)
                        ss3 = Regex.Replace(ss3, "src=""../Images/", "src=""https://www.nta.go.jp/law/shitsugi/hotei/", RegexOptions.IgnoreCase)
                    End If
                    If TaxName = "財産の評価" Then
                        ss3 = Regex.Replace(ss3, "src=""../../../../../category/icon_img/no_img/", "src=""https://www.nta.go.jp/category/icon_img/no_img/", RegexOptions.IgnoreCase)
                        ss3 = Regex.Replace(ss3, "src=""../img/", "src=""https://www.nta.go.jp/law/shitsugi/hotei/img/", RegexOptions.IgnoreCase)
                    End If

                    Dim urlhead As String
                    ' urlhead is the index page's folder plus the page's own folder: SiteAdd
                    ' ".../law/shitsugi/shotoku/01.htm" gives ".../law/shitsugi/shotoku/", and
                    ' filename "01-01.htm" turned back into "01/01.htm" gives "01/", so a relative
                    ' src="img..." resolves under ".../shotoku/01/".
                    urlhead = Regex.Match(SiteAdd, "http.+/").ToString & Regex.Match(filename.Replace("-", "/"), ".+/").ToString

                    ss3 = Regex.Replace(ss3, "src=""images", "src=""" & urlhead & "images", RegexOptions.IgnoreCase)
                    ss3 = Regex.Replace(ss3, "src=""img", "src=""" & urlhead & "img", RegexOptions.IgnoreCase)

                    ' Only the last assignment decides tbn; for names such as "01-01" none of
                    ' these patterns occurs, so tbn equals id2.
                    tbn = Replace(id2, "-law-shitsugi-shotoku-", "")
                    tbn = Replace(id2, "-law-shitsugi-gensen-", "")
                    tbn = Replace(id2, "-law-shitsugi-joto-", "")
                    tbn = Replace(id2, "-law-shitsugi-sozoku-", "")
                    tbn = Replace(id2, "-law-shitsugi-hyoka-", "")
                    tbn = Replace(id2, "-law-shitsugi-hojin-", "")
                    tbn = Replace(id2, "-law-shitsugi-shohi-", "")
                    tbn = Replace(id2, "-law-shitsugi-inshi-", "")
                    tbn = Replace(id2, "-law-shitsugi-hotei-", "")
                    ' Every <h1> on the line gets the id ★tbn★, which the tree tags target.
                    ss3 = Regex.Replace(ss3, "<h1>", "<h1 id=""★" & tbn & "★"">", RegexOptions.IgnoreCase)

                    ' Each src value is fetched into RecFolder\Images and the line is pointed at
                    ' the local copy; the relative path ../Images/ resolves from the Text folder.
                    If Regex.IsMatch(ss3, "src=", RegexOptions.IgnoreCase) Then
                        Dim cc2 As Byte
                        Dim ms As MatchCollection
                        ' cc2 is a Byte, so a line with more than 255 src= attributes
                        ' raises OverflowException.
                        cc2 = Regex.Matches(ss3, "src=", RegexOptions.IgnoreCase).Count
                        ms = Regex.Matches(ss3, "src="".+?""", RegexOptions.IgnoreCase)

                        For ct = 0 To ms.Count - 1

                            Dim img As String
                            ' img is the quoted src value, with two host duplications collapsed so
                            ' the download address is usable.
                            img = Regex.Match(ms(ct).ToString, """.+?""").ToString.Replace("""", "")
                            img = img.Replace("https://http://", "http://")
                            img = img.Replace("https://www.nta.go.jphttp://www.nta.go.jp", "https://www.nta.go.jp")

                            Dim imgName As String

                            Dim ext As String
                            Dim saveDirectory As String = RecFolder & "\Images\"

                            ' imgName is the last path segment of the first absolute URL in the
                            ' match; a src not starting with http yields "", and such an image is
                            ' skipped, keeping its remote or relative path.
                            imgName = Regex.Match(ms(ct).ToString, "http.+?""").ToString.Replace("""", "")
                            imgName = Regex.Replace(imgName, "http.+/", "")

                            ' ext is everything after the last dot of the file name: "fig.gif"
                            ' gives "gif".
                            ext = Regex.Replace(imgName, "^.+\.", "")

                            Dim client3 As New WebClient

                            If imgName = "" Then
                                Continue For
                            End If
                            ' A new name is downloaded; a failed download shows its message, and
                            ' the line still points at the local path.
                            If Not System.IO.File.Exists(saveDirectory & imgName) Then


                                Try
                                    client3.DownloadFile(img, saveDirectory & imgName)
                                Catch ex As Exception
                                    '例外が発生した時の処理
                                    MsgBox(Err.Description)
                                End Try

                                ' The image address is used as a regular-expression pattern when
                                ' it is replaced.
                                ss3 = Regex.Replace(ss3, img, "../Images/" & imgName)

                            Else

                                ' An existing name is downloaded to temp.ext and compared by byte
                                ' length only; equal lengths count as the same image and the
                                ' temporary file is deleted.
                                client3.DownloadFile(img, saveDirectory & "temp." & ext)
                                Dim cImg As New System.IO.FileInfo(saveDirectory & imgName)
                                Dim tImg As New System.IO.FileInfo(saveDirectory & "temp." & ext)


                                If cImg.Length = tImg.Length Then

                                    System.IO.File.Delete(saveDirectory & "temp." & ext)
                                    ss3 = Regex.Replace(ss3, img, "../Images/" & imgName)

                                Else

                                    ' Different lengths keep both files: if "fig.gif" exists and
                                    ' "fig.gif(0).gif" does not, the new one is renamed to
                                    ' "fig.gif(0).gif". ct2 is a Byte, so more than 255 variants
                                    ' of one name overflow.
                                    Dim ct2 As Byte = 0

                                    Do While System.IO.File.Exists(saveDirectory & imgName & "(" & ct2 & ")" & "." & ext)
                                        ct2 = ct2 + 1
                                    Loop
                                    My.Computer.FileSystem.RenameFile(saveDirectory & "temp." & ext, imgName & "(" & ct2 & ")" & "." & ext)
                                    ss3 = Regex.Replace(ss3, img, "../Images/" & imgName & "(" & ct2 & ")" & "." & ext)

                                End If

                            End If


                        Next
                    End If

                    ' Each <br> is followed by a full-width space; the line then goes into both
                    ' releases unchanged.
                    ss3 = ss3.Replace("<br>", "<br>　")
                    S8.AppendLine(ss3)
                    S9.AppendLine(ss3)

                End If

            Loop

            s3.Close()

        Loop

        s7.Close()
        S8.AppendLine("</body></html>")
        S9.AppendLine("</Honbun></Jou></Joubun>")
        ' AppendLine with no argument adds a final line break and returns the builder, which Write
        ' turns into its text.
        Dim s10 As New StreamWriter(RecFolder & "\Text\qa.html", False, utf8)
        s10.Write(S8.AppendLine)
        s10.Close()
        Dim s11 As New StreamWriter(RecFolder & "\Text\qa.xml", False, utf8)
        s11.Write(S9.AppendLine)
        s11.Close()

        ' The pass and date keys get the same stamp: pass picks the folder category buttons open,
        ' date is what Junkai compares.
        SaveSetting("nta", Kubun, "pass", DF)
        SaveSetting("nta", Kubun, "date", DF)
        ' t = 0 shows the new release and rebuilds the tree from the mokuji.txt mokuji1 wrote.
        If t = 0 Then
            WebBrowser1.Navigate(RecFolder & "\Text\qa.html")

            MokujiTreeView(RecFolder & "\mokuji.txt", DF, TaxName)

        End If

    End Sub
    ''' <summary>
    ''' Turns RecFolder\mokuji_.txt into RecFolder\mokuji.txt in the fixed-width form MokujiTreeView
    ''' reads. Between the same markers GetData uses, lines with a.id= or p id=, and centered
    ''' paragraphs, become sections: 15 spaces, the section number padded to four digits, then
    ''' "0000", then the title. Paragraph lines with a link become items: the flattened link padded
    ''' to 15, the current section number, a four-digit counter restarting at 1 per section, and the
    ''' title.
    ''' </summary>
    Private Sub mokuji1()

        Dim s As StreamReader

        ' mkji is 1 while inside the marked index block; GoTo Line1 skips the rest of the loop
        ' body.
        Dim mkji As Byte = 0

        Dim sb As New StringBuilder

        Dim sk1 As String = ""
        Dim sk1c As String = ""
        Dim skcount As Integer = 0

        Dim kcount As Integer = 1

        Dim mkjid As String = ""
        Dim mkjisyurui As String = ""

        Dim mkji1 As String = ""
        Dim mkji2 As String = ""

        Dim sw As StreamWriter

        s = New StreamReader(RecFolder & "\mokuji_.txt", utf8)
        Do While s.EndOfStream = False

            Dim w As String

            w = s.ReadLine()

            ' Branch order decides the line kind: the end marker first, then linked paragraphs,
            ' then headings, then centered paragraphs.
            If mkji = 1 Then

                If Regex.IsMatch(w, "InstanceEndEditable --></div>", RegexOptions.IgnoreCase) Then
                    mkji = 0
                    GoTo Line1

                ElseIf w.Contains("htm") And Regex.IsMatch(w, "^<p>", RegexOptions.IgnoreCase) Then

                    ' Removing the category folder from the link leaves "01/01.htm", which becomes
                    ' the page id "01-01.htm".
                    w = Regex.Replace(w, "/law/shitsugi/shotoku/", "", RegexOptions.IgnoreCase)
                    w = Regex.Replace(w, "/law/shitsugi/gensen/", "", RegexOptions.IgnoreCase)
                    w = Regex.Replace(w, "/law/shitsugi/joto/", "", RegexOptions.IgnoreCase)
                    w = Regex.Replace(w, "/law/shitsugi/sozoku/", "", RegexOptions.IgnoreCase)
                    w = Regex.Replace(w, "/law/shitsugi/hyoka/", "", RegexOptions.IgnoreCase)
                    w = Regex.Replace(w, "/law/shitsugi/hojin/", "", RegexOptions.IgnoreCase)
                    w = Regex.Replace(w, "/law/shitsugi/shohi/", "", RegexOptions.IgnoreCase)
                    w = Regex.Replace(w, "/law/shitsugi/inshi/", "", RegexOptions.IgnoreCase)
                    w = Regex.Replace(w, "/law/shitsugi/hotei/", "", RegexOptions.IgnoreCase)
                    ' The double &nbsp; must be replaced before single ones so that a pair becomes
                    ' one full-width space.
                    w = Regex.Replace(w, "&nbsp;&nbsp;", "　", RegexOptions.IgnoreCase)
                    w = Regex.Replace(w, "&nbsp;", " ", RegexOptions.IgnoreCase)
                    w = Regex.Replace(w, "&emsp;", "　", RegexOptions.IgnoreCase)
                    w = Regex.Replace(w, "  ", "　", RegexOptions.IgnoreCase)
                    w = Regex.Replace(w, "<img[^>]+alt=""てん"".+?/>", "填", RegexOptions.IgnoreCase)
                    ' A line mentioning "new" is marked 【New】 in its title.
                    If w.Contains("new") Then
                        w = "【New】" & w
                    End If

                    ' The first href up to "htm" is taken: href="01/01.htm" gives "01/01.htm",
                    ' then "01-01.htm" padded to 15 characters.
                    mkji2 = Regex.Match(w, "href.+?htm", RegexOptions.IgnoreCase).ToString
                    mkji2 = mkji2.Replace("href=""", "")
                    mkji2 = mkji2.Replace("/", "-").PadRight(15, " ")
                    ' The title is the line with every tag removed.
                    mkji1 = Trim(Regex.Replace(w, "<.+?>", "", RegexOptions.IgnoreCase))
                    ' For the first item of section 0 this builds "01-01.htm" padded to 15, then
                    ' "0000" and "0001", so MokujiTreeView reads p = 0 and c = 1.
                    sk1c = kcount.ToString.PadLeft(4, "0")
                    ' A paragraph without a link keeps 15 spaces as id and its title is wrapped in
                    ' full-width parentheses.
                    If Trim(mkji2) = "" Then
                        sb.AppendLine(mkji2 & sk1 & sk1c & "（" & mkji1 & "）")
                    Else
                        sb.AppendLine(mkji2 & sk1 & sk1c & mkji1)
                    End If

                    ' The counter starts at 1, so an item never gets 0, which MokujiTreeView
                    ' reserves for sections.
                    kcount = kcount + 1

                ElseIf w.Contains("a id=") Or w.Contains("p id=") Then
                    ' The section title is the text from the first （ to the last ）, followed by
                    ' any <strong> text, with ★ in front when the line mentions "new".
                    mkji1 = Regex.Match(w, "（.+）").ToString
                    If w.Contains("<strong") Then
                        mkjid = Regex.Match(w, "<strong.+?</strong>", RegexOptions.IgnoreCase).ToString
                        mkjid = Regex.Replace(mkjid, "<.+?>", "", RegexOptions.IgnoreCase)

                    End If
                    If w.Contains("new") Then

                        mkjisyurui = "★"
                    End If

                    mkji1 = mkjisyurui & mkji1 & mkjid
                    mkjid = ""
                    mkjisyurui = ""
                    ' The first heading gives "0000" padded to "00000000", so its line reads as
                    ' section 0 with counter 0; skcount then advances and kcount restarts at 1.
                    sk1 = skcount.ToString.PadLeft(4, "0")
                    mkji2 = Space(15)

                    sb.AppendLine(mkji2 & sk1.PadRight(8, "0") & mkji1)

                    skcount = skcount + 1
                    kcount = 1

                ElseIf w.Contains("<p align=""center"">") Then
                    ' Centered paragraphs are numbered as sections in the same sequence as
                    ' headings.
                    mkji1 = Regex.Match(w, "（.+）").ToString
                    sk1 = skcount.ToString.PadLeft(4, "0")
                    mkji2 = Space(15)

                    sb.AppendLine(mkji2 & sk1.PadRight(8, "0") & mkji1)

                    skcount = skcount + 1
                    kcount = 1
                End If

Line1:
            Else
                ' Outside the block only the start marker is looked for.
                If w.Contains("InstanceBeginEditable name") Then
                    mkji = 1
                    GoTo Line1
                End If
            End If

        Loop

        s.Close()

        ' The builder is written with one extra line break at the end.
        sw = New StreamWriter(RecFolder & "\mokuji.txt", False, utf8)
        sw.Write(sb.AppendLine)

        sw.Close()

    End Sub
    ''' <summary>
    ''' Loads address in WebBrowser2, waits for it to finish and returns its last-modified time as
    ''' yyyyMMdd; it also updates the shared LMDate, as Junkai does inline.
    ''' </summary>
    Private Function LastModify(ByVal address As String) As String

        WebBrowser2.Navigate(address)

        Do While WebBrowser2.ReadyState <> WebBrowserReadyState.Complete
            Application.DoEvents()
        Loop

        Dim objHtmlDocument2 As mshtml.IHTMLDocument2 = WebBrowser2.Document.DomDocument
        LMDate = objHtmlDocument2.lastModified
        Return LMDate.ToString("yyyyMMdd")
    End Function

    ''' <summary>
    ''' Item nodes carry an anchor tag such as "#★01-01★"; appending it to the qa.html path of the
    ''' current TaxName and DF makes the viewer jump to that page's h1. The root and section nodes
    ''' have no Tag, and Nothing compares equal to "" in Visual Basic, so selecting them does
    ''' nothing.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim ur As String
        ur = TreeView1.SelectedNode.Tag

        If ur = "" Then
        Else
            WebBrowser1.Navigate(DataFolderP & "\" & TaxName & "\" & DF & "\Text\qa.html" & ur)
        End If
    End Sub

    ''' <summary>
    ''' BeginUpdate and EndUpdate suppress redrawing while every node expands; the root is then
    ''' scrolled into view.
    ''' </summary>
    Private Sub ToolStripButton13_Click(sender As Object, e As EventArgs) Handles ToolStripButton13.Click

        Me.TreeView1.BeginUpdate() 'イベントの一時停止
        Me.TreeView1.ExpandAll() 'ノードの展開

        'ルートノードの表示位置を修正
        Me.TreeView1.Nodes(0).EnsureVisible()

        Me.TreeView1.EndUpdate() 'イベントの再開
    End Sub

    Private Sub ToolStripButton14_Click(sender As Object, e As EventArgs) Handles ToolStripButton14.Click
        Me.TreeView1.BeginUpdate() 'イベントの一時停止
        Me.TreeView1.CollapseAll() 'ノードの折りたたみ
        ' Collapsing everything hides the sections too, so the root is expanded again to leave
        ' them visible.
        Me.TreeView1.Nodes(0).Expand()
        Me.TreeView1.EndUpdate() 'イベントの再開
    End Sub

    ''' <summary>
    ''' Each category handler sets the shared fields for its category, takes the stored pass stamp
    ''' as DF and opens that release's qa.html and tree. With no import yet the stamp is "", the
    ''' paths name no release folder, and the exception from MokujiTreeView is swallowed here,
    ''' leaving the tree empty.
    ''' </summary>
    Private Sub ToolStripDropDownButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton11.Click, 所得税ToolStripMenuItem.Click
        SiteAdd = "https://www.nta.go.jp/law/shitsugi/shotoku/01.htm"
        RootAdd = "https://www.nta.go.jp"
        TaxName = "所得税"
        ' Kubun values match the registry sections Junkai uses, so a forced import after this
        ' button saves the stamp where Junkai reads it.
        Kubun = "syotoku"
        DF = Syotoku

        Try


            WebBrowser1.Navigate(DataFolderP & "\" & TaxName & "\" & Syotoku & "\Text\qa.html")
            MokujiTreeView(DataFolderP & "\" & TaxName & "\" & Syotoku & "\mokuji.txt", Syotoku, TaxName)

        Catch ex As Exception
            '例外が発生した時の処理

        End Try
    End Sub

    Private Sub ToolStripDropDownButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton10.Click, 源泉所得税ToolStripMenuItem.Click
        SiteAdd = "https://www.nta.go.jp/law/shitsugi/gensen/01.htm"
        RootAdd = "https://www.nta.go.jp"
        TaxName = "源泉所得税"
        Kubun = "gensen"
        DF = Gensen

        Try


            WebBrowser1.Navigate(DataFolderP & "\" & TaxName & "\" & Gensen & "\Text\qa.html")
            MokujiTreeView(DataFolderP & "\" & TaxName & "\" & Gensen & "\mokuji.txt", Gensen, TaxName)

        Catch ex As Exception
            '例外が発生した時の処理

        End Try
    End Sub

    Private Sub ToolStripDropDownButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton9.Click, 譲渡所得ToolStripMenuItem.Click

        SiteAdd = "https://www.nta.go.jp/law/shitsugi/joto/01.htm"
        RootAdd = "https://www.nta.go.jp"
        TaxName = "譲渡所得"
        Kubun = "jouto"
        DF = Jouto

        Try

            WebBrowser1.Navigate(DataFolderP & "\" & TaxName & "\" & Jouto & "\Text\qa.html")
            MokujiTreeView(DataFolderP & "\" & TaxName & "\" & Jouto & "\mokuji.txt", Jouto, TaxName)

        Catch ex As Exception
            '例外が発生した時の処理

        End Try
    End Sub

    Private Sub ToolStripDropDownButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton8.Click, 相続税贈与税ToolStripMenuItem.Click

        SiteAdd = "https://www.nta.go.jp/law/shitsugi/sozoku/01.htm"
        RootAdd = "https://www.nta.go.jp"
        TaxName = "相続税・贈与税"
        Kubun = "souzoku"
        DF = Souzoku

        Try


            WebBrowser1.Navigate(DataFolderP & "\" & TaxName & "\" & Souzoku & "\Text\qa.html")
            MokujiTreeView(DataFolderP & "\" & TaxName & "\" & Souzoku & "\mokuji.txt", Souzoku, TaxName)

        Catch ex As Exception
            '例外が発生した時の処理

        End Try
    End Sub

    Private Sub ToolStripDropDownButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton7.Click, 財産の評価ToolStripMenuItem.Click

        SiteAdd = "https://www.nta.go.jp/law/shitsugi/hyoka/01.htm"
        RootAdd = "https://www.nta.go.jp"
        TaxName = "財産の評価"
        Kubun = "zaisan"
        DF = Zaisan

        Try


            WebBrowser1.Navigate(DataFolderP & "\" & TaxName & "\" & Zaisan & "\Text\qa.html")
            MokujiTreeView(DataFolderP & "\" & TaxName & "\" & Zaisan & "\mokuji.txt", Zaisan, TaxName)

        Catch ex As Exception
            '例外が発生した時の処理

        End Try
    End Sub

    Private Sub ToolStripDropDownButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton6.Click, 法人税ToolStripMenuItem.Click

        SiteAdd = "https://www.nta.go.jp/law/shitsugi/hojin/01.htm"
        RootAdd = "https://www.nta.go.jp"
        TaxName = "法人税"
        Kubun = "houjin"
        DF = Houjin

        Try


            WebBrowser1.Navigate(DataFolderP & "\" & TaxName & "\" & Houjin & "\Text\qa.html")
            MokujiTreeView(DataFolderP & "\" & TaxName & "\" & Houjin & "\mokuji.txt", Houjin, TaxName)

        Catch ex As Exception
            '例外が発生した時の処理

        End Try
    End Sub

    Private Sub ToolStripDropDownButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton5.Click, 消費税ToolStripMenuItem.Click

        SiteAdd = "https://www.nta.go.jp/law/shitsugi/shohi/01.htm"
        RootAdd = "https://www.nta.go.jp"
        Kubun = "syouhi"
        TaxName = "消費税"
        DF = Syouhi

        Try

            WebBrowser1.Navigate(DataFolderP & "\" & TaxName & "\" & Syouhi & "\Text\qa.html")
            MokujiTreeView(DataFolderP & "\" & TaxName & "\" & Syouhi & "\mokuji.txt", Syouhi, TaxName)

        Catch ex As Exception
            '例外が発生した時の処理

        End Try
    End Sub

    Private Sub ToolStripDropDownButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton4.Click, 印紙税ToolStripMenuItem.Click

        SiteAdd = "https://www.nta.go.jp/law/shitsugi/inshi/01.htm"
        RootAdd = "https://www.nta.go.jp"
        TaxName = "印紙税"
        Kubun = "inshi"
        DF = Inshi

        Try


            WebBrowser1.Navigate(DataFolderP & "\" & TaxName & "\" & Inshi & "\Text\qa.html")
            MokujiTreeView(DataFolderP & "\" & TaxName & "\" & Inshi & "\mokuji.txt", Inshi, TaxName)

        Catch ex As Exception
            '例外が発生した時の処理

        End Try
    End Sub

    Private Sub ToolStripDropDownButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton3.Click, 法定調書ToolStripMenuItem.Click

        SiteAdd = "https://www.nta.go.jp/law/shitsugi/hotei/01.htm"
        RootAdd = "https://www.nta.go.jp"
        TaxName = "法定調書"
        Kubun = "houtei"
        DF = Houtei

        Try


            WebBrowser1.Navigate(DataFolderP & "\" & TaxName & "\" & Houtei & "\Text\qa.html")
            MokujiTreeView(DataFolderP & "\" & TaxName & "\" & Houtei & "\mokuji.txt", Houtei, TaxName)

        Catch ex As Exception
            '例外が発生した時の処理

        End Try
    End Sub

    ''' <summary>
    ''' Opens Form2 modally.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click, 過去データの閲覧ToolStripMenuItem.Click

        Form2.ShowDialog()
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        ' The keyword is the text of an xsl:variable, escaped for XML, so the XPath never parses it.
        ' An empty keyword matches every Honbun. With no category chosen there is no release to
        ' filter.
        If TaxName = "" Then
            Exit Sub
        End If
        ' The filter stylesheet is the master rule set with a different title and with the '。'
        ' condition replaced by a match on $kw.
        xsl1 = "<?xml version=""1.0"" encoding=""UTF-8"" ?>" & _
        "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform"">" & _
        "<xsl:output method=""html"" version=""4.01"" encoding=""UTF-8"" indent=""yes"" />" & _
        "<xsl:template match=""/"">" & _
        "<html>" & _
        "<head>" & _
        "<link rel=""stylesheet"" type=""text/css"" href=""../Styles/stylexml.css"" />" & _
        "<title>" & TaxName & "質疑応答事例</title>" & _
        "</head>" & _
        "<body>" & _
        "<xsl:variable name=""kw"">"

        kw = System.Security.SecurityElement.Escape(ToolStripTextBox1.Text)

        ' $kw is a result tree fragment; contains() converts it to its string value, which is the
        ' typed keyword.
        xsl2 = "</xsl:variable><xsl:apply-templates select=""Joubun/Jou/Honbun[contains(.,$kw)]"" />" & _
        "</body></html>" & _
        "</xsl:template>" & _
        "<xsl:template match=""Honbun""><div><xsl:apply-templates /></div></xsl:template>" & _
        "<xsl:template match=""h1""><h1><b><xsl:apply-templates /></b></h1></xsl:template>" & _
        "<xsl:template match=""h2""><h2><xsl:apply-templates /></h2></xsl:template>" & _
        "<xsl:template match=""p""><p><xsl:apply-templates /></p>" & _
        "</xsl:template>" & _
        "<xsl:template match=""table""><table><xsl:apply-templates /></table></xsl:template>" & _
        "<xsl:template match=""th""><th><xsl:apply-templates /></th></xsl:template>" & _
        "<xsl:template match=""td""><td><xsl:apply-templates /></td></xsl:template>" & _
        "<xsl:template match=""tr""><tr><xsl:apply-templates /></tr></xsl:template>" & _
        "<xsl:template match=""li""><li><xsl:apply-templates /></li></xsl:template>" & _
        "<xsl:template match=""ul""><ul><xsl:apply-templates /></ul></xsl:template>" & _
        "<xsl:template match=""href""><xsl:element name=""a""><xsl:attribute name=""href""><xsl:value-of select=""@url"" /></xsl:attribute><xsl:value-of select=""."" /></xsl:element></xsl:template>" & _
        "<xsl:template match=""img""><span><xsl:element name=""img""><xsl:attribute name=""src""><xsl:value-of select=""@src"" /></xsl:attribute><xsl:attribute name=""border"">0</xsl:attribute><xsl:attribute name=""alt""><xsl:value-of select=""@alt"" /></xsl:attribute></xsl:element></span></xsl:template>" & _
        "</xsl:stylesheet>"
        ' This overwrites the current release's kensaku.xsl, so the same release keeps this filter
        ' until a new import copies the master again.
        Dim sw As New System.IO.StreamWriter(DataFolderP & "\" & TaxName & "\" & DF & "\Text\kensaku.xsl", False, utf8)


        sw.Write(xsl1 + kw + xsl2)

        sw.Close()

        ' Opening qa.xml makes the browser apply the stylesheet named in its processing
        ' instruction, which is the file just written.
        WebBrowser1.Navigate(DataFolderP & "\" & TaxName & "\" & DF & "\Text\qa.xml")

    End Sub

    ''' <summary>
    ''' Shows the online index page of the current category; after Junkai SiteAdd is "" and nothing
    ''' happens.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        If SiteAdd = "" Then

        Else
            WebBrowser1.Navigate(SiteAdd)
        End If

    End Sub

    ''' <summary>
    ''' Finds the text of ToolStripTextBox2 in the displayed page and selects it; each click
    ''' continues from the current selection, forward or, with Shift held, backward.
    ''' </summary>
    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click


        Dim keyword As String
        keyword = ToolStripTextBox2.Text
        If keyword = "" Then
            Exit Sub
        End If

        Dim doc As mshtml.HTMLDocument
        Dim body As mshtml.HTMLBody
        Dim ret As Boolean

        ' WebBrowser1.Document.DomDocument exposes the MSHTML document so text ranges can be used.
        doc = WebBrowser1.Document.DomDocument
        body = doc.body

        Dim tr As mshtml.IHTMLTxtRange = CType(doc.body, mshtml.IHTMLBodyElement).createTextRange()
        tr = body.createTextRange()
        ' Only this last assignment is used: the range of the current selection, which is the
        ' starting point of the search.
        tr = TryCast(doc.selection.createRange(), mshtml.IHTMLTxtRange)

        ' Backward search: the range is stretched to the start of the document and its end is
        ' pulled back one character so the current match is not found again.
        If (System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift Then
            tr.moveStart("textedit", -1)

            If tr.text Is Nothing = True Then
                tr.moveEnd("textedit", 1)
            Else
                tr.moveEnd("character", -1)
            End If

            ' A negative count searches toward the start of the range.
            ret = tr.findText(keyword, -1, 2)
        Else

            ' Forward search: with no selection the range runs to the end of the document,
            ' otherwise it starts one character after the selection so the next match is found.
            If tr.text Is Nothing = True Then
                tr.moveEnd("textedit", 1)
            Else
                tr.moveStart("character", 1)
                tr.moveEnd("textedit", 1)
            End If

            ret = tr.findText(keyword, 1, 2)
        End If

        ' The found range is scrolled into view and selected, becoming the start of the next
        ' search.
        If ret = True Then

            tr.scrollIntoView(True)
            tr.select()
        Else
            System.Windows.Forms.MessageBox.Show("「" & keyword & "」は見つかりませんでした。")
        End If

    End Sub

    ''' <summary>
    ''' Runs the full update check on request; the same rules as at start apply.
    ''' </summary>
    Private Sub 最新データーに更新ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 最新データーに更新ToolStripMenuItem.Click, 最新データの確認ToolStripMenuItem.Click
        Junkai()
    End Sub

    Private Sub 強制取得ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 強制取得ToolStripMenuItem.Click, 強制取得ToolStripMenuItem1.Click
        ' Imports whatever category the shared fields name, regardless of date. SiteAdd, TaxName
        ' and Kubun are "" after Junkai until a category button is used, and then this does nothing.
        If SiteAdd = "" Then
            Exit Sub
        End If
        ' Unlike Junkai, this imports even when the stored stamp already equals the page's date.
        getting.Show()
        Try
            GetData(1)
        Catch ex As Exception
            getting.fc(1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラーが発生しました。")
            Exit Sub
        End Try
        ' On success the new release is shown and its tree rebuilt from RecFolder, which GetData
        ' set.
        WebBrowser1.Navigate(RecFolder & "\Text\qa.html")

        MokujiTreeView(RecFolder & "\mokuji.txt", DF, TaxName)
        TreeView1.Nodes(0).Expand()
        getting.fc(1)
        ' A history line is appended with WriteLine after the text's own line break.
        Dim ss As New System.IO.StreamWriter(DataFolderP & "\rireki.txt", True, utf8)
        NewData = TaxName & " の最新データを強制取得で取り込みました。(" & Now.ToString("yyyy年MM月dd日") & ")" & vbCrLf
        ss.WriteLine(NewData)
        KRireki = KRireki & NewData
        NewData = ""
        ss.Close()


    End Sub

    ''' <summary>
    ''' Shows the last-modified time of the page currently in WebBrowser1; the local LMDate hides
    ''' the shared field.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        Dim objHtmlDocument2 As mshtml.IHTMLDocument2 = WebBrowser1.Document.DomDocument
        Dim LMDate As Date
        LMDate = objHtmlDocument2.lastModified
        MsgBox(LMDate)

    End Sub

    Private Sub ToolStrip2_DoubleClick(sender As Object, e As EventArgs) Handles ToolStrip2.DoubleClick

    End Sub

    ''' <summary>
    ''' Copies Master\stylexml.css over every other stylexml.css under the data folder, so a change
    ''' to the master CSS reaches all existing releases.
    ''' </summary>
    Private Sub 書式のコピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 書式のコピーToolStripMenuItem.Click

        Dim sFullPathsaki As String
        Dim sourcestyle As String
        sourcestyle = DataFolderPM & "\" & "stylexml.css"
        For Each sFullPathsaki In _
        My.Computer.FileSystem.GetFiles( _
         DataFolderP, FileIO.SearchOption.SearchAllSubDirectories, "stylexml.css")

            ' Any path containing "Master" is skipped so the source is not copied onto itself.
            If sFullPathsaki.Contains("Master") Then
            Else

                My.Computer.FileSystem.CopyFile(sourcestyle, sFullPathsaki, True)
            End If

        Next


    End Sub

    Private Sub 登録ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 登録ToolStripMenuItem.Click
        regist.ShowDialog()
    End Sub

    Private Sub バージョン情報ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles バージョン情報ToolStripMenuItem.Click
        MsgBox("ntaQAのバージョンは、2.00 です。", MsgBoxStyle.Information, "バージョン情報")
    End Sub


    Private Sub ToolStripTextBox2_Click(sender As Object, e As EventArgs) Handles ToolStripTextBox2.Click

        ' The first click clears the placeholder text; later clicks select the whole keyword so
        ' typing replaces it.
        If ToolStripTextBox2.Text = "検索キーワードを入力" Then
            ToolStripTextBox2.Text = Nothing
            Exit Sub
        Else
            ToolStripTextBox2.SelectAll()
        End If
    End Sub

    Private Sub ToolStripTextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ToolStripTextBox2.KeyPress

        ' Enter runs the in-page find; Handled stops the text box from processing the key itself.
        If e.KeyChar = vbCr Then
            ToolStripButton6.PerformClick()
            e.Handled = True
        End If

    End Sub


    Private Sub ToolStripTextBox1_Click(sender As Object, e As EventArgs) Handles ToolStripTextBox1.Click
        ToolStripTextBox1.SelectAll()
    End Sub
    ''' <summary>
    ''' Sends a HEAD request to the tax agency home page and returns True when any response arrives;
    ''' GetResponse throws for DNS or connection failures and for error status codes, and every
    ''' exception gives False.
    ''' </summary>
    Public Shared Function IsInternetConnected() As Boolean

        Dim strURL As String = "https://www.nta.go.jp/"
        Dim w As System.Net.HttpWebRequest = Nothing
        Dim rs As System.Net.HttpWebResponse = Nothing

        Try

            w = System.Net.WebRequest.Create(strURL)
            w.Method = "HEAD"

            'インターネットに接続されているのならレスポンスが返ってくる
            rs = CType(w.GetResponse(), System.Net.HttpWebResponse)

            'ステータスコードが200なら接続成功
            System.Console.WriteLine(CInt(rs.StatusCode))

            '無事にアクセスできた場合
            Return True

        Catch
            '例外が発生した場合
            Return False
        Finally
            ' The response is closed in Finally so the connection is released whether or not the
            ' check succeeded.
            If Not rs Is Nothing Then rs.Close()
        End Try

    End Function

    Private Sub 過去データの閲覧ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 過去データの閲覧ToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Opens the web page in the default browser through the shell.
    ''' </summary>
    Private Sub 最新版の確認ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 最新版の確認ToolStripMenuItem.Click
        Process.Start("https://www.vendor-site.example/?page_id=795")
    End Sub

    ''' <summary>
    ''' Process.Start on a folder path opens it in the file manager.
    ''' </summary>
    Private Sub データフォルダを開くToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles データフォルダを開くToolStripMenuItem.Click
        Process.Start(DataFolderP)
    End Sub

    Private Sub データの取得履歴を表示ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles データの取得履歴を表示ToolStripMenuItem.Click
        rireki.ShowDialog()
    End Sub

    Private Sub 電子書籍の取得ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 電子書籍の取得ToolStripMenuItem1.Click
        Process.Start("http://ebooks.vendor-site.example/epub")
    End Sub

    ''' <summary>
    ''' Writes line-broken versions of the master CSS and stylesheet, each only when the file is
    ''' absent, so an existing master file is never replaced.
    ''' </summary>
    Private Sub Create_File()


        If System.IO.File.Exists(DataFolderPM & "\stylexml.css") = False Then
            Dim sw As String
            sw = "/*ページの基本デザイン用CSS*/ " & vbCrLf & "h1 { " & vbCrLf & "font-size:large; " & vbCrLf & "color:#00C; " & vbCrLf & "height: 150%; " & vbCrLf & "line-height: 1.5em; " & vbCrLf & _
                "border-top-width: thin; " & vbCrLf & "border-right-width: thin; " & vbCrLf & "border-bottom-width: thin; " & vbCrLf & "border-left-width: thin; " & vbCrLf & _
                "border-top-style: outset; " & vbCrLf & "border-right-style: inset; " & vbCrLf & "border-bottom-style: inset; " & vbCrLf & "border-left-style: outset; " & vbCrLf & "border-top-color: #03C; " & vbCrLf & _
                "border-right-color: #03C; " & vbCrLf & "border-bottom-color: #03C; " & vbCrLf & "border-left-color: #03C; " & vbCrLf & "margin-top: 2em; " & vbCrLf & "text-indent: 0.5em; " & vbCrLf & _
                "background-color: #FFF; " & vbCrLf & " } " & vbCrLf & "h2 { " & vbCrLf & "font-size:medium; " & vbCrLf & "} " & vbCrLf & "img{ " & vbCrLf & "/*margin-top: 1em;*/ " & vbCrLf & "} " & vbCrLf & "p { " & vbCrLf & "font-size:small; " & vbCrLf & "margin-left: 3em; " & vbCrLf & _
                "text-indent: 1em; " & vbCrLf & "margin-top: 0em; " & vbCrLf & "margin-right:2em; " & vbCrLf & "line-height: 1.5em; " & vbCrLf & "} " & vbCrLf & "div { " & vbCrLf & "font-size:small; " & vbCrLf & _
                "margin-left: 3em; " & vbCrLf & "text-indent: 1em; " & vbCrLf & "margin-top: 0em; " & vbCrLf & "margin-right:2em; " & vbCrLf & "line-height: 1.5em; " & vbCrLf & "} " & vbCrLf & "BODY { " & vbCrLf & _
                "font-size:small; " & vbCrLf & "font-family:""メイリオ""; " & vbCrLf & "margin-left:1em; " & vbCrLf & "background-color: #FFE; " & vbCrLf & "} " & vbCrLf & "table " & vbCrLf & "{ " & vbCrLf & "margin-top/**/:0em; " & vbCrLf & _
                "margin-bottom/**/:0em; " & vbCrLf & "text-indent: 2em; " & vbCrLf & "} " & vbCrLf & "li{ " & vbCrLf & "line-height: 1.5em; " & vbCrLf & "} " & vbCrLf & ".red{ " & vbCrLf & "color: #F00; " & vbCrLf & "} " & vbCrLf & ".noListImg{ " & vbCrLf & "list-style-type: none; " & vbCrLf & _
                "} " & vbCrLf & ".indent2em{ " & vbCrLf & "margin-left: 2em; " & vbCrLf & "text-indent: 1em; } "
            Dim swc As New System.IO.StreamWriter(DataFolderPM & "\stylexml.css", False, utf8)
            swc.Write(sw)
            swc.Close()
        End If

        If System.IO.File.Exists(DataFolderPM & "\kensaku.xsl") = False Then
            Dim sw As String
            sw = "<?xml version=""1.0"" encoding=""UTF-8"" ?> " & vbCrLf & "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform""> " & vbCrLf & "<xsl:output method=""html"" version=""4.01"" " & _
                "encoding=""UTF-8"" indent=""yes"" /> " & vbCrLf & " " & vbCrLf & "<xsl:template match=""/""> " & vbCrLf & "<html> " & vbCrLf & "<head> " & vbCrLf & "<link rel=""stylesheet"" type=""text/css"" href=""../Styles/stylexml.css"" /> " & vbCrLf & _
                "<title>国税庁質疑応答事例</title> " & vbCrLf & "</head> " & vbCrLf & "<body> " & vbCrLf & "<xsl:apply-templates select=""Joubun/Jou/Honbun[contains(.,'。')]"" /> " & vbCrLf & "</body></html> " & vbCrLf & _
                "</xsl:template> " & vbCrLf & " " & vbCrLf & "<xsl:template match=""Honbun""><div><xsl:apply-templates /></div></xsl:template> " & vbCrLf & " " & vbCrLf & "<xsl:template match=""h1""><h1><b><xsl:apply-templates /></b></h1></xsl:template> " & vbCrLf & _
                "<xsl:template match=""h2""><h2><xsl:apply-templates /></h2></xsl:template> " & vbCrLf & "<xsl:template match=""p""><p><xsl:apply-templates /></p> " & vbCrLf & " " & vbCrLf & "</xsl:template> " & vbCrLf & _
                " " & vbCrLf & "<xsl:template match=""pp4""><div class=""para4""><xsl:apply-templates /></div></xsl:template> " & vbCrLf & "<xsl:template match=""pp5""><div class=""para5""><xsl:apply-templates /></div></xsl:template> " & vbCrLf & _
                "<xsl:template match=""pp6""><div class=""para6""><xsl:apply-templates /></div></xsl:template> " & vbCrLf & "<xsl:template match=""pp7""><div class=""para7""><xsl:apply-templates /></div></xsl:template> " & vbCrLf & _
                "<xsl:template match=""pp8""><div class=""para8""><xsl:apply-templates /></div></xsl:template> " & vbCrLf & "<xsl:template match=""table""><table><xsl:apply-templates /></table></xsl:template> " & vbCrLf & _
                "<xsl:template match=""th""><th><xsl:apply-templates /></th></xsl:template> " & vbCrLf & "<xsl:template match=""td""><td><xsl:apply-templates /></td></xsl:template> " & vbCrLf & "<xsl:template match=""tr""><tr><xsl:apply-templates /></tr></xsl:template> " & vbCrLf & _
                "<xsl:template match=""li""><li><xsl:apply-templates /></li></xsl:template> " & vbCrLf & "<xsl:template match=""ul""><ul><xsl:apply-templates /></ul></xsl:template> " & vbCrLf & " " & vbCrLf & " " & vbCrLf & _
                "<xsl:template match=""href""><xsl:element name=""a""><xsl:attribute name=""href""><xsl:value-of select=""@url"" /></xsl:attribute><xsl:value-of select=""."" /></xsl:element></xsl:template> " & vbCrLf & " " & vbCrLf & _
                "<xsl:template match=""img""><span><xsl:element name=""img""><xsl:attribute name=""src""><xsl:value-of select=""@src"" /></xsl:attribute><xsl:attribute name=""border"">0</xsl:attribute> " & vbCrLf & _
                "<xsl:attribute name=""alt""><xsl:value-of select=""@alt"" /></xsl:attribute> " & vbCrLf & "</xsl:element> " & vbCrLf & "</span> " & vbCrLf & "</xsl:template> " & vbCrLf & " " & vbCrLf & "</xsl:stylesheet>"


            Dim sw2 As New System.IO.StreamWriter(DataFolderPM & "\kensaku.xsl", False, utf8)
            sw2.Write(sw)
            sw2.Close()
        End If


    End Sub

End Class
