<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class CsvCipherForm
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
        Me.RunButton = New System.Windows.Forms.Button()
        Me.FileNameLabel = New System.Windows.Forms.Label()
        Me.OperationLabel = New System.Windows.Forms.Label()
        Me.DecryptRadio = New System.Windows.Forms.RadioButton()
        Me.EncryptRadio = New System.Windows.Forms.RadioButton()
        Me.FileNameTextBox = New System.Windows.Forms.TextBox()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.StatusBarLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.NoticeLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'RunButton
        '
        Me.RunButton.Location = New System.Drawing.Point(4, 156)
        Me.RunButton.Name = "btn実行"
        Me.RunButton.Size = New System.Drawing.Size(412, 24)
        Me.RunButton.TabIndex = 2074
        Me.RunButton.Text = "実行"
        Me.RunButton.UseVisualStyleBackColor = True
        '
        'FileNameLabel
        '
        Me.FileNameLabel.Location = New System.Drawing.Point(8, 72)
        Me.FileNameLabel.Name = "Label6"
        Me.FileNameLabel.Size = New System.Drawing.Size(56, 20)
        Me.FileNameLabel.TabIndex = 2072
        Me.FileNameLabel.Text = "ファイル名"
        Me.FileNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OperationLabel
        '
        Me.OperationLabel.Location = New System.Drawing.Point(28, 40)
        Me.OperationLabel.Name = "Label5"
        Me.OperationLabel.Size = New System.Drawing.Size(36, 20)
        Me.OperationLabel.TabIndex = 2071
        Me.OperationLabel.Text = "操作"
        Me.OperationLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DecryptRadio
        '
        Me.DecryptRadio.AutoSize = True
        Me.DecryptRadio.Location = New System.Drawing.Point(136, 44)
        Me.DecryptRadio.Name = "RdB復号化"
        Me.DecryptRadio.Size = New System.Drawing.Size(59, 16)
        Me.DecryptRadio.TabIndex = 2069
        Me.DecryptRadio.TabStop = True
        Me.DecryptRadio.Text = "復号化"
        Me.DecryptRadio.UseVisualStyleBackColor = True
        '
        'EncryptRadio
        '
        Me.EncryptRadio.AutoSize = True
        Me.EncryptRadio.Location = New System.Drawing.Point(72, 44)
        Me.EncryptRadio.Name = "RdB暗号化"
        Me.EncryptRadio.Size = New System.Drawing.Size(59, 16)
        Me.EncryptRadio.TabIndex = 2068
        Me.EncryptRadio.TabStop = True
        Me.EncryptRadio.Text = "暗号化"
        Me.EncryptRadio.UseVisualStyleBackColor = True
        '
        'FileNameTextBox
        '
        Me.FileNameTextBox.AllowDrop = True
        Me.FileNameTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FileNameTextBox.Location = New System.Drawing.Point(72, 68)
        Me.FileNameTextBox.Multiline = True
        Me.FileNameTextBox.Name = "txtScFileName"
        Me.FileNameTextBox.Size = New System.Drawing.Size(456, 44)
        Me.FileNameTextBox.TabIndex = 2066
        Me.FileNameTextBox.UseWaitCursor = True
        '
        'btnキャンセル
        '
        Me.btnキャンセル.Location = New System.Drawing.Point(432, 156)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(96, 24)
        Me.btnキャンセル.TabIndex = 2065
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Location = New System.Drawing.Point(312, 44)
        Me.PasswordLabel.Name = "lblPassword"
        Me.PasswordLabel.Size = New System.Drawing.Size(24, 21)
        Me.PasswordLabel.TabIndex = 2070
        Me.PasswordLabel.Text = "PW"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.AllowDrop = True
        Me.PasswordTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PasswordTextBox.Location = New System.Drawing.Point(340, 40)
        Me.PasswordTextBox.Name = "txtPassWord"
        Me.PasswordTextBox.Size = New System.Drawing.Size(187, 22)
        Me.PasswordTextBox.TabIndex = 2067
        '
        'StatusBarLabel
        '
        Me.StatusBarLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusBarLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusBarLabel.Location = New System.Drawing.Point(0, 180)
        Me.StatusBarLabel.Name = "lblStatusBar"
        Me.StatusBarLabel.Size = New System.Drawing.Size(528, 21)
        Me.StatusBarLabel.TabIndex = 2064
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TitleLabel.Location = New System.Drawing.Point(24, 4)
        Me.TitleLabel.Name = "Label10"
        Me.TitleLabel.Size = New System.Drawing.Size(476, 20)
        Me.TitleLabel.TabIndex = 2075
        Me.TitleLabel.Text = "CSVファイルを、暗号化、復号化する。"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NoticeLabel
        '
        Me.NoticeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.NoticeLabel.Location = New System.Drawing.Point(72, 116)
        Me.NoticeLabel.Name = "Label8"
        Me.NoticeLabel.Size = New System.Drawing.Size(452, 20)
        Me.NoticeLabel.TabIndex = 2076
        Me.NoticeLabel.Text = "注意）このシステムを使って暗号化したファイルのみ、復号化が可能"
        Me.NoticeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CsvCipherForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 208)
        Me.Controls.Add(Me.NoticeLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.RunButton)
        Me.Controls.Add(Me.FileNameLabel)
        Me.Controls.Add(Me.OperationLabel)
        Me.Controls.Add(Me.DecryptRadio)
        Me.Controls.Add(Me.EncryptRadio)
        Me.Controls.Add(Me.FileNameTextBox)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.StatusBarLabel)
        Me.Name = "FrmCSV暗号化復号化"
        Me.Text = "CSV 暗号化  復号化"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RunButton As System.Windows.Forms.Button
    Friend WithEvents FileNameLabel As System.Windows.Forms.Label
    Friend WithEvents OperationLabel As System.Windows.Forms.Label
    Friend WithEvents DecryptRadio As System.Windows.Forms.RadioButton
    Friend WithEvents EncryptRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusBarLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
End Class
