<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintSettingsForm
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LandscapeCheckBox = New System.Windows.Forms.CheckBox
        Me.PaperSizeComboBox = New System.Windows.Forms.ComboBox
        Me.MaxColumnCharsTextBox = New System.Windows.Forms.TextBox
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.OrientationLabel = New System.Windows.Forms.Label
        Me.PaperSizeLabel = New System.Windows.Forms.Label
        Me.MaxColumnSizeLabel = New System.Windows.Forms.Label
        Me.btnキャンセル = New System.Windows.Forms.Button
        Me.OkButton = New System.Windows.Forms.Button
        Me.FontSizeLabel = New System.Windows.Forms.Label
        Me.FontSizeTextBox = New System.Windows.Forms.TextBox
        Me.CharCountLabel = New System.Windows.Forms.Label
        Me.PointsLabel = New System.Windows.Forms.Label
        Me.DecimalHintLabel = New System.Windows.Forms.Label
        Me.DecimalDigitsLabel = New System.Windows.Forms.Label
        Me.DecimalDigitsTextBox = New System.Windows.Forms.TextBox
        Me.LeftMarginLabel = New System.Windows.Forms.Label
        Me.LeftMarginTextBox = New System.Windows.Forms.TextBox
        Me.LeftMarginUnitLabel = New System.Windows.Forms.Label
        Me.RightMarginUnitLabel = New System.Windows.Forms.Label
        Me.RightMarginTextBox = New System.Windows.Forms.TextBox
        Me.RightMarginLabel = New System.Windows.Forms.Label
        Me.TopMarginUnitLabel = New System.Windows.Forms.Label
        Me.TopMarginTextBox = New System.Windows.Forms.TextBox
        Me.TopMarginLabel = New System.Windows.Forms.Label
        Me.BottomMarginUnitLabel = New System.Windows.Forms.Label
        Me.BottomMarginTextBox = New System.Windows.Forms.TextBox
        Me.BottomMarginLabel = New System.Windows.Forms.Label
        Me.LineHeightUnitLabel = New System.Windows.Forms.Label
        Me.LineHeightTextBox = New System.Windows.Forms.TextBox
        Me.LineHeightLabel = New System.Windows.Forms.Label
        Me.ReferenceLabel = New System.Windows.Forms.Label
        Me.ResetButton = New System.Windows.Forms.Button
        Me.BarCodeSupportLabel = New System.Windows.Forms.Label
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.MachineVersionLabel = New System.Windows.Forms.Label
        Me.BuildVersionLabel = New System.Windows.Forms.Label
        Me.HeaderBackgroundLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LandscapeCheckBox
        '
        Me.LandscapeCheckBox.AutoSize = True
        Me.LandscapeCheckBox.Location = New System.Drawing.Point(92, 40)
        Me.LandscapeCheckBox.Name = "chk用紙方向横"
        Me.LandscapeCheckBox.Size = New System.Drawing.Size(109, 16)
        Me.LandscapeCheckBox.TabIndex = 0
        Me.LandscapeCheckBox.TabStop = False
        Me.LandscapeCheckBox.Text = "用紙方向 横向き"
        Me.LandscapeCheckBox.UseVisualStyleBackColor = True
        '
        'PaperSizeComboBox
        '
        Me.PaperSizeComboBox.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PaperSizeComboBox.FormattingEnabled = True
        Me.PaperSizeComboBox.Items.AddRange(New Object() {"A5", "A4", "A3", "B5", "B4", "B3"})
        Me.PaperSizeComboBox.Location = New System.Drawing.Point(88, 64)
        Me.PaperSizeComboBox.Name = "cmb用紙サイズ"
        Me.PaperSizeComboBox.Size = New System.Drawing.Size(48, 21)
        Me.PaperSizeComboBox.TabIndex = 1
        Me.PaperSizeComboBox.TabStop = False
        Me.PaperSizeComboBox.Text = "A4"
        '
        'MaxColumnCharsTextBox
        '
        Me.MaxColumnCharsTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaxColumnCharsTextBox.Location = New System.Drawing.Point(88, 156)
        Me.MaxColumnCharsTextBox.Name = "txt最大列文字数"
        Me.MaxColumnCharsTextBox.Size = New System.Drawing.Size(36, 20)
        Me.MaxColumnCharsTextBox.TabIndex = 4
        Me.MaxColumnCharsTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TitleLabel.Location = New System.Drawing.Point(-12, 8)
        Me.TitleLabel.Name = "Label10"
        Me.TitleLabel.Size = New System.Drawing.Size(328, 24)
        Me.TitleLabel.TabIndex = 2067
        Me.TitleLabel.Text = "印刷設定"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'OrientationLabel
        '
        Me.OrientationLabel.AutoSize = True
        Me.OrientationLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.OrientationLabel.Location = New System.Drawing.Point(32, 44)
        Me.OrientationLabel.Name = "Label1"
        Me.OrientationLabel.Size = New System.Drawing.Size(50, 12)
        Me.OrientationLabel.TabIndex = 2068
        Me.OrientationLabel.Text = "用紙向き"
        '
        'PaperSizeLabel
        '
        Me.PaperSizeLabel.AutoSize = True
        Me.PaperSizeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PaperSizeLabel.Location = New System.Drawing.Point(24, 68)
        Me.PaperSizeLabel.Name = "Label2"
        Me.PaperSizeLabel.Size = New System.Drawing.Size(58, 12)
        Me.PaperSizeLabel.TabIndex = 2069
        Me.PaperSizeLabel.Text = "用紙サイズ"
        '
        'MaxColumnSizeLabel
        '
        Me.MaxColumnSizeLabel.AutoSize = True
        Me.MaxColumnSizeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.MaxColumnSizeLabel.Location = New System.Drawing.Point(12, 160)
        Me.MaxColumnSizeLabel.Name = "Label3"
        Me.MaxColumnSizeLabel.Size = New System.Drawing.Size(70, 12)
        Me.MaxColumnSizeLabel.TabIndex = 2070
        Me.MaxColumnSizeLabel.Text = "列最大サイズ"
        '
        'btnキャンセル
        '
        Me.btnキャンセル.Location = New System.Drawing.Point(228, 248)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(68, 24)
        Me.btnキャンセル.TabIndex = 2071
        Me.btnキャンセル.TabStop = False
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(16, 248)
        Me.OkButton.Name = "btnOK"
        Me.OkButton.Size = New System.Drawing.Size(96, 24)
        Me.OkButton.TabIndex = 2072
        Me.OkButton.TabStop = False
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'FontSizeLabel
        '
        Me.FontSizeLabel.AutoSize = True
        Me.FontSizeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FontSizeLabel.Location = New System.Drawing.Point(15, 180)
        Me.FontSizeLabel.Name = "Label4"
        Me.FontSizeLabel.Size = New System.Drawing.Size(67, 12)
        Me.FontSizeLabel.TabIndex = 2074
        Me.FontSizeLabel.Text = "フォントサイズ"
        '
        'FontSizeTextBox
        '
        Me.FontSizeTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FontSizeTextBox.Location = New System.Drawing.Point(88, 176)
        Me.FontSizeTextBox.Name = "txtFontSizeData"
        Me.FontSizeTextBox.Size = New System.Drawing.Size(36, 20)
        Me.FontSizeTextBox.TabIndex = 5
        Me.FontSizeTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CharCountLabel
        '
        Me.CharCountLabel.AutoSize = True
        Me.CharCountLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CharCountLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CharCountLabel.Location = New System.Drawing.Point(132, 164)
        Me.CharCountLabel.Name = "Label5"
        Me.CharCountLabel.Size = New System.Drawing.Size(66, 11)
        Me.CharCountLabel.TabIndex = 2075
        Me.CharCountLabel.Text = "文字分(半角)"
        '
        'PointsLabel
        '
        Me.PointsLabel.AutoSize = True
        Me.PointsLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PointsLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PointsLabel.Location = New System.Drawing.Point(132, 180)
        Me.PointsLabel.Name = "Label6"
        Me.PointsLabel.Size = New System.Drawing.Size(38, 11)
        Me.PointsLabel.TabIndex = 2076
        Me.PointsLabel.Text = "ポイント"
        '
        'DecimalHintLabel
        '
        Me.DecimalHintLabel.AutoSize = True
        Me.DecimalHintLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DecimalHintLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DecimalHintLabel.Location = New System.Drawing.Point(132, 200)
        Me.DecimalHintLabel.Name = "Label7"
        Me.DecimalHintLabel.Size = New System.Drawing.Size(121, 11)
        Me.DecimalHintLabel.TabIndex = 2079
        Me.DecimalHintLabel.Text = "小数点以下の桁数を指定"
        '
        'DecimalDigitsLabel
        '
        Me.DecimalDigitsLabel.AutoSize = True
        Me.DecimalDigitsLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DecimalDigitsLabel.Location = New System.Drawing.Point(17, 200)
        Me.DecimalDigitsLabel.Name = "Label8"
        Me.DecimalDigitsLabel.Size = New System.Drawing.Size(65, 12)
        Me.DecimalDigitsLabel.TabIndex = 2078
        Me.DecimalDigitsLabel.Text = "少数点桁数"
        '
        'DecimalDigitsTextBox
        '
        Me.DecimalDigitsTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DecimalDigitsTextBox.Location = New System.Drawing.Point(88, 196)
        Me.DecimalDigitsTextBox.Name = "txt小数桁数"
        Me.DecimalDigitsTextBox.Size = New System.Drawing.Size(36, 20)
        Me.DecimalDigitsTextBox.TabIndex = 6
        Me.DecimalDigitsTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LeftMarginLabel
        '
        Me.LeftMarginLabel.AutoSize = True
        Me.LeftMarginLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LeftMarginLabel.Location = New System.Drawing.Point(27, 92)
        Me.LeftMarginLabel.Name = "Label9"
        Me.LeftMarginLabel.Size = New System.Drawing.Size(55, 12)
        Me.LeftMarginLabel.TabIndex = 2080
        Me.LeftMarginLabel.Text = "マージン左"
        '
        'LeftMarginTextBox
        '
        Me.LeftMarginTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LeftMarginTextBox.Location = New System.Drawing.Point(88, 88)
        Me.LeftMarginTextBox.Name = "txtMargin紙Area左横"
        Me.LeftMarginTextBox.Size = New System.Drawing.Size(36, 20)
        Me.LeftMarginTextBox.TabIndex = 0
        Me.LeftMarginTextBox.Text = "      "
        Me.LeftMarginTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LeftMarginUnitLabel
        '
        Me.LeftMarginUnitLabel.AutoSize = True
        Me.LeftMarginUnitLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LeftMarginUnitLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LeftMarginUnitLabel.Location = New System.Drawing.Point(132, 92)
        Me.LeftMarginUnitLabel.Name = "Label11"
        Me.LeftMarginUnitLabel.Size = New System.Drawing.Size(21, 11)
        Me.LeftMarginUnitLabel.TabIndex = 2082
        Me.LeftMarginUnitLabel.Text = "mm"
        '
        'RightMarginUnitLabel
        '
        Me.RightMarginUnitLabel.AutoSize = True
        Me.RightMarginUnitLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RightMarginUnitLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RightMarginUnitLabel.Location = New System.Drawing.Point(132, 112)
        Me.RightMarginUnitLabel.Name = "Label12"
        Me.RightMarginUnitLabel.Size = New System.Drawing.Size(21, 11)
        Me.RightMarginUnitLabel.TabIndex = 2085
        Me.RightMarginUnitLabel.Text = "mm"
        '
        'RightMarginTextBox
        '
        Me.RightMarginTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RightMarginTextBox.Location = New System.Drawing.Point(88, 108)
        Me.RightMarginTextBox.Name = "txtMargin紙Area右横"
        Me.RightMarginTextBox.Size = New System.Drawing.Size(36, 20)
        Me.RightMarginTextBox.TabIndex = 1
        Me.RightMarginTextBox.Text = "      "
        Me.RightMarginTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RightMarginLabel
        '
        Me.RightMarginLabel.AutoSize = True
        Me.RightMarginLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RightMarginLabel.Location = New System.Drawing.Point(27, 112)
        Me.RightMarginLabel.Name = "Label13"
        Me.RightMarginLabel.Size = New System.Drawing.Size(55, 12)
        Me.RightMarginLabel.TabIndex = 2083
        Me.RightMarginLabel.Text = "マージン右"
        '
        'TopMarginUnitLabel
        '
        Me.TopMarginUnitLabel.AutoSize = True
        Me.TopMarginUnitLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TopMarginUnitLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TopMarginUnitLabel.Location = New System.Drawing.Point(268, 92)
        Me.TopMarginUnitLabel.Name = "Label14"
        Me.TopMarginUnitLabel.Size = New System.Drawing.Size(21, 11)
        Me.TopMarginUnitLabel.TabIndex = 2088
        Me.TopMarginUnitLabel.Text = "mm"
        '
        'TopMarginTextBox
        '
        Me.TopMarginTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TopMarginTextBox.Location = New System.Drawing.Point(224, 88)
        Me.TopMarginTextBox.Name = "txtMargin紙Area上縦"
        Me.TopMarginTextBox.Size = New System.Drawing.Size(36, 20)
        Me.TopMarginTextBox.TabIndex = 2
        Me.TopMarginTextBox.Text = "      "
        Me.TopMarginTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TopMarginLabel
        '
        Me.TopMarginLabel.AutoSize = True
        Me.TopMarginLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TopMarginLabel.Location = New System.Drawing.Point(164, 92)
        Me.TopMarginLabel.Name = "Label15"
        Me.TopMarginLabel.Size = New System.Drawing.Size(55, 12)
        Me.TopMarginLabel.TabIndex = 2086
        Me.TopMarginLabel.Text = "マージン上"
        '
        'BottomMarginUnitLabel
        '
        Me.BottomMarginUnitLabel.AutoSize = True
        Me.BottomMarginUnitLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomMarginUnitLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BottomMarginUnitLabel.Location = New System.Drawing.Point(268, 112)
        Me.BottomMarginUnitLabel.Name = "Label16"
        Me.BottomMarginUnitLabel.Size = New System.Drawing.Size(21, 11)
        Me.BottomMarginUnitLabel.TabIndex = 2091
        Me.BottomMarginUnitLabel.Text = "mm"
        '
        'BottomMarginTextBox
        '
        Me.BottomMarginTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomMarginTextBox.Location = New System.Drawing.Point(224, 108)
        Me.BottomMarginTextBox.Name = "txtMargin紙Area下縦"
        Me.BottomMarginTextBox.Size = New System.Drawing.Size(36, 20)
        Me.BottomMarginTextBox.TabIndex = 3
        Me.BottomMarginTextBox.Text = "      "
        Me.BottomMarginTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BottomMarginLabel
        '
        Me.BottomMarginLabel.AutoSize = True
        Me.BottomMarginLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BottomMarginLabel.Location = New System.Drawing.Point(164, 112)
        Me.BottomMarginLabel.Name = "Label17"
        Me.BottomMarginLabel.Size = New System.Drawing.Size(55, 12)
        Me.BottomMarginLabel.TabIndex = 2089
        Me.BottomMarginLabel.Text = "マージン下"
        '
        'LineHeightUnitLabel
        '
        Me.LineHeightUnitLabel.AutoSize = True
        Me.LineHeightUnitLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LineHeightUnitLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LineHeightUnitLabel.Location = New System.Drawing.Point(132, 136)
        Me.LineHeightUnitLabel.Name = "Label18"
        Me.LineHeightUnitLabel.Size = New System.Drawing.Size(21, 11)
        Me.LineHeightUnitLabel.TabIndex = 2094
        Me.LineHeightUnitLabel.Text = "mm"
        '
        'LineHeightTextBox
        '
        Me.LineHeightTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LineHeightTextBox.Location = New System.Drawing.Point(88, 132)
        Me.LineHeightTextBox.Name = "txt行高さ"
        Me.LineHeightTextBox.Size = New System.Drawing.Size(36, 20)
        Me.LineHeightTextBox.TabIndex = 2092
        Me.LineHeightTextBox.Text = "      "
        Me.LineHeightTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LineHeightLabel
        '
        Me.LineHeightLabel.AutoSize = True
        Me.LineHeightLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LineHeightLabel.Location = New System.Drawing.Point(45, 136)
        Me.LineHeightLabel.Name = "Label19"
        Me.LineHeightLabel.Size = New System.Drawing.Size(37, 12)
        Me.LineHeightLabel.TabIndex = 2093
        Me.LineHeightLabel.Text = "行高さ"
        '
        'ReferenceLabel
        '
        Me.ReferenceLabel.AutoSize = True
        Me.ReferenceLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReferenceLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ReferenceLabel.Location = New System.Drawing.Point(160, 136)
        Me.ReferenceLabel.Name = "Label20"
        Me.ReferenceLabel.Size = New System.Drawing.Size(132, 11)
        Me.ReferenceLabel.TabIndex = 2095
        Me.ReferenceLabel.Text = "参考：10ポイント = ３．５ mm"
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(120, 248)
        Me.ResetButton.Name = "btn設定を戻す"
        Me.ResetButton.Size = New System.Drawing.Size(96, 24)
        Me.ResetButton.TabIndex = 2096
        Me.ResetButton.TabStop = False
        Me.ResetButton.Text = "設定を元に戻す"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'BarCodeSupportLabel
        '
        Me.BarCodeSupportLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BarCodeSupportLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BarCodeSupportLabel.Location = New System.Drawing.Point(20, 220)
        Me.BarCodeSupportLabel.Name = "lblBarCode対応"
        Me.BarCodeSupportLabel.Size = New System.Drawing.Size(276, 24)
        Me.BarCodeSupportLabel.TabIndex = 2097
        '
        'VersionLabel
        '
        Me.VersionLabel.ForeColor = System.Drawing.Color.Gray
        Me.VersionLabel.Location = New System.Drawing.Point(16, 280)
        Me.VersionLabel.Name = "lblVer"
        Me.VersionLabel.Size = New System.Drawing.Size(84, 12)
        Me.VersionLabel.TabIndex = 2098
        Me.VersionLabel.Text = "１２３４５６"
        '
        'MachineVersionLabel
        '
        Me.MachineVersionLabel.ForeColor = System.Drawing.Color.Gray
        Me.MachineVersionLabel.Location = New System.Drawing.Point(212, 280)
        Me.MachineVersionLabel.Name = "lblMachine"
        Me.MachineVersionLabel.Size = New System.Drawing.Size(84, 12)
        Me.MachineVersionLabel.TabIndex = 2100
        Me.MachineVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BuildVersionLabel
        '
        Me.BuildVersionLabel.ForeColor = System.Drawing.Color.Gray
        Me.BuildVersionLabel.Location = New System.Drawing.Point(116, 280)
        Me.BuildVersionLabel.Name = "lblBuild"
        Me.BuildVersionLabel.Size = New System.Drawing.Size(84, 12)
        Me.BuildVersionLabel.TabIndex = 2099
        Me.BuildVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HeaderBackgroundLabel
        '
        Me.HeaderBackgroundLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HeaderBackgroundLabel.Location = New System.Drawing.Point(-16, -4)
        Me.HeaderBackgroundLabel.Name = "Label21"
        Me.HeaderBackgroundLabel.Size = New System.Drawing.Size(336, 24)
        Me.HeaderBackgroundLabel.TabIndex = 2101
        '
        'FrmTablePrint印刷設定
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(301, 303)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.HeaderBackgroundLabel)
        Me.Controls.Add(Me.MachineVersionLabel)
        Me.Controls.Add(Me.BuildVersionLabel)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.BarCodeSupportLabel)
        Me.Controls.Add(Me.ResetButton)
        Me.Controls.Add(Me.ReferenceLabel)
        Me.Controls.Add(Me.LineHeightUnitLabel)
        Me.Controls.Add(Me.LineHeightTextBox)
        Me.Controls.Add(Me.LineHeightLabel)
        Me.Controls.Add(Me.BottomMarginUnitLabel)
        Me.Controls.Add(Me.BottomMarginTextBox)
        Me.Controls.Add(Me.BottomMarginLabel)
        Me.Controls.Add(Me.TopMarginUnitLabel)
        Me.Controls.Add(Me.TopMarginTextBox)
        Me.Controls.Add(Me.TopMarginLabel)
        Me.Controls.Add(Me.RightMarginUnitLabel)
        Me.Controls.Add(Me.RightMarginTextBox)
        Me.Controls.Add(Me.RightMarginLabel)
        Me.Controls.Add(Me.LeftMarginUnitLabel)
        Me.Controls.Add(Me.LeftMarginTextBox)
        Me.Controls.Add(Me.LeftMarginLabel)
        Me.Controls.Add(Me.DecimalHintLabel)
        Me.Controls.Add(Me.DecimalDigitsLabel)
        Me.Controls.Add(Me.DecimalDigitsTextBox)
        Me.Controls.Add(Me.PointsLabel)
        Me.Controls.Add(Me.CharCountLabel)
        Me.Controls.Add(Me.FontSizeLabel)
        Me.Controls.Add(Me.FontSizeTextBox)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.MaxColumnSizeLabel)
        Me.Controls.Add(Me.PaperSizeLabel)
        Me.Controls.Add(Me.OrientationLabel)
        Me.Controls.Add(Me.MaxColumnCharsTextBox)
        Me.Controls.Add(Me.PaperSizeComboBox)
        Me.Controls.Add(Me.LandscapeCheckBox)
        Me.Name = "FrmTablePrint印刷設定"
        Me.Text = "印刷設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LandscapeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PaperSizeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MaxColumnCharsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents OrientationLabel As System.Windows.Forms.Label
    Friend WithEvents PaperSizeLabel As System.Windows.Forms.Label
    Friend WithEvents MaxColumnSizeLabel As System.Windows.Forms.Label
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents FontSizeLabel As System.Windows.Forms.Label
    Friend WithEvents FontSizeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CharCountLabel As System.Windows.Forms.Label
    Friend WithEvents PointsLabel As System.Windows.Forms.Label
    Friend WithEvents DecimalHintLabel As System.Windows.Forms.Label
    Friend WithEvents DecimalDigitsLabel As System.Windows.Forms.Label
    Friend WithEvents DecimalDigitsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LeftMarginLabel As System.Windows.Forms.Label
    Friend WithEvents LeftMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LeftMarginUnitLabel As System.Windows.Forms.Label
    Friend WithEvents RightMarginUnitLabel As System.Windows.Forms.Label
    Friend WithEvents RightMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RightMarginLabel As System.Windows.Forms.Label
    Friend WithEvents TopMarginUnitLabel As System.Windows.Forms.Label
    Friend WithEvents TopMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TopMarginLabel As System.Windows.Forms.Label
    Friend WithEvents BottomMarginUnitLabel As System.Windows.Forms.Label
    Friend WithEvents BottomMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BottomMarginLabel As System.Windows.Forms.Label
    Friend WithEvents LineHeightUnitLabel As System.Windows.Forms.Label
    Friend WithEvents LineHeightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LineHeightLabel As System.Windows.Forms.Label
    Friend WithEvents ReferenceLabel As System.Windows.Forms.Label
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents BarCodeSupportLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents MachineVersionLabel As System.Windows.Forms.Label
    Friend WithEvents BuildVersionLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderBackgroundLabel As System.Windows.Forms.Label
End Class
