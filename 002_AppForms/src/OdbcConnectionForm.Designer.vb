<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OdbcConnectionForm
    Inherits System.Windows.Forms.Form

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.SettingsTabs = New System.Windows.Forms.TabControl()
        Me.DsnTab = New System.Windows.Forms.TabPage()
        Me.DsnHelpLabel = New System.Windows.Forms.Label()
        Me.DsnExceptionNoteLabel = New System.Windows.Forms.Label()
        Me.DsnNoteLabel = New System.Windows.Forms.Label()
        Me.DsnWarningLabel = New System.Windows.Forms.Label()
        Me.DsnClearButton = New System.Windows.Forms.Button()
        Me.DsnRegisterButton = New System.Windows.Forms.Button()
        Me.DsnHeaderLabel = New System.Windows.Forms.Label()
        Me.DsnNameHintLabel = New System.Windows.Forms.Label()
        Me.DsnLabelHint = New System.Windows.Forms.Label()
        Me.DsnPasswordLabel = New System.Windows.Forms.Label()
        Me.DsnPasswordBox = New System.Windows.Forms.TextBox()
        Me.DsnUserIdLabel = New System.Windows.Forms.Label()
        Me.DsnUserIdBox = New System.Windows.Forms.TextBox()
        Me.DsnNameLabel = New System.Windows.Forms.Label()
        Me.DsnNameBox = New System.Windows.Forms.TextBox()
        Me.DsnLabelLabel = New System.Windows.Forms.Label()
        Me.DsnLabelBox = New System.Windows.Forms.TextBox()
        Me.SqlServerTab = New System.Windows.Forms.TabPage()
        Me.SqlServerHelpLabel = New System.Windows.Forms.Label()
        Me.SqlServerTcpCheckBox = New System.Windows.Forms.CheckBox()
        Me.SqlServerProviderComboBox = New System.Windows.Forms.ComboBox()
        Me.SqlServerDriverLabel = New System.Windows.Forms.Label()
        Me.SqlServerClearButton = New System.Windows.Forms.Button()
        Me.SqlServerHeaderLabel = New System.Windows.Forms.Label()
        Me.SqlServerHintLabel = New System.Windows.Forms.Label()
        Me.SqlServerLabelHint = New System.Windows.Forms.Label()
        Me.SqlServerRegisterButton = New System.Windows.Forms.Button()
        Me.SqlServerPasswordLabel = New System.Windows.Forms.Label()
        Me.SqlServerPasswordBox = New System.Windows.Forms.TextBox()
        Me.SqlServerUserIdLabel = New System.Windows.Forms.Label()
        Me.SqlServerUserIdBox = New System.Windows.Forms.TextBox()
        Me.SqlServerServerNameLabel = New System.Windows.Forms.Label()
        Me.SqlServerServerNameBox = New System.Windows.Forms.TextBox()
        Me.SqlServerDatabaseNameLabel = New System.Windows.Forms.Label()
        Me.SqlServerDatabaseNameBox = New System.Windows.Forms.TextBox()
        Me.SqlServerLabelLabel = New System.Windows.Forms.Label()
        Me.SqlServerLabelBox = New System.Windows.Forms.TextBox()
        Me.AccessTab = New System.Windows.Forms.TabPage()
        Me.AccessHelpLabel = New System.Windows.Forms.Label()
        Me.AccessClearButton = New System.Windows.Forms.Button()
        Me.AccessFileDropHint = New System.Windows.Forms.Label()
        Me.AccessProviderComboBox = New System.Windows.Forms.ComboBox()
        Me.AccessBrowseButton = New System.Windows.Forms.Button()
        Me.AccessRegisterButton = New System.Windows.Forms.Button()
        Me.AccessPasswordLabel = New System.Windows.Forms.Label()
        Me.AccessPasswordBox = New System.Windows.Forms.TextBox()
        Me.AccessFileLabel = New System.Windows.Forms.Label()
        Me.AccessFileNameBox = New System.Windows.Forms.TextBox()
        Me.AccessDriverLabel = New System.Windows.Forms.Label()
        Me.AccessHeaderLabel = New System.Windows.Forms.Label()
        Me.AccessLabelHint = New System.Windows.Forms.Label()
        Me.AccessLabelLabel = New System.Windows.Forms.Label()
        Me.AccessLabelBox = New System.Windows.Forms.TextBox()
        Me.MySqlTab = New System.Windows.Forms.TabPage()
        Me.MySqlHelpLabel = New System.Windows.Forms.Label()
        Me.MySqlCharacterSetLabel = New System.Windows.Forms.Label()
        Me.MySqlCharacterSetComboBox = New System.Windows.Forms.ComboBox()
        Me.MySqlOptionLabel = New System.Windows.Forms.Label()
        Me.MySqlOptionBox = New System.Windows.Forms.TextBox()
        Me.MySqlPortLabel = New System.Windows.Forms.Label()
        Me.MySqlPortBox = New System.Windows.Forms.TextBox()
        Me.MySqlDriverComboBox = New System.Windows.Forms.ComboBox()
        Me.MySqlDriverVersionLabel = New System.Windows.Forms.Label()
        Me.MySqlServerHintLabel = New System.Windows.Forms.Label()
        Me.MySqlLabelHint = New System.Windows.Forms.Label()
        Me.MySqlPasswordLabel = New System.Windows.Forms.Label()
        Me.MySqlPasswordBox = New System.Windows.Forms.TextBox()
        Me.MySqlUserIdLabel = New System.Windows.Forms.Label()
        Me.MySqlUserIdBox = New System.Windows.Forms.TextBox()
        Me.MySqlServerNameLabel = New System.Windows.Forms.Label()
        Me.MySqlServerNameBox = New System.Windows.Forms.TextBox()
        Me.MySqlDatabaseNameLabel = New System.Windows.Forms.Label()
        Me.MySqlDatabaseNameBox = New System.Windows.Forms.TextBox()
        Me.MySqlLabelLabel = New System.Windows.Forms.Label()
        Me.MySqlLabelBox = New System.Windows.Forms.TextBox()
        Me.MySqlClearButton = New System.Windows.Forms.Button()
        Me.MySqlRegisterButton = New System.Windows.Forms.Button()
        Me.MySqlHeaderLabel = New System.Windows.Forms.Label()
        Me.OtherTab = New System.Windows.Forms.TabPage()
        Me.OtherHelpLabel = New System.Windows.Forms.Label()
        Me.OtherClearButton = New System.Windows.Forms.Button()
        Me.OtherHeaderCheckBox = New System.Windows.Forms.CheckBox()
        Me.OtherFileLabel = New System.Windows.Forms.Label()
        Me.OtherFileDropHint = New System.Windows.Forms.Label()
        Me.OtherConnectionNoteLabel = New System.Windows.Forms.Label()
        Me.OtherRegisterButton = New System.Windows.Forms.Button()
        Me.OtherConnectionStringLabel = New System.Windows.Forms.Label()
        Me.OtherConnectionStringBox = New System.Windows.Forms.TextBox()
        Me.OtherHeaderLabel = New System.Windows.Forms.Label()
        Me.OtherLabelHint = New System.Windows.Forms.Label()
        Me.OtherLabelLabel = New System.Windows.Forms.Label()
        Me.OtherLabelBox = New System.Windows.Forms.TextBox()
        Me.TestConnectionButton = New System.Windows.Forms.Button()
        Me.ConnectionStringBox = New System.Windows.Forms.TextBox()
        Me.ClearSettingsButton = New System.Windows.Forms.Button()
        Me.DbNumberLabel = New System.Windows.Forms.Label()
        Me.TitleBannerLabel = New System.Windows.Forms.Label()
        Me.CancelMainButton = New System.Windows.Forms.Button()
        Me.AllHelpLabel = New System.Windows.Forms.Label()
        Me.SettingsTabs.SuspendLayout()
        Me.DsnTab.SuspendLayout()
        Me.SqlServerTab.SuspendLayout()
        Me.AccessTab.SuspendLayout()
        Me.MySqlTab.SuspendLayout()
        Me.OtherTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'SettingsTabs
        '
        Me.SettingsTabs.Controls.Add(Me.DsnTab)
        Me.SettingsTabs.Controls.Add(Me.SqlServerTab)
        Me.SettingsTabs.Controls.Add(Me.AccessTab)
        Me.SettingsTabs.Controls.Add(Me.MySqlTab)
        Me.SettingsTabs.Controls.Add(Me.OtherTab)
        Me.SettingsTabs.Location = New System.Drawing.Point(4, 28)
        Me.SettingsTabs.Name = "Tab設定"
        Me.SettingsTabs.SelectedIndex = 0
        Me.SettingsTabs.Size = New System.Drawing.Size(564, 220)
        Me.SettingsTabs.TabIndex = 0
        Me.SettingsTabs.TabStop = False
        '
        'DsnTab
        '
        Me.DsnTab.Controls.Add(Me.DsnHelpLabel)
        Me.DsnTab.Controls.Add(Me.DsnExceptionNoteLabel)
        Me.DsnTab.Controls.Add(Me.DsnNoteLabel)
        Me.DsnTab.Controls.Add(Me.DsnWarningLabel)
        Me.DsnTab.Controls.Add(Me.DsnClearButton)
        Me.DsnTab.Controls.Add(Me.DsnRegisterButton)
        Me.DsnTab.Controls.Add(Me.DsnHeaderLabel)
        Me.DsnTab.Controls.Add(Me.DsnNameHintLabel)
        Me.DsnTab.Controls.Add(Me.DsnLabelHint)
        Me.DsnTab.Controls.Add(Me.DsnPasswordLabel)
        Me.DsnTab.Controls.Add(Me.DsnPasswordBox)
        Me.DsnTab.Controls.Add(Me.DsnUserIdLabel)
        Me.DsnTab.Controls.Add(Me.DsnUserIdBox)
        Me.DsnTab.Controls.Add(Me.DsnNameLabel)
        Me.DsnTab.Controls.Add(Me.DsnNameBox)
        Me.DsnTab.Controls.Add(Me.DsnLabelLabel)
        Me.DsnTab.Controls.Add(Me.DsnLabelBox)
        Me.DsnTab.Location = New System.Drawing.Point(4, 22)
        Me.DsnTab.Name = "DSN"
        Me.DsnTab.Size = New System.Drawing.Size(556, 194)
        Me.DsnTab.TabIndex = 5
        Me.DsnTab.Text = "DSN"
        Me.DsnTab.UseVisualStyleBackColor = True
        '
        'DsnHelpLabel
        '
        Me.DsnHelpLabel.AutoSize = True
        Me.DsnHelpLabel.ForeColor = System.Drawing.Color.Blue
        Me.DsnHelpLabel.Location = New System.Drawing.Point(492, 8)
        Me.DsnHelpLabel.Name = "LblHelpDSN"
        Me.DsnHelpLabel.Size = New System.Drawing.Size(59, 12)
        Me.DsnHelpLabel.TabIndex = 57
        Me.DsnHelpLabel.Text = "Help(DSN)"
        '
        'DsnExceptionNoteLabel
        '
        Me.DsnExceptionNoteLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnExceptionNoteLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DsnExceptionNoteLabel.Location = New System.Drawing.Point(28, 172)
        Me.DsnExceptionNoteLabel.Name = "Label44"
        Me.DsnExceptionNoteLabel.Size = New System.Drawing.Size(364, 13)
        Me.DsnExceptionNoteLabel.TabIndex = 49
        Me.DsnExceptionNoteLabel.Text = "例外：Accessの場合は、Access タブで接続設定しても 可"
        Me.DsnExceptionNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsnNoteLabel
        '
        Me.DsnNoteLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnNoteLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DsnNoteLabel.Location = New System.Drawing.Point(4, 156)
        Me.DsnNoteLabel.Name = "Label43"
        Me.DsnNoteLabel.Size = New System.Drawing.Size(392, 13)
        Me.DsnNoteLabel.TabIndex = 48
        Me.DsnNoteLabel.Text = "注）Select into での参照元DBの接続設定を行う場合。このタブを使用"
        Me.DsnNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsnWarningLabel
        '
        Me.DsnWarningLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnWarningLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DsnWarningLabel.Location = New System.Drawing.Point(4, 140)
        Me.DsnWarningLabel.Name = "Label42"
        Me.DsnWarningLabel.Size = New System.Drawing.Size(552, 13)
        Me.DsnWarningLabel.TabIndex = 47
        Me.DsnWarningLabel.Text = "注）この設定の前に、『ODBCデータソースアドミニストレーター』画面で DSN を登録する必要あり。"
        Me.DsnWarningLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsnClearButton
        '
        Me.DsnClearButton.Location = New System.Drawing.Point(400, 168)
        Me.DsnClearButton.Name = "btn画面クリアDSN"
        Me.DsnClearButton.Size = New System.Drawing.Size(73, 22)
        Me.DsnClearButton.TabIndex = 43
        Me.DsnClearButton.TabStop = False
        Me.DsnClearButton.Text = "画面クリア"
        Me.DsnClearButton.UseVisualStyleBackColor = True
        '
        'DsnRegisterButton
        '
        Me.DsnRegisterButton.Location = New System.Drawing.Point(480, 168)
        Me.DsnRegisterButton.Name = "BtnDSN登録"
        Me.DsnRegisterButton.Size = New System.Drawing.Size(73, 22)
        Me.DsnRegisterButton.TabIndex = 42
        Me.DsnRegisterButton.TabStop = False
        Me.DsnRegisterButton.Text = "登録"
        Me.DsnRegisterButton.UseVisualStyleBackColor = True
        '
        'DsnHeaderLabel
        '
        Me.DsnHeaderLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnHeaderLabel.ForeColor = System.Drawing.Color.Blue
        Me.DsnHeaderLabel.Location = New System.Drawing.Point(44, 12)
        Me.DsnHeaderLabel.Name = "Label30"
        Me.DsnHeaderLabel.Size = New System.Drawing.Size(296, 13)
        Me.DsnHeaderLabel.TabIndex = 41
        Me.DsnHeaderLabel.Text = "DSN の接続文字列を作成"
        Me.DsnHeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsnNameHintLabel
        '
        Me.DsnNameHintLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnNameHintLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DsnNameHintLabel.Location = New System.Drawing.Point(276, 68)
        Me.DsnNameHintLabel.Name = "Label31"
        Me.DsnNameHintLabel.Size = New System.Drawing.Size(224, 13)
        Me.DsnNameHintLabel.TabIndex = 40
        Me.DsnNameHintLabel.Text = "ODBC設定  DSN名"
        Me.DsnNameHintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsnLabelHint
        '
        Me.DsnLabelHint.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnLabelHint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DsnLabelHint.Location = New System.Drawing.Point(276, 40)
        Me.DsnLabelHint.Name = "Label32"
        Me.DsnLabelHint.Size = New System.Drawing.Size(224, 13)
        Me.DsnLabelHint.TabIndex = 39
        Me.DsnLabelHint.Text = "目印として、任意の名前をつける。"
        Me.DsnLabelHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsnPasswordLabel
        '
        Me.DsnPasswordLabel.AutoSize = True
        Me.DsnPasswordLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnPasswordLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DsnPasswordLabel.Location = New System.Drawing.Point(28, 120)
        Me.DsnPasswordLabel.Name = "Label33"
        Me.DsnPasswordLabel.Size = New System.Drawing.Size(77, 13)
        Me.DsnPasswordLabel.TabIndex = 38
        Me.DsnPasswordLabel.Text = "パスワード"
        Me.DsnPasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DsnPasswordBox
        '
        Me.DsnPasswordBox.AllowDrop = True
        Me.DsnPasswordBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnPasswordBox.Location = New System.Drawing.Point(112, 112)
        Me.DsnPasswordBox.Name = "txtDSNPassWord"
        Me.DsnPasswordBox.Size = New System.Drawing.Size(160, 20)
        Me.DsnPasswordBox.TabIndex = 34
        '
        'DsnUserIdLabel
        '
        Me.DsnUserIdLabel.AutoSize = True
        Me.DsnUserIdLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnUserIdLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DsnUserIdLabel.Location = New System.Drawing.Point(42, 96)
        Me.DsnUserIdLabel.Name = "Label34"
        Me.DsnUserIdLabel.Size = New System.Drawing.Size(63, 13)
        Me.DsnUserIdLabel.TabIndex = 37
        Me.DsnUserIdLabel.Text = "ユーザID"
        Me.DsnUserIdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DsnUserIdBox
        '
        Me.DsnUserIdBox.AllowDrop = True
        Me.DsnUserIdBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnUserIdBox.Location = New System.Drawing.Point(112, 88)
        Me.DsnUserIdBox.Name = "txtDSNUserID"
        Me.DsnUserIdBox.Size = New System.Drawing.Size(160, 20)
        Me.DsnUserIdBox.TabIndex = 33
        '
        'DsnNameLabel
        '
        Me.DsnNameLabel.AutoSize = True
        Me.DsnNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnNameLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DsnNameLabel.Location = New System.Drawing.Point(63, 68)
        Me.DsnNameLabel.Name = "Label35"
        Me.DsnNameLabel.Size = New System.Drawing.Size(42, 13)
        Me.DsnNameLabel.TabIndex = 36
        Me.DsnNameLabel.Text = "DSN名"
        Me.DsnNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DsnNameBox
        '
        Me.DsnNameBox.AllowDrop = True
        Me.DsnNameBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnNameBox.Location = New System.Drawing.Point(112, 64)
        Me.DsnNameBox.Name = "txtDSNName"
        Me.DsnNameBox.Size = New System.Drawing.Size(160, 20)
        Me.DsnNameBox.TabIndex = 32
        '
        'DsnLabelLabel
        '
        Me.DsnLabelLabel.AutoSize = True
        Me.DsnLabelLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnLabelLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DsnLabelLabel.Location = New System.Drawing.Point(56, 40)
        Me.DsnLabelLabel.Name = "Label36"
        Me.DsnLabelLabel.Size = New System.Drawing.Size(49, 13)
        Me.DsnLabelLabel.TabIndex = 35
        Me.DsnLabelLabel.Text = "ラベル"
        Me.DsnLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DsnLabelBox
        '
        Me.DsnLabelBox.AllowDrop = True
        Me.DsnLabelBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DsnLabelBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DsnLabelBox.Location = New System.Drawing.Point(112, 36)
        Me.DsnLabelBox.Name = "txtDSNラベル"
        Me.DsnLabelBox.Size = New System.Drawing.Size(160, 20)
        Me.DsnLabelBox.TabIndex = 31
        '
        'SqlServerTab
        '
        Me.SqlServerTab.Controls.Add(Me.SqlServerHelpLabel)
        Me.SqlServerTab.Controls.Add(Me.SqlServerTcpCheckBox)
        Me.SqlServerTab.Controls.Add(Me.SqlServerProviderComboBox)
        Me.SqlServerTab.Controls.Add(Me.SqlServerDriverLabel)
        Me.SqlServerTab.Controls.Add(Me.SqlServerClearButton)
        Me.SqlServerTab.Controls.Add(Me.SqlServerHeaderLabel)
        Me.SqlServerTab.Controls.Add(Me.SqlServerHintLabel)
        Me.SqlServerTab.Controls.Add(Me.SqlServerLabelHint)
        Me.SqlServerTab.Controls.Add(Me.SqlServerRegisterButton)
        Me.SqlServerTab.Controls.Add(Me.SqlServerPasswordLabel)
        Me.SqlServerTab.Controls.Add(Me.SqlServerPasswordBox)
        Me.SqlServerTab.Controls.Add(Me.SqlServerUserIdLabel)
        Me.SqlServerTab.Controls.Add(Me.SqlServerUserIdBox)
        Me.SqlServerTab.Controls.Add(Me.SqlServerServerNameLabel)
        Me.SqlServerTab.Controls.Add(Me.SqlServerServerNameBox)
        Me.SqlServerTab.Controls.Add(Me.SqlServerDatabaseNameLabel)
        Me.SqlServerTab.Controls.Add(Me.SqlServerDatabaseNameBox)
        Me.SqlServerTab.Controls.Add(Me.SqlServerLabelLabel)
        Me.SqlServerTab.Controls.Add(Me.SqlServerLabelBox)
        Me.SqlServerTab.Location = New System.Drawing.Point(4, 22)
        Me.SqlServerTab.Name = "SQLServer"
        Me.SqlServerTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SqlServerTab.Size = New System.Drawing.Size(556, 194)
        Me.SqlServerTab.TabIndex = 0
        Me.SqlServerTab.Text = "SQL Server"
        Me.SqlServerTab.UseVisualStyleBackColor = True
        '
        'SqlServerHelpLabel
        '
        Me.SqlServerHelpLabel.AutoSize = True
        Me.SqlServerHelpLabel.ForeColor = System.Drawing.Color.Blue
        Me.SqlServerHelpLabel.Location = New System.Drawing.Point(460, 8)
        Me.SqlServerHelpLabel.Name = "LblHelpSQLServer"
        Me.SqlServerHelpLabel.Size = New System.Drawing.Size(90, 12)
        Me.SqlServerHelpLabel.TabIndex = 56
        Me.SqlServerHelpLabel.Text = "Help(SQLServer)"
        '
        'SqlServerTcpCheckBox
        '
        Me.SqlServerTcpCheckBox.AutoSize = True
        Me.SqlServerTcpCheckBox.Location = New System.Drawing.Point(288, 120)
        Me.SqlServerTcpCheckBox.Name = "chkTCP接続"
        Me.SqlServerTcpCheckBox.Size = New System.Drawing.Size(127, 16)
        Me.SqlServerTcpCheckBox.TabIndex = 55
        Me.SqlServerTcpCheckBox.Text = "TCP/IP で接続する。"
        Me.SqlServerTcpCheckBox.UseVisualStyleBackColor = True
        '
        'SqlServerProviderComboBox
        '
        Me.SqlServerProviderComboBox.FormattingEnabled = True
        Me.SqlServerProviderComboBox.Items.AddRange(New Object() {"Provider=Microsoft.SQLSERVER.CE.OLEDB.3.5;", "Provider=Microsoft.SQLSERVER.CE.OLEDB.4.0;"})
        Me.SqlServerProviderComboBox.Location = New System.Drawing.Point(116, 68)
        Me.SqlServerProviderComboBox.Name = "cmbSQLプロバイダ"
        Me.SqlServerProviderComboBox.Size = New System.Drawing.Size(402, 20)
        Me.SqlServerProviderComboBox.TabIndex = 52
        '
        'SqlServerDriverLabel
        '
        Me.SqlServerDriverLabel.AutoSize = True
        Me.SqlServerDriverLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerDriverLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SqlServerDriverLabel.Location = New System.Drawing.Point(32, 72)
        Me.SqlServerDriverLabel.Name = "Label29"
        Me.SqlServerDriverLabel.Size = New System.Drawing.Size(77, 13)
        Me.SqlServerDriverLabel.TabIndex = 53
        Me.SqlServerDriverLabel.Text = "ドライバー"
        Me.SqlServerDriverLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SqlServerClearButton
        '
        Me.SqlServerClearButton.Location = New System.Drawing.Point(400, 168)
        Me.SqlServerClearButton.Name = "btn画面クリアSQL"
        Me.SqlServerClearButton.Size = New System.Drawing.Size(73, 22)
        Me.SqlServerClearButton.TabIndex = 31
        Me.SqlServerClearButton.TabStop = False
        Me.SqlServerClearButton.Text = "画面クリア"
        Me.SqlServerClearButton.UseVisualStyleBackColor = True
        '
        'SqlServerHeaderLabel
        '
        Me.SqlServerHeaderLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerHeaderLabel.ForeColor = System.Drawing.Color.Blue
        Me.SqlServerHeaderLabel.Location = New System.Drawing.Point(48, 12)
        Me.SqlServerHeaderLabel.Name = "Label11"
        Me.SqlServerHeaderLabel.Size = New System.Drawing.Size(296, 13)
        Me.SqlServerHeaderLabel.TabIndex = 30
        Me.SqlServerHeaderLabel.Text = "SQLServer の接続文字列を作成"
        Me.SqlServerHeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SqlServerHintLabel
        '
        Me.SqlServerHintLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerHintLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SqlServerHintLabel.Location = New System.Drawing.Point(280, 96)
        Me.SqlServerHintLabel.Name = "Label8"
        Me.SqlServerHintLabel.Size = New System.Drawing.Size(224, 13)
        Me.SqlServerHintLabel.TabIndex = 28
        Me.SqlServerHintLabel.Text = "SQL Serverをインストールしたサーバ名"
        Me.SqlServerHintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SqlServerLabelHint
        '
        Me.SqlServerLabelHint.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerLabelHint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SqlServerLabelHint.Location = New System.Drawing.Point(280, 40)
        Me.SqlServerLabelHint.Name = "Label7"
        Me.SqlServerLabelHint.Size = New System.Drawing.Size(224, 13)
        Me.SqlServerLabelHint.TabIndex = 27
        Me.SqlServerLabelHint.Text = "目印として、任意の名前をつける。"
        Me.SqlServerLabelHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SqlServerRegisterButton
        '
        Me.SqlServerRegisterButton.Location = New System.Drawing.Point(480, 168)
        Me.SqlServerRegisterButton.Name = "BtnSQL登録"
        Me.SqlServerRegisterButton.Size = New System.Drawing.Size(73, 22)
        Me.SqlServerRegisterButton.TabIndex = 26
        Me.SqlServerRegisterButton.TabStop = False
        Me.SqlServerRegisterButton.Text = "登録"
        Me.SqlServerRegisterButton.UseVisualStyleBackColor = True
        '
        'SqlServerPasswordLabel
        '
        Me.SqlServerPasswordLabel.AutoSize = True
        Me.SqlServerPasswordLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerPasswordLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SqlServerPasswordLabel.Location = New System.Drawing.Point(32, 168)
        Me.SqlServerPasswordLabel.Name = "Label6"
        Me.SqlServerPasswordLabel.Size = New System.Drawing.Size(77, 13)
        Me.SqlServerPasswordLabel.TabIndex = 25
        Me.SqlServerPasswordLabel.Text = "パスワード"
        Me.SqlServerPasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SqlServerPasswordBox
        '
        Me.SqlServerPasswordBox.AllowDrop = True
        Me.SqlServerPasswordBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerPasswordBox.Location = New System.Drawing.Point(116, 164)
        Me.SqlServerPasswordBox.Name = "txtSQLPassWord"
        Me.SqlServerPasswordBox.Size = New System.Drawing.Size(160, 20)
        Me.SqlServerPasswordBox.TabIndex = 4
        '
        'SqlServerUserIdLabel
        '
        Me.SqlServerUserIdLabel.AutoSize = True
        Me.SqlServerUserIdLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerUserIdLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SqlServerUserIdLabel.Location = New System.Drawing.Point(46, 144)
        Me.SqlServerUserIdLabel.Name = "Label5"
        Me.SqlServerUserIdLabel.Size = New System.Drawing.Size(63, 13)
        Me.SqlServerUserIdLabel.TabIndex = 23
        Me.SqlServerUserIdLabel.Text = "ユーザID"
        Me.SqlServerUserIdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SqlServerUserIdBox
        '
        Me.SqlServerUserIdBox.AllowDrop = True
        Me.SqlServerUserIdBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerUserIdBox.Location = New System.Drawing.Point(116, 140)
        Me.SqlServerUserIdBox.Name = "txtSQLUserID"
        Me.SqlServerUserIdBox.Size = New System.Drawing.Size(160, 20)
        Me.SqlServerUserIdBox.TabIndex = 3
        '
        'SqlServerServerNameLabel
        '
        Me.SqlServerServerNameLabel.AutoSize = True
        Me.SqlServerServerNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerServerNameLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SqlServerServerNameLabel.Location = New System.Drawing.Point(46, 96)
        Me.SqlServerServerNameLabel.Name = "Label4"
        Me.SqlServerServerNameLabel.Size = New System.Drawing.Size(63, 13)
        Me.SqlServerServerNameLabel.TabIndex = 21
        Me.SqlServerServerNameLabel.Text = "サーバ名"
        Me.SqlServerServerNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SqlServerServerNameBox
        '
        Me.SqlServerServerNameBox.AllowDrop = True
        Me.SqlServerServerNameBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerServerNameBox.Location = New System.Drawing.Point(116, 92)
        Me.SqlServerServerNameBox.Name = "txtSQLServerName"
        Me.SqlServerServerNameBox.Size = New System.Drawing.Size(160, 20)
        Me.SqlServerServerNameBox.TabIndex = 1
        '
        'SqlServerDatabaseNameLabel
        '
        Me.SqlServerDatabaseNameLabel.AutoSize = True
        Me.SqlServerDatabaseNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerDatabaseNameLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SqlServerDatabaseNameLabel.Location = New System.Drawing.Point(4, 120)
        Me.SqlServerDatabaseNameLabel.Name = "Label3"
        Me.SqlServerDatabaseNameLabel.Size = New System.Drawing.Size(105, 13)
        Me.SqlServerDatabaseNameLabel.TabIndex = 19
        Me.SqlServerDatabaseNameLabel.Text = "データベース名"
        Me.SqlServerDatabaseNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SqlServerDatabaseNameBox
        '
        Me.SqlServerDatabaseNameBox.AllowDrop = True
        Me.SqlServerDatabaseNameBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerDatabaseNameBox.Location = New System.Drawing.Point(116, 116)
        Me.SqlServerDatabaseNameBox.Name = "txtSQLDataBaseName"
        Me.SqlServerDatabaseNameBox.Size = New System.Drawing.Size(160, 20)
        Me.SqlServerDatabaseNameBox.TabIndex = 2
        '
        'SqlServerLabelLabel
        '
        Me.SqlServerLabelLabel.AutoSize = True
        Me.SqlServerLabelLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerLabelLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SqlServerLabelLabel.Location = New System.Drawing.Point(60, 40)
        Me.SqlServerLabelLabel.Name = "Label2"
        Me.SqlServerLabelLabel.Size = New System.Drawing.Size(49, 13)
        Me.SqlServerLabelLabel.TabIndex = 17
        Me.SqlServerLabelLabel.Text = "ラベル"
        Me.SqlServerLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SqlServerLabelBox
        '
        Me.SqlServerLabelBox.AllowDrop = True
        Me.SqlServerLabelBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.SqlServerLabelBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SqlServerLabelBox.Location = New System.Drawing.Point(116, 36)
        Me.SqlServerLabelBox.Name = "txtSQLラベル"
        Me.SqlServerLabelBox.Size = New System.Drawing.Size(160, 20)
        Me.SqlServerLabelBox.TabIndex = 0
        '
        'AccessTab
        '
        Me.AccessTab.Controls.Add(Me.AccessHelpLabel)
        Me.AccessTab.Controls.Add(Me.AccessClearButton)
        Me.AccessTab.Controls.Add(Me.AccessFileDropHint)
        Me.AccessTab.Controls.Add(Me.AccessProviderComboBox)
        Me.AccessTab.Controls.Add(Me.AccessBrowseButton)
        Me.AccessTab.Controls.Add(Me.AccessRegisterButton)
        Me.AccessTab.Controls.Add(Me.AccessPasswordLabel)
        Me.AccessTab.Controls.Add(Me.AccessPasswordBox)
        Me.AccessTab.Controls.Add(Me.AccessFileLabel)
        Me.AccessTab.Controls.Add(Me.AccessFileNameBox)
        Me.AccessTab.Controls.Add(Me.AccessDriverLabel)
        Me.AccessTab.Controls.Add(Me.AccessHeaderLabel)
        Me.AccessTab.Controls.Add(Me.AccessLabelHint)
        Me.AccessTab.Controls.Add(Me.AccessLabelLabel)
        Me.AccessTab.Controls.Add(Me.AccessLabelBox)
        Me.AccessTab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.AccessTab.Location = New System.Drawing.Point(4, 22)
        Me.AccessTab.Name = "Access"
        Me.AccessTab.Padding = New System.Windows.Forms.Padding(3)
        Me.AccessTab.Size = New System.Drawing.Size(556, 194)
        Me.AccessTab.TabIndex = 1
        Me.AccessTab.Text = "Access"
        Me.AccessTab.UseVisualStyleBackColor = True
        '
        'AccessHelpLabel
        '
        Me.AccessHelpLabel.AutoSize = True
        Me.AccessHelpLabel.ForeColor = System.Drawing.Color.Blue
        Me.AccessHelpLabel.Location = New System.Drawing.Point(456, 8)
        Me.AccessHelpLabel.Name = "LblHelp_Access"
        Me.AccessHelpLabel.Size = New System.Drawing.Size(74, 12)
        Me.AccessHelpLabel.TabIndex = 57
        Me.AccessHelpLabel.Text = "Help(Access)"
        '
        'AccessClearButton
        '
        Me.AccessClearButton.Location = New System.Drawing.Point(396, 168)
        Me.AccessClearButton.Name = "btn画面クリアAccess"
        Me.AccessClearButton.Size = New System.Drawing.Size(73, 22)
        Me.AccessClearButton.TabIndex = 43
        Me.AccessClearButton.TabStop = False
        Me.AccessClearButton.Text = "画面クリア"
        Me.AccessClearButton.UseVisualStyleBackColor = True
        '
        'AccessFileDropHint
        '
        Me.AccessFileDropHint.Font = New System.Drawing.Font("ＭＳ ゴシック", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AccessFileDropHint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AccessFileDropHint.Location = New System.Drawing.Point(116, 136)
        Me.AccessFileDropHint.Name = "Label21"
        Me.AccessFileDropHint.Size = New System.Drawing.Size(364, 13)
        Me.AccessFileDropHint.TabIndex = 42
        Me.AccessFileDropHint.Text = "アクセスファイル(mdb or AccDB)をドラッグドロップ"
        '
        'AccessProviderComboBox
        '
        Me.AccessProviderComboBox.FormattingEnabled = True
        Me.AccessProviderComboBox.Items.AddRange(New Object() {"Driver={Microsoft Access Driver (*.mdb)};", "Driver={Microsoft Access Driver (*.mdb, *.accdb)};"})
        Me.AccessProviderComboBox.Location = New System.Drawing.Point(116, 64)
        Me.AccessProviderComboBox.Name = "cmbAccessプロバイダ"
        Me.AccessProviderComboBox.Size = New System.Drawing.Size(304, 20)
        Me.AccessProviderComboBox.TabIndex = 7
        '
        'AccessBrowseButton
        '
        Me.AccessBrowseButton.Location = New System.Drawing.Point(520, 88)
        Me.AccessBrowseButton.Name = "btnAccess参照"
        Me.AccessBrowseButton.Size = New System.Drawing.Size(31, 40)
        Me.AccessBrowseButton.TabIndex = 39
        Me.AccessBrowseButton.TabStop = False
        Me.AccessBrowseButton.Text = "参照"
        Me.AccessBrowseButton.UseVisualStyleBackColor = True
        '
        'AccessRegisterButton
        '
        Me.AccessRegisterButton.Location = New System.Drawing.Point(480, 168)
        Me.AccessRegisterButton.Name = "btnAccess登録"
        Me.AccessRegisterButton.Size = New System.Drawing.Size(73, 22)
        Me.AccessRegisterButton.TabIndex = 38
        Me.AccessRegisterButton.TabStop = False
        Me.AccessRegisterButton.Text = "登録"
        Me.AccessRegisterButton.UseVisualStyleBackColor = True
        '
        'AccessPasswordLabel
        '
        Me.AccessPasswordLabel.AutoSize = True
        Me.AccessPasswordLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AccessPasswordLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.AccessPasswordLabel.Location = New System.Drawing.Point(35, 160)
        Me.AccessPasswordLabel.Name = "Label15"
        Me.AccessPasswordLabel.Size = New System.Drawing.Size(77, 13)
        Me.AccessPasswordLabel.TabIndex = 37
        Me.AccessPasswordLabel.Text = "パスワード"
        Me.AccessPasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AccessPasswordBox
        '
        Me.AccessPasswordBox.AllowDrop = True
        Me.AccessPasswordBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AccessPasswordBox.Location = New System.Drawing.Point(116, 156)
        Me.AccessPasswordBox.Name = "txtAccessPassWord"
        Me.AccessPasswordBox.Size = New System.Drawing.Size(160, 20)
        Me.AccessPasswordBox.TabIndex = 9
        '
        'AccessFileLabel
        '
        Me.AccessFileLabel.AutoSize = True
        Me.AccessFileLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AccessFileLabel.Location = New System.Drawing.Point(28, 92)
        Me.AccessFileLabel.Name = "Label14"
        Me.AccessFileLabel.Size = New System.Drawing.Size(84, 13)
        Me.AccessFileLabel.TabIndex = 35
        Me.AccessFileLabel.Text = "Access File"
        Me.AccessFileLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AccessFileNameBox
        '
        Me.AccessFileNameBox.AllowDrop = True
        Me.AccessFileNameBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AccessFileNameBox.Location = New System.Drawing.Point(116, 88)
        Me.AccessFileNameBox.Multiline = True
        Me.AccessFileNameBox.Name = "txtAccessFileName"
        Me.AccessFileNameBox.Size = New System.Drawing.Size(400, 44)
        Me.AccessFileNameBox.TabIndex = 8
        '
        'AccessDriverLabel
        '
        Me.AccessDriverLabel.AutoSize = True
        Me.AccessDriverLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AccessDriverLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.AccessDriverLabel.Location = New System.Drawing.Point(35, 68)
        Me.AccessDriverLabel.Name = "Label13"
        Me.AccessDriverLabel.Size = New System.Drawing.Size(77, 13)
        Me.AccessDriverLabel.TabIndex = 33
        Me.AccessDriverLabel.Text = "ドライバー"
        Me.AccessDriverLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AccessHeaderLabel
        '
        Me.AccessHeaderLabel.AutoSize = True
        Me.AccessHeaderLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AccessHeaderLabel.ForeColor = System.Drawing.Color.Blue
        Me.AccessHeaderLabel.Location = New System.Drawing.Point(48, 16)
        Me.AccessHeaderLabel.Name = "Label12"
        Me.AccessHeaderLabel.Size = New System.Drawing.Size(182, 13)
        Me.AccessHeaderLabel.TabIndex = 31
        Me.AccessHeaderLabel.Text = "Access の接続文字列を作成"
        Me.AccessHeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AccessLabelHint
        '
        Me.AccessLabelHint.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AccessLabelHint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AccessLabelHint.Location = New System.Drawing.Point(280, 40)
        Me.AccessLabelHint.Name = "Label9"
        Me.AccessLabelHint.Size = New System.Drawing.Size(224, 13)
        Me.AccessLabelHint.TabIndex = 30
        Me.AccessLabelHint.Text = "目印として、任意の名前をつける。"
        Me.AccessLabelHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AccessLabelLabel
        '
        Me.AccessLabelLabel.AutoSize = True
        Me.AccessLabelLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AccessLabelLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.AccessLabelLabel.Location = New System.Drawing.Point(63, 40)
        Me.AccessLabelLabel.Name = "Label10"
        Me.AccessLabelLabel.Size = New System.Drawing.Size(49, 13)
        Me.AccessLabelLabel.TabIndex = 29
        Me.AccessLabelLabel.Text = "ラベル"
        Me.AccessLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AccessLabelBox
        '
        Me.AccessLabelBox.AllowDrop = True
        Me.AccessLabelBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.AccessLabelBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AccessLabelBox.Location = New System.Drawing.Point(116, 36)
        Me.AccessLabelBox.Name = "txtAccessラベル"
        Me.AccessLabelBox.Size = New System.Drawing.Size(160, 20)
        Me.AccessLabelBox.TabIndex = 6
        '
        'MySqlTab
        '
        Me.MySqlTab.Controls.Add(Me.MySqlHelpLabel)
        Me.MySqlTab.Controls.Add(Me.MySqlCharacterSetLabel)
        Me.MySqlTab.Controls.Add(Me.MySqlCharacterSetComboBox)
        Me.MySqlTab.Controls.Add(Me.MySqlOptionLabel)
        Me.MySqlTab.Controls.Add(Me.MySqlOptionBox)
        Me.MySqlTab.Controls.Add(Me.MySqlPortLabel)
        Me.MySqlTab.Controls.Add(Me.MySqlPortBox)
        Me.MySqlTab.Controls.Add(Me.MySqlDriverComboBox)
        Me.MySqlTab.Controls.Add(Me.MySqlDriverVersionLabel)
        Me.MySqlTab.Controls.Add(Me.MySqlServerHintLabel)
        Me.MySqlTab.Controls.Add(Me.MySqlLabelHint)
        Me.MySqlTab.Controls.Add(Me.MySqlPasswordLabel)
        Me.MySqlTab.Controls.Add(Me.MySqlPasswordBox)
        Me.MySqlTab.Controls.Add(Me.MySqlUserIdLabel)
        Me.MySqlTab.Controls.Add(Me.MySqlUserIdBox)
        Me.MySqlTab.Controls.Add(Me.MySqlServerNameLabel)
        Me.MySqlTab.Controls.Add(Me.MySqlServerNameBox)
        Me.MySqlTab.Controls.Add(Me.MySqlDatabaseNameLabel)
        Me.MySqlTab.Controls.Add(Me.MySqlDatabaseNameBox)
        Me.MySqlTab.Controls.Add(Me.MySqlLabelLabel)
        Me.MySqlTab.Controls.Add(Me.MySqlLabelBox)
        Me.MySqlTab.Controls.Add(Me.MySqlClearButton)
        Me.MySqlTab.Controls.Add(Me.MySqlRegisterButton)
        Me.MySqlTab.Controls.Add(Me.MySqlHeaderLabel)
        Me.MySqlTab.Location = New System.Drawing.Point(4, 22)
        Me.MySqlTab.Name = "MySQL"
        Me.MySqlTab.Size = New System.Drawing.Size(556, 194)
        Me.MySqlTab.TabIndex = 4
        Me.MySqlTab.Text = "MySQL"
        Me.MySqlTab.UseVisualStyleBackColor = True
        '
        'MySqlHelpLabel
        '
        Me.MySqlHelpLabel.AutoSize = True
        Me.MySqlHelpLabel.ForeColor = System.Drawing.Color.Blue
        Me.MySqlHelpLabel.Location = New System.Drawing.Point(480, 8)
        Me.MySqlHelpLabel.Name = "LblHelpMySQL"
        Me.MySqlHelpLabel.Size = New System.Drawing.Size(72, 12)
        Me.MySqlHelpLabel.TabIndex = 81
        Me.MySqlHelpLabel.Text = "Help(MySQL)"
        '
        'MySqlCharacterSetLabel
        '
        Me.MySqlCharacterSetLabel.AutoSize = True
        Me.MySqlCharacterSetLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlCharacterSetLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.MySqlCharacterSetLabel.Location = New System.Drawing.Point(412, 104)
        Me.MySqlCharacterSetLabel.Name = "Label49"
        Me.MySqlCharacterSetLabel.Size = New System.Drawing.Size(70, 13)
        Me.MySqlCharacterSetLabel.TabIndex = 80
        Me.MySqlCharacterSetLabel.Text = "Character"
        Me.MySqlCharacterSetLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MySqlCharacterSetComboBox
        '
        Me.MySqlCharacterSetComboBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MySqlCharacterSetComboBox.FormattingEnabled = True
        Me.MySqlCharacterSetComboBox.Items.AddRange(New Object() {"utf8", "cp932", "sjis", "eucjpms"})
        Me.MySqlCharacterSetComboBox.Location = New System.Drawing.Point(484, 104)
        Me.MySqlCharacterSetComboBox.Name = "CmbCharacterSet"
        Me.MySqlCharacterSetComboBox.Size = New System.Drawing.Size(70, 20)
        Me.MySqlCharacterSetComboBox.TabIndex = 79
        Me.MySqlCharacterSetComboBox.Text = "utf8"
        '
        'MySqlOptionLabel
        '
        Me.MySqlOptionLabel.AutoSize = True
        Me.MySqlOptionLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlOptionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.MySqlOptionLabel.Location = New System.Drawing.Point(276, 132)
        Me.MySqlOptionLabel.Name = "Label23"
        Me.MySqlOptionLabel.Size = New System.Drawing.Size(49, 13)
        Me.MySqlOptionLabel.TabIndex = 76
        Me.MySqlOptionLabel.Text = "Option"
        Me.MySqlOptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MySqlOptionBox
        '
        Me.MySqlOptionBox.AllowDrop = True
        Me.MySqlOptionBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MySqlOptionBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlOptionBox.Location = New System.Drawing.Point(330, 128)
        Me.MySqlOptionBox.Name = "txtMySQLoption"
        Me.MySqlOptionBox.Size = New System.Drawing.Size(72, 20)
        Me.MySqlOptionBox.TabIndex = 74
        '
        'MySqlPortLabel
        '
        Me.MySqlPortLabel.AutoSize = True
        Me.MySqlPortLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlPortLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.MySqlPortLabel.Location = New System.Drawing.Point(288, 104)
        Me.MySqlPortLabel.Name = "Label40"
        Me.MySqlPortLabel.Size = New System.Drawing.Size(35, 13)
        Me.MySqlPortLabel.TabIndex = 75
        Me.MySqlPortLabel.Text = "Port"
        Me.MySqlPortLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MySqlPortBox
        '
        Me.MySqlPortBox.AllowDrop = True
        Me.MySqlPortBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MySqlPortBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlPortBox.Location = New System.Drawing.Point(330, 104)
        Me.MySqlPortBox.Name = "txtMySQLPort"
        Me.MySqlPortBox.Size = New System.Drawing.Size(72, 20)
        Me.MySqlPortBox.TabIndex = 73
        '
        'MySqlDriverComboBox
        '
        Me.MySqlDriverComboBox.FormattingEnabled = True
        Me.MySqlDriverComboBox.Items.AddRange(New Object() {"Provider=Microsoft.SQLSERVER.CE.OLEDB.3.5;", "Provider=Microsoft.SQLSERVER.CE.OLEDB.4.0;"})
        Me.MySqlDriverComboBox.Location = New System.Drawing.Point(112, 56)
        Me.MySqlDriverComboBox.Name = "cmbMySQLドライバ"
        Me.MySqlDriverComboBox.Size = New System.Drawing.Size(360, 20)
        Me.MySqlDriverComboBox.TabIndex = 72
        '
        'MySqlDriverVersionLabel
        '
        Me.MySqlDriverVersionLabel.AutoSize = True
        Me.MySqlDriverVersionLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlDriverVersionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.MySqlDriverVersionLabel.Location = New System.Drawing.Point(4, 60)
        Me.MySqlDriverVersionLabel.Name = "Label22"
        Me.MySqlDriverVersionLabel.Size = New System.Drawing.Size(98, 13)
        Me.MySqlDriverVersionLabel.TabIndex = 71
        Me.MySqlDriverVersionLabel.Text = "ドライバーVer"
        Me.MySqlDriverVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MySqlServerHintLabel
        '
        Me.MySqlServerHintLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlServerHintLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MySqlServerHintLabel.Location = New System.Drawing.Point(276, 84)
        Me.MySqlServerHintLabel.Name = "Label24"
        Me.MySqlServerHintLabel.Size = New System.Drawing.Size(268, 13)
        Me.MySqlServerHintLabel.TabIndex = 69
        Me.MySqlServerHintLabel.Text = "MySQL をインストールしたサーバ名 or IP"
        Me.MySqlServerHintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MySqlLabelHint
        '
        Me.MySqlLabelHint.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlLabelHint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MySqlLabelHint.Location = New System.Drawing.Point(276, 36)
        Me.MySqlLabelHint.Name = "Label25"
        Me.MySqlLabelHint.Size = New System.Drawing.Size(224, 13)
        Me.MySqlLabelHint.TabIndex = 68
        Me.MySqlLabelHint.Text = "目印として、任意の名前をつける。"
        Me.MySqlLabelHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MySqlPasswordLabel
        '
        Me.MySqlPasswordLabel.AutoSize = True
        Me.MySqlPasswordLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlPasswordLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.MySqlPasswordLabel.Location = New System.Drawing.Point(28, 160)
        Me.MySqlPasswordLabel.Name = "Label27"
        Me.MySqlPasswordLabel.Size = New System.Drawing.Size(77, 13)
        Me.MySqlPasswordLabel.TabIndex = 67
        Me.MySqlPasswordLabel.Text = "パスワード"
        Me.MySqlPasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MySqlPasswordBox
        '
        Me.MySqlPasswordBox.AllowDrop = True
        Me.MySqlPasswordBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlPasswordBox.Location = New System.Drawing.Point(112, 152)
        Me.MySqlPasswordBox.Name = "txtMySQLPassWord"
        Me.MySqlPasswordBox.Size = New System.Drawing.Size(160, 20)
        Me.MySqlPasswordBox.TabIndex = 62
        '
        'MySqlUserIdLabel
        '
        Me.MySqlUserIdLabel.AutoSize = True
        Me.MySqlUserIdLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlUserIdLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.MySqlUserIdLabel.Location = New System.Drawing.Point(42, 136)
        Me.MySqlUserIdLabel.Name = "Label28"
        Me.MySqlUserIdLabel.Size = New System.Drawing.Size(63, 13)
        Me.MySqlUserIdLabel.TabIndex = 66
        Me.MySqlUserIdLabel.Text = "ユーザID"
        Me.MySqlUserIdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MySqlUserIdBox
        '
        Me.MySqlUserIdBox.AllowDrop = True
        Me.MySqlUserIdBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlUserIdBox.Location = New System.Drawing.Point(112, 128)
        Me.MySqlUserIdBox.Name = "txtMySQLUserID"
        Me.MySqlUserIdBox.Size = New System.Drawing.Size(160, 20)
        Me.MySqlUserIdBox.TabIndex = 61
        '
        'MySqlServerNameLabel
        '
        Me.MySqlServerNameLabel.AutoSize = True
        Me.MySqlServerNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlServerNameLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.MySqlServerNameLabel.Location = New System.Drawing.Point(42, 88)
        Me.MySqlServerNameLabel.Name = "Label37"
        Me.MySqlServerNameLabel.Size = New System.Drawing.Size(63, 13)
        Me.MySqlServerNameLabel.TabIndex = 65
        Me.MySqlServerNameLabel.Text = "サーバ名"
        Me.MySqlServerNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MySqlServerNameBox
        '
        Me.MySqlServerNameBox.AllowDrop = True
        Me.MySqlServerNameBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlServerNameBox.Location = New System.Drawing.Point(112, 80)
        Me.MySqlServerNameBox.Name = "txtMySQLServerName"
        Me.MySqlServerNameBox.Size = New System.Drawing.Size(160, 20)
        Me.MySqlServerNameBox.TabIndex = 59
        '
        'MySqlDatabaseNameLabel
        '
        Me.MySqlDatabaseNameLabel.AutoSize = True
        Me.MySqlDatabaseNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlDatabaseNameLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.MySqlDatabaseNameLabel.Location = New System.Drawing.Point(0, 112)
        Me.MySqlDatabaseNameLabel.Name = "Label38"
        Me.MySqlDatabaseNameLabel.Size = New System.Drawing.Size(105, 13)
        Me.MySqlDatabaseNameLabel.TabIndex = 64
        Me.MySqlDatabaseNameLabel.Text = "データベース名"
        Me.MySqlDatabaseNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MySqlDatabaseNameBox
        '
        Me.MySqlDatabaseNameBox.AllowDrop = True
        Me.MySqlDatabaseNameBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlDatabaseNameBox.Location = New System.Drawing.Point(112, 104)
        Me.MySqlDatabaseNameBox.Name = "txtMySQLDataBaseName"
        Me.MySqlDatabaseNameBox.Size = New System.Drawing.Size(160, 20)
        Me.MySqlDatabaseNameBox.TabIndex = 60
        '
        'MySqlLabelLabel
        '
        Me.MySqlLabelLabel.AutoSize = True
        Me.MySqlLabelLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlLabelLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.MySqlLabelLabel.Location = New System.Drawing.Point(56, 36)
        Me.MySqlLabelLabel.Name = "Label39"
        Me.MySqlLabelLabel.Size = New System.Drawing.Size(49, 13)
        Me.MySqlLabelLabel.TabIndex = 63
        Me.MySqlLabelLabel.Text = "ラベル"
        Me.MySqlLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MySqlLabelBox
        '
        Me.MySqlLabelBox.AllowDrop = True
        Me.MySqlLabelBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MySqlLabelBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlLabelBox.Location = New System.Drawing.Point(112, 32)
        Me.MySqlLabelBox.Name = "txtMySQLラベル"
        Me.MySqlLabelBox.Size = New System.Drawing.Size(160, 20)
        Me.MySqlLabelBox.TabIndex = 58
        '
        'MySqlClearButton
        '
        Me.MySqlClearButton.Location = New System.Drawing.Point(390, 162)
        Me.MySqlClearButton.Name = "btn画面クリアMySQL"
        Me.MySqlClearButton.Size = New System.Drawing.Size(73, 22)
        Me.MySqlClearButton.TabIndex = 57
        Me.MySqlClearButton.TabStop = False
        Me.MySqlClearButton.Text = "画面クリア"
        Me.MySqlClearButton.UseVisualStyleBackColor = True
        '
        'MySqlRegisterButton
        '
        Me.MySqlRegisterButton.Location = New System.Drawing.Point(474, 162)
        Me.MySqlRegisterButton.Name = "btnMySQL登録"
        Me.MySqlRegisterButton.Size = New System.Drawing.Size(73, 22)
        Me.MySqlRegisterButton.TabIndex = 54
        Me.MySqlRegisterButton.TabStop = False
        Me.MySqlRegisterButton.Text = "登録"
        Me.MySqlRegisterButton.UseVisualStyleBackColor = True
        '
        'MySqlHeaderLabel
        '
        Me.MySqlHeaderLabel.AutoSize = True
        Me.MySqlHeaderLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MySqlHeaderLabel.ForeColor = System.Drawing.Color.Blue
        Me.MySqlHeaderLabel.Location = New System.Drawing.Point(42, 10)
        Me.MySqlHeaderLabel.Name = "Label26"
        Me.MySqlHeaderLabel.Size = New System.Drawing.Size(182, 13)
        Me.MySqlHeaderLabel.TabIndex = 50
        Me.MySqlHeaderLabel.Text = "MySQL  の接続文字列を作成"
        Me.MySqlHeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OtherTab
        '
        Me.OtherTab.Controls.Add(Me.OtherHelpLabel)
        Me.OtherTab.Controls.Add(Me.OtherClearButton)
        Me.OtherTab.Controls.Add(Me.OtherHeaderCheckBox)
        Me.OtherTab.Controls.Add(Me.OtherFileLabel)
        Me.OtherTab.Controls.Add(Me.OtherFileDropHint)
        Me.OtherTab.Controls.Add(Me.OtherConnectionNoteLabel)
        Me.OtherTab.Controls.Add(Me.OtherRegisterButton)
        Me.OtherTab.Controls.Add(Me.OtherConnectionStringLabel)
        Me.OtherTab.Controls.Add(Me.OtherConnectionStringBox)
        Me.OtherTab.Controls.Add(Me.OtherHeaderLabel)
        Me.OtherTab.Controls.Add(Me.OtherLabelHint)
        Me.OtherTab.Controls.Add(Me.OtherLabelLabel)
        Me.OtherTab.Controls.Add(Me.OtherLabelBox)
        Me.OtherTab.Location = New System.Drawing.Point(4, 22)
        Me.OtherTab.Name = "その他"
        Me.OtherTab.Size = New System.Drawing.Size(556, 194)
        Me.OtherTab.TabIndex = 2
        Me.OtherTab.Text = "その他 DB"
        Me.OtherTab.UseVisualStyleBackColor = True
        '
        'OtherHelpLabel
        '
        Me.OtherHelpLabel.AutoSize = True
        Me.OtherHelpLabel.ForeColor = System.Drawing.Color.Blue
        Me.OtherHelpLabel.Location = New System.Drawing.Point(480, 4)
        Me.OtherHelpLabel.Name = "LblHelpその他"
        Me.OtherHelpLabel.Size = New System.Drawing.Size(67, 12)
        Me.OtherHelpLabel.TabIndex = 82
        Me.OtherHelpLabel.Text = "Help(その他)"
        '
        'OtherClearButton
        '
        Me.OtherClearButton.Location = New System.Drawing.Point(400, 168)
        Me.OtherClearButton.Name = "btn画面クリアその他"
        Me.OtherClearButton.Size = New System.Drawing.Size(73, 22)
        Me.OtherClearButton.TabIndex = 44
        Me.OtherClearButton.TabStop = False
        Me.OtherClearButton.Text = "画面クリア"
        Me.OtherClearButton.UseVisualStyleBackColor = True
        '
        'OtherHeaderCheckBox
        '
        Me.OtherHeaderCheckBox.AutoSize = True
        Me.OtherHeaderCheckBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OtherHeaderCheckBox.Location = New System.Drawing.Point(116, 112)
        Me.OtherHeaderCheckBox.Name = "chkその他ヘッダ付"
        Me.OtherHeaderCheckBox.Size = New System.Drawing.Size(126, 16)
        Me.OtherHeaderCheckBox.TabIndex = 43
        Me.OtherHeaderCheckBox.TabStop = False
        Me.OtherHeaderCheckBox.Text = "ヘッダ付CSV エクセル"
        Me.OtherHeaderCheckBox.UseVisualStyleBackColor = True
        Me.OtherHeaderCheckBox.Visible = False
        '
        'OtherFileLabel
        '
        Me.OtherFileLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OtherFileLabel.Location = New System.Drawing.Point(8, 168)
        Me.OtherFileLabel.Name = "lblその他ファイル"
        Me.OtherFileLabel.Size = New System.Drawing.Size(380, 24)
        Me.OtherFileLabel.TabIndex = 42
        Me.OtherFileLabel.Text = "その他ファイル"
        Me.OtherFileLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OtherFileDropHint
        '
        Me.OtherFileDropHint.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OtherFileDropHint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OtherFileDropHint.Location = New System.Drawing.Point(116, 152)
        Me.OtherFileDropHint.Name = "Label20"
        Me.OtherFileDropHint.Size = New System.Drawing.Size(364, 13)
        Me.OtherFileDropHint.TabIndex = 41
        Me.OtherFileDropHint.Text = "エクセル、ＣＳＶの場合は、ファイルをドラッグドロップ"
        Me.OtherFileDropHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OtherConnectionNoteLabel
        '
        Me.OtherConnectionNoteLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OtherConnectionNoteLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OtherConnectionNoteLabel.Location = New System.Drawing.Point(116, 136)
        Me.OtherConnectionNoteLabel.Name = "Label19"
        Me.OtherConnectionNoteLabel.Size = New System.Drawing.Size(348, 13)
        Me.OtherConnectionNoteLabel.TabIndex = 40
        Me.OtherConnectionNoteLabel.Text = "その他データベースは、接続文字列を直接記述します。"
        Me.OtherConnectionNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OtherRegisterButton
        '
        Me.OtherRegisterButton.Location = New System.Drawing.Point(480, 168)
        Me.OtherRegisterButton.Name = "btnその他登録"
        Me.OtherRegisterButton.Size = New System.Drawing.Size(73, 22)
        Me.OtherRegisterButton.TabIndex = 39
        Me.OtherRegisterButton.TabStop = False
        Me.OtherRegisterButton.Text = "登録"
        Me.OtherRegisterButton.UseVisualStyleBackColor = True
        '
        'OtherConnectionStringLabel
        '
        Me.OtherConnectionStringLabel.AutoSize = True
        Me.OtherConnectionStringLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OtherConnectionStringLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.OtherConnectionStringLabel.Location = New System.Drawing.Point(28, 56)
        Me.OtherConnectionStringLabel.Name = "Label18"
        Me.OtherConnectionStringLabel.Size = New System.Drawing.Size(77, 13)
        Me.OtherConnectionStringLabel.TabIndex = 37
        Me.OtherConnectionStringLabel.Text = "接続文字列"
        Me.OtherConnectionStringLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OtherConnectionStringBox
        '
        Me.OtherConnectionStringBox.AllowDrop = True
        Me.OtherConnectionStringBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OtherConnectionStringBox.Location = New System.Drawing.Point(116, 52)
        Me.OtherConnectionStringBox.Multiline = True
        Me.OtherConnectionStringBox.Name = "txtその他接続文字列"
        Me.OtherConnectionStringBox.Size = New System.Drawing.Size(432, 56)
        Me.OtherConnectionStringBox.TabIndex = 11
        '
        'OtherHeaderLabel
        '
        Me.OtherHeaderLabel.AutoSize = True
        Me.OtherHeaderLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OtherHeaderLabel.ForeColor = System.Drawing.Color.Blue
        Me.OtherHeaderLabel.Location = New System.Drawing.Point(56, 12)
        Me.OtherHeaderLabel.Name = "Label1"
        Me.OtherHeaderLabel.Size = New System.Drawing.Size(420, 13)
        Me.OtherHeaderLabel.TabIndex = 35
        Me.OtherHeaderLabel.Text = "その他DBは  接続文字列を直接記述(Oracle,エクセル、ＣＳＶ等)"
        Me.OtherHeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OtherLabelHint
        '
        Me.OtherLabelHint.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OtherLabelHint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OtherLabelHint.Location = New System.Drawing.Point(280, 32)
        Me.OtherLabelHint.Name = "Label16"
        Me.OtherLabelHint.Size = New System.Drawing.Size(224, 13)
        Me.OtherLabelHint.TabIndex = 34
        Me.OtherLabelHint.Text = "目印として、任意の名前をつける。"
        Me.OtherLabelHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OtherLabelLabel
        '
        Me.OtherLabelLabel.AutoSize = True
        Me.OtherLabelLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OtherLabelLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.OtherLabelLabel.Location = New System.Drawing.Point(60, 32)
        Me.OtherLabelLabel.Name = "Label17"
        Me.OtherLabelLabel.Size = New System.Drawing.Size(49, 13)
        Me.OtherLabelLabel.TabIndex = 33
        Me.OtherLabelLabel.Text = "ラベル"
        Me.OtherLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OtherLabelBox
        '
        Me.OtherLabelBox.AllowDrop = True
        Me.OtherLabelBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OtherLabelBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OtherLabelBox.Location = New System.Drawing.Point(116, 28)
        Me.OtherLabelBox.Name = "txtその他ラベル"
        Me.OtherLabelBox.Size = New System.Drawing.Size(160, 20)
        Me.OtherLabelBox.TabIndex = 10
        '
        'TestConnectionButton
        '
        Me.TestConnectionButton.Location = New System.Drawing.Point(384, 254)
        Me.TestConnectionButton.Name = "btn接続テスト"
        Me.TestConnectionButton.Size = New System.Drawing.Size(68, 58)
        Me.TestConnectionButton.TabIndex = 28
        Me.TestConnectionButton.TabStop = False
        Me.TestConnectionButton.Text = "接続テスト"
        Me.TestConnectionButton.UseVisualStyleBackColor = True
        '
        'ConnectionStringBox
        '
        Me.ConnectionStringBox.AllowDrop = True
        Me.ConnectionStringBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConnectionStringBox.Location = New System.Drawing.Point(8, 252)
        Me.ConnectionStringBox.Multiline = True
        Me.ConnectionStringBox.Name = "txt接続文字列"
        Me.ConnectionStringBox.ReadOnly = True
        Me.ConnectionStringBox.Size = New System.Drawing.Size(372, 60)
        Me.ConnectionStringBox.TabIndex = 29
        '
        'ClearSettingsButton
        '
        Me.ClearSettingsButton.Location = New System.Drawing.Point(456, 254)
        Me.ClearSettingsButton.Name = "btn設定クリア"
        Me.ClearSettingsButton.Size = New System.Drawing.Size(40, 58)
        Me.ClearSettingsButton.TabIndex = 33
        Me.ClearSettingsButton.TabStop = False
        Me.ClearSettingsButton.Text = "設定クリア"
        Me.ClearSettingsButton.UseVisualStyleBackColor = True
        '
        'DbNumberLabel
        '
        Me.DbNumberLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DbNumberLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DbNumberLabel.ForeColor = System.Drawing.Color.Blue
        Me.DbNumberLabel.Location = New System.Drawing.Point(44, -2)
        Me.DbNumberLabel.Name = "lblDB番号"
        Me.DbNumberLabel.Size = New System.Drawing.Size(456, 32)
        Me.DbNumberLabel.TabIndex = 34
        Me.DbNumberLabel.Text = "パスワード"
        Me.DbNumberLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TitleBannerLabel
        '
        Me.TitleBannerLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TitleBannerLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleBannerLabel.ForeColor = System.Drawing.Color.Blue
        Me.TitleBannerLabel.Location = New System.Drawing.Point(-12, -2)
        Me.TitleBannerLabel.Name = "Label41"
        Me.TitleBannerLabel.Size = New System.Drawing.Size(756, 32)
        Me.TitleBannerLabel.TabIndex = 35
        Me.TitleBannerLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CancelMainButton
        '
        Me.CancelMainButton.Location = New System.Drawing.Point(496, 254)
        Me.CancelMainButton.Name = "BtnキャンセルMain"
        Me.CancelMainButton.Size = New System.Drawing.Size(68, 58)
        Me.CancelMainButton.TabIndex = 36
        Me.CancelMainButton.TabStop = False
        Me.CancelMainButton.Text = "キャンセル"
        Me.CancelMainButton.UseVisualStyleBackColor = True
        '
        'AllHelpLabel
        '
        Me.AllHelpLabel.AutoSize = True
        Me.AllHelpLabel.ForeColor = System.Drawing.Color.Blue
        Me.AllHelpLabel.Location = New System.Drawing.Point(536, 4)
        Me.AllHelpLabel.Name = "LblHelp_all"
        Me.AllHelpLabel.Size = New System.Drawing.Size(28, 12)
        Me.AllHelpLabel.TabIndex = 37
        Me.AllHelpLabel.Text = "Help"
        '
        'OdbcConnectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 318)
        Me.Controls.Add(Me.AllHelpLabel)
        Me.Controls.Add(Me.CancelMainButton)
        Me.Controls.Add(Me.DbNumberLabel)
        Me.Controls.Add(Me.TitleBannerLabel)
        Me.Controls.Add(Me.ClearSettingsButton)
        Me.Controls.Add(Me.ConnectionStringBox)
        Me.Controls.Add(Me.TestConnectionButton)
        Me.Controls.Add(Me.SettingsTabs)
        Me.Name = "FrmSEx_SQL接続文字列設定ODBC"
        Me.Text = "DB 接続文字列設定 (ODBC)"
        Me.SettingsTabs.ResumeLayout(False)
        Me.DsnTab.ResumeLayout(False)
        Me.DsnTab.PerformLayout()
        Me.SqlServerTab.ResumeLayout(False)
        Me.SqlServerTab.PerformLayout()
        Me.AccessTab.ResumeLayout(False)
        Me.AccessTab.PerformLayout()
        Me.MySqlTab.ResumeLayout(False)
        Me.MySqlTab.PerformLayout()
        Me.OtherTab.ResumeLayout(False)
        Me.OtherTab.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SettingsTabs As System.Windows.Forms.TabControl
    Friend WithEvents SqlServerTab As System.Windows.Forms.TabPage
    Friend WithEvents AccessTab As System.Windows.Forms.TabPage
    Friend WithEvents OtherTab As System.Windows.Forms.TabPage
    Friend WithEvents SqlServerHintLabel As System.Windows.Forms.Label
    Friend WithEvents SqlServerLabelHint As System.Windows.Forms.Label
    Friend WithEvents SqlServerRegisterButton As System.Windows.Forms.Button
    Friend WithEvents SqlServerPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents SqlServerPasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents SqlServerUserIdLabel As System.Windows.Forms.Label
    Friend WithEvents SqlServerUserIdBox As System.Windows.Forms.TextBox
    Friend WithEvents SqlServerServerNameLabel As System.Windows.Forms.Label
    Friend WithEvents SqlServerServerNameBox As System.Windows.Forms.TextBox
    Friend WithEvents SqlServerDatabaseNameLabel As System.Windows.Forms.Label
    Friend WithEvents SqlServerDatabaseNameBox As System.Windows.Forms.TextBox
    Friend WithEvents SqlServerLabelLabel As System.Windows.Forms.Label
    Friend WithEvents SqlServerLabelBox As System.Windows.Forms.TextBox
    Friend WithEvents TestConnectionButton As System.Windows.Forms.Button
    Friend WithEvents SqlServerHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents AccessProviderComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AccessBrowseButton As System.Windows.Forms.Button
    Friend WithEvents AccessRegisterButton As System.Windows.Forms.Button
    Friend WithEvents AccessPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents AccessPasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents AccessFileLabel As System.Windows.Forms.Label
    Friend WithEvents AccessFileNameBox As System.Windows.Forms.TextBox
    Friend WithEvents AccessDriverLabel As System.Windows.Forms.Label
    Friend WithEvents AccessHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents AccessLabelHint As System.Windows.Forms.Label
    Friend WithEvents AccessLabelLabel As System.Windows.Forms.Label
    Friend WithEvents AccessLabelBox As System.Windows.Forms.TextBox
    Friend WithEvents OtherConnectionNoteLabel As System.Windows.Forms.Label
    Friend WithEvents OtherRegisterButton As System.Windows.Forms.Button
    Friend WithEvents OtherConnectionStringLabel As System.Windows.Forms.Label
    Friend WithEvents OtherConnectionStringBox As System.Windows.Forms.TextBox
    Friend WithEvents OtherHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents OtherLabelHint As System.Windows.Forms.Label
    Friend WithEvents OtherLabelLabel As System.Windows.Forms.Label
    Friend WithEvents OtherLabelBox As System.Windows.Forms.TextBox
    Friend WithEvents OtherFileDropHint As System.Windows.Forms.Label
    Friend WithEvents OtherFileLabel As System.Windows.Forms.Label
    Friend WithEvents OtherHeaderCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AccessFileDropHint As System.Windows.Forms.Label
    Friend WithEvents ConnectionStringBox As System.Windows.Forms.TextBox
    Friend WithEvents SqlServerClearButton As System.Windows.Forms.Button
    Friend WithEvents AccessClearButton As System.Windows.Forms.Button
    Friend WithEvents OtherClearButton As System.Windows.Forms.Button
    Friend WithEvents MySqlTab As System.Windows.Forms.TabPage
    Friend WithEvents MySqlClearButton As System.Windows.Forms.Button
    Friend WithEvents MySqlRegisterButton As System.Windows.Forms.Button
    Friend WithEvents MySqlHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents SqlServerProviderComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SqlServerDriverLabel As System.Windows.Forms.Label
    Friend WithEvents DsnTab As System.Windows.Forms.TabPage
    Friend WithEvents DsnHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents DsnNameHintLabel As System.Windows.Forms.Label
    Friend WithEvents DsnLabelHint As System.Windows.Forms.Label
    Friend WithEvents DsnPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents DsnPasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents DsnUserIdLabel As System.Windows.Forms.Label
    Friend WithEvents DsnUserIdBox As System.Windows.Forms.TextBox
    Friend WithEvents DsnNameLabel As System.Windows.Forms.Label
    Friend WithEvents DsnNameBox As System.Windows.Forms.TextBox
    Friend WithEvents DsnLabelLabel As System.Windows.Forms.Label
    Friend WithEvents DsnLabelBox As System.Windows.Forms.TextBox
    Friend WithEvents DsnClearButton As System.Windows.Forms.Button
    Friend WithEvents DsnRegisterButton As System.Windows.Forms.Button
    Friend WithEvents MySqlDriverVersionLabel As System.Windows.Forms.Label
    Friend WithEvents MySqlServerHintLabel As System.Windows.Forms.Label
    Friend WithEvents MySqlLabelHint As System.Windows.Forms.Label
    Friend WithEvents MySqlPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents MySqlPasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents MySqlUserIdLabel As System.Windows.Forms.Label
    Friend WithEvents MySqlUserIdBox As System.Windows.Forms.TextBox
    Friend WithEvents MySqlServerNameLabel As System.Windows.Forms.Label
    Friend WithEvents MySqlServerNameBox As System.Windows.Forms.TextBox
    Friend WithEvents MySqlDatabaseNameLabel As System.Windows.Forms.Label
    Friend WithEvents MySqlDatabaseNameBox As System.Windows.Forms.TextBox
    Friend WithEvents MySqlLabelLabel As System.Windows.Forms.Label
    Friend WithEvents MySqlLabelBox As System.Windows.Forms.TextBox
    Friend WithEvents MySqlDriverComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MySqlOptionLabel As System.Windows.Forms.Label
    Friend WithEvents MySqlOptionBox As System.Windows.Forms.TextBox
    Friend WithEvents MySqlPortLabel As System.Windows.Forms.Label
    Friend WithEvents MySqlPortBox As System.Windows.Forms.TextBox
    Friend WithEvents ClearSettingsButton As System.Windows.Forms.Button
    Friend WithEvents DbNumberLabel As System.Windows.Forms.Label
    Friend WithEvents TitleBannerLabel As System.Windows.Forms.Label
    Friend WithEvents DsnExceptionNoteLabel As System.Windows.Forms.Label
    Friend WithEvents DsnNoteLabel As System.Windows.Forms.Label
    Friend WithEvents DsnWarningLabel As System.Windows.Forms.Label
    Friend WithEvents SqlServerTcpCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MySqlCharacterSetLabel As System.Windows.Forms.Label
    Friend WithEvents MySqlCharacterSetComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CancelMainButton As System.Windows.Forms.Button
    Friend WithEvents SqlServerHelpLabel As System.Windows.Forms.Label
    Friend WithEvents AllHelpLabel As System.Windows.Forms.Label
    Friend WithEvents AccessHelpLabel As System.Windows.Forms.Label
    Friend WithEvents DsnHelpLabel As System.Windows.Forms.Label
    Friend WithEvents MySqlHelpLabel As System.Windows.Forms.Label
    Friend WithEvents OtherHelpLabel As System.Windows.Forms.Label

End Class
