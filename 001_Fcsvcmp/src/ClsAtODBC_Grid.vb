' Moves tabular data between ODBC data sources, DataGridView controls and Excel workbooks. To load
' a grid, the code either reads rows one at a time through a data reader or binds a DataTable
' filled by an adapter. To write a grid back, it inserts every row into a database table inside
' one transaction, or creates a worksheet and inserts the grid's rows into it. Each overload that
' takes a connection string opens its own connection through _AtODBC, delegates to the overload
' that takes a connection, then closes and disposes it. Results are a row count or 1 on success,
' and -1 on failure.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data.Odbc
Imports System.Windows.Forms
Public Class ClsAtODBC_Grid
    '**************************************************************************************
    '**  　アットマーク ODBCクラス グリッド関連ルーチンクラス
    '**
    Public Const ClsVersion As String = "1.0.0.0,   2014/11/15"


    ''' <summary>
    ''' Helper instances created with each object of this class; _AtODBC opens connections, reads
    ''' table schemas, runs SQL and builds the Excel connection string, _AtDGVCSVCom creates and
    ''' configures grid columns, _AtCom formats SQL for messages and cuts or escapes strings, and
    ''' _AtFileIO checks file locks and keeps file history.
    ''' </summary>
    Protected _AtCom As New ClsAtCom
    Protected _AtFileIO As New ClsAtFileIO
    Protected _AtODBC As New ClsAtODBC
    Protected _AtDGVCSVCom As New ClsAtDGVCSVCom

    ''' <summary>
    ''' Opens a new connection from pCnString and hands it to the connection overload, so the caller
    ''' does not manage the connection; the return value is -1 if the connection cannot be opened,
    ''' otherwise whatever the inner load returns.
    ''' </summary>
    Public Function WriteToDGV(ByVal pCnString As String, ByVal pSQL As String, ByRef pDGV As System.Windows.Forms.DataGridView, Optional ByVal pBatFg As Boolean = True, Optional ByRef pStatusBar As System.Windows.Forms.Label = Nothing, Optional ByVal pFontSize As Integer = 9, Optional ByVal pResumeLayoutFG As Boolean = True) As Integer
        '************************************************************************************************
        '**
        '** 機能      : DBのデータセットをデータグリッドに書き込み
        '** 返り値    : 戻り値:全レコード数
        '**             エラーの場合 -1を戻す
        '** 機能説明  : テーブルのフィールド名を DataGridView のヘッダーに設定する
        '**
        '************************************************************************************************
        Dim rtn As Integer
        Dim Cn As New System.Data.Odbc.OdbcConnection

        rtn = 0

        ''DB接続
        rtn = _AtODBC.Open(Cn, pCnString, Nothing)
        ' Any result below 1 from Open is treated as failure, and no query is run.
        If rtn < 1 Then
            Return -1
        End If

        ' Arguments are positional, so Nothing fills pErrMsg; the error text is therefore not
        ' returned, although a message box still appears when pBatFg is False.
        rtn = WriteToDGV(Cn, pSQL, pDGV, pBatFg, pStatusBar, Nothing, pFontSize, pResumeLayoutFG)

        ' The connection is closed only if it is still open; it is disposed either way, because it
        ' belongs to this method.
        If Cn.State <> ConnectionState.Closed Then
            Cn.Close()
        End If
        If Not Cn Is Nothing Then
            Cn.Dispose()
        End If

        Return rtn

    End Function
    ''' <summary>
    ''' Supplies an empty data-type list, so the closing grid setup receives no column types, then
    ''' forwards to the full overload.
    ''' </summary>
    Public Function WriteToDGV(ByRef pCn As OdbcConnection, ByVal pSQL As String, ByRef pDGV As DataGridView, Optional ByVal pBatFg As Boolean = True, Optional ByRef pStatusBar As System.Windows.Forms.Label = Nothing, Optional ByRef pErrMsg As Object = Nothing, Optional ByVal pFontSize As Integer = 9, Optional ByVal pResumeLayoutFG As Boolean = True) As Integer
        Dim CSVDataTypeList() As String
        ' ReDim to -1 yields a zero-length array rather than Nothing, so code that reads it sees
        ' Length 0.
        ReDim CSVDataTypeList(-1)

        Return WriteToDGV(pCn, pSQL, pDGV, CSVDataTypeList, pBatFg, pStatusBar, pErrMsg, pFontSize)

    End Function
    ''' <summary>
    ''' Runs pSQL on the already-open pCn and rebuilds pDGV from the reader: columns come from the
    ''' field names, alignment from the field types, and rows are added as they are read, followed
    ''' by the final grid setup with CSVDataTypeList and pFontSize. Returns the number of rows
    ''' added, 0 when the query yields no rows, or -1 on any exception. On error the message is also
    ''' written to pErrMsg when the caller passed a non-Nothing variable.
    ''' </summary>
    Public Function WriteToDGV(ByRef pCn As OdbcConnection, ByVal pSQL As String, ByRef pDGV As DataGridView, ByRef CSVDataTypeList() As String, Optional ByVal pBatFg As Boolean = True, Optional ByRef pStatusBar As System.Windows.Forms.Label = Nothing, Optional ByRef pErrMsg As Object = Nothing, Optional ByVal pFontSize As Integer = 9) As Integer
        '************************************************************************************************
        '**
        '** 機能      : DBのデータセットをデータグリッドに書き込み
        '** 返り値    : 戻り値:全レコード数
        '**             エラーの場合 -1を戻す
        '** 機能説明  : テーブルのフィールド名を DataGridView のヘッダーに設定する
        '**
        '************************************************************************************************
        Dim Rd As OdbcDataReader
        Dim Cmd As OdbcCommand
        Dim Rowcnt As Integer
        Dim FldType() As String
        Dim AppVal() As Object
        Dim ValWork As Object
        Dim FldCnt As Integer
        Dim ColStr As String = ""
        Dim ColName As String
        ' Holds the label's text from entry, so each progress message can be built around it
        ' instead of around the previous progress text.
        Dim LabelText As String
        Dim HasFg As Boolean
        Dim i As Integer
        Dim j As Integer

        FldCnt = 0
        Rowcnt = 0
        i = 0
        ' Assumes rows exist until the reader reports otherwise; this decides between the
        ' empty-result path and the row loop.
        HasFg = True
        LabelText = ""
        If pStatusBar IsNot Nothing Then
            LabelText = pStatusBar.Text
        End If

        If pStatusBar IsNot Nothing Then
            pStatusBar.Text = LabelText & "  データ をグリッドに出力する準備中。。"
            pStatusBar.Refresh()
        End If

        Try
            Cmd = New OdbcCommand(pSQL, pCn)
            ' A data reader is forward-only, so each row must be copied into the grid while it is
            ' being read.
            Rd = Cmd.ExecuteReader

            ''データがあるか
            If Not Rd.HasRows Then
                HasFg = False
            End If

            FldCnt = Rd.FieldCount
            ' The upper bound is inclusive, so FldCnt fields give FldCnt + 1 slots; for example, 3
            ' fields give indexes 0 to 3, of which only 0 to 2 are filled.
            ReDim FldType(FldCnt)
            For i = 0 To Rd.FieldCount - 1
                ' The .NET type name is upper-cased so that it matches the Select Case labels:
                ' String becomes "STRING", Decimal becomes "DECIMAL", and an Int32 field becomes
                ' "INT32", which falls to Case Else.
                FldType(i) = UCase(Rd.GetFieldType(i).Name)
            Next

            ' This is set on the row template before any row exists; the grid builds each new row
            ' from the template, so every row added below gets this header cell type.
            pDGV.RowTemplate.HeaderCell = New ClsAtODBC.myODBCDataGridViewRowHeaderCell()
            ' Old columns are removed and new ones are added in reader order, so grid column i
            ' always matches field i, which the alignment and value loops rely on.
            pDGV.Columns.Clear()
            For i = 0 To Rd.FieldCount - 1
                ColName = Rd.GetName(i)
                _AtDGVCSVCom.DGCSV_DGV_列追加(pDGV, Rd.GetName(i))
            Next i
            ' 列設定処理　終了
            _AtDGVCSVCom.DGCSV_DGV_グリッドの初期設定(pDGV)

            ' Text fields are left-aligned and all other types (numbers, dates, booleans) are
            ' right-aligned.
            For i = 0 To FldCnt - 1
                Select Case FldType(i)
                    Case "STRING", "CHAR"
                        pDGV.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case Else
                        pDGV.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End Select
            Next

            ' When there are no rows, the columns and their alignment stay in place, but the final
            ' grid setup is skipped. The method returns 0, which callers can tell apart from the
            ' error value -1.
            If Not HasFg Then
                If Not Rd.IsClosed Then
                    Rd.Close()
                End If
                If Not Cmd Is Nothing Then
                    Cmd.Dispose()
                End If

                ' pBatFg True means unattended use, so the message box is suppressed and only the
                ' status label reports the empty result.
                If pBatFg = False Then
                    MsgBox("データが一件もありません。 on ODBCx_WriteToDGV" & vbCrLf & vbCrLf)
                End If
                If pStatusBar IsNot Nothing Then
                    pStatusBar.Text = "データが一件もありません。 on OleEx_WriteToDGV"
                End If

                Return 0
            End If


            Rowcnt = 0
            ' The label is refreshed on every row, but the message queue is pumped only every 1000
            ' rows (1000, 2000, …), which keeps the window responsive without slowing each row.
            While Rd.Read '--ファイル 繰り返し
                j = 0
                Rowcnt = Rowcnt + 1
                '----------------------------------------
                If pStatusBar IsNot Nothing Then
                    pStatusBar.Text = Rowcnt & " " & LabelText & "  データ をグリッドに表示中。。"
                    pStatusBar.Refresh()
                    If Rowcnt Mod 1000 = 0 Then
                        System.Windows.Forms.Application.DoEvents()
                    End If
                End If
                '----------------------------------------
                ReDim AppVal(0 To FldCnt - 1)
                For j = 0 To FldCnt - 1
                    ' DBNull becomes Nothing in every branch, leaving the cell empty. Text and
                    ' Decimal/Double/Single values are stored as the reader returns them, and
                    ' every other type is stored as its ToString text; for example, Int32 42
                    ' becomes "42", and a date becomes text in the current culture's format.
                    Select Case FldType(j)
                        Case "STRING", "CHAR"
                            If IsDBNull(Rd.GetValue(j)) Then
                                ValWork = Nothing
                            Else
                                ValWork = Rd.GetValue(j)
                            End If
                            AppVal(j) = ValWork
                        Case "DECIMAL", "DOUBLE", "SINGLE"
                            If IsDBNull(Rd.GetValue(j)) Then
                                ValWork = Nothing
                            Else
                                ValWork = Rd.GetValue(j)
                            End If
                            AppVal(j) = ValWork
                        Case Else
                            If IsDBNull(Rd.GetValue(j)) Then
                                ValWork = Nothing
                            Else
                                ValWork = Rd.GetValue(j).ToString
                            End If
                            AppVal(j) = ValWork
                    End Select
                Next
                ''データがある場合の処理
                pDGV.Rows.Add(AppVal)

            End While

            ' 列設定処理　終了
            _AtDGVCSVCom.DGCSV_DGV_グリッドの終了設定(pDGV, CSVDataTypeList, True, pFontSize)

            ' On success the reader is closed and the command disposed, but pCn stays open because
            ' the caller owns it.
            If Not Rd.IsClosed Then
                Rd.Close()
            End If
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If

        Catch oExcept As Exception
            ' Rd is still Nothing if ExecuteReader itself threw, so it is checked before being
            ' closed.
            If Rd IsNot Nothing AndAlso Not Rd.IsClosed Then
                Rd.Close()
            End If
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
            ' The message combines the SQL, formatted by the _AtCom helper, with the exception
            ' text; the same string goes to the message box and to pErrMsg.
            Dim AMsg As String = "データグリッドへの出力に失敗しました。 on ODBCx_WriteToDGV" & vbCrLf & "SQL=" & _AtCom.AtSQL_接続文字列表示整形(pSQL) & vbCrLf & oExcept.Message
            If pBatFg = False Then
                MsgBox(AMsg)
            End If
            ' pErrMsg is ByRef, so this assignment reaches the caller's variable; it is skipped
            ' when the caller passed nothing.
            If Not IsNothing(pErrMsg) Then
                pErrMsg = AMsg
            End If
            If pStatusBar IsNot Nothing Then
                pStatusBar.Text = "データグリッドへの出力に失敗しました。 on OleEx_WriteToDGV"
            End If
            ' Returning from here skips the final status text, so the label keeps the failure
            ' message.
            Return -1
        Finally
        End Try

        ' ColStr is never filled, so the final status shows only the row count.
        If pStatusBar IsNot Nothing Then
            pStatusBar.Text = "出力終了 件数=" & Rowcnt & " " & ColStr
            pStatusBar.Refresh()
        End If
        Return Rowcnt

    End Function

    ''' <summary>
    ''' Connection-string variant of the DataTable-binding load; it opens, delegates, then closes
    ''' and disposes the connection, in the same way as WriteToDGV.
    ''' </summary>
    Public Function WriteToDGVwtDT(ByVal pCnString As String, ByVal pSQL As String, ByRef pDGV As DataGridView, Optional ByVal pResumeLayoutFG As Boolean = True) As Integer
        Dim rtn As Integer
        Dim Cn As New System.Data.Odbc.OdbcConnection

        rtn = 0

        ''DB接続
        rtn = _AtODBC.Open(Cn, pCnString, Nothing)
        If rtn < 1 Then
            Return -1
        End If

        rtn = WriteToDGVwtDT(Cn, pSQL, pDGV, pResumeLayoutFG)

        If Cn.State <> ConnectionState.Closed Then
            Cn.Close()
        End If
        If Not Cn Is Nothing Then
            Cn.Dispose()
        End If

        Return rtn

    End Function
    ''' <summary>
    ''' Clears pDGV, applies the display settings, fills a DataTable through GetToDT and binds it as
    ''' the grid's DataSource. Returns -1 only when pCn is Nothing, otherwise 1.
    ''' </summary>
    Public Function WriteToDGVwtDT(ByRef pCn As OdbcConnection, ByVal pSQL As String, ByRef pDGV As DataGridView, Optional ByVal pResumeLayoutFG As Boolean = True) As Integer
        Dim dTbl As DataTable = Nothing
        Dim i As Integer = 0


        If IsNothing(pCn) Then
            Return -1
        End If

        ''グリッドの設定  ''''CSVコードをDGVへ 開始''''

        pDGV.Columns.Clear()

        ' Layout is resumed below only when pResumeLayoutFG is True; otherwise the grid stays
        ' suspended and its columns are not auto-sized here.
        pDGV.SuspendLayout()
        ' Turning off user-added rows removes the blank new-row line at the bottom of the grid.
        pDGV.AllowUserToAddRows = False
        pDGV.RowHeadersVisible = True
        pDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        pDGV.MultiSelect = False
        pDGV.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        pDGV.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None

        ' GetToDT shows its own message on failure and returns 1 or -1, so the DataSource is
        ' assigned only after a successful fill.
        i = GetToDT(pCn, pSQL, dTbl)
        If i >= 0 Then
            pDGV.DataSource = dTbl
        End If

        ' Set after binding so the bound rows cannot be edited or deleted in the grid.
        pDGV.ReadOnly = True
        pDGV.AllowUserToDeleteRows = False
        If pResumeLayoutFG Then
            ' Sizes columns to their content once all rows are bound, then lets the grid lay out
            ' and repaint.
            pDGV.AutoResizeColumns()
            pDGV.ResumeLayout()
            pDGV.Refresh()
        End If

        Return 1

    End Function

    ''' <summary>
    ''' Builds an unopened connection from pCnString and fills a DataSet through an adapter. Fill
    ''' opens a closed connection itself and closes it again afterwards. The filled table is handed
    ''' out through pDataTable. Returns 1, or -1 after showing a message box; no batch flag
    ''' suppresses that box.
    ''' </summary>
    Public Function GetToDT(ByVal pCnString As String, ByVal pSQL As String, ByRef pDataTable As DataTable) As Integer
        '**********************************************************************************************
        '**
        '** 機能      : DBのデータセットを取得 DataTable を取得 引数にセット
        '** 返り値    : 戻り値:1 =全件セット,    -1=エラー
        '**
        Dim rtn As Integer
        Dim Ds As New DataSet("PRODUCTS")
        Dim ODBC_Cn As New System.Data.Odbc.OdbcConnection

        ' The name only labels the table inside the DataSet so it can be fetched after Fill; it
        ' plays no part in the SQL.
        Const TableName As String = "PRODUCTS"

        Try

            ODBC_Cn.ConnectionString = pCnString

            Dim da As New System.Data.Odbc.OdbcDataAdapter(pSQL, ODBC_Cn)

            da.Fill(Ds, TableName)

            pDataTable = Ds.Tables(TableName)

            If da IsNot Nothing Then
                da.Dispose()
            End If

            If Ds IsNot Nothing Then
                Ds.Dispose()
            End If

            ODBC_Cn.Close()

            If Not ODBC_Cn Is Nothing Then
                ODBC_Cn.Dispose()
            End If

            rtn = 1

        Catch ex As Exception
            MsgBox("データテーブル読込失敗 on ODBCx_GetToDT" & vbCrLf & _AtCom.AtSQL_接続文字列表示整形(pSQL) & vbCrLf & ex.Message)
            rtn = -1
        End Try

        Return rtn

    End Function
    ''' <summary>
    ''' Fills a new DataTable from pSQL over the caller's connection, which Fill uses whether it is
    ''' open or closed. Returns -1 and sets pDataTable to Nothing when pCn is Nothing. Returns -1
    ''' after a message box if the fill throws, and 1 otherwise.
    ''' </summary>
    Public Function GetToDT(ByRef pCn As OdbcConnection, ByVal pSQL As String, ByRef pDataTable As DataTable) As Integer
        '**********************************************************************************************
        '**
        '** 機能      : DBのデータセットを取得 DataTable を取得 引数にセット
        '** 返り値    : 戻り値:1 =全件セット,    -1=エラー
        '**
        Dim rtn As Integer

        If IsNothing(pCn) Then
            pDataTable = Nothing
            Return -1
        End If

        Try

            Dim da As New System.Data.Odbc.OdbcDataAdapter(pSQL, pCn)

            ' A fresh table replaces whatever the caller passed, so rows are never appended to an
            ' earlier result.
            pDataTable = New DataTable()
            da.Fill(pDataTable)

            If da IsNot Nothing Then
                da.Dispose()
            End If

            rtn = 1

        Catch ex As Exception
            MsgBox("データテーブル読込失敗 on ODBCx_GetToDT" & vbCrLf & _AtCom.AtSQL_接続文字列表示整形(pSQL) & vbCrLf & ex.Message)
            rtn = -1
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Copies every grid row into pTableName on the open connection pCn. It first reads the table's
    ''' column schema, then opens a transaction and runs pDelSQL if it is not blank. Each row then
    ''' gets one parameterised INSERT, with grid column j feeding schema column j. Any failure rolls
    ''' back both the delete and the inserts and returns -1; success commits and returns the number
    ''' of rows inserted.
    ''' </summary>
    Public Function DGVToDB(ByRef pCn As OdbcConnection, ByVal pTableName As String, ByRef pDGV As DataGridView, _
                            ByVal pDelSQL As String, _
                            Optional ByRef pStatusBar As System.Windows.Forms.Label = Nothing) As Integer

        '*************************************************************************************
        ''**
        ''** 機能      : データグリッドの内容を、データベースに追加 + (データ削除)
        ''**
        '*************************************************************************************

        Dim i, j, k As Integer
        ' The schema columns in the order returned; this order fixes both the parameter order and
        ' which grid column index is read for each value.
        Dim AllType() As ClsAtODBC.atODBCSchemaColumnType '項目の属性
        Dim sCmd As OdbcCommand = Nothing
        Dim CTr As OdbcTransaction = Nothing
        Dim sUpdSQL As String
        Dim sValSQL As String
        Dim wStr As String = ""
        Dim DeleteSQL As String = ""
        Dim InsertSQL As String = ""
        Dim Rowcnt As Integer
        Dim LabelText As String
        Dim ParamVal As Object

        ReDim AllType(-1)

        sUpdSQL = ""
        sValSQL = ""

        LabelText = ""
        Rowcnt = 0
        k = 0

        ' Trimming means a delete statement made only of spaces counts as no delete.
        pDelSQL = pDelSQL.Trim

        ' The schema is read before the transaction starts, so a negative result aborts before
        ' anything is changed.
        k = _AtODBC.GetSchemaColumn(pCn, pTableName, AllType, Nothing, True, False) 'ODBCテーブル・スキーマ項目の属性読み込み
        If k < 0 Then
            Return -1
        End If

        '--ステータスバー表示
        If pStatusBar IsNot Nothing Then
            LabelText = pStatusBar.Text
        End If

        Try
            ' The delete and all inserts share this transaction, so a failed insert also undoes
            ' the delete.
            CTr = pCn.BeginTransaction()

            sCmd = New OdbcCommand("", pCn)
            ' ADO.NET requires a command on a connection with a pending local transaction to carry
            ' that transaction, or execution fails.
            sCmd.Transaction = CTr

            If pDelSQL <> "" Then
                If pStatusBar IsNot Nothing Then
                    pStatusBar.Text = LabelText & "  データ削除中。。"
                    pStatusBar.Refresh()
                End If
                ' A negative result from SQLExe counts as failure; the transaction is rolled back
                ' before the method returns -1.
                k = _AtODBC.SQLExe(sCmd, pDelSQL, DeleteSQL)
                If k < 0 Then
                    CTr.Rollback()
                    If Not sCmd Is Nothing Then
                        sCmd.Dispose()
                    End If
                    MsgBox("テーブルのデータ削除に失敗しました On ODBCx_DGVToDB" & vbCrLf & _AtCom.AtSQL_接続文字列表示整形(pDelSQL) & vbCrLf & _AtCom.AtSQL_接続文字列表示整形(DeleteSQL))
                    If pStatusBar IsNot Nothing Then
                        pStatusBar.Text = ""
                    End If
                    Return -1
                End If
            End If

            '-----------------------------------------
            '-- フィールド名 区切り
            '-----------------------------------------
            sUpdSQL = ""
            For i = 0 To AllType.Length - 1
                If i > 0 Then
                    sUpdSQL = sUpdSQL & ","
                End If
                sUpdSQL = sUpdSQL & AllType(i).COLUMN_NAME
            Next

            sUpdSQL = "(" & sUpdSQL & ")"

            Rowcnt = 0
            For i = 0 To pDGV.RowCount - 1  ''データグリッドの行数（ヘッダーは除外となる）

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '' レコードスタート
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                sValSQL = ""
                ' The same command is reused for every row, so the previous row's parameters must
                ' be removed first.
                sCmd.Parameters.Clear()

                ' Grid column j is matched to schema column j. The grid's columns must follow the
                ' table's column order; the loop walks the table's columns, so a column added after
                ' them (the filter's hidden column) is not written.
                For j = 0 To AllType.Length - 1 '列数　フィールド数
                    If j > 0 Then
                        sValSQL = sValSQL & ","
                    End If
                    sValSQL = sValSQL & "?"
                    ' The schema data type is mapped to a category code that chooses the
                    ' conversion. Codes 1–3 cut the text to COLUMN_SIZE and keep blank strings.
                    ' Codes 11–14 and all other codes turn blank or whitespace-only text into
                    ' NULL. Code 21 also turns "0" into NULL. For example, "0" under code 21
                    ' becomes NULL, while under code 11 it is inserted as "0".
                    Select Case _AtODBC.Datatype判定(AllType(j).DATA_TYPE)
                        Case 1, 2, 3
                            If (pDGV(j, i).Value Is Nothing) Then
                                ParamVal = DBNull.Value
                            Else
                                ' With Option Strict Off, the cell value is converted to String
                                ' implicitly, so numeric cells arrive as their text form.
                                wStr = pDGV(j, i).Value
                                ParamVal = _AtCom.atCutString(wStr, AllType(j).COLUMN_SIZE)
                            End If
                        Case 11
                            If (pDGV(j, i).Value Is Nothing) Then
                                ParamVal = DBNull.Value
                            Else
                                wStr = pDGV(j, i).Value
                                If wStr.Trim = "" Then
                                    ParamVal = DBNull.Value
                                Else
                                    ParamVal = wStr
                                End If
                            End If
                        Case 12, 13, 14
                            If (pDGV(j, i).Value Is Nothing) Then
                                ParamVal = DBNull.Value
                            Else
                                wStr = pDGV(j, i).Value
                                If wStr.Trim = "" Then
                                    ParamVal = DBNull.Value
                                Else
                                    ParamVal = wStr
                                End If
                            End If
                        Case 21
                            If (pDGV(j, i).Value Is Nothing) Then
                                ParamVal = DBNull.Value
                            Else
                                wStr = pDGV(j, i).Value
                                ' Or evaluates both tests; a blank value and a value of "0" both
                                ' produce NULL for this category.
                                If wStr.Trim = "" Or wStr.Trim = "0" Then
                                    ParamVal = DBNull.Value
                                Else
                                    ParamVal = wStr
                                End If
                            End If
                        Case Else
                            If (pDGV(j, i).Value Is Nothing) Then
                                ParamVal = DBNull.Value
                            Else
                                wStr = pDGV(j, i).Value
                                If wStr.Trim = "" Then
                                    ParamVal = DBNull.Value
                                Else
                                    ParamVal = wStr
                                End If
                            End If
                    End Select
                    ' ODBC binds parameters by position to the ? markers, so the "@p" names do not
                    ' matter; what matters is that parameters are added in the same j order as the
                    ' markers.
                    sCmd.Parameters.AddWithValue("@p" & j, ParamVal)
                Next

                ' The INSERT has no column list, so the values fill the table's columns in table
                ' order; the schema order and count must match the table. For example, three
                ' schema columns give "Values (?,?,?);".
                InsertSQL = " Insert Into " & pTableName _
                          & "  Values (" & sValSQL & ");"

                ' A failed insert rolls back every row already inserted in this call, as well as
                ' the delete.
                k = _AtODBC.SQLExe(sCmd, InsertSQL, DeleteSQL)
                If k < 0 Then
                    CTr.Rollback()
                    If Not sCmd Is Nothing Then
                        sCmd.Dispose()
                    End If
                    MsgBox("データの追加に失敗しました On ODBCx_DGVToDB" & vbCrLf & _AtCom.AtSQL_接続文字列表示整形(InsertSQL) & vbCrLf & _AtCom.AtSQL_接続文字列表示整形(DeleteSQL))
                    If pStatusBar IsNot Nothing Then
                        pStatusBar.Text = ""
                    End If
                    Return -1
                End If

                Rowcnt = Rowcnt + 1

                If pStatusBar IsNot Nothing Then
                    pStatusBar.Text = Rowcnt & " " & LabelText & "  データ書き込み中。。"
                    pStatusBar.Refresh()
                    ' Progress text changes on every row, but pending window messages are
                    ' processed only every 1000 rows.
                    If Rowcnt Mod 1000 = 0 Then
                        Application.DoEvents()
                    End If
                End If

            Next i

            ' The commit happens only after every grid row has been inserted.
            CTr.Commit()

            If Not sCmd Is Nothing Then
                sCmd.Dispose()
            End If

            If pStatusBar IsNot Nothing Then
                pStatusBar.Text = ""
            End If

            ' Assigning to the function name sets the return value; on success it equals
            ' pDGV.RowCount.
            DGVToDB = Rowcnt

        Catch ex As Exception
            ' The rollback has its own Try, so a failing rollback cannot hide the original error
            ' message shown below.
            If Not CTr Is Nothing Then
                Try
                    CTr.Rollback()  '失敗したらロールバック
                Catch
                End Try
            End If
            MsgBox("グリッドからのデータの追加に失敗しました。 on ODBCx_DGVToDB" & vbCrLf & vbCrLf & ex.Message)
            If Not sCmd Is Nothing Then
                sCmd.Dispose()
            End If
            If pStatusBar IsNot Nothing Then
                pStatusBar.Text = ""
            End If
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Exports pDGV to Sheet1 of the workbook pXlsFname over an Excel ODBC connection. Before
    ''' writing, it checks that the file is not locked, passes any existing file to the history
    ''' helper, and requires at least one row and one column. The sheet gets only visible columns,
    ''' and rows are inserted as literal SQL, all rows or only visible ones. Returns the number of
    ''' rows written or -1.
    ''' </summary>
    Public Function DGVToXls(ByRef pDGV As DataGridView, ByVal pXlsFname As String, Optional ByRef pStatusBar As System.Windows.Forms.Label = Nothing, _
                             Optional ByVal pDispOnlyFG As Boolean = True, Optional ByVal p推定FG As Boolean = False, Optional ByVal p通貨少数ゼロFG As Boolean = True) As Integer

        Dim k As Integer = 0
        Dim sCmd As OdbcCommand = Nothing
        Dim sCmd_Text As String = ""
        Dim sCcn As OdbcConnection = Nothing
        Dim sUpdSQL As String = ""
        Dim sCreateTable As String = ""
        Dim sInstval As String = ""
        Dim Rowcnt As Integer = 0
        Dim wStr As String = ""
        Dim LabelText As String = ""
        Dim i As Integer
        Dim j As Integer
        Dim ErrMsg As String = ""
        Dim CSVTypeList() As String
        ReDim CSVTypeList(-1)

        Dim ColArr() As String
        Dim ColStr As Boolean()
        Dim XlsCn As String = ""
        Dim FldNo As Integer = 0

        If pStatusBar IsNot Nothing Then
            LabelText = pStatusBar.Text
        End If

        ' Lets pending window messages run, so the form repaints before the export starts.
        System.Windows.Forms.Application.DoEvents()

        ' A locked output file stops the export before anything is changed on disk.
        If _AtFileIO.atFileLockCheck(pXlsFname) Then
            MsgBox("出力先ファイル名と同じファイルが" & vbCrLf & _
                   "開かれているままに、なっている可能性があります。" & vbCrLf & vbCrLf & _
                   "エクセルファイルを閉じて下さい。" & vbCrLf & vbCrLf & _
                   "ファイル名=" & pXlsFname, MsgBoxStyle.Critical)
            Return -1
        End If

        If System.IO.File.Exists(pXlsFname) Then
            _AtFileIO.atファイル履歴シフト(pXlsFname, 10)
        End If

        If pDGV.RowCount <= 0 Then
            System.Windows.Forms.MessageBox.Show("出力対象の行がありません。", "エクセル出力", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return -1
        End If
        If pDGV.ColumnCount <= 0 Then
            System.Windows.Forms.MessageBox.Show("出力対象の列がありません。", "エクセル出力", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return -1
        End If

        ' p推定FG chooses between type codes inferred from the cell data and codes taken from the
        ' grid's own column types; the codes used below are "S", "L", "C", "R" and "D".
        If p推定FG Then
            CSVTypeList = _AtDGVCSVCom.DGCSV_DGV_列データ型推定取得(pDGV)
        Else
            CSVTypeList = _AtDGVCSVCom.DGCSV_GetDGVDataType(pDGV)
        End If

        ' ColArr holds the column names and ColStr holds one visibility flag per column; both are
        ' indexed by grid column alongside CSVTypeList, whose length drives the loops.
        ColArr = _AtDGVCSVCom.DGCSV_GetColName(pDGV)
        ColStr = _AtDGVCSVCom.DGCSV_GetColVisible(pDGV)

        Try
            'エクセルファイルを出力先として開く
            XlsCn = _AtODBC.Excel接続文字列作成(pXlsFname)

            ' The connection string is built by the _AtODBC helper from the file name.
            sCcn = New OdbcConnection(XlsCn)
            sCcn.Open()

            sCmd = New OdbcCommand("", sCcn)

            '-----------------------------------------------------------------------
            '　SQL作成
            '-----------------------------------------------------------------------
            Rowcnt = 0
            For i = 0 To pDGV.RowCount - 1
                j = 0
                ' The sheet is created on the first pass, whether or not row 0 itself is exported;
                ' the earlier row check guarantees this pass happens. FldNo counts the columns
                ' included so far, so commas go only between visible ones. For example, A
                ' (visible, "S"), B (hidden) and C (visible, "R") give "Create Table Sheet1 ( A
                ' char(255),C float) ".
                If i = 0 Then
                    sCreateTable = "Create Table Sheet1 ( "
                    sUpdSQL = ""
                    FldNo = 0
                    For j = 0 To CSVTypeList.Length - 1
                        If ColStr(j) Then
                            If FldNo > 0 Then
                                sCreateTable = sCreateTable & ","
                                sUpdSQL = sUpdSQL & ","
                            End If
                            ' The same trimmed name goes into both the CREATE list and the INSERT
                            ' column list, so the two lists match.
                            sCreateTable = sCreateTable & _AtCom.atTrimDC(ColArr(j))
                            sUpdSQL = sUpdSQL & _AtCom.atTrimDC(ColArr(j))
                            ' "L" maps to long, and "C" maps to long when p通貨少数ゼロFG is set,
                            ' otherwise to currency. "R" maps to float, and "S", "D" and any
                            ' unknown code map to char(255).
                            Select Case CSVTypeList(j)
                                Case "S"
                                    sCreateTable = sCreateTable & " char(255)"
                                Case "L"
                                    sCreateTable = sCreateTable & " long"
                                Case "C"
                                    If p通貨少数ゼロFG Then
                                        sCreateTable = sCreateTable & " long"
                                    Else
                                        sCreateTable = sCreateTable & " currency"
                                    End If
                                Case "R"
                                    sCreateTable = sCreateTable & " float"
                                Case "D"
                                    sCreateTable = sCreateTable & " char(255)"
                                Case Else
                                    sCreateTable = sCreateTable & " char(255)"
                            End Select
                            FldNo = FldNo + 1
                        End If
                    Next
                    sCreateTable = sCreateTable & ") "
                    sCmd.CommandText = sCreateTable
                    sCmd.ExecuteNonQuery()

                End If

                ' With pDispOnlyFG True only visible rows are written; with False all rows are
                ' written. Rowcnt counts written rows only.
                If (pDGV.Rows(i).Visible = True And pDispOnlyFG = True) Or pDispOnlyFG = False Then
                    Rowcnt = Rowcnt + 1
                    ' The table created as Sheet1 is addressed here as the worksheet [Sheet1$].
                    sInstval = "Insert Into  [Sheet1$] ( " & sUpdSQL & " ) Values ( "
                    FldNo = 0
                    For j = 0 To CSVTypeList.Length - 1
                        If ColStr(j) Then
                            If FldNo > 0 Then
                                sInstval = sInstval & ","
                            End If

                            ' Values are written as SQL literals. Text is cut to 250 characters,
                            ' escaped and quoted, and empty text becomes ''. "L", "C" and "R" use
                            ' Str, with 0 for empty cells. Dates are quoted text, and an empty
                            ' date becomes '0'.
                            Select Case CSVTypeList(j)
                                Case "S"
                                    If IsDBNull(pDGV(j, i).Value) OrElse pDGV(j, i).Value Is Nothing Then
                                        wStr = ""
                                    Else
                                        wStr = _AtCom.atEscape変換SQL(_AtCom.atCutStringSQL(CStr(pDGV(j, i).Value), 250, False), False) 'Escape文字 変換
                                    End If
                                    sInstval = sInstval & "'" & wStr & "'"
                                Case "L"
                                    If IsDBNull(pDGV(j, i).Value) OrElse pDGV(j, i).Value Is Nothing Then
                                        wStr = "0"
                                    Else
                                        ' Str always uses a period as the decimal separator and
                                        ' puts a leading space before non-negative numbers; for
                                        ' example, 12.5 becomes " 12.5", which keeps the SQL
                                        ' literal valid in any culture.
                                        wStr = Str(pDGV(j, i).Value)
                                    End If
                                    sInstval = sInstval & wStr
                                Case "C"
                                    If IsDBNull(pDGV(j, i).Value) OrElse pDGV(j, i).Value Is Nothing Then
                                        wStr = "0"
                                    Else
                                        wStr = Str(pDGV(j, i).Value)
                                    End If
                                    sInstval = sInstval & wStr
                                Case "R"
                                    If IsDBNull(pDGV(j, i).Value) OrElse pDGV(j, i).Value Is Nothing Then
                                        wStr = "0"
                                    Else
                                        wStr = Str(pDGV(j, i).Value)
                                    End If
                                    sInstval = sInstval & wStr
                                Case "D"
                                    If IsDBNull(pDGV(j, i).Value) OrElse pDGV(j, i).Value Is Nothing Then
                                        wStr = "0"
                                    Else
                                        wStr = _AtCom.atEscape変換SQL(pDGV(j, i).Value.ToString(), False)
                                    End If
                                    sInstval = sInstval & "'" & wStr & "'"
                                Case Else
                                    If IsDBNull(pDGV(j, i).Value) OrElse pDGV(j, i).Value Is Nothing Then
                                        wStr = ""
                                    Else
                                        wStr = _AtCom.atEscape変換SQL(pDGV(j, i).Value.ToString(), False)
                                    End If
                                    sInstval = sInstval & "'" & wStr & "'"
                            End Select
                            FldNo = FldNo + 1
                        End If
                    Next
                    sInstval = sInstval & " ) "

                    ' There is no transaction here, so a failure returns -1 while the rows already
                    ' inserted stay in the workbook.
                    k = _AtODBC.SQLExe(sCcn, sInstval, Nothing)
                    If k < 0 Then
                        Return -1
                    End If

                End If

                If Not pStatusBar Is Nothing Then
                    pStatusBar.Text = CStr(Rowcnt) & " " & LabelText & " -> " & pXlsFname
                    pStatusBar.Refresh()
                    ' The label updates on every grid row, and window messages are processed every
                    ' 100 grid rows, counted by i, so skipped rows count too.
                    If i Mod 100 = 0 Then
                        Application.DoEvents()
                    End If
                End If

            Next i

        Catch ex As Exception
            ' Any exception shows a message and returns -1; the Finally block still disposes the
            ' command and the connection.
            ErrMsg = "エクセル出力に失敗しました。 on ODBCx_DGVToXls" & vbCrLf & vbCrLf & ex.Message
            MsgBox(ErrMsg)
            Return -1
        Finally
            ' This runs on every exit from the Try, including the early -1 return after a failed
            ' insert.
            If Not sCmd Is Nothing Then
                sCmd.Dispose()
            End If
            If Not sCcn Is Nothing Then
                sCcn.Dispose()
            End If
        End Try

        ' The number of rows written, which can be 0 when pDispOnlyFG is set and no row is
        ' visible.
        Return Rowcnt

    End Function

End Class
