<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCSV設定ODBC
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
        Me.lblStatusBar = New System.Windows.Forms.Label()
        Me.btn設定保存 = New System.Windows.Forms.Button()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblMail = New System.Windows.Forms.Label()
        Me.lblHomePage = New System.Windows.Forms.Label()
        Me.Lbl会社名 = New System.Windows.Forms.Label()
        Me.GBx情報 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lbl比較開始行右 = New System.Windows.Forms.Label()
        Me.lbl比較開始行左 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbl右シート名 = New System.Windows.Forms.Label()
        Me.lbl左シート名 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbl右列数 = New System.Windows.Forms.Label()
        Me.lbl左列数 = New System.Windows.Forms.Label()
        Me.lbl右行数 = New System.Windows.Forms.Label()
        Me.lbl左行数 = New System.Windows.Forms.Label()
        Me.GBx比較アルゴリズム = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtNextLineMax = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt閾値 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSearchRowMax = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt比較最大列数 = New System.Windows.Forms.TextBox()
        Me.GBxファイル形式 = New System.Windows.Forms.GroupBox()
        Me.Cmb区切文字 = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.chkColAutoSizeFg = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkCSV読込方法 = New System.Windows.Forms.CheckBox()
        Me.chkCSVType = New System.Windows.Forms.CheckBox()
        Me.chkCSVHeaderFG = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Txt認証 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtNetwork = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtMachineFrameWork = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtBuildFrameWork = New System.Windows.Forms.TextBox()
        Me.TxtOSFullName = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtComputerName = New System.Windows.Forms.TextBox()
        Me.TxtOSVersion = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtPlatform = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Txt作成日 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtVersion = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtExecutablePath = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TxtWorkFolder = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Btn画面印刷 = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GBx情報.SuspendLayout()
        Me.GBx比較アルゴリズム.SuspendLayout()
        Me.GBxファイル形式.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblStatusBar
        '
        Me.lblStatusBar.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatusBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatusBar.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStatusBar.ForeColor = System.Drawing.Color.Blue
        Me.lblStatusBar.Location = New System.Drawing.Point(8, 504)
        Me.lblStatusBar.Name = "lblStatusBar"
        Me.lblStatusBar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatusBar.Size = New System.Drawing.Size(304, 21)
        Me.lblStatusBar.TabIndex = 2
        '
        'btn設定保存
        '
        Me.btn設定保存.Location = New System.Drawing.Point(400, 502)
        Me.btn設定保存.Name = "btn設定保存"
        Me.btn設定保存.Size = New System.Drawing.Size(80, 24)
        Me.btn設定保存.TabIndex = 40
        Me.btn設定保存.Text = "設定保存"
        Me.btn設定保存.UseVisualStyleBackColor = True
        '
        'btnキャンセル
        '
        Me.btnキャンセル.Location = New System.Drawing.Point(480, 502)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(72, 24)
        Me.btnキャンセル.TabIndex = 41
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(24, 472)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(288, 12)
        Me.Label10.TabIndex = 53
        Me.Label10.Text = "※ XLSX ファイルを読込、表示する場合、"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(40, 488)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(444, 12)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "Microsoft Office 14.0 Access database  engine Object Library を、インストールして下さい。"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(4, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(556, 464)
        Me.TabControl1.TabIndex = 59
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblMail)
        Me.TabPage1.Controls.Add(Me.lblHomePage)
        Me.TabPage1.Controls.Add(Me.Lbl会社名)
        Me.TabPage1.Controls.Add(Me.GBx情報)
        Me.TabPage1.Controls.Add(Me.GBx比較アルゴリズム)
        Me.TabPage1.Controls.Add(Me.GBxファイル形式)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(548, 438)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "設定"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblMail
        '
        Me.lblMail.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMail.Location = New System.Drawing.Point(211, 420)
        Me.lblMail.Name = "lblMail"
        Me.lblMail.Size = New System.Drawing.Size(316, 12)
        Me.lblMail.TabIndex = 64
        Me.lblMail.Text = "Mail: "
        Me.lblMail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHomePage
        '
        Me.lblHomePage.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHomePage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblHomePage.Location = New System.Drawing.Point(211, 407)
        Me.lblHomePage.Name = "lblHomePage"
        Me.lblHomePage.Size = New System.Drawing.Size(316, 12)
        Me.lblHomePage.TabIndex = 63
        Me.lblHomePage.Text = "http:"
        Me.lblHomePage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl会社名
        '
        Me.Lbl会社名.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl会社名.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl会社名.Location = New System.Drawing.Point(211, 394)
        Me.Lbl会社名.Name = "Lbl会社名"
        Me.Lbl会社名.Size = New System.Drawing.Size(316, 12)
        Me.Lbl会社名.TabIndex = 62
        Me.Lbl会社名.Text = "Miroza"
        Me.Lbl会社名.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GBx情報
        '
        Me.GBx情報.Controls.Add(Me.Label20)
        Me.GBx情報.Controls.Add(Me.lbl比較開始行右)
        Me.GBx情報.Controls.Add(Me.lbl比較開始行左)
        Me.GBx情報.Controls.Add(Me.Label17)
        Me.GBx情報.Controls.Add(Me.lbl右シート名)
        Me.GBx情報.Controls.Add(Me.lbl左シート名)
        Me.GBx情報.Controls.Add(Me.Label16)
        Me.GBx情報.Controls.Add(Me.Label15)
        Me.GBx情報.Controls.Add(Me.Label13)
        Me.GBx情報.Controls.Add(Me.Label14)
        Me.GBx情報.Controls.Add(Me.lbl右列数)
        Me.GBx情報.Controls.Add(Me.lbl左列数)
        Me.GBx情報.Controls.Add(Me.lbl右行数)
        Me.GBx情報.Controls.Add(Me.lbl左行数)
        Me.GBx情報.ForeColor = System.Drawing.Color.Blue
        Me.GBx情報.Location = New System.Drawing.Point(8, 296)
        Me.GBx情報.Name = "GBx情報"
        Me.GBx情報.Size = New System.Drawing.Size(524, 92)
        Me.GBx情報.TabIndex = 61
        Me.GBx情報.TabStop = False
        Me.GBx情報.Text = " 情報 "
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(316, 20)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 20)
        Me.Label20.TabIndex = 65
        Me.Label20.Text = "比較開始"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl比較開始行右
        '
        Me.lbl比較開始行右.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl比較開始行右.Location = New System.Drawing.Point(316, 60)
        Me.lbl比較開始行右.Name = "lbl比較開始行右"
        Me.lbl比較開始行右.Size = New System.Drawing.Size(52, 20)
        Me.lbl比較開始行右.TabIndex = 64
        Me.lbl比較開始行右.Text = "比較最大列数"
        Me.lbl比較開始行右.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl比較開始行左
        '
        Me.lbl比較開始行左.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl比較開始行左.Location = New System.Drawing.Point(316, 40)
        Me.lbl比較開始行左.Name = "lbl比較開始行左"
        Me.lbl比較開始行左.Size = New System.Drawing.Size(51, 20)
        Me.lbl比較開始行左.TabIndex = 63
        Me.lbl比較開始行左.Text = "比較最大列数"
        Me.lbl比較開始行左.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Location = New System.Drawing.Point(228, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 20)
        Me.Label17.TabIndex = 62
        Me.Label17.Text = "シート名"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl右シート名
        '
        Me.lbl右シート名.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl右シート名.Location = New System.Drawing.Point(228, 60)
        Me.lbl右シート名.Name = "lbl右シート名"
        Me.lbl右シート名.Size = New System.Drawing.Size(88, 20)
        Me.lbl右シート名.TabIndex = 61
        Me.lbl右シート名.Text = "比較最大列数"
        Me.lbl右シート名.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl左シート名
        '
        Me.lbl左シート名.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl左シート名.Location = New System.Drawing.Point(228, 40)
        Me.lbl左シート名.Name = "lbl左シート名"
        Me.lbl左シート名.Size = New System.Drawing.Size(88, 20)
        Me.lbl左シート名.TabIndex = 60
        Me.lbl左シート名.Text = "比較最大列数"
        Me.lbl左シート名.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(20, 64)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 12)
        Me.Label16.TabIndex = 59
        Me.Label16.Text = "右グリッド"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(20, 44)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 12)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "左グリッド"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Location = New System.Drawing.Point(176, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 20)
        Me.Label13.TabIndex = 57
        Me.Label13.Text = "列数"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(116, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(60, 20)
        Me.Label14.TabIndex = 56
        Me.Label14.Text = "行数"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl右列数
        '
        Me.lbl右列数.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl右列数.Location = New System.Drawing.Point(176, 60)
        Me.lbl右列数.Name = "lbl右列数"
        Me.lbl右列数.Size = New System.Drawing.Size(52, 20)
        Me.lbl右列数.TabIndex = 55
        Me.lbl右列数.Text = "比較最大列数"
        Me.lbl右列数.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl左列数
        '
        Me.lbl左列数.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl左列数.Location = New System.Drawing.Point(176, 40)
        Me.lbl左列数.Name = "lbl左列数"
        Me.lbl左列数.Size = New System.Drawing.Size(51, 20)
        Me.lbl左列数.TabIndex = 54
        Me.lbl左列数.Text = "比較最大列数"
        Me.lbl左列数.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl右行数
        '
        Me.lbl右行数.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl右行数.Location = New System.Drawing.Point(116, 60)
        Me.lbl右行数.Name = "lbl右行数"
        Me.lbl右行数.Size = New System.Drawing.Size(60, 20)
        Me.lbl右行数.TabIndex = 53
        Me.lbl右行数.Text = "比較最大列数"
        Me.lbl右行数.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl左行数
        '
        Me.lbl左行数.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl左行数.Location = New System.Drawing.Point(116, 40)
        Me.lbl左行数.Name = "lbl左行数"
        Me.lbl左行数.Size = New System.Drawing.Size(60, 20)
        Me.lbl左行数.TabIndex = 52
        Me.lbl左行数.Text = "比較最大列数"
        Me.lbl左行数.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GBx比較アルゴリズム
        '
        Me.GBx比較アルゴリズム.Controls.Add(Me.Label22)
        Me.GBx比較アルゴリズム.Controls.Add(Me.Label23)
        Me.GBx比較アルゴリズム.Controls.Add(Me.txtNextLineMax)
        Me.GBx比較アルゴリズム.Controls.Add(Me.Label8)
        Me.GBx比較アルゴリズム.Controls.Add(Me.Label1)
        Me.GBx比較アルゴリズム.Controls.Add(Me.txt閾値)
        Me.GBx比較アルゴリズム.Controls.Add(Me.Label12)
        Me.GBx比較アルゴリズム.Controls.Add(Me.Label9)
        Me.GBx比較アルゴリズム.Controls.Add(Me.Label5)
        Me.GBx比較アルゴリズム.Controls.Add(Me.txtSearchRowMax)
        Me.GBx比較アルゴリズム.Controls.Add(Me.Label4)
        Me.GBx比較アルゴリズム.Controls.Add(Me.txt比較最大列数)
        Me.GBx比較アルゴリズム.ForeColor = System.Drawing.Color.Blue
        Me.GBx比較アルゴリズム.Location = New System.Drawing.Point(8, 157)
        Me.GBx比較アルゴリズム.Name = "GBx比較アルゴリズム"
        Me.GBx比較アルゴリズム.Size = New System.Drawing.Size(524, 132)
        Me.GBx比較アルゴリズム.TabIndex = 60
        Me.GBx比較アルゴリズム.TabStop = False
        Me.GBx比較アルゴリズム.Text = " 比較アルゴリズム "
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(176, 96)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(300, 12)
        Me.Label22.TabIndex = 67
        Me.Label22.Text = "連続、この回数以上、不一致行が続いたらエラーとみなす"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 96)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(92, 12)
        Me.Label23.TabIndex = 66
        Me.Label23.Text = "連続不一致行数"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNextLineMax
        '
        Me.txtNextLineMax.AllowDrop = True
        Me.txtNextLineMax.Location = New System.Drawing.Point(116, 92)
        Me.txtNextLineMax.Name = "txtNextLineMax"
        Me.txtNextLineMax.Size = New System.Drawing.Size(40, 19)
        Me.txtNextLineMax.TabIndex = 65
        Me.txtNextLineMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(160, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(296, 12)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "%   一致項目数がこれ以下だと、不一致行だとみなす。"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(54, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 12)
        Me.Label1.TabIndex = 63
        Me.Label1.Text = "閾値"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt閾値
        '
        Me.txt閾値.AllowDrop = True
        Me.txt閾値.Location = New System.Drawing.Point(116, 20)
        Me.txt閾値.Name = "txt閾値"
        Me.txt閾値.Size = New System.Drawing.Size(40, 19)
        Me.txt閾値.TabIndex = 62
        Me.txt閾値.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(176, 72)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(300, 12)
        Me.Label12.TabIndex = 61
        Me.Label12.Text = "最大、この列数までの表の比較が可能です。"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(176, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(300, 12)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "完全一致行が見つからないか、この行数、先までチェックします。"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(-4, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 12)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "先読み検査行数"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSearchRowMax
        '
        Me.txtSearchRowMax.AllowDrop = True
        Me.txtSearchRowMax.Location = New System.Drawing.Point(116, 44)
        Me.txtSearchRowMax.Name = "txtSearchRowMax"
        Me.txtSearchRowMax.Size = New System.Drawing.Size(40, 19)
        Me.txtSearchRowMax.TabIndex = 58
        Me.txtSearchRowMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(20, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 12)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "比較最大列数"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt比較最大列数
        '
        Me.txt比較最大列数.AllowDrop = True
        Me.txt比較最大列数.Location = New System.Drawing.Point(116, 68)
        Me.txt比較最大列数.Name = "txt比較最大列数"
        Me.txt比較最大列数.Size = New System.Drawing.Size(40, 19)
        Me.txt比較最大列数.TabIndex = 56
        Me.txt比較最大列数.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GBxファイル形式
        '
        Me.GBxファイル形式.Controls.Add(Me.Cmb区切文字)
        Me.GBxファイル形式.Controls.Add(Me.Label21)
        Me.GBxファイル形式.Controls.Add(Me.Label19)
        Me.GBxファイル形式.Controls.Add(Me.chkColAutoSizeFg)
        Me.GBxファイル形式.Controls.Add(Me.Label18)
        Me.GBxファイル形式.Controls.Add(Me.Label7)
        Me.GBxファイル形式.Controls.Add(Me.chkCSV読込方法)
        Me.GBxファイル形式.Controls.Add(Me.chkCSVType)
        Me.GBxファイル形式.Controls.Add(Me.chkCSVHeaderFG)
        Me.GBxファイル形式.Controls.Add(Me.Label6)
        Me.GBxファイル形式.Controls.Add(Me.Label3)
        Me.GBxファイル形式.Controls.Add(Me.Label2)
        Me.GBxファイル形式.ForeColor = System.Drawing.Color.Blue
        Me.GBxファイル形式.Location = New System.Drawing.Point(8, 8)
        Me.GBxファイル形式.Name = "GBxファイル形式"
        Me.GBxファイル形式.Size = New System.Drawing.Size(524, 140)
        Me.GBxファイル形式.TabIndex = 59
        Me.GBxファイル形式.TabStop = False
        Me.GBxファイル形式.Text = " ファイル形式  "
        '
        'Cmb区切文字
        '
        Me.Cmb区切文字.FormattingEnabled = True
        Me.Cmb区切文字.Items.AddRange(New Object() {"カンマ", "タブ"})
        Me.Cmb区切文字.Location = New System.Drawing.Point(116, 112)
        Me.Cmb区切文字.Name = "Cmb区切文字"
        Me.Cmb区切文字.Size = New System.Drawing.Size(56, 20)
        Me.Cmb区切文字.TabIndex = 61
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 116)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(92, 12)
        Me.Label21.TabIndex = 60
        Me.Label21.Text = "区切文字"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(300, 96)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(204, 12)
        Me.Label19.TabIndex = 59
        Me.Label19.Text = "行数が多いと、非常に時間がかかる。"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkColAutoSizeFg
        '
        Me.chkColAutoSizeFg.AutoSize = True
        Me.chkColAutoSizeFg.Location = New System.Drawing.Point(116, 92)
        Me.chkColAutoSizeFg.Name = "chkColAutoSizeFg"
        Me.chkColAutoSizeFg.Size = New System.Drawing.Size(177, 16)
        Me.chkColAutoSizeFg.TabIndex = 46
        Me.chkColAutoSizeFg.Text = "読込時に列幅を自動調整する。"
        Me.chkColAutoSizeFg.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 92)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(92, 12)
        Me.Label18.TabIndex = 45
        Me.Label18.Text = "列幅自動調整"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(132, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(344, 12)
        Me.Label7.TabIndex = 44
        Me.Label7.Text = "途中で列数の変化するCSVの場合、チェックを外す（ただし、読込表示は遅い）"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Visible = False
        '
        'chkCSV読込方法
        '
        Me.chkCSV読込方法.AutoSize = True
        Me.chkCSV読込方法.Location = New System.Drawing.Point(116, 52)
        Me.chkCSV読込方法.Name = "chkCSV読込方法"
        Me.chkCSV読込方法.Size = New System.Drawing.Size(259, 16)
        Me.chkCSV読込方法.TabIndex = 43
        Me.chkCSV読込方法.Text = "高速に読込表示（途中で、列数が変わるとエラー）"
        Me.chkCSV読込方法.UseVisualStyleBackColor = True
        Me.chkCSV読込方法.Visible = False
        '
        'chkCSVType
        '
        Me.chkCSVType.AutoSize = True
        Me.chkCSVType.Location = New System.Drawing.Point(116, 32)
        Me.chkCSVType.Name = "chkCSVType"
        Me.chkCSVType.Size = New System.Drawing.Size(257, 16)
        Me.chkCSVType.TabIndex = 42
        Me.chkCSVType.Text = "CSV項目は、ダブルクォーテーションで囲まれている"
        Me.chkCSVType.UseVisualStyleBackColor = True
        '
        'chkCSVHeaderFG
        '
        Me.chkCSVHeaderFG.AutoSize = True
        Me.chkCSVHeaderFG.Location = New System.Drawing.Point(116, 12)
        Me.chkCSVHeaderFG.Name = "chkCSVHeaderFG"
        Me.chkCSVHeaderFG.Size = New System.Drawing.Size(153, 16)
        Me.chkCSVHeaderFG.TabIndex = 41
        Me.chkCSVHeaderFG.Text = "ヘッダー行付 ＣＳＶ ファイル"
        Me.chkCSVHeaderFG.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 12)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "CSV読込方法"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(36, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 16)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "ＣＳＶタイプ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(38, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 12)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "ヘッダー付か"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label35)
        Me.TabPage3.Controls.Add(Me.Txt認証)
        Me.TabPage3.Controls.Add(Me.Label34)
        Me.TabPage3.Controls.Add(Me.txtNetwork)
        Me.TabPage3.Controls.Add(Me.Label33)
        Me.TabPage3.Controls.Add(Me.TxtMachineFrameWork)
        Me.TabPage3.Controls.Add(Me.Label32)
        Me.TabPage3.Controls.Add(Me.txtBuildFrameWork)
        Me.TabPage3.Controls.Add(Me.TxtOSFullName)
        Me.TabPage3.Controls.Add(Me.Label31)
        Me.TabPage3.Controls.Add(Me.Label30)
        Me.TabPage3.Controls.Add(Me.txtComputerName)
        Me.TabPage3.Controls.Add(Me.TxtOSVersion)
        Me.TabPage3.Controls.Add(Me.Label29)
        Me.TabPage3.Controls.Add(Me.TxtPlatform)
        Me.TabPage3.Controls.Add(Me.Label28)
        Me.TabPage3.Controls.Add(Me.Txt作成日)
        Me.TabPage3.Controls.Add(Me.Label27)
        Me.TabPage3.Controls.Add(Me.TxtVersion)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Controls.Add(Me.TxtExecutablePath)
        Me.TabPage3.Controls.Add(Me.Label26)
        Me.TabPage3.Controls.Add(Me.TxtWorkFolder)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(548, 438)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "環境"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(20, 140)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(66, 13)
        Me.Label35.TabIndex = 75
        Me.Label35.Text = "認証"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Txt認証
        '
        Me.Txt認証.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt認証.Location = New System.Drawing.Point(88, 136)
        Me.Txt認証.Name = "Txt認証"
        Me.Txt認証.ReadOnly = True
        Me.Txt認証.Size = New System.Drawing.Size(112, 19)
        Me.Txt認証.TabIndex = 74
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(412, 88)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(66, 13)
        Me.Label34.TabIndex = 73
        Me.Label34.Text = "Network"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNetwork
        '
        Me.txtNetwork.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtNetwork.Location = New System.Drawing.Point(488, 84)
        Me.txtNetwork.Name = "txtNetwork"
        Me.txtNetwork.ReadOnly = True
        Me.txtNetwork.Size = New System.Drawing.Size(56, 19)
        Me.txtNetwork.TabIndex = 72
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(192, 88)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(88, 13)
        Me.Label33.TabIndex = 71
        Me.Label33.Text = "MachineFrameWork"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMachineFrameWork
        '
        Me.TxtMachineFrameWork.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtMachineFrameWork.Location = New System.Drawing.Point(284, 84)
        Me.TxtMachineFrameWork.Name = "TxtMachineFrameWork"
        Me.TxtMachineFrameWork.ReadOnly = True
        Me.TxtMachineFrameWork.Size = New System.Drawing.Size(92, 19)
        Me.TxtMachineFrameWork.TabIndex = 70
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(4, 88)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(82, 13)
        Me.Label32.TabIndex = 69
        Me.Label32.Text = "BuildFrameWork"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBuildFrameWork
        '
        Me.txtBuildFrameWork.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBuildFrameWork.Location = New System.Drawing.Point(88, 84)
        Me.txtBuildFrameWork.Name = "txtBuildFrameWork"
        Me.txtBuildFrameWork.ReadOnly = True
        Me.txtBuildFrameWork.Size = New System.Drawing.Size(92, 19)
        Me.txtBuildFrameWork.TabIndex = 68
        '
        'TxtOSFullName
        '
        Me.TxtOSFullName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtOSFullName.Location = New System.Drawing.Point(312, 60)
        Me.TxtOSFullName.Name = "TxtOSFullName"
        Me.TxtOSFullName.ReadOnly = True
        Me.TxtOSFullName.Size = New System.Drawing.Size(232, 19)
        Me.TxtOSFullName.TabIndex = 67
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(344, 40)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(56, 13)
        Me.Label31.TabIndex = 66
        Me.Label31.Text = "Computer"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(160, 64)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(56, 13)
        Me.Label30.TabIndex = 66
        Me.Label30.Text = "OSVersion"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtComputerName
        '
        Me.txtComputerName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtComputerName.Location = New System.Drawing.Point(404, 36)
        Me.txtComputerName.Name = "txtComputerName"
        Me.txtComputerName.ReadOnly = True
        Me.txtComputerName.Size = New System.Drawing.Size(140, 19)
        Me.txtComputerName.TabIndex = 65
        '
        'TxtOSVersion
        '
        Me.TxtOSVersion.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtOSVersion.Location = New System.Drawing.Point(216, 60)
        Me.TxtOSVersion.Name = "TxtOSVersion"
        Me.TxtOSVersion.ReadOnly = True
        Me.TxtOSVersion.Size = New System.Drawing.Size(92, 19)
        Me.TxtOSVersion.TabIndex = 65
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(30, 64)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(56, 13)
        Me.Label29.TabIndex = 64
        Me.Label29.Text = "Platform"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtPlatform
        '
        Me.TxtPlatform.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPlatform.Location = New System.Drawing.Point(88, 60)
        Me.TxtPlatform.Name = "TxtPlatform"
        Me.TxtPlatform.ReadOnly = True
        Me.TxtPlatform.Size = New System.Drawing.Size(68, 19)
        Me.TxtPlatform.TabIndex = 63
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(174, 40)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(42, 13)
        Me.Label28.TabIndex = 62
        Me.Label28.Text = "作成日"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Txt作成日
        '
        Me.Txt作成日.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt作成日.Location = New System.Drawing.Point(216, 36)
        Me.Txt作成日.Name = "Txt作成日"
        Me.Txt作成日.ReadOnly = True
        Me.Txt作成日.Size = New System.Drawing.Size(124, 19)
        Me.Txt作成日.TabIndex = 61
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(20, 40)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(66, 13)
        Me.Label27.TabIndex = 60
        Me.Label27.Text = "Version"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtVersion
        '
        Me.TxtVersion.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtVersion.Location = New System.Drawing.Point(88, 36)
        Me.TxtVersion.Name = "TxtVersion"
        Me.TxtVersion.ReadOnly = True
        Me.TxtVersion.Size = New System.Drawing.Size(68, 19)
        Me.TxtVersion.TabIndex = 59
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(20, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(66, 13)
        Me.Label25.TabIndex = 58
        Me.Label25.Text = "アプリパス"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtExecutablePath
        '
        Me.TxtExecutablePath.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtExecutablePath.Location = New System.Drawing.Point(88, 12)
        Me.TxtExecutablePath.Name = "TxtExecutablePath"
        Me.TxtExecutablePath.ReadOnly = True
        Me.TxtExecutablePath.Size = New System.Drawing.Size(456, 19)
        Me.TxtExecutablePath.TabIndex = 57
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(20, 116)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(66, 13)
        Me.Label26.TabIndex = 56
        Me.Label26.Text = "WorkFolder"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtWorkFolder
        '
        Me.TxtWorkFolder.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtWorkFolder.Location = New System.Drawing.Point(88, 112)
        Me.TxtWorkFolder.Name = "TxtWorkFolder"
        Me.TxtWorkFolder.ReadOnly = True
        Me.TxtWorkFolder.Size = New System.Drawing.Size(456, 19)
        Me.TxtWorkFolder.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(548, 438)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "その他"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Btn画面印刷
        '
        Me.Btn画面印刷.Location = New System.Drawing.Point(320, 502)
        Me.Btn画面印刷.Name = "Btn画面印刷"
        Me.Btn画面印刷.Size = New System.Drawing.Size(80, 24)
        Me.Btn画面印刷.TabIndex = 60
        Me.Btn画面印刷.Text = "画面印刷"
        Me.Btn画面印刷.UseVisualStyleBackColor = True
        '
        'FrmCSV設定ODBC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(563, 532)
        Me.Controls.Add(Me.Btn画面印刷)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.btn設定保存)
        Me.Controls.Add(Me.lblStatusBar)
        Me.Name = "FrmCSV設定ODBC"
        Me.Text = "設定画面"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GBx情報.ResumeLayout(False)
        Me.GBx比較アルゴリズム.ResumeLayout(False)
        Me.GBx比較アルゴリズム.PerformLayout()
        Me.GBxファイル形式.ResumeLayout(False)
        Me.GBxファイル形式.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lblStatusBar As System.Windows.Forms.Label
    Friend WithEvents btn設定保存 As System.Windows.Forms.Button
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GBx情報 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lbl比較開始行右 As System.Windows.Forms.Label
    Friend WithEvents lbl比較開始行左 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbl右シート名 As System.Windows.Forms.Label
    Friend WithEvents lbl左シート名 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl右列数 As System.Windows.Forms.Label
    Friend WithEvents lbl左列数 As System.Windows.Forms.Label
    Friend WithEvents lbl右行数 As System.Windows.Forms.Label
    Friend WithEvents lbl左行数 As System.Windows.Forms.Label
    Friend WithEvents GBx比較アルゴリズム As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtNextLineMax As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt閾値 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSearchRowMax As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt比較最大列数 As System.Windows.Forms.TextBox
    Friend WithEvents GBxファイル形式 As System.Windows.Forms.GroupBox
    Friend WithEvents Cmb区切文字 As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents chkColAutoSizeFg As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkCSV読込方法 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSVType As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSVHeaderFG As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lblHomePage As System.Windows.Forms.Label
    Friend WithEvents Lbl会社名 As System.Windows.Forms.Label
    Friend WithEvents lblMail As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TxtWorkFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtExecutablePath As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtVersion As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Txt作成日 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtPlatform As System.Windows.Forms.TextBox
    Friend WithEvents TxtOSFullName As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtOSVersion As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtComputerName As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TxtMachineFrameWork As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtBuildFrameWork As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtNetwork As System.Windows.Forms.TextBox
    Friend WithEvents Btn画面印刷 As System.Windows.Forms.Button
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Txt認証 As System.Windows.Forms.TextBox
End Class
