Imports System.Data.Odbc
Imports System.Reflection

''' <summary>
''' The data Fsql ships beside Fsql.exe (the _org databases for the Access stand-in, the holiday and era
''' files) and the classes that read them: FileCipher (SP暗号), PagedLookupCache/KeyValueStore (ST901
''' input history), CalendarConverter, and SqlMacroRunner running a template against DB 8.
''' </summary>
Public Class DataFilesTests

    ''' <summary>
    ''' A file path and ";" are appended to this prefix to build each connection string used below.
    ''' </summary>
    Private Const AccessDriver As String = "Driver={Microsoft Access Driver (*.mdb)};DBQ="
    ''' <summary>
    ''' The folder name is unique per test instance, and the constructor creates it.
    ''' </summary>
    Private ReadOnly _Dir As String = Path.Combine(Path.GetTempPath(), "fsql_data_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_Dir)
    End Sub

    ''' <summary>The folder of Fsql.exe, where the build puts the shipped data.</summary>
    Private Shared ReadOnly Property ShippedDir As String
        Get
            ' The shipped files are looked for beside the assembly that contains FileCipher.
            Return Path.GetDirectoryName(GetType(FileCipher).Assembly.Location)
        End Get
    End Property

    ''' <summary>A fresh copy of a shipped database, as Sub Main / SqlMacroRunner copy it into the work folder.</summary>
    Private Function CopyShipped(pName As String) As String
        ' Dropping "_org" gives the working name, so SQLExeMaster_org.mdb becomes SQLExeMaster.mdb
        ' in _Dir. Overwriting means each call starts again from the shipped content.
        Dim dest = Path.Combine(_Dir, pName.Replace("_org", ""))
        File.Copy(Path.Combine(ShippedDir, pName), dest, True)
        Return dest
    End Function

    ''' <summary>
    ''' Runs pRunner's parsed template to the screen (a grid on a form), as 実行 does, and returns the grid's rows
    ''' (GridRows).
    ''' </summary>
    Private Shared Function RunToScreen(pRunner As SqlMacroRunner) As String()
        ' The grid is hosted on a form because the runner's screen target is a grid on a form.
        ' Both are disposed on leaving.
        Using grid As New DataGridView, host As New Form
            host.Controls.Add(grid)
            Dim err As Object = ""
            Dim target As DataGridView = grid
            ' A negative result counts as failure, and err then becomes the assertion's message.
            Assert.True(pRunner.ExecuteWithInputs(True, SqlMacroRunner.ScreenTarget, target, Nothing, Nothing, err) >= 0, CStr(err))
            Return GridRows(grid)
        End Using
    End Function

    ''' <summary>
    ''' CalendarConverter loads once per process into Shared tables, and its constructor sets the masks in place:
    ''' runs pTest on the instance pNew makes with those tables cleared (and masks of its own), so that it reads its
    ''' own source, then puts back what was there.
    ''' </summary>
    Private Shared Sub OnFreshCalendar(pNew As Func(Of CalendarConverter), pTest As Action(Of CalendarConverter))
        Dim t = GetType(CalendarConverter)
        ' Private Shared fields are looked up by name. If a name does not exist, GetField returns
        ' Nothing and the next use fails.
        Dim Field = Function(n As String) t.GetField(n, BindingFlags.NonPublic Or BindingFlags.Static)
        Dim names = {"holidayBits", "alternateBits", "eras", "sourceMasks"}
        ' All four values are saved before anything changes, so the Finally block can restore
        ' every one.
        Dim saved = names.Select(Function(n) Field(n).GetValue(Nothing)).ToArray()
        Try
            ' With holidayBits set to Nothing, the instance made next has to load its holidays
            ' from its own source.
            Field("holidayBits").SetValue(Nothing, Nothing)
            ' An empty array of the field's own element type is built by reflection, so the era
            ' list starts empty without naming that type here.
            Field("eras").SetValue(Nothing, Array.CreateInstance(Field("eras").FieldType.GetElementType(), 0))
            ' The three mask entries are set to 193 for this run and restored afterwards along
            ' with the rest.
            Field("sourceMasks").SetValue(Nothing, New Integer() {193, 193, 193})
            pTest(pNew())
        Finally
            ' Values go back in the same order as names, so each field gets its own saved value,
            ' even when pTest threw.
            For i = 0 To names.Length - 1
                Field(names(i)).SetValue(Nothing, saved(i))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub 圧縮暗号化したファイルは同じパスワードで元のバイトに戻り違うパスワードでは戻らない()
        Dim src = Path.Combine(_Dir, "売上.csv")
        ' 200 similar lines make the input compressible, which is why the sealed file is expected
        ' to be smaller.
        Dim original = Text.Encoding.GetEncoding("shift_jis").GetBytes(
            String.Join(vbCrLf, Enumerable.Range(1, 200).Select(Function(i) i & ",りんご,青森産," & (i * 120))))
        File.WriteAllBytes(src, original)
        Dim cipher As New FileCipher(2)
        Dim msg As Object = ""

        ' True seals the file, and the same call with False reverses it below. A positive result
        ' means success.
        Assert.True(cipher.ConvertFile(src, Path.Combine(_Dir, "売上.Fgz"), "秘密pw", True, msg, Nothing, True, True) > 0)
        Dim sealed = File.ReadAllBytes(Path.Combine(_Dir, "売上.Fgz"))
        Assert.True(sealed.Length < original.Length)
        ' The plain word must not be readable in the sealed bytes when they are decoded as
        ' shift_jis.
        Assert.DoesNotContain("りんご", Text.Encoding.GetEncoding("shift_jis").GetString(sealed))

        ' With the same password, the output must match the original byte for byte.
        Assert.True(cipher.ConvertFile(Path.Combine(_Dir, "売上.Fgz"), Path.Combine(_Dir, "戻し.csv"), "秘密pw", False, msg, Nothing, True, True) >= 0)
        Assert.Equal(original, File.ReadAllBytes(Path.Combine(_Dir, "戻し.csv")))

        ' msg is cleared so that the assertion below sees only the wrong-password message.
        msg = ""
        ' A wrong password gives a negative result, leaves no output file and puts a password
        ' message in msg.
        Assert.True(cipher.ConvertFile(Path.Combine(_Dir, "売上.Fgz"), Path.Combine(_Dir, "誤り.csv"), "違うpw", False, msg, Nothing, True, True) < 0)
        Assert.False(File.Exists(Path.Combine(_Dir, "誤り.csv")))
        Assert.Contains("パスワード", CStr(msg))
    End Sub

    <Fact>
    Public Sub アクセスDBの最適化は行を保ったまま差し替え元を世代ファイルに残す()
        Dim master = CopyShipped("SQLExeMaster_org.mdb")
        Using cn As New OdbcConnection(AccessDriver & master & ";")
            cn.Open()
            ' A row is added here so the compacted file can be checked for it afterwards.
            Exec(cn, "INSERT INTO ST902 (使用目的, pCode, 名称) VALUES (?, ?, ?)", "部署", "01", "総務")
        End Using
        Dim msg As Object = ""
        ' A result of 1 is expected. The replaced file is then kept as generation _001, and no
        ' _tmp file remains.
        Assert.Equal(1, AccessDbTools.CompactDatabaseFile(master, "", 3, msg))
        Assert.True(File.Exists(Path.Combine(_Dir, "SQLExeMaster_001.mdb")))
        Assert.False(File.Exists(Path.Combine(_Dir, "SQLExeMaster_tmp.mdb")))
        ' The compacted file is reopened to confirm the added row survived the swap.
        Using cn As New OdbcConnection(AccessDriver & master & ";")
            cn.Open()
            Using cmd As New OdbcCommand("SELECT 名称 FROM ST902 WHERE pCode = '01'", cn)
                Assert.Equal("総務", CStr(cmd.ExecuteScalar()))
            End Using
        End Using
        Dim description As String = ""
        Assert.Equal("4.0", AccessDbTools.GetDatabaseVersion(master, "", description))
        Assert.StartsWith("(MDB)Access 2000", description)
    End Sub

    <Fact>
    Public Sub エクセル整形出力は見出し行を表の上に挿入して保存する()
        ' An .xls of the Excel stand-in is an SQLite file whose sheet table has row 1 as its column names.
        Dim xls = Path.Combine(_Dir, "sales.xls")
        ' The sheet table is created through the Excel driver, and its column names form row 1.
        Using cn As New OdbcConnection("Driver={Microsoft Excel Driver (*.xls)};DBQ=" & xls & ";")
            cn.Open()
            Exec(cn, "CREATE TABLE [Sheet1$] (コード integer, 品名 varchar(20), 金額 integer)")
            Exec(cn, "INSERT INTO [Sheet1$] VALUES (?, ?, ?)", 1, "りんご", 120)
            Exec(cn, "INSERT INTO [Sheet1$] VALUES (?, ?, ?)", 2, "みかん", 80)
        End Using

        Assert.True(New ExcelExporter().WriteExcelFile(xls, "売上一覧", "2024年度") >= 0)

        Using cn As New OdbcConnection("Driver={Microsoft Excel Driver (*.xls)};DBQ=" & xls & ";")
            cn.Open()
            Using cmd As New OdbcCommand("SELECT * FROM [Sheet1$]", cn), rd = cmd.ExecuteReader()
                ' The heading row is inserted above the table and becomes row 1, so the names are
                ' the title, F2 for the empty middle cell, and the second heading. The former
                ' names move down to become the first data row.
                Assert.Equal({"売上一覧", "F2", "2024年度"}, Enumerable.Range(0, rd.FieldCount).Select(Function(i) rd.GetName(i)).ToArray())
                Dim rows As New List(Of String)
                While rd.Read()
                    rows.Add(String.Join(",", Enumerable.Range(0, rd.FieldCount).Select(Function(i) CStr(rd.GetValue(i)))))
                End While
                Assert.Equal({"コード,品名,金額", "1,りんご,120", "2,みかん,80"}, rows.ToArray())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub 入力履歴は同梱のマスタDBのST901に残り目的と項目で読み戻せる()
        Dim master = CopyShipped("SQLExeMaster_org.mdb")
        Using cn As New OdbcConnection(AccessDriver & master & ";")
            cn.Open()
            ' The history cache works on the open connection, so its entries land in ST901 of this
            ' copy.
            Dim history As New PagedLookupCache(cn)
            ' Find records a value under a purpose and an item. The second call also passes a
            ' memo.
            Assert.True(history.Find("商品一覧", "コード", "2") > 0)
            Assert.True(history.Find("商品一覧", "品名", "みかん", "メモ") > 0)
            Assert.True(history.RegisterEntry("画面", "幅", "640") > 0)

            ' Find keeps the value as the row's key and name, with the memo beside it.
            Dim rec As New KeyValueStore.KeyValueRecord
            ' The record is looked up by purpose, item and value. Its name holds the value, and
            ' Reserved1 holds the memo.
            Assert.True(history.LoadByKeys("商品一覧", "品名", "みかん", rec) > 0)
            Assert.Equal({"みかん", "メモ"}, {rec.Name, rec.Reserved1})
            Assert.Equal("640", history.ReadValue("画面", "幅"))
            ' An item that was never stored reads back as an empty string.
            Assert.Equal("", history.ReadValue("画面", "高さ"))
            Using cmd As New OdbcCommand("SELECT count(*) FROM ST901 WHERE 使用目的 = ?", cn)
                cmd.Parameters.AddWithValue("@p", "商品一覧")
                ' The two Find calls made two rows under 商品一覧. RegisterEntry's row went under
                ' another purpose.
                Assert.Equal(2, CInt(cmd.ExecuteScalar()))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub 祝日と元号は同梱の暦ファイルから出る()
        ' The range is given as eight-digit year-month-day integers, and the calendar files are
        ' read from ShippedDir.
        OnFreshCalendar(Function() New CalendarConverter(129, 20000101, 20291231, ShippedDir),
                        Sub(cal)
                            ' 振替休日, 国民の休日 and an ordinary national holiday; a Tuesday and a Saturday are working days (mask 129).
                            Assert.Equal({1, 1, 1, 1, 0, 0}, {cal.IsHoliday(20240212), cal.IsHoliday(20260922), cal.IsHoliday(20250224),
                                                              cal.IsHoliday(20270322), cal.IsHoliday(20240213), cal.IsHoliday(20240217)})
                            ' The company file adds the year-end days; the base calendar does not have them.
                            Assert.Equal(1, cal.IsHoliday(20251230, CalendarConverter.SourceKindCompany))
                            ' Without the company source, the base calendar is used, where the
                            ' same day is a working day.
                            Assert.Equal(0, cal.IsHoliday(20251230))

                            ' The short kanji style pads year, month and day to two characters, so
                            ' year 6 shows as " 6" and day 1 as " 1".
                            Assert.Equal("令和  6年 5月 1日", cal.FormatKey(20240501, CalendarConverter.FormatStyleKanjiShort))
                            ' Dates in several eras check that each is assigned its era and the
                            ' year counted from that era's start.
                            Assert.Equal("平成 31年 4月30日", cal.FormatKey(20190430, CalendarConverter.FormatStyleKanjiShort))
                            Assert.Equal("昭和 64年 1月 7日", cal.FormatKey(19890107, CalendarConverter.FormatStyleKanjiShort))
                            Assert.Equal("大正 15年 1月 1日", cal.FormatKey(19260101, CalendarConverter.FormatStyleKanjiShort))
                            Assert.Equal("明治 45年 7月29日", cal.FormatKey(19120729, CalendarConverter.FormatStyleKanjiShort))
                            ' The default style gives the era letter, the year, then a two-digit
                            ' month and day, separated by "/".
                            Assert.Equal("R. 7/02/24", cal.FormatKey(20250224))
                        End Sub)
        ' A folder without the era file: the built-in eras.
        OnFreshCalendar(Function() New CalendarConverter(129, 20000101, 20291231, _Dir),
                        Sub(cal) Assert.Equal("令和  6年 5月 1日", cal.FormatKey(20240501, CalendarConverter.FormatStyleKanjiShort)))
    End Sub

    <Fact>
    Public Sub 起動時に元号と祝日を指定のmdbから読むと暦ファイルと同じに変換する()
        ' /UM~path: the tables sys0806 (holidays) and sys0807 (eras, as in warekiCnv.csv).
        Dim mdb = Path.Combine(_Dir, "calendar.mdb")
        ' The database file starts empty, and its tables are made with CREATE TABLE on the open
        ' connection.
        File.WriteAllBytes(mdb, {})
        Using cn As New OdbcConnection(AccessDriver & mdb & ";")
            cn.Open()
            Exec(cn, "CREATE TABLE sys0806 (Holiday integer, HdName varchar(20), Country varchar(4), HWFG varchar(2))")
            Exec(cn, "INSERT INTO sys0806 VALUES (?, ?, ?, ?)", 20240212, "振替休日", "J", "")
            Exec(cn, "CREATE TABLE sys0807 (番号 integer, HeaderCh varchar(2), Wareki varchar(8), StartDate integer)")
            ' Skip(1) drops the CSV header. Reverse inserts the eras in the opposite order to the
            ' file, so a correct result cannot rely on row order.
            For Each Line In File.ReadAllLines(Path.Combine(ShippedDir, "warekiCnv.csv"), Text.Encoding.GetEncoding("shift_jis")).Skip(1).Reverse()
                Dim f = Line.Split(","c)
                ' The number and start columns are parsed to integers to match the integer columns
                ' of sys0807.
                Exec(cn, "INSERT INTO sys0807 VALUES (?, ?, ?, ?)", CInt(f(0)), f(1), f(2), CInt(f(3)))
            Next
        End Using
        ' This constructor reads holidays and eras from the named tables of the mdb instead of
        ' from calendar files.
        OnFreshCalendar(Function() New CalendarConverter(mdb, 193, 20000101, 20291231, "sys0806", "sys0807"),
                        Sub(cal)
                            Assert.Equal(1, cal.IsHoliday(20240212))
                            Assert.Equal("令和  6年 5月 1日", cal.FormatKey(20240501, CalendarConverter.FormatStyleKanjiShort))
                            Assert.Equal("平成 31年 4月30日", cal.FormatKey(20190430, CalendarConverter.FormatStyleKanjiShort))
                            ' The calendar files that 詳細設定 opens stay in the program's folder, not inside the mdb.
                            Assert.StartsWith(Application.StartupPath & "\", cal.GetWarekiFilePath())
                        End Sub)
    End Sub

    <Fact>
    Public Sub 雛型フォルダが作業フォルダと同じなら起動の複写は何も写さない()
        ' The program's folder is its work folder here, so SQLHina is copied onto itself at each start.
        Dim Hina = Path.Combine(Application.StartupPath, "SQLHina")
        ' CreateDirectory does nothing when the folder already exists.
        Directory.CreateDirectory(Hina)
        Dim Template = Path.Combine(Hina, "複写確認.sql")
        ' A known content makes it possible to see whether the start-up copy rewrote the file.
        File.WriteAllText(Template, "$(8) SELECT 1;")
        Try
            ' Two runners simulate two starts, and neither may leave a subfolder or a changed file
            ' behind.
            Dim Runner1 As New SqlMacroRunner(), Runner2 As New SqlMacroRunner()
            Assert.Empty(Directory.GetDirectories(Hina))
            Assert.Equal("$(8) SELECT 1;", File.ReadAllText(Template))
        Finally
            ' Cleanup removes the template and any subfolders, so later runs see the same folder.
            File.Delete(Template)
            Array.ForEach(Directory.GetDirectories(Hina), Sub(d) Directory.Delete(d, True))
        End Try
    End Sub

    <Fact>
    Public Sub SQL雛型はDB8に対し入力値とシステム変数を置き換えて行を返す()
        ' SqlMacroRunner copies the shipped Master/Work databases into its work folder when missing.
        For Each n In {"SQLExeMaster_org.mdb", "SQLExeWork_org.mdb"}
            ' A copy is made only when the file is absent, so an existing database in the program
            ' folder is left alone.
            Dim p = Path.Combine(Application.StartupPath, n)
            If Not File.Exists(p) Then File.Copy(Path.Combine(ShippedDir, n), p)
        Next
        ' This separate copy receives the test rows and is given to the runner as DB 8 below.
        Dim master = CopyShipped("SQLExeMaster_org.mdb")
        Using cn As New OdbcConnection(AccessDriver & master & ";")
            cn.Open()
            ' Three rows are under 在庫, two of them with 区分 25, and one is under 売上. Filtering on
            ' ENV0 = 在庫 and KUBUN = 25 leaves A01 and A02, ordered by ID.
            For Each r In {"在庫,A01,りんご,25", "在庫,A02,みかん,25", "在庫,A03,ぶどう,50", "売上,B01,もも,25"}
                Dim f = r.Split(","c)
                ' The item name is written to both Key名称 and 名称.
                Exec(cn, "INSERT INTO ST901 (使用目的, 入力項目ID, Key名称, 名称, 区分) VALUES (?, ?, ?, ?, ?)", f(0), f(1), f(2), f(2), CInt(f(3)))
            Next
        End Using
        Dim template = Path.Combine(_Dir, "履歴一覧.sql")
        ' The --# line defines the input $(KUBUN) that ParseInputMacros finds. $(YYYYMMDD) and
        ' $(ENV0) are replaced when the $(8) statement runs on DB 8.
        File.WriteAllText(template,
            "--$ 入力履歴を区分で一覧する" & vbCrLf &
            "--# $(KUBUN) <$ 区分;1N;1;区分 $>" & vbCrLf &
            "$(8) SELECT 入力項目ID, 名称, '$(YYYYMMDD)' AS 日付 FROM ST901 WHERE 使用目的 = '$(ENV0)' AND 区分 = $(KUBUN) ORDER BY 入力項目ID;" & vbCrLf,
            Text.Encoding.GetEncoding("shift_jis"))

        Dim runner As New SqlMacroRunner()
        ' Each runner in these tests gets a TablePrinter as its ExecutionState before running.
        runner.ExecutionState = New TablePrinter()
        runner.SetConnectionString(8, AccessDriver & master & ";")
        ' Environment slot 0 supplies the value that replaces $(ENV0).
        runner.SetEnvironmentValue(0, "在庫")
        Assert.True(runner.LoadSqlFile(template) > 0)
        runner.ParseSqlStatements()
        Assert.Equal(0, runner.ParseInputMacros())
        Assert.Equal("$(KUBUN)", runner.InputDefinitions(0).VariableName)
        ' The input is filled in as a user would, before the run replaces $(KUBUN) with it.
        runner.InputDefinitions(0).InputData = "25"
        ' This is formatted like the $(YYYYMMDD) replacement, so the expected rows match the date
        ' column.
        Dim today = DateTime.Now.ToString("yyyyMMdd")
        Assert.Equal({"A01,りんご," & today, "A02,みかん," & today}, RunToScreen(runner))
    End Sub

    <Fact>
    Public Sub 文の間の空の区切りは飛ばして続く文を実行する()
        Dim master = CopyShipped("SQLExeMaster_org.mdb")
        Dim template = Path.Combine(_Dir, "空の文.sql")
        ' A lone ";" makes an empty statement between the others. The UPDATE matches no row
        ' because of 1 = 0, and the copied ST901 has no rows, so the count is 0.
        File.WriteAllText(template, "$(8) UPDATE ST901 SET 区分 = 1 WHERE 1 = 0;" & vbCrLf & ";" & vbCrLf & "$(STATUS) 件数;" & vbCrLf & "$(8) SELECT COUNT(*) FROM ST901;" & vbCrLf,
            Text.Encoding.GetEncoding("shift_jis"))
        Dim runner As New SqlMacroRunner()
        runner.ExecutionState = New TablePrinter()
        runner.SetConnectionString(8, AccessDriver & master & ";")
        Assert.True(runner.LoadSqlFile(template) > 0)
        runner.ParseSqlStatements()
        runner.ParseInputMacros()
        ' Only the count row reaches the grid, which shows that running continued past the empty
        ' statement to the last one.
        Assert.Equal({"0"}, RunToScreen(runner))
    End Sub

    <Fact>
    Public Sub DB8はプログラムが組む接続文字列で同梱の表を開く()
        ' SqlMacroRunner joins the work folder and the file name with "\", as on Windows.
        Dim runner As New SqlMacroRunner()
        ' Without SetConnectionString, DB 8 gets the program's own connection string, which ends
        ' with the master file name and ";".
        Assert.EndsWith("\SQLExeMaster.mdb;", runner.GetConnectionString(8))
        Assert.True(runner.OpenDb(8) > 0)
        Try
            Dim tables() As ClsAtODBC.atODBCSchemaTableType = Nothing
            ' Only objects of type TABLE are listed, and both shipped tables must be among them.
            Assert.True(New ClsAtODBC().GetTableList(runner.GetConnection(8), tables, "TABLE", "", True) > 0)
            Assert.Contains(tables, Function(t) t.TableName = "ST901")
            Assert.Contains(tables, Function(t) t.TableName = "ST902")
        Finally
            ' Closing in Finally keeps a failed assertion from leaving DB 8 open.
            runner.CloseDb(8)
        End Try
    End Sub

    <Fact>
    Public Sub 全件SelectIntoはDB8の表をDB9に写し無い表は失敗を返す()
        Dim master = CopyShipped("SQLExeMaster_org.mdb")
        Dim work = CopyShipped("SQLExeWork_org.mdb")
        Using cn As New OdbcConnection(AccessDriver & master & ";")
            cn.Open()
            Exec(cn, "INSERT INTO ST902 (使用目的, pCode, 名称) VALUES (?, ?, ?)", "部署", "01", "総務")
            Exec(cn, "INSERT INTO ST902 (使用目的, pCode, 名称) VALUES (?, ?, ?)", "部署", "02", "営業")
        End Using
        Dim runner As New SqlMacroRunner()
        runner.ExecutionState = New TablePrinter()
        runner.SetConnectionString(8, AccessDriver & master & ";")
        runner.SetConnectionString(9, AccessDriver & work & ";")
        ' Both databases are opened first, because the copy and the read below use the runner's
        ' open connections.
        runner.OpenAllDbs()
        Dim msg As Object = ""
        Using status As New Label
            Try
                ' ST902 is copied from DB 8 into a new table in DB 9, whose number is passed as
                ' text. The label receives status text.
                Assert.True(ExportHelper.CopyTableToNew(runner, 8, "ST902", msg, status, "9") >= 0, CStr(msg))
                ' Code and name are joined for each row, so each copied row becomes one string to
                ' compare.
                Using cmd As New OdbcCommand("SELECT pCode || 名称 FROM ST902 ORDER BY pCode", runner.GetConnection(9)), rd = cmd.ExecuteReader()
                    Dim rows As New List(Of String)
                    While rd.Read()
                        rows.Add(rd.GetString(0))
                    End While
                    Assert.Equal({"01総務", "02営業"}, rows.ToArray())
                End Using

                Dim shown As String = ""
                ' The failure shows a message box modally, so the answer and text capture are
                ' registered before the call.
                AnswerMessageBox(DialogResult.OK, Sub(t) shown = t)
                Assert.True(ExportHelper.CopyTableToNew(runner, 8, "無い表", msg, status, "9") < 0)
                Assert.Contains("データ抽出中(into)失敗", shown)
            Finally
                ' All connections are closed in Finally, even when an assertion fails.
                runner.CloseAllDbs()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A template's $(CREATETABLE) and $(RECORDADD) copy a DB 8 table into a new DB 9 table with its types, a quote
    ''' in the text kept as it is; the Insert text DbScriptTools renders for the row (what $(RECORDADD) shows when it
    ''' fails) quotes the text, marks the date with # and leaves the number bare.
    ''' </summary>
    <Fact>
    Public Sub 雛型のCREATETABLEとRECORDADDはDB8の表をDB9に型ごと写す()
        Dim master = CopyShipped("SQLExeMaster_org.mdb")
        Dim work = CopyShipped("SQLExeWork_org.mdb")
        Using cn As New OdbcConnection(AccessDriver & master & ";")
            cn.Open()
            Exec(cn, "CREATE TABLE 商品 (コード varchar(10) NOT NULL PRIMARY KEY, 品名 varchar(40), 単価 integer, 登録日 datetime, 備考 memo)")
            ' The name contains an apostrophe, which the copy must keep unchanged.
            Exec(cn, "INSERT INTO 商品 VALUES (?, ?, ?, ?, ?)", "A01", "O'Brien", 120, New DateTime(2026, 1, 5), "長い備考")
        End Using
        Dim template = Path.Combine(_Dir, "写し.sql")
        ' Arguments are separated by "^". CREATETABLE takes source DB, source table, target DB,
        ' target table and D. RECORDADD takes source DB, the select, target DB and target table.
        File.WriteAllText(template,
            "$(CREATETABLE) 8^商品^9^商品W^D;" & vbCrLf &
            "$(RECORDADD) 8^select コード, 品名, 単価, 登録日, 備考 from 商品^9^商品W;" & vbCrLf,
            Text.Encoding.GetEncoding("shift_jis"))
        Dim runner As New SqlMacroRunner()
        runner.ExecutionState = New TablePrinter()
        runner.SetConnectionString(8, AccessDriver & master & ";")
        runner.SetConnectionString(9, AccessDriver & work & ";")
        runner.OpenAllDbs()
        Try
            Assert.True(runner.LoadSqlFile(template) > 0)
            runner.ParseSqlStatements()
            ' The run's result is not checked here. The copy is judged by reading DB 9 afterwards.
            RunToScreen(runner)
        Finally
            runner.CloseAllDbs()
        End Try
        Using cn As New OdbcConnection(AccessDriver & work & ";")
            cn.Open()
            Dim columns() As ClsAtODBC.atODBCSchemaColumnType = Nothing
            ' The new table must have all five source columns.
            Assert.Equal(5, New ClsAtODBC().GetSchemaColumn(cn, "商品W", columns))
            Using cmd As New OdbcCommand("SELECT * FROM 商品W", cn), rd = cmd.ExecuteReader()
                Assert.True(rd.Read())
                Dim row(4) As Object
                rd.GetValues(row)
                Assert.Equal("O'Brien", row(1))
                ' The Insert text is built from the column schema, the row's values and the table
                ' name.
                Dim Insert = DbScriptTools.BuildInsertStatement(columns, row, "商品W")
                ' Text values are wrapped in single quotes with the apostrophe left as it is, so
                ' the expected text breaks off at that quote.
                Assert.StartsWith("Insert Into 商品W Values ('A01','O'", Insert)
                Assert.Contains("Brien',120,#2026/01/05", Insert)
                ' The date is closed with "#", and the memo text, in quotes, ends the values.
                Assert.EndsWith("#,'長い備考')", Insert)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' データコンバート (SelectIntoForm) on the shipped databases: Master holds ST901 and ST902, Work none. Each table is dropped in Work, then
    ''' copied from Master, which the Access stand-in attaches to Work's connection for the copy.
    ''' </summary>
    <Fact>
    Public Sub データコンバートはDB8の全テーブルをDB9に写し元のテーブルは残る()
        Dim master = CopyShipped("SQLExeMaster_org.mdb")
        Dim work = CopyShipped("SQLExeWork_org.mdb")
        ' The form works through AppGlobals.PathSettings, so DB 8 and DB 9 are pointed at the
        ' copies before the form is created.
        AppGlobals.PathSettings = New SqlMacroRunner()
        AppGlobals.PathSettings.ExecutionState = New TablePrinter()
        AppGlobals.PathSettings.SetConnectionString(8, AccessDriver & master & ";")
        AppGlobals.PathSettings.SetConnectionString(9, AccessDriver & work & ";")
        Dim Msg As String = ""
        Using f As New SelectIntoForm
            f.Show()
            f.SourceDbCombo.Text = "M"
            ' The completion box is answered and its text captured before the click, because the
            ' click blocks while the box is open.
            AnswerMessageBox(DialogResult.OK, Sub(t) Msg = t)
            f.SelectIntoButton.PerformClick()
        End Using
        ' Connections are closed before the checks below reopen the same files.
        AppGlobals.PathSettings.CloseAllDbs()
        Assert.Contains("Select InTo 成功", Msg)
        For Each Db In {master, work}
            Using cn As New OdbcConnection(AccessDriver & Db & ";")
                cn.Open()
                ' Both files must list ST901 and ST902 in name order: the source keeps its tables,
                ' and the target gains both.
                Assert.Equal({"ST901", "ST902"}, ReadRows(cn, "SELECT name FROM sqlite_master WHERE type = 'table' ORDER BY name"))
            End Using
        Next
    End Sub

End Class
