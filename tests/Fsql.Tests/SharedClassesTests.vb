Imports System.Reflection
Imports System.Xml

''' <summary>
''' Fsql's shared classes as Sub Main joins them to 001's: the settings file (ClsAtINIFileIO) with the
''' connection strings and the password kept in TextCipher form, the registry (AppGlobals.Registry,
''' ClsAtRegistry) for values and window positions, the start log (AppGlobals.Log, ClsAtLapTime) and the
''' running copies that the second-start check counts.
''' Each test sets up the part of AppGlobals that Main sets up, in a temporary work folder.
''' </summary>
Public Class SharedClassesTests

    Private ReadOnly _Dir As String = NewTempDir()
    Private ReadOnly _ComDir As String

    Public Sub New()
        _ComDir = Path.Combine(_Dir, "com")
        Directory.CreateDirectory(_ComDir)
    End Sub

    ''' <summary>As Main: the path settings and the three settings files.</summary>
    Private Sub SetUpGlobals()
        ' SqlMacroRunner copies the Master/Work databases shipped beside the program when the work
        ' folder has none; empty files stand in where a run has no shipped copies.
        For Each n In {"SQLExeMaster_org.mdb", "SQLExeWork_org.mdb"}
            Dim p = Path.Combine(Application.StartupPath, n)
            If Not File.Exists(p) Then File.WriteAllBytes(p, New Byte() {})
        Next
        ImportHelpers.EnableFlag = False
        AppGlobals.PathSettings = New SqlMacroRunner
        AppGlobals.MainIni = New ClsAtINIFileIO(MainIniPath)
        AppGlobals.AppIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_iniApp.xml"))
        AppGlobals.PathSettings.ComWorkFolder = _ComDir
        AppGlobals.CommonIni = New ClsAtINIFileIO(Path.Combine(_ComDir, "Fsql_iniCom.xml"))
    End Sub

    ''' <summary>As a new start of the program: the files are opened again.</summary>
    Private Sub Restart()
        AppGlobals.PathSettings = New SqlMacroRunner
        AppGlobals.MainIni = New ClsAtINIFileIO(MainIniPath)
        AppGlobals.CommonIni = New ClsAtINIFileIO(Path.Combine(_ComDir, "Fsql_iniCom.xml"))
    End Sub

    Private ReadOnly Property MainIniPath As String
        Get
            Return Path.Combine(_Dir, "Fsql_initial.xml")
        End Get
    End Property

    ' ---- Main's own lines for the connection slots (they are inline in Sub Main) ----

    ''' <summary>The end of Sub Main: each slot's connection string and description, under the fixed key.</summary>
    Private Shared Sub SaveConnectionsAsMain()
        Dim cipher As New TextCipher
        Dim rc As Integer
        For li As Integer = 0 To 9
            rc = AppGlobals.MainIni.Write("CnStr", "CnStr" & li.ToString, cipher.EncryptWithKeyBytes(AppGlobals.PathSettings.GetConnectionString(li), cipher.GetKeyBytes(""), 0, False), "")
            rc = AppGlobals.MainIni.Write("CnStr", "入力画面情報" & li.ToString, cipher.EncryptWithKeyBytes(AppGlobals.PathSettings.GetDbDescription(li), cipher.GetKeyBytes(""), 0, False), "")
        Next
    End Sub

    ''' <summary>The start of Sub Main (full edition, no command-line connections): slots 0 to 7 read back.</summary>
    Private Shared Sub LoadConnectionsAsMain()
        Dim cipher As New TextCipher
        Dim strMsg As String
        For I1 = 0 To 7
            strMsg = cipher.DecryptWithKeyBytes(AppGlobals.MainIni.Read("CnStr", "CnStr" & I1.ToString, ""), cipher.GetKeyBytes(""), 0, True)
            AppGlobals.PathSettings.SetConnectionString(I1, strMsg)
            strMsg = cipher.DecryptWithKeyBytes(AppGlobals.MainIni.Read("CnStr", "入力画面情報" & I1.ToString, ""), cipher.GetKeyBytes(""), 0, True)
            AppGlobals.PathSettings.SetDbDescription(I1, strMsg)
        Next
    End Sub

    ''' <summary>Edits one stored value in the XML file as a user would in a text editor.</summary>
    Private Sub EditStoredValue(pSection As String, pElement As String, pEdit As Func(Of String, String))
        Dim doc As New XmlDocument
        doc.Load(MainIniPath)
        Dim n = doc.SelectSingleNode("/システム環境設定/" & pSection & "/" & pElement)
        n.InnerText = pEdit(n.InnerText)
        doc.Save(MainIniPath)
    End Sub

    ''' <summary>Changes the first letter of the stored text to another letter of the cipher's alphabet.</summary>
    Private Shared Function ChangeFirstChar(s As String) As String
        ' A letter after ^~ belongs to the file's escape of "/" and stays.
        Dim i = Enumerable.Range(0, s.Length).First(Function(k) Char.IsLetter(s(k)) AndAlso (k = 0 OrElse s(k - 1) <> "~"c))
        Return s.Substring(0, i) & If(s(i) = "A"c, "B", "A") & s.Substring(i + 1)
    End Function

    ' ---- 1. connection strings and the password, in TextCipher form ----

    <Fact>
    Public Sub 接続文字列と入力画面情報は暗号化して保存され次の起動で同じ値に読み戻せる()
        SetUpGlobals()
        For i = 0 To 7
            AppGlobals.PathSettings.SetConnectionString(i, "販売" & i & "::DSN=販売DB" & i & ";UID=sa;PWD=秘密<" & i & ">/""x"";")
            AppGlobals.PathSettings.SetDbDescription(i, "7^|販売" & i & "^|SalesDSN^|sa^|秘密")
        Next
        AppGlobals.PathSettings.SetConnectionString(3, "")
        AppGlobals.PathSettings.SetDbDescription(3, "")
        SaveConnectionsAsMain()

        Dim xml = File.ReadAllText(MainIniPath)
        Assert.DoesNotContain("販売", xml)
        Assert.DoesNotContain("秘密", xml)

        Restart()
        Assert.Equal("", AppGlobals.PathSettings.GetConnectionString(0))
        LoadConnectionsAsMain()
        For i = 0 To 7
            If i = 3 Then Continue For
            Assert.Equal("販売" & i & "::DSN=販売DB" & i & ";UID=sa;PWD=秘密<" & i & ">/""x"";", AppGlobals.PathSettings.GetConnectionString(i))
            Assert.Equal("7^|販売" & i & "^|SalesDSN^|sa^|秘密", AppGlobals.PathSettings.GetDbDescription(i))
        Next
        Assert.Equal("", AppGlobals.PathSettings.GetConnectionString(3))
        Assert.Equal("", AppGlobals.PathSettings.GetDbDescription(3))
    End Sub

    <Fact>
    Public Sub 動作環境パスワードはSaveSettingsで暗号化されLoadSettingsで読み戻せる()
        SetUpGlobals()
        AppGlobals.EnvironmentText = "管理者pw<1>/@'x'"
        AppGlobals.SaveSettings()

        Dim doc As New XmlDocument
        doc.Load(MainIniPath)
        Dim stored = doc.SelectSingleNode("/システム環境設定/" & AppGlobals.SystemSection & "/" & AppGlobals.EnvironmentSettingKey).InnerText
        Assert.NotEqual("", stored)
        Assert.DoesNotContain("管理者", File.ReadAllText(MainIniPath))

        AppGlobals.EnvironmentText = ""
        Restart()
        AppGlobals.LoadSettings()
        Assert.Equal("管理者pw<1>/@'x'", AppGlobals.EnvironmentText)
    End Sub

    <Fact>
    Public Sub 設定ファイルで手で書き換えた暗号値は元の値に戻らず暗号形でない値は読込で例外になる()
        SetUpGlobals()
        AppGlobals.EnvironmentText = "管理者pw"
        AppGlobals.SaveSettings()
        AppGlobals.PathSettings.SetConnectionString(1, "DSN=販売;UID=sa;PWD=秘密;")
        SaveConnectionsAsMain()

        ' One character changed: no check sum is stored, so the value reads as other text, silently.
        EditStoredValue(AppGlobals.SystemSection, AppGlobals.EnvironmentSettingKey, AddressOf ChangeFirstChar)
        EditStoredValue("CnStr", "CnStr1", AddressOf ChangeFirstChar)
        Restart()
        AppGlobals.LoadSettings()
        Assert.NotEqual("", AppGlobals.EnvironmentText)
        Assert.NotEqual("管理者pw", AppGlobals.EnvironmentText)
        LoadConnectionsAsMain()
        Assert.NotEqual("DSN=販売;UID=sa;PWD=秘密;", AppGlobals.PathSettings.GetConnectionString(1))
        Assert.Contains("PWD=秘密;", AppGlobals.PathSettings.GetConnectionString(1))

        ' A plain value typed in is not in the cipher's form: reading it throws.
        EditStoredValue(AppGlobals.SystemSection, AppGlobals.EnvironmentSettingKey, Function(s) "管理者pw")
        Restart()
        Assert.Throws(Of FormatException)(Sub() AppGlobals.LoadSettings())
    End Sub

    ' ---- 2. the settings file (ClsAtINIFileIO) ----

    <Fact>
    Public Sub 動作設定の真偽値と数値はSaveSettingsで保存され新しいIniで読み戻せる()
        SetUpGlobals()
        AppGlobals.TestMenuDisplay = True
        AppGlobals.DeleteWorkMdb = False
        AppGlobals.DeleteOutFolderDll = False
        AppGlobals.AccessDbFlag = True
        AppGlobals.SimpleMenu = True
        AppGlobals.SqlMaintenanceAdmin = True
        AppGlobals.ExeSqlTextFile = "C:\SQL\実行.sql"
        AppGlobals.HolidayPattern = 65
        AppGlobals.XlsFixLine = 1
        AppGlobals.InputTrimMode = 3
        AppGlobals.CalendarWorkFlag = True
        AppGlobals.SaveSettings()

        AppGlobals.TestMenuDisplay = False
        AppGlobals.DeleteWorkMdb = True
        AppGlobals.DeleteOutFolderDll = True
        AppGlobals.AccessDbFlag = False
        AppGlobals.SimpleMenu = False
        AppGlobals.SqlMaintenanceAdmin = False
        AppGlobals.ExeSqlTextFile = ""
        AppGlobals.HolidayPattern = 129
        AppGlobals.XlsFixLine = 2
        AppGlobals.InputTrimMode = 2
        AppGlobals.CalendarWorkFlag = False
        Restart()
        AppGlobals.LoadSettings()
        AppGlobals.LoadCommonSettings()

        Assert.True(AppGlobals.TestMenuDisplay)
        Assert.False(AppGlobals.DeleteWorkMdb)
        Assert.False(AppGlobals.DeleteOutFolderDll)
        Assert.True(AppGlobals.AccessDbFlag)
        Assert.True(AppGlobals.SimpleMenu)
        Assert.True(AppGlobals.SqlMaintenanceAdmin)
        Assert.Equal("C:\SQL\実行.sql", AppGlobals.ExeSqlTextFile)
        Assert.Equal(65, AppGlobals.HolidayPattern)
        Assert.Equal(1, AppGlobals.XlsFixLine)
        Assert.Equal(3, AppGlobals.InputTrimMode)
        Assert.True(AppGlobals.CalendarWorkFlag)
        Assert.Equal(_ComDir, AppGlobals.ComWorkFolder)
    End Sub

    <Fact>
    Public Sub 初めての起動では設定ファイルが作られ各設定は既定値になる()
        SetUpGlobals()
        Assert.True(File.Exists(MainIniPath))
        Assert.True(File.Exists(Path.Combine(_ComDir, "Fsql_iniCom.xml")))
        AppGlobals.EnvironmentText = "x"
        AppGlobals.TestMenuDisplay = True
        AppGlobals.DeleteWorkMdb = False
        AppGlobals.DeleteOutFolderDll = False
        AppGlobals.AccessDbFlag = True
        AppGlobals.HolidayPattern = 1
        AppGlobals.XlsFixLine = 0
        AppGlobals.InputTrimMode = 0
        AppGlobals.CalendarWorkFlag = True

        AppGlobals.LoadSettings()
        AppGlobals.LoadCommonSettings()

        Assert.Equal("", AppGlobals.EnvironmentText)
        Assert.False(AppGlobals.TestMenuDisplay)
        Assert.True(AppGlobals.DeleteWorkMdb)
        Assert.True(AppGlobals.DeleteOutFolderDll)
        Assert.False(AppGlobals.AccessDbFlag)
        Assert.Equal("", AppGlobals.ComWorkFolder)
        Assert.Equal(129, AppGlobals.HolidayPattern)
        Assert.Equal(2, AppGlobals.XlsFixLine)
        Assert.Equal(2, AppGlobals.InputTrimMode)
        Assert.False(AppGlobals.CalendarWorkFlag)
        ' Main's help address falls back the same way.
        Assert.Equal("http://www.helpdesk.example/fsql", AppGlobals.MainIni.Read("sys", "HelpURL", "http://www.helpdesk.example/fsql"))
    End Sub

    <Fact>
    Public Sub 記号や改行を含む文字列と配列とコンボの一覧は設定ファイルを通して元に戻る()
        SetUpGlobals()
        Dim text = "a<b>/c@d ""e"" 'f'," & vbTab & "g" & vbCrLf & "h"
        Assert.Equal(1, AppGlobals.MainIni.Write("InExport", "ExportFileName", text, ""))
        ' As MainForm2 keeps its connection lists.
        Assert.Equal(1, AppGlobals.MainIni.WriteArr("DGV_Viewer", "CnString", {"DSN=A;UID=sa", "", "販売::DSN=B"}, ""))
        ' As OdbcConnectionForm keeps its driver list.
        Using cmb As New ComboBox
            cmb.Items.AddRange(New Object() {"SQL Server", "ODBC Driver 17 for SQL Server", "SQL Native Client"})
            Assert.Equal(1, AppGlobals.MainIni.WriteCmb("CnStringODBC", "SQLServerDriver", cmb, ""))
        End Using

        Dim ini As New ClsAtINIFileIO(MainIniPath)
        Assert.Equal(text, ini.Read("InExport", "ExportFileName", ""))
        Assert.Equal({"DSN=A;UID=sa", "", "販売::DSN=B"}, ini.ReadArr("DGV_Viewer", "CnString"))
        Assert.Null(ini.ReadArr("DGV_Viewer", "CnStr要素"))
        Using cmb As New ComboBox
            cmb.Items.Add("old")
            ini.ReadCmb("CnStringODBC", "SQLServerDriver", cmb)
            Assert.Equal({"SQL Server", "ODBC Driver 17 for SQL Server", "SQL Native Client"}, cmb.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray())
            Assert.Equal("SQL Server", cmb.Text)
        End Using
        ' Writing again replaces the value in place rather than adding a second one.
        Assert.Equal(1, ini.Write("InExport", "ExportFileName", "second", ""))
        Assert.Equal("second", New ClsAtINIFileIO(MainIniPath).Read("InExport", "ExportFileName", ""))
        Dim doc As New XmlDocument
        doc.Load(MainIniPath)
        Assert.Equal(1, doc.SelectNodes("/システム環境設定/InExport/ExportFileName").Count)
        Assert.False(File.Exists(Path.ChangeExtension(MainIniPath, ".back")))
    End Sub

    ' ---- 3. the registry (AppGlobals.Registry) ----

    <Fact>
    Public Sub レジストリに保存した値は同じ名前で読み戻せ無い名前は既定値になる()
        Dim app = "FsqlTest" & Guid.NewGuid().ToString("N")
        ' Main's first-start mark.
        Assert.Equal("", AppGlobals.Registry.AtRegistryRead(app, "DeskTopIco", ""))
        Assert.Equal(1, AppGlobals.Registry.AtRegistrySet(app, "DeskTopIco", "1"))
        Assert.Equal("1", AppGlobals.Registry.AtRegistryRead(app, "DeskTopIco", ""))
        ' MasterDataHelper's window size, as numbers.
        Assert.Equal(500, CInt(AppGlobals.Registry.AtRegistryRead(app, "汎用微小", "Width", 500)))
        Assert.Equal(1, AppGlobals.Registry.AtRegistrySet(app, "汎用微小", "Width", 640))
        Assert.Equal(1, AppGlobals.Registry.AtRegistrySet(app, "汎用微小", "Height", 480))
        ' A second object on the same company key (as a new start) sees them.
        Dim reg As New ClsAtRegistry(AppGlobals.ProductCode, "")
        Assert.Equal(640, CInt(reg.AtRegistryRead(app, "汎用微小", "Width", 500)))
        Assert.Equal(480, CInt(reg.AtRegistryRead(app, "汎用微小", "Height", 700)))
        Assert.Equal(700, CInt(reg.AtRegistryRead(app, "汎用微小", "Depth", 700)))
    End Sub

    <Fact>
    Public Sub 画面の位置と大きさを保存すると次に開いた画面が同じ位置と大きさで表示される()
        Dim app = "FsqlTest" & Guid.NewGuid().ToString("N")
        Dim area = SystemInformation.WorkingArea
        Dim saved As New Drawing.Rectangle(30, 40, Math.Min(420, area.Width - 60), Math.Min(310, area.Height - 60))

        Using f As New Form With {.StartPosition = FormStartPosition.Manual}
            f.Show()
            f.Bounds = saved
            Pump()
            AppGlobals.Registry.AtRegistry画面表示位置保存(f, app, "画面A")
        End Using

        ' As the program's forms do in Load.
        Using f As New Form With {.StartPosition = FormStartPosition.Manual}
            AddHandler f.Load, Sub() AppGlobals.Registry.AtRegistry画面表示位置読込_表示(f, app, "画面A", 300, 200, 0, 0)
            f.Show()
            Pump()
            Assert.Equal(saved, f.Bounds)
        End Using

        ' Nothing saved under a name: the given default size, placed where the form as designed
        ' (before the default size) would be centred.
        Using f As New Form With {.StartPosition = FormStartPosition.Manual, .Size = New Drawing.Size(400, 260)}
            AppGlobals.Registry.AtRegistry画面表示位置読込_表示(f, app, "画面B", 300, 200, 0, 0)
            Assert.Equal(New Drawing.Size(300, 200), f.Size)
            Assert.Equal(CInt((area.Height - 260) / 2), f.Top)
            Assert.Equal(CInt((area.Width - 400) / 2), f.Left)
        End Using
    End Sub

    ' ---- 4. the start log (AppGlobals.Log) ----

    <Fact>
    Public Sub 起動時の環境ログがLogファイルに書かれ接続文字列のパスワードは伏せられる()
        SetUpGlobals()
        AppGlobals.PathSettings.SetConnectionString(1, "DSN=販売;UID=sa;PWD=秘密;")
        For i = 0 To 9
            AppGlobals.PathSettings.SetEnvironmentValue(i, " env" & i & " ")
        Next
        Dim saved = AppGlobals.Log
        Try
            ' As Main: the log in the work folder, the first lap, then the environment.
            AppGlobals.Log = New ClsAtLapTime(_Dir & "\Log.txt", 0)
            AppGlobals.Log.Lap(0, "開始", "処理開始")
            GetType(AppGlobals).GetMethod("WriteEnvironmentLog", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)

            Dim logText = File.ReadAllText(AppGlobals.Log.LogFileName, Text.Encoding.GetEncoding("shift_jis"))
            Assert.True(File.Exists(Path.Combine(_Dir, "Log.txt")))
            Assert.Contains("記号     Lap", logText)
            Assert.Matches("○> .* --- 開始 --- ", logText)
            Assert.Contains("処理開始" & vbCrLf, logText)
            Assert.Contains("接続文字列0=" & vbCrLf, logText)
            Assert.Contains("接続文字列1=DSN=販売;UID=sa;PWD=****;" & vbCrLf, logText)
            Assert.DoesNotContain("秘密", logText)
            Assert.Contains("接続文字列8=Driver={Microsoft Access Driver (*.mdb)};DBQ=" & AppGlobals.PathSettings.MasterDbPath & ";", logText)
            Assert.Contains("PvtVal0=env0" & vbCrLf, logText)
            Assert.Contains("PvtVal9=env9" & vbCrLf, logText)
            Assert.Contains("IniFileFullPathName=" & MainIniPath & vbCrLf, logText)
            Assert.Contains("WorKFolder=" & AppGlobals.PathSettings.BaseWorkFolder & vbCrLf, logText)
            Assert.Contains("TotalPhysicalMemory=", logText)
            Assert.Contains(New String("-"c, 80) & vbCrLf, logText)
            ' Written out: nothing is left waiting in the buffer for the next Write.
            Dim len = logText.Length
            AppGlobals.Log.Write()
            Assert.Equal(len, File.ReadAllText(AppGlobals.Log.LogFileName, Text.Encoding.GetEncoding("shift_jis")).Length)
        Finally
            AppGlobals.Log = saved
        End Try
    End Sub

    <Fact>
    Public Sub 次の起動では前回のログがLog_001に移り新しいログが始まる()
        Dim first As New ClsAtLapTime(_Dir & "\Log.txt", 0)
        first.Lap(0, "開始", "一回目")
        first.Write()
        Dim second As New ClsAtLapTime(_Dir & "\Log.txt", 0)
        second.Lap(0, "開始", "二回目")
        second.Write()

        Dim sjis = Text.Encoding.GetEncoding("shift_jis")
        Dim cur = File.ReadAllText(Path.Combine(_Dir, "Log.txt"), sjis)
        Dim prev = File.ReadAllText(Path.Combine(_Dir, "Log_001.txt"), sjis)
        Assert.Contains("二回目", cur)
        Assert.DoesNotContain("一回目", cur)
        Assert.Contains("一回目", prev)
    End Sub

    ' ---- 5. the second start ----

    ''' <summary>
    ''' Main refuses a second start with no arguments when RunningCopies of its own name is above 1. Under Mono
    ''' another copy runs as mono with Fsql.exe on its command line.
    ''' </summary>
    <Fact>
    Public Sub 起動中のFsqlはMonoの下でも二重起動の数に入る()
        Dim Before = AppGlobals.RunningCopies("Fsql")
        Using First = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("mono", """" & Path.Combine(Application.StartupPath, "Fsql.exe") & """") With {.UseShellExecute = False})
            Try
                Assert.Equal(Before + 1, AppGlobals.RunningCopies("Fsql"))
            Finally
                First.Kill()
            End Try
        End Using
    End Sub

End Class
