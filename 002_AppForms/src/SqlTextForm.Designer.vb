<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SqlTextForm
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
        Me.DateInputBox = New System.Windows.Forms.MaskedTextBox
        Me.CodeInputBox = New System.Windows.Forms.MaskedTextBox
        Me.HiddenDateBox = New System.Windows.Forms.MaskedTextBox
        Me.CurrencyInputBox = New System.Windows.Forms.MaskedTextBox
        Me.GetValueButton = New System.Windows.Forms.Button
        Me.GetTextButton = New System.Windows.Forms.Button
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.SqlFileNameBox = New System.Windows.Forms.TextBox
        Me.ParseSqlButton = New System.Windows.Forms.Button
        Me.SplitSqlButton = New System.Windows.Forms.Button
        Me.InputSyntaxButton = New System.Windows.Forms.Button
        Me.ExecArrayButton = New System.Windows.Forms.Button
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.SetButton = New System.Windows.Forms.Button
        Me.ValueTextBox = New System.Windows.Forms.TextBox
        Me.LotFetchButton = New System.Windows.Forms.Button
        Me.BarCodeBox = New System.Windows.Forms.TextBox
        Me.DateTextBox = New System.Windows.Forms.TextBox
        Me.CalendarButton = New System.Windows.Forms.Button
        Me.DummyBarcodeButton = New System.Windows.Forms.Button
        Me.InitialValueBox = New System.Windows.Forms.TextBox
        Me.ConfirmTypeBox = New System.Windows.Forms.TextBox
        Me.ConfirmTypeLabel = New System.Windows.Forms.Label
        Me.InitialValueLabel = New System.Windows.Forms.Label
        Me.ConnectionStringBox = New System.Windows.Forms.TextBox
        Me.ConnectionStringLabel = New System.Windows.Forms.Label
        Me.KeyWordLabel = New System.Windows.Forms.Label
        Me.KeyWordBox = New System.Windows.Forms.TextBox
        Me.GetTokenButton = New System.Windows.Forms.Button
        Me.InvalidCharsButton = New System.Windows.Forms.Button
        Me.WordAnalyzeButton = New System.Windows.Forms.Button
        Me.ReplaceStringButton = New System.Windows.Forms.Button
        Me.ReplaceSourceBox = New System.Windows.Forms.TextBox
        Me.ReplaceSearchBox = New System.Windows.Forms.TextBox
        Me.ReplaceResultBox = New System.Windows.Forms.TextBox
        Me.ReplaceSourceLabel = New System.Windows.Forms.Label
        Me.ReplaceSearchLabel = New System.Windows.Forms.Label
        Me.ReplaceResultLabel = New System.Windows.Forms.Label
        Me.ReplaceCharLabel = New System.Windows.Forms.Label
        Me.ReplaceCharBox = New System.Windows.Forms.TextBox
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'DateInputBox
        '
        Me.DateInputBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateInputBox.Location = New System.Drawing.Point(20, 560)
        Me.DateInputBox.Mask = "0000/00/00"
        Me.DateInputBox.Name = "MaskedTextBox1"
        Me.DateInputBox.Size = New System.Drawing.Size(152, 19)
        Me.DateInputBox.TabIndex = 0
        Me.DateInputBox.ValidatingType = GetType(Date)
        '
        'CodeInputBox
        '
        Me.CodeInputBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CodeInputBox.Location = New System.Drawing.Point(24, 492)
        Me.CodeInputBox.Mask = "0000/00/00"
        Me.CodeInputBox.Name = "mskCode"
        Me.CodeInputBox.Size = New System.Drawing.Size(152, 19)
        Me.CodeInputBox.TabIndex = 1
        Me.CodeInputBox.Text = "123456"
        Me.CodeInputBox.ValidatingType = GetType(Date)
        '
        'HiddenDateBox
        '
        Me.HiddenDateBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HiddenDateBox.Location = New System.Drawing.Point(20, 536)
        Me.HiddenDateBox.Name = "mskDate"
        Me.HiddenDateBox.Size = New System.Drawing.Size(152, 19)
        Me.HiddenDateBox.TabIndex = 3
        Me.HiddenDateBox.ValidatingType = GetType(Date)
        Me.HiddenDateBox.Visible = False
        '
        'CurrencyInputBox
        '
        Me.CurrencyInputBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CurrencyInputBox.Location = New System.Drawing.Point(20, 516)
        Me.CurrencyInputBox.Mask = "0000/00/00"
        Me.CurrencyInputBox.Name = "MskCurr"
        Me.CurrencyInputBox.Size = New System.Drawing.Size(152, 19)
        Me.CurrencyInputBox.TabIndex = 2
        Me.CurrencyInputBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CurrencyInputBox.ValidatingType = GetType(Date)
        '
        'GetValueButton
        '
        Me.GetValueButton.Location = New System.Drawing.Point(264, 488)
        Me.GetValueButton.Name = "btnValue取出"
        Me.GetValueButton.Size = New System.Drawing.Size(116, 24)
        Me.GetValueButton.TabIndex = 4
        Me.GetValueButton.Text = "Value取出"
        Me.GetValueButton.UseVisualStyleBackColor = True
        '
        'GetTextButton
        '
        Me.GetTextButton.Location = New System.Drawing.Point(264, 520)
        Me.GetTextButton.Name = "btnText取出"
        Me.GetTextButton.Size = New System.Drawing.Size(116, 24)
        Me.GetTextButton.TabIndex = 5
        Me.GetTextButton.Text = "Text取出"
        Me.GetTextButton.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusLabel.Location = New System.Drawing.Point(4, 592)
        Me.StatusLabel.Name = "lblStatusBar"
        Me.StatusLabel.Size = New System.Drawing.Size(900, 28)
        Me.StatusLabel.TabIndex = 6
        Me.StatusLabel.Text = "Label1"
        '
        'SqlFileNameBox
        '
        Me.SqlFileNameBox.AllowDrop = True
        Me.SqlFileNameBox.Location = New System.Drawing.Point(20, 28)
        Me.SqlFileNameBox.Name = "TxtSQLFileName"
        Me.SqlFileNameBox.Size = New System.Drawing.Size(600, 19)
        Me.SqlFileNameBox.TabIndex = 7
        '
        'ParseSqlButton
        '
        Me.ParseSqlButton.Location = New System.Drawing.Point(20, 52)
        Me.ParseSqlButton.Name = "btnSQL文解析"
        Me.ParseSqlButton.Size = New System.Drawing.Size(116, 24)
        Me.ParseSqlButton.TabIndex = 8
        Me.ParseSqlButton.Text = "SQL文解析"
        Me.ParseSqlButton.UseVisualStyleBackColor = True
        '
        'SplitSqlButton
        '
        Me.SplitSqlButton.Location = New System.Drawing.Point(144, 52)
        Me.SplitSqlButton.Name = "btnSQL分解表示"
        Me.SplitSqlButton.Size = New System.Drawing.Size(116, 24)
        Me.SplitSqlButton.TabIndex = 9
        Me.SplitSqlButton.Text = "SQL分解表示"
        Me.SplitSqlButton.UseVisualStyleBackColor = True
        '
        'InputSyntaxButton
        '
        Me.InputSyntaxButton.Location = New System.Drawing.Point(384, 52)
        Me.InputSyntaxButton.Name = "btn入力構文解析表示"
        Me.InputSyntaxButton.Size = New System.Drawing.Size(116, 24)
        Me.InputSyntaxButton.TabIndex = 10
        Me.InputSyntaxButton.Text = "入力構文解析表示"
        Me.InputSyntaxButton.UseVisualStyleBackColor = True
        '
        'ExecArrayButton
        '
        Me.ExecArrayButton.Location = New System.Drawing.Point(264, 52)
        Me.ExecArrayButton.Name = "btnSQL実行配列表示"
        Me.ExecArrayButton.Size = New System.Drawing.Size(116, 24)
        Me.ExecArrayButton.TabIndex = 11
        Me.ExecArrayButton.Text = "SQL実行配列表示"
        Me.ExecArrayButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(32, 12)
        Me.TitleLabel.Name = "Label1"
        Me.TitleLabel.Size = New System.Drawing.Size(38, 12)
        Me.TitleLabel.TabIndex = 2159
        Me.TitleLabel.Text = "Label1"
        '
        'SetButton
        '
        Me.SetButton.Location = New System.Drawing.Point(264, 552)
        Me.SetButton.Name = "btnセット"
        Me.SetButton.Size = New System.Drawing.Size(116, 24)
        Me.SetButton.TabIndex = 2160
        Me.SetButton.Text = "セット"
        Me.SetButton.UseVisualStyleBackColor = True
        '
        'ValueTextBox
        '
        Me.ValueTextBox.Location = New System.Drawing.Point(404, 556)
        Me.ValueTextBox.Name = "Text値"
        Me.ValueTextBox.Size = New System.Drawing.Size(192, 19)
        Me.ValueTextBox.TabIndex = 2161
        '
        'LotFetchButton
        '
        Me.LotFetchButton.Location = New System.Drawing.Point(20, 104)
        Me.LotFetchButton.Name = "btnロット取得"
        Me.LotFetchButton.Size = New System.Drawing.Size(116, 24)
        Me.LotFetchButton.TabIndex = 2162
        Me.LotFetchButton.Text = "ロット取得"
        Me.LotFetchButton.UseVisualStyleBackColor = True
        '
        'BarCodeBox
        '
        Me.BarCodeBox.Location = New System.Drawing.Point(196, 108)
        Me.BarCodeBox.Name = "txtBarCode"
        Me.BarCodeBox.Size = New System.Drawing.Size(192, 19)
        Me.BarCodeBox.TabIndex = 2163
        Me.BarCodeBox.TabStop = False
        '
        'DateTextBox
        '
        Me.DateTextBox.Location = New System.Drawing.Point(24, 84)
        Me.DateTextBox.Name = "txt日付"
        Me.DateTextBox.Size = New System.Drawing.Size(192, 19)
        Me.DateTextBox.TabIndex = 2164
        '
        'CalendarButton
        '
        Me.CalendarButton.Location = New System.Drawing.Point(216, 80)
        Me.CalendarButton.Name = "btnカレンダー"
        Me.CalendarButton.Size = New System.Drawing.Size(116, 24)
        Me.CalendarButton.TabIndex = 2165
        Me.CalendarButton.Text = "カレンダー"
        Me.CalendarButton.UseVisualStyleBackColor = True
        '
        'DummyBarcodeButton
        '
        Me.DummyBarcodeButton.Location = New System.Drawing.Point(24, 180)
        Me.DummyBarcodeButton.Name = "btnダミーバーコードデータ作成"
        Me.DummyBarcodeButton.Size = New System.Drawing.Size(148, 24)
        Me.DummyBarcodeButton.TabIndex = 2166
        Me.DummyBarcodeButton.Text = "ダミーバーコードデータ作成"
        Me.DummyBarcodeButton.UseVisualStyleBackColor = True
        '
        'InitialValueBox
        '
        Me.InitialValueBox.Location = New System.Drawing.Point(228, 184)
        Me.InitialValueBox.Name = "TXT初期値"
        Me.InitialValueBox.Size = New System.Drawing.Size(48, 19)
        Me.InitialValueBox.TabIndex = 2167
        Me.InitialValueBox.TabStop = False
        '
        'ConfirmTypeBox
        '
        Me.ConfirmTypeBox.Location = New System.Drawing.Point(356, 180)
        Me.ConfirmTypeBox.Name = "txt確認区分"
        Me.ConfirmTypeBox.Size = New System.Drawing.Size(56, 19)
        Me.ConfirmTypeBox.TabIndex = 2168
        Me.ConfirmTypeBox.TabStop = False
        '
        'ConfirmTypeLabel
        '
        Me.ConfirmTypeLabel.AutoSize = True
        Me.ConfirmTypeLabel.Location = New System.Drawing.Point(288, 188)
        Me.ConfirmTypeLabel.Name = "Label2"
        Me.ConfirmTypeLabel.Size = New System.Drawing.Size(53, 12)
        Me.ConfirmTypeLabel.TabIndex = 2169
        Me.ConfirmTypeLabel.Text = "確認区分"
        '
        'InitialValueLabel
        '
        Me.InitialValueLabel.AutoSize = True
        Me.InitialValueLabel.Location = New System.Drawing.Point(176, 188)
        Me.InitialValueLabel.Name = "Label3"
        Me.InitialValueLabel.Size = New System.Drawing.Size(41, 12)
        Me.InitialValueLabel.TabIndex = 2170
        Me.InitialValueLabel.Text = "初期値"
        '
        'ConnectionStringBox
        '
        Me.ConnectionStringBox.AllowDrop = True
        Me.ConnectionStringBox.Location = New System.Drawing.Point(68, 236)
        Me.ConnectionStringBox.Name = "txtCnStr"
        Me.ConnectionStringBox.Size = New System.Drawing.Size(480, 19)
        Me.ConnectionStringBox.TabIndex = 2171
        '
        'ConnectionStringLabel
        '
        Me.ConnectionStringLabel.AutoSize = True
        Me.ConnectionStringLabel.Location = New System.Drawing.Point(24, 240)
        Me.ConnectionStringLabel.Name = "Label4"
        Me.ConnectionStringLabel.Size = New System.Drawing.Size(31, 12)
        Me.ConnectionStringLabel.TabIndex = 2172
        Me.ConnectionStringLabel.Text = "cnstr"
        '
        'KeyWordLabel
        '
        Me.KeyWordLabel.AutoSize = True
        Me.KeyWordLabel.Location = New System.Drawing.Point(8, 264)
        Me.KeyWordLabel.Name = "Label5"
        Me.KeyWordLabel.Size = New System.Drawing.Size(49, 12)
        Me.KeyWordLabel.TabIndex = 2174
        Me.KeyWordLabel.Text = "KeyWord"
        '
        'KeyWordBox
        '
        Me.KeyWordBox.AllowDrop = True
        Me.KeyWordBox.Location = New System.Drawing.Point(68, 260)
        Me.KeyWordBox.Name = "txtKeyWord"
        Me.KeyWordBox.Size = New System.Drawing.Size(108, 19)
        Me.KeyWordBox.TabIndex = 2173
        '
        'GetTokenButton
        '
        Me.GetTokenButton.Location = New System.Drawing.Point(188, 260)
        Me.GetTokenButton.Name = "btnトークン取出"
        Me.GetTokenButton.Size = New System.Drawing.Size(116, 24)
        Me.GetTokenButton.TabIndex = 2175
        Me.GetTokenButton.Text = "トークン取出"
        Me.GetTokenButton.UseVisualStyleBackColor = True
        '
        'InvalidCharsButton
        '
        Me.InvalidCharsButton.Location = New System.Drawing.Point(8, 300)
        Me.InvalidCharsButton.Name = "btnファイル不正文字表示"
        Me.InvalidCharsButton.Size = New System.Drawing.Size(140, 24)
        Me.InvalidCharsButton.TabIndex = 2176
        Me.InvalidCharsButton.Text = "ファイル不正文字表示"
        Me.InvalidCharsButton.UseVisualStyleBackColor = True
        '
        'WordAnalyzeButton
        '
        Me.WordAnalyzeButton.Location = New System.Drawing.Point(504, 52)
        Me.WordAnalyzeButton.Name = "btnat単語調査_前加工"
        Me.WordAnalyzeButton.Size = New System.Drawing.Size(116, 24)
        Me.WordAnalyzeButton.TabIndex = 2177
        Me.WordAnalyzeButton.Text = "at単語調査_前加工"
        Me.WordAnalyzeButton.UseVisualStyleBackColor = True
        '
        'ReplaceStringButton
        '
        Me.ReplaceStringButton.Location = New System.Drawing.Point(36, 416)
        Me.ReplaceStringButton.Name = "Btn文字列置換"
        Me.ReplaceStringButton.Size = New System.Drawing.Size(116, 24)
        Me.ReplaceStringButton.TabIndex = 2178
        Me.ReplaceStringButton.Text = "文字列置換"
        Me.ReplaceStringButton.UseVisualStyleBackColor = True
        '
        'ReplaceSourceBox
        '
        Me.ReplaceSourceBox.Location = New System.Drawing.Point(80, 368)
        Me.ReplaceSourceBox.Name = "Txt置換_元の文字"
        Me.ReplaceSourceBox.Size = New System.Drawing.Size(380, 19)
        Me.ReplaceSourceBox.TabIndex = 2179
        '
        'ReplaceSearchBox
        '
        Me.ReplaceSearchBox.Location = New System.Drawing.Point(80, 344)
        Me.ReplaceSearchBox.Name = "Txt置換_検索文字"
        Me.ReplaceSearchBox.Size = New System.Drawing.Size(100, 19)
        Me.ReplaceSearchBox.TabIndex = 2180
        '
        'ReplaceResultBox
        '
        Me.ReplaceResultBox.Location = New System.Drawing.Point(80, 392)
        Me.ReplaceResultBox.Name = "Txt置換_置換後"
        Me.ReplaceResultBox.Size = New System.Drawing.Size(380, 19)
        Me.ReplaceResultBox.TabIndex = 2181
        '
        'ReplaceSourceLabel
        '
        Me.ReplaceSourceLabel.AutoSize = True
        Me.ReplaceSourceLabel.Location = New System.Drawing.Point(4, 376)
        Me.ReplaceSourceLabel.Name = "Label6"
        Me.ReplaceSourceLabel.Size = New System.Drawing.Size(63, 12)
        Me.ReplaceSourceLabel.TabIndex = 2182
        Me.ReplaceSourceLabel.Text = "元の文字列"
        '
        'ReplaceSearchLabel
        '
        Me.ReplaceSearchLabel.AutoSize = True
        Me.ReplaceSearchLabel.Location = New System.Drawing.Point(8, 352)
        Me.ReplaceSearchLabel.Name = "Label7"
        Me.ReplaceSearchLabel.Size = New System.Drawing.Size(58, 12)
        Me.ReplaceSearchLabel.TabIndex = 2183
        Me.ReplaceSearchLabel.Text = "サーチ文字"
        '
        'ReplaceResultLabel
        '
        Me.ReplaceResultLabel.AutoSize = True
        Me.ReplaceResultLabel.Location = New System.Drawing.Point(24, 396)
        Me.ReplaceResultLabel.Name = "Label8"
        Me.ReplaceResultLabel.Size = New System.Drawing.Size(41, 12)
        Me.ReplaceResultLabel.TabIndex = 2184
        Me.ReplaceResultLabel.Text = "置換後"
        '
        'ReplaceCharLabel
        '
        Me.ReplaceCharLabel.AutoSize = True
        Me.ReplaceCharLabel.Location = New System.Drawing.Point(224, 352)
        Me.ReplaceCharLabel.Name = "Label9"
        Me.ReplaceCharLabel.Size = New System.Drawing.Size(58, 12)
        Me.ReplaceCharLabel.TabIndex = 2186
        Me.ReplaceCharLabel.Text = "サーチ文字"
        '
        'ReplaceCharBox
        '
        Me.ReplaceCharBox.Location = New System.Drawing.Point(296, 344)
        Me.ReplaceCharBox.Name = "Txt置換_置換文字"
        Me.ReplaceCharBox.Size = New System.Drawing.Size(100, 19)
        Me.ReplaceCharBox.TabIndex = 2185
        '
        'ApplyButton
        '
        Me.ApplyButton.Location = New System.Drawing.Point(456, 460)
        Me.ApplyButton.Name = "Button1"
        Me.ApplyButton.Size = New System.Drawing.Size(116, 24)
        Me.ApplyButton.TabIndex = 2187
        Me.ApplyButton.Text = "セット"
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'SqlTextForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(952, 623)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.ReplaceCharLabel)
        Me.Controls.Add(Me.ReplaceCharBox)
        Me.Controls.Add(Me.ReplaceResultLabel)
        Me.Controls.Add(Me.ReplaceSearchLabel)
        Me.Controls.Add(Me.ReplaceSourceLabel)
        Me.Controls.Add(Me.ReplaceResultBox)
        Me.Controls.Add(Me.ReplaceSearchBox)
        Me.Controls.Add(Me.ReplaceSourceBox)
        Me.Controls.Add(Me.ReplaceStringButton)
        Me.Controls.Add(Me.WordAnalyzeButton)
        Me.Controls.Add(Me.InvalidCharsButton)
        Me.Controls.Add(Me.GetTokenButton)
        Me.Controls.Add(Me.KeyWordLabel)
        Me.Controls.Add(Me.KeyWordBox)
        Me.Controls.Add(Me.ConnectionStringLabel)
        Me.Controls.Add(Me.ConnectionStringBox)
        Me.Controls.Add(Me.InitialValueLabel)
        Me.Controls.Add(Me.ConfirmTypeLabel)
        Me.Controls.Add(Me.ConfirmTypeBox)
        Me.Controls.Add(Me.InitialValueBox)
        Me.Controls.Add(Me.DummyBarcodeButton)
        Me.Controls.Add(Me.CalendarButton)
        Me.Controls.Add(Me.DateTextBox)
        Me.Controls.Add(Me.BarCodeBox)
        Me.Controls.Add(Me.LotFetchButton)
        Me.Controls.Add(Me.ValueTextBox)
        Me.Controls.Add(Me.SetButton)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.ExecArrayButton)
        Me.Controls.Add(Me.InputSyntaxButton)
        Me.Controls.Add(Me.SplitSqlButton)
        Me.Controls.Add(Me.ParseSqlButton)
        Me.Controls.Add(Me.SqlFileNameBox)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.GetTextButton)
        Me.Controls.Add(Me.GetValueButton)
        Me.Controls.Add(Me.HiddenDateBox)
        Me.Controls.Add(Me.CurrencyInputBox)
        Me.Controls.Add(Me.CodeInputBox)
        Me.Controls.Add(Me.DateInputBox)
        Me.Name = "Frm_Text"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DateInputBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents CodeInputBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents HiddenDateBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents CurrencyInputBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents GetValueButton As System.Windows.Forms.Button
    Friend WithEvents GetTextButton As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents SqlFileNameBox As System.Windows.Forms.TextBox
    Friend WithEvents ParseSqlButton As System.Windows.Forms.Button
    Friend WithEvents SplitSqlButton As System.Windows.Forms.Button
    Friend WithEvents InputSyntaxButton As System.Windows.Forms.Button
    Friend WithEvents ExecArrayButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SetButton As System.Windows.Forms.Button
    Friend WithEvents ValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LotFetchButton As System.Windows.Forms.Button
    Friend WithEvents BarCodeBox As System.Windows.Forms.TextBox
    Friend WithEvents DateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CalendarButton As System.Windows.Forms.Button
    Friend WithEvents DummyBarcodeButton As System.Windows.Forms.Button
    Friend WithEvents InitialValueBox As System.Windows.Forms.TextBox
    Friend WithEvents ConfirmTypeBox As System.Windows.Forms.TextBox
    Friend WithEvents ConfirmTypeLabel As System.Windows.Forms.Label
    Friend WithEvents InitialValueLabel As System.Windows.Forms.Label
    Friend WithEvents ConnectionStringBox As System.Windows.Forms.TextBox
    Friend WithEvents ConnectionStringLabel As System.Windows.Forms.Label
    Friend WithEvents KeyWordLabel As System.Windows.Forms.Label
    Friend WithEvents KeyWordBox As System.Windows.Forms.TextBox
    Friend WithEvents GetTokenButton As System.Windows.Forms.Button
    Friend WithEvents InvalidCharsButton As System.Windows.Forms.Button
    Friend WithEvents WordAnalyzeButton As System.Windows.Forms.Button
    Friend WithEvents ReplaceStringButton As System.Windows.Forms.Button
    Friend WithEvents ReplaceSourceBox As System.Windows.Forms.TextBox
    Friend WithEvents ReplaceSearchBox As System.Windows.Forms.TextBox
    Friend WithEvents ReplaceResultBox As System.Windows.Forms.TextBox
    Friend WithEvents ReplaceSourceLabel As System.Windows.Forms.Label
    Friend WithEvents ReplaceSearchLabel As System.Windows.Forms.Label
    Friend WithEvents ReplaceResultLabel As System.Windows.Forms.Label
    Friend WithEvents ReplaceCharLabel As System.Windows.Forms.Label
    Friend WithEvents ReplaceCharBox As System.Windows.Forms.TextBox
    Friend WithEvents ApplyButton As System.Windows.Forms.Button

End Class
