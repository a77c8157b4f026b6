Imports System.Data.Odbc

''' <summary>
''' The database access layer (ClsAtODBC) against the Access ODBC stand-in (stubs/odbc): an .mdb in a
''' temporary ASCII folder, opened through "Microsoft Access Driver (*.mdb)".
''' </summary>
Public Class DbAccessTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder under the temp path, named by a GUID without hyphens,
    ''' so runs do not share a database file. Dispose deletes the folder.
    ''' </summary>
    Private ReadOnly _Dir As String = Path.Combine(Path.GetTempPath(), "fsql_db_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Set once in the constructor. The import tests pass it to OdbcCsvService, which takes a
    ''' connection string rather than this open connection.
    ''' </summary>
    Private ReadOnly _CnStr As String
    ''' <summary>
    ''' Starts as Nothing. The tests use it only after _Db.Open has been given it in the
    ''' constructor, and Dispose hands it to _Db.Close.
    ''' </summary>
    Private _Cn As OdbcConnection
    Private ReadOnly _Db As New ClsAtODBC

    ''' <summary>
    ''' Builds the fixture every test starts from: an empty database file, an open connection, and
    ''' table 商品 with keys 1 to 3. The third name holds a comma, so the CSV tests must keep it
    ''' inside one quoted field.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(_Dir)
        File.WriteAllBytes(Path.Combine(_Dir, "test.mdb"), {}) ' the Access driver opens only an existing file
        ' The connection string comes from ClsAtODBC's own builder, so every test here also goes
        ' through it.
        _CnStr = _Db.Access接続文字列作成(Path.Combine(_Dir, "test.mdb"))
        ' Open returns 1 when it succeeds. A failure here fails every test in the class, because
        ' it happens in the constructor.
        Assert.Equal(1, _Db.Open(_Cn, _CnStr, ""))
        ' Later assertions depend on this shape: TYPE_GROUP {0,1,0}, COLUMN_SIZE 20 from
        ' varchar(20), and コード as the only primary key.
        _Db.SQLExe(_Cn, "create table 商品 (コード integer primary key, 品名 varchar(20), 単価 double)", "")
        ' ODBC binds "?" placeholders by position, so the names "@c", "@n" and "@p" only need to
        ' be added in column order.
        Using cmd As New OdbcCommand("insert into 商品 values (?, ?, ?)", _Cn)
            ' The prices read back through the invariant culture as "120.5", "80" and "300": a
            ' Double of 80.0 prints without decimals.
            For Each r In {New Object() {1, "りんご", 120.5}, New Object() {2, "みかん", 80.0}, New Object() {3, "ぶどう, 大粒", 300.0}}
                ' The command is reused for each row. Without Clear, the second row would carry
                ' six parameters for three placeholders.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@c", r(0))
                cmd.Parameters.AddWithValue("@n", r(1))
                cmd.Parameters.AddWithValue("@p", r(2))
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The connection is closed before the folder is deleted, so no open database is left inside
    ''' it. Any failure to delete is swallowed so cleanup cannot fail a test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _Db.Close(_Cn, "")
        Try
            Directory.Delete(_Dir, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads every row of pSQL as its fields joined by "|". The invariant culture keeps 120.5 as
    ''' "120.5" on any machine, and a NULL field becomes "" through Convert.ToString.
    ''' </summary>
    Private Function Rows(pCn As OdbcConnection, pSQL As String) As List(Of String)
        Dim lst As New List(Of String)
        Using cmd As New OdbcCommand(pSQL, pCn)
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    ' FieldCount sets the width of each row, so the same helper serves the
                    ' two-column and three-column queries.
                    lst.Add(String.Join("|", Enumerable.Range(0, rd.FieldCount).Select(Function(i) Convert.ToString(rd.GetValue(i), Globalization.CultureInfo.InvariantCulture))))
                End While
            End Using
        End Using
        Return lst
    End Function

    <Fact>
    Public Sub テーブル一覧にテスト用テーブルが表の種類で出る()
        ' Left as Nothing. GetTableList fills it, and its return value is the count of tables
        ' found.
        Dim Tables() As ClsAtODBC.atODBCSchemaTableType = Nothing
        Dim n = _Db.GetTableList(_Cn, Tables, "TABLE", "", True)
        Assert.True(n >= 1)
        ' The type is compared in upper case, so a driver reporting "table" in lower case still
        ' matches.
        Assert.Contains(Tables, Function(t) t.TableName = "商品" AndAlso t.TableType.ToUpper = "TABLE")
        ' The names joined with "," must include 商品. Only that substring is checked, not the whole
        ' joined text.
        Assert.Contains("商品", _Db.JoinTableNames(Tables, 1, ",", False))
    End Sub

    <Fact>
    Public Sub 項目一覧は名前_型_長さ_主キーを返す()
        Dim Cols() As ClsAtODBC.atODBCSchemaColumnType = Nothing
        ' Three columns come back in table order: コード, 品名, 単価.
        Assert.Equal(3, _Db.GetSchemaColumn(_Cn, "商品", Cols, "", True, False))
        Assert.Equal({"コード", "品名", "単価"}, Cols.Select(Function(c) c.COLUMN_NAME).ToArray())
        ' 型: 数値 / 文字 / 数値（DatatypeGroup のグループ）
        Assert.Equal({0, 1, 0}, Cols.Select(Function(c) c.TYPE_GROUP).ToArray())
        Assert.Equal(20, Cols(1).COLUMN_SIZE)
        ' Only コード is flagged as a key. KeyOrder 1 makes it the first key column.
        Assert.Equal({1, 0, 0}, Cols.Select(Function(c) c.Pkey).ToArray())
        Assert.Equal(1, Cols(0).KeyOrder)
        ' The key is derived from a SELECT statement, not from a table name, and resolves to 商品's
        ' single key column.
        Assert.Equal({"コード"}, _Db.GetPrimaryKey(_Cn, "select * from 商品", ""))
    End Sub

    <Fact>
    Public Sub 件数と単一値を返す()
        ' The trailing space in the SQL does not change the count of 3.
        Assert.Equal(3, _Db.GetRecordCount(_Cn, "select * from 商品 ", ""))
        Assert.Equal(3, CInt(_Db.GetValue(_Cn, "select count(*) from 商品", "")))
        Assert.Equal("みかん", CStr(_Db.GetValue(_Cn, "select 品名 from 商品 where コード = 2", "")))
        ' A query that finds no row returns Nothing, unlike the -1 of a failing query below.
        Assert.Null(_Db.GetValue(_Cn, "select 品名 from 商品 where コード = 9", ""))
        ' Err starts as "". When the statement fails, GetValue returns -1 and Err receives a
        ' message that names the missing table.
        Dim Err As Object = ""
        Assert.Equal(-1, CInt(_Db.GetValue(_Cn, "select * from 無いテーブル", Err)))
        Assert.Contains("無いテーブル", CStr(Err))
    End Sub

    <Fact>
    Public Sub SELECTをCSVに出力すると見出しと全行が書かれる()
        Dim f = Path.Combine(_Dir, "out.csv")
        ' The return value counts data rows only (3). The header line is not counted.
        Assert.Equal(3, _Db.SQLToCsv(_Cn, "select コード, 品名 from 商品 order by コード", f, ""))
        ' Read as shift_jis, the encoding SQLToCsv writes. Any other decoding would garble the
        ' Japanese header and names.
        Dim Lines = File.ReadAllLines(f, Text.Encoding.GetEncoding("shift_jis"))
        ' Every field is quoted, numbers included, so "ぶどう, 大粒" stays one field despite its comma.
        Assert.Equal({"""コード"",""品名""", """1"",""りんご""", """2"",""みかん""", """3"",""ぶどう, 大粒"""}, Lines)
    End Sub

    <Fact>
    Public Sub SELECTをエクセルに出力すると同じ行が読める()
        Dim f = Path.Combine(_Dir, "out.xls")
        Assert.Equal(3, _Db.SQLToXls(_Cn, "select コード, 品名, 単価 from 商品 order by コード", f, ""))
        ' The workbook is read back through ODBC with ClsAtODBC's own spreadsheet connection
        ' string.
        Using xl As New OdbcConnection(_Db.Excel接続文字列作成(f))
            xl.Open()
            ' Rows match the source table, with prices formatted by Rows: 120.5, 80, 300.
            Assert.Equal({"1|りんご|120.5", "2|みかん|80", "3|ぶどう, 大粒|300"}, Rows(xl, "select * from [Sheet1] order by コード").ToArray())
        End Using
        Dim Sheets() As String = Nothing
        ' The exported workbook holds exactly one sheet.
        Assert.Equal(1, _Db.GetXlsSheetNames(f, 8, 4, Sheets))
    End Sub

    <Fact>
    Public Sub SELECTをINSERT文に出力し実行すると同じ行になる()
        Dim f = Path.Combine(_Dir, "out.sql")
        ' "utf-8" must match the UTF8 reading below. The result 3 is one INSERT statement per
        ' source row.
        Assert.Equal(3, _Db.SQLToInsertText(_Cn, "select * from 商品", f, "1", 1, "", Nothing, "utf-8"))
        Dim Lines = File.ReadAllLines(f, Text.Encoding.UTF8)
        Assert.Equal(3, Lines.Length)
        ' Each statement names the table and every column in table order.
        Assert.StartsWith("Insert Into 商品 (コード,品名,単価) Values (", Lines(0))
        ' The table is emptied first, so the identical rows afterwards can only come from running
        ' the generated statements.
        _Db.SQLExe(_Cn, "delete from 商品", "")
        For Each l In Lines
            ' Each generated statement inserts exactly one row.
            Assert.Equal(1, _Db.SQLExe(_Cn, l, ""))
        Next
        Assert.Equal({"1|りんご|120.5", "2|みかん|80", "3|ぶどう, 大粒|300"}, Rows(_Cn, "select * from 商品 order by コード").ToArray())
    End Sub

    <Fact>
    Public Sub 出力したCSVを取り込むと同じ行になる()
        Dim f = Path.Combine(_Dir, "back.csv")
        Assert.Equal(3, _Db.SQLToCsv(_Cn, "select * from 商品 order by コード", f, ""))
        ' The target has the same columns and types as 商品, so a round trip must reproduce it
        ' exactly.
        _Db.SQLExe(_Cn, "create table 商品2 (コード integer primary key, 品名 varchar(20), 単価 double)", "")
        ' One default ColumnSpec per CSV column (three).
        Dim Specs = Enumerable.Range(0, 3).Select(Function(i) New OdbcCsvService.ColumnSpec()).ToArray()
        Dim Msg As String = ""
        Dim Svc As New OdbcCsvService
        ' Msg is the assertion message, so a failed import reports the service's reason.
        Assert.True(Svc.ImportCsv(_CnStr, "商品2", f, Specs, Msg) >= 0, Msg)
        Assert.Equal(Rows(_Cn, "select * from 商品 order by コード"), Rows(_Cn, "select * from 商品2 order by コード"))
        ' A row that cannot be inserted (the same key twice) fails the whole import and leaves the table as it was.
        File.WriteAllText(f, """コード"",""品名"",""単価""" & vbCrLf & "5,""もも"",1" & vbCrLf & "5,""なし"",2" & vbCrLf, Text.Encoding.Default)
        ' Done stops the handler below from answering message boxes raised after this import, such
        ' as those of later tests.
        Dim Done As Boolean = False
        ' Any message box the failing import shows is answered OK, so the modal box does not stop
        ' the test.
        OnForm(Function(b) Not Done AndAlso b.GetType().Name = "MessageBoxForm", Sub(b) b.DialogResult = DialogResult.OK)
        ' The CSV repeats key 5, so the second row's insert fails.
        Dim Result = Svc.ImportCsv(_CnStr, "商品2", f, Specs, Msg)
        Done = True
        Assert.Equal(-1, Result)
        ' 商品2 still equals 商品, so not even the first row with key 5 was kept.
        Assert.Equal(Rows(_Cn, "select * from 商品 order by コード"), Rows(_Cn, "select * from 商品2 order by コード"))
    End Sub

    <Fact>
    Public Sub 同期取込は無い行を足しある行をキーで書き換える()
        Dim Svc As New OdbcCsvService
        ' The text is taken directly, not from a file. It returns 2: row 1 is rewritten to 150 by
        ' its key, and row 4 is added.
        Assert.Equal(2, Svc.ImportCsvSync(_Cn, "商品", "1,りんご,150" & vbCrLf & "4,もも,200", False, 0, 0, 0, "", ""))
        ' Rows 2 and 3 are not in the input and stay unchanged.
        Assert.Equal({"1|りんご|150", "2|みかん|80", "3|ぶどう, 大粒|300", "4|もも|200"}, Rows(_Cn, "select * from 商品 order by コード").ToArray())
    End Sub

    <Fact>
    Public Sub トランザクションで流すSQLは失敗した文までを戻し後の文を確定する()
        Dim Log As String = "", Errors As String = "", ErrorCount As Integer
        ' Three statements split on ";". The second repeats key 5 and fails.
        Dim Sql = "insert into 商品 values (5, 'もも', 1);insert into 商品 values (5, 'なし', 2);insert into 商品 values (6, 'かき', 3)"
        ' With these flags it returns 2, and only key 6 remains at 5 or above. The first key-5
        ' insert was undone along with the failure, while the statement after it was kept.
        Assert.Equal(2, DbScriptTools.ExecuteSqlBatch(_Cn, Sql, Log, Errors, ErrorCount, False, True))
        Assert.Equal({"6|かき|3"}, Rows(_Cn, "select * from 商品 where コード >= 5").ToArray())
        ' Stopping at the failure rolls back all of it.
        Assert.Equal(-1, DbScriptTools.ExecuteSqlBatch(_Cn, Sql.Replace("6", "7"), Log, Errors, ErrorCount, True, True))
        Assert.Equal({"6|かき|3"}, Rows(_Cn, "select * from 商品 where コード >= 5").ToArray())
    End Sub

    <Fact>
    Public Sub グリッドをエクセルに書くと末尾ドルのシート名で一覧され行が読み戻せる()
        ' ClsAtODBC_Grid.DGVToXls makes the sheet with "Create Table Sheet1" and fills "[Sheet1$]";
        ' the import screen (OdbcImportForm) lists the sheets and copies the one it picks into a table.
        Dim f = Path.Combine(_Dir, "grid.xls")
        ' Turning off the new-row line keeps an empty row out of the export.
        Using grid As New DataGridView With {.AllowUserToAddRows = False}
            grid.Columns.Add("コード", "コード")
            grid.Columns.Add("品名", "品名")
            grid.Rows.Add("1", "りんご")
            grid.Rows.Add("2", "みかん")
            Assert.True(New ClsAtODBC_Grid().DGVToXls(grid, f) >= 0)
        End Using
        Dim Sheets() As String = Nothing
        Assert.Equal(1, _Db.GetXlsSheetNames(f, 8, 4, Sheets))
        ' The listed name ends in "$" and is passed to XlsToDB unchanged.
        Assert.Equal("Sheet1$", Sheets(0))
        ' Copies the sheet into a new table 取込 and returns the 2 rows copied.
        Assert.Equal(2, _Db.XlsToDB(_Cn, "取込", f, Sheets(0), 8, True, 4, False, ""))
        Assert.Equal({"1|りんご", "2|みかん"}, Rows(_Cn, "select コード, 品名 from 取込 order by コード").ToArray())
    End Sub

    <Fact>
    Public Sub 空の数値を含む検索結果もエクセルに書ける()
        ' As the main screen's Excel output: the grid filled by WriteToDGV (a NULL cell holds Nothing), each
        ' column's type guessed by DGVToXls.
        _Db.SQLExe(_Cn, "insert into 商品 (コード, 品名) values (4, 'なし')", "")
        Dim f = Path.Combine(_Dir, "null.xls")
        ' Msg keeps the text of any message box during the export. Empty means none appeared.
        Dim Msg As String = "", Done As Boolean = False
        Using grid As New DataGridView With {.AllowUserToAddRows = False}
            ' The grid receives rows 2, 3 and 4. Row 4 has a NULL price, since its insert above
            ' left 単価 out.
            Call New ClsAtODBC_Grid().WriteToDGV(_Cn, "select コード, 単価 from 商品 where コード >= 2 order by コード", grid, True, Nothing, Nothing, 9, True)
            ' An error box, if any, is answered; once the export is done no later test's box is taken.
            OnForm(Function(b) Not Done AndAlso b.GetType().Name = "MessageBoxForm", Sub(b)
                                                                                        ' The box's text is recorded before it is answered,
                                                                                        ' so the assertion below can show what went wrong.
                                                                                        Msg = b.Text
                                                                                        b.DialogResult = DialogResult.OK
                                                                                    End Sub)
            Dim Written = New ClsAtODBC_Grid().DGVToXls(grid, f, Nothing, False, True, True)
            ' Set right after the export, so boxes from later tests are left to their own
            ' handlers.
            Done = True
            Assert.Equal(3, Written)
        End Using
        ' No message box appeared during the export.
        Assert.Equal("", Msg)
        Assert.Equal(3, _Db.XlsToDB(_Cn, "取込", f, "Sheet1$", 8, True, 4, False, ""))
        ' The NULL price of row 4 comes back as 0 after the trip through the workbook.
        Assert.Equal({"2|80", "3|300", "4|0"}, Rows(_Cn, "select コード, 単価 from 取込 order by コード").ToArray())
    End Sub

    <Fact>
    Public Sub 大きさの無い文字列の列はCSV取込で切られない()
        ' As the shipped ST901/ST902: memo and text columns declared without a size.
        _Db.SQLExe(_Cn, "create table メモ (コード integer, 本文 memo, 備考 text)", "")
        ' "長い本文です。" repeated 50 times gives 350 characters. All of them must come back unchanged.
        Dim Body = String.Concat(Enumerable.Repeat("長い本文です。", 50))
        Dim f = Path.Combine(_Dir, "memo.csv")
        File.WriteAllText(f, """コード"",""本文"",""備考""" & vbCrLf & """1"",""" & Body & """,""備考欄""" & vbCrLf, Text.Encoding.Default)
        Dim Specs = Enumerable.Range(0, 3).Select(Function(i) New OdbcCsvService.ColumnSpec()).ToArray()
        Dim Msg As String = ""
        ' The memo and text columns have no declared size, yet the whole value is imported.
        Assert.True(New OdbcCsvService().ImportCsv(_CnStr, "メモ", f, Specs, Msg) >= 0, Msg)
        Assert.Equal({"1|" & Body & "|備考欄"}, Rows(_Cn, "select * from メモ").ToArray())
    End Sub

End Class
