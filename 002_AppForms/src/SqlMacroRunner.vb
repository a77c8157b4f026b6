Option Strict Off
Option Explicit On

Imports System
Imports System.Data.Odbc

Partial Public Class SqlMacroRunner
    '-------------------------------------------------------------
    ' データベース定数
    '-------------------------------------------------------------
    Public Const FirstDbNo As Integer = 0 ' 先頭DB番号
    ''' <summary>
    ''' ExtDbFirstNo and ExtDbSecondNo name slots 6 and 7. ConnectSlot only opens these two while
    ''' mExtendedDbEnabled is True, except that slot 7 bypasses that gate whenever the base and
    ''' common work folders differ.
    ''' </summary>
    Public Const ExtDbFirstNo As Integer = 6 ' 6番目
    Public Const ExtDbSecondNo As Integer = 7 ' 7番目
    ''' <summary>
    ''' The writable range begins here. RunStatement refuses updating statements on slots below 6,
    ''' and CreateTableCommand and RecordAddCommand only accept destination slots 6 through 9.
    ''' </summary>
    Public Const TargetDbFirstNo As Integer = 6 ' 転送先先頭
    ''' <summary>
    ''' Slots 8 and 9 hold Access-file connections that SetupDbSlots builds from MasterDbFile and
    ''' WorkDbFile under the base work folder. ExtractDbNo maps the letters M and W onto these two
    ''' numbers.
    ''' </summary>
    Public Const MasterDbNo As Integer = 8 ' Master.mdbの番号
    Public Const WorkDbNo As Integer = 9 ' Work.mdbの番号
    ''' <summary>
    ''' CalendarListDbNo is not a real slot. ParseInputMacrosCore stores it in ListDbNo when the
    ''' list column field is "C" or "DATE". Code reading ListDbNo must treat 99 as a calendar picker
    ''' and must not use it to index mDbSlots.
    ''' </summary>
    Public Const CalendarListDbNo As Integer = 99 ' カレンダー表示
    ''' <summary>
    ''' Filled by ParseSqlStatements or ExecuteStatements, rewritten in place by ApplyInputValues,
    ''' then consumed by RunStatements. SplitStatements leaves it Nothing when the SQL text has no
    ''' non-blank fragment.
    ''' </summary>
    Public ParsedStatements() As SqlStatement = New SqlStatement() {} ' システム定数置き換え後SQL文  実行用
    ''' <summary>
    ''' Holds the parsed input macros, sorted by ActualOrder. Before each execution the system
    ''' variables from AppendSystemVariables are appended to its tail, so its length can exceed the
    ''' number of macros in the file.
    ''' </summary>
    Public InputDefinitions() As InputDefinition = New InputDefinition() {} ' 入力マクロ構造体
    '-------------------------------------------------------------
    ' select文の出力先
    '-------------------------------------------------------------
    Public Const ScreenTarget As Integer = 1
    Public Const ExcelTarget As Integer = 2
    Public Const CsvTarget As Integer = 3
    Public Const PrinterTarget As Integer = 4
    ''' <summary>
    ''' DirectTarget fills a DataTable through GetToDT instead of showing the rows or writing them
    ''' to a file.
    ''' </summary>
    Public Const DirectTarget As Integer = 5
    '-------------------------------------------------------------
    ' SQL文ファイルの行頭文字・マクロ記号
    '-------------------------------------------------------------
    Private Const DescLineHead As String = "--$"
    Private Const InputLineHead As String = "--#"
    Private Const CommentHead As String = "--"
    ''' <summary>
    ''' MacroVarStart also begins the "$(n)" database references built in ExpandSystemVariables and
    ''' CheckIntoTargets. It likewise begins the variable names cut out by ParseInputMacrosCore.
    ''' </summary>
    Private Const MacroVarStart As String = "$("
    Private Const MacroVarEnd As String = ")"
    ''' <summary>
    ''' An input macro is written as $(name) &lt;$ fields $&gt;. ParseInputMacrosCore cuts each one
    ''' from its "$(" up to the next "$&gt;".
    ''' </summary>
    Private Const MacroDefStart As String = "<$"
    Private Const MacroDefEnd As String = "$>"
    Private Const StatementSeparator As String = ";"
    Private Const ParamSeparator As String = "^"
    ''' <summary>
    ''' Matches the "Err" that InitInputDefinition puts into InputData. An entry still holding it
    ''' after parsing has failed and is counted as an error in the ordering pass.
    ''' </summary>
    Private Const ErrorMark As String = "Err"
    '-------------------------------------------------------------
    ' システム変数
    '-------------------------------------------------------------
    Private Const SysComputerName As String = "$(COMPUTERNAME)"
    Private Const SysComputerNameOld As String = "$$COMPUTERNAME"
    Private Const SysCName As String = "$(CNAME)"
    Private Const SysAppPath As String = "$(AppPath)"
    Private Const SysWorkPath As String = "$(WorkPath)"
    Private Const SysWorkFolder As String = "$(WorkFolder)"
    Private Const SysComWorkFolder As String = "$(ComWorkFolder)"
    Private Const SysOutFolder As String = "$(OutFolder)"
    Private Const SysSqlTemplateJp As String = "$(SQL文雛形)"
    Private Const SysSqlTemplate As String = "$(SQLHina)"
    Private Const SysOutFile As String = "$(OutFile)"
    Private Const SysMasterDb As String = "$(MasterDB)"
    Private Const SysWorkDb As String = "$(WorkDB)"
    Private Const SysM As String = "$(M)"
    Private Const SysW As String = "$(W)"
    ''' <summary>
    ''' $(6) and $(7) are not replaced by name. The slot loop in ExpandSystemVariables builds their
    ''' references from the slots' connection strings, and CheckIntoClause searches for all four
    ''' numbered forms.
    ''' </summary>
    Private Const SysDb6 As String = "$(6)"
    Private Const SysDb7 As String = "$(7)"
    Private Const SysDb8 As String = "$(8)"
    Private Const SysDb9 As String = "$(9)"
    '-------------------------------------------------------------
    ' 実行コマンド
    '-------------------------------------------------------------
    Private Const CmdDestination As String = "$(DESTINATION)"
    Private Const CmdOutput As String = "$(OUTPUT)"
    Private Const CmdCreateTable As String = "$(CREATETABLE)"
    Private Const CmdRecordAdd As String = "$(RECORDADD)"
    Private Const CmdFileTitle As String = "$(FILETITLE)"
    Private Const CmdColTitle As String = "$(COLTITLE)"
    Private Const CmdColFormat As String = "$(COLFORMAT)"
    Private Const CmdPaperSet As String = "$(PAPERSET)"
    Private Const CmdStatus As String = "$(STATUS)"
    Private Const CmdShell As String = "$(SHELL)"
    Private Const CmdRunShell As String = "$(RUNSHELL)"
    Private Const CmdSpc9 As String = "$(SPC9)"
    Private Const CmdMessage As String = "$(MESSAGE)"
    Private Const CmdYnMessage As String = "$(YNMESSAGE)"
    Private Const CmdErrorMessage As String = "$(ERRORMESSAGE)"
    Private Const CmdYnErrorMessage As String = "$(YNERRORMESSAGE)"
    '-------------------------------------------------------------
    ' ENV
    '-------------------------------------------------------------
    Public Const DbSlotCount As Integer = 10
    ''' <summary>
    ''' AppendSystemVariables adds the digit and ")" to this prefix to form names such as "$(ENV0)".
    ''' </summary>
    Private Const EnvPrefix As String = "$(ENV" ' "$(ENV0)"
    ''' <summary>
    ''' One value per ENV index. AppendSystemVariables trims them in place and only exports the
    ''' non-blank ones.
    ''' </summary>
    Private mEnvValues() As String = {"", "", "", "", "", "", "", "", "", ""} ' 環境設定パラメータ
    Private Const EnvCount As Integer = 10  ' ENV0 ～ 9
    '-------------------------------------------------------------
    ' データベース
    '-------------------------------------------------------------
    Private mDbSlots(9) As DbSlot
    Private Const MasterDbFile As String = "SQLExeMaster.mdb"
    ''' <summary>
    ''' The *_org files in the application startup folder are templates. SetupDbSlots copies one to
    ''' the work folder when the master or work database file is missing there.
    ''' </summary>
    Private Const MasterDbOrgFile As String = "SQLExeMaster_org.mdb"
    Private Const WorkDbFile As String = "SQLExeWork.mdb"
    Private Const WorkDbOrgFile As String = "SQLExeWork_org.mdb"
    ''' <summary>
    ''' Read by ConnectSlot. While it is False, slots 6 and 7 are marked closed and skipped without
    ''' an error; connections already open are not closed by changing it.
    ''' </summary>
    Private mExtendedDbEnabled As Boolean = False ' 6、7番DBの接続可能フラグ
    '-------------------------------------------------------------
    ' SQL文
    '-------------------------------------------------------------
    Private mOriginalText As String = "" ' 元の読込文
    Private mDescriptionText As String = "" ' 説明文
    Private mInputText As String = "" ' 入力文
    Private mSqlText As String = "" ' Sql文
    Private mSqlFilePath As String = "" ' Sql文ファイル名
    ''' <summary>
    ''' Both ExecuteWithInputs and ExecuteStatements reset mResultStatus and mColumnFormats at the
    ''' start of every run.
    ''' </summary>
    Private mResultStatus As String = ""
    Private mColumnFormats As String = ""
    Private mColumnTitles As String = ""
    ''' <summary>
    ''' Holds the printer settings captured at the start of RunStatements, so settings applied to
    ''' the printer during a run are put back when it ends.
    ''' </summary>
    Private mSavedSettings As String = ""
    ''' <summary>
    ''' Must be assigned through ExecutionState before CanExecute, ExecutionMessage or any execution
    ''' is used. Those paths dereference it without a Nothing check.
    ''' </summary>
    Private mExecutionState As TablePrinter = Nothing
    Private mResultGrid As DataGridView = Nothing
    Private mStatusLabel As System.Windows.Forms.Label = Nothing
    ''' <summary>
    ''' Set by the $(STATUS) command and put in front of every later progress message in the same
    ''' run. RunStatements clears it at the start.
    ''' </summary>
    Private mStatusPrefix As String = "" ' 状況表示の先頭文字
    '-------------------------------------------------------------
    ' システム定数
    '-------------------------------------------------------------
    Private Const SqlHinaFolderName As String = "\SQLHina"
    Private Const SqlHinaFolderNameJp As String = "\SQL文雛形"
    ''' <summary>
    ''' AppFolderName is passed with "\At" to ResolveWritableStartupPath to choose the base work
    ''' folder.
    ''' </summary>
    Private Const AppFolderName As String = "Fsql"
    ''' <summary>
    ''' The execution log inside the Log folder. ArchiveFile is called on it with 20 before each
    ''' ExecuteWithInputs run.
    ''' </summary>
    Private Const ExeLogFileName As String = "ExeLog.txt"
    Private mFileBaseName As String = ""
    ''' <summary>
    ''' Fixed at construction. mComWorkFolder starts equal to it and may later be redirected through
    ''' the ComWorkFolder property.
    ''' </summary>
    Private mBaseWorkFolder As String = "" ' 作業フォルダ
    Private mComWorkFolder As String = "" ' 作業フォルダ(共通)
    Private mSqlTemplateFolder As String = "" ' Sql文作成雛形格納場所
    Private mLogFolder As String = ""
    Private mOutFolder As String = ""
    Private mTmpFolder As String = "" ' 一時利用
    Private mDbDefinitionFolder As String = "" ' テーブル定義
    Private mLoadedSqlPath As String = ""
    ''' <summary>
    ''' The value substituted for $(OutFile), and the file that the spreadsheet and CSV targets
    ''' write. A $(DESTINATION) command replaces it with a name inside mOutFolder.
    ''' </summary>
    Private mOutFile As String = Nothing ' 出力ファイル
    Private mMasterDbPath As String = ""
    Private mWorkDbPath As String = ""
    Private mExeLogPath As String = Nothing ' 実行ログ
    Private mLogFilePath As String = Nothing
    ''' <summary>
    ''' Helper objects are created once per instance and shared by every method. mSqlBuilder
    ''' supplies the string, parsing and checking routines used throughout.
    ''' </summary>
    Private mSqlBuilder As ClsAtCom = New ClsAtCom()
    Private mDbAccess As ClsAtODBC = New ClsAtODBC()
    Private mDataHelper As ClsAtODBC_Grid = New ClsAtODBC_Grid()
    Private mFileManager As FileManager = New FileManager()
    Private mCsvService As OdbcCsvService = New OdbcCsvService()
    Private mExcelExporter As ExcelExporter = New ExcelExporter()
    '-------------------------------------------------------------
    '* DB接続構造体
    '-------------------------------------------------------------
    Public Structure DbSlot
        Public Connection As OdbcConnection ' ODBC
        Public ConnectionString As String   ' 接続文字列
        Public Description As String        ' データベース説明
        Public IsOpen As Boolean            ' ODBC  使用可/不可
    End Structure
    '-------------------------------------------------------------
    '* SQL文構造体
    '-------------------------------------------------------------
    Public Structure SqlStatement
        Public DbNo As Integer
        Public OriginalText As String
        Public Sql As String
    End Structure
    '-------------------------------------------------------------
    '* 入力マクロ構造体
    '-------------------------------------------------------------
    Public Structure InputDefinition
        Public RawText As String ' 原文
        Public VariableName As String ' 変数名
        Public InputSpec As String ' 入力定義
        Public Title As String ' タイトル
        Public DisplayOrder As Integer ' 定義表示順番
        Public ModeCode As String ' 入力モード（N/M/S）
        Public DefaultValue As String ' デフォルト値
        Public ActionMode As String ' 動さ指定
        Public Increment As String ' 増分
        Public Mask As String ' マスク
        Public QuoteMethod As String ' 引用方法
        Public ItemDescription As String ' 項目説明
        Public ListDbNo As Integer ' 一覧DB番号

        '   一覧クエリー用
        Public ColumnNo As Integer ' 取得列番号 ... 値を抽出する列
        Public DescriptionColumnNo As Integer ' 項目説明欄列番号
        Public SelectSql As String ' 一覧選択表示用文
        Public EmptyInvalid As String ' 空無効
        '   実行用
        Public ActualOrder As Integer ' 実際表示順番   Err = -1
        Public InputData As String ' InputData
        Public ErrorMessage As String ' ErrorMsg
    End Structure
    '-------------------------------------------------------------
    '* システム変数
    '-------------------------------------------------------------
    Public Structure SystemVariable
        Public Name As String
        Public Value As String
    End Structure
    '-------------------------------------------------------------
    Public Sub New()
        '-------------------------------------------------------------
        '* フォルダ・データベースの初期処理
        '-------------------------------------------------------------
        Initialize()
    End Sub
    '-------------------------------------------------------------
    ' プロパティー
    '-------------------------------------------------------------
    ReadOnly Property CanExecute() As Boolean
        Get
            ' Both read-only status properties forward to mExecutionState, so they throw when no
            ' TablePrinter has been assigned.
            Return mExecutionState.IsReady
        End Get
    End Property
    ReadOnly Property ExecutionMessage() As String
        Get
            Return mExecutionState.BarcodeWarning
        End Get
    End Property
    ''' <summary>
    ''' ExecuteWithInputs and ExecuteStatements overwrite the grid and the label with their own
    ''' arguments on every call, so values set here only last until the next run.
    ''' </summary>
    Public Property ResultGrid() As DataGridView
        Get
            Return mResultGrid
        End Get
        Set(ByVal pValue As DataGridView)
            mResultGrid = pValue
        End Set
    End Property
    ''' <summary>
    ''' RunStatements reads its SettingsSummary before a run and writes it back afterwards. Assign
    ''' it before any Execute call.
    ''' </summary>
    Public Property ExecutionState() As TablePrinter
        Get
            Return mExecutionState
        End Get
        Set(ByVal pValue As TablePrinter)
            mExecutionState = pValue
        End Set
    End Property
    Public Property StatusLabel() As System.Windows.Forms.Label
        Get
            Return mStatusLabel
        End Get
        Set(ByVal pValue As System.Windows.Forms.Label)
            mStatusLabel = pValue
        End Set
    End Property
    ''' <summary>
    ''' Takes effect at the next ConnectSlot call for slots 6 and 7.
    ''' </summary>
    Public Property ExtendedDbEnabled() As Boolean
        Get
            Return mExtendedDbEnabled
        End Get
        Set(ByVal pValue As Boolean)
            mExtendedDbEnabled = pValue
        End Set
    End Property
    ''' <summary>
    ''' LoadSqlFile sets it from the file name without extension, and $(DESTINATION) uses it to name
    ''' the .xls or .csv output. ExecuteStatements replaces it with a non-blank title, and the
    ''' $(FILETITLE) command also writes it back through RunStatements.
    ''' </summary>
    Public Property FileBaseName() As String
        Get
            Return mFileBaseName
        End Get
        Set(ByVal pValue As String)
            mFileBaseName = pValue
        End Set
    End Property
    ReadOnly Property OriginalLoadText() As String
        Get
            Return mOriginalText
        End Get
    End Property
    ReadOnly Property DescriptionText() As String
        Get
            Return mDescriptionText
        End Get
    End Property
    Public Property ResultStatus() As String
        Get
            Return mResultStatus
        End Get
        Set(ByVal pValue As String)
            mResultStatus = pValue
        End Set
    End Property
    Public Property ColumnFormats() As String
        Get
            Return mColumnFormats
        End Get
        Set(ByVal pValue As String)
            mColumnFormats = pValue
        End Set
    End Property
    Public Property ColumnTitles() As String
        Get
            Return mColumnTitles
        End Get
        Set(ByVal pValue As String)
            mColumnTitles = pValue
        End Set
    End Property
    ReadOnly Property SqlTemplateFolder() As String
        Get
            Return mSqlTemplateFolder
        End Get
    End Property
    ''' <summary>
    ''' Recomputed from mComWorkFolder on every read. SqlTemplateFolder instead returns the value
    ''' stored when the folder was last set.
    ''' </summary>
    ReadOnly Property ComSqlTemplateFolder() As String
        Get
            Return mComWorkFolder & SqlHinaFolderName
        End Get
    End Property
    ReadOnly Property SqlTemplateSubfolder() As String
        Get
            Return SqlHinaFolderName
        End Get
    End Property
    ReadOnly Property BaseWorkFolder() As String
        Get
            Return mBaseWorkFolder
        End Get
    End Property
    ''' <summary>
    ''' The setter delegates to SetComWorkFolder, which also moves mSqlTemplateFolder under the new
    ''' folder. The returned status is converted and discarded.
    ''' </summary>
    Public Property ComWorkFolder() As String
        Get
            Return mComWorkFolder
        End Get
        Set(ByVal pValue As String)
            Dim li_ret As Integer
            li_ret = CInt(SetComWorkFolder(pValue))
        End Set
    End Property
    ReadOnly Property LogFolder() As String
        Get
            Return mLogFolder
        End Get
    End Property
    ReadOnly Property OutFolder() As String
        Get
            Return mOutFolder
        End Get
    End Property
    ReadOnly Property DbDefinitionFolder() As String
        Get
            Return mDbDefinitionFolder
        End Get
    End Property
    ReadOnly Property TmpFolder() As String
        Get
            Return mTmpFolder
        End Get
    End Property
    ReadOnly Property MasterDbPath() As String
        Get
            Return mMasterDbPath
        End Get
    End Property
    ReadOnly Property WorkDbPath() As String
        Get
            Return mWorkDbPath
        End Get
    End Property
    ReadOnly Property LoadedSqlPath() As String
        Get
            Return mLoadedSqlPath
        End Get
    End Property
    Public Property OutFile() As String
        Get
            Return mOutFile
        End Get
        Set(ByVal pValue As String)
            mOutFile = pValue
        End Set
    End Property
    Public Property ExeLogPath() As String
        Get
            Return mExeLogPath
        End Get
        Set(ByVal pValue As String)
            mExeLogPath = pValue
        End Set
    End Property
    Public Property LogFilePath() As String
        Get
            Return mLogFilePath
        End Get
        Set(ByVal pValue As String)
            mLogFilePath = pValue
        End Set
    End Property
    '-------------------------------------------------------------
    ' DB接続
    '-------------------------------------------------------------
    Public Function OpenAllDbs(Optional ByVal pib_SysDsn As Boolean = False) As Integer
        '-------------------------------------------------------------
        '*　外部データベースへの接続（全件）
        '*      CloseAllDbs()で切断
        '-------------------------------------------------------------
        Dim ls_err As String = ""
        Dim li_j As Integer
        Dim li_ret As Integer
        li_j = 0
        Do
            li_ret = ConnectSlot(li_j, ls_err, pib_SysDsn)
            If li_ret < 0 Then MessageBox.Show("DBN0=" & li_j & vbCrLf & ls_err, "ＤＢ接続", MessageBoxButtons.OK, MessageBoxIcon.Error)
            li_j = li_j + 1
        Loop While li_j <= DbSlotCount - 1
        OpenAllDbs = 1
    End Function
    ''' <summary>
    ''' Returns ConnectSlot's result unchanged. It is positive when opened, -1 for a bad number, and
    ''' 0 when the slot is disabled or unconfigured, or already open while pib_SysDsn is False. A
    ''' message box appears only for negative results, and only when pi_MsgFlg is 1.
    ''' </summary>
    Public Function OpenDb(ByVal pi_DBNo As Integer, Optional ByVal pi_MsgFlg As Integer = 1, Optional ByVal pib_SysDsn As Boolean = False) As Integer
        '-------------------------------------------------------------
        '*　外部データベースへの接続（１件）
        '*          CloseDb()で切断
        '-------------------------------------------------------------
        Dim li_ret As Integer
        Dim ls_err As String = ""
        li_ret = ConnectSlot(pi_DBNo, ls_err, pib_SysDsn)
        If li_ret >= 0 Then
            OpenDb = li_ret
            Exit Function
        End If
        If pi_MsgFlg = 1 Then MessageBox.Show(ls_err, "ＤＢ接続", MessageBoxButtons.OK, MessageBoxIcon.Error)
        OpenDb = li_ret
    End Function
    ''' <summary>
    ''' The string is stored before opening, so it stays in the slot even if the open fails.
    ''' </summary>
    Public Function OpenDbWithConnection(ByVal pi_DBNo As Integer, ByVal ps_DBConstr As String, Optional ByVal pib_SysDsn As Boolean = False) As Integer
        '-------------------------------------------------------------
        '*　外部データベースへの接続（接続文字列指定）
        '-------------------------------------------------------------
        mDbSlots(pi_DBNo).ConnectionString = ps_DBConstr
        OpenDbWithConnection = OpenDb(pi_DBNo, 1, pib_SysDsn)
    End Function
    ''' <summary>
    ''' Closes slots 0–9 through DisconnectSlot. The connection objects are kept, so ConnectSlot can
    ''' reuse them.
    ''' </summary>
    Public Sub CloseAllDbs()
        '-------------------------------------------------------------
        '*　外部データベースの切断（全件）
        '-------------------------------------------------------------
        Dim li_ret As Integer
        li_ret = 0
        Do
            DisconnectSlot(li_ret)
            li_ret = li_ret + 1
        Loop While li_ret <= DbSlotCount - 1
    End Sub
    Public Sub CloseDb(ByVal pi_DBNo As Integer)
        '-------------------------------------------------------------
        '*　外部データベースの切断 (１件)
        '-------------------------------------------------------------
        DisconnectSlot(pi_DBNo)
    End Sub
    ''' <summary>
    ''' Returns Nothing for a bad number or a slot never connected. It can also return an object
    ''' that is closed, so check IsDbOpen first.
    ''' </summary>
    Public Function GetConnection(ByVal pi_DBNo As Integer) As OdbcConnection
        '-------------------------------------------------------------
        '*　外部データベース接続オブジェクト
        '-------------------------------------------------------------
        GetConnection = Nothing
        If pi_DBNo < 0 Or pi_DBNo >= DbSlotCount Then
            Exit Function
        End If
        GetConnection = mDbSlots(pi_DBNo).Connection
    End Function
    Public Function IsDbOpen(ByVal pi_DBNo As Integer) As Boolean
        ' AndAlso stops the array access from running when the number is out of range, so the
        ' range test must stay on the left.
        Return (Not ((pi_DBNo < 0) Or (pi_DBNo >= DbSlotCount))) AndAlso mDbSlots(pi_DBNo).IsOpen
    End Function
    ''' <summary>
    ''' A new string takes effect at the next ConnectSlot. An open connection keeps its old string
    ''' until reopened, because ConnectSlot with pib_SysDsn False leaves an open slot alone.
    ''' </summary>
    Public Sub SetConnectionString(ByVal pi_DBNo As Integer, ByVal ps_DBConstr As String)
        '-------------------------------------------------------------
        '*　外部データベースの接続文字列設定
        '-------------------------------------------------------------
        If pi_DBNo < 0 Or pi_DBNo >= DbSlotCount Then
            Exit Sub
        End If
        mDbSlots(pi_DBNo).ConnectionString = ps_DBConstr
    End Sub
    Public Function GetConnectionString(ByVal pi_DBNo As Integer) As String
        '-------------------------------------------------------------
        '*　外部データベースの接続文字列取得
        '-------------------------------------------------------------
        GetConnectionString = ""
        If pi_DBNo < 0 Or pi_DBNo >= DbSlotCount Then
            Exit Function
        End If
        GetConnectionString = mDbSlots(pi_DBNo).ConnectionString
    End Function
    Public Sub SetDbDescription(ByVal pi_DBNo As Integer, ByVal ps_DBVer As String)
        '-------------------------------------------------------------
        '*　外部データベースの説明を設定
        '-------------------------------------------------------------
        If pi_DBNo < 0 Or pi_DBNo >= DbSlotCount Then
            Exit Sub
        End If
        mDbSlots(pi_DBNo).Description = ps_DBVer
    End Sub
    Public Function GetDbDescription(ByVal pi_DBNo As Integer) As String
        '-------------------------------------------------------------
        '*　外部データベースの説明を取得
        '-------------------------------------------------------------
        GetDbDescription = ""
        If pi_DBNo < 0 Or pi_DBNo >= DbSlotCount Then
            Exit Function
        End If
        GetDbDescription = mDbSlots(pi_DBNo).Description
    End Function
    '-------------------------------------------------------------
    ' DBファイルの接続先変更
    '   = 9    work db
    '   = 8    master db
    '-------------------------------------------------------------
    Public Function ConnectDbFile(ByVal ps_sql As String, Optional ByVal pi_DBno As Integer = WorkDbNo, Optional ByVal pib_SysDsn As Boolean = True) As Integer
        ' ChangeWorkDbConnection only accepts 8 and 9. The third argument decides whether a failed
        ' switch is reported in a message box.
        ConnectDbFile = ChangeWorkDbConnection(ps_sql, pi_DBno, pib_SysDsn)
    End Function
    '-------------------------------------------------------------
    '* 環境設定パラメータ
    '-------------------------------------------------------------
    Public Function GetEnvironmentValue(ByVal pi_Num As Integer) As String
        ' An out-of-range number gives Nothing rather than an empty string.
        GetEnvironmentValue = Nothing
        If pi_Num < 0 Or pi_Num >= EnvCount Then
            Exit Function
        End If
        GetEnvironmentValue = mEnvValues(pi_Num)
    End Function
    ''' <summary>
    ''' Values take effect when AppendSystemVariables next runs, which trims them first.
    ''' </summary>
    Public Sub SetEnvironmentValue(ByVal pi_Num As Integer, ByVal Value As String)
        '-------------------------------------------------------------
        '* 環境設定パラメータを登録
        '-------------------------------------------------------------
        If pi_Num < 0 Or pi_Num >= EnvCount Then
            Exit Sub
        End If
        mEnvValues(pi_Num) = Value
    End Sub
    Public Function LoadSqlFile(ByVal ps_FilePath As String) As Integer
        '-------------------------------------------------------------
        ' Sql文ファイルの読込+Sql文ファイルの設定
        '-------------------------------------------------------------
        Dim ls_MsgText As String
        ' Returns -1 without touching the loaded state when the file is missing. Otherwise
        ' ClearSqlData wipes the previous file's statements and inputs first, so
        ' ParseSqlStatements and ParseInputMacros must be called again afterwards.
        If System.IO.File.Exists(ps_FilePath) Then
        Else
            ls_MsgText = "指定されたファイルが、存在しません。" & vbCrLf & "ファイル名=" & ps_FilePath
            MsgBox(ls_MsgText)
            Return -1
        End If
        ClearSqlData()
        ' The path and base name are set after ClearSqlData because that routine blanks
        ' mFileBaseName and mSqlFilePath.
        mLoadedSqlPath = ps_FilePath
        mFileBaseName = System.IO.Path.GetFileNameWithoutExtension(ps_FilePath)
        mSqlFilePath = ps_FilePath
        ' The result comes from ReadSqlFile: 1 when the file produced text, -1 when the read gave
        ' an empty string.
        LoadSqlFile = ReadSqlFile(ps_FilePath, mOriginalText, mSqlText, mInputText, mDescriptionText)
    End Function
    ''' <summary>
    ''' Splits the SQL text read by LoadSqlFile. Called before any LoadSqlFile, it splits an empty
    ''' text and leaves ParsedStatements Nothing.
    ''' </summary>
    Public Sub ParseSqlStatements()
        '-------------------------------------------------------------
        '* SQL文を「;」で分解
        '-------------------------------------------------------------
        SplitStatements(ParsedStatements, mSqlText)
    End Sub
    '-------------------------------------------------------------
    ' マクロ入力文解析
    '-------------------------------------------------------------
    Public Function ParseInputMacros() As Integer
        '-------------------------------------------------------------
        '* マクロ分解（解析）
        '   --戻り値
        '       エラーの数
        '-------------------------------------------------------------
        ParseInputMacros = ParseInputMacrosCore(mInputText, InputDefinitions)
    End Function
    ''' <summary>
    ''' Uses the slot strings, folders and mOutFile as they stand at call time.
    ''' </summary>
    Public Function ReplaceSystemVariables(ByVal ps_JtText As String) As String
        '-------------------------------------------------------------
        '* システム定数置換関数
        '-------------------------------------------------------------
        ReplaceSystemVariables = ExpandSystemVariables(ps_JtText)
    End Function
    ''' <summary>
    ''' The dumps show current state. After ExecuteWithInputs they include the appended system
    ''' entries and the substituted Sql of every statement.
    ''' </summary>
    Public Function BuildFullDump() As String
        '-------------------------------------------------------------
        '* 原文・SQL文分解後・入力マクロ解析後の状況
        '-------------------------------------------------------------
        BuildFullDump = ComposeFullDump()
    End Function
    Public Function BuildSourceHeader() As String
        '-------------------------------------------------------------
        ' 読込文の原文状態
        '-------------------------------------------------------------
        BuildSourceHeader = ComposeSourceHeader()
    End Function
    Public Function BuildStatementDump() As String
        '-------------------------------------------------------------
        '* SQL文分解  & システム定数置換後の状況
        '-------------------------------------------------------------
        BuildStatementDump = ComposeStatementDump()
    End Function
    ''' <summary>
    ''' With pib_ErrDlgFlg True, only entries whose InputData is still "Err", or which carry an
    ''' error message, are listed.
    ''' </summary>
    Public Function BuildInputDump(Optional ByVal pib_ErrDlgFlg As Boolean = False) As String
        '-------------------------------------------------------------
        '* 入力マクロ式分解後の状態
        '-------------------------------------------------------------
        Return ComposeInputDump(InputDefinitions, pib_ErrDlgFlg)
    End Function
    ' SQL文実行 --------------------------------------------------------------------------
    Public Function ExecuteWithInputs(ByVal pib_Exec As Boolean, ByVal pi_JtmNo As Integer, Optional ByRef pdg_dgv As DataGridView = Nothing _
                    , Optional ByVal ps_LogFile As String = Nothing, Optional ByRef plbl_msg As System.Windows.Forms.Label = Nothing _
                    , Optional ByRef pvo_ErrMsgStr As Object = Nothing) As Integer
        '-------------------------------------------------------------
        'Sql文の定義をもとにSql文の実行を行う
        '   --戻り値
        '       １  実行成功
        '      < 0  エラー
        '-------------------------------------------------------------
        Dim lat_Ext() As SystemVariable = New SystemVariable() {}
        Dim li_OutRowCnt As Integer = 0
        Dim li_Ret As Integer = 0
        Dim ls_SecuMsg As String = ""
        '-------------------------------------------------------------
        '* 初期処理
        '-------------------------------------------------------------
        mResultGrid = pdg_dgv ' グリッドのコピー
        mStatusLabel = plbl_msg ' 表示プログレスメッセージラベル
        mOutFile = ps_LogFile
        mResultStatus = ""
        mColumnFormats = ""
        ' The log path is rebuilt on every run, which also gives the injection check and
        ' RunStatements a path that is not Nothing.
        mExeLogPath = mLogFolder & "\" & ExeLogFileName   ' ログファイル
        mFileManager.ArchiveFile(mExeLogPath, 20)
        ' lat_Ext receives seven date/time entries, then one entry per non-blank ENV value. Its
        ' first name is always "$(YYYYMMDDHHMMSS)".
        li_Ret = AppendSystemVariables(lat_Ext, 0)    '環境変数追加
        If InputDefinitions Is Nothing Then
            li_OutRowCnt = 0
        Else
            ' 前回の実行で追加したシステム変数は、今回の値に置き換える
            li_OutRowCnt = Array.FindIndex(InputDefinitions, Function(d) d.VariableName = lat_Ext(0).Name)
            ' Not found means no earlier run appended anything, so the block goes after the last
            ' macro.
            If li_OutRowCnt < 0 Then li_OutRowCnt = InputDefinitions.Length
        End If
        ' ReDim Preserve keeps the macros and their entered values. The tail is then overwritten,
        ' which also drops ENV entries that are no longer set.
        ReDim Preserve InputDefinitions(li_OutRowCnt + lat_Ext.Length - 1)
        Dim li_i As Integer
        li_i = 0
        For li_j As Integer = li_OutRowCnt To InputDefinitions.Length - 1
            ' Each appended entry is reset first, so it carries no list SQL, EmptyInvalid flag or
            ' order left over from the element's previous content.
            InitInputDefinition(InputDefinitions(li_j))
            InputDefinitions(li_j).VariableName = lat_Ext(li_i).Name
            InputDefinitions(li_j).InputData = lat_Ext(li_i).Value
            li_i = li_i + 1
        Next
        '----------------------------------------------
        ' セキュリティーチェック SQLインジェクションの危険性のある単語をチェックする
        '----------------------------------------------
        Dim ls_FindWord As String = ""
        ' Every entry is screened, system values included. The first hit ends the run with -1
        ' before any database is opened, and the word found is logged together with the variable
        ' name and value.
        For li_j As Integer = 0 To InputDefinitions.Length - 1
            If mSqlBuilder.AtSQL_危険単語検査(InputDefinitions(li_j).InputData, ls_FindWord) Then
                ls_SecuMsg = "＜＜ SQLインジェクション  危険性チェック  ＞＞"
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= "入力された項目に、危険な単語が含まれています。"
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= "想定外の副作用が発生する可能性があります。"
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= "変数名  = " & InputDefinitions(li_j).VariableName
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= "入力文字= " & InputDefinitions(li_j).InputData
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= "危険単語= " & ls_FindWord
                ls_SecuMsg &= vbCrLf
                mFileManager.WriteLog(mExeLogPath, ls_SecuMsg, True, False, "shift_jis")
                pvo_ErrMsgStr = "SQLインジェクション  の危険性があります。"
                MessageBox.Show(ls_SecuMsg, "SQLインジェクション  危険性チェック", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return -1
            End If
        Next
        '-------------------------------------------------------------
        '* SQL実行前段階としてデータベース接続
        '-------------------------------------------------------------
        li_Ret = OpenAllDbs(True)
        If li_Ret < 0 Then Return -1
        ' ApplyInputValues rebuilds every Sql from OriginalText, so running again on the same
        ' ParsedStatements starts from the unsubstituted text.
        ApplyInputValues(ParsedStatements, InputDefinitions)   '変数値置換
        '-------------------------------------------------------------
        '* 実行順番にしたがってSql文を実行
        '-------------------------------------------------------------
        li_Ret = RunStatements(mDbSlots, pib_Exec, ParsedStatements, pi_JtmNo, mExecutionState, mExeLogPath, mLogFolder, mSqlFilePath _
                    , mResultStatus, mColumnFormats, mColumnTitles, mFileBaseName, pdg_dgv, mOutFile, plbl_msg, pvo_ErrMsgStr)
        ' Reached whatever RunStatements returned, so the slots are closed after failures too.
        CloseAllDbs()       '全データベース切断
        ExecuteWithInputs = li_Ret
    End Function
    ''' <summary>
    ''' Runs statements given as strings instead of a loaded file. Each element becomes one
    ''' SqlStatement, the pairs in pat_enod become input definitions, and system variables are
    ''' appended. The same injection screen and RunStatements path as ExecuteWithInputs follow.
    ''' Execution is always real, with pib_Exec True. Slots already open are reused rather than
    ''' reconnected, and no CloseAllDbs follows, so they stay open after return.
    ''' </summary>
    Public Function ExecuteStatements(ByRef psa_sql() As String, ByRef pat_enod() As SystemVariable, ByVal pi_JtmNo As Integer _
                       , Optional ByRef pdg_dgv As DataGridView = Nothing _
                       , Optional ByVal ps_LogFile As String = Nothing, _
                       Optional ByVal ps_SqlTitle As String = "", _
                       Optional ByRef plbl_msg As System.Windows.Forms.Label = Nothing, _
                       Optional ByRef pvo_ErrMsgStr As Object = Nothing) As Integer
        '-------------------------------------------------------------
        '*　SQL文の配列と入力値をもとにSql文の実行を行う
        '-------------------------------------------------------------
        Dim lat_Ext() As SystemVariable = New SystemVariable() {}
        Dim li_Ret As Integer = 0
        Dim li_i As Integer
        Dim ls_SecuMsg As String
        Dim ls_FindWord As String
        '-------------------------------------------------------------
        ' 初期処理
        '-------------------------------------------------------------
        li_Ret = 0
        mResultGrid = pdg_dgv   ' グリッドのコピー
        mStatusLabel = plbl_msg  ' 表示プログレスメッセージラベル
        mOutFile = ps_LogFile
        If ps_SqlTitle <> "" Then mFileBaseName = ps_SqlTitle
        mResultStatus = ""
        mColumnFormats = ""
        ' Clearing first means no macro parsed from an earlier LoadSqlFile survives. List SQL,
        ' EmptyInvalid flags and ordering are all gone.
        ReDim InputDefinitions(-1)
        ReDim ParsedStatements(psa_sql.Length - 1)
        For li_i = 0 To psa_sql.Length - 1
            ' DbNo 0 and an empty Sql are placeholders. ApplyInputValues reads each OriginalText's
            ' "<n>" or "$(n)" prefix and fills both before execution.
            ParsedStatements(li_i).DbNo = 0
            ParsedStatements(li_i).OriginalText = psa_sql(li_i)
            ParsedStatements(li_i).Sql = ""
        Next
        '-------------------------------------------------------------
        ' 入力値のコピー
        '-------------------------------------------------------------
        ReDim InputDefinitions(pat_enod.Length - 1)
        For li_i = 0 To pat_enod.Length - 1
            InitInputDefinition(InputDefinitions(li_i))
            InputDefinitions(li_i).VariableName = pat_enod(li_i).Name
            InputDefinitions(li_i).InputData = pat_enod(li_i).Value
        Next
        '----------------------------------------------
        ' システム変数追加
        '----------------------------------------------
        li_Ret = AppendSystemVariables(lat_Ext, 0)    '環境変数追加
        ' The caller's pairs stay in front of the system entries, so their names are substituted
        ' first. Example: 2 pairs and 9 system entries give an array of 11, with system names at
        ' indexes 2–10.
        ReDim Preserve InputDefinitions(pat_enod.Length + lat_Ext.Length - 1)
        li_i = 0
        For li_cnt As Integer = pat_enod.Length To InputDefinitions.Length - 1
            InitInputDefinition(InputDefinitions(li_cnt))
            InputDefinitions(li_cnt).VariableName = lat_Ext(li_i).Name
            InputDefinitions(li_cnt).InputData = lat_Ext(li_i).Value
            li_i = li_i + 1
        Next
        '----------------------------------------------
        ' セキュリティーチェック SQLインジェクションの危険性のある単語をチェックする
        '----------------------------------------------
        ls_FindWord = ""
        ls_SecuMsg = ""
        ' Same screen as ExecuteWithInputs: a hit logs the details, sets pvo_ErrMsgStr, shows a
        ' box and returns -1 with no database opened.
        For li_i = 0 To InputDefinitions.Length - 1
            If mSqlBuilder.AtSQL_危険単語検査(InputDefinitions(li_i).InputData, ls_FindWord) Then
                ls_SecuMsg = "＜＜ SQLインジェクション  危険性チェック  ＞＞"
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= "入力された項目に、危険な単語が含まれています。"
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= "想定外の副作用が発生する可能性があります。"
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= "変数名  = " & InputDefinitions(li_i).VariableName
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= "入力文字= " & InputDefinitions(li_i).InputData
                ls_SecuMsg &= vbCrLf
                ls_SecuMsg &= "危険単語= " & ls_FindWord
                ls_SecuMsg &= vbCrLf
                mFileManager.WriteLog(mExeLogPath, ls_SecuMsg, True, False, "shift_jis")
                pvo_ErrMsgStr = "SQLインジェクション  の危険性があります。"
                MessageBox.Show(ls_SecuMsg, "SQLインジェクション  危険性チェック", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return -1
            End If
        Next
        '-------------------------------------------------------------
        '* Sql実行前段階としてデータベース接続
        '-------------------------------------------------------------
        li_Ret = OpenAllDbs(False)
        If li_Ret < 0 Then Return -1
        ApplyInputValues(ParsedStatements, InputDefinitions)   '変数値置換
        '-------------------------------------------------------------
        '* 実行順番にしたがってSql文を実行
        '-------------------------------------------------------------
        li_Ret = RunStatements(mDbSlots, True, ParsedStatements, pi_JtmNo, mExecutionState, mExeLogPath, mLogFolder, mSqlFilePath _
                    , mResultStatus, mColumnFormats, mColumnTitles, mFileBaseName, pdg_dgv, mOutFile, plbl_msg, pvo_ErrMsgStr)
        Return li_Ret
    End Function
    ''' <summary>
    ''' ps_JtmOne is a file path. Only the SQL lines survive: the description and input lines that
    ''' ReadSqlFile separates are discarded here. A file that reads as empty returns -1 before
    ''' anything runs.
    ''' </summary>
    Public Function ExecuteSqlText(ByRef ps_JtmOne As String, ByRef pat_enod() As SystemVariable, ByVal pi_JtmNo As Integer, _
            Optional ByRef pdg_dgv As DataGridView = Nothing, _
            Optional ByVal ps_LogFile As String = Nothing, _
            Optional ByVal ps_SqlTitle As String = "", _
            Optional ByRef plbl_msg As System.Windows.Forms.Label = Nothing, _
            Optional ByRef pvo_ErrMsgStr As Object = Nothing) As Integer
        '-------------------------------------------------------------
        ' SQL文ファイルを読み込み、「;」で分解して実行する
        '-------------------------------------------------------------
        Dim li_Ret As Integer = 0
        Dim ls_SqlText As String
        Dim lat_Ftx() As String
        Dim ls_OrgText As String = ""
        ls_SqlText = ""
        Dim ls_InputText As String = ""
        Dim ls_DescText As String = ""
        li_Ret = ReadSqlFile(ps_JtmOne, ls_OrgText, ls_SqlText, ls_InputText, ls_DescText)
        If li_Ret < 0 Then Return li_Ret
        ' Unlike SplitStatements, this Split keeps empty pieces. Example: "select 1;select 2;"
        ' gives three elements, the last one empty. After ApplyInputValues it holds only a line
        ' break, and RunStatements' blank test, run after removing line breaks, passes over it.
        lat_Ftx = Split(ls_SqlText, ";")
        Return ExecuteStatements(lat_Ftx, pat_enod, pi_JtmNo, pdg_dgv, ps_LogFile, _
                      ps_SqlTitle, plbl_msg, pvo_ErrMsgStr)
    End Function
    ''' <summary>
    ''' Returns Nothing when the file reads as empty. Otherwise it returns the SQL text split on
    ''' every ";", with empty pieces kept and prefixes and macros left untouched.
    ''' </summary>
    Public Function SplitSqlLines(ByVal ps_JtmOne As String) As String()
        '------------------------------------------------------------
        '   SQL文ファイルを読み込み、SQL文を「;」で分解
        '------------------------------------------------------------
        Dim li_Ret As Integer = 0
        Dim ls_SqlText As String
        Dim ls_OrgText As String = ""
        ls_SqlText = ""
        Dim ls_InputText As String = ""
        Dim ls_DescText As String = ""
        li_Ret = ReadSqlFile(ps_JtmOne, ls_OrgText, ls_SqlText, ls_InputText, ls_DescText)
        If li_Ret > 0 Then
            Dim lat_SqlFtx() As String = Split(ls_SqlText, ";")
            Return lat_SqlFtx
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Public access to AppendSystemVariables. pi_DBNo is passed on as the index where the first
    ''' date entry is written, and the return value is the resulting array length.
    ''' </summary>
    Public Function AddSystemVariables(ByRef pat_end() As SystemVariable, ByVal pi_DBNo As Integer) As Integer
        AddSystemVariables = AppendSystemVariables(pat_end, pi_DBNo)
    End Function

    '-------------------------------------------------------------
    'データベースの接続
    '-------------------------------------------------------------
    Private Function ConnectSlot(ByVal pi_DBNo As Integer, ByRef pvo_date As Object, Optional ByVal pib_SysDsn As Boolean = False) As Integer
        '-------------------------------------------------------------
        '* データベース接続
        '   --引数
        '       pi_DBNo   データベース番号（0～9)
        '   --戻り値
        '       < 0  データベース接続エラー
        '-------------------------------------------------------------
        Dim li_pcs As Integer = 0

        ' 6, 7番ＤＢは使用可の場合のみ接続
        If Not (mBaseWorkFolder.Trim.ToUpper = mComWorkFolder.Trim.ToUpper) And pi_DBNo = 7 Then

        ElseIf Not mExtendedDbEnabled And pi_DBNo >= 6 And pi_DBNo < 8 Then
            ' Reached for slots 6 and 7 while the extended flag is False. The empty branch above
            ' skips this gate for slot 7 whenever the trimmed, upper-cased base and common folders
            ' differ. Returning 0 instead of a negative value keeps OpenAllDbs and OpenDb from
            ' reporting it as an error.
            mDbSlots(pi_DBNo).IsOpen = False
            pvo_date = "６、７番ＤＢ使用不可  DBNo=" & pi_DBNo
            Return 0
        End If

        '-------------------------------------------------------------
        '* データベース未設定、及び、不正エラー処理
        '-------------------------------------------------------------
        li_pcs = 0
        ' A number outside 0–9 is the only case reported as an error before any connect attempt.
        If pi_DBNo < 0 Or pi_DBNo >= DbSlotCount Then
            pvo_date = "pDBNo 指定エラー DBNo=" & pi_DBNo
            Return -1
        End If
        ' A blank or "::" string means the slot is unused. Returning 0 lets OpenAllDbs pass over
        ' unconfigured slots silently.
        If mDbSlots(pi_DBNo).ConnectionString.Trim = "" Or mDbSlots(pi_DBNo).ConnectionString.Trim = "::" Then
            mDbSlots(pi_DBNo).IsOpen = False
            pvo_date = "接続文字列 未指定  DBNo=" & pi_DBNo
            Return 0
        End If
        '-------------------------------------------------------------
        '* データベース接続・切断
        '-------------------------------------------------------------
        If mDbSlots(pi_DBNo).Connection Is Nothing Then
            ' Connection objects are created on first use and reused afterwards. ResetDbSlots is
            ' what discards them.
            mDbSlots(pi_DBNo).Connection = New OdbcConnection
        End If
        ' For a slot already open, pib_SysDsn False keeps the live connection and returns 0, not a
        ' positive count. True closes it, so the current ConnectionString is applied afresh.
        If mDbSlots(pi_DBNo).Connection.State = ConnectionState.Open Then
            If Not pib_SysDsn Then Return 0
            DisconnectSlot(pi_DBNo)
            mDbSlots(pi_DBNo).IsOpen = False
        End If
        ' The stored string passes through AtSQL_接続文字列取出 before opening. mDbAccess.Open's result
        ' decides IsOpen, positive meaning open, and any message it produces comes back through
        ' pvo_date.
        li_pcs = mDbAccess.Open(mDbSlots(pi_DBNo).Connection, mSqlBuilder.AtSQL_接続文字列取出(mDbSlots(pi_DBNo).ConnectionString), pvo_date)
        If li_pcs > 0 Then
            mDbSlots(pi_DBNo).IsOpen = True
        Else
            mDbSlots(pi_DBNo).IsOpen = False
        End If
        ConnectSlot = li_pcs
    End Function
    '-------------------------------------------------------------
    ' データベース切断
    '-------------------------------------------------------------
    Private Sub DisconnectSlot(ByVal pi_DBNo As Integer)
        ' Out-of-range numbers are ignored. A slot whose object was never created, or is already
        ' closed, is left as it is, including its IsOpen flag.
        If pi_DBNo < 0 Or pi_DBNo >= DbSlotCount Then
            Exit Sub
        End If

        If Not mDbSlots(pi_DBNo).Connection Is Nothing Then
            If mDbSlots(pi_DBNo).Connection.State <> ConnectionState.Closed Then
                mDbSlots(pi_DBNo).Connection.Close()
                mDbSlots(pi_DBNo).IsOpen = False
            End If
        End If
    End Sub
    '-------------------------------------------------------------
    '* 初期処理
    '-------------------------------------------------------------
    Private Sub Initialize()
        '-------------------------------------------------------------
        '* フォルダ設定
        '-------------------------------------------------------------
        SetupFolders()
        ' The common folder starts equal to the base folder. This must follow SetupFolders, which
        ' computes mBaseWorkFolder.
        mComWorkFolder = mBaseWorkFolder
        '----------------------------------------------
        ' データベース情報　初期化処理
        '----------------------------------------------
        ResetDbSlots()
        ' ResetDbSlots runs first, so no connection object is left in the array, and SetupDbSlots
        ' then fills in the master and work strings. Both rely on the base folder prepared above,
        ' and the template copy that follows relies on mComWorkFolder.
        SetupDbSlots()
        '-------------------------------------------------------------
        ' SQL文雛形の複写
        '-------------------------------------------------------------
        mFileManager.BackupFolder(System.Windows.Forms.Application.StartupPath & SqlHinaFolderName, mComWorkFolder & SqlHinaFolderName, False, Nothing)
    End Sub
    '-------------------------------------------------------------
    '*  SQL文関連の変数初期化
    '-------------------------------------------------------------
    Private Sub ClearSqlData()
        ' Folders, slots, ENV values and UI attachments are left alone; only per-file state is
        ' reset. ParsedStatements and InputDefinitions become empty arrays rather than Nothing.
        ParsedStatements = New SqlStatement() {}
        InputDefinitions = New InputDefinition() {}
        mOriginalText = ""
        mDescriptionText = ""
        mInputText = ""
        mSqlText = ""
        mSqlFilePath = ""
        mFileBaseName = ""
        mResultStatus = ""
        mColumnFormats = ""
    End Sub
    '-------------------------------------------------------------
    '*  フォルダ設定
    '-------------------------------------------------------------
    Private Sub SetupFolders()
        ' Every subfolder is created with Directory.CreateDirectory, which does nothing when the
        ' folder already exists. The template folder is only derived while still blank, and at
        ' construction it always is.
        mBaseWorkFolder = mFileManager.ResolveWritableStartupPath(AppFolderName, "\At")
        If mSqlTemplateFolder.Trim = "" Then
            mSqlTemplateFolder = mBaseWorkFolder & SqlHinaFolderName
            System.IO.Directory.CreateDirectory(mSqlTemplateFolder)
        End If
        mLogFolder = mBaseWorkFolder & "\Log"
        System.IO.Directory.CreateDirectory(mLogFolder)
        mOutFolder = mBaseWorkFolder & "\Out"
        System.IO.Directory.CreateDirectory(mOutFolder)
        mDbDefinitionFolder = mBaseWorkFolder & "\DbDefinition"
        System.IO.Directory.CreateDirectory(mDbDefinitionFolder)
        mTmpFolder = mBaseWorkFolder & "\Tmp"
        System.IO.Directory.CreateDirectory(mTmpFolder)
        ' ArchiveFile is called on the general log with 10, separately from the execution log's
        ' 20.
        mLogFilePath = mLogFolder & "\Log.txt"
        mFileManager.ArchiveFile(mLogFilePath, 10)
    End Sub
    '-------------------------------------------------------------
    '*  DB接続情報の設定
    '-------------------------------------------------------------
    Private Sub SetupDbSlots()
        '-------------------------------------------------------------
        '* Access接続のプロバイダーの設定
        '-------------------------------------------------------------
        Dim ls_AcPdr As String = ""
        ' AccessDbFlag selects the driver that also accepts .accdb files. ChangeWorkDbConnection
        ' repeats the same choice, so the two must stay in step.
        If Not AppGlobals.AccessDbFlag Then
            ls_AcPdr = "Driver={Microsoft Access Driver (*.mdb)};DBQ="
        Else
            ls_AcPdr = "Driver={Microsoft Access Driver (*.mdb, *.accdb)};DBQ="
        End If
        '-------------------------------------------------------------
        '* データベース接続情報関連の初期化とセット
        '-------------------------------------------------------------
        For li_i As Integer = 0 To DbSlotCount - 1
            ' Every slot's string is blanked, so slots 0–7 stay unconfigured until a caller sets
            ' them.
            mDbSlots(li_i).ConnectionString = ""    ' 接続文字列
            mDbSlots(li_i).Description = ""    ' データベース説明
            mDbSlots(li_i).IsOpen = False ' データベースオープン状態
        Next
        mMasterDbPath = mBaseWorkFolder & "\" & MasterDbFile
        mWorkDbPath = mBaseWorkFolder & "\" & WorkDbFile
        ' Each string is the driver prefix, the file path after DBQ=, and a closing ";".
        mDbSlots(8).ConnectionString = ls_AcPdr & mMasterDbPath & ";"
        mDbSlots(9).ConnectionString = ls_AcPdr & mWorkDbPath & ";"
        '-------------------------------------------------------------
        ' マスタＤＢファイル存在確認
        '-------------------------------------------------------------
        If System.IO.File.Exists(mMasterDbPath) Then
        Else
            ' A missing database file is restored from the template copy beside the executable. An
            ' existing file is never replaced, because this branch only runs when the file is
            ' absent.
            System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & "\" & MasterDbOrgFile, mMasterDbPath, True)   '存在しない場合はコピー
        End If
        '-------------------------------------------------------------
        ' ワークＤＢファイル存在確認
        '-------------------------------------------------------------
        If System.IO.File.Exists(mWorkDbPath) Then
        Else
            System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & "\" & WorkDbOrgFile, mWorkDbPath, True)   '存在しない場合はコピー
        End If
    End Sub
    '-------------------------------------------------------------
    ' Master/WorkDBの接続先変更
    '-------------------------------------------------------------
    Private Function ChangeWorkDbConnection(ByVal ps_Path As String, _
                         Optional ByVal pi_DBNo As Integer = WorkDbNo, _
                         Optional ByVal pib_MsgUmu As Boolean = True) As Integer
        Dim ls_AcPdr As String
        Dim li_ret As Integer
        Dim ls_DBFileNm As String
        Dim ls_ErrMsg As String
        Dim ls_ConStr As String
        Dim ls_SvDBCons As String = ""
        ls_ConStr = ""
        ls_AcPdr = ""
        ls_ErrMsg = ""
        ls_DBFileNm = ""
        li_ret = 0

        ' Only the master slot (8) and the work slot (9) can be redirected. Any other number shows
        ' a message and returns 0, not -1.
        Select Case pi_DBNo
            Case MasterDbNo
                ls_DBFileNm = MasterDbFile
            Case WorkDbNo
                ls_DBFileNm = WorkDbFile
            Case Else
                MessageBox.Show("DBNo指定不正エラー  on _WorkDB接続先変更" & vbCrLf & vbCrLf & "DBno=" & pi_DBNo, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return 0
        End Select

        If Not AppGlobals.AccessDbFlag Then
            ls_AcPdr = "Driver={Microsoft Access Driver (*.mdb)};DBQ="
        Else
            ls_AcPdr = "Driver={Microsoft Access Driver (*.mdb, *.accdb)};DBQ="
        End If

        ' The new string names the fixed file inside ps_Path, so ps_Path must be a folder, not a
        ' file. Example: folder "X:\data" with slot 9 builds the driver prefix, then
        ' "X:\data\SQLExeWork.mdb;", before NormalizePath runs on the whole string.
        ls_ConStr = mFileManager.NormalizePath(ls_AcPdr & ps_Path & "\" & ls_DBFileNm & ";")
        ' The old string is saved so a failed switch can be rolled back.
        ls_SvDBCons = mDbSlots(pi_DBNo).ConnectionString
        mDbSlots(pi_DBNo).ConnectionString = ls_ConStr
        ' True forces a reconnect even when the slot is already open on the old file.
        li_ret = ConnectSlot(pi_DBNo, ls_ErrMsg, True)
        If li_ret > 0 Then
            Return 1
        End If
        If pib_MsgUmu Then MessageBox.Show("ワークDBの接続に失敗しました。" & vbCrLf & "接続を戻します。" & vbCrLf & vbCrLf & "接続文字列=" & mDbSlots(pi_DBNo).ConnectionString & vbCrLf & vbCrLf & ls_ErrMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' Rollback restores the previous string and reconnects, and -1 is returned whether or not
        ' that reconnect works. The message shown above still quotes the string that failed.
        mDbSlots(pi_DBNo).ConnectionString = ls_SvDBCons
        li_ret = ConnectSlot(pi_DBNo, ls_ErrMsg, True)
        Return -1
    End Function
    '-------------------------------------------------------------
    '* DB接続情報の終了処理
    '-------------------------------------------------------------
    Private Sub ResetDbSlots()
        ' Runs before SetupDbSlots in Initialize. It drops every connection object, so the next
        ' ConnectSlot creates a fresh one.
        For li_i As Integer = 0 To mDbSlots.Length - 1
            If Not mDbSlots(li_i).Connection Is Nothing Then
                If mDbSlots(li_i).Connection.State <> ConnectionState.Closed Then
                    mDbSlots(li_i).Connection.Close()
                End If
            End If
            mDbSlots(li_i).Connection = Nothing
            mDbSlots(li_i).ConnectionString = ""
            mDbSlots(li_i).Description = ""
            mDbSlots(li_i).IsOpen = False
        Next
    End Sub
    ''' <summary>
    ''' Defaults for every new entry: mode S, action E, quote V, list slot 8, description column 1,
    ''' and InputData "Err". That last value is the error marker, so an entry whose parsing never
    ''' reaches the success path keeps it and is counted as an error. System entries and caller
    ''' pairs overwrite it straight away.
    ''' </summary>
    Private Sub InitInputDefinition(ByRef pst_enod As InputDefinition)
        '-------------------------------------------------------------
        '* ワーク領域初期化
        '-------------------------------------------------------------
        pst_enod.RawText = ""
        pst_enod.VariableName = ""
        pst_enod.InputSpec = ""
        pst_enod.Title = ""
        pst_enod.DisplayOrder = -1
        pst_enod.ModeCode = "S"
        pst_enod.DefaultValue = ""
        pst_enod.ActionMode = "E"
        pst_enod.Increment = ""
        pst_enod.Mask = ""
        pst_enod.QuoteMethod = "V"
        pst_enod.ItemDescription = ""
        pst_enod.ListDbNo = 8
        pst_enod.ColumnNo = 0
        pst_enod.DescriptionColumnNo = 1
        pst_enod.SelectSql = ""
        pst_enod.EmptyInvalid = ""
        pst_enod.ActualOrder = -1
        pst_enod.InputData = "Err"
        pst_enod.ErrorMessage = ""
    End Sub
    Private Sub InitSystemVariable(ByRef pst_ext As SystemVariable)
        '-------------------------------------------------------------
        '* ワーク領域初期化
        '-------------------------------------------------------------
        pst_ext.Name = ""
        pst_ext.Value = ""
    End Sub
    ' 日時定数・環境定数の追加
    Private Function AppendSystemVariables(ByRef pat_Element() As SystemVariable, ByVal pi_cn As Integer) As Integer
        '-------------------------------------------------------------
        '* 日時定数と環境定数$(ENV0)～(ENV9)を追加する
        '-------------------------------------------------------------
        Dim li_cn As Integer
        Dim ls_wk As String
        Dim li_ch As Integer
        ' The timestamp is taken once, so the four compact entries agree with each other. The
        ' three formatted entries below call DateTime.Now again and can land on a later second.
        ' Example: at 14:03:04 the string ends in "140304".
        Dim ls_timestr As String = DateTime.Now.ToString("yyyyMMddHHmmss").Trim
        ' Indexes pi_cn to pi_cn+6 hold the seven date/time entries. Anything beyond that index in
        ' the incoming array is cut off.
        ReDim Preserve pat_Element(pi_cn + 6)
        pat_Element(pi_cn + 0).Name = "$(YYYYMMDDHHMMSS)" : pat_Element(pi_cn + 0).Value = ls_timestr
        pat_Element(pi_cn + 1).Name = "$(YYMMDDHHMMSS)" : pat_Element(pi_cn + 1).Value = mSqlBuilder.atStrLeftDell(ls_timestr, 2)
        pat_Element(pi_cn + 2).Name = "$(YYYYMMDD)" : pat_Element(pi_cn + 2).Value = mSqlBuilder.atStrLeft(ls_timestr, 8)
        pat_Element(pi_cn + 3).Name = "$(HHMMSS)" : pat_Element(pi_cn + 3).Value = mSqlBuilder.atStrRight(ls_timestr, 6)
        pat_Element(pi_cn + 4).Name = "$(YYYY_MM_DD_HH_MM_SS)"
        pat_Element(pi_cn + 4).Value = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss")
        pat_Element(pi_cn + 5).Name = "$(YYYY_MM_DD)"
        pat_Element(pi_cn + 5).Value = DateTime.Now.ToString("yyyy/MM/dd")
        pat_Element(pi_cn + 6).Name = "$(HH_MM_SS)"
        pat_Element(pi_cn + 6).Value = DateTime.Now.ToString("HH:mm:ss")

        ' li_ch is the last date index, so ENV entries go from li_ch+1 onward, each one growing
        ' the array by one.
        li_ch = pi_cn + 6
        ls_wk = ""
        li_cn = 0 ' 見つかった環境定数の個数
        For li_i As Integer = 0 To EnvCount - 1
            ls_wk = EnvPrefix & li_i.ToString.Trim & ")"
            ' Trimming writes back into mEnvValues, so leading and trailing spaces are lost for
            ' good.
            mEnvValues(li_i) = mEnvValues(li_i).Trim ' 前後のスペースの削除後判定
            If mEnvValues(li_i) <> "" Then
                li_cn = li_cn + 1
                ReDim Preserve pat_Element(li_ch + li_cn)
                pat_Element(li_ch + li_cn).Name = ls_wk
                pat_Element(li_ch + li_cn).Value = mEnvValues(li_i)
            End If
        Next
        ' The return value equals the resulting array length. Example: with pi_cn 0 and only ENV2
        ' and ENV5 set, those go to indexes 7 and 8, and 6 + 2 + 1 = 9 is returned.
        Return li_ch + li_cn + 1
    End Function
    '-------------------------------------------------------------
    '*  共通作業フォルダの設定
    '-------------------------------------------------------------
    Private Function SetComWorkFolder(ByVal ps_FltNm As String) As String
        ' Only the common folder and the template folder move; mBaseWorkFolder stays, which is
        ' what makes ConnectSlot's slot-7 comparison differ afterwards. A failure to create the
        ' directory is swallowed, and the string "1" is returned regardless.
        mComWorkFolder = ps_FltNm
        mSqlTemplateFolder = mComWorkFolder & SqlHinaFolderName
        Try
            ' SQL文雛形のフォルダが無ければ作成
            System.IO.Directory.CreateDirectory(mSqlTemplateFolder)
        Catch ex As Exception
        End Try
        Return CStr(1)
    End Function
    '-------------------------------------------------------------
    '*  Sql文ファイルを読み込む
    '-------------------------------------------------------------
    Private Function ReadSqlFile(ByVal ps_FilePath As String, ByRef ps_RtOrgText As String, _
                         ByRef ps_RtSqlText As String, _
                         ByRef ps_RtInputText As String, _
                         ByRef ps_RtDescText As String) As Integer
        Dim ls_FileStr As String
        ' Reads the file with the shift_jis encoding. An empty result, from an empty file or
        ' otherwise, gives -1 and leaves the ByRef outputs unchanged.
        ls_FileStr = mFileManager.ReadSjisText(ps_FilePath, "shift_jis")

        If ls_FileStr = "" Then Return -1

        ' SplitSqlFileText assigns all four outputs, replacing whatever they held.
        SplitSqlFileText(ls_FileStr, ps_RtOrgText, ps_RtSqlText, ps_RtInputText, ps_RtDescText)
        Return 1
    End Function
    '-------------------------------------------------------------
    '*　Sql文ファイルの行分解
    '-------------------------------------------------------------
    Private Sub SplitSqlFileText(ByVal ps_FileStr As String, ByRef ps_RtOrgText As String, _
                                                ByRef ps_RtSqlText As String, _
                                                ByRef ps_RtInputText As String, _
                                                ByRef ps_RtDescText As String)
        '-------------------------------------------------------------
        '　行頭文字
        '　　"--$" = 説明文
        '　　"--#" = 入力マクロ定義
        '　　"--"  = コメント
        '   --それ以外はSql文
        '-------------------------------------------------------------
        Dim lat_SqlLines() As String
        Dim ls_SqlText As String = ""
        Dim ls_Head As String
        ps_RtOrgText = ps_FileStr
        ' Only CRLF separates lines, so a file using bare line feeds arrives as a single line.
        lat_SqlLines = Split(ps_FileStr, vbCrLf)
        ps_RtDescText = ""
        ps_RtInputText = ""
        ps_RtSqlText = ""
        For li_i As Integer = 0 To lat_SqlLines.Length - 1
            ' Lines are trimmed before the prefix tests, so indented "--$" and "--#" lines still
            ' count.
            lat_SqlLines(li_i) = lat_SqlLines(li_i).Trim
            ' Lines of three or more characters go through the prefix tests. Shorter lines skip
            ' them and are only comment-cut, then kept if not blank.
            If lat_SqlLines(li_i).Length >= 3 Then
                ' Example: "--$Monthly totals" adds "Monthly totals" and a line break to the
                ' description. "--#$(d) <$Date;1$>" adds its comment-cut remainder to the input
                ' text. "-- note" is dropped. Any other line is comment-cut and appended to the
                ' SQL with two trailing spaces.
                ls_Head = lat_SqlLines(li_i).Substring(0, 3)
                If ls_Head = DescLineHead Then
                    ' 説明文行の認識
                    ps_RtDescText = ps_RtDescText & lat_SqlLines(li_i).Substring(3, lat_SqlLines(li_i).Length - 3) & vbCrLf
                ElseIf ls_Head = InputLineHead Then
                    ' 入力マクロ定義行の認識
                    ps_RtInputText = ps_RtInputText & mSqlBuilder.AtSQL_CommentCut(lat_SqlLines(li_i).Substring(3, lat_SqlLines(li_i).Length - 3)).Trim & vbCrLf
                ElseIf lat_SqlLines(li_i).Substring(0, 2) = CommentHead Then
                    ' コメント行
                Else
                    ' SQL文の認識
                    ps_RtSqlText = ps_RtSqlText & mSqlBuilder.AtSQL_CommentCut(lat_SqlLines(li_i)) & "  " & vbCrLf
                End If
            Else
                ' A short line such as ");" is kept as SQL, so a statement's closing characters
                ' are not lost.
                ls_SqlText = mSqlBuilder.AtSQL_CommentCut(lat_SqlLines(li_i)).Trim
                If ls_SqlText <> "" Then ps_RtSqlText = ps_RtSqlText & ls_SqlText & vbCrLf
            End If
        Next
    End Sub
    '-------------------------------------------------------------
    '*　SQL文を「;」で分割
    '-------------------------------------------------------------
    Private Sub SplitStatements(ByRef pat_Sql() As SqlStatement, ByRef ps_JtmCont As String)
        Dim lat_SqlDisLst() As String

        ' Every ";" starts a new fragment wherever it occurs in the text, and blank fragments are
        ' skipped.
        lat_SqlDisLst = Split(ps_JtmCont, ";")

        ' Starting from Nothing means that text without any non-blank fragment leaves Nothing,
        ' which RunStatements reports as nothing to run.
        pat_Sql = Nothing
        For li_i As Integer = 0 To lat_SqlDisLst.Length - 1
            If lat_SqlDisLst(li_i).Trim <> "" Then
                Dim li_n As Integer = If(pat_Sql Is Nothing, 0, pat_Sql.Length)
                ReDim Preserve pat_Sql(li_n)
                pat_Sql(li_n).OriginalText = lat_SqlDisLst(li_i)
                ' ExtractDbNo with default 0 both sets the slot and stores the prefix-free text in
                ' Sql, so a fragment without a prefix runs on slot 0.
                pat_Sql(li_n).DbNo = ExtractDbNo(pat_Sql(li_n).OriginalText, 0, pat_Sql(li_n).Sql)
            End If
        Next
    End Sub
    '-------------------------------------------------------------
    '*　SQL文に変数値を置換（改行を空白に変換）
    '-------------------------------------------------------------
    Private Sub ApplyVariablesDirect(ByRef pat_Sql() As SqlStatement, ByRef pat_Inp() As InputDefinition)
        ' Whole-statement variant of ApplyInputValues. Line breaks and tabs become spaces and
        ' system variables are expanded. Then each input name is replaced in array order, and no
        ' line is removed for empty values.
        Dim ls_TrFixStr As String = ""

        If pat_Sql Is Nothing Then
            Exit Sub
        End If
        For li_i As Integer = 0 To pat_Sql.Length - 1
            ls_TrFixStr = pat_Sql(li_i).OriginalText
            pat_Sql(li_i).DbNo = ExtractDbNo(ls_TrFixStr, 0, ls_TrFixStr)
            ls_TrFixStr = mSqlBuilder.atReplaceLS(ls_TrFixStr, vbCrLf, " ")
            ls_TrFixStr = mSqlBuilder.atReplaceLS(ls_TrFixStr, vbTab, " ")
            ls_TrFixStr = ExpandSystemVariables(ls_TrFixStr)

            If pat_Inp Is Nothing Then
            Else
                For li_j As Integer = 0 To pat_Inp.Length - 1
                    ls_TrFixStr = mSqlBuilder.atReplaceLS(ls_TrFixStr, pat_Inp(li_j).VariableName, pat_Inp(li_j).InputData)
                Next
            End If

            ' A second identical pass replaces variable names that values inserted by the first
            ' pass may contain.
            If pat_Inp Is Nothing Then
            Else
                For li_k As Integer = 0 To pat_Inp.Length - 1
                    ls_TrFixStr = mSqlBuilder.atReplaceLS(ls_TrFixStr, pat_Inp(li_k).VariableName, pat_Inp(li_k).InputData)
                Next
            End If
            pat_Sql(li_i).Sql = ls_TrFixStr
        Next
    End Sub
    '-------------------------------------------------------------
    '*　SQL文に変数値を行単位で置換
    '-------------------------------------------------------------
    Private Sub ApplyInputValues(ByRef pat_Sql() As SqlStatement, ByRef pat_Inp() As InputDefinition)
        '-------------------------------------------------------------
        ' WHEREキーワードの無い行で、空無効の変数が未入力の場合は行を削除
        '-------------------------------------------------------------
        Dim lat_TrFixStrs() As String
        Dim ls_TrFixStr As String = ""

        ' Works line by line so that a single line can be dropped. On each line, tabs become
        ' spaces, system variables are expanded, and every input definition whose name occurs is
        ' applied. The line is blanked instead when it lacks "Where", the definition's
        ' EmptyInvalid is not blank, and its InputData is blank.
        lat_TrFixStrs = New String() {}
        If pat_Sql Is Nothing Then
            Exit Sub
        End If
        For li_i As Integer = 0 To pat_Sql.Length - 1
            ls_TrFixStr = pat_Sql(li_i).OriginalText
            ' DbNo and the starting text are derived again from OriginalText each time, so calling
            ' this twice gives the same result instead of substituting text already substituted.
            pat_Sql(li_i).DbNo = ExtractDbNo(ls_TrFixStr, 0, ls_TrFixStr)
            lat_TrFixStrs = Split(ls_TrFixStr, vbCrLf)
            For li_j As Integer = 0 To lat_TrFixStrs.Length - 1
                lat_TrFixStrs(li_j) = mSqlBuilder.atReplaceLS(lat_TrFixStrs(li_j), vbTab, " ")
                lat_TrFixStrs(li_j) = ExpandSystemVariables(lat_TrFixStrs(li_j))
                If pat_Inp Is Nothing Then Continue For
                For li_k As Integer = 0 To pat_Inp.Length - 1
                    If mSqlBuilder.atIndexOfLS(lat_TrFixStrs(li_j), pat_Inp(li_k).VariableName) >= 0 Then
                        ' Where キーワードが無く、空無効で入力無し
                        If mSqlBuilder.atIndexOfLS(lat_TrFixStrs(li_j), "Where") < 0 And _
                                pat_Inp(li_k).EmptyInvalid.Trim <> "" And pat_Inp(li_k).InputData.Trim = "" Then
                            ' Example: "  and Code = '$(code)'" with EmptyInvalid "1" and a blank
                            ' input becomes empty, so the optional condition disappears. "Where
                            ' Code = '$(code)'" in the same situation is kept and becomes "Where
                            ' Code = ''".
                            lat_TrFixStrs(li_j) = ""
                        Else
                            ' Definitions are applied in array order: parsed macros first, then
                            ' the appended system entries. A value that contains a later entry's
                            ' name is rewritten as well.
                            lat_TrFixStrs(li_j) = mSqlBuilder.atReplaceLS(lat_TrFixStrs(li_j), pat_Inp(li_k).VariableName, pat_Inp(li_k).InputData)
                        End If
                    End If
                Next
            Next
            ls_TrFixStr = ""
            For li_j As Integer = 0 To lat_TrFixStrs.Length - 1
                ' Every line, blanked ones included, is rejoined with CRLF, so Sql ends with a
                ' line break. A statement whose lines were all blanked is left as line breaks
                ' only.
                ls_TrFixStr = ls_TrFixStr & lat_TrFixStrs(li_j) & vbCrLf
            Next
            pat_Sql(li_i).Sql = ls_TrFixStr
        Next
    End Sub
    '-------------------------------------------------------------
    '*　システム変数置換
    '-------------------------------------------------------------
    Private Function ExpandSystemVariables(ByVal ps_Text As String) As String
        Dim ls_Ret As String
        Dim ls_ConStr As String
        Dim ls_AppPath As String
        Dim ls_CName As String
        Dim ls_DbKey As String
        Dim ls_DbRef As String
        ' Built-in tokens are replaced in a fixed order: computer name, folders, output file, the
        ' master and work tokens, then $(0)–$(7) from the slot strings. Any exception shows a
        ' message and returns the text as far as it had been replaced.
        Dim ls_CompName As String = System.Windows.Forms.SystemInformation.ComputerName
        ls_CName = ""
        ls_AppPath = System.Windows.Forms.Application.StartupPath
        ' Master and work references are built from slots 8 and 9 before the Try, in bracketed
        ' form ready to stand where a database name is expected in SQL.
        Dim ls_MasterRef As String = "[" & ToAccessDatabaseRef(mDbSlots(8).ConnectionString) & "]"
        Dim ls_WorkRef As String = "[" & ToAccessDatabaseRef(mDbSlots(9).ConnectionString) & "]"
        ls_DbKey = ""
        ls_DbRef = ""
        ls_ConStr = ""
        Try
            ' The name returned by atマシン名加工 is used for all three computer-name tokens.
            ls_CName = mSqlBuilder.atマシン名加工(ls_CompName)
            ls_CompName = ls_CName
            ' Each guarded token is only replaced when its source value is not Nothing. For
            ' example, $(OutFile) stays in the text while mOutFile is Nothing.
            If Not IsNothing(ls_CompName) Then ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysComputerNameOld, ls_CompName)
            If Not IsNothing(ls_CompName) Then ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysComputerName, ls_CompName)
            If Not IsNothing(ls_CName) Then ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysCName, ls_CName)
            If Not IsNothing(ls_AppPath) Then ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysAppPath, ls_AppPath)
            If Not IsNothing(mBaseWorkFolder) Then ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysWorkPath, mBaseWorkFolder)
            If Not IsNothing(mBaseWorkFolder) Then ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysWorkFolder, mBaseWorkFolder)
            If Not IsNothing(mComWorkFolder) Then ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysComWorkFolder, mComWorkFolder)
            If Not IsNothing(mOutFolder) Then ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysOutFolder, mOutFolder)
            If Not IsNothing(mSqlTemplateFolder) Then ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysSqlTemplateJp, mSqlTemplateFolder)
            If Not IsNothing(mSqlTemplateFolder) Then ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysSqlTemplate, mSqlTemplateFolder)
            If Not IsNothing(mOutFile) Then ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysOutFile, mOutFile)
            ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysMasterDb, ls_MasterRef)
            ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysWorkDb, ls_WorkRef)
            ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysM, ls_MasterRef)
            ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysW, ls_WorkRef)
            ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysDb8, ls_MasterRef)
            ps_Text = mSqlBuilder.atReplaceLS(ps_Text, SysDb9, ls_WorkRef)
            ' Slots 8 and 9 were handled above, so this covers 0–7. An Access string without DSN
            ' becomes an "MS Access; DATABASE=" reference, and a string containing DSN becomes
            ' "[ODBC;...]". Anything else, including an unconfigured slot, is replaced by a
            ' bracketed error text, so the SQL fails at the database instead of reaching another
            ' source.
            For li_i As Integer = 0 To 7
                ls_DbKey = MacroVarStart & li_i.ToString.Trim & MacroVarEnd
                ls_ConStr = mSqlBuilder.AtSQL_接続文字列取出(mDbSlots(li_i).ConnectionString).Trim
                If ls_ConStr <> "" Then
                    If mSqlBuilder.atStrSpritLeft(ls_ConStr, "DBQ").ToUpper.IndexOf("ACCESS") >= 0 And ls_ConStr.ToUpper.IndexOf("DSN") < 0 Then
                        ls_DbRef = "[" & ToAccessDatabaseRef(ls_ConStr) & "]"
                    ElseIf ls_ConStr.ToUpper.IndexOf("DSN") >= 0 Then
                        ls_DbRef = "[ODBC;" & mSqlBuilder.atStrRightIsDell(ls_ConStr, ";") & "]"
                    Else
                        ls_DbRef = "[エラー Select into の接続文字列設定エラー：" & mSqlBuilder.AtSQL_接続文字列表示整形(ls_ConStr) & "]"
                    End If
                    ps_Text = mSqlBuilder.atReplaceLS(ps_Text, ls_DbKey, ls_DbRef)
                Else
                    ls_DbRef = "[エラー Select into の接続文字列設定エラー：接続設定が行われていません DB番号=" & li_i & "]"
                    ps_Text = mSqlBuilder.atReplaceLS(ps_Text, ls_DbKey, ls_DbRef)
                End If
            Next
            ls_Ret = ps_Text
        Catch ex As Exception
            MessageBox.Show("<< _SQL文システム変数置換 >>" & vbCrLf & "想定外のエラーです。" & vbCrLf & ps_Text & vbCrLf & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ls_Ret = ps_Text
        End Try
        Return ls_Ret
    End Function
    '-------------------------------------------------------------
    '*　Access接続文字列をSQL内のデータベース参照に変換
    '-------------------------------------------------------------
    Private Function ToAccessDatabaseRef(ByVal ps_ConStr As String) As String
        ' Non-Access strings are returned untouched. Access ones become "MS Access; DATABASE="
        ' followed by what atStrSpritRight gives for "DBQ=". Callers add the square brackets.
        Dim ls_Path As String = ""
        If Not IsAccessConnection(ps_ConStr) Then
            Return ps_ConStr
        End If
        ls_Path = mSqlBuilder.atStrSpritRight(ps_ConStr, "DBQ=")
        Return "MS Access; DATABASE=" & ls_Path
    End Function
    '-------------------------------------------------------------
    '*　接続文字列がAccess（mdb/accdb）か
    '-------------------------------------------------------------
    Private Function IsAccessConnection(ByVal ps_ConStr As String) As Boolean
        Return mSqlBuilder.AtSQL_DB区分取得(ps_ConStr) = ClsAtCom.cDBtype_Access
    End Function
    '-------------------------------------------------------------
    '*　SQL文が参照する外部DBの接続文字列がDSN形式か確認
    '-------------------------------------------------------------
    Private Function CheckIntoTargets(ByVal ps_Sql As String, ByRef pi_ErrDbNo As Integer) As Boolean
        ' Scans $(0) to $(7) in ascending order and decides on the first token present. Access
        ' strings and strings containing DSN pass; anything else fails and puts that slot number
        ' in pi_ErrDbNo. Later references are not examined, and text with none of these tokens
        ' passes.
        Dim ls_Key As String = ""
        Dim ls_ConStr As String = ""
        Dim li_Pos As Integer = 0
        pi_ErrDbNo = -1
        For li_i As Integer = 0 To 7
            ls_Key = MacroVarStart & li_i.ToString.Trim & MacroVarEnd
            li_Pos = ps_Sql.IndexOf(ls_Key)
            If li_Pos >= 0 Then
                ls_ConStr = mSqlBuilder.AtSQL_接続文字列取出(mDbSlots(li_i).ConnectionString).ToUpper
                If Not IsAccessConnection(ls_ConStr) Then
                    li_Pos = ls_ConStr.IndexOf("DSN")
                    If li_Pos >= 0 Then
                        Return True
                    End If
                    pi_ErrDbNo = li_i
                    Return False
                End If
                Return True
            End If
        Next
        Return True
    End Function
    '-------------------------------------------------------------
    '*　SQL文先頭のデータベース番号指定を解析
    '-------------------------------------------------------------
    Private Function ExtractDbNo(ByVal ps_FldStr As String, ByVal pi_DefDbNo As Integer, ByRef ps_RetStr As String) As Integer
        '-------------------------------------------------------------
        '   <n>... 又は $(n)...    (n=DB番号, M=Master, W=Work)
        '   --戻り値
        '       ps_RetStr データベース番号指定が除かれた文
        '       0～9      データベース番号
        '-------------------------------------------------------------
        Dim li_Rerurn As Integer
        Dim ls_DBNoStr As String
        li_Rerurn = 0
        ls_DBNoStr = ""
        ' The input is trimmed first, so the prefix must be the first non-blank characters.
        ' Example: "<W> select ..." reads "W", maps it to 9 and strips the 3-character prefix.
        ' "$(7)select ..." gives 7 with 4 characters stripped. "$(STATUS)..." has "A" at position
        ' 3 rather than ")", so it is not taken as a slot and passes through whole on the default.
        ps_FldStr = ps_FldStr.Trim
        ' Fragments shorter than three characters are treated as empty: the returned text is
        ' blanked and the default slot used.
        If ps_FldStr.Length < 3 Then
            ' 文字列の長さが３未満
            ps_RetStr = ""
            Return pi_DefDbNo
        End If
        If ps_FldStr.Substring(0, 1) = "<" And ps_FldStr.Substring(2, 1) = ">" Then
            ls_DBNoStr = ps_FldStr.Substring(1, 1).ToUpper
            If ls_DBNoStr = "M" Then ls_DBNoStr = MasterDbNo.ToString.Trim
            If ls_DBNoStr = "W" Then ls_DBNoStr = WorkDbNo.ToString.Trim
            li_Rerurn = mSqlBuilder.atCInt(ls_DBNoStr)
            ps_RetStr = mSqlBuilder.AtSQL_接続文字列取出(mSqlBuilder.atStrLeftDell(ps_FldStr, 3))
            ' A number outside 0–9 falls back to the default slot, although the prefix is still
            ' removed from the returned text.
            If li_Rerurn < 0 Or li_Rerurn > 9 Then li_Rerurn = pi_DefDbNo
        ElseIf ps_FldStr.Substring(0, 2) = "$(" And ps_FldStr.Substring(3, 1) = ")" Then
            ls_DBNoStr = ps_FldStr.Substring(2, 1).ToUpper
            If ls_DBNoStr = "M" Then ls_DBNoStr = MasterDbNo.ToString.Trim
            If ls_DBNoStr = "W" Then ls_DBNoStr = WorkDbNo.ToString.Trim
            li_Rerurn = mSqlBuilder.atCInt(ls_DBNoStr)
            ps_RetStr = mSqlBuilder.AtSQL_接続文字列取出(mSqlBuilder.atStrLeftDell(ps_FldStr, 4))
            If li_Rerurn < 0 Or li_Rerurn > 9 Then li_Rerurn = pi_DefDbNo
        Else
            ' 番号指定以外
            ps_RetStr = ps_FldStr
            li_Rerurn = pi_DefDbNo
        End If
        Return li_Rerurn
    End Function
    '-------------------------------------------------------------
    '*　SQL文実行（全件）
    '-------------------------------------------------------------
    Private Function RunStatements(ByRef pat_Db() As DbSlot, ByVal pib_Exec As Boolean, ByRef pst_Ana() As SqlStatement, ByRef pi_Target As Integer, _
                                   ByRef pcl_Printer As TablePrinter, ByRef ps_LogFilePath As String, ByVal ps_LogFolder As String, ByVal ps_SqlFilePath As String, _
                                   ByRef ps_ColTitles As String, ByRef ps_ColFormats As String, ByRef ps_PaperSet As String, ByRef ps_FileTitle As String, _
                                   Optional ByRef pdg_dgv As DataGridView = Nothing, _
                                   Optional ByRef ps_OutFile As String = Nothing, _
                                   Optional ByRef plbl_msg As System.Windows.Forms.Label = Nothing, _
                                   Optional ByRef pvo_ErrMsgStr As Object = Nothing) As Integer
        '-------------------------------------------------------------
        '* Sql文実行
        '   --機能
        '       実行順に従ってsql文又はコマンドを実行し、
        '       Logへメッセージを残したり、Gridへの出力等を行う
        '   --戻り値
        '　　　< 0  実行時のエラー発生
        '-------------------------------------------------------------
        Dim li_Ret As Integer
        Dim ls_MsgText As String
        Dim ldt_Table As DataTable
        Dim lib_TableOnly As Boolean
        Dim li_ErrCnt As Integer
        Dim li_StartTickCnt As Integer
        Dim lib_OpenAfter As Boolean
        Dim ls_SqlChk As String
        li_Ret = 0
        ls_MsgText = ""
        li_ErrCnt = 0
        lib_TableOnly = False
        ldt_Table = Nothing
        li_StartTickCnt = 0
        lib_OpenAfter = True
        ls_SqlChk = ""
        ' Clears the $(STATUS) prefix so a new run starts without the previous run's label text.
        mStatusPrefix = ""
        ' Captured before the loop and written back after it, so paper settings applied by a
        ' printer select during this run do not carry over into the next one.
        mSavedSettings = mExecutionState.SettingsSummary
        ' A Nothing log path, as when ExecuteStatements runs before any ExecuteWithInputs, falls
        ' back to the Log folder's execution log, archived first.
        If ps_LogFilePath Is Nothing Then
            ps_LogFilePath = ps_LogFolder & "\" & ExeLogFileName ' ログファイル
            mFileManager.ArchiveFile(ps_LogFilePath, 20)
        End If
        ' Nothing means the SQL had no non-blank fragment. This returns 0, not an error code.
        If pst_Ana Is Nothing Then
            pvo_ErrMsgStr = "実行すべきSQL文がありません。"
            mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
            Return 0
        End If
        ls_MsgText = "********************************************************************** 開始 " & mSqlBuilder.atGetNow日時文字列()
        mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
        ls_MsgText = "* SQL文実行  " & ps_SqlFilePath
        mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
        ls_MsgText = "**********************************************************************"
        mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
        lib_TableOnly = False
        li_ErrCnt = 0
        ' Clears the printer object's data before the first statement, so rows from an earlier run
        ' are not previewed again.
        pcl_Printer.ResetData("", "")
        ' Statements run strictly in array order. Each uses the target, output file, column
        ' settings and open-after flag left by earlier statements in this run, so setting commands
        ' must come before the select they affect.
        For ln_ScrNo As Integer = 0 To pst_Ana.Length - 1
            ' The blank test ignores line breaks, so a statement blanked by ApplyInputValues is
            ' skipped without any log entry.
            ls_SqlChk = mSqlBuilder.atReplaceLS(pst_Ana(ln_ScrNo).Sql, vbCrLf, "")
            If ls_SqlChk.Trim <> "" Then
                ' Log文作成
                ls_MsgText = "=====================================================================  "
                mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
                ls_MsgText = "= No=" & ln_ScrNo & "  DB番号=" & pst_Ana(ln_ScrNo).DbNo & "     S=" & mSqlBuilder.atGetNow日時文字列()
                mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
                ls_MsgText = "= OutFile=" & ps_OutFile
                mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
                ls_MsgText = "====================================================================="
                mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
                mFileManager.WriteLog(ps_LogFilePath, pst_Ana(ln_ScrNo).OriginalText, True, False, "shift_jis")
                ls_MsgText = "--- 実行SQL文 ----------------------------------------------------------------"
                mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
                ls_MsgText = mSqlBuilder.AtSQL_接続文字列表示整形(pst_Ana(ln_ScrNo).Sql)
                mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
                ' TickCount is masked to non-negative values. The elapsed time is logged only for
                ' statements that did not fail.
                li_StartTickCnt = System.Environment.TickCount And Integer.MaxValue ' 処理時間計測開始時間
                li_Ret = RunStatement(pat_Db, pib_Exec, pst_Ana(ln_ScrNo), pi_Target, pcl_Printer, lib_TableOnly, ldt_Table, _
                                      ps_LogFilePath, ps_LogFolder, ps_SqlFilePath, ps_ColTitles, ps_ColFormats, ps_PaperSet, ps_FileTitle, _
                                      pdg_dgv, ps_OutFile, plbl_msg, pvo_ErrMsgStr, lib_OpenAfter)
                ' The first negative result stops the run, so li_ErrCnt never exceeds 1 and the
                ' function returns 1 or -1. Zero and positive results, such as a declined label
                ' print, let the loop continue.
                If li_Ret < 0 Then
                    li_ErrCnt = li_ErrCnt + 1
                    ls_MsgText = "【結果:処理中断】rt=" & li_Ret & "    累積エラー件数=" & li_ErrCnt & vbCrLf & pvo_ErrMsgStr
                    mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
                    Exit For
                End If
                ls_MsgText = "★処理時間(" & ln_ScrNo & ")= " & (System.Environment.TickCount And Integer.MaxValue) - li_StartTickCnt & " ms"
                mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
                ls_MsgText = "-------------------------------------------------------------------"
                mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
            End If
        Next
        ' 実行中に変更された印刷設定を元に戻す
        mExecutionState.SettingsSummary = mSavedSettings

        ls_MsgText = "------------------------------------------------------------------- "
        mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
        If li_ErrCnt > 0 Then
            ls_MsgText = "【★ 結果エラー発生】 エラー件数=" & li_ErrCnt & _
                         "   終了 " & mSqlBuilder.atGetNow日時文字列()
            mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
            Return -1 * li_ErrCnt
        Else
            ls_MsgText = "【〇 正常終了】 エラー件数=" & li_ErrCnt & _
                         "   終了 " & mSqlBuilder.atGetNow日時文字列()
            mFileManager.WriteLog(ps_LogFilePath, ls_MsgText, True, False, "shift_jis")
            Return 1
        End If
    End Function
    '-------------------------------------------------------------
    '*　SQL文実行（１件）
    '-------------------------------------------------------------
    Private Function RunStatement(ByRef pat_Db() As DbSlot, ByVal pib_Exec As Boolean, ByVal pst_Sql As SqlStatement, ByRef pi_Target As Integer, _
                                  ByRef pcl_Printer As TablePrinter, ByRef pib_TableOnly As Boolean, ByRef pdt_Table As DataTable, _
                                  ByVal ps_LogFilePath As String, ByVal ps_LogFolder As String, ByVal ps_SqlFilePath As String, _
                                  ByRef ps_ColTitles As String, ByRef ps_ColFormats As String, ByRef ps_PaperSet As String, ByRef ps_FileTitle As String, _
                                  Optional ByRef pdg_dgv As DataGridView = Nothing, _
                                  Optional ByRef ps_OutFile As String = Nothing, _
                                  Optional ByRef plbl_msg As System.Windows.Forms.Label = Nothing, _
                                  Optional ByRef pvo_ErrMsgStr As Object = Nothing, _
                                  Optional ByRef pib_OpenAfter As Boolean = True) As Integer
        '-------------------------------------------------------------
        '* Sql文又はコマンドの実行
        '   --引数
        '       pib_Exec    False:実行しない  True:実行する
        '       pi_Target   select文の出力先
        '-------------------------------------------------------------
        Dim lb_BreakFlg As Boolean
        Dim li_PcCunt As Integer = 0
        Dim ls_Kind As String
        Dim li_XlsProg As Integer
        Dim ls_SqlBody As String
        Dim lsa_Dest() As String
        Dim li_ErrDbNo As Integer
        Dim ls_ResMsg As String
        Dim ls_ProgName As String
        Dim lb_WhUse As Boolean
        Dim ls_SqlSet As String
        Dim lb_FixFlg As Boolean = False
        Dim li_UseMode As Integer
        Dim ls_JtFldStr As String
        Dim ls_ProgArg As String
        Dim lb_PrUse As Boolean = False
        Dim ls_Reason As String = ""
        lb_WhUse = False
        li_UseMode = 0
        ls_ResMsg = ""
        ls_ProgName = ""
        ls_ProgArg = ""
        ls_JtFldStr = ""
        ls_SqlBody = ""
        li_ErrDbNo = 0
        ls_SqlSet = ""
        ls_Kind = ""
        lsa_Dest = New String() {}
        li_XlsProg = 0
        ' Cleared first, so a message left by an earlier statement is not reported for this one.
        pvo_ErrMsgStr = ""
        ' An empty Sql counts as success.
        If pst_Sql.Sql.Trim = "" Then Return 1
        ' Classification runs on OriginalText minus its prefix, before variable substitution, so
        ' values entered by the user do not change which branch is taken.
        li_PcCunt = ExtractDbNo(pst_Sql.OriginalText, 0, ls_SqlBody)
        ' AtSQL_SQL文検査 returns the kind, and through its ByRef arguments the use mode and the
        ' flags tested below. The mode then selects select handling (1), into handling (2) or
        ' command handling (above 2).
        ls_Kind = CStr(mSqlBuilder.AtSQL_SQL文検査(ls_SqlBody, li_UseMode, lb_FixFlg, lb_WhUse, lb_PrUse, lb_BreakFlg, ls_Reason))
        '-------------------------------------------------------------
        '* 更新命令の確認
        '-------------------------------------------------------------
        If li_UseMode < 999 Then
            ' Slots 0–5 are read-only, and a kind of 1 is refused outright there. Slots 6–9 accept
            ' updates, but refuse a statement when the checker sets the break flag or lb_PrUse.
            ' The message for that case speaks of an updating command after the start of the
            ' statement.
            If pst_Sql.DbNo < 6 Then
                If CDbl(ls_Kind) = 1 Then
                    pvo_ErrMsgStr = "★Err SQL文に更新可能な命令が含まれています。  理由=" & ls_Reason
                    mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                    MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & vbCrLf & "SQL文に更新可能な命令が含まれています。" & vbCrLf & vbCrLf & "理由=" & ls_Reason & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return -1
                End If
            Else
                If lb_BreakFlg Or lb_PrUse Then
                    pvo_ErrMsgStr = "★Err SQL文の先頭以外に、更新可能な命令が含まれています。  理由=" & ls_Reason
                    mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                    MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & vbCrLf & "SQL文の先頭以外に、更新可能な命令が含まれています。" & vbCrLf & vbCrLf & "理由=" & ls_Reason & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return -1
                End If
            End If
            '-------------------------------------------------------------
            '* into文で参照する外部DBの接続文字列確認
            '-------------------------------------------------------------
            If mSqlBuilder.atIndexOfLS(pst_Sql.OriginalText, " INTO ") >= 0 Then
                If Not CheckIntoTargets(pst_Sql.OriginalText, li_ErrDbNo) Then
                    pvo_ErrMsgStr = "★Err 外部DB参照の接続文字列が ＤＳＮ 形式になっていない。DB番号= " & li_ErrDbNo & "  接続文字列=" & mSqlBuilder.AtSQL_接続文字列表示整形(pat_Db(li_ErrDbNo).ConnectionString)
                    mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                    MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & vbCrLf & "SQL文が下記のDB番号を参照していますが、外部DB参照の接続文字列が ＤＳＮ 形式になっていない。" & vbCrLf & vbCrLf & "DB番号= " & li_ErrDbNo & vbCrLf & "  接続文字列=" & mSqlBuilder.AtSQL_接続文字列表示整形(pat_Db(li_ErrDbNo).ConnectionString), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return -1
                End If
            End If
        End If
        Dim ls_Ext As String
        Dim ls_Title As String
        Dim lpr_Proc As System.Diagnostics.Process
        Try
            ' Resetting the label to the $(STATUS) prefix before each statement keeps the previous
            ' statement's progress text from lingering.
            If Not plbl_msg Is Nothing Then plbl_msg.Text = mStatusPrefix
            If li_UseMode = 1 Then
                '-------------------------------------------------------------
                '* select文実行
                '-------------------------------------------------------------
                If pib_TableOnly Then
                    pdt_Table = Nothing
                    Return mDataHelper.GetToDT(pat_Db(pst_Sql.DbNo).Connection, pst_Sql.Sql, pdt_Table)
                End If
                Select Case pi_Target
                    Case ScreenTarget
                        ' Screen output needs a grid. With pib_Exec False no query runs, and the
                        ' grid is left as it was.
                        If Not pdg_dgv Is Nothing Then
                            ls_ResMsg = ""
                            If pib_Exec Then
                                ' ImportHelpers.MaxRetryCount is passed through to WriteToDGV. Its
                                ' message becomes pvo_ErrMsgStr even when the call succeeds.
                                li_PcCunt = mDataHelper.WriteToDGV(pat_Db(pst_Sql.DbNo).Connection, pst_Sql.Sql, pdg_dgv, True, plbl_msg, ls_ResMsg, ImportHelpers.MaxRetryCount, True)
                            End If
                            pvo_ErrMsgStr = ls_ResMsg
                            Return li_PcCunt
                        End If
                        pvo_ErrMsgStr = "★Err データグリッドに出力失敗しました。"
                        mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                        MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & vbCrLf & "データグリッドに出力失敗 ｺﾝﾄﾛｰﾙが指定されていない" & vbCrLf & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return -1
                    Case PrinterTarget
                        ' The paper settings, column titles and column formats gathered by earlier
                        ' commands are applied just before loading, so those commands must precede
                        ' the select.
                        pcl_Printer.SettingsSummary = ps_PaperSet
                        pcl_Printer.AssignColumnTitles(ps_ColTitles)
                        pcl_Printer.AssignColumnFormats(ps_ColFormats)
                        li_PcCunt = pcl_Printer.LoadData(pat_Db(pst_Sql.DbNo).Connection, pst_Sql.Sql, False, plbl_msg)
                        ' A zero or negative count is returned without a preview, and
                        ' RunStatements stops only on the negative ones.
                        If li_PcCunt <= 0 Then
                            Return li_PcCunt
                        End If
                        '-------------------------------------------------------------
                        ' プリント
                        '-------------------------------------------------------------
                        pcl_Printer.PreviewReport(ps_FileTitle)
                        Return 1
                    Case ExcelTarget
                        If Not ps_OutFile Is Nothing Then
                            ' Only the .XLS extension is accepted, compared upper-cased. Any other
                            ' extension, .xlsx included, is rejected with -1.
                            ls_Ext = System.IO.Path.GetExtension(ps_OutFile).ToUpper
                            If ls_Ext = ".XLS" Then
                                If pib_Exec Then
                                    ' The statement is collapsed by AtSQL_一行化 before being handed
                                    ' to SQLToXls.
                                    pst_Sql.Sql = mSqlBuilder.AtSQL_一行化(pst_Sql.Sql)
                                    li_PcCunt = mDbAccess.SQLToXls(pat_Db(pst_Sql.DbNo).Connection, pst_Sql.Sql, ps_OutFile, ls_ResMsg, plbl_msg)
                                    If li_PcCunt < 0 Then
                                        pvo_ErrMsgStr = "★Err エクセル出力失敗" & vbCrLf & ls_ResMsg
                                        Return -1
                                    End If
                                    ' pib_OpenAfter is False after a destination command whose
                                    ' second item starts with S, and then formatting and opening
                                    ' are both skipped.
                                    If pib_OpenAfter Then
                                        ' エクセルの書式設定
                                        If Not ImportHelpers.EnableFlag Then
                                            ' Formatting only happens while
                                            ' ImportHelpers.EnableFlag is False. XlsFixLine 2
                                            ' writes a title taken from the file name plus a
                                            ' timestamp, 1 formats without a title, and any other
                                            ' value leaves the file as written.
                                            Select Case AppGlobals.XlsFixLine
                                                Case 2
                                                    ls_Title = System.IO.Path.GetFileNameWithoutExtension(ps_OutFile)
                                                    li_XlsProg = mExcelExporter.WriteExcelFile(ps_OutFile, ls_Title, "", "", "", _
                                                    mSqlBuilder.atGetNow日時文字列(), plbl_msg, False, 14, True, 1, 1)
                                                Case 1
                                                    li_XlsProg = mExcelExporter.WriteExcelFile(ps_OutFile, "", "", "", "", _
                                                    "", Nothing, False, 14, True, 1, 1)
                                            End Select
                                            ' A negative result from the formatter is only
                                            ' reported on the label; the row count is still
                                            ' returned.
                                            If li_XlsProg < 0 Then
                                                If Not plbl_msg Is Nothing Then
                                                    plbl_msg.Text = "エクセルがインストールされていません。"
                                                End If
                                            End If
                                        End If
                                        Try
                                            ' The file is opened through its association. If that
                                            ' throws, a message is shown and the run continues.
                                            ClsAtFileIO.at関連付け起動("""" & ps_OutFile & """")
                                        Catch ex As Exception
                                            MessageBox.Show("エクセルがインストールされていません。", "エラーメッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End Try
                                    End If
                                    Return li_PcCunt
                                End If
                                ' With pib_Exec False the branch reports success without writing
                                ' any file.
                                Return 1
                            End If
                            pvo_ErrMsgStr = "★Err エクセル出力失敗 拡張子が XLS でない"
                            mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                            MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & vbCrLf & "エクセル出力失敗 エクセル出力失敗 拡張子が XLS でない" & vbCrLf & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return -1
                        End If
                        pvo_ErrMsgStr = "★Err エクセル出力失敗 ファイルが指定されていない"
                        mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                        MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & vbCrLf & "エクセル出力失敗 ファイルが指定されていない" & vbCrLf & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return -1
                    Case CsvTarget
                        If Not ps_OutFile Is Nothing Then
                            If pib_Exec Then
                                ' The CSV is written comma-separated, double-quoted and in
                                ' shift_jis, with the remaining options passed as literals.
                                li_PcCunt = mCsvService.ExportCsv(pat_Db(pst_Sql.DbNo).Connection, pst_Sql.Sql, ps_OutFile, ",", """", "", True, 0, "", ls_ResMsg, plbl_msg, "shift_jis")
                                If li_PcCunt < 0 Then
                                    pvo_ErrMsgStr = "★Err ＣＳＶ出力失敗" & vbCrLf & ls_ResMsg
                                    mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                                    MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & vbCrLf & "ＣＳＶ出力失敗" & vbCrLf & ls_ResMsg & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Return -1
                                End If
                                If pib_OpenAfter Then
                                    ' Notepad.exe is opened on the written file unless a
                                    ' destination command asked to suppress opening.
                                    System.Diagnostics.Process.Start("Notepad.exe", """" & ps_OutFile & """")
                                End If
                                Return li_PcCunt
                            End If
                            Return 1
                        End If
                        pvo_ErrMsgStr = "★Err CSV出力失敗 ファイルが指定されていない"
                        mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                        MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & vbCrLf & "CSV出力失敗 ファイルが指定されていない" & vbCrLf & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return -1
                    Case DirectTarget
                        ' The table lands in a local of RunStatements, so it is not passed back to
                        ' the Execute methods' callers.
                        pdt_Table = Nothing
                        Return mDataHelper.GetToDT(pat_Db(pst_Sql.DbNo).Connection, pst_Sql.Sql, pdt_Table)
                End Select
                ' Reached when pi_Target matches none of the codes. No Return follows, so control
                ' falls through. With pib_Exec False the result is 1. Otherwise a select on slots
                ' 6–9 reaches the generic SQLExe branch, and one on slots 0–5 ends in the
                ' unknown-command error.
                pvo_ErrMsgStr = "★Err select文の出力先媒体が指定されていません。"
                mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & vbCrLf & "select文の出力先媒体が指定されていません。 " & vbCrLf & vbCrLf & _
                 "データグリッド、又は、ファイル出力のどちら？" & vbCrLf & vbCrLf & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If li_UseMode = 2 Then
                '-------------------------------------------------------------
                '* Sql文into文
                '-------------------------------------------------------------
                If Not plbl_msg Is Nothing Then
                    plbl_msg.Text = mStatusPrefix & "データ抽出中(into)。。" & pst_Sql.OriginalText
                    plbl_msg.Refresh()
                End If
                If pib_Exec Then
                    ' SQLExe results of -8 or higher count as success; only values below -8 are
                    ' treated as failure.
                    li_PcCunt = mDbAccess.SQLExe(pat_Db(pst_Sql.DbNo).Connection, pst_Sql.Sql, ls_ResMsg)
                    If li_PcCunt < -8 Then
                        If Not plbl_msg Is Nothing Then plbl_msg.Text = mStatusPrefix & "データ抽出中(into)失敗   " & mSqlBuilder.AtSQL_接続文字列表示整形(ls_ResMsg)
                        pvo_ErrMsgStr = "★Err データ抽出中(into)失敗" & vbCrLf & ls_ResMsg
                        mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                        MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & vbCrLf & "データ抽出中(into)失敗" & vbCrLf & ls_ResMsg & vbCrLf & vbCrLf & pst_Sql.OriginalText, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return -1
                    End If
                    If Not plbl_msg Is Nothing Then
                        plbl_msg.Text = mStatusPrefix & "データ抽出中(into)正常終了   " & pst_Sql.OriginalText
                    End If
                    Return 1
                End If
                Return 1
            End If
            ' With pib_Exec False, commands are neither run nor parsed, so even $(DESTINATION)
            ' leaves the target unchanged.
            If Not pib_Exec Then Return 1
            ' Example: "$(CREATETABLE) 8^Items^9^ItemsCopy^D;" hands "8^Items^9^ItemsCopy^D" to
            ' CreateTableCommand. That means source slot 8, table Items, destination slot 9, table
            ' ItemsCopy, with the drop flag set.
            If li_UseMode > 2 And pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdCreateTable) = 0 Then
                '-------------------------------------------------------------
                '* テーブル新規作成
                '-------------------------------------------------------------
                ls_SqlSet = ""
                ls_JtFldStr = mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdCreateTable).Trim
                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim
                li_PcCunt = CreateTableCommand(ls_JtFldStr, ls_SqlSet, pvo_ErrMsgStr)
                mFileManager.WriteLog(ps_LogFilePath, ls_SqlSet, True, False, "shift_jis")

                ' ps_SqlSet, the text accumulated by the command, is always logged. The error text
                ' is logged only when it is not blank.
                If pvo_ErrMsgStr.Trim <> "" Then
                    mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                End If
                Return li_PcCunt
            End If
            ' Example: "$(RECORDADD) 0^select * from T^9^Copy^O" hands RecordAddCommand source
            ' slot 0, the select, destination slot 9, table Copy, and the overwrite flag.
            If li_UseMode > 2 And pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdRecordAdd) = 0 Then
                '-------------------------------------------------------------
                '* Recordの追加
                '-------------------------------------------------------------
                ls_SqlSet = ""
                ls_JtFldStr = mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdRecordAdd).Trim
                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim
                li_PcCunt = RecordAddCommand(ls_JtFldStr, ls_SqlSet, pvo_ErrMsgStr, plbl_msg)
                mFileManager.WriteLog(ps_LogFilePath, ls_SqlSet, True, False, "shift_jis")

                If pvo_ErrMsgStr.Trim <> "" Then
                    mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                End If
                Return li_PcCunt
            End If
            ' Example: "$(DESTINATION) csv,s" upper-cases to "CSV,S". The target becomes CsvTarget
            ' and the file becomes mOutFolder\<base name>.csv, and the S stops Notepad opening
            ' afterwards.
            If li_UseMode > 2 And (pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdDestination) = 0 Or pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdOutput) = 0) Then
                '-------------------------------------------------------------
                '* select文の出力先指定
                '-------------------------------------------------------------
                If pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdDestination) = 0 Then
                    ls_JtFldStr = mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdDestination).Trim
                ElseIf pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdOutput) = 0 Then
                    ls_JtFldStr = mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdOutput).Trim
                Else
                    ls_JtFldStr = ""
                End If

                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim.ToUpper
                lsa_Dest = Split(ls_JtFldStr, ",")
                If lsa_Dest.Length < 1 Then
                    Return 0
                End If
                ' 出力後に開かない指定
                If lsa_Dest.Length >= 2 Then
                    ' pib_OpenAfter is ByRef to RunStatements' flag, which starts True for each
                    ' run. Once suppressed, opening stays suppressed for every later statement in
                    ' that run.
                    If lsa_Dest(1).Substring(0, 1) = "S" Then pib_OpenAfter = False
                End If

                Select Case lsa_Dest(0)
                    Case "SCREEN"
                        pi_Target = ScreenTarget
                    Case "EXCEL"
                        pi_Target = ExcelTarget
                    Case "CSV"
                        pi_Target = CsvTarget
                    Case "PRINTER"
                        pi_Target = PrinterTarget
                    ' An unrecognised word falls back to its first letter. A letter other than S,
                    ' E, C or P leaves the target unchanged.
                    Case Else
                        lsa_Dest(0) = mSqlBuilder.atStrLeft(lsa_Dest(0), 1)
                        Select Case lsa_Dest(0)
                            Case "S" : pi_Target = ScreenTarget
                            Case "E" : pi_Target = ExcelTarget
                            Case "C" : pi_Target = CsvTarget
                            Case "P" : pi_Target = PrinterTarget
                        End Select
                End Select
                ' Screen and printer targets keep the current output file. Excel and CSV targets
                ' replace it, so a file given by the caller is overridden.
                Select Case pi_Target
                    Case ExcelTarget ' EXCEL
                        ps_OutFile = mOutFolder & "\" & mFileBaseName & ".xls"
                    Case CsvTarget ' CSV
                        ps_OutFile = mOutFolder & "\" & mFileBaseName & ".csv"
                End Select
                Return 1
            End If
            If li_UseMode > 2 And pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdFileTitle) = 0 Then
                '-------------------------------------------------------------
                '* 出力ファイルタイトル指定
                '-------------------------------------------------------------
                ls_JtFldStr = mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdFileTitle).Trim
                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim
                ' This ByRef argument is mFileBaseName in both Execute methods, so a later
                ' $(DESTINATION) names its output file after the new title.
                ps_FileTitle = ls_JtFldStr
                Return 1
            End If
            If li_UseMode > 2 And pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdColTitle) = 0 Then
                '-------------------------------------------------------------
                '* 出力カラムタイトル指定
                '-------------------------------------------------------------
                ls_JtFldStr = mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdColTitle).Trim
                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim
                ps_ColTitles = ls_JtFldStr
                Return 1
            End If
            If li_UseMode > 2 And pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdColFormat) = 0 Then
                '-------------------------------------------------------------
                '* 出力カラム表示フォーマット
                '-------------------------------------------------------------
                ls_JtFldStr = mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdColFormat).Trim
                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim
                ps_ColFormats = ls_JtFldStr
                Return 1
            End If
            If li_UseMode > 2 And pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdPaperSet) = 0 Then
                '-------------------------------------------------------------
                '* 印刷用紙設定
                '-------------------------------------------------------------
                ls_JtFldStr = mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdPaperSet).Trim
                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim
                ps_PaperSet = ls_JtFldStr
                Return 1
            End If
            If li_UseMode > 2 And pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdStatus) = 0 Then
                '-------------------------------------------------------------
                '* 状況表示
                '-------------------------------------------------------------
                ls_JtFldStr = ExpandLineBreaks(mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdStatus).Trim)
                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim
                ' The text, with CRLF markers expanded, plus a full-width separator becomes the
                ' prefix of later progress messages.
                mStatusPrefix = ls_JtFldStr & "： "
                If Not plbl_msg Is Nothing Then
                    plbl_msg.Text = ls_JtFldStr
                    plbl_msg.Refresh()
                End If
                Return 1
            End If
            If li_UseMode > 2 And pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdShell) = 0 Then
                '-------------------------------------------------------------
                '* 外部プログラム実行（終了待ち）
                '-------------------------------------------------------------
                If Not plbl_msg Is Nothing Then
                    plbl_msg.Text = mStatusPrefix & "外部プログラム実行中。。" & pst_Sql.OriginalText
                    plbl_msg.Refresh()
                End If
                ls_JtFldStr = mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdShell).Trim
                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim
                ' The program is everything before the first space and the remainder is its
                ' argument string, so the program path itself cannot contain a space.
                ls_ProgName = mSqlBuilder.atStrSpritLeft(ls_JtFldStr, " ").Trim
                ls_ProgArg = mSqlBuilder.atStrSpritRight(ls_JtFldStr, " ").Trim
                lpr_Proc = System.Diagnostics.Process.Start(ls_ProgName, ls_ProgArg)
                ' The run blocks on the calling thread until the started program exits.
                lpr_Proc.WaitForExit()
                If Not plbl_msg Is Nothing Then
                    plbl_msg.Text = mStatusPrefix & "外部プログラム実行修了   " & pst_Sql.OriginalText
                    plbl_msg.Refresh()
                End If
                Return 1
            End If
            If li_UseMode > 2 And pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdRunShell) = 0 Then
                '-------------------------------------------------------------
                '* 外部プログラム実行（終了待ちなし）
                '-------------------------------------------------------------
                If Not plbl_msg Is Nothing Then
                    plbl_msg.Text = mStatusPrefix & "外部プログラム実行中。。" & pst_Sql.OriginalText
                    plbl_msg.Refresh()
                End If
                ls_JtFldStr = mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdRunShell).Trim
                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim
                ls_ProgName = mSqlBuilder.atStrSpritLeft(ls_JtFldStr, " ").Trim
                ls_ProgArg = mSqlBuilder.atStrSpritRight(ls_JtFldStr, " ").Trim
                ' RUNSHELL does not wait, so the "finished" label text appears right after the
                ' start.
                System.Diagnostics.Process.Start(ls_ProgName, ls_ProgArg)
                If Not plbl_msg Is Nothing Then
                    plbl_msg.Text = mStatusPrefix & "外部プログラム実行修了   " & pst_Sql.OriginalText
                    plbl_msg.Refresh()
                End If
                Return 1
            End If
            If li_UseMode > 2 And pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdSpc9) = 0 Then
                '-------------------------------------------------------------
                '* テプラ ラベル印刷
                '-------------------------------------------------------------
                If Not plbl_msg Is Nothing Then
                    plbl_msg.Text = mStatusPrefix & "テプラ ラベル印刷中。。" & pst_Sql.OriginalText
                    plbl_msg.Refresh()
                End If
                ls_JtFldStr = mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdSpc9).Trim
                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim
                ' PrintTepraLabel returns 0 when the user declines its confirmation, which does
                ' not stop the run, and -1 on errors, which does.
                li_PcCunt = PrintTepraLabel(ls_JtFldStr, ps_LogFilePath, pvo_ErrMsgStr)
                If Not plbl_msg Is Nothing Then
                    If li_PcCunt > 0 Then
                        plbl_msg.Text = mStatusPrefix & "テプラ 印刷修了   " & pst_Sql.OriginalText
                    Else
                        plbl_msg.Text = CStr(pvo_ErrMsgStr)
                    End If
                    plbl_msg.Refresh()
                End If
                Return li_PcCunt
            End If
            '-------------------------------------------------------------
            '* メッセージ表示
            '-------------------------------------------------------------
            If li_UseMode > 2 And pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdMessage) = 0 Then
                ls_JtFldStr = ExpandLineBreaks(mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdMessage).Trim)
                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim
                MessageBox.Show(ls_JtFldStr, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return 1
            End If
            If li_UseMode > 2 And pst_Sql.Sql.Trim.ToUpper.IndexOf(CmdYnMessage) = 0 Then
                ls_JtFldStr = ExpandLineBreaks(mSqlBuilder.atStrSpritRight(pst_Sql.Sql, CmdYnMessage).Trim)
                ls_JtFldStr = mSqlBuilder.atStrRightIsDell(ls_JtFldStr, ";").Trim
                ' Works as a gate: any answer but Yes returns -1, and RunStatements stops there.
                li_PcCunt = MessageBox.Show(ls_JtFldStr, "", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If li_PcCunt <> DialogResult.Yes Then
                    Return -1
                End If
                Return 1
            End If
            '-------------------------------------------------------------
            '* その他のＳＱＬ文を実行
            '-------------------------------------------------------------
            If pst_Sql.DbNo >= 6 Then
                If Not plbl_msg Is Nothing Then
                    plbl_msg.Text = mStatusPrefix & "その他のＳＱＬ文実行中。。" & pst_Sql.OriginalText
                    plbl_msg.Refresh()
                End If
                If pib_Exec Then
                    li_PcCunt = mDbAccess.SQLExe(pat_Db(pst_Sql.DbNo).Connection, pst_Sql.Sql, ls_ResMsg)
                    If li_PcCunt < -8 Then
                        ' For use modes 3, 6, 7 and 8, a failure below -8 is tolerated and
                        ' reported as success, with no log entry.
                        If li_UseMode = 3 Or li_UseMode = 6 Or li_UseMode = 7 Or li_UseMode = 8 Then
                            Return 1
                        End If
                        If Not plbl_msg Is Nothing Then plbl_msg.Text = mStatusPrefix & "その他のＳＱＬ文 実行失敗   " & ls_ResMsg
                        pvo_ErrMsgStr = "★Err その他のＳＱＬ文 実行失敗" & vbCrLf & ls_ResMsg
                        mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
                        MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & vbCrLf & "その他のＳＱＬ文 実行失敗" & vbCrLf & ls_ResMsg & vbCrLf & vbCrLf & pst_Sql.OriginalText, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return -1
                    End If
                    If Not plbl_msg Is Nothing Then plbl_msg.Text = mStatusPrefix & "その他のＳＱＬ文正常終了   " & pst_Sql.OriginalText
                    Return 1
                End If
                Return 1
            End If
            pvo_ErrMsgStr = "★Err 意味不明の実行不可のコマンドです。"
            mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
            MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & "意味不明の実行不可のコマンドです。" & vbCrLf & pst_Sql.OriginalText, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        Catch ex As Exception
            ' Any exception in the dispatch, such as a failed process start, becomes -1 with the
            ' message logged and shown.
            pvo_ErrMsgStr = "★Err 想定外のエラーです。" & ex.Message
            mFileManager.WriteLog(ps_LogFilePath, CStr(pvo_ErrMsgStr), True, False, "shift_jis")
            MessageBox.Show("<< SQL実行時エラー >>" & vbCrLf & "想定外のエラーです。" & vbCrLf & pst_Sql.OriginalText & vbCrLf & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function
    '-------------------------------------------------------------
    '* テプラ印刷
    '-------------------------------------------------------------
    Private Function PrintTepraLabel(ByVal ps_Comma As String, ByVal ps_Path As String, ByRef ps_ErrMsg As String) As Integer
        Dim ls_ComArr() As String
        Dim li_RtCd As Integer
        Dim li_MsgRt As Integer
        Dim ls_CmStr As String = ""
        ' Fields are comma-separated: program, template, CSV data, optional speed (default "1"),
        ' and optional advance setting. The first three must name existing files. Example:
        ' "prog.exe,lbl.tpl,data.csv" builds the command line "/pt lbl.tpl,data.csv,1 " with an
        ' empty advance part.
        Dim ls_timewait As String = "1"
        Dim ls_advance As String = ""
        '------------------------------------------------------------------
        ' 　パラメータ解析
        '------------------------------------------------------------------
        ls_ComArr = Split(ps_Comma, ",")
        If ls_ComArr.Length < 3 Then
            ps_ErrMsg = "【テプラ 印刷エラー】プログラム 又は テンプレートファイルが設定されていません。 パラメータ= " & ps_Comma
            mFileManager.WriteLog(ps_Path, ps_ErrMsg, True, False, "shift_jis")
            MessageBox.Show(ps_ErrMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        '------------------------------------------------------------------
        ' ファイル存在確認
        '------------------------------------------------------------------
        If Not System.IO.File.Exists(ls_ComArr(0)) Then
            ps_ErrMsg = "【テプラ 印刷エラー】印刷用SPC9xx.exe ファイルが存在しません。   File= " & ls_ComArr(0)
            mFileManager.WriteLog(ps_Path, ps_ErrMsg, True, False, "shift_jis")
            MessageBox.Show(ps_ErrMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        If Not System.IO.File.Exists(ls_ComArr(1)) Then
            ps_ErrMsg = "【テプラ 印刷エラー】印刷用テンプレートファイルが存在しません。   File= " & ls_ComArr(1)
            mFileManager.WriteLog(ps_Path, ps_ErrMsg, True, False, "shift_jis")
            MessageBox.Show(ps_ErrMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        If Not System.IO.File.Exists(ls_ComArr(2)) Then
            ps_ErrMsg = "【テプラ 印刷エラー】印刷用CSVファイルが存在しません。  File= " & ls_ComArr(2)
            mFileManager.WriteLog(ps_Path, ps_ErrMsg, True, False, "shift_jis")
            MessageBox.Show(ps_ErrMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        li_MsgRt = MessageBox.Show( _
                    "これから、テプラの印刷を開始します。" & vbCrLf & _
                    vbCrLf & _
                    "よろしいですか ？", "", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        ' Declining returns 0, which RunStatements does not treat as a failure.
        If li_MsgRt <> DialogResult.Yes Then Return 0
        ' 全体スピード指定　「デフォルトは"1"」
        If ls_ComArr.Length >= 4 Then ls_timewait = ls_ComArr(3).Trim
        ' 先行印字指定
        If ls_ComArr.Length >= 5 Then ls_advance = ls_ComArr(4).Trim
        Dim pr As System.Diagnostics.Process
        ls_CmStr = "/pt " & ls_ComArr(1).Trim & "," & ls_ComArr(2).Trim & "," & ls_timewait & " " & ls_advance
        Try
            ' The label program is started with the assembled arguments, and the method waits for
            ' it before logging success.
            pr = System.Diagnostics.Process.Start(ls_ComArr(0), ls_CmStr)
            ' 印刷プログラムの終了を待つ
            pr.WaitForExit()
            mFileManager.WriteLog(ps_Path, "テプラ 印刷成功  終了。", True, False, "shift_jis")
            li_RtCd = 1
        Catch ex As Exception
            ps_ErrMsg = "【テプラ 印刷エラー】印刷の実行に失敗しました。 " & ex.Message
            mFileManager.WriteLog(ps_Path, ps_ErrMsg, True, False, "shift_jis")
            MessageBox.Show(ps_ErrMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            li_RtCd = -1
        End Try
        Return li_RtCd
    End Function

    '-------------------------------------------------------------
    '* テーブル新規作成
    '-------------------------------------------------------------
    Private Function CreateTableCommand(ByVal ps_Comma As String, ByRef ps_SqlSet As String, ByRef ps_ErrMsg As String) As Integer
        Dim ls_ComArr() As String
        Dim li_SpDBNo As Integer
        Dim li_DPDBNo As Integer
        Dim li_DbTblMkRet As Integer
        Dim li_DpTableDrop As Integer
        Dim li_DbRet As Integer
        Dim ls_SqlStr As String
        Dim ls_SpTable As String = ""
        Dim ls_DpTable As String = ""

        ' Fields are separated by "^": source slot, source table, destination slot, destination
        ' table, and an optional drop flag. Fewer than four fields is an error.
        ls_ComArr = Split(ps_Comma, "^")

        li_SpDBNo = -1
        li_DPDBNo = -1
        ls_DpTable = ""
        li_DpTableDrop = 0
        li_DbRet = 0
        li_DbTblMkRet = 0
        If ls_ComArr.Length < 4 Then
            ps_ErrMsg = "Err CreateTable  パラメータの数が４個以下です。 = " & ps_Comma
            Return -1
        End If
        li_SpDBNo = mSqlBuilder.atCInt(ls_ComArr(0))
        ls_SpTable = ls_ComArr(1).Trim
        li_DPDBNo = mSqlBuilder.atCInt(ls_ComArr(2))
        ls_DpTable = ls_ComArr(3).Trim
        If ls_ComArr.Length > 4 Then
            ls_ComArr(4) = ls_ComArr(4).Trim.ToUpper
            ' "1", "DROP" or anything starting with D sets the flag. AndAlso keeps Substring from
            ' running on an empty field.
            If ls_ComArr(4) <> "" AndAlso (ls_ComArr(4) = "1" Or ls_ComArr(4) = "DROP" Or ls_ComArr(4).Substring(0, 1) = "D") Then
                li_DpTableDrop = 1
            End If
        End If
        ps_SqlSet = ps_SqlSet & "wkDropTableFG=" & li_DpTableDrop & vbCrLf
        ' The source may be any slot 0–9, but the destination must be in the writable range 6–9.
        If li_SpDBNo < 0 Or li_SpDBNo > 9 Then
            ps_ErrMsg = "Err CreateTable  転送元のDB番号が不正です = " & ps_Comma
            Return -1
        End If
        If li_DPDBNo < 6 Or li_DPDBNo > 9 Then
            ps_ErrMsg = "Err CreateTable  転送先DB番号が範囲外です(" & 6 & "～" & 9 & ") = " & ps_Comma
            Return -1
        End If
        If li_DpTableDrop <> 1 Then li_DpTableDrop = 0
        ' The script is generated from the source slot's connection string but executed on the
        ' destination slot's connection, so the destination must already have been opened.
        ls_SqlStr = DbScriptTools.CreateTableScriptFromConnectionString(mDbSlots(li_SpDBNo).ConnectionString, ls_SpTable, ls_DpTable, li_DpTableDrop <> 0)
        If ls_SqlStr.Trim = "" Then
            ps_ErrMsg = "Err CreateTable  Create Table文の作成に失敗しました= " & ps_Comma
            Return -1
        End If
        ' ExecuteSqlBatch appends to ps_SqlSet and sets ps_ErrMsg, and its return value becomes
        ' the command's result.
        li_DbTblMkRet = DbScriptTools.ExecuteSqlBatch(mDbSlots(li_DPDBNo).Connection, ls_SqlStr, ps_SqlSet, ps_ErrMsg, li_DbRet, False, False)
        ps_SqlSet = ps_SqlSet & "テーブル削除FG=" & li_DpTableDrop & vbCrLf
        Return li_DbTblMkRet
    End Function
    '-------------------------------------------------------------
    '* 行の追加
    '-------------------------------------------------------------
    Private Function RecordAddCommand(ByVal ps_Comma As String, ByRef ps_SqlSet As String, ByRef pvo_ErrMsgStr As Object, Optional ByRef plbl_msg As System.Windows.Forms.Label = Nothing) As Integer
        Dim ls_ComArr() As String
        Dim SPDBNo As Integer
        Dim DpDBNo As Integer
        Dim SpTable As String = ""
        Dim DpTable As String = ""
        Dim UsKey As Integer
        Dim ovwt As Boolean
        Dim ret_CntAdd As Integer
        Dim ck_SelErr As Integer
        Dim fix_flg As Boolean
        Dim lb_WhUse As Boolean
        Dim lb_PrUse As Boolean = False
        Dim an_Break_Flg As Boolean
        Dim ls_FosMsg As String = ""

        ' Same "^" layout as CreateTableCommand, except the second field is a select statement,
        ' not a table name. The fifth field is an overwrite flag: "1", "OVER", "OVERWRITE" or
        ' anything starting with O.
        ls_ComArr = Split(ps_Comma, "^")

        SPDBNo = -1
        DpDBNo = -1
        UsKey = 0
        ovwt = False
        ret_CntAdd = 0
        fix_flg = False
        lb_WhUse = False
        ck_SelErr = 0
        If ls_ComArr.Length < 4 Then
            pvo_ErrMsgStr = "Err _RecordAdd処理  パラメータの数が４個以下です。 = " & ps_Comma
            Return -1
        End If
        SPDBNo = mSqlBuilder.atCInt(ls_ComArr(0))
        SpTable = ls_ComArr(1).Trim
        DpDBNo = mSqlBuilder.atCInt(ls_ComArr(2))
        DpTable = ls_ComArr(3).Trim
        If ls_ComArr.Length > 4 Then
            ls_ComArr(4) = ls_ComArr(4).Trim.ToUpper
            If ls_ComArr(4) <> "" AndAlso (ls_ComArr(4) = "1" Or ls_ComArr(4) = "OVER" Or ls_ComArr(4) = "OVERWRITE" Or ls_ComArr(4).Substring(0, 1) = "O") Then
                UsKey = 1
            End If
        End If
        If SPDBNo < 0 Or SPDBNo > 9 Then
            pvo_ErrMsgStr = "Err _RecordAdd処理  転送元のDB番号が不正です = " & ps_Comma
            Return -1
        End If
        If DpDBNo < 6 Or DpDBNo > 9 Then
            pvo_ErrMsgStr = "Err _RecordAdd処理  転送先DB番号が範囲外です(" & 6 & "～" & 9 & ") = " & ps_Comma
            Return -1
        End If
        If UsKey <> 1 Then
            ovwt = False
        Else
            ovwt = True
        End If
        ' The source select is screened by the same checker as whole statements. Here only the
        ' break flag and lb_PrUse refuse it.
        ret_CntAdd = mSqlBuilder.AtSQL_SQL文検査(SpTable, ck_SelErr, fix_flg, lb_WhUse, lb_PrUse, an_Break_Flg, ls_FosMsg)
        If an_Break_Flg Or lb_PrUse Then
            pvo_ErrMsgStr = "Err _RecordAdd処理  抽出SQL文は危険です。実行できません= " & ls_FosMsg & vbCrLf & "SQL=" & SpTable
            Return -1
        End If
        ' After screening, the select is flattened and given the same system-variable and
        ' input-value substitution as statements, so it may use $(...) names.
        SpTable = mSqlBuilder.atReplaceLS(SpTable, vbCrLf, " ")
        SpTable = mSqlBuilder.atReplaceLS(SpTable, vbTab, " ")
        SpTable = ExpandSystemVariables(SpTable)  'システム変数置換
        If InputDefinitions Is Nothing Then
        Else
            For fieldCt As Integer = 0 To InputDefinitions.Length - 1
                SpTable = mSqlBuilder.atReplaceLS(SpTable, InputDefinitions(fieldCt).VariableName, InputDefinitions(fieldCt).InputData)
            Next
        End If
        ' Rows are copied using the two slots' connection strings, not their open connections. The
        ' trailing 9 is passed to the helper unchanged.
        ret_CntAdd = DbScriptTools.CopyTableRowsFromConnectionStrings(mDbSlots(SPDBNo).ConnectionString, mDbSlots(DpDBNo).ConnectionString, SpTable, DpTable, _
                                     Nothing, ovwt, plbl_msg, pvo_ErrMsgStr, 9)
        ps_SqlSet = ps_SqlSet & "上書Fg=" & UsKey & vbCrLf
        Return ret_CntAdd
    End Function
    '--------------------------------------------------------
    '　メッセージ表示用に「CRLF」を改行に変換
    '--------------------------------------------------------
    Private Function ExpandLineBreaks(ByVal ps_stMcr As String) As String
        ' Targets only the spellings "CRLF" and "crlf", which the $(STATUS), $(MESSAGE) and
        ' $(YNMESSAGE) commands use for line breaks.
        ps_stMcr = mSqlBuilder.atReplaceLS(ps_stMcr, "CRLF", vbCrLf)
        ps_stMcr = mSqlBuilder.atReplaceLS(ps_stMcr, "crlf", vbCrLf)
        Return ps_stMcr
    End Function
    '-------------------------------------------------------------
    '　into 文の出力先ＤＢの確認
    '-------------------------------------------------------------
    Private Function CheckIntoClause(ByVal ps_SqlStr As String) As Boolean
        '-------------------------------------------------------------
        '* into の出力先として使用可能なＤＢが指定されているか確認
        '-------------------------------------------------------------
        Dim li_StartPs As Integer
        Dim li_Master As Integer
        Dim li_Work As Integer
        Dim li_MK1 As Integer, li_MK2 As Integer, li_MK1p As Integer, li_MK2p As Integer
        Dim li_WK1 As Integer, li_WK2 As Integer
        Dim ls_NjusText As String = ""
        ' Line breaks and tabs become spaces and the text is upper-cased, so " INTO " is found
        ' whatever the layout. Text without INTO returns True.
        ps_SqlStr = mSqlBuilder.atReplaceLS(ps_SqlStr, vbCrLf, " ")
        ps_SqlStr = mSqlBuilder.atReplaceLS(ps_SqlStr, vbTab, " ")
        ps_SqlStr = ps_SqlStr.ToUpper
        li_StartPs = ps_SqlStr.IndexOf(" INTO ")
        If li_StartPs < 0 Then
            '-------------------------------------------------------------
            '* into なし
            '-------------------------------------------------------------
            Return True
        End If
        ' Each marker is searched from the INTO position onward, so references before INTO are
        ' ignored.
        li_Master = ps_SqlStr.IndexOf(SysMasterDb, li_StartPs)
        li_Work = ps_SqlStr.IndexOf(SysWorkDb, li_StartPs)
        li_MK1 = ps_SqlStr.IndexOf(SysM, li_StartPs)
        li_MK2 = ps_SqlStr.IndexOf(SysW, li_StartPs)
        li_MK1p = ps_SqlStr.IndexOf(SysDb6, li_StartPs)
        li_MK2p = ps_SqlStr.IndexOf(SysDb7, li_StartPs)
        li_WK1 = ps_SqlStr.IndexOf(SysDb8, li_StartPs)
        li_WK2 = ps_SqlStr.IndexOf(SysDb9, li_StartPs)
        ' When none of the eight markers appears after INTO, a message with an example is shown
        ' and False returned.
        If li_Master < 0 And li_MK1 < 0 And li_Work < 0 And li_MK2 < 0 _
                       And li_MK1p < 0 And li_MK2p < 0 _
                       And li_WK1 < 0 And li_WK2 < 0 Then
            MessageBox.Show("＜＜  Into句エラー  ＞＞" & vbCrLf & "Into句の出力先ＤＢ($(6)～$(9))が明示的に指定されていません。" & vbCrLf & vbCrLf & _
            "例：select * into  $(8).OutTable   from。。" & vbCrLf & vbCrLf & "SQL=" & ps_SqlStr, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' A marker only counts when the text atStrMidPt returns between the INTO position and the
        ' character before the marker trims to exactly "INTO". The intended case is "SELECT * INTO
        ' $(8).T FROM X".
        If li_Master >= 0 Then
            ls_NjusText = mSqlBuilder.atStrMidPt(ps_SqlStr, li_StartPs, li_Master - 1).Trim
            If Not (ls_NjusText <> " INTO ".Trim) Then Return True
        End If
        If li_MK1 >= 0 Then
            ls_NjusText = mSqlBuilder.atStrMidPt(ps_SqlStr, li_StartPs, li_MK1 - 1).Trim
            If Not (ls_NjusText <> " INTO ".Trim) Then Return True
        End If
        If li_Work >= 0 Then
            ls_NjusText = mSqlBuilder.atStrMidPt(ps_SqlStr, li_StartPs, li_Work - 1).Trim
            If Not (ls_NjusText <> " INTO ".Trim) Then Return True
        End If
        If li_MK2 >= 0 Then
            ls_NjusText = mSqlBuilder.atStrMidPt(ps_SqlStr, li_StartPs, li_MK2 - 1).Trim
            If Not (ls_NjusText <> " INTO ".Trim) Then Return True
        End If
        If li_MK1p >= 0 Then
            ls_NjusText = mSqlBuilder.atStrMidPt(ps_SqlStr, li_StartPs, li_MK1p - 1).Trim
            If Not (ls_NjusText <> " INTO ".Trim) Then Return True
        End If
        If li_MK2p >= 0 Then
            ls_NjusText = mSqlBuilder.atStrMidPt(ps_SqlStr, li_StartPs, li_MK2p - 1).Trim
            If Not (ls_NjusText <> " INTO ".Trim) Then Return True
        End If
        If li_WK1 >= 0 Then
            ls_NjusText = mSqlBuilder.atStrMidPt(ps_SqlStr, li_StartPs, li_WK1 - 1).Trim
            If Not (ls_NjusText <> " INTO ".Trim) Then Return True
        End If
        If li_WK2 >= 0 Then
            ls_NjusText = mSqlBuilder.atStrMidPt(ps_SqlStr, li_StartPs, li_WK2 - 1).Trim
            If Not (ls_NjusText <> " INTO ".Trim) Then Return True
        End If
        ' Markers exist after INTO, but none follows it directly.
        Return False

    End Function
    '-------------------------------------------------------------
    '*　入力マクロ解析  「$(変数名) <$ タイトル;順番;デフォルト値;説明;列;説明列;一覧文;空無効 $>」
    '-------------------------------------------------------------
    Private Function ParseInputMacrosCore(ByRef ps_InputText As String, ByRef pat_Inp() As InputDefinition) As Integer
        '-------------------------------------------------------------
        '   --戻り値
        '       エラーの数,  -1:マクロなし又は想定外のエラー
        '-------------------------------------------------------------
        Dim li_Ret As Integer
        Dim li_Cnt As Integer = 0
        Dim li_ErrCnt As Integer
        Dim li_Pos As Integer = 0
        Dim li_StartPs As Integer
        Dim li_EndPs As Integer
        Dim li_DefPs As Integer
        Dim li_VarEnd As Integer
        Dim li_DefRet As Integer
        Dim ls_ListCol As String
        Dim ls_Def As String = ""
        Dim lib_Calendar As Boolean
        Dim ls_ErrMsg As String
        Dim li_MaxOrder As Integer = 0
        Dim ls_Source As String
        Dim li_CurIdx As Integer = 0
        Dim lsa_Items() As String
        Dim ls_Mode As String
        li_DefRet = 0
        li_ErrCnt = 0
        ls_Source = "★原文解析前"
        ls_ErrMsg = ""
        lib_Calendar = False
        ls_ListCol = ""
        ' Works in three passes. First it cuts out every "$(" ... "$>" segment, then parses each
        ' segment's name and fields, then assigns display positions and sorts. Returns the number
        ' of failed entries, so 0 means all parsed, or -1 when no segment exists or an exception
        ' occurs.
        pat_Inp = Nothing
        Try
            '-------------------------------------------------------------
            '* 入力マクロの切り出し
            '-------------------------------------------------------------
            li_Pos = 0
            li_Cnt = 0
            ' The loop bound is only a cap. Each pass finds the next "$(" from li_Pos and the next
            ' "$>" after it, and stops when either is missing.
            For li_i As Integer = 0 To ps_InputText.Length - 1
                li_StartPs = ps_InputText.IndexOf(MacroVarStart, li_Pos)
                If li_StartPs < 0 Then
                    Exit For
                End If
                ' Everything from "$(" up to and including the next "$>" forms one segment, so a
                ' line with two definitions yields two entries.
                li_EndPs = ps_InputText.IndexOf(MacroDefEnd, li_StartPs + 1)
                If li_EndPs < 0 Then
                    Exit For
                End If
                li_Cnt = li_Cnt + 1
                ReDim Preserve pat_Inp(li_Cnt - 1)
                InitInputDefinition(pat_Inp(li_Cnt - 1))
                pat_Inp(li_Cnt - 1).RawText = mSqlBuilder.atStrMidPt(ps_InputText, li_StartPs, li_EndPs + 1)
                ' Line breaks are removed, so a definition spread over several input lines parses
                ' as one.
                pat_Inp(li_Cnt - 1).RawText = mSqlBuilder.atReplaceLS(pat_Inp(li_Cnt - 1).RawText, vbCrLf, "")
                li_Pos = li_EndPs + 1
            Next
            ' No segment leaves pat_Inp Nothing, and -1 is returned before any parsing.
            If pat_Inp Is Nothing Then
                Return -1
            End If
            '-------------------------------------------------------------
            '* 入力マクロの解析
            '-------------------------------------------------------------
            For li_j As Integer = 0 To pat_Inp.Length - 1
                lib_Calendar = False
                li_CurIdx = li_j
                ls_Source = pat_Inp(li_j).RawText
                pat_Inp(li_j).ErrorMessage = "★構文解析開始"
                ' The variable name runs up to the first ")" inclusive, for example "$(code)". It
                ' is the exact text replaced in SQL later.
                li_VarEnd = pat_Inp(li_j).RawText.IndexOf(MacroVarEnd, 0)
                If li_VarEnd >= 0 Then
                    pat_Inp(li_j).VariableName = pat_Inp(li_j).RawText.Substring(0, li_VarEnd + 1)
                    li_DefPs = pat_Inp(li_j).RawText.IndexOf(MacroDefStart, li_VarEnd)
                    If li_DefPs >= 0 Then
                        li_EndPs = pat_Inp(li_j).RawText.IndexOf(MacroDefEnd, li_DefPs + 1)
                        If li_EndPs >= 0 Then
                            pat_Inp(li_j).InputSpec = mSqlBuilder.atStrMidPt(pat_Inp(li_j).RawText, li_DefPs, li_EndPs + 1)
                            ls_Def = pat_Inp(li_j).InputSpec
                            ls_Def = mSqlBuilder.atStrLeftIsDell(ls_Def, MacroDefStart)
                            ls_Def = mSqlBuilder.atStrRightIsDell(ls_Def, MacroDefEnd)
                            ' Fields are split on ";", so a ";" inside the list SQL field shifts
                            ' everything after it into later fields.
                            lsa_Items = Split(ls_Def, ";")
                            ' Field order: title, order, default, description, list column,
                            ' description column, list SQL, empty-invalid. Missing trailing fields
                            ' keep the InitInputDefinition defaults.
                            If lsa_Items.Length - 1 >= 0 Then
                                pat_Inp(li_j).Title = lsa_Items(0)
                            End If
                            If lsa_Items.Length - 1 >= 1 Then
                                pat_Inp(li_j).DisplayOrder = mSqlBuilder.atCInt(lsa_Items(1))
                                ' The last character of the order field selects the mode: "2N"
                                ' gives N, "3M" gives M, and a plain number gives S.
                                ls_Mode = mSqlBuilder.atStrRight(lsa_Items(1).ToUpper, 1)
                                Select Case ls_Mode
                                    Case "N"
                                        pat_Inp(li_j).ModeCode = "N"
                                    Case "M"
                                        pat_Inp(li_j).ModeCode = "M"
                                    Case Else
                                        pat_Inp(li_j).ModeCode = "S"
                                End Select
                            End If
                            If lsa_Items.Length - 1 >= 2 Then
                                pat_Inp(li_j).DefaultValue = lsa_Items(2)
                            End If
                            If lsa_Items.Length - 1 >= 3 Then
                                pat_Inp(li_j).ItemDescription = lsa_Items(3)
                            End If
                            If lsa_Items.Length - 1 >= 4 Then
                                ls_ListCol = lsa_Items(4).ToUpper.Trim
                                ' "C" or "DATE" in the list column field makes the input a
                                ' calendar. Both columns become 0, SelectSql gets a placeholder
                                ' text, and ListDbNo is later set to 99. The description column
                                ' and list SQL fields are then ignored.
                                If ls_ListCol = "C" Or ls_ListCol = "DATE" Then
                                    pat_Inp(li_j).ColumnNo = 0
                                    pat_Inp(li_j).DescriptionColumnNo = 0
                                    pat_Inp(li_j).SelectSql = "カレンダー表示"
                                    lib_Calendar = True
                                Else
                                    pat_Inp(li_j).ColumnNo = mSqlBuilder.atCInt(ls_ListCol)
                                    If lsa_Items.Length - 1 >= 5 Then
                                        pat_Inp(li_j).DescriptionColumnNo = mSqlBuilder.atCInt(lsa_Items(5))
                                    End If
                                    If lsa_Items.Length - 1 >= 6 Then
                                        pat_Inp(li_j).SelectSql = lsa_Items(6)
                                    End If
                                    lib_Calendar = False
                                End If
                            End If
                            If lsa_Items.Length - 1 >= 7 Then
                                pat_Inp(li_j).EmptyInvalid = lsa_Items(7).Trim
                            End If
                            ' ParseDefaultValue may rewrite DefaultValue, for example into a
                            ' computed date.
                            li_DefRet = ParseDefaultValue(pat_Inp(li_j))
                            If lib_Calendar Then
                                pat_Inp(li_j).ListDbNo = CalendarListDbNo
                            Else
                                ' The list SQL's own "<n>" prefix picks its slot, with the master
                                ' slot 8 as default. The prefix is removed and system variables
                                ' are expanded. Example: "<W>select code from T" gives ListDbNo 9
                                ' and "select code from T".
                                pat_Inp(li_j).ListDbNo = ExtractDbNo(pat_Inp(li_j).SelectSql, MasterDbNo, pat_Inp(li_j).SelectSql)
                                pat_Inp(li_j).SelectSql = ExpandSystemVariables(pat_Inp(li_j).SelectSql)
                            End If
                            ' Only this successful path clears the "Err" marker and the progress
                            ' message. The error branches below leave InputData as "Err", which
                            ' the ordering pass counts.
                            pat_Inp(li_j).InputData = ""
                            pat_Inp(li_j).ErrorMessage = ""
                        Else
                            pat_Inp(li_j).ErrorMessage = "構文解析Error 入力定義修了位置記号= $>  が見つからない。"
                        End If
                    Else
                        pat_Inp(li_j).ErrorMessage = "構文解析Error 入力定義開始位置記号= <$  が見つからない。"
                    End If
                Else
                    pat_Inp(li_j).ErrorMessage = "構文解析Error 変数終わり記号= )  が見つからない。"
                End If
            Next
            '-------------------------------------------------------------
            '* 表示順番の決定
            '-------------------------------------------------------------
            li_MaxOrder = 0
            For li_j As Integer = 0 To pat_Inp.Length - 1
                If pat_Inp(li_j).DisplayOrder > li_MaxOrder Then
                    li_MaxOrder = pat_Inp(li_j).DisplayOrder
                End If
            Next
            li_Cnt = 0
            li_ErrCnt = 0
            For li_k As Integer = 0 To li_MaxOrder
                For li_l As Integer = 0 To pat_Inp.Length - 1
                    If pat_Inp(li_l).DisplayOrder = li_k Then
                        If pat_Inp(li_l).InputData <> ErrorMark Then
                            pat_Inp(li_l).ActualOrder = li_Cnt
                            li_Cnt = li_Cnt + 1
                        Else
                            pat_Inp(li_l).ActualOrder = -1
                            li_ErrCnt = li_ErrCnt + 1
                        End If
                    End If
                Next
            Next
            ' Sorting by ActualOrder puts every -1 entry first and the rest in display order.
            ' Array.Sort is not stable, so -1 entries may change their relative order.
            Array.Sort(Of InputDefinition)(pat_Inp, New Comparison(Of InputDefinition)(AddressOf CompareActualOrder))
            li_Ret = li_ErrCnt
        Catch ex As Exception
            ls_ErrMsg = "★Err 入力マクロ解析中に想定外のエラーが発生しました。原文=(" & ls_Source & ")   エラー=" & ex.Message
            ' The entry being parsed when the exception occurred receives the message.
            pat_Inp(li_CurIdx).ErrorMessage = ls_ErrMsg
            MessageBox.Show("<< ★Err 入力マクロ解析中>>" & vbCrLf & "想定外のエラーです。" & vbCrLf & ls_Source & vbCrLf & " " & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            li_Ret = -1
        End Try
        Return li_Ret
    End Function
    '-------------------------------------------------------------
    '*　デフォルト値の解析  F(種類^増分^マスク^引用方法)
    '-------------------------------------------------------------
    Private Function ParseDefaultValue(ByRef pct_end As InputDefinition) As Integer
        '-------------------------------------------------------------
        '   種類  D=日, M=月, Y=年 (今日からの増分), F=直接指定
        '-------------------------------------------------------------
        Dim ls_JtmLst() As String
        ' Only defaults beginning "F(" or "f(" are interpreted; any other default is kept as
        ' literal text with action E and quote V. Inside the parentheses exactly four
        ' "^"-separated parts are required: type, increment, mask, quote.
        Dim ls_ConName As String = ""
        If pct_end.DefaultValue.Trim.Length >= 2 AndAlso _
            (pct_end.DefaultValue.Trim.Substring(0, 2) = "F(" Or _
             pct_end.DefaultValue.Trim.Substring(0, 2) = "f(") Then
            '-------------------------------------------------------------
            '* デフォルト値(F)処理
            '-------------------------------------------------------------
            pct_end.DefaultValue = pct_end.DefaultValue.Trim
            ls_ConName = mSqlBuilder.atStrLeftDell(pct_end.DefaultValue, 2)
            ls_ConName = mSqlBuilder.atStrRightIsDell(ls_ConName, ")")
            ls_JtmLst = Split(ls_ConName, "^")
            If ls_JtmLst.Length = 4 Then
                pct_end.ActionMode = ls_JtmLst(0).ToUpper.Trim 'Type
                pct_end.Increment = ls_JtmLst(1) 'Plus
                pct_end.Mask = ls_JtmLst(2).Trim 'Mask
                pct_end.QuoteMethod = ls_JtmLst(3).ToUpper.Trim 'Quote

                ' D, M and Y pass today's date and the increment to at日付加算日, at日付加算月 and at日付加算年.
                ' Str puts a leading space before positive numbers, and Trim removes it. F uses
                ' the increment itself as the value. Example: "F(F^ABC^^V)" gives "ABC".
                Select Case pct_end.ActionMode
                    Case "D"
                        pct_end.DefaultValue = Trim(Str(mSqlBuilder.at日付加算日(mSqlBuilder.atGetNowYYYYMMDD(), mSqlBuilder.atCInt(pct_end.Increment))))
                    Case "M"
                        pct_end.DefaultValue = Trim(Str(mSqlBuilder.at日付加算月(mSqlBuilder.atGetNowYYYYMMDD(), mSqlBuilder.atCInt(pct_end.Increment))))
                    Case "Y"
                        pct_end.DefaultValue = Trim(Str(mSqlBuilder.at日付加算年(mSqlBuilder.atGetNowYYYYMMDD(), mSqlBuilder.atCInt(pct_end.Increment))))
                    Case "F"
                        pct_end.DefaultValue = pct_end.Increment
                    ' An unknown type clears the default and resets action, increment, mask and
                    ' quote.
                    Case Else
                        pct_end.ActionMode = "E"
                        pct_end.Increment = ""
                        pct_end.Mask = ""
                        pct_end.QuoteMethod = "V"
                        pct_end.DefaultValue = ""
                End Select
            Else
                pct_end.ActionMode = "E"
                pct_end.Increment = ""
                pct_end.Mask = ""
                pct_end.QuoteMethod = "V"
                pct_end.DefaultValue = ""
                pct_end.ErrorMessage = "構文解析Error デフォルト値解析エラー= " & pct_end.DefaultValue
            End If
        Else
            pct_end.ActionMode = "E"
            pct_end.Increment = ""
            pct_end.Mask = ""
            pct_end.QuoteMethod = "V"
        End If
        ' Always returns 1. Problems are only recorded in the entry itself.
        Return 1
    End Function
    '-------------------------------------------------------------
    '*  状況表示用文字列作成関数
    '-------------------------------------------------------------
    Private Function ComposeFullDump() As String
        '--------------------------------------------------------
        ' 原文・解析後の文(すべて)
        '--------------------------------------------------------
        Dim ls_Rt As String = ""
        ' The three dumps are joined in source, statement, input order.
        ls_Rt = ls_Rt + ComposeSourceHeader()
        ls_Rt = ls_Rt + ComposeStatementDump()
        ls_Rt = ls_Rt + ComposeInputDump(InputDefinitions, False)
        Return ls_Rt
    End Function
    Private Function ComposeStatementDump() As String
        '-------------------------------------------------------------
        ' 解析後のSqlの状態
        '-------------------------------------------------------------
        Dim ls_Rt As String = ""
        ls_Rt = ls_Rt + "**********************************************************************************" & vbCrLf
        ls_Rt = ls_Rt + "-- SQL文を分解  & システム定数置換 " & vbCrLf
        ls_Rt = ls_Rt + "**********************************************************************************" & vbCrLf
        ' Without ParsedStatements only the header is returned. Statement numbering in the dump
        ' starts at 1.
        If ParsedStatements Is Nothing Then Return ls_Rt
        For i As Integer = 0 To ParsedStatements.Length - 1
            ls_Rt = ls_Rt + "-- ==========================================================" & vbCrLf
            ls_Rt = ls_Rt + "-- " & i + 1 & "：DB番号=" & ParsedStatements(i).DbNo & vbCrLf
            ls_Rt = ls_Rt + "-- == 原文 ==================================================" & vbCrLf
            ls_Rt = ls_Rt + ParsedStatements(i).OriginalText & vbCrLf
            ls_Rt = ls_Rt + "-- ------------------------------------------------" & vbCrLf
            ls_Rt = ls_Rt + "--                        実行SQL文 " & vbCrLf
            ls_Rt = ls_Rt + "-- ------------------------------------------------" & vbCrLf
            ' The executed text passes through AtSQL_接続文字列表示整形 before display, as it does when
            ' RunStatements logs it.
            ls_Rt = ls_Rt + mSqlBuilder.AtSQL_接続文字列表示整形(ParsedStatements(i).Sql) & vbCrLf
        Next
        Return ls_Rt
    End Function
    Private Function ComposeInputDump(ByRef ps_JtmSql() As InputDefinition, Optional ByVal pib_ErrOnDispFg As Boolean = False) As String
        '-------------------------------------------------------------
        ' 入力マクロ解析後の状態
        '-------------------------------------------------------------
        Dim ls_Rt As String = ""
        ' Nothing gives an empty string, not a header.
        If ps_JtmSql Is Nothing Then Return ""
        For li_cnt As Integer = 0 To ps_JtmSql.Length - 1
            If pib_ErrOnDispFg Then
                If ps_JtmSql(li_cnt).InputData = "Err" Or ps_JtmSql(li_cnt).ErrorMessage <> "" Then
                    ls_Rt = ls_Rt & ComposeInputEntry(ps_JtmSql(li_cnt))
                End If
            Else
                ls_Rt = ls_Rt & ComposeInputEntry(ps_JtmSql(li_cnt))
            End If
        Next
        Return ls_Rt
    End Function
    Private Function ComposeInputEntry(ByRef pst_Inp As InputDefinition) As String
        '-------------------------------------------------------------
        ' 入力マクロ１件の状態
        '-------------------------------------------------------------
        Dim ls_Rt As String = ""
        Dim ls_Mark As String
        ' Entries still holding "Err" are marked ★, and entries with blank input plus an error
        ' message are marked ☆.
        If pst_Inp.InputData = "Err" Then
            ls_Mark = "★ "
        ElseIf pst_Inp.InputData = "" And pst_Inp.ErrorMessage <> "" Then
            ls_Mark = "☆ "
        Else
            ls_Mark = "   "
        End If
        ls_Rt = ls_Rt & "**********************************************************************************" & vbCrLf
        ls_Rt = ls_Rt & "* " & ls_Mark & pst_Inp.RawText & vbCrLf
        ls_Rt = ls_Rt & "**********************************************************************************" & vbCrLf
        ls_Rt = ls_Rt & "原文            =" & pst_Inp.RawText & vbCrLf
        ls_Rt = ls_Rt & "変数名          =" & pst_Inp.VariableName & vbCrLf
        ls_Rt = ls_Rt & "入力定義        =" & pst_Inp.InputSpec & vbCrLf
        ls_Rt = ls_Rt & "タイトル        =" & pst_Inp.Title & vbCrLf
        ls_Rt = ls_Rt & "定義表示順番    =" & pst_Inp.DisplayOrder & vbCrLf
        ls_Rt = ls_Rt & "デフォルト値    =" & pst_Inp.DefaultValue & vbCrLf
        ls_Rt = ls_Rt & "動さ指定        =" & pst_Inp.ActionMode & vbCrLf
        ls_Rt = ls_Rt & "増分            =" & pst_Inp.Increment & vbCrLf
        ls_Rt = ls_Rt & "マスク          =" & pst_Inp.Mask & vbCrLf
        ls_Rt = ls_Rt & "引用方法        =" & pst_Inp.QuoteMethod & vbCrLf
        ls_Rt = ls_Rt & "項目説明        =" & pst_Inp.ItemDescription & vbCrLf
        ls_Rt = ls_Rt & "一覧DB番号      =" & pst_Inp.ListDbNo & vbCrLf
        ls_Rt = ls_Rt & "取得列番号      =" & pst_Inp.ColumnNo & vbCrLf
        ls_Rt = ls_Rt & "項目説明欄列番号=" & pst_Inp.DescriptionColumnNo & vbCrLf
        ls_Rt = ls_Rt & "一覧選択表示用文=" & pst_Inp.SelectSql & vbCrLf
        ls_Rt = ls_Rt & "空無効          =" & pst_Inp.EmptyInvalid & vbCrLf
        ls_Rt = ls_Rt & "実際表示順番    =" & pst_Inp.ActualOrder & vbCrLf
        ls_Rt = ls_Rt & "InputData       =" & pst_Inp.InputData & vbCrLf
        ls_Rt = ls_Rt & "ErrorMsg        =" & pst_Inp.ErrorMessage & vbCrLf
        Return ls_Rt
    End Function
    '-------------------------------------------------------------
    '* 原文関連の出力文
    '-------------------------------------------------------------
    Private Function ComposeSourceHeader() As String
        ' Shows the four texts kept from the last LoadSqlFile, in raw, SQL, input, description
        ' order.
        Dim ls_Rt As String = ""
        ls_Rt = ls_Rt + "**********************************************************************************" & vbCrLf
        ls_Rt = ls_Rt + "* 元の読込文" & vbCrLf
        ls_Rt = ls_Rt + "**********************************************************************************" & vbCrLf
        ls_Rt = ls_Rt + mOriginalText & vbCrLf
        ls_Rt = ls_Rt + "**********************************************************************************" & vbCrLf
        ls_Rt = ls_Rt + "* SQL文" & vbCrLf
        ls_Rt = ls_Rt + "**********************************************************************************" & vbCrLf
        ls_Rt = ls_Rt + mSqlText & vbCrLf
        ls_Rt = ls_Rt + "**********************************************************************************" & vbCrLf
        ls_Rt = ls_Rt + "* 入力文" & vbCrLf
        ls_Rt = ls_Rt + "**********************************************************************************" & vbCrLf
        ls_Rt = ls_Rt + mInputText & vbCrLf
        ls_Rt = ls_Rt + "**********************************************************************************" & vbCrLf
        ls_Rt = ls_Rt + "* 説明文" & vbCrLf
        ls_Rt = ls_Rt + "**********************************************************************************" & vbCrLf
        ls_Rt = ls_Rt + mDescriptionText & vbCrLf
        Return ls_Rt
    End Function
    Private Shared Function CompareActualOrder(ByVal p1 As InputDefinition, ByVal p2 As InputDefinition) As Integer
        ' The comparison used by the sort in ParseInputMacrosCore: ascending ActualOrder, so -1
        ' entries come first.
        Return p1.ActualOrder.CompareTo(p2.ActualOrder)
    End Function
End Class
