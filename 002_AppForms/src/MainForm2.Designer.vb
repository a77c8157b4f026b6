<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm2))
        Me.lblStatusBar = New System.Windows.Forms.Label()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu読込 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu保存 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu削除 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuInport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu連続Inport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu連続Export = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuCSV暗号化復号化 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuSQL文実行 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuCSV比較 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuAccess関連 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu予約語調査 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuフィールド予約語調査 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuデータ件数調査 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuDB定義一覧出力 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu出力先フォルダ開く = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenu列幅調整 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu画面印刷 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu終了 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu編集 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu行コピー = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu行挿入 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu行上書 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu行削除 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu空行挿入 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu末尾空行挿入 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuTableList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuフィールド一覧 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu設定 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu接続文字列設定 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuフィールド定義 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu定義ファイル出力 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenutxt接続先選択 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripCombo接続先選択 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuオプション = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu解除キー登録 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuデータ型判定 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu情報 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmbSQL = New System.Windows.Forms.ComboBox()
        Me.btn読込 = New System.Windows.Forms.Button()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.Btn編集 = New System.Windows.Forms.Button()
        Me.btn削除 = New System.Windows.Forms.Button()
        Me.dgv_main = New System.Windows.Forms.DataGridView()
        Me.txt絞込履歴 = New System.Windows.Forms.TextBox()
        Me.MenuStrip.SuspendLayout()
        CType(Me.dgv_main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStatusBar
        '
        Me.lblStatusBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatusBar.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStatusBar.ForeColor = System.Drawing.Color.Blue
        Me.lblStatusBar.Location = New System.Drawing.Point(4, 440)
        Me.lblStatusBar.Name = "lblStatusBar"
        Me.lblStatusBar.Size = New System.Drawing.Size(788, 21)
        Me.lblStatusBar.TabIndex = 2045
        Me.lblStatusBar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuFile, Me.ToolStripMenu編集, Me.ToolStripMenuTableList, Me.ToolStripMenuフィールド一覧, Me.ToolStripMenu設定, Me.ToolStripMenuオプション})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(886, 26)
        Me.MenuStrip.TabIndex = 2046
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'ToolStripMenuFile
        '
        Me.ToolStripMenuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenu読込, Me.ToolStripMenu保存, Me.ToolStripMenu削除, Me.ToolStripSeparator1, Me.ToolStripMenuInport, Me.ToolStripMenuExport, Me.ToolStripMenu連続Inport, Me.ToolStripMenu連続Export, Me.ToolStripMenuCSV暗号化復号化, Me.ToolStripSeparator3, Me.ToolStripMenuSQL文実行, Me.ToolStripMenuCSV比較, Me.ToolStripMenuAccess関連, Me.ToolStripMenu予約語調査, Me.ToolStripMenuフィールド予約語調査, Me.ToolStripSeparator5, Me.ToolStripMenuデータ件数調査, Me.ToolStripMenuDB定義一覧出力, Me.ToolStripMenu出力先フォルダ開く, Me.ToolStripSeparator2, Me.ToolStripMenu列幅調整, Me.ToolStripMenu画面印刷, Me.ToolStripMenu終了})
        Me.ToolStripMenuFile.Name = "ToolStripMenuFile"
        Me.ToolStripMenuFile.Size = New System.Drawing.Size(40, 22)
        Me.ToolStripMenuFile.Text = "File"
        '
        'ToolStripMenu読込
        '
        Me.ToolStripMenu読込.Name = "ToolStripMenu読込"
        Me.ToolStripMenu読込.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenu読込.Text = "読込"
        '
        'ToolStripMenu保存
        '
        Me.ToolStripMenu保存.Name = "ToolStripMenu保存"
        Me.ToolStripMenu保存.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenu保存.Text = "保存"
        '
        'ToolStripMenu削除
        '
        Me.ToolStripMenu削除.Name = "ToolStripMenu削除"
        Me.ToolStripMenu削除.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenu削除.Text = "削除"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuInport
        '
        Me.ToolStripMenuInport.Name = "ToolStripMenuInport"
        Me.ToolStripMenuInport.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuInport.Text = "Inport"
        '
        'ToolStripMenuExport
        '
        Me.ToolStripMenuExport.Name = "ToolStripMenuExport"
        Me.ToolStripMenuExport.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuExport.Text = "Export"
        '
        'ToolStripMenu連続Inport
        '
        Me.ToolStripMenu連続Inport.Name = "ToolStripMenu連続Inport"
        Me.ToolStripMenu連続Inport.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenu連続Inport.Text = "連続Inport"
        '
        'ToolStripMenu連続Export
        '
        Me.ToolStripMenu連続Export.Name = "ToolStripMenu連続Export"
        Me.ToolStripMenu連続Export.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenu連続Export.Text = "連続Export"
        '
        'ToolStripMenuCSV暗号化復号化
        '
        Me.ToolStripMenuCSV暗号化復号化.Name = "ToolStripMenuCSV暗号化復号化"
        Me.ToolStripMenuCSV暗号化復号化.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuCSV暗号化復号化.Text = "CSV暗号化復号化"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuSQL文実行
        '
        Me.ToolStripMenuSQL文実行.Name = "ToolStripMenuSQL文実行"
        Me.ToolStripMenuSQL文実行.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuSQL文実行.Text = "SQL文実行"
        '
        'ToolStripMenuCSV比較
        '
        Me.ToolStripMenuCSV比較.Name = "ToolStripMenuCSV比較"
        Me.ToolStripMenuCSV比較.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuCSV比較.Text = "CSV比較"
        '
        'ToolStripMenuAccess関連
        '
        Me.ToolStripMenuAccess関連.Name = "ToolStripMenuAccess関連"
        Me.ToolStripMenuAccess関連.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuAccess関連.Text = "Access 関連"
        '
        'ToolStripMenu予約語調査
        '
        Me.ToolStripMenu予約語調査.Name = "ToolStripMenu予約語調査"
        Me.ToolStripMenu予約語調査.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenu予約語調査.Text = "予約語調査"
        '
        'ToolStripMenuフィールド予約語調査
        '
        Me.ToolStripMenuフィールド予約語調査.Name = "ToolStripMenuフィールド予約語調査"
        Me.ToolStripMenuフィールド予約語調査.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuフィールド予約語調査.Text = "フィールド予約語調査"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuデータ件数調査
        '
        Me.ToolStripMenuデータ件数調査.Name = "ToolStripMenuデータ件数調査"
        Me.ToolStripMenuデータ件数調査.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuデータ件数調査.Text = "データ件数調査"
        '
        'ToolStripMenuDB定義一覧出力
        '
        Me.ToolStripMenuDB定義一覧出力.Name = "ToolStripMenuDB定義一覧出力"
        Me.ToolStripMenuDB定義一覧出力.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuDB定義一覧出力.Text = "DB定義一覧出力"
        '
        'ToolStripMenu出力先フォルダ開く
        '
        Me.ToolStripMenu出力先フォルダ開く.Name = "ToolStripMenu出力先フォルダ開く"
        Me.ToolStripMenu出力先フォルダ開く.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenu出力先フォルダ開く.Text = "出力先フォルダ開く"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenu列幅調整
        '
        Me.ToolStripMenu列幅調整.Name = "ToolStripMenu列幅調整"
        Me.ToolStripMenu列幅調整.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenu列幅調整.Text = "列幅調整"
        '
        'ToolStripMenu画面印刷
        '
        Me.ToolStripMenu画面印刷.Name = "ToolStripMenu画面印刷"
        Me.ToolStripMenu画面印刷.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenu画面印刷.Text = "画面印刷"
        '
        'ToolStripMenu終了
        '
        Me.ToolStripMenu終了.Name = "ToolStripMenu終了"
        Me.ToolStripMenu終了.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenu終了.Text = "終了"
        '
        'ToolStripMenu編集
        '
        Me.ToolStripMenu編集.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenu行コピー, Me.ToolStripMenu行挿入, Me.ToolStripMenu行上書, Me.ToolStripMenu行削除, Me.ToolStripMenu空行挿入, Me.ToolStripMenu末尾空行挿入})
        Me.ToolStripMenu編集.Name = "ToolStripMenu編集"
        Me.ToolStripMenu編集.Size = New System.Drawing.Size(44, 22)
        Me.ToolStripMenu編集.Text = "編集"
        '
        'ToolStripMenu行コピー
        '
        Me.ToolStripMenu行コピー.Name = "ToolStripMenu行コピー"
        Me.ToolStripMenu行コピー.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenu行コピー.Text = "行コピー"
        '
        'ToolStripMenu行挿入
        '
        Me.ToolStripMenu行挿入.Name = "ToolStripMenu行挿入"
        Me.ToolStripMenu行挿入.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenu行挿入.Text = "行挿入"
        '
        'ToolStripMenu行上書
        '
        Me.ToolStripMenu行上書.Name = "ToolStripMenu行上書"
        Me.ToolStripMenu行上書.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenu行上書.Text = "行上書"
        '
        'ToolStripMenu行削除
        '
        Me.ToolStripMenu行削除.Name = "ToolStripMenu行削除"
        Me.ToolStripMenu行削除.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenu行削除.Text = "行削除"
        '
        'ToolStripMenu空行挿入
        '
        Me.ToolStripMenu空行挿入.Name = "ToolStripMenu空行挿入"
        Me.ToolStripMenu空行挿入.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenu空行挿入.Text = "空行挿入"
        '
        'ToolStripMenu末尾空行挿入
        '
        Me.ToolStripMenu末尾空行挿入.Name = "ToolStripMenu末尾空行挿入"
        Me.ToolStripMenu末尾空行挿入.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenu末尾空行挿入.Text = "末尾空行挿入"
        '
        'ToolStripMenuTableList
        '
        Me.ToolStripMenuTableList.Name = "ToolStripMenuTableList"
        Me.ToolStripMenuTableList.Size = New System.Drawing.Size(92, 22)
        Me.ToolStripMenuTableList.Text = "テーブル一覧"
        '
        'ToolStripMenuフィールド一覧
        '
        Me.ToolStripMenuフィールド一覧.Name = "ToolStripMenuフィールド一覧"
        Me.ToolStripMenuフィールド一覧.Size = New System.Drawing.Size(104, 22)
        Me.ToolStripMenuフィールド一覧.Text = "フィールド一覧"
        '
        'ToolStripMenu設定
        '
        Me.ToolStripMenu設定.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenu接続文字列設定, Me.ToolStripMenuフィールド定義, Me.ToolStripMenu定義ファイル出力, Me.ToolStripMenutxt接続先選択, Me.ToolStripCombo接続先選択})
        Me.ToolStripMenu設定.Name = "ToolStripMenu設定"
        Me.ToolStripMenu設定.Size = New System.Drawing.Size(44, 22)
        Me.ToolStripMenu設定.Text = "設定"
        '
        'ToolStripMenu接続文字列設定
        '
        Me.ToolStripMenu接続文字列設定.Name = "ToolStripMenu接続文字列設定"
        Me.ToolStripMenu接続文字列設定.Size = New System.Drawing.Size(230, 22)
        Me.ToolStripMenu接続文字列設定.Text = "接続文字列設定"
        '
        'ToolStripMenuフィールド定義
        '
        Me.ToolStripMenuフィールド定義.Name = "ToolStripMenuフィールド定義"
        Me.ToolStripMenuフィールド定義.Size = New System.Drawing.Size(230, 22)
        Me.ToolStripMenuフィールド定義.Text = "フィールド定義"
        '
        'ToolStripMenu定義ファイル出力
        '
        Me.ToolStripMenu定義ファイル出力.Name = "ToolStripMenu定義ファイル出力"
        Me.ToolStripMenu定義ファイル出力.Size = New System.Drawing.Size(230, 22)
        Me.ToolStripMenu定義ファイル出力.Text = "定義ファイル出力"
        '
        'ToolStripMenutxt接続先選択
        '
        Me.ToolStripMenutxt接続先選択.Name = "ToolStripMenutxt接続先選択"
        Me.ToolStripMenutxt接続先選択.Size = New System.Drawing.Size(230, 22)
        Me.ToolStripMenutxt接続先選択.Text = "- 接続先選択 ----"
        '
        'ToolStripCombo接続先選択
        '
        Me.ToolStripCombo接続先選択.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripCombo接続先選択.MaxDropDownItems = 20
        Me.ToolStripCombo接続先選択.Name = "ToolStripCombo接続先選択"
        Me.ToolStripCombo接続先選択.Size = New System.Drawing.Size(170, 26)
        '
        'ToolStripMenuオプション
        '
        Me.ToolStripMenuオプション.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenu解除キー登録, Me.ToolStripSeparator4, Me.ToolStripMenuデータ型判定, Me.ToolStripMenu情報})
        Me.ToolStripMenuオプション.Name = "ToolStripMenuオプション"
        Me.ToolStripMenuオプション.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuオプション.Text = "オプション"
        '
        'ToolStripMenu解除キー登録
        '
        Me.ToolStripMenu解除キー登録.Name = "ToolStripMenu解除キー登録"
        Me.ToolStripMenu解除キー登録.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenu解除キー登録.Text = "解除キー登録"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(145, 6)
        '
        'ToolStripMenuデータ型判定
        '
        Me.ToolStripMenuデータ型判定.Name = "ToolStripMenuデータ型判定"
        Me.ToolStripMenuデータ型判定.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuデータ型判定.Text = "データ型判定"
        '
        'ToolStripMenu情報
        '
        Me.ToolStripMenu情報.Name = "ToolStripMenu情報"
        Me.ToolStripMenu情報.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenu情報.Text = "情報"
        '
        'CmbSQL
        '
        Me.CmbSQL.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbSQL.FormattingEnabled = True
        Me.CmbSQL.Location = New System.Drawing.Point(0, 48)
        Me.CmbSQL.Name = "CmbSQL"
        Me.CmbSQL.Size = New System.Drawing.Size(736, 23)
        Me.CmbSQL.TabIndex = 2047
        '
        'btn読込
        '
        Me.btn読込.Location = New System.Drawing.Point(744, 48)
        Me.btn読込.Name = "btn読込"
        Me.btn読込.Size = New System.Drawing.Size(44, 24)
        Me.btn読込.TabIndex = 2048
        Me.btn読込.Text = "読込"
        Me.btn読込.UseVisualStyleBackColor = True
        '
        'btnキャンセル
        '
        Me.btnキャンセル.Location = New System.Drawing.Point(796, 440)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(84, 24)
        Me.btnキャンセル.TabIndex = 2049
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'Btn編集
        '
        Me.Btn編集.Location = New System.Drawing.Point(796, 48)
        Me.Btn編集.Name = "Btn編集"
        Me.Btn編集.Size = New System.Drawing.Size(44, 24)
        Me.Btn編集.TabIndex = 2050
        Me.Btn編集.Text = "編集"
        Me.Btn編集.UseVisualStyleBackColor = True
        '
        'btn削除
        '
        Me.btn削除.Location = New System.Drawing.Point(840, 48)
        Me.btn削除.Name = "btn削除"
        Me.btn削除.Size = New System.Drawing.Size(44, 24)
        Me.btn削除.TabIndex = 2051
        Me.btn削除.Text = "削除"
        Me.btn削除.UseVisualStyleBackColor = True
        '
        'dgv_main
        '
        Me.dgv_main.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_main.Location = New System.Drawing.Point(312, 176)
        Me.dgv_main.Name = "dgv_main"
        Me.dgv_main.RowTemplate.Height = 21
        Me.dgv_main.Size = New System.Drawing.Size(292, 140)
        Me.dgv_main.TabIndex = 2052
        '
        'txt絞込履歴
        '
        Me.txt絞込履歴.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txt絞込履歴.Enabled = False
        Me.txt絞込履歴.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt絞込履歴.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt絞込履歴.Location = New System.Drawing.Point(0, 24)
        Me.txt絞込履歴.Name = "txt絞込履歴"
        Me.txt絞込履歴.Size = New System.Drawing.Size(876, 19)
        Me.txt絞込履歴.TabIndex = 2053
        '
        'MainForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(886, 464)
        Me.Controls.Add(Me.txt絞込履歴)
        Me.Controls.Add(Me.dgv_main)
        Me.Controls.Add(Me.btn削除)
        Me.Controls.Add(Me.Btn編集)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.btn読込)
        Me.Controls.Add(Me.CmbSQL)
        Me.Controls.Add(Me.lblStatusBar)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "FrmDGV_ViewerODBC"
        Me.Text = "DB EditroODBC"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.dgv_main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStatusBar As System.Windows.Forms.Label
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents CmbSQL As System.Windows.Forms.ComboBox
    Friend WithEvents btn読込 As System.Windows.Forms.Button
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents Btn編集 As System.Windows.Forms.Button
    Friend WithEvents btn削除 As System.Windows.Forms.Button
    Friend WithEvents dgv_main As System.Windows.Forms.DataGridView
    Friend WithEvents txt絞込履歴 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu画面印刷 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu終了 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu設定 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu接続文字列設定 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenutxt接続先選択 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripCombo接続先選択 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuオプション As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuTableList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuフィールド一覧 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuInport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuデータ型判定 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu編集 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu行コピー As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu行挿入 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu行上書 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu行削除 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu空行挿入 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu末尾空行挿入 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu読込 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu保存 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu削除 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuフィールド定義 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuSQL文実行 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenu連続Inport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu連続Export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuCSV比較 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuAccess関連 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu定義ファイル出力 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu解除キー登録 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenu情報 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuデータ件数調査 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuDB定義一覧出力 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenu出力先フォルダ開く As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuCSV暗号化復号化 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu予約語調査 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuフィールド予約語調査 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu列幅調整 As System.Windows.Forms.ToolStripMenuItem
End Class
