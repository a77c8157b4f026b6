Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CsvUnescapeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifthSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.TwentiethMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwentyFirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.FifthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeventhMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecentMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwelfthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestoreMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.EleventhMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EighthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NinthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Extension04MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Extension05MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArchiveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SixthSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SeventeenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EighteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SixthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.FourthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BulkExtractMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SixteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NineteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LanguageMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThemeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilterMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SortMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickGuideMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickGuideFreeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwentySecondMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DbConnectGuideMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeventhSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ThirteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebHelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HomePageMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistoryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseOnlyManualMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreeManualMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SampleMainMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebManualMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebConnectDbMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstButton = New System.Windows.Forms.Button()
        Me.SecondButton = New System.Windows.Forms.Button()
        Me.ThirdButton = New System.Windows.Forms.Button()
        Me.FourthButton = New System.Windows.Forms.Button()
        Me.FifthButton = New System.Windows.Forms.Button()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.EntryBox = New System.Windows.Forms.MaskedTextBox()
        Me.SixthButton = New System.Windows.Forms.Button()
        Me.FirstLabel = New System.Windows.Forms.Label()
        Me.SecondEntryBox = New System.Windows.Forms.MaskedTextBox()
        Me.SeventhButton = New System.Windows.Forms.Button()
        Me.SecondLabel = New System.Windows.Forms.Label()
        Me.ThirdEntryBox = New System.Windows.Forms.MaskedTextBox()
        Me.EighthButton = New System.Windows.Forms.Button()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.FourthEntryBox = New System.Windows.Forms.MaskedTextBox()
        Me.NinthButton = New System.Windows.Forms.Button()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.FifthEntryBox = New System.Windows.Forms.MaskedTextBox()
        Me.TenthButton = New System.Windows.Forms.Button()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.SixthEntryBox = New System.Windows.Forms.MaskedTextBox()
        Me.ScrollBar = New System.Windows.Forms.VScrollBar()
        Me.EleventhButton = New System.Windows.Forms.Button()
        Me.SixthLabel = New System.Windows.Forms.Label()
        Me.SeventhEntryBox = New System.Windows.Forms.MaskedTextBox()
        Me.ResultGrid = New System.Windows.Forms.DataGridView()
        Me.TwelfthButton = New System.Windows.Forms.Button()
        Me.SeventhLabel = New System.Windows.Forms.Label()
        Me.SelectorCombo = New System.Windows.Forms.ComboBox()
        Me.NoteBox = New System.Windows.Forms.TextBox()
        Me.ThirteenthButton = New System.Windows.Forms.Button()
        Me.EighthEntryBox = New System.Windows.Forms.MaskedTextBox()
        Me.DetailBox = New System.Windows.Forms.TextBox()
        Me.ValueBox = New System.Windows.Forms.TextBox()
        Me.TitleBox = New System.Windows.Forms.TextBox()
        Me.CodeBox = New System.Windows.Forms.TextBox()
        Me.AmountBox = New System.Windows.Forms.TextBox()
        Me.DateBox = New System.Windows.Forms.TextBox()
        Me.RemarkBox = New System.Windows.Forms.TextBox()
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog()
        Me.FirstButton2 = New System.Windows.Forms.Button()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.FirstTabPage = New System.Windows.Forms.TabPage()
        Me.TableInitButton = New System.Windows.Forms.Button()
        Me.TwelfthLabel = New System.Windows.Forms.Label()
        Me.TenthButton2 = New System.Windows.Forms.Button()
        Me.FirstRadioButton = New System.Windows.Forms.RadioButton()
        Me.SecondRadioButton = New System.Windows.Forms.RadioButton()
        Me.NinthButton2 = New System.Windows.Forms.Button()
        Me.ThirdComboBox = New System.Windows.Forms.ComboBox()
        Me.EleventhLabel = New System.Windows.Forms.Label()
        Me.TwelfthTextBox = New System.Windows.Forms.TextBox()
        Me.ThirteenthTextBox = New System.Windows.Forms.TextBox()
        Me.FourteenthTextBox = New System.Windows.Forms.TextBox()
        Me.FifteenthTextBox = New System.Windows.Forms.TextBox()
        Me.NinthTextBox = New System.Windows.Forms.TextBox()
        Me.TenthTextBox = New System.Windows.Forms.TextBox()
        Me.EleventhTextBox = New System.Windows.Forms.TextBox()
        Me.EighthButton2 = New System.Windows.Forms.Button()
        Me.FifthButton2 = New System.Windows.Forms.Button()
        Me.FifthTextBox = New System.Windows.Forms.TextBox()
        Me.SixthTextBox = New System.Windows.Forms.TextBox()
        Me.SeventhTextBox = New System.Windows.Forms.TextBox()
        Me.FourthButton2 = New System.Windows.Forms.Button()
        Me.FirstComboBox = New System.Windows.Forms.ComboBox()
        Me.SecondTextBox = New System.Windows.Forms.TextBox()
        Me.ThirdButton2 = New System.Windows.Forms.Button()
        Me.ThirdLabel2 = New System.Windows.Forms.Label()
        Me.FourthLabel2 = New System.Windows.Forms.Label()
        Me.SecondLabel2 = New System.Windows.Forms.Label()
        Me.FirstTextBox = New System.Windows.Forms.TextBox()
        Me.SecondButton2 = New System.Windows.Forms.Button()
        Me.SecondTabPage = New System.Windows.Forms.TabPage()
        Me.NinthLabel = New System.Windows.Forms.Label()
        Me.TenthLabel = New System.Windows.Forms.Label()
        Me.SeventhButton2 = New System.Windows.Forms.Button()
        Me.EighthTextBox = New System.Windows.Forms.TextBox()
        Me.SixthButton2 = New System.Windows.Forms.Button()
        Me.SecondComboBox = New System.Windows.Forms.ComboBox()
        Me.EighthLabel = New System.Windows.Forms.Label()
        Me.FourthTextBox = New System.Windows.Forms.TextBox()
        Me.SixthLabel2 = New System.Windows.Forms.Label()
        Me.SeventhLabel2 = New System.Windows.Forms.Label()
        Me.ThirdTextBox = New System.Windows.Forms.TextBox()
        Me.FifthLabel2 = New System.Windows.Forms.Label()
        Me.SeventhTabPage = New System.Windows.Forms.TabPage()
        Me.EighthTabPage = New System.Windows.Forms.TabPage()
        Me.SecondTabControl = New System.Windows.Forms.TabControl()
        Me.ThirdTabPage = New System.Windows.Forms.TabPage()
        Me.XlsExportButton = New System.Windows.Forms.Button()
        Me.CreateFlagMessageLabel = New System.Windows.Forms.Label()
        Me.AfterReadReserveAButton = New System.Windows.Forms.Button()
        Me.JobNameBox = New System.Windows.Forms.TextBox()
        Me.JobNumberLabel = New System.Windows.Forms.Label()
        Me.JobNumberCombo = New System.Windows.Forms.ComboBox()
        Me.AfterReadTitleLabel = New System.Windows.Forms.Label()
        Me.Where03Box = New System.Windows.Forms.TextBox()
        Me.Where02Box = New System.Windows.Forms.TextBox()
        Me.Where01Box = New System.Windows.Forms.TextBox()
        Me.Where03Label = New System.Windows.Forms.Label()
        Me.Where02Label = New System.Windows.Forms.Label()
        Me.Where01Label = New System.Windows.Forms.Label()
        Me.AfterReadButton = New System.Windows.Forms.Button()
        Me.ExcelReadButton = New System.Windows.Forms.Button()
        Me.SheetLookupButton = New System.Windows.Forms.Button()
        Me.SheetNameLabel = New System.Windows.Forms.Label()
        Me.SheetNameBox = New System.Windows.Forms.TextBox()
        Me.ExcelFileLookupButton = New System.Windows.Forms.Button()
        Me.ExcelFileLabel = New System.Windows.Forms.Label()
        Me.ExcelFileNameBox = New System.Windows.Forms.TextBox()
        Me.ExcelTitleLabel = New System.Windows.Forms.Label()
        Me.FourthTabPage = New System.Windows.Forms.TabPage()
        Me.WorkGrid = New System.Windows.Forms.DataGridView()
        Me.AutoSyntaxButton = New System.Windows.Forms.Button()
        Me.SqlEdit03Button = New System.Windows.Forms.Button()
        Me.SqlEdit02Button = New System.Windows.Forms.Button()
        Me.SqlEdit01Button = New System.Windows.Forms.Button()
        Me.EnvCreateFlagCheck = New System.Windows.Forms.CheckBox()
        Me.EnvButtonReserveCLabel = New System.Windows.Forms.Label()
        Me.EnvButtonReserveBLabel = New System.Windows.Forms.Label()
        Me.EnvButtonReserveALabel = New System.Windows.Forms.Label()
        Me.EnvButtonReserveCBox = New System.Windows.Forms.TextBox()
        Me.EnvButtonReserveBBox = New System.Windows.Forms.TextBox()
        Me.EnvButtonReserveABox = New System.Windows.Forms.TextBox()
        Me.EnvRegisterButton = New System.Windows.Forms.Button()
        Me.EnvSqlReserveCLabel = New System.Windows.Forms.Label()
        Me.EnvSqlReserveCBox = New System.Windows.Forms.TextBox()
        Me.EnvSqlReserveBLabel = New System.Windows.Forms.Label()
        Me.EnvSqlReserveBBox = New System.Windows.Forms.TextBox()
        Me.EnvSqlReserveALabel = New System.Windows.Forms.Label()
        Me.EnvSqlReserveABox = New System.Windows.Forms.TextBox()
        Me.EnvWhereCaption03 = New System.Windows.Forms.Label()
        Me.EnvWhereCaption02 = New System.Windows.Forms.Label()
        Me.EnvWhereCaption01 = New System.Windows.Forms.Label()
        Me.EnvAfterReadSqlLabel = New System.Windows.Forms.Label()
        Me.EnvCreateTableLabel = New System.Windows.Forms.Label()
        Me.EnvWhereLabel03Box = New System.Windows.Forms.TextBox()
        Me.EnvWhereLabel02Box = New System.Windows.Forms.TextBox()
        Me.EnvWhereLabel01Box = New System.Windows.Forms.TextBox()
        Me.EnvAfterReadSqlBox = New System.Windows.Forms.TextBox()
        Me.EnvCreateTableBox = New System.Windows.Forms.TextBox()
        Me.EnvTableNameBox = New System.Windows.Forms.TextBox()
        Me.EnvTableNameLabel = New System.Windows.Forms.Label()
        Me.EnvDbNumberLabel = New System.Windows.Forms.Label()
        Me.EnvDbNumberCombo = New System.Windows.Forms.ComboBox()
        Me.EnvJobNameBox = New System.Windows.Forms.TextBox()
        Me.EnvJobNumberLabel = New System.Windows.Forms.Label()
        Me.EnvJobNumberCombo = New System.Windows.Forms.ComboBox()
        Me.RegisterTitleLabel = New System.Windows.Forms.Label()
        Me.NinthTabPage = New System.Windows.Forms.TabPage()
        Me.TenthTabPage = New System.Windows.Forms.TabPage()
        Me.ThirdTabControl = New System.Windows.Forms.TabControl()
        Me.FifthTabPage = New System.Windows.Forms.TabPage()
        Me.FirstLabel2 = New System.Windows.Forms.Label()
        Me.SixthTabPage = New System.Windows.Forms.TabPage()
        Me.FourthTabControl = New System.Windows.Forms.TabControl()
        Me.EleventhTabPage = New System.Windows.Forms.TabPage()
        Me.Extension04Label = New System.Windows.Forms.Label()
        Me.TwelfthTabPage = New System.Windows.Forms.TabPage()
        Me.FifthTabControl = New System.Windows.Forms.TabControl()
        Me.ThirteenthTabPage = New System.Windows.Forms.TabPage()
        Me.Extension05Label = New System.Windows.Forms.Label()
        Me.FourteenthTabPage = New System.Windows.Forms.TabPage()
        Me.LocalMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu.SuspendLayout()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabControl.SuspendLayout()
        Me.FirstTabPage.SuspendLayout()
        Me.SecondTabPage.SuspendLayout()
        Me.SecondTabControl.SuspendLayout()
        Me.ThirdTabPage.SuspendLayout()
        Me.FourthTabPage.SuspendLayout()
        CType(Me.WorkGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThirdTabControl.SuspendLayout()
        Me.FifthTabPage.SuspendLayout()
        Me.FourthTabControl.SuspendLayout()
        Me.EleventhTabPage.SuspendLayout()
        Me.FifthTabControl.SuspendLayout()
        Me.ThirteenthTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.SecondMenuItem, Me.RecentMenuItem, Me.ViewMenuItem, Me.HelpMenuItem, Me.WebHelpMenuItem})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MenuStrip"
        Me.MainMenu.Size = New System.Drawing.Size(802, 26)
        Me.MainMenu.TabIndex = 2048
        Me.MainMenu.Text = "MenuStrip1"
        '
        'FileMenuItem
        '
        Me.FileMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenMenuItem, Me.FileSeparator, Me.ExportMenuItem, Me.FourteenthMenuItem, Me.ImportMenuItem, Me.SettingsMenuItem, Me.CsvUnescapeMenuItem, Me.FifthSeparator, Me.TwentiethMenuItem, Me.TwentyFirstMenuItem, Me.SecondSeparator, Me.FifthMenuItem, Me.SeventhMenuItem, Me.EditSeparator, Me.SaveMenuItem, Me.PrintMenuItem})
        Me.FileMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FileMenuItem.Name = "ToolStripMenuFile"
        Me.FileMenuItem.Size = New System.Drawing.Size(40, 22)
        Me.FileMenuItem.Text = "File"
        '
        'OpenMenuItem
        '
        Me.OpenMenuItem.Name = "ToolStripMenu読込"
        Me.OpenMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.OpenMenuItem.Text = "読込"
        '
        'FileSeparator
        '
        Me.FileSeparator.Name = "ToolStripSeparator1"
        Me.FileSeparator.Size = New System.Drawing.Size(169, 6)
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = "ToolStripMenu実行表示"
        Me.ExportMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ExportMenuItem.Text = "画面表示"
        '
        'FourteenthMenuItem
        '
        Me.FourteenthMenuItem.Name = "ToolStripMenu印刷2"
        Me.FourteenthMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.FourteenthMenuItem.Text = "直接印刷"
        '
        'ImportMenuItem
        '
        Me.ImportMenuItem.Name = "ToolStripMenuエクセル出力"
        Me.ImportMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ImportMenuItem.Text = "エクセル出力"
        '
        'SettingsMenuItem
        '
        Me.SettingsMenuItem.Name = "ToolStripMenuCSV出力"
        Me.SettingsMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.SettingsMenuItem.Text = "CSV出力"
        '
        'CsvUnescapeMenuItem
        '
        Me.CsvUnescapeMenuItem.Name = "ToolStripMenuCSVエスケープ戻"
        Me.CsvUnescapeMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.CsvUnescapeMenuItem.Text = "CSVエスケープ戻"
        '
        'FifthSeparator
        '
        Me.FifthSeparator.Name = "ToolStripSeparator9"
        Me.FifthSeparator.Size = New System.Drawing.Size(169, 6)
        '
        'TwentiethMenuItem
        '
        Me.TwentiethMenuItem.Name = "ToolStripMenu表示エクセル出力"
        Me.TwentiethMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.TwentiethMenuItem.Text = "表示エクセル出力"
        '
        'TwentyFirstMenuItem
        '
        Me.TwentyFirstMenuItem.Name = "ToolStripMenu表示印刷"
        Me.TwentyFirstMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.TwentyFirstMenuItem.Text = "表示印刷"
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "ToolStripSeparator6"
        Me.SecondSeparator.Size = New System.Drawing.Size(169, 6)
        '
        'FifthMenuItem
        '
        Me.FifthMenuItem.Name = "ToolStripMenuCSV比較"
        Me.FifthMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.FifthMenuItem.Text = "CSV比較"
        '
        'SeventhMenuItem
        '
        Me.SeventhMenuItem.Name = "ToolStripMenuXLS_CSV出力フォルタ開く2"
        Me.SeventhMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.SeventhMenuItem.Text = "出力フォルタ開く"
        '
        'EditSeparator
        '
        Me.EditSeparator.Name = "ToolStripSeparator2"
        Me.EditSeparator.Size = New System.Drawing.Size(169, 6)
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = "ToolStripMenu画面印刷"
        Me.SaveMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.SaveMenuItem.Text = "画面印刷"
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = "ToolStripMenu終了"
        Me.PrintMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.PrintMenuItem.Text = "終了"
        '
        'SecondMenuItem
        '
        Me.SecondMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SecondMenuItem.Name = "ToolStripMenu列幅表示調整"
        Me.SecondMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.SecondMenuItem.Text = "列幅表示調整"
        '
        'RecentMenuItem
        '
        Me.RecentMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackupMenuItem, Me.TwelfthMenuItem, Me.RestoreMenuItem, Me.ThirdSeparator2, Me.EleventhMenuItem, Me.EighthMenuItem, Me.NinthMenuItem, Me.TenthMenuItem, Me.Extension04MenuItem, Me.Extension05MenuItem})
        Me.RecentMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RecentMenuItem.Name = "ToolStripMenu表示"
        Me.RecentMenuItem.Size = New System.Drawing.Size(68, 22)
        Me.RecentMenuItem.Text = "画面切替"
        '
        'BackupMenuItem
        '
        Me.BackupMenuItem.Name = "ToolStripMenu説明文表示"
        Me.BackupMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.BackupMenuItem.Text = "説明文表示"
        '
        'TwelfthMenuItem
        '
        Me.TwelfthMenuItem.Name = "ToolStripMenu元のSQL文表示"
        Me.TwelfthMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.TwelfthMenuItem.Text = "SQL文表示"
        '
        'RestoreMenuItem
        '
        Me.RestoreMenuItem.Name = "ToolStripMenuデータ表示"
        Me.RestoreMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.RestoreMenuItem.Text = "データ表示"
        '
        'ThirdSeparator2
        '
        Me.ThirdSeparator2.Name = "ToolStripSeparator7"
        Me.ThirdSeparator2.Size = New System.Drawing.Size(174, 6)
        '
        'EleventhMenuItem
        '
        Me.EleventhMenuItem.Name = "ToolStripMenu通常に戻す"
        Me.EleventhMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.EleventhMenuItem.Text = "通常に戻す"
        '
        'EighthMenuItem
        '
        Me.EighthMenuItem.Name = "ToolStripMenu拡張画面呼出01"
        Me.EighthMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.EighthMenuItem.Text = "BarCode読込 処理"
        '
        'NinthMenuItem
        '
        Me.NinthMenuItem.Name = "ToolStripMenu拡張画面呼出02"
        Me.NinthMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.NinthMenuItem.Text = "エクセル読込 検査"
        '
        'TenthMenuItem
        '
        Me.TenthMenuItem.Name = "ToolStripMenu拡張画面呼出03"
        Me.TenthMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.TenthMenuItem.Text = "拡張画面呼出03"
        '
        'Extension04MenuItem
        '
        Me.Extension04MenuItem.Name = "ToolStripMenu拡張画面呼出04"
        Me.Extension04MenuItem.Size = New System.Drawing.Size(177, 22)
        Me.Extension04MenuItem.Text = "拡張画面呼出04"
        '
        'Extension05MenuItem
        '
        Me.Extension05MenuItem.Name = "ToolStripMenu拡張画面呼出05"
        Me.Extension05MenuItem.Size = New System.Drawing.Size(177, 22)
        Me.Extension05MenuItem.Text = "拡張画面呼出05"
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchiveMenuItem, Me.ThirdMenuItem, Me.CheckMenuItem, Me.FirstMenuItem, Me.SixthSeparator, Me.SeventeenthMenuItem, Me.EighteenthMenuItem, Me.ExitMenuItem, Me.SixthMenuItem, Me.FirstSeparator, Me.FourthMenuItem, Me.BulkExtractMenuItem, Me.SixteenthMenuItem, Me.FifteenthMenuItem, Me.NineteenthMenuItem, Me.ThirdSeparator, Me.AboutMenuItem, Me.UpdateMenuItem, Me.LogMenuItem, Me.LanguageMenuItem, Me.ThemeMenuItem, Me.FontMenuItem, Me.ZoomMenuItem, Me.FilterMenuItem, Me.SortMenuItem, Me.GroupMenuItem})
        Me.ViewMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ViewMenuItem.Name = "ToolStripMenu設定"
        Me.ViewMenuItem.Size = New System.Drawing.Size(72, 22)
        Me.ViewMenuItem.Text = "設定 編集"
        '
        'ArchiveMenuItem
        '
        Me.ArchiveMenuItem.Name = "ToolStripMenuSQL文一覧再読込"
        Me.ArchiveMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.ArchiveMenuItem.Text = "SQL文一覧再読込"
        '
        'ThirdMenuItem
        '
        Me.ThirdMenuItem.Name = "ToolStripMenuSQLテキスト参照"
        Me.ThirdMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.ThirdMenuItem.Text = "SQL文テキスト参照"
        Me.ThirdMenuItem.Visible = False
        '
        'CheckMenuItem
        '
        Me.CheckMenuItem.Name = "ToolStripMenu詳細設定"
        Me.CheckMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.CheckMenuItem.Text = "詳細設定"
        '
        'FirstMenuItem
        '
        Me.FirstMenuItem.Name = "ToolStripMenu印刷設定"
        Me.FirstMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.FirstMenuItem.Text = "印刷設定"
        '
        'SixthSeparator
        '
        Me.SixthSeparator.Name = "ToolStripSeparator4"
        Me.SixthSeparator.Size = New System.Drawing.Size(230, 6)
        '
        'SeventeenthMenuItem
        '
        Me.SeventeenthMenuItem.Name = "ToolStripMenu実行中のSQLテキスト表示"
        Me.SeventeenthMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.SeventeenthMenuItem.Text = "実行中のSQLテキスト表示"
        '
        'EighteenthMenuItem
        '
        Me.EighteenthMenuItem.Name = "ToolStripMenu出力ファイル表示"
        Me.EighteenthMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.EighteenthMenuItem.Text = "出力(XLS,CSV)ファイル表示"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ToolStripMenu雛型SQL文操作"
        Me.ExitMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.ExitMenuItem.Text = "雛型フォルダ参照"
        '
        'SixthMenuItem
        '
        Me.SixthMenuItem.Name = "ToolStripMenuXLS_CSV出力フォルタ開く"
        Me.SixthMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.SixthMenuItem.Text = "出力フォルタ参照"
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "ToolStripSeparator5"
        Me.FirstSeparator.Size = New System.Drawing.Size(230, 6)
        '
        'FourthMenuItem
        '
        Me.FourthMenuItem.Name = "ToolStripMenuSQL文作成用基礎情報表示"
        Me.FourthMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.FourthMenuItem.Text = "DB解析、SQL文開発"
        '
        'BulkExtractMenuItem
        '
        Me.BulkExtractMenuItem.Name = "ToolStripMenu一括データ抽出"
        Me.BulkExtractMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.BulkExtractMenuItem.Text = "データ一括抽出"
        '
        'SixteenthMenuItem
        '
        Me.SixteenthMenuItem.Name = "ToolStripMenuエクセルDB取込"
        Me.SixteenthMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.SixteenthMenuItem.Text = "エクセル DB取込"
        '
        'FifteenthMenuItem
        '
        Me.FifteenthMenuItem.Name = "ToolStripMenu汎用テーブル編集"
        Me.FifteenthMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.FifteenthMenuItem.Text = "汎用テーブル編集(M)"
        Me.FifteenthMenuItem.Visible = False
        '
        'NineteenthMenuItem
        '
        Me.NineteenthMenuItem.Name = "ToolStripMenuメンテナンス用SQL実行"
        Me.NineteenthMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.NineteenthMenuItem.Text = "メンテナンス用SQL実行"
        Me.NineteenthMenuItem.Visible = False
        '
        'ThirdSeparator
        '
        Me.ThirdSeparator.Name = "ToolStripSeparator3"
        Me.ThirdSeparator.Size = New System.Drawing.Size(230, 6)
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "ToolStripMenuDB参照0"
        Me.AboutMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.AboutMenuItem.Text = "DB参照のみ 0"
        '
        'UpdateMenuItem
        '
        Me.UpdateMenuItem.Name = "ToolStripMenuDB参照1"
        Me.UpdateMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.UpdateMenuItem.Text = "DB参照のみ 1"
        '
        'LogMenuItem
        '
        Me.LogMenuItem.Name = "ToolStripMenuDB参照2"
        Me.LogMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.LogMenuItem.Text = "DB参照のみ 2"
        '
        'LanguageMenuItem
        '
        Me.LanguageMenuItem.Name = "ToolStripMenuDB参照3"
        Me.LanguageMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.LanguageMenuItem.Text = "DB参照のみ 3"
        '
        'ThemeMenuItem
        '
        Me.ThemeMenuItem.Name = "ToolStripMenuDB参照4"
        Me.ThemeMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.ThemeMenuItem.Text = "DB参照のみ 4"
        '
        'FontMenuItem
        '
        Me.FontMenuItem.Name = "ToolStripMenuDB参照5"
        Me.FontMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.FontMenuItem.Text = "DB参照のみ 5"
        '
        'ZoomMenuItem
        '
        Me.ZoomMenuItem.Name = "ToolStripMenuDB参照6"
        Me.ZoomMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.ZoomMenuItem.Text = "DB参照更新 6"
        '
        'FilterMenuItem
        '
        Me.FilterMenuItem.Name = "ToolStripMenuDB参照7"
        Me.FilterMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.FilterMenuItem.Text = "DB参照更新 7"
        '
        'SortMenuItem
        '
        Me.SortMenuItem.Name = "ToolStripMenuDB参照8"
        Me.SortMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.SortMenuItem.Text = "DB参照更新 Master"
        '
        'GroupMenuItem
        '
        Me.GroupMenuItem.Name = "ToolStripMenuDB参照9"
        Me.GroupMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.GroupMenuItem.Text = "DB参照更新 Work"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuickGuideMenuItem, Me.QuickGuideFreeMenuItem, Me.TwentySecondMenuItem, Me.DbConnectGuideMenuItem, Me.SeventhSeparator, Me.ThirteenthMenuItem, Me.FourthSeparator, Me.ToolsMenuItem, Me.ReportMenuItem})
        Me.HelpMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HelpMenuItem.Name = "ToolStripMenuオプション"
        Me.HelpMenuItem.Size = New System.Drawing.Size(80, 22)
        Me.HelpMenuItem.Text = "オプション"
        '
        'QuickGuideMenuItem
        '
        Me.QuickGuideMenuItem.Name = "TSM簡単な使い方"
        Me.QuickGuideMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.QuickGuideMenuItem.Text = "簡単な使い方（使用するだけの方）"
        '
        'QuickGuideFreeMenuItem
        '
        Me.QuickGuideFreeMenuItem.Name = "TSM簡単な使い方Free"
        Me.QuickGuideFreeMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.QuickGuideFreeMenuItem.Text = "簡単な使い方（取りあえず使ってみる）"
        '
        'TwentySecondMenuItem
        '
        Me.TwentySecondMenuItem.Name = "TSMManual"
        Me.TwentySecondMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.TwentySecondMenuItem.Text = "マニュアル"
        '
        'DbConnectGuideMenuItem
        '
        Me.DbConnectGuideMenuItem.Name = "TSMDB接続手順"
        Me.DbConnectGuideMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.DbConnectGuideMenuItem.Text = "DB接続手順マニュアル"
        '
        'SeventhSeparator
        '
        Me.SeventhSeparator.Name = "ToolStripSeparator10"
        Me.SeventhSeparator.Size = New System.Drawing.Size(289, 6)
        '
        'ThirteenthMenuItem
        '
        Me.ThirteenthMenuItem.Name = "ToolStripMenu解除キー登録"
        Me.ThirteenthMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.ThirteenthMenuItem.Text = "解除キー登録"
        '
        'FourthSeparator
        '
        Me.FourthSeparator.Name = "ToolStripSeparator8"
        Me.FourthSeparator.Size = New System.Drawing.Size(289, 6)
        '
        'ToolsMenuItem
        '
        Me.ToolsMenuItem.Name = "ToolStripMenuSQL解析表示"
        Me.ToolsMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.ToolsMenuItem.Text = "SQL文  解析結果表示"
        '
        'ReportMenuItem
        '
        Me.ReportMenuItem.Name = "ToolStripMenu実行ログ表示"
        Me.ReportMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.ReportMenuItem.Text = "実行ログ表示"
        '
        'WebHelpMenuItem
        '
        Me.WebHelpMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HomePageMenuItem, Me.QaMenuItem, Me.HistoryMenuItem, Me.LocalMenuItem, Me.UseOnlyManualMenuItem, Me.FreeManualMenuItem, Me.SampleMainMenuItem, Me.WebManualMenuItem, Me.WebConnectDbMenuItem})
        Me.WebHelpMenuItem.Name = "TSMHelp"
        Me.WebHelpMenuItem.Size = New System.Drawing.Size(72, 22)
        Me.WebHelpMenuItem.Text = "HP(Help)"
        '
        'HomePageMenuItem
        '
        Me.HomePageMenuItem.Name = "TSMHomePage"
        Me.HomePageMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.HomePageMenuItem.Text = "HomePage"
        '
        'QaMenuItem
        '
        Me.QaMenuItem.Name = "TSMqa"
        Me.QaMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.QaMenuItem.Text = "Q ＆ A"
        '
        'HistoryMenuItem
        '
        Me.HistoryMenuItem.Name = "TSMhistory"
        Me.HistoryMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.HistoryMenuItem.Text = "更新履歴"
        '
        'UseOnlyManualMenuItem
        '
        Me.UseOnlyManualMenuItem.Name = "TSMFsql_Manual_Useonly"
        Me.UseOnlyManualMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.UseOnlyManualMenuItem.Text = "参照される方用マニュアル"
        Me.UseOnlyManualMenuItem.Visible = False
        '
        'FreeManualMenuItem
        '
        Me.FreeManualMenuItem.Name = "TSMFsql_Manual_Free"
        Me.FreeManualMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.FreeManualMenuItem.Text = "とりあえず使ってみる"
        Me.FreeManualMenuItem.Visible = False
        '
        'SampleMainMenuItem
        '
        Me.SampleMainMenuItem.Name = "TSMsample_main"
        Me.SampleMainMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.SampleMainMenuItem.Text = "簡単な使い方"
        '
        'WebManualMenuItem
        '
        Me.WebManualMenuItem.Name = "TSMFsql_Manual"
        Me.WebManualMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.WebManualMenuItem.Text = "Manual"
        Me.WebManualMenuItem.Visible = False
        '
        'WebConnectDbMenuItem
        '
        Me.WebConnectDbMenuItem.Name = "Fsql_ConnectDB"
        Me.WebConnectDbMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.WebConnectDbMenuItem.Text = "DB接続手順"
        Me.WebConnectDbMenuItem.Visible = False
        '
        'FirstButton
        '
        Me.FirstButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FirstButton.Location = New System.Drawing.Point(660, 416)
        Me.FirstButton.Name = "btn修了"
        Me.FirstButton.Size = New System.Drawing.Size(84, 23)
        Me.FirstButton.TabIndex = 2125
        Me.FirstButton.TabStop = False
        Me.FirstButton.Text = "修了"
        Me.FirstButton.UseVisualStyleBackColor = True
        '
        'SecondButton
        '
        Me.SecondButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SecondButton.Location = New System.Drawing.Point(516, 412)
        Me.SecondButton.Name = "btn画面クリア"
        Me.SecondButton.Size = New System.Drawing.Size(84, 23)
        Me.SecondButton.TabIndex = 2124
        Me.SecondButton.TabStop = False
        Me.SecondButton.Text = "クリア"
        Me.SecondButton.UseVisualStyleBackColor = True
        '
        'ThirdButton
        '
        Me.ThirdButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ThirdButton.Location = New System.Drawing.Point(412, 412)
        Me.ThirdButton.Name = "btnエクセル出力"
        Me.ThirdButton.Size = New System.Drawing.Size(84, 23)
        Me.ThirdButton.TabIndex = 2123
        Me.ThirdButton.TabStop = False
        Me.ThirdButton.Text = "エクセル出力"
        Me.ThirdButton.UseVisualStyleBackColor = True
        '
        'FourthButton
        '
        Me.FourthButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FourthButton.Location = New System.Drawing.Point(120, 412)
        Me.FourthButton.Name = "btn実行"
        Me.FourthButton.Size = New System.Drawing.Size(84, 23)
        Me.FourthButton.TabIndex = 2122
        Me.FourthButton.TabStop = False
        Me.FourthButton.Text = "画面表示(実行)"
        Me.FourthButton.UseVisualStyleBackColor = True
        '
        'FifthButton
        '
        Me.FifthButton.Location = New System.Drawing.Point(324, 176)
        Me.FifthButton.Name = "btn参照6"
        Me.FifthButton.Size = New System.Drawing.Size(22, 20)
        Me.FifthButton.TabIndex = 2120
        Me.FifthButton.TabStop = False
        Me.FifthButton.Text = "参"
        Me.FifthButton.UseVisualStyleBackColor = True
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HeaderLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HeaderLabel.Location = New System.Drawing.Point(0, 176)
        Me.HeaderLabel.Name = "lblタイトル6"
        Me.HeaderLabel.Size = New System.Drawing.Size(160, 20)
        Me.HeaderLabel.TabIndex = 2119
        Me.HeaderLabel.Text = "12345678901234567890"
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EntryBox
        '
        Me.EntryBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EntryBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EntryBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.EntryBox.Location = New System.Drawing.Point(164, 176)
        Me.EntryBox.Name = "msk入力項目6"
        Me.EntryBox.Size = New System.Drawing.Size(160, 20)
        Me.EntryBox.TabIndex = 6
        Me.EntryBox.Text = "123456789012345678901234"
        '
        'SixthButton
        '
        Me.SixthButton.Location = New System.Drawing.Point(324, 156)
        Me.SixthButton.Name = "btn参照5"
        Me.SixthButton.Size = New System.Drawing.Size(22, 20)
        Me.SixthButton.TabIndex = 2116
        Me.SixthButton.TabStop = False
        Me.SixthButton.Text = "参"
        Me.SixthButton.UseVisualStyleBackColor = True
        '
        'FirstLabel
        '
        Me.FirstLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FirstLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FirstLabel.Location = New System.Drawing.Point(0, 156)
        Me.FirstLabel.Name = "lblタイトル5"
        Me.FirstLabel.Size = New System.Drawing.Size(160, 20)
        Me.FirstLabel.TabIndex = 2115
        Me.FirstLabel.Text = "12345678901234567890"
        Me.FirstLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SecondEntryBox
        '
        Me.SecondEntryBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SecondEntryBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SecondEntryBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.SecondEntryBox.Location = New System.Drawing.Point(164, 156)
        Me.SecondEntryBox.Name = "msk入力項目5"
        Me.SecondEntryBox.Size = New System.Drawing.Size(160, 20)
        Me.SecondEntryBox.TabIndex = 5
        Me.SecondEntryBox.Text = "123456789012345678901234"
        '
        'SeventhButton
        '
        Me.SeventhButton.Location = New System.Drawing.Point(324, 136)
        Me.SeventhButton.Name = "btn参照4"
        Me.SeventhButton.Size = New System.Drawing.Size(22, 20)
        Me.SeventhButton.TabIndex = 2112
        Me.SeventhButton.TabStop = False
        Me.SeventhButton.Text = "参"
        Me.SeventhButton.UseVisualStyleBackColor = True
        '
        'SecondLabel
        '
        Me.SecondLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SecondLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SecondLabel.Location = New System.Drawing.Point(0, 136)
        Me.SecondLabel.Name = "lblタイトル4"
        Me.SecondLabel.Size = New System.Drawing.Size(160, 20)
        Me.SecondLabel.TabIndex = 2111
        Me.SecondLabel.Text = "12345678901234567890"
        Me.SecondLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ThirdEntryBox
        '
        Me.ThirdEntryBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ThirdEntryBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ThirdEntryBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.ThirdEntryBox.Location = New System.Drawing.Point(164, 136)
        Me.ThirdEntryBox.Name = "msk入力項目4"
        Me.ThirdEntryBox.Size = New System.Drawing.Size(160, 20)
        Me.ThirdEntryBox.TabIndex = 4
        Me.ThirdEntryBox.Text = "123456789012345678901234"
        '
        'EighthButton
        '
        Me.EighthButton.Location = New System.Drawing.Point(324, 116)
        Me.EighthButton.Name = "btn参照3"
        Me.EighthButton.Size = New System.Drawing.Size(22, 20)
        Me.EighthButton.TabIndex = 2108
        Me.EighthButton.TabStop = False
        Me.EighthButton.Text = "参"
        Me.EighthButton.UseVisualStyleBackColor = True
        '
        'ThirdLabel
        '
        Me.ThirdLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ThirdLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ThirdLabel.Location = New System.Drawing.Point(0, 116)
        Me.ThirdLabel.Name = "lblタイトル3"
        Me.ThirdLabel.Size = New System.Drawing.Size(160, 20)
        Me.ThirdLabel.TabIndex = 2107
        Me.ThirdLabel.Text = "12345678901234567890"
        Me.ThirdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FourthEntryBox
        '
        Me.FourthEntryBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FourthEntryBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FourthEntryBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.FourthEntryBox.Location = New System.Drawing.Point(164, 116)
        Me.FourthEntryBox.Name = "msk入力項目3"
        Me.FourthEntryBox.Size = New System.Drawing.Size(160, 20)
        Me.FourthEntryBox.TabIndex = 3
        Me.FourthEntryBox.Text = "123456789012345678901234"
        '
        'NinthButton
        '
        Me.NinthButton.Location = New System.Drawing.Point(324, 96)
        Me.NinthButton.Name = "btn参照2"
        Me.NinthButton.Size = New System.Drawing.Size(22, 20)
        Me.NinthButton.TabIndex = 2104
        Me.NinthButton.TabStop = False
        Me.NinthButton.Text = "参"
        Me.NinthButton.UseVisualStyleBackColor = True
        '
        'FourthLabel
        '
        Me.FourthLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FourthLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FourthLabel.Location = New System.Drawing.Point(0, 96)
        Me.FourthLabel.Name = "lblタイトル2"
        Me.FourthLabel.Size = New System.Drawing.Size(160, 20)
        Me.FourthLabel.TabIndex = 2103
        Me.FourthLabel.Text = "12345678901234567890"
        Me.FourthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FifthEntryBox
        '
        Me.FifthEntryBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FifthEntryBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FifthEntryBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.FifthEntryBox.Location = New System.Drawing.Point(164, 96)
        Me.FifthEntryBox.Name = "msk入力項目2"
        Me.FifthEntryBox.Size = New System.Drawing.Size(160, 20)
        Me.FifthEntryBox.TabIndex = 2
        Me.FifthEntryBox.Text = "123456789012345678901234"
        '
        'TenthButton
        '
        Me.TenthButton.Location = New System.Drawing.Point(324, 76)
        Me.TenthButton.Name = "btn参照1"
        Me.TenthButton.Size = New System.Drawing.Size(22, 20)
        Me.TenthButton.TabIndex = 2100
        Me.TenthButton.TabStop = False
        Me.TenthButton.Text = "参"
        Me.TenthButton.UseVisualStyleBackColor = True
        '
        'FifthLabel
        '
        Me.FifthLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FifthLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FifthLabel.Location = New System.Drawing.Point(0, 76)
        Me.FifthLabel.Name = "lblタイトル1"
        Me.FifthLabel.Size = New System.Drawing.Size(160, 20)
        Me.FifthLabel.TabIndex = 2099
        Me.FifthLabel.Text = "12345678901234567890"
        Me.FifthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SixthEntryBox
        '
        Me.SixthEntryBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SixthEntryBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SixthEntryBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.SixthEntryBox.Location = New System.Drawing.Point(164, 76)
        Me.SixthEntryBox.Name = "msk入力項目1"
        Me.SixthEntryBox.Size = New System.Drawing.Size(160, 20)
        Me.SixthEntryBox.TabIndex = 1
        Me.SixthEntryBox.Text = "123456789012345678901234"
        '
        'ScrollBar
        '
        Me.ScrollBar.Location = New System.Drawing.Point(704, 76)
        Me.ScrollBar.Name = "VSclBar"
        Me.ScrollBar.Size = New System.Drawing.Size(20, 136)
        Me.ScrollBar.TabIndex = 2096
        '
        'EleventhButton
        '
        Me.EleventhButton.Location = New System.Drawing.Point(324, 56)
        Me.EleventhButton.Name = "btn参照0"
        Me.EleventhButton.Size = New System.Drawing.Size(22, 20)
        Me.EleventhButton.TabIndex = 2095
        Me.EleventhButton.TabStop = False
        Me.EleventhButton.Text = "参"
        Me.EleventhButton.UseVisualStyleBackColor = True
        '
        'SixthLabel
        '
        Me.SixthLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SixthLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SixthLabel.Location = New System.Drawing.Point(0, 56)
        Me.SixthLabel.Name = "lblタイトル0"
        Me.SixthLabel.Size = New System.Drawing.Size(160, 20)
        Me.SixthLabel.TabIndex = 2094
        Me.SixthLabel.Text = "1234567890123"
        Me.SixthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SeventhEntryBox
        '
        Me.SeventhEntryBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SeventhEntryBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SeventhEntryBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.SeventhEntryBox.Location = New System.Drawing.Point(164, 56)
        Me.SeventhEntryBox.Name = "msk入力項目0"
        Me.SeventhEntryBox.Size = New System.Drawing.Size(160, 20)
        Me.SeventhEntryBox.TabIndex = 0
        Me.SeventhEntryBox.Text = "123456789012345678901234"
        '
        'ResultGrid
        '
        Me.ResultGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultGrid.Location = New System.Drawing.Point(52, 224)
        Me.ResultGrid.Name = "dgv"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.ResultGrid.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.ResultGrid.RowTemplate.Height = 21
        Me.ResultGrid.Size = New System.Drawing.Size(648, 140)
        Me.ResultGrid.TabIndex = 2092
        Me.ResultGrid.TabStop = False
        '
        'TwelfthButton
        '
        Me.TwelfthButton.Font = New System.Drawing.Font("MS UI Gothic", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TwelfthButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TwelfthButton.Location = New System.Drawing.Point(12, 413)
        Me.TwelfthButton.Name = "btn画面印刷"
        Me.TwelfthButton.Size = New System.Drawing.Size(84, 23)
        Me.TwelfthButton.TabIndex = 2091
        Me.TwelfthButton.TabStop = False
        Me.TwelfthButton.Text = "表示印刷"
        Me.TwelfthButton.UseVisualStyleBackColor = True
        '
        'SeventhLabel
        '
        Me.SeventhLabel.AutoEllipsis = True
        Me.SeventhLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SeventhLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SeventhLabel.ForeColor = System.Drawing.Color.Blue
        Me.SeventhLabel.Location = New System.Drawing.Point(8, 436)
        Me.SeventhLabel.Name = "lblStatusBar"
        Me.SeventhLabel.Size = New System.Drawing.Size(736, 21)
        Me.SeventhLabel.TabIndex = 2090
        Me.SeventhLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SelectorCombo
        '
        Me.SelectorCombo.AllowDrop = True
        Me.SelectorCombo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SelectorCombo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SelectorCombo.FormattingEnabled = True
        Me.SelectorCombo.Location = New System.Drawing.Point(0, 28)
        Me.SelectorCombo.MaxDropDownItems = 30
        Me.SelectorCombo.Name = "CmbSQLTextFile"
        Me.SelectorCombo.Size = New System.Drawing.Size(700, 23)
        Me.SelectorCombo.TabIndex = 2126
        Me.SelectorCombo.TabStop = False
        '
        'NoteBox
        '
        Me.NoteBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NoteBox.Location = New System.Drawing.Point(640, 284)
        Me.NoteBox.Multiline = True
        Me.NoteBox.Name = "txt説明"
        Me.NoteBox.ReadOnly = True
        Me.NoteBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.NoteBox.Size = New System.Drawing.Size(116, 92)
        Me.NoteBox.TabIndex = 2127
        Me.NoteBox.TabStop = False
        Me.NoteBox.WordWrap = False
        '
        'ThirteenthButton
        '
        Me.ThirteenthButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ThirteenthButton.Location = New System.Drawing.Point(704, 28)
        Me.ThirteenthButton.Name = "btnSQL読込"
        Me.ThirteenthButton.Size = New System.Drawing.Size(48, 24)
        Me.ThirteenthButton.TabIndex = 2128
        Me.ThirteenthButton.TabStop = False
        Me.ThirteenthButton.Text = "読込"
        Me.ThirteenthButton.UseVisualStyleBackColor = True
        '
        'EighthEntryBox
        '
        Me.EighthEntryBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EighthEntryBox.Location = New System.Drawing.Point(820, 420)
        Me.EighthEntryBox.Name = "MskTmp"
        Me.EighthEntryBox.Size = New System.Drawing.Size(160, 20)
        Me.EighthEntryBox.TabIndex = 2129
        Me.EighthEntryBox.Text = "123456789012345678901234"
        Me.EighthEntryBox.Visible = False
        '
        'DetailBox
        '
        Me.DetailBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DetailBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DetailBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DetailBox.ForeColor = System.Drawing.Color.Gray
        Me.DetailBox.Location = New System.Drawing.Point(352, 60)
        Me.DetailBox.Name = "txt項目説明0"
        Me.DetailBox.Size = New System.Drawing.Size(736, 13)
        Me.DetailBox.TabIndex = 2130
        Me.DetailBox.TabStop = False
        Me.DetailBox.Text = "ｄｄｄ"
        '
        'ValueBox
        '
        Me.ValueBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ValueBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ValueBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ValueBox.ForeColor = System.Drawing.Color.Gray
        Me.ValueBox.Location = New System.Drawing.Point(352, 80)
        Me.ValueBox.Name = "txt項目説明1"
        Me.ValueBox.Size = New System.Drawing.Size(736, 13)
        Me.ValueBox.TabIndex = 2131
        Me.ValueBox.TabStop = False
        '
        'TitleBox
        '
        Me.TitleBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TitleBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TitleBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleBox.ForeColor = System.Drawing.Color.Gray
        Me.TitleBox.Location = New System.Drawing.Point(352, 100)
        Me.TitleBox.Name = "txt項目説明2"
        Me.TitleBox.Size = New System.Drawing.Size(736, 13)
        Me.TitleBox.TabIndex = 2132
        Me.TitleBox.TabStop = False
        '
        'CodeBox
        '
        Me.CodeBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CodeBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CodeBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CodeBox.ForeColor = System.Drawing.Color.Gray
        Me.CodeBox.Location = New System.Drawing.Point(352, 120)
        Me.CodeBox.Name = "txt項目説明3"
        Me.CodeBox.Size = New System.Drawing.Size(736, 13)
        Me.CodeBox.TabIndex = 2133
        Me.CodeBox.TabStop = False
        '
        'AmountBox
        '
        Me.AmountBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.AmountBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.AmountBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AmountBox.ForeColor = System.Drawing.Color.Gray
        Me.AmountBox.Location = New System.Drawing.Point(352, 140)
        Me.AmountBox.Name = "txt項目説明4"
        Me.AmountBox.Size = New System.Drawing.Size(736, 13)
        Me.AmountBox.TabIndex = 2134
        Me.AmountBox.TabStop = False
        '
        'DateBox
        '
        Me.DateBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DateBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DateBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateBox.ForeColor = System.Drawing.Color.Gray
        Me.DateBox.Location = New System.Drawing.Point(352, 160)
        Me.DateBox.Name = "txt項目説明5"
        Me.DateBox.Size = New System.Drawing.Size(736, 13)
        Me.DateBox.TabIndex = 2135
        Me.DateBox.TabStop = False
        '
        'RemarkBox
        '
        Me.RemarkBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RemarkBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RemarkBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RemarkBox.ForeColor = System.Drawing.Color.Gray
        Me.RemarkBox.Location = New System.Drawing.Point(352, 180)
        Me.RemarkBox.Name = "txt項目説明6"
        Me.RemarkBox.Size = New System.Drawing.Size(736, 13)
        Me.RemarkBox.TabIndex = 2136
        Me.RemarkBox.TabStop = False
        '
        'PrintPreviewDialog
        '
        Me.PrintPreviewDialog.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog.Enabled = True
        Me.PrintPreviewDialog.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog.Visible = False
        '
        'FirstButton2
        '
        Me.FirstButton2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FirstButton2.Location = New System.Drawing.Point(268, 408)
        Me.FirstButton2.Name = "btn直接印刷"
        Me.FirstButton2.Size = New System.Drawing.Size(84, 23)
        Me.FirstButton2.TabIndex = 2137
        Me.FirstButton2.TabStop = False
        Me.FirstButton2.Text = "直接印刷"
        Me.FirstButton2.UseVisualStyleBackColor = True
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.FirstTabPage)
        Me.MainTabControl.Controls.Add(Me.SecondTabPage)
        Me.MainTabControl.Controls.Add(Me.SeventhTabPage)
        Me.MainTabControl.Controls.Add(Me.EighthTabPage)
        Me.MainTabControl.Location = New System.Drawing.Point(792, 218)
        Me.MainTabControl.Name = "TabEx01"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(620, 256)
        Me.MainTabControl.TabIndex = 2138
        '
        'FirstTabPage
        '
        Me.FirstTabPage.Controls.Add(Me.TableInitButton)
        Me.FirstTabPage.Controls.Add(Me.TwelfthLabel)
        Me.FirstTabPage.Controls.Add(Me.TenthButton2)
        Me.FirstTabPage.Controls.Add(Me.FirstRadioButton)
        Me.FirstTabPage.Controls.Add(Me.SecondRadioButton)
        Me.FirstTabPage.Controls.Add(Me.NinthButton2)
        Me.FirstTabPage.Controls.Add(Me.ThirdComboBox)
        Me.FirstTabPage.Controls.Add(Me.EleventhLabel)
        Me.FirstTabPage.Controls.Add(Me.TwelfthTextBox)
        Me.FirstTabPage.Controls.Add(Me.ThirteenthTextBox)
        Me.FirstTabPage.Controls.Add(Me.FourteenthTextBox)
        Me.FirstTabPage.Controls.Add(Me.FifteenthTextBox)
        Me.FirstTabPage.Controls.Add(Me.NinthTextBox)
        Me.FirstTabPage.Controls.Add(Me.TenthTextBox)
        Me.FirstTabPage.Controls.Add(Me.EleventhTextBox)
        Me.FirstTabPage.Controls.Add(Me.EighthButton2)
        Me.FirstTabPage.Controls.Add(Me.FifthButton2)
        Me.FirstTabPage.Controls.Add(Me.FifthTextBox)
        Me.FirstTabPage.Controls.Add(Me.SixthTextBox)
        Me.FirstTabPage.Controls.Add(Me.SeventhTextBox)
        Me.FirstTabPage.Controls.Add(Me.FourthButton2)
        Me.FirstTabPage.Controls.Add(Me.FirstComboBox)
        Me.FirstTabPage.Controls.Add(Me.SecondTextBox)
        Me.FirstTabPage.Controls.Add(Me.ThirdButton2)
        Me.FirstTabPage.Controls.Add(Me.ThirdLabel2)
        Me.FirstTabPage.Controls.Add(Me.FourthLabel2)
        Me.FirstTabPage.Controls.Add(Me.SecondLabel2)
        Me.FirstTabPage.Controls.Add(Me.FirstTextBox)
        Me.FirstTabPage.Controls.Add(Me.SecondButton2)
        Me.FirstTabPage.Location = New System.Drawing.Point(4, 22)
        Me.FirstTabPage.Name = "TbPgex01"
        Me.FirstTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.FirstTabPage.Size = New System.Drawing.Size(612, 230)
        Me.FirstTabPage.TabIndex = 0
        Me.FirstTabPage.Text = " バーコード読取 "
        Me.FirstTabPage.UseVisualStyleBackColor = True
        '
        'TableInitButton
        '
        Me.TableInitButton.Location = New System.Drawing.Point(4, 64)
        Me.TableInitButton.Name = "btnex01_テーブル初期化"
        Me.TableInitButton.Size = New System.Drawing.Size(88, 24)
        Me.TableInitButton.TabIndex = 2177
        Me.TableInitButton.TabStop = False
        Me.TableInitButton.Text = "ﾃｰﾌﾞﾙ初期化"
        Me.TableInitButton.UseVisualStyleBackColor = True
        '
        'TwelfthLabel
        '
        Me.TwelfthLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TwelfthLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TwelfthLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TwelfthLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TwelfthLabel.ForeColor = System.Drawing.Color.Blue
        Me.TwelfthLabel.Location = New System.Drawing.Point(3, 3)
        Me.TwelfthLabel.Name = "lblタイトル"
        Me.TwelfthLabel.Size = New System.Drawing.Size(606, 20)
        Me.TwelfthLabel.TabIndex = 2176
        Me.TwelfthLabel.Text = "バーコード処理"
        Me.TwelfthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TenthButton2
        '
        Me.TenthButton2.Location = New System.Drawing.Point(3, 112)
        Me.TenthButton2.Name = "btn取込確認"
        Me.TenthButton2.Size = New System.Drawing.Size(88, 24)
        Me.TenthButton2.TabIndex = 2155
        Me.TenthButton2.TabStop = False
        Me.TenthButton2.Text = "取込 確認"
        Me.TenthButton2.UseVisualStyleBackColor = True
        '
        'FirstRadioButton
        '
        Me.FirstRadioButton.AutoSize = True
        Me.FirstRadioButton.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FirstRadioButton.Location = New System.Drawing.Point(128, 32)
        Me.FirstRadioButton.Name = "RdBex01_確認"
        Me.FirstRadioButton.Size = New System.Drawing.Size(105, 19)
        Me.FirstRadioButton.TabIndex = 2154
        Me.FirstRadioButton.Text = "確認再読込"
        Me.FirstRadioButton.UseVisualStyleBackColor = True
        '
        'SecondRadioButton
        '
        Me.SecondRadioButton.AutoSize = True
        Me.SecondRadioButton.Checked = True
        Me.SecondRadioButton.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SecondRadioButton.Location = New System.Drawing.Point(20, 32)
        Me.SecondRadioButton.Name = "RdBex01_本番"
        Me.SecondRadioButton.Size = New System.Drawing.Size(89, 19)
        Me.SecondRadioButton.TabIndex = 2153
        Me.SecondRadioButton.TabStop = True
        Me.SecondRadioButton.Text = "本番読込"
        Me.SecondRadioButton.UseVisualStyleBackColor = True
        '
        'NinthButton2
        '
        Me.NinthButton2.Location = New System.Drawing.Point(363, 139)
        Me.NinthButton2.Name = "btnex01_ロット削除"
        Me.NinthButton2.Size = New System.Drawing.Size(56, 20)
        Me.NinthButton2.TabIndex = 2152
        Me.NinthButton2.TabStop = False
        Me.NinthButton2.Text = "ﾛｯﾄ削除"
        Me.NinthButton2.UseVisualStyleBackColor = True
        '
        'ThirdComboBox
        '
        Me.ThirdComboBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ThirdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ThirdComboBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ThirdComboBox.FormattingEnabled = True
        Me.ThirdComboBox.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ThirdComboBox.Location = New System.Drawing.Point(316, 32)
        Me.ThirdComboBox.MaxDropDownItems = 12
        Me.ThirdComboBox.Name = "cmbex01_作業種別"
        Me.ThirdComboBox.Size = New System.Drawing.Size(40, 23)
        Me.ThirdComboBox.TabIndex = 2151
        Me.ThirdComboBox.TabStop = False
        '
        'EleventhLabel
        '
        Me.EleventhLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EleventhLabel.Location = New System.Drawing.Point(236, 36)
        Me.EleventhLabel.Name = "Label9"
        Me.EleventhLabel.Size = New System.Drawing.Size(68, 12)
        Me.EleventhLabel.TabIndex = 2150
        Me.EleventhLabel.Text = "作業種別"
        Me.EleventhLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TwelfthTextBox
        '
        Me.TwelfthTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TwelfthTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TwelfthTextBox.ForeColor = System.Drawing.Color.Gray
        Me.TwelfthTextBox.Location = New System.Drawing.Point(364, 32)
        Me.TwelfthTextBox.Multiline = True
        Me.TwelfthTextBox.Name = "txtex01_作業種別名"
        Me.TwelfthTextBox.Size = New System.Drawing.Size(168, 19)
        Me.TwelfthTextBox.TabIndex = 2149
        Me.TwelfthTextBox.TabStop = False
        Me.TwelfthTextBox.Text = "補助条件1"
        '
        'ThirteenthTextBox
        '
        Me.ThirteenthTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ThirteenthTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ThirteenthTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ThirteenthTextBox.Location = New System.Drawing.Point(448, 176)
        Me.ThirteenthTextBox.Multiline = True
        Me.ThirteenthTextBox.Name = "txtex01_追加条件名3"
        Me.ThirteenthTextBox.Size = New System.Drawing.Size(60, 19)
        Me.ThirteenthTextBox.TabIndex = 2147
        Me.ThirteenthTextBox.TabStop = False
        Me.ThirteenthTextBox.Text = "補助条件1"
        '
        'FourteenthTextBox
        '
        Me.FourteenthTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.FourteenthTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FourteenthTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FourteenthTextBox.Location = New System.Drawing.Point(300, 176)
        Me.FourteenthTextBox.Multiline = True
        Me.FourteenthTextBox.Name = "txtex01_追加条件名2"
        Me.FourteenthTextBox.Size = New System.Drawing.Size(60, 19)
        Me.FourteenthTextBox.TabIndex = 2146
        Me.FourteenthTextBox.TabStop = False
        Me.FourteenthTextBox.Text = "補助条件1"
        '
        'FifteenthTextBox
        '
        Me.FifteenthTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.FifteenthTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FifteenthTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FifteenthTextBox.Location = New System.Drawing.Point(156, 176)
        Me.FifteenthTextBox.Multiline = True
        Me.FifteenthTextBox.Name = "txtex01_追加条件名1"
        Me.FifteenthTextBox.Size = New System.Drawing.Size(60, 19)
        Me.FifteenthTextBox.TabIndex = 2145
        Me.FifteenthTextBox.TabStop = False
        Me.FifteenthTextBox.Text = "補助条件1"
        '
        'NinthTextBox
        '
        Me.NinthTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NinthTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NinthTextBox.Location = New System.Drawing.Point(512, 176)
        Me.NinthTextBox.Multiline = True
        Me.NinthTextBox.Name = "txtex01_抽出条件3"
        Me.NinthTextBox.Size = New System.Drawing.Size(76, 19)
        Me.NinthTextBox.TabIndex = 2144
        Me.NinthTextBox.TabStop = False
        '
        'TenthTextBox
        '
        Me.TenthTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TenthTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TenthTextBox.Location = New System.Drawing.Point(364, 176)
        Me.TenthTextBox.Multiline = True
        Me.TenthTextBox.Name = "txtex01_抽出条件2"
        Me.TenthTextBox.Size = New System.Drawing.Size(76, 19)
        Me.TenthTextBox.TabIndex = 2142
        Me.TenthTextBox.TabStop = False
        '
        'EleventhTextBox
        '
        Me.EleventhTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EleventhTextBox.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EleventhTextBox.Location = New System.Drawing.Point(220, 176)
        Me.EleventhTextBox.Multiline = True
        Me.EleventhTextBox.Name = "txtex01_抽出条件1"
        Me.EleventhTextBox.Size = New System.Drawing.Size(76, 19)
        Me.EleventhTextBox.TabIndex = 2140
        Me.EleventhTextBox.TabStop = False
        '
        'EighthButton2
        '
        Me.EighthButton2.Location = New System.Drawing.Point(4, 172)
        Me.EighthButton2.Name = "btnex01_読取後処理"
        Me.EighthButton2.Size = New System.Drawing.Size(144, 24)
        Me.EighthButton2.TabIndex = 2138
        Me.EighthButton2.TabStop = False
        Me.EighthButton2.Text = "読取後処理"
        Me.EighthButton2.UseVisualStyleBackColor = True
        '
        'FifthButton2
        '
        Me.FifthButton2.Location = New System.Drawing.Point(91, 112)
        Me.FifthButton2.Name = "btnex01_クリア"
        Me.FifthButton2.Size = New System.Drawing.Size(56, 24)
        Me.FifthButton2.TabIndex = 2137
        Me.FifthButton2.TabStop = False
        Me.FifthButton2.Text = "画ｸﾘｱ"
        Me.FifthButton2.UseVisualStyleBackColor = True
        '
        'FifthTextBox
        '
        Me.FifthTextBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FifthTextBox.Location = New System.Drawing.Point(364, 112)
        Me.FifthTextBox.Multiline = True
        Me.FifthTextBox.Name = "txtex01_BarCode04"
        Me.FifthTextBox.Size = New System.Drawing.Size(172, 24)
        Me.FifthTextBox.TabIndex = 2136
        Me.FifthTextBox.TabStop = False
        '
        'SixthTextBox
        '
        Me.SixthTextBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SixthTextBox.Location = New System.Drawing.Point(364, 88)
        Me.SixthTextBox.Multiline = True
        Me.SixthTextBox.Name = "txtex01_BarCode03"
        Me.SixthTextBox.Size = New System.Drawing.Size(172, 24)
        Me.SixthTextBox.TabIndex = 2135
        Me.SixthTextBox.TabStop = False
        '
        'SeventhTextBox
        '
        Me.SeventhTextBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SeventhTextBox.Location = New System.Drawing.Point(156, 112)
        Me.SeventhTextBox.Multiline = True
        Me.SeventhTextBox.Name = "txtex01_BarCode02"
        Me.SeventhTextBox.Size = New System.Drawing.Size(204, 24)
        Me.SeventhTextBox.TabIndex = 2134
        Me.SeventhTextBox.TabStop = False
        '
        'FourthButton2
        '
        Me.FourthButton2.Location = New System.Drawing.Point(296, 139)
        Me.FourthButton2.Name = "btnex01_ロット参照"
        Me.FourthButton2.Size = New System.Drawing.Size(64, 20)
        Me.FourthButton2.TabIndex = 2133
        Me.FourthButton2.TabStop = False
        Me.FourthButton2.Text = "ロット参照"
        Me.FourthButton2.UseVisualStyleBackColor = True
        '
        'FirstComboBox
        '
        Me.FirstComboBox.FormattingEnabled = True
        Me.FirstComboBox.Items.AddRange(New Object() {"画面", "印刷", "エクセル"})
        Me.FirstComboBox.Location = New System.Drawing.Point(92, 139)
        Me.FirstComboBox.Name = "Cmbex01_出力先_プルーフリスト"
        Me.FirstComboBox.Size = New System.Drawing.Size(52, 20)
        Me.FirstComboBox.TabIndex = 2132
        Me.FirstComboBox.TabStop = False
        '
        'SecondTextBox
        '
        Me.SecondTextBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.SecondTextBox.Location = New System.Drawing.Point(156, 140)
        Me.SecondTextBox.Multiline = True
        Me.SecondTextBox.Name = "txtex01_Print_LotNo"
        Me.SecondTextBox.Size = New System.Drawing.Size(140, 19)
        Me.SecondTextBox.TabIndex = 2131
        Me.SecondTextBox.TabStop = False
        '
        'ThirdButton2
        '
        Me.ThirdButton2.Location = New System.Drawing.Point(3, 139)
        Me.ThirdButton2.Name = "btnex01_プルーフリスト"
        Me.ThirdButton2.Size = New System.Drawing.Size(88, 24)
        Me.ThirdButton2.TabIndex = 2130
        Me.ThirdButton2.TabStop = False
        Me.ThirdButton2.Text = "プルーフリスト"
        Me.ThirdButton2.UseVisualStyleBackColor = True
        '
        'ThirdLabel2
        '
        Me.ThirdLabel2.Location = New System.Drawing.Point(156, 68)
        Me.ThirdLabel2.Name = "lblex01_LotNo"
        Me.ThirdLabel2.Size = New System.Drawing.Size(176, 12)
        Me.ThirdLabel2.TabIndex = 2129
        Me.ThirdLabel2.Text = "ロット番号"
        Me.ThirdLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FourthLabel2
        '
        Me.FourthLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FourthLabel2.Location = New System.Drawing.Point(92, 68)
        Me.FourthLabel2.Name = "Label1"
        Me.FourthLabel2.Size = New System.Drawing.Size(60, 12)
        Me.FourthLabel2.TabIndex = 2128
        Me.FourthLabel2.Text = "ロット番号"
        Me.FourthLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SecondLabel2
        '
        Me.SecondLabel2.Location = New System.Drawing.Point(364, 68)
        Me.SecondLabel2.Name = "lblex01_Cnt"
        Me.SecondLabel2.Size = New System.Drawing.Size(84, 12)
        Me.SecondLabel2.TabIndex = 2127
        Me.SecondLabel2.Text = "件数= 123456"
        Me.SecondLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FirstTextBox
        '
        Me.FirstTextBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FirstTextBox.Location = New System.Drawing.Point(156, 88)
        Me.FirstTextBox.Multiline = True
        Me.FirstTextBox.Name = "txtex01_BarCode01"
        Me.FirstTextBox.Size = New System.Drawing.Size(204, 24)
        Me.FirstTextBox.TabIndex = 2126
        Me.FirstTextBox.TabStop = False
        Me.FirstTextBox.Text = "１２３４５"
        '
        'SecondButton2
        '
        Me.SecondButton2.Location = New System.Drawing.Point(4, 88)
        Me.SecondButton2.Name = "btnex01_作業開始"
        Me.SecondButton2.Size = New System.Drawing.Size(144, 24)
        Me.SecondButton2.TabIndex = 2125
        Me.SecondButton2.TabStop = False
        Me.SecondButton2.Text = "取込開始 "
        Me.SecondButton2.UseVisualStyleBackColor = True
        '
        'SecondTabPage
        '
        Me.SecondTabPage.Controls.Add(Me.NinthLabel)
        Me.SecondTabPage.Controls.Add(Me.TenthLabel)
        Me.SecondTabPage.Controls.Add(Me.SeventhButton2)
        Me.SecondTabPage.Controls.Add(Me.EighthTextBox)
        Me.SecondTabPage.Controls.Add(Me.SixthButton2)
        Me.SecondTabPage.Controls.Add(Me.SecondComboBox)
        Me.SecondTabPage.Controls.Add(Me.EighthLabel)
        Me.SecondTabPage.Controls.Add(Me.FourthTextBox)
        Me.SecondTabPage.Controls.Add(Me.SixthLabel2)
        Me.SecondTabPage.Controls.Add(Me.SeventhLabel2)
        Me.SecondTabPage.Controls.Add(Me.ThirdTextBox)
        Me.SecondTabPage.Controls.Add(Me.FifthLabel2)
        Me.SecondTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SecondTabPage.Name = "TbPgex02"
        Me.SecondTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.SecondTabPage.Size = New System.Drawing.Size(612, 230)
        Me.SecondTabPage.TabIndex = 1
        Me.SecondTabPage.Text = " 環境設定(1) "
        Me.SecondTabPage.UseVisualStyleBackColor = True
        '
        'NinthLabel
        '
        Me.NinthLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.NinthLabel.Location = New System.Drawing.Point(4, 120)
        Me.NinthLabel.Name = "Label7"
        Me.NinthLabel.Size = New System.Drawing.Size(120, 12)
        Me.NinthLabel.TabIndex = 2142
        Me.NinthLabel.Text = "実行SQL文ファイル"
        Me.NinthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TenthLabel
        '
        Me.TenthLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TenthLabel.Location = New System.Drawing.Point(4, 104)
        Me.TenthLabel.Name = "Label8"
        Me.TenthLabel.Size = New System.Drawing.Size(120, 12)
        Me.TenthLabel.TabIndex = 2141
        Me.TenthLabel.Text = "ロット 読込完了後"
        Me.TenthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SeventhButton2
        '
        Me.SeventhButton2.Location = New System.Drawing.Point(504, 100)
        Me.SeventhButton2.Name = "btnex01_読込後実行SQL参照"
        Me.SeventhButton2.Size = New System.Drawing.Size(28, 32)
        Me.SeventhButton2.TabIndex = 2140
        Me.SeventhButton2.TabStop = False
        Me.SeventhButton2.Text = "参照"
        Me.SeventhButton2.UseVisualStyleBackColor = True
        '
        'EighthTextBox
        '
        Me.EighthTextBox.AllowDrop = True
        Me.EighthTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EighthTextBox.Location = New System.Drawing.Point(128, 100)
        Me.EighthTextBox.Multiline = True
        Me.EighthTextBox.Name = "txtex01_読込後バッチ実行SQL"
        Me.EighthTextBox.Size = New System.Drawing.Size(376, 36)
        Me.EighthTextBox.TabIndex = 2139
        Me.EighthTextBox.TabStop = False
        '
        'SixthButton2
        '
        Me.SixthButton2.Location = New System.Drawing.Point(504, 60)
        Me.SixthButton2.Name = "btnex01_read実行SQL参照"
        Me.SixthButton2.Size = New System.Drawing.Size(28, 36)
        Me.SixthButton2.TabIndex = 2138
        Me.SixthButton2.TabStop = False
        Me.SixthButton2.Text = "参照"
        Me.SixthButton2.UseVisualStyleBackColor = True
        '
        'SecondComboBox
        '
        Me.SecondComboBox.FormattingEnabled = True
        Me.SecondComboBox.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.SecondComboBox.Location = New System.Drawing.Point(128, 4)
        Me.SecondComboBox.Name = "cmbex01_BarCode入力項目数"
        Me.SecondComboBox.Size = New System.Drawing.Size(44, 20)
        Me.SecondComboBox.TabIndex = 2135
        Me.SecondComboBox.TabStop = False
        '
        'EighthLabel
        '
        Me.EighthLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EighthLabel.Location = New System.Drawing.Point(4, 4)
        Me.EighthLabel.Name = "Label6"
        Me.EighthLabel.Size = New System.Drawing.Size(120, 20)
        Me.EighthLabel.TabIndex = 2134
        Me.EighthLabel.Text = "BarCode入力項目数"
        Me.EighthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FourthTextBox
        '
        Me.FourthTextBox.AllowDrop = True
        Me.FourthTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FourthTextBox.Location = New System.Drawing.Point(128, 60)
        Me.FourthTextBox.Multiline = True
        Me.FourthTextBox.Name = "txtex01_read実行SQL"
        Me.FourthTextBox.Size = New System.Drawing.Size(376, 36)
        Me.FourthTextBox.TabIndex = 2133
        Me.FourthTextBox.TabStop = False
        '
        'SixthLabel2
        '
        Me.SixthLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SixthLabel2.Location = New System.Drawing.Point(4, 80)
        Me.SixthLabel2.Name = "Label5"
        Me.SixthLabel2.Size = New System.Drawing.Size(120, 12)
        Me.SixthLabel2.TabIndex = 2132
        Me.SixthLabel2.Text = "実行SQL文ファイル"
        Me.SixthLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SeventhLabel2
        '
        Me.SeventhLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SeventhLabel2.Location = New System.Drawing.Point(4, 64)
        Me.SeventhLabel2.Name = "Label4"
        Me.SeventhLabel2.Size = New System.Drawing.Size(120, 12)
        Me.SeventhLabel2.TabIndex = 2131
        Me.SeventhLabel2.Text = "一件 BarCode 読込後"
        Me.SeventhLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ThirdTextBox
        '
        Me.ThirdTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ThirdTextBox.Location = New System.Drawing.Point(128, 24)
        Me.ThirdTextBox.Multiline = True
        Me.ThirdTextBox.Name = "txtex01_プルーフリスト印刷項目"
        Me.ThirdTextBox.Size = New System.Drawing.Size(404, 32)
        Me.ThirdTextBox.TabIndex = 2130
        Me.ThirdTextBox.TabStop = False
        '
        'FifthLabel2
        '
        Me.FifthLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FifthLabel2.Location = New System.Drawing.Point(4, 24)
        Me.FifthLabel2.Name = "lblex01_プルーフリスト印刷項目"
        Me.FifthLabel2.Size = New System.Drawing.Size(120, 20)
        Me.FifthLabel2.TabIndex = 2129
        Me.FifthLabel2.Text = "プルーフリスト印刷項目"
        Me.FifthLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SeventhTabPage
        '
        Me.SeventhTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SeventhTabPage.Name = "TbPgex03"
        Me.SeventhTabPage.Size = New System.Drawing.Size(612, 230)
        Me.SeventhTabPage.TabIndex = 2
        Me.SeventhTabPage.Text = " 環境設定(2) "
        Me.SeventhTabPage.UseVisualStyleBackColor = True
        '
        'EighthTabPage
        '
        Me.EighthTabPage.Location = New System.Drawing.Point(4, 22)
        Me.EighthTabPage.Name = "TbPgex04"
        Me.EighthTabPage.Size = New System.Drawing.Size(612, 230)
        Me.EighthTabPage.TabIndex = 3
        Me.EighthTabPage.Text = " 環境設定(3) "
        Me.EighthTabPage.UseVisualStyleBackColor = True
        '
        'SecondTabControl
        '
        Me.SecondTabControl.Controls.Add(Me.ThirdTabPage)
        Me.SecondTabControl.Controls.Add(Me.FourthTabPage)
        Me.SecondTabControl.Controls.Add(Me.NinthTabPage)
        Me.SecondTabControl.Controls.Add(Me.TenthTabPage)
        Me.SecondTabControl.Location = New System.Drawing.Point(176, 140)
        Me.SecondTabControl.Name = "TabEx02"
        Me.SecondTabControl.SelectedIndex = 0
        Me.SecondTabControl.Size = New System.Drawing.Size(612, 256)
        Me.SecondTabControl.TabIndex = 2139
        '
        'ThirdTabPage
        '
        Me.ThirdTabPage.Controls.Add(Me.XlsExportButton)
        Me.ThirdTabPage.Controls.Add(Me.CreateFlagMessageLabel)
        Me.ThirdTabPage.Controls.Add(Me.AfterReadReserveAButton)
        Me.ThirdTabPage.Controls.Add(Me.JobNameBox)
        Me.ThirdTabPage.Controls.Add(Me.JobNumberLabel)
        Me.ThirdTabPage.Controls.Add(Me.JobNumberCombo)
        Me.ThirdTabPage.Controls.Add(Me.AfterReadTitleLabel)
        Me.ThirdTabPage.Controls.Add(Me.Where03Box)
        Me.ThirdTabPage.Controls.Add(Me.Where02Box)
        Me.ThirdTabPage.Controls.Add(Me.Where01Box)
        Me.ThirdTabPage.Controls.Add(Me.Where03Label)
        Me.ThirdTabPage.Controls.Add(Me.Where02Label)
        Me.ThirdTabPage.Controls.Add(Me.Where01Label)
        Me.ThirdTabPage.Controls.Add(Me.AfterReadButton)
        Me.ThirdTabPage.Controls.Add(Me.ExcelReadButton)
        Me.ThirdTabPage.Controls.Add(Me.SheetLookupButton)
        Me.ThirdTabPage.Controls.Add(Me.SheetNameLabel)
        Me.ThirdTabPage.Controls.Add(Me.SheetNameBox)
        Me.ThirdTabPage.Controls.Add(Me.ExcelFileLookupButton)
        Me.ThirdTabPage.Controls.Add(Me.ExcelFileLabel)
        Me.ThirdTabPage.Controls.Add(Me.ExcelFileNameBox)
        Me.ThirdTabPage.Controls.Add(Me.ExcelTitleLabel)
        Me.ThirdTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ThirdTabPage.Name = "TabPage1"
        Me.ThirdTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ThirdTabPage.Size = New System.Drawing.Size(604, 230)
        Me.ThirdTabPage.TabIndex = 0
        Me.ThirdTabPage.Text = "エクセル読込処理"
        Me.ThirdTabPage.UseVisualStyleBackColor = True
        '
        'XlsExportButton
        '
        Me.XlsExportButton.Location = New System.Drawing.Point(8, 124)
        Me.XlsExportButton.Name = "btnex02_Xls出力"
        Me.XlsExportButton.Size = New System.Drawing.Size(32, 24)
        Me.XlsExportButton.TabIndex = 2218
        Me.XlsExportButton.TabStop = False
        Me.XlsExportButton.Text = "Xls"
        Me.XlsExportButton.UseVisualStyleBackColor = True
        '
        'CreateFlagMessageLabel
        '
        Me.CreateFlagMessageLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CreateFlagMessageLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CreateFlagMessageLabel.Location = New System.Drawing.Point(404, 100)
        Me.CreateFlagMessageLabel.Name = "Lblex02_CreateFGMsg"
        Me.CreateFlagMessageLabel.Size = New System.Drawing.Size(148, 20)
        Me.CreateFlagMessageLabel.TabIndex = 2217
        Me.CreateFlagMessageLabel.Text = "①ｴｸｾﾙﾌｧｲﾙ名"
        Me.CreateFlagMessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AfterReadReserveAButton
        '
        Me.AfterReadReserveAButton.Location = New System.Drawing.Point(8, 172)
        Me.AfterReadReserveAButton.Name = "btnex02_読込後処理予備A"
        Me.AfterReadReserveAButton.Size = New System.Drawing.Size(160, 24)
        Me.AfterReadReserveAButton.TabIndex = 2216
        Me.AfterReadReserveAButton.TabStop = False
        Me.AfterReadReserveAButton.Text = "．読込後処理  予備A"
        Me.AfterReadReserveAButton.UseVisualStyleBackColor = True
        '
        'JobNameBox
        '
        Me.JobNameBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JobNameBox.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.JobNameBox.Enabled = False
        Me.JobNameBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JobNameBox.Location = New System.Drawing.Point(136, 26)
        Me.JobNameBox.Multiline = True
        Me.JobNameBox.Name = "txtex02_作業番号名"
        Me.JobNameBox.Size = New System.Drawing.Size(428, 24)
        Me.JobNameBox.TabIndex = 2215
        Me.JobNameBox.TabStop = False
        Me.JobNameBox.Text = "１２３４５"
        '
        'JobNumberLabel
        '
        Me.JobNumberLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JobNumberLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.JobNumberLabel.Location = New System.Drawing.Point(21, 28)
        Me.JobNumberLabel.Name = "Label14"
        Me.JobNumberLabel.Size = New System.Drawing.Size(65, 20)
        Me.JobNumberLabel.TabIndex = 2214
        Me.JobNumberLabel.Text = "作業番号"
        Me.JobNumberLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'JobNumberCombo
        '
        Me.JobNumberCombo.FormattingEnabled = True
        Me.JobNumberCombo.Items.AddRange(New Object() {"6", "7", "M", "W"})
        Me.JobNumberCombo.Location = New System.Drawing.Point(92, 28)
        Me.JobNumberCombo.MaxDropDownItems = 12
        Me.JobNumberCombo.Name = "Cmbex02_作業番号"
        Me.JobNumberCombo.Size = New System.Drawing.Size(40, 20)
        Me.JobNumberCombo.TabIndex = 2213
        '
        'AfterReadTitleLabel
        '
        Me.AfterReadTitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AfterReadTitleLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AfterReadTitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AfterReadTitleLabel.ForeColor = System.Drawing.Color.Blue
        Me.AfterReadTitleLabel.Location = New System.Drawing.Point(180, 124)
        Me.AfterReadTitleLabel.Name = "Label2"
        Me.AfterReadTitleLabel.Size = New System.Drawing.Size(372, 20)
        Me.AfterReadTitleLabel.TabIndex = 2212
        Me.AfterReadTitleLabel.Text = "読込後処理 実行条件"
        Me.AfterReadTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Where03Box
        '
        Me.Where03Box.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Where03Box.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Where03Box.Location = New System.Drawing.Point(348, 196)
        Me.Where03Box.Multiline = True
        Me.Where03Box.Name = "txtex02_Where03"
        Me.Where03Box.Size = New System.Drawing.Size(204, 24)
        Me.Where03Box.TabIndex = 2211
        Me.Where03Box.TabStop = False
        Me.Where03Box.Text = "１２３４５"
        '
        'Where02Box
        '
        Me.Where02Box.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Where02Box.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Where02Box.Location = New System.Drawing.Point(348, 172)
        Me.Where02Box.Multiline = True
        Me.Where02Box.Name = "txtex02_Where02"
        Me.Where02Box.Size = New System.Drawing.Size(204, 24)
        Me.Where02Box.TabIndex = 2210
        Me.Where02Box.TabStop = False
        Me.Where02Box.Text = "１２３４５"
        '
        'Where01Box
        '
        Me.Where01Box.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Where01Box.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Where01Box.Location = New System.Drawing.Point(348, 148)
        Me.Where01Box.Multiline = True
        Me.Where01Box.Name = "txtex02_Where01"
        Me.Where01Box.Size = New System.Drawing.Size(204, 24)
        Me.Where01Box.TabIndex = 2209
        Me.Where01Box.TabStop = False
        Me.Where01Box.Text = "１２３４５"
        '
        'Where03Label
        '
        Me.Where03Label.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Where03Label.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Where03Label.Location = New System.Drawing.Point(188, 196)
        Me.Where03Label.Name = "lblex02_Where03"
        Me.Where03Label.Size = New System.Drawing.Size(160, 20)
        Me.Where03Label.TabIndex = 2208
        Me.Where03Label.Text = "lblex02_Where03"
        Me.Where03Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Where02Label
        '
        Me.Where02Label.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Where02Label.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Where02Label.Location = New System.Drawing.Point(188, 176)
        Me.Where02Label.Name = "lblex02_Where02"
        Me.Where02Label.Size = New System.Drawing.Size(160, 20)
        Me.Where02Label.TabIndex = 2207
        Me.Where02Label.Text = "lblex02_Where02"
        Me.Where02Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Where01Label
        '
        Me.Where01Label.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Where01Label.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Where01Label.Location = New System.Drawing.Point(188, 152)
        Me.Where01Label.Name = "lblex02_Where01"
        Me.Where01Label.Size = New System.Drawing.Size(160, 20)
        Me.Where01Label.TabIndex = 2206
        Me.Where01Label.Text = "lblex02_Where01"
        Me.Where01Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AfterReadButton
        '
        Me.AfterReadButton.Location = New System.Drawing.Point(8, 148)
        Me.AfterReadButton.Name = "btnex02_読込後処理"
        Me.AfterReadButton.Size = New System.Drawing.Size(160, 24)
        Me.AfterReadButton.TabIndex = 2205
        Me.AfterReadButton.TabStop = False
        Me.AfterReadButton.Text = "④読込後 処理"
        Me.AfterReadButton.UseVisualStyleBackColor = True
        '
        'ExcelReadButton
        '
        Me.ExcelReadButton.Location = New System.Drawing.Point(40, 124)
        Me.ExcelReadButton.Name = "btnex02_エクセル読込"
        Me.ExcelReadButton.Size = New System.Drawing.Size(128, 24)
        Me.ExcelReadButton.TabIndex = 2203
        Me.ExcelReadButton.TabStop = False
        Me.ExcelReadButton.Text = "③エクセル読込"
        Me.ExcelReadButton.UseVisualStyleBackColor = True
        '
        'SheetLookupButton
        '
        Me.SheetLookupButton.Location = New System.Drawing.Point(304, 100)
        Me.SheetLookupButton.Name = "btnex02_Sheet参照"
        Me.SheetLookupButton.Size = New System.Drawing.Size(84, 20)
        Me.SheetLookupButton.TabIndex = 2202
        Me.SheetLookupButton.TabStop = False
        Me.SheetLookupButton.Text = "シート参照"
        Me.SheetLookupButton.UseVisualStyleBackColor = True
        '
        'SheetNameLabel
        '
        Me.SheetNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SheetNameLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SheetNameLabel.Location = New System.Drawing.Point(12, 104)
        Me.SheetNameLabel.Name = "Label11"
        Me.SheetNameLabel.Size = New System.Drawing.Size(74, 16)
        Me.SheetNameLabel.TabIndex = 2201
        Me.SheetNameLabel.Text = "②シート名"
        Me.SheetNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SheetNameBox
        '
        Me.SheetNameBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SheetNameBox.Location = New System.Drawing.Point(92, 100)
        Me.SheetNameBox.Name = "txtex02_XLSSheet"
        Me.SheetNameBox.ReadOnly = True
        Me.SheetNameBox.Size = New System.Drawing.Size(208, 19)
        Me.SheetNameBox.TabIndex = 2200
        Me.SheetNameBox.TabStop = False
        '
        'ExcelFileLookupButton
        '
        Me.ExcelFileLookupButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExcelFileLookupButton.Location = New System.Drawing.Point(568, 56)
        Me.ExcelFileLookupButton.Name = "btnex02_XLS参照"
        Me.ExcelFileLookupButton.Size = New System.Drawing.Size(44, 40)
        Me.ExcelFileLookupButton.TabIndex = 2199
        Me.ExcelFileLookupButton.TabStop = False
        Me.ExcelFileLookupButton.Text = "File参照"
        Me.ExcelFileLookupButton.UseVisualStyleBackColor = True
        '
        'ExcelFileLabel
        '
        Me.ExcelFileLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExcelFileLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExcelFileLabel.Location = New System.Drawing.Point(6, 67)
        Me.ExcelFileLabel.Name = "Label12"
        Me.ExcelFileLabel.Size = New System.Drawing.Size(80, 20)
        Me.ExcelFileLabel.TabIndex = 2198
        Me.ExcelFileLabel.Text = "①ｴｸｾﾙﾌｧｲﾙ名"
        Me.ExcelFileLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ExcelFileNameBox
        '
        Me.ExcelFileNameBox.AllowDrop = True
        Me.ExcelFileNameBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExcelFileNameBox.BackColor = System.Drawing.Color.White
        Me.ExcelFileNameBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExcelFileNameBox.Location = New System.Drawing.Point(92, 56)
        Me.ExcelFileNameBox.Multiline = True
        Me.ExcelFileNameBox.Name = "txtex02_InXLSFileName"
        Me.ExcelFileNameBox.Size = New System.Drawing.Size(476, 40)
        Me.ExcelFileNameBox.TabIndex = 2197
        Me.ExcelFileNameBox.TabStop = False
        '
        'ExcelTitleLabel
        '
        Me.ExcelTitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ExcelTitleLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExcelTitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ExcelTitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExcelTitleLabel.ForeColor = System.Drawing.Color.Blue
        Me.ExcelTitleLabel.Location = New System.Drawing.Point(3, 3)
        Me.ExcelTitleLabel.Name = "Label10"
        Me.ExcelTitleLabel.Size = New System.Drawing.Size(598, 20)
        Me.ExcelTitleLabel.TabIndex = 2177
        Me.ExcelTitleLabel.Text = "エクセル読込  処理"
        Me.ExcelTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FourthTabPage
        '
        Me.FourthTabPage.Controls.Add(Me.WorkGrid)
        Me.FourthTabPage.Controls.Add(Me.AutoSyntaxButton)
        Me.FourthTabPage.Controls.Add(Me.SqlEdit03Button)
        Me.FourthTabPage.Controls.Add(Me.SqlEdit02Button)
        Me.FourthTabPage.Controls.Add(Me.SqlEdit01Button)
        Me.FourthTabPage.Controls.Add(Me.EnvCreateFlagCheck)
        Me.FourthTabPage.Controls.Add(Me.EnvButtonReserveCLabel)
        Me.FourthTabPage.Controls.Add(Me.EnvButtonReserveBLabel)
        Me.FourthTabPage.Controls.Add(Me.EnvButtonReserveALabel)
        Me.FourthTabPage.Controls.Add(Me.EnvButtonReserveCBox)
        Me.FourthTabPage.Controls.Add(Me.EnvButtonReserveBBox)
        Me.FourthTabPage.Controls.Add(Me.EnvButtonReserveABox)
        Me.FourthTabPage.Controls.Add(Me.EnvRegisterButton)
        Me.FourthTabPage.Controls.Add(Me.EnvSqlReserveCLabel)
        Me.FourthTabPage.Controls.Add(Me.EnvSqlReserveCBox)
        Me.FourthTabPage.Controls.Add(Me.EnvSqlReserveBLabel)
        Me.FourthTabPage.Controls.Add(Me.EnvSqlReserveBBox)
        Me.FourthTabPage.Controls.Add(Me.EnvSqlReserveALabel)
        Me.FourthTabPage.Controls.Add(Me.EnvSqlReserveABox)
        Me.FourthTabPage.Controls.Add(Me.EnvWhereCaption03)
        Me.FourthTabPage.Controls.Add(Me.EnvWhereCaption02)
        Me.FourthTabPage.Controls.Add(Me.EnvWhereCaption01)
        Me.FourthTabPage.Controls.Add(Me.EnvAfterReadSqlLabel)
        Me.FourthTabPage.Controls.Add(Me.EnvCreateTableLabel)
        Me.FourthTabPage.Controls.Add(Me.EnvWhereLabel03Box)
        Me.FourthTabPage.Controls.Add(Me.EnvWhereLabel02Box)
        Me.FourthTabPage.Controls.Add(Me.EnvWhereLabel01Box)
        Me.FourthTabPage.Controls.Add(Me.EnvAfterReadSqlBox)
        Me.FourthTabPage.Controls.Add(Me.EnvCreateTableBox)
        Me.FourthTabPage.Controls.Add(Me.EnvTableNameBox)
        Me.FourthTabPage.Controls.Add(Me.EnvTableNameLabel)
        Me.FourthTabPage.Controls.Add(Me.EnvDbNumberLabel)
        Me.FourthTabPage.Controls.Add(Me.EnvDbNumberCombo)
        Me.FourthTabPage.Controls.Add(Me.EnvJobNameBox)
        Me.FourthTabPage.Controls.Add(Me.EnvJobNumberLabel)
        Me.FourthTabPage.Controls.Add(Me.EnvJobNumberCombo)
        Me.FourthTabPage.Controls.Add(Me.RegisterTitleLabel)
        Me.FourthTabPage.Location = New System.Drawing.Point(4, 22)
        Me.FourthTabPage.Name = "TabPage2"
        Me.FourthTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.FourthTabPage.Size = New System.Drawing.Size(604, 230)
        Me.FourthTabPage.TabIndex = 1
        Me.FourthTabPage.Text = "環境登録"
        Me.FourthTabPage.UseVisualStyleBackColor = True
        '
        'WorkGrid
        '
        Me.WorkGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.WorkGrid.Location = New System.Drawing.Point(576, 56)
        Me.WorkGrid.Name = "dgvEx2work"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.WorkGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.WorkGrid.RowTemplate.Height = 21
        Me.WorkGrid.Size = New System.Drawing.Size(24, 24)
        Me.WorkGrid.TabIndex = 2244
        Me.WorkGrid.TabStop = False
        Me.WorkGrid.Visible = False
        '
        'AutoSyntaxButton
        '
        Me.AutoSyntaxButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AutoSyntaxButton.Location = New System.Drawing.Point(508, 32)
        Me.AutoSyntaxButton.Name = "btnex02_構文自動作成"
        Me.AutoSyntaxButton.Size = New System.Drawing.Size(92, 24)
        Me.AutoSyntaxButton.TabIndex = 2243
        Me.AutoSyntaxButton.TabStop = False
        Me.AutoSyntaxButton.Text = "構文自動作成"
        Me.AutoSyntaxButton.UseVisualStyleBackColor = True
        '
        'SqlEdit03Button
        '
        Me.SqlEdit03Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SqlEdit03Button.Location = New System.Drawing.Point(560, 148)
        Me.SqlEdit03Button.Name = "btnex02_SQLEdit03"
        Me.SqlEdit03Button.Size = New System.Drawing.Size(40, 24)
        Me.SqlEdit03Button.TabIndex = 2242
        Me.SqlEdit03Button.TabStop = False
        Me.SqlEdit03Button.Text = "編集"
        Me.SqlEdit03Button.UseVisualStyleBackColor = True
        '
        'SqlEdit02Button
        '
        Me.SqlEdit02Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SqlEdit02Button.Location = New System.Drawing.Point(560, 121)
        Me.SqlEdit02Button.Name = "btnex02_SQLEdit02"
        Me.SqlEdit02Button.Size = New System.Drawing.Size(40, 24)
        Me.SqlEdit02Button.TabIndex = 2241
        Me.SqlEdit02Button.TabStop = False
        Me.SqlEdit02Button.Text = "編集"
        Me.SqlEdit02Button.UseVisualStyleBackColor = True
        '
        'SqlEdit01Button
        '
        Me.SqlEdit01Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SqlEdit01Button.Location = New System.Drawing.Point(560, 95)
        Me.SqlEdit01Button.Name = "btnex02_SQLEdit01"
        Me.SqlEdit01Button.Size = New System.Drawing.Size(40, 24)
        Me.SqlEdit01Button.TabIndex = 2240
        Me.SqlEdit01Button.TabStop = False
        Me.SqlEdit01Button.Text = "編集"
        Me.SqlEdit01Button.UseVisualStyleBackColor = True
        '
        'EnvCreateFlagCheck
        '
        Me.EnvCreateFlagCheck.AutoSize = True
        Me.EnvCreateFlagCheck.Location = New System.Drawing.Point(444, 72)
        Me.EnvCreateFlagCheck.Name = "ChBex02_EVCreateFG"
        Me.EnvCreateFlagCheck.Size = New System.Drawing.Size(131, 16)
        Me.EnvCreateFlagCheck.TabIndex = 2239
        Me.EnvCreateFlagCheck.TabStop = False
        Me.EnvCreateFlagCheck.Text = "読込前にテーブルクリア"
        Me.EnvCreateFlagCheck.UseVisualStyleBackColor = True
        '
        'EnvButtonReserveCLabel
        '
        Me.EnvButtonReserveCLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvButtonReserveCLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvButtonReserveCLabel.Location = New System.Drawing.Point(612, 200)
        Me.EnvButtonReserveCLabel.Name = "Label28"
        Me.EnvButtonReserveCLabel.Size = New System.Drawing.Size(44, 20)
        Me.EnvButtonReserveCLabel.TabIndex = 2238
        Me.EnvButtonReserveCLabel.Text = "予備C"
        Me.EnvButtonReserveCLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EnvButtonReserveCLabel.Visible = False
        '
        'EnvButtonReserveBLabel
        '
        Me.EnvButtonReserveBLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvButtonReserveBLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvButtonReserveBLabel.Location = New System.Drawing.Point(612, 176)
        Me.EnvButtonReserveBLabel.Name = "Label27"
        Me.EnvButtonReserveBLabel.Size = New System.Drawing.Size(44, 20)
        Me.EnvButtonReserveBLabel.TabIndex = 2237
        Me.EnvButtonReserveBLabel.Text = "予備B"
        Me.EnvButtonReserveBLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EnvButtonReserveBLabel.Visible = False
        '
        'EnvButtonReserveALabel
        '
        Me.EnvButtonReserveALabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvButtonReserveALabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvButtonReserveALabel.Location = New System.Drawing.Point(329, 208)
        Me.EnvButtonReserveALabel.Name = "Label23"
        Me.EnvButtonReserveALabel.Size = New System.Drawing.Size(92, 20)
        Me.EnvButtonReserveALabel.TabIndex = 2236
        Me.EnvButtonReserveALabel.Text = "予備A 名称"
        Me.EnvButtonReserveALabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EnvButtonReserveCBox
        '
        Me.EnvButtonReserveCBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvButtonReserveCBox.Location = New System.Drawing.Point(660, 196)
        Me.EnvButtonReserveCBox.Multiline = True
        Me.EnvButtonReserveCBox.Name = "txtex02_EVBtn_YobiC"
        Me.EnvButtonReserveCBox.Size = New System.Drawing.Size(58, 24)
        Me.EnvButtonReserveCBox.TabIndex = 2235
        Me.EnvButtonReserveCBox.TabStop = False
        Me.EnvButtonReserveCBox.Text = "１２３４５"
        Me.EnvButtonReserveCBox.Visible = False
        '
        'EnvButtonReserveBBox
        '
        Me.EnvButtonReserveBBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvButtonReserveBBox.Location = New System.Drawing.Point(660, 172)
        Me.EnvButtonReserveBBox.Multiline = True
        Me.EnvButtonReserveBBox.Name = "txtex02_EVBtn_YobiB"
        Me.EnvButtonReserveBBox.Size = New System.Drawing.Size(58, 24)
        Me.EnvButtonReserveBBox.TabIndex = 2234
        Me.EnvButtonReserveBBox.TabStop = False
        Me.EnvButtonReserveBBox.Text = "１２３４５"
        Me.EnvButtonReserveBBox.Visible = False
        '
        'EnvButtonReserveABox
        '
        Me.EnvButtonReserveABox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EnvButtonReserveABox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvButtonReserveABox.Location = New System.Drawing.Point(421, 204)
        Me.EnvButtonReserveABox.Multiline = True
        Me.EnvButtonReserveABox.Name = "txtex02_EVBtn_YobiA"
        Me.EnvButtonReserveABox.Size = New System.Drawing.Size(175, 24)
        Me.EnvButtonReserveABox.TabIndex = 2233
        Me.EnvButtonReserveABox.TabStop = False
        Me.EnvButtonReserveABox.Text = "１２３４５"
        '
        'EnvRegisterButton
        '
        Me.EnvRegisterButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EnvRegisterButton.Location = New System.Drawing.Point(440, 32)
        Me.EnvRegisterButton.Name = "btnex02_環境登録"
        Me.EnvRegisterButton.Size = New System.Drawing.Size(68, 24)
        Me.EnvRegisterButton.TabIndex = 2232
        Me.EnvRegisterButton.TabStop = False
        Me.EnvRegisterButton.Text = "設定 登録"
        Me.EnvRegisterButton.UseVisualStyleBackColor = True
        '
        'EnvSqlReserveCLabel
        '
        Me.EnvSqlReserveCLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvSqlReserveCLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvSqlReserveCLabel.Location = New System.Drawing.Point(612, 152)
        Me.EnvSqlReserveCLabel.Name = "Label26"
        Me.EnvSqlReserveCLabel.Size = New System.Drawing.Size(48, 20)
        Me.EnvSqlReserveCLabel.TabIndex = 2231
        Me.EnvSqlReserveCLabel.Text = "予備C"
        Me.EnvSqlReserveCLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EnvSqlReserveCLabel.Visible = False
        '
        'EnvSqlReserveCBox
        '
        Me.EnvSqlReserveCBox.AllowDrop = True
        Me.EnvSqlReserveCBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvSqlReserveCBox.Location = New System.Drawing.Point(660, 148)
        Me.EnvSqlReserveCBox.Multiline = True
        Me.EnvSqlReserveCBox.Name = "txtex02_EVSQL_YobiC"
        Me.EnvSqlReserveCBox.Size = New System.Drawing.Size(240, 24)
        Me.EnvSqlReserveCBox.TabIndex = 2230
        Me.EnvSqlReserveCBox.TabStop = False
        Me.EnvSqlReserveCBox.Text = "１２３４５"
        Me.EnvSqlReserveCBox.Visible = False
        '
        'EnvSqlReserveBLabel
        '
        Me.EnvSqlReserveBLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvSqlReserveBLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvSqlReserveBLabel.Location = New System.Drawing.Point(612, 128)
        Me.EnvSqlReserveBLabel.Name = "Label25"
        Me.EnvSqlReserveBLabel.Size = New System.Drawing.Size(48, 20)
        Me.EnvSqlReserveBLabel.TabIndex = 2229
        Me.EnvSqlReserveBLabel.Text = "予備B"
        Me.EnvSqlReserveBLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EnvSqlReserveBLabel.Visible = False
        '
        'EnvSqlReserveBBox
        '
        Me.EnvSqlReserveBBox.AllowDrop = True
        Me.EnvSqlReserveBBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvSqlReserveBBox.Location = New System.Drawing.Point(660, 124)
        Me.EnvSqlReserveBBox.Multiline = True
        Me.EnvSqlReserveBBox.Name = "txtex02_EVSQL_YobiB"
        Me.EnvSqlReserveBBox.Size = New System.Drawing.Size(240, 24)
        Me.EnvSqlReserveBBox.TabIndex = 2228
        Me.EnvSqlReserveBBox.TabStop = False
        Me.EnvSqlReserveBBox.Text = "１２３４５"
        Me.EnvSqlReserveBBox.Visible = False
        '
        'EnvSqlReserveALabel
        '
        Me.EnvSqlReserveALabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvSqlReserveALabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvSqlReserveALabel.Location = New System.Drawing.Point(4, 152)
        Me.EnvSqlReserveALabel.Name = "Label24"
        Me.EnvSqlReserveALabel.Size = New System.Drawing.Size(144, 20)
        Me.EnvSqlReserveALabel.TabIndex = 2227
        Me.EnvSqlReserveALabel.Text = "SQL文予備A"
        Me.EnvSqlReserveALabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EnvSqlReserveABox
        '
        Me.EnvSqlReserveABox.AllowDrop = True
        Me.EnvSqlReserveABox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EnvSqlReserveABox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvSqlReserveABox.Location = New System.Drawing.Point(148, 148)
        Me.EnvSqlReserveABox.Multiline = True
        Me.EnvSqlReserveABox.Name = "txtex02_EVSQL_YobiA"
        Me.EnvSqlReserveABox.Size = New System.Drawing.Size(408, 24)
        Me.EnvSqlReserveABox.TabIndex = 2226
        Me.EnvSqlReserveABox.TabStop = False
        Me.EnvSqlReserveABox.Text = "１２３４５"
        '
        'EnvWhereCaption03
        '
        Me.EnvWhereCaption03.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvWhereCaption03.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvWhereCaption03.Location = New System.Drawing.Point(325, 182)
        Me.EnvWhereCaption03.Name = "Label22"
        Me.EnvWhereCaption03.Size = New System.Drawing.Size(96, 20)
        Me.EnvWhereCaption03.TabIndex = 2224
        Me.EnvWhereCaption03.Text = "条件ラベル03"
        Me.EnvWhereCaption03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EnvWhereCaption02
        '
        Me.EnvWhereCaption02.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvWhereCaption02.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvWhereCaption02.Location = New System.Drawing.Point(4, 204)
        Me.EnvWhereCaption02.Name = "Label21"
        Me.EnvWhereCaption02.Size = New System.Drawing.Size(144, 20)
        Me.EnvWhereCaption02.TabIndex = 2223
        Me.EnvWhereCaption02.Text = "条件ラベル02"
        Me.EnvWhereCaption02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EnvWhereCaption01
        '
        Me.EnvWhereCaption01.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvWhereCaption01.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvWhereCaption01.Location = New System.Drawing.Point(4, 180)
        Me.EnvWhereCaption01.Name = "Label20"
        Me.EnvWhereCaption01.Size = New System.Drawing.Size(144, 20)
        Me.EnvWhereCaption01.TabIndex = 2222
        Me.EnvWhereCaption01.Text = "条件ラベル01"
        Me.EnvWhereCaption01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EnvAfterReadSqlLabel
        '
        Me.EnvAfterReadSqlLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvAfterReadSqlLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvAfterReadSqlLabel.Location = New System.Drawing.Point(4, 126)
        Me.EnvAfterReadSqlLabel.Name = "Label18"
        Me.EnvAfterReadSqlLabel.Size = New System.Drawing.Size(144, 20)
        Me.EnvAfterReadSqlLabel.TabIndex = 2221
        Me.EnvAfterReadSqlLabel.Text = "SQLText_読込後実行"
        Me.EnvAfterReadSqlLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EnvCreateTableLabel
        '
        Me.EnvCreateTableLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvCreateTableLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvCreateTableLabel.Location = New System.Drawing.Point(4, 95)
        Me.EnvCreateTableLabel.Name = "Label17"
        Me.EnvCreateTableLabel.Size = New System.Drawing.Size(144, 24)
        Me.EnvCreateTableLabel.TabIndex = 2220
        Me.EnvCreateTableLabel.Text = "SQLText_CreateTable"
        Me.EnvCreateTableLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EnvWhereLabel03Box
        '
        Me.EnvWhereLabel03Box.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EnvWhereLabel03Box.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvWhereLabel03Box.Location = New System.Drawing.Point(421, 178)
        Me.EnvWhereLabel03Box.Multiline = True
        Me.EnvWhereLabel03Box.Name = "txtex02_EVlblWhere03"
        Me.EnvWhereLabel03Box.Size = New System.Drawing.Size(175, 24)
        Me.EnvWhereLabel03Box.TabIndex = 2219
        Me.EnvWhereLabel03Box.TabStop = False
        Me.EnvWhereLabel03Box.Text = "１２３４５"
        '
        'EnvWhereLabel02Box
        '
        Me.EnvWhereLabel02Box.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvWhereLabel02Box.Location = New System.Drawing.Point(148, 204)
        Me.EnvWhereLabel02Box.Multiline = True
        Me.EnvWhereLabel02Box.Name = "txtex02_EVlblWhere02"
        Me.EnvWhereLabel02Box.Size = New System.Drawing.Size(168, 24)
        Me.EnvWhereLabel02Box.TabIndex = 2218
        Me.EnvWhereLabel02Box.TabStop = False
        Me.EnvWhereLabel02Box.Text = "１２３４５"
        '
        'EnvWhereLabel01Box
        '
        Me.EnvWhereLabel01Box.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvWhereLabel01Box.Location = New System.Drawing.Point(148, 176)
        Me.EnvWhereLabel01Box.Multiline = True
        Me.EnvWhereLabel01Box.Name = "txtex02_EVlblWhere01"
        Me.EnvWhereLabel01Box.Size = New System.Drawing.Size(168, 24)
        Me.EnvWhereLabel01Box.TabIndex = 2217
        Me.EnvWhereLabel01Box.TabStop = False
        Me.EnvWhereLabel01Box.Text = "１２３４５"
        '
        'EnvAfterReadSqlBox
        '
        Me.EnvAfterReadSqlBox.AllowDrop = True
        Me.EnvAfterReadSqlBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EnvAfterReadSqlBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvAfterReadSqlBox.Location = New System.Drawing.Point(148, 121)
        Me.EnvAfterReadSqlBox.Multiline = True
        Me.EnvAfterReadSqlBox.Name = "txtex02_EV読込後SQL"
        Me.EnvAfterReadSqlBox.Size = New System.Drawing.Size(408, 24)
        Me.EnvAfterReadSqlBox.TabIndex = 2216
        Me.EnvAfterReadSqlBox.TabStop = False
        Me.EnvAfterReadSqlBox.Text = "１２３４５"
        '
        'EnvCreateTableBox
        '
        Me.EnvCreateTableBox.AllowDrop = True
        Me.EnvCreateTableBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EnvCreateTableBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvCreateTableBox.Location = New System.Drawing.Point(148, 95)
        Me.EnvCreateTableBox.Multiline = True
        Me.EnvCreateTableBox.Name = "txtex02_EVCreateTable"
        Me.EnvCreateTableBox.Size = New System.Drawing.Size(408, 24)
        Me.EnvCreateTableBox.TabIndex = 2215
        Me.EnvCreateTableBox.TabStop = False
        Me.EnvCreateTableBox.Text = "１２３４５"
        '
        'EnvTableNameBox
        '
        Me.EnvTableNameBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EnvTableNameBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvTableNameBox.Location = New System.Drawing.Point(228, 68)
        Me.EnvTableNameBox.Multiline = True
        Me.EnvTableNameBox.Name = "txtex02_EVTableName"
        Me.EnvTableNameBox.Size = New System.Drawing.Size(204, 24)
        Me.EnvTableNameBox.TabIndex = 2214
        Me.EnvTableNameBox.TabStop = False
        Me.EnvTableNameBox.Text = "１２３４５"
        '
        'EnvTableNameLabel
        '
        Me.EnvTableNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvTableNameLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvTableNameLabel.Location = New System.Drawing.Point(140, 68)
        Me.EnvTableNameLabel.Name = "Label16"
        Me.EnvTableNameLabel.Size = New System.Drawing.Size(81, 20)
        Me.EnvTableNameLabel.TabIndex = 2213
        Me.EnvTableNameLabel.Text = "テーブル名"
        Me.EnvTableNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EnvDbNumberLabel
        '
        Me.EnvDbNumberLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvDbNumberLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvDbNumberLabel.Location = New System.Drawing.Point(4, 72)
        Me.EnvDbNumberLabel.Name = "Label15"
        Me.EnvDbNumberLabel.Size = New System.Drawing.Size(81, 20)
        Me.EnvDbNumberLabel.TabIndex = 2212
        Me.EnvDbNumberLabel.Text = "DB番号"
        Me.EnvDbNumberLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EnvDbNumberCombo
        '
        Me.EnvDbNumberCombo.FormattingEnabled = True
        Me.EnvDbNumberCombo.Items.AddRange(New Object() {"6", "7", "M", "W"})
        Me.EnvDbNumberCombo.Location = New System.Drawing.Point(93, 68)
        Me.EnvDbNumberCombo.MaxDropDownItems = 12
        Me.EnvDbNumberCombo.Name = "Cmbex02_EVDB番号"
        Me.EnvDbNumberCombo.Size = New System.Drawing.Size(40, 20)
        Me.EnvDbNumberCombo.TabIndex = 2211
        '
        'EnvJobNameBox
        '
        Me.EnvJobNameBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EnvJobNameBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvJobNameBox.Location = New System.Drawing.Point(140, 32)
        Me.EnvJobNameBox.Multiline = True
        Me.EnvJobNameBox.Name = "txtex02_EV作業番号名"
        Me.EnvJobNameBox.Size = New System.Drawing.Size(292, 24)
        Me.EnvJobNameBox.TabIndex = 2210
        Me.EnvJobNameBox.TabStop = False
        Me.EnvJobNameBox.Text = "１２３４５"
        '
        'EnvJobNumberLabel
        '
        Me.EnvJobNumberLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EnvJobNumberLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.EnvJobNumberLabel.Location = New System.Drawing.Point(8, 32)
        Me.EnvJobNumberLabel.Name = "Label19"
        Me.EnvJobNumberLabel.Size = New System.Drawing.Size(81, 20)
        Me.EnvJobNumberLabel.TabIndex = 2190
        Me.EnvJobNumberLabel.Text = "作業番号"
        Me.EnvJobNumberLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EnvJobNumberCombo
        '
        Me.EnvJobNumberCombo.FormattingEnabled = True
        Me.EnvJobNumberCombo.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8"})
        Me.EnvJobNumberCombo.Location = New System.Drawing.Point(93, 33)
        Me.EnvJobNumberCombo.MaxDropDownItems = 12
        Me.EnvJobNumberCombo.Name = "Cmbex02_EV作業番号"
        Me.EnvJobNumberCombo.Size = New System.Drawing.Size(40, 20)
        Me.EnvJobNumberCombo.TabIndex = 2189
        '
        'RegisterTitleLabel
        '
        Me.RegisterTitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RegisterTitleLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RegisterTitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RegisterTitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RegisterTitleLabel.ForeColor = System.Drawing.Color.Blue
        Me.RegisterTitleLabel.Location = New System.Drawing.Point(3, 3)
        Me.RegisterTitleLabel.Name = "Label13"
        Me.RegisterTitleLabel.Size = New System.Drawing.Size(598, 20)
        Me.RegisterTitleLabel.TabIndex = 2178
        Me.RegisterTitleLabel.Text = "作業種別  登録"
        Me.RegisterTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NinthTabPage
        '
        Me.NinthTabPage.Location = New System.Drawing.Point(4, 22)
        Me.NinthTabPage.Name = "TabPage3"
        Me.NinthTabPage.Size = New System.Drawing.Size(604, 230)
        Me.NinthTabPage.TabIndex = 2
        Me.NinthTabPage.Text = "."
        Me.NinthTabPage.UseVisualStyleBackColor = True
        '
        'TenthTabPage
        '
        Me.TenthTabPage.Location = New System.Drawing.Point(4, 22)
        Me.TenthTabPage.Name = "TabPage4"
        Me.TenthTabPage.Size = New System.Drawing.Size(604, 230)
        Me.TenthTabPage.TabIndex = 3
        Me.TenthTabPage.Text = "."
        Me.TenthTabPage.UseVisualStyleBackColor = True
        '
        'ThirdTabControl
        '
        Me.ThirdTabControl.Controls.Add(Me.FifthTabPage)
        Me.ThirdTabControl.Controls.Add(Me.SixthTabPage)
        Me.ThirdTabControl.Location = New System.Drawing.Point(1000, 6)
        Me.ThirdTabControl.Name = "TabEx03"
        Me.ThirdTabControl.SelectedIndex = 0
        Me.ThirdTabControl.Size = New System.Drawing.Size(132, 108)
        Me.ThirdTabControl.TabIndex = 2140
        Me.ThirdTabControl.Visible = False
        '
        'FifthTabPage
        '
        Me.FifthTabPage.Controls.Add(Me.FirstLabel2)
        Me.FifthTabPage.Location = New System.Drawing.Point(4, 22)
        Me.FifthTabPage.Name = "TabPage5"
        Me.FifthTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.FifthTabPage.Size = New System.Drawing.Size(124, 82)
        Me.FifthTabPage.TabIndex = 0
        Me.FifthTabPage.Text = "TabPage5"
        Me.FifthTabPage.UseVisualStyleBackColor = True
        '
        'FirstLabel2
        '
        Me.FirstLabel2.AutoSize = True
        Me.FirstLabel2.Location = New System.Drawing.Point(30, 35)
        Me.FirstLabel2.Name = "Label3"
        Me.FirstLabel2.Size = New System.Drawing.Size(157, 12)
        Me.FirstLabel2.TabIndex = 1
        Me.FirstLabel2.Text = "機能拡張用 画面 03（未使用）"
        '
        'SixthTabPage
        '
        Me.SixthTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SixthTabPage.Name = "TabPage6"
        Me.SixthTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.SixthTabPage.Size = New System.Drawing.Size(124, 82)
        Me.SixthTabPage.TabIndex = 1
        Me.SixthTabPage.Text = "TabPage6"
        Me.SixthTabPage.UseVisualStyleBackColor = True
        '
        'FourthTabControl
        '
        Me.FourthTabControl.Controls.Add(Me.EleventhTabPage)
        Me.FourthTabControl.Controls.Add(Me.TwelfthTabPage)
        Me.FourthTabControl.Location = New System.Drawing.Point(1144, 58)
        Me.FourthTabControl.Name = "TabEx04"
        Me.FourthTabControl.SelectedIndex = 0
        Me.FourthTabControl.Size = New System.Drawing.Size(132, 108)
        Me.FourthTabControl.TabIndex = 2141
        Me.FourthTabControl.Visible = False
        '
        'EleventhTabPage
        '
        Me.EleventhTabPage.Controls.Add(Me.Extension04Label)
        Me.EleventhTabPage.Location = New System.Drawing.Point(4, 22)
        Me.EleventhTabPage.Name = "TabPage7"
        Me.EleventhTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.EleventhTabPage.Size = New System.Drawing.Size(124, 82)
        Me.EleventhTabPage.TabIndex = 0
        Me.EleventhTabPage.Text = "TabPage7"
        Me.EleventhTabPage.UseVisualStyleBackColor = True
        '
        'Extension04Label
        '
        Me.Extension04Label.AutoSize = True
        Me.Extension04Label.Location = New System.Drawing.Point(30, 35)
        Me.Extension04Label.Name = "Label29"
        Me.Extension04Label.Size = New System.Drawing.Size(157, 12)
        Me.Extension04Label.TabIndex = 1
        Me.Extension04Label.Text = "機能拡張用 画面 04（未使用）"
        '
        'TwelfthTabPage
        '
        Me.TwelfthTabPage.Location = New System.Drawing.Point(4, 22)
        Me.TwelfthTabPage.Name = "TabPage8"
        Me.TwelfthTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.TwelfthTabPage.Size = New System.Drawing.Size(124, 82)
        Me.TwelfthTabPage.TabIndex = 1
        Me.TwelfthTabPage.Text = "TabPage8"
        Me.TwelfthTabPage.UseVisualStyleBackColor = True
        '
        'FifthTabControl
        '
        Me.FifthTabControl.Controls.Add(Me.ThirteenthTabPage)
        Me.FifthTabControl.Controls.Add(Me.FourteenthTabPage)
        Me.FifthTabControl.Location = New System.Drawing.Point(1068, 118)
        Me.FifthTabControl.Name = "TabEx05"
        Me.FifthTabControl.SelectedIndex = 0
        Me.FifthTabControl.Size = New System.Drawing.Size(132, 108)
        Me.FifthTabControl.TabIndex = 2142
        Me.FifthTabControl.Visible = False
        '
        'ThirteenthTabPage
        '
        Me.ThirteenthTabPage.Controls.Add(Me.Extension05Label)
        Me.ThirteenthTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ThirteenthTabPage.Name = "TabPage9"
        Me.ThirteenthTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ThirteenthTabPage.Size = New System.Drawing.Size(124, 82)
        Me.ThirteenthTabPage.TabIndex = 0
        Me.ThirteenthTabPage.Text = "TabPage9"
        Me.ThirteenthTabPage.UseVisualStyleBackColor = True
        '
        'Extension05Label
        '
        Me.Extension05Label.AutoSize = True
        Me.Extension05Label.Location = New System.Drawing.Point(30, 35)
        Me.Extension05Label.Name = "Label30"
        Me.Extension05Label.Size = New System.Drawing.Size(157, 12)
        Me.Extension05Label.TabIndex = 1
        Me.Extension05Label.Text = "機能拡張用 画面 05（未使用）"
        '
        'FourteenthTabPage
        '
        Me.FourteenthTabPage.Location = New System.Drawing.Point(4, 22)
        Me.FourteenthTabPage.Name = "TabPage10"
        Me.FourteenthTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.FourteenthTabPage.Size = New System.Drawing.Size(124, 82)
        Me.FourteenthTabPage.TabIndex = 1
        Me.FourteenthTabPage.Text = "TabPage10"
        Me.FourteenthTabPage.UseVisualStyleBackColor = True
        '
        'LocalMenuItem
        '
        Me.LocalMenuItem.ForeColor = System.Drawing.Color.Gray
        Me.LocalMenuItem.Name = "ToolStripMenuItem1"
        Me.LocalMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.LocalMenuItem.Text = "--- Local -------"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 463)
        Me.Controls.Add(Me.FifthTabControl)
        Me.Controls.Add(Me.FourthTabControl)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.ThirdTabControl)
        Me.Controls.Add(Me.SecondTabControl)
        Me.Controls.Add(Me.FirstButton2)
        Me.Controls.Add(Me.ScrollBar)
        Me.Controls.Add(Me.RemarkBox)
        Me.Controls.Add(Me.DateBox)
        Me.Controls.Add(Me.AmountBox)
        Me.Controls.Add(Me.CodeBox)
        Me.Controls.Add(Me.TitleBox)
        Me.Controls.Add(Me.ValueBox)
        Me.Controls.Add(Me.DetailBox)
        Me.Controls.Add(Me.EighthEntryBox)
        Me.Controls.Add(Me.ThirteenthButton)
        Me.Controls.Add(Me.NoteBox)
        Me.Controls.Add(Me.SelectorCombo)
        Me.Controls.Add(Me.FirstButton)
        Me.Controls.Add(Me.SecondButton)
        Me.Controls.Add(Me.ThirdButton)
        Me.Controls.Add(Me.FourthButton)
        Me.Controls.Add(Me.FifthButton)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.EntryBox)
        Me.Controls.Add(Me.SixthButton)
        Me.Controls.Add(Me.FirstLabel)
        Me.Controls.Add(Me.SecondEntryBox)
        Me.Controls.Add(Me.SeventhButton)
        Me.Controls.Add(Me.SecondLabel)
        Me.Controls.Add(Me.ThirdEntryBox)
        Me.Controls.Add(Me.EighthButton)
        Me.Controls.Add(Me.ThirdLabel)
        Me.Controls.Add(Me.FourthEntryBox)
        Me.Controls.Add(Me.NinthButton)
        Me.Controls.Add(Me.FourthLabel)
        Me.Controls.Add(Me.FifthEntryBox)
        Me.Controls.Add(Me.TenthButton)
        Me.Controls.Add(Me.FifthLabel)
        Me.Controls.Add(Me.SixthEntryBox)
        Me.Controls.Add(Me.EleventhButton)
        Me.Controls.Add(Me.SixthLabel)
        Me.Controls.Add(Me.SeventhEntryBox)
        Me.Controls.Add(Me.ResultGrid)
        Me.Controls.Add(Me.TwelfthButton)
        Me.Controls.Add(Me.SeventhLabel)
        Me.Controls.Add(Me.MainMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSEx_main_Data抽出ODBC"
        Me.Text = "ＤＢをエクセルに抽出"
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabControl.ResumeLayout(False)
        Me.FirstTabPage.ResumeLayout(False)
        Me.FirstTabPage.PerformLayout()
        Me.SecondTabPage.ResumeLayout(False)
        Me.SecondTabPage.PerformLayout()
        Me.SecondTabControl.ResumeLayout(False)
        Me.ThirdTabPage.ResumeLayout(False)
        Me.ThirdTabPage.PerformLayout()
        Me.FourthTabPage.ResumeLayout(False)
        Me.FourthTabPage.PerformLayout()
        CType(Me.WorkGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThirdTabControl.ResumeLayout(False)
        Me.FifthTabPage.ResumeLayout(False)
        Me.FifthTabPage.PerformLayout()
        Me.FourthTabControl.ResumeLayout(False)
        Me.EleventhTabPage.ResumeLayout(False)
        Me.EleventhTabPage.PerformLayout()
        Me.FifthTabControl.ResumeLayout(False)
        Me.ThirteenthTabPage.ResumeLayout(False)
        Me.ThirteenthTabPage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
