' Imports a CSV or Excel file into an ODBC table chosen by name. On load, the form restores its
' saved window position, fills the option combos, and derives a default table name from
' _lastDirectory through AtSQL_テーブル名取出. It then lists that table's columns in the grid through
' Set_Conn. The Load button confirms and dispatches to ExecCSVLoad or ExecXLSLoad; the CSV path
' turns each grid row into one column rule for the import service. The query combo offers delete
' and truncate statements for the same table, run through SQLExe. Every database call uses the
' shared _connection, and closing saves the TableNameMatch setting and the window position.
Option Explicit On

Imports System.Data.Odbc
Public Class OdbcImportForm
    ''' <summary>
    ''' Column rule consumed by NewColms: a column with IsSpaceCol set takes the trimmed Value
    ''' instead of a source field, while any other column consumes the next source field,
    ''' left-padded with zeros when PadLen is above zero.
    ''' </summary>
    Private Structure ColumnSpec
        Dim IsSpaceCol As Boolean
        Dim Value As String
        Dim PadLen As Integer
    End Structure
    Public _lastError As String = ""
    ''' <summary>
    ''' Passed to every database call here (GetSchemaColumn, SQLExe, XlsToDB and both CSV imports);
    ''' the form never opens or closes it.
    ''' </summary>
    Public _connection As OdbcConnection = Nothing
    ''' <summary>
    ''' Load passes this to AtSQL_テーブル名取出 to get the default table name; a blank result falls back
    ''' to the "tmp" placeholder.
    ''' </summary>
    Public _lastDirectory As String = ""
    Public _selectedPath As String = ""
    ''' <summary>
    ''' Templates only: Load replaces the "tmp" table name with the real table name before adding
    ''' them to the query combo.
    ''' </summary>
    Const Sql_delete As String = "delete  from tmp"
    Const Sql_truncate As String = "TRUNCATE TABLE tmp"
    ''' <summary>
    ''' Combo item texts; ExecCSVLoad and ExecXLSLoad compare the selected text against these same
    ''' constants, so renaming one changes both the display and the mapping.
    ''' </summary>
    Const strComma As String = "カンマ"
    Const strTab As String = "タブ"
    Const Nothing0 As String = "なし"
    Const Standard As String = "標準"
    Const StandardOld As String = "旧VB6"
    Const Excel5 As String = "Excel 5.0"
    Const Excel8 As String = "Excel 8.0"
    ''' <summary>
    ''' Placeholder table name; Set_Conn refuses it, so the grid stays empty while it is shown.
    ''' </summary>
    Const tmp As String = "tmp"

    Public _assemblyName As String = My.Application.Info.AssemblyName
    ''' <summary>
    ''' Load appends this to ControlName, so each suffix gets its own saved window position; it must
    ''' be set before the form loads.
    ''' </summary>
    Public _suffix As String = ""

    Dim ControlName As String = "InPort"
    ''' <summary>
    ''' Filled by GetSchemaColumn in Set_Conn, one entry per table column; each entry becomes one
    ''' grid row and later one import column rule.
    ''' </summary>
    Dim cmdBinds() As ClsAtODBC.atODBCSchemaColumnType = {}
    Dim [cStr] As ClsAtCom = New ClsAtCom
    Dim cDb As ClsAtODBC = New ClsAtODBC
    Protected _gridHelper As ClsAtDGVCSVCom = New ClsAtDGVCSVCom

    Private cData As TextCipher = New TextCipher
    Private cCsv As OdbcCsvService = New OdbcCsvService

    Public Sub New()
        InitializeComponent()
        ' Cancel is wired here rather than with Handles; it only calls Close, so the confirmation
        ' and setting saves all happen in FormClosing.
        AddHandler btnキャンセル.Click, AddressOf CancelButton_Click
    End Sub

    '============================================================================================================
    '処理名 Form_Load
    '機能   初期処理
    '============================================================================================================
    Private Sub FrmInportODBC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rc As Integer = 0
        Dim strWork As String
        ' Appended once per Load, before the registry lookup below uses the name as its key.
        ControlName &= _suffix                         'コントロール名に付ける Suffix

        'ウインドウサイズ再現
        Call AppGlobals.Registry.AtRegistry画面表示位置読込_表示(Me, _assemblyName, ControlName, Me.Width, Me.Height)

        CmbDelimiter.Items.Clear()
        CmbDelimiter.Items.Add(strComma)
        CmbDelimiter.Items.Add(strTab)
        CmbDelimiter.Text = CmbDelimiter.Items(0).ToString

        CmbEscapeType.DropDownStyle = ComboBoxStyle.DropDownList
        CmbEscapeType.Items.Clear()
        CmbEscapeType.Items.Add(Nothing0)
        CmbEscapeType.Items.Add(Standard)
        CmbEscapeType.Items.Add(StandardOld)
        ' Default escape mode is index 2, the 旧VB6 entry.
        CmbEscapeType.Text = CmbEscapeType.Items(2).ToString

        CsvRadio.Checked = True
        ' With an empty file name box, this only switches the CSV or Excel panels to match the CSV
        ' radio.
        Call Txt_FileName()
        CmbEncrypt.SelectedIndex = 0
        CmbEncrypt.Text = CmbEncrypt.Items(0).ToString
        Call SetPwInfo()

        NoQuoteRadio.Checked = True

        TitleRowCheck.Checked = True        'タイトル行あり

        strWork = [cStr].AtSQL_テーブル名取出(_lastDirectory)
        If (strWork.Trim() = "") Then
            strWork = tmp
        End If
        TxtTableName.Text = strWork
        ' Return code is not checked; for the "tmp" fallback, Set_Conn returns -1 and the grid is
        ' simply left empty.
        rc = Set_Conn(TxtTableName.Text.Trim())
        CmbQuery.Items.Clear()
        ' Example: with table name "orders", the combo gets "delete  from orders" and "TRUNCATE
        ' TABLE orders".
        CmbQuery.Items.Add([cStr].atReplaceLS(Sql_delete, tmp, strWork))
        CmbQuery.Items.Add([cStr].atReplaceLS(Sql_truncate, tmp, strWork))
        CmbQuery.Text = CmbQuery.Items(0).ToString

        ' Restores the keep-dropped-file-name option; FormClosing writes it back.
        KeepFileNameCheck.Checked = AppGlobals.MainIni.StrToBoolean(AppGlobals.MainIni.Read("Inport", "TableNameMatch", "False"))
    End Sub

    '============================================================================================================
    '処理名 Form_FormClosing
    '機能   終了処理
    '============================================================================================================
    Private Sub FrmInportODBC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim rc As Integer = 0

        ' Answering No cancels the close before anything is saved, so the setting and window
        ' position are written only on a confirmed close.
        If MessageBox.Show("閉じますか?", "確認", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            e.Cancel = True
            Exit Sub
        End If

        rc = AppGlobals.MainIni.Write("Inport", "TableNameMatch", KeepFileNameCheck.Checked.ToString, "")

        'ウインドウサイズ記憶
        Call AppGlobals.Registry.AtRegistry画面表示位置保存(Me, _assemblyName, ControlName)

        Me.Dispose()
    End Sub

    '============================================================================================================
    '処理名 キャンセル
    '機能   画面を閉じる (確認と設定の保存は FormClosing)
    '============================================================================================================
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub


    '=============================================================================
    '機能：テーブル構成を取得しdgvに表示する
    '
    '  dgv表示列
    '      ﾃﾞﾌｫﾙﾄ値  前ゼロ  フィールド名  サイズ  データ型
    '=============================================================================
    Private Function Set_Conn(ByVal strTableName As String) As Integer
        Dim cn As DataGridViewCheckBoxColumn
        Dim strFldInfo As String = ""
        Dim i As Integer = 0

        Set_Conn = 0
        ' A blank name or the placeholder returns -1 without querying the schema or touching the
        ' grid.
        If strTableName.Trim = "" Or strTableName = tmp Then
            Return -1
        End If

        Set_Conn = cDb.GetSchemaColumn(_connection, strTableName, cmdBinds, Nothing, True, False)
        ' A negative result from the schema lookup stops here, before the grid is rebuilt.
        If Set_Conn < 0 Then Return -1

        ' Builds a CSV text with a header line and one line per column. The first two fields of
        ' each line stay empty for the user to enter a default value and a zero-pad width; e.g.
        ' column CODE of size 5 and type 12 gives ",,CODE,5,12".
        strFldInfo = "ﾃﾞﾌｫﾙﾄ値,前ゼロ,フィールド名,サイズ,データ型" & vbCrLf

        For i = 0 To cmdBinds.Length - 1
            strFldInfo &= ",," & cmdBinds(i).COLUMN_NAME & "," & cmdBinds(i).COLUMN_SIZE & "," & cmdBinds(i).DATA_TYPE & vbCrLf
        Next

        ' The grid is rebuilt from the CSV text, so its columns follow the header order above.
        Set_Conn = _gridHelper.DGCSV_ToDGV_FmCSVString(Dgv, Nothing, Nothing, Nothing, strFldInfo, 0, 1, 0, Nothing, 9)

        cn = New DataGridViewCheckBoxColumn
        cn.HeaderText = "空列"
        ' Inserted after the grid is built, this shifts every CSV column right by one; ExecCSVLoad
        ' reads cells 0, 1 and 2 by these positions.
        Dgv.Columns.Insert(0, cn)

        Return Set_Conn
    End Function

    ''' <summary>
    ''' Runs when the encryption combo changes, so the password field tracks the current encryption
    ''' choice.
    ''' </summary>
    Private Sub cmbEscapeType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbEncrypt.SelectedIndexChanged
        Call SetPwInfo()
    End Sub

    Private Sub SetPwInfo()
        ' Index 0 means no encryption; any higher index shows the password box and its label.
        If CmbEncrypt.SelectedIndex > 0 Then
            TxtPassword.Visible = True
            PasswordLabel.Visible = True
        Else
            TxtPassword.Visible = False
            PasswordLabel.Visible = False
        End If
    End Sub

    'デフォルトのファイル名加工
    Private Sub RdB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CsvRadio.CheckedChanged, XlsRadio.CheckedChanged
        Call Txt_FileName()
    End Sub

    ''' <summary>
    ''' Rewrites the extension of the current file name to match the chosen format and toggles the
    ''' format panels and grid. Example: "C:\d\a.txt" with Excel chosen becomes "C:\d\a.XLS".
    ''' </summary>
    Private Sub Txt_FileName()
        Dim strExt As String        '拡張子
        Dim strPath As String
        Dim strFn As String
        strPath = ""
        strFn = ""
        strExt = ""
        If TxtInFileName.Text.Trim() <> "" Then
            strPath = System.IO.Path.GetDirectoryName(TxtInFileName.Text)
            strFn = System.IO.Path.GetFileNameWithoutExtension(TxtInFileName.Text)
            strExt = System.IO.Path.GetExtension(TxtInFileName.Text)
        End If
        If CsvRadio.Checked Then
            Me.CsvGroupBox.Visible = True
            Me.Dgv.Visible = True
            Me.XlsGroupBox.Visible = False
            ' A name without a directory part, such as "a.csv", gives an empty path, so the text
            ' is left as typed.
            If strPath.Trim <> "" Then
                TxtInFileName.Text = strPath & "\" & strFn & ".csv"
            End If
        Else
            Me.CsvGroupBox.Visible = False
            Me.Dgv.Visible = False
            Me.XlsGroupBox.Visible = True
            If strPath.Trim <> "" Then
                TxtInFileName.Text = strPath & "\" & strFn & ".XLS"
            End If
        End If
    End Sub

    Private Sub txtInFileName_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TxtInFileName.DragDrop
        Dim strTarget As String = ""    '対象名
        Dim strOkFileName As String = ""
        Dim txtBox As TextBox
        txtBox = DirectCast(sender, TextBox)
        Dim strDrop As Object = e.Data.GetData(DataFormats.FileDrop)

        Dim strFileName As String               '純ファイル名
        Dim strExt As String
        Dim strDirctry As String
        ' Only the first dropped file is used; the array is read through late binding on the
        ' Object.
        strTarget = strDrop(0)
        strDirctry = System.IO.Path.GetDirectoryName(strTarget)
        strFileName = System.IO.Path.GetFileNameWithoutExtension(strTarget)
        strExt = System.IO.Path.GetExtension(strTarget)
        ' When the dropped path has no base name, the table name is used instead.
        If strFileName.Trim = "" Then                        '純ファイル名が無い
            strOkFileName = strDirctry & "\" & txtTableName_Text()
        Else
            ' Otherwise the dropped base name is kept only when the check box is on. The extension
            ' is always replaced by the format's, e.g. dropping "C:\d\x.txt" with table "orders",
            ' the box off and CSV chosen gives "C:\d\orders.csv".
            If KeepFileNameCheck.Checked Then        'ドラッグしたファイル名のままにするか
                strOkFileName = strDirctry & "\" & strFileName.Trim
            Else
                strOkFileName = strDirctry & "\" & txtTableName_Text()
            End If
        End If
        If CsvRadio.Checked Then
            strOkFileName += ".csv"
        Else
            strOkFileName += ".XLS"
        End If
        txtBox.Text = strOkFileName
    End Sub

    Private Function txtTableName_Text() As String
        Return TxtTableName.Text.Trim
    End Function

    Private Sub txtInFileName_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TxtInFileName.DragEnter
        ' Only file drops get the Copy effect; other data keeps the default effect, so no drop
        ' event follows.
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub btn参照_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Dim Ofd As New OpenFileDialog()
        Dim strBasePath As String = ""
        If TxtInFileName.Text.Trim() <> "" Then
            strBasePath = System.IO.Path.GetDirectoryName(TxtInFileName.Text)
        Else
            strBasePath = ""
        End If

        Ofd.Title = "読み込むファイル指定"
        ' Starts in the folder of the current file name, or at the dialog's default when the box
        ' is blank.
        Ofd.InitialDirectory = strBasePath
        Ofd.Filter = "ファイル|*.txt;*.XLS;*.csv|*.*|*.*"
        If Ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            TxtInFileName.Text = Ofd.FileName
        End If
        Ofd.Dispose()
    End Sub

    Private Sub btnクエリ実行_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecuteQueryButton.Click
        Dim rc As DialogResult
        Dim i As Integer
        Dim strSql As String = CmbQuery.Text
        i = 0
        Dim strErrMsg As String = ""

        rc = MessageBox.Show("実行しますか ？", "クエリー", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If rc <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        ' Success is judged by strErrMsg being blank, not by the returned code.
        i = cDb.SQLExe(_connection, strSql, strErrMsg)           ' 戻り　０＝正常終了　−１＝エラー
        If strErrMsg.Trim() = "" Then
            MsgBox("成功 ! ")
        Else
            MsgBox(strErrMsg)
        End If
    End Sub

    Private Sub btn読込_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadButton.Click
        Dim rc As DialogResult
        Dim rcs As Integer = 0
        rc = MessageBox.Show("実行しますか ？", "クエリー", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If rc <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        ' The CSV radio decides the loader; both loaders show their own messages, so the return
        ' code is not used here.
        If CsvRadio.Checked Then
            rcs = ExecCSVLoad()
        Else
            rcs = ExecXLSLoad()
        End If
    End Sub

    '============================================================================================================================
    '機能　エクセルファイルを読込み、データベースに書き込む
    '============================================================================================================================
    Private Function ExecXLSLoad() As Integer
        Dim ErrMsg As String
        Dim rc As Integer                                                   '応答
        Dim strExt As String                                                '拡張子
        Dim isTitle As Boolean                                              'タイトル行あり
        Dim xlsType As Integer
        Dim sheetName As String                                             'シート名
        Dim sheetNames(-1) As String                                        'シート名一覧
        sheetName = ""
        Dim xlsVer As Integer = 8
        isTitle = False
        rc = 0
        ErrMsg = ""
        If System.IO.File.Exists(TxtInFileName.Text) = False Then
            MessageBox.Show("読込対象のエクセルファイルが存在しません。" & vbCrLf & vbCrLf & "ファイル名=" & TxtInFileName.Text, "読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Dim colTypes() As String
        Dim colTitles() As String
        Dim colWidths() As Integer
        Dim picker As Frm一覧選択CSVODBC
        Dim strSheets As String
        Dim i As Integer
        ' Excel 5.0 maps to version 7; Excel 8.0 and any other text map to 8.
        Select Case CmbXlsVersion.Text.Trim()
            Case Excel5
                xlsVer = 7
            Case Excel8
                xlsVer = 8
            Case Else
                xlsVer = 8
        End Select

        If TitleRowCheck.Checked Then
            isTitle = True
        Else
            isTitle = False
        End If

        ' Upper-casing makes the check case-insensitive: ".xlsx" and ".XLSX" both use type 12, and
        ' every other extension uses type 4.
        strExt = UCase(System.IO.Path.GetExtension(TxtInFileName.Text))
        If strExt = ".XLSX" Then
            xlsType = 12
            rc = cDb.GetXlsSheetNames(TxtInFileName.Text, xlsVer, 12, sheetNames)
        Else
            xlsType = 4
            rc = cDb.GetXlsSheetNames(TxtInFileName.Text, xlsVer, 4, sheetNames)
        End If
        ' rc is the number of sheets found; fewer than one ends the load with an error message
        ' chosen by extension.
        If rc < 1 Then
            If strExt = ".XLSX" Then
                MessageBox.Show("＜エクセルファイル読み込みエラー＞" & vbCrLf & vbCrLf & "拡張子が、XLSX の新しい形式のエクセルを読み込む場合、" & vbCrLf & "Microsoft Office 14.0 Access database  engine Object Library を、インストールして下さい。" & vbCrLf & vbCrLf & vbCrLf & "FileName=" & TxtInFileName.Text, "CSV比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("＜エクセルファイル読み込みエラー＞" & vbCrLf & vbCrLf & "エクセルファイル異常" & vbCrLf & "シートが一枚もありません。" & vbCrLf & vbCrLf & "FileName=" & TxtInFileName.Text, "CSV比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return -1
        End If

        ' A single sheet is used directly; with several, their names are joined by line breaks and
        ' shown in a one-column picker.
        If rc = 1 Then
            sheetName = sheetNames(0).Trim()
        Else
            strSheets = ""
            For i = 0 To sheetNames.Length - 1
                If i > 0 Then
                    strSheets &= vbCrLf
                End If
                strSheets &= sheetNames(i).Trim()
            Next
            picker = New Frm一覧選択CSVODBC
            colWidths = New Integer() {0}
            colTypes = New String() {"S"}
            colTitles = New String() {"シート名"}
            picker.CSVdata = strSheets
            picker.CSV表示順番 = colWidths
            picker.CSVDataTypeList = colTypes
            picker.CSVHeaderList = colTitles
            picker.pCSVHeader = 0
            picker.pEscapeType = 0
            picker.pRt = 0
            picker.me_caption = "エクセルシート一覧"
            picker.Me_Width = 100
            picker.Me_Height = 300
            picker.ShowDialog()
            ' A positive pRt means a sheet was picked, and AnsArr(0) holds it; closing the picker
            ' without a choice returns -1 and nothing is imported.
            If picker.pRt > 0 Then
                sheetName = CStr(picker.AnsArr(0))
                picker.Dispose()
            Else
                picker.Dispose()
                Return -1
            End If
        End If

        ' The sheet name goes through atStrRightIsAdd with "$" before being handed to XlsToDB.
        sheetName = [cStr].atStrRightIsAdd(sheetName, "$")
        rc = cDb.XlsToDB(_connection, TxtTableName.Text.Trim(), TxtInFileName.Text, sheetName, xlsVer, isTitle, xlsType, False, ErrMsg, LblStatusBar)
        ' A negative result shows the error text from XlsToDB; any other result counts as success.
        If rc < 0 Then
            MsgBox(ErrMsg)
        Else
            MessageBox.Show("成功！", "削除", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return rc
    End Function

    '============================================================================================================================
    '機能　実行　ＣＳＶソースを読込み、データベースに履く
    '機能　ＣＳＶファイルを読込み、ＣＳＶソースにする
    '============================================================================================================================
    Private Function ExecCSVLoad() As Integer
        Dim quoteType As Integer                                                            '文字項目の囲み
        Dim ErrMsg As String
        Dim rc As Integer                                                                   '応答
        Dim strPswds As String
        Dim uEscapeType As Integer
        Dim HDR As Integer = 1                                                              'HDRあり＝1
        ErrMsg = ""
        rc = 0

        If System.IO.File.Exists(TxtInFileName.Text) = False Then
            MessageBox.Show("読込対象のＣＳＶファイルが存在しません。" & vbCrLf & vbCrLf & "ファイル名=" & TxtInFileName.Text, "読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        If TitleRowCheck.Checked Then
            ' HDR 1 tells the import that the first line holds titles; 0 treats every line as
            ' data.
            HDR = 1
        Else
            HDR = 0
        End If

        ' Any encrypted mode needs a password; without one, the method returns 0 without
        ' importing.
        If CmbEncrypt.SelectedIndex > 0 Then
            If TxtPassword.Text.Trim() = "" Then
                MessageBox.Show("パスワードを指定して下さい。", "出力", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return 0
            Else
                strPswds = TxtPassword.Text.Trim
            End If
        Else
            strPswds = ""
        End If

        Dim aubExist As Boolean                                                 '後ろ空白削除
        Dim isDateToInt As Boolean                                              '日付文字整数化
        ' Escape codes: なし 0, 標準 1, 旧VB6 2; unrecognised text falls back to 2.
        Select Case CmbEscapeType.Text
            Case Nothing0
                uEscapeType = 0
            Case Standard
                uEscapeType = 1
            Case StandardOld
                uEscapeType = 2
            Case Else
                uEscapeType = 2
        End Select

        ' Quote codes: none 0, double 1, single 2; with no radio checked, 0 is used.
        If NoQuoteRadio.Checked Then
            quoteType = 0
        ElseIf DoubleQuoteRadio.Checked Then
            quoteType = 1
        ElseIf SingleQuoteRadio.Checked Then
            quoteType = 2
        Else
            quoteType = 0
        End If

        If DateToIntCheck.Checked Then
            isDateToInt = True
        Else
            isDateToInt = False
        End If

        If TrimTrailingSpacesCheck.Checked Then
            aubExist = True
        Else
            aubExist = False
        End If

        ' One rule per grid row, which means one per table column from Set_Conn, in table column
        ' order.
        Dim colms(Dgv.RowCount - 1) As OdbcCsvService.ColumnSpec

        For i As Integer = 0 To Dgv.RowCount - 1
            ' Column 0 is the 空列 checkbox that Set_Conn inserts at index 0; columns 1 and 2 are the first
            ' columns built from strFldInfo (ﾃﾞﾌｫﾙﾄ値, 前ゼロ). Changing either layout shifts these indices.
            colms(i).IsLiteral = Dgv(0, i).Value
            colms(i).LiteralValue = Trim(Dgv(1, i).Value)
            ' The 前ゼロ cell is converted with atCInt and becomes the zero-pad length.
            colms(i).PadLength = [cStr].atCInt(Dgv(2, i).Value)
        Next


        LblStatusBar.Text = ""
        ' Encryption indexes 0 and 1 go to cCsv.ImportCsv; index 2 and above go to
        ' CsvExportImport.ImportFromCsv with the same arguments.
        If CmbEncrypt.SelectedIndex < 2 Then
            rc = cCsv.ImportCsv(_connection, TxtTableName.Text.Trim, TxtInFileName.Text, colms, False, quoteType, HDR, uEscapeType, strPswds, ErrMsg, LblStatusBar, isDateToInt, aubExist)
            Return rc
        Else
            rc = CsvExportImport.ImportFromCsv(_connection, TxtTableName.Text.Trim, TxtInFileName.Text, colms, False, quoteType, HDR, uEscapeType, strPswds, ErrMsg, LblStatusBar, isDateToInt, aubExist)
            Return rc
        End If
    End Function

    '指定数の空カラムを挿入した配列を返す
    '　　flds=元配列   newFlds=結果配列   colms=列設定   isTrim=後ろ空白削除
    Private Function NewColms(ByRef flds() As String, ByRef newFlds() As String, ByRef colms() As ColumnSpec, _
                              ByVal isStdLpad As Boolean, ByVal isTrim As Boolean) As Boolean

        Dim FldCount As Integer
        ' The result has exactly one entry per rule, whatever the number of source fields.
        Dim newfld(colms.Length - 1) As String                 '新配列
        FldCount = 0
        Try
            FldCount = 0
            ' Walks the rules in order, filling literals and consuming source fields in sequence.
            ' Example: rules [literal "X", field pad 0, field pad 5] with fields ["a","12"] give
            ' ["X","a","00012"]; FldCount ends at 2, equal to the field count, so the method
            ' returns True.
            For I As Integer = 0 To colms.Length - 1
                If colms(I).IsSpaceCol Then              '空列挿入
                    newfld(I) = colms(I).Value.Trim()
                Else                            ':項目
                    If colms(I).PadLen = 0 Then
                        newfld(I) = flds(FldCount)
                    Else
                        ' Fifteen zeros are prefixed, then the rightmost PadLen characters are
                        ' kept. Longer values are therefore cut from the left, e.g. "1234567" with
                        ' PadLen 5 gives "34567".
                        newfld(I) = [cStr].atStrRight("000000000000000" & flds(FldCount), colms(I).PadLen)
                    End If
                    ' Trailing-space trimming applies only to fields taken from the source, after
                    ' padding, never to literal columns.
                    If isTrim Then
                        newfld(I) = [cStr].AtKTrimR(newfld(I))
                    End If
                    FldCount += 1
                End If
                ' On failure, newFlds is replaced by an empty array and False is returned, so
                ' callers get no partial row.
                If FldCount > flds.Length Then
                    MessageBox.Show("空列の挿入数が多すぎます。", "読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    newfld = New String(-1) {}
                    newFlds = newfld
                    Return False
                End If
            Next
            ' Every source field must be consumed; leftover fields mean too few field columns,
            ' which also yields an empty array and False.
            If FldCount = flds.Length Then
                newFlds = newfld
                Return True
            Else
                MessageBox.Show("空列の挿入数が少なすぎます。", "読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
                newfld = New String(-1) {}
                newFlds = newfld
                Return False
            End If
        Catch ex As Exception
            ' Any exception shows its message and returns False; on this path, newFlds keeps
            ' whatever the caller passed in.
            MessageBox.Show("列追加処理失敗 on 列追加処理" & vbCrLf & vbCrLf & "ex=" & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
