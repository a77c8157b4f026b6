Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Imports System.Runtime.InteropServices

''' <summary>
''' Basic ODBC helpers: opening a connection, running a non-query, reading a table's column list
''' through the ODBC catalog, and mapping ODBC SQL type codes to the groups the grid code uses.
''' </summary>
Public Class ClsAtODBC
    '**************************************************************************************
    '**  　アットマーク ODBCクラス 基本ルーチンクラス
    '**
    Public Const ClsVersion As String = "1.0.0.0,   2014/11/15"

    ''' <summary>
    ''' 行ヘッダーに行番号（1から）を表示するセル。DataGridView.RowTemplate.HeaderCell に設定して使う。
    ''' </summary>
    Public Class myODBCDataGridViewRowHeaderCell
        Inherits DataGridViewRowHeaderCell

        ''' <summary>
        ''' The base header (background, border, current-row glyph) is painted first, then the row
        ''' number is drawn right-aligned on top of it.
        ''' </summary>
        Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, _
                                      ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, _
                                      ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)

            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)

            If rowIndex < 0 OrElse (paintParts And DataGridViewPaintParts.ContentForeground) = 0 Then
                Return
            End If

            Dim 文字色 As Color = cellStyle.ForeColor
            If (cellState And DataGridViewElementStates.Selected) <> 0 Then
                文字色 = cellStyle.SelectionForeColor
            End If
            ' 右端の罫線に文字が掛からないように少し内側に描く
            Dim 表示枠 As New Rectangle(cellBounds.X, cellBounds.Y, cellBounds.Width - 4, cellBounds.Height)
            TextRenderer.DrawText(graphics, (rowIndex + 1).ToString(), cellStyle.Font, 表示枠, 文字色, _
                                  TextFormatFlags.Right Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine)
        End Sub
    End Class

    ''' <summary>
    ''' One column of a table as the ODBC catalog (SQLColumns) reports it. DATA_TYPE is the ODBC SQL
    ''' type code (see Datatype判定).
    ''' </summary>
    Public Structure atODBCSchemaColumnType
        Public COLUMN_NAME As String
        Public DATA_TYPE As Integer
        Public TYPE_NAME As String
        Public COLUMN_SIZE As Integer
        ''' <summary>DatatypeGroup(DATA_TYPE): 0 number, 1 text, 2 date/time, 3 other.</summary>
        Public TYPE_GROUP As Integer
        ''' <summary>1 when the column is part of the primary key (SQLPrimaryKeys), else 0.</summary>
        Public Pkey As Integer
        ''' <summary>Position of the column in the primary key (KEY_SEQ, from 1); 0 when not a key column.</summary>
        Public KeyOrder As Integer
        ''' <summary>Width a code value is zero-padded to on import; 0 = no padding. Set by the caller, not by the catalog.</summary>
        Public CodeSize As Integer
    End Structure

    ''' <summary>
    ''' One entry of a table list as the ODBC catalog (SQLTables) reports it.
    ''' </summary>
    Public Structure atODBCSchemaTableType
        Public TableName As String
        ''' <summary>TABLE, VIEW, SYSTEM TABLE, … as the driver reports it.</summary>
        Public TableType As String
        Public Schema As String
        Public Catalog As String
    End Structure

    ''' <summary>
    ''' Replaces pCn with a new connection opened on pCnString. Returns 1, or -1 on failure; the
    ''' failure text goes to pErrMsg when one is passed, otherwise it is shown in a message box.
    ''' </summary>
    Public Function Open(ByRef pCn As OdbcConnection, ByVal pCnString As String, Optional ByRef pErrMsg As Object = Nothing) As Integer
        '************************************************************************************************
        '** 機能      : DB接続（オープン）
        '** 返り値    : 1=正常, -1=エラー
        '************************************************************************************************
        Try
            pCn = New OdbcConnection(pCnString)
            pCn.Open()
            Return 1

        Catch ex As Exception
            If pCn IsNot Nothing Then pCn.Dispose()

            Dim AMsg As String = "DBのオープンに失敗しました。" & "on ODBCx_Open" & vbCrLf & _
                                 pCnString & vbCrLf & _
                                 ex.Message
            If IsNothing(pErrMsg) Then
                MsgBox(AMsg)
            Else
                pErrMsg = AMsg
            End If
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Builds a DSN-less connection string for the Excel ODBC driver from the workbook's extension.
    ''' </summary>
    Public Function Excel接続文字列作成(ByVal pXlsFileName As String) As String

        Dim FExt As String = System.IO.Path.GetExtension(pXlsFileName).ToUpper
        Dim strCnStr As String = ""

        ' .xls uses the Excel driver name for .xls only; .xlsx and any other extension use the
        ' driver that also reads .xlsm and .xlsb.
        Select Case FExt
            Case ".XLS"
                strCnStr = "Driver={Microsoft Excel Driver (*.xls)};" & _
                "DBQ=" & pXlsFileName.Trim & ";  "
            Case Else
                strCnStr = "Driver={Microsoft Excel Driver (*.xls, *.xlsx, *.xlsm, *.xlsb)};" & _
                "DBQ=" & pXlsFileName.Trim & ";  "
        End Select

        Return strCnStr
    End Function

    ''' <summary>
    ''' Runs pSQL on pCmd, keeping the command's Parameters and Transaction. Returns the affected row
    ''' count (0 when the driver does not report one), or -9; on failure the SQL and the error text
    ''' go to pErrSQL when one is passed, otherwise they are shown in a message box.
    ''' </summary>
    Public Function SQLExe(ByVal pCmd As OdbcCommand, ByVal pSQL As String, Optional ByRef pErrSQL As Object = Nothing) As Integer
        '************************************************************************************************
        '** 機能      : SQL実行（更新系）
        '** 返り値    : 処理件数, -9=エラー（呼出し元は < 0、< -8、<= -9 で失敗を判定する）
        '************************************************************************************************
        Dim rtn As Integer
        Try
            pCmd.CommandText = pSQL
            rtn = pCmd.ExecuteNonQuery()
            ' 件数を返さない文（CREATE TABLE 等）は -1 が返るため 0 件とする
            If rtn < 0 Then rtn = 0
            Return rtn

        Catch ex As Exception
            _SQLExeエラー通知(pSQL, ex, pErrSQL)
            Return -9
        End Try

    End Function

    ''' <summary>
    ''' Runs pSQL with a new command on the open connection pCn. Same results as the command
    ''' overload.
    ''' </summary>
    Public Function SQLExe(ByVal pCn As OdbcConnection, ByVal pSQL As String, Optional ByRef pErrSQL As Object = Nothing) As Integer
        Dim Cmd As OdbcCommand = Nothing
        Try
            Cmd = New OdbcCommand("", pCn)
            Return SQLExe(Cmd, pSQL, pErrSQL)
        Catch ex As Exception
            _SQLExeエラー通知(pSQL, ex, pErrSQL)
            Return -9
        Finally
            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try
    End Function

    Private Sub _SQLExeエラー通知(ByVal pSQL As String, ByVal ex As Exception, ByRef pErrSQL As Object)
        Dim AMsg As String = "SQLの実行に失敗しました。 on ODBCx_SQLExe" & vbCrLf & "SQL=" & pSQL & vbCrLf & ex.Message
        If IsNothing(pErrSQL) Then
            MsgBox(AMsg)
        Else
            pErrSQL = AMsg
        End If
    End Sub

    ''' <summary>
    ''' Groups an ODBC SQL type code (DATA_TYPE of SQLColumns):
    ''' 1 = fixed text, 2 = variable text, 3 = long text (narrow and wide alike),
    ''' 11 = date/time, 12 = integer, 13 = decimal/numeric, 14 = floating point,
    ''' 21 = bit, 0 = anything else (binary, GUID, unknown).
    ''' </summary>
    Public Function Datatype判定(ByVal pDataType As Integer) As Integer
        Select Case pDataType
            Case 1, -8              ' SQL_CHAR, SQL_WCHAR
                Return 1
            Case 12, -9             ' SQL_VARCHAR, SQL_WVARCHAR
                Return 2
            Case -1, -10            ' SQL_LONGVARCHAR, SQL_WLONGVARCHAR
                Return 3
            Case 9, 10, 11, 91, 92, 93  ' SQL_DATETIME, SQL_TIME(2.x), SQL_TIMESTAMP(2.x), SQL_TYPE_DATE, SQL_TYPE_TIME, SQL_TYPE_TIMESTAMP
                Return 11
            Case 4, 5, -5, -6       ' SQL_INTEGER, SQL_SMALLINT, SQL_BIGINT, SQL_TINYINT
                Return 12
            Case 2, 3               ' SQL_NUMERIC, SQL_DECIMAL
                Return 13
            Case 6, 7, 8            ' SQL_FLOAT, SQL_REAL, SQL_DOUBLE
                Return 14
            Case -7                 ' SQL_BIT
                Return 21
            Case Else               ' バイナリ(-2,-3,-4), GUID(-11) 等
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' The group a caller quotes a value by: 0 = number (bit included, written as it is), 1 = text
    ''' (quoted), 2 = date/time, 3 = anything else (binary, GUID, unknown).
    ''' </summary>
    Public Function DatatypeGroup(ByVal pDataType As Integer) As Integer
        Select Case Datatype判定(pDataType)
            Case 1, 2, 3
                Return 1
            Case 11
                Return 2
            Case 12, 13, 14, 21
                Return 0
            Case Else
                Return 3
        End Select
    End Function

    ''' <summary>
    ''' Reads the columns of pTableName, in ordinal order, through the ODBC catalog (SQLColumns) on
    ''' a separate catalog connection made from pCn.ConnectionString. Returns the column count, or
    ''' -1; on failure the text goes to pErrMsg when one is passed, and a message box is shown when
    ''' pBatFg is False. With pCloseFg, pCn is closed afterwards.
    ''' </summary>
    Public Function GetSchemaColumn(ByRef pCn As OdbcConnection, ByVal pTableName As String, ByRef pColumnArr() As atODBCSchemaColumnType, _
                                    Optional ByRef pErrMsg As Object = Nothing, Optional ByVal pBatFg As Boolean = True, _
                                    Optional ByVal pCloseFg As Boolean = False) As Integer
        '************************************************************************************************
        '** 機能      : ODBCテーブル・スキーマ項目の属性読み込み
        '** 返り値    : 項目数, -1=エラー
        '************************************************************************************************
        Dim dt As DataTable
        Dim cnt As Integer = 0

        ReDim pColumnArr(-1)

        Try
            If pCn Is Nothing Then
                Throw New ArgumentNullException("pCn")
            End If

            dt = _ODBCカタログ取得(pCn.ConnectionString, _
                                   Function(hStmt) SQLColumnsW(hStmt, Nothing, 0, Nothing, 0, pTableName, SQL_NTS, Nothing, 0))

            ReDim pColumnArr(dt.Rows.Count - 1)
            For Each row As DataRow In dt.Rows
                ' テーブル名は検索パターン（_ や %）として扱われるので、名前が一致する行だけを使う
                ' 結果セットの列位置は ODBC 2.x / 3.x 共通: 3=TABLE_NAME, 4=COLUMN_NAME, 5=DATA_TYPE, 6=TYPE_NAME, 7=COLUMN_SIZE
                If String.Compare(row(2).ToString(), pTableName, True) <> 0 Then
                    Continue For
                End If
                pColumnArr(cnt).COLUMN_NAME = row(3).ToString()
                pColumnArr(cnt).DATA_TYPE = CInt(row(4))
                pColumnArr(cnt).TYPE_NAME = row(5).ToString()
                pColumnArr(cnt).COLUMN_SIZE = If(IsDBNull(row(6)), 0, CInt(row(6)))
                pColumnArr(cnt).TYPE_GROUP = DatatypeGroup(pColumnArr(cnt).DATA_TYPE)
                cnt = cnt + 1
            Next
            ReDim Preserve pColumnArr(cnt - 1)

            ' 主キー（SQLPrimaryKeys: 3=TABLE_NAME, 4=COLUMN_NAME, 5=KEY_SEQ）。キーを返さないドライバーでは全項目が非キー
            Dim pk As DataTable = Nothing
            Try
                pk = _ODBCカタログ取得(pCn.ConnectionString, _
                                       Function(hStmt) SQLPrimaryKeysW(hStmt, Nothing, 0, Nothing, 0, pTableName, SQL_NTS))
            Catch exPk As Exception
                pk = Nothing
            End Try
            If pk IsNot Nothing Then
                For Each row As DataRow In pk.Rows
                    If String.Compare(row(2).ToString(), pTableName, True) <> 0 Then Continue For
                    For i As Integer = 0 To cnt - 1
                        If String.Compare(pColumnArr(i).COLUMN_NAME, row(3).ToString(), True) = 0 Then
                            pColumnArr(i).Pkey = 1
                            pColumnArr(i).KeyOrder = If(IsDBNull(row(4)), i + 1, CInt(row(4)))
                        End If
                    Next
                Next
            End If

        Catch ex As Exception
            ReDim pColumnArr(-1)
            Dim AMsg As String = "テーブル項目属性の取得に失敗しました。 on ODBCx_GetSchemaColumn" & vbCrLf & "テーブル=" & pTableName & vbCrLf & ex.Message
            If pBatFg = False Then
                MsgBox(AMsg)
            End If
            If Not IsNothing(pErrMsg) Then
                pErrMsg = AMsg
            End If
            Return -1

        Finally
            If pCloseFg AndAlso pCn IsNot Nothing AndAlso pCn.State <> ConnectionState.Closed Then
                pCn.Close()
            End If
        End Try

        Return cnt

    End Function

    ''' <summary>
    ''' Lists the tables of pCn's database (for Excel, the sheets) through the ODBC catalog (SQLTables),
    ''' as a table whose TABLE_NAME column holds the names, like GetSchema("Tables").
    ''' </summary>
    Public Function GetSchemaTables(ByVal pCn As OdbcConnection) As DataTable
        Return _ODBCカタログ取得(pCn.ConnectionString, _
                                 Function(hStmt) SQLTablesW(hStmt, Nothing, 0, Nothing, 0, Nothing, 0, Nothing, 0))
    End Function

    '**************************************************************************************
    '**  ODBCカタログ関数（ドライバーマネージャー直接呼出し）
    '**  OdbcConnection.GetSchema は Mono では使えないため、SQLColumnsW 等を直接呼ぶ。
    '**  Mono では odbc32.dll は /etc/mono/config により libodbc.so.2 に置き換わる。
    '**************************************************************************************
    Private Const SQL_HANDLE_ENV As Short = 1
    Private Const SQL_HANDLE_DBC As Short = 2
    Private Const SQL_HANDLE_STMT As Short = 3
    Private Const SQL_ATTR_ODBC_VERSION As Integer = 200
    Private Const SQL_OV_ODBC3 As Integer = 3
    Private Const SQL_NTS As Short = -3
    Private Const SQL_DRIVER_NOPROMPT As UShort = 0
    Private Const SQL_SUCCESS As Short = 0
    Private Const SQL_SUCCESS_WITH_INFO As Short = 1
    Private Const SQL_NO_DATA As Short = 100
    Private Const SQL_NULL_DATA As Long = -1
    Private Const SQL_NO_TOTAL As Long = -4
    Private Const SQL_C_WCHAR As Short = -8
    Private Const SQL_C_SSHORT As Short = -15
    Private Const SQL_C_SLONG As Short = -16
    Private Const SQL_SMALLINT As Short = 5
    Private Const SQL_INTEGER As Short = 4

    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLAllocHandle(ByVal HandleType As Short, ByVal InputHandle As IntPtr, ByRef OutputHandle As IntPtr) As Short
    End Function
    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLFreeHandle(ByVal HandleType As Short, ByVal Handle As IntPtr) As Short
    End Function
    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLSetEnvAttr(ByVal EnvironmentHandle As IntPtr, ByVal Attribute As Integer, ByVal Value As IntPtr, ByVal StringLength As Integer) As Short
    End Function
    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLDriverConnectW(ByVal ConnectionHandle As IntPtr, ByVal WindowHandle As IntPtr, ByVal InConnectionString As String, ByVal StringLength1 As Short, _
                                              ByVal OutConnectionString As IntPtr, ByVal BufferLength As Short, ByRef StringLength2 As Short, ByVal DriverCompletion As UShort) As Short
    End Function
    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLDisconnect(ByVal ConnectionHandle As IntPtr) As Short
    End Function
    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLColumnsW(ByVal StatementHandle As IntPtr, ByVal CatalogName As String, ByVal NameLength1 As Short, ByVal SchemaName As String, ByVal NameLength2 As Short, _
                                        ByVal TableName As String, ByVal NameLength3 As Short, ByVal ColumnName As String, ByVal NameLength4 As Short) As Short
    End Function
    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLTablesW(ByVal StatementHandle As IntPtr, ByVal CatalogName As String, ByVal NameLength1 As Short, ByVal SchemaName As String, ByVal NameLength2 As Short, _
                                       ByVal TableName As String, ByVal NameLength3 As Short, ByVal TableType As String, ByVal NameLength4 As Short) As Short
    End Function
    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLPrimaryKeysW(ByVal StatementHandle As IntPtr, ByVal CatalogName As String, ByVal NameLength1 As Short, ByVal SchemaName As String, ByVal NameLength2 As Short, _
                                            ByVal TableName As String, ByVal NameLength3 As Short) As Short
    End Function
    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLNumResultCols(ByVal StatementHandle As IntPtr, ByRef ColumnCount As Short) As Short
    End Function
    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLDescribeColW(ByVal StatementHandle As IntPtr, ByVal ColumnNumber As UShort, ByVal ColumnName As System.Text.StringBuilder, ByVal BufferLength As Short, _
                                            ByRef NameLength As Short, ByRef DataType As Short, ByRef ColumnSize As IntPtr, ByRef DecimalDigits As Short, ByRef Nullable As Short) As Short
    End Function
    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLFetch(ByVal StatementHandle As IntPtr) As Short
    End Function
    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLGetData(ByVal StatementHandle As IntPtr, ByVal ColumnNumber As UShort, ByVal TargetType As Short, ByVal TargetValue As IntPtr, _
                                       ByVal BufferLength As IntPtr, ByRef StrLen_or_Ind As IntPtr) As Short
    End Function
    <DllImport("odbc32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
    Private Shared Function SQLGetDiagRecW(ByVal HandleType As Short, ByVal Handle As IntPtr, ByVal RecNumber As Short, ByVal Sqlstate As System.Text.StringBuilder, _
                                           ByRef NativeError As Integer, ByVal MessageText As System.Text.StringBuilder, ByVal BufferLength As Short, ByRef TextLength As Short) As Short
    End Function

    ''' <summary>
    ''' Opens its own connection on pCnString, runs one catalog function (pカタログ関数 receives the
    ''' statement handle and returns its SQLRETURN, e.g. a call to SQLColumnsW) and returns the whole
    ''' result set as a DataTable named after the result set's columns. SMALLINT and INTEGER columns
    ''' come back as Short and Integer, everything else as String; NULL as DBNull. Throws on failure.
    ''' </summary>
    Protected Function _ODBCカタログ取得(ByVal pCnString As String, ByVal pカタログ関数 As Func(Of IntPtr, Short)) As DataTable
        Const cBufBytes As Integer = 4096
        Dim hEnv As IntPtr = IntPtr.Zero
        Dim hDbc As IntPtr = IntPtr.Zero
        Dim hStmt As IntPtr = IntPtr.Zero
        Dim 接続済 As Boolean = False
        Dim buf As IntPtr = Marshal.AllocHGlobal(cBufBytes)
        Dim dt As New DataTable("CATALOG")

        Try
            _ODBC結果確認(SQLAllocHandle(SQL_HANDLE_ENV, IntPtr.Zero, hEnv), SQL_HANDLE_ENV, hEnv, "SQLAllocHandle(ENV)")
            _ODBC結果確認(SQLSetEnvAttr(hEnv, SQL_ATTR_ODBC_VERSION, New IntPtr(SQL_OV_ODBC3), 0), SQL_HANDLE_ENV, hEnv, "SQLSetEnvAttr")
            _ODBC結果確認(SQLAllocHandle(SQL_HANDLE_DBC, hEnv, hDbc), SQL_HANDLE_ENV, hEnv, "SQLAllocHandle(DBC)")
            _ODBC結果確認(SQLDriverConnectW(hDbc, IntPtr.Zero, pCnString, SQL_NTS, IntPtr.Zero, 0, 0, SQL_DRIVER_NOPROMPT), SQL_HANDLE_DBC, hDbc, "SQLDriverConnect")
            接続済 = True
            _ODBC結果確認(SQLAllocHandle(SQL_HANDLE_STMT, hDbc, hStmt), SQL_HANDLE_DBC, hDbc, "SQLAllocHandle(STMT)")
            _ODBC結果確認(pカタログ関数(hStmt), SQL_HANDLE_STMT, hStmt, "カタログ関数")

            ' 結果セットの列定義
            Dim 列数 As Short = 0
            _ODBC結果確認(SQLNumResultCols(hStmt, 列数), SQL_HANDLE_STMT, hStmt, "SQLNumResultCols")
            Dim 列型(列数 - 1) As Short
            For i As Integer = 0 To 列数 - 1
                Dim 列名 As New System.Text.StringBuilder(256)
                Dim 名前長 As Short, 桁 As Short, NULL可 As Short
                Dim 列サイズ As IntPtr
                _ODBC結果確認(SQLDescribeColW(hStmt, CUShort(i + 1), 列名, CShort(列名.Capacity), 名前長, 列型(i), 列サイズ, 桁, NULL可), SQL_HANDLE_STMT, hStmt, "SQLDescribeCol")
                Select Case 列型(i)
                    Case SQL_SMALLINT : dt.Columns.Add(列名.ToString(), GetType(Short))
                    Case SQL_INTEGER : dt.Columns.Add(列名.ToString(), GetType(Integer))
                    Case Else : dt.Columns.Add(列名.ToString(), GetType(String))
                End Select
            Next

            ' 全行読込
            Dim rc As Short
            Dim ind As IntPtr
            Do
                rc = SQLFetch(hStmt)
                If rc = SQL_NO_DATA Then Exit Do
                _ODBC結果確認(rc, SQL_HANDLE_STMT, hStmt, "SQLFetch")

                Dim 行 As DataRow = dt.NewRow()
                For i As Integer = 0 To 列数 - 1
                    Dim 列番号 As UShort = CUShort(i + 1)
                    Select Case 列型(i)
                        Case SQL_SMALLINT
                            _ODBC結果確認(SQLGetData(hStmt, 列番号, SQL_C_SSHORT, buf, New IntPtr(cBufBytes), ind), SQL_HANDLE_STMT, hStmt, "SQLGetData")
                            If ind.ToInt64() <> SQL_NULL_DATA Then 行(i) = Marshal.ReadInt16(buf)
                        Case SQL_INTEGER
                            _ODBC結果確認(SQLGetData(hStmt, 列番号, SQL_C_SLONG, buf, New IntPtr(cBufBytes), ind), SQL_HANDLE_STMT, hStmt, "SQLGetData")
                            If ind.ToInt64() <> SQL_NULL_DATA Then 行(i) = Marshal.ReadInt32(buf)
                        Case Else
                            ' 文字列は分割して返ることがあるので SQL_NO_DATA まで繰り返す。
                            ' 文字数は返された StrLen_or_Ind（バイト数）/ 2 で決める（終端文字に頼らない）。
                            Dim sb As New System.Text.StringBuilder
                            Dim NULL値 As Boolean = False
                            Do
                                rc = SQLGetData(hStmt, 列番号, SQL_C_WCHAR, buf, New IntPtr(cBufBytes), ind)
                                If rc = SQL_NO_DATA Then Exit Do
                                _ODBC結果確認(rc, SQL_HANDLE_STMT, hStmt, "SQLGetData")
                                Dim バイト数 As Long = ind.ToInt64()
                                If バイト数 = SQL_NULL_DATA Then
                                    NULL値 = True
                                    Exit Do
                                End If
                                If バイト数 = SQL_NO_TOTAL OrElse バイト数 > cBufBytes - 2 Then
                                    バイト数 = cBufBytes - 2    ' バッファ満杯（続きあり）
                                End If
                                sb.Append(Marshal.PtrToStringUni(buf, CInt(バイト数 \ 2)))
                                If rc = SQL_SUCCESS Then Exit Do
                            Loop
                            If Not NULL値 Then 行(i) = sb.ToString()
                    End Select
                Next
                dt.Rows.Add(行)
            Loop

        Finally
            If hStmt <> IntPtr.Zero Then SQLFreeHandle(SQL_HANDLE_STMT, hStmt)
            If 接続済 Then SQLDisconnect(hDbc)
            If hDbc <> IntPtr.Zero Then SQLFreeHandle(SQL_HANDLE_DBC, hDbc)
            If hEnv <> IntPtr.Zero Then SQLFreeHandle(SQL_HANDLE_ENV, hEnv)
            Marshal.FreeHGlobal(buf)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Throws with the handle's first diagnostic record when pRc is neither SQL_SUCCESS nor
    ''' SQL_SUCCESS_WITH_INFO.
    ''' </summary>
    Private Sub _ODBC結果確認(ByVal pRc As Short, ByVal pHandleType As Short, ByVal pHandle As IntPtr, ByVal p関数名 As String)
        If pRc = SQL_SUCCESS OrElse pRc = SQL_SUCCESS_WITH_INFO Then
            Return
        End If

        Dim AMsg As String = p関数名 & " が失敗しました。(SQLRETURN=" & pRc & ")"
        If pHandle <> IntPtr.Zero Then
            Dim 状態 As New System.Text.StringBuilder(6)
            Dim 本文 As New System.Text.StringBuilder(1024)
            Dim ネイティブ As Integer, 本文長 As Short
            Dim rc As Short = SQLGetDiagRecW(pHandleType, pHandle, 1, 状態, ネイティブ, 本文, CShort(本文.Capacity), 本文長)
            If rc = SQL_SUCCESS OrElse rc = SQL_SUCCESS_WITH_INFO Then
                AMsg = AMsg & vbCrLf & "[" & 状態.ToString() & "] " & 本文.ToString()
            End If
        End If
        Throw New Exception(AMsg)
    End Sub

End Class
