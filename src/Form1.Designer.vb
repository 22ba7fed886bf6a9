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
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新規作成NToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.データベースDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.開くOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイルに出力PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.現金出納帳ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.仕訳帳ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.集計CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.総勘定元帳へ転記ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.精算表の表示SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.オプションOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.決算処理の取消DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイルインポートIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.アバウトAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BtnShiwakeKicho = New System.Windows.Forms.Button()
        Me.BtnShiwakeClear = New System.Windows.Forms.Button()
        Me.TbRemarks = New System.Windows.Forms.TextBox()
        Me.TbF0 = New System.Windows.Forms.TextBox()
        Me.TbE0 = New System.Windows.Forms.TextBox()
        Me.TbD0 = New System.Windows.Forms.TextBox()
        Me.TbC0 = New System.Windows.Forms.TextBox()
        Me.TbB0 = New System.Windows.Forms.TextBox()
        Me.TbA0 = New System.Windows.Forms.TextBox()
        Me.TbDate = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LbNendo = New System.Windows.Forms.Label()
        Me.BtnGenkinKicho = New System.Windows.Forms.Button()
        Me.BtnGenkinClear = New System.Windows.Forms.Button()
        Me.lblZandaka = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.編集ToolStripMenuItem, Me.集計CToolStripMenuItem, Me.オプションOToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(812, 26)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新規作成NToolStripMenuItem, Me.開くOToolStripMenuItem, Me.ファイルに出力PToolStripMenuItem, Me.ToolStripMenuItem1, Me.終了XToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(85, 22)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        '新規作成NToolStripMenuItem
        '
        Me.新規作成NToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.データベースDToolStripMenuItem})
        Me.新規作成NToolStripMenuItem.Name = "新規作成NToolStripMenuItem"
        Me.新規作成NToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.新規作成NToolStripMenuItem.Text = "新規作成(&N)"
        '
        'データベースDToolStripMenuItem
        '
        Me.データベースDToolStripMenuItem.Name = "データベースDToolStripMenuItem"
        Me.データベースDToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.データベースDToolStripMenuItem.Text = "データベース(&D)"
        '
        '開くOToolStripMenuItem
        '
        Me.開くOToolStripMenuItem.Name = "開くOToolStripMenuItem"
        Me.開くOToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.開くOToolStripMenuItem.Text = "開く(&O)"
        '
        'ファイルに出力PToolStripMenuItem
        '
        Me.ファイルに出力PToolStripMenuItem.Name = "ファイルに出力PToolStripMenuItem"
        Me.ファイルに出力PToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ファイルに出力PToolStripMenuItem.Text = "ファイルに出力(&P)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(174, 6)
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.終了XToolStripMenuItem.Text = "終了(&X)"
        '
        '編集ToolStripMenuItem
        '
        Me.編集ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.現金出納帳ToolStripMenuItem, Me.仕訳帳ToolStripMenuItem})
        Me.編集ToolStripMenuItem.Name = "編集ToolStripMenuItem"
        Me.編集ToolStripMenuItem.Size = New System.Drawing.Size(61, 22)
        Me.編集ToolStripMenuItem.Text = "編集(&E)"
        '
        '現金出納帳ToolStripMenuItem
        '
        Me.現金出納帳ToolStripMenuItem.Name = "現金出納帳ToolStripMenuItem"
        Me.現金出納帳ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.現金出納帳ToolStripMenuItem.Text = "現金出納帳"
        '
        '仕訳帳ToolStripMenuItem
        '
        Me.仕訳帳ToolStripMenuItem.Name = "仕訳帳ToolStripMenuItem"
        Me.仕訳帳ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.仕訳帳ToolStripMenuItem.Text = "仕訳帳"
        '
        '集計CToolStripMenuItem
        '
        Me.集計CToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.総勘定元帳へ転記ToolStripMenuItem, Me.精算表の表示SToolStripMenuItem})
        Me.集計CToolStripMenuItem.Name = "集計CToolStripMenuItem"
        Me.集計CToolStripMenuItem.Size = New System.Drawing.Size(62, 22)
        Me.集計CToolStripMenuItem.Text = "集計(&C)"
        '
        '総勘定元帳へ転記ToolStripMenuItem
        '
        Me.総勘定元帳へ転記ToolStripMenuItem.Name = "総勘定元帳へ転記ToolStripMenuItem"
        Me.総勘定元帳へ転記ToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.総勘定元帳へ転記ToolStripMenuItem.Text = "総勘定元帳へ転記(&M)"
        '
        '精算表の表示SToolStripMenuItem
        '
        Me.精算表の表示SToolStripMenuItem.Name = "精算表の表示SToolStripMenuItem"
        Me.精算表の表示SToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.精算表の表示SToolStripMenuItem.Text = "精算表の表示(&S)"
        '
        'オプションOToolStripMenuItem
        '
        Me.オプションOToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.決算処理の取消DToolStripMenuItem, Me.ファイルインポートIToolStripMenuItem})
        Me.オプションOToolStripMenuItem.Name = "オプションOToolStripMenuItem"
        Me.オプションOToolStripMenuItem.Size = New System.Drawing.Size(99, 22)
        Me.オプションOToolStripMenuItem.Text = "オプション(&O)"
        '
        '決算処理の取消DToolStripMenuItem
        '
        Me.決算処理の取消DToolStripMenuItem.Name = "決算処理の取消DToolStripMenuItem"
        Me.決算処理の取消DToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.決算処理の取消DToolStripMenuItem.Text = "決算処理の取消(&D)"
        '
        'ファイルインポートIToolStripMenuItem
        '
        Me.ファイルインポートIToolStripMenuItem.Name = "ファイルインポートIToolStripMenuItem"
        Me.ファイルインポートIToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.ファイルインポートIToolStripMenuItem.Text = "ファイルインポート(&I)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.アバウトAToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(75, 22)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'アバウトAToolStripMenuItem
        '
        Me.アバウトAToolStripMenuItem.Name = "アバウトAToolStripMenuItem"
        Me.アバウトAToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.アバウトAToolStripMenuItem.Text = "アバウト(&A)"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 281)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(812, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(812, 255)
        Me.Panel1.TabIndex = 2
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Controls.Add(Me.Panel2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(659, 255)
        Me.Panel5.TabIndex = 2
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Panel3)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 129)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(659, 126)
        Me.Panel6.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Wheat
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.BtnShiwakeKicho)
        Me.Panel3.Controls.Add(Me.BtnShiwakeClear)
        Me.Panel3.Controls.Add(Me.TbRemarks)
        Me.Panel3.Controls.Add(Me.TbF0)
        Me.Panel3.Controls.Add(Me.TbE0)
        Me.Panel3.Controls.Add(Me.TbD0)
        Me.Panel3.Controls.Add(Me.TbC0)
        Me.Panel3.Controls.Add(Me.TbB0)
        Me.Panel3.Controls.Add(Me.TbA0)
        Me.Panel3.Controls.Add(Me.TbDate)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(659, 126)
        Me.Panel3.TabIndex = 1
        '
        'BtnShiwakeKicho
        '
        Me.BtnShiwakeKicho.Location = New System.Drawing.Point(576, 10)
        Me.BtnShiwakeKicho.Name = "BtnShiwakeKicho"
        Me.BtnShiwakeKicho.Size = New System.Drawing.Size(75, 23)
        Me.BtnShiwakeKicho.TabIndex = 37
        Me.BtnShiwakeKicho.Text = "記帳"
        Me.BtnShiwakeKicho.UseVisualStyleBackColor = True
        '
        'BtnShiwakeClear
        '
        Me.BtnShiwakeClear.Location = New System.Drawing.Point(479, 10)
        Me.BtnShiwakeClear.Name = "BtnShiwakeClear"
        Me.BtnShiwakeClear.Size = New System.Drawing.Size(75, 23)
        Me.BtnShiwakeClear.TabIndex = 38
        Me.BtnShiwakeClear.Text = "クリヤ"
        Me.BtnShiwakeClear.UseVisualStyleBackColor = True
        '
        'TbRemarks
        '
        Me.TbRemarks.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TbRemarks.Location = New System.Drawing.Point(357, 79)
        Me.TbRemarks.Multiline = True
        Me.TbRemarks.Name = "TbRemarks"
        Me.TbRemarks.Size = New System.Drawing.Size(294, 40)
        Me.TbRemarks.TabIndex = 24
        '
        'TbF0
        '
        Me.TbF0.BackColor = System.Drawing.Color.Pink
        Me.TbF0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TbF0.Location = New System.Drawing.Point(463, 54)
        Me.TbF0.Name = "TbF0"
        Me.TbF0.Size = New System.Drawing.Size(64, 19)
        Me.TbF0.TabIndex = 23
        Me.TbF0.TabStop = False
        '
        'TbE0
        '
        Me.TbE0.BackColor = System.Drawing.Color.PaleTurquoise
        Me.TbE0.Location = New System.Drawing.Point(357, 55)
        Me.TbE0.Name = "TbE0"
        Me.TbE0.Size = New System.Drawing.Size(100, 19)
        Me.TbE0.TabIndex = 20
        Me.TbE0.TabStop = False
        '
        'TbD0
        '
        Me.TbD0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TbD0.Location = New System.Drawing.Point(319, 54)
        Me.TbD0.Name = "TbD0"
        Me.TbD0.Size = New System.Drawing.Size(32, 19)
        Me.TbD0.TabIndex = 19
        '
        'TbC0
        '
        Me.TbC0.BackColor = System.Drawing.SystemColors.Window
        Me.TbC0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TbC0.Location = New System.Drawing.Point(215, 56)
        Me.TbC0.Name = "TbC0"
        Me.TbC0.Size = New System.Drawing.Size(64, 19)
        Me.TbC0.TabIndex = 16
        '
        'TbB0
        '
        Me.TbB0.BackColor = System.Drawing.Color.PaleTurquoise
        Me.TbB0.Location = New System.Drawing.Point(109, 56)
        Me.TbB0.Name = "TbB0"
        Me.TbB0.Size = New System.Drawing.Size(100, 19)
        Me.TbB0.TabIndex = 15
        Me.TbB0.TabStop = False
        '
        'TbA0
        '
        Me.TbA0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TbA0.Location = New System.Drawing.Point(71, 55)
        Me.TbA0.Name = "TbA0"
        Me.TbA0.Size = New System.Drawing.Size(32, 19)
        Me.TbA0.TabIndex = 12
        '
        'TbDate
        '
        Me.TbDate.Location = New System.Drawing.Point(12, 56)
        Me.TbDate.Name = "TbDate"
        Me.TbDate.Size = New System.Drawing.Size(45, 19)
        Me.TbDate.TabIndex = 11
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(322, 82)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 12)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "摘要"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(461, 39)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 12)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "貸方金額"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(317, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 12)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "貸方勘定科目"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(213, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "借方金額"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(69, 41)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 12)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "借方勘定科目"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 41)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 12)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "月日"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(211, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 24)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "仕　訳　帳"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Thistle
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.LbNendo)
        Me.Panel2.Controls.Add(Me.BtnGenkinKicho)
        Me.Panel2.Controls.Add(Me.BtnGenkinClear)
        Me.Panel2.Controls.Add(Me.lblZandaka)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.TextBox4)
        Me.Panel2.Controls.Add(Me.TextBox3)
        Me.Panel2.Controls.Add(Me.TextBox2)
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.TextBox5)
        Me.Panel2.Controls.Add(Me.TextBox6)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(659, 129)
        Me.Panel2.TabIndex = 0
        '
        'LbNendo
        '
        Me.LbNendo.AutoSize = True
        Me.LbNendo.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LbNendo.Location = New System.Drawing.Point(10, 30)
        Me.LbNendo.Name = "LbNendo"
        Me.LbNendo.Size = New System.Drawing.Size(82, 24)
        Me.LbNendo.TabIndex = 13
        Me.LbNendo.Text = "2014年度"
        '
        'BtnGenkinKicho
        '
        Me.BtnGenkinKicho.Location = New System.Drawing.Point(576, 32)
        Me.BtnGenkinKicho.Name = "BtnGenkinKicho"
        Me.BtnGenkinKicho.Size = New System.Drawing.Size(75, 23)
        Me.BtnGenkinKicho.TabIndex = 7
        Me.BtnGenkinKicho.Text = "記帳"
        Me.BtnGenkinKicho.UseVisualStyleBackColor = True
        '
        'BtnGenkinClear
        '
        Me.BtnGenkinClear.Location = New System.Drawing.Point(479, 32)
        Me.BtnGenkinClear.Name = "BtnGenkinClear"
        Me.BtnGenkinClear.Size = New System.Drawing.Size(75, 23)
        Me.BtnGenkinClear.TabIndex = 8
        Me.BtnGenkinClear.Text = "クリヤ"
        Me.BtnGenkinClear.UseVisualStyleBackColor = True
        '
        'lblZandaka
        '
        Me.lblZandaka.AutoSize = True
        Me.lblZandaka.Location = New System.Drawing.Point(594, 65)
        Me.lblZandaka.Name = "lblZandaka"
        Me.lblZandaka.Size = New System.Drawing.Size(57, 12)
        Me.lblZandaka.TabIndex = 12
        Me.lblZandaka.Text = "\1,234,567"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(549, 65)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "残高"
        '
        'TextBox4
        '
        Me.TextBox4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox4.Location = New System.Drawing.Point(215, 83)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(64, 19)
        Me.TextBox4.TabIndex = 4
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.PaleTurquoise
        Me.TextBox3.Location = New System.Drawing.Point(109, 82)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(100, 19)
        Me.TextBox3.TabIndex = 3
        Me.TextBox3.TabStop = False
        '
        'TextBox2
        '
        Me.TextBox2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox2.Location = New System.Drawing.Point(71, 82)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(32, 19)
        Me.TextBox2.TabIndex = 2
        '
        'TextBox1
        '
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox1.Location = New System.Drawing.Point(12, 82)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(45, 19)
        Me.TextBox1.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(388, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "摘要"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(307, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "支出"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(237, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "収入"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(69, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "勘定科目"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "月日"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(211, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "現金出納帳"
        '
        'TextBox5
        '
        Me.TextBox5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox5.Location = New System.Drawing.Point(286, 83)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(65, 19)
        Me.TextBox5.TabIndex = 5
        '
        'TextBox6
        '
        Me.TextBox6.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextBox6.Location = New System.Drawing.Point(357, 83)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(294, 38)
        Me.TextBox6.TabIndex = 6
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.ListBox1)
        Me.Panel4.Controls.Add(Me.Panel7)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(659, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(153, 255)
        Me.Panel4.TabIndex = 1
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(0, 67)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(153, 188)
        Me.ListBox1.TabIndex = 2
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Panel7.Controls.Add(Me.Label15)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(153, 67)
        Me.Panel7.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(23, 33)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(106, 24)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "勘定科目一覧"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 26)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(812, 22)
        Me.TabControl1.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Khaki
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(804, 0)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "1 農業"
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(804, 0)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "2 事業"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(804, 0)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "3 家計"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(812, 303)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "会計さん(kaikei3)"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TbRemarks As System.Windows.Forms.TextBox
    Friend WithEvents TbF0 As System.Windows.Forms.TextBox
    Friend WithEvents TbE0 As System.Windows.Forms.TextBox
    Friend WithEvents TbD0 As System.Windows.Forms.TextBox
    Friend WithEvents TbC0 As System.Windows.Forms.TextBox
    Friend WithEvents TbB0 As System.Windows.Forms.TextBox
    Friend WithEvents TbA0 As System.Windows.Forms.TextBox
    Friend WithEvents TbDate As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblZandaka As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents BtnShiwakeKicho As System.Windows.Forms.Button
    Friend WithEvents BtnShiwakeClear As System.Windows.Forms.Button
    Friend WithEvents BtnGenkinKicho As System.Windows.Forms.Button
    Friend WithEvents BtnGenkinClear As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents LbNendo As System.Windows.Forms.Label
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新規作成NToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データベースDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 開くOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルに出力PToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 現金出納帳ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 仕訳帳ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 集計CToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 総勘定元帳へ転記ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 精算表の表示SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents オプションOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 決算処理の取消DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 終了XToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents アバウトAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルインポートIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
