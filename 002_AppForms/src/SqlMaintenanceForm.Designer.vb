Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SqlMaintenanceForm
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
        Me.F1Button = New System.Windows.Forms.Button()
        Me.StatusBarLabel = New System.Windows.Forms.Label()
        Me.F8Button = New System.Windows.Forms.Button()
        Me.F3Button = New System.Windows.Forms.Button()
        Me.F4Button = New System.Windows.Forms.Button()
        Me.F7Button = New System.Windows.Forms.Button()
        Me.F6Button = New System.Windows.Forms.Button()
        Me.F5Button = New System.Windows.Forms.Button()
        Me.ExecuteButton = New System.Windows.Forms.Button()
        Me.SqlTextBox = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.FileNameTextBox = New System.Windows.Forms.TextBox()
        Me.ResultListBox = New System.Windows.Forms.ListBox()
        Me.EncryptModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.LogFileButton = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SuspendLayout()
        '
        'btnF1
        '
        Me.F1Button.Location = New System.Drawing.Point(615, 205)
        Me.F1Button.Name = "btnF1"
        Me.F1Button.Size = New System.Drawing.Size(57, 18)
        Me.F1Button.TabIndex = 2065
        Me.F1Button.Text = "(F1)"
        Me.F1Button.UseVisualStyleBackColor = True
        Me.F1Button.Visible = False
        '
        'lblStatusBar
        '
        Me.StatusBarLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusBarLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusBarLabel.ForeColor = System.Drawing.Color.Blue
        Me.StatusBarLabel.Location = New System.Drawing.Point(3, 333)
        Me.StatusBarLabel.Name = "lblStatusBar"
        Me.StatusBarLabel.Size = New System.Drawing.Size(213, 21)
        Me.StatusBarLabel.TabIndex = 2064
        Me.StatusBarLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnF8
        '
        Me.F8Button.Location = New System.Drawing.Point(357, 333)
        Me.F8Button.Name = "btnF8"
        Me.F8Button.Size = New System.Drawing.Size(48, 21)
        Me.F8Button.TabIndex = 2066
        Me.F8Button.Text = "ｷｬﾝｾﾙ"
        Me.F8Button.UseVisualStyleBackColor = True
        '
        'BtnF3
        '
        Me.F3Button.Location = New System.Drawing.Point(672, 205)
        Me.F3Button.Name = "BtnF3"
        Me.F3Button.Size = New System.Drawing.Size(57, 18)
        Me.F3Button.TabIndex = 2067
        Me.F3Button.Text = "(F3)"
        Me.F3Button.UseVisualStyleBackColor = True
        Me.F3Button.Visible = False
        '
        'btnF4
        '
        Me.F4Button.Location = New System.Drawing.Point(729, 205)
        Me.F4Button.Name = "btnF4"
        Me.F4Button.Size = New System.Drawing.Size(57, 18)
        Me.F4Button.TabIndex = 2068
        Me.F4Button.Text = "(F4)"
        Me.F4Button.UseVisualStyleBackColor = True
        Me.F4Button.Visible = False
        '
        'btnF7
        '
        Me.F7Button.Location = New System.Drawing.Point(732, 224)
        Me.F7Button.Name = "btnF7"
        Me.F7Button.Size = New System.Drawing.Size(57, 18)
        Me.F7Button.TabIndex = 2069
        Me.F7Button.Text = "(F7)"
        Me.F7Button.UseVisualStyleBackColor = True
        Me.F7Button.Visible = False
        '
        'btnF6
        '
        Me.F6Button.Location = New System.Drawing.Point(672, 224)
        Me.F6Button.Name = "btnF6"
        Me.F6Button.Size = New System.Drawing.Size(57, 18)
        Me.F6Button.TabIndex = 2070
        Me.F6Button.Text = "(F6)"
        Me.F6Button.UseVisualStyleBackColor = True
        Me.F6Button.Visible = False
        '
        'btnF5
        '
        Me.F5Button.Location = New System.Drawing.Point(615, 224)
        Me.F5Button.Name = "btnF5"
        Me.F5Button.Size = New System.Drawing.Size(57, 18)
        Me.F5Button.TabIndex = 2071
        Me.F5Button.Text = "(F5)"
        Me.F5Button.UseVisualStyleBackColor = True
        Me.F5Button.Visible = False
        '
        'btnF2
        '
        Me.ExecuteButton.Location = New System.Drawing.Point(261, 333)
        Me.ExecuteButton.Name = "btnF2"
        Me.ExecuteButton.Size = New System.Drawing.Size(96, 21)
        Me.ExecuteButton.TabIndex = 2072
        Me.ExecuteButton.Text = "実行(F2)"
        Me.ExecuteButton.UseVisualStyleBackColor = True
        '
        'txtSQL文
        '
        Me.SqlTextBox.AllowDrop = True
        Me.SqlTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlTextBox.Location = New System.Drawing.Point(6, 74)
        Me.SqlTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.SqlTextBox.Multiline = True
        Me.SqlTextBox.Name = "txtSQL文"
        Me.SqlTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.SqlTextBox.Size = New System.Drawing.Size(400, 145)
        Me.SqlTextBox.TabIndex = 2073
        Me.SqlTextBox.TabStop = False
        Me.SqlTextBox.Text = "雛型"
        '
        'lblTitle
        '
        Me.TitleLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.Blue
        Me.TitleLabel.Location = New System.Drawing.Point(3, 22)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TitleLabel.Name = "lblTitle"
        Me.TitleLabel.Size = New System.Drawing.Size(415, 26)
        Me.TitleLabel.TabIndex = 2075
        Me.TitleLabel.Text = "Label1"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFileName
        '
        Me.FileNameTextBox.AllowDrop = True
        Me.FileNameTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FileNameTextBox.Location = New System.Drawing.Point(6, 51)
        Me.FileNameTextBox.Name = "txtFileName"
        Me.FileNameTextBox.Size = New System.Drawing.Size(400, 22)
        Me.FileNameTextBox.TabIndex = 2077
        '
        'Lbx結果
        '
        Me.ResultListBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ResultListBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ResultListBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ResultListBox.FormattingEnabled = True
        Me.ResultListBox.HorizontalScrollbar = True
        Me.ResultListBox.Location = New System.Drawing.Point(6, 225)
        Me.ResultListBox.Name = "Lbx結果"
        Me.ResultListBox.Size = New System.Drawing.Size(403, 95)
        Me.ResultListBox.TabIndex = 2079
        Me.ResultListBox.TabStop = False
        '
        'Chk暗号化モード
        '
        Me.EncryptModeCheckBox.AutoSize = True
        Me.EncryptModeCheckBox.Location = New System.Drawing.Point(321, 29)
        Me.EncryptModeCheckBox.Margin = New System.Windows.Forms.Padding(2)
        Me.EncryptModeCheckBox.Name = "Chk暗号化モード"
        Me.EncryptModeCheckBox.Size = New System.Drawing.Size(88, 16)
        Me.EncryptModeCheckBox.TabIndex = 2080
        Me.EncryptModeCheckBox.Text = "暗号化モード"
        Me.EncryptModeCheckBox.UseVisualStyleBackColor = True
        '
        'btnLogFileOut
        '
        Me.LogFileButton.Location = New System.Drawing.Point(216, 333)
        Me.LogFileButton.Name = "btnLogFileOut"
        Me.LogFileButton.Size = New System.Drawing.Size(45, 21)
        Me.LogFileButton.TabIndex = 2081
        Me.LogFileButton.Text = "LogFile"
        Me.LogFileButton.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(413, 24)
        Me.MenuStrip1.TabIndex = 2082
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FrmSQLメンテナンス
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 368)
        Me.Controls.Add(Me.LogFileButton)
        Me.Controls.Add(Me.EncryptModeCheckBox)
        Me.Controls.Add(Me.ResultListBox)
        Me.Controls.Add(Me.FileNameTextBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.SqlTextBox)
        Me.Controls.Add(Me.ExecuteButton)
        Me.Controls.Add(Me.F5Button)
        Me.Controls.Add(Me.F6Button)
        Me.Controls.Add(Me.F7Button)
        Me.Controls.Add(Me.F4Button)
        Me.Controls.Add(Me.F3Button)
        Me.Controls.Add(Me.F8Button)
        Me.Controls.Add(Me.F1Button)
        Me.Controls.Add(Me.StatusBarLabel)
        Me.Controls.Add(Me.MenuStrip1)
        MyBase.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "FrmSQLメンテナンス"
        Me.Text = "Form2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents F1Button As System.Windows.Forms.Button
    Friend WithEvents StatusBarLabel As System.Windows.Forms.Label
    Friend WithEvents F8Button As System.Windows.Forms.Button
    Friend WithEvents F3Button As System.Windows.Forms.Button
    Friend WithEvents F4Button As System.Windows.Forms.Button
    Friend WithEvents F7Button As System.Windows.Forms.Button
    Friend WithEvents F6Button As System.Windows.Forms.Button
    Friend WithEvents F5Button As System.Windows.Forms.Button
    Friend WithEvents ExecuteButton As System.Windows.Forms.Button
    Friend WithEvents SqlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents FileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ResultListBox As System.Windows.Forms.ListBox
    Friend WithEvents EncryptModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LogFileButton As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
End Class
