Imports System.Data.Odbc

''' <summary>
''' Job M4 on the real MainForm: a template of the template folder is chosen, its inputs filled, and
''' 「画面表示(実行)」 shows the rows of DB 8 (the Access stand-in, stubs/odbc).
''' </summary>
Public Class MainFormTests

    Private ReadOnly _Dir As String = Path.Combine(Path.GetTempPath(), "fsql_m4_" & Guid.NewGuid().ToString("N"))
    Private Const AccessDriver As String = "Driver={Microsoft Access Driver (*.mdb)};DBQ="

    Private Shared Sub Exec(cn As OdbcConnection, sql As String, ParamArray values As Object())
        Using cmd As New OdbcCommand(sql, cn)
            For Each v In values
                cmd.Parameters.AddWithValue("@p", v)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The state AppGlobals.Main builds, through the same code: SqlMacroRunner (folders, DB 8/9), then
    ''' the template folder and DB 8 moved to a temporary work folder.
    ''' </summary>
    Private Sub SetUpWorkFolder()
        Directory.CreateDirectory(Path.Combine(_Dir, "SQLHina"))
        Environment.SetEnvironmentVariable("HOME", _Dir)
        ' Sub Main copies these shipped originals when the work copies are missing.
        For Each org In {"SQLExeMaster_org.mdb", "SQLExeWork_org.mdb"}
            Dim p = Path.Combine(Application.StartupPath, org)
            If Not File.Exists(p) Then File.WriteAllBytes(p, {})
        Next
        AppGlobals.PathSettings = New SqlMacroRunner()
        AppGlobals.AppIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_iniApp.xml"))
        AppGlobals.PathSettings.ComWorkFolder = _Dir
        Dim Master = Path.Combine(_Dir, "master.mdb")
        File.WriteAllBytes(Master, {}) ' the Access driver opens only an existing file
        Using cn As New OdbcConnection(AccessDriver & Master & ";")
            cn.Open()
            Exec(cn, "CREATE TABLE 商品 (コード integer, 品名 varchar(20))")
            For Each r In {"1,りんご", "2,みかん", "3,ぶどう"}
                Exec(cn, "INSERT INTO 商品 VALUES (?, ?)", CInt(r.Split(","c)(0)), r.Split(","c)(1))
            Next
        End Using
        AppGlobals.PathSettings.SetConnectionString(8, AccessDriver & Master & ";")
        File.WriteAllText(Path.Combine(_Dir, "SQLHina", "商品一覧.sql"),
            "--$ 商品をコード以上で一覧する" & vbCrLf &
            "--# $(CODE) <$コード;1N;1;開始コード$>" & vbCrLf &
            "$(8) SELECT コード, 品名 FROM 商品 WHERE コード >= $(CODE) ORDER BY コード;" & vbCrLf,
            Text.Encoding.GetEncoding("shift_jis"))
        File.WriteAllText(Path.Combine(_Dir, "SQLHina", "品名検索.sql"),
            "--$ 品名で探す" & vbCrLf &
            "--# $(NAME) <$品名;1S;;探す品名$>" & vbCrLf &
            "$(8) SELECT コード, 品名 FROM 商品 WHERE 品名 = '$(NAME)';" & vbCrLf,
            Text.Encoding.GetEncoding("shift_jis"))
    End Sub

    ' Keeps the waiting timers reachable until they have answered.
    Private Shared ReadOnly Timers As New List(Of Timer)
    Private Shared ReadOnly Claimed As New HashSet(Of Form)

    ''' <summary>
    ''' Answers the next message box with OK and hands its text to pText. OK is set again on each tick
    ''' until the box has closed, as a box can be visible before its modal loop runs.
    ''' </summary>
    Private Shared Sub AnswerMessageBox(pText As Action(Of String))
        Dim tm As New Timer With {.Interval = 50}
        Dim Box As Form = Nothing
        Timers.Add(tm)
        AddHandler tm.Tick, Sub()
                If Box Is Nothing Then
                    Box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm" AndAlso Not Claimed.Contains(x))
                    If Box Is Nothing Then Exit Sub
                    Claimed.Add(Box)
                    Dim fld = Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    pText(If(fld Is Nothing, "", CStr(fld.GetValue(Box))))
                End If
                If Box.IsDisposed OrElse Not Box.Visible Then
                    tm.Stop()
                    Timers.Remove(tm)
                    Exit Sub
                End If
                Box.DialogResult = DialogResult.OK
            End Sub
        tm.Start()
    End Sub

    ''' <summary>Answers every message box with OK and adds its text to pMsgs, until StopAnswering.</summary>
    Private Shared Sub AnswerEveryMessageBox(pMsgs As List(Of String))
        AnswerMessageBox(Sub(t)
                             pMsgs.Add(t)
                             AnswerEveryMessageBox(pMsgs)
                         End Sub)
    End Sub

    Private Shared Sub StopAnswering()
        Timers.ForEach(Sub(t) t.Stop())
        Timers.Clear()
    End Sub

    ''' <summary>
    ''' The text that the desktop stand-in (stubs/desktop: xdg-open, Notepad) writes to STUB_OPEN_FILE, which run.sh
    ''' sets, from pFrom on: the paths the program asked to open. Waits up to 5 s for pExpected, as the stand-in runs
    ''' as its own process.
    ''' </summary>
    Private Shared Function OpenedSince(pFrom As Long, pExpected As String) As String
        Dim Log = Environment.GetEnvironmentVariable("STUB_OPEN_FILE")
        Assert.False(String.IsNullOrEmpty(Log), "run.sh sets STUB_OPEN_FILE")
        Dim Seen As String = ""
        For i = 1 To 100
            If File.Exists(Log) Then Seen = Text.Encoding.UTF8.GetString(File.ReadAllBytes(Log).Skip(CInt(pFrom)).ToArray())
            If Seen.Contains(pExpected) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Return Seen
    End Function

    Private Shared Function OpenLogLength() As Long
        Dim Log = Environment.GetEnvironmentVariable("STUB_OPEN_FILE")
        Return If(String.IsNullOrEmpty(Log) OrElse Not File.Exists(Log), 0, New FileInfo(Log).Length)
    End Function

    <Fact>
    Public Sub 雛型を選び入力して画面表示するとDB8の行が表に出て入力が履歴に残る()
        SetUpWorkFolder()
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            AppGlobals.CurrentSession.CreateTable()
            Assert.Contains("商品一覧.sql", f.SelectorCombo.Items.Cast(Of String)())
            f.SelectorCombo.Text = "商品一覧.sql"
            f.ThirteenthButton.PerformClick()
            Assert.Equal("コード", f.SixthLabel.Text)
            f.SeventhEntryBox.Text = "2"
            Dim Msg As String = ""
            AnswerMessageBox(Sub(t) Msg = t)
            f.FourthButton.PerformClick()
            Assert.Equal("成功しました。", Msg)
            Assert.Equal({"2,みかん", "3,ぶどう"},
                         f.ResultGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
                         Select(Function(r) r.Cells(0).Value.ToString() & "," & r.Cells(1).Value.ToString()).ToArray())
            ' The history row (ST901 in DB 8): purpose = template name, item = caption, 名称 = value.
            Using cn As New OdbcConnection(AppGlobals.PathSettings.GetConnectionString(8)),
                  cmd As New OdbcCommand("SELECT 名称 FROM ST901 WHERE 使用目的 = ? AND 入力項目ID = ?", cn)
                cn.Open()
                cmd.Parameters.AddWithValue("@u", "商品一覧")
                cmd.Parameters.AddWithValue("@i", "コード")
                Assert.Equal("2", CStr(cmd.ExecuteScalar()))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub 表示印刷のプレビューの印刷ボタンで表の行がプリンタに出る()
        SetUpWorkFolder()
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            Dim Rows As New DataTable
            Rows.Columns.Add("コード")
            Rows.Columns.Add("品名")
            Rows.Rows.Add("1", "りんご")
            f.ResultGrid.DataSource = Rows
            OnForm(Of PrintPreviewDialog)(
                Sub(p)
                    ' Mono's preview has a ToolBar: a click on its Print button raises ButtonClick.
                    Dim Bar = p.Controls.OfType(Of ToolBar)().Single()
                    GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                        Invoke(Bar, {New ToolBarButtonClickEventArgs(Bar.Buttons(0))})
                    p.Close()
                End Sub)
            AssertPrinted(Sub() f.TwelfthButton.PerformClick())
        End Using
    End Sub

    <Fact>
    Public Sub 日付入力の参で開くカレンダーは決定で選んだ日付を返し主画面が使える()
        SetUpWorkFolder()
        File.WriteAllText(Path.Combine(_Dir, "SQLHina", "日付指定.sql"),
            "--$ 日付を選ぶ" & vbCrLf & "--# $(DAY) <$日付;1S;;日付;C$>" & vbCrLf & "$(8) SELECT コード FROM 商品;" & vbCrLf,
            Text.Encoding.GetEncoding("shift_jis"))
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            f.SelectorCombo.Text = "日付指定.sql"
            f.ThirteenthButton.PerformClick()
            f.SeventhEntryBox.Text = "20240115"
            Dim Shown As String = ""
            OnForm(Of CalendarForm)(Sub(c)
                                        Shown = c.SelectedDateBox.Text
                                        c.SelectedDateBox.Text = "2024/01/20"
                                        c.OkButton.PerformClick()
                                    End Sub)
            f.EleventhButton.PerformClick()
            Assert.Equal("2024/01/15", Shown)
            Assert.Equal("20240120", f.SeventhEntryBox.Text)
            Assert.True(f.Enabled)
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
            Dim Msgs As New List(Of String)
            Dim From = OpenLogLength()
            AnswerEveryMessageBox(Msgs)
            f.SettingsMenuItem.PerformClick()
            StopAnswering()
            Assert.Equal({"成功しました。"}, Msgs)
            Dim Csv = AppGlobals.PathSettings.OutFolder & "\商品一覧.csv"
            Assert.Equal({"コード,品名", "2,""みかん""", "3,""ぶどう"""}, File.ReadAllLines(Csv, Text.Encoding.GetEncoding("shift_jis")))
            Assert.Contains(Csv & vbLf, OpenedSince(From, Csv))
        End Using
    End Sub

    <Fact>
    Public Sub ヘルプの場所を代役のフォルダにするとHPメニューの項目がそのページを開かせる()
        SetUpWorkFolder()
        Dim Help = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", "..", "..", "..", "stubs", "help"))
        AppGlobals.HelpWindow = New HelpIndex("")
        AppGlobals.HelpWindow.Online = "True"
        AppGlobals.HelpWindow.SetHelpFolder(Help)
        Using f As New MainForm
            f.Show()
            Application.DoEvents()
            Dim From = OpenLogLength()
            Dim Msgs As New List(Of String)
            AnswerEveryMessageBox(Msgs)
            f.QaMenuItem.PerformClick()
            StopAnswering()
            Assert.Empty(Msgs)
            Assert.Contains(Help & "/qa.html" & vbLf, OpenedSince(From, "qa.html"))
        End Using
    End Sub

    ''' <summary>
    ''' DB参照更新 Master opens the table editor (MainForm2) on DB 8 with 商品 read into its grid; there pMenu gives
    ''' the File menu item to run, answered Yes and then OK. Returns the rows of 商品 afterwards as "コード|品名".
    ''' </summary>
    Private Function InDb8Editor(pMenu As Func(Of MainForm2, ToolStripItem)) As String()
        SetUpWorkFolder()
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
                       Dim Item = pMenu(m)
                       TestUi.AnswerMessageBox(DialogResult.Yes, Sub(t) AnswerEveryMessageBox(New List(Of String)))
                       Item.PerformClick()
                       StopAnswering()
                       TestUi.AnswerMessageBox(DialogResult.Yes)
                       m.Close()
                   End Sub)
            f.SortMenuItem.PerformClick()
        End Using
        Dim Rows As New List(Of String)
        Using cn As New OdbcConnection(AppGlobals.PathSettings.GetConnectionString(8)), cmd As New OdbcCommand("SELECT コード, 品名 FROM 商品 ORDER BY コード", cn)
            cn.Open()
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    Rows.Add(rd(0).ToString() & "|" & rd(1).ToString())
                End While
            End Using
        End Using
        Return Rows.ToArray()
    End Function

    <Fact>
    Public Sub 表の編集の保存は編集した表の行でテーブルを置き換える()
        Assert.Equal({"1|りんご", "2|なつみかん", "3|ぶどう"},
                     InDb8Editor(Function(m)
                                     m.dgv_main(1, 1).Value = "なつみかん"
                                     Return m.ToolStripMenu保存
                                 End Function))
    End Sub

    <Fact>
    Public Sub 表の編集の削除はテーブルの行を全て消す()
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
            f.SeventhEntryBox.Text = "x'; DROP TABLE 商品"
            Dim First As String = "", Second As String = ""
            AnswerMessageBox(Sub(t)
                                 First = t
                                 AnswerMessageBox(Sub(t2) Second = t2)
                             End Sub)
            f.FourthButton.PerformClick()
            Assert.Contains("入力された項目に、危険な単語が含まれています。", First)
            Assert.Contains("SQLインジェクション  の危険性があります。", Second)
            Assert.Equal(0, f.ResultGrid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
        End Using
    End Sub

End Class
