Imports System.Data.Odbc

''' <summary>
''' Running a template on the real MainForm: a template of the template folder is chosen, its inputs filled, and
''' 「画面表示(実行)」 shows the rows of DB 8 (the Access stand-in, stubs/odbc).
''' </summary>
Public Class MainFormTests

    ''' <summary>
    ''' Each test gets its own folder, because xUnit builds a new instance of the class for every
    ''' test and the GUID in "N" form adds 32 hex digits without hyphens. Work files, templates and
    ''' databases therefore never carry over between tests.
    ''' </summary>
    Private ReadOnly _Dir As String = Path.Combine(Path.GetTempPath(), "fsql_main_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The Master path and ";" are appended to this prefix both for seeding the table and for slot
    ''' 8. The connection the tests write with is then the same one the templates read through.
    ''' </summary>
    Private Const AccessDriver As String = "Driver={Microsoft Access Driver (*.mdb)};DBQ="

    ''' <summary>
    ''' The state AppGlobals.Main builds, through the same code: SqlMacroRunner (folders, DB 8/9), then
    ''' the template folder and DB 8 moved to a temporary work folder.
    ''' </summary>
    Private Sub SetUpWorkFolder()
        ' This creates _Dir and its SQLHina subfolder in one call. The template files written
        ' below need the folder to exist first.
        Directory.CreateDirectory(Path.Combine(_Dir, "SQLHina"))
        ' HOME is set before SqlMacroRunner is built below, so the order of these two steps
        ' matters if the runner reads it.
        Environment.SetEnvironmentVariable("HOME", _Dir)
        ' Sub Main copies these shipped originals when the work copies are missing.
        For Each org In {"SQLExeMaster_org.mdb", "SQLExeWork_org.mdb"}
            ' An empty file is written only when the original is absent, so an existing file in
            ' the startup folder is never overwritten.
            Dim p = Path.Combine(Application.StartupPath, org)
            If Not File.Exists(p) Then File.WriteAllBytes(p, {})
        Next
        ' A fresh runner replaces whatever an earlier test left in AppGlobals.PathSettings.
        AppGlobals.PathSettings = New SqlMacroRunner()
        AppGlobals.AppIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_iniApp.xml"))
        ' The selector lists the templates written into _Dir\SQLHina, so the template folder
        ' follows this work folder.
        AppGlobals.PathSettings.ComWorkFolder = _Dir
        Dim Master = Path.Combine(_Dir, "master.mdb")
        File.WriteAllBytes(Master, {}) ' the Access driver opens only an existing file
        ' Opening the connection on the empty file lets the driver create the table inside it.
        Using cn As New OdbcConnection(AccessDriver & Master & ";")
            cn.Open()
            Exec(cn, "CREATE TABLE 商品 (コード integer, 品名 varchar(20))")
            ' Each "code,name" string is split at the comma and bound to the two ? markers in
            ' order. For example, "2,みかん" binds CInt("2") = 2 and "みかん".
            For Each r In {"1,りんご", "2,みかん", "3,ぶどう"}
                Exec(cn, "INSERT INTO 商品 VALUES (?, ?)", CInt(r.Split(","c)(0)), r.Split(","c)(1))
            Next
        End Using
        ' Templates whose SQL line starts with $(8) run against this connection string, so they
        ' see the three rows seeded above.
        AppGlobals.PathSettings.SetConnectionString(8, AccessDriver & Master & ";")
        ' The template is written in Shift_JIS. It has a description line, one input line whose
        ' caption コード later shows on SixthLabel, and the SQL for slot 8 with $(CODE) placed
        ' unquoted after >=.
        File.WriteAllText(Path.Combine(_Dir, "SQLHina", "商品一覧.sql"),
            "--$ 商品をコード以上で一覧する" & vbCrLf &
            "--# $(CODE) <$コード;1N;1;開始コード$>" & vbCrLf &
            "$(8) SELECT コード, 品名 FROM 商品 WHERE コード >= $(CODE) ORDER BY コード;" & vbCrLf,
            Text.Encoding.GetEncoding("shift_jis"))
        ' Here $(NAME) sits inside single quotes in the SQL, which is what the test with a quote
        ' in its input relies on.
        File.WriteAllText(Path.Combine(_Dir, "SQLHina", "品名検索.sql"),
            "--$ 品名で探す" & vbCrLf &
            "--# $(NAME) <$品名;1S;;探す品名$>" & vbCrLf &
            "$(8) SELECT コード, 品名 FROM 商品 WHERE 品名 = '$(NAME)';" & vbCrLf,
            Text.Encoding.GetEncoding("shift_jis"))
    End Sub

    ' Keeps the waiting timers reachable until they have answered.
    Private Shared ReadOnly Timers As New List(Of Timer)
    ''' <summary>
    ''' This holds every message box some waiter has already taken, so two waiting timers never
    ''' answer the same box. Entries are never removed.
    ''' </summary>
    Private Shared ReadOnly Claimed As New HashSet(Of Form)

    ''' <summary>
    ''' Answers the next message box with pAnswer (OK) and hands its text to pText. The answer is set again
    ''' on each tick until the box has closed, as a box can be visible before its modal loop runs.
    ''' </summary>
    Private Shared Sub AnswerMessageBox(pText As Action(Of String), Optional pAnswer As DialogResult = DialogResult.OK)
        ' A Windows Forms timer ticks only while messages are pumped, which includes inside the
        ' modal loop of a shown box. That lets it answer a box while the call that showed it is
        ' still blocked.
        Dim tm As New Timer With {.Interval = 50}
        ' Box is captured by the lambda and stays Nothing until a box is found. From then on every
        ' tick works on that same box.
        Dim Box As Form = Nothing
        Timers.Add(tm)
        AddHandler tm.Tick, Sub()
                If Box Is Nothing Then
                    ' A box is matched by its type name "MessageBoxForm" and must be visible and
                    ' not yet claimed. The first such form among the open forms is taken.
                    Box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm" AndAlso Not Claimed.Contains(x))
                    If Box Is Nothing Then Exit Sub
                    Claimed.Add(Box)
                    ' The text comes from the private field msgbox_text. If that field does not
                    ' exist, pText receives "".
                    Dim fld = Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    ' pText runs once per timer, on the tick that claims the box. A callback that
                    ' starts another waiter therefore starts it while this box is still open, and
                    ' Claimed keeps the new waiter off this box.
                    pText(If(fld Is Nothing, "", CStr(fld.GetValue(Box))))
                End If
                ' Once the box has closed, the timer stops and leaves Timers, so it no longer
                ' needs to be kept reachable.
                If Box.IsDisposed OrElse Not Box.Visible Then
                    tm.Stop()
                    Timers.Remove(tm)
                    Exit Sub
                End If
                ' Setting DialogResult on a modal form ends its loop. The value is set again on
                ' each tick in case an earlier setting came before the loop started.
                Box.DialogResult = pAnswer
            End Sub
        tm.Start()
    End Sub

    ''' <summary>Answers every message box with OK and adds its text to pMsgs, until StopAnswering.</summary>
    Private Shared Sub AnswerEveryMessageBox(pMsgs As List(Of String))
        ' Claiming a box starts the next waiter, so the chain never ends by itself. The last
        ' waiter stays in Timers until StopAnswering.
        AnswerMessageBox(Sub(t)
                             pMsgs.Add(t)
                             AnswerEveryMessageBox(pMsgs)
                         End Sub)
    End Sub

    Private Shared Sub StopAnswering()
        ' This stops every waiting timer, including those of other chains, and then empties the
        ' list.
        Timers.ForEach(Sub(t) t.Stop())
        Timers.Clear()
    End Sub

    ''' <summary>Runs pAction with every message box answered OK, and returns their texts.</summary>
    Private Shared Function MessagesOf(pAction As Action) As List(Of String)
        Dim Msgs As New List(Of String)
        ' The waiter must start before pAction, because pAction blocks inside any modal box it
        ' shows. StopAnswering then ends the trailing waiter so it cannot answer a later box.
        AnswerEveryMessageBox(Msgs)
        pAction()
        StopAnswering()
        Return Msgs
    End Function

    ''' <summary>Answers each message box with OK up to the one saying pLast, handing each text to pText.</summary>
    Private Shared Sub AnswerUntil(pLast As String, pText As Action(Of String))
        ' A box whose text differs from pLast starts the next waiter. The box equal to pLast ends
        ' the chain, so boxes after it are left unanswered. A box shown before pLast is still
        ' answered and recorded, so the caller's assertions see it.
        AnswerMessageBox(Sub(t)
                             pText(t)
                             If t <> pLast Then AnswerUntil(pLast, pText)
                         End Sub)
    End Sub

    <Fact>
    Public Sub 雛型を選び入力して画面表示するとDB8の行が表に出て入力が履歴に残る()
        ' The work folder must be built before MainForm is created, because the form's Load reads
        ' AppGlobals.
        SetUpWorkFolder()
        Using f As New MainForm
            ' Show plus DoEvents lets Load run and fill the selector before the test reads it.
            f.Show()
            Application.DoEvents()
            AppGlobals.CurrentSession.CreateTable()
            Assert.Contains("商品一覧.sql", f.SelectorCombo.Items.Cast(Of String)())
            f.SelectorCombo.Text = "商品一覧.sql"
            ' Loading the chosen template sets up its inputs; the caption of the first input lands
            ' on SixthLabel.
            f.ThirteenthButton.PerformClick()
            Assert.Equal("コード", f.SixthLabel.Text)
            ' "02" keeps its leading zero. The SQL compares コード >= 02, which returns codes 2 and
            ' 3, while the history row must keep "02" exactly as typed.
            f.SeventhEntryBox.Text = "02"
            Dim Msg As String = ""
            ' The waiter starts before the click because the run shows its result box modally
            ' inside the click.
            AnswerMessageBox(Sub(t) Msg = t)
            f.FourthButton.PerformClick()
            Assert.Equal("成功しました。", Msg)
            ' The grid's blank new row is skipped, so only the two returned rows are compared.
            Assert.Equal({"2,みかん", "3,ぶどう"},
                         f.ResultGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
                         Select(Function(r) r.Cells(0).Value.ToString() & "," & r.Cells(1).Value.ToString()).ToArray())
            ' The history row (ST901 in DB 8): purpose = template name, item = caption, 名称 (memo) = the value as typed.
            Using cn As New OdbcConnection(AppGlobals.PathSettings.GetConnectionString(8)),
                  cmd As New OdbcCommand("SELECT 名称 FROM ST901 WHERE 使用目的 = ? AND 入力項目ID = ?", cn)
                cn.Open()
                ' ODBC parameters are positional, so the names @u and @i are ignored and the order
                ' of the adds must follow the ? markers. The purpose column holds the template
                ' name without ".sql".
                cmd.Parameters.AddWithValue("@u", "商品一覧")
                cmd.Parameters.AddWithValue("@i", "コード")
                Assert.Equal("02", CStr(cmd.ExecuteScalar()))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ラベル付きで保存したDB0の雛型は二度続けて画面表示しても同じ行を返す()
        ' The label and "::" go in front of the string of slot 8, so slot 0 reaches the same
        ' database under the label 商品DB.
        SetUpWorkFolder()
        ' 接続設定 stores a slot as "label::connection string".
        AppGlobals.PathSettings.SetConnectionString(0, "商品DB::" & AppGlobals.PathSettings.GetConnectionString(8))
        AppGlobals.PathSettings.SetEnvironmentValue(0, "本社")
        ' The expected rows below show $(ENV0) replaced by the value of slot 0, 本社, and
        ' $(YYYYMMDD) replaced by today's date in yyyyMMdd form.
        File.WriteAllText(Path.Combine(_Dir, "SQLHina", "商品DB0.sql"),
            "--$ DB0の商品" & vbCrLf & "--# $(CODE) <$コード;1N;1;開始コード$>" & vbCrLf &
            "$(0) SELECT コード, 品名, '$(ENV0)' AS 場所, '$(YYYYMMDD)' AS 日付 FROM 商品 WHERE コード >= $(CODE) ORDER BY コード;" & vbCrLf,
            Text.Encoding.GetEncoding("shift_jis"))
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            AppGlobals.CurrentSession.CreateTable()
            f.SelectorCombo.Text = "商品DB0.sql"
            f.ThirteenthButton.PerformClick()
            f.SeventhEntryBox.Text = "2"
            Dim Today = DateTime.Now.ToString("yyyyMMdd")
            ' The template runs twice on the same form. Each run must show exactly one box and the
            ' same two rows, so nothing left over from the first run may change the second.
            For Each Run In {1, 2}
                Dim Msgs As New List(Of String)
                AnswerUntil("成功しました。", AddressOf Msgs.Add)
                f.FourthButton.PerformClick()
                Assert.Equal({"成功しました。"}, Msgs.ToArray())
                Assert.Equal({"2,みかん,本社," & Today, "3,ぶどう,本社," & Today},
                             f.ResultGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
                             Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)))).ToArray())
            Next
            ' DB参照のみ 0 opens the same slot in the table viewer.
            AppGlobals.MainIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_initial.xml"))
            Dim Boxes As New List(Of String), Status As String = ""
            ' The confirmation box is raised by v.Close() inside the handler, so its waiter is
            ' started before the menu click.
            AnswerUntil("閉じますか?", AddressOf Boxes.Add)
            ' Mono pumps messages from MainForm2's Resize while its Load runs: wait for Load's status.
            OnForm(Function(v) TypeOf v Is MainForm2 AndAlso DirectCast(v, MainForm2).lblStatusBar.Text <> "",
                   Sub(v)
                       ' Status is read before Close, while the viewer still shows the message its
                       ' Load wrote.
                       Status = DirectCast(v, MainForm2).lblStatusBar.Text
                       v.Close()
                   End Sub)
            f.AboutMenuItem.PerformClick()
            Assert.Equal({"閉じますか?"}, Boxes.ToArray())
            ' The expected text has two spaces between データベース and オープン成功.
            Assert.StartsWith("データベース  オープン成功", Status)
        End Using
    End Sub

    <Fact>
    Public Sub 無料版のメニューは道具を出し汎用テーブル編集とメンテナンスとSQL文参照は簡易メニューでない時だけ出す()
        SetUpWorkFolder()
        ' Both global flags are saved and restored in Finally, so later tests see the original
        ' values even if an assertion fails here.
        Dim Saved = {ImportHelpers.EnableFlag, AppGlobals.SimpleMenu}
        Try
            ' The free edition forces the simple menu (Sub Main).
            ImportHelpers.EnableFlag = True
            AppGlobals.SimpleMenu = True
            Using f As New MainForm
                f.Show()
                Application.DoEvents()
                ' 解析結果表示, DB解析, データ一括抽出, エクセル DB取込, DB参照 1-7.
                Assert.All({f.ToolsMenuItem, f.FourthMenuItem, f.BulkExtractMenuItem, f.SixteenthMenuItem, f.UpdateMenuItem, f.FilterMenuItem},
                           Sub(m) Assert.True(m.Available, m.Text))
                ' SQL文テキスト参照, 汎用テーブル編集, メンテナンス用SQL実行.
                Assert.All({f.ThirdMenuItem, f.FifteenthMenuItem, f.NineteenthMenuItem}, Sub(m) Assert.False(m.Available, m.Text))
            End Using
            ' Behind the licence check: the full edition with the simple menu off.
            ImportHelpers.EnableFlag = False
            AppGlobals.SimpleMenu = False
            Using f As New MainForm
                f.Show()
                Application.DoEvents()
                Assert.All({f.ThirdMenuItem, f.FifteenthMenuItem, f.NineteenthMenuItem}, Sub(m) Assert.True(m.Available, m.Text))
                Dim Opened As New List(Of String)
                ' The handler is registered before the click that opens the form. It answers the
                ' close confirmation with Yes so that Close really closes the form.
                OnForm(Of MasterEditForm)(Sub(m)
                                              Opened.Add("MasterEditForm")
                                              TestUi.AnswerMessageBox(DialogResult.Yes) ' 閉じますか?
                                              m.Close()
                                          End Sub)
                f.FifteenthMenuItem.PerformClick()
                OnForm(Of SqlMaintenanceForm)(Sub(m)
                                                  Opened.Add("SqlMaintenanceForm")
                                                  TestUi.AnswerMessageBox(DialogResult.Yes)
                                                  m.Close()
                                              End Sub)
                f.NineteenthMenuItem.PerformClick()
                ' The order shows that the second menu item was clicked only after the first form
                ' had closed.
                Assert.Equal({"MasterEditForm", "SqlMaintenanceForm"}, Opened.ToArray())
            End Using
        Finally
            ImportHelpers.EnableFlag = Saved(0)
            AppGlobals.SimpleMenu = Saved(1)
        End Try
    End Sub

    <Fact>
    Public Sub 表示印刷のプレビューの印刷ボタンで表の行がプリンタに出る()
        SetUpWorkFolder()
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            ' A one-row table is bound straight to the grid, so printing needs no template run.
            Dim Rows As New DataTable
            Rows.Columns.Add("コード")
            Rows.Columns.Add("品名")
            Rows.Rows.Add("1", "りんご")
            f.ResultGrid.DataSource = Rows
            ' The preview handler is registered before TwelfthButton is clicked, because the click
            ' opens the preview.
            OnForm(Of PrintPreviewDialog)(
                Sub(p)
                    ' Mono's preview has a ToolBar: a click on its Print button raises ButtonClick.
                    Dim Bar = p.Controls.OfType(Of ToolBar)().Single()
                    ' OnButtonClick is protected, so it is invoked by reflection with the first
                    ' toolbar button.
                    GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                        Invoke(Bar, {New ToolBarButtonClickEventArgs(Bar.Buttons(0))})
                    p.Close()
                End Sub)
            ' The click that opens the preview and prints is wrapped in AssertPrinted.
            AssertPrinted(Sub() f.TwelfthButton.PerformClick())
        End Using
    End Sub

    <Fact>
    Public Sub 集計列の表はプレビューの後に印刷しても合計行が一つ()
        ' As a template's print output: titles and a column format with totals (column 2, integer, totaled).
        Dim Printer As New TablePrinter()
        ' The values 1 and 2 in column 2 add up to 3, so the stored rows should end in one total
        ' row, "~!3", with an empty first field.
        Printer.ResetData("コード,数量", "2/I/1")
        Printer.AddRow("A,1")
        Printer.AddRow("B,2")
        OnForm(Of PrintPreviewDialog)(
            Sub(p)
                Dim Bar = p.Controls.OfType(Of ToolBar)().Single()
                GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                    Invoke(Bar, {New ToolBarButtonClickEventArgs(Bar.Buttons(0))})
                p.Close()
            End Sub)
        ' Both the preview and the print prepare the report. The assertion below checks that doing
        ' both still leaves just one total row.
        AssertPrinted(Sub() Printer.PreviewReport("集計"))
        ' _rows is private, so it is read by reflection. Its fields are joined with "~!", as the
        ' expected values show.
        Dim Rows = DirectCast(GetType(TablePrinter).GetField("_rows", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Printer), String())
        Assert.Equal({"A~!1", "B~!2", "~!3"}, Rows)
    End Sub

    ''' <summary>MainForm on the template 日付指定.sql, whose date input opens the calendar from 参, with 20241015 typed.</summary>
    Private Function OpenDateTemplate() As MainForm
        SetUpWorkFolder()
        ' The input line has a fifth part, C, after its caption. Going by the summary, that is
        ' what makes the input open the calendar.
        File.WriteAllText(Path.Combine(_Dir, "SQLHina", "日付指定.sql"),
            "--$ 日付を選ぶ" & vbCrLf & "--# $(DAY) <$日付;1S;;日付;C$>" & vbCrLf & "$(8) SELECT コード FROM 商品;" & vbCrLf,
            Text.Encoding.GetEncoding("shift_jis"))
        ' The caller owns the returned form and disposes it through its Using block.
        Dim f As New MainForm
        f.Show()
        Application.DoEvents()
        f.SelectorCombo.Text = "日付指定.sql"
        f.ThirteenthButton.PerformClick()
        f.SeventhEntryBox.Text = "20241015"
        Return f
    End Function

    <Fact>
    Public Sub 日付入力の参で開くカレンダーは決定で選んだ日付を返し主画面が使える()
        ' The thread culture is saved here and restored in Finally, so the culture change does not
        ' leak into other tests.
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")   ' day before month: the months shown stay the same
        Try
            Using f = OpenDateTemplate()
                Dim Shown As String = ""
                OnForm(Of CalendarForm)(Sub(c)
                                            ' The calendar opens on the typed value, so 20241015
                                            ' must arrive in its date box as 2024/10/15.
                                            Shown = c.SelectedDateBox.Text
                                            ' September 2024 (the first month shown) has a sixth week: the 30th.
                                            GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                                Invoke(c.FirstMonthGrid, {New DataGridViewCellEventArgs(0, 5)})
                                            ' OK hands the chosen date back as yyyyMMdd. The test
                                            ' expects 20240930 in the entry box and the main form
                                            ' enabled again.
                                            c.OkButton.PerformClick()
                                        End Sub)
                f.EleventhButton.PerformClick()
                Assert.Equal("2024/10/15", Shown)
                Assert.Equal("20240930", f.SeventhEntryBox.Text)
                Assert.True(f.Enabled)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    <Fact>
    Public Sub カレンダーは日付欄から矢印や日へ押し移っても閉じず打った無い日付は返さない()
        ' The window system's state of the mouse buttons, held while a button is down.
        Dim Mouse = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("MouseState", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Using f = OpenDateTemplate()
            Dim Seen As New List(Of String)
            OnForm(Of CalendarForm)(Sub(c)
                                        For Each Target As Control In {c.NextButton, c.SecondMonthGrid}   ' 「>」, then the 4th of November
                                            ' Focusing the date box before each press makes the
                                            ' press move focus out of it, which is the case where
                                            ' the calendar must stay open.
                                            c.SelectedDateBox.Select()
                                            Mouse.SetValue(Nothing, MouseButtons.Left)
                                            PressMouse(Target, MouseButtons.Left, If(Target Is c.NextButton, New Drawing.Point(5, 5), c.SecondMonthGrid.GetCellDisplayRectangle(0, 1, False).Location + New Drawing.Size(5, 5)))
                                            ' The button state is cleared after each press, so it
                                            ' does not stay held into the next step or the next
                                            ' test.
                                            Mouse.SetValue(Nothing, MouseButtons.None)
                                            ' Each entry records whether the calendar is still
                                            ' visible and what its date box shows. The expected
                                            ' values are "True 2024/10/15", then "True
                                            ' 2024/11/04".
                                            Seen.Add(c.Visible & " " & c.SelectedDateBox.Text)
                                        Next
                                        c.SelectedDateBox.Select()
                                        ' Month 13 and day 45 make a date that does not exist, so
                                        ' OK must not accept it.
                                        c.SelectedDateBox.Text = "2024/13/45"
                                        c.OkButton.Select()        ' on by the keyboard
                                        c.OkButton.PerformClick()
                                        Seen.Add(c.Visible.ToString())
                                        ' Cancel closes the calendar, so the entry box must keep
                                        ' 20241015.
                                        c.btnキャンセル.PerformClick()
                                    End Sub)
            f.EleventhButton.PerformClick()
            Assert.Equal({"True 2024/10/15", "True 2024/11/04", "True"}, Seen.ToArray())
            Assert.Equal("20241015", f.SeventhEntryBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub 雛型をCSV出力するとOutに行が書かれメモ帳で開かれる()
        SetUpWorkFolder()
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            AppGlobals.CurrentSession.CreateTable()
            f.SelectorCombo.Text = "商品一覧.sql"
            f.ThirteenthButton.PerformClick()
            f.SeventhEntryBox.Text = "2"
            ' From is taken before the action and passed to OpenedSince, so only opens that happen
            ' after this point count.
            Dim From = OpenLogLength()
            ' Going by the test name, the settings menu item runs the CSV output. Its only box
            ' must be the success message.
            Assert.Equal({"成功しました。"}, MessagesOf(AddressOf f.SettingsMenuItem.PerformClick))
            Dim Csv = AppGlobals.PathSettings.OutFolder & "\商品一覧.csv"
            ' The expected lines have an unquoted header and numbers, and text values in double
            ' quotes, read back as Shift_JIS.
            Assert.Equal({"コード,品名", "2,""みかん""", "3,""ぶどう"""}, File.ReadAllLines(Csv, Text.Encoding.GetEncoding("shift_jis")))
            ' The logged entry is the full CSV path followed by a line feed.
            Assert.Contains(Csv & vbLf, OpenedSince(From, Csv))
        End Using
    End Sub

    <Fact>
    Public Sub ヘルプの場所を代役のフォルダにするとHPメニューの項目がそのページを開かせる()
        SetUpWorkFolder()
        ' This climbs five folders up from the startup folder to reach stubs/help.
        Dim Help = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", "..", "..", "..", "stubs", "help"))
        AppGlobals.HelpWindow = New HelpIndex("")
        AppGlobals.HelpWindow.Online = "True"
        AppGlobals.HelpWindow.SetHelpFolder(Help)
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            Dim From = OpenLogLength()
            ' Going to the page must raise no message box at all.
            Assert.Empty(MessagesOf(AddressOf f.QaMenuItem.PerformClick))
            ' The expected page path is the help folder joined with "/qa.html".
            Assert.Contains(Help & "/qa.html" & vbLf, OpenedSince(From, "qa.html"))
        End Using
    End Sub

    <Fact>
    Public Sub 接続設定のヘルプは既定の設定のままdb_connectのページを開かせる()
        ' The dialog reads the index from its own address in the code: run.sh serves stubs/help there through http_proxy.
        Using o As New OdbcConnectionForm
            o.Show()
            Application.DoEvents()
            Dim From = OpenLogLength()
            ' Label has no PerformClick, so the protected OnClick is invoked by reflection to
            ' click the help label.
            Assert.Empty(MessagesOf(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(o.AllHelpLabel, {EventArgs.Empty})))
            Assert.Contains("http://www.db-help.example/db_connect/outline.html" & vbLf, OpenedSince(From, "outline.html"))
        End Using
    End Sub

    ''' <summary>
    ''' DB参照更新 Master opens the table editor (MainForm2) on DB 8 with 商品 read into its grid; there pMenu gives
    ''' the File menu item to run, answered Yes and then OK. Returns the rows of 商品 afterwards as "コード|品名".
    ''' </summary>
    Private Function InDb8Editor(pMenu As Func(Of MainForm2, ToolStripItem)) As String()
        SetUpWorkFolder()
        ' MainIni points into the temp folder before the editor opens.
        AppGlobals.MainIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_initial.xml"))
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            ' Once its Load has opened the database.
            OnForm(Function(x) TypeOf x Is MainForm2 AndAlso DirectCast(x, MainForm2).lblStatusBar.Text.Contains("オープン成功"),
                   Sub(x)
                       Dim m = DirectCast(x, MainForm2)
                       m.CmbSQL.Text = "select * from 商品 order by コード"
                       m.btn読込.PerformClick()
                       ' pMenu may edit the grid before returning the item to run, so edits happen
                       ' before the Yes and OK answers start.
                       Dim Item = pMenu(m)
                       ' The first box gets Yes, and its callback starts a chain that answers
                       ' every later box with OK. The chain's texts go to a list that is
                       ' discarded.
                       TestUi.AnswerMessageBox(DialogResult.Yes, Sub(t) AnswerEveryMessageBox(New List(Of String)))
                       Item.PerformClick()
                       ' StopAnswering ends the OK chain once the menu item returns, so the close
                       ' confirmation below gets Yes instead of OK.
                       StopAnswering()
                       TestUi.AnswerMessageBox(DialogResult.Yes)
                       m.Close()
                   End Sub)
            ' The editor's handler is registered above, before this click opens it.
            f.SortMenuItem.PerformClick()
        End Using
        ' DB 8 is queried after the main form is disposed, so it shows what the editor actually
        ' wrote.
        Return QueryDb(8, "SELECT コード, 品名 FROM 商品 ORDER BY コード")
    End Function

    <Fact>
    Public Sub 表の編集の保存は編集した表の行でテーブルを置き換える()
        Assert.Equal({"1|りんご", "2|なつ'みかん", "3|ぶどう"},
                     InDb8Editor(Function(m)
                                     ' With no current cell, the four row items must leave the
                                     ' three rows unchanged.
                                     m.dgv_main.CurrentCell = Nothing   ' the row menu with no current cell does nothing
                                     For Each Item In {m.ToolStripMenu行コピー, m.ToolStripMenu行挿入, m.ToolStripMenu行上書, m.ToolStripMenu行削除}
                                         Item.PerformClick()
                                     Next
                                     ' Column 1 of row 1 is 品名 of code 2, since rows are read
                                     ' ordered by コード. The apostrophe must be stored intact.
                                     m.dgv_main(1, 1).Value = "なつ'みかん"
                                     Return m.ToolStripMenu保存
                                 End Function))
    End Sub

    <Fact>
    Public Sub 表の編集で絞り込んだ後の保存も全ての行と編集をテーブルに書く()
        Assert.Equal({"1|りんご", "2|なつみかん", "3|ぶどう"},
                     InDb8Editor(Function(m)
                                     ModCSV比較_Main.gAtReg = AppGlobals.Registry   ' as Sub Main sets it for 001's filter screen
                                     OnForm(Of FrmAtGuridFilterB)(Sub(g)
                                                                      ' The filter dialog selects the row whose first cell
                                                                      ' is みかん, which keeps one row in the editor.
                                                                      g.FilterGuridView.CurrentCell = g.FilterGuridView.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "みかん").Cells(0)
                                                                      g.btnOK.PerformClick()
                                                                  End Sub)
                                     ' The right click on the header of column 1, 品名, opens the
                                     ' filter dialog handled above.
                                     RightClickHeader(m.dgv_main, 1) ' 品名
                                     Assert.Equal("絞り込み処理終了  件数=1", m.lblStatusBar.Text)
                                     m.dgv_main(1, 1).Value = "なつみかん"
                                     Return m.ToolStripMenu保存
                                 End Function))
    End Sub

    <Fact>
    Public Sub 表の編集は閉じますかに否と答えた後も開いたDBに保存できる()
        Assert.Equal({"1|りんご", "2|なつみかん", "3|ぶどう"},
                     InDb8Editor(Function(m)
                                     ' Answering No keeps the editor open, so the edit and the
                                     ' save below run on the database it already opened.
                                     TestUi.AnswerMessageBox(DialogResult.No)
                                     m.Close()
                                     m.dgv_main(1, 1).Value = "なつみかん"
                                     Return m.ToolStripMenu保存
                                 End Function))
    End Sub

    <Fact>
    Public Sub 表の編集の削除はテーブルの行を全て消す()
        ' After deleting, the query of 商品 returns no rows at all.
        Assert.Empty(InDb8Editor(Function(m) m.ToolStripMenu削除))
    End Sub

    <Fact>
    Public Sub 危険な単語を含む入力はコードのメッセージで断られる()
        SetUpWorkFolder()
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            AppGlobals.CurrentSession.CreateTable()
            f.SelectorCombo.Text = "品名検索.sql"
            f.ThirteenthButton.PerformClick()
            Assert.Equal("品名", f.SixthLabel.Text)
            ' The input holds a quote and DROP TABLE, so it must be refused before the SQL runs.
            f.SeventhEntryBox.Text = "x'; DROP TABLE 商品"
            Dim First As String = "", Second As String = ""
            ' The second waiter starts when the first box is claimed, so it answers the box shown
            ' next. The two texts land in First and Second in that order.
            AnswerMessageBox(Sub(t)
                                 First = t
                                 AnswerMessageBox(Sub(t2) Second = t2)
                             End Sub)
            f.FourthButton.PerformClick()
            Assert.Contains("入力された項目に、危険な単語が含まれています。", First)
            Assert.Contains("SQLインジェクション  の危険性があります。", Second)
            ' A refused input must leave the grid with no data rows.
            Assert.Equal(0, f.ResultGrid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
        End Using
    End Sub

    ''' <summary>The barcode panel with ApBar_001 made anew in DB 8 by テーブル初期化, answered Yes.</summary>
    Private Shared Sub OpenBarcodePanel(f As MainForm)
        f.EighthMenuItem.PerformClick()
        Dim Done As String = ""
        ' The first box gets Yes, and its callback starts a waiter that answers the next box with
        ' OK and keeps its text in Done.
        AnswerMessageBox(Sub(t) AnswerMessageBox(Sub(t2) Done = t2), DialogResult.Yes)
        f.TableInitButton.PerformClick()
        Assert.Contains("テーブル初期化  完了", Done)
    End Sub

    ''' <summary>
    ''' One lot as the user scans it: the start button, each code typed into box 1 and Enter released (the
    ''' panel saves on KeyUp), then the button again to stop. Returns the lot number, and waits a second so
    ''' that the next lot's number (yyyyMMdd_HHmmss) differs.
    ''' </summary>
    Private Shared Function ScanLot(f As MainForm, ParamArray codes As String()) As String
        f.SecondButton2.PerformClick()
        ' While a lot is being scanned, the button caption reads "取込終了 " with a trailing space.
        Assert.Equal("取込終了 ", f.SecondButton2.Text)
        ' OnKeyUp is protected, so it is invoked by reflection with Return, as a scanner's Enter
        ' would raise.
        Dim KeyUp = GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each c In codes
            f.FirstTextBox.Text = c
            KeyUp.Invoke(f.FirstTextBox, {New KeyEventArgs(Keys.Return)})
            Threading.Thread.Sleep(20) ' a row's key holds the scan's TickCount (ms)
        Next
        f.SecondButton2.PerformClick()
        ' Waiting 1100 ms, more than one second, makes the seconds part of the next lot number
        ' differ.
        Threading.Thread.Sleep(1100)
        Return f.ThirdLabel2.Text
    End Function

    <Fact>
    Public Sub 作業開始の初回で読み始め確認再読込の行は確認で入り取込確認のチェックで一致行に7が付き相違行が出る()
        SetUpWorkFolder()
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            OpenBarcodePanel(f)
            Dim Honban = ScanLot(f, "A", "B", "C")
            ' The radio button marks the next lot as a check lot, so its rows get 確認 instead of
            ' 本番.
            f.FirstRadioButton.Checked = True
            Dim Kakunin = ScanLot(f, "A", "B", "X")
            Assert.Equal({Honban & "|本番|3", Kakunin & "|確認|3"},
                         QueryDb(8, "select LotNo, 確認区分, count(*) from ApBar_001 group by LotNo, 確認区分 order by LotNo"))
            Dim Shown As String = ""
            Dim Msgs As New List(Of String)
            Dim From = OpenLogLength()
            ' The check form comes up with both lot numbers filled in. The handler records them,
            ' runs the check with every box answered OK, and goes back.
            OnForm(Of BarcodeCheckForm)(Sub(c)
                                            Shown = c.ProductionLotNoTextBox.Text & "/" & c.ConfirmationLotNoTextBox.Text
                                            AnswerEveryMessageBox(Msgs)
                                            c.RunCheckButton.PerformClick()
                                            c.BackButton.PerformClick()
                                        End Sub)
            f.TenthButton2.PerformClick()
            StopAnswering()
            Assert.Equal(Honban & "/" & Kakunin, Shown)
            ' A and B occur in both lots and get 7. C, found only in the first lot, and X, found
            ' only in the second, get 0. Rows are ordered by lot and then by scan time.
            Assert.Equal({"A|7", "B|7", "C|0", "A|7", "B|7", "X|0"},
                         QueryDb(8, "select BarCode01, CheckFG_確認 from ApBar_001 order by LotNo, TickCount"))
            ' The differing rows go to a workbook with a Japanese name, which is opened.
            Dim Xls = AppGlobals.PathSettings.OutFolder & "\BarCode読取結果比較_相違データ.xls"
            Assert.Contains("BarCode読取結果比較_相違データ.xls", OpenedSince(From, "相違データ.xls"))
            ' The workbook is opened through the Excel ODBC driver. Its Sheet1$ must hold only the
            ' two differing codes, C and X.
            Using xl As New OdbcConnection(New ClsAtODBC().Excel接続文字列作成(Xls))
                xl.Open()
                Assert.Equal({"C", "X"}, ReadRows(xl, "select BarCode01 from [Sheet1$]"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub 読取ごとと読取後のSQLを使う作業でプルーフリストと読取後処理の行がパネルの下の表に出る()
        SetUpWorkFolder()
        Dim PerScan = Path.Combine(_Dir, "SQLHina", "scan.sql"), PostLot = Path.Combine(_Dir, "SQLHina", "lot.sql")
        ' $(TickCount) is the key of the row just scanned, so each scan sets CheckFG_01 = 1 on its
        ' own row.
        File.WriteAllText(PerScan, "$(8)update ApBar_001 set CheckFG_01 = 1 where TickCount = $(TickCount);" & vbCrLf)
        ' $(LotNo) is the lot just finished, so the post-lot SQL lists only that lot's rows.
        File.WriteAllText(PostLot, "$(8)select BarCode01, CheckFG_01 from ApBar_001 where LotNo = '$(LotNo)' order by TickCount;" & vbCrLf)
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            AppGlobals.CurrentSession.CreateTable()
            OpenBarcodePanel(f)
            f.FourthTextBox.Text = PerScan
            f.EighthTextBox.Text = PostLot
            f.FirstComboBox.Text = "画面"
            Dim Lot = ScanLot(f, "A", "B")
            Dim Msgs As New List(Of String)
            AnswerEveryMessageBox(Msgs)
            f.ThirdButton2.PerformClick()
            Assert.Contains("件数=2", f.SeventhLabel.Text)
            Assert.Equal({Lot & ",本番,A", Lot & ",本番,B"},
                         GridRows(f.ResultGrid).Select(Function(r) String.Join(",", r.Split(","c).Where(Function(v, i) i = 0 OrElse i = 3 OrElse i = 4))).ToArray())
            Assert.True(f.ResultGrid.Visible)
            ' The grid must sit below the tab control and inside the client area.
            Assert.True(f.ResultGrid.Top >= f.MainTabControl.Bottom AndAlso f.ResultGrid.Bottom <= f.ClientSize.Height, "grid below the panel")
            f.EighthButton2.PerformClick()
            StopAnswering()
            Assert.Empty(Msgs)
            ' Both rows show 1, which proves the per-scan SQL ran for each of the two scans.
            Assert.Equal({"A,1", "B,1"}, GridRows(f.ResultGrid))
        End Using
    End Sub

    <Fact>
    Public Sub 作業番号を登録しシート参照で選んだシートを表に読み込み条件付きの読込後SQLの行が表に出る()
        SetUpWorkFolder()
        Dim Xls = Path.Combine(_Dir, "uriage.xls")
        ' Creating a table through the Excel ODBC driver creates the workbook and its sheet.
        Using cn As New OdbcConnection(New ClsAtODBC().Excel接続文字列作成(Xls))
            cn.Open()
            Exec(cn, "CREATE TABLE [Sheet1$] (コード integer, 品名 varchar(20))")
            For Each r In {"1,りんご", "2,みかん", "3,ぶどう"}
                Exec(cn, "INSERT INTO [Sheet1$] VALUES (?, ?)", CInt(r.Split(","c)(0)), r.Split(","c)(1))
            Next
        End Using
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            f.NinthMenuItem.PerformClick()
            f.SecondTabControl.SelectedIndex = 1 ' 環境登録
            f.EnvJobNumberCombo.Text = "2"
            f.EnvJobNameBox.Text = "売上取込"
            f.EnvDbNumberCombo.Text = "M"
            f.EnvTableNameBox.Text = "売上XLS"
            f.EnvWhereLabel01Box.Text = "最小コード"
            ' The generated after-read SQL uses the table name typed above with the $(8) prefix.
            f.AutoSyntaxButton.PerformClick()
            Assert.Contains("$(8)Select * from 売上XLS;", f.EnvAfterReadSqlBox.Text)
            ' The condition uses $(ex02_001), which is meant to be filled from the first condition
            ' box, whose label is 最小コード.
            f.EnvAfterReadSqlBox.Text = f.EnvAfterReadSqlBox.Text.Replace("$(8)Select * from 売上XLS;",
                "$(8)Select コード, 品名 from 売上XLS" & vbCrLf & "  where コード >= $(ex02_001) -- 条件1" & vbCrLf & "  order by コード;")
            f.EnvRegisterButton.PerformClick()
            ' The registered settings are saved in AppIni under the section ex02Ex02_作業環境. The key
            ' ends in 2, the job number.
            Assert.Equal("売上XLS", AppGlobals.AppIni.Read("ex02Ex02_作業環境", "TableName2", ""))
            f.SecondTabControl.SelectedIndex = 0
            f.JobNumberCombo.Text = "2"
            ' Choosing job 2 on the first tab loads its registered condition label.
            Assert.Equal("最小コード", f.Where01Label.Text)
            f.ExcelFileNameBox.Text = Xls
            Dim Listed As String() = Nothing
            OnForm(Of TableSelectDialog)(Sub(d)
                                             Listed = GridRows(d.ListGrid)
                                             d.SelectButton.PerformClick()
                                         End Sub)
            ' The lookup must list exactly one sheet, Sheet1$, as a TABLE, and selecting it fills
            ' SheetNameBox.
            f.SheetLookupButton.PerformClick()
            Assert.Equal({"Sheet1$,TABLE"}, Listed)
            Assert.Equal("Sheet1$", f.SheetNameBox.Text)
            ' Read twice: the slot clears its table first (読込前にテーブルクリア).
            f.ExcelReadButton.PerformClick()
            f.ExcelReadButton.PerformClick()
            ' Three rows after two reads, where six would mean the table had kept the first read.
            Assert.Contains("件数=3", f.SeventhLabel.Text)
            Assert.Equal({"1|りんご", "2|みかん", "3|ぶどう"}, QueryDb(8, "select コード, 品名 from 売上XLS order by コード"))
            ' With 2 in the first condition box, コード >= 2 returns codes 2 and 3.
            f.Where01Box.Text = "2"
            Assert.Empty(MessagesOf(AddressOf f.AfterReadButton.PerformClick))
            Assert.Equal({"2,みかん", "3,ぶどう"}, GridRows(f.ResultGrid))
        End Using
    End Sub

End Class
