<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportForm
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
        Me.OutputFileTextBox = New System.Windows.Forms.TextBox()
        Me.CsvRadioButton = New System.Windows.Forms.RadioButton()
        Me.XlsRadioButton = New System.Windows.Forms.RadioButton()
        Me.CsvGroupBox = New System.Windows.Forms.GroupBox()
        Me.EncryptComboBox = New System.Windows.Forms.ComboBox()
        Me.QuoteAllRadioButton = New System.Windows.Forms.RadioButton()
        Me.TitleRowCheckBox = New System.Windows.Forms.CheckBox()
        Me.EncryptLabel = New System.Windows.Forms.Label()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.TextItemLabel = New System.Windows.Forms.Label()
        Me.SingleQuoteRadioButton = New System.Windows.Forms.RadioButton()
        Me.DoubleQuoteRadioButton = New System.Windows.Forms.RadioButton()
        Me.NoQuoteRadioButton = New System.Windows.Forms.RadioButton()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.DelimiterLabel = New System.Windows.Forms.Label()
        Me.EncodingLabel = New System.Windows.Forms.Label()
        Me.EscapeTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.DelimiterComboBox = New System.Windows.Forms.ComboBox()
        Me.XlsGroupBox = New System.Windows.Forms.GroupBox()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.XlsVersionComboBox = New System.Windows.Forms.ComboBox()
        Me.TableListLabel = New System.Windows.Forms.Label()
        Me.OutputFormatLabel = New System.Windows.Forms.Label()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.TableListButton = New System.Windows.Forms.Button()
        Me.ResultListBox = New System.Windows.Forms.ListBox()
        Me.LogButton = New System.Windows.Forms.Button()
        Me.OutputFolderButton = New System.Windows.Forms.Button()
        Me.CsvGroupBox.SuspendLayout()
        Me.XlsGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnキャンセル
        '
        Me.btnキャンセル.Location = New System.Drawing.Point(372, 488)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(200, 24)
        Me.btnキャンセル.TabIndex = 2051
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(4, 512)
        Me.StatusLabel.Name = "lblStatusBar"
        Me.StatusLabel.Size = New System.Drawing.Size(572, 21)
        Me.StatusLabel.TabIndex = 2050
        '
        'SqlTextBox
        '
        Me.SqlTextBox.AllowDrop = True
        Me.SqlTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.SqlTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlTextBox.Location = New System.Drawing.Point(96, 276)
        Me.SqlTextBox.Multiline = True
        Me.SqlTextBox.Name = "txtSQL"
        Me.SqlTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.SqlTextBox.Size = New System.Drawing.Size(448, 112)
        Me.SqlTextBox.TabIndex = 2052
        Me.SqlTextBox.WordWrap = False
        '
        'OutputFileTextBox
        '
        Me.OutputFileTextBox.AllowDrop = True
        Me.OutputFileTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OutputFileTextBox.Location = New System.Drawing.Point(96, 224)
        Me.OutputFileTextBox.Multiline = True
        Me.OutputFileTextBox.Name = "txtOUTFileName"
        Me.OutputFileTextBox.Size = New System.Drawing.Size(448, 44)
        Me.OutputFileTextBox.TabIndex = 2053
        Me.OutputFileTextBox.UseWaitCursor = True
        '
        'CsvRadioButton
        '
        Me.CsvRadioButton.AutoSize = True
        Me.CsvRadioButton.Location = New System.Drawing.Point(32, 72)
        Me.CsvRadioButton.Name = "RdBCSV"
        Me.CsvRadioButton.Size = New System.Drawing.Size(46, 16)
        Me.CsvRadioButton.TabIndex = 2054
        Me.CsvRadioButton.TabStop = True
        Me.CsvRadioButton.Text = "CSV"
        Me.CsvRadioButton.UseVisualStyleBackColor = True
        '
        'XlsRadioButton
        '
        Me.XlsRadioButton.AutoSize = True
        Me.XlsRadioButton.Location = New System.Drawing.Point(32, 100)
        Me.XlsRadioButton.Name = "RdBXLS"
        Me.XlsRadioButton.Size = New System.Drawing.Size(60, 16)
        Me.XlsRadioButton.TabIndex = 2055
        Me.XlsRadioButton.TabStop = True
        Me.XlsRadioButton.Text = "エクセル"
        Me.XlsRadioButton.UseVisualStyleBackColor = True
        '
        'CsvGroupBox
        '
        Me.CsvGroupBox.Controls.Add(Me.EncryptComboBox)
        Me.CsvGroupBox.Controls.Add(Me.QuoteAllRadioButton)
        Me.CsvGroupBox.Controls.Add(Me.TitleRowCheckBox)
        Me.CsvGroupBox.Controls.Add(Me.EncryptLabel)
        Me.CsvGroupBox.Controls.Add(Me.PasswordLabel)
        Me.CsvGroupBox.Controls.Add(Me.TextItemLabel)
        Me.CsvGroupBox.Controls.Add(Me.SingleQuoteRadioButton)
        Me.CsvGroupBox.Controls.Add(Me.DoubleQuoteRadioButton)
        Me.CsvGroupBox.Controls.Add(Me.NoQuoteRadioButton)
        Me.CsvGroupBox.Controls.Add(Me.PasswordTextBox)
        Me.CsvGroupBox.Controls.Add(Me.DelimiterLabel)
        Me.CsvGroupBox.Controls.Add(Me.EncodingLabel)
        Me.CsvGroupBox.Controls.Add(Me.EscapeTypeComboBox)
        Me.CsvGroupBox.Controls.Add(Me.DelimiterComboBox)
        Me.CsvGroupBox.Location = New System.Drawing.Point(96, 40)
        Me.CsvGroupBox.Name = "GBoxCSV"
        Me.CsvGroupBox.Size = New System.Drawing.Size(480, 176)
        Me.CsvGroupBox.TabIndex = 2056
        Me.CsvGroupBox.TabStop = False
        Me.CsvGroupBox.Text = "CSV"
        '
        'EncryptComboBox
        '
        Me.EncryptComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EncryptComboBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EncryptComboBox.FormattingEnabled = True
        Me.EncryptComboBox.Items.AddRange(New Object() {"しない", "旧方式", "SP暗号"})
        Me.EncryptComboBox.Location = New System.Drawing.Point(120, 40)
        Me.EncryptComboBox.Name = "Cmb暗号化"
        Me.EncryptComboBox.Size = New System.Drawing.Size(80, 23)
        Me.EncryptComboBox.TabIndex = 2079
        '
        'QuoteAllRadioButton
        '
        Me.QuoteAllRadioButton.AutoSize = True
        Me.QuoteAllRadioButton.Location = New System.Drawing.Point(120, 132)
        Me.QuoteAllRadioButton.Name = "RdB全ての項目をダブルダブルクォーテーションで囲む"
        Me.QuoteAllRadioButton.Size = New System.Drawing.Size(245, 16)
        Me.QuoteAllRadioButton.TabIndex = 2068
        Me.QuoteAllRadioButton.TabStop = True
        Me.QuoteAllRadioButton.Text = "全ての項目をダブルダブルクォーテーションで囲む"
        Me.QuoteAllRadioButton.UseVisualStyleBackColor = True
        '
        'TitleRowCheckBox
        '
        Me.TitleRowCheckBox.AutoSize = True
        Me.TitleRowCheckBox.Location = New System.Drawing.Point(120, 156)
        Me.TitleRowCheckBox.Name = "chkタイトル行出力"
        Me.TitleRowCheckBox.Size = New System.Drawing.Size(176, 16)
        Me.TitleRowCheckBox.TabIndex = 2067
        Me.TitleRowCheckBox.Text = "一行目にタイトル行を出力する。"
        Me.TitleRowCheckBox.UseVisualStyleBackColor = True
        '
        'EncryptLabel
        '
        Me.EncryptLabel.Location = New System.Drawing.Point(28, 40)
        Me.EncryptLabel.Name = "Label8"
        Me.EncryptLabel.Size = New System.Drawing.Size(80, 20)
        Me.EncryptLabel.TabIndex = 2060
        Me.EncryptLabel.Text = "暗号化"
        Me.EncryptLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Location = New System.Drawing.Point(228, 44)
        Me.PasswordLabel.Name = "lblPassWord"
        Me.PasswordLabel.Size = New System.Drawing.Size(24, 21)
        Me.PasswordLabel.TabIndex = 2059
        Me.PasswordLabel.Text = "PW"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextItemLabel
        '
        Me.TextItemLabel.Location = New System.Drawing.Point(28, 64)
        Me.TextItemLabel.Name = "Label3"
        Me.TextItemLabel.Size = New System.Drawing.Size(80, 30)
        Me.TextItemLabel.TabIndex = 2058
        Me.TextItemLabel.Text = "文字項目"
        Me.TextItemLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SingleQuoteRadioButton
        '
        Me.SingleQuoteRadioButton.AutoSize = True
        Me.SingleQuoteRadioButton.Location = New System.Drawing.Point(120, 108)
        Me.SingleQuoteRadioButton.Name = "RdBシングルダブルクォーテーションで囲む"
        Me.SingleQuoteRadioButton.Size = New System.Drawing.Size(191, 16)
        Me.SingleQuoteRadioButton.TabIndex = 2057
        Me.SingleQuoteRadioButton.TabStop = True
        Me.SingleQuoteRadioButton.Text = "シングルダブルクォーテーションで囲む"
        Me.SingleQuoteRadioButton.UseVisualStyleBackColor = True
        '
        'DoubleQuoteRadioButton
        '
        Me.DoubleQuoteRadioButton.AutoSize = True
        Me.DoubleQuoteRadioButton.Location = New System.Drawing.Point(120, 88)
        Me.DoubleQuoteRadioButton.Name = "RdBダブルダブルクォーテーションで囲む"
        Me.DoubleQuoteRadioButton.Size = New System.Drawing.Size(181, 16)
        Me.DoubleQuoteRadioButton.TabIndex = 2056
        Me.DoubleQuoteRadioButton.TabStop = True
        Me.DoubleQuoteRadioButton.Text = "ダブルダブルクォーテーションで囲む"
        Me.DoubleQuoteRadioButton.UseVisualStyleBackColor = True
        '
        'NoQuoteRadioButton
        '
        Me.NoQuoteRadioButton.AutoSize = True
        Me.NoQuoteRadioButton.Location = New System.Drawing.Point(120, 68)
        Me.NoQuoteRadioButton.Name = "RdB囲まない"
        Me.NoQuoteRadioButton.Size = New System.Drawing.Size(64, 16)
        Me.NoQuoteRadioButton.TabIndex = 2055
        Me.NoQuoteRadioButton.TabStop = True
        Me.NoQuoteRadioButton.Text = "囲まない"
        Me.NoQuoteRadioButton.UseVisualStyleBackColor = True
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
        'DelimiterLabel
        '
        Me.DelimiterLabel.Location = New System.Drawing.Point(208, 16)
        Me.DelimiterLabel.Name = "Label2"
        Me.DelimiterLabel.Size = New System.Drawing.Size(80, 22)
        Me.DelimiterLabel.TabIndex = 2051
        Me.DelimiterLabel.Text = "エンコード方式"
        Me.DelimiterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EncodingLabel
        '
        Me.EncodingLabel.Location = New System.Drawing.Point(28, 16)
        Me.EncodingLabel.Name = "Label1"
        Me.EncodingLabel.Size = New System.Drawing.Size(80, 20)
        Me.EncodingLabel.TabIndex = 2050
        Me.EncodingLabel.Text = "区切り文字"
        Me.EncodingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EscapeTypeComboBox
        '
        Me.EscapeTypeComboBox.AutoCompleteCustomSource.AddRange(New String() {"なし", "標準", "旧VB6", ""})
        Me.EscapeTypeComboBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EscapeTypeComboBox.FormattingEnabled = True
        Me.EscapeTypeComboBox.Items.AddRange(New Object() {"なし", "標準", "旧VB6", "Sumai", "EscapeSQL"})
        Me.EscapeTypeComboBox.Location = New System.Drawing.Point(300, 16)
        Me.EscapeTypeComboBox.Name = "cmbEscapeType"
        Me.EscapeTypeComboBox.Size = New System.Drawing.Size(80, 23)
        Me.EscapeTypeComboBox.TabIndex = 2049
        Me.EscapeTypeComboBox.Text = "旧VB6"
        '
        'DelimiterComboBox
        '
        Me.DelimiterComboBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DelimiterComboBox.FormattingEnabled = True
        Me.DelimiterComboBox.Items.AddRange(New Object() {"カンマ", "タブ"})
        Me.DelimiterComboBox.Location = New System.Drawing.Point(120, 16)
        Me.DelimiterComboBox.Name = "Cmb区切"
        Me.DelimiterComboBox.Size = New System.Drawing.Size(80, 23)
        Me.DelimiterComboBox.TabIndex = 2048
        Me.DelimiterComboBox.Text = "カンマ"
        '
        'XlsGroupBox
        '
        Me.XlsGroupBox.Controls.Add(Me.VersionLabel)
        Me.XlsGroupBox.Controls.Add(Me.XlsVersionComboBox)
        Me.XlsGroupBox.Location = New System.Drawing.Point(728, 200)
        Me.XlsGroupBox.Name = "GBoxXLS"
        Me.XlsGroupBox.Size = New System.Drawing.Size(480, 48)
        Me.XlsGroupBox.TabIndex = 2057
        Me.XlsGroupBox.TabStop = False
        Me.XlsGroupBox.Text = "XLS"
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
        'XlsVersionComboBox
        '
        Me.XlsVersionComboBox.Enabled = False
        Me.XlsVersionComboBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.XlsVersionComboBox.FormattingEnabled = True
        Me.XlsVersionComboBox.Items.AddRange(New Object() {"Excel 5.0", "Excel 8.0", "XLSX"})
        Me.XlsVersionComboBox.Location = New System.Drawing.Point(120, 12)
        Me.XlsVersionComboBox.Name = "ComXLSVersion"
        Me.XlsVersionComboBox.Size = New System.Drawing.Size(96, 23)
        Me.XlsVersionComboBox.TabIndex = 2049
        Me.XlsVersionComboBox.TabStop = False
        Me.XlsVersionComboBox.Text = "Excel 8.0"
        '
        'TableListLabel
        '
        Me.TableListLabel.Location = New System.Drawing.Point(12, 284)
        Me.TableListLabel.Name = "Label4"
        Me.TableListLabel.Size = New System.Drawing.Size(64, 20)
        Me.TableListLabel.TabIndex = 2058
        Me.TableListLabel.Text = "Table List"
        Me.TableListLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OutputFormatLabel
        '
        Me.OutputFormatLabel.Location = New System.Drawing.Point(16, 40)
        Me.OutputFormatLabel.Name = "Label5"
        Me.OutputFormatLabel.Size = New System.Drawing.Size(68, 20)
        Me.OutputFormatLabel.TabIndex = 2059
        Me.OutputFormatLabel.Text = "出力形式"
        Me.OutputFormatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(548, 224)
        Me.BrowseButton.Name = "btn参照"
        Me.BrowseButton.Size = New System.Drawing.Size(36, 44)
        Me.BrowseButton.TabIndex = 2062
        Me.BrowseButton.Text = "参照"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(4, 488)
        Me.ExportButton.Name = "btn出力"
        Me.ExportButton.Size = New System.Drawing.Size(364, 24)
        Me.ExportButton.TabIndex = 2063
        Me.ExportButton.Text = "出力"
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DescriptionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DescriptionLabel.Location = New System.Drawing.Point(24, 12)
        Me.DescriptionLabel.Name = "Label10"
        Me.DescriptionLabel.Size = New System.Drawing.Size(476, 20)
        Me.DescriptionLabel.TabIndex = 2066
        Me.DescriptionLabel.Text = "DBの内容を、CSV や エクセルに連続出力する。"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableListButton
        '
        Me.TableListButton.Location = New System.Drawing.Point(544, 276)
        Me.TableListButton.Name = "btnTableList作成"
        Me.TableListButton.Size = New System.Drawing.Size(44, 48)
        Me.TableListButton.TabIndex = 2067
        Me.TableListButton.Text = "Table List 作成"
        Me.TableListButton.UseVisualStyleBackColor = True
        '
        'ResultListBox
        '
        Me.ResultListBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ResultListBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ResultListBox.FormattingEnabled = True
        Me.ResultListBox.HorizontalScrollbar = True
        Me.ResultListBox.ItemHeight = 12
        Me.ResultListBox.Location = New System.Drawing.Point(96, 396)
        Me.ResultListBox.Name = "Lbx結果"
        Me.ResultListBox.Size = New System.Drawing.Size(448, 88)
        Me.ResultListBox.TabIndex = 2068
        '
        'LogButton
        '
        Me.LogButton.Location = New System.Drawing.Point(548, 396)
        Me.LogButton.Name = "btnLog表示"
        Me.LogButton.Size = New System.Drawing.Size(44, 48)
        Me.LogButton.TabIndex = 2069
        Me.LogButton.Text = "Log  表示"
        Me.LogButton.UseVisualStyleBackColor = True
        '
        'OutputFolderButton
        '
        Me.OutputFolderButton.Location = New System.Drawing.Point(24, 224)
        Me.OutputFolderButton.Name = "Btn出力先"
        Me.OutputFolderButton.Size = New System.Drawing.Size(56, 20)
        Me.OutputFolderButton.TabIndex = 2076
        Me.OutputFolderButton.Text = "出力先"
        Me.OutputFolderButton.UseVisualStyleBackColor = True
        '
        'ExportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 538)
        Me.Controls.Add(Me.OutputFolderButton)
        Me.Controls.Add(Me.LogButton)
        Me.Controls.Add(Me.ResultListBox)
        Me.Controls.Add(Me.TableListButton)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.OutputFormatLabel)
        Me.Controls.Add(Me.TableListLabel)
        Me.Controls.Add(Me.XlsGroupBox)
        Me.Controls.Add(Me.CsvGroupBox)
        Me.Controls.Add(Me.XlsRadioButton)
        Me.Controls.Add(Me.CsvRadioButton)
        Me.Controls.Add(Me.OutputFileTextBox)
        Me.Controls.Add(Me.SqlTextBox)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.StatusLabel)
        Me.Name = "Frm連続ExportODBC"
        Me.Text = "連続Export"
        Me.CsvGroupBox.ResumeLayout(False)
        Me.CsvGroupBox.PerformLayout()
        Me.XlsGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents SqlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OutputFileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CsvRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XlsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CsvGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents XlsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents EscapeTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DelimiterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DelimiterLabel As System.Windows.Forms.Label
    Friend WithEvents EncodingLabel As System.Windows.Forms.Label
    Friend WithEvents SingleQuoteRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents DoubleQuoteRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents NoQuoteRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TextItemLabel As System.Windows.Forms.Label
    Friend WithEvents TableListLabel As System.Windows.Forms.Label
    Friend WithEvents OutputFormatLabel As System.Windows.Forms.Label
    Friend WithEvents EncryptLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents XlsVersionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TitleRowCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents QuoteAllRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents TableListButton As System.Windows.Forms.Button
    Friend WithEvents ResultListBox As System.Windows.Forms.ListBox
    Friend WithEvents LogButton As System.Windows.Forms.Button
    Friend WithEvents EncryptComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OutputFolderButton As System.Windows.Forms.Button
End Class
