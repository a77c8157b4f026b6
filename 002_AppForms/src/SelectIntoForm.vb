' Lets the user pick a source database by number and then, for all of its tables or for one named
' table, copy data into another numbered database, write column-definition spreadsheets, or export
' rows to spreadsheet or text files. Each button and menu item reads the all-tables/single-table
' radio state and calls either a Multi/Bulk function or a Single function. These functions check
' the DB number through GetDbNumber, refresh the shared tableList through db.GetTableList, and
' return -1 on the first failure or a positive count on success. Bulk runs write one line per
' processed item to a log file in the output folder, and they stop at the first error after
' showing a message. TableGrid serves as a scratch grid: FillGrid loads a table's definition into
' it and DGVToXls writes it out, so definitions are handled one table at a time.
#Region "Imports宣言"
Imports System.Data.Odbc
#End Region
Partial Public Class SelectIntoForm

#Region "コンストラクタ"

    ''' <summary>
    ''' Helper instances are created once per form and shared by every operation below. db supplies
    ''' table lists, record counts and SQL-to-file exports, and gridHelper writes a DataGridView to
    ''' a spreadsheet file.
    ''' </summary>
    Private sqlHelper As New ClsAtCom
    Private db As New ClsAtODBC
    Private gridHelper As New ClsAtODBC_Grid
    Private fileMgr As New FileManager
    Private excel As New ExcelExporter

    ''' <summary>
    ''' Row ceiling for spreadsheet exports. A table with more rows is skipped and logged in a bulk
    ''' run, and refused with a message in a single-table run. For example, a count of 70000 exceeds
    ''' 65500, so no file is written for it.
    ''' </summary>
    Private Const MaxExcelRows As Integer = 65500

    Public Sub New()
        InitializeComponent()
        ' CsvOutputButton_Click has no Handles clause, unlike the other button handlers, so this
        ' line is the only thing connecting the button to its handler.
        AddHandler CsvOutputButton.Click, AddressOf CsvOutputButton_Click
    End Sub
#End Region
#Region "変数宣言"

    ''' <summary>
    ''' Public fields that the caller can set before showing the form; they are read only once, in
    ''' the Load handler. A negative SourceDbIndex leaves the source combo empty.
    ''' </summary>
    Public SourceDbIndex As Integer = -1      '抽出元DB番号
    ''' <summary>
    ''' Default output DB number. Load maps it onto the combo as OutputDbNumber - 6, so the default
    ''' 9 selects item 3. Any value below 6 would give a negative index.
    ''' </summary>
    Public OutputDbNumber As Integer = 9       '抽出先DB番号
    Public TableNameText As String = ""      'テーブル名

    ''' <summary>
    ''' Shared by all operations and overwritten by each call to db.GetTableList. Every function
    ''' refreshes it before reading it, so no result carries over between clicks.
    ''' </summary>
    Private tableList() As ClsAtODBC.atODBCSchemaTableType          'テーブルリスト
    Private columnList() As ClsAtODBC.atODBCSchemaColumnType          'テーブル定義
    ''' <summary>
    ''' Log path for the current bulk run. SelectIntoMulti, DefinitionMulti, BulkExcelExport and
    ''' BulkCsvExport each set it to their own file name before writing.
    ''' </summary>
    Private logFileName As String = ""      'ログファイル名

