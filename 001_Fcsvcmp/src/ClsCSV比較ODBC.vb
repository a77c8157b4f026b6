' Compares two delimited text files or Excel sheets row by row in a left and a right DataGridView
' and colours what differs. Each load fills one grid, text through a StreamReader split by
' ClsAtCom and Excel through the ODBC Excel driver, and resets that side's per-row arrays. _グリッド比較
' then walks both grids from their start rows, using _一致ポイント調査 and _行比較 to find the next matching
' pair, filling 対応行 and 判定 and painting unmatched rows pink and differing cells yellow. _次検索 and
' _HScroll read those arrays to move and align the views, and the duplicate checks reuse 判定 for a
' single grid. Settings live under HKCU and are read by each constructor.
Imports System
Imports System.IO
Imports System.Runtime

Imports System.Windows.Forms
Imports System.Drawing

Imports System.Data.Odbc

''' <summary>
''' CSVファイル比較クラス（エクセルはODBCで読込）
''' </summary>
''' <remarks></remarks>

Public Class ClsCSV比較ODBC
    'クラス内定数
    Public Const cDGVL As Integer = 0
    ''' <summary>
    ''' Grid selectors. Every method taking a grid number treats 1 (cDGVR) as the right grid and any
    ''' other value, not only 0, as the left grid.
    ''' </summary>
    Public Const cDGVR As Integer = 1

    ''' <summary>
    ''' Per-row codes kept in 判定L and 判定R after a two-grid comparison. The arrays are reset to 0
    ''' (unmatched) by every load and at the start of every comparison.
    ''' </summary>
    Public Const cDGV不一致 As Integer = 0
    Public Const cDGV部分一致 As Integer = 1
    Public Const cDGV完全一致 As Integer = 2

    ''' <summary>
    ''' Codes the duplicate checks write into the same 判定 arrays: 1 for the earlier row of an equal
    ''' pair, 2 for the later one. They share values with cDGV部分一致 and cDGV完全一致, so what a 判定 entry
    ''' means depends on which kind of run wrote it last, which _CSV比較種別FG records.
    ''' </summary>
    Public Const cNot重複行 As Integer = 0
    Public Const c重複行1 As Integer = 1
    Public Const c重複行2 As Integer = 2

    ''' <summary>
    ''' Appears only in the wording of the DataTable reader's first-line error message; the check
    ''' itself compares the field count with 1.
    ''' </summary>
    Private Const _c最少列数 As Integer = 1

    ''' <summary>
    ''' 対応行L(i) holds the right-row index matched to left row i, or -1, and 対応行R holds the reverse.
    ''' 判定 holds one code per row. All four are sized RowCount + 1, so index RowCount is valid,
    ''' which lets _HScroll read the row after the top row without a range error on the last row.
    ''' </summary>
    Protected 対応行L() As Integer = Nothing
    Protected 対応行R() As Integer = Nothing
    Protected 判定L() As Integer = Nothing
    Protected 判定R() As Integer = Nothing
    ''' <summary>
    ''' The grids handed to the constructor. The class sets their layout, data source and cell
    ''' styles directly, so the form must not rebind them while a load or comparison runs.
    ''' </summary>
    Protected _DGVL As DataGridView = Nothing
    Protected _DGVR As DataGridView = Nothing

    ''' <summary>
    ''' Each loader disposes the table held here before building a new one in a local variable and
    ''' binding that to the grid through DataSource.
    ''' </summary>
    Protected _DtL As DataTable = Nothing
    Protected _DtR As DataTable = Nothing

    ''' <summary>
    ''' Row where comparison starts on each side, set through _比較行開始位置_Set and put back to 0 by each
    ''' loader. Rows above it get a wheat header, and _グリッド比較 begins its walk there.
    ''' </summary>
    Protected _StartLnL As Integer = 0
    Protected _StartLnR As Integer = 0

    ''' <summary>
    ''' One flag per column index. True means the column takes part in _行比較, _前後行比較 and the yellow
    ''' marking. The constructors size it to _CmpColMax + 1 and 比較最大列数 can grow it.
    ''' </summary>
    Protected _列比較FG() As Boolean = Nothing

    '初期設定項目
    Protected _閾値 As Double = 0.7
    ''' <summary>
    ''' _閾値 above is the lowest share of equal compared columns that still counts as a partial
    ''' match. _SearchRowMax is how many rows ahead _一致ポイント調査 looks on each side. Both are
    ''' overwritten by the registry read in _初期化.
    ''' </summary>
    Protected _SearchRowMax As Integer = 200
    ''' <summary>
    ''' Number of column flags that _列比較FG_AllSet sets and _列比較FG_ColSet accepts.
    ''' </summary>
    Protected _CmpColMax As Integer = 500
    ''' <summary>
    ''' True while a load or comparison loop runs. Setting it to False through 作業中止, from a handler
    ''' that runs during the loops' DoEvents calls, makes the loop ask whether to stop. Answering No
    ''' sets it back to True and the work continues.
    ''' </summary>
    Protected _CmpFG As Boolean = False 'CSV比較作業中断のフラグ
    '   一致条件
    Protected _ColAutoSizeFg As Boolean = True
    Protected _CSVHeaderFG As Boolean = True
    ''' <summary>
    ''' _CSVColMaxSize caps a column's width in characters. A width in pixels is characters ×
    ''' _CSVFontSize. _CSVLineHight is the row and header height in pixels.
    ''' </summary>
    Protected _CSVColMaxSize As Integer = 30
    Protected _CSVFontSize As Integer = 10
    Protected _CSVLineHight As Integer = 20

    ''' <summary>
    ''' True after a load or two-grid comparison and False after a duplicate check. 次検索 chooses its
    ''' search by this flag.
    ''' </summary>
    Protected _CSV比較種別FG As Boolean = True
    ''' <summary>
    ''' _CSVType is passed to the line splitter. In _GetLineToCSV, 0 writes values bare and any
    ''' other value wraps each value in double quotes.
    ''' </summary>
    Protected _CSVType As Integer = 0
    Protected _区切文字 As String = ","
    ''' <summary>
    ''' Only stored, read back and saved in this class.
    ''' </summary>
    Protected _CSV読込方法 As Integer = 2

    ''' <summary>
    ''' Registry key is HKCU\Software\At\&lt;assembly name&gt;\CSVCompare, built in _AtRegistrySet
    ''' and _AtRegistryRead.
    ''' </summary>
    Protected _RgAppName As String = ""
    Private Const _RgKeyName As String = "CSVCompare"

    ''' <summary>
    ''' _NextLineCnt counts consecutive failed searches in _グリッド比較 that used the whole search
    ''' window, and any match resets it. The run aborts when a failure finds the counter already
    ''' above _NextLineMax. With 10, the 12th consecutive failure aborts.
    ''' </summary>
    Private _NextLineMax As Integer = 10
    Private _NextLineCnt As Integer = 0
    Private _先頭表示行移動中 As Boolean = False    '_先頭表示行, _先頭表示列 がグリッドを動かしている間

    ''' <summary>
    ''' Shared style objects, coloured once in _cellStyle初期化. Empty clears, Yellow marks differing
    ''' cells of a partial match, Wheat marks rows before a start row and headers of excluded
    ''' columns, and Pink marks unmatched or duplicate rows.
    ''' </summary>
    Private _cellStyle_Empty As New DataGridViewCellStyle
    Private _cellStyle_Yellow As New DataGridViewCellStyle
    Private _cellStyle_Wheat As New DataGridViewCellStyle
    Private _cellStyle_Pink As New DataGridViewCellStyle

    ''' <summary>
    ''' Helper used here to split lines into fields, to measure field lengths and to get per-column
    ''' widths of a DataTable.
    ''' </summary>
    Private _AtCom As New ClsAtCom

    ''' <summary>
    ''' ClsCSV比較ODBC  新しいインスタンスを初期化します
    ''' </summary>
    ''' <param name="pDGVL"></param>
    ''' <param name="pDGVR"></param>
    ''' <remarks>2012.10</remarks>
    Sub New(ByRef pDGVL As DataGridView, ByRef pDGVR As DataGridView)
        ' Order matters. _初期化 reads _CmpColMax from the registry, and the flag array is sized from
        ' it afterwards. All flags start True, so every column is compared and every loaded column
        ' header is reset to the plain style.
        _DGVL = pDGVL
        _DGVR = pDGVR

        _初期化()
        _cellStyle初期化()
        ReDim _列比較FG(_CmpColMax)
        _列比較FG_AllSet(True)

    End Sub

    ''' <summary>
    ''' ClsCSV比較ODBC  新しいインスタンスを初期化します
    ''' </summary>
    ''' <param name="pDGVL"></param>
    ''' <param name="pDGVR"></param>
    ''' <param name="pCmpColMax">最大列数</param>
    ''' <remarks>2012.10</remarks>
    Sub New(ByRef pDGVL As DataGridView, ByRef pDGVR As DataGridView, ByVal pCmpColMax As Integer)
        ' Same steps as the other constructor, except that the caller's column count replaces the
        ' stored one.
        _DGVL = pDGVL
        _DGVR = pDGVR
        _初期化()
        ' Set after _初期化, whose registry read (default 500) would otherwise replace it.
        _CmpColMax = pCmpColMax
        _cellStyle初期化()
        ReDim _列比較FG(_CmpColMax)

        _列比較FG_AllSet(True)

    End Sub

    'プロパティー

    Public Property 閾値() As Double
        Get
            Return _閾値
        End Get
        Set(ByVal value As Double)
            ' Accepts only values above 0.1 and up to 1. Anything else is ignored without notice,
            ' so the old threshold stays.
            If value > 0.1 And value <= 1 Then
                _閾値 = value
            End If
        End Set
    End Property

    Public Property 区切文字() As String
        Get
            Return _区切文字
        End Get
        Set(ByVal value As String)
            ' Not validated. Only the first character is kept when the settings are saved.
            _区切文字 = value
        End Set
    End Property

    Public Property SearchRowMax() As Integer
        Get
            Return _SearchRowMax
        End Get
        Set(ByVal value As Integer)
            ' Accepts 1 to 5000. Other values leave the setting unchanged.
            If value > 0 And value <= 5000 Then
                _SearchRowMax = value
            End If
        End Set
    End Property

    Public Property NextLineMax() As Integer
        Get
            Return _NextLineMax
        End Get
        Set(ByVal value As Integer)
            ' Accepts 1 to 1000. Other values leave the setting unchanged.
            If value > 0 And value <= 1000 Then
                _NextLineMax = value
            End If
        End Set
    End Property

    Public Property CSVHeaderFG() As Boolean
        Get
            Return _CSVHeaderFG
        End Get
        Set(ByVal value As Boolean)
            _CSVHeaderFG = value
        End Set
    End Property

    Public Property CSVType() As Integer
        Get
            Return _CSVType
        End Get
        Set(ByVal value As Integer)
            ' Accepts 0 to 3. Other values leave the setting unchanged.
            If value >= 0 And value <= 3 Then
                _CSVType = value
            End If
        End Set
    End Property

    Public Property 比較最大列数() As Integer
        Get
            Return _CmpColMax
        End Get
        Set(ByVal value As Integer)
            ' Accepts 1 to 5000. A value beyond the column flag array grows it, and the columns it
            ' adds are compared, as the constructor sets them.
            If value > 0 And value <= 5000 Then
                ' Example: an array of 0..500 grown to 600 keeps entries 0..500 through Preserve,
                ' and the loop sets 500..599 to True.
                If value > UBound(_列比較FG) Then
                    Dim OldMax As Integer = UBound(_列比較FG)
                    ReDim Preserve _列比較FG(value)
                    For i As Integer = OldMax To value - 1
                        _列比較FG(i) = True
                    Next
                End If
                _CmpColMax = value
            End If
        End Set
    End Property

    Public Property CSV読込方法() As Integer
        Get
            Return _CSV読込方法
        End Get
        Set(ByVal value As Integer)
            '単一読込＝0　複数行読込＝1 DataTable = 2
            _CSV読込方法 = value
        End Set
    End Property


    ''' <summary>
    ''' Default property, so instance(n) gives a grid's row count. Any n other than 1 reads the left
    ''' grid.
    ''' </summary>
    Default Public ReadOnly Property Rows(ByVal pDGVNo As Integer) As Integer
        Get
            If pDGVNo = cDGVR Then
                Return _DGVR.RowCount
            Else
                Return _DGVL.RowCount
            End If
        End Get
    End Property

    Public ReadOnly Property Cols(ByVal pDGVNo As Integer) As Integer
        Get
            If pDGVNo = cDGVR Then
                Return _DGVR.ColumnCount
            Else
                Return _DGVL.ColumnCount
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads True while work may go on. Setting False asks a running loop to offer stopping.
    ''' </summary>
    Public Property 作業中止() As Boolean
        Get
            Return _CmpFG
        End Get
        Set(ByVal value As Boolean)
            _CmpFG = value
        End Set
    End Property

    Public Property ColAutoSizeFg() As Boolean
        Get
            Return _ColAutoSizeFg
        End Get
        Set(ByVal value As Boolean)
            _ColAutoSizeFg = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the start row last set for that side, 0 after a load.
    ''' </summary>
    Public ReadOnly Property 比較開始行取得(ByVal pDGVNo As Integer) As Integer
        Get
            If pDGVNo = cDGVR Then
                Return _StartLnR
            Else
                Return _StartLnL
            End If
        End Get
    End Property

    ''' <summary>
    ''' CSVファイル読込後、DataGridViewに表示する
    ''' </summary>
    ''' <param name="pDGVNo">CSVファイル読込先のDataGridView番号 0=左側DataGridView 1=右側DataGridView</param>
    ''' <param name="pCSVFileName">CSVファイル名</param>
    ''' <param name="pStatusBar">処理状況を表示するLabel</param>
    ''' <returns>読込件数 エラー時-1</returns>
    ''' <remarks>2012.11</remarks>
    Public Function CSV読込表示(ByVal pDGVNo As Integer, ByVal pCSVFileName As String, ByRef pStatusBar As Label, ByRef pAnsSheetName As String) As Integer
        ' The extension decides the reader, ignoring case. Only .XLS and .XLSX go to ODBC. Any
        ' other file, .xlsm or .txt alike, is read as delimited text. pAnsSheetName is in and out:
        ' for Excel it names the sheet wanted and returns the sheet read, and for text it is
        ' cleared.
        Dim FExt As String = Path.GetExtension(pCSVFileName).ToUpper
        Dim ErrMSG As String = ""

        ' A missing file is reported and -1 returned before any grid is touched.
        If File.Exists(pCSVFileName) Then
            'OK
        Else
            ErrMSG = "指定されたファイルが、存在しません。" & vbNewLine & _
                     "ファイル名=" & pCSVFileName

            MsgBox(ErrMSG)
            Return -1
        End If


        If FExt = ".XLS" Or FExt = ".XLSX" Then
            Return CSV読込表示XLS(pDGVNo, pCSVFileName, pStatusBar, pAnsSheetName)
        Else
            pAnsSheetName = ""

            Return CSV読込表示DataTable(pDGVNo, pCSVFileName, pStatusBar)

        End If

    End Function

    ''' <summary>
    ''' CSVファイル読込後、DataGridViewを比較する
    ''' </summary>
    ''' <param name="p部分一致数"></param>
    ''' <param name="p左のみ存在数"></param>
    ''' <param name="p右のみ存在数"></param>
    ''' <param name="pStatusBar">処理状況を表示するLabel</param>
    ''' <returns>比較件数 エラー時-1</returns>
    ''' <remarks></remarks>
    Public Function グリッド比較(ByRef p部分一致数 As Integer, ByRef p左のみ存在数 As Integer, ByRef p右のみ存在数 As Integer, ByRef p左行数 As Integer, ByRef p右行数 As Integer, Optional ByRef pStatusBar As Label = Nothing) As Integer
        ' Counts are returned through the ByRef arguments. The result is 1 when the walk completes
        ' and -1 when it is stopped or cannot start.
        Return _グリッド比較(p部分一致数, p左のみ存在数, p右のみ存在数, p左行数, p右行数, pStatusBar)
    End Function

    ''' <summary>
    ''' CSV比較時のスクロール同期
    ''' </summary>
    ''' <param name="pDGVNo">0=L 1=R</param>
    ''' <remarks>2012.10</remarks>
    Public Sub HScroll(ByVal pDGVNo As Integer)
        ' Meant to be called from a grid's Scroll event with the number of the grid that moved.
        Call _HScroll(pDGVNo)
    End Sub

    ''' <summary>
    ''' 次検索実行します
    ''' </summary>
    ''' <returns>1=検索先有　0=検索先無</returns>
    ''' <remarks>2012.10</remarks>
    Public Function 次検索() As Integer
        ' Difference search after a comparison. After a duplicate check it searches duplicate
        ' marks in the left grid's 判定L only, whichever grid was checked.
        If _CSV比較種別FG = True Then
            Return _次検索()
        Else
            Return _次検索_重複行(cDGVL)
        End If
    End Function

    ''' <summary>
    ''' 重複行調査
    ''' </summary>
    ''' <param name="pDGVNo">0=L　1=R</param>
    ''' <param name="p重複件数">重複件数</param>
    ''' <param name="p全行数">全行数</param>
    ''' <param name="pStatusBar"></param>
    ''' <returns>-1=異常 1=正常</returns>
    ''' <remarks>2013.1.25</remarks>
    Public Function 重複行調査(ByVal pDGVNo As Integer, ByRef p重複件数 As Integer, ByRef p全行数 As Integer, Optional ByRef pStatusBar As Label = Nothing) As Integer
        ' Checks only adjacent rows of one grid.
        Return _重複行調査(pDGVNo, p重複件数, p全行数, pStatusBar)
    End Function

    Public Function 離散重複行調査(ByVal pDGVNo As Integer, ByRef p重複件数 As Integer, ByRef p全行数 As Integer, Optional ByRef pStatusBar As Label = Nothing) As Integer
        ' Checks every pair of rows of one grid, not only neighbours.
        Return _離散重複行調査(pDGVNo, p重複件数, p全行数, pStatusBar)
    End Function

    ''' <summary>
    ''' DataGridView行をＣＳＶに変換
    ''' </summary>
    ''' <param name="pDGVNo">0=L　1=R</param>
    ''' <param name="pLno">グリッド行番号</param>
    ''' <returns>ＣＳＶ</returns>
    ''' <remarks>2013.1</remarks>
    Public Function GetLineToCSV(ByVal pDGVNo As Integer, ByVal pLno As Integer) As String
        Return _GetLineToCSV(pDGVNo, pLno)
    End Function


    ''' <summary>
    ''' ＣＳＶ比較対象列指定（ＡＬＬ指定）
    ''' </summary>
    ''' <param name="pFG">TRUE=比較対象 FALSE=比較対象外</param>
    ''' <remarks>2012.11</remarks>
    Public Sub 列比較FG_AllSet(ByVal pFG As Boolean)
        _列比較FG_AllSet(pFG)
    End Sub

    ''' <summary>
    ''' ＣＳＶ比較行開始位置指定
    ''' </summary>
    ''' <param name="pDGVNo">0=L 1=R</param>
    ''' <param name="pRowNo">比較開始行</param>
    ''' <remarks>2012.11</remarks>
    Public Sub 比較行開始位置_Set(ByVal pDGVNo As Integer, ByVal pRowNo As Integer)
        Call _比較行開始位置_Set(pDGVNo, pRowNo)
    End Sub

    ''' <summary>
    ''' ＣＳＶ比較対象列指定
    ''' </summary>
    ''' <param name="pFG">TRUE=比較対象 FALSE=比較対象外</param>
    ''' <param name="pColNo">対象列指定</param>
    ''' <remarks>2012.11</remarks>
    Public Sub 列比較FG_ColSet(ByVal pFG As Boolean, ByVal pColNo As Integer)
        Call _列比較FG_ColSet(pFG, pColNo)
    End Sub

    ''' <summary>
    ''' 初期設定をレジストリに書き込む
    ''' </summary>
    ''' <remarks>2012.11</remarks>
    Public Sub 初期設定書込()
        Call _レジストリ保存()
    End Sub

    ''' <summary>
    ''' Sizes both grids' columns to their content, then leaves them in manual sizing with fixed
    ''' row-header width. DoEvents between the grids lets each repaint.
    ''' </summary>
    Public Sub 列幅自動調整()

        _DGVL.SuspendLayout()
        _DGVL.AutoResizeColumns()
        _DGVL.ResumeLayout()

        _DGVL.Refresh()
        _DGVL.CurrentCell = Nothing
        _DGVL.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        _DGVL.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

        Application.DoEvents()

        _DGVR.SuspendLayout()
        _DGVR.AutoResizeColumns()
        _DGVR.ResumeLayout()

        _DGVR.Refresh()
        _DGVR.CurrentCell = Nothing
        _DGVR.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        _DGVR.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

        Application.DoEvents()

    End Sub

    Protected Sub _初期化()
        ' The assembly name must be set first, because every registry path is built from it.
        _RgAppName = My.Application.Info.AssemblyName

        Call _レジストリ読込()

    End Sub

    ''' <summary>
    ''' CSV読込表示用サブルーチン
    ''' </summary>
    ''' <param name="pDGVNo"></param>
    ''' <param name="pCSVFileName"></param>
    ''' <param name="pStatusBar"></param>
    ''' <returns></returns>
    ''' <remarks>2012.11</remarks>
    Protected Function CSV読込表示汎用(ByVal pDGVNo As Integer, _
               ByVal pCSVFileName As String, _
               ByRef pStatusBar As Label) As Integer

        ' Older text reader that adds rows straight to the unbound grid.
        Dim dgv As DataGridView = Nothing
        Dim dt As DataTable = Nothing
        Dim retarr() As String = Nothing

        Dim CSVHeaderLine As String
        Dim line As String
        Dim rtn As Integer = 0
        Dim rtn2 As Integer = 0
        Dim i As Integer
        Dim rtn3 As Integer = 0
        Dim F As Integer
        Dim r As Integer
        Dim t As Integer
        Dim s As Integer

        Dim strStatusBar As String = ""
        CSVHeaderLine = ""

        ' Set before the loop, so the stop prompt appears only if something clears it during
        ' DoEvents.
        _CmpFG = True

        If pDGVNo = cDGVR Then
            dgv = _DGVR
            dt = _DtR
        Else
            dgv = _DGVL
            dt = _DtL
        End If

        strStatusBar = pStatusBar.Text

        ' Disposes the old table and unbinds the grid, because a DataGridView accepts Rows.Add
        ' only while it has no DataSource.
        If dt Is Nothing Then
            'Datatable is Disposed
        Else
            dt.Dispose()
        End If


        dgv.DataSource = Nothing

        Try
            ' Decoded with the platform's default encoding, so a file in another encoding is read
            ' with wrong characters.
            Using reader As New StreamReader(pCSVFileName, _
                       System.Text.Encoding.Default)

                dgv.Columns.Clear()       'グリッドクリア
                dgv.SuspendLayout()
                dgv.AutoGenerateColumns = False
                dgv.AllowUserToAddRows = False

                dgv.RowHeadersVisible = True

                dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                dgv.MultiSelect = False
                dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
                dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                '20130521
                dgv.DefaultCellStyle.SelectionForeColor = Color.Black
                dgv.DefaultCellStyle.SelectionBackColor = Color.Transparent
                dgv.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing '20130523
                dgv.EnableHeadersVisualStyles = False
                i = 0
                While reader.Peek() >= 0
                    If _CmpFG = False Then
                        ' Yes clears the grid and returns -1. No resets the flag and reading goes
                        ' on.
                        rtn = MessageBox.Show("読込作業を中止しますか ？", "CSV比較", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If rtn = DialogResult.Yes Then

                            dgv.Columns.Clear()       'グリッドクリア
                            dgv.AutoResizeColumns()
                            dgv.ResumeLayout()
                            dgv.Refresh()
                            dgv.CurrentCell = Nothing

                            reader.Close()
                            Return -1

                        End If
                        _CmpFG = True
                    End If
                    line = reader.ReadLine

                    ' With a header, the first line is only kept raw here. It is split after the
                    ' loop, once every column exists, so header text can be applied to each one.
                    If i = 0 And _CSVHeaderFG = True Then
                        CSVHeaderLine = line
                    Else

                        ' Blank lines add no row, but they still count in i and so in the returned
                        ' total.
                        If line.Trim = "" Then
                        Else
                            ' A negative field count from the splitter is treated as an error and
                            ' ends the load with -1.
                            rtn2 = _AtCom.atCSV分解(line, retarr, _CSVType, 0, _区切文字)
                            If rtn2 < 0 Then
                                Return -1
                            Else
                                ' The column count only grows, so it ends at the widest line.
                                ' Narrower rows leave their trailing cells empty.
                                If dgv.ColumnCount < rtn2 Then
                                    dgv.ColumnCount = rtn2
                                End If
                                dgv.Rows.Add(retarr)        '2015/02/07
                            End If
                        End If

                        ' Progress every 10 lines and DoEvents every 100. Those DoEvents calls are
                        ' where a stop request can arrive.
                        If i Mod 10 = 0 Then
                            pStatusBar.Text = i & " " & strStatusBar
                            pStatusBar.Refresh()
                            If i Mod 100 = 0 Then
                                Application.DoEvents()
                            End If
                        End If
                    End If
                    i = i + 1
                End While

                If _CSVHeaderFG = True Then
                    ' Header fields beyond the column count are ignored. Columns beyond the header
                    ' keep their default header text.
                    rtn3 = _AtCom.atCSV分解(CSVHeaderLine, retarr, _CSVType, 0, _区切文字)
                    For F = 0 To dgv.ColumnCount - 1
                        If F > retarr.Length - 1 Then Exit For
                        dgv.Columns(F).HeaderCell.Value = retarr(F)

                    Next
                Else

                    ' Without a header line, columns are headed 0, 1, 2 and so on.
                    For r = 0 To dgv.ColumnCount - 1
                        dgv.Columns(r).HeaderCell.Value = r.ToString
                    Next

                End If

                ' Row headers show 1-based row numbers.
                For t = 0 To dgv.Rows.Count - 1
                    dgv.Rows(t).HeaderCell.Value = (t + 1).ToString
                Next

                ' Row-header width is 30 pixels plus 7 per digit of the row count, for example
                ' 1234 rows give 30 + 4 × 7 = 58. Str puts a leading space before a positive
                ' number, hence the Trim.
                dgv.RowHeadersWidth = 30 + (Trim(Str(dgv.Rows.Count)).Length * 7)
                pStatusBar.Text = "列幅調整中"
                pStatusBar.Refresh()
                Application.DoEvents()

                If _ColAutoSizeFg = True Then
                    dgv.AutoResizeColumns()
                End If

                dgv.ResumeLayout()
                dgv.Refresh()
                dgv.CurrentCell = Nothing   ''20130523

                reader.Close()
            End Using

        Catch ex As Exception
            MsgBox("ＣＳＶファイルのオープンに失敗しました。 on ClsCSV比較.CSV読込表示" & vbNewLine & _
                    pCSVFileName & vbNewLine & ex.Message)
            Return -1
        End Try

        pStatusBar.Text = "比較用変数準備中。。。"
        pStatusBar.Refresh()
        If pDGVNo = cDGVR Then
            ' Fresh arrays for the side just loaded: 対応行 all -1 and 判定 all 0, so marks from an
            ' earlier file never apply to the new rows.
            ReDim 対応行R(dgv.RowCount)
            ReDim 判定R(dgv.RowCount)

            For s = 0 To dgv.RowCount
                対応行R(s) = -1
            Next
            For s = 0 To dgv.RowCount
                判定R(s) = 0
            Next
        Else
            ReDim 対応行L(dgv.RowCount)
            ReDim 判定L(dgv.RowCount)
            For s = 0 To dgv.RowCount
                対応行L(s) = -1
            Next
            For s = 0 To dgv.RowCount
                判定L(s) = 0
            Next
        End If

        pStatusBar.Text = ""
        pStatusBar.Refresh()

        ' i counts every line read, header and blank lines included.
        Return i

    End Function

    ''' <summary>
    ''' CSV読込表示用（DataTable使用版）
    ''' </summary>
    ''' <param name="pDGVNo">CSVファイル読込先のDataGridView番号 0=左側DataGridView 1=右側DataGridView</param>
    ''' <param name="pCSVFileName">CSVファイル名</param>
    ''' <param name="pStatusBar">処理状況を表示するLabel</param>
    ''' <returns>読込件数 エラー時-1</returns>
    ''' <remarks>2012.11</remarks>
    Protected Function CSV読込表示DataTable(ByVal pDGVNo As Integer, _
               ByVal pCSVFileName As String, _
               ByRef pStatusBar As Label) As Integer

        Dim dgv As DataGridView = Nothing
        Dim dt As DataTable = Nothing

        Dim retarr() As String = Nothing

        Dim CSVHeaderLine As String
        Dim arrCount As Integer = 0
        Dim rtn As Integer = 0
        Dim i As Integer = 0
        Dim rtn3 As Integer = 0
        Dim ln As Integer
        Dim F As Integer
        Dim r As Integer
        Dim t As Integer
        Dim s As Integer
        Dim strStatusBar As String = ""
        CSVHeaderLine = ""

        Dim CmpColMaxSize As Integer = 0
        ' Longest measured field per column index, used for the width calculation after the loop.
        ' It has _CmpColMax + 1 entries.
        Dim CmpColMaxSizeArr(_CmpColMax) As Integer
        Dim DGVColSize As Integer = 0

        Dim ColMax As Integer = 0

        CSVHeaderLine = ""

        ' Loading text sets the mode to comparison, so 次検索 looks for differences again.
        _CSV比較種別FG = True 'CSV比較

        pStatusBar.Text = "CSVファイル読み込み開始。。。"
        pStatusBar.Refresh()

        If pDGVNo = cDGVR Then
            dgv = _DGVR
            dt = _DtR
        Else
            dgv = _DGVL
            dt = _DtL
        End If

        strStatusBar = pStatusBar.Text

        ' Header height can be set only while its size mode allows it, so the mode is switched to
        ' EnableResizing, the height set, then the mode fixed again.
        dgv.Font = New Drawing.Font("ＭＳ ゴシック", _CSVFontSize)
        dgv.RowTemplate.Height = _CSVLineHight
        dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        dgv.ColumnHeadersHeight = _CSVLineHight
        dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        If dt Is Nothing Then
            'Datatable is Disposed 
        Else
            dt.Dispose()
        End If

        ' A new table is filled here and bound only after every line has been read.
        dt = New DataTable

        Dim Line As String
        Try
            Using reader As New StreamReader(pCSVFileName, _
                       System.Text.Encoding.Default)

                _先頭表示列(dgv) = 0       'Mono の Columns.Clear は表示中の先頭列を残す
                dgv.Columns.Clear()       'グリッドクリア
                dgv.SuspendLayout()
                dgv.AllowUserToAddRows = False
                dgv.RowHeadersVisible = True

                dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect

                dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                '20130521
                dgv.DefaultCellStyle.SelectionForeColor = Color.Black
                dgv.DefaultCellStyle.SelectionBackColor = Color.Transparent
                dgv.RowHeadersDefaultCellStyle.SelectionForeColor = Color.Black
                dgv.RowHeadersDefaultCellStyle.SelectionBackColor = Color.Transparent     '20150109追加

                dgv.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing '20130523
                dgv.EnableHeadersVisualStyles = False

                ' Start row back to 0. This also clears the wheat header marks left from the
                ' previous start row.
                Call _比較行開始位置_Set(pDGVNo, 0)

                i = 0
                While reader.Peek() >= 0

                    Line = reader.ReadLine
                    ' Every line, the header included, is split and measured for column widths.
                    arrCount = _AtCom.atCSV分解(Line, retarr, _CSVType, 0, _区切文字)


                    For t = 0 To retarr.Length - 1
                        DGVColSize = _AtCom.atGetLengthSJis(retarr(t))
                        ' Keeps the largest length per column. For example, fields of 4, 12 and 7
                        ' leave 12.
                        If CmpColMaxSizeArr(t) < DGVColSize Then
                            CmpColMaxSizeArr(t) = DGVColSize
                        End If

                    Next

                    If i = 0 Then
                        ' A first line with no fields aborts the load with -1 and leaves the grid
                        ' empty.
                        If arrCount < 1 Then
                            MessageBox.Show("＜ CSV読み込みエラー  ＞" & vbNewLine & vbNewLine & _
                                            "最初の行の列数が、" & _c最少列数 & "列以上ではありません。" & vbNewLine & vbNewLine & _
                                            "注意）CSVファイルとして、成り立っていません。", "ファイル比較", MessageBoxButtons.OK, _
                                            MessageBoxIcon.Error)
                            dgv.ResumeLayout()
                            dgv.Refresh()
                            reader.Close()
                            pStatusBar.Text = ""

                            Return -1
                        End If

                        ' The first line fixes the starting column count, whether or not it is
                        ' used as a header.
                        ColMax = arrCount
                        For t = 0 To arrCount - 1
                            dt.Columns.Add()
                        Next
                        If _CSVHeaderFG = True Then
                            CSVHeaderLine = Line
                        End If
                    Else
                        ' A later, wider line adds columns. For example, a first line of 3 fields
                        ' and a later one of 5 add columns 3 and 4, and earlier rows hold nothing
                        ' there.
                        If ColMax < arrCount Then
                            If arrCount > 1 Then
                                For t = ColMax To arrCount - 1
                                    dt.Columns.Add()
                                Next
                                ColMax = arrCount
                            End If
                        End If
                    End If

                    ' The header line is not added as a data row. A line that splits into no
                    ' fields adds no row.
                    If _CSVHeaderFG = True And i = 0 Then
                    Else
                        If arrCount >= 1 Then

                            dt.Rows.Add(retarr)        '2015/02/07
                        End If
                    End If

                    ' Progress every 100 lines and DoEvents every 2000. This loop does not check
                    ' the stop flag.
                    If i Mod 100 = 0 Then
                        pStatusBar.Text = i & " " & strStatusBar
                        pStatusBar.Refresh()
                        If i Mod 2000 = 0 Then
                            Application.DoEvents()
                        End If
                    End If

                    i = i + 1
                End While


                pStatusBar.Text = "データをグリッドに表示中。。行数=" & dt.Rows.Count & "  注意）この処理は、行数が多いと処理に時間がかかります。     " & strStatusBar
                ' The grid is unbound before the new table is bound, so it builds its columns and
                ' rows once from the finished table.
                dgv.DataSource = Nothing
                pStatusBar.Refresh()
                Application.DoEvents()

                dgv.DataSource = dt

                ' Headers come from the saved first line, or from column numbers starting at 0, as
                ' in the older reader.
                If _CSVHeaderFG = True Then
                    rtn3 = _AtCom.atCSV分解(CSVHeaderLine, retarr, _CSVType, 0, _区切文字)
                    For F = 0 To dgv.ColumnCount - 1
                        If F > retarr.Length - 1 Then Exit For
                        dgv.Columns(F).HeaderCell.Value = retarr(F)

                    Next
                Else
                    For r = 0 To dgv.ColumnCount - 1
                        dgv.Columns(r).HeaderCell.Value = r.ToString
                    Next
                End If

                For t = 0 To dgv.Rows.Count - 1
                    dgv.Rows(t).HeaderCell.Value = (t + 1).ToString
                Next

                dgv.RowHeadersWidth = 30 + (Trim(Str(dgv.Rows.Count)).Length * 7)

                pStatusBar.Text = "列幅調整中。。行数=" & dt.Rows.Count & "  注意）この処理は、行数が多いと処理に時間がかかります。  " & strStatusBar
                pStatusBar.Refresh()
                Application.DoEvents()


                ' Width is length × font size, clamped between 3 and _CSVColMaxSize characters.
                ' With font 10 and cap 30: length 12 gives 120 pixels, 2 gives 30 and 45 gives
                ' 300.
                For ln = 0 To dgv.ColumnCount - 1
                    CmpColMaxSize = 0
                    CmpColMaxSize = CmpColMaxSizeArr(ln) * _CSVFontSize
                    If CmpColMaxSizeArr(ln) < 3 Then
                        CmpColMaxSize = 3 * _CSVFontSize
                    End If
                    If CmpColMaxSizeArr(ln) > _CSVColMaxSize Then
                        CmpColMaxSize = _CSVColMaxSize * _CSVFontSize
                    End If
                    dgv.Columns(ln).Width = CmpColMaxSize
                Next
                dgv.CurrentCell = Nothing '20130523

                dgv.ResumeLayout()
                dgv.Refresh()
                dgv.CurrentCell = Nothing

                reader.Close()
            End Using

        Catch ex As Exception
            MsgBox("ＣＳＶファイルのオープンに失敗しました。 on ClsCSV比較.CSV読込表示" & vbNewLine & _
                  pCSVFileName & vbNewLine & ex.Message)

            pStatusBar.Text = ""

            Return -1
        End Try

        pStatusBar.Text = "比較用変数準備中。。。"
        pStatusBar.Refresh()

        If pDGVNo = cDGVR Then
            ' Fresh per-row arrays for this side, as in the older reader.
            ReDim 対応行R(dgv.RowCount)
            ReDim 判定R(dgv.RowCount)
            For s = 0 To dgv.RowCount
                対応行R(s) = -1
            Next
            For s = 0 To dgv.RowCount
                判定R(s) = 0
            Next
        Else
            ReDim 対応行L(dgv.RowCount)
            ReDim 判定L(dgv.RowCount)
            For s = 0 To dgv.RowCount
                対応行L(s) = -1
            Next
            For s = 0 To dgv.RowCount
                判定L(s) = 0
            Next

        End If

        pStatusBar.Text = ""
        pStatusBar.Refresh()

        ' i counts every line read, header included.
        Return i

    End Function

    ''' <summary>
    ''' エクセルファイル読込後、DataGridViewに表示する
    ''' </summary>
    ''' <param name="pDGVNo">読込先のDataGridView番号 0=左側DataGridView 1=右側DataGridView</param>
    ''' <param name="pXLSFileName">エクセルファイル名</param>
    ''' <param name="pStatusBar">処理状況を表示するLabel</param>
    ''' <returns>読込件数 エラー時-1</returns>
    ''' <remarks>2012.11</remarks>
    Protected Function CSV読込表示XLS(ByVal pDGVNo As Integer, _
          ByVal pXLSFileName As String, _
          ByRef pStatusBar As Label, _
          ByRef pAnsSheetName As String) As Integer


        Dim dgv As DataGridView = Nothing
        Dim dt As DataTable = Nothing

        Dim retarr() As String = Nothing
        Dim SheetMax As Integer

        Dim arrCount As Integer = 0
        Dim rtn As Integer = 0
        Dim ln As Integer
        Dim t As Integer
        Dim s As Integer

        Dim strStatusBar As String = ""

        Dim CmpColMaxSize As Integer = 0
        Dim DGVColSize As Integer = 0

        Dim cnt As Integer = 0
        Dim ColMax As Integer = 0
        Dim FExt As String
        Dim ExcelSheetArr() As String = Nothing
        Dim OdbcForm As Frm一覧選択CSVODBC

        Dim ExCnStr As String = ""

        Dim XCn As OdbcConnection = Nothing

        'エクセル読込前処理--------------------------------------------

        _CSV比較種別FG = True '＝CSV比較

        pStatusBar.Text = "エクセル読み込み開始。。 " & strStatusBar
        pStatusBar.Refresh()
        Application.DoEvents()

        ' The sheet name passed in is kept in the argument until the list is read, and all text is
        ' trimmed.
        pAnsSheetName = ""

        If pDGVNo = cDGVR Then
            dgv = _DGVR
            dt = _DtR
        Else
            dgv = _DGVL
            dt = _DtL
        End If

        strStatusBar = pStatusBar.Text

        pAnsSheetName = pAnsSheetName.Trim

        ' Font, row height and header height are set the same way as in the text reader.
        dgv.Font = New Drawing.Font("ＭＳ ゴシック", _CSVFontSize)
        dgv.RowTemplate.Height = _CSVLineHight
        dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        dgv.ColumnHeadersHeight = _CSVLineHight
        dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        If dt Is Nothing Then
            'Datatable is Disposed 
        Else
            dt.Dispose()
        End If


        dt = New DataTable

        FExt = Path.GetExtension(pXLSFileName).ToUpper

        Try
            ' Reads the sheet list through ODBC. A result below 1 means either no sheets or a
            ' failed connection.
            If FExt = ".XLSX" Then
                SheetMax = _ODBCx_GetXlsSheetName(pXLSFileName, 8, _CSVHeaderFG, 12, ExcelSheetArr)

            Else
                SheetMax = _ODBCx_GetXlsSheetName(pXLSFileName, 8, _CSVHeaderFG, 4, ExcelSheetArr)

            End If

            If SheetMax < 1 Then

                ' For .XLSX the message points to the newer Excel ODBC driver. For .XLS it reports
                ' a file without sheets.
                If FExt = ".XLSX" Then
                    MessageBox.Show("＜エクセルファイル読み込みエラー＞" & vbNewLine & vbNewLine & _
                                    "拡張子が、XLSX の新しい形式のエクセルを読み込む場合、" & vbNewLine & _
                                    "Microsoft Office 14.0 Access database  engine Object Library を、インストールして下さい。" & vbNewLine & vbNewLine & vbNewLine & _
                                    "FileName=" & pXLSFileName _
                                    , "CSV比較", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Else

                    MessageBox.Show("＜エクセルファイル読み込みエラー＞" & vbNewLine & vbNewLine & _
                         "エクセルファイル異常" & vbNewLine & _
                         "シートが一枚もありません。" & vbNewLine & vbNewLine & _
                         "FileName=" & pXLSFileName _
                       , "CSV比較", MessageBoxButtons.OK, MessageBoxIcon.Error)


                End If

                pStatusBar.Text = ""
                Return -1
            Else
                ' A single sheet is read whatever name was asked for, and its name is returned.
                If SheetMax = 1 Then
                    pAnsSheetName = ExcelSheetArr(0).Trim

                ElseIf pAnsSheetName <> "" Then
                    ' A trailing $ is added so the name matches the list, whose entries all end in
                    ' $. Sheet1 becomes Sheet1$. The match ignores case.
                    If pAnsSheetName.Substring(pAnsSheetName.Length - 1, 1) <> "$" Then

                        pAnsSheetName = pAnsSheetName & "$"


                    End If
                    Dim FG As Boolean = False
                    For i As Integer = 0 To ExcelSheetArr.Length - 1

                        If ExcelSheetArr(i).ToUpper = pAnsSheetName.ToUpper Then
                            FG = True
                        End If
                    Next

                    If FG = True Then
                        'OK
                    Else
                        MsgBox("指定されたシートが存在しません。 on ClsCSV比較.CSV読込表示" & vbNewLine & _
                                pXLSFileName & vbNewLine & pAnsSheetName)
                        Return -1
                    End If
                Else
                    ' With no name given and several sheets, the sheet names go one per line to a
                    ' list form, shown modally.
                    Dim SList As String = ""
                    For i As Integer = 0 To ExcelSheetArr.Length - 1
                        If i > 0 Then SList = SList & vbNewLine
                        SList = SList & ExcelSheetArr(i).Trim
                    Next

                    OdbcForm = New Frm一覧選択CSVODBC

                    Dim A0 As Integer() = New Integer() {0}
                    Dim A1 As String() = New String() {"S"}
                    Dim A2 As String() = New String() {"シート名"}

                    OdbcForm.CSVdata = SList
                    OdbcForm.CSV表示順番 = A0
                    OdbcForm.CSVDataTypeList = A1
                    OdbcForm.CSVHeaderList = A2

                    OdbcForm.pCSVType = 0
                    OdbcForm.pCSVHeader = 0
                    OdbcForm.pEscapeType = 0
                    OdbcForm.me_caption = "エクセルシート一覧"
                    OdbcForm.Me_Width = 100
                    OdbcForm.Me_Height = 300

                    OdbcForm.ShowDialog()

                    ' A positive pRt means a sheet was chosen, and AnsArr(0) holds its name.
                    ' Cancelling returns -1.
                    If OdbcForm.pRt > 0 Then
                        pAnsSheetName = OdbcForm.AnsArr(0)
                        OdbcForm.Dispose()
                    Else
                        OdbcForm.Dispose()
                        pStatusBar.Text = ""
                        Return -1

                    End If

                End If
            End If

        Catch ex As Exception
            MessageBox.Show("＜エクセルファイル読み込みエラー＞" & vbNewLine & vbNewLine & _
                            "FileName=" & pXLSFileName & vbNewLine & ex.Message _
                            , "CSV比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
            pStatusBar.Text = ""
            Return -1
        End Try

        '------------------------------------------------------------

        If FExt = ".XLSX" Then
            ' Both branches call the same builder, which picks the driver by extension.
            ExCnStr = _ODBCx_Excel接続文字列作成(pXLSFileName)
        Else
            ExCnStr = _ODBCx_Excel接続文字列作成(pXLSFileName)
        End If

        ' A failed open has already shown its message, so -1 is returned here without another one.
        rtn = _ODBCx_Open(XCn, ExCnStr)

        If rtn < 1 Then
            pStatusBar.Text = ""
            Return -1
        End If

        '-----------------------------------------
        Try

            ' Grid preparation is the same as in the text reader, including the start-row reset.
            _先頭表示列(dgv) = 0       'Mono の Columns.Clear は表示中の先頭列を残す
            dgv.Columns.Clear()       'グリッドクリア
            dgv.SuspendLayout()

            dgv.AllowUserToAddRows = False
            dgv.RowHeadersVisible = True

            dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            dgv.DefaultCellStyle.SelectionForeColor = Color.Black
            dgv.DefaultCellStyle.SelectionBackColor = Color.Transparent
            dgv.RowHeadersDefaultCellStyle.SelectionForeColor = Color.Black
            dgv.RowHeadersDefaultCellStyle.SelectionBackColor = Color.Transparent    '20150109 追加

            dgv.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            dgv.EnableHeadersVisualStyles = False

            Call _比較行開始位置_Set(pDGVNo, 0)

            pStatusBar.Text = "データをグリッドに表示中。。=  注意）この処理は、行数が多いと処理に時間がかかります。  " & strStatusBar
            pStatusBar.Refresh()
            Application.DoEvents()

            ' Reads the whole sheet. The brackets let names with spaces or $ pass as a table name.
            Dim MAC As New OdbcDataAdapter("select * from [" & pAnsSheetName & "]", XCn)
            MAC.Fill(dt)

            ' Widest value per column of the filled table, used for the widths below.
            Dim CmpColMaxSizeArr() As Integer = _AtCom.atDtGetColMaxSize(dt)

            dgv.DataSource = dt

            For t = 0 To dgv.Rows.Count - 1
                dgv.Rows(t).HeaderCell.Value = (t + 1).ToString()
            Next
            dgv.RowHeadersWidth = 30 + (Trim(Str(dgv.Rows.Count)).Length * 7)
            ' Adapter and connection are released once the table holds the data.
            MAC.Dispose()

            XCn.Dispose()

            pStatusBar.Text = "列幅調整中"
            pStatusBar.Refresh()


            ' Same width rule as the text reader.
            For ln = 0 To dgv.ColumnCount - 1
                CmpColMaxSize = 0
                CmpColMaxSize = CmpColMaxSizeArr(ln) * _CSVFontSize
                If CmpColMaxSizeArr(ln) < 3 Then
                    CmpColMaxSize = 3 * _CSVFontSize
                End If
                If CmpColMaxSizeArr(ln) > _CSVColMaxSize Then
                    CmpColMaxSize = _CSVColMaxSize * _CSVFontSize
                End If
                dgv.Columns(ln).Width = CmpColMaxSize
            Next

            dgv.CurrentCell = Nothing '20130523  P5
            dgv.ResumeLayout()
            dgv.Refresh()
            dgv.CurrentCell = Nothing

        Catch ex As Exception
            MsgBox("エクセルファイルのオープンに失敗しました。 on ClsCSV比較.CSV読込表示" _
                   & vbNewLine & _
                    pXLSFileName & vbNewLine _
                   & pAnsSheetName & vbNewLine _
                   & ex.Message)

            Return -1
        End Try

        '------------------------------------------------------------

        pStatusBar.Text = "比較用変数準備中。。。"
        pStatusBar.Refresh()
        ' Fresh per-row arrays for this side, as in the text readers.
        If pDGVNo = cDGVR Then
            ReDim 対応行R(dgv.RowCount)
            ReDim 判定R(dgv.RowCount)
            For s = 0 To dgv.RowCount
                対応行R(s) = -1
            Next
            For s = 0 To dgv.RowCount
                判定R(s) = 0
            Next
        Else
            ReDim 対応行L(dgv.RowCount)
            ReDim 判定L(dgv.RowCount)
            For s = 0 To dgv.RowCount
                対応行L(s) = -1
            Next
            For s = 0 To dgv.RowCount
                判定L(s) = 0
            Next
        End If

        pStatusBar.Text = ""
        pStatusBar.Refresh()

        Return arrCount

    End Function

    Protected Function _ODBCx_Open(ByRef pCn As OdbcConnection, _
                                   ByVal pCnstr As String) As Integer

        Try
            ' The connection comes back through the ByRef argument. On failure it is disposed, the
            ' message shows the connection string, and -1 is returned.
            pCn = New OdbcConnection(pCnstr)
            pCn.ConnectionString = pCnstr
            pCn.Open()
            Return 1

        Catch ex As Exception
            If pCn IsNot Nothing Then pCn.Dispose()

            MsgBox("DBのオープンに失敗しました。" & "on ODBCx_Open" & vbCrLf & _
                  pCnstr & vbCrLf & _
                  ex.Message)

            Return -1

        End Try

    End Function

    ''' <summary>
    ''' .XLS uses the older Excel driver. .XLSX and every other extension use the newer multi-format
    ''' driver. DBQ is the trimmed path.
    ''' </summary>
    Public Function _ODBCx_Excel接続文字列作成(ByVal pXlsFileName As String) As String

        Dim FExt As String = Path.GetExtension(pXlsFileName).ToUpper
        Dim strCnStr As String = ""

        Select Case FExt
            Case ".XLS"
                strCnStr = "Driver={Microsoft Excel Driver (*.xls)};" & _
                "DBQ=" & pXlsFileName.Trim & ";  "

            Case ".XLSX"
                strCnStr = "Driver={Microsoft Excel Driver (*.xls, *.xlsx, *.xlsm, *.xlsb)};" & _
                "DBQ=" & pXlsFileName.Trim & ";  "
            Case Else
                strCnStr = "Driver={Microsoft Excel Driver (*.xls, *.xlsx, *.xlsm, *.xlsb)};" & _
                "DBQ=" & pXlsFileName.Trim & ";  "

        End Select

        Return strCnStr
    End Function

    ''' <summary>
    ''' Lists a workbook's sheets through an ODBC connection and returns how many were found.
    ''' Failure to connect returns -1 and leaves the array unchanged.
    ''' </summary>
    Protected Function _ODBCx_GetXlsSheetName(ByVal pXlsFileName As String, _
                                              ByVal pXlsVersion As Integer, _
                                              ByVal pHeaderFg As Boolean, _
                                              ByVal pJetVer As Integer, _
                                              ByRef pSheetNameArr() As String) As Integer

        Dim cn As OdbcConnection = New OdbcConnection()
        Dim strCnStr As String = ""
        Dim rtn As Integer = 0
        Dim dt As DataTable
        Dim row As DataRow
        Dim rowCounter As Integer = 0
        Dim tableName As String

        strCnStr = _ODBCx_Excel接続文字列作成(pXlsFileName)


        rtn = _ODBCx_Open(cn, strCnStr)

        If rtn < 0 Then            '失敗
            Return -1
        End If

        ' データベースのテーブル一覧を取得（Mono では GetSchema が使えないため ODBC カタログから）
        dt = New ClsAtODBC().GetSchemaTables(cn)

        rowCounter = 0
        ' The array starts with one empty slot, so with no sheet found it holds a single Nothing
        ' and the count is 0.
        ReDim pSheetNameArr(0)
        For Each row In dt.Rows
            ' テーブル名取得
            tableName = row("TABLE_NAME").ToString()
            ' Table names containing Print, matched case-sensitively, are skipped. Only names
            ' ending in $ are kept.
            If tableName.IndexOf("Print") = -1 Then
                If tableName.Substring(tableName.Length - 1, 1) = "$" Then
                    ReDim Preserve pSheetNameArr(rowCounter)
                    pSheetNameArr(rowCounter) = tableName
                    rowCounter += 1
                End If
            End If
        Next

        If cn.State <> ConnectionState.Closed Then
            cn.Close()
        End If

        If cn IsNot Nothing Then
            cn.Dispose()
        End If

        Return rowCounter

    End Function

    ''' <summary>
    ''' _列比較FG_Allの実行
    ''' </summary>
    ''' <param name="pFG">TRUE=OK, FALSE=NG</param>
    ''' <remarks>2012.10</remarks>
    Protected Sub _列比較FG_AllSet(ByVal pFG As Boolean)
        Dim i As Integer
        Dim j As Integer  '20130426追加

        ' Flags 0 to _CmpColMax - 1 take the value, and every loaded column header of both grids
        ' is recoloured: plain when compared, wheat when excluded.
        For i = 0 To _CmpColMax - 1
            _列比較FG(i) = pFG
        Next

        For j = 0 To _DGVL.ColumnCount - 1 '20130426追加
            _列比較FG_ColColorSet(pFG, j)  '20130426追加
        Next

        For j = 0 To _DGVR.ColumnCount - 1 '20130426追加
            _列比較FG_ColColorSet(pFG, j)  '20130426追加
        Next

    End Sub

    ''' <summary>
    ''' _列比較FGの実行
    ''' </summary>
    ''' <param name="pFG">TRUE=OK, FALSE=NG</param>
    ''' <param name="pColNo"></param>
    ''' <remarks>2012.10</remarks>
    Protected Sub _列比較FG_ColSet(ByVal pFG As Boolean, ByVal pColNo As Integer)
        ' An index outside the flag range is not stored, but its header is still coloured if the
        ' column exists in a grid.
        If pColNo >= 0 And pColNo < _CmpColMax Then
            _列比較FG(pColNo) = pFG
        End If

        _列比較FG_ColColorSet(pFG, pColNo)

    End Sub

    ''' <summary>
    ''' _列比較FGの実行よる色変化設定
    ''' </summary>
    ''' <param name="pFG">TRUE=OK, FALSE=NG</param>
    ''' <param name="pColNo"></param>
    ''' <remarks>2013.4</remarks>
    Protected Sub _列比較FG_ColColorSet(ByVal pFG As Boolean, ByVal pColNo As Integer)

        ' Each grid is checked on its own, because the two may have different column counts.
        If pColNo >= 0 And pColNo < _DGVL.ColumnCount Then

            If pFG = True Then
                _DGVL.Columns(pColNo).HeaderCell.Style = _cellStyle_Empty
            Else
                _DGVL.Columns(pColNo).HeaderCell.Style = _cellStyle_Wheat
            End If

        End If

        If pColNo >= 0 And pColNo < _DGVR.ColumnCount Then

            If pFG = True Then
                _DGVR.Columns(pColNo).HeaderCell.Style = _cellStyle_Empty
            Else
                _DGVR.Columns(pColNo).HeaderCell.Style = _cellStyle_Wheat
            End If

        End If

    End Sub

    ''' <summary>
    ''' 比較行開始位置の指定 (Onlyグリッド表示用)
    ''' </summary>
    ''' <param name="pDGVNo"></param>
    ''' <param name="pRowNo"></param>
    ''' <remarks>2012.11</remarks>
    Protected Sub _比較行開始位置_Set(ByVal pDGVNo As Integer, ByVal pRowNo As Integer)
        ' Clears wheat from row 0 to the old start row + 5, then paints rows 0 to the new start -
        ' 1. For an old start of 10 and a new one of 3, rows 0..15 are cleared and 0..2 painted.
        ' With a new start of 0 nothing is painted.
        Dim dgv As DataGridView = Nothing
        Dim W_LnNo As Integer
        If pDGVNo = cDGVR Then
            dgv = _DGVR
            W_LnNo = _StartLnR
            _StartLnR = pRowNo
        Else
            dgv = _DGVL
            W_LnNo = _StartLnL
            _StartLnL = pRowNo
        End If
        Call _HeaderRowsStyleSetToLine(dgv, _cellStyle_Empty, W_LnNo + 5)
        Call _HeaderRowsStyleSetToLine(dgv, _cellStyle_Wheat, pRowNo - 1)


    End Sub

    ''' <summary>
    ''' グリッド比較
    ''' </summary>
    ''' <param name="p部分一致数"></param>
    ''' <param name="p左のみ存在数"></param>
    ''' <param name="p右のみ存在数"></param>
    ''' <param name="pStatusBar"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function _グリッド比較(ByRef p部分一致数 As Integer, ByRef p左のみ存在数 As Integer, ByRef p右のみ存在数 As Integer, ByRef p左行数 As Integer, ByRef p右行数 As Integer, Optional ByRef pStatusBar As Label = Nothing) As Integer
        Dim c As Integer = 0
        Dim p As Double
        Dim SL As Integer
        Dim sr As Integer

        Dim strStatusBar As String = ""

        Dim RowMaxL As Integer
        Dim RowMaxR As Integer
        Dim Frm As Integer
        Dim AnsPL As Integer
        Dim AnsPR As Integer
        Dim 探索MaxFG As Boolean

        ' Clears the stop flag and sets comparison mode for 次検索.
        _CmpFG = True
        _CSV比較種別FG = True     'CSV比較

        If pStatusBar Is Nothing = False Then
            strStatusBar = pStatusBar.Text
        End If

        RowMaxL = _DGVL.RowCount
        RowMaxR = _DGVR.RowCount

        p部分一致数 = 0
        p左のみ存在数 = 0
        p右のみ存在数 = 0
        p左行数 = RowMaxL
        p右行数 = RowMaxR

        ' Both grids need rows. The counts are still returned before the error.
        If RowMaxL <= 0 Then
            MessageBox.Show("＜＜ ファイル読み込みエラー ＞＞" & vbNewLine & vbNewLine & _
                            "左側のグリッドにデータが表示されていません。" & vbNewLine, _
                            "ファイル比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        If RowMaxR <= 0 Then
            MessageBox.Show("＜＜ ファイル読み込みエラー ＞＞" & vbNewLine & vbNewLine & _
                            "右側のグリッドにデータが表示されていません。" & vbNewLine, _
                            "ファイル比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        If pStatusBar Is Nothing = False Then
            pStatusBar.Text = "変数初期化中。。"
            pStatusBar.Refresh()
        End If

        ' All per-row state is rebuilt, so any duplicate marks are lost.
        ReDim 対応行L(RowMaxL)
        ReDim 対応行R(RowMaxR)
        ReDim 判定L(RowMaxL)
        ReDim 判定R(RowMaxR)

        For F As Integer = 0 To RowMaxL
            対応行L(F) = -1
        Next

        For F As Integer = 0 To RowMaxR
            対応行R(F) = -1
        Next

        For F As Integer = 0 To RowMaxL
            判定L(F) = cDGV不一致
        Next

        For F As Integer = 0 To RowMaxR
            判定R(F) = cDGV不一致
        Next

        If pStatusBar Is Nothing = False Then
            pStatusBar.Text = "背景 初期化中。。   注意）行が多いと時間がかかります。"
            pStatusBar.Refresh()
        End If

        _DGVL.SuspendLayout()
        _DGVR.SuspendLayout()

        _DGVL.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        _DGVL.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        _DGVR.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        _DGVR.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

        If pStatusBar Is Nothing = False Then
            pStatusBar.Text = "左背景 初期化中。。   注意）行が多いと時間がかかります。"
            pStatusBar.Refresh()
        End If

        ' Cell styles are cleared cell by cell, which is slow for large grids, hence the status
        ' warnings.
        _ScreenDataStyleSet(_DGVL, _cellStyle_Empty)

        If pStatusBar Is Nothing = False Then
            pStatusBar.Text = "右背景 初期化中。。   注意）行が多いと時間がかかります。"
            pStatusBar.Refresh()
        End If

        _ScreenDataStyleSet(_DGVR, _cellStyle_Empty)

        If pStatusBar Is Nothing = False Then
            pStatusBar.Text = "ヘッダー背景色 初期化中"
            pStatusBar.Refresh()
        End If

        _HeaderRowsStyleSet(_DGVL, _cellStyle_Empty)
        _HeaderRowsStyleSet(_DGVR, _cellStyle_Empty)

        ' Headers of rows before each start row are marked wheat again after the full reset.
        _HeaderRowsStyleSetToLine(_DGVL, _cellStyle_Wheat, _StartLnL - 1)
        _HeaderRowsStyleSetToLine(_DGVR, _cellStyle_Wheat, _StartLnR - 1)

        SL = _StartLnL
        sr = _StartLnR

        _NextLineCnt = 0

        ' Runs while both pointers are inside their grids. Each pass either consumes a found match
        ' or steps both sides by one unmatched row.
        While SL <= RowMaxL - 1 And sr <= RowMaxR - 1

            c = c + 1
            If pStatusBar Is Nothing = False Then
                pStatusBar.Text = " " & _StartLnL + 1 & "/" & _StartLnR + 1 & " 比較実行中。。" & SL & "/" & RowMaxL & "  " & sr & "/" & RowMaxR
                pStatusBar.Refresh()
                If c Mod 5 = 0 Then
                    Application.DoEvents() '20150303
                End If
            End If

            If _CmpFG = False Then
                Frm = MessageBox.Show("比較作業を中止しますか ？", "CSV比較", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If Frm = DialogResult.Yes Then
                    _DGVL.ResumeLayout()
                    _DGVR.ResumeLayout()
                    _DGVL.Refresh()
                    _DGVR.Refresh()

                    If pStatusBar Is Nothing = False Then
                        pStatusBar.Text = ""
                    End If

                    Return -1
                End If
                _CmpFG = True
            End If


            ' Finds the best pair at or after (SL, sr). AnsPL and AnsPR receive the pair, and
            ' 探索MaxFG says whether the whole window was searched without success.
            p = _一致ポイント調査(SL, sr, AnsPL, AnsPR, 探索MaxFG, pStatusBar)

            ' Exact match. Rows skipped on the way become unmatched. With SL = 5 and AnsPL = 8,
            ' left rows 5..7 turn pink and add 3 to the left-only count. The walk then resumes
            ' after the pair.
            If p = 1 Then
                _背景色_不一致指定(cDGVL, SL, AnsPL - 1)
                _背景色_不一致指定(cDGVR, sr, AnsPR - 1)

                p左のみ存在数 = p左のみ存在数 + AnsPL - SL
                p右のみ存在数 = p右のみ存在数 + AnsPR - sr

                対応行L(AnsPL) = AnsPR
                対応行R(AnsPR) = AnsPL
                判定L(AnsPL) = cDGV完全一致
                判定R(AnsPR) = cDGV完全一致

                SL = AnsPL + 1
                sr = AnsPR + 1

                _NextLineCnt = 0

            ElseIf p < 1 And p >= _閾値 Then
                _背景色_不一致指定(cDGVL, SL, AnsPL - 1)
                _背景色_不一致指定(cDGVR, sr, AnsPR - 1)

                p左のみ存在数 = p左のみ存在数 + AnsPL - SL
                p右のみ存在数 = p右のみ存在数 + AnsPR - sr

                _背景色_部分一致指定(AnsPL, AnsPR)
                p部分一致数 = p部分一致数 + 1

                対応行L(AnsPL) = AnsPR
                対応行R(AnsPR) = AnsPL
                判定L(AnsPL) = cDGV部分一致
                判定R(AnsPR) = cDGV部分一致

                SL = AnsPL + 1
                sr = AnsPR + 1

                _NextLineCnt = 0

            Else

                ' No pair found. When the full window was searched, the failure counts toward
                ' _NextLineMax. In either case both current rows are marked unmatched and both
                ' pointers move on by one.
                If 探索MaxFG = True Then
                    If _NextLineCnt > _NextLineMax Then
                        MessageBox.Show("＜＜ 比較失敗 ＞＞" & vbNewLine & vbNewLine & _
                                        "指定された先の行まで、検索しましたが、" & vbNewLine & _
                                        "一致行が見つかりませんでした。" & vbNewLine & vbNewLine & _
                                        "左行比較起点= " & SL & vbNewLine & _
                                        "右行比較起点= " & sr & vbNewLine & vbNewLine & _
                                        "調査先行数 = " & _SearchRowMax, _
                                        "ファイル比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _DGVL.ResumeLayout()
                        _DGVR.ResumeLayout()
                        _DGVL.Refresh()
                        _DGVR.Refresh()

                        Return -1
                    End If

                    _背景色_不一致指定(cDGVL, SL, SL)
                    _背景色_不一致指定(cDGVR, sr, sr)

                    p左のみ存在数 = p左のみ存在数 + 1
                    p右のみ存在数 = p右のみ存在数 + 1

                    判定L(SL) = cDGV不一致
                    判定R(sr) = cDGV不一致

                    SL = SL + 1
                    sr = sr + 1

                    _NextLineCnt = _NextLineCnt + 1

                Else

                    _背景色_不一致指定(cDGVL, SL, SL)
                    _背景色_不一致指定(cDGVR, sr, sr)

                    p左のみ存在数 = p左のみ存在数 + 1
                    p右のみ存在数 = p右のみ存在数 + 1

                    判定L(SL) = cDGV不一致
                    判定R(sr) = cDGV不一致

                    SL = SL + 1
                    sr = sr + 1

                End If
            End If

        End While

        ' Rows left after either grid runs out are unmatched. When SL already equals RowMaxL, the
        ' range is empty and nothing is added.
        _背景色_不一致指定(cDGVL, SL, RowMaxL - 1)
        _背景色_不一致指定(cDGVR, sr, RowMaxR - 1)
        p左のみ存在数 = p左のみ存在数 + RowMaxL - SL
        p右のみ存在数 = p右のみ存在数 + RowMaxR - sr

        _DGVL.ResumeLayout()
        _DGVR.ResumeLayout()

        _DGVL.CurrentCell = Nothing
        _DGVR.CurrentCell = Nothing

        _DGVL.Refresh()
        _DGVR.Refresh()

        If pStatusBar Is Nothing = False Then
            pStatusBar.Text = ""
        End If

        ' Completed walk. The counts have been returned through the ByRef arguments.
        Return 1

    End Function

    ''' <summary>
    ''' 一致ポイント調査　（重複行でなく、行比較処理→　Ｌ比較行と一致可能性の最も高い　Ｒ行を探索する）
    ''' </summary>
    ''' <param name="pSpL">比較開始行 左</param>
    ''' <param name="pSpR">比較開始行 右</param>
    ''' <param name="pAnsPL">一致行 左</param>
    ''' <param name="pAnsPR">一致行 右</param>
    ''' <param name="pStatusBar">ステータスバー制御</param>
    ''' <returns>一致行ポイント</returns>
    ''' <remarks>2012.11</remarks>
    Protected Function _一致ポイント調査(ByVal pSpL As Integer, ByVal pSpR As Integer, ByRef pAnsPL As Integer, ByRef pAnsPR As Integer, ByRef p探索MaxFG As Boolean, Optional ByRef pStatusBar As Label = Nothing) As Double
        Dim c As Integer
        Dim row1max As Integer
        Dim row2max As Integer
        Dim p As Double
        Dim Pointer1 As Integer
        Dim Pointer2 As Integer
        Dim strStatusBar As String = ""

        Dim MaxP As Double = 0

        If pStatusBar Is Nothing = False Then
            strStatusBar = pStatusBar.Text
        End If

        ' Returns the best score found, 1 for an exact row. AnsPL and AnsPR stay -1 when no pair
        ' reaches the threshold.
        p探索MaxFG = False

        Pointer1 = pSpL
        Pointer2 = pSpR

        pAnsPL = -1
        pAnsPR = -1

        row1max = _DGVL.RowCount
        row2max = _DGVR.RowCount

        ' A start row past the end returns -1, which is below any threshold.
        If pSpL > row1max - 1 Then
            Return -1
        End If
        If pSpR > row2max - 1 Then
            Return -1
        End If

        ' For c from 0 to _SearchRowMax it tries left pSpL against right pSpR + c, then left pSpL
        ' + c against right pSpR. For pSpL = 4 and pSpR = 7, c = 1 tries (4, 8) and then (5, 7).
        ' At c = 0 both pairs are the same, so only one of them is compared, chosen by which grid
        ' is longer.
        For c = 0 To _SearchRowMax

            If pStatusBar Is Nothing = False Then
                pStatusBar.Text = strStatusBar & "       探索= " & c
                pStatusBar.Refresh()
            End If

            If c = 0 And row1max > row2max Then

            Else
                ' Reaching the end of a grid returns the best score so far, without setting the
                ' window flag.
                If Pointer2 + c > row2max - 1 Then
                    Return MaxP
                End If

                p = _行比較(pSpL, Pointer2 + c)

                ' The first exact match returns at once. A partial one is kept only if strictly
                ' better, so among equal scores the earliest wins.
                If p = 1 Then
                    pAnsPL = pSpL
                    pAnsPR = Pointer2 + c
                    Return 1
                ElseIf p < 1 And p >= _閾値 Then
                    If p > MaxP Then
                        pAnsPL = pSpL
                        pAnsPR = Pointer2 + c
                        MaxP = p
                    End If
                End If
            End If

            If c = 0 And row1max <= row2max Then

            Else
                If Pointer1 + c > row1max - 1 Then
                    Return MaxP
                End If

                p = _行比較(Pointer1 + c, pSpR)

                If p = 1 Then
                    pAnsPL = Pointer1 + c
                    pAnsPR = pSpR
                    Return 1
                ElseIf p < 1 And p >= _閾値 Then
                    If p > MaxP Then
                        pAnsPL = Pointer1 + c
                        pAnsPR = pSpR
                        MaxP = p

                    End If
                End If
            End If
        Next

        ' The flag is set only when the whole window passed without any pair at the threshold.
        If MaxP < _閾値 Then
            '探索行最大での異常終了
            p探索MaxFG = True
        End If

        Return MaxP

    End Function

    ''' <summary>
    ''' 行比較
    ''' </summary>
    ''' <param name="pLnoL"></param>
    ''' <param name="pLnoR"></param>
    ''' <returns></returns>
    ''' <remarks>2012.10</remarks>
    Protected Function _行比較(ByVal pLnoL As Integer, ByVal pLnoR As Integer) As Double

        Dim c As Integer = 0
        Dim cmpCnt As Integer
        Dim hitCnt As Integer = 0
        Dim col2max As Integer

        ' Only columns present in both grids are compared.
        If _DGVL.ColumnCount >= _DGVR.ColumnCount Then
            col2max = _DGVR.ColumnCount
        Else
            col2max = _DGVL.ColumnCount
        End If

        For cmpCnt = 0 To col2max - 1

            ' c counts compared columns. Values are compared as strings, DBNull as empty. A
            ' comparison that throws counts as not equal. For example, 4 equal out of 5 flagged
            ' columns give 0.8, a partial match at threshold 0.7.
            If _列比較FG(cmpCnt) = True Then

                c = c + 1
                Try
                    If CStr(_CvNull(_DGVL(cmpCnt, pLnoL).Value)) = CStr(_CvNull(_DGVR(cmpCnt, pLnoR).Value)) Then
                        hitCnt = hitCnt + 1
                    End If
                Catch ex As Exception

                End Try
            End If
        Next

        ' With no flagged column, -1 is returned, which never reaches the threshold.
        If c = 0 Then
            Return -1
        Else

            Return hitCnt / c

        End If

    End Function

    ''' <summary>
    ''' 背景色設定（異なる色)
    ''' </summary>
    ''' <param name="pDGVNo"></param>
    ''' <param name="pSLno"></param>
    ''' <param name="pELno"></param>
    ''' <remarks>2012.11</remarks>
    Protected Sub _背景色_不一致指定(ByVal pDGVNo As Integer, ByVal pSLno As Integer, ByVal pELno As Integer)
        Dim dgv As DataGridView = Nothing
        Dim i As Integer
        ' An empty range does nothing. This covers a match found right at the pointer, where the
        ' end is start - 1.
        If pSLno > pELno Then Exit Sub

        If pDGVNo = cDGVR Then
            dgv = _DGVR
        Else
            dgv = _DGVL
        End If

        For i = pSLno To pELno
            _RowStyleSet(dgv, i, _cellStyle_Pink)
            dgv.Rows(i).HeaderCell.Style = _cellStyle_Pink
        Next

    End Sub

    ''' <summary>
    ''' 背景色設定（黄色) 部分一致
    ''' </summary>
    ''' <param name="pLnoL"></param>
    ''' <param name="pLnoR"></param>
    ''' <remarks>2012.10</remarks>
    Protected Sub _背景色_部分一致指定(ByVal pLnoL As Integer, ByVal pLnoR As Integer)
        Dim c As Integer = 0
        Dim cmpCnt As Integer
        Dim hitCnt As Integer = 0
        Dim col2max As Integer

        If _DGVL.ColumnCount >= _DGVR.ColumnCount Then
            col2max = _DGVR.ColumnCount
        Else
            col2max = _DGVL.ColumnCount
        End If

        ' Marks every flagged shared column whose values differ, in both rows. A comparison that
        ' throws is treated as a difference.
        For cmpCnt = 0 To col2max - 1
            If _列比較FG(cmpCnt) = True Then
                Try
                    If CStr(_CvNull(_DGVL(cmpCnt, pLnoL).Value)) <> CStr(_CvNull(_DGVR(cmpCnt, pLnoR).Value)) Then
                        _DGVL(cmpCnt, pLnoL).Style = _cellStyle_Yellow
                        _DGVR(cmpCnt, pLnoR).Style = _cellStyle_Yellow
                    End If
                Catch ex As Exception
                    _DGVL(cmpCnt, pLnoL).Style = _cellStyle_Yellow
                    _DGVR(cmpCnt, pLnoR).Style = _cellStyle_Yellow
                End Try
            End If
        Next

        _DGVL.Rows(pLnoL).HeaderCell.Style = _cellStyle_Yellow
        _DGVR.Rows(pLnoR).HeaderCell.Style = _cellStyle_Yellow

    End Sub

    ''' <summary>
    ''' DBNull→ 空白変換
    ''' </summary>
    ''' <param name="pVal"></param>
    ''' <returns></returns>
    ''' <remarks>2013.4</remarks>
    Protected Function _CvNull(ByRef pVal As Object) As Object

        ' DataTable cells for missing fields hold DBNull, which CStr cannot convert, so it is
        ' turned into an empty string before comparing.
        If IsDBNull(pVal) = True Then
            Return ""
        Else
            Return pVal
        End If

    End Function

    Protected Sub _cellStyle初期化()
        _cellStyle_Empty.BackColor = Color.Empty '白（標準の背景色）
        _cellStyle_Yellow.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFFF9F")  '比較時の黄色
        _cellStyle_Wheat.BackColor = Color.Wheat  'Wheat 色
        _cellStyle_Pink.BackColor = Color.Pink   'Pink 色

    End Sub

    Protected Sub _RowStyleSet(ByRef pDGV As DataGridView, ByVal pLno As Integer, ByVal pcellStyle As DataGridViewCellStyle)
        Dim c As Integer
        For c = 0 To pDGV.ColumnCount - 1
            pDGV(c, pLno).Style = pcellStyle
        Next
    End Sub

    Protected Sub _HeaderRowsStyleSet(ByRef pDGV As DataGridView, ByVal pcellStyle As DataGridViewCellStyle)
        Dim c As Integer
        For c = 0 To pDGV.RowCount - 1
            pDGV.Rows(c).HeaderCell.Style = pcellStyle
        Next

    End Sub

    Protected Sub _HeaderRowsStyleSetToLine(ByRef pDGV As DataGridView, ByVal pcellStyle As DataGridViewCellStyle, ByVal pLineNo As Integer)
        Dim i As Integer
        ' The end row is clamped to the last row. A negative end, or a grid without rows, paints
        ' nothing.
        If pLineNo > pDGV.RowCount - 1 Then
            pLineNo = pDGV.RowCount - 1
        End If
        For i = 0 To pLineNo
            pDGV.Rows(i).HeaderCell.Style = pcellStyle
        Next

    End Sub


    Protected Sub _ScreenDataStyleSet(ByRef pDGV As DataGridView, ByVal pcellStyle As DataGridViewCellStyle)
        Dim r As Integer
        Dim c As Integer

        ' Sets every cell's style, so the cost grows with rows × columns.
        For r = 0 To pDGV.RowCount - 1
            For c = 0 To pDGV.ColumnCount - 1
                pDGV(c, r).Style = pcellStyle
            Next
        Next

    End Sub

    ''' <summary>
    ''' The first row shown in pDGV. Under Mono, FirstDisplayedScrollingRowIndex neither follows the
    ''' view nor moves it; making a row the current cell scrolls it into view, at the top when it is
    ''' above the view and at the bottom when below, so a row a screen below the asked one is used.
    ''' Never the last row: Mono then runs the scroll bar to its end, past the last row, and the
    ''' mouse wheel seems dead until it is back. The grid's Scroll events during the move would set
    ''' the other grid, and that one this grid again while it is still moving: they are let pass.
    ''' </summary>
    Protected Property _先頭表示行(ByVal pDGV As DataGridView) As Integer
        Get
            ' Hit-tests a point just inside the top-left corner under the column headers. It gives
            ' -1 when no row is there, as in an empty grid.
            Return pDGV.HitTest(1, pDGV.ColumnHeadersHeight + 1).RowIndex
        End Get
        Set(ByVal value As Integer)
            If _先頭表示行移動中 Then Exit Property
            ' The standard property is tried first. If the view already shows the row at the top,
            ' nothing else is needed.
            pDGV.FirstDisplayedScrollingRowIndex = value
            Dim Top As Integer = _先頭表示行(pDGV)
            If Top = value Then Exit Property
            ' Moving down, the first target is a screen below the asked row, capped at RowCount -
            ' 2. For value 50, 20 displayed rows and 1000 rows, the target is 69, so row 69
            ' scrolls to the bottom and 50 ends up at the top. Moving up, the row itself is used.
            If value > Top Then value = Math.Min(value + pDGV.DisplayedRowCount(False) - 1, pDGV.RowCount - 2)
            _セル経由表示移動(pDGV, pDGV(Math.Max(_先頭表示列(pDGV), 0), value))
        End Set
    End Property

    ''' <summary>
    ''' The first column shown in pDGV. Under Mono, FirstDisplayedScrollingColumnIndex neither follows the
    ''' view nor moves it, and Columns.Clear keeps the view's first column, which painting fewer columns
    ''' then reads. A cell made current is scrolled into view, at the left when it is left of the view and
    ''' at the right when right of it, so the view is first taken a screen past the asked column. Never to
    ''' the last column: from there Mono scrolls back to the wrong place. A grid without rows has no cell
    ''' to make current: its table lends it a row for the move.
    ''' </summary>
    Protected Property _先頭表示列(ByVal pDGV As DataGridView) As Integer
        Get
            ' Hit-tests a point just right of the row headers and below the column headers. It
            ' gives -1 when no cell is there.
            Return pDGV.HitTest(pDGV.RowHeadersWidth + 1, pDGV.ColumnHeadersHeight + 1).ColumnIndex
        End Get
        Set(ByVal value As Integer)
            If _先頭表示行移動中 Then Exit Property
            Dim Row As Integer = _先頭表示行(pDGV)
            Dim FirstColumn As Integer = _先頭表示列(pDGV)
            ' The recursive call runs with the lent row present. The row is then removed, and Row,
            ' still negative, ends the outer call.
            If Row < 0 AndAlso TypeOf pDGV.DataSource Is DataTable Then
                Dim Lent As DataRow = DirectCast(pDGV.DataSource, DataTable).Rows.Add()
                _先頭表示列(pDGV) = value
                Lent.Table.Rows.Remove(Lent)
            End If
            If Row < 0 Or FirstColumn = value Then Exit Property
            If value > FirstColumn Then
                ' For value 10, 8 displayed columns and 40 columns, the cell in column 18 is made
                ' current first and then the one in column 10, which leaves 10 at the left.
                _セル経由表示移動(pDGV, pDGV(Math.Min(value + pDGV.DisplayedColumnCount(False), pDGV.ColumnCount - 2), Row), pDGV(value, Row))
            Else
                _セル経由表示移動(pDGV, pDGV(value, Row))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Makes each of pCells the current cell in turn, which scrolls it into view, and then none. The grid's
    ''' Scroll events meanwhile are let pass (_先頭表示行移動中), so the other grid is not set while this one moves.
    ''' </summary>
    Private Sub _セル経由表示移動(ByVal pDGV As DataGridView, ByVal ParamArray pCells() As DataGridViewCell)
        ' Finally clears the flag even if setting a cell throws, so scroll syncing never stays
        ' blocked.
        _先頭表示行移動中 = True
        Try
            For Each Cell As DataGridViewCell In pCells
                pDGV.CurrentCell = Cell
            Next
            pDGV.CurrentCell = Nothing
        Finally
            _先頭表示行移動中 = False
        End Try
    End Sub

    Protected Sub _HScroll(ByVal pDGVNo As Integer)
        ' Top rows are read before either grid moves.
        Dim SL As Integer = _先頭表示行(_DGVL)
        Dim SR As Integer = _先頭表示行(_DGVR)

        Dim Lp As Integer
        Try

            If pDGVNo = cDGVL Then
                ' The row below the top is the one aligned. If left top 9 has 対応行L(10) = 14, the
                ' right top becomes 13. Unmatched rows (-1) and a match to row 0 give values below
                ' 0 and are skipped.
                If SL + 1 < 対応行L.Length Then
                    Lp = 対応行L(SL + 1)
                    If Lp - 1 > -1 Then
                        _先頭表示行(_DGVR) = Lp - 1
                    End If
                End If

                ' Columns follow from left to right only when both grids report a first column.
                ' The other direction checks only the source grid.
                If _先頭表示列(_DGVL) > -1 And _先頭表示列(_DGVR) > -1 Then
                    _先頭表示列(_DGVR) = _先頭表示列(_DGVL)
                End If

            Else
                If SR + 1 < 対応行R.Length Then
                    Lp = 対応行R(SR + 1)
                    If Lp - 1 > -1 Then
                        _先頭表示行(_DGVL) = Lp - 1
                    End If
                End If

                If _先頭表示列(_DGVR) > -1 Then
                    _先頭表示列(_DGVL) = _先頭表示列(_DGVR)
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' 次検索
    ''' </summary>
    ''' <returns>1=検索先有　0=検索先無</returns>
    ''' <remarks>2012.10</remarks>
    Protected Function _次検索() As Integer

        ' Starts two rows below the current tops, because the row just below the top is the one
        ' the previous stop aligned.
        Dim SL As Integer = _先頭表示行(_DGVL)
        Dim SR As Integer = _先頭表示行(_DGVR)
        Dim m As Boolean
        Dim LI As Integer
        Dim RI As Integer
        Dim LI1 As Integer
        Dim RI1 As Integer

        LI = SL
        RI = SR
        LI1 = SL + 2
        RI1 = SR + 2

        m = False

        While LI1 <= _DGVL.RowCount - 1 And RI1 <= _DGVR.RowCount - 1

            ' Full matches only advance LI and RI as the last aligned pair. The first partial pair
            ' or unmatched row stops the walk.
            If 判定L(LI1) = cDGV完全一致 And 判定R(RI1) = cDGV完全一致 Then
                LI = LI1
                RI = RI1

            ElseIf (判定L(LI1) = cDGV部分一致) And (判定R(RI1) = cDGV部分一致) Then
                _先頭表示行(_DGVL) = LI1 - 1
                _先頭表示行(_DGVR) = RI1 - 1
                m = True
                Exit While
            ElseIf 判定L(LI1) = cDGV不一致 Then
                _先頭表示行(_DGVL) = LI1 - 1
                _先頭表示行(_DGVR) = RI
                m = True
                Exit While
            ElseIf 判定R(RI1) = cDGV不一致 Then
                _先頭表示行(_DGVL) = LI
                _先頭表示行(_DGVR) = RI1 - 1
                m = True
                Exit While
            End If

            LI1 = LI1 + 1
            RI1 = RI1 + 1
        End While

        _DGVL.Refresh()
        _DGVR.Refresh()

        ' No difference found before either grid ends: a message is shown and 0 returned.
        If m = False Then
            MessageBox.Show("  次相違点 検索終了" & vbNewLine & vbNewLine & _
                            "相違点は、見つかりませんでした。", "ファイル比較", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return 0
        End If

        Return 1

    End Function

    ''' <summary>
    ''' 次検索（重複行のみ）
    ''' </summary>
    ''' <param name="pDGVNo">0=L 1=R</param>
    ''' <returns>1=検索先有　0=検索先無 エラー時-1（グリッドにデータが表示されていません）</returns>
    ''' <remarks>2013.1.25</remarks>
    Protected Function _次検索_重複行(ByVal pDGVNo As Integer) As Integer
        Dim dgv As DataGridView = Nothing
        If pDGVNo = cDGVR Then
            dgv = _DGVR

            If dgv.RowCount <= 0 Then
                MessageBox.Show("＜＜ ファイル読み込みエラー ＞＞" & vbNewLine & vbNewLine & _
                                "右側のグリッドにデータが表示されていません。" & vbNewLine, _
                                "ファイル比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If

        Else
            dgv = _DGVL

            If dgv.RowCount <= 0 Then
                MessageBox.Show("＜＜ ファイル読み込みエラー ＞＞" & vbNewLine & vbNewLine & _
                                "左側のグリッドにデータが表示されていません。" & vbNewLine, _
                                "ファイル比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If

        End If

        ' Searches from two rows below the top for any duplicate mark, 1 or 2, and shows the hit
        ' one row below the top.
        Dim SL As Integer = _先頭表示行(dgv)
        Dim LI As Integer = SL
        Dim LI2 As Integer = SL + 2
        Dim m As Boolean = False

        Do While LI2 <= dgv.RowCount - 1

            If pDGVNo = cDGVR Then
                If 判定R(LI2) >= c重複行1 Then
                    'OK
                    _先頭表示行(dgv) = LI2 - 1
                    m = True
                    Exit Do
                End If

            Else
                If 判定L(LI2) >= c重複行1 Then
                    'OK
                    _先頭表示行(dgv) = LI2 - 1
                    m = True
                    Exit Do
                End If
            End If
            LI2 = LI2 + 1
        Loop

        dgv.Refresh()
        _DGVR.Refresh()

        If m = False Then
            MessageBox.Show("  次相違点 検索終了" & vbNewLine & vbNewLine & _
                            "相違点は、見つかりませんでした。", "ファイル比較", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return 0
        End If

        Return 1

    End Function

    ''' <summary>
    ''' 重複行調査　（連続行）
    ''' </summary>
    ''' <param name="pDGVNo">0=L　1=R</param>
    ''' <param name="p重複件数">重複件数</param>
    ''' <param name="p全行数">全行数</param>
    ''' <param name="pStatusBar"></param>
    ''' <returns>-1=異常 1=正常</returns>
    ''' <remarks>2012.10</remarks>
    Protected Function _重複行調査(ByVal pDGVNo As Integer, ByRef p重複件数 As Integer, ByRef p全行数 As Integer, Optional ByRef pStatusBar As Label = Nothing) As Integer

        Dim L数 As Integer
        Dim R数 As Integer
        Dim p As Double
        Dim dgv As DataGridView = Nothing
        Dim WMax As Integer
        Dim strStatusBar As String = ""
        Dim L As Integer
        Dim Frm As Integer

        p = 0

        If pStatusBar Is Nothing = False Then
            strStatusBar = pStatusBar.Text
        End If

        L数 = _DGVL.RowCount
        R数 = _DGVR.RowCount

        p重複件数 = 0
        p全行数 = 0

        ' Clears the stop flag and switches 次検索 to duplicate search.
        _CmpFG = True '20130523　中止fg clear
        _CSV比較種別FG = False  '重複調査

        If pDGVNo = cDGVR Then
            If R数 <= 0 Then
                MessageBox.Show("＜＜ ファイル読み込みエラー ＞＞" & vbNewLine & vbNewLine & _
                                "右側のグリッドにデータが表示されていません。" & vbNewLine, _
                                "ファイル比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If
            dgv = _DGVR
        Else
            If L数 <= 0 Then
                MessageBox.Show("＜＜ ファイル読み込みエラー ＞＞" & vbNewLine & vbNewLine & _
                                "左側のグリッドにデータが表示されていません。" & vbNewLine, _
                                "ファイル比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If
            dgv = _DGVL
        End If

        ' Per-row state of both grids is rebuilt, so the pairing from an earlier comparison is
        ' lost.
        ReDim 対応行L(L数)
        ReDim 対応行R(R数)
        ReDim 判定L(L数)
        ReDim 判定R(R数)

        For F As Integer = 0 To L数
            対応行L(F) = -1
        Next

        For F As Integer = 0 To R数
            対応行R(F) = -1
        Next

        For F As Integer = 0 To L数
            判定L(F) = 0
        Next

        For F As Integer = 0 To R数
            判定R(F) = 0
        Next

        If pStatusBar Is Nothing = False Then
            pStatusBar.Text = "背景 初期化中。。"
            pStatusBar.Refresh()
        End If

        _DGVL.SuspendLayout()
        _DGVR.SuspendLayout()

        ' Both grids are cleared, even though only one is examined.
        _ScreenDataStyleSet(_DGVL, _cellStyle_Empty)
        _ScreenDataStyleSet(_DGVR, _cellStyle_Empty)

        _HeaderRowsStyleSet(_DGVL, _cellStyle_Empty)
        _HeaderRowsStyleSet(_DGVR, _cellStyle_Empty)


        WMax = dgv.RowCount

        ' Compares each row with the next one. p全行数 ends at RowCount - 1, the number of pairs
        ' examined.
        For L = 0 To dgv.RowCount - 2

            p全行数 = p全行数 + 1

            If pStatusBar Is Nothing = False Then
                If L Mod 100 = 0 Then
                    pStatusBar.Text = "比較実行中。。" & L & "/" & WMax
                    pStatusBar.Refresh()
                End If
                If L Mod 400 = 0 Then
                    Application.DoEvents() '追加
                End If
            End If

            If _CmpFG = False Then
                Frm = MessageBox.Show("比較作業を中止しますか ？", "CSV比較", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If Frm = DialogResult.Yes Then
                    _DGVL.ResumeLayout()
                    _DGVR.ResumeLayout()
                    _DGVL.Refresh()
                    _DGVR.Refresh()

                    If pStatusBar Is Nothing = False Then
                        pStatusBar.Text = ""
                    End If

                    Return -1
                End If
                _CmpFG = True
            End If

            p = _前後行比較(pDGVNo, L, L + 1)

            ' Only a score of 1 counts, all flagged columns equal. The -1 for no flagged column
            ' never matches.
            If p > 0.9999999 Then
                p重複件数 = p重複件数 + 1
                ' For equal rows 3, 4 and 5: L = 3 marks 3 as 1 and 4 as 2, then L = 4 marks 4 as
                ' 1 and 5 as 2. The count becomes 2, and row 4 ends as 1.
                If pDGVNo = cDGVR Then
                    判定R(L) = c重複行1
                    判定R(L + 1) = c重複行2
                    _背景色_不一致指定(pDGVNo, L, L + 1)
                Else
                    判定L(L) = c重複行1
                    判定L(L + 1) = c重複行2
                    _背景色_不一致指定(pDGVNo, L, L + 1)
                End If
            End If
        Next L

        _DGVL.ResumeLayout()
        _DGVR.ResumeLayout()
        Return 1

    End Function


    ''' <summary>
    ''' 重複行調査　（離散行同一判定）
    ''' </summary>
    ''' <param name="pDGVNo">0=L　1=R</param>
    ''' <param name="p重複件数">重複件数</param>
    ''' <param name="p全行数">全行数</param>
    ''' <param name="pStatusBar"></param>
    ''' <returns>-1=異常 1=正常</returns>
    ''' <remarks>2012.10</remarks>
    Protected Function _離散重複行調査(ByVal pDGVNo As Integer, ByRef p重複件数 As Integer, ByRef p全行数 As Integer, Optional ByRef pStatusBar As Label = Nothing) As Integer
        Dim L数 As Integer
        Dim R数 As Integer
        Dim p As Double
        Dim dgv As DataGridView = Nothing
        Dim WMax As Integer
        Dim strStatusBar As String = ""
        Dim L As Integer
        Dim R As Integer
        Dim Frm As Integer

        p = 0

        If pStatusBar Is Nothing = False Then
            strStatusBar = pStatusBar.Text
        End If

        L数 = _DGVL.RowCount
        R数 = _DGVR.RowCount

        p重複件数 = 0
        p全行数 = 0

        _CmpFG = True '20130523　中止fg clear
        _CSV比較種別FG = False  '重複調査

        If pDGVNo = cDGVR Then
            If R数 <= 0 Then
                MessageBox.Show("＜＜ ファイル読み込みエラー ＞＞" & vbNewLine & vbNewLine & _
                                "右側のグリッドにデータが表示されていません。" & vbNewLine, _
                                "ファイル比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If
            dgv = _DGVR
        Else
            If L数 <= 0 Then
                MessageBox.Show("＜＜ ファイル読み込みエラー ＞＞" & vbNewLine & vbNewLine & _
                                "左側のグリッドにデータが表示されていません。" & vbNewLine, _
                                "ファイル比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If
            dgv = _DGVL
        End If

        ReDim 対応行L(L数)
        ReDim 対応行R(R数)
        ReDim 判定L(L数)
        ReDim 判定R(R数)

        For F As Integer = 0 To L数
            対応行L(F) = -1
        Next

        For F As Integer = 0 To R数
            対応行R(F) = -1
        Next

        For F As Integer = 0 To L数
            判定L(F) = 0
        Next

        For F As Integer = 0 To R数
            判定R(F) = 0
        Next

        If pStatusBar Is Nothing = False Then
            pStatusBar.Text = "背景 初期化中。。"
            pStatusBar.Refresh()
        End If

        _DGVL.SuspendLayout()
        _DGVR.SuspendLayout()

        _ScreenDataStyleSet(_DGVL, _cellStyle_Empty)
        _ScreenDataStyleSet(_DGVR, _cellStyle_Empty)

        _HeaderRowsStyleSet(_DGVL, _cellStyle_Empty)
        _HeaderRowsStyleSet(_DGVR, _cellStyle_Empty)


        WMax = dgv.RowCount

        ' Every pair L < R is compared, so n rows cost n(n - 1)/2 comparisons: 499,500 for 1000
        ' rows.
        For L = 0 To dgv.RowCount - 2

            p全行数 = p全行数 + 1

            Application.DoEvents() '追加
            For R = L + 1 To dgv.RowCount - 1
                If pStatusBar Is Nothing = False Then
                    If R Mod 100 = 0 Then
                        pStatusBar.Text = "比較実行中。。" & R & "/" & L & "/" & WMax
                        pStatusBar.Refresh()
                    End If
                    If R Mod 400 = 0 Then
                        Application.DoEvents()
                    End If
                End If

                If _CmpFG = False Then
                    Frm = MessageBox.Show("比較作業を中止しますか ？", "CSV比較", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If Frm = DialogResult.Yes Then
                        _DGVL.ResumeLayout()
                        _DGVR.ResumeLayout()
                        _DGVL.Refresh()
                        _DGVR.Refresh()

                        If pStatusBar Is Nothing = False Then
                            pStatusBar.Text = ""
                        End If

                        Return -1
                    End If
                    _CmpFG = True
                End If

                p = _前後行比較(pDGVNo, L, R)

                ' Each equal pair counts once, so three identical rows give 3. A row marked 2 is
                ' marked 1 again once it becomes L.
                If p > 0.9999999 Then
                    p重複件数 = p重複件数 + 1
                    If pDGVNo = cDGVR Then
                        判定R(L) = c重複行1
                        判定R(R) = c重複行2
                        _背景色_不一致指定(pDGVNo, L, L)
                        _背景色_不一致指定(pDGVNo, R, R)
                    Else
                        判定L(L) = c重複行1
                        判定L(R) = c重複行2
                        _背景色_不一致指定(pDGVNo, L, L)
                        _背景色_不一致指定(pDGVNo, R, R)
                    End If
                End If
            Next R
        Next L

        _DGVL.ResumeLayout()
        _DGVR.ResumeLayout()
        Return 1

    End Function

    ''' <summary>
    ''' 前後行比較
    ''' </summary>
    ''' <param name="pDGVNo">0=左側DataGridView 1=右側DataGridView</param>
    ''' <param name="pLno1">行１</param>
    ''' <param name="pLno2">行２</param>
    ''' <returns>一致率</returns>
    ''' <remarks>2012.10</remarks>
    Protected Function _前後行比較(ByVal pDGVNo As Integer, ByVal pLno1 As Integer, ByVal pLno2 As Integer) As Double
        Dim c As Integer = 0
        Dim d As Integer
        Dim E As Integer
        Dim cmpCnt As Integer
        Dim hitCnt As Integer = 0

        Dim dgv As DataGridView = Nothing

        d = 0
        hitCnt = 0

        If pDGVNo = cDGVR Then
            dgv = _DGVR
        Else
            dgv = _DGVL
        End If

        ' All columns of the chosen grid are considered, and only flagged ones are compared.
        d = dgv.ColumnCount
        E = dgv.RowCount

        If E < pLno1 Or E < pLno2 Then
            Return -1
        End If

        For cmpCnt = 0 To d - 1
            If _列比較FG(cmpCnt) = True Then
                c = c + 1
                Try
                    If CStr(_CvNull(dgv(cmpCnt, pLno1).Value)) = CStr(_CvNull(dgv(cmpCnt, pLno2).Value)) Then
                        hitCnt = hitCnt + 1
                    End If
                Catch ex As Exception

                End Try
            End If
        Next

        ' Score is equal columns ÷ flagged columns, or -1 when none is flagged.
        If c = 0 Then
            Return -1
        Else

            Return hitCnt / c

        End If

    End Function

    ''' <summary>
    ''' DataGridView行をＣＳＶに変換
    ''' </summary>
    ''' <param name="pDGVNo">0=L　1=R</param>
    ''' <param name="pLno">グリッド行番号</param>
    ''' <returns>ＣＳＶ</returns>
    ''' <remarks>2013.1</remarks>
    Protected Function _GetLineToCSV(ByVal pDGVNo As Integer, ByVal pLno As Integer) As String
        Dim c As Integer = 0
        Dim E As Integer

        Dim dgv As DataGridView = Nothing
        Dim strCSV As String = ""

        If pDGVNo = cDGVR Then
            dgv = _DGVR
        Else
            dgv = _DGVL
        End If

        ' Values are trimmed and joined with the delimiter. DBNull cells become empty text.
        c = dgv.ColumnCount
        E = dgv.RowCount

        ' A row number from RowCount up returns "".
        If E <= pLno Then
            Return ""
        End If


        strCSV = ""

        For F As Integer = 0 To c - 1

            If F > 0 Then
                strCSV = strCSV & _区切文字
            End If

            If _CSVType = 0 Then
                strCSV = strCSV & dgv(F, pLno).Value.ToString.Trim

            Else
                strCSV = strCSV & """" & dgv(F, pLno).Value.ToString.Trim & """"

            End If
        Next

        Return strCSV

    End Function

    ''' <summary>
    ''' Font size, line height and column width cap are not saved. The delimiter is kept as its
    ''' character code, because the reader trims strings and a tab would be lost.
    ''' </summary>
    Protected Sub _レジストリ保存()
        Dim rt As Integer

        ' Each call reports its own failure in a message box, so the return values are not
        ' checked. Integers are stored as DWORD values and the other types through SetValue's
        ' default text form, which _レジストリ読込 converts back on assignment.
        rt = _AtRegistrySet(_RgAppName, _RgKeyName, "CmpColMax", _CmpColMax)
        rt = _AtRegistrySet(_RgAppName, _RgKeyName, "閾値", _閾値)

        rt = _AtRegistrySet(_RgAppName, _RgKeyName, "SearchRowMax", _SearchRowMax)


        rt = _AtRegistrySet(_RgAppName, _RgKeyName, "CSVHeaderFG", _CSVHeaderFG)
        rt = _AtRegistrySet(_RgAppName, _RgKeyName, "CSVType", _CSVType)
        rt = _AtRegistrySet(_RgAppName, _RgKeyName, "CSV読込方法", _CSV読込方法)

        rt = _AtRegistrySet(_RgAppName, _RgKeyName, "ColAutoSizeFg", _ColAutoSizeFg)

        rt = _AtRegistrySet(_RgAppName, _RgKeyName, "NextLineMax", _NextLineMax)
        ' Stores the first character's code, for example 44 for a comma or 9 for a tab.
        rt = _AtRegistrySet(_RgAppName, _RgKeyName, "区切文字", AscW(_区切文字))

    End Sub

    Protected Sub _レジストリ読込()

        ' Each setting falls back to its default when the key or value is missing. Setters' range
        ' checks are bypassed here.
        _CmpColMax = _AtRegistryRead(_RgAppName, _RgKeyName, "CmpColMax", 500)
        _閾値 = _AtRegistryRead(_RgAppName, _RgKeyName, "閾値", 0.7)
        _SearchRowMax = _AtRegistryRead(_RgAppName, _RgKeyName, "SearchRowMax", 200)

        _CSVHeaderFG = _AtRegistryRead(_RgAppName, _RgKeyName, "CSVHeaderFG", True)
        _CSVType = _AtRegistryRead(_RgAppName, _RgKeyName, "CSVType", 0)
        _CSV読込方法 = _AtRegistryRead(_RgAppName, _RgKeyName, "CSV読込方法", 2)

        _ColAutoSizeFg = _AtRegistryRead(_RgAppName, _RgKeyName, "ColAutoSizeFg", True)
        _NextLineMax = _AtRegistryRead(_RgAppName, _RgKeyName, "NextLineMax", 10)
        ' The stored code is turned back into a character. A missing value gives a comma.
        _区切文字 = ChrW(_AtRegistryRead(_RgAppName, _RgKeyName, "区切文字", AscW(",")))

    End Sub

    Protected Function _AtRegistrySet(ByVal pAppName As String, _
                                      ByVal pKeyName As String, _
                                      ByVal pSetValueName As String, _
                                      ByVal plocation As Object) As Integer
        Return _AtRegistrySet(pAppName.Trim & "\" & pKeyName.Trim, pSetValueName, plocation)
    End Function

    Protected Function _AtRegistrySet(ByVal pKeyName As String, _
                                      ByVal pSetValueName As String, _
                                      ByVal plocation As Object) As Integer
        Dim bn As String
        Dim Reg As Microsoft.Win32.RegistryKey
        ' CreateSubKey opens the key or creates it, so the first save also builds the path under
        ' HKCU\Software\At.
        bn = "Software\At\" & pKeyName.Trim
        Try
            Reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(bn, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
            Reg.SetValue(pSetValueName, plocation)
            Reg.Close()
            Return 1
        Catch ex As Exception
            MsgBox("RegistrySet Error " & ex.Message)
            Return -1
        End Try
    End Function

    Protected Function _AtRegistryRead(ByVal pAppName As String, _
                                          ByVal pKeyName As String, _
                                          ByVal pGetValueName As String, _
                                          ByVal pDefault As Object) As Object

        Return _AtRegistryRead(pAppName.Trim & "\" & pKeyName.Trim, pGetValueName, pDefault)
    End Function

    'レジストリ取得
    '取得できないときはpDefaultを返す
    Protected Function _AtRegistryRead(ByVal pKeyName As String, _
                                          ByVal pGetValueName As String, _
                                          ByVal pDefault As Object) As Object
        Dim bn As String
        Dim Reg As Microsoft.Win32.RegistryKey
        Dim Rt As Object
        bn = "Software\At\" & pKeyName.Trim

        Try
            ' OpenSubKey returns Nothing for a missing key, so GetValue throws
            ' NullReferenceException, which is caught below and gives pDefault. Any other
            ' exception reaches the caller.
            Reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(bn)
            Rt = Reg.GetValue(pGetValueName)
            Reg.Close()

            ' String values are trimmed, and a missing value (Nothing) gives pDefault.
            If TypeOf Rt Is String Then Rt = CStr(Rt).Trim

            If Rt Is Nothing Then
                Return pDefault
            Else
                Return Rt
            End If

        Catch ex As NullReferenceException
            Return pDefault
        End Try
    End Function


End Class
