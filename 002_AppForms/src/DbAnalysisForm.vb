''' <summary>
''' Lets the user pick a database by number and one of its tables. It shows the table's column
''' definitions in one grid and a limited number of its rows in another, and from there builds SQL
''' text files, runs row-count and min/max surveys, and writes definition documents and exports.
''' ShowTableList drives the main path: it opens the numbered connection through
''' AppGlobals.PathSettings, fills TableItems, and after a selection calls ShowColumnInfo to fill
''' ColumnInfos and the column grid, then LoadTableData to fill the row grid. ColumnInfos and
''' WhereFilters are the shared state that the SQL builders, the where-condition editor and the
''' surveys read, so a table must be chosen before those actions produce anything useful. A window
''' can open child copies of itself with a higher NestingLevel; the first window shows the template
''' SQL options and closes every database when it closes, while nested windows hide those options
''' and write a plain reference SELECT instead.
''' </summary>
Public Class DbAnalysisForm
    ''' <summary>
    ''' Zero marks the first window; OpenOtherTable sets each child to its parent's level plus one,
    ''' and Load, FormClosing and CreateSelectSql branch on whether the level is zero.
    ''' </summary>
    Friend NestingLevel As Integer = 0  ' windows 0 から抽出リスト にした場合のフラグ
    ''' <summary>
    ''' Screen position that Load applies only when NestingLevel is not zero; OpenOtherTable sets it
    ''' to the parent's position plus 30 pixels, so each child appears cascaded below and to the
    ''' right.
    ''' </summary>
    Friend WindowTop As Integer = 10
    Friend WindowLeft As Integer = 10
    ''' <summary>
    ''' Holds the upper-cased, trimmed second value returned by the table selection dialog; the
    ''' definition-file methods use the Table定義_ prefix only when it equals TABLE, and the View定義_
    ''' prefix for anything else, including before a table is chosen.
    ''' </summary>
    Private TableType As String = ""   ' テーブルかビュー判定レコード

    ''' <summary>
    ''' Hands the grid and this form's CellMouseDown handler to ClsAtDGVCSVCom after
    ''' InitializeComponent, because the grid control exists only once the designer code has run.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ClsAtDGVCSVCom.DGCSV_DGV_見出しCellMouseDown(Me.DataGridView, AddressOf DataGridView_CellMouseDown)
    End Sub
    Private Const DataTabIndex As Integer = 0 ' 0=データ参照タブ
    Private Const FirstUpdatableDb As Integer = 6
    Private Const SecondUpdatableDb As Integer = 7
    ''' <summary>
    ''' Number of where-condition slots; WhereFilters is sized from it, giving indexes 0 to 8 that
    ''' map to the controls suffixed 1 to 9.
    ''' </summary>
    Private Const WhereConditionCount As Integer = 9
    ''' <summary>
    ''' One filter per where slot, edited through WhereConditionEditor and turned into SQL by
    ''' BuildWhereClause; ClearWhereConditions resets all of them whenever a new table is selected.
    ''' </summary>
    Private WhereFilters(WhereConditionCount - 1) As ImportHelpers.ColumnFilter
    ''' <summary>
    ''' Table list of the current database, filled by GetTableList in ShowTableList and walked entry
    ''' by entry by SurveyAllRowCounts.
    ''' </summary>
    Private TableItems() As ClsAtODBC.atODBCSchemaTableType
    ''' <summary>
    ''' Column metadata of the selected table, filled through ExportHelper.FillGrid; it starts as an
    ''' empty array, so the column loops in the SQL builders emit no column lines before a table has
    ''' been chosen.
    ''' </summary>
    Private ColumnInfos() As ClsAtODBC.atODBCSchemaColumnType = {}
    ''' <summary>
    ''' Result of the last LoadTableData call: the 1-based position of the paged statement that
    ''' loaded, or 0 when none did.
    ''' </summary>
    Private LoadedCount As Integer = 0
    Private SqlTool As New ClsAtCom
    Private DbTool As New ClsAtODBC
    Private DataTool As New ClsAtODBC_Grid
    Private FileTool As New FileManager
    Private CsvTool As New OdbcCsvService
    Private ExcelTool As New ExcelExporter

    ''' <summary>
    ''' Places the window, resets the input fields and the where slots, then shows or hides the
    ''' template SQL options depending on whether this is the first window.
    ''' </summary>
    Private Sub DbAnalysisForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim DskWidth As Integer
        Dim DskHeight As Integer

        DskWidth = System.Windows.Forms.SystemInformation.WorkingArea.Width
        DskHeight = System.Windows.Forms.SystemInformation.WorkingArea.Height

        If Me.NestingLevel = 0 Then
            ' Centres the first window in the working area; for example a 1920 by 1040 area and an
            ' 800 by 600 form give the location (560, 220).
            Me.Location = New Point(CInt((DskWidth - Me.Width) / 2), CInt((DskHeight - Me.Height) / 2))
        Else
            Me.Top = Me.WindowTop
            Me.Left = Me.WindowLeft
        End If

        ' These defaults are applied on every open, so each window starts at DB number 0 with a
        ' row limit of 100 and no total shown.
        Me.DbNumberComboBox.Text = "0"
        Me.TableNameTextBox.Text = ""
        Me.RowCountComboBox.Text = "100"
        Me.TotalCountLabel.Text = ""
        Me.SelectRadio.Checked = True
        ' Runs before any table is chosen, so all nine condition boxes start empty and
        ' WhereFilters starts reset.
        ClearWhereConditions()

        If NestingLevel = 0 Then
            Me.SelectRadio.Visible = True
            Me.SelectIntoRadio.Visible = True
            Me.TableNameQualifiedCheck.Visible = True
            Me.TableNameQualifiedCheck.Checked = True
            Me.JoinCheck.Visible = True
            Me.WhereCheck.Visible = True
            Me.WhereCheck.Checked = False
            Me.GroupByCheck.Visible = True
            Me.OrderByCheck.Visible = True
            Me.InputFormatCheck.Visible = True
            Me.InputFormatCheck.Checked = False
            ' The first window gets a light yellow title and nested windows a light orange one,
            ' which makes the nesting level visible at a glance.
            Me.TitleLabel.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            Me.TitleBackLabel.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            Me.OtherTableButton.Visible = True
        Else
            ' Nested windows hide the SELECT / SELECT INTO choice and the template clause options
            ' because CreateSelectSql writes only a plain reference SELECT for them; the
            ' table-name qualification check stays visible since that SELECT still uses it.
            Me.SelectRadio.Visible = False
            Me.SelectIntoRadio.Visible = False
            Me.TableNameQualifiedCheck.Visible = True
            Me.JoinCheck.Visible = False
            Me.WhereCheck.Visible = False
            Me.GroupByCheck.Visible = False
            Me.OrderByCheck.Visible = False
            Me.InputFormatCheck.Visible = False
            Me.TitleLabel.Text = "追加テーブル参照"
            Me.TitleLabel.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
            Me.TitleBackLabel.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
            Me.OtherTableButton.Visible = False
        End If

    End Sub


    Private Sub DbAnalysisForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        ' Only the first window closes every database, so closing a nested window leaves the
        ' shared connections open for the windows that remain.
        If Me.NestingLevel = 0 Then
            '------------------------------------
            '   抽出用WindoWs でメインフォームの場合。
            '-------------------------------------
            AppGlobals.PathSettings.CloseAllDbs()
        End If

    End Sub


    Private Sub ExitButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitButton.Click
        '------------------------------------------------------------------------
        '   機能　：　修了ボタン　クリック
        '------------------------------------------------------------------------
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the grid filter dialog for the clicked cell; a return value of zero or more is shown
    ''' as the filtered row count, and a negative value clears the status text.
    ''' </summary>
    Private Sub DataGridView_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DataGridView.CellMouseDown
        '------------------------------------------------------------------------
        '   機能　：　Data参照 DGV マウスダウン
        '------------------------------------------------------------------------
        Dim u As Integer
        ' The status text is repainted before the dialog blocks, so the waiting message stays
        ' visible during a long filter.
        Me.StatusBarLabel.Text = "絞り込み開始。行数が多いと時間がかかります。"
        Me.StatusBarLabel.Refresh()
        Using filter As New FrmAtGuridFilterB
            u = filter.画面表示(Me.DataGridView, e, Nothing, "", True, False)
        End Using
        If u >= 0 Then
            Me.StatusBarLabel.Text = "絞り込み処理終了  件数=" & CStr(u)
        Else
            Me.StatusBarLabel.Text = ""
        End If
        Me.StatusBarLabel.Refresh()
    End Sub


    Private Sub TableNameTextBox_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TableNameTextBox.MouseDoubleClick
        '------------------------------------------------------------------------
        '   機能　：　抽出テーブル名 マウスダブルクリック
        '------------------------------------------------------------------------
        Dim u As Integer
        u = ShowTableList()
    End Sub


    Private Sub TableListButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TableListButton.Click
        '------------------------------------------------------------------------
        '   機能　：　テーブル一覧表示 クリック 
        '------------------------------------------------------------------------
        Dim u As Integer
        u = ShowTableList()
    End Sub

    ''' <summary>
    ''' Validates and opens the chosen DB number, lists its tables in TableSelectDialog and loads
    ''' the choice; returns -1 when no DB number is given or the database is not open, and 1
    ''' otherwise, including when the dialog closes without a choice.
    ''' </summary>
    Private Function ShowTableList() As Integer
        Dim u As Integer
        Dim i As Integer

        '-----------------------------------------
        '   1 まず、色々　チェック
        '-----------------------------------------
        If Me.DbNumberComboBox.Text.Trim = "" Then
            MessageBox.Show("DB番号を先に指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Me.TotalCountLabel.Text = ""
        ' ParseDbNumber turns the combo text into the index used by every PathSettings call below.
        i = ImportHelpers.ParseDbNumber(Me.DbNumberComboBox.Text)

        ' An open is attempted only when a connection string is configured; the IsDbOpen check
        ' that follows then rejects both an unconfigured number and an open that failed.
        If AppGlobals.PathSettings.GetConnectionString(i).Trim <> "" Then
            AppGlobals.PathSettings.OpenDb(i, 0, False)
        End If

        If AppGlobals.PathSettings.IsDbOpen(i) = False Then
            MessageBox.Show("データベースは、クローズ中です。" & vbCrLf & vbCrLf & _
                            "注）対象ＤＢ番号は、未使用です。", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return -1
        End If

        '-----------------------------------------------
        '   2 テーブル一覧 取得 & 表示
        '-----------------------------------------------
        u = Me.DbTool.GetTableList(AppGlobals.PathSettings.GetConnection(i), TableItems, "", Nothing, False)

        ' The TableItems filled by GetTableList are joined into the dialog's list text; the dialog
        ' is configured through properties before ShowDialog and reports back through Result and
        ' SelectedValues.
        My.Forms.TableSelectDialog.ListText = DbTool.JoinTableNames(TableItems, 2, ",", False)
        My.Forms.TableSelectDialog.ListFile = AppGlobals.PathSettings.OutFolder & "\_TableList.txt"
        My.Forms.TableSelectDialog.SelectMode = 1
        My.Forms.TableSelectDialog.DialogWidth = 350
        My.Forms.TableSelectDialog.DialogHeight = 500
        My.Forms.TableSelectDialog.ShowDialog()
        ' Result 1 loads both the column definitions and the data rows, Result 2 loads only the
        ' column definitions and empties the data grid, and any other result leaves the form
        ' unchanged.
        If My.Forms.TableSelectDialog.Result = 1 Then
            ' 1 抽出テーブル名をセット
            Me.TableNameTextBox.Text = CStr(My.Forms.TableSelectDialog.SelectedValues(0))
            ' SelectedValues(1) is normalised to upper case, so the TABLE comparison in the
            ' definition-file methods does not depend on how the driver spells the type.
            Me.TableType = CStr(My.Forms.TableSelectDialog.SelectedValues(1).ToUpper.Trim)
            Me.Text = "基礎情報表示   " + Me.TableNameTextBox.Text
            ' 2 データ設計Grid に表示
            u = Me.ShowColumnInfo(AppGlobals.PathSettings.GetConnectionString(i), Me.TableNameTextBox.Text)
            ' 3 データ参照Grid　に表示 (全件)
            Me.LoadedCount = Me.LoadTableData(AppGlobals.PathSettings.GetConnection(i), Me.TableNameTextBox.Text)
            '----------------------------------------------------
            '   4 データ参照 列幅を適当に変更。。ちらちら表示よう
            '----------------------------------------------------
            Me.DataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            ' With automatic sizing off after the load, later refreshes do not re-measure every
            ' row and column.
            Me.DataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' The slots are cleared after a new table is loaded because filters built earlier name
            ' the previous table's columns.
            ClearWhereConditions()


        ElseIf My.Forms.TableSelectDialog.Result = 2 Then
            Me.TableNameTextBox.Text = CStr(My.Forms.TableSelectDialog.SelectedValues(0))
            Me.TableType = CStr(My.Forms.TableSelectDialog.SelectedValues(1).ToUpper.Trim)
            Me.Text = "基礎情報表示   " + Me.TableNameTextBox.Text
            ' 2 データ設計Grid に表示
            u = Me.ShowColumnInfo(AppGlobals.PathSettings.GetConnectionString(i), Me.TableNameTextBox.Text)
            ' Removing the columns also removes the previous table's rows, so the data grid never
            ' shows rows that belong to another table.
            Me.DataGridView.Columns.Clear()
            ClearWhereConditions()

        End If
        ' Disposing the default instance makes the next My.Forms.TableSelectDialog access create a
        ' fresh dialog, so no selection carries over to the next call.
        My.Forms.TableSelectDialog.Dispose()

        Return 1
    End Function


    ''' <summary>
    ''' The ODBC connection opened here is only tested and then closed. FillGrid receives the
    ''' connection string itself, not testConnection. Returns -1 when the test open fails.
    ''' </summary>
    Private Function ShowColumnInfo(ByRef connectionString As String, ByVal tableName As String) As Integer
        '--------------------------------------------------------
        '   機能　：　構造情報Grid に表示
        '     引数　；  byRef connectionString as string     ... 接続文字列
        '               byVal tableName as string      ... テーブル名称
        '--------------------------------------------------------
        Dim testConnection As System.Data.Odbc.OdbcConnection
        Dim u As Integer
        testConnection = New System.Data.Odbc.OdbcConnection ' データベースコネクションオブジェクト

        ' A result below 1 from Open counts as failure, and the column grid is then left
        ' untouched.
        u = Me.DbTool.Open(testConnection, connectionString, Nothing)
        If u < 1 Then
            Return -1
        End If

        ' FillGrid is given the connection string and fills both ColumnGridView and ColumnInfos;
        ' its result becomes this function's return value unchanged.
        u = ExportHelper.FillGrid(connectionString, tableName, Me.ColumnGridView, Me.ColumnInfos)

        If testConnection.State <> 0 Then ' 0 = closed
            testConnection.Close()
        End If
        If testConnection Is Nothing = False Then
            testConnection.Dispose()
        End If
        Return u

    End Function

    ''' <summary>
    ''' Loads up to the row limit from RowCountComboBox into DataGridView using the statements from
    ''' BuildPagedSelects, trying them in order and stopping at the first one that WriteToDGV
    ''' accepts.
    ''' </summary>
    Private Function LoadTableData(ByRef connection As System.Data.Odbc.OdbcConnection, ByVal tableName As String) As Integer
        '-----------------------------------------------------
        '   機能　：　指定件数のレコードを取得して表示します
        '             数千万件のデータの場合、分割する必要あります。
        '-----------------------------------------------------
        Dim s As Integer
        Dim t() As String
        Dim u As Integer, v As Integer

        '------------------------------------
        '   1 取得レコード数をセット
        '------------------------------------
        s = Me.SqlTool.atCInt(Me.RowCountComboBox.Text)
        ' A zero or negative row limit falls back to 10; for example an entry of 0 gives s = 10.
        If s < 1 Then
            s = 10
        End If

        '----------------------------------
        '   2 レコード数取得 ループ
        '-----------------------------------
        ' BuildPagedSelects limits a SELECT statement on the table tableName.
        t = Me.DbTool.BuildPagedSelects("Select * From " & tableName, s)
        ' Each statement is tried in turn, and a negative result from WriteToDGV moves on to the
        ' next one, so later statements only act as fallbacks.
        For u = 0 To t.Length - 1

            Me.StatusBarLabel.Text = ""

            '---------------------------------------------
            '   3 抽出用dgv にシリアルアクセスでレコード数　取得 。
            '---------------------------------------------
            v = Me.DataTool.WriteToDGV(connection, t(u), Me.DataGridView, True, Me.StatusBarLabel, Nothing, ImportHelpers.MaxRetryCount, True)

            If v >= 0 Then
                ' Columns are fitted to their content only below 1000 rows, because
                ' AutoResizeColumns measures every row; larger loads keep the current widths.
                If Me.DataGridView.RowCount < 1000 Then
                    Me.DataGridView.SuspendLayout()
                    Me.DataGridView.AutoResizeColumns()
                    Me.DataGridView.ResumeLayout()
                End If
                Me.DataGridView.Refresh()
                Me.ReferenceTabs.SelectedIndex = 0
                ' Returns the 1-based position of the statement that succeeded; for example,
                ' success on the second statement (u = 1) returns 2.
                Return u + 1
            End If

        Next u
        Me.ReferenceTabs.SelectedIndex = 0
        ' Zero means no statement loaded; the data tab is still brought to the front.
        Return 0
    End Function

    Private Sub BuildSqlButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BuildSqlButton.Click
        '------------------------------------------------------------------------
        '   機能　：　抽出用Sql文 作成 クリック
        '------------------------------------------------------------------------
        Dim u As Integer
        u = CreateSelectSql()
    End Sub

    ''' <summary>
    ''' In the first window, writes the full template from BuildTemplateSql to _Test.txt in the SQL
    ''' template folder and points the owner MainForm at that file. In nested windows, writes a
    ''' reference SELECT of the current columns to _Select_&lt;table&gt;.txt in the output folder
    ''' instead. Both paths open the file with its associated program and return 1.
    ''' </summary>
    Private Function CreateSelectSql() As Integer
        Dim sch1 As String
        Dim sct1 As String
        Dim i As Integer
        Dim fnm As String

        sch1 = ""
        sct1 = ""
        fnm = AppGlobals.PathSettings.SqlTemplateFolder & "\_Test.txt"

        If NestingLevel = 0 Then
            sch1 = Me.BuildTemplateSql()
            ' The previous _Test.txt is archived before WriteLog writes the new text in shift_jis.
            Me.FileTool.ArchiveFile(fnm, 10)
            Me.FileTool.WriteLog(fnm, sch1, True, False, "shift_jis")
            ClsAtFileIO.at関連付け起動(fnm)
            ' 出力ファイルのテキストボックスに追加
            Dim u As MainForm = CType(Me.Owner, MainForm)
            u.RefreshFileList()
            u.SelectorCombo.Text = "_Test.txt"
            Return 1
        End If

        If Me.TableNameQualifiedCheck.Checked = True Then
            ' With the check on, every column is prefixed with the table name, for example T.ID
            ' instead of ID.
            sct1 = Me.TableNameTextBox.Text.Trim & "."
        Else
            sct1 = ""
        End If

        sch1 = "Select " & vbCrLf
        ' A comma is added only while i is below the last index, so the last column has none; with
        ' columns A and B of table T and qualification on, the text is Select, T.A, T.B, From T;
        ' on separate lines.
        For i = 0 To Me.ColumnInfos.Length - 1
            ' DATA_TYPE -5 is the ODBC code for a 64-bit integer; when SELECT INTO is chosen, such
            ' a column is wrapped in CLng and aliased tp plus its name, and the explanatory SQL
            ' comment follows its comma on the same line.
            If Me.ColumnInfos(i).DATA_TYPE = -5 And Me.SelectIntoRadio.Checked = True Then
                '<------ 特殊処理。(Access select into で ８byte整数が桁落ちするのでInt にする。)
                sch1 = sch1 & "    CLng(" & sct1 & Me.ColumnInfos(i).COLUMN_NAME & ") as tp" & Me.ColumnInfos(i).COLUMN_NAME.Trim
                If i < Me.ColumnInfos.Length - 1 Then
                    sch1 = sch1 & ",  -- 注意：８byte整数は、Accessに対応する型がない為、４byte整数に型変換している。10桁以上の値がある場合、桁溢れエラーの可能性あり、明示的に型変換しなければ、暗黙には、文字型に変換される" & vbCrLf
                End If
            Else
                sch1 = sch1 & "    " & sct1 & Me.ColumnInfos(i).COLUMN_NAME
                If i < Me.ColumnInfos.Length - 1 Then
                    sch1 = sch1 & "," & vbCrLf
                End If
            End If
        Next i
        sch1 = sch1 & vbCrLf
        sch1 = sch1 & "  From " & Me.TableNameTextBox.Text & ";"
        fnm = AppGlobals.PathSettings.OutFolder & "\_Select_" & Me.TableNameTextBox.Text & ".txt"
        Me.FileTool.ArchiveFileSilently(fnm, 5)
        ' The first line of the file is a SQL comment saying the statement is for reference only
        ' and cannot be run as a test.
        Me.FileTool.WriteLog(fnm, "-- 注意）このSQL文は、参照用です。テスト実行はできません。" & vbCrLf & sch1, True, False, "shift_jis")
        ClsAtFileIO.at関連付け起動(fnm)

        Return 1

    End Function

    ''' <summary>
    ''' Assembles the template script in a fixed order: banner, optional drop of the work table,
    ''' select part, join placeholder, where clause, group and order placeholders, terminator, then
    ''' the input-format and help comment lines. The $(n) prefix carries the source DB number, and
    ''' $(W) marks the work DB that the banner text names as DB 9.
    ''' </summary>
    Private Function BuildTemplateSql() As String

        Dim sch1 As String
        Dim sct1 As String
        Dim fnm As String
        Dim js As Integer
        Dim s1 As String
        Dim wstrsql As String

        sch1 = ""
        sct1 = ""
        js = ImportHelpers.ParseDbNumber(Me.DbNumberComboBox.Text)


        s1 = Me.TableNameTextBox.Text.Trim
        wstrsql = ""
        fnm = ""

        ' BuildWhereClause fills wstrsql with the Where/and lines and reuses fnm to collect the
        ' filters' --# input-format lines, so fnm holds no file name in this method.
        Me.BuildWhereClause(wstrsql, fnm)
        sch1 = ""

        If Me.SelectRadio.Checked = True Then
            sch1 = sch1 & "-- =========================================================================" & vbCrLf
            sch1 = sch1 & "-- Select  " & s1 & "   " & js.ToString & " 番DBのテーブルを表示   " & DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss") & vbCrLf
            sch1 = sch1 & "-- =========================================================================" & vbCrLf

        Else
            sch1 = sch1 & "-- =========================================================================" & vbCrLf
            sch1 = sch1 & "-- Select Into $(" & js.ToString & ")." & s1 & "  --> $(9).tp_" & s1 & "    " & js.ToString & " 番DBのテーブルを 9番のワークDB に抽出   " & DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss") & vbCrLf
            sch1 = sch1 & "-- =========================================================================" & vbCrLf & vbCrLf
            ' For SELECT INTO, the target table tp_<table> is dropped first so that the SELECT
            ' INTO that follows can create it again.
            sch1 = sch1 & "$(W)drop table tp_" & s1 & "; -- 抽出先テーブルをまず、削除(クリア)" & vbCrLf & vbCrLf
        End If

        ' A plain SELECT is prefixed with the source DB number, while SELECT INTO is prefixed with
        ' $(W) and reads its source through the $(n) prefix written by BuildSelectIntoPart.
        If Me.SelectRadio.Checked = True Then
            sch1 = sch1 & "$(" & js.ToString & ")select " & vbCrLf
        Else
            sch1 = sch1 & "$(W)select " & vbCrLf
        End If
        If Me.SelectRadio.Checked = True Then
            sch1 = sch1 & Me.BuildSelectPart(js, s1)
        Else
            sch1 = sch1 & Me.BuildSelectIntoPart(js, s1)
        End If

        If Me.JoinCheck.Checked = True Then
            sch1 = sch1 & "  Inner Join ◎◎   --{結合先テーブル名}" & vbCrLf
            sch1 = sch1 & "   on ( " & s1 & ".△=◎◎.△   and   ... )      --{結合条件}" & vbCrLf
        End If

        ' The placeholder Where line appears only when the Where check is on and no filter
        ' produced a clause, so filters that were built always replace it.
        If Me.WhereCheck.Checked = True And wstrsql.Trim = "" Then
            sch1 = sch1 & "  Where  ☆☆.△ = $(□)   and   ...         --{抽出条件}" & vbCrLf
        End If

        If wstrsql.Trim <> "" Then
            sch1 = sch1 & wstrsql
        End If

        If Me.GroupByCheck.Checked = True Then
            sch1 = sch1 & "  Group by ○,□,△  --{集計条件をカンマで区切って}" & vbCrLf
        End If
        If Me.OrderByCheck.Checked = True Then
            sch1 = sch1 & "  Order by ○,□,△  --{表示順をカンマで区切って、逆：desc }" & vbCrLf
        End If

        sch1 = sch1 & "  ; -- SQL文の終わりは、セミコロン" & vbCrLf & vbCrLf

        If Me.SelectRadio.Checked = True Then
        Else
            ' SELECT INTO templates get a commented-out query that shows the extracted work table.
            sch1 = sch1 & "-- $(W)Select * From tp_" & s1 & "; -- 参考：抽出結果を表示 " & vbCrLf
        End If

        ' Filter input-format lines take precedence; the generic --# example is added only when no
        ' filter produced a clause or an input line and the input-format check is on.
        If fnm.Trim <> "" Or wstrsql.Trim <> "" Then
            sch1 = sch1 & vbCrLf
            sch1 = sch1 & fnm
        ElseIf Me.InputFormatCheck.Checked = True Then
            sch1 = sch1 & vbCrLf
            sch1 = sch1 & "--  " & vbCrLf
            sch1 = sch1 & "--# $({変数})=<${項目名称} ;; {デフォルト値} ; {項目説明} $>" & vbCrLf
            sch1 = sch1 & "--     SQL文中に、この 「 $({変数}) 」を埋め込むと、実行時に画面から入力された値で置き換えて実行されます。  " & vbCrLf
        End If

        ' The --$ help block depends only on the input-format check, so it can follow either the
        ' filter lines or the generic example.
        If Me.InputFormatCheck.Checked = True Then
            sch1 = sch1 & vbCrLf
            sch1 = sch1 & "--$ " & vbCrLf
            sch1 = sch1 & "--$ {画面下段に使用説明を表示します。}" & vbCrLf
            sch1 = sch1 & "--$ " & vbCrLf
            sch1 = sch1 & "--$ {  --  から行末までは、コメントです。実行時に無視されます }" & vbCrLf
            sch1 = sch1 & "--$ {  --# で始まる行は、抽出条件を画面から入力できるようにする、入力書式行です。}" & vbCrLf
            sch1 = sch1 & "--$ {  --$ で始まる行は、使用説明の行です。}" & vbCrLf
            sch1 = sch1 & "--$ " & vbCrLf
            sch1 = sch1 & "--$ 【日付型の変数の指定方法】" & vbCrLf
            sch1 = sch1 & "--$ ※ Accessの場合。-->## で囲む" & vbCrLf
            sch1 = sch1 & "--$    例：where 販売日=#2013/03/05#" & vbCrLf
            sch1 = sch1 & "--$ " & vbCrLf
            sch1 = sch1 & "--$ ※ SQLServer、MySQLの場合 --> '' で囲む" & vbCrLf
            sch1 = sch1 & "--$    例：where 販売日='20130305'" & vbCrLf
            sch1 = sch1 & "--$         又は 販売日='2013/03/05'" & vbCrLf
        End If

        Return sch1
    End Function

    ''' <summary>
    ''' Builds the column list and From line for a plain SELECT, using the same trailing-comma rule
    ''' as CreateSelectSql.
    ''' </summary>
    Private Function BuildSelectPart(ByVal js As Integer, ByVal s1 As String) As String
        '------------------------------------------------------------------
        '   機能　：　select 部　作成ロジック選択　（通常select)
        '------------------------------------------------------------------
        Dim sch1 As String
        Dim sct1 As String
        Dim i As Integer

        sch1 = ""
        sct1 = ""

        If Me.TableNameQualifiedCheck.Checked = True Then
            sct1 = s1 & "."
        Else
            sct1 = ""
        End If

        For i = 0 To Me.ColumnInfos.Length - 1
            ' Columns whose Datatype判定 category is 13 or 14 are wrapped in round(...,0) and
            ' aliased r plus the column name; for example Price of table T becomes
            ' round(T.Price,0) as rPrice.
            If Me.DbTool.Datatype判定(Me.ColumnInfos(i).DATA_TYPE) = 13 Or Me.DbTool.Datatype判定(Me.ColumnInfos(i).DATA_TYPE) = 14 Then
                sch1 = sch1 & "    round(" & sct1 & Me.ColumnInfos(i).COLUMN_NAME & ",0) as r" & Me.ColumnInfos(i).COLUMN_NAME
                If i < Me.ColumnInfos.Length - 1 Then
                    sch1 = sch1 & ", -- 少数以下の桁を表示しないように補正" & vbCrLf
                End If
            Else
                sch1 = sch1 & "    " & sct1 & Me.ColumnInfos(i).COLUMN_NAME
                If i < Me.ColumnInfos.Length - 1 Then
                    sch1 = sch1 & "," & vbCrLf
                End If
            End If
        Next i
        sch1 = sch1 & vbCrLf
        ' The From line names the table without a $(n) prefix because BuildTemplateSql has already
        ' put the source DB prefix before select.
        sch1 = sch1 & "  From " & s1 & vbCrLf
        Return sch1
    End Function


    ''' <summary>
    ''' Builds the column list and the Into and From lines for SELECT INTO; the target is always
    ''' tp_&lt;table&gt;, and the source table carries the $(js) prefix so that the statement,
    ''' prefixed with $(W), names its source DB.
    ''' </summary>
    Private Function BuildSelectIntoPart(ByVal js As Integer, ByVal s1 As String) As String
        '--------------------------------------------------------------
        '   機能　：　select 部　作成ロジック選択　2  select Into 用
        '--------------------------------------------------------------
        Dim sch1 As String
        Dim sct1 As String
        Dim i As Integer

        sch1 = ""
        sct1 = ""

        If Me.TableNameQualifiedCheck.Checked = True Then
            sct1 = s1 & "."
        Else
            sct1 = ""
        End If

        For i = 0 To Me.ColumnInfos.Length - 1
            '<------ 特殊処理。(Access select into で ８byte整数が桁落ちするのでInt にする。)
            If Me.ColumnInfos(i).DATA_TYPE = -5 And Me.SelectIntoRadio.Checked = True Then
                sch1 = sch1 & "    CLng(" & sct1 & Me.ColumnInfos(i).COLUMN_NAME & ") as r" & Me.ColumnInfos(i).COLUMN_NAME.Trim
                If i < Me.ColumnInfos.Length - 1 Then
                    sch1 = sch1 & ",  -- 注意：８byte整数は、Accessに対応する型がない為、４byte整数に型変換している。10桁以上の値がある場合、桁溢れエラーの可能性あり、明示的に型変換しなければ、暗黙には、文字型に変換される" & vbCrLf
                End If
            Else
                sch1 = sch1 & "    " & sct1 & Me.ColumnInfos(i).COLUMN_NAME
                If i < Me.ColumnInfos.Length - 1 Then
                    sch1 = sch1 & "," & vbCrLf
                End If
            End If
        Next i
        sch1 = sch1 & vbCrLf
        ' The Into line sits between the column list and From, which is the position SELECT INTO
        ' syntax requires.
        sch1 = sch1 & "  Into tp_" & s1 & "   -- << 左記の名称でワークDB(9)に抽出" & vbCrLf
        sch1 = sch1 & "  From $(" & js.ToString & ")." & s1 & vbCrLf
        Return sch1
    End Function

    ''' <summary>
    ''' Writes the CREATE TABLE text that DbScriptTools.CreateAccessTableScript builds from
    ''' ColumnInfos to CreateTable_&lt;table&gt;.txt in the definition folder, archiving any
    ''' previous file first, then opens it; always returns 1.
    ''' </summary>
    Private Function CreateTableScript() As Integer
        Dim sch1 As String
        Dim sct1 As String
        Dim fnm As String

        sch1 = ""
        sct1 = ""
        fnm = AppGlobals.PathSettings.DbDefinitionFolder & "\CreateTable_" & Me.TableNameTextBox.Text.Trim & ".txt"
        sch1 = DbScriptTools.CreateAccessTableScript(Me.ColumnInfos, Me.TableNameTextBox.Text.Trim, False, "")
        Me.FileTool.ArchiveFile(fnm, 3)
        Me.FileTool.WriteLog(fnm, sch1, True, False, "shift_jis")
        ClsAtFileIO.at関連付け起動(fnm)
        Return 1

    End Function

    ''' <summary>
    ''' Opens the workbook written by ExportTableDefinition; both methods build the same path, so
    ''' the file is found only after an export for the same table name and type.
    ''' </summary>
    Private Sub OpenTableDefinition()
        '------------------------------------------------------------
        '  機能　：　DB の定義ファイル (Excel)を開く
        '------------------------------------------------------------
        Dim Sch0 As String
        Dim Sct0 As String
        Dim Fnm As String

        Sch0 = ""
        Sct0 = ""
        Fnm = ""
        If Me.TableType.ToUpper = "TABLE" Then
            Fnm = AppGlobals.PathSettings.DbDefinitionFolder & "\Table定義_" & Me.TableNameTextBox.Text.Trim & ".XLS"
        Else
            Fnm = AppGlobals.PathSettings.DbDefinitionFolder & "\View定義_" & Me.TableNameTextBox.Text.Trim & ".XLS"
        End If
        If System.IO.File.Exists(Fnm) = True Then
            ClsAtFileIO.at関連付け起動(Fnm)
        Else
            MessageBox.Show("定義ファイルは、まだ作成されていません")
        End If

    End Sub

    ''' <summary>
    ''' Exports the column grid to Table定義_ or View定義_&lt;table&gt;.XLS. Only when DGVToXls returns
    ''' a positive value does it pass the file through WriteExcelFile with the file's base name and
    ''' the current timestamp, and then open the workbook.
    ''' </summary>
    Private Sub ExportTableDefinition()
        '--------------------------------------------------
        '   機能；　テーブル定義書を　excel 作成します。
        '--------------------------------------------------
        Dim Sch0 As String
        Dim Sct0 As String
        Dim Fnm As String
        Dim r As Integer

        Sch0 = ""
        Sct0 = ""
        Fnm = ""
        If Me.TableType.ToUpper = "TABLE" Then
            Fnm = AppGlobals.PathSettings.DbDefinitionFolder & "\Table定義_" & Me.TableNameTextBox.Text.Trim & ".XLS"
        Else
            Fnm = AppGlobals.PathSettings.DbDefinitionFolder & "\View定義_" & Me.TableNameTextBox.Text.Trim & ".XLS"
        End If

        ' The previous workbook is archived before DGVToXls writes to the same path.
        Me.FileTool.ArchiveFile(Fnm, 3)
        '--------------------------------------------------
        '   2 エクセルファイル出力
        '--------------------------------------------------
        r = Me.DataTool.DGVToXls(Me.ColumnGridView, Fnm, Nothing, False, True, True)

        If r > 0 Then
            Dim fnm0 As String
            ' The base name, for example Table定義_Orders for table Orders, is passed to
            ' WriteExcelFile together with the timestamp string.
            fnm0 = System.IO.Path.GetFileNameWithoutExtension(Fnm)
            r = Me.ExcelTool.WriteExcelFile(Fnm, fnm0, "", "", "", Me.SqlTool.atGetNow日時文字列(), Me.StatusBarLabel, False, 14, True, 1, 1)

            ClsAtFileIO.at関連付け起動(Fnm)
        End If
    End Sub

    ''' <summary>
    ''' Shows a file dialog rooted at the definition folder, filtered to .Xls and .txt files.
    ''' </summary>
    Private Sub BrowseDefinitionFolder()
        '---------------------------------------------------------------
        '   機能　：　テーブル定義書を参照
        '---------------------------------------------------------------
        Dim fi As String
        fi = Me.FileTool.SelectFileDialog(AppGlobals.PathSettings.DbDefinitionFolder, "ファイル(*.Xls;*.txt)|*.Xls;*.txt|すべてのファイル(*.*)|*.*", "定義書 参照", True)
    End Sub


    Private Sub TemplateFolderButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TemplateFolderButton.Click
        '--------------------------------------------------------------------------
        '   機能　：　雛型SQL文フォルダを開く クリック 
        '--------------------------------------------------------------------------
        OpenTemplateFolder()
    End Sub
    ''' <summary>
    '''   雛型SQL文フォルダを開く
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OpenTemplateFolder()
        '-----------------------------------------------
        '   機能　：　雛型SQL文フォルダを開く
        '-----------------------------------------------
        Dim u As MainForm = TryCast(Me.Owner, MainForm)
        Dim fi As String
        ' 出力ファイルのTextBox　に表示。
        fi = Me.FileTool.SelectFileDialog(AppGlobals.PathSettings.SqlTemplateFolder, "ファイル(*.csv;*.txt)|*.csv;*.txt|すべてのファイル(*.*)|*.*", "雛型ＳＱＬ文参照", True)
        If u IsNot Nothing Then
            u.RefreshFileList()
        End If
    End Sub

    Private Sub OtherTableButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OtherTableButton.Click
        '--------------------------------------------------------------------------
        '   機能　：　別テーブル参照  クリック
        '--------------------------------------------------------------------------
        OpenOtherTable()
    End Sub
    ''' <summary>
    ''' Opens a copy of this form that this form owns, one nesting level deeper and offset 30 pixels
    ''' down and right; the child's Load applies WindowTop and WindowLeft and hides the template
    ''' options.
    ''' </summary>
    Private Sub OpenOtherTable()
        '----------------------------------------------------------------------
        '   機能　：　別テーブル参照　サブロジック
        '----------------------------------------------------------------------
        Dim u As DbAnalysisForm = New DbAnalysisForm
        u.Owner = Me
        u.NestingLevel = Me.NestingLevel + 1
        u.WindowTop = Me.Top + 30
        u.WindowLeft = Me.Left + 30
        ' Show rather than ShowDialog keeps this window usable while the child is open.
        u.Show()
    End Sub

    Private Sub RowCountSurveyButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RowCountSurveyButton.Click
        '------------------------------------------------------------------------------------------
        '   機能　：　総件数調査 クリック
        '------------------------------------------------------------------------------------------
        SurveyRowCount()
    End Sub

    ''' <summary>
    ''' Counts all rows of the table named in the text box on the current DB number and shows the
    ''' count both in TotalCountLabel and in a message box; a negative result is reported as Error
    ''' and clears the label.
    ''' </summary>
    Private Sub SurveyRowCount()
        '------------------------------------------------------------------------------------------
        '   機能　：　総件数調査 サブロジック
        '------------------------------------------------------------------------------------------
        Dim sch1 As String
        Dim count As Integer
        Dim j As Integer

        '---------------------------------------
        '   1 まず、色々　チェック
        '----------------------------------------
        If Me.TableNameTextBox.Text.Trim = "" Then
            MessageBox.Show("テーブル名を指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        sch1 = "Select count(*) as n件数 from " & Me.TableNameTextBox.Text
        count = 0
        j = ImportHelpers.ParseDbNumber(Me.DbNumberComboBox.Text)


        AppGlobals.PathSettings.OpenDb(j, 1, False)
        Me.StatusBarLabel.Text = "件数調査中。。。しばらくお待ち下さい。"
        Me.StatusBarLabel.Refresh()

        ' GetValue returns the single value of the count query; only negative values count as
        ' failure, so a table with no rows still shows 件数= 0.
        count = Me.DbTool.GetValue(AppGlobals.PathSettings.GetConnection(j), sch1, Nothing)
        If count >= 0 Then
            Me.TotalCountLabel.Text = "件数= " & CStr(count)
            MessageBox.Show("件数=" & CStr(count), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Me.TotalCountLabel.Text = ""
            MessageBox.Show("Error", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Me.StatusBarLabel.Text = ""

    End Sub


    ''' <summary>
    ''' Runs a count query for each entry of TableItems on the current DB number and writes
    ''' table,count lines to 総件数一括取得_&lt;n&gt;.csv in the output folder. Tables whose count comes
    ''' back negative are left out of the file, but the return value is still the number of tables
    ''' tried; for example, three tables with one failure give two data lines and a result of 3.
    ''' </summary>
    Private Function SurveyAllRowCounts() As Integer
        '-----------------------------------------------------------
        '   機能　：　件数一括調査
        '-----------------------------------------------------------
        Dim sch1 As String
        Dim sct1 As String
        Dim s As Integer

        ' The loop below reads TableItems as filled by the last ShowTableList call, not the single
        ' table in the text box.
        If Me.TableNameTextBox.Text.Trim = "" Then
            MessageBox.Show("テーブル名を指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        sch1 = ""
        sct1 = ""
        s = 0
        Dim i As Integer
        Dim fnm As String

        i = ImportHelpers.ParseDbNumber(Me.DbNumberComboBox.Text)

        ' The DB number is part of the file name, so surveys of different databases keep separate
        ' files.
        fnm = AppGlobals.PathSettings.OutFolder & "\総件数一括取得_" & i & ".csv"
        Try
            ' The header line is written even when no table yields a count.
            sch1 = "テーブル名,件数" & vbCrLf

            For n As Integer = 0 To Me.TableItems.Length - 1

                Me.StatusBarLabel.Text = "データ件数 一括調査中。" & n & "    " & Me.TableItems(n).TableName
                Me.StatusBarLabel.Refresh()

                sct1 = "Select count(*) as n件数 from " & Me.TableItems(n).TableName
                s = Me.DbTool.GetValue(AppGlobals.PathSettings.GetConnection(i), sct1, Nothing)

                If s >= 0 Then
                    sch1 = sch1 & Me.TableItems(n).TableName & "," & CStr(s) & vbCrLf
                End If
            Next

            Me.FileTool.ArchiveFile(fnm, 2)
            Me.FileTool.WriteLog(fnm, sch1, True, False, "shift_jis")
            ClsAtFileIO.at関連付け起動(fnm)

            Me.StatusBarLabel.Text = "データ件数 一括調査  終了"
            Me.StatusBarLabel.Refresh()

            Return Me.TableItems.Length
        Catch ex As System.Exception

            ' An exception shows its message, clears the status line and returns -1; because the
            ' file is written only after the loop, a failure inside the loop writes no file.
            MsgBox("データ件数の一括調査に失敗しました。 on pv一括総件数調査" + vbCrLf + ex.Message)

            Me.StatusBarLabel.Text = ""
            Return -1

        End Try

    End Function

    Private Sub ValueDistributionButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ValueDistributionButton.Click
        '-------------------------------------------------------------------------------
        '   機能　：　項目の値種類調査 クリック
        '-------------------------------------------------------------------------------
        SurveyValueDistribution()
    End Sub

    ''' <summary>
    ''' Takes the column name from the first cell of the current row of ColumnGridView, writes value
    ''' and count pairs for that column, grouped and ordered by value, to 項目値分布_&lt;column&gt;.csv
    ''' through CsvTool.ExportCsv, and then opens the file.
    ''' </summary>
    Private Sub SurveyValueDistribution()

        Dim sch1 As String
        Dim count As Integer

        sch1 = ""
        count = 0

        ' Nothing happens before a table's columns are shown, because the column name comes from
        ' that grid.
        If Me.ColumnGridView.RowCount < 1 Then
            Exit Sub
        End If

        Try
            Me.StatusBarLabel.Text = "項目の値、調査中。。しばらくお待ちください。"
            Me.StatusBarLabel.Refresh()
            Dim js As Integer
            js = ImportHelpers.ParseDbNumber(Me.DbNumberComboBox.Text)
            Dim fnm As String
            Dim sch As String
            Dim k As String

            AppGlobals.PathSettings.OpenDb(js, 1, False)
            k = Trim(Me.ColumnGridView.Item(0, Me.ColumnGridView.CurrentCell.RowIndex).Value)

            ' For column Status of table T, the query is select Status, count(Status) as 件数 from T
            ' group by Status order by Status; count of a column skips nulls, so a null group
            ' shows 0.
            sch = "select  " & k & ", count(" & k & ") as 件数 from " & Me.TableNameTextBox.Text.Trim & " group by " & k & " order by " & k

            fnm = AppGlobals.PathSettings.OutFolder & "\項目値分布_" & k & ".csv"

            ' Any earlier file for the same column is archived before the export writes the new
            ' one.
            Me.FileTool.ArchiveFile(fnm, 2)
            count = Me.CsvTool.ExportCsv(AppGlobals.PathSettings.GetConnection(js), sch, fnm, ",", """", "", True, 0, "", sch1, Me.StatusBarLabel, "shift_jis")

            ClsAtFileIO.at関連付け起動(fnm)
            Me.StatusBarLabel.Text = ""

        Catch ex As System.Exception

            MsgBox("項目の値の調査に失敗しました。" + vbCrLf + ex.Message)
            Me.StatusBarLabel.Text = ""

        End Try
    End Sub


    Private Sub MinMaxSurveyButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MinMaxSurveyButton.Click
        '-------------------------------------------------------------------------------
        '   機能　：　Min,Max 調査
        '-------------------------------------------------------------------------------
        SurveyMinMax()
    End Sub

    ''' <summary>
    ''' Follows the same flow as SurveyValueDistribution but queries the minimum and maximum of the
    ''' current column, writing them to 最少最大調査_&lt;column&gt;.txt.
    ''' </summary>
    Private Sub SurveyMinMax()

        Dim sch1 As String
        Dim count As Integer
        sch1 = ""
        count = 0

        If Me.ColumnGridView.RowCount < 1 Then
            Exit Sub
        End If

        Try
            Me.StatusBarLabel.Text = "Min,Max、調査中。。しばらくお待ちください。"
            Me.StatusBarLabel.Refresh()

            Dim js As Integer
            js = ImportHelpers.ParseDbNumber(Me.DbNumberComboBox.Text)
            Dim fnm As String
            Dim sch As String
            Dim k As String

            AppGlobals.PathSettings.OpenDb(js, 1, False)
            k = Trim(Me.ColumnGridView.Item(0, Me.ColumnGridView.CurrentCell.RowIndex).Value)

            ' min and max skip nulls, so a column holding only nulls returns null for both.
            sch = "select  min(" & k & ") as 最少値, Max(" & k & ") as 最大値 from " & Me.TableNameTextBox.Text.Trim

            fnm = AppGlobals.PathSettings.OutFolder & "\最少最大調査_" & k & ".txt"

            Me.FileTool.ArchiveFile(fnm, 2)
            count = Me.CsvTool.ExportCsv(AppGlobals.PathSettings.GetConnection(js), sch, fnm, ",", """", "", True, 0, "", sch1, Me.StatusBarLabel, "shift_jis")

            ClsAtFileIO.at関連付け起動(fnm)
            Me.StatusBarLabel.Text = ""

        Catch ex As System.Exception

            MsgBox("Min,Max の調査に失敗しました。" + vbCrLf + ex.Message)
            Me.StatusBarLabel.Text = ""

        End Try

    End Sub

    ''' <summary>
    ''' Queries min and max for every column listed in ColumnGridView and writes the results into
    ''' that grid's columns 6 and 7 rather than to a file, leaving both cells empty when GetToDT
    ''' returns no rows.
    ''' </summary>
    Private Sub SurveyAllMinMax()
        Dim sch1 As String
        Dim count As Integer
        Dim dt1 As DataTable
        Dim minValue As Object
        Dim maxValue As Object
        sch1 = ""
        count = 0
        dt1 = Nothing

        If Me.ColumnGridView.RowCount < 1 Then
            Exit Sub
        End If

        Try
            Me.StatusBarLabel.Text = "Min,Max、調査中。。しばらくお待ちください。"
            Me.StatusBarLabel.Refresh()

            Dim js As Integer
            Dim k As String
            Dim sch As String

            js = ImportHelpers.ParseDbNumber(Me.DbNumberComboBox.Text)
            k = ""
            ' Each row's first cell supplies the column name, so the grid's row order decides both
            ' the query order and where each result is written.
            For i As Integer = 0 To Me.ColumnGridView.RowCount - 1
                k = Trim(Me.ColumnGridView(0, i).Value)
                Me.StatusBarLabel.Text = "Min,Max、調査中。。" & i & "   " & k
                Me.StatusBarLabel.Refresh()
                sch = "select  min(" & k & ") as 最少値, Max(" & k & ") as 最大値 from " & Me.TableNameTextBox.Text.Trim
                ' GetToDT receives dt1, and dt1 is read only when the returned count is above 0;
                ' item 0 of row 0 is the minimum and item 1 the maximum, matching the select list.
                count = Me.DataTool.GetToDT(AppGlobals.PathSettings.GetConnection(js), sch, dt1)
                If count > 0 Then
                    minValue = dt1.Rows(0).Item(0)
                    maxValue = dt1.Rows(0).Item(1)
                    Me.ColumnGridView.Item(6, i).Value = minValue
                    Me.ColumnGridView.Item(7, i).Value = maxValue
                Else
                    Me.ColumnGridView.Item(6, i).Value = ""
                    Me.ColumnGridView.Item(7, i).Value = ""
                End If
            Next

            ' Columns are resized once after the loop so that the new min and max values fit.
            Me.ColumnGridView.AutoResizeColumns()
            Me.ColumnGridView.Refresh()
            Me.StatusBarLabel.Text = "Min,Max、調査  終了。"

        Catch ex As System.Exception

            ' An exception ends the loop, and rows processed before it keep the values already
            ' written.
            MsgBox("Min,Max の一括調査に失敗しました。" + vbCrLf + ex.Message)
            Me.StatusBarLabel.Text = ""

        End Try

    End Sub

    Private Sub OtherTableMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OtherTableMenuItem.Click
        '-----------------------------------------------------------
        '   機能　：　追加テーブル参照 クリック
        '-----------------------------------------------------------
        OpenOtherTable()
    End Sub

    Private Sub TemplateFolderMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TemplateFolderMenuItem.Click
        '----------------------------------------------------------------------------------------
        '   機能　：　雛型フォルダ開く クリック
        '----------------------------------------------------------------------------------------
        OpenTemplateFolder()
    End Sub

    Private Sub TemplateSqlMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TemplateSqlMenuItem.Click
        '-----------------------------------------------------------
        '   機能　：　雛型SQL文　作成 クリック
        '-----------------------------------------------------------
        Dim u As Integer
        u = CreateSelectSql()
    End Sub

    Private Sub TestTxtMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TestTxtMenuItem.Click
        '-------------------------------------------------------------------------
        '   機能　：　Test.txt 参照 クリック
        '-------------------------------------------------------------------------
        Dim fnm As String

        fnm = AppGlobals.PathSettings.SqlTemplateFolder & "\_Test.txt"
        ClsAtFileIO.at関連付け起動(fnm)

    End Sub

    Private Sub ShowTextButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowTextButton.Click
        '-------------------------------------------------------
        '   機能　：　雛型SQL文表示 クリック 
        '-------------------------------------------------------
        Dim fnm As String

        fnm = AppGlobals.PathSettings.SqlTemplateFolder & "\_Test.txt"
        ClsAtFileIO.at関連付け起動(fnm)

    End Sub

    Private Sub CreateTableMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CreateTableMenuItem.Click
        '-------------------------------------------------------
        '   機能　：　テーブル定義書 作成 クリック　 (access Table create 文）
        '-------------------------------------------------------
        Dim u As Integer
        u = CreateTableScript()
    End Sub
    Private Sub TableDefinitionMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TableDefinitionMenuItem.Click
        '-------------------------------------------------------
        '   機能　：　テーブル定義書参照
        '-------------------------------------------------------
        OpenTableDefinition()

    End Sub


    Private Sub ExportDefinitionMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportDefinitionMenuItem.Click
        '-------------------------------------------------------
        '   機能　：　DB定義をエクセル出力 クリック
        '-------------------------------------------------------
        ExportTableDefinition()
    End Sub

    Private Sub DefinitionFolderMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DefinitionFolderMenuItem.Click
        '-------------------------------------------------------
        '   機能　：　定義書フォルダ開く　クリック
        '-------------------------------------------------------
        BrowseDefinitionFolder()
    End Sub


    Private Sub RunSqlMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RunSqlMenuItem.Click
        '----------------------------------------------------------------
        '   機能　：　SQL文実行デバッグ用
        '----------------------------------------------------------------
        RunSql()
    End Sub
    ''' <summary>
    ''' Opens SqlMaintenanceForm on the connection of the chosen DB number after the same
    ''' open-and-check steps as GetCheckedDbNumber, but first refuses numbers below 6.
    ''' </summary>
    Private Sub RunSql()
        '----------------------------------------------------------------
        '   機能　：　SQL文実行デバッグ用
        '----------------------------------------------------------------
        Dim js As Integer

        js = ImportHelpers.ParseDbNumber(Me.DbNumberComboBox.Text)
        ' Numbers 0 to 5 are refused here, whereas DbToolMenuItem_Click accepts them and hides
        ' menus instead.
        If js < 6 Then
            MessageBox.Show("DB番号が不正です。" & vbCrLf & vbCrLf & "DB番号=" & js, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If AppGlobals.PathSettings.GetConnectionString(js).Trim <> "" Then
            AppGlobals.PathSettings.OpenDb(js, 0, False)
        End If

        If AppGlobals.PathSettings.IsDbOpen(js) = False Then
            MessageBox.Show("データベースは、クローズ中です。" & vbCrLf & vbCrLf & "注）対象ＤＢ番号は、未使用です。", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        My.Forms.SqlMaintenanceForm.TitleText = "任意のＳＱＬ文実行"
        ' Only slot 0 of Connections is set, so the dialog works on a single connection.
        My.Forms.SqlMaintenanceForm.Connections(0) = AppGlobals.PathSettings.GetConnection(js)
        ' (SqlMaintenanceForm keeps no ini: My.Forms.SqlRunnerForm.Settings = AppGlobals.MainIni)
        ' Statements run read-only even for DB numbers 6 and above.
        My.Forms.SqlMaintenanceForm.AllowUpdate = False
        My.Forms.SqlMaintenanceForm.ShowDialog()
        ' Releasing the default instance lets the next call start from a new form with its
        ' properties unset.
        My.Forms.SqlMaintenanceForm.Dispose()

    End Sub


    Private Sub ValueDistributionMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ValueDistributionMenuItem.Click
        '------------------------------------------------------------------------
        '   機能　：　項目の値種類調査 クリック
        '------------------------------------------------------------------------
        SurveyValueDistribution()
    End Sub
    Private Sub MinMaxMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MinMaxMenuItem.Click
        '------------------------------------------------------------------------
        '   機能　：　MinMax調査 クリック
        '------------------------------------------------------------------------
        SurveyMinMax()
    End Sub
    Private Sub BatchMinMaxMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BatchMinMaxMenuItem.Click
        '------------------------------------------------------------------------------------------
        '   機能　：　MinMax一括調査 クリック
        '------------------------------------------------------------------------------------------
        SurveyAllMinMax()
    End Sub
    Private Sub RowCountMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RowCountMenuItem.Click
        '-----------------------------------------------------------------------------------
        '   機能　：　総件数調査  クリック
        '-----------------------------------------------------------------------------------
        SurveyRowCount()
    End Sub
    Private Sub BatchRowCountMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BatchRowCountMenuItem.Click
        '-----------------------------------------------------------------------------------
        '   機能　：　総件数一括調査　クリック
        '-----------------------------------------------------------------------------------
        SurveyAllRowCounts()
    End Sub

    ''' <summary>
    ''' Passes the checked DB number as the source and 9 as the output DB to SelectIntoForm, with no
    ''' table name preset.
    ''' </summary>
    Private Sub BatchExtractMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BatchExtractMenuItem.Click
        '----------------------------------------------------------------------------
        '   機能　：　一括データ抽出
        '----------------------------------------------------------------------------
        Dim i As Integer
        i = Me.GetCheckedDbNumber()
        If i < 0 Then
            Exit Sub
        End If
        My.Forms.SelectIntoForm.SourceDbIndex = i
        My.Forms.SelectIntoForm.OutputDbNumber = 9
        My.Forms.SelectIntoForm.TableNameText = ""
        My.Forms.SelectIntoForm.ShowDialog()
        My.Forms.SelectIntoForm.Dispose()
    End Sub
    ''' <summary>
    ''' Exports every row of the named table from the checked DB through ExportHelper.ExportExcel,
    ''' passing the status label to the helper; a negative DB number cancels first.
    ''' </summary>
    Private Sub ExtractExcelMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExtractExcelMenuItem.Click
        '----------------------------------------------------------------------------------
        '   機能　：　全件 エクセル出力
        '----------------------------------------------------------------------------------
        Dim u As Integer
        Dim n As Integer

        n = GetCheckedDbNumber()
        If n < 0 Then
            Exit Sub
        End If

        u = ExportHelper.ExportExcel(AppGlobals.PathSettings, n, Me.TableNameTextBox.Text.Trim, Me.StatusBarLabel)
    End Sub
    ''' <summary>
    ''' Same as the Excel export but through ExportHelper.ExportCsv.
    ''' </summary>
    Private Sub ExtractCsvMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExtractCsvMenuItem.Click
        '----------------------------------------------------------------------------------
        '   機能　：　全件 CSV 出力
        '----------------------------------------------------------------------------------
        Dim u As Integer
        Dim n As Integer

        n = GetCheckedDbNumber()
        If n < 0 Then
            Exit Sub
        End If
        u = ExportHelper.ExportCsv(AppGlobals.PathSettings, n, Me.TableNameTextBox.Text.Trim, Me.StatusBarLabel)
    End Sub

    Private Sub OutputFolderMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OutputFolderMenuItem.Click
        '--------------------------------------------------------------------------
        '   機能　：　出力フォルダ開く
        '--------------------------------------------------------------------------
        Dim fi As String
        ' 出力ファイルのTextBox　に表示。
        fi = Me.FileTool.SelectFileDialog(AppGlobals.PathSettings.OutFolder, "すべてのファイル(*.*)|*.*", " 出力フォルダ参照", True)
    End Sub

    ''' <summary>
    ''' Copies the named table from the checked DB into DB "9" through ExportHelper.CopyTableToNew;
    ''' a negative result is reported as failure together with the text in msg, and anything else as
    ''' success.
    ''' </summary>
    Private Sub SelectIntoAllMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectIntoAllMenuItem.Click
        '--------------------------------------------------------------------------
        '   機能　：　SelectInTo 全件
        '--------------------------------------------------------------------------
        Dim n As Integer
        Dim msg As Object = ""
        Dim u As Integer
        n = GetCheckedDbNumber()
        If n < 0 Then
            Exit Sub
        End If
        u = ExportHelper.CopyTableToNew(AppGlobals.PathSettings, n, Me.TableNameTextBox.Text.Trim, msg, Me.StatusBarLabel, "9")
        If u < 0 Then
            MessageBox.Show("Select InTo 失敗" + vbCrLf + vbCrLf + "Table=" & Me.TableNameTextBox.Text.Trim & vbCrLf + "" + vbCrLf + "Error=" & msg & vbCrLf & "" & vbCrLf & "", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Select InTo 成功" & vbCrLf & vbCrLf & "Table=" & Me.TableNameTextBox.Text.Trim & vbCrLf & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If
    End Sub

    ''' <summary>
    ''' Shows a file dialog in the base work folder, filtered to SQLExeWork.mdb.
    ''' </summary>
    Private Sub MdbFolderMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MdbFolderMenuItem.Click
        '--------------------------------------------------------------------------
        '   機能　：　作業DBフィォルダ開く
        '--------------------------------------------------------------------------
        Dim fi As String
        fi = Me.FileTool.SelectFileDialog(AppGlobals.PathSettings.BaseWorkFolder, "作業DBファイル(SQLExeWork.mdb)|SQLExeWork.mdb|すべてのファイル(*.*)|*.*", " 出力フォルダ参照", True)

    End Sub

    ''' <summary>
    ''' Writes the Folder67 entry in section sys of the main ini file with the value ModDC.Ep
    ''' computes from ExpectedKey and ComputerKey; this handler only writes the setting, and the
    ''' message asks for a restart.
    ''' </summary>
    Private Sub Enable67MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Enable67MenuItem.Click
        '--------------------------------------------------------------------------
        '   機能　：　6,7番DBを有効にする。
        '--------------------------------------------------------------------------
        Dim js As Integer
        js = AppGlobals.MainIni.Write("sys", "Folder67", ModDC.Ep(AppGlobals.ExpectedKey, AppGlobals.ComputerKey), "")
        MessageBox.Show("６，７番DBが使用可能になりました。" & vbCrLf & "【要注意】このDB番号は、更新可能です。" & vbCrLf & vbCrLf & "設定編集 -> 詳細設定 -> ［DB設定］タブ で接続設定して下さい。" & vbCrLf & vbCrLf & _
            vbCrLf & _
            "一端、システムを再起動して下さい。" & vbCrLf & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Writes the same Folder67 entry with the value computed from PendingValue instead of
    ''' ExpectedKey, then asks for a restart.
    ''' </summary>
    Private Sub Disable67MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Disable67MenuItem.Click
        '--------------------------------------------------------------------------
        '   機能　：　6,7番DBを無効にする。
        '--------------------------------------------------------------------------
        Dim js As Integer
        js = AppGlobals.MainIni.Write("sys", "Folder67", ModDC.Ep(AppGlobals.PendingValue, AppGlobals.ComputerKey), "")
        MessageBox.Show("一端、システムを再起動して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Opens MainForm2 as a modal editor on the chosen DB's connection string after the usual
    ''' open-and-check steps.
    ''' </summary>
    Private Sub DbToolMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DbToolMenuItem.Click
        '-------------------------------------------------------------------------
        '   機能　：　DBTool起動
        '-------------------------------------------------------------------------
        Dim js As Integer
        Dim hideMenus As Boolean
        Dim editor As MainForm2

        js = ImportHelpers.ParseDbNumber(Me.DbNumberComboBox.Text)
        hideMenus = False

        If AppGlobals.PathSettings.GetConnectionString(js).Trim <> "" Then
            AppGlobals.PathSettings.OpenDb(js, 0, False)
        End If

        If AppGlobals.PathSettings.IsDbOpen(js) = False Then
            MessageBox.Show("データベースは、クローズ中です。" & vbCrLf & vbCrLf & "注）対象ＤＢ番号は、未使用です。", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The file and edit menus are hidden for DB numbers below 6 and shown for 6 and above.
        If js < 6 Then
            hideMenus = True
        Else
            hideMenus = False
        End If

        editor = New MainForm2
        editor._hideFileAndEditMenus = hideMenus
        editor._isFileSourceMode = True
        ' The connection string goes into the file-source path field, together with
        ' _isFileSourceMode = True.
        editor._fileSourcePath = AppGlobals.PathSettings.GetConnectionString(js)
        editor._projectFilePath = "ＤＢテーブル 編集"
        editor._outputFolderSetting = AppGlobals.PathSettings.OutFolder
        editor.ShowDialog()
        editor.Dispose()

    End Sub

    ''' <summary>
    ''' Tells WhereConditionEditor whether the table can be queried: SELECT INTO mode returns True
    ''' without asking the database, and otherwise DbTool.IsSelectable decides.
    ''' </summary>
    Private Function CanQueryTable(ByRef connection As System.Data.Odbc.OdbcConnection, ByVal tableName As String) As Boolean


        If Me.SelectIntoRadio.Checked = True Then
            Return True
        End If

        Return Me.DbTool.IsSelectable(connection, tableName)

    End Function

    ''' <summary>
    ''' These four lookups find the controls of where slot conditionNo on the second tab by name;
    ''' for example slot 3 uses btn作成3, txtWhere3, txtWhere項目3 and txtWhere説明3, and a name that does
    ''' not exist returns Nothing.
    ''' </summary>
    Private Function GetCreateButton(ByVal conditionNo As Integer) As Button
        Return CType(Me.ReferenceTabs.TabPages.Item(1).Controls("btn作成" & conditionNo.ToString), System.Windows.Forms.Button)
    End Function
    Private Function GetWhereTextBox(ByVal conditionNo As Integer) As TextBox
        Return CType(Me.ReferenceTabs.TabPages.Item(1).Controls("txtWhere" & conditionNo.ToString), System.Windows.Forms.TextBox)
    End Function
    Private Function GetWhereItem(ByVal conditionNo As Integer) As TextBox
        Return CType(Me.ReferenceTabs.TabPages.Item(1).Controls("txtWhere項目" & conditionNo.ToString), System.Windows.Forms.TextBox)
    End Function
    Private Function GetWhereDescription(ByVal conditionNo As Integer) As TextBox
        Return CType(Me.ReferenceTabs.TabPages.Item(1).Controls("txtWhere説明" & conditionNo.ToString), System.Windows.Forms.TextBox)
    End Function


    Private Sub ClearWhereConditions()
        '-----------------------------------------------------------
        '   機能　：　抽出条件をクリアして、テキストボックスを空にする
        '-----------------------------------------------------------
        Dim i As Integer

        ImportHelpers.ResetFilters(Me.WhereFilters)
        ' Index i addresses WhereFilters(i) while the controls use the suffix i+1, so slot 1 is
        ' filter 0.
        For i = 0 To 8
            Me.GetWhereTextBox(i + 1).Text = ""
            Me.GetWhereItem(i + 1).Text = ""
            Me.GetWhereDescription(i + 1).Text = ""
        Next
    End Sub
    Private Sub ShowWhereConditions()
        '-----------------------------------------------------------
        '   機能　：　該当テキストボックスに値書き込み
        '-----------------------------------------------------------
        Dim i As Integer

        For i = 0 To 8
            ' Each slot shows its filter's InClause, ParameterName and ParameterType; all nine
            ' slots are repainted from WhereFilters after every edit.
            Me.GetWhereTextBox(i + 1).Text = Me.WhereFilters(i).InClause
            Me.GetWhereItem(i + 1).Text = Me.WhereFilters(i).ParameterName
            Me.GetWhereDescription(i + 1).Text = Me.WhereFilters(i).ParameterType
        Next
    End Sub

    ''' <summary>
    ''' Shared handler for the nine create buttons: the slot number is parsed from the clicked
    ''' button's Name after the btn作成 prefix, so btn作成4 gives 4 and edits WhereFilters(3).
    ''' </summary>
    Private Sub CreateButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CreateButton1.Click, CreateButton2.Click, CreateButton3.Click, _
                                                                CreateButton4.Click, CreateButton5.Click, CreateButton6.Click, _
                                                                CreateButton7.Click, CreateButton8.Click, CreateButton9.Click
        '-----------------------------------------------------------
        '   機能　：　作成ボタンクリック　共通
        '-----------------------------------------------------------
        Dim conditionNo As Integer
        Dim str As String
        Dim u As Integer
        str = CType(sender, System.Windows.Forms.Button).Name
        ' Each button's Name must follow the btn作成<n> pattern; any other suffix makes CInt throw.
        conditionNo = CInt(str.Substring("btn作成".Length, str.Length - "btn作成".Length))
        u = ImportHelpers.ParseDbNumber(Me.DbNumberComboBox.Text)


        My.Forms.WhereConditionEditor.ConditionNumber = conditionNo
        My.Forms.WhereConditionEditor.ColumnInfos = Me.ColumnInfos
        My.Forms.WhereConditionEditor.Filter = Me.WhereFilters(conditionNo - 1)
        ' IsTable is recomputed from the current DB's connection each time the editor opens.
        My.Forms.WhereConditionEditor.IsTable = Me.CanQueryTable(AppGlobals.PathSettings.GetConnection(u), Me.TableNameTextBox.Text.Trim)
        My.Forms.WhereConditionEditor.ShowDialog()
        ' Only Result 1 stores the edited filter; any other result keeps the previous one.
        If My.Forms.WhereConditionEditor.Result = 1 Then
            Me.WhereFilters(conditionNo - 1) = My.Forms.WhereConditionEditor.Filter
            Me.ShowWhereConditions()
        End If
        My.Forms.WhereConditionEditor.Dispose()

    End Sub


    ''' <summary>
    ''' Joins the InClause of each filter whose FieldName is not blank, in slot order, and adds a
    ''' --# line to cmmty for each such filter with ConditionSql. Both outputs are emptied first, so
    ''' with no filters both come back empty.
    ''' </summary>
    Private Sub BuildWhereClause(ByRef whrsql As String, ByRef cmmty As String)
        '------------------------------------------------------
        '   機能　：　構文生成
        '------------------------------------------------------
        Dim sirr As Integer
        whrsql = ""
        cmmty = ""
        sirr = 0
        For i As Integer = 0 To 8
            If Me.WhereFilters(i).FieldName.Trim <> "" Then
                sirr = sirr + 1
                ' The first filter found starts with Where and later ones with and; for example,
                ' filters in slots 2 and 5 give the line Where <clause 2> followed by and <clause
                ' 5>.
                If sirr = 1 Then
                    whrsql = whrsql & "  Where " & Me.WhereFilters(i).InClause & vbCrLf
                Else
                    whrsql = whrsql & "    and " & Me.WhereFilters(i).InClause & vbCrLf
                End If
                If Me.WhereFilters(i).ConditionSql.Trim <> "" Then
                    cmmty = cmmty & "--# " & Me.WhereFilters(i).ConditionSql & vbCrLf
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the parsed DB number when one is given and the database is open; otherwise it shows
    ''' a message and returns -1, which every caller treats as cancel.
    ''' </summary>
    Private Function GetCheckedDbNumber() As Integer
        '-------------------------------------------------
        '   機能　：　DB番号を返す
        '-------------------------------------------------
        Dim js As Integer

        '-----------------------------------------------------------
        '   1 対象のDB番号　使用可能かチェック
        '-----------------------------------------------------------
        If Me.DbNumberComboBox.Text.Trim = "" Then
            MessageBox.Show("DB番号を先に指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        js = ImportHelpers.ParseDbNumber(Me.DbNumberComboBox.Text)

        If AppGlobals.PathSettings.GetConnectionString(js).Trim <> "" Then
            AppGlobals.PathSettings.OpenDb(js, 0, False)
        End If

        If AppGlobals.PathSettings.IsDbOpen(js) = False Then
            MessageBox.Show("データベースは、クローズ中です。" & vbCrLf & vbCrLf & "注）対象ＤＢ番号は、未使用です。", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return -1
        End If

        Return js
    End Function


    ''' <summary>
    ''' Each help menu item passes its own topic key to HelpWindow.ShowHelp.
    ''' </summary>
    Private Sub HelpAnalysisMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpAnalysisMenuItem.Click
        '-----------------------------------------------------------------------
        '   機能　：　データベース解析
        '-----------------------------------------------------------------------
        Dim i As Integer
        i = AppGlobals.HelpWindow.ShowHelp("db_kaiseki", Nothing)
    End Sub

    Private Sub HelpSelectSqlMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpSelectSqlMenuItem.Click
        '-----------------------------------------------------------------------
        '   機能　：　抽出用ＳＱＬ文作成
        '-----------------------------------------------------------------------
        Dim i As Integer
        i = AppGlobals.HelpWindow.ShowHelp("db_selectsql", Nothing)
    End Sub

    Private Sub HelpSampleMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpSampleMenuItem.Click
        '-------------------------------------------------------------------------------
        '   機能　：　抽出用ＳＱＬ文の簡単な作り方
        '-------------------------------------------------------------------------------
        Dim i As Integer
        i = AppGlobals.HelpWindow.ShowHelp("select_sample021", Nothing)
    End Sub

End Class
