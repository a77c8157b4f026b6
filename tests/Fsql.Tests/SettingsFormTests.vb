Imports System.Data.Odbc

''' <summary>
''' SettingsForm (詳細設定): what its Load shows and locks, and what 「登録」 saves.
''' The form reads AppGlobals, so each test sets up the part of it that Sub Main sets up, with the real
''' classes and a temporary work folder.
''' </summary>
Public Class SettingsFormTests

    ''' <summary>
    ''' Each test gets its own folder under the temp path, because xUnit makes a new instance of the
    ''' class for every test, so the ini files and database copies of one test never meet another's.
    ''' </summary>
    Private ReadOnly _Dir As String = Path.Combine(Path.GetTempPath(), "fsql_settings_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The shared work folder (ComWorkFolder) sits inside _Dir, so a test can check what lands
    ''' there and still tell it apart from the main work folder.
    ''' </summary>
    Private ReadOnly _ComDir As String

    ''' <summary>
    ''' Both folders must exist before SetUpGlobals, since the ini objects and ComWorkFolder point
    ''' into them.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(_Dir)
        _ComDir = Path.Combine(_Dir, "com")
        Directory.CreateDirectory(_ComDir)
    End Sub

    ''' <summary>
    ''' As Main: the path settings, the three ini files, the shared work folder, and the licence state
    ''' (pFree = the free edition, ImportHelpers.EnableFlag; pKeyValid = AppGlobals.IsKeyValid).
    ''' </summary>
    Private Sub SetUpGlobals(pFree As Boolean, pKeyValid As Boolean)
        ' SqlMacroRunner copies the Master/Work databases shipped beside the program when the work
        ' folder has none. The form never opens them, so where a run has no shipped copies, empty
        ' files stand in for them.
        For Each n In {"SQLExeMaster_org.mdb", "SQLExeWork_org.mdb"}
            ' Only a missing file is replaced by an empty one: where the real shipped databases
            ' exist they stay untouched, because UseMasterCopy and the Access tab test copy them.
            Dim p = Path.Combine(Application.StartupPath, n)
            If Not File.Exists(p) Then File.WriteAllBytes(p, New Byte() {})
        Next
        ' PathSettings is replaced first: the assignments below set its ComWorkFolder, and
        ' CommonIni's path depends on that same folder.
        AppGlobals.PathSettings = New SqlMacroRunner
        AppGlobals.MainIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_initial.xml"))
        AppGlobals.AppIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_iniApp.xml"))
        AppGlobals.PathSettings.ComWorkFolder = _ComDir
        ' CommonIni lives in the shared folder, so what the form saves there can be read back by a
        ' fresh ClsAtINIFileIO on the same path.
        AppGlobals.CommonIni = New ClsAtINIFileIO(Path.Combine(_ComDir, "Fsql_iniCom.xml"))
        ImportHelpers.EnableFlag = pFree
        AppGlobals.IsKeyValid = pKeyValid
        ' EditionName is the text the form shows as the edition: the free-edition test expects
        ' "Free機能限定版" in ValueTextBox5.
        AppGlobals.EditionName = If(pFree, "Free機能限定版", "フル機能版")
    End Sub

    ''' <summary>
    ''' The caller owns the returned form and disposes it; Pump lets the messages queued by Show be
    ''' handled, so the checks see the form as its Load left it.
    ''' </summary>
    Private Function ShowForm() As SettingsForm
        Dim f As New SettingsForm
        f.Show()
        Pump()
        Return f
    End Function

    ''' <summary>
    ''' The pump after the switch matters: a control's Visible reads False while its tab page is not
    ''' shown, so the Visible checks on a page only mean something once that page is selected.
    ''' </summary>
    Private Shared Sub ShowTab(f As SettingsForm, pPage As TabPage)
        f.MainTabs.SelectedTab = pPage
        Pump()
    End Sub

    ''' <summary>
    ''' As a user opens it: MainForm's 設定 編集>詳細設定 shows SettingsForm; pAction runs on it while it is shown,
    ''' then it is closed (キャンセル).
    ''' </summary>
    Private Sub OnSettingsFromMenu(pAction As Action(Of SettingsForm))
        AppGlobals.EnvironmentText = ""   ' no admin password: no password prompt
        ' MainForm is disposed when the menu click returns, so every check on SettingsForm has to
        ' happen inside pAction.
        Using m As New MainForm
            m.Show()
            Pump()
            ' The handler is queued before the menu click because the settings form opens from
            ' inside that click.
            OnForm(Of SettingsForm)(Sub(s)
                                        pAction(s)
                                        ' ApplyButton is キャンセル here; it is skipped when pAction
                                        ' has already closed the form, as BtnSave or a closing
                                        ' action would.
                                        If Not s.IsDisposed Then s.ApplyButton.PerformClick()
                                    End Sub)
            ' CheckMenuItem is the 詳細設定 entry; with EnvironmentText empty it goes straight to
            ' SettingsForm.
            m.CheckMenuItem.PerformClick()
        End Using
    End Sub

    ''' <summary>As a user does: into each box, type, on to the next (Validated rebuilds the dialog's settings).</summary>
    Private Shared Sub Type(pNext As Control, pBoxes As Control(), pValues As String())
        ' Focus has to leave each box for its Validated to run; setting Text alone would leave the
        ' dialog's settings as they were, so the Select on pNext after each value is what makes
        ' the typed value count.
        For i = 0 To pBoxes.Length - 1
            pBoxes(i).Select()
            pBoxes(i).Text = pValues(i)
            pNext.Select()
        Next
    End Sub

    ''' <summary>
    ''' The calendar of a new start on pFolder: Sub Main builds it first, and the class loads its files only while its
    ''' shared tables are empty (a later instance keeps what the first one loaded).
    ''' </summary>
    Private Shared Function StartCalendar(pFolder As String) As CalendarConverter
        ' holidayBits is a non-public shared field reached by reflection; if it were renamed,
        ' GetField would return Nothing and this call would throw NullReferenceException.
        GetType(CalendarConverter).GetField("holidayBits", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
        ' Only the folder differs from the calendars the other tests build, so a check can tell
        ' which folder the tables came from.
        Return New CalendarConverter(129, 20000101, 20291231, pFolder)
    End Function

    ''' <summary>DB 8 (Master) on a copy of the shipped Master database in the test's folder.</summary>
    Private Function UseMasterCopy() As String
        ' The copy is overwritten each time, so calling this twice in one test does not fail, and
        ' the shipped Master file is never changed.
        Dim Mdb = Path.Combine(_Dir, "master.mdb")
        File.Copy(Path.Combine(Application.StartupPath, "SQLExeMaster_org.mdb"), Mdb, True)
        ' The returned path lets a test measure the file that DB 8 now points at.
        AppGlobals.PathSettings.SetConnectionString(8, "Driver={Microsoft Access Driver (*.mdb)};DBQ=" & Mdb & ";")
        Return Mdb
    End Function

    <Fact>
    Public Sub MySQLタブで登録した接続は開き直すとサーバーとDBとユーザーが入っている()
        ' Free edition without a key: the ExtrasTab's RedoButton (DB 0 settings) stays enabled
        ' there, as the free-edition test checks.
        SetUpGlobals(True, False)
        ' Slot 0 is emptied so whatever the dialog shows on reopening can only have come from this
        ' test's registration.
        AppGlobals.PathSettings.SetConnectionString(0, "")
        AppGlobals.PathSettings.SetDbDescription(0, "")
        Dim Reopened As String = ""
        Dim Drivers As Integer
        OnSettingsFromMenu(Sub(s)
                               ShowTab(s, s.ExtrasTab)
                               ' This handler serves the first opening of the connection dialog;
                               ' the RedoButton click after it is what opens the dialog, and a
                               ' second handler is queued before the next click.
                               OnForm(Of OdbcConnectionForm)(Sub(o)
                                                                 o.SettingsTabs.SelectedTab = o.MySqlTab
                                                                 Pump()
                                                                 Type(o.MySqlRegisterButton, {o.MySqlServerNameBox, o.MySqlDatabaseNameBox, o.MySqlUserIdBox, o.MySqlPasswordBox},
                                                                      {"127.0.0.1", "fsqltest", "fsql", "fsql"})
                                                                 AnswerMessageBox(DialogResult.Yes)   ' 閉じますか?
                                                                 ' Registering saves the MySQL fields and closes the
                                                                 ' dialog once the queued Yes answers its question.
                                                                 o.MySqlRegisterButton.PerformClick()
                                                             End Sub)
                               s.RedoButton.PerformClick()   ' 接続設定 DB番号 0
                               OnForm(Of OdbcConnectionForm)(Sub(o)
                                                                 ' The four boxes are joined with "|" to compare them
                                                                 ' at once against the login typed at the first
                                                                 ' opening.
                                                                 Reopened = String.Join("|", o.MySqlServerNameBox.Text, o.MySqlDatabaseNameBox.Text, o.MySqlUserIdBox.Text, o.MySqlPasswordBox.Text)
                                                                 ' The SQL Server driver history saved at the first close holds the built-in driver once.
                                                                 Drivers = o.SqlServerProviderComboBox.Items.Cast(Of Object)().Count(Function(i) o.SqlServerProviderComboBox.GetItemText(i) = "Driver={SQL Server}")
                                                                 AnswerMessageBox(DialogResult.Yes)
                                                                 ' Closing with CancelMainButton keeps the second
                                                                 ' opening from saving anything over the first
                                                                 ' registration.
                                                                 o.CancelMainButton.PerformClick()
                                                             End Sub)
                               ' The second RedoButton opens the dialog again, so the values
                               ' checked afterwards are read back from what was stored, not from
                               ' the boxes still on screen.
                               s.RedoButton.PerformClick()
                           End Sub)
        Assert.Equal("127.0.0.1|fsqltest|fsql|fsql", Reopened)
        Assert.Equal(1, Drivers)
        Assert.StartsWith("5^|", AppGlobals.PathSettings.GetDbDescription(0))
        ' The stored connection string holds the driver name and the server and database as typed.
        Assert.Contains("Driver={mySQL ODBC 5.1 Driver};Server=127.0.0.1;Database=fsqltest;", AppGlobals.PathSettings.GetConnectionString(0))
    End Sub

    <Fact>
    Public Sub Accessタブの参照で選んだファイルに拡張子のドライバーが選ばれ接続文字列になる()
        SetUpGlobals(True, False)
        ' The Work database is copied under an .accdb name, so the file chosen in the browse
        ' dialog has the extension that must select the driver handling both .mdb and .accdb.
        Dim Accdb = Path.Combine(_Dir, "sales.accdb")
        File.Copy(Path.Combine(Application.StartupPath, "SQLExeWork_org.mdb"), Accdb)
        Dim Driver As String = "", Preview As String = ""
        OnSettingsFromMenu(Sub(s)
                               ShowTab(s, s.ExtrasTab)
                               OnForm(Of OdbcConnectionForm)(Sub(o)
                                                                 o.SettingsTabs.SelectedTab = o.AccessTab
                                                                 Pump()
                                                                 ' Mono's file dialog: the name typed into its file-name box, then its Open button.
                                                                 OnForm(Function(f) f.GetType().Name = "DialogForm",
                                                                        Sub(d)
                                                                            ' Mono reads the folder on a thread that fails if the dialog is gone first.
                                                                            Dim Until = Now.AddSeconds(1)
                                                                            While Now < Until
                                                                                Application.DoEvents()
                                                                            End While
                                                                            ' The editable file-name box is the ComboBox with
                                                                            ' DropDown style; First takes the first such box it
                                                                            ' finds.
                                                                            AllControls(d).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Accdb
                                                                            ' The dialog's AcceptButton is its Open button, cast
                                                                            ' from IButtonControl to be clicked.
                                                                            CType(d.AcceptButton, Button).PerformClick()
                                                                        End Sub)
                                                                 ' The browse dialog opens inside this click, so the
                                                                 ' handler queued above fills it before the click
                                                                 ' returns.
                                                                 o.AccessBrowseButton.PerformClick()
                                                                 Driver = o.AccessProviderComboBox.Text
                                                                 Preview = o.ConnectionStringBox.Text
                                                                 AnswerMessageBox(DialogResult.Yes)
                                                                 o.CancelMainButton.PerformClick()
                                                             End Sub)
                               s.RedoButton.PerformClick()
                           End Sub)
        Assert.Equal("Driver={Microsoft Access Driver (*.mdb, *.accdb)};", Driver)
        ' The preview starts with "::" because no name is given: with a name the same form gives
        ' "販売::…", as the connection-button test shows.
        Assert.Equal("::Driver={Microsoft Access Driver (*.mdb, *.accdb)};DBQ=" & Accdb & ";", Preview)
    End Sub

    <Fact>
    Public Sub 共有フォルダ作成で出荷のmdbからDB7が作られ初期状態に戻すで元の作業フォルダが出る()
        SetUpGlobals(True, False)
        ' A calendar is set up as Sub Main leaves one, so shared-folder creation can copy the
        ' holiday files (HolidayCalendar_Base.csv is checked in the share).
        AppGlobals.Calendar = New CalendarConverter(129, 20000101, 20291231, "")
        Dim Share = Path.Combine(_Dir, "share")
        Dim Reset As String = "", Asked As String = ""
        OnSettingsFromMenu(Sub(s)
                               ' Resetting fills DropTargetTextBox with the main work folder,
                               ' which is captured before the share path overwrites it.
                               s.RemoveButton.PerformClick()   ' 初期状態に戻す
                               Reset = s.DropTargetTextBox.Text
                               s.DropTargetTextBox.Text = Share
                               AnswerMessageBox(DialogResult.Yes, Sub(t) Asked = t)
                               ' The queued Yes answers 保存しますか and keeps its text; only after that
                               ' does ComWorkFolder move to the share.
                               s.SeventhActionButton.PerformClick()   ' 共有フォルダ作成
                           End Sub)
        Assert.Equal(AppGlobals.PathSettings.BaseWorkFolder, Reset)
        Assert.Contains("保存しますか", Asked)
        Assert.Equal(Share, AppGlobals.PathSettings.ComWorkFolder)
        Assert.True(Directory.Exists(Path.Combine(Share, "SQLHina")))
        Assert.True(File.Exists(Path.Combine(Share, "HolidayCalendar_Base.csv")))
        ' DB 7 is the copy of the shipped SQLExeApp7_org.mdb, and opens in the free edition too.
        Assert.Contains(Share & "\SQLExeApp7.mdb", AppGlobals.PathSettings.GetConnectionString(7))
        Assert.True(File.Exists(Path.Combine(Share, "SQLExeApp7.mdb")))
        AppGlobals.PathSettings.OpenDb(7, 0, False)
        Assert.True(AppGlobals.PathSettings.IsDbOpen(7))
        ' DB 7 is closed so later tests do not start with it open.
        AppGlobals.PathSettings.CloseDb(7)
    End Sub

    <Fact>
    Public Sub アクセスmdbの最適化はDB8を縮めて控えを残し開き直す()
        SetUpGlobals(True, False)
        Dim Mdb = UseMasterCopy()
        Using cn As New OdbcConnection(AppGlobals.PathSettings.GetConnectionString(8)), cmd As New OdbcCommand("", cn)
            cn.Open()
            ' Two hundred rows of 200 characters are written and the table dropped: the file keeps
            ' that space after the drop until compaction, so the size must fall afterwards.
            cmd.CommandText = "CREATE TABLE 捨て (a varchar(200))" : cmd.ExecuteNonQuery()
            For i = 1 To 200
                cmd.CommandText = "INSERT INTO 捨て VALUES ('" & New String("x"c, 200) & "')" : cmd.ExecuteNonQuery()
            Next
            cmd.CommandText = "DROP TABLE 捨て" : cmd.ExecuteNonQuery()
        End Using
        ' Taken after the ODBC connection is disposed, so the size compared is the file as
        ' compaction finds it.
        Dim Before = New FileInfo(Mdb).Length
        Dim Said As String = ""
        OnSettingsFromMenu(Sub(s)
                               ShowTab(s, s.ExtrasTab)
                               ' "M" selects DB 8, the Master copy made by UseMasterCopy.
                               s.ProfileComboBox.Text = "M"
                               AnswerMessageBox(DialogResult.OK, Sub(t) Said = t)
                               s.ClearButton.PerformClick()   ' アクセス MdbDB を最適化する。
                           End Sub)
        Assert.Contains("最適化成功", Said)
        ' A smaller file shows the compaction ran on the copy, and DB 8 reopened shows the program
        ' can go on using it.
        Assert.True(New FileInfo(Mdb).Length < Before)
        Assert.True(AppGlobals.PathSettings.IsDbOpen(8))
        AppGlobals.PathSettings.CloseDb(8)
    End Sub

    <Fact>
    Public Sub 環境定数を登録すると雛型の環境定数がその値で実行される()
        SetUpGlobals(False, True)   ' behind the licence check: the group is locked in the free edition
        UseMasterCopy()
        ' The template reads DB 8 ($(8)) and selects the placeholder $(ENV1) as a constant, so the
        ' grid shows whatever value the settings stored as constant 1.
        File.WriteAllText(Path.Combine(AppGlobals.PathSettings.SqlTemplateFolder, "場所.sql"),
            "--$ 場所" & vbCrLf & "$(8) SELECT '$(ENV1)' AS 場所 FROM ST902 WHERE 使用目的 = 'ST999';" & vbCrLf, Text.Encoding.GetEncoding("shift_jis"))
        Dim Said As String = ""
        OnSettingsFromMenu(Sub(s)
                               ShowTab(s, s.CacheTab)
                               s.ItemTextBox9.Text = "大阪"   ' 定数1
                               AnswerMessageBox(DialogResult.OK, Sub(t) Said = t)
                               s.ReloadButton.PerformClick()   ' 登録
                           End Sub)
        Assert.Contains("保存  終了しました。", Said)
        ' The template's WHERE needs at least one ST999 row under ST999 to return a row at all.
        Using cn As New OdbcConnection(AppGlobals.PathSettings.GetConnectionString(8)), cmd As New OdbcCommand("INSERT INTO ST902 (使用目的, pCode, 名称) VALUES ('ST999', 'ST999', 'x')", cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Using m As New MainForm
            m.Show()
            Pump()
            AppGlobals.CurrentSession.CreateTable()
            ' The template is chosen by file name, read with 読込 (its success box answered OK),
            ' then run, so the first cell of the first row holds the substituted constant.
            m.SelectorCombo.Text = "場所.sql"
            m.ThirteenthButton.PerformClick()   ' 読込
            AnswerMessageBox(DialogResult.OK)   ' 成功しました。
            m.FourthButton.PerformClick()   ' 画面表示(実行)
            Assert.Equal("大阪", CStr(m.ResultGrid.Rows(0).Cells(0).Value))
        End Using
        ' The value also stays in PathSettings at index 1, the index ItemTextBox9 feeds.
        Assert.Equal("大阪", AppGlobals.PathSettings.GetEnvironmentValue(1))
    End Sub

    <Fact>
    Public Sub 週の休日パタンを登録すると保存されカレンダーの土曜が休日になる()
        SetUpGlobals(False, True)   ' behind the licence check
        AppGlobals.HolidayPattern = 129
        AppGlobals.Calendar = New CalendarConverter(129, 20000101, 20291231, "")
        AppGlobals.Calendar.SetSourceMask(129, 0)   ' the masks are shared by every instance: another test may have set them
        Dim Saturday = 20240914
        ' Before the change Saturday is not a holiday under pattern 129.
        Assert.Equal(0, AppGlobals.Calendar.IsWeekdayHoliday(Saturday))
        OnSettingsFromMenu(Sub(s)
                               ShowTab(s, s.CacheTab)
                               s.OptionCheckBox1.Checked = True   ' 土
                               ' Ticking 土 and registering adds bit 64: 129 Or 64 gives 193, which
                               ' is kept in HolidayPattern and written to the common ini as the
                               ' text "193".
                               s.FirstActionButton.PerformClick()   ' 登録
                           End Sub)
        Assert.Equal(129 Or 64, AppGlobals.HolidayPattern)
        Assert.Equal(CStr(129 Or 64), AppGlobals.CommonIni.Read("sys", "HolidayPattern", ""))
        ' The same calendar object now treats Saturday as a holiday, without a restart.
        Assert.NotEqual(0, AppGlobals.Calendar.IsWeekdayHoliday(Saturday))
        ' The shared pattern and masks go back to 129 so tests that follow start from the usual
        ' state.
        AppGlobals.HolidayPattern = 129
        AppGlobals.Calendar.SetSourceMask(129, 0)
    End Sub

    <Fact>
    Public Sub 書けない場所のカレンダーは移動で作業フォルダへ写され再起動後にメモ帳とフォルダで開ける()
        SetUpGlobals(False, True)   ' behind the licence check
        ' The program folder as a user who may not write there: its write test cannot create its file.
        Dim Program = Path.Combine(_Dir, "program")
        ' A directory with the file's name stands in the way, so creating that file there fails.
        Directory.CreateDirectory(Path.Combine(Program, "__Fs.xxx"))
        For Each n In {"HolidayCalendar_Base.csv", "HolidayCalendar_Company.csv", "HolidayCalendar_Other.csv", "warekiCnv.csv"}
            File.Copy(Path.Combine(Application.StartupPath, n), Path.Combine(Program, n))
        Next
        ' The calendar now reads from the folder it cannot write to, which is what makes 祝祭日編集
        ' refuse.
        AppGlobals.Calendar = StartCalendar(Program)
        Dim Msgs As New List(Of String)
        OnSettingsFromMenu(Sub(s)
                               ShowTab(s, s.CacheTab)
                               ' With the files unwritable, 祝祭日編集 only tells the user to press 移動
                               ' first; its text is the first message.
                               AnswerMessageBox(DialogResult.OK, AddressOf Msgs.Add)
                               s.SecondActionButton.PerformClick()   ' 祝祭日編集
                               ' 移動 copies the files into the shared work folder and records
                               ' CalendarWorkFG as "True" in the common ini.
                               AnswerMessageBox(DialogResult.OK, AddressOf Msgs.Add)
                               s.SixthActionButton.PerformClick()   ' 移動
                           End Sub)
        Assert.Contains("先に『 移動 』ボタンを押して", Msgs(0))
        Assert.Contains("ワークフォルダに移動完了です。", Msgs(1))
        Assert.True(File.Exists(Path.Combine(_ComDir, "warekiCnv.csv")))
        Assert.Equal("True", AppGlobals.CommonIni.Read("sys", "CalendarWorkFG", ""))
        ' After a restart Sub Main reads the calendar from the work folder.
        AppGlobals.Calendar = StartCalendar(_ComDir)
        ' The open log's length is taken first, so only the files opened from here on are counted.
        Dim From = OpenLogLength()
        OnSettingsFromMenu(Sub(s)
                               ShowTab(s, s.CacheTab)
                               s.SecondActionButton.PerformClick()   ' 祝祭日編集
                               s.ThirdActionButton.PerformClick()    ' 和暦編集
                               s.FifthActionButton.PerformClick()    ' 祝祭日フォルダ開く
                           End Sub)
        ' The editor and the folder opening are both found in the open log: the two files by their
        ' paths in the work folder, the folder by its path followed by a line feed.
        Dim Opened = OpenedSince(From, _ComDir & "\HolidayCalendar_Base.csv", _ComDir & "\warekiCnv.csv", _ComDir & vbLf)
        Assert.Contains(_ComDir & "\HolidayCalendar_Base.csv", Opened)
        Assert.Contains(_ComDir & "\warekiCnv.csv", Opened)
        Assert.Contains(_ComDir & vbLf, Opened)
        ' The calendar returns to the folderless start the other tests use.
        AppGlobals.Calendar = StartCalendar("")
    End Sub

    <Fact>
    Public Sub 汎用テーブル編集とメンテナンス用SQL実行は選んだDBでそれぞれの画面を開く()
        SetUpGlobals(False, True)   ' behind the licence check
        UseMasterCopy()
        Dim Seen As New List(Of String)
        OnSettingsFromMenu(Sub(s)
                               ShowTab(s, s.ExtrasTab)
                               ' "M" selects DB 8, so both screens must open on the Master copy.
                               s.ModeComboBox3.Text = "M"
                               OnForm(Of MasterEditForm)(Sub(m)
                                                             ' The table editor's connection string is compared
                                                             ' with DB 8's as PathSettings holds it.
                                                             Seen.Add(m.DbConnection.ConnectionString)
                                                             AnswerMessageBox(DialogResult.Yes)
                                                             m.Close()
                                                         End Sub)
                               s.ThirdReloadButton.PerformClick()   ' 汎用テーブル編集
                               OnForm(Of SqlMaintenanceForm)(Sub(q)
                                                                 ' Three facts in one string: the title, the index
                                                                 ' from which statements are checked for danger (5,
                                                                 ' as the SQL test refuses from DB 5 up), and whether
                                                                 ' DB 8's connection is the very object PathSettings
                                                                 ' holds rather than a new one.
                                                                 Seen.Add(q.TitleLabel.Text & "|" & q.SafetyCheckStartIndex & "|" & (q.Connections(8) Is AppGlobals.PathSettings.GetConnection(8)))
                                                                 AnswerMessageBox(DialogResult.Yes)
                                                                 q.Close()
                                                             End Sub)
                               s.SecondReloadButton.PerformClick()   ' メンテナンス用SQL実行
                           End Sub)
        Assert.Equal({AppGlobals.PathSettings.GetConnectionString(8), "データメンテナンス|5|True"}, Seen.ToArray())
        ' DB 8 was opened by these screens and is closed so the copy is not left open.
        AppGlobals.PathSettings.CloseDb(8)
    End Sub

    <Fact>
    Public Sub 管理パスワードの画面でEscapeを押すと詳細設定は開かない()
        SetUpGlobals(False, True)
        ' A non-empty admin password makes the menu ask for it before 詳細設定.
        AppGlobals.EnvironmentText = "pw"
        ' Done stops the SettingsForm handler from reacting to any form after the menu click has
        ' returned.
        Dim Opened = False, Done = False
        Using m As New MainForm
            m.Show()
            Pump()
            ' The correct password is typed before Escape, so the form can only stay shut because
            ' Escape cancels, not because the password was wrong.
            OnForm(Of Frm_パスワード)(Sub(p)
                                         p.txtAppPssWard.Text = "pw"
                                         SendWindowMessage(p.txtAppPssWard, &H102, 27, 0) ' WM_CHAR Escape
                                     End Sub)
            OnForm(Function(f) Not Done AndAlso TypeOf f Is SettingsForm, Sub(s)
                                                                            Opened = True
                                                                            s.Close()
                                                                        End Sub)
            m.CheckMenuItem.PerformClick()
            Done = True
        End Using
        Assert.False(Opened, "Escape confirmed the password and opened 詳細設定")
    End Sub

    <Fact>
    Public Sub 汎用テーブル編集は開いていないDBでは知らせた後に詳細設定に戻りその後メイン画面に戻る()
        SetUpGlobals(False, True)   ' behind the licence check
        AppGlobals.EnvironmentText = ""
        ' DB 7 gets no connection string, so it is not open when the table editor is asked for it.
        AppGlobals.PathSettings.SetConnectionString(7, "")
        Dim Msg = "", Shown = False
        Using m As New MainForm
            m.Show()
            Pump()
            OnForm(Of SettingsForm)(Sub(s)
                                        ShowTab(s, s.ExtrasTab)
                                        ' "7" selects DB 7, the one left unopened above.
                                        s.ModeComboBox3.Text = "7"
                                        AnswerMessageBox(DialogResult.OK, Sub(t) Msg = t)
                                        s.ThirdReloadButton.PerformClick()   ' 汎用テーブル編集: hides 詳細設定
                                        ' Read after the click returns: by then the message has
                                        ' been answered and 詳細設定 should be back on screen.
                                        Shown = s.Visible
                                        If Not s.IsDisposed Then s.ApplyButton.PerformClick()   ' キャンセル
                                    End Sub)
            m.CheckMenuItem.PerformClick()
            Assert.Contains("ＤＢは、準備、又は、オープンされていません。", Msg)
            Assert.True(Shown, "詳細設定 was not shown again")
            ' The main window must be usable again once 詳細設定 is cancelled.
            Assert.True(m.Enabled, "the main window stayed disabled")
        End Using
    End Sub

    <Fact>
    Public Sub ログ表示とヘルプと画面印刷()
        SetUpGlobals(True, False)
        ' One entry is written so there is a Log.txt for ログ表示 to open.
        AppGlobals.Log = New ClsAtLapTime(Path.Combine(_Dir, "Log.txt"), 0)
        AppGlobals.Log.Add("start")
        AppGlobals.Log.Write()
        ' The help stubs live five folders above the test program's folder.
        Dim Help = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", "..", "..", "..", "stubs", "help"))
        AppGlobals.HelpWindow = New HelpIndex("")
        AppGlobals.HelpWindow.Online = "True"
        AppGlobals.HelpWindow.SetHelpFolder(Help)
        Dim From = OpenLogLength()
        Dim Status As String = ""
        OnSettingsFromMenu(Sub(s)
                               s.FourthActionButton.PerformClick()   ' ログ表示
                               ' The third page is the calendar tab, whose help page is
                               ' calendar.html.
                               ShowTab(s, s.MainTabs.TabPages(2))
                               s.AboutMenuItem.PerformClick()        ' Help on the calendar tab
                               AssertPrinted(Sub() s.BrowseButton.PerformClick())   ' 画面印刷
                               Status = s.TitleLabel.Text
                           End Sub)
        ' Only entries naming the log or the help page are kept from the open log since From.
        Dim Opened = OpenedSince(From, "Log.txt", "calendar.html")
        Assert.Contains(Path.Combine(_Dir, "Log.txt") & vbLf, Opened)
        ' The help page's path is joined with "/" onto the help folder.
        Assert.Contains(Help & "/calendar.html" & vbLf, Opened)
        Assert.Equal("画面印刷が終了しました。", Status)
    End Sub

    <Fact>
    Public Sub 無料版では読込時に動作設定が固定され1から5番の接続設定と拡張機能が使えない()
        SetUpGlobals(True, False)
        ' Saved settings that the free edition overrides.
        AppGlobals.DeleteWorkMdb = False
        AppGlobals.DeleteOutFolderDll = False
        AppGlobals.AccessDbFlag = True
        AppGlobals.SimpleMenu = False

        Using f = ShowForm()
            ' Each box shows the value the free edition fixes, whatever the saved settings above
            ' hold, and the loop below checks that each one is disabled.
            Assert.True(f.EnablePluginCheckBox.Checked)
            Assert.True(f.EnableLoggingCheckBox.Checked)
            Assert.False(f.AutoLoadCheckBox.Checked)
            Assert.True(f.UseProxyCheckBox.Checked)
            For Each c As Control In New Control() {f.EnablePluginCheckBox, f.EnableLoggingCheckBox, f.AutoLoadCheckBox,
                                                    f.UseProxyCheckBox, f.ModeComboBox1, f.ModeComboBox2}
                Assert.False(c.Enabled, c.Name)
            Next
            Assert.False(f.ShowHiddenCheckBox.Visible)
            Assert.Equal("Free機能限定版", f.ValueTextBox5.Text)

            ShowTab(f, f.ExtrasTab)
            ' Only DB 0's connection setting stays usable; those of the other slots and the extra
            ' functions are disabled.
            Assert.True(f.RedoButton.Enabled)
            For Each c As Control In New Control() {f.UndoButton, f.BtnConnectDb2, f.TestButton, f.ImportButton, f.ExportButton,
                                                    f.ThirdReloadButton, f.SecondReloadButton}
                Assert.False(c.Enabled, c.Name)
            Next
            Assert.False(f.ResetButton.Visible)
            Assert.False(f.RunButton.Visible)

            ShowTab(f, f.CacheTab)
            ' Both groups of the cache tab are locked in the free edition.
            Assert.False(f.ProfileGroupBox.Enabled)
            Assert.False(f.OptionsGroupBox.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub 正規キーがあれば6と7番の接続設定と隠し項目が表示され無ければ隠れる()
        SetUpGlobals(False, True)
        AppGlobals.SimpleMenu = False
        Using f = ShowForm()
            ' With a key the hidden item is shown and ticked but cannot be unticked.
            Assert.True(f.ShowHiddenCheckBox.Visible)
            Assert.True(f.ShowHiddenCheckBox.Checked)
            Assert.False(f.ShowHiddenCheckBox.Enabled)
            Assert.True(f.LogLabel.Visible)
            ' The full edition keeps the saved value and leaves the box editable.
            Assert.False(f.UseProxyCheckBox.Checked)
            Assert.True(f.UseProxyCheckBox.Enabled)
            ShowTab(f, f.ExtrasTab)
            Assert.True(f.ResetButton.Visible)
            Assert.True(f.RunButton.Visible)
            Assert.True(f.UndoButton.Enabled)
        End Using

        ' Same full edition without a valid key: the hidden items and the two extra buttons hide,
        ' while the connection buttons stay enabled.
        SetUpGlobals(False, False)
        Using f = ShowForm()
            Assert.False(f.ShowHiddenCheckBox.Visible)
            Assert.False(f.LogLabel.Visible)
            ShowTab(f, f.ExtrasTab)
            Assert.False(f.ResetButton.Visible)
            Assert.False(f.RunButton.Visible)
            Assert.True(f.UndoButton.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub 登録すると読込で表示した設定がそのまま保存され次の起動で読み戻せる()
        SetUpGlobals(False, True)
        ' Every value below differs from the one set after saving, so reading each back proves it
        ' went through the files.
        AppGlobals.EnvironmentText = "管理pw"
        AppGlobals.DeleteWorkMdb = False
        AppGlobals.DeleteOutFolderDll = False
        AppGlobals.AccessDbFlag = True
        AppGlobals.SimpleMenu = True
        AppGlobals.XlsFixLine = 1
        AppGlobals.InputTrimMode = 3
        AppGlobals.HelpWindow.SetHelpFolder("http://127.0.0.1:8080/help")
        For i = 0 To 9
            AppGlobals.PathSettings.SetEnvironmentValue(i, "env" & i)
        Next

        ' Not in a Using: BtnSave disposes the form itself, as the check after it shows.
        Dim f = ShowForm()
        Assert.Equal("管理pw", f.NameTextBox.Text)
        Assert.Equal(_ComDir, f.DropTargetTextBox.Text)
        Assert.Equal("http://127.0.0.1:8080/help", f.DropTargetTextBox2.Text)
        Assert.Equal("1", f.ModeComboBox1.Text)
        Assert.Equal("3", f.ModeComboBox2.Text)
        ' ItemTextBox numbers run opposite to the constants: box 10 shows constant 0 and box 1
        ' constant 9, so box 9 (定数1 in the environment test) holds constant 1.
        Assert.Equal("env0", f.ItemTextBox10.Text)
        Assert.Equal("env9", f.ItemTextBox1.Text)

        Dim Question As String = ""
        AnswerMessageBox(DialogResult.Yes, Sub(t) Question = t)
        f.BtnSave.PerformClick()
        ' The pump lets the save and the form's closing finish before the checks.
        Pump()
        Assert.Contains("保存しますか", Question)
        Assert.True(f.IsDisposed)

        ' A new start reads the files back.
        AppGlobals.EnvironmentText = ""
        ' The globals are set opposite to what was saved, so each value read back below can only
        ' have come from the files.
        AppGlobals.DeleteWorkMdb = True
        AppGlobals.DeleteOutFolderDll = True
        AppGlobals.AccessDbFlag = False
        AppGlobals.SimpleMenu = False
        AppGlobals.XlsFixLine = 2
        AppGlobals.InputTrimMode = 2
        ' New ini objects on the same paths stand for a new start, so nothing is read from objects
        ' that hold what was written before.
        AppGlobals.MainIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_initial.xml"))
        AppGlobals.CommonIni = New ClsAtINIFileIO(Path.Combine(_ComDir, "Fsql_iniCom.xml"))
        AppGlobals.LoadSettings()
        AppGlobals.LoadCommonSettings()
        Assert.Equal("管理pw", AppGlobals.EnvironmentText)
        Assert.False(AppGlobals.DeleteWorkMdb)
        Assert.False(AppGlobals.DeleteOutFolderDll)
        Assert.True(AppGlobals.AccessDbFlag)
        Assert.True(AppGlobals.SimpleMenu)
        Assert.Equal(1, AppGlobals.XlsFixLine)
        Assert.Equal(3, AppGlobals.InputTrimMode)
        ' The shared work folder comes back from the main ini through LoadSettings.
        Assert.Equal(_ComDir, AppGlobals.ComWorkFolder)
        Assert.Equal("http://127.0.0.1:8080/help", AppGlobals.MainIni.Read("sys", "HelpURL", ""))
        Assert.Equal("env9", AppGlobals.CommonIni.Read("sys", "ENVVAL9", ""))
    End Sub

    <Fact>
    Public Sub 接続設定ボタンは保存済みの画面情報で接続画面を開き登録で接続文字列と画面情報を対で保存する()
        SetUpGlobals(False, True)
        AppGlobals.PathSettings.SetConnectionString(0, "")
        ' The description's '^|'-separated fields are what the dialog fills from: 販売 becomes the
        ' name before "::" and SalesDSN the DSN box.
        AppGlobals.PathSettings.SetDbDescription(0, "7^|販売^|SalesDSN^|sa^|pw")
        Dim Seen As String = ""
        Dim Returned As String = ""
        ' Queued before ShowForm; the RedoButton below opens the dialog, which runs this handler
        ' inside that click.
        OnForm(Of OdbcConnectionForm)(Sub(o)
                                          Seen = o.DbNumberLabel.Text & "|" & o.DsnNameBox.Text
                                          ' As a user does: into the box, type, on to the button (Validated rebuilds the settings).
                                          o.DsnNameBox.Select()
                                          o.DsnNameBox.Text = "NewDSN"
                                          o.DsnRegisterButton.Select()
                                          AnswerMessageBox(DialogResult.Yes)   ' 閉じますか?
                                          o.DsnRegisterButton.PerformClick()
                                          ' Read once the dialog has registered, so these are
                                          ' exactly the string and settings it hands back to the
                                          ' form.
                                          Returned = o.ConnectionString & "|" & o.EncodedSettings
                                      End Sub)
        Using f = ShowForm()
            ShowTab(f, f.ExtrasTab)
            f.RedoButton.PerformClick()
        End Using
        ' The label carries the slot number and the DSN box shows the saved DSN, so the dialog
        ' opened on slot 0's stored settings.
        Assert.Equal("DB番号  0  接続設定|SalesDSN", Seen)
        ' The slot keeps what the dialog hands back: its connection string as the connection string and
        ' its field settings as the description.
        Assert.Equal(Returned, AppGlobals.PathSettings.GetConnectionString(0) & "|" & AppGlobals.PathSettings.GetDbDescription(0))
        ' The name 販売 from the description stays in front of "::" while the DSN changes.
        Assert.StartsWith("販売::", AppGlobals.PathSettings.GetConnectionString(0))
        Assert.Contains("DSN=NewDSN", AppGlobals.PathSettings.GetConnectionString(0))
    End Sub

    <Fact>
    Public Sub 設定クリアにいいえと答えてキャンセルすると接続設定はそのまま残る()
        SetUpGlobals(False, True)
        AppGlobals.PathSettings.SetConnectionString(0, "販売::DSN=SalesDSN;")
        AppGlobals.PathSettings.SetDbDescription(0, "7^|販売^|SalesDSN^|sa^|pw")
        OnForm(Of OdbcConnectionForm)(Sub(o)
                                          ' No to the clear question; the cancel afterwards must
                                          ' then leave both stored values as they were.
                                          AnswerMessageBox(DialogResult.No)    ' DBの接続設定をクリアしますか ？
                                          o.ClearSettingsButton.PerformClick()
                                          AnswerMessageBox(DialogResult.Yes)   ' 閉じますか?
                                          o.CancelMainButton.PerformClick()
                                      End Sub)
        Using f = ShowForm()
            ShowTab(f, f.ExtrasTab)
            f.RedoButton.PerformClick()   ' 接続設定 DB番号 0
        End Using
        ' Both the string and the description are unchanged, field for field.
        Assert.Equal("販売::DSN=SalesDSN;|7^|販売^|SalesDSN^|sa^|pw",
                     AppGlobals.PathSettings.GetConnectionString(0) & "|" & AppGlobals.PathSettings.GetDbDescription(0))
    End Sub

    <Fact>
    Public Sub 接続テストはMySQLとSQLServerのタブの接続文字列でサーバーに届き無いmdbでは失敗する()
        ' run.sh starts MariaDB (the MySQL driver name) and PostgreSQL (the SQL Server driver name) on
        ' this machine's default ports, with the database fsqltest and the user fsql.
        SetUpGlobals(False, True)
        Using o As New OdbcConnectionForm
            o.Show()
            Pump()
            ' Selecting the tab first matters: each tab has its own boxes and rebuilds
            ' ConnectionStringBox from them.
            Dim Fill = Sub(pTab As TabPage, pBoxes As TextBox(), pValues As String())
                           o.SettingsTabs.SelectedTab = pTab
                           Pump()
                           For i = 0 To pBoxes.Length - 1
                               ' As a user does: into the box, type, on (Validated rebuilds the string).
                               pBoxes(i).Select()
                               pBoxes(i).Text = pValues(i)
                               o.TestConnectionButton.Select()
                           Next
                       End Sub
            ' Returns the text of the one message the test shows, answered OK.
            Dim Test = Function() As String
                           Dim Shown = ""
                           AnswerMessageBox(DialogResult.OK, Sub(t) Shown = t)
                           o.TestConnectionButton.PerformClick()
                           Return Shown
                       End Function
            ' The box text carries a name part before "::" (see the Access test), so it goes
            ' through AtSQL_接続文字列取出 before OdbcConnection takes it.
            Dim Cl As New ClsAtCom
            Dim Login = {"127.0.0.1", "fsqltest", "fsql", "fsql"}

            Fill(o.MySqlTab, {o.MySqlServerNameBox, o.MySqlDatabaseNameBox, o.MySqlUserIdBox, o.MySqlPasswordBox}, Login)
            Assert.Contains("Driver={mySQL ODBC 5.1 Driver};", o.ConnectionStringBox.Text)
            Assert.Contains("成功", Test())
            ' The server's version string shows which server answered, not only that a driver
            ' loaded.
            Using cn As New OdbcConnection(Cl.AtSQL_接続文字列取出(o.ConnectionStringBox.Text)), cmd As New OdbcCommand("SELECT VERSION()", cn)
                cn.Open()
                Assert.Contains("MariaDB", CStr(cmd.ExecuteScalar()))
            End Using

            Fill(o.SqlServerTab, {o.SqlServerServerNameBox, o.SqlServerDatabaseNameBox, o.SqlServerUserIdBox, o.SqlServerPasswordBox}, Login)
            Assert.Contains("Driver={SQL Server};", o.ConnectionStringBox.Text)
            Assert.Contains("成功", Test())
            Using cn As New OdbcConnection(Cl.AtSQL_接続文字列取出(o.ConnectionStringBox.Text)), cmd As New OdbcCommand("SELECT version()", cn)
                cn.Open()
                Assert.Contains("PostgreSQL", CStr(cmd.ExecuteScalar()))
            End Using

            ' A mistyped Access file is an error, as with the real driver, and no file is made: the
            ' driver's error, then the test's result.
            Dim Missing = Path.Combine(_Dir, "missing.mdb")
            Fill(o.AccessTab, {o.AccessFileNameBox}, {Missing})
            Dim Failed = ""
            ' The inner answer keeps only the second message's text, the test's result; the
            ' driver's error before it is answered and dropped.
            AnswerMessageBox(DialogResult.OK, Sub(t) AnswerMessageBox(DialogResult.OK, Sub(t2) Failed = t2))
            o.TestConnectionButton.PerformClick()
            Assert.Contains("接続テスト に、失敗しました。", Failed)
            ' A failed test of a mistyped path must not leave an empty database file behind.
            Assert.False(File.Exists(Missing))
        End Using
    End Sub

End Class
