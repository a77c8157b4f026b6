<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BarcodeCheckForm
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
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.ProductionTitleLabel = New System.Windows.Forms.Label()
        Me.ConfirmationTitleLabel = New System.Windows.Forms.Label()
        Me.ProductionLotNoTextBox = New System.Windows.Forms.TextBox()
        Me.ConfirmationLotNoTextBox = New System.Windows.Forms.TextBox()
        Me.ProductionLotBrowseButton = New System.Windows.Forms.Button()
        Me.ConfirmationLotBrowseButton = New System.Windows.Forms.Button()
        Me.ProductionRowLabel = New System.Windows.Forms.Label()
        Me.LotNumberLabel = New System.Windows.Forms.Label()
        Me.RunCheckButton = New System.Windows.Forms.Button()
        Me.ResultTextBox = New System.Windows.Forms.TextBox()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.StatusBarLabel = New System.Windows.Forms.Label()
        Me.ReimportProductionButton = New System.Windows.Forms.Button()
        Me.ReimportConfirmationButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.Blue
        Me.TitleLabel.Location = New System.Drawing.Point(32, 0)
        Me.TitleLabel.Name = "lblタイトル"
        Me.TitleLabel.Size = New System.Drawing.Size(508, 28)
        Me.TitleLabel.TabIndex = 2175
        Me.TitleLabel.Text = "バーコードを、２度読みして確認する"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HeaderLabel
        '
        Me.HeaderLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HeaderLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HeaderLabel.ForeColor = System.Drawing.Color.Blue
        Me.HeaderLabel.Location = New System.Drawing.Point(-24, -4)
        Me.HeaderLabel.Name = "Label41"
        Me.HeaderLabel.Size = New System.Drawing.Size(1044, 32)
        Me.HeaderLabel.TabIndex = 2176
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProductionTitleLabel
        '
        Me.ProductionTitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ProductionTitleLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProductionTitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProductionTitleLabel.ForeColor = System.Drawing.Color.Blue
        Me.ProductionTitleLabel.Location = New System.Drawing.Point(68, 36)
        Me.ProductionTitleLabel.Name = "lblタイトル_本番"
        Me.ProductionTitleLabel.Size = New System.Drawing.Size(216, 24)
        Me.ProductionTitleLabel.TabIndex = 2177
        Me.ProductionTitleLabel.Text = "本番（１回目）"
        Me.ProductionTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ConfirmationTitleLabel
        '
        Me.ConfirmationTitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ConfirmationTitleLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ConfirmationTitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConfirmationTitleLabel.ForeColor = System.Drawing.Color.Blue
        Me.ConfirmationTitleLabel.Location = New System.Drawing.Point(284, 36)
        Me.ConfirmationTitleLabel.Name = "lblタイトル_確認"
        Me.ConfirmationTitleLabel.Size = New System.Drawing.Size(216, 24)
        Me.ConfirmationTitleLabel.TabIndex = 2178
        Me.ConfirmationTitleLabel.Text = "確認（２回目）"
        Me.ConfirmationTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProductionLotNoTextBox
        '
        Me.ProductionLotNoTextBox.AllowDrop = True
        Me.ProductionLotNoTextBox.BackColor = System.Drawing.Color.White
        Me.ProductionLotNoTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProductionLotNoTextBox.Location = New System.Drawing.Point(68, 60)
        Me.ProductionLotNoTextBox.Name = "txtLotNo_本番"
        Me.ProductionLotNoTextBox.Size = New System.Drawing.Size(144, 22)
        Me.ProductionLotNoTextBox.TabIndex = 2179
        Me.ProductionLotNoTextBox.TabStop = False
        Me.ProductionLotNoTextBox.Text = "12345678-123456"
        '
        'ConfirmationLotNoTextBox
        '
        Me.ConfirmationLotNoTextBox.AllowDrop = True
        Me.ConfirmationLotNoTextBox.BackColor = System.Drawing.Color.White
        Me.ConfirmationLotNoTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConfirmationLotNoTextBox.Location = New System.Drawing.Point(284, 60)
        Me.ConfirmationLotNoTextBox.Name = "txtLotNo_確認"
        Me.ConfirmationLotNoTextBox.Size = New System.Drawing.Size(144, 22)
        Me.ConfirmationLotNoTextBox.TabIndex = 2180
        Me.ConfirmationLotNoTextBox.TabStop = False
        '
        'ProductionLotBrowseButton
        '
        Me.ProductionLotBrowseButton.Location = New System.Drawing.Point(216, 60)
        Me.ProductionLotBrowseButton.Name = "btnLot参照_本番"
        Me.ProductionLotBrowseButton.Size = New System.Drawing.Size(64, 24)
        Me.ProductionLotBrowseButton.TabIndex = 2190
        Me.ProductionLotBrowseButton.TabStop = False
        Me.ProductionLotBrowseButton.Text = "ﾛｯﾄ参照"
        Me.ProductionLotBrowseButton.UseVisualStyleBackColor = True
        '
        'ConfirmationLotBrowseButton
        '
        Me.ConfirmationLotBrowseButton.Location = New System.Drawing.Point(432, 60)
        Me.ConfirmationLotBrowseButton.Name = "btnLot参照_確認"
        Me.ConfirmationLotBrowseButton.Size = New System.Drawing.Size(64, 24)
        Me.ConfirmationLotBrowseButton.TabIndex = 2191
        Me.ConfirmationLotBrowseButton.TabStop = False
        Me.ConfirmationLotBrowseButton.Text = "ﾛｯﾄ参照"
        Me.ConfirmationLotBrowseButton.UseVisualStyleBackColor = True
        '
        'ProductionRowLabel
        '
        Me.ProductionRowLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ProductionRowLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProductionRowLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProductionRowLabel.ForeColor = System.Drawing.Color.Blue
        Me.ProductionRowLabel.Location = New System.Drawing.Point(4, 36)
        Me.ProductionRowLabel.Name = "Label3"
        Me.ProductionRowLabel.Size = New System.Drawing.Size(62, 24)
        Me.ProductionRowLabel.TabIndex = 2192
        Me.ProductionRowLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LotNumberLabel
        '
        Me.LotNumberLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LotNumberLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LotNumberLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LotNumberLabel.ForeColor = System.Drawing.Color.Blue
        Me.LotNumberLabel.Location = New System.Drawing.Point(4, 60)
        Me.LotNumberLabel.Name = "Label4"
        Me.LotNumberLabel.Size = New System.Drawing.Size(63, 24)
        Me.LotNumberLabel.TabIndex = 2193
        Me.LotNumberLabel.Text = "ﾛｯﾄ番号"
        Me.LotNumberLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RunCheckButton
        '
        Me.RunCheckButton.Location = New System.Drawing.Point(0, 88)
        Me.RunCheckButton.Name = "btnチェック実行"
        Me.RunCheckButton.Size = New System.Drawing.Size(496, 28)
        Me.RunCheckButton.TabIndex = 2194
        Me.RunCheckButton.TabStop = False
        Me.RunCheckButton.Text = "チェック実行"
        Me.RunCheckButton.UseVisualStyleBackColor = True
        '
        'ResultTextBox
        '
        Me.ResultTextBox.AllowDrop = True
        Me.ResultTextBox.BackColor = System.Drawing.Color.White
        Me.ResultTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ResultTextBox.Location = New System.Drawing.Point(4, 120)
        Me.ResultTextBox.Multiline = True
        Me.ResultTextBox.Name = "txt結果"
        Me.ResultTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ResultTextBox.Size = New System.Drawing.Size(492, 104)
        Me.ResultTextBox.TabIndex = 2195
        Me.ResultTextBox.TabStop = False
        Me.ResultTextBox.Text = "12345678-123456"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(360, 228)
        Me.BackButton.Name = "btn戻る"
        Me.BackButton.Size = New System.Drawing.Size(136, 28)
        Me.BackButton.TabIndex = 2196
        Me.BackButton.TabStop = False
        Me.BackButton.Text = "戻る"
        Me.BackButton.UseVisualStyleBackColor = True
        '
        'StatusBarLabel
        '
        Me.StatusBarLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusBarLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusBarLabel.ForeColor = System.Drawing.Color.Blue
        Me.StatusBarLabel.Location = New System.Drawing.Point(4, 260)
        Me.StatusBarLabel.Name = "lblStatusBar"
        Me.StatusBarLabel.Size = New System.Drawing.Size(492, 21)
        Me.StatusBarLabel.TabIndex = 2197
        Me.StatusBarLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ReimportProductionButton
        '
        Me.ReimportProductionButton.Location = New System.Drawing.Point(4, 228)
        Me.ReimportProductionButton.Name = "btn本番を取込なおす"
        Me.ReimportProductionButton.Size = New System.Drawing.Size(176, 28)
        Me.ReimportProductionButton.TabIndex = 2198
        Me.ReimportProductionButton.TabStop = False
        Me.ReimportProductionButton.Text = "本番(１回目)を取込なおす"
        Me.ReimportProductionButton.UseVisualStyleBackColor = True
        '
        'ReimportConfirmationButton
        '
        Me.ReimportConfirmationButton.Location = New System.Drawing.Point(180, 228)
        Me.ReimportConfirmationButton.Name = "btn確認を取込なおす"
        Me.ReimportConfirmationButton.Size = New System.Drawing.Size(176, 28)
        Me.ReimportConfirmationButton.TabIndex = 2199
        Me.ReimportConfirmationButton.TabStop = False
        Me.ReimportConfirmationButton.Text = "確認(２回目)を取込なおす"
        Me.ReimportConfirmationButton.UseVisualStyleBackColor = True
        '
        'BarcodeCheckForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 287)
        Me.Controls.Add(Me.ReimportConfirmationButton)
        Me.Controls.Add(Me.ReimportProductionButton)
        Me.Controls.Add(Me.StatusBarLabel)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.ResultTextBox)
        Me.Controls.Add(Me.RunCheckButton)
        Me.Controls.Add(Me.LotNumberLabel)
        Me.Controls.Add(Me.ProductionRowLabel)
        Me.Controls.Add(Me.ConfirmationLotBrowseButton)
        Me.Controls.Add(Me.ProductionLotBrowseButton)
        Me.Controls.Add(Me.ConfirmationLotNoTextBox)
        Me.Controls.Add(Me.ProductionLotNoTextBox)
        Me.Controls.Add(Me.ConfirmationTitleLabel)
        Me.Controls.Add(Me.ProductionTitleLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Name = "FomCarCode比較"
        Me.Text = "BarCode Dataチェック"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents ProductionTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ConfirmationTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ProductionLotNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ConfirmationLotNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProductionLotBrowseButton As System.Windows.Forms.Button
    Friend WithEvents ConfirmationLotBrowseButton As System.Windows.Forms.Button
    Friend WithEvents ProductionRowLabel As System.Windows.Forms.Label
    Friend WithEvents LotNumberLabel As System.Windows.Forms.Label
    Friend WithEvents RunCheckButton As System.Windows.Forms.Button
    Friend WithEvents ResultTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents StatusBarLabel As System.Windows.Forms.Label
    Friend WithEvents ReimportProductionButton As System.Windows.Forms.Button
    Friend WithEvents ReimportConfirmationButton As System.Windows.Forms.Button
End Class
