<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OdbcImportForm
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
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.LblStatusBar = New System.Windows.Forms.Label()
        Me.TableNameLabel = New System.Windows.Forms.Label()
        Me.TxtTableName = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.InputFormatLabel = New System.Windows.Forms.Label()
        Me.XlsRadio = New System.Windows.Forms.RadioButton()
        Me.CsvRadio = New System.Windows.Forms.RadioButton()
        Me.CsvGroupBox = New System.Windows.Forms.GroupBox()
        Me.CmbEncrypt = New System.Windows.Forms.ComboBox()
        Me.TrimTrailingSpacesCheck = New System.Windows.Forms.CheckBox()
        Me.DateToIntCheck = New System.Windows.Forms.CheckBox()
        Me.EncryptLabel = New System.Windows.Forms.Label()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.TextFieldLabel = New System.Windows.Forms.Label()
        Me.SingleQuoteRadio = New System.Windows.Forms.RadioButton()
        Me.DoubleQuoteRadio = New System.Windows.Forms.RadioButton()
        Me.NoQuoteRadio = New System.Windows.Forms.RadioButton()
        Me.TxtPassword = New System.Windows.Forms.TextBox()
        Me.EncodingLabel = New System.Windows.Forms.Label()
        Me.DelimiterLabel = New System.Windows.Forms.Label()
        Me.CmbEscapeType = New System.Windows.Forms.ComboBox()
        Me.CmbDelimiter = New System.Windows.Forms.ComboBox()
        Me.TitleRowCheck = New System.Windows.Forms.CheckBox()
        Me.ExecuteQueryButton = New System.Windows.Forms.Button()
        Me.LoadButton = New System.Windows.Forms.Button()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.TargetLabel = New System.Windows.Forms.Label()
        Me.TxtInFileName = New System.Windows.Forms.TextBox()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.XlsGroupBox = New System.Windows.Forms.GroupBox()
        Me.XlsVerLabel = New System.Windows.Forms.Label()
        Me.CmbXlsVersion = New System.Windows.Forms.ComboBox()
        Me.KeepFileNameCheck = New System.Windows.Forms.CheckBox()
        Me.CmbQuery = New System.Windows.Forms.ComboBox()
        Me.QueryLabel = New System.Windows.Forms.Label()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CsvGroupBox.SuspendLayout()
        Me.XlsGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Dgv
        '
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Location = New System.Drawing.Point(4, 360)
        Me.Dgv.Name = "dgv"
        Me.Dgv.RowTemplate.Height = 21
        Me.Dgv.Size = New System.Drawing.Size(524, 104)
        Me.Dgv.TabIndex = 2054
        '
        'LblStatusBar
        '
        Me.LblStatusBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblStatusBar.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblStatusBar.Location = New System.Drawing.Point(4, 520)
        Me.LblStatusBar.Name = "lblStatusBar"
        Me.LblStatusBar.Size = New System.Drawing.Size(520, 21)
        Me.LblStatusBar.TabIndex = 2053
        '
        'TableNameLabel
        '
        Me.TableNameLabel.Location = New System.Drawing.Point(20, 28)
        Me.TableNameLabel.Name = "Label4"
        Me.TableNameLabel.Size = New System.Drawing.Size(60, 20)
        Me.TableNameLabel.TabIndex = 2060
        Me.TableNameLabel.Text = "テーブル名"
        Me.TableNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTableName
        '
        Me.TxtTableName.AllowDrop = True
        Me.TxtTableName.BackColor = System.Drawing.SystemColors.Control
        Me.TxtTableName.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtTableName.Location = New System.Drawing.Point(88, 28)
        Me.TxtTableName.Name = "txtTableName"
        Me.TxtTableName.Size = New System.Drawing.Size(128, 22)
        Me.TxtTableName.TabIndex = 2059
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.Blue
        Me.TitleLabel.Location = New System.Drawing.Point(4, 4)
        Me.TitleLabel.Name = "Label1"
        Me.TitleLabel.Size = New System.Drawing.Size(396, 20)
        Me.TitleLabel.TabIndex = 2061
        Me.TitleLabel.Text = "CSV や エクセルから、DBにデータを読み込む。"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InputFormatLabel
        '
        Me.InputFormatLabel.Location = New System.Drawing.Point(12, 52)
        Me.InputFormatLabel.Name = "Label5"
        Me.InputFormatLabel.Size = New System.Drawing.Size(68, 20)
        Me.InputFormatLabel.TabIndex = 2064
        Me.InputFormatLabel.Text = "入力形式"
        Me.InputFormatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'XlsRadio
        '
        Me.XlsRadio.AutoSize = True
        Me.XlsRadio.Location = New System.Drawing.Point(140, 56)
        Me.XlsRadio.Name = "RdBXLS"
        Me.XlsRadio.Size = New System.Drawing.Size(60, 16)
        Me.XlsRadio.TabIndex = 2063
        Me.XlsRadio.TabStop = True
        Me.XlsRadio.Text = "エクセル"
        Me.XlsRadio.UseVisualStyleBackColor = True
        '
        'CsvRadio
        '
        Me.CsvRadio.AutoSize = True
        Me.CsvRadio.Location = New System.Drawing.Point(88, 56)
        Me.CsvRadio.Name = "RdBCSV"
        Me.CsvRadio.Size = New System.Drawing.Size(46, 16)
        Me.CsvRadio.TabIndex = 2062
        Me.CsvRadio.TabStop = True
        Me.CsvRadio.Text = "CSV"
        Me.CsvRadio.UseVisualStyleBackColor = True
        '
        'CsvGroupBox
        '
        Me.CsvGroupBox.Controls.Add(Me.CmbEncrypt)
        Me.CsvGroupBox.Controls.Add(Me.TrimTrailingSpacesCheck)
        Me.CsvGroupBox.Controls.Add(Me.DateToIntCheck)
        Me.CsvGroupBox.Controls.Add(Me.EncryptLabel)
        Me.CsvGroupBox.Controls.Add(Me.PasswordLabel)
        Me.CsvGroupBox.Controls.Add(Me.TextFieldLabel)
        Me.CsvGroupBox.Controls.Add(Me.SingleQuoteRadio)
        Me.CsvGroupBox.Controls.Add(Me.DoubleQuoteRadio)
        Me.CsvGroupBox.Controls.Add(Me.NoQuoteRadio)
        Me.CsvGroupBox.Controls.Add(Me.TxtPassword)
        Me.CsvGroupBox.Controls.Add(Me.EncodingLabel)
        Me.CsvGroupBox.Controls.Add(Me.DelimiterLabel)
        Me.CsvGroupBox.Controls.Add(Me.CmbEscapeType)
        Me.CsvGroupBox.Controls.Add(Me.CmbDelimiter)
        Me.CsvGroupBox.Location = New System.Drawing.Point(8, 124)
        Me.CsvGroupBox.Name = "GBoxCSV"
        Me.CsvGroupBox.Size = New System.Drawing.Size(512, 152)
        Me.CsvGroupBox.TabIndex = 2065
        Me.CsvGroupBox.TabStop = False
        Me.CsvGroupBox.Text = "CSV"
        '
        'CmbEncrypt
        '
        Me.CmbEncrypt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEncrypt.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbEncrypt.FormattingEnabled = True
        Me.CmbEncrypt.Items.AddRange(New Object() {"しない", "旧方式", "SP暗号"})
        Me.CmbEncrypt.Location = New System.Drawing.Point(384, 16)
        Me.CmbEncrypt.Name = "Cmb暗号化"
        Me.CmbEncrypt.Size = New System.Drawing.Size(80, 23)
        Me.CmbEncrypt.TabIndex = 2079
        '
        'TrimTrailingSpacesCheck
        '
        Me.TrimTrailingSpacesCheck.AutoSize = True
        Me.TrimTrailingSpacesCheck.Location = New System.Drawing.Point(76, 128)
        Me.TrimTrailingSpacesCheck.Name = "chk後ろ空白削除"
        Me.TrimTrailingSpacesCheck.Size = New System.Drawing.Size(93, 16)
        Me.TrimTrailingSpacesCheck.TabIndex = 2070
        Me.TrimTrailingSpacesCheck.Text = "後ろ空白削除"
        Me.TrimTrailingSpacesCheck.UseVisualStyleBackColor = True
        '
        'DateToIntCheck
        '
        Me.DateToIntCheck.AutoSize = True
        Me.DateToIntCheck.Location = New System.Drawing.Point(76, 108)
        Me.DateToIntCheck.Name = "chk日付文字整数化"
        Me.DateToIntCheck.Size = New System.Drawing.Size(177, 16)
        Me.DateToIntCheck.TabIndex = 2069
        Me.DateToIntCheck.Text = "日付文字を整数化して取り込む"
        Me.DateToIntCheck.UseVisualStyleBackColor = True
        '
        'EncryptLabel
        '
        Me.EncryptLabel.Location = New System.Drawing.Point(332, 16)
        Me.EncryptLabel.Name = "Label8"
        Me.EncryptLabel.Size = New System.Drawing.Size(48, 20)
        Me.EncryptLabel.TabIndex = 2060
        Me.EncryptLabel.Text = "暗号化"
        Me.EncryptLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Location = New System.Drawing.Point(352, 40)
        Me.PasswordLabel.Name = "lblPassWord"
        Me.PasswordLabel.Size = New System.Drawing.Size(24, 21)
        Me.PasswordLabel.TabIndex = 2059
        Me.PasswordLabel.Text = "PW"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextFieldLabel
        '
        Me.TextFieldLabel.Location = New System.Drawing.Point(16, 44)
        Me.TextFieldLabel.Name = "Label3"
        Me.TextFieldLabel.Size = New System.Drawing.Size(56, 30)
        Me.TextFieldLabel.TabIndex = 2058
        Me.TextFieldLabel.Text = "文字項目"
        Me.TextFieldLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SingleQuoteRadio
        '
        Me.SingleQuoteRadio.AutoSize = True
        Me.SingleQuoteRadio.Location = New System.Drawing.Point(76, 88)
        Me.SingleQuoteRadio.Name = "RdBシングルダブルクォーテーションで囲む"
        Me.SingleQuoteRadio.Size = New System.Drawing.Size(229, 16)
        Me.SingleQuoteRadio.TabIndex = 2057
        Me.SingleQuoteRadio.TabStop = True
        Me.SingleQuoteRadio.Text = "シングルダブルクォーテーションで囲まれている"
        Me.SingleQuoteRadio.UseVisualStyleBackColor = True
        '
        'DoubleQuoteRadio
        '
        Me.DoubleQuoteRadio.AutoSize = True
        Me.DoubleQuoteRadio.Location = New System.Drawing.Point(76, 68)
        Me.DoubleQuoteRadio.Name = "RdBダブルダブルクォーテーションで囲む"
        Me.DoubleQuoteRadio.Size = New System.Drawing.Size(219, 16)
        Me.DoubleQuoteRadio.TabIndex = 2056
        Me.DoubleQuoteRadio.TabStop = True
        Me.DoubleQuoteRadio.Text = "ダブルダブルクォーテーションで囲まれている"
        Me.DoubleQuoteRadio.UseVisualStyleBackColor = True
        '
        'NoQuoteRadio
        '
        Me.NoQuoteRadio.AutoSize = True
        Me.NoQuoteRadio.Location = New System.Drawing.Point(76, 48)
        Me.NoQuoteRadio.Name = "RdB囲まない"
        Me.NoQuoteRadio.Size = New System.Drawing.Size(64, 16)
        Me.NoQuoteRadio.TabIndex = 2055
        Me.NoQuoteRadio.TabStop = True
        Me.NoQuoteRadio.Text = "囲まない"
        Me.NoQuoteRadio.UseVisualStyleBackColor = True
        '
        'TxtPassword
        '
        Me.TxtPassword.AllowDrop = True
        Me.TxtPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPassword.Location = New System.Drawing.Point(384, 40)
        Me.TxtPassword.Name = "txtPassWord"
        Me.TxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPassword.Size = New System.Drawing.Size(124, 22)
        Me.TxtPassword.TabIndex = 2053
        '
        'EncodingLabel
        '
        Me.EncodingLabel.Location = New System.Drawing.Point(160, 16)
        Me.EncodingLabel.Name = "Label2"
        Me.EncodingLabel.Size = New System.Drawing.Size(80, 22)
        Me.EncodingLabel.TabIndex = 2051
        Me.EncodingLabel.Text = "エンコード方式"
        Me.EncodingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DelimiterLabel
        '
        Me.DelimiterLabel.Location = New System.Drawing.Point(4, 16)
        Me.DelimiterLabel.Name = "Label6"
        Me.DelimiterLabel.Size = New System.Drawing.Size(68, 20)
        Me.DelimiterLabel.TabIndex = 2050
        Me.DelimiterLabel.Text = "区切り文字"
        Me.DelimiterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbEscapeType
        '
        Me.CmbEscapeType.AutoCompleteCustomSource.AddRange(New String() {"なし", "標準", "旧VB6", ""})
        Me.CmbEscapeType.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbEscapeType.FormattingEnabled = True
        Me.CmbEscapeType.Items.AddRange(New Object() {"なし", "標準", "旧VB6", "Sumai", "EscapeSQL"})
        Me.CmbEscapeType.Location = New System.Drawing.Point(244, 16)
        Me.CmbEscapeType.Name = "cmbEscapeType"
        Me.CmbEscapeType.Size = New System.Drawing.Size(80, 23)
        Me.CmbEscapeType.TabIndex = 2049
        Me.CmbEscapeType.Text = "旧VB6"
        '
        'CmbDelimiter
        '
        Me.CmbDelimiter.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbDelimiter.FormattingEnabled = True
        Me.CmbDelimiter.Items.AddRange(New Object() {"カンマ", "タブ"})
        Me.CmbDelimiter.Location = New System.Drawing.Point(76, 16)
        Me.CmbDelimiter.Name = "Cmb区切"
        Me.CmbDelimiter.Size = New System.Drawing.Size(80, 23)
        Me.CmbDelimiter.TabIndex = 2048
        Me.CmbDelimiter.Text = "カンマ"
        '
        'TitleRowCheck
        '
        Me.TitleRowCheck.AutoSize = True
        Me.TitleRowCheck.Location = New System.Drawing.Point(84, 340)
        Me.TitleRowCheck.Name = "chkタイトル行あり"
        Me.TitleRowCheck.Size = New System.Drawing.Size(117, 16)
        Me.TitleRowCheck.TabIndex = 2068
        Me.TitleRowCheck.Text = "一行目はタイトル行"
        Me.TitleRowCheck.UseVisualStyleBackColor = True
        '
        'ExecuteQueryButton
        '
        Me.ExecuteQueryButton.Location = New System.Drawing.Point(212, 492)
        Me.ExecuteQueryButton.Name = "btnクエリ実行"
        Me.ExecuteQueryButton.Size = New System.Drawing.Size(204, 24)
        Me.ExecuteQueryButton.TabIndex = 2075
        Me.ExecuteQueryButton.Text = "クエリー実行"
        Me.ExecuteQueryButton.UseVisualStyleBackColor = True
        '
        'LoadButton
        '
        Me.LoadButton.Location = New System.Drawing.Point(4, 492)
        Me.LoadButton.Name = "btn読込"
        Me.LoadButton.Size = New System.Drawing.Size(204, 24)
        Me.LoadButton.TabIndex = 2074
        Me.LoadButton.Text = "読込"
        Me.LoadButton.UseVisualStyleBackColor = True
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(488, 80)
        Me.BrowseButton.Name = "btn参照"
        Me.BrowseButton.Size = New System.Drawing.Size(32, 40)
        Me.BrowseButton.TabIndex = 2073
        Me.BrowseButton.Text = "参照"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'TargetLabel
        '
        Me.TargetLabel.Location = New System.Drawing.Point(32, 80)
        Me.TargetLabel.Name = "Label9"
        Me.TargetLabel.Size = New System.Drawing.Size(48, 20)
        Me.TargetLabel.TabIndex = 2072
        Me.TargetLabel.Text = "入力先"
        Me.TargetLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtInFileName
        '
        Me.TxtInFileName.AllowDrop = True
        Me.TxtInFileName.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtInFileName.Location = New System.Drawing.Point(88, 80)
        Me.TxtInFileName.Multiline = True
        Me.TxtInFileName.Name = "txtInFileName"
        Me.TxtInFileName.Size = New System.Drawing.Size(396, 40)
        Me.TxtInFileName.TabIndex = 2071
        Me.TxtInFileName.UseWaitCursor = True
        '
        'btnキャンセル
        '
        Me.btnキャンセル.Location = New System.Drawing.Point(420, 492)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(108, 24)
        Me.btnキャンセル.TabIndex = 2070
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'XlsGroupBox
        '
        Me.XlsGroupBox.Controls.Add(Me.XlsVerLabel)
        Me.XlsGroupBox.Controls.Add(Me.CmbXlsVersion)
        Me.XlsGroupBox.Location = New System.Drawing.Point(8, 288)
        Me.XlsGroupBox.Name = "GBoxXLS"
        Me.XlsGroupBox.Size = New System.Drawing.Size(512, 44)
        Me.XlsGroupBox.TabIndex = 2076
        Me.XlsGroupBox.TabStop = False
        Me.XlsGroupBox.Text = "エクセル  "
        '
        'XlsVerLabel
        '
        Me.XlsVerLabel.Location = New System.Drawing.Point(4, 16)
        Me.XlsVerLabel.Name = "Label14"
        Me.XlsVerLabel.Size = New System.Drawing.Size(64, 20)
        Me.XlsVerLabel.TabIndex = 2050
        Me.XlsVerLabel.Text = "XLS Ver "
        Me.XlsVerLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbXlsVersion
        '
        Me.CmbXlsVersion.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbXlsVersion.FormattingEnabled = True
        Me.CmbXlsVersion.Items.AddRange(New Object() {"Excel 5.0", "Excel 8.0"})
        Me.CmbXlsVersion.Location = New System.Drawing.Point(76, 16)
        Me.CmbXlsVersion.Name = "cmbXLSVer"
        Me.CmbXlsVersion.Size = New System.Drawing.Size(100, 23)
        Me.CmbXlsVersion.TabIndex = 2048
        Me.CmbXlsVersion.Text = "Excel 8.0"
        '
        'KeepFileNameCheck
        '
        Me.KeepFileNameCheck.AutoSize = True
        Me.KeepFileNameCheck.Location = New System.Drawing.Point(236, 32)
        Me.KeepFileNameCheck.Name = "Chkテーブル名合わせる"
        Me.KeepFileNameCheck.Size = New System.Drawing.Size(257, 16)
        Me.KeepFileNameCheck.TabIndex = 2077
        Me.KeepFileNameCheck.Text = "ドラッグ時にファイル名を変更しない（テーブル名に）"
        Me.KeepFileNameCheck.UseVisualStyleBackColor = True
        '
        'CmbQuery
        '
        Me.CmbQuery.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbQuery.FormattingEnabled = True
        Me.CmbQuery.Items.AddRange(New Object() {"delete * from tmp", "TRUNCATE TABLE tmp"})
        Me.CmbQuery.Location = New System.Drawing.Point(56, 468)
        Me.CmbQuery.Name = "cmbクエリ"
        Me.CmbQuery.Size = New System.Drawing.Size(472, 23)
        Me.CmbQuery.TabIndex = 2078
        '
        'QueryLabel
        '
        Me.QueryLabel.Location = New System.Drawing.Point(4, 472)
        Me.QueryLabel.Name = "Label10"
        Me.QueryLabel.Size = New System.Drawing.Size(48, 20)
        Me.QueryLabel.TabIndex = 2079
        Me.QueryLabel.Text = "クエリ"
        Me.QueryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OdbcImportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 548)
        Me.Controls.Add(Me.QueryLabel)
        Me.Controls.Add(Me.CmbQuery)
        Me.Controls.Add(Me.KeepFileNameCheck)
        Me.Controls.Add(Me.XlsGroupBox)
        Me.Controls.Add(Me.ExecuteQueryButton)
        Me.Controls.Add(Me.LoadButton)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.TargetLabel)
        Me.Controls.Add(Me.TxtInFileName)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.TitleRowCheck)
        Me.Controls.Add(Me.CsvGroupBox)
        Me.Controls.Add(Me.InputFormatLabel)
        Me.Controls.Add(Me.XlsRadio)
        Me.Controls.Add(Me.CsvRadio)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.TableNameLabel)
        Me.Controls.Add(Me.TxtTableName)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.LblStatusBar)
        Me.Name = "FrmInportODBC"
        Me.Text = "Inport"
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CsvGroupBox.ResumeLayout(False)
        Me.CsvGroupBox.PerformLayout()
        Me.XlsGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Dgv As System.Windows.Forms.DataGridView
    Friend WithEvents LblStatusBar As System.Windows.Forms.Label
    Friend WithEvents TableNameLabel As System.Windows.Forms.Label
    Friend WithEvents TxtTableName As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents InputFormatLabel As System.Windows.Forms.Label
    Friend WithEvents XlsRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CsvRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CsvGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents EncryptLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents TextFieldLabel As System.Windows.Forms.Label
    Friend WithEvents SingleQuoteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DoubleQuoteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents NoQuoteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents TxtPassword As System.Windows.Forms.TextBox
    Friend WithEvents EncodingLabel As System.Windows.Forms.Label
    Friend WithEvents DelimiterLabel As System.Windows.Forms.Label
    Friend WithEvents CmbEscapeType As System.Windows.Forms.ComboBox
    Friend WithEvents CmbDelimiter As System.Windows.Forms.ComboBox
    Friend WithEvents TrimTrailingSpacesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DateToIntCheck As System.Windows.Forms.CheckBox
    Friend WithEvents TitleRowCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ExecuteQueryButton As System.Windows.Forms.Button
    Friend WithEvents LoadButton As System.Windows.Forms.Button
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents TargetLabel As System.Windows.Forms.Label
    Friend WithEvents TxtInFileName As System.Windows.Forms.TextBox
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents XlsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents XlsVerLabel As System.Windows.Forms.Label
    Friend WithEvents CmbXlsVersion As System.Windows.Forms.ComboBox
    Friend WithEvents KeepFileNameCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CmbQuery As System.Windows.Forms.ComboBox
    Friend WithEvents QueryLabel As System.Windows.Forms.Label
    Friend WithEvents CmbEncrypt As System.Windows.Forms.ComboBox
End Class
