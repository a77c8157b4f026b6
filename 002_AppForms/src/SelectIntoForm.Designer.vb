<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectIntoForm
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.SourceDbLabel = New System.Windows.Forms.Label
        Me.SourceDbCombo = New System.Windows.Forms.ComboBox
        Me.OutputDbLabel = New System.Windows.Forms.Label
        Me.OutputDbCombo = New System.Windows.Forms.ComboBox
        Me.ShowTableListButton = New System.Windows.Forms.Button
        Me.TableNameLabel = New System.Windows.Forms.Label
        Me.TableNameTextBox = New System.Windows.Forms.TextBox
        Me.TableGrid = New System.Windows.Forms.DataGridView
        Me.ColumnNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataTypeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TypeNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TypeCheckColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KeyColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SizeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MinColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MaxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ExitButton = New System.Windows.Forms.Button
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.SelectIntoButton = New System.Windows.Forms.Button
        Me.DefinitionOutputButton = New System.Windows.Forms.Button
        Me.ExcelOutputButton = New System.Windows.Forms.Button
        Me.CsvOutputButton = New System.Windows.Forms.Button
        Me.OpenDefinitionFolderButton = New System.Windows.Forms.Button
        Me.OpenOutputFolderButton = New System.Windows.Forms.Button
        Me.OpenDbFolderButton = New System.Windows.Forms.Button
        Me.AllTablesRadio = New System.Windows.Forms.RadioButton
        Me.SingleTableRadio = New System.Windows.Forms.RadioButton
        Me.CountLabel = New System.Windows.Forms.Label
        Me.NoteHeadingLabel = New System.Windows.Forms.Label
        Me.NoteLabel1 = New System.Windows.Forms.Label
        Me.NoteLabel2 = New System.Windows.Forms.Label
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.WarningLabel = New System.Windows.Forms.Label
        Me.ExcelLimitLabel = New System.Windows.Forms.Label
        Me.DataCountCheckBox = New System.Windows.Forms.CheckBox
        Me.MainMenu = New System.Windows.Forms.MenuStrip
        Me.DataExtractMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.DefinitionOutputMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.DataConvertMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ExcelOutputMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CsvOutputMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.TableListMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFolderMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenOutputFolderMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenDbFolderMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenDefinitionFolderMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.TestMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ReadTableListMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.TestExcelOutMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.TableListGrid = New System.Windows.Forms.DataGridView
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TypeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CountColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CatalogColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SchemaColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.TableGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu.SuspendLayout()
        CType(Me.TableListGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SourceDbLabel
        '
        Me.SourceDbLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SourceDbLabel.ForeColor = System.Drawing.Color.Gray
        Me.SourceDbLabel.Location = New System.Drawing.Point(0, 92)
        Me.SourceDbLabel.Name = "Label19"
        Me.SourceDbLabel.Size = New System.Drawing.Size(112, 20)
        Me.SourceDbLabel.TabIndex = 2181
        Me.SourceDbLabel.Text = "抽出元DB番号"
        Me.SourceDbLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SourceDbCombo
        '
        Me.SourceDbCombo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.SourceDbCombo.FormattingEnabled = True
        Me.SourceDbCombo.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "M", "W"})
        Me.SourceDbCombo.Location = New System.Drawing.Point(116, 92)
        Me.SourceDbCombo.MaxDropDownItems = 12
        Me.SourceDbCombo.Name = "CmbInDBNo"
        Me.SourceDbCombo.Size = New System.Drawing.Size(52, 20)
        Me.SourceDbCombo.TabIndex = 2180
        '
        'OutputDbLabel
        '
        Me.OutputDbLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OutputDbLabel.ForeColor = System.Drawing.Color.Gray
        Me.OutputDbLabel.Location = New System.Drawing.Point(176, 92)
        Me.OutputDbLabel.Name = "Label1"
        Me.OutputDbLabel.Size = New System.Drawing.Size(80, 20)
        Me.OutputDbLabel.TabIndex = 2183
        Me.OutputDbLabel.Text = "出力先DB番号"
        Me.OutputDbLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OutputDbCombo
        '
        Me.OutputDbCombo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OutputDbCombo.FormattingEnabled = True
        Me.OutputDbCombo.Items.AddRange(New Object() {"6", "7", "M", "W"})
        Me.OutputDbCombo.Location = New System.Drawing.Point(260, 92)
        Me.OutputDbCombo.MaxDropDownItems = 12
        Me.OutputDbCombo.Name = "CmbOutDBNo"
        Me.OutputDbCombo.Size = New System.Drawing.Size(52, 20)
        Me.OutputDbCombo.TabIndex = 2182
        '
        'ShowTableListButton
        '
        Me.ShowTableListButton.ForeColor = System.Drawing.Color.Black
        Me.ShowTableListButton.Location = New System.Drawing.Point(304, 116)
        Me.ShowTableListButton.Name = "btnテーブル一覧表示"
        Me.ShowTableListButton.Size = New System.Drawing.Size(116, 20)
        Me.ShowTableListButton.TabIndex = 2186
        Me.ShowTableListButton.TabStop = False
        Me.ShowTableListButton.Text = "テーブル一覧表示"
        Me.ShowTableListButton.UseVisualStyleBackColor = True
        '
        'TableNameLabel
        '
        Me.TableNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TableNameLabel.ForeColor = System.Drawing.Color.Gray
        Me.TableNameLabel.Location = New System.Drawing.Point(0, 116)
        Me.TableNameLabel.Name = "Label21"
        Me.TableNameLabel.Size = New System.Drawing.Size(112, 20)
        Me.TableNameLabel.TabIndex = 2185
        Me.TableNameLabel.Text = "抽出テーブル名"
        Me.TableNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableNameTextBox
        '
        Me.TableNameTextBox.AllowDrop = True
        Me.TableNameTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TableNameTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TableNameTextBox.Location = New System.Drawing.Point(116, 116)
        Me.TableNameTextBox.Name = "txtTableName"
        Me.TableNameTextBox.Size = New System.Drawing.Size(188, 20)
        Me.TableNameTextBox.TabIndex = 2184
        '
        'TableGrid
        '
        Me.TableGrid.AllowUserToAddRows = False
        Me.TableGrid.AllowUserToOrderColumns = True
        Me.TableGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnNameColumn, Me.DataTypeColumn, Me.TypeNameColumn, Me.TypeCheckColumn, Me.KeyColumn, Me.SizeColumn, Me.MinColumn, Me.MaxColumn})
        Me.TableGrid.Location = New System.Drawing.Point(4, 140)
        Me.TableGrid.Name = "DvgTable"
        Me.TableGrid.RowTemplate.Height = 21
        Me.TableGrid.Size = New System.Drawing.Size(416, 84)
        Me.TableGrid.TabIndex = 2187
        Me.TableGrid.TabStop = False
        '
        'ColumnNameColumn
        '
        Me.ColumnNameColumn.HeaderText = "列名"
        Me.ColumnNameColumn.Name = "列名"
        '
        'DataTypeColumn
        '
        Me.DataTypeColumn.HeaderText = "型"
        Me.DataTypeColumn.Name = "DataType"
        '
        'TypeNameColumn
        '
        Me.TypeNameColumn.HeaderText = "データ型名"
        Me.TypeNameColumn.Name = "データ型名"
        '
        'TypeCheckColumn
        '
        Me.TypeCheckColumn.HeaderText = "型判定"
        Me.TypeCheckColumn.Name = "型判定"
        '
        'KeyColumn
        '
        Me.KeyColumn.HeaderText = "pKey"
        Me.KeyColumn.Name = "Key"
        '
        'SizeColumn
        '
        Me.SizeColumn.HeaderText = "定義長"
        Me.SizeColumn.Name = "データサイズ"
        '
        'MinColumn
        '
        Me.MinColumn.HeaderText = "Min"
        Me.MinColumn.Name = "Min"
        '
        'MaxColumn
        '
        Me.MaxColumn.HeaderText = "Max"
        Me.MaxColumn.Name = "Max"
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(384, 352)
        Me.ExitButton.Name = "btn修了"
        Me.ExitButton.Size = New System.Drawing.Size(40, 32)
        Me.ExitButton.TabIndex = 2189
        Me.ExitButton.TabStop = False
        Me.ExitButton.Text = "終了"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.Blue
        Me.StatusLabel.Location = New System.Drawing.Point(48, 352)
        Me.StatusLabel.Name = "lblStatusBar"
        Me.StatusLabel.Size = New System.Drawing.Size(332, 32)
        Me.StatusLabel.TabIndex = 2188
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SelectIntoButton
        '
        Me.SelectIntoButton.Location = New System.Drawing.Point(4, 304)
        Me.SelectIntoButton.Name = "BtnSelectInto"
        Me.SelectIntoButton.Size = New System.Drawing.Size(140, 24)
        Me.SelectIntoButton.TabIndex = 2190
        Me.SelectIntoButton.TabStop = False
        Me.SelectIntoButton.Text = "データコンバート"
        Me.SelectIntoButton.UseVisualStyleBackColor = True
        '
        'DefinitionOutputButton
        '
        Me.DefinitionOutputButton.Location = New System.Drawing.Point(4, 328)
        Me.DefinitionOutputButton.Name = "BtnDB定義書出力"
        Me.DefinitionOutputButton.Size = New System.Drawing.Size(140, 24)
        Me.DefinitionOutputButton.TabIndex = 2191
        Me.DefinitionOutputButton.TabStop = False
        Me.DefinitionOutputButton.Text = "DB定義書 出力"
        Me.DefinitionOutputButton.UseVisualStyleBackColor = True
        '
        'ExcelOutputButton
        '
        Me.ExcelOutputButton.Location = New System.Drawing.Point(144, 304)
        Me.ExcelOutputButton.Name = "BtnExcelOutPut"
        Me.ExcelOutputButton.Size = New System.Drawing.Size(140, 24)
        Me.ExcelOutputButton.TabIndex = 2192
        Me.ExcelOutputButton.TabStop = False
        Me.ExcelOutputButton.Text = "エクセル抽出"
        Me.ExcelOutputButton.UseVisualStyleBackColor = True
        '
        'CsvOutputButton
        '
        Me.CsvOutputButton.Location = New System.Drawing.Point(144, 328)
        Me.CsvOutputButton.Name = "BtnCsvOutPut"
        Me.CsvOutputButton.Size = New System.Drawing.Size(140, 24)
        Me.CsvOutputButton.TabIndex = 2193
        Me.CsvOutputButton.TabStop = False
        Me.CsvOutputButton.Text = "CSV抽出"
        Me.CsvOutputButton.UseVisualStyleBackColor = True
        '
        'OpenDefinitionFolderButton
        '
        Me.OpenDefinitionFolderButton.Location = New System.Drawing.Point(284, 328)
        Me.OpenDefinitionFolderButton.Name = "Btn定義書フォルダ開く"
        Me.OpenDefinitionFolderButton.Size = New System.Drawing.Size(140, 24)
        Me.OpenDefinitionFolderButton.TabIndex = 2194
        Me.OpenDefinitionFolderButton.TabStop = False
        Me.OpenDefinitionFolderButton.Text = "定義書フォルダ開く"
        Me.OpenDefinitionFolderButton.UseVisualStyleBackColor = True
        '
        'OpenOutputFolderButton
        '
        Me.OpenOutputFolderButton.Location = New System.Drawing.Point(284, 280)
        Me.OpenOutputFolderButton.Name = "Btn出力フォルダ開く"
        Me.OpenOutputFolderButton.Size = New System.Drawing.Size(140, 24)
        Me.OpenOutputFolderButton.TabIndex = 2195
        Me.OpenOutputFolderButton.TabStop = False
        Me.OpenOutputFolderButton.Text = "出力フォルダ開く"
        Me.OpenOutputFolderButton.UseVisualStyleBackColor = True
        '
        'OpenDbFolderButton
        '
        Me.OpenDbFolderButton.Location = New System.Drawing.Point(284, 304)
        Me.OpenDbFolderButton.Name = "BtnDBフォルダ開く"
        Me.OpenDbFolderButton.Size = New System.Drawing.Size(140, 24)
        Me.OpenDbFolderButton.TabIndex = 2196
        Me.OpenDbFolderButton.TabStop = False
        Me.OpenDbFolderButton.Text = "DBフォルダ開く"
        Me.OpenDbFolderButton.UseVisualStyleBackColor = True
        '
        'AllTablesRadio
        '
        Me.AllTablesRadio.AutoSize = True
        Me.AllTablesRadio.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AllTablesRadio.Location = New System.Drawing.Point(68, 64)
        Me.AllTablesRadio.Name = "Rdo全てテーブル一括"
        Me.AllTablesRadio.Size = New System.Drawing.Size(128, 19)
        Me.AllTablesRadio.TabIndex = 2197
        Me.AllTablesRadio.TabStop = True
        Me.AllTablesRadio.Text = "全てテーブル一括"
        Me.AllTablesRadio.UseVisualStyleBackColor = True
        '
        'SingleTableRadio
        '
        Me.SingleTableRadio.AutoSize = True
        Me.SingleTableRadio.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SingleTableRadio.Location = New System.Drawing.Point(200, 64)
        Me.SingleTableRadio.Name = "Rdoテーブル個別指定"
        Me.SingleTableRadio.Size = New System.Drawing.Size(131, 19)
        Me.SingleTableRadio.TabIndex = 2198
        Me.SingleTableRadio.TabStop = True
        Me.SingleTableRadio.Text = "テーブル個別指定"
        Me.SingleTableRadio.UseVisualStyleBackColor = True
        '
        'CountLabel
        '
        Me.CountLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CountLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CountLabel.ForeColor = System.Drawing.Color.Blue
        Me.CountLabel.Location = New System.Drawing.Point(4, 352)
        Me.CountLabel.Name = "LblCnt"
        Me.CountLabel.Size = New System.Drawing.Size(44, 32)
        Me.CountLabel.TabIndex = 2199
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NoteHeadingLabel
        '
        Me.NoteHeadingLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NoteHeadingLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.NoteHeadingLabel.Location = New System.Drawing.Point(8, 228)
        Me.NoteHeadingLabel.Name = "Label2"
        Me.NoteHeadingLabel.Size = New System.Drawing.Size(128, 12)
        Me.NoteHeadingLabel.TabIndex = 2200
        Me.NoteHeadingLabel.Text = "SelectInto制限事項"
        Me.NoteHeadingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NoteLabel1
        '
        Me.NoteLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NoteLabel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.NoteLabel1.Location = New System.Drawing.Point(16, 240)
        Me.NoteLabel1.Name = "Label3"
        Me.NoteLabel1.Size = New System.Drawing.Size(344, 12)
        Me.NoteLabel1.TabIndex = 2201
        Me.NoteLabel1.Text = "アクセスが対応していない仕様には、コンバートされません。"
        Me.NoteLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NoteLabel2
        '
        Me.NoteLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NoteLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.NoteLabel2.Location = New System.Drawing.Point(16, 252)
        Me.NoteLabel2.Name = "Label4"
        Me.NoteLabel2.Size = New System.Drawing.Size(344, 12)
        Me.NoteLabel2.TabIndex = 2202
        Me.NoteLabel2.Text = "例：View は、コンバートされません。"
        Me.NoteLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TitleLabel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.Teal
        Me.TitleLabel.Location = New System.Drawing.Point(0, 24)
        Me.TitleLabel.Name = "Label5"
        Me.TitleLabel.Size = New System.Drawing.Size(424, 36)
        Me.TitleLabel.TabIndex = 2203
        Me.TitleLabel.Text = "データ（テーブル）一括抽出"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WarningLabel
        '
        Me.WarningLabel.AutoSize = True
        Me.WarningLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WarningLabel.Location = New System.Drawing.Point(8, 288)
        Me.WarningLabel.Name = "Label6"
        Me.WarningLabel.Size = New System.Drawing.Size(273, 12)
        Me.WarningLabel.TabIndex = 2204
        Me.WarningLabel.Text = "注意）DB, 出力フォルダは、終了時に削除されます。＞＞"
        '
        'ExcelLimitLabel
        '
        Me.ExcelLimitLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExcelLimitLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ExcelLimitLabel.Location = New System.Drawing.Point(8, 268)
        Me.ExcelLimitLabel.Name = "Label7"
        Me.ExcelLimitLabel.Size = New System.Drawing.Size(264, 12)
        Me.ExcelLimitLabel.TabIndex = 2205
        Me.ExcelLimitLabel.Text = "エクセルは、６万件までです。"
        Me.ExcelLimitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataCountCheckBox
        '
        Me.DataCountCheckBox.AutoSize = True
        Me.DataCountCheckBox.Location = New System.Drawing.Point(340, 96)
        Me.DataCountCheckBox.Name = "ChkDataCount"
        Me.DataCountCheckBox.Size = New System.Drawing.Size(78, 16)
        Me.DataCountCheckBox.TabIndex = 2206
        Me.DataCountCheckBox.Text = "DataCount"
        Me.DataCountCheckBox.UseVisualStyleBackColor = True
        Me.DataCountCheckBox.Visible = False
        '
        'MainMenu
        '
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataExtractMenu, Me.TableListMenu, Me.OpenFolderMenu, Me.HelpMenu, Me.TestMenu})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MenuStrip1"
        Me.MainMenu.Size = New System.Drawing.Size(424, 26)
        Me.MainMenu.TabIndex = 2207
        Me.MainMenu.Text = "MenuStrip1"
        '
        'DataExtractMenu
        '
        Me.DataExtractMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DefinitionOutputMenu, Me.DataConvertMenu, Me.ExcelOutputMenu, Me.CsvOutputMenu})
        Me.DataExtractMenu.Name = "TSMデータ抽出"
        Me.DataExtractMenu.Size = New System.Drawing.Size(80, 22)
        Me.DataExtractMenu.Text = "データ抽出"
        '
        'DefinitionOutputMenu
        '
        Me.DefinitionOutputMenu.Name = "TSMDB定義書出力"
        Me.DefinitionOutputMenu.Size = New System.Drawing.Size(172, 22)
        Me.DefinitionOutputMenu.Text = "DB定義書出力"
        '
        'DataConvertMenu
        '
        Me.DataConvertMenu.Name = "TSMアクセス抽出"
        Me.DataConvertMenu.Size = New System.Drawing.Size(172, 22)
        Me.DataConvertMenu.Text = "データコンバート"
        '
        'ExcelOutputMenu
        '
        Me.ExcelOutputMenu.Name = "TSMエクセル抽出"
        Me.ExcelOutputMenu.Size = New System.Drawing.Size(172, 22)
        Me.ExcelOutputMenu.Text = "エクセル抽出"
        '
        'CsvOutputMenu
        '
        Me.CsvOutputMenu.Name = "TSMCSV抽出"
        Me.CsvOutputMenu.Size = New System.Drawing.Size(172, 22)
        Me.CsvOutputMenu.Text = "CSV抽出"
        '
        'TableListMenu
        '
        Me.TableListMenu.Name = "TSMDataCount"
        Me.TableListMenu.Size = New System.Drawing.Size(128, 22)
        Me.TableListMenu.Text = "テーブルリスト取得"
        '
        'OpenFolderMenu
        '
        Me.OpenFolderMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenOutputFolderMenu, Me.OpenDbFolderMenu, Me.OpenDefinitionFolderMenu})
        Me.OpenFolderMenu.Name = "TSMフォルダ開く"
        Me.OpenFolderMenu.Size = New System.Drawing.Size(92, 22)
        Me.OpenFolderMenu.Text = "フォルダ開く"
        '
        'OpenOutputFolderMenu
        '
        Me.OpenOutputFolderMenu.Name = "TSM出力フォルダ開く"
        Me.OpenOutputFolderMenu.Size = New System.Drawing.Size(184, 22)
        Me.OpenOutputFolderMenu.Text = "出力フォルダ開く"
        '
        'OpenDbFolderMenu
        '
        Me.OpenDbFolderMenu.Name = "TSMDBフォルダ開く"
        Me.OpenDbFolderMenu.Size = New System.Drawing.Size(184, 22)
        Me.OpenDbFolderMenu.Text = "DBフォルダ開く"
        '
        'OpenDefinitionFolderMenu
        '
        Me.OpenDefinitionFolderMenu.Name = "TSM定義書フォルダ開く"
        Me.OpenDefinitionFolderMenu.Size = New System.Drawing.Size(184, 22)
        Me.OpenDefinitionFolderMenu.Text = "定義書フォルダ開く"
        '
        'HelpMenu
        '
        Me.HelpMenu.Name = "TSMHelp"
        Me.HelpMenu.Size = New System.Drawing.Size(46, 22)
        Me.HelpMenu.Text = "Help"
        '
        'TestMenu
        '
        Me.TestMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReadTableListMenu, Me.TestExcelOutMenu})
        Me.TestMenu.Name = "TSMTest"
        Me.TestMenu.Size = New System.Drawing.Size(45, 22)
        Me.TestMenu.Text = "Test"
        Me.TestMenu.Visible = False
        '
        'ReadTableListMenu
        '
        Me.ReadTableListMenu.Name = "TSMReadTableList"
        Me.ReadTableListMenu.Size = New System.Drawing.Size(161, 22)
        Me.ReadTableListMenu.Text = "Read TableList"
        '
        'TestExcelOutMenu
        '
        Me.TestExcelOutMenu.Name = "TSMExcelOut"
        Me.TestExcelOutMenu.Size = New System.Drawing.Size(161, 22)
        Me.TestExcelOutMenu.Text = "Excel Out"
        '
        'TableListGrid
        '
        Me.TableListGrid.AllowUserToAddRows = False
        Me.TableListGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableListGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameColumn, Me.TypeColumn, Me.CountColumn, Me.CatalogColumn, Me.SchemaColumn})
        Me.TableListGrid.Location = New System.Drawing.Point(432, 64)
        Me.TableListGrid.Name = "DvgList"
        Me.TableListGrid.RowTemplate.Height = 21
        Me.TableListGrid.Size = New System.Drawing.Size(376, 100)
        Me.TableListGrid.TabIndex = 2208
        '
        'NameColumn
        '
        Me.NameColumn.HeaderText = "Name"
        Me.NameColumn.Name = "clName"
        '
        'TypeColumn
        '
        Me.TypeColumn.HeaderText = "Type"
        Me.TypeColumn.Name = "clType"
        Me.TypeColumn.Width = 50
        '
        'CountColumn
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CountColumn.DefaultCellStyle = DataGridViewCellStyle1
        Me.CountColumn.HeaderText = "Count"
        Me.CountColumn.Name = "clCount"
        Me.CountColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CountColumn.Width = 50
        '
        'CatalogColumn
        '
        Me.CatalogColumn.HeaderText = "Catalog"
        Me.CatalogColumn.MinimumWidth = 6
        Me.CatalogColumn.Name = "CATALOG"
        '
        'SchemaColumn
        '
        Me.SchemaColumn.HeaderText = "Schema"
        Me.SchemaColumn.MinimumWidth = 6
        Me.SchemaColumn.Name = "clSCHEMA"
        Me.SchemaColumn.Width = 60
        '
        'SelectIntoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 387)
        Me.Controls.Add(Me.TableListGrid)
        Me.Controls.Add(Me.DataCountCheckBox)
        Me.Controls.Add(Me.ExcelLimitLabel)
        Me.Controls.Add(Me.WarningLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.NoteLabel2)
        Me.Controls.Add(Me.NoteLabel1)
        Me.Controls.Add(Me.NoteHeadingLabel)
        Me.Controls.Add(Me.CountLabel)
        Me.Controls.Add(Me.SingleTableRadio)
        Me.Controls.Add(Me.AllTablesRadio)
        Me.Controls.Add(Me.OpenDbFolderButton)
        Me.Controls.Add(Me.OpenOutputFolderButton)
        Me.Controls.Add(Me.OpenDefinitionFolderButton)
        Me.Controls.Add(Me.CsvOutputButton)
        Me.Controls.Add(Me.ExcelOutputButton)
        Me.Controls.Add(Me.DefinitionOutputButton)
        Me.Controls.Add(Me.SelectIntoButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.TableGrid)
        Me.Controls.Add(Me.ShowTableListButton)
        Me.Controls.Add(Me.TableNameLabel)
        Me.Controls.Add(Me.TableNameTextBox)
        Me.Controls.Add(Me.OutputDbLabel)
        Me.Controls.Add(Me.OutputDbCombo)
        Me.Controls.Add(Me.SourceDbLabel)
        Me.Controls.Add(Me.SourceDbCombo)
        Me.Controls.Add(Me.MainMenu)
        Me.MainMenuStrip = Me.MainMenu
        Me.Name = "Frm_SelectInto"
        Me.Text = "データ一括抽出"
        CType(Me.TableGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        CType(Me.TableListGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SourceDbLabel As System.Windows.Forms.Label
    Friend WithEvents SourceDbCombo As System.Windows.Forms.ComboBox
    Friend WithEvents OutputDbLabel As System.Windows.Forms.Label
    Friend WithEvents OutputDbCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ShowTableListButton As System.Windows.Forms.Button
    Friend WithEvents TableNameLabel As System.Windows.Forms.Label
    Friend WithEvents TableNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TableGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataTypeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TypeNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TypeCheckColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KeyColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SizeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MinColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MaxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents SelectIntoButton As System.Windows.Forms.Button
    Friend WithEvents DefinitionOutputButton As System.Windows.Forms.Button
    Friend WithEvents ExcelOutputButton As System.Windows.Forms.Button
    Friend WithEvents CsvOutputButton As System.Windows.Forms.Button
    Friend WithEvents OpenDefinitionFolderButton As System.Windows.Forms.Button
    Friend WithEvents OpenOutputFolderButton As System.Windows.Forms.Button
    Friend WithEvents OpenDbFolderButton As System.Windows.Forms.Button
    Friend WithEvents AllTablesRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SingleTableRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents NoteHeadingLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel1 As System.Windows.Forms.Label
    Friend WithEvents NoteLabel2 As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents WarningLabel As System.Windows.Forms.Label
    Friend WithEvents ExcelLimitLabel As System.Windows.Forms.Label
    Friend WithEvents DataCountCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents DataExtractMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefinitionOutputMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataConvertMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelOutputMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CsvOutputMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableListMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFolderMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenOutputFolderMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenDbFolderMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenDefinitionFolderMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableListGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TestMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadTableListMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestExcelOutMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TypeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CountColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CatalogColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SchemaColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
End Class
