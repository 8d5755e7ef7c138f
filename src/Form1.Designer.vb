<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.質疑応答事例ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.所得税ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.源泉所得税ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.譲渡所得ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.相続税贈与税ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.財産の評価ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.法人税ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.消費税ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.印紙税ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.法定調書ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.データToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.強制取得ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.最新データの確認ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.書式のコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.過去データの閲覧ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.データフォルダを開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.データの取得履歴を表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.その他ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.最新版の確認ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.バージョン情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.電子書籍の取得ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.電子書籍の取得ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton11 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripDropDownButton10 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripDropDownButton9 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripDropDownButton8 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripDropDownButton7 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripDropDownButton6 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripDropDownButton5 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripDropDownButton4 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripDropDownButton3 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.最新データーに更新ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.強制取得ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton()
        Me.WebBrowser2 = New Stubs.WebBrowser()
        Me.WebBrowser1 = New Stubs.WebBrowser()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.MidnightBlue
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.質疑応答事例ToolStripMenuItem, Me.データToolStripMenuItem, Me.その他ToolStripMenuItem, Me.電子書籍の取得ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(13, 4, 0, 4)
        Me.MenuStrip1.Size = New System.Drawing.Size(1924, 44)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "メニュー"
        '
        '質疑応答事例ToolStripMenuItem
        '
        Me.質疑応答事例ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.所得税ToolStripMenuItem, Me.源泉所得税ToolStripMenuItem, Me.譲渡所得ToolStripMenuItem, Me.相続税贈与税ToolStripMenuItem, Me.財産の評価ToolStripMenuItem, Me.法人税ToolStripMenuItem, Me.消費税ToolStripMenuItem, Me.印紙税ToolStripMenuItem, Me.法定調書ToolStripMenuItem})
        Me.質疑応答事例ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.質疑応答事例ToolStripMenuItem.Name = "質疑応答事例ToolStripMenuItem"
        Me.質疑応答事例ToolStripMenuItem.Size = New System.Drawing.Size(239, 36)
        Me.質疑応答事例ToolStripMenuItem.Text = "質疑応答事例の選択"
        Me.質疑応答事例ToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        '所得税ToolStripMenuItem
        '
        Me.所得税ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.所得税ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.所得税ToolStripMenuItem.Name = "所得税ToolStripMenuItem"
        Me.所得税ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.所得税ToolStripMenuItem.Size = New System.Drawing.Size(310, 38)
        Me.所得税ToolStripMenuItem.Text = "所得税"
        '
        '源泉所得税ToolStripMenuItem
        '
        Me.源泉所得税ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.源泉所得税ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.源泉所得税ToolStripMenuItem.Name = "源泉所得税ToolStripMenuItem"
        Me.源泉所得税ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.源泉所得税ToolStripMenuItem.Size = New System.Drawing.Size(310, 38)
        Me.源泉所得税ToolStripMenuItem.Text = "源泉所得税"
        '
        '譲渡所得ToolStripMenuItem
        '
        Me.譲渡所得ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.譲渡所得ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.譲渡所得ToolStripMenuItem.Name = "譲渡所得ToolStripMenuItem"
        Me.譲渡所得ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.譲渡所得ToolStripMenuItem.Size = New System.Drawing.Size(310, 38)
        Me.譲渡所得ToolStripMenuItem.Text = "譲渡所得"
        '
        '相続税贈与税ToolStripMenuItem
        '
        Me.相続税贈与税ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.相続税贈与税ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.相続税贈与税ToolStripMenuItem.Name = "相続税贈与税ToolStripMenuItem"
        Me.相続税贈与税ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.相続税贈与税ToolStripMenuItem.Size = New System.Drawing.Size(310, 38)
        Me.相続税贈与税ToolStripMenuItem.Text = "相続税・贈与税"
        '
        '財産の評価ToolStripMenuItem
        '
        Me.財産の評価ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.財産の評価ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.財産の評価ToolStripMenuItem.Name = "財産の評価ToolStripMenuItem"
        Me.財産の評価ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.財産の評価ToolStripMenuItem.Size = New System.Drawing.Size(310, 38)
        Me.財産の評価ToolStripMenuItem.Text = "財産の評価"
        '
        '法人税ToolStripMenuItem
        '
        Me.法人税ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.法人税ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.法人税ToolStripMenuItem.Name = "法人税ToolStripMenuItem"
        Me.法人税ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.法人税ToolStripMenuItem.Size = New System.Drawing.Size(310, 38)
        Me.法人税ToolStripMenuItem.Text = "法人税"
        '
        '消費税ToolStripMenuItem
        '
        Me.消費税ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.消費税ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.消費税ToolStripMenuItem.Name = "消費税ToolStripMenuItem"
        Me.消費税ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.消費税ToolStripMenuItem.Size = New System.Drawing.Size(310, 38)
        Me.消費税ToolStripMenuItem.Text = "消費税"
        '
        '印紙税ToolStripMenuItem
        '
        Me.印紙税ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.印紙税ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.印紙税ToolStripMenuItem.Name = "印紙税ToolStripMenuItem"
        Me.印紙税ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.印紙税ToolStripMenuItem.Size = New System.Drawing.Size(310, 38)
        Me.印紙税ToolStripMenuItem.Text = "印紙税"
        '
        '法定調書ToolStripMenuItem
        '
        Me.法定調書ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.法定調書ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.法定調書ToolStripMenuItem.Name = "法定調書ToolStripMenuItem"
        Me.法定調書ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.法定調書ToolStripMenuItem.Size = New System.Drawing.Size(310, 38)
        Me.法定調書ToolStripMenuItem.Text = "法定調書"
        '
        'データToolStripMenuItem
        '
        Me.データToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.強制取得ToolStripMenuItem1, Me.最新データの確認ToolStripMenuItem, Me.書式のコピーToolStripMenuItem, Me.過去データの閲覧ToolStripMenuItem, Me.データフォルダを開くToolStripMenuItem, Me.データの取得履歴を表示ToolStripMenuItem})
        Me.データToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.データToolStripMenuItem.Name = "データToolStripMenuItem"
        Me.データToolStripMenuItem.Size = New System.Drawing.Size(79, 36)
        Me.データToolStripMenuItem.Text = "データ"
        '
        '強制取得ToolStripMenuItem1
        '
        Me.強制取得ToolStripMenuItem1.BackColor = System.Drawing.Color.Navy
        Me.強制取得ToolStripMenuItem1.ForeColor = System.Drawing.Color.White
        Me.強制取得ToolStripMenuItem1.Name = "強制取得ToolStripMenuItem1"
        Me.強制取得ToolStripMenuItem1.Size = New System.Drawing.Size(348, 38)
        Me.強制取得ToolStripMenuItem1.Text = "強制取得"
        '
        '最新データの確認ToolStripMenuItem
        '
        Me.最新データの確認ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.最新データの確認ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.最新データの確認ToolStripMenuItem.Name = "最新データの確認ToolStripMenuItem"
        Me.最新データの確認ToolStripMenuItem.Size = New System.Drawing.Size(348, 38)
        Me.最新データの確認ToolStripMenuItem.Text = "最新データの確認・取得"
        '
        '書式のコピーToolStripMenuItem
        '
        Me.書式のコピーToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.書式のコピーToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.書式のコピーToolStripMenuItem.Name = "書式のコピーToolStripMenuItem"
        Me.書式のコピーToolStripMenuItem.Size = New System.Drawing.Size(348, 38)
        Me.書式のコピーToolStripMenuItem.Text = "書式のコピー"
        '
        '過去データの閲覧ToolStripMenuItem
        '
        Me.過去データの閲覧ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.過去データの閲覧ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.過去データの閲覧ToolStripMenuItem.Name = "過去データの閲覧ToolStripMenuItem"
        Me.過去データの閲覧ToolStripMenuItem.Size = New System.Drawing.Size(348, 38)
        Me.過去データの閲覧ToolStripMenuItem.Text = "過去データの閲覧"
        '
        'データフォルダを開くToolStripMenuItem
        '
        Me.データフォルダを開くToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.データフォルダを開くToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.データフォルダを開くToolStripMenuItem.Name = "データフォルダを開くToolStripMenuItem"
        Me.データフォルダを開くToolStripMenuItem.Size = New System.Drawing.Size(348, 38)
        Me.データフォルダを開くToolStripMenuItem.Text = "データフォルダを開く"
        '
        'データの取得履歴を表示ToolStripMenuItem
        '
        Me.データの取得履歴を表示ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.データの取得履歴を表示ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.データの取得履歴を表示ToolStripMenuItem.Name = "データの取得履歴を表示ToolStripMenuItem"
        Me.データの取得履歴を表示ToolStripMenuItem.Size = New System.Drawing.Size(348, 38)
        Me.データの取得履歴を表示ToolStripMenuItem.Text = "データの取得履歴を表示"
        '
        'その他ToolStripMenuItem
        '
        Me.その他ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.登録ToolStripMenuItem, Me.最新版の確認ToolStripMenuItem, Me.バージョン情報ToolStripMenuItem})
        Me.その他ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.その他ToolStripMenuItem.Name = "その他ToolStripMenuItem"
        Me.その他ToolStripMenuItem.Size = New System.Drawing.Size(89, 36)
        Me.その他ToolStripMenuItem.Text = "その他"
        '
        '登録ToolStripMenuItem
        '
        Me.登録ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.登録ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.登録ToolStripMenuItem.Name = "登録ToolStripMenuItem"
        Me.登録ToolStripMenuItem.Size = New System.Drawing.Size(254, 38)
        Me.登録ToolStripMenuItem.Text = "登録"
        '
        '最新版の確認ToolStripMenuItem
        '
        Me.最新版の確認ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.最新版の確認ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.最新版の確認ToolStripMenuItem.Name = "最新版の確認ToolStripMenuItem"
        Me.最新版の確認ToolStripMenuItem.Size = New System.Drawing.Size(254, 38)
        Me.最新版の確認ToolStripMenuItem.Text = "最新版の確認"
        '
        'バージョン情報ToolStripMenuItem
        '
        Me.バージョン情報ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.バージョン情報ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.バージョン情報ToolStripMenuItem.Name = "バージョン情報ToolStripMenuItem"
        Me.バージョン情報ToolStripMenuItem.Size = New System.Drawing.Size(254, 38)
        Me.バージョン情報ToolStripMenuItem.Text = "バージョン情報"
        '
        '電子書籍の取得ToolStripMenuItem
        '
        Me.電子書籍の取得ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.電子書籍の取得ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.電子書籍の取得ToolStripMenuItem1})
        Me.電子書籍の取得ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.電子書籍の取得ToolStripMenuItem.Name = "電子書籍の取得ToolStripMenuItem"
        Me.電子書籍の取得ToolStripMenuItem.Size = New System.Drawing.Size(123, 36)
        Me.電子書籍の取得ToolStripMenuItem.Text = "電子書籍"
        '
        '電子書籍の取得ToolStripMenuItem1
        '
        Me.電子書籍の取得ToolStripMenuItem1.BackColor = System.Drawing.Color.Navy
        Me.電子書籍の取得ToolStripMenuItem1.ForeColor = System.Drawing.Color.White
        Me.電子書籍の取得ToolStripMenuItem1.Name = "電子書籍の取得ToolStripMenuItem1"
        Me.電子書籍の取得ToolStripMenuItem1.Size = New System.Drawing.Size(278, 38)
        Me.電子書籍の取得ToolStripMenuItem1.Text = "電子書籍の取得"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.Color.MidnightBlue
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton11, Me.ToolStripDropDownButton10, Me.ToolStripDropDownButton9, Me.ToolStripDropDownButton8, Me.ToolStripDropDownButton7, Me.ToolStripDropDownButton6, Me.ToolStripDropDownButton5, Me.ToolStripDropDownButton4, Me.ToolStripDropDownButton3, Me.ToolStripButton1, Me.ToolStripButton5, Me.ToolStripDropDownButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 44)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(1924, 100)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripDropDownButton11
        '
        Me.ToolStripDropDownButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton11.ForeColor = System.Drawing.Color.White
        Me.ToolStripDropDownButton11.Image = CType(resources.GetObject("ToolStripDropDownButton11.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton11.Name = "ToolStripDropDownButton11"
        Me.ToolStripDropDownButton11.Size = New System.Drawing.Size(109, 97)
        Me.ToolStripDropDownButton11.Text = "所得税"
        '
        'ToolStripDropDownButton10
        '
        Me.ToolStripDropDownButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton10.ForeColor = System.Drawing.Color.White
        Me.ToolStripDropDownButton10.Image = CType(resources.GetObject("ToolStripDropDownButton10.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton10.Name = "ToolStripDropDownButton10"
        Me.ToolStripDropDownButton10.Size = New System.Drawing.Size(157, 97)
        Me.ToolStripDropDownButton10.Text = "源泉所得税"
        '
        'ToolStripDropDownButton9
        '
        Me.ToolStripDropDownButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton9.ForeColor = System.Drawing.Color.White
        Me.ToolStripDropDownButton9.Image = CType(resources.GetObject("ToolStripDropDownButton9.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton9.Name = "ToolStripDropDownButton9"
        Me.ToolStripDropDownButton9.Size = New System.Drawing.Size(133, 97)
        Me.ToolStripDropDownButton9.Text = "譲渡所得"
        '
        'ToolStripDropDownButton8
        '
        Me.ToolStripDropDownButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton8.ForeColor = System.Drawing.Color.White
        Me.ToolStripDropDownButton8.Image = CType(resources.GetObject("ToolStripDropDownButton8.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton8.Name = "ToolStripDropDownButton8"
        Me.ToolStripDropDownButton8.Size = New System.Drawing.Size(193, 97)
        Me.ToolStripDropDownButton8.Text = "相続税・贈与税"
        '
        'ToolStripDropDownButton7
        '
        Me.ToolStripDropDownButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton7.ForeColor = System.Drawing.Color.White
        Me.ToolStripDropDownButton7.Image = CType(resources.GetObject("ToolStripDropDownButton7.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton7.Name = "ToolStripDropDownButton7"
        Me.ToolStripDropDownButton7.Size = New System.Drawing.Size(153, 97)
        Me.ToolStripDropDownButton7.Text = "財産の評価"
        '
        'ToolStripDropDownButton6
        '
        Me.ToolStripDropDownButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton6.ForeColor = System.Drawing.Color.White
        Me.ToolStripDropDownButton6.Image = CType(resources.GetObject("ToolStripDropDownButton6.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton6.Name = "ToolStripDropDownButton6"
        Me.ToolStripDropDownButton6.Size = New System.Drawing.Size(109, 97)
        Me.ToolStripDropDownButton6.Text = "法人税"
        '
        'ToolStripDropDownButton5
        '
        Me.ToolStripDropDownButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton5.ForeColor = System.Drawing.Color.White
        Me.ToolStripDropDownButton5.Image = CType(resources.GetObject("ToolStripDropDownButton5.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton5.Name = "ToolStripDropDownButton5"
        Me.ToolStripDropDownButton5.Size = New System.Drawing.Size(109, 97)
        Me.ToolStripDropDownButton5.Text = "消費税"
        '
        'ToolStripDropDownButton4
        '
        Me.ToolStripDropDownButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton4.ForeColor = System.Drawing.Color.White
        Me.ToolStripDropDownButton4.Image = CType(resources.GetObject("ToolStripDropDownButton4.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton4.Name = "ToolStripDropDownButton4"
        Me.ToolStripDropDownButton4.Size = New System.Drawing.Size(109, 97)
        Me.ToolStripDropDownButton4.Text = "印紙税"
        '
        'ToolStripDropDownButton3
        '
        Me.ToolStripDropDownButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton3.ForeColor = System.Drawing.Color.White
        Me.ToolStripDropDownButton3.Image = CType(resources.GetObject("ToolStripDropDownButton3.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton3.Name = "ToolStripDropDownButton3"
        Me.ToolStripDropDownButton3.Size = New System.Drawing.Size(133, 97)
        Me.ToolStripDropDownButton3.Text = "法定調書"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.AutoSize = False
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(48, 48)
        Me.ToolStripButton1.Text = "設定"
        Me.ToolStripButton1.Visible = False
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.AutoSize = False
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(48, 48)
        Me.ToolStripButton5.Text = "国税庁のページを開く"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.AutoSize = False
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.最新データーに更新ToolStripMenuItem, Me.強制取得ToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(48, 48)
        Me.ToolStripDropDownButton1.Text = "データの確認・取得"
        Me.ToolStripDropDownButton1.Visible = False
        '
        '最新データーに更新ToolStripMenuItem
        '
        Me.最新データーに更新ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.最新データーに更新ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.最新データーに更新ToolStripMenuItem.Name = "最新データーに更新ToolStripMenuItem"
        Me.最新データーに更新ToolStripMenuItem.Size = New System.Drawing.Size(281, 38)
        Me.最新データーに更新ToolStripMenuItem.Text = "最新データに更新"
        '
        '強制取得ToolStripMenuItem
        '
        Me.強制取得ToolStripMenuItem.BackColor = System.Drawing.Color.Navy
        Me.強制取得ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.強制取得ToolStripMenuItem.Name = "強制取得ToolStripMenuItem"
        Me.強制取得ToolStripMenuItem.Size = New System.Drawing.Size(281, 38)
        Me.強制取得ToolStripMenuItem.Text = "強制取得"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.MidnightBlue
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 1038)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 30, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1924, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(217, 32)
        Me.ToolStripProgressBar1.Visible = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.Color.White
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 144)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.WebBrowser2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.WebBrowser1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStrip2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1924, 894)
        Me.SplitContainer1.SplitterDistance = 682
        Me.SplitContainer1.SplitterWidth = 9
        Me.SplitContainer1.TabIndex = 3
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TreeView1.ForeColor = System.Drawing.Color.Blue
        Me.TreeView1.HideSelection = False
        Me.TreeView1.HotTracking = True
        Me.TreeView1.Location = New System.Drawing.Point(0, 39)
        Me.TreeView1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(682, 855)
        Me.TreeView1.TabIndex = 1
        '
        'ToolStrip3
        '
        Me.ToolStrip3.BackColor = System.Drawing.Color.MidnightBlue
        Me.ToolStrip3.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton13, Me.ToolStripButton14})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip3.Size = New System.Drawing.Size(682, 39)
        Me.ToolStrip3.TabIndex = 0
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton13.Enabled = False
        Me.ToolStripButton13.ForeColor = System.Drawing.Color.White
        Me.ToolStripButton13.Image = CType(resources.GetObject("ToolStripButton13.Image"), System.Drawing.Image)
        Me.ToolStripButton13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.Size = New System.Drawing.Size(67, 36)
        Me.ToolStripButton13.Text = "展開"
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton14.Enabled = False
        Me.ToolStripButton14.ForeColor = System.Drawing.Color.White
        Me.ToolStripButton14.Image = CType(resources.GetObject("ToolStripButton14.Image"), System.Drawing.Image)
        Me.ToolStripButton14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.Size = New System.Drawing.Size(118, 36)
        Me.ToolStripButton14.Text = "折りたたみ"
        '
        'WebBrowser2
        '
        Me.WebBrowser2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser2.Location = New System.Drawing.Point(0, 39)
        Me.WebBrowser2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.WebBrowser2.MinimumSize = New System.Drawing.Size(43, 40)
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.Size = New System.Drawing.Size(1233, 855)
        Me.WebBrowser2.TabIndex = 2
        Me.WebBrowser2.Visible = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 39)
        Me.WebBrowser1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(43, 40)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(1233, 855)
        Me.WebBrowser1.TabIndex = 1
        Me.WebBrowser1.Url = New System.Uri("http://www.vendor-site.example/?page_id=798", System.UriKind.Absolute)
        '
        'ToolStrip2
        '
        Me.ToolStrip2.BackColor = System.Drawing.Color.MidnightBlue
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox1, Me.ToolStripButton4, Me.ToolStripTextBox2, Me.ToolStripButton6, Me.ToolStripButton2})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip2.Size = New System.Drawing.Size(1233, 39)
        Me.ToolStrip2.TabIndex = 0
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(429, 39)
        Me.ToolStripTextBox1.Visible = False
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton4.Text = "抽出検索"
        Me.ToolStripButton4.Visible = False
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(320, 39)
        Me.ToolStripTextBox2.Text = "検索キーワードを入力"
        Me.ToolStripTextBox2.ToolTipText = "検索キーワードを入力"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton6.Text = "キーワード検索"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.ForeColor = System.Drawing.Color.White
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton2.Text = "最終更新日の確認"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.MidnightBlue
        Me.ClientSize = New System.Drawing.Size(1924, 1060)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Name = "Form1"
        Me.Text = "ntaQA Ver.3.1."
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents WebBrowser1 As Stubs.WebBrowser
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents WebBrowser2 As Stubs.WebBrowser
    Friend WithEvents ToolStripDropDownButton11 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripDropDownButton10 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripDropDownButton9 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripDropDownButton8 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripDropDownButton7 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripDropDownButton6 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripDropDownButton5 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripDropDownButton4 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripDropDownButton3 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents 最新データーに更新ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 強制取得ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 質疑応答事例ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 所得税ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 源泉所得税ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 譲渡所得ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 相続税贈与税ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 財産の評価ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 法人税ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 消費税ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 印紙税ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 法定調書ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 強制取得ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 最新データの確認ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 書式のコピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents その他ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 登録ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バージョン情報ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 過去データの閲覧ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 最新版の確認ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データフォルダを開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データの取得履歴を表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 電子書籍の取得ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 電子書籍の取得ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton

End Class
