<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DbAnalysisForm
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
        Me.StatusBarLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.TitleBackLabel = New System.Windows.Forms.Label()
        Me.TableNameCaptionLabel = New System.Windows.Forms.Label()
        Me.DbNumberCaptionLabel = New System.Windows.Forms.Label()
        Me.TableNameTextBox = New System.Windows.Forms.TextBox()
        Me.DbNumberComboBox = New System.Windows.Forms.ComboBox()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.TableListButton = New System.Windows.Forms.Button()
        Me.RowCountCaptionLabel = New System.Windows.Forms.Label()
        Me.RowCountComboBox = New System.Windows.Forms.ComboBox()
        Me.ColumnGridView = New System.Windows.Forms.DataGridView()
        Me.ColumnNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataTypeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataTypeNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TypeCheckColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KeyColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataSizeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MinColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MaxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BuildSqlButton = New System.Windows.Forms.Button()
        Me.TemplateFolderButton = New System.Windows.Forms.Button()
        Me.RowCountSurveyButton = New System.Windows.Forms.Button()
        Me.TotalCountLabel = New System.Windows.Forms.Label()
        Me.SelectRadio = New System.Windows.Forms.RadioButton()
        Me.SelectIntoRadio = New System.Windows.Forms.RadioButton()
        Me.TableNameQualifiedCheck = New System.Windows.Forms.CheckBox()
        Me.JoinCheck = New System.Windows.Forms.CheckBox()
        Me.GroupByCheck = New System.Windows.Forms.CheckBox()
        Me.OrderByCheck = New System.Windows.Forms.CheckBox()
        Me.WhereCheck = New System.Windows.Forms.CheckBox()
        Me.OtherTableButton = New System.Windows.Forms.Button()
        Me.InputFormatCheck = New System.Windows.Forms.CheckBox()
        Me.ValueDistributionButton = New System.Windows.Forms.Button()
        Me.MinMaxSurveyButton = New System.Windows.Forms.Button()
        Me.MenuBar = New System.Windows.Forms.MenuStrip()
        Me.TemplateFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DbToolMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OtherTableMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataDefinitionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableDefinitionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportDefinitionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateTableMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefinitionFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TemplateSqlMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestTxtMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.RunSqlMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SurveyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValueDistributionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MinMaxMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BatchMinMaxMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowCountMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BatchRowCountMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtractMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtractExcelMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtractCsvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutputFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectIntoAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MdbFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Enable67MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Disable67MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.BatchExtractMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReferenceTabs = New System.Windows.Forms.TabControl()
        Me.DataTab = New System.Windows.Forms.TabPage()
        Me.DataGridView = New System.Windows.Forms.DataGridView()
        Me.WhereTab = New System.Windows.Forms.TabPage()
        Me.WhereAndLabel12 = New System.Windows.Forms.Label()
        Me.WhereDescription9 = New System.Windows.Forms.TextBox()
        Me.WhereItem9 = New System.Windows.Forms.TextBox()
        Me.WhereTextBox9 = New System.Windows.Forms.TextBox()
        Me.CreateButton9 = New System.Windows.Forms.Button()
        Me.WhereAndLabel11 = New System.Windows.Forms.Label()
        Me.WhereAndLabel10 = New System.Windows.Forms.Label()
        Me.WhereAndLabel9 = New System.Windows.Forms.Label()
        Me.WhereAndLabel8 = New System.Windows.Forms.Label()
        Me.WhereAndLabel7 = New System.Windows.Forms.Label()
        Me.WhereAndLabel6 = New System.Windows.Forms.Label()
        Me.WhereAndLabel5 = New System.Windows.Forms.Label()
        Me.WhereAndLabel4 = New System.Windows.Forms.Label()
        Me.WhereNoteLabel = New System.Windows.Forms.Label()
        Me.WhereDescription8 = New System.Windows.Forms.TextBox()
        Me.WhereItem8 = New System.Windows.Forms.TextBox()
        Me.WhereDescription7 = New System.Windows.Forms.TextBox()
        Me.WhereItem7 = New System.Windows.Forms.TextBox()
        Me.WhereDescription6 = New System.Windows.Forms.TextBox()
        Me.WhereItem6 = New System.Windows.Forms.TextBox()
        Me.WhereDescription5 = New System.Windows.Forms.TextBox()
        Me.WhereItem5 = New System.Windows.Forms.TextBox()
        Me.WhereDescription4 = New System.Windows.Forms.TextBox()
        Me.WhereItem4 = New System.Windows.Forms.TextBox()
        Me.WhereDescription3 = New System.Windows.Forms.TextBox()
        Me.WhereItem3 = New System.Windows.Forms.TextBox()
        Me.WhereDescription2 = New System.Windows.Forms.TextBox()
        Me.WhereItem2 = New System.Windows.Forms.TextBox()
        Me.WhereDescription1 = New System.Windows.Forms.TextBox()
        Me.WhereItem1 = New System.Windows.Forms.TextBox()
        Me.WhereTextBox8 = New System.Windows.Forms.TextBox()
        Me.CreateButton8 = New System.Windows.Forms.Button()
        Me.WhereTextBox7 = New System.Windows.Forms.TextBox()
        Me.CreateButton7 = New System.Windows.Forms.Button()
        Me.WhereTextBox6 = New System.Windows.Forms.TextBox()
        Me.CreateButton6 = New System.Windows.Forms.Button()
        Me.WhereTextBox5 = New System.Windows.Forms.TextBox()
        Me.CreateButton5 = New System.Windows.Forms.Button()
        Me.WhereTextBox4 = New System.Windows.Forms.TextBox()
        Me.CreateButton4 = New System.Windows.Forms.Button()
        Me.WhereTextBox3 = New System.Windows.Forms.TextBox()
        Me.WhereTextBox2 = New System.Windows.Forms.TextBox()
        Me.WhereTextBox1 = New System.Windows.Forms.TextBox()
        Me.CreateButton3 = New System.Windows.Forms.Button()
        Me.CreateButton2 = New System.Windows.Forms.Button()
        Me.CreateButton1 = New System.Windows.Forms.Button()
        Me.WhereHintLabel = New System.Windows.Forms.Label()
        Me.ShowTextButton = New System.Windows.Forms.Button()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpSelectSqlMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpAnalysisMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpSampleMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.ColumnGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuBar.SuspendLayout()
        Me.ReferenceTabs.SuspendLayout()
        Me.DataTab.SuspendLayout()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WhereTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusBarLabel
        '
        Me.StatusBarLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusBarLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusBarLabel.ForeColor = System.Drawing.Color.Blue
        Me.StatusBarLabel.Location = New System.Drawing.Point(4, 628)
        Me.StatusBarLabel.Name = "lblStatusBar"
        Me.StatusBarLabel.Size = New System.Drawing.Size(656, 21)
        Me.StatusBarLabel.TabIndex = 2093
        Me.StatusBarLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TitleLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.Blue
        Me.TitleLabel.Location = New System.Drawing.Point(48, 24)
        Me.TitleLabel.Name = "lblタイトル"
        Me.TitleLabel.Size = New System.Drawing.Size(824, 32)
        Me.TitleLabel.TabIndex = 2175
        Me.TitleLabel.Text = "ＤＢ解析  ＆  抽出用ＳＱＬ文を作成 "
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TitleBackLabel
        '
        Me.TitleBackLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TitleBackLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleBackLabel.ForeColor = System.Drawing.Color.Blue
        Me.TitleBackLabel.Location = New System.Drawing.Point(-8, 24)
        Me.TitleBackLabel.Name = "lblタイトルバック"
        Me.TitleBackLabel.Size = New System.Drawing.Size(1044, 32)
        Me.TitleBackLabel.TabIndex = 2176
        Me.TitleBackLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableNameCaptionLabel
        '
        Me.TableNameCaptionLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TableNameCaptionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TableNameCaptionLabel.Location = New System.Drawing.Point(144, 60)
        Me.TableNameCaptionLabel.Name = "Label21"
        Me.TableNameCaptionLabel.Size = New System.Drawing.Size(112, 20)
        Me.TableNameCaptionLabel.TabIndex = 2180
        Me.TableNameCaptionLabel.Text = "抽出テーブル名"
        Me.TableNameCaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DbNumberCaptionLabel
        '
        Me.DbNumberCaptionLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DbNumberCaptionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DbNumberCaptionLabel.Location = New System.Drawing.Point(4, 60)
        Me.DbNumberCaptionLabel.Name = "Label19"
        Me.DbNumberCaptionLabel.Size = New System.Drawing.Size(81, 20)
        Me.DbNumberCaptionLabel.TabIndex = 2179
        Me.DbNumberCaptionLabel.Text = "抽出DB番号"
        Me.DbNumberCaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableNameTextBox
        '
        Me.TableNameTextBox.AllowDrop = True
        Me.TableNameTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TableNameTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TableNameTextBox.Location = New System.Drawing.Point(260, 60)
        Me.TableNameTextBox.Name = "txt抽出テーブル名"
        Me.TableNameTextBox.Size = New System.Drawing.Size(188, 20)
        Me.TableNameTextBox.TabIndex = 2178
        '
        'DbNumberComboBox
        '
        Me.DbNumberComboBox.FormattingEnabled = True
        Me.DbNumberComboBox.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "M", "W"})
        Me.DbNumberComboBox.Location = New System.Drawing.Point(88, 60)
        Me.DbNumberComboBox.MaxDropDownItems = 12
        Me.DbNumberComboBox.Name = "Cmb抽出DB番号"
        Me.DbNumberComboBox.Size = New System.Drawing.Size(52, 20)
        Me.DbNumberComboBox.TabIndex = 2177
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(664, 624)
        Me.ExitButton.Name = "btn修了"
        Me.ExitButton.Size = New System.Drawing.Size(84, 28)
        Me.ExitButton.TabIndex = 2181
        Me.ExitButton.TabStop = False
        Me.ExitButton.Text = "終了"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'TableListButton
        '
        Me.TableListButton.Location = New System.Drawing.Point(452, 60)
        Me.TableListButton.Name = "btnテーブル一覧表示"
        Me.TableListButton.Size = New System.Drawing.Size(116, 20)
        Me.TableListButton.TabIndex = 2182
        Me.TableListButton.TabStop = False
        Me.TableListButton.Text = "テーブル一覧表示"
        Me.TableListButton.UseVisualStyleBackColor = True
        '
        'RowCountCaptionLabel
        '
        Me.RowCountCaptionLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RowCountCaptionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RowCountCaptionLabel.Location = New System.Drawing.Point(592, 60)
        Me.RowCountCaptionLabel.Name = "Label1"
        Me.RowCountCaptionLabel.Size = New System.Drawing.Size(93, 20)
        Me.RowCountCaptionLabel.TabIndex = 2185
        Me.RowCountCaptionLabel.Text = "データ抽出件数"
        Me.RowCountCaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RowCountComboBox
        '
        Me.RowCountComboBox.FormattingEnabled = True
        Me.RowCountComboBox.Items.AddRange(New Object() {"10", "50", "100", "500", "1000", "5000"})
        Me.RowCountComboBox.Location = New System.Drawing.Point(688, 60)
        Me.RowCountComboBox.MaxDropDownItems = 12
        Me.RowCountComboBox.Name = "Cmb件数"
        Me.RowCountComboBox.Size = New System.Drawing.Size(60, 20)
        Me.RowCountComboBox.TabIndex = 2184
        '
        'ColumnGridView
        '
        Me.ColumnGridView.AllowUserToAddRows = False
        Me.ColumnGridView.AllowUserToOrderColumns = True
        Me.ColumnGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ColumnGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnNameColumn, Me.DataTypeColumn, Me.DataTypeNameColumn, Me.TypeCheckColumn, Me.KeyColumn, Me.DataSizeColumn, Me.MinColumn, Me.MaxColumn})
        Me.ColumnGridView.Location = New System.Drawing.Point(4, 88)
        Me.ColumnGridView.Name = "DvgTable"
        Me.ColumnGridView.RowTemplate.Height = 21
        Me.ColumnGridView.Size = New System.Drawing.Size(500, 264)
        Me.ColumnGridView.TabIndex = 2186
        Me.ColumnGridView.TabStop = False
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
        'DataTypeNameColumn
        '
        Me.DataTypeNameColumn.HeaderText = "データ型名"
        Me.DataTypeNameColumn.Name = "データ型名"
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
        'DataSizeColumn
        '
        Me.DataSizeColumn.HeaderText = "定義長"
        Me.DataSizeColumn.Name = "データサイズ"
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
        'BuildSqlButton
        '
        Me.BuildSqlButton.Location = New System.Drawing.Point(508, 88)
        Me.BuildSqlButton.Name = "btn抽出用SQL文作成"
        Me.BuildSqlButton.Size = New System.Drawing.Size(204, 20)
        Me.BuildSqlButton.TabIndex = 2187
        Me.BuildSqlButton.TabStop = False
        Me.BuildSqlButton.Text = "抽出用 SQL文作成"
        Me.BuildSqlButton.UseVisualStyleBackColor = True
        '
        'TemplateFolderButton
        '
        Me.TemplateFolderButton.Location = New System.Drawing.Point(508, 288)
        Me.TemplateFolderButton.Name = "btn雛型SQL文フォルダ表示"
        Me.TemplateFolderButton.Size = New System.Drawing.Size(240, 20)
        Me.TemplateFolderButton.TabIndex = 2188
        Me.TemplateFolderButton.TabStop = False
        Me.TemplateFolderButton.Text = "雛型SQL文フォルダ開く"
        Me.TemplateFolderButton.UseVisualStyleBackColor = True
        '
        'RowCountSurveyButton
        '
        Me.RowCountSurveyButton.Location = New System.Drawing.Point(508, 328)
        Me.RowCountSurveyButton.Name = "btn総件数調査"
        Me.RowCountSurveyButton.Size = New System.Drawing.Size(116, 20)
        Me.RowCountSurveyButton.TabIndex = 2189
        Me.RowCountSurveyButton.TabStop = False
        Me.RowCountSurveyButton.Text = "データ件数 調査"
        Me.RowCountSurveyButton.UseVisualStyleBackColor = True
        '
        'TotalCountLabel
        '
        Me.TotalCountLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalCountLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TotalCountLabel.Location = New System.Drawing.Point(592, 328)
        Me.TotalCountLabel.Name = "lbl総件数"
        Me.TotalCountLabel.Size = New System.Drawing.Size(152, 20)
        Me.TotalCountLabel.TabIndex = 2190
        Me.TotalCountLabel.Text = "抽出DB番号"
        Me.TotalCountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SelectRadio
        '
        Me.SelectRadio.AutoSize = True
        Me.SelectRadio.Location = New System.Drawing.Point(540, 116)
        Me.SelectRadio.Name = "RadSelect"
        Me.SelectRadio.Size = New System.Drawing.Size(55, 16)
        Me.SelectRadio.TabIndex = 2192
        Me.SelectRadio.TabStop = True
        Me.SelectRadio.Text = "Select"
        Me.SelectRadio.UseVisualStyleBackColor = True
        '
        'SelectIntoRadio
        '
        Me.SelectIntoRadio.AutoSize = True
        Me.SelectIntoRadio.Location = New System.Drawing.Point(628, 116)
        Me.SelectIntoRadio.Name = "RadSelctInto"
        Me.SelectIntoRadio.Size = New System.Drawing.Size(78, 16)
        Me.SelectIntoRadio.TabIndex = 2193
        Me.SelectIntoRadio.TabStop = True
        Me.SelectIntoRadio.Text = "Select Into"
        Me.SelectIntoRadio.UseVisualStyleBackColor = True
        '
        'TableNameQualifiedCheck
        '
        Me.TableNameQualifiedCheck.AutoSize = True
        Me.TableNameQualifiedCheck.Location = New System.Drawing.Point(540, 140)
        Me.TableNameQualifiedCheck.Name = "Chkテーブル名付で項目名を表示"
        Me.TableNameQualifiedCheck.Size = New System.Drawing.Size(161, 16)
        Me.TableNameQualifiedCheck.TabIndex = 2194
        Me.TableNameQualifiedCheck.Text = "テーブル名付で、列名を表示"
        Me.TableNameQualifiedCheck.UseVisualStyleBackColor = True
        '
        'JoinCheck
        '
        Me.JoinCheck.AutoSize = True
        Me.JoinCheck.Location = New System.Drawing.Point(540, 160)
        Me.JoinCheck.Name = "Chk表結合"
        Me.JoinCheck.Size = New System.Drawing.Size(60, 16)
        Me.JoinCheck.TabIndex = 2195
        Me.JoinCheck.Text = "表結合"
        Me.JoinCheck.UseVisualStyleBackColor = True
        '
        'GroupByCheck
        '
        Me.GroupByCheck.AutoSize = True
        Me.GroupByCheck.Location = New System.Drawing.Point(540, 200)
        Me.GroupByCheck.Name = "ChkGroupby"
        Me.GroupByCheck.Size = New System.Drawing.Size(70, 16)
        Me.GroupByCheck.TabIndex = 2196
        Me.GroupByCheck.Text = "Group by"
        Me.GroupByCheck.UseVisualStyleBackColor = True
        '
        'OrderByCheck
        '
        Me.OrderByCheck.AutoSize = True
        Me.OrderByCheck.Location = New System.Drawing.Point(540, 220)
        Me.OrderByCheck.Name = "ChkOrderby"
        Me.OrderByCheck.Size = New System.Drawing.Size(68, 16)
        Me.OrderByCheck.TabIndex = 2197
        Me.OrderByCheck.Text = "Order by"
        Me.OrderByCheck.UseVisualStyleBackColor = True
        '
        'WhereCheck
        '
        Me.WhereCheck.AutoSize = True
        Me.WhereCheck.Location = New System.Drawing.Point(540, 180)
        Me.WhereCheck.Name = "ChkWhere"
        Me.WhereCheck.Size = New System.Drawing.Size(55, 16)
        Me.WhereCheck.TabIndex = 2198
        Me.WhereCheck.Text = "Where"
        Me.WhereCheck.UseVisualStyleBackColor = True
        '
        'OtherTableButton
        '
        Me.OtherTableButton.Location = New System.Drawing.Point(508, 268)
        Me.OtherTableButton.Name = "btn追加テーブル参照"
        Me.OtherTableButton.Size = New System.Drawing.Size(240, 20)
        Me.OtherTableButton.TabIndex = 2199
        Me.OtherTableButton.TabStop = False
        Me.OtherTableButton.Text = "別テーブル参照"
        Me.OtherTableButton.UseVisualStyleBackColor = True
        '
        'InputFormatCheck
        '
        Me.InputFormatCheck.AutoSize = True
        Me.InputFormatCheck.Location = New System.Drawing.Point(540, 240)
        Me.InputFormatCheck.Name = "chk入力書式雛形"
        Me.InputFormatCheck.Size = New System.Drawing.Size(96, 16)
        Me.InputFormatCheck.TabIndex = 2200
        Me.InputFormatCheck.Text = "入力書式雛形"
        Me.InputFormatCheck.UseVisualStyleBackColor = True
        '
        'ValueDistributionButton
        '
        Me.ValueDistributionButton.Location = New System.Drawing.Point(508, 308)
        Me.ValueDistributionButton.Name = "btn項目の値種類調査"
        Me.ValueDistributionButton.Size = New System.Drawing.Size(116, 20)
        Me.ValueDistributionButton.TabIndex = 2201
        Me.ValueDistributionButton.TabStop = False
        Me.ValueDistributionButton.Text = "列の値 分布調査"
        Me.ValueDistributionButton.UseVisualStyleBackColor = True
        '
        'MinMaxSurveyButton
        '
        Me.MinMaxSurveyButton.Location = New System.Drawing.Point(632, 308)
        Me.MinMaxSurveyButton.Name = "btnMinMax調査"
        Me.MinMaxSurveyButton.Size = New System.Drawing.Size(116, 20)
        Me.MinMaxSurveyButton.TabIndex = 2202
        Me.MinMaxSurveyButton.TabStop = False
        Me.MinMaxSurveyButton.Text = "Min,Max 調査"
        Me.MinMaxSurveyButton.UseVisualStyleBackColor = True
        '
        'MenuBar
        '
        Me.MenuBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TemplateFolderMenuItem, Me.DbToolMenuItem, Me.OtherTableMenuItem, Me.DataDefinitionMenuItem, Me.SurveyMenuItem, Me.ExtractMenuItem, Me.HelpMenuItem})
        Me.MenuBar.Location = New System.Drawing.Point(0, 0)
        Me.MenuBar.Name = "MenuStrip1"
        Me.MenuBar.Size = New System.Drawing.Size(755, 26)
        Me.MenuBar.TabIndex = 2203
        Me.MenuBar.Text = "MenuStrip1"
        '
        'TemplateFolderMenuItem
        '
        Me.TemplateFolderMenuItem.Name = "ToolStripMenu雛型フォルダ開く"
        Me.TemplateFolderMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.TemplateFolderMenuItem.Text = "雛型フォルダ開く"
        '
        'DbToolMenuItem
        '
        Me.DbToolMenuItem.Name = "ToolStripMenuDBTool起動"
        Me.DbToolMenuItem.Size = New System.Drawing.Size(85, 22)
        Me.DbToolMenuItem.Text = "DBTool起動"
        '
        'OtherTableMenuItem
        '
        Me.OtherTableMenuItem.Name = "ToolStripMenu追加テーブル参照"
        Me.OtherTableMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.OtherTableMenuItem.Text = "別テーブル参照"
        '
        'DataDefinitionMenuItem
        '
        Me.DataDefinitionMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TableDefinitionMenuItem, Me.ExportDefinitionMenuItem, Me.CreateTableMenuItem, Me.DefinitionFolderMenuItem, Me.MenuSeparator1, Me.TemplateSqlMenuItem, Me.TestTxtMenuItem, Me.MenuSeparator4, Me.RunSqlMenuItem})
        Me.DataDefinitionMenuItem.Name = "ToolStripMenu作成"
        Me.DataDefinitionMenuItem.Size = New System.Drawing.Size(80, 22)
        Me.DataDefinitionMenuItem.Text = "データ定義"
        '
        'TableDefinitionMenuItem
        '
        Me.TableDefinitionMenuItem.Name = "ToolStripMenuテーブル定義書参照"
        Me.TableDefinitionMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.TableDefinitionMenuItem.Text = "テーブル定義書  参照"
        '
        'ExportDefinitionMenuItem
        '
        Me.ExportDefinitionMenuItem.Name = "ToolStripMenuDB定義をエクセル出力"
        Me.ExportDefinitionMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.ExportDefinitionMenuItem.Text = "テーブル定義書  作成"
        '
        'CreateTableMenuItem
        '
        Me.CreateTableMenuItem.Name = "ToolStripMenuCreateTable文作成"
        Me.CreateTableMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.CreateTableMenuItem.Text = "Access Create Table文 作成"
        '
        'DefinitionFolderMenuItem
        '
        Me.DefinitionFolderMenuItem.Name = "ToolStripMenu定義書フォルダ開く"
        Me.DefinitionFolderMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.DefinitionFolderMenuItem.Text = "定義書フォルダ 開く"
        '
        'MenuSeparator1
        '
        Me.MenuSeparator1.Name = "ToolStripSeparator1"
        Me.MenuSeparator1.Size = New System.Drawing.Size(230, 6)
        '
        'TemplateSqlMenuItem
        '
        Me.TemplateSqlMenuItem.Name = "ToolStripMenu雛型SQL文作成"
        Me.TemplateSqlMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.TemplateSqlMenuItem.Text = "雛型SQL文  作成"
        '
        'TestTxtMenuItem
        '
        Me.TestTxtMenuItem.Name = "ToolStripMenuTest_txt参照"
        Me.TestTxtMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.TestTxtMenuItem.Text = "Test.txt 参照"
        '
        'MenuSeparator4
        '
        Me.MenuSeparator4.Name = "ToolStripSeparator4"
        Me.MenuSeparator4.Size = New System.Drawing.Size(230, 6)
        '
        'RunSqlMenuItem
        '
        Me.RunSqlMenuItem.Name = "TSMSQL文実行"
        Me.RunSqlMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.RunSqlMenuItem.Text = "SQL文実行"
        '
        'SurveyMenuItem
        '
        Me.SurveyMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ValueDistributionMenuItem, Me.MinMaxMenuItem, Me.BatchMinMaxMenuItem, Me.RowCountMenuItem, Me.BatchRowCountMenuItem})
        Me.SurveyMenuItem.Name = "ToolStripMenu調査"
        Me.SurveyMenuItem.Size = New System.Drawing.Size(44, 22)
        Me.SurveyMenuItem.Text = "調査"
        '
        'ValueDistributionMenuItem
        '
        Me.ValueDistributionMenuItem.Name = "ToolStripMenu項目の値分布調査"
        Me.ValueDistributionMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.ValueDistributionMenuItem.Text = "列の値 分布調査"
        '
        'MinMaxMenuItem
        '
        Me.MinMaxMenuItem.Name = "ToolStripMenuMinMax調査"
        Me.MinMaxMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.MinMaxMenuItem.Text = "MinMax 調査"
        '
        'BatchMinMaxMenuItem
        '
        Me.BatchMinMaxMenuItem.Name = "ToolStripMenu一括MinMax調査"
        Me.BatchMinMaxMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.BatchMinMaxMenuItem.Text = "MinMax 一括調査"
        '
        'RowCountMenuItem
        '
        Me.RowCountMenuItem.Name = "ToolStripMenu総件数調査"
        Me.RowCountMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.RowCountMenuItem.Text = "データ件数 調査"
        '
        'BatchRowCountMenuItem
        '
        Me.BatchRowCountMenuItem.Name = "ToolStripMenu一括総件数調査"
        Me.BatchRowCountMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.BatchRowCountMenuItem.Text = "データ件数 一括調査"
        '
        'ExtractMenuItem
        '
        Me.ExtractMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExtractExcelMenuItem, Me.ExtractCsvMenuItem, Me.OutputFolderMenuItem, Me.MenuSeparator2, Me.SelectIntoAllMenuItem, Me.MdbFolderMenuItem, Me.MenuSeparator3, Me.Enable67MenuItem, Me.Disable67MenuItem, Me.MenuSeparator5, Me.BatchExtractMenuItem})
        Me.ExtractMenuItem.Name = "ToolStripMenu抽出"
        Me.ExtractMenuItem.Size = New System.Drawing.Size(44, 22)
        Me.ExtractMenuItem.Text = "抽出"
        '
        'ExtractExcelMenuItem
        '
        Me.ExtractExcelMenuItem.Name = "TSM全件エクセル出力"
        Me.ExtractExcelMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ExtractExcelMenuItem.Text = "全件エクセル出力"
        '
        'ExtractCsvMenuItem
        '
        Me.ExtractCsvMenuItem.Name = "TSM全件CSV出力"
        Me.ExtractCsvMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ExtractCsvMenuItem.Text = "全件CSV出力"
        '
        'OutputFolderMenuItem
        '
        Me.OutputFolderMenuItem.Name = "TSM出力フォルダ開く"
        Me.OutputFolderMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.OutputFolderMenuItem.Text = "出力フォルダ開く"
        '
        'MenuSeparator2
        '
        Me.MenuSeparator2.Name = "ToolStripSeparator2"
        Me.MenuSeparator2.Size = New System.Drawing.Size(176, 6)
        '
        'SelectIntoAllMenuItem
        '
        Me.SelectIntoAllMenuItem.Name = "TSM全件SelectInTo"
        Me.SelectIntoAllMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.SelectIntoAllMenuItem.Text = "全件SelectInTo"
        '
        'MdbFolderMenuItem
        '
        Me.MdbFolderMenuItem.Name = "TSMMdbフォルダ開く"
        Me.MdbFolderMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.MdbFolderMenuItem.Text = "Mdbフォルダ開く"
        '
        'MenuSeparator3
        '
        Me.MenuSeparator3.Name = "ToolStripSeparator3"
        Me.MenuSeparator3.Size = New System.Drawing.Size(176, 6)
        '
        'Enable67MenuItem
        '
        Me.Enable67MenuItem.Name = "TSM67番DB有効にする"
        Me.Enable67MenuItem.Size = New System.Drawing.Size(179, 22)
        Me.Enable67MenuItem.Text = "67番DB有効にする"
        '
        'Disable67MenuItem
        '
        Me.Disable67MenuItem.Name = "TSM67番DB無効にする"
        Me.Disable67MenuItem.Size = New System.Drawing.Size(179, 22)
        Me.Disable67MenuItem.Text = "67番DB無効にする"
        '
        'MenuSeparator5
        '
        Me.MenuSeparator5.Name = "ToolStripSeparator5"
        Me.MenuSeparator5.Size = New System.Drawing.Size(176, 6)
        '
        'BatchExtractMenuItem
        '
        Me.BatchExtractMenuItem.Name = "TSM一括データ抽出"
        Me.BatchExtractMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.BatchExtractMenuItem.Text = "一括データ抽出"
        '
        'ReferenceTabs
        '
        Me.ReferenceTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReferenceTabs.Controls.Add(Me.DataTab)
        Me.ReferenceTabs.Controls.Add(Me.WhereTab)
        Me.ReferenceTabs.Location = New System.Drawing.Point(4, 356)
        Me.ReferenceTabs.Name = "Tab参照"
        Me.ReferenceTabs.SelectedIndex = 0
        Me.ReferenceTabs.Size = New System.Drawing.Size(744, 268)
        Me.ReferenceTabs.TabIndex = 2204
        '
        'DataTab
        '
        Me.DataTab.Controls.Add(Me.DataGridView)
        Me.DataTab.Location = New System.Drawing.Point(4, 22)
        Me.DataTab.Name = "Tabデータ参照"
        Me.DataTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DataTab.Size = New System.Drawing.Size(736, 242)
        Me.DataTab.TabIndex = 0
        Me.DataTab.Text = "データ参照"
        Me.DataTab.UseVisualStyleBackColor = True
        '
        'DataGridView
        '
        Me.DataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView.Location = New System.Drawing.Point(0, 4)
        Me.DataGridView.Name = "dgvData"
        Me.DataGridView.RowTemplate.Height = 21
        Me.DataGridView.Size = New System.Drawing.Size(732, 236)
        Me.DataGridView.TabIndex = 2095
        Me.DataGridView.TabStop = False
        '
        'WhereTab
        '
        Me.WhereTab.Controls.Add(Me.WhereAndLabel12)
        Me.WhereTab.Controls.Add(Me.WhereDescription9)
        Me.WhereTab.Controls.Add(Me.WhereItem9)
        Me.WhereTab.Controls.Add(Me.WhereTextBox9)
        Me.WhereTab.Controls.Add(Me.CreateButton9)
        Me.WhereTab.Controls.Add(Me.WhereAndLabel11)
        Me.WhereTab.Controls.Add(Me.WhereAndLabel10)
        Me.WhereTab.Controls.Add(Me.WhereAndLabel9)
        Me.WhereTab.Controls.Add(Me.WhereAndLabel8)
        Me.WhereTab.Controls.Add(Me.WhereAndLabel7)
        Me.WhereTab.Controls.Add(Me.WhereAndLabel6)
        Me.WhereTab.Controls.Add(Me.WhereAndLabel5)
        Me.WhereTab.Controls.Add(Me.WhereAndLabel4)
        Me.WhereTab.Controls.Add(Me.WhereNoteLabel)
        Me.WhereTab.Controls.Add(Me.WhereDescription8)
        Me.WhereTab.Controls.Add(Me.WhereItem8)
        Me.WhereTab.Controls.Add(Me.WhereDescription7)
        Me.WhereTab.Controls.Add(Me.WhereItem7)
        Me.WhereTab.Controls.Add(Me.WhereDescription6)
        Me.WhereTab.Controls.Add(Me.WhereItem6)
        Me.WhereTab.Controls.Add(Me.WhereDescription5)
        Me.WhereTab.Controls.Add(Me.WhereItem5)
        Me.WhereTab.Controls.Add(Me.WhereDescription4)
        Me.WhereTab.Controls.Add(Me.WhereItem4)
        Me.WhereTab.Controls.Add(Me.WhereDescription3)
        Me.WhereTab.Controls.Add(Me.WhereItem3)
        Me.WhereTab.Controls.Add(Me.WhereDescription2)
        Me.WhereTab.Controls.Add(Me.WhereItem2)
        Me.WhereTab.Controls.Add(Me.WhereDescription1)
        Me.WhereTab.Controls.Add(Me.WhereItem1)
        Me.WhereTab.Controls.Add(Me.WhereTextBox8)
        Me.WhereTab.Controls.Add(Me.CreateButton8)
        Me.WhereTab.Controls.Add(Me.WhereTextBox7)
        Me.WhereTab.Controls.Add(Me.CreateButton7)
        Me.WhereTab.Controls.Add(Me.WhereTextBox6)
        Me.WhereTab.Controls.Add(Me.CreateButton6)
        Me.WhereTab.Controls.Add(Me.WhereTextBox5)
        Me.WhereTab.Controls.Add(Me.CreateButton5)
        Me.WhereTab.Controls.Add(Me.WhereTextBox4)
        Me.WhereTab.Controls.Add(Me.CreateButton4)
        Me.WhereTab.Controls.Add(Me.WhereTextBox3)
        Me.WhereTab.Controls.Add(Me.WhereTextBox2)
        Me.WhereTab.Controls.Add(Me.WhereTextBox1)
        Me.WhereTab.Controls.Add(Me.CreateButton3)
        Me.WhereTab.Controls.Add(Me.CreateButton2)
        Me.WhereTab.Controls.Add(Me.CreateButton1)
        Me.WhereTab.Controls.Add(Me.WhereHintLabel)
        Me.WhereTab.Location = New System.Drawing.Point(4, 22)
        Me.WhereTab.Name = "TabWhere作成"
        Me.WhereTab.Padding = New System.Windows.Forms.Padding(3)
        Me.WhereTab.Size = New System.Drawing.Size(736, 242)
        Me.WhereTab.TabIndex = 1
        Me.WhereTab.Text = "  抽出用 Where文作成 ウィザード    "
        Me.WhereTab.UseVisualStyleBackColor = True
        '
        'WhereAndLabel12
        '
        Me.WhereAndLabel12.AutoSize = True
        Me.WhereAndLabel12.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereAndLabel12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WhereAndLabel12.Location = New System.Drawing.Point(60, 192)
        Me.WhereAndLabel12.Name = "Label12"
        Me.WhereAndLabel12.Size = New System.Drawing.Size(23, 12)
        Me.WhereAndLabel12.TabIndex = 2264
        Me.WhereAndLabel12.Text = "and"
        Me.WhereAndLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WhereDescription9
        '
        Me.WhereDescription9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereDescription9.Location = New System.Drawing.Point(504, 188)
        Me.WhereDescription9.Name = "txtWhere説明9"
        Me.WhereDescription9.ReadOnly = True
        Me.WhereDescription9.Size = New System.Drawing.Size(224, 20)
        Me.WhereDescription9.TabIndex = 2263
        '
        'WhereItem9
        '
        Me.WhereItem9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereItem9.Location = New System.Drawing.Point(372, 188)
        Me.WhereItem9.Name = "txtWhere項目9"
        Me.WhereItem9.ReadOnly = True
        Me.WhereItem9.Size = New System.Drawing.Size(128, 20)
        Me.WhereItem9.TabIndex = 2262
        '
        'WhereTextBox9
        '
        Me.WhereTextBox9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereTextBox9.Location = New System.Drawing.Point(84, 188)
        Me.WhereTextBox9.Name = "txtWhere9"
        Me.WhereTextBox9.ReadOnly = True
        Me.WhereTextBox9.Size = New System.Drawing.Size(284, 20)
        Me.WhereTextBox9.TabIndex = 2261
        '
        'CreateButton9
        '
        Me.CreateButton9.Location = New System.Drawing.Point(4, 188)
        Me.CreateButton9.Name = "btn作成9"
        Me.CreateButton9.Size = New System.Drawing.Size(56, 20)
        Me.CreateButton9.TabIndex = 2260
        Me.CreateButton9.TabStop = False
        Me.CreateButton9.Text = "作成 9"
        Me.CreateButton9.UseVisualStyleBackColor = True
        '
        'WhereAndLabel11
        '
        Me.WhereAndLabel11.AutoSize = True
        Me.WhereAndLabel11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereAndLabel11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WhereAndLabel11.Location = New System.Drawing.Point(60, 172)
        Me.WhereAndLabel11.Name = "Label11"
        Me.WhereAndLabel11.Size = New System.Drawing.Size(23, 12)
        Me.WhereAndLabel11.TabIndex = 2259
        Me.WhereAndLabel11.Text = "and"
        Me.WhereAndLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WhereAndLabel10
        '
        Me.WhereAndLabel10.AutoSize = True
        Me.WhereAndLabel10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereAndLabel10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WhereAndLabel10.Location = New System.Drawing.Point(60, 152)
        Me.WhereAndLabel10.Name = "Label10"
        Me.WhereAndLabel10.Size = New System.Drawing.Size(23, 12)
        Me.WhereAndLabel10.TabIndex = 2258
        Me.WhereAndLabel10.Text = "and"
        Me.WhereAndLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WhereAndLabel9
        '
        Me.WhereAndLabel9.AutoSize = True
        Me.WhereAndLabel9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereAndLabel9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WhereAndLabel9.Location = New System.Drawing.Point(60, 132)
        Me.WhereAndLabel9.Name = "Label9"
        Me.WhereAndLabel9.Size = New System.Drawing.Size(23, 12)
        Me.WhereAndLabel9.TabIndex = 2257
        Me.WhereAndLabel9.Text = "and"
        Me.WhereAndLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WhereAndLabel8
        '
        Me.WhereAndLabel8.AutoSize = True
        Me.WhereAndLabel8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereAndLabel8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WhereAndLabel8.Location = New System.Drawing.Point(60, 112)
        Me.WhereAndLabel8.Name = "Label8"
        Me.WhereAndLabel8.Size = New System.Drawing.Size(23, 12)
        Me.WhereAndLabel8.TabIndex = 2256
        Me.WhereAndLabel8.Text = "and"
        Me.WhereAndLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WhereAndLabel7
        '
        Me.WhereAndLabel7.AutoSize = True
        Me.WhereAndLabel7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereAndLabel7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WhereAndLabel7.Location = New System.Drawing.Point(60, 92)
        Me.WhereAndLabel7.Name = "Label7"
        Me.WhereAndLabel7.Size = New System.Drawing.Size(23, 12)
        Me.WhereAndLabel7.TabIndex = 2255
        Me.WhereAndLabel7.Text = "and"
        Me.WhereAndLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WhereAndLabel6
        '
        Me.WhereAndLabel6.AutoSize = True
        Me.WhereAndLabel6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereAndLabel6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WhereAndLabel6.Location = New System.Drawing.Point(60, 72)
        Me.WhereAndLabel6.Name = "Label6"
        Me.WhereAndLabel6.Size = New System.Drawing.Size(23, 12)
        Me.WhereAndLabel6.TabIndex = 2254
        Me.WhereAndLabel6.Text = "and"
        Me.WhereAndLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WhereAndLabel5
        '
        Me.WhereAndLabel5.AutoSize = True
        Me.WhereAndLabel5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereAndLabel5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WhereAndLabel5.Location = New System.Drawing.Point(60, 52)
        Me.WhereAndLabel5.Name = "Label5"
        Me.WhereAndLabel5.Size = New System.Drawing.Size(23, 12)
        Me.WhereAndLabel5.TabIndex = 2253
        Me.WhereAndLabel5.Text = "and"
        Me.WhereAndLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WhereAndLabel4
        '
        Me.WhereAndLabel4.AutoSize = True
        Me.WhereAndLabel4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereAndLabel4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WhereAndLabel4.Location = New System.Drawing.Point(60, 32)
        Me.WhereAndLabel4.Name = "Label4"
        Me.WhereAndLabel4.Size = New System.Drawing.Size(23, 12)
        Me.WhereAndLabel4.TabIndex = 2252
        Me.WhereAndLabel4.Text = "and"
        Me.WhereAndLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WhereNoteLabel
        '
        Me.WhereNoteLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereNoteLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.WhereNoteLabel.Location = New System.Drawing.Point(24, 216)
        Me.WhereNoteLabel.Name = "Label3"
        Me.WhereNoteLabel.Size = New System.Drawing.Size(656, 20)
        Me.WhereNoteLabel.TabIndex = 2251
        Me.WhereNoteLabel.Text = "  注意）作成されるwhere構文は、And 結合です。 or  等の複雑な構文は、作成されたテキストを後で修正して下さい。"
        Me.WhereNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WhereDescription8
        '
        Me.WhereDescription8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereDescription8.Location = New System.Drawing.Point(504, 168)
        Me.WhereDescription8.Name = "txtWhere説明8"
        Me.WhereDescription8.ReadOnly = True
        Me.WhereDescription8.Size = New System.Drawing.Size(224, 20)
        Me.WhereDescription8.TabIndex = 2250
        '
        'WhereItem8
        '
        Me.WhereItem8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereItem8.Location = New System.Drawing.Point(372, 168)
        Me.WhereItem8.Name = "txtWhere項目8"
        Me.WhereItem8.ReadOnly = True
        Me.WhereItem8.Size = New System.Drawing.Size(128, 20)
        Me.WhereItem8.TabIndex = 2249
        '
        'WhereDescription7
        '
        Me.WhereDescription7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereDescription7.Location = New System.Drawing.Point(504, 148)
        Me.WhereDescription7.Name = "txtWhere説明7"
        Me.WhereDescription7.ReadOnly = True
        Me.WhereDescription7.Size = New System.Drawing.Size(224, 20)
        Me.WhereDescription7.TabIndex = 2248
        '
        'WhereItem7
        '
        Me.WhereItem7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereItem7.Location = New System.Drawing.Point(372, 148)
        Me.WhereItem7.Name = "txtWhere項目7"
        Me.WhereItem7.ReadOnly = True
        Me.WhereItem7.Size = New System.Drawing.Size(128, 20)
        Me.WhereItem7.TabIndex = 2247
        '
        'WhereDescription6
        '
        Me.WhereDescription6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereDescription6.Location = New System.Drawing.Point(504, 128)
        Me.WhereDescription6.Name = "txtWhere説明6"
        Me.WhereDescription6.ReadOnly = True
        Me.WhereDescription6.Size = New System.Drawing.Size(224, 20)
        Me.WhereDescription6.TabIndex = 2246
        '
        'WhereItem6
        '
        Me.WhereItem6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereItem6.Location = New System.Drawing.Point(372, 128)
        Me.WhereItem6.Name = "txtWhere項目6"
        Me.WhereItem6.ReadOnly = True
        Me.WhereItem6.Size = New System.Drawing.Size(128, 20)
        Me.WhereItem6.TabIndex = 2245
        '
        'WhereDescription5
        '
        Me.WhereDescription5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereDescription5.Location = New System.Drawing.Point(504, 108)
        Me.WhereDescription5.Name = "txtWhere説明5"
        Me.WhereDescription5.ReadOnly = True
        Me.WhereDescription5.Size = New System.Drawing.Size(224, 20)
        Me.WhereDescription5.TabIndex = 2244
        '
        'WhereItem5
        '
        Me.WhereItem5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereItem5.Location = New System.Drawing.Point(372, 108)
        Me.WhereItem5.Name = "txtWhere項目5"
        Me.WhereItem5.ReadOnly = True
        Me.WhereItem5.Size = New System.Drawing.Size(128, 20)
        Me.WhereItem5.TabIndex = 2243
        '
        'WhereDescription4
        '
        Me.WhereDescription4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereDescription4.Location = New System.Drawing.Point(504, 88)
        Me.WhereDescription4.Name = "txtWhere説明4"
        Me.WhereDescription4.ReadOnly = True
        Me.WhereDescription4.Size = New System.Drawing.Size(224, 20)
        Me.WhereDescription4.TabIndex = 2242
        '
        'WhereItem4
        '
        Me.WhereItem4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereItem4.Location = New System.Drawing.Point(372, 88)
        Me.WhereItem4.Name = "txtWhere項目4"
        Me.WhereItem4.ReadOnly = True
        Me.WhereItem4.Size = New System.Drawing.Size(128, 20)
        Me.WhereItem4.TabIndex = 2241
        '
        'WhereDescription3
        '
        Me.WhereDescription3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereDescription3.Location = New System.Drawing.Point(504, 68)
        Me.WhereDescription3.Name = "txtWhere説明3"
        Me.WhereDescription3.ReadOnly = True
        Me.WhereDescription3.Size = New System.Drawing.Size(224, 20)
        Me.WhereDescription3.TabIndex = 2240
        '
        'WhereItem3
        '
        Me.WhereItem3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereItem3.Location = New System.Drawing.Point(372, 68)
        Me.WhereItem3.Name = "txtWhere項目3"
        Me.WhereItem3.ReadOnly = True
        Me.WhereItem3.Size = New System.Drawing.Size(128, 20)
        Me.WhereItem3.TabIndex = 2239
        '
        'WhereDescription2
        '
        Me.WhereDescription2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereDescription2.Location = New System.Drawing.Point(504, 48)
        Me.WhereDescription2.Name = "txtWhere説明2"
        Me.WhereDescription2.ReadOnly = True
        Me.WhereDescription2.Size = New System.Drawing.Size(224, 20)
        Me.WhereDescription2.TabIndex = 2238
        '
        'WhereItem2
        '
        Me.WhereItem2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereItem2.Location = New System.Drawing.Point(372, 48)
        Me.WhereItem2.Name = "txtWhere項目2"
        Me.WhereItem2.ReadOnly = True
        Me.WhereItem2.Size = New System.Drawing.Size(128, 20)
        Me.WhereItem2.TabIndex = 2237
        '
        'WhereDescription1
        '
        Me.WhereDescription1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereDescription1.Location = New System.Drawing.Point(504, 28)
        Me.WhereDescription1.Name = "txtWhere説明1"
        Me.WhereDescription1.ReadOnly = True
        Me.WhereDescription1.Size = New System.Drawing.Size(224, 20)
        Me.WhereDescription1.TabIndex = 2236
        '
        'WhereItem1
        '
        Me.WhereItem1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereItem1.Location = New System.Drawing.Point(372, 28)
        Me.WhereItem1.Name = "txtWhere項目1"
        Me.WhereItem1.ReadOnly = True
        Me.WhereItem1.Size = New System.Drawing.Size(128, 20)
        Me.WhereItem1.TabIndex = 2235
        '
        'WhereTextBox8
        '
        Me.WhereTextBox8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereTextBox8.Location = New System.Drawing.Point(84, 168)
        Me.WhereTextBox8.Name = "txtWhere8"
        Me.WhereTextBox8.ReadOnly = True
        Me.WhereTextBox8.Size = New System.Drawing.Size(284, 20)
        Me.WhereTextBox8.TabIndex = 2234
        '
        'CreateButton8
        '
        Me.CreateButton8.Location = New System.Drawing.Point(4, 168)
        Me.CreateButton8.Name = "btn作成8"
        Me.CreateButton8.Size = New System.Drawing.Size(56, 20)
        Me.CreateButton8.TabIndex = 2233
        Me.CreateButton8.TabStop = False
        Me.CreateButton8.Text = "作成 8"
        Me.CreateButton8.UseVisualStyleBackColor = True
        '
        'WhereTextBox7
        '
        Me.WhereTextBox7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereTextBox7.Location = New System.Drawing.Point(84, 148)
        Me.WhereTextBox7.Name = "txtWhere7"
        Me.WhereTextBox7.ReadOnly = True
        Me.WhereTextBox7.Size = New System.Drawing.Size(284, 20)
        Me.WhereTextBox7.TabIndex = 2232
        '
        'CreateButton7
        '
        Me.CreateButton7.Location = New System.Drawing.Point(4, 148)
        Me.CreateButton7.Name = "btn作成7"
        Me.CreateButton7.Size = New System.Drawing.Size(56, 20)
        Me.CreateButton7.TabIndex = 2231
        Me.CreateButton7.TabStop = False
        Me.CreateButton7.Text = "作成 7"
        Me.CreateButton7.UseVisualStyleBackColor = True
        '
        'WhereTextBox6
        '
        Me.WhereTextBox6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereTextBox6.Location = New System.Drawing.Point(84, 128)
        Me.WhereTextBox6.Name = "txtWhere6"
        Me.WhereTextBox6.ReadOnly = True
        Me.WhereTextBox6.Size = New System.Drawing.Size(284, 20)
        Me.WhereTextBox6.TabIndex = 2230
        '
        'CreateButton6
        '
        Me.CreateButton6.Location = New System.Drawing.Point(4, 128)
        Me.CreateButton6.Name = "btn作成6"
        Me.CreateButton6.Size = New System.Drawing.Size(56, 20)
        Me.CreateButton6.TabIndex = 2229
        Me.CreateButton6.TabStop = False
        Me.CreateButton6.Text = "作成 6"
        Me.CreateButton6.UseVisualStyleBackColor = True
        '
        'WhereTextBox5
        '
        Me.WhereTextBox5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereTextBox5.Location = New System.Drawing.Point(84, 108)
        Me.WhereTextBox5.Name = "txtWhere5"
        Me.WhereTextBox5.ReadOnly = True
        Me.WhereTextBox5.Size = New System.Drawing.Size(284, 20)
        Me.WhereTextBox5.TabIndex = 2228
        '
        'CreateButton5
        '
        Me.CreateButton5.Location = New System.Drawing.Point(4, 108)
        Me.CreateButton5.Name = "btn作成5"
        Me.CreateButton5.Size = New System.Drawing.Size(56, 20)
        Me.CreateButton5.TabIndex = 2227
        Me.CreateButton5.TabStop = False
        Me.CreateButton5.Text = "作成 5"
        Me.CreateButton5.UseVisualStyleBackColor = True
        '
        'WhereTextBox4
        '
        Me.WhereTextBox4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereTextBox4.Location = New System.Drawing.Point(84, 88)
        Me.WhereTextBox4.Name = "txtWhere4"
        Me.WhereTextBox4.ReadOnly = True
        Me.WhereTextBox4.Size = New System.Drawing.Size(284, 20)
        Me.WhereTextBox4.TabIndex = 2226
        '
        'CreateButton4
        '
        Me.CreateButton4.Location = New System.Drawing.Point(4, 88)
        Me.CreateButton4.Name = "btn作成4"
        Me.CreateButton4.Size = New System.Drawing.Size(56, 20)
        Me.CreateButton4.TabIndex = 2225
        Me.CreateButton4.TabStop = False
        Me.CreateButton4.Text = "作成 4"
        Me.CreateButton4.UseVisualStyleBackColor = True
        '
        'WhereTextBox3
        '
        Me.WhereTextBox3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereTextBox3.Location = New System.Drawing.Point(84, 68)
        Me.WhereTextBox3.Name = "txtWhere3"
        Me.WhereTextBox3.ReadOnly = True
        Me.WhereTextBox3.Size = New System.Drawing.Size(284, 20)
        Me.WhereTextBox3.TabIndex = 2224
        '
        'WhereTextBox2
        '
        Me.WhereTextBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereTextBox2.Location = New System.Drawing.Point(84, 48)
        Me.WhereTextBox2.Name = "txtWhere2"
        Me.WhereTextBox2.ReadOnly = True
        Me.WhereTextBox2.Size = New System.Drawing.Size(284, 20)
        Me.WhereTextBox2.TabIndex = 2223
        '
        'WhereTextBox1
        '
        Me.WhereTextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereTextBox1.Location = New System.Drawing.Point(84, 28)
        Me.WhereTextBox1.Name = "txtWhere1"
        Me.WhereTextBox1.ReadOnly = True
        Me.WhereTextBox1.Size = New System.Drawing.Size(284, 20)
        Me.WhereTextBox1.TabIndex = 2222
        Me.WhereTextBox1.Text = "11111[]"
        '
        'CreateButton3
        '
        Me.CreateButton3.Location = New System.Drawing.Point(4, 68)
        Me.CreateButton3.Name = "btn作成3"
        Me.CreateButton3.Size = New System.Drawing.Size(56, 20)
        Me.CreateButton3.TabIndex = 2220
        Me.CreateButton3.TabStop = False
        Me.CreateButton3.Text = "作成 3"
        Me.CreateButton3.UseVisualStyleBackColor = True
        '
        'CreateButton2
        '
        Me.CreateButton2.Location = New System.Drawing.Point(4, 48)
        Me.CreateButton2.Name = "btn作成2"
        Me.CreateButton2.Size = New System.Drawing.Size(56, 20)
        Me.CreateButton2.TabIndex = 2218
        Me.CreateButton2.TabStop = False
        Me.CreateButton2.Text = "作成 2"
        Me.CreateButton2.UseVisualStyleBackColor = True
        '
        'CreateButton1
        '
        Me.CreateButton1.Location = New System.Drawing.Point(4, 28)
        Me.CreateButton1.Name = "btn作成1"
        Me.CreateButton1.Size = New System.Drawing.Size(56, 20)
        Me.CreateButton1.TabIndex = 2184
        Me.CreateButton1.TabStop = False
        Me.CreateButton1.Text = "作成 1"
        Me.CreateButton1.UseVisualStyleBackColor = True
        '
        'WhereHintLabel
        '
        Me.WhereHintLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.WhereHintLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WhereHintLabel.ForeColor = System.Drawing.Color.Blue
        Me.WhereHintLabel.Location = New System.Drawing.Point(-12, 4)
        Me.WhereHintLabel.Name = "Label2"
        Me.WhereHintLabel.Size = New System.Drawing.Size(824, 20)
        Me.WhereHintLabel.TabIndex = 2183
        Me.WhereHintLabel.Text = "     抽出条件(Where) の雛形を作成します"
        Me.WhereHintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShowTextButton
        '
        Me.ShowTextButton.Location = New System.Drawing.Point(712, 88)
        Me.ShowTextButton.Name = "btnTextTxt表示"
        Me.ShowTextButton.Size = New System.Drawing.Size(40, 20)
        Me.ShowTextButton.TabIndex = 2205
        Me.ShowTextButton.TabStop = False
        Me.ShowTextButton.Text = "表示"
        Me.ShowTextButton.UseVisualStyleBackColor = True
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpAnalysisMenuItem, Me.HelpSelectSqlMenuItem, Me.HelpSampleMenuItem})
        Me.HelpMenuItem.Name = "TSMHelp"
        Me.HelpMenuItem.Size = New System.Drawing.Size(46, 22)
        Me.HelpMenuItem.Text = "Help"
        '
        'HelpSelectSqlMenuItem
        '
        Me.HelpSelectSqlMenuItem.Name = "TSMHelp_db_selectsql"
        Me.HelpSelectSqlMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.HelpSelectSqlMenuItem.Text = "抽出用ＳＱＬ文作成"
        '
        'HelpAnalysisMenuItem
        '
        Me.HelpAnalysisMenuItem.Name = "TSMHelp_db_kaiseki"
        Me.HelpAnalysisMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.HelpAnalysisMenuItem.Text = "データベース解析"
        '
        'HelpSampleMenuItem
        '
        Me.HelpSampleMenuItem.Name = "TSMselect_sample021"
        Me.HelpSampleMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.HelpSampleMenuItem.Text = "抽出用SQL文の簡単な作り方"
        '
        'DbAnalysisForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(755, 656)
        Me.Controls.Add(Me.ShowTextButton)
        Me.Controls.Add(Me.ReferenceTabs)
        Me.Controls.Add(Me.RowCountSurveyButton)
        Me.Controls.Add(Me.MinMaxSurveyButton)
        Me.Controls.Add(Me.ValueDistributionButton)
        Me.Controls.Add(Me.InputFormatCheck)
        Me.Controls.Add(Me.OtherTableButton)
        Me.Controls.Add(Me.WhereCheck)
        Me.Controls.Add(Me.OrderByCheck)
        Me.Controls.Add(Me.GroupByCheck)
        Me.Controls.Add(Me.JoinCheck)
        Me.Controls.Add(Me.TableNameQualifiedCheck)
        Me.Controls.Add(Me.SelectIntoRadio)
        Me.Controls.Add(Me.SelectRadio)
        Me.Controls.Add(Me.TotalCountLabel)
        Me.Controls.Add(Me.TemplateFolderButton)
        Me.Controls.Add(Me.BuildSqlButton)
        Me.Controls.Add(Me.ColumnGridView)
        Me.Controls.Add(Me.RowCountCaptionLabel)
        Me.Controls.Add(Me.RowCountComboBox)
        Me.Controls.Add(Me.TableListButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.TableNameCaptionLabel)
        Me.Controls.Add(Me.DbNumberCaptionLabel)
        Me.Controls.Add(Me.TableNameTextBox)
        Me.Controls.Add(Me.DbNumberComboBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.TitleBackLabel)
        Me.Controls.Add(Me.StatusBarLabel)
        Me.Controls.Add(Me.MenuBar)
        Me.MainMenuStrip = Me.MenuBar
        Me.Name = "FrmSEx_DB解析SQL文作成"
        Me.Text = "DB解析 SQL文作成"
        CType(Me.ColumnGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuBar.ResumeLayout(False)
        Me.MenuBar.PerformLayout()
        Me.ReferenceTabs.ResumeLayout(False)
        Me.DataTab.ResumeLayout(False)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WhereTab.ResumeLayout(False)
        Me.WhereTab.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusBarLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents TitleBackLabel As System.Windows.Forms.Label
    Friend WithEvents TableNameCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents DbNumberCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents TableNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DbNumberComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents TableListButton As System.Windows.Forms.Button
    Friend WithEvents RowCountCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents RowCountComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ColumnGridView As System.Windows.Forms.DataGridView
    Friend WithEvents BuildSqlButton As System.Windows.Forms.Button
    Friend WithEvents TemplateFolderButton As System.Windows.Forms.Button
    Friend WithEvents RowCountSurveyButton As System.Windows.Forms.Button
    Friend WithEvents TotalCountLabel As System.Windows.Forms.Label
    Friend WithEvents SelectRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SelectIntoRadio As System.Windows.Forms.RadioButton
    Friend WithEvents TableNameQualifiedCheck As System.Windows.Forms.CheckBox
    Friend WithEvents JoinCheck As System.Windows.Forms.CheckBox
    Friend WithEvents GroupByCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OrderByCheck As System.Windows.Forms.CheckBox
    Friend WithEvents WhereCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OtherTableButton As System.Windows.Forms.Button
    Friend WithEvents InputFormatCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ValueDistributionButton As System.Windows.Forms.Button
    Friend WithEvents MinMaxSurveyButton As System.Windows.Forms.Button
    Friend WithEvents MenuBar As System.Windows.Forms.MenuStrip
    Friend WithEvents TemplateFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtherTableMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataDefinitionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TemplateSqlMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateTableMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SurveyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValueDistributionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinMaxMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RowCountMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportDefinitionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchMinMaxMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchRowCountMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DbToolMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReferenceTabs As System.Windows.Forms.TabControl
    Friend WithEvents DataTab As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents WhereTab As System.Windows.Forms.TabPage
    Friend WithEvents CreateButton1 As System.Windows.Forms.Button
    Friend WithEvents WhereHintLabel As System.Windows.Forms.Label
    Friend WithEvents CreateButton2 As System.Windows.Forms.Button
    Friend WithEvents WhereTextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents CreateButton6 As System.Windows.Forms.Button
    Friend WithEvents WhereTextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents CreateButton5 As System.Windows.Forms.Button
    Friend WithEvents WhereTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CreateButton4 As System.Windows.Forms.Button
    Friend WithEvents WhereTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents WhereTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents WhereDescription8 As System.Windows.Forms.TextBox
    Friend WithEvents WhereItem8 As System.Windows.Forms.TextBox
    Friend WithEvents WhereDescription7 As System.Windows.Forms.TextBox
    Friend WithEvents WhereItem7 As System.Windows.Forms.TextBox
    Friend WithEvents WhereDescription6 As System.Windows.Forms.TextBox
    Friend WithEvents WhereItem6 As System.Windows.Forms.TextBox
    Friend WithEvents WhereDescription5 As System.Windows.Forms.TextBox
    Friend WithEvents WhereItem5 As System.Windows.Forms.TextBox
    Friend WithEvents WhereDescription4 As System.Windows.Forms.TextBox
    Friend WithEvents WhereItem4 As System.Windows.Forms.TextBox
    Friend WithEvents WhereDescription2 As System.Windows.Forms.TextBox
    Friend WithEvents WhereItem2 As System.Windows.Forms.TextBox
    Friend WithEvents WhereDescription1 As System.Windows.Forms.TextBox
    Friend WithEvents WhereItem1 As System.Windows.Forms.TextBox
    Friend WithEvents WhereTextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents CreateButton8 As System.Windows.Forms.Button
    Friend WithEvents WhereTextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents CreateButton7 As System.Windows.Forms.Button
    Friend WithEvents WhereNoteLabel As System.Windows.Forms.Label
    Friend WithEvents WhereDescription3 As System.Windows.Forms.TextBox
    Friend WithEvents WhereItem3 As System.Windows.Forms.TextBox
    Friend WithEvents WhereTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents CreateButton3 As System.Windows.Forms.Button
    Friend WithEvents WhereAndLabel11 As System.Windows.Forms.Label
    Friend WithEvents WhereAndLabel10 As System.Windows.Forms.Label
    Friend WithEvents WhereAndLabel9 As System.Windows.Forms.Label
    Friend WithEvents WhereAndLabel8 As System.Windows.Forms.Label
    Friend WithEvents WhereAndLabel7 As System.Windows.Forms.Label
    Friend WithEvents WhereAndLabel6 As System.Windows.Forms.Label
    Friend WithEvents WhereAndLabel5 As System.Windows.Forms.Label
    Friend WithEvents WhereAndLabel4 As System.Windows.Forms.Label
    Friend WithEvents WhereAndLabel12 As System.Windows.Forms.Label
    Friend WithEvents WhereDescription9 As System.Windows.Forms.TextBox
    Friend WithEvents WhereItem9 As System.Windows.Forms.TextBox
    Friend WithEvents WhereTextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents CreateButton9 As System.Windows.Forms.Button
    Friend WithEvents TableDefinitionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefinitionFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColumnNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataTypeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataTypeNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TypeCheckColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KeyColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataSizeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MinColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MaxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TestTxtMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowTextButton As System.Windows.Forms.Button
    Friend WithEvents RunSqlMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractExcelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractCsvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectIntoAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MdbFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Enable67MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Disable67MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BatchExtractMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpAnalysisMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpSelectSqlMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpSampleMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
