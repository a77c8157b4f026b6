<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportForm2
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
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.SqlTextBox = New System.Windows.Forms.TextBox()
        Me.OutFileTextBox = New System.Windows.Forms.TextBox()
        Me.CsvRadio = New System.Windows.Forms.RadioButton()
        Me.XlsRadio = New System.Windows.Forms.RadioButton()
        Me.CsvGroup = New System.Windows.Forms.GroupBox()
        Me.EncryptCombo = New System.Windows.Forms.ComboBox()
        Me.InsertConvertButton = New System.Windows.Forms.Button()
        Me.OutputEncodeLabel = New System.Windows.Forms.Label()
        Me.EncodeTypeCombo = New System.Windows.Forms.ComboBox()
        Me.ConversionTableButton = New System.Windows.Forms.Button()
        Me.LineBreakCheck = New System.Windows.Forms.CheckBox()
        Me.YenCheck = New System.Windows.Forms.CheckBox()
        Me.SqCheck = New System.Windows.Forms.CheckBox()
        Me.EscapeLabel = New System.Windows.Forms.Label()
        Me.QuoteAllRadio = New System.Windows.Forms.RadioButton()
        Me.TitleRowCheck = New System.Windows.Forms.CheckBox()
        Me.EncryptLabel = New System.Windows.Forms.Label()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.FieldTypeLabel = New System.Windows.Forms.Label()
        Me.SingleQuoteRadio = New System.Windows.Forms.RadioButton()
        Me.DoubleQuoteRadio = New System.Windows.Forms.RadioButton()
        Me.NoQuoteRadio = New System.Windows.Forms.RadioButton()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.EncodeLabel = New System.Windows.Forms.Label()
        Me.DelimiterLabel = New System.Windows.Forms.Label()
        Me.EscapeTypeCombo = New System.Windows.Forms.ComboBox()
        Me.DelimiterCombo = New System.Windows.Forms.ComboBox()
        Me.XlsGroup = New System.Windows.Forms.GroupBox()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.XlsVersionCombo = New System.Windows.Forms.ComboBox()
        Me.SqlLabel = New System.Windows.Forms.Label()
        Me.FormatLabel = New System.Windows.Forms.Label()
        Me.ReferenceButton = New System.Windows.Forms.Button()
        Me.OutputButton = New System.Windows.Forms.Button()
        Me.CompareButton = New System.Windows.Forms.Button()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.InsertRadio = New System.Windows.Forms.RadioButton()
        Me.OutputDirButton = New System.Windows.Forms.Button()
        Me.ShowResultCheck = New System.Windows.Forms.CheckBox()
        Me.AddBorderCheck = New System.Windows.Forms.CheckBox()
        Me.AutoCompareCheck = New System.Windows.Forms.CheckBox()
        Me.CsvGroup.SuspendLayout()
        Me.XlsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnキャンセル
        '
        Me.btnキャンセル.Location = New System.Drawing.Point(452, 356)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(96, 24)
        Me.btnキャンセル.TabIndex = 2051
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(4, 380)
        Me.StatusLabel.Name = "lblStatusBar"
        Me.StatusLabel.Size = New System.Drawing.Size(548, 52)
        Me.StatusLabel.TabIndex = 2050
        '
        'SqlTextBox
        '
        Me.SqlTextBox.AllowDrop = True
        Me.SqlTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.SqlTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SqlTextBox.Location = New System.Drawing.Point(64, 24)
        Me.SqlTextBox.Name = "txtSQL"
        Me.SqlTextBox.Size = New System.Drawing.Size(484, 22)
        Me.SqlTextBox.TabIndex = 2052
        '
        'OutFileTextBox
        '
        Me.OutFileTextBox.AllowDrop = True
        Me.OutFileTextBox.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.OutFileTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OutFileTextBox.Location = New System.Drawing.Point(64, 312)
        Me.OutFileTextBox.Multiline = True
        Me.OutFileTextBox.Name = "txtOUTFileName"
        Me.OutFileTextBox.Size = New System.Drawing.Size(456, 44)
        Me.OutFileTextBox.TabIndex = 2053
        Me.OutFileTextBox.UseWaitCursor = True
        '
        'CsvRadio
        '
        Me.CsvRadio.AutoSize = True
        Me.CsvRadio.Location = New System.Drawing.Point(64, 52)
        Me.CsvRadio.Name = "RdBCSV"
        Me.CsvRadio.Size = New System.Drawing.Size(46, 16)
        Me.CsvRadio.TabIndex = 2054
        Me.CsvRadio.TabStop = True
        Me.CsvRadio.Text = "CSV"
        Me.CsvRadio.UseVisualStyleBackColor = True
        '
        'XlsRadio
        '
        Me.XlsRadio.AutoSize = True
        Me.XlsRadio.Location = New System.Drawing.Point(136, 52)
        Me.XlsRadio.Name = "RdBXLS"
        Me.XlsRadio.Size = New System.Drawing.Size(60, 16)
        Me.XlsRadio.TabIndex = 2055
        Me.XlsRadio.TabStop = True
        Me.XlsRadio.Text = "エクセル"
        Me.XlsRadio.UseVisualStyleBackColor = True
        '
        'CsvGroup
        '
        Me.CsvGroup.Controls.Add(Me.EncryptCombo)
        Me.CsvGroup.Controls.Add(Me.InsertConvertButton)
        Me.CsvGroup.Controls.Add(Me.OutputEncodeLabel)
        Me.CsvGroup.Controls.Add(Me.EncodeTypeCombo)
        Me.CsvGroup.Controls.Add(Me.ConversionTableButton)
        Me.CsvGroup.Controls.Add(Me.LineBreakCheck)
        Me.CsvGroup.Controls.Add(Me.YenCheck)
        Me.CsvGroup.Controls.Add(Me.SqCheck)
        Me.CsvGroup.Controls.Add(Me.EscapeLabel)
        Me.CsvGroup.Controls.Add(Me.QuoteAllRadio)
        Me.CsvGroup.Controls.Add(Me.TitleRowCheck)
        Me.CsvGroup.Controls.Add(Me.EncryptLabel)
        Me.CsvGroup.Controls.Add(Me.PasswordLabel)
        Me.CsvGroup.Controls.Add(Me.FieldTypeLabel)
        Me.CsvGroup.Controls.Add(Me.SingleQuoteRadio)
        Me.CsvGroup.Controls.Add(Me.DoubleQuoteRadio)
        Me.CsvGroup.Controls.Add(Me.NoQuoteRadio)
        Me.CsvGroup.Controls.Add(Me.PasswordTextBox)
        Me.CsvGroup.Controls.Add(Me.EncodeLabel)
        Me.CsvGroup.Controls.Add(Me.DelimiterLabel)
        Me.CsvGroup.Controls.Add(Me.EscapeTypeCombo)
        Me.CsvGroup.Controls.Add(Me.DelimiterCombo)
        Me.CsvGroup.Location = New System.Drawing.Point(64, 72)
        Me.CsvGroup.Name = "GBoxCSV"
        Me.CsvGroup.Size = New System.Drawing.Size(480, 200)
        Me.CsvGroup.TabIndex = 2056
        Me.CsvGroup.TabStop = False
        Me.CsvGroup.Text = "CSV"
        '
        'EncryptCombo
        '
        Me.EncryptCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EncryptCombo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EncryptCombo.FormattingEnabled = True
        Me.EncryptCombo.Items.AddRange(New Object() {"しない", "旧方式", "SP暗号"})
        Me.EncryptCombo.Location = New System.Drawing.Point(120, 40)
        Me.EncryptCombo.Name = "Cmb暗号化"
        Me.EncryptCombo.Size = New System.Drawing.Size(80, 23)
        Me.EncryptCombo.TabIndex = 2078
        '
        'InsertConvertButton
        '
        Me.InsertConvertButton.Location = New System.Drawing.Point(272, 176)
        Me.InsertConvertButton.Name = "Btn変換方式Insert"
        Me.InsertConvertButton.Size = New System.Drawing.Size(84, 20)
        Me.InsertConvertButton.TabIndex = 2077
        Me.InsertConvertButton.Text = "変換表参照"
        Me.InsertConvertButton.UseVisualStyleBackColor = True
        '
        'OutputEncodeLabel
        '
        Me.OutputEncodeLabel.ForeColor = System.Drawing.Color.Gray
        Me.OutputEncodeLabel.Location = New System.Drawing.Point(228, 68)
        Me.OutputEncodeLabel.Name = "Label11"
        Me.OutputEncodeLabel.Size = New System.Drawing.Size(112, 16)
        Me.OutputEncodeLabel.TabIndex = 2076
        Me.OutputEncodeLabel.Text = "出力ファイルのコード"
        Me.OutputEncodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EncodeTypeCombo
        '
        Me.EncodeTypeCombo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EncodeTypeCombo.FormattingEnabled = True
        Me.EncodeTypeCombo.Items.AddRange(New Object() {"shift_jis", "utf-8", "utf-7", "utf-16", "euc-jp", "iso-2022-jp"})
        Me.EncodeTypeCombo.Location = New System.Drawing.Point(344, 64)
        Me.EncodeTypeCombo.Name = "CmbEncodeType"
        Me.EncodeTypeCombo.Size = New System.Drawing.Size(100, 23)
        Me.EncodeTypeCombo.TabIndex = 2075
        Me.EncodeTypeCombo.Text = "shift_jis"
        '
        'ConversionTableButton
        '
        Me.ConversionTableButton.Location = New System.Drawing.Point(384, 16)
        Me.ConversionTableButton.Name = "Btn変換表参照"
        Me.ConversionTableButton.Size = New System.Drawing.Size(84, 20)
        Me.ConversionTableButton.TabIndex = 2074
        Me.ConversionTableButton.Text = "変換表参照"
        Me.ConversionTableButton.UseVisualStyleBackColor = True
        '
        'LineBreakCheck
        '
        Me.LineBreakCheck.AutoSize = True
        Me.LineBreakCheck.Location = New System.Drawing.Point(220, 180)
        Me.LineBreakCheck.Name = "ChB改行"
        Me.LineBreakCheck.Size = New System.Drawing.Size(48, 16)
        Me.LineBreakCheck.TabIndex = 2073
        Me.LineBreakCheck.Text = "改行"
        Me.LineBreakCheck.UseVisualStyleBackColor = True
        '
        'YenCheck
        '
        Me.YenCheck.AutoSize = True
        Me.YenCheck.Location = New System.Drawing.Point(172, 180)
        Me.YenCheck.Name = "ChByen"
        Me.YenCheck.Size = New System.Drawing.Size(42, 16)
        Me.YenCheck.TabIndex = 2072
        Me.YenCheck.Text = "yen"
        Me.YenCheck.UseVisualStyleBackColor = True
        '
        'SqCheck
        '
        Me.SqCheck.AutoSize = True
        Me.SqCheck.Location = New System.Drawing.Point(120, 180)
        Me.SqCheck.Name = "ChBSQ"
        Me.SqCheck.Size = New System.Drawing.Size(39, 16)
        Me.SqCheck.TabIndex = 2071
        Me.SqCheck.Text = "SQ"
        Me.SqCheck.UseVisualStyleBackColor = True
        '
        'EscapeLabel
        '
        Me.EscapeLabel.ForeColor = System.Drawing.Color.Gray
        Me.EscapeLabel.Location = New System.Drawing.Point(8, 180)
        Me.EscapeLabel.Name = "Label7"
        Me.EscapeLabel.Size = New System.Drawing.Size(100, 18)
        Me.EscapeLabel.TabIndex = 2069
        Me.EscapeLabel.Text = " Insert文 Escape"
        Me.EscapeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'QuoteAllRadio
        '
        Me.QuoteAllRadio.AutoSize = True
        Me.QuoteAllRadio.Location = New System.Drawing.Point(120, 132)
        Me.QuoteAllRadio.Name = "RdB全ての項目をダブルダブルクォーテーションで囲む"
        Me.QuoteAllRadio.Size = New System.Drawing.Size(217, 16)
        Me.QuoteAllRadio.TabIndex = 2068
        Me.QuoteAllRadio.TabStop = True
        Me.QuoteAllRadio.Text = "全ての項目をダブルクォーテーションで囲む"
        Me.QuoteAllRadio.UseVisualStyleBackColor = True
        '
        'TitleRowCheck
        '
        Me.TitleRowCheck.AutoSize = True
        Me.TitleRowCheck.Location = New System.Drawing.Point(120, 156)
        Me.TitleRowCheck.Name = "chkタイトル行出力"
        Me.TitleRowCheck.Size = New System.Drawing.Size(176, 16)
        Me.TitleRowCheck.TabIndex = 2067
        Me.TitleRowCheck.Text = "一行目にタイトル行を出力する。"
        Me.TitleRowCheck.UseVisualStyleBackColor = True
        '
        'EncryptLabel
        '
        Me.EncryptLabel.ForeColor = System.Drawing.Color.Gray
        Me.EncryptLabel.Location = New System.Drawing.Point(28, 40)
        Me.EncryptLabel.Name = "Label8"
        Me.EncryptLabel.Size = New System.Drawing.Size(80, 20)
        Me.EncryptLabel.TabIndex = 2060
        Me.EncryptLabel.Text = "暗号化"
        Me.EncryptLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PasswordLabel
        '
        Me.PasswordLabel.ForeColor = System.Drawing.Color.Gray
        Me.PasswordLabel.Location = New System.Drawing.Point(228, 44)
        Me.PasswordLabel.Name = "lblPassword"
        Me.PasswordLabel.Size = New System.Drawing.Size(24, 21)
        Me.PasswordLabel.TabIndex = 2059
        Me.PasswordLabel.Text = "PW"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FieldTypeLabel
        '
        Me.FieldTypeLabel.ForeColor = System.Drawing.Color.Gray
        Me.FieldTypeLabel.Location = New System.Drawing.Point(28, 64)
        Me.FieldTypeLabel.Name = "Label3"
        Me.FieldTypeLabel.Size = New System.Drawing.Size(80, 30)
        Me.FieldTypeLabel.TabIndex = 2058
        Me.FieldTypeLabel.Text = "文字項目"
        Me.FieldTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SingleQuoteRadio
        '
        Me.SingleQuoteRadio.AutoSize = True
        Me.SingleQuoteRadio.Location = New System.Drawing.Point(120, 108)
        Me.SingleQuoteRadio.Name = "RdBシングルダブルクォーテーションで囲む"
        Me.SingleQuoteRadio.Size = New System.Drawing.Size(163, 16)
        Me.SingleQuoteRadio.TabIndex = 2057
        Me.SingleQuoteRadio.TabStop = True
        Me.SingleQuoteRadio.Text = "シングルクォーテーションで囲む"
        Me.SingleQuoteRadio.UseVisualStyleBackColor = True
        '
        'DoubleQuoteRadio
        '
        Me.DoubleQuoteRadio.AutoSize = True
        Me.DoubleQuoteRadio.Location = New System.Drawing.Point(120, 88)
        Me.DoubleQuoteRadio.Name = "RdBダブルダブルクォーテーションで囲む"
        Me.DoubleQuoteRadio.Size = New System.Drawing.Size(153, 16)
        Me.DoubleQuoteRadio.TabIndex = 2056
        Me.DoubleQuoteRadio.TabStop = True
        Me.DoubleQuoteRadio.Text = "ダブルクォーテーションで囲む"
        Me.DoubleQuoteRadio.UseVisualStyleBackColor = True
        '
        'NoQuoteRadio
        '
        Me.NoQuoteRadio.AutoSize = True
        Me.NoQuoteRadio.Location = New System.Drawing.Point(120, 68)
        Me.NoQuoteRadio.Name = "RdB囲まない"
        Me.NoQuoteRadio.Size = New System.Drawing.Size(64, 16)
        Me.NoQuoteRadio.TabIndex = 2055
        Me.NoQuoteRadio.TabStop = True
        Me.NoQuoteRadio.Text = "囲まない"
        Me.NoQuoteRadio.UseVisualStyleBackColor = True
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.AllowDrop = True
        Me.PasswordTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PasswordTextBox.Location = New System.Drawing.Point(256, 40)
        Me.PasswordTextBox.Name = "txtPassWord"
        Me.PasswordTextBox.Size = New System.Drawing.Size(187, 22)
        Me.PasswordTextBox.TabIndex = 2053
        '
        'EncodeLabel
        '
        Me.EncodeLabel.ForeColor = System.Drawing.Color.Gray
        Me.EncodeLabel.Location = New System.Drawing.Point(208, 16)
        Me.EncodeLabel.Name = "Label2"
        Me.EncodeLabel.Size = New System.Drawing.Size(80, 22)
        Me.EncodeLabel.TabIndex = 2051
        Me.EncodeLabel.Text = "エンコード方式"
        Me.EncodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DelimiterLabel
        '
        Me.DelimiterLabel.ForeColor = System.Drawing.Color.Gray
        Me.DelimiterLabel.Location = New System.Drawing.Point(28, 16)
        Me.DelimiterLabel.Name = "Label1"
        Me.DelimiterLabel.Size = New System.Drawing.Size(80, 20)
        Me.DelimiterLabel.TabIndex = 2050
        Me.DelimiterLabel.Text = "区切り文字"
        Me.DelimiterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EscapeTypeCombo
        '
        Me.EscapeTypeCombo.AutoCompleteCustomSource.AddRange(New String() {"なし", "標準", "旧VB6", ""})
        Me.EscapeTypeCombo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EscapeTypeCombo.FormattingEnabled = True
        Me.EscapeTypeCombo.Items.AddRange(New Object() {"なし", "標準", "旧VB6", "Sumai", "EscapeSQL"})
        Me.EscapeTypeCombo.Location = New System.Drawing.Point(300, 16)
        Me.EscapeTypeCombo.Name = "cmbEscapeType"
        Me.EscapeTypeCombo.Size = New System.Drawing.Size(80, 23)
        Me.EscapeTypeCombo.TabIndex = 2049
        Me.EscapeTypeCombo.Text = "標準"
        '
        'DelimiterCombo
        '
        Me.DelimiterCombo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DelimiterCombo.FormattingEnabled = True
        Me.DelimiterCombo.Items.AddRange(New Object() {"カンマ", "タブ"})
        Me.DelimiterCombo.Location = New System.Drawing.Point(120, 16)
        Me.DelimiterCombo.Name = "Cmb区切"
        Me.DelimiterCombo.Size = New System.Drawing.Size(80, 23)
        Me.DelimiterCombo.TabIndex = 2048
        Me.DelimiterCombo.Text = "カンマ"
        '
        'XlsGroup
        '
        Me.XlsGroup.Controls.Add(Me.VersionLabel)
        Me.XlsGroup.Controls.Add(Me.XlsVersionCombo)
        Me.XlsGroup.Location = New System.Drawing.Point(728, 200)
        Me.XlsGroup.Name = "GBoxXLS"
        Me.XlsGroup.Size = New System.Drawing.Size(480, 48)
        Me.XlsGroup.TabIndex = 2057
        Me.XlsGroup.TabStop = False
        Me.XlsGroup.Text = "XLS"
        '
        'VersionLabel
        '
        Me.VersionLabel.Location = New System.Drawing.Point(24, 16)
        Me.VersionLabel.Name = "Label9"
        Me.VersionLabel.Size = New System.Drawing.Size(80, 20)
        Me.VersionLabel.TabIndex = 2051
        Me.VersionLabel.Text = "バージョン"
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'XlsVersionCombo
        '
        Me.XlsVersionCombo.Enabled = False
        Me.XlsVersionCombo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.XlsVersionCombo.FormattingEnabled = True
        Me.XlsVersionCombo.Items.AddRange(New Object() {"Excel 5.0", "Excel 8.0", "XLSX"})
        Me.XlsVersionCombo.Location = New System.Drawing.Point(120, 12)
        Me.XlsVersionCombo.Name = "ComXLSVersion"
        Me.XlsVersionCombo.Size = New System.Drawing.Size(96, 23)
        Me.XlsVersionCombo.TabIndex = 2049
        Me.XlsVersionCombo.TabStop = False
        Me.XlsVersionCombo.Text = "Excel 8.0"
        '
        'SqlLabel
        '
        Me.SqlLabel.ForeColor = System.Drawing.Color.Gray
        Me.SqlLabel.Location = New System.Drawing.Point(28, 28)
        Me.SqlLabel.Name = "Label4"
        Me.SqlLabel.Size = New System.Drawing.Size(32, 20)
        Me.SqlLabel.TabIndex = 2058
        Me.SqlLabel.Text = "SQL"
        Me.SqlLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FormatLabel
        '
        Me.FormatLabel.ForeColor = System.Drawing.Color.Gray
        Me.FormatLabel.Location = New System.Drawing.Point(4, 48)
        Me.FormatLabel.Name = "Label5"
        Me.FormatLabel.Size = New System.Drawing.Size(56, 20)
        Me.FormatLabel.TabIndex = 2059
        Me.FormatLabel.Text = "出力形式"
        Me.FormatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ReferenceButton
        '
        Me.ReferenceButton.Location = New System.Drawing.Point(524, 312)
        Me.ReferenceButton.Name = "btn参照"
        Me.ReferenceButton.Size = New System.Drawing.Size(32, 44)
        Me.ReferenceButton.TabIndex = 2062
        Me.ReferenceButton.Text = "参照"
        Me.ReferenceButton.UseVisualStyleBackColor = True
        '
        'OutputButton
        '
        Me.OutputButton.Location = New System.Drawing.Point(4, 356)
        Me.OutputButton.Name = "btn出力"
        Me.OutputButton.Size = New System.Drawing.Size(220, 24)
        Me.OutputButton.TabIndex = 2063
        Me.OutputButton.Text = "出力"
        Me.OutputButton.UseVisualStyleBackColor = True
        '
        'CompareButton
        '
        Me.CompareButton.Location = New System.Drawing.Point(228, 356)
        Me.CompareButton.Name = "btn比較"
        Me.CompareButton.Size = New System.Drawing.Size(220, 24)
        Me.CompareButton.TabIndex = 2064
        Me.CompareButton.Text = "比較"
        Me.CompareButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TitleLabel.Location = New System.Drawing.Point(64, 0)
        Me.TitleLabel.Name = "Label10"
        Me.TitleLabel.Size = New System.Drawing.Size(412, 20)
        Me.TitleLabel.TabIndex = 2066
        Me.TitleLabel.Text = "DBの内容を、CSV や エクセルに出力する。"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InsertRadio
        '
        Me.InsertRadio.AutoSize = True
        Me.InsertRadio.Location = New System.Drawing.Point(212, 52)
        Me.InsertRadio.Name = "RdInsert"
        Me.InsertRadio.Size = New System.Drawing.Size(64, 16)
        Me.InsertRadio.TabIndex = 2067
        Me.InsertRadio.TabStop = True
        Me.InsertRadio.Text = "Insert文"
        Me.InsertRadio.UseVisualStyleBackColor = True
        '
        'OutputDirButton
        '
        Me.OutputDirButton.ForeColor = System.Drawing.Color.Gray
        Me.OutputDirButton.Location = New System.Drawing.Point(4, 312)
        Me.OutputDirButton.Name = "Btn出力先"
        Me.OutputDirButton.Size = New System.Drawing.Size(56, 20)
        Me.OutputDirButton.TabIndex = 2075
        Me.OutputDirButton.Text = "出力先"
        Me.OutputDirButton.UseVisualStyleBackColor = True
        '
        'ShowResultCheck
        '
        Me.ShowResultCheck.AutoSize = True
        Me.ShowResultCheck.Location = New System.Drawing.Point(64, 276)
        Me.ShowResultCheck.Name = "chk終了後結果表示"
        Me.ShowResultCheck.Size = New System.Drawing.Size(152, 16)
        Me.ShowResultCheck.TabIndex = 2061
        Me.ShowResultCheck.Text = "終了後、結果を表示する。"
        Me.ShowResultCheck.UseVisualStyleBackColor = True
        '
        'AddBorderCheck
        '
        Me.AddBorderCheck.AutoSize = True
        Me.AddBorderCheck.Location = New System.Drawing.Point(64, 292)
        Me.AddBorderCheck.Name = "ChkXls_AddLine"
        Me.AddBorderCheck.Size = New System.Drawing.Size(198, 16)
        Me.AddBorderCheck.TabIndex = 2068
        Me.AddBorderCheck.Text = "エクセル出力時に、罫線を付加する。"
        Me.AddBorderCheck.UseVisualStyleBackColor = True
        '
        'AutoCompareCheck
        '
        Me.AutoCompareCheck.AutoSize = True
        Me.AutoCompareCheck.Location = New System.Drawing.Point(300, 276)
        Me.AutoCompareCheck.Name = "ChkAutoCmpFG"
        Me.AutoCompareCheck.Size = New System.Drawing.Size(159, 16)
        Me.AutoCompareCheck.TabIndex = 2078
        Me.AutoCompareCheck.Text = "比較時、自動比較開始する"
        Me.AutoCompareCheck.UseVisualStyleBackColor = True
        '
        'ExportForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(557, 434)
        Me.Controls.Add(Me.AutoCompareCheck)
        Me.Controls.Add(Me.OutputDirButton)
        Me.Controls.Add(Me.AddBorderCheck)
        Me.Controls.Add(Me.InsertRadio)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.CompareButton)
        Me.Controls.Add(Me.OutputButton)
        Me.Controls.Add(Me.ReferenceButton)
        Me.Controls.Add(Me.ShowResultCheck)
        Me.Controls.Add(Me.FormatLabel)
        Me.Controls.Add(Me.SqlLabel)
        Me.Controls.Add(Me.XlsGroup)
        Me.Controls.Add(Me.CsvGroup)
        Me.Controls.Add(Me.XlsRadio)
        Me.Controls.Add(Me.CsvRadio)
        Me.Controls.Add(Me.OutFileTextBox)
        Me.Controls.Add(Me.SqlTextBox)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.StatusLabel)
        Me.Name = "FrmExportODBC"
        Me.Text = "Export"
        Me.CsvGroup.ResumeLayout(False)
        Me.CsvGroup.PerformLayout()
        Me.XlsGroup.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents SqlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OutFileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CsvRadio As System.Windows.Forms.RadioButton
    Friend WithEvents XlsRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CsvGroup As System.Windows.Forms.GroupBox
    Friend WithEvents XlsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents EscapeTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents DelimiterCombo As System.Windows.Forms.ComboBox
    Friend WithEvents EncodeLabel As System.Windows.Forms.Label
    Friend WithEvents DelimiterLabel As System.Windows.Forms.Label
    Friend WithEvents SingleQuoteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DoubleQuoteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents NoQuoteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FieldTypeLabel As System.Windows.Forms.Label
    Friend WithEvents SqlLabel As System.Windows.Forms.Label
    Friend WithEvents FormatLabel As System.Windows.Forms.Label
    Friend WithEvents EncryptLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents ReferenceButton As System.Windows.Forms.Button
    Friend WithEvents OutputButton As System.Windows.Forms.Button
    Friend WithEvents CompareButton As System.Windows.Forms.Button
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents XlsVersionCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TitleRowCheck As System.Windows.Forms.CheckBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents QuoteAllRadio As System.Windows.Forms.RadioButton
    Friend WithEvents InsertRadio As System.Windows.Forms.RadioButton
    Friend WithEvents LineBreakCheck As System.Windows.Forms.CheckBox
    Friend WithEvents YenCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SqCheck As System.Windows.Forms.CheckBox
    Friend WithEvents EscapeLabel As System.Windows.Forms.Label
    Friend WithEvents ConversionTableButton As System.Windows.Forms.Button
    Friend WithEvents EncodeTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents OutputEncodeLabel As System.Windows.Forms.Label
    Friend WithEvents InsertConvertButton As System.Windows.Forms.Button
    Friend WithEvents EncryptCombo As System.Windows.Forms.ComboBox
    Friend WithEvents OutputDirButton As System.Windows.Forms.Button
    Friend WithEvents ShowResultCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AddBorderCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AutoCompareCheck As System.Windows.Forms.CheckBox
End Class
