<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CsvEscapeForm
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
        Me.ConversionStatusButton = New System.Windows.Forms.Button
        Me.CarriageReturnLabel = New System.Windows.Forms.Label
        Me.FormFeedLabel = New System.Windows.Forms.Label
        Me.CommaLabel = New System.Windows.Forms.Label
        Me.CrTextBox = New System.Windows.Forms.TextBox
        Me.LfTextBox = New System.Windows.Forms.TextBox
        Me.CommaTextBox = New System.Windows.Forms.TextBox
        Me.CsvFileLabel = New System.Windows.Forms.Label
        Me.CsvFileTextBox = New System.Windows.Forms.TextBox
        Me.ConversionTableLabel = New System.Windows.Forms.Label
        Me.StatusBarLabel = New System.Windows.Forms.Label
        Me.ConvertButton = New System.Windows.Forms.Button
        Me.ExitButton = New System.Windows.Forms.Button
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ConversionStatusButton
        '
        Me.ConversionStatusButton.Location = New System.Drawing.Point(0, 180)
        Me.ConversionStatusButton.Name = "BtnCSV出力時の特殊文字の変換状況"
        Me.ConversionStatusButton.Size = New System.Drawing.Size(196, 20)
        Me.ConversionStatusButton.TabIndex = 0
        Me.ConversionStatusButton.Text = "CSV出力時の特殊文字の変換状況"
        Me.ConversionStatusButton.UseVisualStyleBackColor = True
        '
        'CarriageReturnLabel
        '
        Me.CarriageReturnLabel.AutoSize = True
        Me.CarriageReturnLabel.Location = New System.Drawing.Point(60, 120)
        Me.CarriageReturnLabel.Name = "Label1"
        Me.CarriageReturnLabel.Size = New System.Drawing.Size(113, 12)
        Me.CarriageReturnLabel.TabIndex = 1
        Me.CarriageReturnLabel.Text = "キャリッジリターン  {'CR}"
        '
        'FormFeedLabel
        '
        Me.FormFeedLabel.AutoSize = True
        Me.FormFeedLabel.Location = New System.Drawing.Point(65, 140)
        Me.FormFeedLabel.Name = "Label2"
        Me.FormFeedLabel.Size = New System.Drawing.Size(108, 12)
        Me.FormFeedLabel.TabIndex = 2
        Me.FormFeedLabel.Text = "フォーム フィード  {'LF}"
        '
        'CommaLabel
        '
        Me.CommaLabel.AutoSize = True
        Me.CommaLabel.Location = New System.Drawing.Point(66, 160)
        Me.CommaLabel.Name = "Label3"
        Me.CommaLabel.Size = New System.Drawing.Size(107, 12)
        Me.CommaLabel.TabIndex = 3
        Me.CommaLabel.Text = "カンマ Comma  {'CM}"
        '
        'CrTextBox
        '
        Me.CrTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CrTextBox.Location = New System.Drawing.Point(180, 116)
        Me.CrTextBox.Name = "txtCR"
        Me.CrTextBox.Size = New System.Drawing.Size(64, 20)
        Me.CrTextBox.TabIndex = 4
        Me.CrTextBox.Text = "CR"
        '
        'LfTextBox
        '
        Me.LfTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LfTextBox.Location = New System.Drawing.Point(180, 136)
        Me.LfTextBox.Name = "TxtLF"
        Me.LfTextBox.Size = New System.Drawing.Size(64, 20)
        Me.LfTextBox.TabIndex = 5
        Me.LfTextBox.Text = "LF"
        '
        'CommaTextBox
        '
        Me.CommaTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CommaTextBox.Location = New System.Drawing.Point(180, 156)
        Me.CommaTextBox.Name = "TxtCM"
        Me.CommaTextBox.Size = New System.Drawing.Size(64, 20)
        Me.CommaTextBox.TabIndex = 6
        Me.CommaTextBox.Text = ","
        '
        'CsvFileLabel
        '
        Me.CsvFileLabel.AutoSize = True
        Me.CsvFileLabel.Location = New System.Drawing.Point(4, 48)
        Me.CsvFileLabel.Name = "Label4"
        Me.CsvFileLabel.Size = New System.Drawing.Size(51, 12)
        Me.CsvFileLabel.TabIndex = 7
        Me.CsvFileLabel.Text = "CSV File"
        '
        'CsvFileTextBox
        '
        Me.CsvFileTextBox.AllowDrop = True
        Me.CsvFileTextBox.Location = New System.Drawing.Point(60, 44)
        Me.CsvFileTextBox.Multiline = True
        Me.CsvFileTextBox.Name = "TxtCSVFile"
        Me.CsvFileTextBox.Size = New System.Drawing.Size(220, 40)
        Me.CsvFileTextBox.TabIndex = 8
        '
        'ConversionTableLabel
        '
        Me.ConversionTableLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ConversionTableLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ConversionTableLabel.Location = New System.Drawing.Point(60, 100)
        Me.ConversionTableLabel.Name = "Label5"
        Me.ConversionTableLabel.Size = New System.Drawing.Size(184, 16)
        Me.ConversionTableLabel.TabIndex = 9
        Me.ConversionTableLabel.Text = "変換テーブル"
        Me.ConversionTableLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusBarLabel
        '
        Me.StatusBarLabel.AutoEllipsis = True
        Me.StatusBarLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusBarLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusBarLabel.ForeColor = System.Drawing.Color.Blue
        Me.StatusBarLabel.Location = New System.Drawing.Point(0, 200)
        Me.StatusBarLabel.Name = "lblStatusBar"
        Me.StatusBarLabel.Size = New System.Drawing.Size(240, 21)
        Me.StatusBarLabel.TabIndex = 2091
        Me.StatusBarLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ConvertButton
        '
        Me.ConvertButton.Location = New System.Drawing.Point(196, 180)
        Me.ConvertButton.Name = "Btn変換実行"
        Me.ConvertButton.Size = New System.Drawing.Size(88, 20)
        Me.ConvertButton.TabIndex = 2092
        Me.ConvertButton.Text = "変換実行"
        Me.ConvertButton.UseVisualStyleBackColor = True
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(244, 200)
        Me.ExitButton.Name = "Btn終了"
        Me.ExitButton.Size = New System.Drawing.Size(40, 20)
        Me.ExitButton.TabIndex = 2093
        Me.ExitButton.Text = "終了"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.Teal
        Me.TitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.TitleLabel.Name = "Label6"
        Me.TitleLabel.Size = New System.Drawing.Size(284, 36)
        Me.TitleLabel.TabIndex = 2094
        Me.TitleLabel.Text = "ＣＳＶ エスケープ戻し"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CsvEscapeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 228)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.ConvertButton)
        Me.Controls.Add(Me.StatusBarLabel)
        Me.Controls.Add(Me.ConversionTableLabel)
        Me.Controls.Add(Me.CsvFileTextBox)
        Me.Controls.Add(Me.CsvFileLabel)
        Me.Controls.Add(Me.CommaTextBox)
        Me.Controls.Add(Me.LfTextBox)
        Me.Controls.Add(Me.CrTextBox)
        Me.Controls.Add(Me.CommaLabel)
        Me.Controls.Add(Me.FormFeedLabel)
        Me.Controls.Add(Me.CarriageReturnLabel)
        Me.Controls.Add(Me.ConversionStatusButton)
        Me.Name = "Frm_CsvEscape"
        Me.Text = "CSV エスケープ戻し"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ConversionStatusButton As System.Windows.Forms.Button
    Friend WithEvents CarriageReturnLabel As System.Windows.Forms.Label
    Friend WithEvents FormFeedLabel As System.Windows.Forms.Label
    Friend WithEvents CommaLabel As System.Windows.Forms.Label
    Friend WithEvents CrTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LfTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CommaTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CsvFileLabel As System.Windows.Forms.Label
    Friend WithEvents CsvFileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ConversionTableLabel As System.Windows.Forms.Label
    Friend WithEvents StatusBarLabel As System.Windows.Forms.Label
    Friend WithEvents ConvertButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label

End Class
