' Holds the main form's state: text and counters, with indices starting at 0, 1 or -1; a
' seven-entry array of Excel-import work slots; and helper objects created along with the form.
Partial Public Class MainForm

    Inherits System.Windows.Forms.Form

#Region "変数定義"

    Public AppTag As String = "Fsql"   'SQL接続プログラムの設定名

    Public SearchText As String = ""
    Public BarcodeText As String = ""
    Private _dataSelectKeyword As String = "SQLDataSelect"
    Private _isImporting As Boolean = False
    Private _pageOffset As Integer = 0
    Private _exportFileName As String = "SQL解析.txt"
    Private _currentIndex As Integer = 0
    Private _currentMode As Integer = -1
    Private _environmentCode As String = "1"  '使用DBの番号（文字列）
    Private _environmentName As String = "本番"
    Private _connectionNo As Integer = 0  '使用DBの番号（数字）
    Private _importStamp As String = ""
    Private _queryCount As Integer = 0
    ''' <summary>
    ''' The upper bound is 3, so this holds four strings, indices 0 to 3, each Nothing until
    ''' assigned.
    ''' </summary>
    Private _barCodes(3) As String
    Private _barcodeIndex As Integer = 0
    Private _pageIndex As Integer = 0
    Private cnt As Integer = 0
    Private _batchSize As Integer = 0
    Private _maxDepth As Integer = 0
    Private _columnStart As Integer = 1
    Private _colIndex As Integer = 1
    Private _importedCount As Integer = 0
    Private _currentSlotNo As Integer = 0

    ''' <summary>
    ''' Gives seven slots, indices 0 to 6; being structures, all exist at once with every string
    ''' field Nothing.
    ''' </summary>
    Private _slots(6) As SheetStep

    ''' <summary>
    ''' One work slot of the Excel-import panel, kept in [ex02Ex02_作業環境] of Fsql_iniApp.xml.
    ''' </summary>
    Private Structure SheetStep
        Public WorkName As String       ' 作業番号名
        Public DbNo As String           ' DB番号
        Public TableName As String
        Public CreateFlag As String     ' CreateFG: "1" = 読込前にテーブルクリア
        Public CreateTableSql As String
        Public PostReadSql As String    ' 読込後SQL
        Public SqlSpareA As String
        Public SqlSpareB As String
        Public SqlSpareC As String
        Public ButtonSpareA As String
        Public ButtonSpareB As String
        Public ButtonSpareC As String
        Public Where01 As String
        Public Where02 As String
        Public Where03 As String
        Public ExcelFileName As String
        Public SheetName As String
    End Structure

#End Region

#Region "対応するテーブル・コレクション"
    Private _slotCount As Integer = 0
    Private _settingsStore As New SettingsStore
    Private _dbConnector As New ClsAtODBC
    Private _fileSelector As New FileManager
#End Region

    ''' <summary>
    ''' Field initializers run after the implicit base constructor and before this line, so the
    ''' helpers already exist when the designer controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit dispose, not from finalization.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' In Finally, so the base form is still disposed if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。

End Class