#End Region
    Private Sub SelectIntoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Second argument 1 is passed unchanged to atフォーム画面表示; its meaning is decided by ClsAtCom.
        Call sqlHelper.atフォーム画面表示(Me, 1)

        Me.StatusLabel.Text = ""

        ' The help menu stays visible only when HelpWindow.Online converts to True.
        If CBool(AppGlobals.HelpWindow.Online) = False Then Me.HelpMenu.Visible = False

        '抽出元DB番号
        If SourceDbIndex >= 0 Then
            Me.SourceDbCombo.SelectedIndex = SourceDbIndex
        Else
            ' With no index supplied, the text is cleared so that any later action stops in
            ' GetDbNumber with the "specify a DB number first" message.
            Me.SourceDbCombo.Text = ""
            Me.SourceDbCombo.BackColor = Color.White
        End If

        '出力先DB番号
        Me.OutputDbCombo.SelectedIndex = OutputDbNumber - 6

        'テーブル名
        Me.TableNameTextBox.Text = TableNameText

        ' Setting the radio raises its CheckedChanged event, which runs SetTableInputMode(True)
        ' before the form is first shown.
        Me.AllTablesRadio.Checked = True

    End Sub

    Private Sub SelectIntoForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    ''' <summary>
    ''' Enables the controls that apply to the current mode. The table-name box and list button are
    ''' enabled only for single-table work. The data-count checkbox is enabled only for all-tables
    ''' work, because only SelectIntoMulti reads it.
    ''' </summary>
    Private Sub SetTableInputMode(ByVal allTables As Boolean)

        If allTables = True Then
            Me.TableNameTextBox.Enabled = False
            Me.ShowTableListButton.Enabled = False
            Me.DataCountCheckBox.Enabled = True
        Else
            Me.TableNameTextBox.Enabled = True
            Me.ShowTableListButton.Enabled = True
            Me.DataCountCheckBox.Enabled = False
        End If

    End Sub

#Region "Radio"
    ''' <summary>
    ''' Runs on every change of this button's Checked state, whether it becomes checked or
    ''' unchecked.
    ''' </summary>
    Private Sub AllTablesRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllTablesRadio.CheckedChanged

        Call SetTableInputMode(True)

    End Sub

    Private Sub SingleTableRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleTableRadio.CheckedChanged

        Call SetTableInputMode(False)

    End Sub
#End Region

    ''' <summary>
    ''' Turns the combo text into an open database number, or returns -1 after telling the user why
    ''' it cannot. Blank text fails before parsing. A number whose connection string is non-blank is
    ''' opened first, and then IsDbOpen decides the outcome, so a number with no configured
    ''' connection fails with the "closed / unused" message. The caption prefixes the blank-text
    ''' message to say which combo was empty.
    ''' </summary>
    Private Function GetDbNumber(ByVal dbNoText As String, Optional ByVal caption As String = "") As Integer

        If dbNoText.Trim = "" Then
            MessageBox.Show(caption & " DB番号を先に指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If

        Dim dbNo As Integer = ImportHelpers.ParseDbNumber(dbNoText)
        ' OpenDb is attempted only when a connection string exists for this number.
        If AppGlobals.PathSettings.GetConnectionString(dbNo).Trim <> "" Then
            AppGlobals.PathSettings.OpenDb(dbNo, 0, False)
        End If

        If Not AppGlobals.PathSettings.IsDbOpen(dbNo) Then
            MessageBox.Show(dbNoText & "番 データベースは、クローズ中です。" & vbCrLf & vbCrLf & "注）対象ＤＢ番号は、未使用です。", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return -1
        End If

        Return dbNo

    End Function

    Private Sub ShowTableListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowTableListButton.Click
        Dim ret As Integer = ShowTableList()
    End Sub

    Private Sub TableNameTextBox_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TableNameTextBox.MouseDoubleClick
        Dim ret As Integer = ShowTableList()
    End Sub

    ''' <summary>
    ''' Shows the source database's tables in TableSelectDialog and puts the chosen name into the
    ''' text box. It returns -1 if the DB number or table list fails, and 1 otherwise, even when the
    ''' user picks nothing.
    ''' </summary>
    Private Function ShowTableList() As Integer

        Dim inpDB As Integer
        Dim ret As Integer

        inpDB = GetDbNumber(Me.SourceDbCombo.Text, "抽出元")
        If inpDB < 0 Then Return -1

        'テーブルリスト参照
        ret = db.GetTableList(AppGlobals.PathSettings.GetConnectionString(inpDB), tableList, "", Nothing, False)
        If ret < 0 Then Return -1

        With My.Forms.TableSelectDialog
            ' Arguments 2, "," and False are passed unchanged to JoinTableNames to build the text
            ' the dialog lists.
            .ListText = db.JoinTableNames(tableList, 2, ",", False)
            .ListFile = AppGlobals.PathSettings.OutFolder & "\_TableList.txt"
            .SelectMode = 1
            .DialogWidth = 350
            .DialogHeight = 500
            .ShowDialog()
            ' Only results 1 and 2 take a selection; in both cases the first selected value is
            ' used. Choosing a table also loads its definition into TableGrid and shows the name
            ' in the form title.
            If .Result = 1 Or .Result = 2 Then
                Me.TableNameTextBox.Text = CStr(.SelectedValues(0))
                Me.Text = "基礎情報表示   " & Me.TableNameTextBox.Text
                '基礎情報表示
                ret = ExportHelper.FillGrid(AppGlobals.PathSettings.GetConnectionString(inpDB), Me.TableNameTextBox.Text, Me.TableGrid, columnList)
            End If
            ' Disposing the default My.Forms instance means the next access to
            ' My.Forms.TableSelectDialog creates a fresh dialog, so properties set here do not
            ' leak into the next call.
            .Dispose()
        End With

        Return 1

    End Function

    ''' <summary>
    ''' Chooses the copy routine by the radio state; the return value is not used further.
    ''' </summary>
    Private Sub SelectIntoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectIntoButton.Click

        Dim ret As Integer

        ret = 0
        If Me.AllTablesRadio.Checked = True Then
            ret = SelectIntoMulti()
        Else
            ret = SelectIntoSingle()
        End If

    End Sub

    ''' <summary>
    ''' Copies every object whose TableType is TABLE from the source DB into the output DB. Views
    ''' are skipped and not counted. When DataCountCheckBox is checked, no data is copied and only
    ''' the row counts are logged. It returns the number of tables handled, or -1 when validation
    ''' fails or a copy fails.
    ''' </summary>
    Private Function SelectIntoMulti() As Integer

        Dim cnt As Integer

        Dim tblname As Object = ""
        Dim LogCnt As Integer = 0

        Dim inpDB As Integer
        Dim outDB As Integer

        Dim ret As Integer = 0

        cnt = 0
        Me.CountLabel.Text = ""


        '入力先DB番号
        inpDB = GetDbNumber(Me.SourceDbCombo.Text, "抽出元")
        If inpDB < 0 Then Return -1

        outDB = GetDbNumber(Me.OutputDbCombo.Text, "抽出先")
        If outDB < 0 Then Return -1

        ' Copying a database into itself is refused before any log file is touched.
        If inpDB = outDB Then

            MessageBox.Show("抽出元と、出力先が同じです。", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1

        End If

        logFileName = AppGlobals.PathSettings.OutFolder & "\Log_IntoOut.txt"

        ' ArchiveFile is called on the log path before the first WriteLog for this run; every
        ' ArchiveFile call in this form passes 3.
        fileMgr.ArchiveFile(logFileName, 3)
        If Me.DataCountCheckBox.Checked = False Then
            fileMgr.WriteLog(logFileName, "データ 一括コンバート  抽出元=" & inpDB & " 番DB", True, False, "shift_jis")
        Else
            fileMgr.WriteLog(logFileName, "データ件数 調査  抽出元=" & inpDB & " 番DB", True, False, "shift_jis")
        End If

        ret = db.GetTableList(AppGlobals.PathSettings.GetConnectionString(inpDB), tableList, "", Nothing, False)
        If ret < 0 Then Return -1

        For i = 0 To tableList.Length - 1
            If tableList(i).TableType.ToUpper = "TABLE" Then
                cnt = 0
                Dim selectStr As String
                selectStr = "select * from " & tableList(i).TableName

                ' The count comes from GetRecordCount over a plain select of the whole table.
                ' tblname is passed in and later shown as the error text when a copy fails.
                cnt = db.GetRecordCount(AppGlobals.PathSettings.GetConnection(inpDB), selectStr, tblname)

                If Me.DataCountCheckBox.Checked = False Then
                    ret = ExportHelper.CopyTableToNew(AppGlobals.PathSettings, inpDB, tableList(i).TableName, tblname, Me.StatusLabel, outDB.ToString())
                Else
                    ' In count-only mode, success is forced so the loop logs the count and moves
                    ' on.
                    ret = 1
                End If
                ' The first failed copy aborts the run. Tables copied earlier in the loop stay
                ' copied in the output DB, and their log lines have already been written.
                If ret < 0 Then
                    MessageBox.Show("Select InTo 失敗 作業を中断します。" _
                     & vbCrLf & vbCrLf _
                     & "Table=" & tableList(i).TableName _
                     & vbCrLf & "" _
                     & vbCrLf _
                     & "Error=" & tblname _
                     & vbCrLf & "" _
                     & vbCrLf & "" _
                     , "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return -1
                End If

                ' LogCnt numbers the log lines and is also the value returned. For example, the
                ' third table copied is logged with LogCnt 3 followed by its row count and name.
                LogCnt = LogCnt + 1
                'テーブル表示
                sqlHelper.atStatusBar(LogCnt, Me.CountLabel)

                fileMgr.WriteLog(logFileName, sqlHelper.atPadleft(LogCnt.ToString, 3, " ") & ":" _
                    & sqlHelper.atPadleft(cnt.ToString, 7, " ") & ":" & tableList(i).TableName _
                    , True, False, "shift_jis")

            End If
        Next

        ' The finished log path goes to at関連付け起動 before the summary message appears.
        Call ClsAtFileIO.at関連付け起動(logFileName)

        MessageBox.Show("Select InTo 成功" _
                 & vbCrLf & vbCrLf _
                 & "テーブル数=" & LogCnt _
                 & vbCrLf _
                 & vbCrLf _
                 , "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Return LogCnt

    End Function

    ''' <summary>
    ''' Copies the single named table into the output DB through the same CopyTableToNew call the
    ''' bulk path uses. Unlike DefinitionSingle and the export functions, it does not check the name
    ''' against the table list first, so an unknown name surfaces as a copy failure. It returns 1 on
    ''' success and -1 otherwise.
    ''' </summary>
    Private Function SelectIntoSingle() As Integer

        Dim tblname As Object = ""

        Dim strTableName As String
        Dim ret As Integer = 0

        'テーブル名
        strTableName = Me.TableNameTextBox.Text.Trim

        If strTableName = "" Then
            MessageBox.Show("テーブル名が指定されていません。", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If
        Me.CountLabel.Text = ""

        '入力先DB番号
        Dim inpDB As Integer
        inpDB = GetDbNumber(Me.SourceDbCombo.Text, "抽出元")
        If inpDB < 0 Then Return -1

        Dim outDB As Integer
        outDB = GetDbNumber(Me.OutputDbCombo.Text, "抽出先")
        If outDB < 0 Then Return -1

        ' The same check as in SelectIntoMulti: the source and output DB numbers must differ.
        If inpDB = outDB Then

            MessageBox.Show("抽出元と、出力先が同じです。", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1

        End If

        ret = ExportHelper.CopyTableToNew(AppGlobals.PathSettings, inpDB, strTableName, tblname, Me.StatusLabel, outDB.ToString())

        If ret < 0 Then

            MessageBox.Show("Select InTo 失敗" _
                 & vbCrLf & vbCrLf _
                 & "Table=" & strTableName _
                 & vbCrLf & "" _
                 & vbCrLf _
                 & "Error=" & tblname _
                 & vbCrLf & "" _
                 & vbCrLf & "" _
                 , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)

            Return -1

        End If

        MessageBox.Show("Select InTo 成功" _
         & vbCrLf & vbCrLf _
         & "Table=" & strTableName _
         & vbCrLf _
         & vbCrLf _
         , "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Return 1

    End Function

    Private Sub DefinitionOutputButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefinitionOutputButton.Click

        Dim ret As Integer

        ret = 0
        If Me.AllTablesRadio.Checked = True Then
            ret = DefinitionMulti()
        Else
            ret = DefinitionSingle()
        End If

    End Sub

    ''' <summary>
    ''' Writes one definition spreadsheet for every object in the source DB, tables and views alike.
    ''' The file name prefix depends on TableType. It returns the number of files written, or -1 on
    ''' the first failure, which also clears the status label.
    ''' </summary>
    Private Function DefinitionMulti() As Integer

        Dim LogCnt As Integer = 0
        Dim ret As Integer = 0

        Dim DivFlg As Boolean = True
        Dim defname As String = ""

        Me.CountLabel.Text = ""

        '入力先DB番号
        Dim inpDB As Integer
        inpDB = GetDbNumber(Me.SourceDbCombo.Text, "抽出元")
        If inpDB < 0 Then Return -1

        logFileName = AppGlobals.PathSettings.OutFolder & "\Log_DefOut.txt"

        fileMgr.ArchiveFile(logFileName, 3)
        fileMgr.WriteLog(logFileName, "定義書 一括出力  抽出元=" & inpDB & " 番DB", True, False, "shift_jis")

        ret = db.GetTableList(AppGlobals.PathSettings.GetConnectionString(inpDB), tableList, "", Nothing, False)
        If ret < 0 Then Return -1

        For i = 0 To tableList.Length - 1

            ' The counter is advanced before the work, so CountLabel shows the position of the
            ' object now being processed.
            LogCnt = LogCnt + 1
            'テーブル表示
            sqlHelper.atStatusBar(LogCnt, Me.CountLabel)

            sqlHelper.atStatusBar("定義書 出力中  " & tableList(i).TableName.Trim, Me.StatusLabel)

            If tableList(i).TableType.ToUpper = "TABLE" Then
                DivFlg = True
                ' Example: a table named ORDERS goes to DbDefinitionFolder\Table定義_ORDERS.XLS; any
                ' type other than TABLE gets the View定義_ prefix instead.
                defname = AppGlobals.PathSettings.DbDefinitionFolder & "\Table定義_" & tableList(i).TableName.Trim & ".XLS"

            Else
                DivFlg = False
                defname = AppGlobals.PathSettings.DbDefinitionFolder & "\View定義_" & tableList(i).TableName.Trim & ".XLS"

            End If
            ' FillGrid replaces TableGrid's contents with this object's definition; the next step
            ' writes that grid out, so these two calls must stay in this order inside the loop.
            ret = ExportHelper.FillGrid(AppGlobals.PathSettings.GetConnectionString(inpDB), tableList(i).TableName.Trim, Me.TableGrid, columnList)
            If ret < 0 Then

                sqlHelper.atStatusBar("", Me.StatusLabel)
                Return -1
            End If

            fileMgr.ArchiveFile(defname, 3)

            ' DGVToXls must return a positive value before WriteExcelFile runs on the same file.
            ' Zero or a negative value both count as failure here.
            ret = gridHelper.DGVToXls(Me.TableGrid, defname, Nothing, False, True, True)
            If ret > 0 Then
                ' The file name without folder or extension is passed to WriteExcelFile, for
                ' example Table定義_ORDERS.
                Dim str As String = System.IO.Path.GetFileNameWithoutExtension(defname) 'フルパス名から、ファイル名を抽出
                Dim RefNo As Integer
                RefNo = excel.WriteExcelFile(defname, str, "", "", "", sqlHelper.atGetNow日時文字列(), Me.StatusLabel, False, 14, True, 1, 1)
                fileMgr.WriteLog(logFileName, sqlHelper.atPadleft(LogCnt.ToString, 3, " ") & ":" & defname, True, False, "shift_jis")

            Else
                MessageBox.Show("エクセル出力失敗", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                sqlHelper.atStatusBar("", Me.StatusLabel)
                Return -1
            End If

        Next

        sqlHelper.atStatusBar("", Me.StatusLabel)
        ' Both the definition folder and the log path are passed to at関連付け起動 once the loop ends.
        Call ClsAtFileIO.at関連付け起動(AppGlobals.PathSettings.DbDefinitionFolder)
        Call ClsAtFileIO.at関連付け起動(logFileName)

        MessageBox.Show("定義書 出力完了" _
                  & vbCrLf _
                  & vbCrLf _
                  & "件数= " & LogCnt _
                  , "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return LogCnt

    End Function

    ''' <summary>
    ''' Writes the definition spreadsheet for one named table or view. The trimmed input must equal
    ''' a TableName in the freshly read list; otherwise nothing is written and -1 is returned. On
    ''' success, the file path goes to at関連付け起動 and 1 is returned.
    ''' </summary>
    Private Function DefinitionSingle() As Integer

        Dim ret As Integer = 0

        Dim FoundFlg As Boolean
        Dim DivFlg As Boolean = True
        Dim defname As String = ""
        Dim strTableName As String

        'テーブル名
        strTableName = Me.TableNameTextBox.Text.Trim

        If strTableName = "" Then
            MessageBox.Show("テーブル名が指定されていません。", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If
        Me.CountLabel.Text = ""

        '入力先DB番号
        Dim inpDB As Integer
        inpDB = GetDbNumber(Me.SourceDbCombo.Text, "抽出元")
        If inpDB < 0 Then Return -1

        'set All Tables
        ret = db.GetTableList(AppGlobals.PathSettings.GetConnectionString(inpDB), tableList, "", Nothing, False)
        If ret < 0 Then Return -1

        'フィルター
        FoundFlg = False
        ' The loop does not stop at the first match, so if the list held the same name twice, the
        ' last entry would decide the prefix.
        For cnt = 0 To tableList.Length - 1
            If tableList(cnt).TableName = strTableName Then
                FoundFlg = True
                If tableList(cnt).TableType.ToUpper = "TABLE" Then
                    DivFlg = True
                    defname = AppGlobals.PathSettings.DbDefinitionFolder & "\Table定義_" & tableList(cnt).TableName.Trim & ".XLS"
                Else
                    DivFlg = False
                    defname = AppGlobals.PathSettings.DbDefinitionFolder & "\View定義_" & tableList(cnt).TableName.Trim & ".XLS"
                End If
            End If
        Next

        If FoundFlg = False Then
            MessageBox.Show("該当するテーブルはありませんでした。" _
                           & vbCrLf _
                           & vbCrLf _
                           & "Name=" & strTableName _
                           , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If
        ' The definition is read using the trimmed input name, the same name that matched the
        ' list.
        ret = ExportHelper.FillGrid(AppGlobals.PathSettings.GetConnectionString(inpDB), strTableName, Me.TableGrid, columnList)
        If ret < 0 Then
            Return -1
        End If

        fileMgr.ArchiveFile(defname, 3)

        ret = gridHelper.DGVToXls(Me.TableGrid, defname, Nothing, False, True, True)
        If ret > 0 Then
            Dim str As String = System.IO.Path.GetFileNameWithoutExtension(defname) 'フルパス名から、ファイル名を抽出
            Dim RefNo As Integer
            RefNo = excel.WriteExcelFile(defname, str, "", "", "", sqlHelper.atGetNow日時文字列(), Me.StatusLabel, False, 14, True, 1, 1)
            Call ClsAtFileIO.at関連付け起動(defname)
            Return 1
        Else
            Return -1
        End If


    End Function

    ''' <summary>
    ''' Chooses the spreadsheet export routine by the radio state.
    ''' </summary>
    Private Sub ExcelOutputButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelOutputButton.Click

        Dim ret As Integer

        ret = 0
        If Me.AllTablesRadio.Checked = True Then
            ret = BulkExcelExport()
        Else
            ret = SingleExcelExport()
        End If

    End Sub

    ''' <summary>
    ''' Exports the rows of every TABLE object to OutFolder\xTable_&lt;name&gt;.Xls. Views get a
    ''' file name computed but are not exported. Tables over MaxExcelRows are logged as skipped. An
    ''' export returning 0 is logged with a dash and not counted. A negative count or export result
    ''' aborts the run. It returns the number of files written.
    ''' </summary>
    Private Function BulkExcelExport() As Integer

        Dim tblname As Object = ""
        Dim LogCnt As Integer = 0

        Dim DivFlg As Boolean = True
        Dim TblFolderName As String = ""
        Dim ExcelFileName As String = ""
        Dim RefNo As Integer
        Dim Extension As String = ".Xls"

        Dim ret As Integer = 0

        Me.CountLabel.Text = ""


        '入力先DB番号
        Dim inpDB As Integer
        inpDB = GetDbNumber(Me.SourceDbCombo.Text, "抽出元")
        If inpDB < 0 Then Return -1

        logFileName = AppGlobals.PathSettings.OutFolder & "\Log_XlsOut.txt"

        fileMgr.ArchiveFile(logFileName, 3)
        fileMgr.WriteLog(logFileName, "エクセル一括出力  抽出元=" & inpDB & " 番DB", True, False, "shift_jis")

        ret = db.GetTableList(AppGlobals.PathSettings.GetConnectionString(inpDB), tableList, "", Nothing, False)
        If ret < 0 Then Return -1

        For i = 0 To tableList.Length - 1
            ' LogCnt is shown before it is updated, so the label lags by one and reports the files
            ' finished so far.
            sqlHelper.atStatusBar(LogCnt, Me.CountLabel)
            sqlHelper.atStatusBar("エクセル 出力中  " & tableList(i).TableName.Trim, Me.StatusLabel)

            TblFolderName = tableList(i).TableName.Trim
            If tableList(i).TableType.ToUpper = "TABLE" Then
                DivFlg = True
                ExcelFileName = AppGlobals.PathSettings.OutFolder & "\xTable_" & tableList(i).TableName.Trim & Extension

            Else
                DivFlg = False
                ExcelFileName = AppGlobals.PathSettings.OutFolder & "\xView_" & tableList(i).TableName.Trim & Extension

            End If

            If DivFlg = True Then
                Dim selectStr As String
                Dim cntTbl As Integer
                selectStr = "select * from " & tableList(i).TableName.Trim

                ' The row count is checked before export so that oversize tables are skipped
                ' without writing anything.
                cntTbl = db.GetRecordCount(AppGlobals.PathSettings.GetConnection(inpDB), selectStr, tblname)
                If cntTbl < 0 Then
                    ' On failure, the log written so far goes to at関連付け起動 before the error
                    ' message, so the log covers all tables up to the failing one.
                    Call ClsAtFileIO.at関連付け起動(logFileName)
                    MessageBox.Show("Error  " & TblFolderName _
                     & vbCrLf & tblname _
                    & vbCrLf & "" _
                    , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    sqlHelper.atStatusBar("", Me.StatusLabel)
                    Return -1
                End If


                ' Example: 65500 rows is still exported, while 65501 produces an "Ovr:" log line
                ' and no file.
                If cntTbl > MaxExcelRows Then
                    fileMgr.WriteLog(logFileName, "Ovr:" & sqlHelper.atPadleft(cntTbl.ToString, 7, " ") & ":" & ExcelFileName & " :" & MaxExcelRows.ToString & " 件超えた為、スキップ", True, False, "shift_jis")
                Else
                    fileMgr.ArchiveFile(ExcelFileName, 3)

                    ' A positive result is taken as the number of rows written and is logged in
                    ' the second column.
                    ret = db.SQLToXls(AppGlobals.PathSettings.GetConnection(inpDB), selectStr, ExcelFileName, tblname, Me.StatusLabel)
                    If ret > 0 Then
                        LogCnt = LogCnt + 1
                        Dim str As String = System.IO.Path.GetFileNameWithoutExtension(ExcelFileName) 'フルパス名から、ファイル名を抽出
                        RefNo = excel.WriteExcelFile(ExcelFileName, str, "", "", "", sqlHelper.atGetNow日時文字列(), Me.StatusLabel, False, 14, True, 1, 1)
                        fileMgr.WriteLog(logFileName, sqlHelper.atPadleft(LogCnt.ToString, 3, " ") & ":" _
                            & sqlHelper.atPadleft(ret.ToString, 7, " ") & ":" & ExcelFileName _
                            , True, False, "shift_jis")
                    ElseIf ret = 0 Then
                        fileMgr.WriteLog(logFileName, "   :      -:" & ExcelFileName, True, False, "shift_jis")
                    Else
                        fileMgr.WriteLog(logFileName, "Err:      -:" & ExcelFileName _
                         & vbCrLf _
                        & tblname, True, False, "shift_jis")
                        Call ClsAtFileIO.at関連付け起動(logFileName)
                        MessageBox.Show("Error  " & TblFolderName _
                         & vbCrLf & tblname _
                        & vbCrLf & "" _
                        , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)

                        sqlHelper.atStatusBar("", Me.StatusLabel)
                        Return -1
                    End If
                End If

            End If

        Next

        sqlHelper.atStatusBar("", Me.StatusLabel)
        ' The output folder is passed on only when at least one file was written; the log path is
        ' always passed.
        If LogCnt > 0 Then Call ClsAtFileIO.at関連付け起動(AppGlobals.PathSettings.OutFolder)
        Call ClsAtFileIO.at関連付け起動(logFileName)

        MessageBox.Show("エクセル 出力完了" _
                         & vbCrLf _
                         & vbCrLf _
                         & "件数= " & LogCnt _
                         , "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Return LogCnt

    End Function

    ''' <summary>
    ''' Exports one named table or view to a spreadsheet after checking that the name exists in the
    ''' table list and that its row count is within MaxExcelRows. The file prefix is xTable_ for
    ''' TABLE and xView_ for anything else. It returns 1 on success and -1 otherwise.
    ''' </summary>
    Private Function SingleExcelExport() As Integer

        Dim tblname As Object = ""

        Dim FoundFlg As Boolean
        Dim DivFlg As Boolean = True
        Dim ExcelFileName As String = ""
        Dim RefNo As Integer
        Dim Extension As String = ".Xls"

        Dim ret As Integer = 0

        Dim strTableName As String

        'テーブル名
        strTableName = Me.TableNameTextBox.Text.Trim

        If strTableName = "" Then
            MessageBox.Show("テーブル名が指定されていません。", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If

        Me.CountLabel.Text = ""

        '入力先DB番号
        Dim inpDB As Integer
        inpDB = GetDbNumber(Me.SourceDbCombo.Text, "抽出元")
        If inpDB < 0 Then Return -1

        ret = db.GetTableList(AppGlobals.PathSettings.GetConnectionString(inpDB), tableList, "", Nothing, False)
        If ret < 0 Then Return -1

        FoundFlg = False
        ' As in DefinitionSingle, the last matching entry decides the file name if a name were
        ' listed twice.
        For TblCount = 0 To tableList.Length - 1

            If tableList(TblCount).TableName = strTableName Then
                FoundFlg = True
                If tableList(TblCount).TableType.ToUpper = "TABLE" Then

                    DivFlg = True
                    ExcelFileName = AppGlobals.PathSettings.OutFolder & "\xTable_" & tableList(TblCount).TableName.Trim & Extension

                Else
                    DivFlg = False
                    ExcelFileName = AppGlobals.PathSettings.OutFolder & "\xView_" & tableList(TblCount).TableName.Trim & Extension

                End If
            End If
        Next
        If FoundFlg = False Then
            MessageBox.Show("該当するテーブルはありませんでした。" _
             & vbCrLf _
             & vbCrLf _
             & "Name=" & strTableName _
             , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If

        Dim selectStr As String
        Dim cntTbl As Integer

        ' The query uses the trimmed user input, which is the same string that matched the list.
        selectStr = "select * from " & strTableName

        cntTbl = db.GetRecordCount(AppGlobals.PathSettings.GetConnection(inpDB), selectStr, tblname)
        If cntTbl < 0 Then
            MessageBox.Show("Error  " _
                         & vbCrLf & tblname _
                        & vbCrLf & "" _
                        , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            sqlHelper.atStatusBar("", Me.StatusLabel)
            Return -1
        End If

        ' Unlike the bulk path, an oversize table is refused outright with its count shown, rather
        ' than skipped.
        If cntTbl > MaxExcelRows Then
            MessageBox.Show(MaxExcelRows.ToString & " 件を超えている為、" _
                           & vbCrLf _
                           & "エクセルに出力出来ません。" _
                           & vbCrLf _
                           & vbCrLf _
                           & "件数=" & cntTbl _
                           , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            sqlHelper.atStatusBar("", Me.StatusLabel)
            Return -1
        End If


        fileMgr.ArchiveFile(ExcelFileName, 3)

        ret = db.SQLToXls(AppGlobals.PathSettings.GetConnection(inpDB), selectStr, ExcelFileName, tblname, Me.StatusLabel)
        ' Only a positive export result counts as success; a zero result falls through to the
        ' error message, with tblname as the detail.
        If ret > 0 Then
            Dim str As String = System.IO.Path.GetFileNameWithoutExtension(ExcelFileName) 'フルパス名から、ファイル名を抽出
            RefNo = excel.WriteExcelFile(ExcelFileName, str, "", "", "", sqlHelper.atGetNow日時文字列(), Me.StatusLabel, False, 14, True, 1, 1)
            Call ClsAtFileIO.at関連付け起動(ExcelFileName)
            Return 1
        Else
            MessageBox.Show("Error " _
                         & vbCrLf & tblname _
                        & vbCrLf & "" _
                        , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If

    End Function

    ''' <summary>
    ''' Exports every TABLE object's rows to OutFolder\cTable_&lt;name&gt;.txt with no row ceiling,
    ''' following the same log format and failure rules as BulkExcelExport. Views get a cView_ name
    ''' computed but are not exported. It returns the number of files written.
    ''' </summary>
    Private Function BulkCsvExport() As Integer

        Dim tblname As Object = ""
        Dim LogCnt As Integer = 0

        Dim DivFlg As Boolean = True
        Dim TblFolderName As String = ""
        Dim CsvFileName As String = ""

        Dim ret As Integer = 0

        Me.CountLabel.Text = ""

        '入力先DB番号
        Dim inpDB As Integer
        inpDB = GetDbNumber(Me.SourceDbCombo.Text, "抽出元")
        If inpDB < 0 Then Return -1

        logFileName = AppGlobals.PathSettings.OutFolder & "\Log_CsvOut.txt"

        fileMgr.ArchiveFile(logFileName, 3)
        fileMgr.WriteLog(logFileName, "CSV 一括出力  抽出元=" & inpDB & " 番DB", True, False, "shift_jis")

        ret = db.GetTableList(AppGlobals.PathSettings.GetConnectionString(inpDB), tableList, "", Nothing, False)
        If ret < 0 Then Return -1

        For i = 0 To tableList.Length - 1
            sqlHelper.atStatusBar(LogCnt, Me.CountLabel)
            sqlHelper.atStatusBar("CSV 出力中  " & tableList(i).TableName.Trim, Me.StatusLabel)

            TblFolderName = tableList(i).TableName.Trim
            If tableList(i).TableType.ToUpper = "TABLE" Then
                DivFlg = True
                CsvFileName = AppGlobals.PathSettings.OutFolder & "\cTable_" & tableList(i).TableName.Trim & ".txt"

            Else
                DivFlg = False
                CsvFileName = AppGlobals.PathSettings.OutFolder & "\cView_" & tableList(i).TableName.Trim & ".txt"

            End If
            Dim selectStr As String

            If DivFlg = True Then
                selectStr = "select * from " & tableList(i).TableName.Trim

                fileMgr.ArchiveFile(CsvFileName, 3)
                ' The result is read the same way as SQLToXls: positive means rows written, 0 is
                ' logged with a dash, and negative aborts.
                ret = db.SQLToCsv(AppGlobals.PathSettings.GetConnection(inpDB), selectStr, CsvFileName, tblname, Me.StatusLabel)
                If ret > 0 Then
                    LogCnt = LogCnt + 1
                    fileMgr.WriteLog(logFileName, sqlHelper.atPadleft(LogCnt.ToString, 3, " ") & ":" _
                        & sqlHelper.atPadleft(ret.ToString, 7, " ") & ":" & CsvFileName _
                        , True, False, "shift_jis")
                ElseIf ret = 0 Then
                    fileMgr.WriteLog(logFileName, "   :      -:" & CsvFileName, True, False, "shift_jis")
                Else
                    fileMgr.WriteLog(logFileName, "Err:      -:" & CsvFileName _
                     & vbCrLf _
                     & tblname, True, False, "shift_jis")
                    Call ClsAtFileIO.at関連付け起動(logFileName)
                    MessageBox.Show("Error  " & TblFolderName _
                     & vbCrLf & tblname _
                     & vbCrLf & "" _
                     , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)

                    sqlHelper.atStatusBar("", Me.StatusLabel)
                    Return -1
                End If

            End If
        Next

        sqlHelper.atStatusBar("", Me.StatusLabel)
        If LogCnt > 0 Then Call ClsAtFileIO.at関連付け起動(AppGlobals.PathSettings.OutFolder)
        Call ClsAtFileIO.at関連付け起動(logFileName)
        MessageBox.Show("csv 出力完了" _
                         & vbCrLf _
                         & vbCrLf _
                         & "件数= " & LogCnt _
                         , "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return LogCnt
    End Function

    ''' <summary>
    ''' Exports one named table or view to a .txt file with no row ceiling. It returns the row count
    ''' written on success and -1 otherwise.
    ''' </summary>
    Private Function SingleCsvExport() As Integer

        Dim tblname As Object = ""

        Dim FoundFlg As Boolean
        Dim DivFlg As Boolean = True
        Dim CsvFileName As String = ""

        Dim ret As Integer = 0

        Dim strTableName As String

        'テーブル名
        strTableName = Me.TableNameTextBox.Text.Trim

        If strTableName = "" Then
            MessageBox.Show("テーブル名が指定されていません。", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If

        Me.CountLabel.Text = ""

        '入力先DB番号
        Dim inpDB As Integer
        inpDB = GetDbNumber(Me.SourceDbCombo.Text, "抽出元")
        If inpDB < 0 Then Return -1

        ret = db.GetTableList(AppGlobals.PathSettings.GetConnectionString(inpDB), tableList, "", Nothing, False)
        If ret < 0 Then Return -1

        FoundFlg = False
        For TblCount = 0 To tableList.Length - 1

            If tableList(TblCount).TableName = strTableName Then
                FoundFlg = True
                If tableList(TblCount).TableType.ToUpper = "TABLE" Then

                    DivFlg = True
                    CsvFileName = AppGlobals.PathSettings.OutFolder & "\cTable_" & tableList(TblCount).TableName.Trim & ".txt"

                Else
                    DivFlg = False
                    CsvFileName = AppGlobals.PathSettings.OutFolder & "\cView_" & tableList(TblCount).TableName.Trim & ".txt"

                End If
            End If
        Next
        If FoundFlg = False Then
            MessageBox.Show("該当するテーブルはありませんでした。" _
             & vbCrLf _
             & vbCrLf _
             & "Name=" & strTableName _
             , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If

        Dim selectStr As String

        selectStr = "select * from " & strTableName

        fileMgr.ArchiveFile(CsvFileName, 3)

        ret = db.SQLToCsv(AppGlobals.PathSettings.GetConnection(inpDB), selectStr, CsvFileName, tblname, Me.StatusLabel)
        If ret > 0 Then
            ' Example: 99999 rows sends the file path to at関連付け起動, while 100000 or more only shows
            ' a message with the file name.
            If ret < 100000 Then
                Call ClsAtFileIO.at関連付け起動(CsvFileName)
            Else
                MessageBox.Show("CSV出力終了" _
                         & vbCrLf _
                         & vbCrLf _
                         & "ファイル名= " & CsvFileName _
                         & vbCrLf _
                         & vbCrLf _
                         , "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Return ret
        Else
            MessageBox.Show("Error " _
                         & vbCrLf & tblname _
                        & vbCrLf & "" _
                        , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If

    End Function


    ''' <summary>
    ''' Starts a file dialog in the definition folder, filtered to .Xls and .txt files.
    ''' </summary>
    Private Sub OpenDefinitionFolderButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenDefinitionFolderButton.Click
        Dim SetPath As String

        SetPath = fileMgr.SelectFileDialog(AppGlobals.PathSettings.DbDefinitionFolder, "ファイル(*.Xls;*.txt)|*.Xls;*.txt|すべてのファイル(*.*)|*.*", "定義書 参照", True)

    End Sub

    Private Sub OpenOutputFolderButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenOutputFolderButton.Click
        Dim SetPath As String

        SetPath = fileMgr.SelectFileDialog(AppGlobals.PathSettings.OutFolder, "すべてのファイル(*.*)|*.*", " 出力フォルダ参照", True)
    End Sub

    ''' <summary>
    ''' Starts in BaseWorkFolder, filtered to .mdb files; the title text matches the output-folder
    ''' button.
    ''' </summary>
    Private Sub OpenDbFolderButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenDbFolderButton.Click
        Dim SetPath As String
        SetPath = fileMgr.SelectFileDialog(AppGlobals.PathSettings.BaseWorkFolder, "作業DBファイル(*.mdb)|*.mdb|すべてのファイル(*.*)|*.*", " 出力フォルダ参照", True)

    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Menu counterpart of DefinitionOutputButton, with the same dispatch on the radio state.
    ''' </summary>
    Private Sub DefinitionOutputMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefinitionOutputMenu.Click

        Dim ret As Integer

        ret = 0
        If Me.AllTablesRadio.Checked = True Then
            ret = DefinitionMulti()
        Else
            ret = DefinitionSingle()
        End If

    End Sub

    ''' <summary>
    ''' Menu counterpart of SelectIntoButton.
    ''' </summary>
    Private Sub DataConvertMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataConvertMenu.Click
        Dim ret As Integer

        ret = 0
        If Me.AllTablesRadio.Checked = True Then
            ret = SelectIntoMulti()
        Else
            ret = SelectIntoSingle()
        End If


    End Sub

    ''' <summary>
    ''' Menu counterpart of ExcelOutputButton.
    ''' </summary>
    Private Sub ExcelOutputMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExcelOutputMenu.Click
        Dim ret As Integer

        ret = 0
        If Me.AllTablesRadio.Checked = True Then
            ret = BulkExcelExport()
        Else
            ret = SingleExcelExport()
        End If


    End Sub

    ''' <summary>
    ''' Menu counterpart of the CSV button.
    ''' </summary>
    Private Sub CsvOutputMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CsvOutputMenu.Click
        Dim ret As Integer

        ret = 0
        If Me.AllTablesRadio.Checked = True Then
            ret = BulkCsvExport()
        Else
            ret = SingleCsvExport()
        End If

    End Sub

    ''' <summary>
    ''' The CSV抽出 button (bound in New). Same as CsvOutputMenu.
    ''' </summary>
    Private Sub CsvOutputButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ret As Integer

        ret = 0
        If Me.AllTablesRadio.Checked = True Then
            ret = BulkCsvExport()
        Else
            ret = SingleCsvExport()
        End If

    End Sub

    ''' <summary>
    ''' TableListMenu and ReadTableListMenu both run the same DataCount routine.
    ''' </summary>
    Private Sub TableListMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TableListMenu.Click
        Dim ret As Integer = DataCount()

    End Sub

    Private Sub OpenOutputFolderMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenOutputFolderMenu.Click
        Dim SetPath As String

        SetPath = fileMgr.SelectFileDialog(AppGlobals.PathSettings.OutFolder, "すべてのファイル(*.*)|*.*", " 出力フォルダ参照", True)

    End Sub

    Private Sub OpenDbFolderMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenDbFolderMenu.Click
        Dim SetPath As String
        SetPath = fileMgr.SelectFileDialog(AppGlobals.PathSettings.BaseWorkFolder, "作業DBファイル(*.mdb)|*.mdb|すべてのファイル(*.*)|*.*", " 出力フォルダ参照", True)

    End Sub

    Private Sub OpenDefinitionFolderMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenDefinitionFolderMenu.Click
        Dim SetPath As String

        SetPath = fileMgr.SelectFileDialog(AppGlobals.PathSettings.DbDefinitionFolder, "ファイル(*.Xls;*.txt)|*.Xls;*.txt|すべてのファイル(*.*)|*.*", "定義書 参照", True)

    End Sub

    Private Sub ReadTableListMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReadTableListMenu.Click
        Dim ret As Integer = DataCount()

    End Sub

    ''' <summary>
    ''' Builds the table list spreadsheet _テーブル一覧.xls in the definition folder for the source DB.
    ''' When the list is non-empty, the file is passed to at関連付け起動. It returns 1 whenever the DB
    ''' number is valid, whatever TableListOutput reports.
    ''' </summary>
    Private Function DataCount() As Integer
        Dim OutPutFileName As String
        Dim TblList() As ClsAtODBC.atODBCSchemaTableType

        OutPutFileName = AppGlobals.PathSettings.DbDefinitionFolder & "\_テーブル一覧.xls"
        ' ReDim to -1 gives an empty array rather than Nothing before it is passed ByRef to be
        ' filled.
        ReDim TblList(-1)

        '入力先DB番号
        Dim inpDB As Integer
        inpDB = GetDbNumber(Me.SourceDbCombo.Text, "抽出元")
        If inpDB < 0 Then Return -1

        Dim ret As Integer

        ret = Me.TableListOutput(AppGlobals.PathSettings.GetConnection(inpDB), TblList, Me.TableListGrid, OutPutFileName, Me.StatusLabel)
        ' TableListOutput returns the table count, so a database with no tables returns 0, and the
        ' file is not passed on even though it may have been written.
        If ret > 0 Then

            sqlHelper.atStatusBar("  エクセル表示中。。", Me.StatusLabel)
            Call ClsAtFileIO.at関連付け起動(OutPutFileName)

        End If

        sqlHelper.atStatusBar("", Me.StatusLabel)
        Return 1

    End Function

    ''' <summary>
    ''' Fills listGrid with one row per object (name, type, row count, catalog, schema), writes the
    ''' grid to OutFileName, and returns the number of objects, or -1 if listing or writing fails.
    ''' Unlike the other functions, this one lists through an open OdbcConnection rather than a
    ''' connection string.
    ''' </summary>
    Private Function TableListOutput(ByRef inpDBcn As OdbcConnection, ByRef TblList() As ClsAtODBC.atODBCSchemaTableType, ByRef listGrid As DataGridView, ByVal OutFileName As String, ByRef Lbl As Label) As Integer

        Dim ret As Integer = 0

        sqlHelper.atStatusBar(" テーブル一覧取得", Lbl)
        ret = db.GetTableList(inpDBcn, TblList, "", Nothing, False)
        If ret < 0 Then Return -1

        ' Clearing first keeps rows from an earlier run out of the new file.
        listGrid.Rows.Clear()

        Dim rtn As Integer
        Dim blk As Object
        Dim QueryStr As String
        For i = 0 To TblList.Length - 1
            blk = ""
            rtn = 0
            ' If counting a table throws, the row is still added with a count of 0. A negative
            ' value returned without an exception is shown as it is.
            Try
                QueryStr = "select * from " & TblList(i).TableName
                rtn = db.GetRecordCount(inpDBcn, QueryStr, blk)
            Catch ex As Exception
            End Try

            listGrid.Rows.Add(TblList(i).TableName, TblList(i).TableType, rtn, TblList(i).Catalog, TblList(i).Schema)

        Next

        sqlHelper.atStatusBar(" エクセル出力中。", Lbl)
        fileMgr.ArchiveFile(OutFileName, 3)

        ' The grid contents just built are what gets written, so this must follow the loop.
        ret = gridHelper.DGVToXls(listGrid, OutFileName, Nothing, False, True, True)
        If ret > 0 Then

            sqlHelper.atStatusBar("  罫線作成中。", Lbl)
            Dim fn As String = System.IO.Path.GetFileNameWithoutExtension(OutFileName)
            Dim RefNo As Integer
            RefNo = excel.WriteExcelFile(OutFileName, fn, "", "", "", sqlHelper.atGetNow日時文字列(), Me.StatusLabel, False, 14, True, 1, 1)

        Else
            MessageBox.Show("エクセル出力失敗", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            sqlHelper.atStatusBar("", Lbl)
            Return -1
        End If

        sqlHelper.atStatusBar("", Lbl)
        ' The count includes views, because every listed object gets a row.
        Return TblList.Length

    End Function

    Private Sub HelpMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpMenu.Click
        Dim ret As Integer
        ' Opens help under the topic key "all_table_oupute"; the key string is passed exactly as
        ' written.
        ret = AppGlobals.HelpWindow.ShowHelp("all_table_oupute", Nothing)

    End Sub

End Class
