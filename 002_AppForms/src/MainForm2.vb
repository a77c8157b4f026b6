''' <summary>
''' Viewer and editor for ODBC data sources. At load it settles an output folder, reads connection
''' lists and options from the ini, and opens either the first saved connection string or, in
''' file-source mode, a given path. DBopen is the single place a connection is switched; it saves
''' the old connection's SQL history, fills the table list, rebuilds the connection combo and loads
''' the new SQL history. A SELECT in CmbSQL runs through mODBCget into dgv_main, where rows can be
''' copied, pasted, inserted or deleted and then written back by the save menu. The connection, the
''' open connection string, the table list and the output folder are shared by every menu handler,
''' and settings are written back to the ini when the form closes.
''' </summary>
Public Class MainForm2

    ' プロパティ
    Public _projectFilePath As String = ""
    ''' <summary>
    ''' When True, Load hides the File and edit menus; otherwise both are shown.
    ''' </summary>
    Public _hideFileAndEditMenus As Boolean = False
    ''' <summary>
    ''' When True, Load hides the connection-selection controls and opens _fileSourcePath directly,
    ''' and Me_formSaveIni returns before writing any setting.
    ''' </summary>
    Public _isFileSourceMode As Boolean = False
    Public _outputFolderSetting As String = ""
    Public _fileSourcePath As String = ""
    Public _exportFolderSetting As String = ""
    Public _lastRowIndex As Integer = 0
    ''' <summary>
    ''' Filled by Set_dgv_main_ClickLine when a data row is double-clicked.
    ''' </summary>
    Public _currentRowValues As Object() = New Object() {}
    ''' <summary>
    ''' Passed to WriteToDGV on every query in mODBCget.
    ''' </summary>
    Public _rowFetchLimit As Integer = 10
    ''' <summary>
    ''' Resolved once in Load, from _outputFolderSetting or else an "Out" folder beside the ini
    ''' file; the definition files, row-count file, export dialog and folder browser all use it as
    ''' their base.
    ''' </summary>
    Private CsvImportDefFolder As String = "" 'Csv Xls 出力先フォルダー
    ''' <summary>
    ''' Used as the application key when window position is read and saved in the registry.
    ''' </summary>
    Public _appName As String = My.Application.Info.AssemblyName


    ''' <summary>
    ''' The helper registers dgv_main_CellMouseDown on the grid's header; it runs after
    ''' InitializeComponent because dgv_main does not exist before that call.
    ''' </summary>
    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ClsAtDGVCSVCom.DGCSV_DGV_見出しCellMouseDown(Me.dgv_main, AddressOf dgv_main_CellMouseDown)

    End Sub


    ''' <summary>
    ''' Section key for the window position in the registry and for the settings read by
    ''' Me_formLoadIni.
    ''' </summary>
    Const CVB_DGV_IOP As String = "DGV_ViewerODBC"
    Const CVB_DGV_CnStrKEY As String = "CnString" ' 選択コンボの接続文字列
    Const CNK_DGV_CnString As String = "CnString"
    Const CNK_DGV_CnStr要素 As String = "CnStr要素"
    Const CVB_DGV_SQL_KEY As String = "DGV_ViewerODBC_SQL"
    Const CVB_SqlKEY As String = "SQL" ' SQLに対する  識別キー
    '=================================================================
    Const CVB_DGV_ID As String = "DGV_Viewer"
    ''' <summary>
    ''' Ini section for the SQL combo history; entries are keyed by the display form of the open
    ''' connection string, so each connection keeps its own SQL list.
    ''' </summary>
    Const CVB_DGV_SQL_ID As String = "DGV_Viewer_SQL"

    Const CVB_DGV_CnString As String = "CnString" '選択コンボの接続文字列
    Const CVB_DGV_CnStr要素 As String = "CnStr要素"
    Const DGV_MAX_COUNT As Integer = 30
    ''=================================================================
    'DB-Config 入力値
    Dim CnString As String() = New String() {}
    ''' <summary>
    ''' Parallel to CnString: entry i belongs to connection string i, so both arrays are always
    ''' updated with the same arguments to keep their indexes aligned.
    ''' </summary>
    Dim CnStr要素 As String() = New String() {}
    ''' <summary>
    ''' The one connection shared by every handler and handed to the child dialogs; it stays Nothing
    ''' until DBopen succeeds.
    ''' </summary>
    Dim mOdbcCn As System.Data.Odbc.OdbcConnection = Nothing
    ''' <summary>
    ''' Connection string of the connection now open; while non-empty, the SQL history for it is
    ''' written out before a switch or at close, and it is cleared once that history is saved.
    ''' </summary>
    Dim openCnString As String = "" 'データベースオープン用文字列
    ''' <summary>
    ''' Table list for the open connection, rebuilt by DBopen and read by the table dialog, row
    ''' counting and definition listing.
    ''' </summary>
    Dim mFM_MODBC_ArrData As ClsAtODBC.atODBCSchemaTableType()

    Dim CsvXlsExpFName As String ' Csv Xls Export用ファイル名
    Dim CsvImpFileName As String
    Dim CsvXlsExpFolder As String 'Csv Xls Export 用フォルダー
    Dim CsvImpFolder As String 'Csv Xls Import 用フォルダー

    ''' <summary>
    ''' Row buffer for paste; insert and overwrite only use it when its length equals the grid's
    ''' column count, and mODBCget shrinks it to one element on each query.
    ''' </summary>
    Private FM_CopyBuff() As Object = {} ' 行コピー時の待避データ
    ''' <summary>
    ''' Set from IsBracketQuote in DBopen; when True, generated SELECT statements wrap table names
    ''' in square brackets.
    ''' </summary>
    Dim mODBC_SQL_SelectFG As Boolean = True ' SQL の 　　.Select 部　実行用
    Dim _com As ClsAtCom = New ClsAtCom
    Dim _odbc As ClsAtODBC = New ClsAtODBC
    Dim _grid As ClsAtODBC_Grid = New ClsAtODBC_Grid
    Protected _gridHelper As ClsAtDGVCSVCom = New ClsAtDGVCSVCom
    Private _files As New FileManager

    ''' <summary>
    ''' Order matters: the output folder is settled and created first, then the ini is read so
    ''' CnString is filled before the DBopen call at the end.
    ''' </summary>
    Private Sub FrmDGV_ViewerODBC_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        _com.atフォームタイトル表示(Me, _projectFilePath, True, "")
        AppGlobals.Registry.AtRegistry画面表示位置読込_表示(Me, _appName, CVB_DGV_IOP, 1000, 700, 0, 0)
        If _outputFolderSetting.Trim <> "" Then
            CsvImportDefFolder = _outputFolderSetting
        Else
            ' With no configured folder, output goes to an "Out" subfolder of the ini file's
            ' directory.
            CsvImportDefFolder = System.IO.Path.GetDirectoryName(AppGlobals.MainIni.IniFileFullPathName) & "\Out"
        End If
        ' CreateDirectory does nothing when the folder already exists, so this is repeated
        ' harmlessly on every load.
        System.IO.Directory.CreateDirectory(CsvImportDefFolder)

        ' This loader reads the "DGV_Viewer" section, the same section Me_formSaveIni writes, so
        ' lists round-trip between sessions.
        Me_formLoadIni_P()
        Me.dgv_main.Columns.Clear()
        Me.dgv_main.DefaultCellStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, FontStyle.Regular)

        If _hideFileAndEditMenus = False Then
            Me.ToolStripMenuFile.Visible = True
            Me.ToolStripMenu編集.Visible = True
        Else
            Me.ToolStripMenuFile.Visible = False
            Me.ToolStripMenu編集.Visible = False
        End If
        Me.ToolStripMenu接続文字列設定.Visible = True
        Me.ToolStripMenutxt接続先選択.Visible = True
        Me.ToolStripCombo接続先選択.Visible = True

        '      イレギュラーモード起動 
        Select Case _isFileSourceMode
            ' File-source mode: the connection controls are hidden so the user cannot switch away,
            ' and the path is opened with an empty second argument.
            Case True
                Me.ToolStripMenu接続文字列設定.Visible = False
                Me.ToolStripMenutxt接続先選択.Visible = False
                Me.ToolStripCombo接続先選択.Visible = False
                Dim RtCd As Integer = DBopen(_fileSourcePath, "")
            Case Else
                ' Only the first saved connection is opened, and only when the list exists and its
                ' first entry is not blank; otherwise the form starts with no connection.
                If CnString IsNot Nothing AndAlso CnStr要素 IsNot Nothing _
                AndAlso CnString.Length > 0 AndAlso CnString(0).Trim <> "" Then
                    Dim RtCd As Integer = DBopen(CnString(0), CnStr要素(0))
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Answering No cancels the close, so neither the window position nor the ini settings are
    ''' saved.
    ''' </summary>
    Private Sub FrmDGV_ViewerODBC_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If MessageBox.Show("閉じますか?", "確認", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
            e.Cancel = True
            Return
        End If

        AppGlobals.Registry.AtRegistry画面表示位置保存(Me, _appName, CVB_DGV_IOP)
        Me_formSaveIni()
    End Sub

    Private Sub InfoFormClose(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Reads both connection lists from the registry, capped at 30 entries, and the four
    ''' import/export names from the CVB_DGV_IOP ini section.
    ''' </summary>
    Private Sub Me_formLoadIni()
        '  iniファイルより抽出　//////////////////////////////////////////////////////////////////////////////
        CnString = AppGlobals.Registry.AtRegistryReadArr(_appName, CVB_DGV_IOP, CVB_DGV_CnString, CVB_DGV_CnStrKEY, 30)
        CnStr要素 = AppGlobals.Registry.AtRegistryReadArr(_appName, CVB_DGV_IOP, CVB_DGV_CnString, CVB_DGV_CnStr要素, 30)

        CsvXlsExpFName = AppGlobals.MainIni.Read(CVB_DGV_IOP, "ExportFileName", "")
        CsvImpFileName = AppGlobals.MainIni.Read(CVB_DGV_IOP, "InportFileName", "")
        CsvXlsExpFolder = AppGlobals.MainIni.Read(CVB_DGV_IOP, "ExportFolder", "")
        CsvImpFolder = AppGlobals.MainIni.Read(CVB_DGV_IOP, "InportFolder", "")
    End Sub


    ''' <summary>
    ''' Val followed by CInt turns a non-numeric ini value into 0 and keeps a leading number, so
    ''' "12abc" becomes 12; AddCRLF and OrderByFG default to 1, the other options to 0.
    ''' </summary>
    Private Sub Me_formLoadIni_P()
        '  iniファイルより抽出　//////////////////////////////////////////////////////////////////////////////
        CnString = AppGlobals.MainIni.ReadArr(CVB_DGV_ID, "CnString")
        CnStr要素 = AppGlobals.MainIni.ReadArr(CVB_DGV_ID, "CnStr要素")
        CsvXlsExpFName = AppGlobals.MainIni.Read("InExport", "ExportFileName", "")
        CsvImpFileName = AppGlobals.MainIni.Read("InExport", "InportFileName", "")
        CsvXlsExpFolder = AppGlobals.MainIni.Read("InExport", "ExportFolder", "")
        CsvImpFolder = AppGlobals.MainIni.Read("InExport", "InportFolder", "")

        ImportHelpers.DefaultIntValue = CInt(Val(AppGlobals.MainIni.Read("InExport", "Xls_AddLine", "0")))

        AppGlobals.AutoCompareStart = CInt(Val(AppGlobals.MainIni.Read("sys", "AutoCmpFG", "0")))
        AppGlobals.AddPrimaryKeyOrder = CInt(Val(AppGlobals.MainIni.Read("sys", "AddPKey", "0")))
        AppGlobals.AddCrLf = CInt(Val(AppGlobals.MainIni.Read("sys", "AddCRLF", "1")))
        AppGlobals.OrderByPrimaryKey = CInt(Val(AppGlobals.MainIni.Read("sys", "OrderByFG", "1")))
    End Sub

    ''' <summary>
    ''' The connection is closed before anything else, so even in file-source mode, which returns
    ''' right after, the database is released at close.
    ''' </summary>
    Private Sub Me_formSaveIni()
        Dim RtCd As Integer
        Dim ret As String = ""

        If mOdbcCn IsNot Nothing Then
            If mOdbcCn.State <> ConnectionState.Closed Then
                mOdbcCn.Close()
            End If
        End If

        If _isFileSourceMode = True Then
            Return
        End If

        '   コンボボックスから SELECT文の選択保存
        If openCnString.Trim <> "" Then
            ret = _com.AtSQL_接続文字列表示整形(openCnString)
            If ret.Trim <> "" Then
                RtCd = AppGlobals.MainIni.WriteCmb(CVB_DGV_SQL_ID, ret.Trim, Me.CmbSQL, "")
            End If
            openCnString = ""
        End If
        ' Writes go to the same sections and keys Me_formLoadIni_P reads, so every value here must
        ' keep its key name for the next load to find it.
        RtCd = AppGlobals.MainIni.WriteArr("DGV_Viewer", "CnString", CnString, "")
        RtCd = AppGlobals.MainIni.WriteArr("DGV_Viewer", "CnStr要素", CnStr要素, "")
        RtCd = AppGlobals.MainIni.Write("InExport", "ExportFileName", CsvXlsExpFName, "")
        RtCd = AppGlobals.MainIni.Write("InExport", "InportFileName", CsvImpFileName, "")
        RtCd = AppGlobals.MainIni.Write("InExport", "ExportFolder", CsvXlsExpFolder, "")
        RtCd = AppGlobals.MainIni.Write("InExport", "InportFolder", CsvImpFolder, "")

        RtCd = AppGlobals.MainIni.Write("InExport", "Xls_AddLine", CStr(ImportHelpers.DefaultIntValue), "")

        RtCd = AppGlobals.MainIni.Write("sys", "AutoCmpFG", AppGlobals.AutoCompareStart.ToString, "")
        RtCd = AppGlobals.MainIni.Write("sys", "AddPKey", AppGlobals.AddPrimaryKeyOrder.ToString, "")
        RtCd = AppGlobals.MainIni.Write("sys", "AddCRLF", AppGlobals.AddCrLf.ToString, "")
        RtCd = AppGlobals.MainIni.Write("sys", "OrderByFG", AppGlobals.OrderByPrimaryKey.ToString, "")
    End Sub

    ''' <summary>
    ''' Lays out the controls by hand: status bar and cancel button along the bottom, filter history
    ''' under the menu, then the SQL combo with three 40-pixel buttons, and the grid in the rest.
    ''' </summary>
    Private Sub FrmDGV_ViewerODBC_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Dim MenuAri As Integer

        ' Skipped while minimized so the layout is not computed against a collapsed client area.
        If Me.WindowState = FormWindowState.Minimized Then Return

        MenuAri = Me.MenuStrip.Height
        With Me.ClientSize
            Me.lblStatusBar.Top = .Height - MenuAri - 2
            Me.lblStatusBar.Left = 2
            Me.lblStatusBar.Width = .Width - 4 - 84
            Me.lblStatusBar.Height = 23

            Me.btnキャンセル.Top = .Height - MenuAri + 2
            Me.btnキャンセル.Left = lblStatusBar.Width + 2
            Me.btnキャンセル.Width = 84
            Me.btnキャンセル.Height = 23

            Me.txt絞込履歴.Top = MenuAri
            Me.txt絞込履歴.Left = 2
            Me.txt絞込履歴.Width = .Width - 4
            Me.txt絞込履歴.Height = 23

            Me.CmbSQL.Top = MenuAri + 23
            Me.CmbSQL.Left = 2
            ' The 124 pixels reserved are three 40-pixel buttons plus gaps; for a client width of
            ' 1000 the combo is 872 wide and the buttons start at 874, 916 and 958, ending at 998.
            Me.CmbSQL.Width = .Width - 4 - 124
            Me.CmbSQL.Height = 23

            Me.btn読込.Top = MenuAri + 23
            Me.btn読込.Left = CmbSQL.Width + 2
            Me.btn読込.Width = 40
            Me.btn読込.Height = 23

            Me.Btn編集.Top = MenuAri + 23
            Me.Btn編集.Left = CmbSQL.Width + 2 + 42
            Me.Btn編集.Width = 40
            Me.Btn編集.Height = 23

            Me.btn削除.Top = MenuAri + 23
            Me.btn削除.Left = CmbSQL.Width + 2 + 84
            Me.btn削除.Width = 40
            Me.btn削除.Height = 23

            ' With a menu height of 24 the grid starts at 73; for a client height of 700 its
            ' height is 700 - 50 - 58 = 592, ending above the status bar at 674.
            Me.dgv_main.Top = MenuAri * 2 + 25
            Me.dgv_main.Left = 2
            Me.dgv_main.Width = .Width - 4
            Me.dgv_main.Height = .Height - (MenuAri * 2 + 2) - 25 - 25 - 8
            Me.dgv_main.ResumeLayout()
            Me.dgv_main.Refresh()
            Me.Refresh()
            System.Windows.Forms.Application.DoEvents()
        End With
    End Sub

    ''' <summary>
    ''' Returns -1 when there is no open connection or the SQL is blank, so callers show a
    ''' read-failure message; returns 0 after showing its own message for a non-SELECT; otherwise
    ''' returns what WriteToDGV returns, shown as the row count.
    ''' </summary>
    Private Function mODBCget() As Integer
        Dim RtCd As Integer
        Dim StartTime As Integer
        Dim DbKey As String = ""

        If mOdbcCn Is Nothing OrElse mOdbcCn.State = ConnectionState.Closed Then
            Return -1
        End If


        If Me.CmbSQL.Text.Trim = "" Then
            Return -1
        End If

        ' Only statements that AtSQL_Select文判定 accepts are run here; other SQL goes through the
        ' SQL-execution menu.
        If _com.AtSQL_Select文判定(Me.CmbSQL.Text.Trim, DbKey) = 0 Then
            MessageBox.Show("Select文でないので、実行できません。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        ' Masking with Int32.MaxValue clears the sign bit so the tick count stays non-negative
        ' after TickCount wraps; the elapsed milliseconds are shown in the status bar.
        StartTime = System.Environment.TickCount And Int32.MaxValue

        lblStatusBar.Text = "データ読み込み中。。。" : Me.lblStatusBar.Refresh()

        If mOdbcCn.State = ConnectionState.Closed Then
            RtCd = _odbc.Open(mOdbcCn, openCnString, Nothing)
            If RtCd < 1 Then
                Return -1
            End If
        End If
        ' Leaves the paste buffer with length 1, so insert and overwrite do nothing on a
        ' multi-column grid until a row is copied again.
        ReDim FM_CopyBuff(0)

        ' The grid is hidden while columns are rebuilt and rows loaded, and shown again once
        ' loading ends.
        Me.dgv_main.Visible = False
        Me.dgv_main.Columns.Clear()
        RtCd = _grid.WriteToDGV(mOdbcCn, _com.atCmb_項目追加(Me.CmbSQL), Me.dgv_main, True, Nothing, Nothing, _rowFetchLimit, True)

        ' Sorting is set up after WriteToDGV because Columns.Clear removed the columns it would
        ' apply to.
        _gridHelper.DGCSV_DGV_値比較ソート設定(Me.dgv_main)

        Me.dgv_main.Visible = True

        lblStatusBar.Text = "読み込み終了 件数=" & RtCd & "      " & _
            ((System.Environment.TickCount And Int32.MaxValue) - StartTime)
        lblStatusBar.Refresh()
        Return RtCd
    End Function

    '読込
    Private Sub Btn読込_Click(sender As System.Object, e As System.EventArgs) Handles btn読込.Click
        Dim RtCd As Integer
        RtCd = mODBCget()
        If RtCd < 0 Then
            System.Windows.Forms.MessageBox.Show("データベースの読みに失敗しました。" & vbCrLf & vbCrLf & vbCrLf & "ＳＱＬ=" & Me.CmbSQL.Text, "ＤＢ読込", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub CmbSQL_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbSQL.KeyDown
        Dim RtCd As Integer
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            RtCd = mODBCget()
            If RtCd < 0 Then
                System.Windows.Forms.MessageBox.Show("データベースの読みに失敗しました。" & vbCrLf & vbCrLf & vbCrLf & "ＳＱＬ=" & Me.CmbSQL.Text, "ＤＢ読込", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End If
        End If
    End Sub
    '編集
    Private Sub btn編集_Click(sender As System.Object, e As System.EventArgs) Handles Btn編集.Click
        ' A non-zero mCloseFG copies the edited SQL back into the combo; the value 9 also runs it
        ' at once.
        With New SqlEditorDialog
            .SettingsKey = "SQLEditor"
            .rtpx内容 = Me.CmbSQL.Text
            .ShowDialog()

            If .mCloseFG <> 0 Then
                Me.CmbSQL.Text = .rtpx内容
            End If

            If .mCloseFG = 9 Then
                Dim RtCd As Integer
                RtCd = mODBCget()
                If RtCd < 0 Then
                    System.Windows.Forms.MessageBox.Show("データベースの読みに失敗しました。" & vbCrLf & vbCrLf & vbCrLf & "ＳＱＬ=" & Me.CmbSQL.Text, "ＤＢ読込", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                End If
            End If
            .Dispose()
        End With
    End Sub
    '削除
    Private Sub btn削除_Click(sender As System.Object, e As System.EventArgs) Handles btn削除.Click
        ' Removes the current text from the combo's list and clears the text, so the next close or
        ' switch saves the history without it.
        _com.atCmb_項目削除(Me.CmbSQL, Me.CmbSQL.Text)
        Me.CmbSQL.Text = ""
    End Sub
    ''' <summary>
    ''' Opens the filter dialog for the clicked cell; a non-negative result is the row count after
    ''' filtering and is shown, a negative one clears the status bar.
    ''' </summary>
    Private Sub dgv_main_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_main.CellMouseDown
        Dim RtCd As Integer

        Using filter As New FrmAtGuridFilterB
            RtCd = filter.画面表示(Me.dgv_main, e, Me.txt絞込履歴.Text, "0 01", False, False)
        End Using

        If RtCd >= 0 Then
            lblStatusBar.Text = "絞り込み処理終了  件数=" & RtCd
        Else
            lblStatusBar.Text = ""
        End If
        Me.lblStatusBar.Refresh()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
    Handles dgv_main.CellDoubleClick
        Dim ColIdx As Integer

        ' ヘッダー行のダブルクリックは対象外
        If e.RowIndex < 0 Then Return
        ' The local holds the row index, not a column index, despite its name.
        ColIdx = e.RowIndex
        Set_dgv_main_ClickLine(ColIdx)
    End Sub

    ''' <summary>
    ''' Copies columns 0 through Count-2 of row tRow, so with 5 columns indexes 0 to 3 are filled
    ''' and the last column is left out; with one column or none the loop does not run and a single
    ''' Nothing element remains.
    ''' </summary>
    Private Sub Set_dgv_main_ClickLine(ByVal tRow As Integer)
        ReDim _currentRowValues(0)
        For I As Integer = 0 To Me.dgv_main.Columns.Count - 2
            ReDim Preserve _currentRowValues(I)
            _currentRowValues(I) = Me.dgv_main.Item(I, tRow).Value
        Next
    End Sub

    ''' <summary>
    ''' Returns -1 when the open fails and 1 on success; the return values of the later steps are
    ''' not checked.
    ''' </summary>
    Private Function DBopen(ConStr As String, FromID As String) As Integer
        Dim RtCd As Integer
        Dim Cntx As String
        Dim DB定義 As String = ""

        RtCd = 0
        Cntx = ""

        ' Any open connection is closed first so mOdbcCn can be reopened with the new string.
        If mOdbcCn IsNot Nothing AndAlso mOdbcCn.State <> ConnectionState.Closed Then
            mOdbcCn.Close()
        End If

        ' The previous connection's SQL history is saved under its own display name before
        ' openCnString is replaced; after a failed open, openCnString stays empty, so nothing is
        ' saved twice.
        If openCnString.Trim <> "" Then
            DB定義 = _com.AtSQL_接続文字列表示整形(openCnString)
            If DB定義.Trim <> "" Then
                RtCd = AppGlobals.MainIni.WriteCmb(CVB_DGV_SQL_ID, DB定義.Trim, Me.CmbSQL, "")
            End If
            openCnString = ""
        End If

        ' Opens using what AtSQL_接続文字列取出 extracts from ConStr, while ConStr itself is what gets
        ' stored in the lists and history.
        RtCd = _odbc.Open(mOdbcCn, _com.AtSQL_接続文字列取出(ConStr), Nothing)
        If RtCd < 1 Then
            Return -1
        End If
        mODBC_SQL_SelectFG = _odbc.IsBracketQuote(ConStr)

        openCnString = ConStr

        ' Both lists receive the same flags and the 30-entry limit so their indexes still match.
        CnString = _com.atArrAdd(CnString, ConStr, 30, True)
        CnStr要素 = _com.atArrAdd(CnStr要素, FromID, 30, True)

        ' Reset before GetTableList so the previous connection's tables cannot remain in the list.
        mFM_MODBC_ArrData = New ClsAtODBC.atODBCSchemaTableType() {}
        RtCd = _odbc.GetTableList(mOdbcCn, mFM_MODBC_ArrData, "", Nothing, False)

        Me.dgv_main.Columns.Clear()
        Me_formLoadADO()

        DB定義 = _com.AtSQL_接続文字列表示整形(openCnString)

        ' Loads the SQL history stored for this connection's display name into CmbSQL.
        AppGlobals.MainIni.ReadCmb(CVB_DGV_SQL_ID, DB定義, Me.CmbSQL)
        _com.atフォームタイトル表示(Me, _projectFilePath, True, DB定義)
        Me.txt絞込履歴.Text = ""
        Me.lblStatusBar.Text = "データベース  オープン成功  " & DB定義
        Return 1
    End Function

    ''' <summary>
    ''' Runs DBopen each time focus leaves the combo with a selection, even if the selection did not
    ''' change; the index is used for both parallel lists.
    ''' </summary>
    Private Sub ToolStripCombo接続先選択_LostFocus(sender As Object, e As System.EventArgs) Handles ToolStripCombo接続先選択.LostFocus
        Dim RtCd As Integer

        If Me.ToolStripCombo接続先選択.SelectedIndex >= 0 Then
            RtCd = DBopen(CnString(Me.ToolStripCombo接続先選択.SelectedIndex), CnStr要素(ToolStripCombo接続先選択.SelectedIndex))
        End If
    End Sub

    ''' <summary>
    ''' DropDownList restricts the combo to the listed entries; each entry is the display form of a
    ''' connection string, in the same order as CnString, so SelectedIndex indexes CnString
    ''' directly.
    ''' </summary>
    Private Sub Me_formLoadADO()
        Me.ToolStripCombo接続先選択.DropDownStyle = ComboBoxStyle.DropDownList

        ' 元の文字列を残さず、すべてクリア
        Me.ToolStripCombo接続先選択.Items.Clear()

        For JJ As Integer = 0 To CnString.Length - 1
            Me.ToolStripCombo接続先選択.Items.Add(_com.AtSQL_接続文字列表示整形(CnString(JJ)))
        Next
        Me.ToolStripCombo接続先選択.Text = Me.ToolStripCombo接続先選択.Items(0).ToString
    End Sub

    Private Sub ToolStripMenu接続文字列設定_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu接続文字列設定.Click

        With New ConnectionSettingsDialog
            Dim RtCd As Integer = 0

            .mFromON = True
            .mSetArry = CnString
            If CnStr要素 IsNot Nothing Then
                .mSetSERV = CnStr要素(0)
                .mSetSERVArry = CnStr要素
            Else
                .mSetSERV = ""
                .mSetSERVArry = New String() {}
            End If
            .msetCnName = openCnString

            .ShowDialog()

            ' DBopen runs before the lists are replaced, so when mRetFG is 98 the dialog's arrays
            ' overwrite the entries DBopen just added.
            If .mRetFG > 0 Then
                If .mOpenCnString.Trim <> "" Then
                    RtCd = DBopen(.mOpenCnString, .mSetSERV)
                End If
                If .mRetFG = 98 Then
                    CnString = .mSetArry
                    CnStr要素 = .mSetSERVArry
                    Me.Me_formLoadADO()
                End If
            End If
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Result 1 builds a SELECT for the chosen table and runs it; result 2 only builds it and
    ''' clears the grid. An "order by" on the primary key is added only when keys were found and
    ''' OrderByPrimaryKey is 1.
    ''' </summary>
    Private Sub ToolStripMenuTableList_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuTableList.Click
        Dim OrderStr As String
        Dim TableDlg As TableSelectDialog
        Dim TableName As String = ""

        OrderStr = ""
        TableDlg = New TableSelectDialog
        TableDlg.ListText = _odbc.JoinTableNames(mFM_MODBC_ArrData, 2, ",", False)
        TableDlg.SelectMode = 1
        TableDlg.DialogWidth = 350
        TableDlg.DialogHeight = 500
        TableDlg.ShowDialog()

        If TableDlg.Result = 1 Then
            Dim PKey As String = ot_2Cobs_PrimaryKeyGet(TableDlg.SelectedValues(0).trim)
            If PKey.Trim <> "" Then
                If AppGlobals.OrderByPrimaryKey = 1 Then
                    OrderStr = " order by " & PKey
                Else
                    OrderStr = ""
                End If
            Else
                OrderStr = ""
            End If

            If mODBC_SQL_SelectFG Then
                ' For this driver kind the name passes through atStrRightIsDell with "$", then "$"
                ' is added inside the brackets, and no order clause is used; otherwise the
                ' bracketed name is followed by the order clause.
                If _odbc.GetDbKind(mOdbcCn) = 8 Then
                    TableName = TableDlg.SelectedValues(0).trim
                    TableName = _com.atStrRightIsDell(TableName, "$")
                    Me.CmbSQL.Text = "select * from [" & TableName & "$]"
                Else
                    Me.CmbSQL.Text = "select * from [" & TableDlg.SelectedValues(0) & "]" & OrderStr
                End If
            Else
                Me.CmbSQL.Text = "select * from " & TableDlg.SelectedValues(0) & " " & OrderStr
            End If

            ' The text is passed through SQLAddPrimaryKeyOrder last, with the AddPKey and AddCRLF
            ' options read at load.
            Me.CmbSQL.Text = _odbc.SQLAddPrimaryKeyOrder(mOdbcCn, Me.CmbSQL.Text, AppGlobals.AddPrimaryKeyOrder, AppGlobals.AddCrLf)
            Dim RtCd As Integer = mODBCget()
            If RtCd < 0 Then
                System.Windows.Forms.MessageBox.Show("データベースの読みに失敗しました。" & vbCrLf & vbCrLf & vbCrLf & "ＳＱＬ=" & Me.CmbSQL.Text, "ＤＢ読込", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End If
        ElseIf TableDlg.Result = 2 Then
            Dim PKey As String = ot_2Cobs_PrimaryKeyGet(TableDlg.SelectedValues(0).trim)
            If PKey.Trim <> "" Then
                If AppGlobals.OrderByPrimaryKey = 1 Then
                    OrderStr = " order by " & PKey
                Else
                    OrderStr = ""
                End If
            Else
                OrderStr = ""
            End If

            If mODBC_SQL_SelectFG Then
                Me.CmbSQL.Text = "select * from [" & TableDlg.SelectedValues(0) & "]" & OrderStr
            Else
                Me.CmbSQL.Text = "select * from " & TableDlg.SelectedValues(0) & " " & OrderStr
            End If
            Me.dgv_main.Columns.Clear()
            Me.CmbSQL.Text = _odbc.SQLAddPrimaryKeyOrder(mOdbcCn, Me.CmbSQL.Text, AppGlobals.AddPrimaryKeyOrder, AppGlobals.AddCrLf)
        End If
        TableDlg.Dispose()
    End Sub

    Private Sub ToolStripMenuフィールド一覧_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuフィールド一覧.Click
        Dim RtCd As Integer
        Dim FM_FldLis As ClsAtODBC.atODBCSchemaColumnType() = New ClsAtODBC.atODBCSchemaColumnType() {}
        ' The table name is taken from the current SQL text, so the combo must hold a statement
        ' naming a table.
        Dim SQL_String As String = _com.AtSQL_テーブル名取出(Me.CmbSQL.Text)
        Dim ListFrm As SqlEditorDialog
        Dim ListText As String

        RtCd = _odbc.GetSchemaColumn(mOdbcCn, SQL_String, FM_FldLis, Nothing, True, False)
        If RtCd > 0 Then
            ' Joins the column names with tabs and shows them only when GetSchemaColumn returned a
            ' positive count.
            ListText = _odbc.JoinColumnNames(FM_FldLis, 1, vbTab, 0, False)
            ListFrm = New SqlEditorDialog
            ListFrm.ShowText(ListText, "", 400, 300)
        End If
    End Sub

    Private Sub ToolStripMenuExport_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuExport.Click
        ' The export dialog gets the live connection, the current SQL, the saved export file name
        ' and the output folder.
        With New ExportForm2
            ._defaultTitle = "エクスポート"
            ._connection = mOdbcCn
            ._sqlText = Me.CmbSQL.Text
            ._outFileName = CsvXlsExpFName
            ._baseDirectory = CsvImportDefFolder

            .ShowDialog()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Each value is stored into the dialog field named on its line, as assigned, and the dialog is
    ''' disposed after it closes.
    ''' </summary>
    Private Sub ToolStripMenuInport_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuInport.Click
        With New OdbcImportForm
            ._lastError = "インスポート"
            ._connection = mOdbcCn
            ._lastDirectory = Me.CmbSQL.Text
            ._selectedPath = CsvImpFileName
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub ToolStripMenu連続Inport_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu連続Inport.Click
        With New ContinuousImportForm
            ._currentFolder = "インスポート"
            ._odbcConnection = mOdbcCn
            ._lastTableName = CsvImpFolder
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub ToolStripMenu連続Export_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu連続Export.Click
        With New ExportForm

            ._formTitle = "連続エクスポート"
            ._odbcConnection = mOdbcCn
            ._outputFolder = CsvXlsExpFolder
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub ToolStripMenuCSV暗号化復号化_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuCSV暗号化復号化.Click
        With New CsvCipherForm
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub ToolStripMenu解除キー登録_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu解除キー登録.Click
        Mod_Releasekey3.Releasekey3_解除キー登録画面表示("解除キーを登録します", "")
    End Sub

    Private Sub ToolStripMenuデータ型判定_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuデータ型判定.Click
        Dim databuff As String = ""
        Dim ItemC As Integer
        Dim kouho As String
        Dim TypeStr As String

        For ItemC = 0 To dgv_main.ColumnCount - 1
            ' The type-estimation helper is called once per column with the whole grid and indexed
            ' by that column; each line reads "n code：name header", with the name padded to 8.
            kouho = _gridHelper.DGCSV_DGV_列データ型推定取得(Me.dgv_main)(ItemC)
            TypeStr = _gridHelper.DGCSV_データ型名称(kouho)
            databuff = databuff & (ItemC + 1) & " " & kouho & "：" & _com.atPadright(TypeStr, 8) & dgv_main.Columns.Item(ItemC).HeaderText & vbCrLf
        Next

        With New SqlEditorDialog
            .rtpx内容 = databuff
            .ApptitleC1 = "_TestDATATypeList"
            ' Shown modeless with Show, so this handler returns while the list stays open.
            .Show()
        End With
    End Sub

    Private Sub ToolStripMenu情報_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu情報.Click

        With New RecordFolderDialog
            .mCnstr = _exportFolderSetting
            .mFolder = CsvImportDefFolder
            .ShowDialog()
            .Dispose()
        End With

    End Sub

    Private Sub ToolStripMenu行コピー_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu行コピー.Click
        If dgv_main.CurrentCell Is Nothing Then Exit Sub
        ' The buffer is sized to the current column count, the length that insert and overwrite
        ' check for.
        ReDim FM_CopyBuff(dgv_main.ColumnCount - 1)

        Dim RowC As Integer = Me.dgv_main.CurrentCell.RowIndex
        For colnum As Integer = 0 To dgv_main.ColumnCount - 1
            FM_CopyBuff(colnum) = dgv_main.Item(colnum, RowC).Value
        Next
    End Sub

    Private Sub ToolStripMenu行挿入_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu行挿入.Click
        If dgv_main.CurrentCell Is Nothing Then Exit Sub
        ' The length check makes a paste a no-op after the column set changes, for example after a
        ' new query.
        If FM_CopyBuff.Length = dgv_main.ColumnCount Then
            Dim RowC As Integer = Me.dgv_main.CurrentCell.RowIndex
            ' Rows.Insert pushes the current row down, so RowC then indexes the new row that
            ' receives the buffer.
            Me.dgv_main.Rows.Insert(RowC)

            For colnum As Integer = 0 To dgv_main.ColumnCount - 1
                dgv_main.Item(colnum, RowC).Value = FM_CopyBuff(colnum)
            Next
        End If
    End Sub

    Private Sub ToolStripMenu行上書_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu行上書.Click
        If dgv_main.CurrentCell Is Nothing Then Exit Sub
        If FM_CopyBuff.Length = dgv_main.ColumnCount Then
            Dim RowC As Integer = Me.dgv_main.CurrentCell.RowIndex
            For colnum As Integer = 0 To dgv_main.ColumnCount - 1
                dgv_main.Item(colnum, RowC).Value = FM_CopyBuff(colnum)
            Next
        End If
    End Sub

    Private Sub ToolStripMenu行削除_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu行削除.Click
        If dgv_main.CurrentCell Is Nothing Then Exit Sub
        Dim RowC As Integer = Me.dgv_main.CurrentCell.RowIndex

        Me.dgv_main.Rows.RemoveAt(RowC)

    End Sub

    ''' <summary>
    ''' With no current cell the NullReferenceException is caught and nothing is inserted.
    ''' </summary>
    Private Sub ToolStripMenu空行挿入_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu空行挿入.Click
        Dim RowC As Integer

        Try
            RowC = Me.dgv_main.CurrentCell.RowIndex
            Me.dgv_main.Rows.Insert(RowC)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ToolStripMenu末尾空行挿入_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu末尾空行挿入.Click
        Me.dgv_main.Rows.Add()
    End Sub

    Private Sub ToolStripMenu読込_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu読込.Click
        Dim RtCd As Integer

        RtCd = mODBCget()

        If RtCd < 0 Then
            System.Windows.Forms.MessageBox.Show("データベースの読みに失敗しました。" & vbCrLf & vbCrLf & vbCrLf & "ＳＱＬ=" & Me.CmbSQL.Text, "ＤＢ読込", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' AtSQL_テーブル名取出 with "ACCESS" gives the name for the Delete statement; without it, the result
    ''' is given to DGVToDB as its source.
    ''' </summary>
    Private Sub ToolStripMenu保存_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu保存.Click
        Dim FM_TableName As String = _com.AtSQL_テーブル名取出(Me.CmbSQL.Text, "ACCESS")
        Dim ret As Integer
        Dim RtCd As Integer
        Dim SqlString As String = _com.AtSQL_テーブル名取出(Me.CmbSQL.Text)

        RtCd = 0
        ' Button2 makes No the default, so pressing Enter does not overwrite the table.
        ret = System.Windows.Forms.MessageBox.Show("実行しますか？", _
             "更新", MessageBoxButtons.YesNo, _
             MessageBoxIcon.Information, _
             MessageBoxDefaultButton.Button2)
        If ret <> vbYes Then
            Exit Sub
        End If
        ' The table is emptied and the grid written into it, in one transaction.
        RtCd = _grid.DGVToDB(mOdbcCn, SqlString, Me.dgv_main, "Delete From " & FM_TableName, _
                                          Me.lblStatusBar)
        If RtCd >= 0 Then
            Me.lblStatusBar.Text = "追加成功"
            ' The grid is cleared after success, so the data must be read again to see it.
            Me.dgv_main.Columns.Clear()
            MsgBox("成功!")
        Else
            Me.lblStatusBar.Text = "追加失敗"
        End If
    End Sub

    Private Sub ToolStripMenu削除_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu削除.Click
        Dim FM_TableName As String = _com.AtSQL_テーブル名取出(Me.CmbSQL.Text, "ACCESS")
        Dim ret As Integer
        ret = System.Windows.Forms.MessageBox.Show("実行しますか？", _
              "更新", MessageBoxButtons.YesNo, _
              MessageBoxIcon.Information, _
              MessageBoxDefaultButton.Button2)
        If ret <> vbYes Then
            Exit Sub
        End If
        Dim RtCd As Integer
        ' Deletes every row of the table named in the current SQL; a negative return counts as
        ' failure.
        RtCd = _odbc.SQLExe(mOdbcCn, "Delete From " & FM_TableName, Nothing)
        If RtCd < 0 Then
            Me.lblStatusBar.Text = "削除失敗"
            MessageBox.Show("削除に失敗しました。", _
                            "削除", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Me.lblStatusBar.Text = "削除成功"
            Me.dgv_main.Columns.Clear()
            MessageBox.Show("削除終了", _
                            "削除", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


    Private Sub ToolStripMenuSQL文実行_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuSQL文実行.Click
        With New SqlMaintenanceForm
            .Connections(0) = mOdbcCn
            ' (SqlMaintenanceForm keeps no ini: .mIniFile = AppGlobals.MainIni)
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub ToolStripMenuフィールド定義_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuフィールド定義.Click
        Dim RtCd As Integer
        Dim RetArr As Object()
        Dim FM_FldLis As ClsAtODBC.atODBCSchemaColumnType() = New ClsAtODBC.atODBCSchemaColumnType() {}
        Dim ListText As String
        Dim PKeyMark As String
        ' The output lists a header line, then one line per column with name, type code, type
        ' name, type judgment, "○" for primary-key columns, and size.
        Dim SQL_String As String = _com.AtSQL_テーブル名取出(Me.CmbSQL.Text)
        Dim ColIdx As Integer

        ListText = ""
        RetArr = New Object() {}
        PKeyMark = ""
        RtCd = _odbc.GetSchemaColumn(mOdbcCn, SQL_String, FM_FldLis, Nothing, True, False)
        ListText = "列名,DATA_TYPE,TYPE_NAME,型判定,Pkey,サイズ" & vbCrLf
        For ColIdx = 0 To FM_FldLis.Length - 1
            If FM_FldLis(ColIdx).Pkey = 1 Then
                PKeyMark = "○"
            Else
                PKeyMark = ""
            End If
            ListText = ListText & FM_FldLis(ColIdx).COLUMN_NAME & "," & FM_FldLis(ColIdx).DATA_TYPE & "," & FM_FldLis(ColIdx).TYPE_NAME & "," & _
                _odbc.DatatypeName(FM_FldLis(ColIdx).DATA_TYPE) & "," & PKeyMark & "," & FM_FldLis(ColIdx).COLUMN_SIZE & vbCrLf
        Next
        ' The selection result is not used here; the list only displays the definition.
        RtCd = New Frm一覧選択CSVODBC().表示選択(ListText, RetArr, "", 0, 600, 500)
    End Sub

    Private Sub ToolStripMenuCSV比較_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuCSV比較.Click
        With New CompareForm
            .mSheetKey = False
            .mFM_Folder = ""
            .mFM_TableName = ""
            .mFM_KeyWord = ""
            .mFM_DefTable = ""
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub ToolStripMenuAccess関連_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuAccess関連.Click
        With New AccessDialog

            .ShowDialog()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Builds the same listing as the field-definition menu and writes it to
    ''' "DB定義_&lt;table&gt;.csv" in the output folder, so "customers" gives
    ''' "...\DB定義_customers.csv".
    ''' </summary>
    Private Sub ToolStripMenu定義ファイル出力_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu定義ファイル出力.Click
        Dim RtCd As Integer
        Dim RetArr As Object()
        Dim FM_FldLis As ClsAtODBC.atODBCSchemaColumnType() = New ClsAtODBC.atODBCSchemaColumnType() {}
        Dim ListText As String
        Dim PKeyMark As String
        Dim FM_Dic As String
        Dim SQL_String As String = _com.AtSQL_テーブル名取出(Me.CmbSQL.Text)
        Dim ColIdx As Integer

        ListText = ""
        RetArr = New Object() {}
        PKeyMark = ""
        FM_Dic = CsvImportDefFolder & "\DB定義_" & SQL_String & ".csv"
        RtCd = _odbc.GetSchemaColumn(mOdbcCn, SQL_String, FM_FldLis, Nothing, True, False)
        ListText = "列名,DATA_TYPE,TYPE_NAME,型判定,Pkey,サイズ" & vbCrLf
        For ColIdx = 0 To FM_FldLis.Length - 1
            If FM_FldLis(ColIdx).Pkey = 1 Then
                PKeyMark = "○"
            Else
                PKeyMark = ""
            End If
            ListText = ListText & FM_FldLis(ColIdx).COLUMN_NAME & "," & FM_FldLis(ColIdx).DATA_TYPE & "," & FM_FldLis(ColIdx).TYPE_NAME & "," & _
                _odbc.DatatypeName(FM_FldLis(ColIdx).DATA_TYPE) & "," & PKeyMark & "," & FM_FldLis(ColIdx).COLUMN_SIZE & vbCrLf
        Next
        ' Calls ArchiveFile with 3 before writing the new file, then opens the written file with
        ' the application associated with its extension.
        _files.ArchiveFile(FM_Dic, 3)
        _files.WriteLog(FM_Dic, ListText, True, False, "shift_jis")
        ClsAtFileIO.at関連付け起動(FM_Dic)
    End Sub

    Private Sub ToolStripMenu予約語調査_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu予約語調査.Click
        Dim Pos1 As Point = System.Windows.Forms.Cursor.Position
        ' Cancelling the input box returns an empty string, which the next test treats as nothing
        ' to check.
        Dim Ret As String = InputBox("調査したい単語を入力して下さい", "各DBの予約語の調査", "", Pos1.X, Pos1.Y)
        Dim Ret2 As Boolean

        If Ret.Trim <> "" Then
            Ret2 = _odbc.ReservedWordCheck(Ret)
            ' A message is shown only when the word is not reserved; a True result produces no
            ' message here.
            If Ret2 = False Then
                MessageBox.Show("予約語ではありません。" & vbCrLf & vbCrLf & "調査単語=" & Ret, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub ToolStripMenuフィールド予約語調査_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuフィールド予約語調査.Click
        Dim Find_RetCod As Boolean
        Dim CmpFGerr As Boolean
        Dim RetCod As Integer
        Dim aFM_FldLis As ClsAtODBC.atODBCSchemaColumnType() = New ClsAtODBC.atODBCSchemaColumnType() {}
        Dim SQL_String As String = _com.AtSQL_テーブル名取出(Me.CmbSQL.Text)
        Dim IdxC As Integer

        Find_RetCod = False
        CmpFGerr = False
        ' If the column schema cannot be read, nothing is checked and the "no reserved word"
        ' message is still shown.
        RetCod = _odbc.GetSchemaColumn(mOdbcCn, SQL_String, aFM_FldLis, Nothing, True, False)

        If RetCod > 0 Then
            For IdxC = 0 To aFM_FldLis.Length - 1

                Find_RetCod = _odbc.ReservedWordCheck(aFM_FldLis(IdxC).COLUMN_NAME)
                ' The flag is never reset inside the loop, so one reserved column name among many
                ' is enough for the error message.
                If Find_RetCod = True Then
                    CmpFGerr = True
                End If
            Next
        End If

        If CmpFGerr = False Then
            MessageBox.Show("予約語に該当する単語はありませんでした。" & vbCrLf & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("予約語がありました。" & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub ToolStripMenu列幅調整_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu列幅調整.Click
        dgv_main.SuspendLayout()
        dgv_main.AutoResizeColumns()
        dgv_main.ResumeLayout()
        dgv_main.Refresh()
    End Sub

    Private Sub ToolStripMenu画面印刷_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu画面印刷.Click
        _com.AtFormHardCopy(Me)
        lblStatusBar.Text = "画面印刷が終了しました。"
    End Sub

    Private Sub ToolStripMenu終了_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu終了.Click
        Me.Close()
    End Sub

    Private Sub ToolStripMenuデータ件数調査_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuデータ件数調査.Click
        Dim Cntx As String
        ' The returned text is not used here; General_RowCount_Get writes and opens the file
        ' itself.
        Cntx = General_RowCount_Get(mFM_MODBC_ArrData, Me.lblStatusBar)
    End Sub


    ''' <summary>
    ''' Counts rows with count(*) for each entry whose TableType is "TABLE" in any letter case,
    ''' skipping views and other types, and collects lines such as "orders,120".
    ''' </summary>
    Private Function General_RowCount_Get(ByRef aFM_ARRY_TablesDef() As ClsAtODBC.atODBCSchemaTableType, _
                                 Optional ByRef CMD_PrgBar_Label As System.Windows.Forms.Label = Nothing) As String
        Dim RtCnt As Object
        Dim LInCntF As String
        Dim FM_Dic As String = CsvImportDefFolder & "\DBデータ件数.txt"
        Dim FM_SqlString As String
        Dim rIdx As Integer

        LInCntF = ""
        FM_SqlString = ""
        RtCnt = 0

        For rIdx = 0 To aFM_ARRY_TablesDef.Length - 1
            If aFM_ARRY_TablesDef(rIdx).TableType.ToUpper = "TABLE" Then

                ' The table name is put into the SQL without brackets or quoting.
                FM_SqlString = "select count(*) as rCnt from " & aFM_ARRY_TablesDef(rIdx).TableName

                '''' --------------------------------------------
                If CMD_PrgBar_Label IsNot Nothing Then
                    CMD_PrgBar_Label.Text = "件数調査中。。" & aFM_ARRY_TablesDef(rIdx).TableName
                    CMD_PrgBar_Label.Refresh()
                End If
                '-----------------------------------------------------------------------------------
                RtCnt = _odbc.GetValue(mOdbcCn, FM_SqlString, Nothing)
                LInCntF &= aFM_ARRY_TablesDef(rIdx).TableName & "," & RtCnt & vbCrLf

            End If
        Next

        If CMD_PrgBar_Label IsNot Nothing Then
            CMD_PrgBar_Label.Text = "件数調査  終了"
            CMD_PrgBar_Label.Refresh()
        End If

        ' Calls ArchiveFile with 20 before writing, then opens the file with its associated
        ' application.
        _files.ArchiveFile(FM_Dic, 20)
        _files.WriteLog(FM_Dic, LInCntF, True, False, "shift_jis")
        ClsAtFileIO.at関連付け起動(FM_Dic)
        Return LInCntF
    End Function

    Private Sub ToolStripMenu出力先フォルダ開く_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenu出力先フォルダ開く.Click
        Dim FM_Folder As String = CsvImportDefFolder
        Dim ret As DialogResult
        Dim dir As String
        dir = FM_Folder

        Dim FM_FileName As String = ""

        Dim Dlg2 As New OpenFileDialog()

        Dlg2.FileName = FM_FileName
        Dlg2.InitialDirectory = dir
        Dlg2.Filter = "ファイル(*.csv;*.txt)|*.csv;*.txt|すべてのファイル(*.*)|*.*"
        Dlg2.FilterIndex = 0
        Dlg2.Title = " "

        Dim dlg As New System.Windows.Forms.OpenFileDialog()

        dlg.Title = "XLS,CSV 出力フォルダ参照"
        dlg.InitialDirectory = dir
        dlg.FileName = ""
        dlg.Filter = "ファイル(*.csv;*.txt)|*.csv;*.txt|すべてのファイル(*.*)|*.*"
        ' FilterIndex is 1-based, so 2 selects the "すべてのファイル(*.*)" entry.
        dlg.FilterIndex = 2
        dlg.RestoreDirectory = True
        dlg.Multiselect = True
        dlg.ShowHelp = True
        dlg.ShowReadOnly = True
        dlg.ReadOnlyChecked = True

        ret = dlg.ShowDialog()

        If ret = System.Windows.Forms.DialogResult.OK Then
            ' Multiselect is on, but only FileName, the first selected file, is opened.
            ClsAtFileIO.at関連付け起動(dlg.FileName)
        End If

        dlg.Dispose()

    End Sub

    Private Sub ToolStripMenuDB定義一覧出力_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuDB定義一覧出力.Click
        Dim RtCd As Integer
        RtCd = General_TableViewDef_Disp(mOdbcCn, mFM_MODBC_ArrData, Me.lblStatusBar)

    End Sub

    ''' <summary>
    ''' For each "TABLE" entry, one line per column: the table name four times, then column name,
    ''' type code, type name, type judgment, "pKey" for key columns, and size.
    ''' </summary>
    Private Function General_TableViewDef_Disp(ByRef ODBCcn As System.Data.Odbc.OdbcConnection, _
                         ByRef aFM_ARRY_TablesDef() As ClsAtODBC.atODBCSchemaTableType, _
                         Optional ByRef CMD_PrgBar_Label As System.Windows.Forms.Label = Nothing) As Integer
        Dim LInCntF As String
        Dim aFM_序数型 As ClsAtODBC.atODBCSchemaColumnType()
        Dim FM_PKey As String
        Dim FM_Dic As String = CsvImportDefFolder & "\DB定義一覧.txt"
        Dim rIdx As Integer
        Dim FMcnt2 As Integer
        Dim RimIdx As Integer

        aFM_序数型 = New ClsAtODBC.atODBCSchemaColumnType() {}
        LInCntF = ""
        FM_PKey = ""

        For rIdx = 0 To aFM_ARRY_TablesDef.Length - 1
            If aFM_ARRY_TablesDef(rIdx).TableType.ToUpper = "TABLE" Then

                '''' --------------------------------------------
                If CMD_PrgBar_Label IsNot Nothing Then
                    CMD_PrgBar_Label.Text = "DB定義調査中。。" & aFM_ARRY_TablesDef(rIdx).TableName
                    CMD_PrgBar_Label.Refresh()
                End If
                '-----------------------------------------------------------------------------------
                FMcnt2 = _odbc.GetSchemaColumn(mOdbcCn, aFM_ARRY_TablesDef(rIdx).TableName, aFM_序数型, Nothing, True, False)

                ' FM_PKey is set for every column, so a key mark never carries over to the next
                ' line.
                For RimIdx = 0 To aFM_序数型.Length - 1
                    If aFM_序数型(RimIdx).Pkey = 1 Then
                        FM_PKey = "pKey"
                    Else
                        FM_PKey = ""
                    End If
                    LInCntF = LInCntF & aFM_ARRY_TablesDef(rIdx).TableName & "," & aFM_ARRY_TablesDef(rIdx).TableName & "," & _
                        aFM_ARRY_TablesDef(rIdx).TableName & "," & aFM_ARRY_TablesDef(rIdx).TableName & ","
                    LInCntF = LInCntF & aFM_序数型(RimIdx).COLUMN_NAME & "," & aFM_序数型(RimIdx).DATA_TYPE & "," & aFM_序数型(RimIdx).TYPE_NAME & ","
                    LInCntF = LInCntF & _odbc.DatatypeName(aFM_序数型(RimIdx).DATA_TYPE) & "," & FM_PKey & "," & aFM_序数型(RimIdx).COLUMN_SIZE & vbCrLf
                Next
            End If
        Next

        '''' --------------------------------------------
        If CMD_PrgBar_Label IsNot Nothing Then
            CMD_PrgBar_Label.Text = "DB定義調査  終了"
            CMD_PrgBar_Label.Refresh()
        End If

        ' Calls ArchiveFile with 20 before writing, then opens the written file.
        _files.ArchiveFile(FM_Dic, 20)
        _files.WriteLog(FM_Dic, LInCntF, True, False, "shift_jis")
        ClsAtFileIO.at関連付け起動(FM_Dic)

        ' Returns the length of the whole table list, counting entries of every type, not only the
        ' tables written.
        Return aFM_ARRY_TablesDef.Length
    End Function


    ''' <summary>
    ''' Joins the primary-key columns with commas, so keys {"id","seq"} give "id,seq"; an empty key
    ''' array gives "", and a Nothing result shows an error box with the detail text and also
    ''' returns "".
    ''' </summary>
    Private Function ot_2Cobs_PrimaryKeyGet(ByVal Kyaku_Sql As String) As String

        Dim Hd_Cntx As String = ""
        Dim Cntx As Object = ""
        Dim Kyaku_Primary_Key() As String = Nothing
        Dim ItemC As Integer

        Kyaku_Primary_Key = _odbc.GetPrimaryKey(mOdbcCn, Kyaku_Sql, Cntx)

        If Kyaku_Primary_Key Is Nothing Then
            MessageBox.Show("Error on  _GetPrimaryKey" & vbCrLf & vbCrLf & Cntx, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        Else
            For ItemC = 0 To Kyaku_Primary_Key.Length - 1
                If ItemC > 0 Then
                    Hd_Cntx &= ","
                End If
                Hd_Cntx &= Kyaku_Primary_Key(ItemC)
            Next
        End If
        Return Hd_Cntx
    End Function
End Class
