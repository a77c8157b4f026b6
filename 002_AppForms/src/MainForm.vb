' Declares the state of the main Windows Forms window: the controls that event handlers attach to,
' fixed captions, the $(...) tokens that get substituted into text, and fields for import, barcode
' and schema data. Only declarations appear here and no code runs. Reference fields such as
' _importContext, _barCodeWriter, _batchParams, _barcodeItems and _tableInfos start as Nothing,
' and _rowCount starts at zero. Any code that reads these fields must assign them first, or the
' reads fail with a NullReferenceException.
#Region "Option"
#Region "Import"
Imports System.IO 'ファイル操作
Imports System.Text 'テキスト操作用で追加
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Net.Sockets

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared WithEvents so that Handles clauses can bind to them. Assigning a
    ''' new object to one of these fields detaches the handlers from the old control and attaches
    ''' them to the new one.
    ''' </summary>
    ''' <summary>
    ''' Ten items, numbered 0 through 9.
    ''' </summary>
    Friend WithEvents QuickGuideMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeventhSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DbConnectGuideMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableInitButton As System.Windows.Forms.Button
    Friend WithEvents ExcelTitleLabel As System.Windows.Forms.Label
    Friend WithEvents NinthTabPage As System.Windows.Forms.TabPage
    Friend WithEvents TenthTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SheetLookupButton As System.Windows.Forms.Button
    Friend WithEvents SheetNameLabel As System.Windows.Forms.Label
    Friend WithEvents SheetNameBox As System.Windows.Forms.TextBox
    Friend WithEvents ExcelFileLookupButton As System.Windows.Forms.Button
    Friend WithEvents ExcelFileLabel As System.Windows.Forms.Label
    Friend WithEvents ExcelFileNameBox As System.Windows.Forms.TextBox
    Friend WithEvents ExcelReadButton As System.Windows.Forms.Button
    Friend WithEvents AfterReadButton As System.Windows.Forms.Button
    Friend WithEvents AfterReadTitleLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The three Where boxes and the three Where labels below them form numbered pairs (01 to 03).
    ''' Adding a fourth condition means adding both a box and a label with a matching number.
    ''' </summary>
    Friend WithEvents Where03Box As System.Windows.Forms.TextBox
    Friend WithEvents Where02Box As System.Windows.Forms.TextBox
    Friend WithEvents Where01Box As System.Windows.Forms.TextBox
    Friend WithEvents Where03Label As System.Windows.Forms.Label
    Friend WithEvents Where02Label As System.Windows.Forms.Label
    Friend WithEvents Where01Label As System.Windows.Forms.Label
    Friend WithEvents RegisterTitleLabel As System.Windows.Forms.Label
    Friend WithEvents JobNameBox As System.Windows.Forms.TextBox
    Friend WithEvents JobNumberLabel As System.Windows.Forms.Label
    Friend WithEvents JobNumberCombo As System.Windows.Forms.ComboBox
    Friend WithEvents EnvJobNameBox As System.Windows.Forms.TextBox
    Friend WithEvents EnvJobNumberLabel As System.Windows.Forms.Label
    Friend WithEvents EnvJobNumberCombo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' These Env fields mirror the register-side controls by name: job number combo and name box,
    ''' three caption labels, and table-name, create-table and after-read SQL boxes. Keep each label
    ''' next to the box it describes when editing the layout.
    ''' </summary>
    Friend WithEvents EnvWhereCaption03 As System.Windows.Forms.Label
    Friend WithEvents EnvWhereCaption02 As System.Windows.Forms.Label
    Friend WithEvents EnvWhereCaption01 As System.Windows.Forms.Label
    Friend WithEvents EnvAfterReadSqlLabel As System.Windows.Forms.Label
    Friend WithEvents EnvCreateTableLabel As System.Windows.Forms.Label
    Friend WithEvents EnvWhereLabel03Box As System.Windows.Forms.TextBox
    Friend WithEvents EnvWhereLabel02Box As System.Windows.Forms.TextBox
    Friend WithEvents EnvWhereLabel01Box As System.Windows.Forms.TextBox
    Friend WithEvents EnvAfterReadSqlBox As System.Windows.Forms.TextBox
    Friend WithEvents EnvCreateTableBox As System.Windows.Forms.TextBox
    Friend WithEvents EnvTableNameBox As System.Windows.Forms.TextBox
    Friend WithEvents EnvTableNameLabel As System.Windows.Forms.Label
    Friend WithEvents EnvDbNumberLabel As System.Windows.Forms.Label
    Friend WithEvents EnvDbNumberCombo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The SQL reserve slots A, B and C each pair a Label with a TextBox. The button reserve slots
    ''' A, B and C below follow the same pattern.
    ''' </summary>
    Friend WithEvents EnvSqlReserveALabel As System.Windows.Forms.Label
    Friend WithEvents EnvSqlReserveABox As System.Windows.Forms.TextBox
    Friend WithEvents EnvSqlReserveCLabel As System.Windows.Forms.Label
    Friend WithEvents EnvSqlReserveCBox As System.Windows.Forms.TextBox
    Friend WithEvents EnvSqlReserveBLabel As System.Windows.Forms.Label
    Friend WithEvents EnvSqlReserveBBox As System.Windows.Forms.TextBox
    Friend WithEvents AfterReadReserveAButton As System.Windows.Forms.Button
    Friend WithEvents EnvRegisterButton As System.Windows.Forms.Button
    Friend WithEvents EnvButtonReserveCLabel As System.Windows.Forms.Label
    Friend WithEvents EnvButtonReserveBLabel As System.Windows.Forms.Label
    Friend WithEvents EnvButtonReserveALabel As System.Windows.Forms.Label
    Friend WithEvents EnvButtonReserveCBox As System.Windows.Forms.TextBox
    Friend WithEvents EnvButtonReserveBBox As System.Windows.Forms.TextBox
    Friend WithEvents EnvButtonReserveABox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A CheckBox exposes its state as a Boolean Checked property, which is False unless set
    ''' otherwise.
    ''' </summary>
    Friend WithEvents EnvCreateFlagCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CreateFlagMessageLabel As System.Windows.Forms.Label
    Friend WithEvents SqlEdit03Button As System.Windows.Forms.Button
    Friend WithEvents SqlEdit02Button As System.Windows.Forms.Button
    Friend WithEvents SqlEdit01Button As System.Windows.Forms.Button
    Friend WithEvents AutoSyntaxButton As System.Windows.Forms.Button
    Friend WithEvents FourthTabControl As System.Windows.Forms.TabControl
    Friend WithEvents EleventhTabPage As System.Windows.Forms.TabPage
    Friend WithEvents Extension04Label As System.Windows.Forms.Label
    Friend WithEvents TwelfthTabPage As System.Windows.Forms.TabPage
    Friend WithEvents FifthTabControl As System.Windows.Forms.TabControl
    Friend WithEvents ThirteenthTabPage As System.Windows.Forms.TabPage
    Friend WithEvents Extension05Label As System.Windows.Forms.Label
    Friend WithEvents FourteenthTabPage As System.Windows.Forms.TabPage
    Friend WithEvents Extension04MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Extension05MenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A DataGridView can be bound to a data source or filled row by row. In either case, its Rows
    ''' collection is empty until data is supplied.
    ''' </summary>
    Friend WithEvents WorkGrid As System.Windows.Forms.DataGridView
    Friend WithEvents XlsExportButton As System.Windows.Forms.Button
    Friend WithEvents QuickGuideFreeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BulkExtractMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CsvUnescapeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebHelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UseOnlyManualMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FreeManualMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebManualMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebConnectDbMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QaMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SampleMainMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HomePageMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistoryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocalMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Both this value and MaxWhereCount are 7, but they are separate constants. Changing one
    ''' leaves the other unchanged, so both must be edited if the two limits should stay equal.
    ''' </summary>
    Private Const MaxItemCount As Integer = 7 '項目数
    ''' <summary>
    ''' The captions are Japanese string literals held as constants, so every reference uses the
    ''' same text. Editing a literal changes the wording everywhere it is used.
    ''' </summary>
    Private Const ScreenLabel As String = "画面"
    Private Const PrintLabel As String = "印刷"
    Private Const ExcelLabel As String = "エクセル"
    Private Const CsvLabel As String = "CSV"
    Private Const BarcodeLibraryNote As String = "バーコード印刷には、DotNetBarcode を使用"
    '日付の書式とする置換対象文字列 の定義
    Private Const TimestampFullTemplate As String = "$(YYYYMMDDHHMMSS)"
    Private Const TimestampShortTemplate As String = "$(YYMMDDHHMMSS)"
    Private Const DateCompactTemplate As String = "$(YYYYMMDD)"
    Private Const TimeCompactTemplate As String = "$(HHMMSS)"
    Private Const TimestampDashedTemplate As String = "$(YYYY_MM_DD_HH_MM_SS)"
    Private Const DateDashedTemplate As String = "$(YYYY_MM_DD)"
    Private Const TimeDashedTemplate As String = "$(HH_MM_SS)"

    Private _importContext As TablePrinter

    Private _barcodeItems As GridAggregates.AggregateColumn()
    ''' <summary>
    ''' The value is fixed at 100 when the program is compiled. Raising it means editing this
    ''' constant and rebuilding.
    ''' </summary>
    Private Const MaxBatchSize As Integer = 100
    ''' <summary>
    ''' Both prefixes end with a space, so any text appended after them is already separated from
    ''' the prefix.
    ''' </summary>
    Private Const ImportStartPrefix As String = "取込開始 "
    Private Const ImportEndPrefix As String = "取込終了 "
    ''' <summary>
    ''' The count is 4, the same as the number of $(BarCodeNN) tokens declared below (01 to 04).
    ''' Adding a fifth barcode means adding a new token as well as changing this count.
    ''' </summary>
    Private Const BarcodeItemCount As Integer = 4
    ''' <summary>
    ''' These tokens use mixed case ("LotNo", "TickCount", "BarCode01"). A plain String.Replace is
    ''' case-sensitive, so text must spell each token exactly as declared.
    ''' </summary>
    Private Const LotNoPlaceholder As String = "$(LotNo)" 'ロット番号の置換対象文字列
    Private Const TickCountPlaceholder As String = "$(TickCount)" 'TickCountの置換対象文字列
    Private Const BarCode01Placeholder As String = "$(BarCode01)" 'BarCode１の置換対象文字列
    Private Const BarCode02Placeholder As String = "$(BarCode02)" 'BarCode２の置換対象文字列
    Private Const BarCode03Placeholder As String = "$(BarCode03)" 'BarCode３の置換対象文字列
    Private Const BarCode04Placeholder As String = "$(BarCode04)" 'BarCode４の置換対象文字列
    ''' <summary>
    ''' The three extension tokens differ only in their last digit (001, 002, 003), and each is
    ''' closed by ")". None of them is a prefix of another.
    ''' </summary>
    Private Const Ex01Placeholder1 As String = "$(ex01_001)"
    Private Const Ex01Placeholder2 As String = "$(ex01_002)"
    Private Const Ex01Placeholder3 As String = "$(ex01_003)"
    ''' <summary>
    ''' This is an Integer, so it holds at most Integer.MaxValue. Visual Basic checks integer
    ''' overflow by default, so incrementing past that limit raises an OverflowException rather than
    ''' wrapping around.
    ''' </summary>
    Private _rowCount As Integer
    Private _barCodeWriter As BarCodeWriter
    Private _currentRecord As BarCodeWriter.BarCodeRecord
    ''' <summary>
    ''' This array is Nothing until it is assigned. Reading its Length or indexing into it before
    ''' assignment throws a NullReferenceException.
    ''' </summary>
    Private _batchParams As String()

    '作業環境起動フォーム用変数
    Private Const Ex02Placeholder1 As String = "$(ex02_001)"
    ''' <summary>
    ''' These tokens follow the same "$(exNN_00N)" pattern as the ex01 set. They differ only in the
    ''' "02", so the two sets cannot match each other's tokens.
    ''' </summary>
    Private Const Ex02Placeholder2 As String = "$(ex02_002)"
    Private Const Ex02Placeholder3 As String = "$(ex02_003)"
    ''' <summary>
    ''' The hint is a Japanese string literal, and any code that shows or compares it uses this
    ''' exact text.
    ''' </summary>
    Private Const DropHintText As String = "ここに、エクセルをドラッグドロップして下さい。"
    Private Const Ex02WorkEnvName As String = "Ex02_作業環境"
    ''' <summary>
    ''' This limit is kept separate from MaxItemCount even though both equal 7.
    ''' </summary>
    Private Const MaxWhereCount As Integer = 7 '条件表示数

    ''' <summary>
    ''' This array is Nothing until it is assigned, and its elements have the type
    ''' ClsAtODBC.atODBCSchemaTableType.
    ''' </summary>
    Private _tableInfos As ClsAtODBC.atODBCSchemaTableType()


End Class
#End Region
