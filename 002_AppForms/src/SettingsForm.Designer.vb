Partial Class SettingsForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.GeneralTab = New System.Windows.Forms.TabPage()
        Me.EighthActionButton = New System.Windows.Forms.Button()
        Me.ValueLabel10 = New System.Windows.Forms.Label()
        Me.DropTargetTextBox2 = New System.Windows.Forms.TextBox()
        Me.SeventhActionButton = New System.Windows.Forms.Button()
        Me.ValueLabel6 = New System.Windows.Forms.Label()
        Me.ModeComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ValueLabel5 = New System.Windows.Forms.Label()
        Me.ModeComboBox1 = New System.Windows.Forms.ComboBox()
        Me.FourthActionButton = New System.Windows.Forms.Button()
        Me.ProxyNoteLabel = New System.Windows.Forms.Label()
        Me.UseProxyCheckBox = New System.Windows.Forms.CheckBox()
        Me.ProxyLabel = New System.Windows.Forms.Label()
        Me.EnableLoggingCheckBox = New System.Windows.Forms.CheckBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.LogLabel = New System.Windows.Forms.Label()
        Me.ShowHiddenCheckBox = New System.Windows.Forms.CheckBox()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.OpacityLabel = New System.Windows.Forms.Label()
        Me.DropTargetTextBox = New System.Windows.Forms.TextBox()
        Me.AutoLoadCheckBox = New System.Windows.Forms.CheckBox()
        Me.EnablePluginCheckBox = New System.Windows.Forms.CheckBox()
        Me.PluginPathLabel = New System.Windows.Forms.Label()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.ExtrasTab = New System.Windows.Forms.TabPage()
        Me.ModeComboBox3 = New System.Windows.Forms.ComboBox()
        Me.SecondReloadButton = New System.Windows.Forms.Button()
        Me.ThirdReloadButton = New System.Windows.Forms.Button()
        Me.ItemLabel13 = New System.Windows.Forms.Label()
        Me.ItemLabel14 = New System.Windows.Forms.Label()
        Me.ItemLabel15 = New System.Windows.Forms.Label()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.ProfileLabel = New System.Windows.Forms.Label()
        Me.ProfileComboBox = New System.Windows.Forms.ComboBox()
        Me.ExtraLabelOne = New System.Windows.Forms.Label()
        Me.ExtraLabelTwo = New System.Windows.Forms.Label()
        Me.ExtraLabelThree = New System.Windows.Forms.Label()
        Me.ExtraLabelFour = New System.Windows.Forms.Label()
        Me.ExtraLabelFive = New System.Windows.Forms.Label()
        Me.ExtraLabelSix = New System.Windows.Forms.Label()
        Me.ExtraLabelSeven = New System.Windows.Forms.Label()
        Me.ExtraLabelEight = New System.Windows.Forms.Label()
        Me.ExtraLabelNine = New System.Windows.Forms.Label()
        Me.RunButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.ImportButton = New System.Windows.Forms.Button()
        Me.TestButton = New System.Windows.Forms.Button()
        Me.BtnConnectDb2 = New System.Windows.Forms.Button()
        Me.UndoButton = New System.Windows.Forms.Button()
        Me.RedoButton = New System.Windows.Forms.Button()
        Me.CacheTab = New System.Windows.Forms.TabPage()
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.ReloadButton = New System.Windows.Forms.Button()
        Me.ItemLabel1 = New System.Windows.Forms.Label()
        Me.ItemTextBox1 = New System.Windows.Forms.TextBox()
        Me.ItemLabel2 = New System.Windows.Forms.Label()
        Me.ItemTextBox2 = New System.Windows.Forms.TextBox()
        Me.ItemLabel3 = New System.Windows.Forms.Label()
        Me.ItemTextBox3 = New System.Windows.Forms.TextBox()
        Me.ItemLabel4 = New System.Windows.Forms.Label()
        Me.ItemTextBox4 = New System.Windows.Forms.TextBox()
        Me.ItemLabel5 = New System.Windows.Forms.Label()
        Me.ItemTextBox5 = New System.Windows.Forms.TextBox()
        Me.ItemLabel6 = New System.Windows.Forms.Label()
        Me.ItemTextBox6 = New System.Windows.Forms.TextBox()
        Me.ItemLabel7 = New System.Windows.Forms.Label()
        Me.ItemTextBox7 = New System.Windows.Forms.TextBox()
        Me.ItemLabel8 = New System.Windows.Forms.Label()
        Me.ItemTextBox8 = New System.Windows.Forms.TextBox()
        Me.ItemLabel9 = New System.Windows.Forms.Label()
        Me.ItemTextBox9 = New System.Windows.Forms.TextBox()
        Me.ItemLabel10 = New System.Windows.Forms.Label()
        Me.ItemTextBox10 = New System.Windows.Forms.TextBox()
        Me.ProfileGroupBox = New System.Windows.Forms.GroupBox()
        Me.ValueLabel11 = New System.Windows.Forms.Label()
        Me.SixthActionButton = New System.Windows.Forms.Button()
        Me.FifthActionButton = New System.Windows.Forms.Button()
        Me.ThirdActionButton = New System.Windows.Forms.Button()
        Me.SecondActionButton = New System.Windows.Forms.Button()
        Me.FirstActionButton = New System.Windows.Forms.Button()
        Me.ProfileDefaultCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox1 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox2 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox3 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox4 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox5 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox6 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox7 = New System.Windows.Forms.CheckBox()
        Me.AdvancedTab = New System.Windows.Forms.TabPage()
        Me.ThemeLabel = New System.Windows.Forms.Label()
        Me.FontLabel = New System.Windows.Forms.Label()
        Me.ColorLabel = New System.Windows.Forms.Label()
        Me.SizeHintLabel = New System.Windows.Forms.Label()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.OwnerLabel = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.ModifiedLabel = New System.Windows.Forms.Label()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.AuthorLabel = New System.Windows.Forms.Label()
        Me.LicenseLabel = New System.Windows.Forms.Label()
        Me.HostLabel = New System.Windows.Forms.Label()
        Me.PortLabel = New System.Windows.Forms.Label()
        Me.UserLabel = New System.Windows.Forms.Label()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.TimeoutLabel = New System.Windows.Forms.Label()
        Me.RetriesLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.PluginsTab = New System.Windows.Forms.TabPage()
        Me.ValueTextBox9 = New System.Windows.Forms.TextBox()
        Me.ValueLabel9 = New System.Windows.Forms.Label()
        Me.ValueTextBox8 = New System.Windows.Forms.TextBox()
        Me.ValueLabel7 = New System.Windows.Forms.Label()
        Me.ValueTextBox6 = New System.Windows.Forms.TextBox()
        Me.ValueLabel8 = New System.Windows.Forms.Label()
        Me.ValueTextBox7 = New System.Windows.Forms.TextBox()
        Me.ValueLabel4 = New System.Windows.Forms.Label()
        Me.ValueTextBox5 = New System.Windows.Forms.TextBox()
        Me.ValueLabel3 = New System.Windows.Forms.Label()
        Me.ValueTextBox4 = New System.Windows.Forms.TextBox()
        Me.ItemLabel12 = New System.Windows.Forms.Label()
        Me.ItemTextBox12 = New System.Windows.Forms.TextBox()
        Me.ItemLabel11 = New System.Windows.Forms.Label()
        Me.ItemTextBox11 = New System.Windows.Forms.TextBox()
        Me.ProxyPasswordLabel = New System.Windows.Forms.Label()
        Me.ProxyPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.ProxyUserLabel = New System.Windows.Forms.Label()
        Me.ProxyUserTextBox = New System.Windows.Forms.TextBox()
        Me.ProxyHostLabel = New System.Windows.Forms.Label()
        Me.ProxyHostTextBox = New System.Windows.Forms.TextBox()
        Me.ProxyPortLabel = New System.Windows.Forms.Label()
        Me.ProxyPortTextBox = New System.Windows.Forms.TextBox()
        Me.PluginNameLabel = New System.Windows.Forms.Label()
        Me.PluginVersionLabel = New System.Windows.Forms.Label()
        Me.PluginAuthorLabel = New System.Windows.Forms.Label()
        Me.PluginNameTextBox = New System.Windows.Forms.TextBox()
        Me.PluginVersionTextBox = New System.Windows.Forms.TextBox()
        Me.PluginAuthorTextBox = New System.Windows.Forms.TextBox()
        Me.PluginDescriptionLabel = New System.Windows.Forms.Label()
        Me.PluginDescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.LoggingTab = New System.Windows.Forms.TabPage()
        Me.ValueTextBox1 = New System.Windows.Forms.TextBox()
        Me.ValueTextBox2 = New System.Windows.Forms.TextBox()
        Me.ValueLabel1 = New System.Windows.Forms.Label()
        Me.ValueTextBox3 = New System.Windows.Forms.TextBox()
        Me.ValueLabel2 = New System.Windows.Forms.Label()
        Me.CacheSizeLabel = New System.Windows.Forms.Label()
        Me.CacheAgeLabel = New System.Windows.Forms.Label()
        Me.CacheLocationLabel = New System.Windows.Forms.Label()
        Me.CacheSizeTextBox = New System.Windows.Forms.TextBox()
        Me.CacheAgeTextBox = New System.Windows.Forms.TextBox()
        Me.CacheLocationTextBox = New System.Windows.Forms.TextBox()
        Me.CacheNoteLabel = New System.Windows.Forms.Label()
        Me.CacheFolderTextBox = New System.Windows.Forms.TextBox()
        Me.CacheFolderLabel = New System.Windows.Forms.Label()
        Me.LogFileTextBox = New System.Windows.Forms.TextBox()
        Me.LogFileLabel = New System.Windows.Forms.Label()
        Me.LogLevelTextBox = New System.Windows.Forms.TextBox()
        Me.LogLevelLabel = New System.Windows.Forms.Label()
        Me.LogFormatTextBox = New System.Windows.Forms.TextBox()
        Me.LogRotateTextBox = New System.Windows.Forms.TextBox()
        Me.LogRotateLabel = New System.Windows.Forms.Label()
        Me.LogSinkTextBox = New System.Windows.Forms.TextBox()
        Me.LogSourceTextBox = New System.Windows.Forms.TextBox()
        Me.LogSourceLabel = New System.Windows.Forms.Label()
        Me.LogTagTextBox = New System.Windows.Forms.TextBox()
        Me.LogTagLabel = New System.Windows.Forms.Label()
        Me.LogFilterTextBox = New System.Windows.Forms.TextBox()
        Me.LogFilterLabel = New System.Windows.Forms.Label()
        Me.LogEncodingTextBox = New System.Windows.Forms.TextBox()
        Me.NetworkTab = New System.Windows.Forms.TabPage()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainTabs.SuspendLayout()
        Me.GeneralTab.SuspendLayout()
        Me.ExtrasTab.SuspendLayout()
        Me.CacheTab.SuspendLayout()
        Me.OptionsGroupBox.SuspendLayout()
        Me.ProfileGroupBox.SuspendLayout()
        Me.AdvancedTab.SuspendLayout()
        Me.PluginsTab.SuspendLayout()
        Me.LoggingTab.SuspendLayout()
        Me.MainMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.GeneralTab)
        Me.MainTabs.Controls.Add(Me.ExtrasTab)
        Me.MainTabs.Controls.Add(Me.CacheTab)
        Me.MainTabs.Controls.Add(Me.AdvancedTab)
        Me.MainTabs.Controls.Add(Me.PluginsTab)
        Me.MainTabs.Controls.Add(Me.LoggingTab)
        Me.MainTabs.Controls.Add(Me.NetworkTab)
        Me.MainTabs.Location = New System.Drawing.Point(8, 28)
        Me.MainTabs.Name = "TabControl1"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(668, 352)
        Me.MainTabs.TabIndex = 0
        '
        'GeneralTab
        '
        Me.GeneralTab.BackColor = System.Drawing.Color.Transparent
        Me.GeneralTab.Controls.Add(Me.EighthActionButton)
        Me.GeneralTab.Controls.Add(Me.ValueLabel10)
        Me.GeneralTab.Controls.Add(Me.DropTargetTextBox2)
        Me.GeneralTab.Controls.Add(Me.SeventhActionButton)
        Me.GeneralTab.Controls.Add(Me.ValueLabel6)
        Me.GeneralTab.Controls.Add(Me.ModeComboBox2)
        Me.GeneralTab.Controls.Add(Me.ValueLabel5)
        Me.GeneralTab.Controls.Add(Me.ModeComboBox1)
        Me.GeneralTab.Controls.Add(Me.FourthActionButton)
        Me.GeneralTab.Controls.Add(Me.ProxyNoteLabel)
        Me.GeneralTab.Controls.Add(Me.UseProxyCheckBox)
        Me.GeneralTab.Controls.Add(Me.ProxyLabel)
        Me.GeneralTab.Controls.Add(Me.EnableLoggingCheckBox)
        Me.GeneralTab.Controls.Add(Me.StatusLabel)
        Me.GeneralTab.Controls.Add(Me.LogLabel)
        Me.GeneralTab.Controls.Add(Me.ShowHiddenCheckBox)
        Me.GeneralTab.Controls.Add(Me.RemoveButton)
        Me.GeneralTab.Controls.Add(Me.AddButton)
        Me.GeneralTab.Controls.Add(Me.OpacityLabel)
        Me.GeneralTab.Controls.Add(Me.DropTargetTextBox)
        Me.GeneralTab.Controls.Add(Me.AutoLoadCheckBox)
        Me.GeneralTab.Controls.Add(Me.EnablePluginCheckBox)
        Me.GeneralTab.Controls.Add(Me.PluginPathLabel)
        Me.GeneralTab.Controls.Add(Me.BtnSave)
        Me.GeneralTab.Controls.Add(Me.SubtitleLabel)
        Me.GeneralTab.Controls.Add(Me.NameTextBox)
        Me.GeneralTab.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTab.Name = "TabPg動さ設定"
        Me.GeneralTab.Padding = New System.Windows.Forms.Padding(3)
        Me.GeneralTab.Size = New System.Drawing.Size(660, 326)
        Me.GeneralTab.TabIndex = 0
        Me.GeneralTab.Text = "動作設定"
        '
        'EighthActionButton
        '
        Me.EighthActionButton.Location = New System.Drawing.Point(576, 228)
        Me.EighthActionButton.Name = "BtnBkHelpURL"
        Me.EighthActionButton.Size = New System.Drawing.Size(76, 24)
        Me.EighthActionButton.TabIndex = 2081
        Me.EighthActionButton.TabStop = False
        Me.EighthActionButton.Text = "初期値戻し"
        Me.EighthActionButton.UseVisualStyleBackColor = True
        Me.EighthActionButton.Visible = False
        '
        'ValueLabel10
        '
        Me.ValueLabel10.AutoSize = True
        Me.ValueLabel10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueLabel10.ForeColor = System.Drawing.Color.Purple
        Me.ValueLabel10.Location = New System.Drawing.Point(25, 236)
        Me.ValueLabel10.Name = "Label57"
        Me.ValueLabel10.Size = New System.Drawing.Size(70, 13)
        Me.ValueLabel10.TabIndex = 2080
        Me.ValueLabel10.Text = "URL(Help)"
        Me.ValueLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ValueLabel10.Visible = False
        '
        'DropTargetTextBox2
        '
        Me.DropTargetTextBox2.AllowDrop = True
        Me.DropTargetTextBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DropTargetTextBox2.Location = New System.Drawing.Point(100, 232)
        Me.DropTargetTextBox2.Name = "TxtHelpURL"
        Me.DropTargetTextBox2.Size = New System.Drawing.Size(472, 20)
        Me.DropTargetTextBox2.TabIndex = 2079
        Me.DropTargetTextBox2.Visible = False
        '
        'SeventhActionButton
        '
        Me.SeventhActionButton.Location = New System.Drawing.Point(100, 288)
        Me.SeventhActionButton.Name = "Btn共有フォルダ作成"
        Me.SeventhActionButton.Size = New System.Drawing.Size(116, 24)
        Me.SeventhActionButton.TabIndex = 2078
        Me.SeventhActionButton.TabStop = False
        Me.SeventhActionButton.Text = "共有フォルダ作成"
        Me.SeventhActionButton.UseVisualStyleBackColor = True
        '
        'ValueLabel6
        '
        Me.ValueLabel6.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueLabel6.ForeColor = System.Drawing.Color.Purple
        Me.ValueLabel6.Location = New System.Drawing.Point(156, 212)
        Me.ValueLabel6.Name = "Label56"
        Me.ValueLabel6.Size = New System.Drawing.Size(496, 13)
        Me.ValueLabel6.TabIndex = 2077
        Me.ValueLabel6.Text = "入力値の両端空白処理  0:何もしない    1:左端削除   2:右端削除  3:両端削除"
        Me.ValueLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ModeComboBox2
        '
        Me.ModeComboBox2.FormattingEnabled = True
        Me.ModeComboBox2.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.ModeComboBox2.Location = New System.Drawing.Point(100, 208)
        Me.ModeComboBox2.Name = "CbBInputTrimFG"
        Me.ModeComboBox2.Size = New System.Drawing.Size(52, 20)
        Me.ModeComboBox2.TabIndex = 2076
        '
        'ValueLabel5
        '
        Me.ValueLabel5.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueLabel5.ForeColor = System.Drawing.Color.Purple
        Me.ValueLabel5.Location = New System.Drawing.Point(156, 192)
        Me.ValueLabel5.Name = "Label55"
        Me.ValueLabel5.Size = New System.Drawing.Size(496, 13)
        Me.ValueLabel5.TabIndex = 2075
        Me.ValueLabel5.Text = "エクエル罫線表示  0:何もしない    1:罫線+１行目固定   2:罫線+タイトル+２行固定"
        Me.ValueLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ModeComboBox1
        '
        Me.ModeComboBox1.FormattingEnabled = True
        Me.ModeComboBox1.Items.AddRange(New Object() {"0", "1", "2"})
        Me.ModeComboBox1.Location = New System.Drawing.Point(100, 188)
        Me.ModeComboBox1.Name = "CbBXlsFixLine"
        Me.ModeComboBox1.Size = New System.Drawing.Size(52, 20)
        Me.ModeComboBox1.TabIndex = 2074
        '
        'FourthActionButton
        '
        Me.FourthActionButton.Location = New System.Drawing.Point(556, 40)
        Me.FourthActionButton.Name = "Btnログ表示"
        Me.FourthActionButton.Size = New System.Drawing.Size(96, 24)
        Me.FourthActionButton.TabIndex = 2072
        Me.FourthActionButton.TabStop = False
        Me.FourthActionButton.Text = "ログ表示"
        Me.FourthActionButton.UseVisualStyleBackColor = True
        '
        'ProxyNoteLabel
        '
        Me.ProxyNoteLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProxyNoteLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProxyNoteLabel.Location = New System.Drawing.Point(220, 172)
        Me.ProxyNoteLabel.Name = "Label46"
        Me.ProxyNoteLabel.Size = New System.Drawing.Size(404, 13)
        Me.ProxyNoteLabel.TabIndex = 2071
        Me.ProxyNoteLabel.Text = "注）開発関連のメニューを非表示にして、シンプルな印象にする"
        Me.ProxyNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UseProxyCheckBox
        '
        Me.UseProxyCheckBox.AutoSize = True
        Me.UseProxyCheckBox.Location = New System.Drawing.Point(100, 168)
        Me.UseProxyCheckBox.Name = "chk簡易メニューFG"
        Me.UseProxyCheckBox.Size = New System.Drawing.Size(119, 16)
        Me.UseProxyCheckBox.TabIndex = 2070
        Me.UseProxyCheckBox.Text = "簡易メニューにする。"
        Me.UseProxyCheckBox.UseVisualStyleBackColor = True
        '
        'ProxyLabel
        '
        Me.ProxyLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProxyLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProxyLabel.Location = New System.Drawing.Point(424, 128)
        Me.ProxyLabel.Name = "Label40"
        Me.ProxyLabel.Size = New System.Drawing.Size(240, 13)
        Me.ProxyLabel.TabIndex = 2069
        Me.ProxyLabel.Text = "注）パソコンに本番DBの残骸を残さない"
        Me.ProxyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EnableLoggingCheckBox
        '
        Me.EnableLoggingCheckBox.AutoSize = True
        Me.EnableLoggingCheckBox.Location = New System.Drawing.Point(100, 128)
        Me.EnableLoggingCheckBox.Name = "chkOutFolderDllFG"
        Me.EnableLoggingCheckBox.Size = New System.Drawing.Size(324, 16)
        Me.EnableLoggingCheckBox.TabIndex = 2068
        Me.EnableLoggingCheckBox.Text = "終了時に、エクセル等、抽出につかったワークファイルを削除する。"
        Me.EnableLoggingCheckBox.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.StatusLabel.Location = New System.Drawing.Point(280, 108)
        Me.StatusLabel.Name = "Label34"
        Me.StatusLabel.Size = New System.Drawing.Size(356, 13)
        Me.StatusLabel.TabIndex = 2067
        Me.StatusLabel.Text = "注）パソコンに本番DBの残骸を残しません。"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LogLabel
        '
        Me.LogLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LogLabel.Location = New System.Drawing.Point(328, 84)
        Me.LogLabel.Name = "lblDBUpDateMenueFG"
        Me.LogLabel.Size = New System.Drawing.Size(308, 13)
        Me.LogLabel.TabIndex = 2066
        Me.LogLabel.Text = "注）何でも可能なので、使用には充分注意して下さい。"
        Me.LogLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShowHiddenCheckBox
        '
        Me.ShowHiddenCheckBox.AutoSize = True
        Me.ShowHiddenCheckBox.Location = New System.Drawing.Point(100, 84)
        Me.ShowHiddenCheckBox.Name = "ChkDBUpDateMenueFG"
        Me.ShowHiddenCheckBox.Size = New System.Drawing.Size(227, 16)
        Me.ShowHiddenCheckBox.TabIndex = 2065
        Me.ShowHiddenCheckBox.Text = "６、７番の更新可能なDBを使えるようにする"
        Me.ShowHiddenCheckBox.UseVisualStyleBackColor = True
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(216, 288)
        Me.RemoveButton.Name = "btn初期状態に戻す"
        Me.RemoveButton.Size = New System.Drawing.Size(94, 24)
        Me.RemoveButton.TabIndex = 2064
        Me.RemoveButton.TabStop = False
        Me.RemoveButton.Text = "初期状態に戻す"
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(508, 288)
        Me.AddButton.Name = "btn参照"
        Me.AddButton.Size = New System.Drawing.Size(44, 24)
        Me.AddButton.TabIndex = 2063
        Me.AddButton.TabStop = False
        Me.AddButton.Text = "参照"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'OpacityLabel
        '
        Me.OpacityLabel.AutoSize = True
        Me.OpacityLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OpacityLabel.ForeColor = System.Drawing.Color.Purple
        Me.OpacityLabel.Location = New System.Drawing.Point(4, 264)
        Me.OpacityLabel.Name = "Label38"
        Me.OpacityLabel.Size = New System.Drawing.Size(91, 13)
        Me.OpacityLabel.TabIndex = 2062
        Me.OpacityLabel.Text = "共有フォルダ"
        Me.OpacityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DropTargetTextBox
        '
        Me.DropTargetTextBox.AllowDrop = True
        Me.DropTargetTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DropTargetTextBox.Location = New System.Drawing.Point(100, 252)
        Me.DropTargetTextBox.Multiline = True
        Me.DropTargetTextBox.Name = "txtComWorkFolder"
        Me.DropTargetTextBox.Size = New System.Drawing.Size(552, 36)
        Me.DropTargetTextBox.TabIndex = 2060
        '
        'AutoLoadCheckBox
        '
        Me.AutoLoadCheckBox.AutoSize = True
        Me.AutoLoadCheckBox.Location = New System.Drawing.Point(100, 148)
        Me.AutoLoadCheckBox.Name = "chkAccDBFG"
        Me.AutoLoadCheckBox.Size = New System.Drawing.Size(520, 16)
        Me.AutoLoadCheckBox.TabIndex = 2059
        Me.AutoLoadCheckBox.Text = "Access接続に、AccDBドライバを使用する。     (設置を変更したら、一旦終了して、再起動して下さい。)"
        Me.AutoLoadCheckBox.UseVisualStyleBackColor = True
        '
        'EnablePluginCheckBox
        '
        Me.EnablePluginCheckBox.AutoSize = True
        Me.EnablePluginCheckBox.Location = New System.Drawing.Point(100, 108)
        Me.EnablePluginCheckBox.Name = "chkWorkMdbDellFG"
        Me.EnablePluginCheckBox.Size = New System.Drawing.Size(180, 16)
        Me.EnablePluginCheckBox.TabIndex = 2058
        Me.EnablePluginCheckBox.Text = "終了時に、ワークDBを削除する。"
        Me.EnablePluginCheckBox.UseVisualStyleBackColor = True
        '
        'PluginPathLabel
        '
        Me.PluginPathLabel.BackColor = System.Drawing.Color.Red
        Me.PluginPathLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PluginPathLabel.ForeColor = System.Drawing.Color.White
        Me.PluginPathLabel.Location = New System.Drawing.Point(-16, 4)
        Me.PluginPathLabel.Name = "Label42"
        Me.PluginPathLabel.Size = New System.Drawing.Size(736, 32)
        Me.PluginPathLabel.TabIndex = 2055
        Me.PluginPathLabel.Text = "    注）この画面は、セキュリティ上、重要な情報が表示されているので、パスワードで保護して下さい。"
        Me.PluginPathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(556, 288)
        Me.BtnSave.Name = "btn動作設定_登録"
        Me.BtnSave.Size = New System.Drawing.Size(96, 24)
        Me.BtnSave.TabIndex = 2054
        Me.BtnSave.TabStop = False
        Me.BtnSave.Text = "登録"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SubtitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SubtitleLabel.Location = New System.Drawing.Point(12, 52)
        Me.SubtitleLabel.Name = "Label36"
        Me.SubtitleLabel.Size = New System.Drawing.Size(77, 13)
        Me.SubtitleLabel.TabIndex = 37
        Me.SubtitleLabel.Text = "パスワード"
        Me.SubtitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NameTextBox
        '
        Me.NameTextBox.AllowDrop = True
        Me.NameTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NameTextBox.Location = New System.Drawing.Point(100, 48)
        Me.NameTextBox.Name = "txtAppPssWard"
        Me.NameTextBox.Size = New System.Drawing.Size(160, 20)
        Me.NameTextBox.TabIndex = 36
        '
        'ExtrasTab
        '
        Me.ExtrasTab.Controls.Add(Me.ModeComboBox3)
        Me.ExtrasTab.Controls.Add(Me.SecondReloadButton)
        Me.ExtrasTab.Controls.Add(Me.ThirdReloadButton)
        Me.ExtrasTab.Controls.Add(Me.ItemLabel13)
        Me.ExtrasTab.Controls.Add(Me.ItemLabel14)
        Me.ExtrasTab.Controls.Add(Me.ItemLabel15)
        Me.ExtrasTab.Controls.Add(Me.ClearButton)
        Me.ExtrasTab.Controls.Add(Me.ProfileLabel)
        Me.ExtrasTab.Controls.Add(Me.ProfileComboBox)
        Me.ExtrasTab.Controls.Add(Me.ExtraLabelOne)
        Me.ExtrasTab.Controls.Add(Me.ExtraLabelTwo)
        Me.ExtrasTab.Controls.Add(Me.ExtraLabelThree)
        Me.ExtrasTab.Controls.Add(Me.ExtraLabelFour)
        Me.ExtrasTab.Controls.Add(Me.ExtraLabelFive)
        Me.ExtrasTab.Controls.Add(Me.ExtraLabelSix)
        Me.ExtrasTab.Controls.Add(Me.ExtraLabelSeven)
        Me.ExtrasTab.Controls.Add(Me.ExtraLabelEight)
        Me.ExtrasTab.Controls.Add(Me.ExtraLabelNine)
        Me.ExtrasTab.Controls.Add(Me.RunButton)
        Me.ExtrasTab.Controls.Add(Me.ResetButton)
        Me.ExtrasTab.Controls.Add(Me.ExportButton)
        Me.ExtrasTab.Controls.Add(Me.ImportButton)
        Me.ExtrasTab.Controls.Add(Me.TestButton)
        Me.ExtrasTab.Controls.Add(Me.BtnConnectDb2)
        Me.ExtrasTab.Controls.Add(Me.UndoButton)
        Me.ExtrasTab.Controls.Add(Me.RedoButton)
        Me.ExtrasTab.Location = New System.Drawing.Point(4, 22)
        Me.ExtrasTab.Name = "TabPgDB接続設定"
        Me.ExtrasTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ExtrasTab.Size = New System.Drawing.Size(660, 326)
        Me.ExtrasTab.TabIndex = 1
        Me.ExtrasTab.Text = "DB設定"
        Me.ExtrasTab.UseVisualStyleBackColor = True
        '
        'ModeComboBox3
        '
        Me.ModeComboBox3.FormattingEnabled = True
        Me.ModeComboBox3.Items.AddRange(New Object() {"7", "M"})
        Me.ModeComboBox3.Location = New System.Drawing.Point(592, 48)
        Me.ModeComboBox3.MaxDropDownItems = 12
        Me.ModeComboBox3.Name = "CmbDB番号汎用テーブル編集"
        Me.ModeComboBox3.Size = New System.Drawing.Size(40, 20)
        Me.ModeComboBox3.TabIndex = 2200
        Me.ModeComboBox3.TabStop = False
        '
        'SecondReloadButton
        '
        Me.SecondReloadButton.Location = New System.Drawing.Point(468, 76)
        Me.SecondReloadButton.Name = "Btnメンテナンス用SQL実行"
        Me.SecondReloadButton.Size = New System.Drawing.Size(172, 24)
        Me.SecondReloadButton.TabIndex = 2199
        Me.SecondReloadButton.TabStop = False
        Me.SecondReloadButton.Text = "メンテナンス用SQL実行"
        Me.SecondReloadButton.UseVisualStyleBackColor = True
        '
        'ThirdReloadButton
        '
        Me.ThirdReloadButton.Location = New System.Drawing.Point(468, 48)
        Me.ThirdReloadButton.Name = "Btn汎用テーブル編集"
        Me.ThirdReloadButton.Size = New System.Drawing.Size(116, 24)
        Me.ThirdReloadButton.TabIndex = 2198
        Me.ThirdReloadButton.TabStop = False
        Me.ThirdReloadButton.Text = "汎用テーブル編集"
        Me.ThirdReloadButton.UseVisualStyleBackColor = True
        '
        'ItemLabel13
        '
        Me.ItemLabel13.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ItemLabel13.Location = New System.Drawing.Point(136, 220)
        Me.ItemLabel13.Name = "Label39"
        Me.ItemLabel13.Size = New System.Drawing.Size(404, 13)
        Me.ItemLabel13.TabIndex = 2197
        Me.ItemLabel13.Text = "定期的に最適化を行って、ファイルサイズを小さくして下さい。"
        Me.ItemLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ItemLabel13.UseMnemonic = False
        '
        'ItemLabel14
        '
        Me.ItemLabel14.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ItemLabel14.Location = New System.Drawing.Point(136, 204)
        Me.ItemLabel14.Name = "Label37"
        Me.ItemLabel14.Size = New System.Drawing.Size(404, 13)
        Me.ItemLabel14.TabIndex = 2196
        Me.ItemLabel14.Text = "削除された領域は、再利用されないので、運用を続けると肥大化します。"
        Me.ItemLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ItemLabel14.UseMnemonic = False
        '
        'ItemLabel15
        '
        Me.ItemLabel15.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ItemLabel15.Location = New System.Drawing.Point(136, 188)
        Me.ItemLabel15.Name = "Label33"
        Me.ItemLabel15.Size = New System.Drawing.Size(404, 13)
        Me.ItemLabel15.TabIndex = 2195
        Me.ItemLabel15.Text = "Access mdb ファイルの上限は、２Gbまでです。"
        Me.ItemLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ItemLabel15.UseMnemonic = False
        '
        'ClearButton
        '
        Me.ClearButton.Location = New System.Drawing.Point(132, 156)
        Me.ClearButton.Name = "btnアクセスを最適化する"
        Me.ClearButton.Size = New System.Drawing.Size(264, 24)
        Me.ClearButton.TabIndex = 2194
        Me.ClearButton.TabStop = False
        Me.ClearButton.Text = "アクセス MdbDB を最適化する。"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'ProfileLabel
        '
        Me.ProfileLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProfileLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProfileLabel.Location = New System.Drawing.Point(36, 160)
        Me.ProfileLabel.Name = "Label15"
        Me.ProfileLabel.Size = New System.Drawing.Size(49, 20)
        Me.ProfileLabel.TabIndex = 2193
        Me.ProfileLabel.Text = "DB番号"
        Me.ProfileLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProfileComboBox
        '
        Me.ProfileComboBox.FormattingEnabled = True
        Me.ProfileComboBox.Items.AddRange(New Object() {"6", "7", "M", "W"})
        Me.ProfileComboBox.Location = New System.Drawing.Point(88, 160)
        Me.ProfileComboBox.MaxDropDownItems = 12
        Me.ProfileComboBox.Name = "Cmb抽出DB番号"
        Me.ProfileComboBox.Size = New System.Drawing.Size(40, 20)
        Me.ProfileComboBox.TabIndex = 2192
        Me.ProfileComboBox.TabStop = False
        '
        'ExtraLabelOne
        '
        Me.ExtraLabelOne.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExtraLabelOne.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ExtraLabelOne.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExtraLabelOne.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExtraLabelOne.Location = New System.Drawing.Point(32, 16)
        Me.ExtraLabelOne.Name = "Label13"
        Me.ExtraLabelOne.Size = New System.Drawing.Size(436, 20)
        Me.ExtraLabelOne.TabIndex = 2078
        Me.ExtraLabelOne.Text = "DB接続設定"
        Me.ExtraLabelOne.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ExtraLabelTwo
        '
        Me.ExtraLabelTwo.AutoSize = True
        Me.ExtraLabelTwo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExtraLabelTwo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExtraLabelTwo.Location = New System.Drawing.Point(400, 132)
        Me.ExtraLabelTwo.Name = "Label8"
        Me.ExtraLabelTwo.Size = New System.Drawing.Size(63, 13)
        Me.ExtraLabelTwo.TabIndex = 2069
        Me.ExtraLabelTwo.Text = "更新可能"
        Me.ExtraLabelTwo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ExtraLabelThree
        '
        Me.ExtraLabelThree.AutoSize = True
        Me.ExtraLabelThree.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExtraLabelThree.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExtraLabelThree.Location = New System.Drawing.Point(400, 104)
        Me.ExtraLabelThree.Name = "Label7"
        Me.ExtraLabelThree.Size = New System.Drawing.Size(63, 13)
        Me.ExtraLabelThree.TabIndex = 2068
        Me.ExtraLabelThree.Text = "更新可能"
        Me.ExtraLabelThree.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ExtraLabelFour
        '
        Me.ExtraLabelFour.AutoSize = True
        Me.ExtraLabelFour.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExtraLabelFour.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExtraLabelFour.Location = New System.Drawing.Point(400, 76)
        Me.ExtraLabelFour.Name = "Label6"
        Me.ExtraLabelFour.Size = New System.Drawing.Size(63, 13)
        Me.ExtraLabelFour.TabIndex = 2067
        Me.ExtraLabelFour.Text = "参照のみ"
        Me.ExtraLabelFour.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ExtraLabelFive
        '
        Me.ExtraLabelFive.AutoSize = True
        Me.ExtraLabelFive.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExtraLabelFive.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExtraLabelFive.Location = New System.Drawing.Point(400, 48)
        Me.ExtraLabelFive.Name = "Label5"
        Me.ExtraLabelFive.Size = New System.Drawing.Size(63, 13)
        Me.ExtraLabelFive.TabIndex = 2066
        Me.ExtraLabelFive.Text = "参照のみ"
        Me.ExtraLabelFive.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ExtraLabelSix
        '
        Me.ExtraLabelSix.AutoSize = True
        Me.ExtraLabelSix.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExtraLabelSix.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExtraLabelSix.Location = New System.Drawing.Point(176, 132)
        Me.ExtraLabelSix.Name = "Label4"
        Me.ExtraLabelSix.Size = New System.Drawing.Size(63, 13)
        Me.ExtraLabelSix.TabIndex = 2065
        Me.ExtraLabelSix.Text = "参照のみ"
        Me.ExtraLabelSix.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ExtraLabelSeven
        '
        Me.ExtraLabelSeven.AutoSize = True
        Me.ExtraLabelSeven.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExtraLabelSeven.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExtraLabelSeven.Location = New System.Drawing.Point(176, 104)
        Me.ExtraLabelSeven.Name = "Label3"
        Me.ExtraLabelSeven.Size = New System.Drawing.Size(63, 13)
        Me.ExtraLabelSeven.TabIndex = 2064
        Me.ExtraLabelSeven.Text = "参照のみ"
        Me.ExtraLabelSeven.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ExtraLabelEight
        '
        Me.ExtraLabelEight.AutoSize = True
        Me.ExtraLabelEight.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExtraLabelEight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExtraLabelEight.Location = New System.Drawing.Point(176, 76)
        Me.ExtraLabelEight.Name = "Label2"
        Me.ExtraLabelEight.Size = New System.Drawing.Size(63, 13)
        Me.ExtraLabelEight.TabIndex = 2063
        Me.ExtraLabelEight.Text = "参照のみ"
        Me.ExtraLabelEight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ExtraLabelNine
        '
        Me.ExtraLabelNine.AutoSize = True
        Me.ExtraLabelNine.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExtraLabelNine.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExtraLabelNine.Location = New System.Drawing.Point(176, 48)
        Me.ExtraLabelNine.Name = "Label1"
        Me.ExtraLabelNine.Size = New System.Drawing.Size(63, 13)
        Me.ExtraLabelNine.TabIndex = 2062
        Me.ExtraLabelNine.Text = "参照のみ"
        Me.ExtraLabelNine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RunButton
        '
        Me.RunButton.Location = New System.Drawing.Point(256, 124)
        Me.RunButton.Name = "btnDB接続設定7"
        Me.RunButton.Size = New System.Drawing.Size(140, 24)
        Me.RunButton.TabIndex = 2061
        Me.RunButton.TabStop = False
        Me.RunButton.Text = "接続設定 DB番号 7"
        Me.RunButton.UseVisualStyleBackColor = True
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(256, 96)
        Me.ResetButton.Name = "btnDB接続設定6"
        Me.ResetButton.Size = New System.Drawing.Size(140, 24)
        Me.ResetButton.TabIndex = 2060
        Me.ResetButton.TabStop = False
        Me.ResetButton.Text = "接続設定 DB番号 6"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(256, 68)
        Me.ExportButton.Name = "btnDB接続設定5"
        Me.ExportButton.Size = New System.Drawing.Size(140, 24)
        Me.ExportButton.TabIndex = 2059
        Me.ExportButton.TabStop = False
        Me.ExportButton.Text = "接続設定 DB番号 5"
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'ImportButton
        '
        Me.ImportButton.Location = New System.Drawing.Point(256, 40)
        Me.ImportButton.Name = "btnDB接続設定4"
        Me.ImportButton.Size = New System.Drawing.Size(140, 24)
        Me.ImportButton.TabIndex = 2058
        Me.ImportButton.TabStop = False
        Me.ImportButton.Text = "接続設定 DB番号 4"
        Me.ImportButton.UseVisualStyleBackColor = True
        '
        'TestButton
        '
        Me.TestButton.Location = New System.Drawing.Point(32, 124)
        Me.TestButton.Name = "btnDB接続設定3"
        Me.TestButton.Size = New System.Drawing.Size(140, 24)
        Me.TestButton.TabIndex = 2057
        Me.TestButton.TabStop = False
        Me.TestButton.Text = "接続設定 DB番号 3"
        Me.TestButton.UseVisualStyleBackColor = True
        '
        'BtnConnectDb2
        '
        Me.BtnConnectDb2.Location = New System.Drawing.Point(32, 96)
        Me.BtnConnectDb2.Name = "btnDB接続設定2"
        Me.BtnConnectDb2.Size = New System.Drawing.Size(140, 24)
        Me.BtnConnectDb2.TabIndex = 2056
        Me.BtnConnectDb2.TabStop = False
        Me.BtnConnectDb2.Text = "接続設定 DB番号 2"
        Me.BtnConnectDb2.UseVisualStyleBackColor = True
        '
        'UndoButton
        '
        Me.UndoButton.Location = New System.Drawing.Point(32, 68)
        Me.UndoButton.Name = "btnDB接続設定1"
        Me.UndoButton.Size = New System.Drawing.Size(140, 24)
        Me.UndoButton.TabIndex = 2055
        Me.UndoButton.TabStop = False
        Me.UndoButton.Text = "接続設定 DB番号 1"
        Me.UndoButton.UseVisualStyleBackColor = True
        '
        'RedoButton
        '
        Me.RedoButton.Location = New System.Drawing.Point(32, 40)
        Me.RedoButton.Name = "btnDB接続設定0"
        Me.RedoButton.Size = New System.Drawing.Size(140, 24)
        Me.RedoButton.TabIndex = 2054
        Me.RedoButton.TabStop = False
        Me.RedoButton.Text = "接続設定 DB番号 0"
        Me.RedoButton.UseVisualStyleBackColor = True
        '
        'CacheTab
        '
        Me.CacheTab.Controls.Add(Me.OptionsGroupBox)
        Me.CacheTab.Controls.Add(Me.ProfileGroupBox)
        Me.CacheTab.Location = New System.Drawing.Point(4, 22)
        Me.CacheTab.Name = "TabPgDB設定2"
        Me.CacheTab.Size = New System.Drawing.Size(660, 326)
        Me.CacheTab.TabIndex = 6
        Me.CacheTab.Text = "その他  設定"
        Me.CacheTab.UseVisualStyleBackColor = True
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.Controls.Add(Me.ReloadButton)
        Me.OptionsGroupBox.Controls.Add(Me.ItemLabel1)
        Me.OptionsGroupBox.Controls.Add(Me.ItemTextBox1)
        Me.OptionsGroupBox.Controls.Add(Me.ItemLabel2)
        Me.OptionsGroupBox.Controls.Add(Me.ItemTextBox2)
        Me.OptionsGroupBox.Controls.Add(Me.ItemLabel3)
        Me.OptionsGroupBox.Controls.Add(Me.ItemTextBox3)
        Me.OptionsGroupBox.Controls.Add(Me.ItemLabel4)
        Me.OptionsGroupBox.Controls.Add(Me.ItemTextBox4)
        Me.OptionsGroupBox.Controls.Add(Me.ItemLabel5)
        Me.OptionsGroupBox.Controls.Add(Me.ItemTextBox5)
        Me.OptionsGroupBox.Controls.Add(Me.ItemLabel6)
        Me.OptionsGroupBox.Controls.Add(Me.ItemTextBox6)
        Me.OptionsGroupBox.Controls.Add(Me.ItemLabel7)
        Me.OptionsGroupBox.Controls.Add(Me.ItemTextBox7)
        Me.OptionsGroupBox.Controls.Add(Me.ItemLabel8)
        Me.OptionsGroupBox.Controls.Add(Me.ItemTextBox8)
        Me.OptionsGroupBox.Controls.Add(Me.ItemLabel9)
        Me.OptionsGroupBox.Controls.Add(Me.ItemTextBox9)
        Me.OptionsGroupBox.Controls.Add(Me.ItemLabel10)
        Me.OptionsGroupBox.Controls.Add(Me.ItemTextBox10)
        Me.OptionsGroupBox.ForeColor = System.Drawing.Color.Blue
        Me.OptionsGroupBox.Location = New System.Drawing.Point(8, 92)
        Me.OptionsGroupBox.Name = "GrB環境定数"
        Me.OptionsGroupBox.Size = New System.Drawing.Size(644, 132)
        Me.OptionsGroupBox.TabIndex = 40
        Me.OptionsGroupBox.TabStop = False
        Me.OptionsGroupBox.Text = "環境定数       $(Env0) ～ $(Env9)  "
        '
        'ReloadButton
        '
        Me.ReloadButton.ForeColor = System.Drawing.Color.Purple
        Me.ReloadButton.Location = New System.Drawing.Point(472, 92)
        Me.ReloadButton.Name = "btnPvtVal保存"
        Me.ReloadButton.Size = New System.Drawing.Size(76, 24)
        Me.ReloadButton.TabIndex = 2056
        Me.ReloadButton.TabStop = False
        Me.ReloadButton.Text = "登録"
        Me.ReloadButton.UseVisualStyleBackColor = True
        '
        'ItemLabel1
        '
        Me.ItemLabel1.AutoSize = True
        Me.ItemLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel1.ForeColor = System.Drawing.Color.Purple
        Me.ItemLabel1.Location = New System.Drawing.Point(248, 100)
        Me.ItemLabel1.Name = "Label30"
        Me.ItemLabel1.Size = New System.Drawing.Size(42, 13)
        Me.ItemLabel1.TabIndex = 59
        Me.ItemLabel1.Text = "定数9"
        Me.ItemLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ItemTextBox1
        '
        Me.ItemTextBox1.AllowDrop = True
        Me.ItemTextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemTextBox1.Location = New System.Drawing.Point(292, 96)
        Me.ItemTextBox1.Name = "txtPvtVal9"
        Me.ItemTextBox1.Size = New System.Drawing.Size(160, 20)
        Me.ItemTextBox1.TabIndex = 58
        '
        'ItemLabel2
        '
        Me.ItemLabel2.AutoSize = True
        Me.ItemLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel2.ForeColor = System.Drawing.Color.Purple
        Me.ItemLabel2.Location = New System.Drawing.Point(248, 80)
        Me.ItemLabel2.Name = "Label29"
        Me.ItemLabel2.Size = New System.Drawing.Size(42, 13)
        Me.ItemLabel2.TabIndex = 57
        Me.ItemLabel2.Text = "定数8"
        Me.ItemLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ItemTextBox2
        '
        Me.ItemTextBox2.AllowDrop = True
        Me.ItemTextBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemTextBox2.Location = New System.Drawing.Point(292, 76)
        Me.ItemTextBox2.Name = "txtPvtVal8"
        Me.ItemTextBox2.Size = New System.Drawing.Size(160, 20)
        Me.ItemTextBox2.TabIndex = 56
        '
        'ItemLabel3
        '
        Me.ItemLabel3.AutoSize = True
        Me.ItemLabel3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel3.ForeColor = System.Drawing.Color.Purple
        Me.ItemLabel3.Location = New System.Drawing.Point(248, 60)
        Me.ItemLabel3.Name = "Label27"
        Me.ItemLabel3.Size = New System.Drawing.Size(42, 13)
        Me.ItemLabel3.TabIndex = 55
        Me.ItemLabel3.Text = "定数7"
        Me.ItemLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ItemTextBox3
        '
        Me.ItemTextBox3.AllowDrop = True
        Me.ItemTextBox3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemTextBox3.Location = New System.Drawing.Point(292, 56)
        Me.ItemTextBox3.Name = "txtPvtVal7"
        Me.ItemTextBox3.Size = New System.Drawing.Size(160, 20)
        Me.ItemTextBox3.TabIndex = 54
        '
        'ItemLabel4
        '
        Me.ItemLabel4.AutoSize = True
        Me.ItemLabel4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel4.ForeColor = System.Drawing.Color.Purple
        Me.ItemLabel4.Location = New System.Drawing.Point(248, 40)
        Me.ItemLabel4.Name = "Label25"
        Me.ItemLabel4.Size = New System.Drawing.Size(42, 13)
        Me.ItemLabel4.TabIndex = 53
        Me.ItemLabel4.Text = "定数6"
        Me.ItemLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ItemTextBox4
        '
        Me.ItemTextBox4.AllowDrop = True
        Me.ItemTextBox4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemTextBox4.Location = New System.Drawing.Point(292, 36)
        Me.ItemTextBox4.Name = "txtPvtVal6"
        Me.ItemTextBox4.Size = New System.Drawing.Size(160, 20)
        Me.ItemTextBox4.TabIndex = 52
        '
        'ItemLabel5
        '
        Me.ItemLabel5.AutoSize = True
        Me.ItemLabel5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel5.ForeColor = System.Drawing.Color.Purple
        Me.ItemLabel5.Location = New System.Drawing.Point(248, 20)
        Me.ItemLabel5.Name = "Label23"
        Me.ItemLabel5.Size = New System.Drawing.Size(42, 13)
        Me.ItemLabel5.TabIndex = 51
        Me.ItemLabel5.Text = "定数5"
        Me.ItemLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ItemTextBox5
        '
        Me.ItemTextBox5.AllowDrop = True
        Me.ItemTextBox5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemTextBox5.Location = New System.Drawing.Point(292, 16)
        Me.ItemTextBox5.Name = "txtPvtVal5"
        Me.ItemTextBox5.Size = New System.Drawing.Size(160, 20)
        Me.ItemTextBox5.TabIndex = 50
        '
        'ItemLabel6
        '
        Me.ItemLabel6.AutoSize = True
        Me.ItemLabel6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel6.ForeColor = System.Drawing.Color.Purple
        Me.ItemLabel6.Location = New System.Drawing.Point(20, 100)
        Me.ItemLabel6.Name = "Label14"
        Me.ItemLabel6.Size = New System.Drawing.Size(42, 13)
        Me.ItemLabel6.TabIndex = 49
        Me.ItemLabel6.Text = "定数4"
        Me.ItemLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ItemTextBox6
        '
        Me.ItemTextBox6.AllowDrop = True
        Me.ItemTextBox6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemTextBox6.Location = New System.Drawing.Point(64, 96)
        Me.ItemTextBox6.Name = "txtPvtVal4"
        Me.ItemTextBox6.Size = New System.Drawing.Size(160, 20)
        Me.ItemTextBox6.TabIndex = 48
        '
        'ItemLabel7
        '
        Me.ItemLabel7.AutoSize = True
        Me.ItemLabel7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel7.ForeColor = System.Drawing.Color.Purple
        Me.ItemLabel7.Location = New System.Drawing.Point(20, 80)
        Me.ItemLabel7.Name = "Label12"
        Me.ItemLabel7.Size = New System.Drawing.Size(42, 13)
        Me.ItemLabel7.TabIndex = 47
        Me.ItemLabel7.Text = "定数3"
        Me.ItemLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ItemTextBox7
        '
        Me.ItemTextBox7.AllowDrop = True
        Me.ItemTextBox7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemTextBox7.Location = New System.Drawing.Point(64, 76)
        Me.ItemTextBox7.Name = "txtPvtVal3"
        Me.ItemTextBox7.Size = New System.Drawing.Size(160, 20)
        Me.ItemTextBox7.TabIndex = 46
        '
        'ItemLabel8
        '
        Me.ItemLabel8.AutoSize = True
        Me.ItemLabel8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel8.ForeColor = System.Drawing.Color.Purple
        Me.ItemLabel8.Location = New System.Drawing.Point(20, 60)
        Me.ItemLabel8.Name = "Label11"
        Me.ItemLabel8.Size = New System.Drawing.Size(42, 13)
        Me.ItemLabel8.TabIndex = 45
        Me.ItemLabel8.Text = "定数2"
        Me.ItemLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ItemTextBox8
        '
        Me.ItemTextBox8.AllowDrop = True
        Me.ItemTextBox8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemTextBox8.Location = New System.Drawing.Point(64, 56)
        Me.ItemTextBox8.Name = "txtPvtVal2"
        Me.ItemTextBox8.Size = New System.Drawing.Size(160, 20)
        Me.ItemTextBox8.TabIndex = 44
        '
        'ItemLabel9
        '
        Me.ItemLabel9.AutoSize = True
        Me.ItemLabel9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel9.ForeColor = System.Drawing.Color.Purple
        Me.ItemLabel9.Location = New System.Drawing.Point(20, 40)
        Me.ItemLabel9.Name = "Label9"
        Me.ItemLabel9.Size = New System.Drawing.Size(42, 13)
        Me.ItemLabel9.TabIndex = 43
        Me.ItemLabel9.Text = "定数1"
        Me.ItemLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ItemTextBox9
        '
        Me.ItemTextBox9.AllowDrop = True
        Me.ItemTextBox9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemTextBox9.Location = New System.Drawing.Point(64, 36)
        Me.ItemTextBox9.Name = "txtPvtVal1"
        Me.ItemTextBox9.Size = New System.Drawing.Size(160, 20)
        Me.ItemTextBox9.TabIndex = 42
        '
        'ItemLabel10
        '
        Me.ItemLabel10.AutoSize = True
        Me.ItemLabel10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel10.ForeColor = System.Drawing.Color.Purple
        Me.ItemLabel10.Location = New System.Drawing.Point(20, 20)
        Me.ItemLabel10.Name = "Label10"
        Me.ItemLabel10.Size = New System.Drawing.Size(42, 13)
        Me.ItemLabel10.TabIndex = 41
        Me.ItemLabel10.Text = "定数0"
        Me.ItemLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ItemTextBox10
        '
        Me.ItemTextBox10.AllowDrop = True
        Me.ItemTextBox10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemTextBox10.Location = New System.Drawing.Point(64, 16)
        Me.ItemTextBox10.Name = "txtPvtVal0"
        Me.ItemTextBox10.Size = New System.Drawing.Size(160, 20)
        Me.ItemTextBox10.TabIndex = 40
        '
        'ProfileGroupBox
        '
        Me.ProfileGroupBox.Controls.Add(Me.ValueLabel11)
        Me.ProfileGroupBox.Controls.Add(Me.SixthActionButton)
        Me.ProfileGroupBox.Controls.Add(Me.FifthActionButton)
        Me.ProfileGroupBox.Controls.Add(Me.ThirdActionButton)
        Me.ProfileGroupBox.Controls.Add(Me.SecondActionButton)
        Me.ProfileGroupBox.Controls.Add(Me.FirstActionButton)
        Me.ProfileGroupBox.Controls.Add(Me.ProfileDefaultCheckBox)
        Me.ProfileGroupBox.Controls.Add(Me.OptionCheckBox1)
        Me.ProfileGroupBox.Controls.Add(Me.OptionCheckBox2)
        Me.ProfileGroupBox.Controls.Add(Me.OptionCheckBox3)
        Me.ProfileGroupBox.Controls.Add(Me.OptionCheckBox4)
        Me.ProfileGroupBox.Controls.Add(Me.OptionCheckBox5)
        Me.ProfileGroupBox.Controls.Add(Me.OptionCheckBox6)
        Me.ProfileGroupBox.Controls.Add(Me.OptionCheckBox7)
        Me.ProfileGroupBox.ForeColor = System.Drawing.Color.Blue
        Me.ProfileGroupBox.Location = New System.Drawing.Point(8, 4)
        Me.ProfileGroupBox.Name = "GrB休日パタン"
        Me.ProfileGroupBox.Size = New System.Drawing.Size(644, 84)
        Me.ProfileGroupBox.TabIndex = 0
        Me.ProfileGroupBox.TabStop = False
        Me.ProfileGroupBox.Text = "  週の休日パタン登録  "
        '
        'ValueLabel11
        '
        Me.ValueLabel11.AutoSize = True
        Me.ValueLabel11.Location = New System.Drawing.Point(612, 12)
        Me.ValueLabel11.Name = "LblHelpcalendar"
        Me.ValueLabel11.Size = New System.Drawing.Size(28, 12)
        Me.ValueLabel11.TabIndex = 2060
        Me.ValueLabel11.Text = "Help"
        '
        'SixthActionButton
        '
        Me.SixthActionButton.ForeColor = System.Drawing.Color.Purple
        Me.SixthActionButton.Location = New System.Drawing.Point(548, 52)
        Me.SixthActionButton.Name = "Btn移動"
        Me.SixthActionButton.Size = New System.Drawing.Size(84, 24)
        Me.SixthActionButton.TabIndex = 2059
        Me.SixthActionButton.TabStop = False
        Me.SixthActionButton.Text = "移動"
        Me.SixthActionButton.UseVisualStyleBackColor = True
        '
        'FifthActionButton
        '
        Me.FifthActionButton.ForeColor = System.Drawing.Color.Purple
        Me.FifthActionButton.Location = New System.Drawing.Point(444, 52)
        Me.FifthActionButton.Name = "Btn祝祭日フォルダ開く"
        Me.FifthActionButton.Size = New System.Drawing.Size(104, 24)
        Me.FifthActionButton.TabIndex = 2058
        Me.FifthActionButton.TabStop = False
        Me.FifthActionButton.Text = "祝祭日フォルダ開く"
        Me.FifthActionButton.UseVisualStyleBackColor = True
        '
        'ThirdActionButton
        '
        Me.ThirdActionButton.ForeColor = System.Drawing.Color.Purple
        Me.ThirdActionButton.Location = New System.Drawing.Point(548, 28)
        Me.ThirdActionButton.Name = "btn和暦編集"
        Me.ThirdActionButton.Size = New System.Drawing.Size(84, 24)
        Me.ThirdActionButton.TabIndex = 2057
        Me.ThirdActionButton.TabStop = False
        Me.ThirdActionButton.Text = "和暦編集"
        Me.ThirdActionButton.UseVisualStyleBackColor = True
        '
        'SecondActionButton
        '
        Me.SecondActionButton.ForeColor = System.Drawing.Color.Purple
        Me.SecondActionButton.Location = New System.Drawing.Point(444, 28)
        Me.SecondActionButton.Name = "btn祝祭日編集"
        Me.SecondActionButton.Size = New System.Drawing.Size(104, 24)
        Me.SecondActionButton.TabIndex = 2056
        Me.SecondActionButton.TabStop = False
        Me.SecondActionButton.Text = "祝祭日編集"
        Me.SecondActionButton.UseVisualStyleBackColor = True
        '
        'FirstActionButton
        '
        Me.FirstActionButton.ForeColor = System.Drawing.Color.Purple
        Me.FirstActionButton.Location = New System.Drawing.Point(392, 28)
        Me.FirstActionButton.Name = "btnWeek休日パタン設定"
        Me.FirstActionButton.Size = New System.Drawing.Size(52, 48)
        Me.FirstActionButton.TabIndex = 2055
        Me.FirstActionButton.TabStop = False
        Me.FirstActionButton.Text = "登録"
        Me.FirstActionButton.UseVisualStyleBackColor = True
        '
        'ProfileDefaultCheckBox
        '
        Me.ProfileDefaultCheckBox.AutoSize = True
        Me.ProfileDefaultCheckBox.ForeColor = System.Drawing.Color.Purple
        Me.ProfileDefaultCheckBox.Location = New System.Drawing.Point(328, 44)
        Me.ProfileDefaultCheckBox.Name = "ChkWeek祝"
        Me.ProfileDefaultCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ProfileDefaultCheckBox.TabIndex = 7
        Me.ProfileDefaultCheckBox.Text = "祝祭日"
        Me.ProfileDefaultCheckBox.UseVisualStyleBackColor = True
        '
        'OptionCheckBox1
        '
        Me.OptionCheckBox1.AutoSize = True
        Me.OptionCheckBox1.ForeColor = System.Drawing.Color.Purple
        Me.OptionCheckBox1.Location = New System.Drawing.Point(284, 44)
        Me.OptionCheckBox1.Name = "ChkWeek土"
        Me.OptionCheckBox1.Size = New System.Drawing.Size(36, 16)
        Me.OptionCheckBox1.TabIndex = 6
        Me.OptionCheckBox1.Text = "土"
        Me.OptionCheckBox1.UseVisualStyleBackColor = True
        '
        'OptionCheckBox2
        '
        Me.OptionCheckBox2.AutoSize = True
        Me.OptionCheckBox2.ForeColor = System.Drawing.Color.Purple
        Me.OptionCheckBox2.Location = New System.Drawing.Point(236, 44)
        Me.OptionCheckBox2.Name = "ChkWeek金"
        Me.OptionCheckBox2.Size = New System.Drawing.Size(36, 16)
        Me.OptionCheckBox2.TabIndex = 5
        Me.OptionCheckBox2.Text = "金"
        Me.OptionCheckBox2.UseVisualStyleBackColor = True
        '
        'OptionCheckBox3
        '
        Me.OptionCheckBox3.AutoSize = True
        Me.OptionCheckBox3.ForeColor = System.Drawing.Color.Purple
        Me.OptionCheckBox3.Location = New System.Drawing.Point(192, 44)
        Me.OptionCheckBox3.Name = "ChkWeek木"
        Me.OptionCheckBox3.Size = New System.Drawing.Size(36, 16)
        Me.OptionCheckBox3.TabIndex = 4
        Me.OptionCheckBox3.Text = "木"
        Me.OptionCheckBox3.UseVisualStyleBackColor = True
        '
        'OptionCheckBox4
        '
        Me.OptionCheckBox4.AutoSize = True
        Me.OptionCheckBox4.ForeColor = System.Drawing.Color.Purple
        Me.OptionCheckBox4.Location = New System.Drawing.Point(148, 44)
        Me.OptionCheckBox4.Name = "ChkWeek水"
        Me.OptionCheckBox4.Size = New System.Drawing.Size(36, 16)
        Me.OptionCheckBox4.TabIndex = 3
        Me.OptionCheckBox4.Text = "水"
        Me.OptionCheckBox4.UseVisualStyleBackColor = True
        '
        'OptionCheckBox5
        '
        Me.OptionCheckBox5.AutoSize = True
        Me.OptionCheckBox5.ForeColor = System.Drawing.Color.Purple
        Me.OptionCheckBox5.Location = New System.Drawing.Point(104, 44)
        Me.OptionCheckBox5.Name = "ChkWeek火"
        Me.OptionCheckBox5.Size = New System.Drawing.Size(36, 16)
        Me.OptionCheckBox5.TabIndex = 2
        Me.OptionCheckBox5.Text = "火"
        Me.OptionCheckBox5.UseVisualStyleBackColor = True
        '
        'OptionCheckBox6
        '
        Me.OptionCheckBox6.AutoSize = True
        Me.OptionCheckBox6.ForeColor = System.Drawing.Color.Purple
        Me.OptionCheckBox6.Location = New System.Drawing.Point(60, 44)
        Me.OptionCheckBox6.Name = "ChkWeek月"
        Me.OptionCheckBox6.Size = New System.Drawing.Size(36, 16)
        Me.OptionCheckBox6.TabIndex = 1
        Me.OptionCheckBox6.Text = "月"
        Me.OptionCheckBox6.UseVisualStyleBackColor = True
        '
        'OptionCheckBox7
        '
        Me.OptionCheckBox7.AutoSize = True
        Me.OptionCheckBox7.ForeColor = System.Drawing.Color.Purple
        Me.OptionCheckBox7.Location = New System.Drawing.Point(20, 44)
        Me.OptionCheckBox7.Name = "ChkWeek日"
        Me.OptionCheckBox7.Size = New System.Drawing.Size(36, 16)
        Me.OptionCheckBox7.TabIndex = 0
        Me.OptionCheckBox7.Text = "日"
        Me.OptionCheckBox7.UseVisualStyleBackColor = True
        '
        'AdvancedTab
        '
        Me.AdvancedTab.Controls.Add(Me.ThemeLabel)
        Me.AdvancedTab.Controls.Add(Me.FontLabel)
        Me.AdvancedTab.Controls.Add(Me.ColorLabel)
        Me.AdvancedTab.Controls.Add(Me.SizeHintLabel)
        Me.AdvancedTab.Controls.Add(Me.SizeLabel)
        Me.AdvancedTab.Controls.Add(Me.TypeLabel)
        Me.AdvancedTab.Controls.Add(Me.OwnerLabel)
        Me.AdvancedTab.Controls.Add(Me.DateLabel)
        Me.AdvancedTab.Controls.Add(Me.ModifiedLabel)
        Me.AdvancedTab.Controls.Add(Me.VersionLabel)
        Me.AdvancedTab.Controls.Add(Me.AuthorLabel)
        Me.AdvancedTab.Controls.Add(Me.LicenseLabel)
        Me.AdvancedTab.Controls.Add(Me.HostLabel)
        Me.AdvancedTab.Controls.Add(Me.PortLabel)
        Me.AdvancedTab.Controls.Add(Me.UserLabel)
        Me.AdvancedTab.Controls.Add(Me.PasswordLabel)
        Me.AdvancedTab.Controls.Add(Me.TimeoutLabel)
        Me.AdvancedTab.Controls.Add(Me.RetriesLabel)
        Me.AdvancedTab.Controls.Add(Me.NameLabel)
        Me.AdvancedTab.Controls.Add(Me.PathLabel)
        Me.AdvancedTab.Location = New System.Drawing.Point(4, 22)
        Me.AdvancedTab.Name = "TabPg環境参照1"
        Me.AdvancedTab.Size = New System.Drawing.Size(660, 326)
        Me.AdvancedTab.TabIndex = 3
        Me.AdvancedTab.Text = "環境参照(1)"
        Me.AdvancedTab.UseVisualStyleBackColor = True
        '
        'ThemeLabel
        '
        Me.ThemeLabel.BackColor = System.Drawing.Color.Transparent
        Me.ThemeLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ThemeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ThemeLabel.ForeColor = System.Drawing.Color.Black
        Me.ThemeLabel.Location = New System.Drawing.Point(96, 296)
        Me.ThemeLabel.Name = "lbl接続文字列9"
        Me.ThemeLabel.Size = New System.Drawing.Size(556, 28)
        Me.ThemeLabel.TabIndex = 2082
        Me.ThemeLabel.Text = "接続文字列0２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３" & _
            "４５６７８９０"
        Me.ThemeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FontLabel
        '
        Me.FontLabel.AutoSize = True
        Me.FontLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FontLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FontLabel.Location = New System.Drawing.Point(12, 304)
        Me.FontLabel.Name = "LblCnStrTitle9"
        Me.FontLabel.Size = New System.Drawing.Size(35, 13)
        Me.FontLabel.TabIndex = 2081
        Me.FontLabel.Text = "Work"
        Me.FontLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ColorLabel
        '
        Me.ColorLabel.BackColor = System.Drawing.Color.Transparent
        Me.ColorLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ColorLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ColorLabel.ForeColor = System.Drawing.Color.Black
        Me.ColorLabel.Location = New System.Drawing.Point(96, 264)
        Me.ColorLabel.Name = "lbl接続文字列8"
        Me.ColorLabel.Size = New System.Drawing.Size(556, 28)
        Me.ColorLabel.TabIndex = 2080
        Me.ColorLabel.Text = "接続文字列0２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３" & _
            "４５６７８９０"
        Me.ColorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SizeHintLabel
        '
        Me.SizeHintLabel.AutoSize = True
        Me.SizeHintLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SizeHintLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SizeHintLabel.Location = New System.Drawing.Point(12, 272)
        Me.SizeHintLabel.Name = "LblCnStrTitle8"
        Me.SizeHintLabel.Size = New System.Drawing.Size(49, 13)
        Me.SizeHintLabel.TabIndex = 2079
        Me.SizeHintLabel.Text = "Master"
        Me.SizeHintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SizeLabel
        '
        Me.SizeLabel.BackColor = System.Drawing.Color.Transparent
        Me.SizeLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SizeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SizeLabel.ForeColor = System.Drawing.Color.Black
        Me.SizeLabel.Location = New System.Drawing.Point(96, 232)
        Me.SizeLabel.Name = "lbl接続文字列7"
        Me.SizeLabel.Size = New System.Drawing.Size(556, 28)
        Me.SizeLabel.TabIndex = 2078
        Me.SizeLabel.Text = "接続文字列0２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３" & _
            "４５６７８９０"
        Me.SizeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TypeLabel
        '
        Me.TypeLabel.AutoSize = True
        Me.TypeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TypeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TypeLabel.Location = New System.Drawing.Point(12, 240)
        Me.TypeLabel.Name = "LblCnStrTitle7"
        Me.TypeLabel.Size = New System.Drawing.Size(84, 13)
        Me.TypeLabel.TabIndex = 2077
        Me.TypeLabel.Text = "接続文字列7"
        Me.TypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OwnerLabel
        '
        Me.OwnerLabel.BackColor = System.Drawing.Color.Transparent
        Me.OwnerLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OwnerLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OwnerLabel.ForeColor = System.Drawing.Color.Black
        Me.OwnerLabel.Location = New System.Drawing.Point(96, 200)
        Me.OwnerLabel.Name = "lbl接続文字列6"
        Me.OwnerLabel.Size = New System.Drawing.Size(556, 28)
        Me.OwnerLabel.TabIndex = 2076
        Me.OwnerLabel.Text = "接続文字列0２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３" & _
            "４５６７８９０"
        Me.OwnerLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = True
        Me.DateLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DateLabel.Location = New System.Drawing.Point(12, 208)
        Me.DateLabel.Name = "LblCnStrTitle6"
        Me.DateLabel.Size = New System.Drawing.Size(84, 13)
        Me.DateLabel.TabIndex = 2075
        Me.DateLabel.Text = "接続文字列6"
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ModifiedLabel
        '
        Me.ModifiedLabel.BackColor = System.Drawing.Color.Transparent
        Me.ModifiedLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ModifiedLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ModifiedLabel.ForeColor = System.Drawing.Color.Black
        Me.ModifiedLabel.Location = New System.Drawing.Point(96, 168)
        Me.ModifiedLabel.Name = "lbl接続文字列5"
        Me.ModifiedLabel.Size = New System.Drawing.Size(556, 28)
        Me.ModifiedLabel.TabIndex = 2074
        Me.ModifiedLabel.Text = "接続文字列0２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３" & _
            "４５６７８９０"
        Me.ModifiedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.VersionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.VersionLabel.Location = New System.Drawing.Point(12, 176)
        Me.VersionLabel.Name = "LblCnStrTitle5"
        Me.VersionLabel.Size = New System.Drawing.Size(84, 13)
        Me.VersionLabel.TabIndex = 2073
        Me.VersionLabel.Text = "接続文字列5"
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AuthorLabel
        '
        Me.AuthorLabel.BackColor = System.Drawing.Color.Transparent
        Me.AuthorLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AuthorLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AuthorLabel.ForeColor = System.Drawing.Color.Black
        Me.AuthorLabel.Location = New System.Drawing.Point(96, 132)
        Me.AuthorLabel.Name = "lbl接続文字列4"
        Me.AuthorLabel.Size = New System.Drawing.Size(556, 28)
        Me.AuthorLabel.TabIndex = 2072
        Me.AuthorLabel.Text = "接続文字列0２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３" & _
            "４５６７８９０"
        Me.AuthorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LicenseLabel
        '
        Me.LicenseLabel.AutoSize = True
        Me.LicenseLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LicenseLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LicenseLabel.Location = New System.Drawing.Point(12, 140)
        Me.LicenseLabel.Name = "LblCnStrTitle4"
        Me.LicenseLabel.Size = New System.Drawing.Size(84, 13)
        Me.LicenseLabel.TabIndex = 2071
        Me.LicenseLabel.Text = "接続文字列4"
        Me.LicenseLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HostLabel
        '
        Me.HostLabel.BackColor = System.Drawing.Color.Transparent
        Me.HostLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HostLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HostLabel.ForeColor = System.Drawing.Color.Black
        Me.HostLabel.Location = New System.Drawing.Point(96, 100)
        Me.HostLabel.Name = "lbl接続文字列3"
        Me.HostLabel.Size = New System.Drawing.Size(556, 28)
        Me.HostLabel.TabIndex = 2070
        Me.HostLabel.Text = "接続文字列0２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３" & _
            "４５６７８９０"
        Me.HostLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PortLabel
        '
        Me.PortLabel.AutoSize = True
        Me.PortLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PortLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PortLabel.Location = New System.Drawing.Point(12, 108)
        Me.PortLabel.Name = "LblCnStrTitle3"
        Me.PortLabel.Size = New System.Drawing.Size(84, 13)
        Me.PortLabel.TabIndex = 2069
        Me.PortLabel.Text = "接続文字列3"
        Me.PortLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UserLabel
        '
        Me.UserLabel.BackColor = System.Drawing.Color.Transparent
        Me.UserLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UserLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UserLabel.ForeColor = System.Drawing.Color.Black
        Me.UserLabel.Location = New System.Drawing.Point(96, 68)
        Me.UserLabel.Name = "lbl接続文字列2"
        Me.UserLabel.Size = New System.Drawing.Size(556, 28)
        Me.UserLabel.TabIndex = 2068
        Me.UserLabel.Text = "接続文字列0２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３" & _
            "４５６７８９０"
        Me.UserLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PasswordLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PasswordLabel.Location = New System.Drawing.Point(12, 76)
        Me.PasswordLabel.Name = "LblCnStrTitle2"
        Me.PasswordLabel.Size = New System.Drawing.Size(84, 13)
        Me.PasswordLabel.TabIndex = 2067
        Me.PasswordLabel.Text = "接続文字列2"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TimeoutLabel
        '
        Me.TimeoutLabel.BackColor = System.Drawing.Color.Transparent
        Me.TimeoutLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TimeoutLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TimeoutLabel.ForeColor = System.Drawing.Color.Black
        Me.TimeoutLabel.Location = New System.Drawing.Point(96, 36)
        Me.TimeoutLabel.Name = "lbl接続文字列1"
        Me.TimeoutLabel.Size = New System.Drawing.Size(556, 28)
        Me.TimeoutLabel.TabIndex = 2066
        Me.TimeoutLabel.Text = "接続文字列0２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３" & _
            "４５６７８９０"
        Me.TimeoutLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RetriesLabel
        '
        Me.RetriesLabel.AutoSize = True
        Me.RetriesLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RetriesLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RetriesLabel.Location = New System.Drawing.Point(12, 44)
        Me.RetriesLabel.Name = "LblCnStrTitle1"
        Me.RetriesLabel.Size = New System.Drawing.Size(84, 13)
        Me.RetriesLabel.TabIndex = 2065
        Me.RetriesLabel.Text = "接続文字列1"
        Me.RetriesLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NameLabel
        '
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NameLabel.ForeColor = System.Drawing.Color.Black
        Me.NameLabel.Location = New System.Drawing.Point(96, 4)
        Me.NameLabel.Name = "lbl接続文字列0"
        Me.NameLabel.Size = New System.Drawing.Size(556, 28)
        Me.NameLabel.TabIndex = 2064
        Me.NameLabel.Text = "接続文字列0２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３" & _
            "４５６７８９０"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PathLabel
        '
        Me.PathLabel.AutoSize = True
        Me.PathLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PathLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PathLabel.Location = New System.Drawing.Point(12, 12)
        Me.PathLabel.Name = "LblCnStrTitle0"
        Me.PathLabel.Size = New System.Drawing.Size(84, 13)
        Me.PathLabel.TabIndex = 2063
        Me.PathLabel.Text = "接続文字列0"
        Me.PathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PluginsTab
        '
        Me.PluginsTab.Controls.Add(Me.ValueTextBox9)
        Me.PluginsTab.Controls.Add(Me.ValueLabel9)
        Me.PluginsTab.Controls.Add(Me.ValueTextBox8)
        Me.PluginsTab.Controls.Add(Me.ValueLabel7)
        Me.PluginsTab.Controls.Add(Me.ValueTextBox6)
        Me.PluginsTab.Controls.Add(Me.ValueLabel8)
        Me.PluginsTab.Controls.Add(Me.ValueTextBox7)
        Me.PluginsTab.Controls.Add(Me.ValueLabel4)
        Me.PluginsTab.Controls.Add(Me.ValueTextBox5)
        Me.PluginsTab.Controls.Add(Me.ValueLabel3)
        Me.PluginsTab.Controls.Add(Me.ValueTextBox4)
        Me.PluginsTab.Controls.Add(Me.ItemLabel12)
        Me.PluginsTab.Controls.Add(Me.ItemTextBox12)
        Me.PluginsTab.Controls.Add(Me.ItemLabel11)
        Me.PluginsTab.Controls.Add(Me.ItemTextBox11)
        Me.PluginsTab.Controls.Add(Me.ProxyPasswordLabel)
        Me.PluginsTab.Controls.Add(Me.ProxyPasswordTextBox)
        Me.PluginsTab.Controls.Add(Me.ProxyUserLabel)
        Me.PluginsTab.Controls.Add(Me.ProxyUserTextBox)
        Me.PluginsTab.Controls.Add(Me.ProxyHostLabel)
        Me.PluginsTab.Controls.Add(Me.ProxyHostTextBox)
        Me.PluginsTab.Controls.Add(Me.ProxyPortLabel)
        Me.PluginsTab.Controls.Add(Me.ProxyPortTextBox)
        Me.PluginsTab.Controls.Add(Me.PluginNameLabel)
        Me.PluginsTab.Controls.Add(Me.PluginVersionLabel)
        Me.PluginsTab.Controls.Add(Me.PluginAuthorLabel)
        Me.PluginsTab.Controls.Add(Me.PluginNameTextBox)
        Me.PluginsTab.Controls.Add(Me.PluginVersionTextBox)
        Me.PluginsTab.Controls.Add(Me.PluginAuthorTextBox)
        Me.PluginsTab.Controls.Add(Me.PluginDescriptionLabel)
        Me.PluginsTab.Controls.Add(Me.PluginDescriptionTextBox)
        Me.PluginsTab.Location = New System.Drawing.Point(4, 22)
        Me.PluginsTab.Name = "TabPg環境参照2"
        Me.PluginsTab.Size = New System.Drawing.Size(660, 326)
        Me.PluginsTab.TabIndex = 4
        Me.PluginsTab.Text = "環境参照(2)"
        Me.PluginsTab.UseVisualStyleBackColor = True
        '
        'ValueTextBox9
        '
        Me.ValueTextBox9.AllowDrop = True
        Me.ValueTextBox9.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ValueTextBox9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueTextBox9.Location = New System.Drawing.Point(440, 280)
        Me.ValueTextBox9.Name = "TxtAuthLevel"
        Me.ValueTextBox9.Size = New System.Drawing.Size(208, 20)
        Me.ValueTextBox9.TabIndex = 68
        '
        'ValueLabel9
        '
        Me.ValueLabel9.AutoSize = True
        Me.ValueLabel9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueLabel9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ValueLabel9.Location = New System.Drawing.Point(8, 168)
        Me.ValueLabel9.Name = "Label50"
        Me.ValueLabel9.Size = New System.Drawing.Size(70, 13)
        Me.ValueLabel9.TabIndex = 67
        Me.ValueLabel9.Text = "共有WorKF"
        Me.ValueLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ValueTextBox8
        '
        Me.ValueTextBox8.AllowDrop = True
        Me.ValueTextBox8.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ValueTextBox8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueTextBox8.Location = New System.Drawing.Point(100, 164)
        Me.ValueTextBox8.Name = "txtsComWorKFolder"
        Me.ValueTextBox8.Size = New System.Drawing.Size(548, 20)
        Me.ValueTextBox8.TabIndex = 66
        '
        'ValueLabel7
        '
        Me.ValueLabel7.AutoSize = True
        Me.ValueLabel7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueLabel7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ValueLabel7.Location = New System.Drawing.Point(8, 240)
        Me.ValueLabel7.Name = "Label49"
        Me.ValueLabel7.Size = New System.Drawing.Size(70, 13)
        Me.ValueLabel7.TabIndex = 65
        Me.ValueLabel7.Text = "アプリIni"
        Me.ValueLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ValueTextBox6
        '
        Me.ValueTextBox6.AllowDrop = True
        Me.ValueTextBox6.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ValueTextBox6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueTextBox6.Location = New System.Drawing.Point(100, 236)
        Me.ValueTextBox6.Name = "txtIniFileFullPathName_App"
        Me.ValueTextBox6.Size = New System.Drawing.Size(548, 20)
        Me.ValueTextBox6.TabIndex = 64
        '
        'ValueLabel8
        '
        Me.ValueLabel8.AutoSize = True
        Me.ValueLabel8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueLabel8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ValueLabel8.Location = New System.Drawing.Point(8, 216)
        Me.ValueLabel8.Name = "Label35"
        Me.ValueLabel8.Size = New System.Drawing.Size(56, 13)
        Me.ValueLabel8.TabIndex = 63
        Me.ValueLabel8.Text = "共有Ini"
        Me.ValueLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ValueTextBox7
        '
        Me.ValueTextBox7.AllowDrop = True
        Me.ValueTextBox7.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ValueTextBox7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueTextBox7.Location = New System.Drawing.Point(100, 212)
        Me.ValueTextBox7.Name = "txtIniFileFullPathName_Com"
        Me.ValueTextBox7.Size = New System.Drawing.Size(548, 20)
        Me.ValueTextBox7.TabIndex = 62
        '
        'ValueLabel4
        '
        Me.ValueLabel4.AutoSize = True
        Me.ValueLabel4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueLabel4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ValueLabel4.Location = New System.Drawing.Point(268, 284)
        Me.ValueLabel4.Name = "Label54"
        Me.ValueLabel4.Size = New System.Drawing.Size(35, 13)
        Me.ValueLabel4.TabIndex = 61
        Me.ValueLabel4.Text = "機能"
        Me.ValueLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ValueTextBox5
        '
        Me.ValueTextBox5.AllowDrop = True
        Me.ValueTextBox5.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ValueTextBox5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueTextBox5.Location = New System.Drawing.Point(304, 280)
        Me.ValueTextBox5.Name = "txtプログラム機能"
        Me.ValueTextBox5.Size = New System.Drawing.Size(132, 20)
        Me.ValueTextBox5.TabIndex = 60
        '
        'ValueLabel3
        '
        Me.ValueLabel3.AutoSize = True
        Me.ValueLabel3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueLabel3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ValueLabel3.Location = New System.Drawing.Point(8, 284)
        Me.ValueLabel3.Name = "Label53"
        Me.ValueLabel3.Size = New System.Drawing.Size(84, 13)
        Me.ValueLabel3.TabIndex = 59
        Me.ValueLabel3.Text = "CmdLine呼出"
        Me.ValueLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ValueTextBox4
        '
        Me.ValueTextBox4.AllowDrop = True
        Me.ValueTextBox4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ValueTextBox4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueTextBox4.Location = New System.Drawing.Point(100, 280)
        Me.ValueTextBox4.Name = "txtCmdLine呼出"
        Me.ValueTextBox4.Size = New System.Drawing.Size(132, 20)
        Me.ValueTextBox4.TabIndex = 58
        '
        'ItemLabel12
        '
        Me.ItemLabel12.AutoSize = True
        Me.ItemLabel12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ItemLabel12.Location = New System.Drawing.Point(8, 96)
        Me.ItemLabel12.Name = "Label32"
        Me.ItemLabel12.Size = New System.Drawing.Size(70, 13)
        Me.ItemLabel12.TabIndex = 57
        Me.ItemLabel12.Text = "OutFolder"
        Me.ItemLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ItemTextBox12
        '
        Me.ItemTextBox12.AllowDrop = True
        Me.ItemTextBox12.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ItemTextBox12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemTextBox12.Location = New System.Drawing.Point(100, 92)
        Me.ItemTextBox12.Name = "txtOutFolder"
        Me.ItemTextBox12.Size = New System.Drawing.Size(548, 20)
        Me.ItemTextBox12.TabIndex = 56
        '
        'ItemLabel11
        '
        Me.ItemLabel11.AutoSize = True
        Me.ItemLabel11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemLabel11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ItemLabel11.Location = New System.Drawing.Point(8, 120)
        Me.ItemLabel11.Name = "Label31"
        Me.ItemLabel11.Size = New System.Drawing.Size(70, 13)
        Me.ItemLabel11.TabIndex = 55
        Me.ItemLabel11.Text = "LogFolder"
        Me.ItemLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ItemTextBox11
        '
        Me.ItemTextBox11.AllowDrop = True
        Me.ItemTextBox11.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ItemTextBox11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemTextBox11.Location = New System.Drawing.Point(100, 116)
        Me.ItemTextBox11.Name = "txtLogFolder"
        Me.ItemTextBox11.Size = New System.Drawing.Size(548, 20)
        Me.ItemTextBox11.TabIndex = 54
        '
        'ProxyPasswordLabel
        '
        Me.ProxyPasswordLabel.AutoSize = True
        Me.ProxyPasswordLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProxyPasswordLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProxyPasswordLabel.Location = New System.Drawing.Point(10, 260)
        Me.ProxyPasswordLabel.Name = "Label45"
        Me.ProxyPasswordLabel.Size = New System.Drawing.Size(84, 13)
        Me.ProxyPasswordLabel.TabIndex = 53
        Me.ProxyPasswordLabel.Text = "BarCode対応"
        Me.ProxyPasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProxyPasswordTextBox
        '
        Me.ProxyPasswordTextBox.AllowDrop = True
        Me.ProxyPasswordTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ProxyPasswordTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProxyPasswordTextBox.Location = New System.Drawing.Point(100, 256)
        Me.ProxyPasswordTextBox.Name = "txtBarCode対応"
        Me.ProxyPasswordTextBox.Size = New System.Drawing.Size(548, 20)
        Me.ProxyPasswordTextBox.TabIndex = 52
        '
        'ProxyUserLabel
        '
        Me.ProxyUserLabel.AutoSize = True
        Me.ProxyUserLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProxyUserLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProxyUserLabel.Location = New System.Drawing.Point(8, 192)
        Me.ProxyUserLabel.Name = "Label44"
        Me.ProxyUserLabel.Size = New System.Drawing.Size(77, 13)
        Me.ProxyUserLabel.TabIndex = 51
        Me.ProxyUserLabel.Text = "初期化File"
        Me.ProxyUserLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProxyUserTextBox
        '
        Me.ProxyUserTextBox.AllowDrop = True
        Me.ProxyUserTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ProxyUserTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProxyUserTextBox.Location = New System.Drawing.Point(100, 188)
        Me.ProxyUserTextBox.Name = "txtIniFileFullPathName"
        Me.ProxyUserTextBox.Size = New System.Drawing.Size(548, 20)
        Me.ProxyUserTextBox.TabIndex = 50
        '
        'ProxyHostLabel
        '
        Me.ProxyHostLabel.AutoSize = True
        Me.ProxyHostLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProxyHostLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProxyHostLabel.Location = New System.Drawing.Point(8, 72)
        Me.ProxyHostLabel.Name = "Label43"
        Me.ProxyHostLabel.Size = New System.Drawing.Size(77, 13)
        Me.ProxyHostLabel.TabIndex = 49
        Me.ProxyHostLabel.Text = "雛型Folder"
        Me.ProxyHostLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProxyHostTextBox
        '
        Me.ProxyHostTextBox.AllowDrop = True
        Me.ProxyHostTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ProxyHostTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProxyHostTextBox.Location = New System.Drawing.Point(100, 68)
        Me.ProxyHostTextBox.Name = "txtSQLHinaFolder"
        Me.ProxyHostTextBox.Size = New System.Drawing.Size(548, 20)
        Me.ProxyHostTextBox.TabIndex = 48
        '
        'ProxyPortLabel
        '
        Me.ProxyPortLabel.AutoSize = True
        Me.ProxyPortLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProxyPortLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProxyPortLabel.Location = New System.Drawing.Point(8, 144)
        Me.ProxyPortLabel.Name = "Label41"
        Me.ProxyPortLabel.Size = New System.Drawing.Size(77, 13)
        Me.ProxyPortLabel.TabIndex = 47
        Me.ProxyPortLabel.Text = "WorKFolder"
        Me.ProxyPortLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProxyPortTextBox
        '
        Me.ProxyPortTextBox.AllowDrop = True
        Me.ProxyPortTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ProxyPortTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProxyPortTextBox.Location = New System.Drawing.Point(100, 140)
        Me.ProxyPortTextBox.Name = "txtWorKFolder"
        Me.ProxyPortTextBox.Size = New System.Drawing.Size(548, 20)
        Me.ProxyPortTextBox.TabIndex = 46
        '
        'PluginNameLabel
        '
        Me.PluginNameLabel.AutoSize = True
        Me.PluginNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PluginNameLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PluginNameLabel.Location = New System.Drawing.Point(436, 24)
        Me.PluginNameLabel.Name = "Label21"
        Me.PluginNameLabel.Size = New System.Drawing.Size(49, 13)
        Me.PluginNameLabel.TabIndex = 45
        Me.PluginNameLabel.Text = "作成日"
        Me.PluginNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PluginVersionLabel
        '
        Me.PluginVersionLabel.AutoSize = True
        Me.PluginVersionLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PluginVersionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PluginVersionLabel.Location = New System.Drawing.Point(292, 24)
        Me.PluginVersionLabel.Name = "Label19"
        Me.PluginVersionLabel.Size = New System.Drawing.Size(28, 13)
        Me.PluginVersionLabel.TabIndex = 44
        Me.PluginVersionLabel.Text = "Ver"
        Me.PluginVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PluginAuthorLabel
        '
        Me.PluginAuthorLabel.AutoSize = True
        Me.PluginAuthorLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PluginAuthorLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PluginAuthorLabel.Location = New System.Drawing.Point(8, 48)
        Me.PluginAuthorLabel.Name = "Label17"
        Me.PluginAuthorLabel.Size = New System.Drawing.Size(56, 13)
        Me.PluginAuthorLabel.TabIndex = 43
        Me.PluginAuthorLabel.Text = "ExePath"
        Me.PluginAuthorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PluginNameTextBox
        '
        Me.PluginNameTextBox.AllowDrop = True
        Me.PluginNameTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.PluginNameTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PluginNameTextBox.Location = New System.Drawing.Point(100, 44)
        Me.PluginNameTextBox.Name = "txtインストール先"
        Me.PluginNameTextBox.Size = New System.Drawing.Size(548, 20)
        Me.PluginNameTextBox.TabIndex = 42
        '
        'PluginVersionTextBox
        '
        Me.PluginVersionTextBox.AllowDrop = True
        Me.PluginVersionTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.PluginVersionTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PluginVersionTextBox.Location = New System.Drawing.Point(484, 20)
        Me.PluginVersionTextBox.Name = "txtExe作成日"
        Me.PluginVersionTextBox.Size = New System.Drawing.Size(164, 20)
        Me.PluginVersionTextBox.TabIndex = 41
        '
        'PluginAuthorTextBox
        '
        Me.PluginAuthorTextBox.AllowDrop = True
        Me.PluginAuthorTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.PluginAuthorTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PluginAuthorTextBox.Location = New System.Drawing.Point(324, 20)
        Me.PluginAuthorTextBox.Name = "txtExeVer"
        Me.PluginAuthorTextBox.Size = New System.Drawing.Size(100, 20)
        Me.PluginAuthorTextBox.TabIndex = 40
        '
        'PluginDescriptionLabel
        '
        Me.PluginDescriptionLabel.AutoSize = True
        Me.PluginDescriptionLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PluginDescriptionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PluginDescriptionLabel.Location = New System.Drawing.Point(8, 24)
        Me.PluginDescriptionLabel.Name = "Label16"
        Me.PluginDescriptionLabel.Size = New System.Drawing.Size(42, 13)
        Me.PluginDescriptionLabel.TabIndex = 39
        Me.PluginDescriptionLabel.Text = "EXE名"
        Me.PluginDescriptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PluginDescriptionTextBox
        '
        Me.PluginDescriptionTextBox.AllowDrop = True
        Me.PluginDescriptionTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.PluginDescriptionTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PluginDescriptionTextBox.Location = New System.Drawing.Point(100, 20)
        Me.PluginDescriptionTextBox.Name = "txtExe名"
        Me.PluginDescriptionTextBox.Size = New System.Drawing.Size(168, 20)
        Me.PluginDescriptionTextBox.TabIndex = 38
        '
        'LoggingTab
        '
        Me.LoggingTab.Controls.Add(Me.ValueTextBox1)
        Me.LoggingTab.Controls.Add(Me.ValueTextBox2)
        Me.LoggingTab.Controls.Add(Me.ValueLabel1)
        Me.LoggingTab.Controls.Add(Me.ValueTextBox3)
        Me.LoggingTab.Controls.Add(Me.ValueLabel2)
        Me.LoggingTab.Controls.Add(Me.CacheSizeLabel)
        Me.LoggingTab.Controls.Add(Me.CacheAgeLabel)
        Me.LoggingTab.Controls.Add(Me.CacheLocationLabel)
        Me.LoggingTab.Controls.Add(Me.CacheSizeTextBox)
        Me.LoggingTab.Controls.Add(Me.CacheAgeTextBox)
        Me.LoggingTab.Controls.Add(Me.CacheLocationTextBox)
        Me.LoggingTab.Controls.Add(Me.CacheNoteLabel)
        Me.LoggingTab.Controls.Add(Me.CacheFolderTextBox)
        Me.LoggingTab.Controls.Add(Me.CacheFolderLabel)
        Me.LoggingTab.Controls.Add(Me.LogFileTextBox)
        Me.LoggingTab.Controls.Add(Me.LogFileLabel)
        Me.LoggingTab.Controls.Add(Me.LogLevelTextBox)
        Me.LoggingTab.Controls.Add(Me.LogLevelLabel)
        Me.LoggingTab.Controls.Add(Me.LogFormatTextBox)
        Me.LoggingTab.Controls.Add(Me.LogRotateTextBox)
        Me.LoggingTab.Controls.Add(Me.LogRotateLabel)
        Me.LoggingTab.Controls.Add(Me.LogSinkTextBox)
        Me.LoggingTab.Controls.Add(Me.LogSourceTextBox)
        Me.LoggingTab.Controls.Add(Me.LogSourceLabel)
        Me.LoggingTab.Controls.Add(Me.LogTagTextBox)
        Me.LoggingTab.Controls.Add(Me.LogTagLabel)
        Me.LoggingTab.Controls.Add(Me.LogFilterTextBox)
        Me.LoggingTab.Controls.Add(Me.LogFilterLabel)
        Me.LoggingTab.Controls.Add(Me.LogEncodingTextBox)
        Me.LoggingTab.Location = New System.Drawing.Point(4, 22)
        Me.LoggingTab.Name = "TabPg環境参照3"
        Me.LoggingTab.Size = New System.Drawing.Size(660, 326)
        Me.LoggingTab.TabIndex = 7
        Me.LoggingTab.Text = "環境参照(3)"
        Me.LoggingTab.UseVisualStyleBackColor = True
        '
        'ValueTextBox1
        '
        Me.ValueTextBox1.AllowDrop = True
        Me.ValueTextBox1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ValueTextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueTextBox1.Location = New System.Drawing.Point(500, 8)
        Me.ValueTextBox1.Name = "txtDllUpDate"
        Me.ValueTextBox1.Size = New System.Drawing.Size(76, 20)
        Me.ValueTextBox1.TabIndex = 138
        '
        'ValueTextBox2
        '
        Me.ValueTextBox2.AllowDrop = True
        Me.ValueTextBox2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ValueTextBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueTextBox2.Location = New System.Drawing.Point(420, 8)
        Me.ValueTextBox2.Name = "TxtDllVersion"
        Me.ValueTextBox2.Size = New System.Drawing.Size(76, 20)
        Me.ValueTextBox2.TabIndex = 137
        '
        'ValueLabel1
        '
        Me.ValueLabel1.AutoSize = True
        Me.ValueLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueLabel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ValueLabel1.Location = New System.Drawing.Point(364, 12)
        Me.ValueLabel1.Name = "Label51"
        Me.ValueLabel1.Size = New System.Drawing.Size(56, 13)
        Me.ValueLabel1.TabIndex = 136
        Me.ValueLabel1.Text = "Dll Ver"
        Me.ValueLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ValueTextBox3
        '
        Me.ValueTextBox3.AllowDrop = True
        Me.ValueTextBox3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ValueTextBox3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueTextBox3.Location = New System.Drawing.Point(628, 8)
        Me.ValueTextBox3.Name = "txtRlKey_OK"
        Me.ValueTextBox3.Size = New System.Drawing.Size(21, 20)
        Me.ValueTextBox3.TabIndex = 135
        '
        'ValueLabel2
        '
        Me.ValueLabel2.AutoSize = True
        Me.ValueLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ValueLabel2.Location = New System.Drawing.Point(596, 12)
        Me.ValueLabel2.Name = "Label52"
        Me.ValueLabel2.Size = New System.Drawing.Size(28, 13)
        Me.ValueLabel2.TabIndex = 134
        Me.ValueLabel2.Text = "Key"
        Me.ValueLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CacheSizeLabel
        '
        Me.CacheSizeLabel.AutoSize = True
        Me.CacheSizeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CacheSizeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CacheSizeLabel.Location = New System.Drawing.Point(546, 36)
        Me.CacheSizeLabel.Name = "Label26"
        Me.CacheSizeLabel.Size = New System.Drawing.Size(56, 13)
        Me.CacheSizeLabel.TabIndex = 101
        Me.CacheSizeLabel.Text = "Network"
        Me.CacheSizeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CacheAgeLabel
        '
        Me.CacheAgeLabel.AutoSize = True
        Me.CacheAgeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CacheAgeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CacheAgeLabel.Location = New System.Drawing.Point(242, 36)
        Me.CacheAgeLabel.Name = "Label24"
        Me.CacheAgeLabel.Size = New System.Drawing.Size(49, 13)
        Me.CacheAgeLabel.TabIndex = 100
        Me.CacheAgeLabel.Text = "Domain"
        Me.CacheAgeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CacheLocationLabel
        '
        Me.CacheLocationLabel.AutoSize = True
        Me.CacheLocationLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CacheLocationLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CacheLocationLabel.Location = New System.Drawing.Point(6, 12)
        Me.CacheLocationLabel.Name = "Label22"
        Me.CacheLocationLabel.Size = New System.Drawing.Size(63, 13)
        Me.CacheLocationLabel.TabIndex = 99
        Me.CacheLocationLabel.Text = "UserName"
        Me.CacheLocationLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CacheSizeTextBox
        '
        Me.CacheSizeTextBox.AllowDrop = True
        Me.CacheSizeTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CacheSizeTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CacheSizeTextBox.Location = New System.Drawing.Point(96, 8)
        Me.CacheSizeTextBox.Name = "txtUserName"
        Me.CacheSizeTextBox.Size = New System.Drawing.Size(134, 20)
        Me.CacheSizeTextBox.TabIndex = 98
        '
        'CacheAgeTextBox
        '
        Me.CacheAgeTextBox.AllowDrop = True
        Me.CacheAgeTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CacheAgeTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CacheAgeTextBox.Location = New System.Drawing.Point(602, 32)
        Me.CacheAgeTextBox.Name = "txtNetwork"
        Me.CacheAgeTextBox.Size = New System.Drawing.Size(47, 20)
        Me.CacheAgeTextBox.TabIndex = 97
        '
        'CacheLocationTextBox
        '
        Me.CacheLocationTextBox.AllowDrop = True
        Me.CacheLocationTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CacheLocationTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CacheLocationTextBox.Location = New System.Drawing.Point(294, 32)
        Me.CacheLocationTextBox.Name = "txtUserDomainName"
        Me.CacheLocationTextBox.Size = New System.Drawing.Size(248, 20)
        Me.CacheLocationTextBox.TabIndex = 96
        '
        'CacheNoteLabel
        '
        Me.CacheNoteLabel.AutoSize = True
        Me.CacheNoteLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CacheNoteLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CacheNoteLabel.Location = New System.Drawing.Point(370, 132)
        Me.CacheNoteLabel.Name = "Label28"
        Me.CacheNoteLabel.Size = New System.Drawing.Size(161, 13)
        Me.CacheNoteLabel.TabIndex = 95
        Me.CacheNoteLabel.Text = "AvailableVirtualMemory"
        Me.CacheNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CacheFolderTextBox
        '
        Me.CacheFolderTextBox.AllowDrop = True
        Me.CacheFolderTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CacheFolderTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CacheFolderTextBox.Location = New System.Drawing.Point(538, 128)
        Me.CacheFolderTextBox.Name = "txtAvailableVirtualMemory"
        Me.CacheFolderTextBox.Size = New System.Drawing.Size(111, 20)
        Me.CacheFolderTextBox.TabIndex = 94
        Me.CacheFolderTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CacheFolderLabel
        '
        Me.CacheFolderLabel.AutoSize = True
        Me.CacheFolderLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CacheFolderLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CacheFolderLabel.Location = New System.Drawing.Point(370, 108)
        Me.CacheFolderLabel.Name = "AvailablePhysicalMemory"
        Me.CacheFolderLabel.Size = New System.Drawing.Size(168, 13)
        Me.CacheFolderLabel.TabIndex = 93
        Me.CacheFolderLabel.Text = "AvailablePhysicalMemory"
        Me.CacheFolderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LogFileTextBox
        '
        Me.LogFileTextBox.AllowDrop = True
        Me.LogFileTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LogFileTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogFileTextBox.Location = New System.Drawing.Point(538, 104)
        Me.LogFileTextBox.Name = "txtAvailablePhysicalMemory"
        Me.LogFileTextBox.Size = New System.Drawing.Size(111, 20)
        Me.LogFileTextBox.TabIndex = 92
        Me.LogFileTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LogFileLabel
        '
        Me.LogFileLabel.AutoSize = True
        Me.LogFileLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogFileLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LogFileLabel.Location = New System.Drawing.Point(8, 132)
        Me.LogFileLabel.Name = "lblあああ"
        Me.LogFileLabel.Size = New System.Drawing.Size(133, 13)
        Me.LogFileLabel.TabIndex = 91
        Me.LogFileLabel.Text = "TotalVirtualMemory"
        Me.LogFileLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LogLevelTextBox
        '
        Me.LogLevelTextBox.AllowDrop = True
        Me.LogLevelTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LogLevelTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogLevelTextBox.Location = New System.Drawing.Point(150, 128)
        Me.LogLevelTextBox.Name = "txtTotalVirtualMemory"
        Me.LogLevelTextBox.Size = New System.Drawing.Size(119, 20)
        Me.LogLevelTextBox.TabIndex = 90
        Me.LogLevelTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LogLevelLabel
        '
        Me.LogLevelLabel.AutoSize = True
        Me.LogLevelLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogLevelLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LogLevelLabel.Location = New System.Drawing.Point(8, 108)
        Me.LogLevelLabel.Name = "TotalPhysicalMemory"
        Me.LogLevelLabel.Size = New System.Drawing.Size(140, 13)
        Me.LogLevelLabel.TabIndex = 89
        Me.LogLevelLabel.Text = "TotalPhysicalMemory"
        Me.LogLevelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LogFormatTextBox
        '
        Me.LogFormatTextBox.AllowDrop = True
        Me.LogFormatTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LogFormatTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogFormatTextBox.Location = New System.Drawing.Point(150, 104)
        Me.LogFormatTextBox.Name = "txtTotalPhysicalMemory"
        Me.LogFormatTextBox.Size = New System.Drawing.Size(119, 20)
        Me.LogFormatTextBox.TabIndex = 88
        Me.LogFormatTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LogRotateTextBox
        '
        Me.LogRotateTextBox.AllowDrop = True
        Me.LogRotateTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LogRotateTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogRotateTextBox.Location = New System.Drawing.Point(342, 56)
        Me.LogRotateTextBox.Name = "txtOSFullName"
        Me.LogRotateTextBox.Size = New System.Drawing.Size(307, 20)
        Me.LogRotateTextBox.TabIndex = 87
        '
        'LogRotateLabel
        '
        Me.LogRotateLabel.AutoSize = True
        Me.LogRotateLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogRotateLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LogRotateLabel.Location = New System.Drawing.Point(8, 60)
        Me.LogRotateLabel.Name = "Label20"
        Me.LogRotateLabel.Size = New System.Drawing.Size(21, 13)
        Me.LogRotateLabel.TabIndex = 86
        Me.LogRotateLabel.Text = "OS"
        Me.LogRotateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LogSinkTextBox
        '
        Me.LogSinkTextBox.AllowDrop = True
        Me.LogSinkTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LogSinkTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogSinkTextBox.Location = New System.Drawing.Point(98, 56)
        Me.LogSinkTextBox.Name = "txtOSPlatform"
        Me.LogSinkTextBox.Size = New System.Drawing.Size(108, 20)
        Me.LogSinkTextBox.TabIndex = 85
        '
        'LogSourceTextBox
        '
        Me.LogSourceTextBox.AllowDrop = True
        Me.LogSourceTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LogSourceTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogSourceTextBox.Location = New System.Drawing.Point(210, 56)
        Me.LogSourceTextBox.Name = "txtOSVersion"
        Me.LogSourceTextBox.Size = New System.Drawing.Size(128, 20)
        Me.LogSourceTextBox.TabIndex = 84
        '
        'LogSourceLabel
        '
        Me.LogSourceLabel.AutoSize = True
        Me.LogSourceLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogSourceLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LogSourceLabel.Location = New System.Drawing.Point(6, 36)
        Me.LogSourceLabel.Name = "Label18"
        Me.LogSourceLabel.Size = New System.Drawing.Size(91, 13)
        Me.LogSourceLabel.TabIndex = 83
        Me.LogSourceLabel.Text = "ComputerName"
        Me.LogSourceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LogTagTextBox
        '
        Me.LogTagTextBox.AllowDrop = True
        Me.LogTagTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LogTagTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogTagTextBox.Location = New System.Drawing.Point(96, 32)
        Me.LogTagTextBox.Name = "txtComputerName"
        Me.LogTagTextBox.Size = New System.Drawing.Size(134, 20)
        Me.LogTagTextBox.TabIndex = 82
        '
        'LogTagLabel
        '
        Me.LogTagLabel.AutoSize = True
        Me.LogTagLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogTagLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LogTagLabel.Location = New System.Drawing.Point(370, 84)
        Me.LogTagLabel.Name = "Label48"
        Me.LogTagLabel.Size = New System.Drawing.Size(98, 13)
        Me.LogTagLabel.TabIndex = 81
        Me.LogTagLabel.Text = "MachineFrameW"
        Me.LogTagLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LogFilterTextBox
        '
        Me.LogFilterTextBox.AllowDrop = True
        Me.LogFilterTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LogFilterTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogFilterTextBox.Location = New System.Drawing.Point(538, 80)
        Me.LogFilterTextBox.Name = "txtMachineFrameWork"
        Me.LogFilterTextBox.Size = New System.Drawing.Size(111, 20)
        Me.LogFilterTextBox.TabIndex = 80
        '
        'LogFilterLabel
        '
        Me.LogFilterLabel.AutoSize = True
        Me.LogFilterLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogFilterLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LogFilterLabel.Location = New System.Drawing.Point(9, 84)
        Me.LogFilterLabel.Name = "Label47"
        Me.LogFilterLabel.Size = New System.Drawing.Size(84, 13)
        Me.LogFilterLabel.TabIndex = 79
        Me.LogFilterLabel.Text = "BuildFrameW"
        Me.LogFilterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LogEncodingTextBox
        '
        Me.LogEncodingTextBox.AllowDrop = True
        Me.LogEncodingTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LogEncodingTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogEncodingTextBox.Location = New System.Drawing.Point(150, 80)
        Me.LogEncodingTextBox.Name = "txtBuildFrameWork"
        Me.LogEncodingTextBox.Size = New System.Drawing.Size(119, 20)
        Me.LogEncodingTextBox.TabIndex = 78
        '
        'NetworkTab
        '
        Me.NetworkTab.Location = New System.Drawing.Point(4, 22)
        Me.NetworkTab.Name = "TabPgその他1"
        Me.NetworkTab.Size = New System.Drawing.Size(660, 326)
        Me.NetworkTab.TabIndex = 5
        Me.NetworkTab.Text = "その他"
        Me.NetworkTab.UseVisualStyleBackColor = True
        '
        'ApplyButton
        '
        Me.ApplyButton.Location = New System.Drawing.Point(584, 384)
        Me.ApplyButton.Name = "btnキャンセル"
        Me.ApplyButton.Size = New System.Drawing.Size(96, 26)
        Me.ApplyButton.TabIndex = 2053
        Me.ApplyButton.TabStop = False
        Me.ApplyButton.Text = "キャンセル"
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(80, 384)
        Me.TitleLabel.Name = "lblStatusBar"
        Me.TitleLabel.Size = New System.Drawing.Size(500, 21)
        Me.TitleLabel.TabIndex = 2052
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(4, 384)
        Me.BrowseButton.Name = "btn画面印刷"
        Me.BrowseButton.Size = New System.Drawing.Size(72, 26)
        Me.BrowseButton.TabIndex = 2092
        Me.BrowseButton.TabStop = False
        Me.BrowseButton.Text = "画面印刷"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'MainMenu
        '
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutMenuItem})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MenuStrip1"
        Me.MainMenu.Size = New System.Drawing.Size(680, 26)
        Me.MainMenu.TabIndex = 2093
        Me.MainMenu.Text = "MenuStrip1"
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "TSMHelp"
        Me.AboutMenuItem.Size = New System.Drawing.Size(46, 22)
        Me.AboutMenuItem.Text = "Help"
        '
        'SettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 413)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.MainMenu)
        Me.KeyPreview = True
        Me.Name = "FrmSEx_詳細設定ODBC"
        Me.Text = "詳細設定"
        Me.MainTabs.ResumeLayout(False)
        Me.GeneralTab.ResumeLayout(False)
        Me.GeneralTab.PerformLayout()
        Me.ExtrasTab.ResumeLayout(False)
        Me.ExtrasTab.PerformLayout()
        Me.CacheTab.ResumeLayout(False)
        Me.OptionsGroupBox.ResumeLayout(False)
        Me.OptionsGroupBox.PerformLayout()
        Me.ProfileGroupBox.ResumeLayout(False)
        Me.ProfileGroupBox.PerformLayout()
        Me.AdvancedTab.ResumeLayout(False)
        Me.AdvancedTab.PerformLayout()
        Me.PluginsTab.ResumeLayout(False)
        Me.PluginsTab.PerformLayout()
        Me.LoggingTab.ResumeLayout(False)
        Me.LoggingTab.PerformLayout()
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
