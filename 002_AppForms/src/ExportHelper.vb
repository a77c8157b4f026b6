Option Explicit On

Imports System.Data.Odbc
Imports System.IO

Module ExportHelper

    Private clsHt As ClsAtCom = New ClsAtCom
    Private clsSq As ClsAtODBC = New ClsAtODBC
    Private clsFl As FileManager = New FileManager
    Private clsXL As ExcelExporter = New ExcelExporter

    ''' <summary>
    ''' すべてのフィールドを取得する（DataGridViewに表示）
    ''' </summary>
    ''' <param name="rs"></param>
    ''' <param name="rb"></param>
    ''' <param name="dtg"></param>
    ''' <param name="rud"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FillGrid(ByRef rs As String, rb As String, ByRef dtg As System.Windows.Forms.DataGridView, ByRef rud() As ClsAtODBC.atODBCSchemaColumnType) As Integer

        Dim ris As String = ""
        Dim rsck As String = ""


        rud = New ClsAtODBC.atODBCSchemaColumnType() {}
        Dim ri As Integer
        ' On failure, the grid is left as it was, because Rows.Clear runs only after this check.
        ri = clsSq.GetSchemaColumn(rs, rb, rud, ris, True, False)
        If ri <= 0 Then
            MessageBox.Show("テーブル列情報の取得に失敗しました。" & vbCrLf & _
                            ris, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        dtg.Rows.Clear()

        For ii = 0 To rud.Length - 1
            ' hpx = 1 marks a key column, the same flag BuildKeyColumnList uses for the primary
            ' key.
            If rud(ii).Pkey = 1 Then
                rsck = "○"
            Else
                rsck = ""
            End If
            ' The grid needs at least six columns in this order.
            dtg.Rows.Add(New Object() {rud(ii).COLUMN_NAME, rud(ii).DATA_TYPE, rud(ii).TYPE_NAME, _
                                       clsSq.DatatypeName(rud(ii).DATA_TYPE), rsck, _
                                       rud(ii).COLUMN_SIZE})
        Next
        dtg.Columns(0).Width = 140
        dtg.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        dtg.AutoResizeColumns()
        dtg.Refresh()
        dtg.AllowUserToResizeColumns = True
        Return 1
    End Function

    Public Function ExportExcel(ByRef clsSql As SqlMacroRunner, ByVal ri As Integer, rs1 As String, ByRef rsende As Label) As Integer
        Dim ris As String
        Dim ro As Object
        Dim rs2 As String
        Const csXLS As String = ".xls"
        Dim ri2 As Integer = 0

        rs2 = "select * from " & rs1
        ris = clsSql.OutFolder & "\" & rs1 & csXLS
        ro = ""
        ' Any existing file of the same name goes through ArchiveFileSilently before the export
        ' writes it.
        clsFl.ArchiveFileSilently(ris, 10)
        ri2 = clsSq.SQLToXls(clsSql.GetConnection(ri), rs2, ris, ro, rsende)
        If ri2 < 0 Then
            rsende.Text = "エクセル出力失敗 " & ro
            MessageBox.Show("Error On OutXlsAll" & vbCrLf & ro & vbCrLf & "", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ri2
        End If

        Dim rssheetname As String = IO.Path.GetFileNameWithoutExtension(ris)
        Dim ress As Integer = clsXL.WriteExcelFile(ris, rssheetname, "", "", "", clsHt.atGetNow日時文字列(), rsende, False, 14, True, 1, 1)

        ClsAtFileIO.at関連付け起動(ris)
        rsende.Text = "エクセル出力成功 件数= " & CStr(ri2)

        Return ri2
    End Function

    Public Function ExportCsv(ByRef clsSql As SqlMacroRunner, ByVal ri As Integer, rs1 As String, ByRef rsende As Label) As Integer
        Dim ris As String
        Dim ro As Object
        Dim rs2 As String
        Dim ri2 As Integer = 0
        Const csXLS As String = ".txt"

        rs2 = "select * from " & rs1
        ris = clsSql.OutFolder & "\" & rs1 & csXLS
        ro = ""
        clsFl.ArchiveFileSilently(ris, 10)
        ri2 = clsSq.SQLToCsv(clsSql.GetConnection(ri), rs2, ris, ro, rsende)
        If ri2 < 0 Then
            rsende.Text = "CSV出力失敗 " & ro
            MessageBox.Show("Error On OutCSVAll" & vbCrLf & ro & vbCrLf & "", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ri2
        End If

        ' Outputs of 100000 rows or more are not opened automatically. Only the path is shown.
        If ri2 < 100000 Then
            ClsAtFileIO.at関連付け起動(ris)
        Else
            System.Windows.Forms.MessageBox.Show("CSV出力終了" & vbCrLf & vbCrLf & "ファイル名= " & ris & vbCrLf & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        rsende.Text = "CSV出力成功 件数= " & CStr(ri2)
        Return ri2

    End Function

    Public Function CopyTableToNew(ByRef clsSql As SqlMacroRunner, ByVal ri As Integer, rs1 As String, ByRef ro As Object, ByRef rsende As Label, Optional rbase As String = "9") As Integer
        Dim rud() As ClsAtODBC.atODBCSchemaColumnType = New ClsAtODBC.atODBCSchemaColumnType() {}
        Dim rsCol As String = ""
        Dim bcar(0) As SqlMacroRunner.SystemVariable
        Dim ri2 As Integer = 0
        bcar(0).Name = ""
        bcar(0).Value = ""
        ' Column info is read from the source connection ri before copying. SELECT INTO does not
        ' carry the primary key, so these flags are needed to restore it.
        ri2 = clsSq.GetSchemaColumn(clsSql.GetConnectionString(CInt(Val(ri))), rs1, rud, ro, True, False)
        clsHt.atStatusBar(rs1 & " テーブル削除中。", rsende)
        rsCol = " DROP Table " & rs1
        ' Errors are ignored, so a target table that does not exist yet does not stop the copy.
        Try
            Dim rsTmp As Object = ""
            ri2 = clsSq.SQLExe(clsSql.GetConnection(CInt(Val(rbase))), rsCol, rsTmp)
        Catch ex As Exception

        End Try

        clsHt.atStatusBar(rs1 & " データ抽出中。", rsende)

        Dim rscar(0) As String
        ' The new table is created under rbase, the connection the DROP used, and is filled from
        ' rs1 on connection ri.
        rscar(0) = "$(" & rbase & ")" & "select * into " & rs1 & " from " & "$(" & ri.ToString & ")." & rs1.Trim
        ri2 = clsSql.ExecuteStatements(rscar, bcar, 2, Nothing, Nothing, "", rsende, ro)
        clsHt.atStatusBar("", rsende)

        If ri2 < 0 Then
            Return ri2
        End If

        clsHt.atStatusBar(rs1 & " プライマリーキーセット中。", rsende)
        ' The key result does not change the return value. The copy counts as successful even if
        ' the key cannot be set.
        Dim riKey As Integer = SetPrimaryKey(clsSql, rud, rs1, rbase)
        clsHt.atStatusBar("", rsende)

        Return ri2
    End Function

    Private Function SetPrimaryKey(ByRef clsSql As SqlMacroRunner, ByRef rud As ClsAtODBC.atODBCSchemaColumnType(), ByVal rs1 As String, Optional rbase As String = "9") As Integer
        Dim rs As String = ""
        Dim ro As Object = ""
        Dim ri As Integer = 0

        ro = ""
        ri = BuildKeyColumnList(rud, rs)
        ' With no key columns, no ALTER is issued.
        If ri < 1 Then
            'エラー
            Return 0
        End If
        rs1 = rs1.Trim

        ' Example: table "T1" with keys A and B gives "ALTER TABLE T1 ADD  CONSTRAINT pkey_T1
        ' PRIMARY KEY (A,B  )".
        Dim rsSql As String = "ALTER TABLE " & rs1 & " ADD " & _
                                             " CONSTRAINT pkey_" & rs1 & _
                                             " PRIMARY KEY (" & rs & "  )"

        Try
            ri = clsSq.SQLExe(clsSql.GetConnection(CInt(Val(rbase))), rsSql, ro)
        Catch ex As Exception

        End Try
        Return ri
    End Function
    Private Function BuildKeyColumnList(ByRef rud As ClsAtODBC.atODBCSchemaColumnType(), ByRef rs As String) As Integer
        Dim ri2 As Integer = 0

        rs = ""
        For ii = 0 To rud.Length - 1
            If rud(ii).Pkey = 1 Then
                ' Key columns are comma-separated in column order.
                If ri2 > 0 Then rs = rs & ","
                rs = rs & rud(ii).COLUMN_NAME
                ri2 = ri2 + 1
            End If
        Next
        Return ri2
    End Function

End Module
