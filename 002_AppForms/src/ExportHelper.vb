' Shows a table's column schema in a grid, exports a whole table to an .xls or .txt file in the
' SqlMacroRunner's OutFolder, and copies a table from one connection to another. All functions
' share the four module-level helper instances. Both exports build a "select *" query, pass any
' existing output file to ArchiveFileSilently, run the ODBC export, and report a negative count as
' failure. CopyTableToNew reads the source schema first, drops the target table, refills it with
' SELECT INTO, and then rebuilds the primary key through SetPrimaryKey and BuildKeyColumnList.
Option Explicit On

Imports System.Data.Odbc
Imports System.IO

Module ExportHelper

    ''' <summary>
    ''' Each helper is created once with the module and reused by every call, so any state they keep
    ''' carries over between exports.
    ''' </summary>
    Private clsHt As ClsAtCom = New ClsAtCom
    Private clsSq As ClsAtODBC = New ClsAtODBC
    Private clsFl As FileManager = New FileManager
    Private clsXL As ExcelExporter = New ExcelExporter

    ''' <summary>
    ''' すべてのフィールドを取得する（DataGridViewに表示）
    ''' </summary>
    ''' <param name="connectionString"></param>
    ''' <param name="tableName"></param>
    ''' <param name="grid"></param>
    ''' <param name="columns"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FillGrid(ByRef connectionString As String, tableName As String, ByRef grid As System.Windows.Forms.DataGridView, ByRef columns() As ClsAtODBC.atODBCSchemaColumnType) As Integer

        Dim errMsg As String = ""
        Dim keyMark As String = ""


        ' Reset to an empty array before GetSchemaColumn fills it; because columns is ByRef, the
        ' caller gets the schema back for later use, for example by CopyTableToNew-style key
        ' rebuilding.
        columns = New ClsAtODBC.atODBCSchemaColumnType() {}
        Dim result As Integer
        result = clsSq.GetSchemaColumn(connectionString, tableName, columns, errMsg, True, False)
        ' Zero or less from GetSchemaColumn is treated as failure, and the grid is left untouched.
        If result <= 0 Then
            MessageBox.Show("テーブル列情報の取得に失敗しました。" & vbCrLf & _
                            errMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' Cleared first so that refilling the grid for another table does not append to the old
        ' rows.
        grid.Rows.Clear()

        For ii = 0 To columns.Length - 1
            ' Pkey = 1 marks a key column, the same flag BuildKeyColumnList uses for the primary
            ' key.
            If columns(ii).Pkey = 1 Then
                keyMark = "○"
            Else
                keyMark = ""
            End If
            ' Each row holds six values in this order: name, numeric type, type name, the text
            ' DatatypeName gives for the numeric type, key mark and size. The grid's columns must
            ' already exist in that order.
            grid.Rows.Add(New Object() {columns(ii).COLUMN_NAME, columns(ii).DATA_TYPE, columns(ii).TYPE_NAME, _
                                       clsSq.DatatypeName(columns(ii).DATA_TYPE), keyMark, _
                                       columns(ii).COLUMN_SIZE})
        Next
        grid.Columns(0).Width = 140
        grid.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        grid.AutoResizeColumns()
        grid.Refresh()
        grid.AllowUserToResizeColumns = True
        Return 1
    End Function

    Public Function ExportExcel(ByRef clsSql As SqlMacroRunner, ByVal dbNo As Integer, tableName As String, ByRef statusLabel As Label) As Integer
        Dim outPath As String
        Dim errMsg As Object
        Dim sql As String
        Const csXLS As String = ".xls"
        Dim count As Integer = 0

        ' The query and the file name both come from tableName, so table T1 is written to
        ' OutFolder\T1.xls.
        sql = "select * from " & tableName
        outPath = clsSql.OutFolder & "\" & tableName & csXLS
        errMsg = ""
        ' Any file already at outPath is passed to ArchiveFileSilently before the export writes a
        ' new one.
        clsFl.ArchiveFileSilently(outPath, 10)
        count = clsSq.SQLToXls(clsSql.GetConnection(dbNo), sql, outPath, errMsg, statusLabel)
        ' Only a negative count is failure, and it is returned unchanged; a table with zero rows
        ' still counts as success and goes on to formatting.
        If count < 0 Then
            statusLabel.Text = "エクセル出力失敗 " & errMsg
            MessageBox.Show("Error On OutXlsAll" & vbCrLf & errMsg & vbCrLf & "", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return count
        End If

        ' The sheet name is the file name without its extension, which is the table name.
        Dim sheetName As String = IO.Path.GetFileNameWithoutExtension(outPath)
        clsXL.WriteExcelFile(outPath, sheetName, "", "", "", clsHt.atGetNow日時文字列(), statusLabel, False, 14, True, 1, 1)

        ClsAtFileIO.at関連付け起動(outPath)
        statusLabel.Text = "エクセル出力成功 件数= " & CStr(count)

        Return count
    End Function

    Public Function ExportCsv(ByRef clsSql As SqlMacroRunner, ByVal dbNo As Integer, tableName As String, ByRef statusLabel As Label) As Integer
        Dim outPath As String
        Dim errMsg As Object
        Dim sql As String
        Dim count As Integer = 0
        ' Despite its name, this constant is ".txt", so the CSV goes to OutFolder\tableName.txt.
        Const csXLS As String = ".txt"

        sql = "select * from " & tableName
        outPath = clsSql.OutFolder & "\" & tableName & csXLS
        errMsg = ""
        clsFl.ArchiveFileSilently(outPath, 10)
        count = clsSq.SQLToCsv(clsSql.GetConnection(dbNo), sql, outPath, errMsg, statusLabel)
        If count < 0 Then
            statusLabel.Text = "CSV出力失敗 " & errMsg
            MessageBox.Show("Error On OutCSVAll" & vbCrLf & errMsg & vbCrLf & "", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return count
        End If

        ' Small results are passed to at関連付け起動; large ones only report the path. For example,
        ' 99,999 rows are passed on, while 100,000 rows show the message box.
        If count < 100000 Then
            ClsAtFileIO.at関連付け起動(outPath)
        Else
            System.Windows.Forms.MessageBox.Show("CSV出力終了" & vbCrLf & vbCrLf & "ファイル名= " & outPath & vbCrLf & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        statusLabel.Text = "CSV出力成功 件数= " & CStr(count)
        Return count

    End Function

    ''' <summary>
    ''' targetDbNo is a string that is converted with CInt(Val(...)), so "9" selects connection 9
    ''' and non-numeric text becomes 0.
    ''' </summary>
    Public Function CopyTableToNew(ByRef clsSql As SqlMacroRunner, ByVal dbNo As Integer, tableName As String, ByRef errMsg As Object, ByRef statusLabel As Label, Optional targetDbNo As String = "9") As Integer
        Dim columns() As ClsAtODBC.atODBCSchemaColumnType = New ClsAtODBC.atODBCSchemaColumnType() {}
        Dim dropSql As String = ""
        ' A single system variable with an empty name and value is passed to ExecuteStatements.
        Dim sysVars(0) As SqlMacroRunner.SystemVariable
        Dim result As Integer = 0
        sysVars(0).Name = ""
        sysVars(0).Value = ""
        ' Column info is read from the source connection dbNo before copying. SELECT INTO does not
        ' carry the primary key, so these flags are needed to restore it.
        result = clsSq.GetSchemaColumn(clsSql.GetConnectionString(CInt(Val(dbNo))), tableName, columns, errMsg, True, False)
        clsHt.atStatusBar(tableName & " テーブル削除中。", statusLabel)
        dropSql = " DROP Table " & tableName
        ' Any exception from the DROP is swallowed, so the copy goes on even when there is no
        ' table to drop.
        Try
            Dim rsTmp As Object = ""
            result = clsSq.SQLExe(clsSql.GetConnection(CInt(Val(targetDbNo))), dropSql, rsTmp)
        Catch ex As Exception

        End Try

        clsHt.atStatusBar(tableName & " データ抽出中。", statusLabel)

        Dim statements(0) As String
        ' The new table is created under targetDbNo, the connection the DROP used, and is filled from
        ' tableName on connection dbNo.
        statements(0) = "$(" & targetDbNo & ")" & "select * into " & tableName & " from " & "$(" & dbNo.ToString & ")." & tableName.Trim
        result = clsSql.ExecuteStatements(statements, sysVars, 2, Nothing, Nothing, "", statusLabel, errMsg)
        clsHt.atStatusBar("", statusLabel)

        ' A negative result returns at once and skips the primary key step.
        If result < 0 Then
            Return result
        End If

        clsHt.atStatusBar(tableName & " プライマリーキーセット中。", statusLabel)
        ' SetPrimaryKey's result is ignored; the function returns the ExecuteStatements result.
        SetPrimaryKey(clsSql, columns, tableName, targetDbNo)
        clsHt.atStatusBar("", statusLabel)

        Return result
    End Function

    ''' <summary>
    ''' Builds "ALTER TABLE t ADD CONSTRAINT pkey_t PRIMARY KEY (cols)" and runs it on targetDbNo.
    ''' For columns ID (Pkey 1), NAME (0) and SEQ (1), the key list is "ID,SEQ". When there are no
    ''' key columns, it returns 0 without running any SQL.
    ''' </summary>
    Private Function SetPrimaryKey(ByRef clsSql As SqlMacroRunner, ByRef columns As ClsAtODBC.atODBCSchemaColumnType(), ByVal tableName As String, Optional targetDbNo As String = "9") As Integer
        Dim keyColumns As String = ""
        Dim errMsg As Object = ""
        Dim result As Integer = 0

        errMsg = ""
        result = BuildKeyColumnList(columns, keyColumns)
        If result < 1 Then
            'エラー
            Return 0
        End If
        ' Trimmed so that the table name and the constraint name pkey_ have no stray spaces.
        tableName = tableName.Trim

        Dim rsSql As String = "ALTER TABLE " & tableName & " ADD " & _
                                             " CONSTRAINT pkey_" & tableName & _
                                             " PRIMARY KEY (" & keyColumns & "  )"

        ' An exception from the ALTER is swallowed, and result keeps 0 in that case.
        Try
            result = clsSq.SQLExe(clsSql.GetConnection(CInt(Val(targetDbNo))), rsSql, errMsg)
        Catch ex As Exception

        End Try
        Return result
    End Function
    ''' <summary>
    ''' Joins the names of columns with Pkey = 1 in array order, separated by commas, and returns
    ''' how many there were.
    ''' </summary>
    Private Function BuildKeyColumnList(ByRef columns As ClsAtODBC.atODBCSchemaColumnType(), ByRef keyColumns As String) As Integer
        Dim count As Integer = 0

        keyColumns = ""
        For ii = 0 To columns.Length - 1
            If columns(ii).Pkey = 1 Then
                If count > 0 Then keyColumns = keyColumns & ","
                keyColumns = keyColumns & columns(ii).COLUMN_NAME
                count = count + 1
            End If
        Next
        Return count
    End Function

End Module
