''' <summary>
''' Application start-up module: holds the program-wide settings, helper objects and flags that the
''' forms read, and runs the whole session from Main. Main parses "/XX~value" arguments, refuses a
''' second copy, creates PathSettings and the XML settings files, decides the edition and key state
''' through Mod_Releasekey3 and ModDC, and fills the connection and environment slots. It then picks
''' a calendar source, logs the environment, opens the databases and shows MainForm modally. When
''' that form closes, it deletes work files, stops ExternalProcess and writes the connection strings
''' and settings back. LoadSettings/SaveSettings (MainIni) and LoadCommonSettings (CommonIni) read
''' and write the same keys. PrepareWorkFolder and CopyCalendarFiles seed a chosen work folder with
''' the slot 7 database, templates and calendar files.
''' </summary>
Module AppGlobals

    Public DbConnection As System.Data.Odbc.OdbcConnection

    Public Const WorkFolderKey As String = "Folder67"
    ''' <summary>
    ''' Created and shown near the start of Main so it is visible during initialisation, and closed
    ''' just before MainForm is shown.
    ''' </summary>
    Public Splash As SplashForm
    ''' <summary>
    ''' Created in Main at BaseWorkFolder\Log.txt after PathSettings exists; Main and
    ''' WriteEnvironmentLog both call Write on it.
    ''' </summary>
    Public Log As ClsAtLapTime

    Public Const ProductCode As String = "Fx"
    Public Const SqlExeName As String = "SQLExe"
    Public Const SystemSection As String = "system"
    Public Const EnvironmentSettingKey As String = "動さ環境p"
    Public Const CipherKey As String = "rGhy567ckur4t813vNmDaW35NoP"
    Public Const UseOnlyManualFile As String = "Fsql_Manual_Useonly.pdf"
    Public Const FreeManualFile As String = "Fsql_Manual_Free.pdf"
    Public Const ManualFile As String = "Fsql_Manual.pdf"
    Public Const ConnectDbManualFile As String = "Fsql_ConnectDB.pdf"
    Public Const App6Name As String = "SQLExeApp6"
    Public Const App7Name As String = "SQLExeApp7"
    Public Const HelpUrl As String = "http://www.helpdesk.example/fsql"
    Public Const EmptyValue As String = ""
    Public Const IndexPageName As String = "index_fsql"
    Public Const HistoryPageName As String = "history"
    Public Const QaPageName As String = "qa"
    Public Const ManualName As String = "Fsql_Manual"
    Public Const SelectSamplePageName As String = "select_sample021"
    Public Const FreeManualName As String = "Fsql_Manual_Free"
    Public Const UseOnlyManualName As String = "Fsql_Manual_Useonly"
    Public Const SampleMainName As String = "sample_main"
    Public Const AllTableOutputName As String = "all_table_oupute"
    Public Const CalendarName As String = "calendar"
    Public Const DbAnalysisName As String = "db_kaiseki"
    Public Const DbSelectSqlName As String = "db_selectsql"
    Public Const ConnectDbName As String = "Fsql_ConnectDB"
    Public Const SampleAccessName As String = "sample_db_access"
    Public Const SampleSqlServerName As String = "sample_db_sqlsever"

    'クラス
    Public PathSettings As SqlMacroRunner
    Public CurrentSession As PagedLookupCache
    Public Calendar As CalendarConverter
    ''' <summary>
    ''' MainIni and AppIni live in PathSettings.BaseWorkFolder, while CommonIni lives in
    ''' PathSettings.ComWorkFolder and is only created after LoadSettings may have redirected that
    ''' folder.
    ''' </summary>
    Public MainIni As ClsAtINIFileIO
    Public CommonIni As ClsAtINIFileIO
    Public AppIni As ClsAtINIFileIO
    ''' <summary>
    ''' Built when the module is first used, with ProductCode and an empty second argument, so it
    ''' exists before Main runs and can be handed to ModCSV比較_Main.
    ''' </summary>
    Public Registry As New ClsAtRegistry(ProductCode, "")
    Public HelpWindow As HelpIndex = New HelpIndex("")

    Public ExternalProcess As System.Diagnostics.Process
    Public ComWorkFolder As String = ""

    ''' <summary>
    ''' True only when the resolved key equals ExpectedKey and the free edition is not active,
    ''' unless the /DW argument overrides it afterwards; the result is copied to
    ''' PathSettings.ExtendedDbEnabled.
    ''' </summary>
    Public IsKeyValid As Boolean = False
    Public TestMenuDisplay As Boolean = False
    Public DeleteWorkMdb As Boolean = True
    Public DeleteOutFolderDll As Boolean = True

    Public AccessDbFlag As Boolean = False
    Public SqlMaintenanceAdmin As Boolean = False
    ''' <summary>
    ''' Set in Main to True only when both /KK and /KN were given; it then selects the command-line
    ''' values over the stored ones for the environment and connection slots.
    ''' </summary>
    Public HasCommandLineDb As Boolean = False
    Public ShowProgress As Boolean = False
    Public SimpleMenu As Boolean = False
    ''' <summary>
    ''' Stays "" unless /DW is passed; "1" forces IsKeyValid to True and any other /DW value forces
    ''' it to False.
    ''' </summary>
    Public DisplayWindowFlag As String = ""

    ''' <summary>
    ''' Compared with the trimmed ResolvedKey in Main to set IsKeyValid.
    ''' </summary>
    Public ExpectedKey As String = "x67gyu"
    Public PendingValue As String = ""
    Public ResolvedKey As String = ""
    Public ComputerKey As String = ""
    Public EditionName As String = ""
    Public SaveFolder As String = ""
    Public XlsFixLine As Integer = 2
    Public InputTrimMode As Integer = 2
    Public CalendarWorkFlag As Boolean = False
    Public EnvironmentText As String = ""
    Public ExeSqlTextFile As String = ""
    ''' <summary>
    ''' Start-up default only; LoadCommonSettings replaces it from CommonIni (same default) before
    ''' the calendar is built.
    ''' </summary>
    Public HolidayPattern As Integer = 129

    Private Const EnvValueKey As String = "ENVVAL"

    Private sqlHelper As New ClsAtCom
    Private cipher As New TextCipher '暗号変換クラス
    Private fileTool As New FileManager
    Private dbTool As New ClsAtODBC
    Public AutoCompareStart As Integer = 0
    Public AddPrimaryKeyOrder As Integer = 0
    Public AddCrLf As Integer = 0
    Public OrderByPrimaryKey As Integer = 1

    ''' <summary>
    ''' The order below matters: the ini files need PathSettings.BaseWorkFolder, CommonIni needs the
    ''' ComWorkFolder that LoadSettings may supply, and the calendar needs HolidayPattern and
    ''' CalendarWorkFlag from LoadCommonSettings.
    ''' </summary>
    Public Sub Main()


        Dim appName As String = My.Application.Info.AssemblyName
        Dim rc As Integer = 0

        Dim computerName As String
        Dim ReKey As String
        Dim strMsg As String
        Dim argConnections As String()
        ' Ten environment slots (/E0 to /E9), all blank unless given on the command line.
        Dim argEnvValues As String() = {"", "", "", "", "", "", "", "", "", ""}
        Dim i As Integer, I1 As Integer
        Dim objArgs() As String, ArgsS() As String
        Dim AppG As String = ""
        Dim PcG As String = ""
        Dim C_ As String
        Dim argCalendarDb As String
        ' Eight connection slots (/C0 to /C7), cleared to "" so unset ones pass empty strings to
        ' PathSettings.
        argConnections = New String(7) {}
        argCalendarDb = ""
        For i = 0 To 7
            argConnections(i) = ""
        Next i

        AddHandler Application.ThreadException, AddressOf ModCSV比較_Main.例外ダイアログ表示 '画面の処理の例外は Windows と同じく例外ダイアログで
        ModCSV比較_Main.gAtReg = Registry   '001 の一覧選択・絞り込み画面が画面位置の保存に使う
        ' Index 0 is the program's own path, so a run with no options gives a length of 1.
        objArgs = System.Environment.GetCommandLineArgs 'オプション文字列取得

        For I1 = 0 To objArgs.Length - 1

            ' Splits on "~": "/c3~ DSN=x " gives {"/c3", " DSN=x "}. An argument with no "~" or
            ' more than one gives a different length and is skipped.
            ArgsS = objArgs(I1).Split("~"c)

            If ArgsS.Length = 2 Then
                ' Only the option name is trimmed and uppercased, so "/c3" matches "/C3"; each
                ' value is trimmed but keeps its case.
                ArgsS(0) = ArgsS(0).Trim.ToUpper

                Select Case ArgsS(0)
                    Case "/KK"
                        'アプリケーション名
                        AppG = ArgsS(1).Trim

                    Case "/KN"
                        'パソコン名
                        PcG = ArgsS(1).Trim

                    Case "/PG"
                        'オプション画面を表示する？
                        If ArgsS(1).Trim = "1" Then
                            ' Only the exact value "1" (after trimming) turns this on; any other
                            ' value turns it off.
                            ShowProgress = True
                        Else
                            ShowProgress = False
                        End If

                    Case "/DW"
                        'ドラッグ移動する？(パス	1:する)
                        If ArgsS(1).Trim = "1" Then
                            DisplayWindowFlag = "1"
                        Else
                            DisplayWindowFlag = "0"
                        End If

                    Case "/C0"
                        argConnections(0) = ArgsS(1).Trim
                    Case "/C1"
                        argConnections(1) = ArgsS(1).Trim
                    Case "/C2"
                        argConnections(2) = ArgsS(1).Trim
                    Case "/C3"
                        argConnections(3) = ArgsS(1).Trim
                    Case "/C4"
                        argConnections(4) = ArgsS(1).Trim
                    Case "/C5"
                        argConnections(5) = ArgsS(1).Trim
                    Case "/C6"
                        argConnections(6) = ArgsS(1).Trim
                    Case "/C7"
                        argConnections(7) = ArgsS(1).Trim
                    Case "/E0"
                        argEnvValues(0) = ArgsS(1).Trim
                    Case "/E1"
                        argEnvValues(1) = ArgsS(1).Trim
                    Case "/E2"
                        argEnvValues(2) = ArgsS(1).Trim
                    Case "/E3"
                        argEnvValues(3) = ArgsS(1).Trim
                    Case "/E4"
                        argEnvValues(4) = ArgsS(1).Trim
                    Case "/E5"
                        argEnvValues(5) = ArgsS(1).Trim
                    Case "/E6"
                        argEnvValues(6) = ArgsS(1).Trim
                    Case "/E7"
                        argEnvValues(7) = ArgsS(1).Trim
                    Case "/E8"
                        argEnvValues(8) = ArgsS(1).Trim
                    Case "/E9"
                        argEnvValues(9) = ArgsS(1).Trim
                    ' A non-blank /UM value makes the calendar load from that source instead of
                    ' HolidayPattern.
                    Case "/UM"
                        argCalendarDb = ArgsS(1).Trim
                    Case "/SF"
                        SaveFolder = ArgsS(1).Trim

                End Select
            End If
        Next I1

        '２重起動チェック c0チェック初期
        If objArgs.Length = 1 Then
            If RunningCopies(Process.GetCurrentProcess.ProcessName) > 1 Then
                C_ = Process.GetCurrentProcess.ProcessName
                ' A process named Fsql.vshost is let through without the message.
                If C_ = "Fsql.vshost" Then
                Else
                    ' End stops the program at once, before the splash or any settings file is
                    ' created.
                    System.Windows.Forms.MessageBox.Show("２重起動はできません。")
                    End
                End If
            End If
        End If


        Splash = New SplashForm
        Splash.Show()
        Application.DoEvents()
        computerName = System.Windows.Forms.SystemInformation.ComputerName
        ' Used as the second argument to ModDC.Dp and ModDC.Ep, so the stored key value is read
        ' and written together with this value.
        ComputerKey = ModDC.DcGetMachineID("")

        ' PathSettings supplies every folder used below, so it must exist before the ini files and
        ' the log.
        PathSettings = New SqlMacroRunner
        Dim workFolder As String = PathSettings.BaseWorkFolder

        rc = Registry.RegInstallFolderSet(workFolder, "")

        Dim aid As String = workFolder & "\Fsql_initial.xml"
        Dim aid2 As String = workFolder & "\Fsql_iniApp.xml"
        MainIni = New ClsAtINIFileIO(aid)
        AppIni = New ClsAtINIFileIO(aid2)
        ' Passing 0 as the second argument here; the log is written out by WriteEnvironmentLog and
        ' again at the end of Main.
        Log = New ClsAtLapTime(workFolder & "\Log.txt", 0)

        Log.Lap(0, "開始", "処理開始")

        ' LoadSettings reads MainIni only; CommonIni does not exist yet at this point.
        LoadSettings()

        ' A blank ComWorkFolder from MainIni keeps the folder that PathSettings already has.
        If ComWorkFolder.Trim = "" Then
        Else
            PathSettings.ComWorkFolder = ComWorkFolder
        End If

        ' With both /KK and /KN given, the check is initialised from those values and no key-entry
        ' screen is shown.
        If PcG <> "" And AppG <> "" Then
            Mod_Releasekey3.Releasekey3_new("Fsql", PcG, AppG)
            ImportHelpers.ErrorCodeNone = Mod_Releasekey3.Releasekey3_OK()
            ' A negative result from Releasekey3_OK selects the free edition (EnableFlag True);
            ' zero or positive selects the full one.
            If ImportHelpers.ErrorCodeNone < 0 Then
                ImportHelpers.EnableFlag = True
            Else
                ImportHelpers.EnableFlag = False
            End If
            HasCommandLineDb = True
        Else
            HasCommandLineDb = False
            Mod_Releasekey3.Releasekey3_new("Fsql", "", "")
            ImportHelpers.ErrorCodeNone = Mod_Releasekey3.Releasekey3_OK()
            If ImportHelpers.ErrorCodeNone < 0 Then
                ImportHelpers.EnableFlag = True
                Dim f1 As String = Mod_Releasekey3.Releasekey3_認証画面過去表示()
                Dim hako1So2 As Boolean = False

                ' Unless Releasekey3_認証画面過去表示 returns "1", the key-entry screen is shown; a True
                ' result switches to the full edition and stores a fresh Releasekey3_OK result.
                If f1 <> "1" Then
                    hako1So2 = Mod_Releasekey3.Releasekey3_解除キー登録画面表示("", "")
                    If hako1So2 = True Then
                        ImportHelpers.EnableFlag = False
                        ImportHelpers.ErrorCodeNone = Mod_Releasekey3.Releasekey3_OK()
                    End If
                End If
            Else
                ImportHelpers.EnableFlag = False
            End If
        End If
        ' Built only now, after LoadSettings may have changed PathSettings.ComWorkFolder, so both
        ' editions read the same shared file.
        CommonIni = New ClsAtINIFileIO(PathSettings.ComWorkFolder & "\Fsql_iniCom.xml")
        LoadCommonSettings()

        If ImportHelpers.EnableFlag = True Then
            ResolvedKey = ""
        Else
            ' A stored value of "0" is treated as empty before it goes through ModDC.Dp.
            ReKey = MainIni.Read("sys", WorkFolderKey, "")
            If ReKey = "0" Then
                ReKey = ""
            End If
            ResolvedKey = ModDC.Dp(ReKey, ComputerKey)
        End If
        If ResolvedKey.Trim = ExpectedKey Then
            IsKeyValid = True
        Else
            IsKeyValid = False
        End If
        ' The free edition always ends with IsKeyValid False, whatever the key comparison gave.
        If ImportHelpers.EnableFlag = True Then
            IsKeyValid = False
            EditionName = "Free機能限定版"
        Else
            EditionName = "フル機能版"
        End If
        ' Written back on every start, so the free edition stores an empty key through ModDC.Ep.
        rc = MainIni.Write("sys", WorkFolderKey, ModDC.Ep(ResolvedKey, ComputerKey), "")

        ' This runs after the edition check, so /DW~1 sets IsKeyValid True even in the free
        ' edition.
        If DisplayWindowFlag = "1" Then
            IsKeyValid = True
        ElseIf DisplayWindowFlag = "0" Then
            IsKeyValid = False
        End If

        PathSettings.ExtendedDbEnabled = IsKeyValid

        '環境変数を設定
        If HasCommandLineDb = True Then
            For I1 = 0 To 9
                PathSettings.SetEnvironmentValue(I1, argEnvValues(I1))
            Next

            For I1 = 0 To 7
                'environ8に複数の環境登録がある場合に1環境のみしか生成されない対応
                '環境1の時だけparamの値を入れる
                If ImportHelpers.EnableFlag = True Then
                    ' Example: in the free edition with /C0 and /C1 given, only slot 0 receives
                    ' its string; slot 1 is set to "".
                    If I1 = 0 Then
                        PathSettings.SetConnectionString(I1, argConnections(I1))
                    Else
                        PathSettings.SetConnectionString(I1, "")
                    End If
                Else
                    PathSettings.SetConnectionString(I1, argConnections(I1))
                End If
            Next

        Else
            ' Environment values come from CommonIni keys ENVVAL0 to ENVVAL9, matching what
            ' SaveSettings writes.
            For I1 = 0 To 9
                PathSettings.SetEnvironmentValue(I1, CommonIni.Read("sys", "ENVVAL" & I1.ToString.Trim, ""))
            Next

            For I1 = 0 To 7
                'environ8に複数の環境登録がある場合に1環境のみしか生成されない対応
                '環境1の時だけparamの値を入れる
                If ImportHelpers.EnableFlag = True Then

                    If I1 = 0 Then
                        ' Stored connection strings and their input-screen descriptions are
                        ' decrypted with the key bytes from GetKeyBytes(""), the same ones the
                        ' writes at the end of Main use.
                        strMsg = cipher.DecryptWithKeyBytes(MainIni.Read("CnStr", "CnStr" & I1.ToString, ""), cipher.GetKeyBytes(""), 0, True)
                        PathSettings.SetConnectionString(I1, strMsg)

                        strMsg = cipher.DecryptWithKeyBytes(MainIni.Read("CnStr", "入力画面情報" & I1.ToString, ""), cipher.GetKeyBytes(""), 0, True)
                        PathSettings.SetDbDescription(I1, strMsg)
                    Else
                        strMsg = ""
                        PathSettings.SetConnectionString(I1, strMsg)
                        strMsg = ""
                        PathSettings.SetDbDescription(I1, strMsg)
                    End If
                Else
                    strMsg = cipher.DecryptWithKeyBytes(MainIni.Read("CnStr", "CnStr" & I1.ToString, ""), cipher.GetKeyBytes(""), 0, True)
                    PathSettings.SetConnectionString(I1, strMsg)

                    strMsg = cipher.DecryptWithKeyBytes(MainIni.Read("CnStr", "入力画面情報" & I1.ToString, ""), cipher.GetKeyBytes(""), 0, True)
                    PathSettings.SetDbDescription(I1, strMsg)
                End If
            Next

        End If

        argCalendarDb = argCalendarDb.Trim

        ' Three calendar sources, in priority order: the /UM argument, the shared work folder if
        ' CopyCalendarFiles has run (CalendarWorkFlag), or the default location. All three use the
        ' same start and end values.
        If argCalendarDb <> "" Then
            Calendar = New CalendarConverter(argCalendarDb, 193, 20000101, 20291231, "sys0806", "sys0807")
        ElseIf CalendarWorkFlag = True Then
            Calendar = New CalendarConverter(HolidayPattern, 20000101, 20291231, PathSettings.ComWorkFolder)
        Else
            Calendar = New CalendarConverter(HolidayPattern, 20000101, 20291231, "")
        End If

        ' Logged only after all slots are filled, so the log shows the values the session will
        ' actually use.
        WriteEnvironmentLog()

        ' Databases are opened only after every connection slot has been set.
        PathSettings.OpenAllDbs(False)

        Dim desktopIconFlag As String

        ' The first desktop shortcut (mode 1) is made once, then the registry value DeskTopIco =
        ' "1" prevents repeats; the mode 5 shortcut below is recreated on every start.
        desktopIconFlag = Registry.AtRegistryRead(appName, "DeskTopIco", "")
        If desktopIconFlag.Trim = "1" Then
        Else
            fileTool.CreateShortcut(Application.ExecutablePath, "Fsql.lnk", 1, "", "", "")
            rc = Registry.AtRegistrySet(appName, "DeskTopIco", "1")
        End If

        fileTool.CreateShortcut(Application.ExecutablePath, "Fsql.lnk", 5, "", "", "")

        ' The free edition overrides these loaded settings; SaveSettings later writes them back,
        ' including XlsFixLine and InputTrimMode into the shared CommonIni.
        If ImportHelpers.EnableFlag = True Then
            XlsFixLine = 0
            InputTrimMode = 0
            DeleteWorkMdb = True
            DeleteOutFolderDll = True
            AccessDbFlag = False
            SimpleMenu = True
        End If
        HelpWindow.Online = True

        Dim url1 As String
        ' A blank stored HelpURL falls back to the same default address.
        url1 = MainIni.Read("sys", "HelpURL", "http://www.helpdesk.example/fsql")
        If url1.Trim = "" Then
            url1 = "http://www.helpdesk.example/fsql"
        End If
        HelpWindow.SetHelpFolder(url1)

        Dim frMa As MainForm
        frMa = New MainForm
        Splash.Close()
        ' ShowDialog blocks, so everything below runs only after the main form closes.
        frMa.ShowDialog()
        frMa.Dispose() ' disposed here: under Mono its finaliser at exit lays out its owned print preview with freed fonts and ends the process


        ' Deletion failures, such as a locked file, are ignored so the rest of the shutdown still
        ' runs.
        If DeleteWorkMdb = True Then
            Try
                IO.File.Delete(PathSettings.WorkDbPath)
            Catch ex As Exception
            End Try
        End If
        If DeleteOutFolderDll = True Then
            Dim alSQL As String
            alSQL = PathSettings.OutFolder & "\" & "*.*"

            Try
                ' Kill with a wildcard removes every file directly in OutFolder; subfolders are
                ' left alone.
                Kill(alSQL)
            Catch ex As Exception
            End Try
        End If

        ' An external process that is still running is killed so it does not outlive the
        ' application.
        If ExternalProcess IsNot Nothing Then
            If ExternalProcess.HasExited = True Then
            Else
                ExternalProcess.Kill()
            End If
        End If

        '接続文字列を　固定キーで暗号化して格納
        For li As Integer = 0 To 9
            ' All ten slots, 0 to 9, are encrypted with the fixed key bytes and stored in MainIni
            ' under CnStr, matching the keys Main reads at start-up.
            rc = MainIni.Write("CnStr", "CnStr" & li.ToString, cipher.EncryptWithKeyBytes(PathSettings.GetConnectionString(li), cipher.GetKeyBytes(""), 0, False), "")
            rc = MainIni.Write("CnStr", "入力画面情報" & li.ToString, cipher.EncryptWithKeyBytes(PathSettings.GetDbDescription(li), cipher.GetKeyBytes(""), 0, False), "")
        Next

        ' Settings are saved last, after the connection strings, and the log is written after
        ' that.
        SaveSettings()

        Log.Write()

    End Sub

    ''' <summary>
    ''' Mirrors LoadSettings and LoadCommonSettings: per-edition values go to MainIni and shared
    ''' values to CommonIni. The environment text is encrypted the same way as the connection
    ''' strings.
    ''' </summary>
    Public Sub SaveSettings()
        Dim rc As Integer = MainIni.Write(SystemSection, EnvironmentSettingKey, cipher.EncryptWithKeyBytes(EnvironmentText, cipher.GetKeyBytes(""), 0, False), "")

        rc = MainIni.Write("DB", "TestMenuDispFG", TestMenuDisplay, "")

        rc = MainIni.Write("DB", "WorkMDBDell", DeleteWorkMdb, "")
        rc = MainIni.Write("DB", "OutFolderDllFG", DeleteOutFolderDll, "")
        rc = MainIni.Write("DB", "AccDBFG", AccessDbFlag, "")
        rc = MainIni.Write("sys", "ComWorkFolder", PathSettings.ComWorkFolder, "")

        rc = MainIni.Write("sys", "簡易メニューFG", SimpleMenu, "")
        rc = MainIni.Write("sys", "ExeSQLTextFile", ExeSqlTextFile, "")
        rc = MainIni.Write("sys", "SQLメンテナンスAdminFG", SqlMaintenanceAdmin, "")
        ' Saves the help folder that Main set from HelpURL, so a changed value persists to the
        ' next start.
        rc = MainIni.Write("sys", "HelpURL", HelpWindow.HelpFolder, "")


        '簡易版、フル機能版両方の汎用設定情報ファイルに
        '記録する項目
        rc = CommonIni.Write("sys", "HolidayPattern", HolidayPattern, "")
        ' Numbers are stored as text; LoadCommonSettings converts them back with Val.
        rc = CommonIni.Write("sys", "XlsFixLine", XlsFixLine.ToString, "")
        rc = CommonIni.Write("sys", "InputTrimFG", InputTrimMode.ToString, "")

        rc = CommonIni.Write("sys", "CalendarWorkFG", CalendarWorkFlag, "")

        ' Values are trimmed before saving, so values passed with /E in command-line mode also
        ' persist into CommonIni.
        For hon As Integer = 0 To 9
            rc = CommonIni.Write("sys", "ENVVAL" & hon.ToString.Trim, PathSettings.GetEnvironmentValue(hon).Trim, "")
        Next

    End Sub

    ''' <summary>
    ''' Reads the MainIni half of the settings; the default given to each Read is used when the key
    ''' is absent.
    ''' </summary>
    Public Sub LoadSettings()

        EnvironmentText = cipher.DecryptWithKeyBytes(MainIni.Read(SystemSection, EnvironmentSettingKey, ""), cipher.GetKeyBytes(""), 0, True)
        TestMenuDisplay = MainIni.Read("DB", "TestMenuDispFG", False)
        DeleteWorkMdb = MainIni.Read("DB", "WorkMDBDell", True)
        DeleteOutFolderDll = MainIni.Read("DB", "OutFolderDllFG", True)
        AccessDbFlag = MainIni.Read("DB", "AccDBFG", False)
        ComWorkFolder = MainIni.Read("sys", "ComWorkFolder", "")

        SimpleMenu = MainIni.Read("sys", "簡易メニューFG", False)
        ExeSqlTextFile = MainIni.Read("sys", "ExeSQLTextFile", "")
        SqlMaintenanceAdmin = MainIni.Read("sys", "SQLメンテナンスAdminFG", False)


    End Sub

    Public Sub LoadCommonSettings()
        HolidayPattern = CommonIni.Read("sys", "HolidayPattern", 129)
        ' Val converts leading digits and gives 0 for non-numeric text: "3x" gives 3 and "abc"
        ' gives 0.
        XlsFixLine = Val(CommonIni.Read("sys", "XlsFixLine", "2"))

        InputTrimMode = Val(CommonIni.Read("sys", "InputTrimFG", 2.ToString()))
        CalendarWorkFlag = CommonIni.Read("sys", "CalendarWorkFG", False)


    End Sub

    ''' <summary>
    ''' Adds the connection strings (each formatted by sqlHelper before logging), environment
    ''' values, folders, program details and system details to the log, then writes it.
    ''' </summary>
    Private Sub WriteEnvironmentLog()

        Log.Add("接続文字列0=" & sqlHelper.AtSQL_接続文字列表示整形(PathSettings.GetConnectionString(0)))
        Log.Add("接続文字列1=" & sqlHelper.AtSQL_接続文字列表示整形(PathSettings.GetConnectionString(1)))
        Log.Add("接続文字列2=" & sqlHelper.AtSQL_接続文字列表示整形(PathSettings.GetConnectionString(2)))
        Log.Add("接続文字列3=" & sqlHelper.AtSQL_接続文字列表示整形(PathSettings.GetConnectionString(3)))
        Log.Add("接続文字列4=" & sqlHelper.AtSQL_接続文字列表示整形(PathSettings.GetConnectionString(4)))
        Log.Add("接続文字列5=" & sqlHelper.AtSQL_接続文字列表示整形(PathSettings.GetConnectionString(5)))
        Log.Add("接続文字列6=" & sqlHelper.AtSQL_接続文字列表示整形(PathSettings.GetConnectionString(6)))
        Log.Add("接続文字列7=" & sqlHelper.AtSQL_接続文字列表示整形(PathSettings.GetConnectionString(7)))
        Log.Add("接続文字列8=" & sqlHelper.AtSQL_接続文字列表示整形(PathSettings.GetConnectionString(8)))
        Log.Add("接続文字列9=" & sqlHelper.AtSQL_接続文字列表示整形(PathSettings.GetConnectionString(9)))
        Log.Add("PvtVal0=" & PathSettings.GetEnvironmentValue(0).Trim)
        Log.Add("PvtVal1=" & PathSettings.GetEnvironmentValue(1).Trim)
        Log.Add("PvtVal2=" & PathSettings.GetEnvironmentValue(2).Trim)
        Log.Add("PvtVal3=" & PathSettings.GetEnvironmentValue(3).Trim)
        Log.Add("PvtVal4=" & PathSettings.GetEnvironmentValue(4).Trim)
        Log.Add("PvtVal5=" & PathSettings.GetEnvironmentValue(5).Trim)
        Log.Add("PvtVal6=" & PathSettings.GetEnvironmentValue(6).Trim)
        Log.Add("PvtVal7=" & PathSettings.GetEnvironmentValue(7).Trim)
        Log.Add("PvtVal8=" & PathSettings.GetEnvironmentValue(8).Trim)
        Log.Add("PvtVal9=" & PathSettings.GetEnvironmentValue(9).Trim)

        Dim enbumen2 As System.Version
        Dim exeWriteT2 As DateTime
        enbumen2 = My.Application.Info.Version
        exeWriteT2 = System.IO.File.GetLastWriteTime(Application.ExecutablePath)

        Log.Add("Exe名=" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & System.IO.Path.GetExtension(Application.ExecutablePath))

        ' Gives text such as "1. 2. 3. 4", with a space after each dot.
        Log.Add("ExeVer=" & enbumen2.Major & ". " & enbumen2.Minor & ". " & enbumen2.Build & ". " & enbumen2.Revision)
        Log.Add("Exe作成日=" & exeWriteT2.ToString)

        Log.Add("インストール先=" & System.Windows.Forms.Application.StartupPath)

        Log.Add("SQLHina=" & PathSettings.SqlTemplateFolder)
        Log.Add("SQLHinaFolder=" & PathSettings.SqlTemplateFolder)
        Log.Add("OutFolder=" & PathSettings.OutFolder)
        Log.Add("WorKFolder=" & PathSettings.BaseWorkFolder)
        Log.Add("LogFolder=" & PathSettings.LogFolder)
        Log.Add("IniFileFullPathName=" & MainIni.IniFileFullPathName)

        Log.Add("UserName=" & System.Windows.Forms.SystemInformation.UserName)
        Log.Add("UserDomainName=" & System.Windows.Forms.SystemInformation.UserDomainName)
        Log.Add("ComputerName=" & System.Windows.Forms.SystemInformation.ComputerName)

        Log.Add("Network=" & System.Windows.Forms.SystemInformation.Network)


        Log.Add("BuildFrameWork=" & System.Reflection.Assembly.GetExecutingAssembly().ImageRuntimeVersion)
        Log.Add("MachineFrameWork=" & System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion)

        Log.Add("OSPlatform=" & My.Computer.Info.OSPlatform)
        Log.Add("OSVersion=" & My.Computer.Info.OSVersion)
        Log.Add("OSFullName=" & My.Computer.Info.OSFullName)

        Log.Add("TotalPhysicalMemory=" & Format(My.Computer.Info.TotalPhysicalMemory, "#,##0"))
        Log.Add("TotalVirtualMemory=" & Format(My.Computer.Info.TotalVirtualMemory, "#,##0"))
        Log.Add("AvailablePhysicalMemory=" & Format(My.Computer.Info.AvailablePhysicalMemory, "#,##0"))
        Log.Add("AvailableVirtualMemory=" & Format(My.Computer.Info.AvailableVirtualMemory, "#,##0"))

        ' A separator line ends this block before it is written.
        Log.LineSP("-")

        Log.Write()

    End Sub

    ''' <summary>
    ''' Returns -1 if the folder or its template subfolder cannot be created, after showing the
    ''' error, and 1 otherwise. The result of CopyCalendarFiles is not checked.
    ''' </summary>
    Public Function PrepareWorkFolder(ByVal dirF As String) As Integer
        Dim folder As String = dirF
        ' Each combined path is passed through fileTool.CollapseDoubleBackslash after
        ' concatenation.
        Dim bDir As String = fileTool.CollapseDoubleBackslash(folder & PathSettings.SqlTemplateSubfolder)
        Dim masterDbPath As String = fileTool.CollapseDoubleBackslash(folder & "\" & IO.Path.GetFileNameWithoutExtension(PathSettings.MasterDbPath) & IO.Path.GetExtension(PathSettings.MasterDbPath))
        Dim rc As Integer = 0

        Try
            System.IO.Directory.CreateDirectory(folder)
        Catch ex As Exception
            MessageBox.Show("フォルダの作成に失敗しました。" + vbCrLf + vbCrLf + folder + vbCrLf + ex.Message, "エラーメッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try

        ' Compared trimmed and case-insensitively: choosing the base work folder clears slot 7.
        ' Any other folder gets its own copy of the slot 7 database.
        If dirF.Trim.ToUpper = PathSettings.BaseWorkFolder.Trim.ToUpper Then
            PathSettings.SetConnectionString(7, "")
            rc = MainIni.Write("CnStr", "CnStr7", cipher.EncryptWithKeyBytes(PathSettings.GetConnectionString(7), cipher.GetKeyBytes(""), 0, False), "")
            rc = MainIni.Write("CnStr", "入力画面情報7", "", "")
        Else
            ' The template database is copied from the install folder only when no SQLExeApp7.mdb
            ' exists yet, so an existing one is kept; a failed copy is ignored.
            Dim app7Source As String = fileTool.CollapseDoubleBackslash(Application.StartupPath & "\SQLExeApp7_org.mdb")
            Dim app7Path As String = fileTool.CollapseDoubleBackslash(folder & "\SQLExeApp7.mdb")

            If IO.File.Exists(app7Path) Then
            Else
                Try
                    System.IO.File.Copy(app7Source, app7Path)
                Catch ex As Exception
                End Try
            End If

            ' Slot 7 is pointed at the copy in the new folder and saved encrypted at once, with
            ' its description cleared.
            PathSettings.SetConnectionString(7, dbTool.Access接続文字列作成(app7Path))
            rc = MainIni.Write("CnStr", "CnStr7", cipher.EncryptWithKeyBytes(PathSettings.GetConnectionString(7), cipher.GetKeyBytes(""), 0, False), "")
            rc = MainIni.Write("CnStr", "入力画面情報7", "", "")
        End If

        Try
            ' Templates are copied only when the subfolder does not exist yet, so edited templates
            ' in an existing folder are not overwritten.
            If System.IO.Directory.Exists(bDir) Then
            Else
                IO.Directory.CreateDirectory(bDir)
                fileTool.BackupFolder(PathSettings.SqlTemplateFolder, bDir, False, Nothing)
            End If
        Catch ex As Exception
            MessageBox.Show("フォルダの作成に失敗しました。" + vbCrLf + vbCrLf + bDir + vbCrLf + ex.Message, "エラーメッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try

        rc = CopyCalendarFiles(folder)

        Return 1

    End Function

    ''' <summary>
    ''' Sets CalendarWorkFlag and saves it to CommonIni straight away, so later starts load the
    ''' calendar from the shared work folder. It then copies calendar data files 0 to 2 and the
    ''' wareki file into dirF, skipping any that already exist.
    ''' </summary>
    Public Function CopyCalendarFiles(ByVal dirF As String) As Integer

        Dim rc As Integer = 0
        Dim SX1 As String = ""
        Dim K1 As Integer = 0
        Dim filename As String = ""
        ' Holds a file extension, which is why the caught exceptions below are named ex2.
        Dim ex As String = ""
        Dim destPath As String = ""
        K1 = 0

        CalendarWorkFlag = True
        rc = CommonIni.Write("sys", "CalendarWorkFG", CalendarWorkFlag, "")

        ' The source path comes from the current Calendar, so Calendar must already be built; the
        ' name and extension are kept at the destination.
        SX1 = Calendar.GetDataFilePath(K1)

        filename = IO.Path.GetFileNameWithoutExtension(SX1)
        ex = IO.Path.GetExtension(SX1)

        destPath = fileTool.CollapseDoubleBackslash(dirF & "\" & filename & ex)

        ' Copy failures, such as a missing source, are ignored and the next file is still tried.
        Try
            If System.IO.File.Exists(destPath) Then
            Else
                System.IO.File.Copy(SX1, destPath)
            End If
        Catch ex2 As Exception
        End Try

        K1 = 1
        SX1 = Calendar.GetDataFilePath(K1)


        filename = IO.Path.GetFileNameWithoutExtension(SX1)
        ex = IO.Path.GetExtension(SX1)

        destPath = fileTool.CollapseDoubleBackslash(dirF & "\" & filename & ex)
        Try
            If System.IO.File.Exists(destPath) Then
            Else
                System.IO.File.Copy(SX1, destPath)
            End If
        Catch ex2 As Exception
        End Try

        K1 = 2
        SX1 = Calendar.GetDataFilePath(K1)


        filename = IO.Path.GetFileNameWithoutExtension(SX1)
        ex = IO.Path.GetExtension(SX1)

        destPath = fileTool.CollapseDoubleBackslash(dirF & "\" & filename & ex)
        Try
            If System.IO.File.Exists(destPath) Then
            Else
                System.IO.File.Copy(SX1, destPath)
            End If
        Catch ex2 As Exception
        End Try

        ' The wareki file is copied the same way as the three data files.
        SX1 = Calendar.GetWarekiFilePath()


        filename = IO.Path.GetFileNameWithoutExtension(SX1)
        ex = IO.Path.GetExtension(SX1)

        destPath = fileTool.CollapseDoubleBackslash(dirF & "\" & filename & ex)
        Try
            If System.IO.File.Exists(destPath) Then
            Else
                System.IO.File.Copy(SX1, destPath)
            End If
        Catch ex2 As Exception
        End Try


        ' Always returns 1, whether or not any file was copied.
        Return 1
    End Function

    ''' <summary>
    ''' The running copies of the program named pName, this one included. Under Mono another copy is listed as
    ''' mono-sgen (or mono), not by its name: those whose command line (/proc/id/cmdline) names pName.exe count too.
    ''' </summary>
    Friend Function RunningCopies(ByVal pName As String) As Integer
        ' Example under Mono with two copies running: the name lookup may find none, while two
        ' mono-sgen processes whose cmdline holds "Fsql.exe" give 2, so Main reports a second
        ' copy.
        Return Process.GetProcessesByName(pName).Length + Process.GetProcessesByName("mono-sgen").Concat(Process.GetProcessesByName("mono")).Count(
            Function(p) System.IO.File.Exists("/proc/" & p.Id & "/cmdline") AndAlso System.IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Split(ChrW(0)).
                Any(Function(a) System.IO.Path.GetFileName(a).Equals(pName & ".exe", StringComparison.OrdinalIgnoreCase)))
    End Function


End Module
