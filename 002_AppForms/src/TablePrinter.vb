' Lays out and prints a table of text rows through a PrintDocument and a preview dialog. When the
' columns do not fit the page width, the table is split into row pages and also into horizontal
' pages. Rows come from AddRow, delimited text, a DataTable, a DataGridView or an ODBC/OLE DB
' query. Each load path builds the PrintColumn array, applies the caller's format string and
' stores each row as one "~!"-joined string, widening columns and summing totaled numeric columns
' as it goes. The first PrintPage of a job runs PrepareLayout, which fixes fonts, edges, column
' positions and page counts; later pages only draw. Paper, orientation, margins and font settings
' persist through _settingsStore.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

''' <summary>
''' An instance holds one table at a time. ParseText, LoadFromTable, LoadFromGrid and ReadRows (when
''' the query returns rows) all call SetupColumns, which rebuilds the columns and restarts _rows,
''' while the print settings fields carry over between loads.
''' </summary>
Public Class TablePrinter

    Public Const VersionText As String = "0.5.0.3"

    ''' <summary>
    ''' Alignment codes are stored in PrintColumn.Alignment and acted on by FitCell. AlignCenter is
    ''' produced only by GetGridAlignments; every other path sets left or right.
    ''' </summary>
    Public Const AlignLeft As Integer = 0
    Public Const AlignCenter As Integer = 1
    Public Const AlignRight As Integer = 2

    ''' <summary>
    ''' Paper indices for PaperIndex. They follow the order of _paperNames, whose entries
    ''' ApplyPaperSize compares with the printer's paper names.
    ''' </summary>
    Public Const PaperA5 As Integer = 0
    Public Const PaperA4 As Integer = 1
    Public Const PaperA3 As Integer = 2
    Public Const PaperB5 As Integer = 3
    Public Const PaperB4 As Integer = 4
    Public Const PaperB3 As Integer = 5

    Public Const FlagOff As Boolean = False
    Public Const FlagOn As Boolean = True

    ''' <summary>
    ''' Decimal-place values for DecimalPlaces. FormatCell and AppendTotalRow treat a value of 0 or
    ''' less as "no fractional part".
    ''' </summary>
    Public Const DecimalsNone As Integer = 0
    Public Const DecimalsOne As Integer = 1
    Public Const DecimalsTwo As Integer = 2

    Public Const TablePrintName As String = "TablePrint"
    Public Const BarcodeUnsupportedMessage As String = "バーコード印刷 未対応"
    Public Const NoValueText As String = ""
    Public Const NoLabelText As String = ""

    ''' <summary>
    ''' Holds one element per column title. StoreRow, LayoutColumns and the drawing code index it in
    ''' parallel with the "~!"-separated cells of each stored row.
    ''' </summary>
    Private _columns As PrintColumn() = New PrintColumn() {}
    Private MS_dataSet_Text As String = ""     '列名ヘッダー部
    Private MS_Dataset_title As String = ""    '明細部列定義
    ''' <summary>
    ''' Set by the first AddRow so that titles and formats are parsed only once. ResetData clears it
    ''' so the next AddRow rebuilds the columns.
    ''' </summary>
    Private mb_Mlrfgsda As Boolean = False     'データセットに伴う見出し文字セット済
    ''' <summary>
    ''' Only ApplyColumnFormats sets this to True, when a column carries total flag 1. It makes
    ''' AppendTotalRow add a line and makes DrawRows label the last row as a total.
    ''' </summary>
    Private mb_TLTotalAri As Boolean = False   ''集計データ固有の行を作る場合TRUE
    ''' <summary>
    ''' Keeps AppendTotalRow from adding a second totals line when the same data is previewed or
    ''' printed again. SetupColumns and ResetData clear it.
    ''' </summary>
    Private _totalRowAppended As Boolean = False
    Private _decimalPlaces As Integer = 0
    ''' <summary>
    ''' Each entry is one row with its cells joined by "~!". mal_dmrtLen is the last used index (-1
    ''' when empty), and StoreRow and AppendTotalRow grow both together through ReDim Preserve.
    ''' </summary>
    Private _rows As String() = New String() {}
    Private mal_dmrtLen As Integer = -1
    Private _reportTitle As String = ""
    Private _showPrintDate As Boolean = True

    Private Const DefaultTopGap As Integer = 3
    Private Const DefaultBottomGap As Integer = 19
    ''' <summary>
    ''' Height, in page units, reserved above the column-header band. SetupPrintMetrics adds _topGap
    ''' and _bottomGap to it to get _headerBottom, where the first data row begins.
    ''' </summary>
    Private Const HeaderHeight As Integer = 87
    ''' <summary>
    ''' The row-number column gets at least two digits of width, plus NumberColumnPadding page
    ''' units, before the first data column starts.
    ''' </summary>
    Private Const MinimumNumberDigits As Integer = 2
    Private Const NumberColumnPadding As Integer = 4
    ''' <summary>
    ''' Subtracted from each margin to give the drawing edge; it is also the smallest edge
    ''' SetupPrintMetrics allows.
    ''' </summary>
    Private Const MarginAdjust As Integer = 4
    ''' <summary>
    ''' ExtraWidth multiplies text height by column units by this factor, adding a little room that
    ''' grows with wide columns and large fonts.
    ''' </summary>
    Private Const ColumnWidthFactor As Single = 0.015F

    Private Const PrintSection As String = "Print"
    Private Const PreviewSection As String = "Preview"

    ''' <summary>
    ''' Column type codes kept in PrintColumn.TypeCode. ApplyColumnFormat accepts exactly these
    ''' codes from a format string and turns anything else into TypeText.
    ''' </summary>
    Private Const TypeText As String = "S"
    Private Const TypeInteger As String = "I"
    Private Const TypeNumber As String = "C"
    Private Const TypeDate As String = "D"
    ''' <summary>
    ''' The barcode codes change only a column's width in LayoutColumns. Their cells are drawn as
    ''' plain text like any other cell.
    ''' </summary>
    Private Const TypeB8 As String = "B8"
    Private Const TypeB13 As String = "B13"
    Private Const TypeB39 As String = "B39"
    Private Const TypeQr As String = "QR"
    Private Const TypeJ8 As String = "J8"
    Private Const TypeJ13 As String = "J13"
    Private Const TypeC39 As String = "C39"

    ''' <summary>
    ''' Minimum column widths, in atGetLengthSJis units, for the barcode types. Code 39 columns
    ''' instead get 1.5 times their text width plus Code39Padding.
    ''' </summary>
    Private Const MinWidthB8 As Integer = 12
    Private Const MinWidthB13 As Integer = 17
    Private Const MinWidthQr As Integer = 12
    Private Const Code39Padding As Integer = 6

    Private Const BarcodeLibraryMessage As String = "バーコード印刷には、DotNetBarcode を使用しています。"
    Private Const BarcodeUnsupportedText As String = "バーコード印刷未対応"

    ''' <summary>
    ''' Returned by BarcodeWarning and handed to the options dialog as its barcode support text.
    ''' </summary>
    Private ms_Barcdmsg As String = BarcodeUnsupportedText
    Private mb_NoBarcd As Boolean = False

    ''' <summary>
    ''' These come either from the first constructor, which creates and owns them, or from the
    ''' caller through the second constructor, in which case ReleaseResources leaves them alone.
    ''' </summary>
    Private mo_PrntDOC As PrintDocument
    Private mo_MsgPreview As PrintPreviewDialog

    ''' <summary>
    ''' Split mode for data lines; -1 makes SplitLine detect quoting on each line.
    ''' </summary>
    Private mdd_kType As Integer = -1
    Protected _isDisposed As Boolean = False
    Protected _ownsDocuments As Boolean = False

    ''' <summary>
    ''' Width cap, in atGetLengthSJis units, applied by LayoutColumns to non-barcode columns only.
    ''' </summary>
    Private _maxCharsPerColumn As Integer = 30
    Private mhw_Landscape As Boolean = True
    Private _paperNames As String() = {"A5", "A4", "A3", "B5", "B4", "B3"}
    ''' <summary>
    ''' Index into _paperNames; 1 selects the second name. ApplyPaperSize resets it to 1 when the
    ''' printer has no paper of the chosen name.
    ''' </summary>
    Private mch_PrntSizeIX As Integer = 1

    ''' <summary>
    ''' Drawing edges in page units, derived in SetupPrintMetrics from the margins minus
    ''' MarginAdjust.
    ''' </summary>
    Private _leftEdge As Integer = 0
    Private _topEdge As Integer = 0
    Private _rightEdge As Integer = 0
    Private _bottomEdge As Integer = 0
    ''' <summary>
    ''' Margins are kept at four stored units per millimetre, as the *Mm properties convert them.
    ''' SetupPrintMetrics uses them directly as page coordinates.
    ''' </summary>
    Private _marginLeft As Integer = 28
    Private _marginRight As Integer = 28
    Private _marginTop As Integer = 28
    Private _marginBottom As Integer = 28
    Private _hardMarginX As Integer = 0
    Private _hardMarginY As Integer = 0
    ''' <summary>
    ''' Width and height left for drawing after both edges and twice the hard margin are removed;
    ''' set for each job.
    ''' </summary>
    Private _printWidth As Integer = 0
    Private _printHeight As Integer = 0
    ''' <summary>
    ''' _textHeight and _charWidth are recomputed from the data font for each job. _lineHeight is
    ''' the requested row pitch, which SetupPrintMetrics raises if the font needs more room.
    ''' </summary>
    Private _textHeight As Integer = 10
    Private _charWidth As Integer = 10
    Private _lineHeight As Integer = 32
    Private _topGap As Integer = DefaultTopGap
    Private _bottomGap As Integer = DefaultBottomGap
    Private _headerBottom As Integer = HeaderHeight
    ''' <summary>
    ''' _pageCount counts row pages only. The total number of sheets is _pageCount times
    ''' _horizontalPageCount.
    ''' </summary>
    Private _pageCount As Integer = 0
    Private _horizontalPageCount As Integer = 0
    Private _rowsPerPage As Integer = 0
    Private _numberDigits As Integer = 0
    ''' <summary>
    ''' _numberLeft is the x of the row-number column. _dataLeft is the x where the first data
    ''' column of each horizontal page starts.
    ''' </summary>
    Private _numberLeft As Integer
    Private _dataLeft As Integer

    ''' <summary>
    ''' _fontIndex picks one of these family names, and every font built in SetupPrintMetrics uses
    ''' it.
    ''' </summary>
    Private _fontNames As String() = {"ＭＳ 明朝", "ＭＳ ゴシック"}
    Private _fontIndex As Integer = 1
    Private _titleFontSize As Integer = 16
    Private _headerFontSize As Integer = 10
    Private _dataFontSize As Integer = 10
    Private _smallFontSize As Integer = 9
    ''' <summary>
    ''' These fonts are rebuilt at the start of each job in SetupPrintMetrics, which disposes the
    ''' previous ones first.
    ''' </summary>
    Private _titleFont As Font
    Private _headerFont As Font
    Private _dataFont As Font
    Private _smallFont As Font
    Private _thickPen As New Pen(Color.Black, 2.0F)
    Private _thinPen As New Pen(Color.Black, 1.0F)
    Private _dotPen As New Pen(Color.Black, 1.0F)
    ''' <summary>
    ''' Counts pages within the current job. PrintPage raises it before drawing and resets it to 0
    ''' after the last sheet.
    ''' </summary>
    Private _currentPage As Integer = 0
    ''' <summary>
    ''' Fills the title band, the column-header band and every second data row.
    ''' </summary>
    Private _headerBrush As Brush = Brushes.Wheat

    Protected _textHelper As New ClsAtCom()
    Protected _gridHelper As New ClsAtDGVCSVCom()
    Protected _settingsStore As New ClsAtRegistry("", "")

    ''' <summary>
    ''' Creates and owns a document and preview and wires PrintPage to this instance before
    ''' Initialize runs. The order matters because Initialize reads both objects.
    ''' </summary>
    Public Sub New(Optional ByVal as_pageFmt As String = "", Optional ByVal as_Hdr1 As String = "")
        MyBase.New()
        Prnt_Preamble()
        Initialize(as_pageFmt, as_Hdr1)
    End Sub

    ''' <summary>
    ''' Uses the caller's document and preview. No PrintPage handler is attached and _ownsDocuments
    ''' stays False, so the caller's own handler must call PrintPage, and ReleaseResources will not
    ''' dispose these objects.
    ''' </summary>
    Public Sub New(ByRef document As PrintDocument, ByRef previewDialog As PrintPreviewDialog, Optional ByVal as_pageFmt As String = "", Optional ByVal as_Hdr1 As String = "")
        MyBase.New()
        mo_PrntDOC = document
        mo_MsgPreview = previewDialog
        Initialize(as_pageFmt, as_Hdr1)
    End Sub

    Private Sub Initialize(Optional ByVal as_pageFmt As String = "", Optional ByVal as_Hdr1 As String = "")
        ' Mono's preview has a ToolBar whose Print button (the first) does nothing, and it leaves the document on its
        ' preview controller: there the button prints the previewed document to the printer, as the Windows preview
        ' (a ToolStrip) does by itself.
        For Each bar As ToolBar In mo_MsgPreview.Controls.OfType(Of ToolBar)()
            ' The lambda captures bar so it can tell the first button apart from the rest.
            AddHandler bar.ButtonClick,
                Sub(s, e)
                    If e.Button IsNot bar.Buttons(0) Then Exit Sub
                    mo_MsgPreview.Document.PrintController = New StandardPrintController()
                    ' Printing starts a new job; after the preview's last page reset _currentPage
                    ' to 0, this print runs PrepareLayout again.
                    mo_MsgPreview.Document.Print()
                End Sub
        Next
        ' Stored settings are loaded before paper and orientation are pushed to the document.
        ' ApplyPaperSize may still switch the index to A4.
        LoadPrintSettings()
        ApplyPaperSize()
        ApplyOrientation()
    End Sub

    Private Sub Prnt_Preamble()

        Me.mo_PrntDOC = New PrintDocument()
        Me.mo_MsgPreview = New PrintPreviewDialog()

        AddHandler mo_PrntDOC.PrintPage, AddressOf Me.mb_PrintPage

        ' Marks both objects for disposal by ReleaseResources.
        _ownsDocuments = True

    End Sub

    ''' <summary>
    ''' Handler for the owned document. The empty title keeps whatever _reportTitle PreviewReport or
    ''' PrintPage last set.
    ''' </summary>
    Private Sub mb_PrintPage(sender As Object, e As PrintPageEventArgs)

        PrintPage(e, "")     '指定した部品を印刷する

    End Sub

    ''' <summary>
    ''' Disposes the document and preview only when this instance created them, and only on the
    ''' first call. An exception from Dispose is swallowed.
    ''' </summary>
    Public Overridable Sub ReleaseResources(Optional ByVal disposing As Boolean = False)
        Try
            If Not _isDisposed AndAlso _ownsDocuments Then
                mo_PrntDOC.Dispose()
                mo_MsgPreview.Dispose()
                _ownsDocuments = False
            End If
            _isDisposed = True
        Catch ex As Exception
        End Try
    End Sub

    Public ReadOnly Property IsReady() As Boolean
        Get
            Return mb_NoBarcd
        End Get
    End Property

    Public ReadOnly Property BarcodeWarning() As String
        Get
            Return ms_Barcdmsg
        End Get
    End Property

    ''' <summary>
    ''' SettingsText and SettingsSummary read and write the same comma-separated form. With A4
    ''' landscape, font 10, 0 decimals, line height 32, 30 characters and margins of 28, it reads
    ''' 用紙=A4,用紙方向=横,FontSize=10,少数桁数=0,行高=8,列最大文字数=30,上=7,下=7,左=7,右=7, including the trailing
    ''' comma.
    ''' </summary>
    Public Property SettingsText() As String
        Get
            Return BuildSettingsText()
        End Get
        Set(value As String)
            ApplySettingsText(value)
        End Set
    End Property

    Public Property SettingsSummary() As String
        Get
            Return BuildSettingsText()
        End Get
        Set(value As String)
            ApplySettingsText(value)
        End Set
    End Property

    ''' <summary>
    ''' Converts at four stored units per millimetre. CInt rounds halves to even, so a stored 26
    ''' reads as 6 and a stored 30 reads as 8. A new value takes effect at the next job's
    ''' SetupPrintMetrics and is not saved to the store.
    ''' </summary>
    Public Property MarginLeftMm() As Integer
        Get
            Return CInt(_marginLeft / 4)
        End Get
        Set(value As Integer)
            _marginLeft = value * 4
        End Set
    End Property

    Public Property MarginRightMm() As Integer
        Get
            Return CInt(_marginRight / 4)
        End Get
        Set(value As Integer)
            _marginRight = value * 4
        End Set
    End Property

    Public Property MarginTopMm() As Integer
        Get
            Return CInt(_marginTop / 4)
        End Get
        Set(value As Integer)
            _marginTop = value * 4
        End Set
    End Property

    Public Property MarginBottomMm() As Integer
        Get
            Return CInt(_marginBottom / 4)
        End Get
        Set(value As Integer)
            _marginBottom = value * 4
        End Set
    End Property

    ''' <summary>
    ''' Expects 0 to 5, matching PaperA5 to PaperB3; any other value makes the _paperNames lookup in
    ''' ApplyPaperSize throw. A valid index whose paper the printer lacks is replaced with 1.
    ''' </summary>
    Public Property PaperIndex() As Integer
        Get
            Return mch_PrntSizeIX
        End Get
        Set(value As Integer)
            mch_PrntSizeIX = value
            ApplyPaperSize()
        End Set
    End Property

    ''' <summary>
    ''' Matching ignores case and surrounding spaces. Any other name, including an empty one,
    ''' selects A4, and the paper is applied to the document at once.
    ''' </summary>
    Public Property PaperName() As String
        Get
            Return _paperNames(mch_PrntSizeIX)
        End Get
        Set(value As String)
            value = value.ToUpper()
            Select Case value.Trim()
                Case "A5"
                    mch_PrntSizeIX = 0
                Case "A4"
                    mch_PrntSizeIX = 1
                Case "A3"
                    mch_PrntSizeIX = 2
                Case "B5"
                    mch_PrntSizeIX = 3
                Case "B4"
                    mch_PrntSizeIX = 4
                Case "B3"
                    mch_PrntSizeIX = 5
                Case Else
                    mch_PrntSizeIX = 1
            End Select
            ApplyPaperSize()
        End Set
    End Property

    ''' <summary>
    ''' Takes effect on the document's default page settings immediately, through ApplyOrientation.
    ''' </summary>
    Public Property Landscape() As Boolean
        Get
            Return mhw_Landscape
        End Get
        Set(value As Boolean)
            mhw_Landscape = value
            ApplyOrientation()
        End Set
    End Property

    ''' <summary>
    ''' Upper width, in atGetLengthSJis units, for non-barcode columns.
    ''' </summary>
    Public Property MaxCharsPerColumn() As Integer
        Get
            Return _maxCharsPerColumn
        End Get
        Set(value As Integer)
            _maxCharsPerColumn = value
        End Set
    End Property

    ''' <summary>
    ''' Only columns set up afterwards pick this up: ClearColumn, ApplyTypeCodes code "C" and
    ''' ReadRows number columns copy it into ColumnDecimals, while columns already built keep their
    ''' own copy.
    ''' </summary>
    Public Property DecimalPlaces() As Integer
        Get
            Return _decimalPlaces
        End Get
        Set(value As Integer)
            _decimalPlaces = value
        End Set
    End Property

    ''' <summary>
    ''' Read when SetupPrintMetrics builds _dataFont at the start of each job, so a change also
    ''' alters row pitch and character width.
    ''' </summary>
    Public Property DataFontSize() As Integer
        Get
            Return _dataFontSize
        End Get
        Set(value As Integer)
            _dataFontSize = value
        End Set
    End Property

    ''' <summary>
    ''' ReleaseResources does not dispose this brush, so its lifetime stays with whoever created it.
    ''' </summary>
    Public Property HeaderBrush() As Brush
        Get
            Return _headerBrush
        End Get
        Set(value As Brush)
            _headerBrush = value
        End Set
    End Property

    ''' <summary>
    ''' Despite the name, this toggles only the print date drawn beside the page label in
    ''' DrawHeader. The "Pg." label itself is drawn regardless.
    ''' </summary>
    Public Property ShowPageNumbers() As Boolean
        Get
            Return _showPrintDate
        End Get
        Set(value As Boolean)
            _showPrintDate = value
        End Set
    End Property

    ''' <summary>
    ''' Meaningful only after the first page of a job has run PrepareLayout; before that the value
    ''' is 0 or left over from the previous job.
    ''' </summary>
    Public ReadOnly Property HorizontalPageCount() As Integer
        Get
            Return _horizontalPageCount
        End Get
    End Property

    Public ReadOnly Property PageCount() As Integer
        Get
            Return _pageCount
        End Get
    End Property

    ''' <summary>
    ''' -1 detects quoting per line, while 0 to 2 are passed to atCSV分解. It applies to data lines
    ''' only.
    ''' </summary>
    Public Property SplitMode() As Integer
        Get
            Return mdd_kType
        End Get
        Set(value As Integer)
            mdd_kType = value
        End Set
    End Property

    ''' <summary>
    ''' OpenOptions and OpenOptionsDialog both just run RunOptionsDialog.
    ''' </summary>
    Public Sub OpenOptions()
        RunOptionsDialog()
    End Sub

    Public Sub OpenOptionsDialog()
        RunOptionsDialog()
    End Sub

    ''' <summary>
    ''' Shows PrintSettingsForm seeded with the current fields. Margins and line height are passed
    ''' in stored units, not millimetres.
    ''' </summary>
    Public Sub RunOptionsDialog()

        Dim tmlh0dgCall_PSet As New PrintSettingsForm()

        tmlh0dgCall_PSet.MaxColumnChars = _maxCharsPerColumn
        tmlh0dgCall_PSet.Landscape = mhw_Landscape
        tmlh0dgCall_PSet.SelectedPaperSizeIndex = mch_PrntSizeIX
        tmlh0dgCall_PSet.FontSize = _dataFontSize
        tmlh0dgCall_PSet.DecimalDigits = _decimalPlaces
        tmlh0dgCall_PSet.LineHeight = _lineHeight
        tmlh0dgCall_PSet.BarCodeSupportText = ms_Barcdmsg
        tmlh0dgCall_PSet.LeftMargin = _marginLeft
        tmlh0dgCall_PSet.RightMargin = _marginRight
        tmlh0dgCall_PSet.TopMargin = _marginTop
        tmlh0dgCall_PSet.BottomMargin = _marginBottom
        tmlh0dgCall_PSet.VersionText = VersionText
        tmlh0dgCall_PSet.ShowDialog()

        ' A ResultCode above 1 discards the edits and reloads the stored settings. A ResultCode of
        ' 1 copies the edits back and saves them. Any other code changes nothing. The document
        ' sees new paper and orientation when PreviewReport reapplies them.
        If tmlh0dgCall_PSet.ResultCode > 1 Then
            LoadPrintSettings()
        ElseIf tmlh0dgCall_PSet.ResultCode = 1 Then
            _maxCharsPerColumn = tmlh0dgCall_PSet.MaxColumnChars
            mhw_Landscape = tmlh0dgCall_PSet.Landscape
            mch_PrntSizeIX = tmlh0dgCall_PSet.SelectedPaperSizeIndex
            _dataFontSize = tmlh0dgCall_PSet.FontSize
            _decimalPlaces = tmlh0dgCall_PSet.DecimalDigits
            _lineHeight = tmlh0dgCall_PSet.LineHeight
            _marginLeft = tmlh0dgCall_PSet.LeftMargin
            _marginRight = tmlh0dgCall_PSet.RightMargin
            _marginTop = tmlh0dgCall_PSet.TopMargin
            _marginBottom = tmlh0dgCall_PSet.BottomMargin

            ' Saves every print setting, including the gaps the dialog does not edit.
            SavePrintSettings()
        End If
        tmlh0dgCall_PSet.Dispose()

    End Sub

    ''' <summary>
    ''' All three reload methods re-read the stored settings without pushing paper or orientation to
    ''' the document; PreviewReport does that before it shows the preview.
    ''' </summary>
    Public Sub ReloadSettings()
        LoadPrintSettings()
    End Sub

    Public Sub ReloadPaperSettings()
        LoadPrintSettings()
    End Sub

    Public Sub ReloadPrintSettings()
        LoadPrintSettings()
    End Sub

    Public Sub SetData(Optional ByVal titles As String = "", Optional ByVal formats As String = "")
        ResetData(titles, formats)
    End Sub

    ''' <summary>
    ''' Clears columns, rows and both totals flags, then stores the new titles and formats. The next
    ''' AddRow therefore rebuilds the columns from them.
    ''' </summary>
    Public Sub ResetData(Optional ByVal titles As String = "", Optional ByVal formats As String = "")

        '変数を初期化する。
        ReDim _columns(-1)
        MS_dataSet_Text = ""            '列名ヘッダー部
        MS_Dataset_title = ""           '明細部列定義

        mb_Mlrfgsda = False             'データセットに伴う見出し文字セット済無し
        mb_TLTotalAri = False           ''集計データ固有の行を作る場合TRUE
        ReDim _rows(-1)
        mal_dmrtLen = -1
        _totalRowAppended = False
        _reportTitle = ""

        MS_dataSet_Text = titles        '列名ヘッダー部
        MS_Dataset_title = formats      '明細部列定義

    End Sub

    ''' <summary>
    ''' The title and format setters only replace the strings. Columns already built by the first
    ''' AddRow keep their old titles and types until ResetData runs, or until a loader calls
    ''' SetupColumns and RefreshColumnTitles.
    ''' </summary>
    Public Sub SetColumnTitles(ByVal titles As String)
        MS_dataSet_Text = titles
    End Sub

    Public Sub AssignColumnTitles(ByVal titles As String)
        MS_dataSet_Text = titles
    End Sub

    Public Property ColumnTitles() As String
        Get
            Return MS_dataSet_Text
        End Get
        Set(value As String)
            MS_dataSet_Text = value
        End Set
    End Property

    Public Property ColumnFormats() As String
        Get
            Return MS_Dataset_title
        End Get
        Set(value As String)
            MS_Dataset_title = value
        End Set
    End Property

    Public Sub SetColumnFormats(ByVal formats As String)
        MS_Dataset_title = formats
    End Sub

    Public Sub AssignColumnFormats(ByVal formats As String)
        MS_Dataset_title = formats
    End Sub

    ''' <summary>
    ''' On the first call, builds the columns from MS_dataSet_Text (CSV split with quote detection)
    ''' and applies the format string in both its plain-comma and CSV readings. Later calls only
    ''' split and store. Without titles, an error box is shown and nothing is stored.
    ''' </summary>
    Public Sub AddRow(ByVal line As String)
        Dim values() As String
        If mb_Mlrfgsda = False Then
            If MS_dataSet_Text.Trim = "" Then
                MessageBox.Show("列タイトルが指定されていません。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' SetupColumns must run before either format step, because both index into _columns by
            ' column number.
            Dim titles() As String = SplitLine(MS_dataSet_Text, -1)

            SetupColumns(titles)
            ApplyColumnFormatsText(MS_Dataset_title)
            ApplyColumnFormats()

            mb_Mlrfgsda = True
        End If

        ' Data lines are split with SplitMode, while titles always use quote detection (-1).
        values = SplitLine(line, mdd_kType)

        StoreRow(values)

    End Sub

    ''' <summary>
    ''' Same as the text overload, except that the values arrive already split. StoreRow ignores
    ''' values beyond the column count and leaves empty cells for missing ones.
    ''' </summary>
    Public Sub AddRow(ByRef values() As String)
        If mb_Mlrfgsda = False Then
            If MS_dataSet_Text.Trim = "" Then
                MessageBox.Show("列タイトルが指定されていません。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim titles() As String = SplitLine(MS_dataSet_Text, -1)

            SetupColumns(titles)
            ApplyColumnFormatsText(MS_Dataset_title)
            ApplyColumnFormats()

            mb_Mlrfgsda = True
        End If

        StoreRow(values)

    End Sub

    ''' <summary>
    ''' Returns -1 after a message box when the file does not exist. Otherwise the whole file is
    ''' read in the system default encoding and handed to ParseText, which returns the number of
    ''' data lines.
    ''' </summary>
    Public Function LoadFileRows(ByRef fileName As String, Optional ByVal titles As String = "") As Integer
        Dim content As String = ""
        If System.IO.File.Exists(fileName) Then
        Else
            Dim message As String = "指定されたファイルが、存在しません。" & vbCrLf & "ファイル名=" & fileName
            MsgBox(message, MsgBoxStyle.OkOnly)
            Return -1
        End If
        content = System.IO.File.ReadAllText(fileName, System.Text.Encoding.Default)
        Return ParseText(content, titles)
    End Function

    Public Function ParseRows(ByRef text As String, Optional ByVal titles As String = "") As Integer
        Return ParseText(text, titles)
    End Function

    ''' <summary>
    ''' Each LoadData overload returns the number of rows loaded (0 when a query returns nothing) or
    ''' -1 after showing a failure message.
    ''' </summary>
    Public Function LoadData(ByRef table As DataTable) As Integer
        Return LoadFromTable(table)
    End Function

    Public Function LoadData(ByRef grid As DataGridView) As Integer
        Return LoadFromGrid(grid)
    End Function

    ''' <summary>
    ''' Opens its own ODBC connection from the string, loads, and closes it again.
    ''' </summary>
    Public Function LoadData(ByVal connectionString As String, ByVal sql As String, Optional ByVal silent As Boolean = True, Optional ByRef label As Label = Nothing) As Integer
        Return LoadFromOdbc(connectionString, sql, silent, label)
    End Function

    ''' <summary>
    ''' Uses the caller's connection, which must already be open; it is not closed here.
    ''' </summary>
    Public Function LoadData(ByRef connection As OdbcConnection, ByVal sql As String, Optional ByVal silent As Boolean = True, Optional ByRef label As Label = Nothing) As Integer
        Return LoadFromOdbc(connection, sql, silent, label)
    End Function

    Public Function LoadData(ByRef connection As OleDbConnection, ByVal sql As String, Optional ByVal silent As Boolean = True, Optional ByRef label As Label = Nothing) As Integer
        Return LoadFromOleDb(connection, sql, silent, label)
    End Function

    ''' <summary>
    ''' Starts a fresh job by resetting _currentPage, and reapplies orientation and paper from the
    ''' fields so edits made through the dialog or the settings string reach the document. The
    ''' window bounds stored under the Preview section are restored before the modal dialog opens,
    ''' and its final bounds are stored back afterwards.
    ''' </summary>
    Public Sub PreviewReport(Optional ByVal title As String = "")
        Dim appName As String = My.Application.Info.AssemblyName
        Dim result As Integer
        Dim previewTop As Integer = 0
        Dim previewLeft As Integer = 0
        Dim previewHeight As Integer = 0
        Dim previewWidth As Integer = 0
        result = 0

        If title.Trim() <> "" Then
            _reportTitle = title
        End If
        _currentPage = 0
        ' Assigned every time so a preview dialog supplied to the second constructor also shows
        ' this document.
        mo_MsgPreview.Document = mo_PrntDOC
        ApplyOrientation()
        ApplyPaperSize()

        previewTop = CInt(_settingsStore.AtRegistryRead(appName, PreviewSection, "Top", 100))
        previewLeft = CInt(_settingsStore.AtRegistryRead(appName, PreviewSection, "left", 100))
        previewHeight = CInt(_settingsStore.AtRegistryRead(appName, PreviewSection, "Height", 650))
        previewWidth = CInt(_settingsStore.AtRegistryRead(appName, PreviewSection, "Width", 900))

        mo_MsgPreview.Top = previewTop
        mo_MsgPreview.Left = previewLeft
        mo_MsgPreview.Height = previewHeight
        mo_MsgPreview.Width = previewWidth
        mo_MsgPreview.ShowDialog()

        previewTop = mo_MsgPreview.Top
        previewLeft = mo_MsgPreview.Left
        previewHeight = mo_MsgPreview.Height
        previewWidth = mo_MsgPreview.Width

        result = _settingsStore.AtRegistrySet(appName, PreviewSection, "Top", previewTop)
        result = _settingsStore.AtRegistrySet(appName, PreviewSection, "left", previewLeft)
        result = _settingsStore.AtRegistrySet(appName, PreviewSection, "Height", previewHeight)
        result = _settingsStore.AtRegistrySet(appName, PreviewSection, "Width", previewWidth)
    End Sub

    ''' <summary>
    ''' Draws one sheet per call. Horizontal pages of the same rows come before the next row page,
    ''' and page counts are computed on the first call of each job. The return value is 1 in every
    ''' case.
    ''' </summary>
    Public Function PrintPage(ByVal e As PrintPageEventArgs, Optional ByVal title As String = "") As Integer
        Dim columnPage As Integer
        Dim horizontalPages As Integer = 0
        Dim rowPage As Integer
        Dim totalPages As Integer = 0
        columnPage = 0
        rowPage = 0

        If title.Trim() <> "" Then
            _reportTitle = title
        End If

        ' Only the first sheet of a job runs PrepareLayout, which adds the totals line and
        ' measures everything against this page's Graphics.
        _currentPage += 1
        If _currentPage = 1 Then
            PrepareLayout(e)
        End If

        horizontalPages = _horizontalPageCount
        totalPages = _pageCount
        ' Splits the sheet number into a column page and a row page. With 3 horizontal pages, the
        ' 7th sheet gives column page (6 mod 3) = 0 and row page 6 \ 3 = 2.
        columnPage = (_currentPage - 1) Mod horizontalPages
        rowPage = (_currentPage - 1) \ horizontalPages

        DrawPage(e, rowPage, columnPage, _pageCount, _reportTitle)

        ' With no rows _pageCount is 0, so the job ends after its first sheet. Resetting
        ' _currentPage lets the next preview or print start a new layout.
        If _currentPage >= totalPages * horizontalPages Then
            e.HasMorePages = False
            _currentPage = 0
        Else
            e.HasMorePages = True
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Each key here pairs with a key written by SavePrintSettings. The values are converted with
    ''' CInt and CBool, so a stored value that cannot convert will throw.
    ''' </summary>
    Private Sub LoadPrintSettings()
        Dim appName As String = My.Application.Info.AssemblyName
        mch_PrntSizeIX = CInt(_settingsStore.AtRegistryRead(appName, PrintSection, "用紙サイズ", 1))
        mhw_Landscape = CBool(_settingsStore.AtRegistryRead(appName, PrintSection, "用紙方向横", True))
        _maxCharsPerColumn = CInt(_settingsStore.AtRegistryRead(appName, PrintSection, "最大列文字数", 30))
        _dataFontSize = CInt(_settingsStore.AtRegistryRead(appName, PrintSection, "FontSizeData", 10))
        _decimalPlaces = CInt(_settingsStore.AtRegistryRead(appName, PrintSection, "少数桁数", 0))
        _lineHeight = CInt(_settingsStore.AtRegistryRead(appName, PrintSection, "行高さ", 14))
        _topGap = CInt(_settingsStore.AtRegistryRead(appName, PrintSection, "上行隙間", 3))
        _bottomGap = CInt(_settingsStore.AtRegistryRead(appName, PrintSection, "下行隙間", 19))
        _marginLeft = CInt(_settingsStore.AtRegistryRead(appName, PrintSection, "Margin紙Area左横", 32))
        _marginRight = CInt(_settingsStore.AtRegistryRead(appName, PrintSection, "Margin紙Area右横", 28))
        _marginTop = CInt(_settingsStore.AtRegistryRead(appName, PrintSection, "Margin紙Area上縦", 32))
        _marginBottom = CInt(_settingsStore.AtRegistryRead(appName, PrintSection, "Margin紙Area下縦", 28))
    End Sub

    ''' <summary>
    ''' Stores the current fields, including a _lineHeight and _bottomGap that SetupPrintMetrics may
    ''' already have adjusted for the font. The return codes from AtRegistrySet are not checked.
    ''' </summary>
    Private Sub SavePrintSettings()
        Dim appName As String = My.Application.Info.AssemblyName
        Dim result As Integer = 0
        result = _settingsStore.AtRegistrySet(appName, PrintSection, "用紙サイズ", mch_PrntSizeIX)
        result = _settingsStore.AtRegistrySet(appName, PrintSection, "用紙方向横", mhw_Landscape)
        result = _settingsStore.AtRegistrySet(appName, PrintSection, "最大列文字数", _maxCharsPerColumn)
        result = _settingsStore.AtRegistrySet(appName, PrintSection, "FontSizeData", _dataFontSize)
        result = _settingsStore.AtRegistrySet(appName, PrintSection, "少数桁数", _decimalPlaces)
        result = _settingsStore.AtRegistrySet(appName, PrintSection, "行高さ", _lineHeight)
        result = _settingsStore.AtRegistrySet(appName, PrintSection, "上行隙間", _topGap)
        result = _settingsStore.AtRegistrySet(appName, PrintSection, "下行隙間", _bottomGap)
        result = _settingsStore.AtRegistrySet(appName, PrintSection, "Margin紙Area左横", _marginLeft)
        result = _settingsStore.AtRegistrySet(appName, PrintSection, "Margin紙Area右横", _marginRight)
        result = _settingsStore.AtRegistrySet(appName, PrintSection, "Margin紙Area上縦", _marginTop)
        result = _settingsStore.AtRegistrySet(appName, PrintSection, "Margin紙Area下縦", _marginBottom)
    End Sub

    ''' <summary>
    ''' Array elements are passed ByRef, so ClearColumn resets each element in place.
    ''' </summary>
    Private Sub ClearColumns(ByRef columns() As PrintColumn)
        For i As Integer = 0 To columns.Length - 1
            ClearColumn(columns(i))
        Next
    End Sub

    ''' <summary>
    ''' Gives a column its defaults: left-aligned text, not totaled, with the decimals taken from
    ''' _decimalPlaces at the moment of setup.
    ''' </summary>
    Private Sub ClearColumn(ByRef column As PrintColumn)
        column.CellText = ""
        column.TextWidth = 0
        column.ColumnWidth = 0
        column.Alignment = 0
        column.PageNumber = 0
        column.LeftEdge = 0
        column.RightEdge = 0
        column.TypeCode = TypeText
        column.IsTotaled = 0
        column.ColumnDecimals = _decimalPlaces
        column.TotalValue = 0
        column.TotalText = ""
    End Sub

    ''' <summary>
    ''' Writes the margins and line height divided by 4 and rounded with CInt, which ApplySetting
    ''' multiplies back by 4. A line height of 14, for example, is written as 行高=4 and read back as
    ''' 16. An unknown paper index is written as A4.
    ''' </summary>
    Private Function BuildSettingsText() As String
        Dim text As String = ""
        Dim paperName As String = ""
        Select Case mch_PrntSizeIX
            Case 0
                paperName = "A5"
            Case 1
                paperName = "A4"
            Case 2
                paperName = "A3"
            Case 3
                paperName = "B5"
            Case 4
                paperName = "B4"
            Case 5
                paperName = "B3"
            Case Else
                paperName = "A4"
        End Select
        text = text & "用紙=" & paperName & ","
        If mhw_Landscape Then
            text &= "用紙方向=横,"
        Else
            text &= "用紙方向=縦,"
        End If
        text = text & "FontSize=" & _dataFontSize.ToString() & ","
        text = text & "少数桁数=" & _decimalPlaces.ToString() & ","
        text = text & "行高=" & CInt(_lineHeight / 4).ToString() & ","
        text = text & "列最大文字数=" & _maxCharsPerColumn.ToString() & ","
        text = text & "上=" & CInt(_marginTop / 4).ToString() & ","
        text = text & "下=" & CInt(_marginBottom / 4).ToString() & ","
        text = text & "左=" & CInt(_marginLeft / 4).ToString() & ","
        text = text & "右=" & CInt(_marginRight / 4).ToString() & ","
        Return text
    End Function

    ''' <summary>
    ''' An empty or blank string changes nothing. The trailing comma from BuildSettingsText produces
    ''' an empty item, which has no "=" and is therefore skipped by ApplySetting.
    ''' </summary>
    Private Sub ApplySettingsText(ByRef text As String)
        If text.Trim() = "" Then
            Return
        End If
        Dim items() As String = Split(text, ",")
        For i As Integer = 0 To items.Length - 1
            ApplySetting(items(i))
        Next
    End Sub

    ''' <summary>
    ''' The item is upper-cased first, so "FontSize" matches FONTSIZE; the Japanese keys are
    ''' unaffected. Items without exactly one "=" and unknown keys are ignored. 行高 is taken in
    ''' millimetre-like units times 4, while 行高さ is taken as stored units.
    ''' </summary>
    Private Sub ApplySetting(ByVal item As String)
        item = item.ToUpper()
        Dim parts() As String = Split(item, "=")
        If parts.Length = 2 Then
            Select Case parts(0).Trim()
                Case "用紙"
                    Select Case parts(1).Trim()
                        Case "A5"
                            mch_PrntSizeIX = 0
                        Case "A4"
                            mch_PrntSizeIX = 1
                        Case "A3"
                            mch_PrntSizeIX = 2
                        Case "B5"
                            mch_PrntSizeIX = 3
                        Case "B4"
                            mch_PrntSizeIX = 4
                        Case "B3"
                            mch_PrntSizeIX = 5
                        Case Else
                            mch_PrntSizeIX = 1
                    End Select
                    ' Paper and orientation are pushed to the document as soon as they are parsed;
                    ' the other keys take effect at the next job's SetupPrintMetrics.
                    ApplyPaperSize()
                Case "用紙方向"
                    If parts(1).Trim() = "横" Then
                        mhw_Landscape = True
                    Else
                        mhw_Landscape = False
                    End If
                    ApplyOrientation()
                Case "FONTSIZE"
                    _dataFontSize = _textHelper.atCInt(parts(1))
                Case "少数桁数"
                    _decimalPlaces = _textHelper.atCInt(parts(1))
                Case "行高"
                    _lineHeight = _textHelper.atCInt(parts(1)) * 4
                Case "行高さ"
                    _lineHeight = _textHelper.atCInt(parts(1))
                Case "列最大文字数"
                    _maxCharsPerColumn = _textHelper.atCInt(parts(1))
                Case "上"
                    _marginTop = _textHelper.atCInt(parts(1)) * 4
                Case "下"
                    _marginBottom = _textHelper.atCInt(parts(1)) * 4
                Case "左"
                    _marginLeft = _textHelper.atCInt(parts(1)) * 4
                Case "右"
                    _marginRight = _textHelper.atCInt(parts(1)) * 4
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Picks the first printer paper whose PaperName equals the selected name exactly. If none
    ''' matches, it falls back to index 1 and retries; if that also fails, the document's paper
    ''' stays as it was while the index remains 1.
    ''' </summary>
    Private Sub ApplyPaperSize()
        Dim found As Boolean = False
        For Each size As PaperSize In mo_PrntDOC.PrinterSettings.PaperSizes
            If size.PaperName = _paperNames(mch_PrntSizeIX) Then
                mo_PrntDOC.DefaultPageSettings.PaperSize = size
                found = True
                Exit For
            End If
        Next
        If Not found Then
            mch_PrntSizeIX = 1
            For Each size As PaperSize In mo_PrntDOC.PrinterSettings.PaperSizes
                If size.PaperName = _paperNames(mch_PrntSizeIX) Then
                    mo_PrntDOC.DefaultPageSettings.PaperSize = size
                    found = True
                    Return
                End If
            Next
        End If
    End Sub

    Private Sub ApplyOrientation()
        mo_PrntDOC.DefaultPageSettings.Landscape = mhw_Landscape
    End Sub

    ''' <summary>
    ''' Resets mal_dmrtLen to -1, so the next StoreRow shrinks _rows to one entry and earlier rows
    ''' are dropped. Line breaks and tabs in titles become spaces, and each TextWidth starts at its
    ''' title's width and grows with the data.
    ''' </summary>
    Private Sub SetupColumns(ByRef titles() As String)
        Dim title As String = ""
        mal_dmrtLen = -1
        _totalRowAppended = False
        _columns = New PrintColumn(titles.Length - 1) {}
        ClearColumns(_columns)
        For i As Integer = 0 To titles.Length - 1
            title = titles(i).Trim()
            title = _textHelper.atReplaceLS(title, vbCrLf, " ")
            title = _textHelper.atReplaceLS(title, vbTab, " ")
            _columns(i).CellText = title
            _columns(i).TextWidth = _textHelper.atGetLengthSJis(title)
        Next
    End Sub

    ''' <summary>
    ''' Replaces the titles of the first columns with those in MS_dataSet_Text, so caller titles win
    ''' over source names. Surplus titles are ignored, and when fewer titles are given the remaining
    ''' columns keep their source names. A blank string changes nothing.
    ''' </summary>
    Private Sub RefreshColumnTitles()
        Dim titles() As String
        Dim title As String = ""
        If MS_dataSet_Text.Trim() = "" Then
            Return
        End If
        titles = SplitLine(MS_dataSet_Text, -1)
        For i As Integer = 0 To _columns.Length - 1
            If i <= titles.Length - 1 Then
                title = titles(i).Trim()
                title = _textHelper.atReplaceLS(title, vbCrLf, " ")
                title = _textHelper.atReplaceLS(title, vbTab, " ")
                _columns(i).CellText = title
                _columns(i).TextWidth = _textHelper.atGetLengthSJis(title)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the format string split on plain commas. Each entry is number/type/total/decimals,
    ''' with a 1-based column number; for example "3/C/1/2" makes column index 2 a right-aligned
    ''' number that is totaled with 2 decimals.
    ''' </summary>
    Private Sub ApplyColumnFormatsText(ByVal formats As String)
        Dim parts() As String
        Dim index As Integer = 0
        Dim entries() As String = formats.Split(","c)
        For i As Integer = 0 To entries.Length - 1
            If entries(i).Trim() <> "" Then
                parts = entries(i).Split("/"c)
                If parts.Length > 0 Then
                    index = _textHelper.atCInt(parts(0)) - 1
                    If index >= 0 And index < _columns.Length - 1 Then
                        ApplyColumnFormat(index, parts)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the same format string split by SplitLine, so quoted entries are handled, and raises
    ''' mb_TLTotalAri when any column is totaled. Every loader calls it after inferring types, so
    ''' caller formats override inferred types.
    ''' </summary>
    Private Sub ApplyColumnFormats()
        Dim parts() As String
        Dim index As Integer = 0
        If MS_Dataset_title.Trim() = "" Then
            Return
        End If
        Dim entries() As String = SplitLine(MS_Dataset_title, -1)
        For i As Integer = 0 To entries.Length - 1
            If entries(i).Trim() <> "" Then
                parts = entries(i).Split("/"c)
                If parts.Length > 0 Then
                    index = _textHelper.atCInt(parts(0)) - 1
                    If index >= 0 And index <= _columns.Length - 1 Then
                        ApplyColumnFormat(index, parts)
                        If _columns(index).IsTotaled = 1 Then
                            mb_TLTotalAri = True
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps one-letter codes per column: "C" becomes a right-aligned number with _decimalPlaces,
    ''' "T" right-aligned text, "D" a date, and "H", "S" or any other code left-aligned text. Codes
    ''' beyond the column count are ignored.
    ''' </summary>
    Private Sub ApplyTypeCodes(ByRef codes() As String)
        If codes.Length < 1 Then
            Return
        End If
        For i As Integer = 0 To codes.Length - 1
            If i <= _columns.Length - 1 Then
                Select Case codes(i)
                    Case "H"
                        _columns(i).Alignment = AlignLeft
                        _columns(i).TypeCode = TypeText
                        _columns(i).ColumnDecimals = 0
                    Case "D"
                        _columns(i).Alignment = AlignLeft
                        _columns(i).TypeCode = TypeDate
                        _columns(i).ColumnDecimals = 0
                    Case "T"
                        _columns(i).Alignment = AlignRight
                        _columns(i).TypeCode = TypeText
                        _columns(i).ColumnDecimals = 0
                    Case "C"
                        _columns(i).Alignment = AlignRight
                        _columns(i).TypeCode = TypeNumber
                        _columns(i).ColumnDecimals = _decimalPlaces
                    Case "S"
                        _columns(i).Alignment = AlignLeft
                        _columns(i).TypeCode = TypeText
                        _columns(i).ColumnDecimals = 0
                    Case Else
                        _columns(i).Alignment = AlignLeft
                        _columns(i).TypeCode = TypeText
                        _columns(i).ColumnDecimals = 0
                End Select
            End If
        Next
    End Sub

    Private Sub ApplyColumnFormat(ByVal index As Integer, ByRef parts() As String)
        Dim value As Integer
        If parts.Length > 1 Then
            Dim code As String = parts(1).Trim().ToUpper()
            Select Case code
                Case TypeText, TypeInteger, TypeNumber, TypeDate, TypeB8, TypeJ8, TypeB13, TypeJ13, TypeB39, TypeC39, TypeQr
                    _columns(index).TypeCode = code
                Case Else
                    _columns(index).TypeCode = TypeText
            End Select
            Select Case code
                Case TypeInteger, TypeNumber
                    _columns(index).Alignment = AlignRight
                Case Else
                    _columns(index).Alignment = AlignLeft
            End Select
        End If
        If parts.Length > 2 Then
            value = _textHelper.atCInt(parts(2))
            If value = 1 Then
                _columns(index).IsTotaled = 1
            Else
                _columns(index).IsTotaled = 0
            End If
        End If
        If parts.Length > 3 Then
            value = _textHelper.atCInt(parts(3))
            If value >= 0 And value < 9 Then
                _columns(index).ColumnDecimals = value
            Else
                _columns(index).ColumnDecimals = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one stored line for each call. Each cell is trimmed, has line breaks and tabs turned
    ''' into spaces, and is formatted by FormatCell, which also adds to totals because the column is
    ''' passed ByRef. A column's TextWidth grows to the widest formatted cell, and every line
    ''' carries one "~!" fewer than the column count.
    ''' </summary>
    Private Sub StoreRow(ByRef values() As String)
        Dim line As String
        Dim width As Integer
        Dim cell As String = ""
        line = ""
        width = 0
        mal_dmrtLen += 1
        ReDim Preserve _rows(mal_dmrtLen)
        line = ""
        For i As Integer = 0 To _columns.Length - 1
            If i > 0 Then
                line &= "~!"
            End If
            If values.Length > i Then
                cell = values(i).Trim()
                cell = _textHelper.atReplaceLS(cell, vbCrLf, " ")
                cell = _textHelper.atReplaceLS(cell, vbTab, " ")
                cell = FormatCell(cell, _columns(i))
                line &= cell
                width = _textHelper.atGetLengthSJis(cell)
                If width > _columns(i).TextWidth Then
                    _columns(i).TextWidth = width
                End If
            Else
                line &= ""
            End If
        Next
        _rows(mal_dmrtLen) = line
    End Sub

    Private Function FormatCell(ByVal value As String, ByRef column As PrintColumn) As String
        Dim zeros As String
        Dim number As Double
        Dim pattern As String
        Dim whole As Integer
        Select Case column.TypeCode
            Case TypeText
                Return value
            Case TypeInteger
                whole = _textHelper.atCInt(value)
                If column.IsTotaled = 1 Then
                    column.TotalValue = column.TotalValue + whole
                End If
                ' Str puts a leading space before a non-negative number, which Trim removes.
                Return Str(whole).Trim()
            Case TypeNumber
                ' A blank number cell stays blank and adds nothing to the total.
                If value.Trim() = "" Then
                    Return ""
                End If
                number = _textHelper.atCInt(value)
                If column.IsTotaled = 1 Then
                    column.TotalValue = column.TotalValue + number
                End If
                If column.ColumnDecimals <= 0 Then
                    pattern = "#,##0"
                Else
                    zeros = ""
                    zeros = zeros.PadLeft(column.ColumnDecimals, "0"c)
                    pattern = "#,##0." & zeros
                End If
                Return String.Format("{0:" & pattern & "}", number)
            Case TypeDate
                If value.Trim() = "" Then
                    Return ""
                End If
                whole = _textHelper.atCInt(value)
                Return String.Format("{0:####/##/##}", whole)
        End Select
        Return value
    End Function

    Private Sub AppendTotalRow()
        Dim text As String
        Dim line As String
        Dim total As Double
        Dim pattern As String
        Dim width As Integer = 0
        line = ""
        ' Runs only when ApplyColumnFormats flagged a totaled column, once per loaded table (every
        ' job starts here). The totals line becomes the last entry of _rows, which is how DrawRows
        ' recognises it.
        If Not mb_TLTotalAri OrElse _totalRowAppended Then
            Return
        End If
        For i As Integer = 0 To _columns.Length - 1
            If i > 0 Then
                line &= "~!"
            End If
            If _columns(i).IsTotaled = 1 Then
                Select Case _columns(i).TypeCode
                    Case TypeInteger
                        ' Integer totals use "#0", so unlike the data cells they have no thousands
                        ' separators.
                        text = String.Format("{0:#0}", _columns(i).TotalValue)
                        _columns(i).TotalText = text
                        width = _textHelper.atGetLengthSJis(text)
                        If width > _columns(i).TextWidth Then
                            _columns(i).TextWidth = width
                        End If
                    Case TypeNumber
                        total = _columns(i).TotalValue
                        If _columns(i).ColumnDecimals <= 0 Then
                            pattern = "#,##0"
                        Else
                            text = ""
                            text = text.PadLeft(_columns(i).ColumnDecimals, "0"c)
                            pattern = "#,##0." & text
                        End If
                        ' Number totals reuse the data pattern; 1234.5 with 2 decimals gives
                        ' "1,234.50".
                        text = String.Format("{0:" & pattern & "}", _columns(i).TotalValue)
                        _columns(i).TotalText = text
                        width = _textHelper.atGetLengthSJis(text)
                        If width > _columns(i).TextWidth Then
                            _columns(i).TextWidth = width
                        End If
                End Select
            Else
                ' Untotaled columns get empty text. A totaled column of any other type keeps
                ' whatever TotalText it already had, which is empty after ClearColumn.
                _columns(i).TotalText = ""
            End If
            line &= _columns(i).TotalText
        Next
        mal_dmrtLen += 1
        ReDim Preserve _rows(mal_dmrtLen)
        _rows(mal_dmrtLen) = line
        _totalRowAppended = True
    End Sub

    ''' <summary>
    ''' Modes 0, 1 and 2 go straight to atCSV分解. Any other mode, such as the default -1, uses 1 when
    ''' the line starts with a double quote and 0 otherwise, then also passes each item through
    ''' atTrimDC.
    ''' </summary>
    Private Function SplitLine(ByVal line As String, Optional ByVal mode As Integer = -1) As String()
        Dim count As Integer
        Dim items() As String = New String() {}
        count = 0
        line = line.Trim()
        ' The line has already been trimmed, so leading spaces cannot hide an opening quote. The
        ' field count returned by atCSV分解 is not used.
        If mode = 0 Or mode = 1 Or mode = 2 Then
            count = _textHelper.atCSV分解(line, items, mode, 0, ",")
        Else
            If line.Length > 0 AndAlso line.Substring(0, 1) = """" Then
                count = _textHelper.atCSV分解(line, items, 1, 0, ",")
            Else
                count = _textHelper.atCSV分解(line, items, 0, 0, ",")
            End If
            For i As Integer = 0 To items.Length - 1
                items(i) = _textHelper.atTrimDC(items(i))
            Next
        End If
        Return items
    End Function

    ''' <summary>
    ''' The order matters: the totals line must exist before row and digit counts are taken, and
    ''' metrics must exist before column widths are converted to page units. Page count rounds up;
    ''' for example 45 rows at 20 per page gives 45 \ 20 + 1 = 3. _rowsPerPage must be positive for
    ''' the Mod.
    ''' </summary>
    Private Function PrepareLayout(ByVal e As PrintPageEventArgs) As Integer
        AppendTotalRow()
        SetupPrintMetrics(e)
        _horizontalPageCount = LayoutColumns(_leftEdge, _printWidth, _charWidth) + 1
        _rowsPerPage = CountRowsPerPage(_topEdge, _printHeight, _headerBottom, _textHeight, _topGap, _bottomGap)
        If _rows.Length Mod _rowsPerPage = 0 Then
            _pageCount = _rows.Length \ _rowsPerPage
        Else
            _pageCount = _rows.Length \ _rowsPerPage + 1
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Rebuilds fonts and pen styles for the job, then derives drawing edges, the printable area,
    ''' text height and row pitch from the margins and this page's Graphics.
    ''' </summary>
    Private Sub SetupPrintMetrics(ByVal e As PrintPageEventArgs)
        Dim pageWidth As Integer = 0
        Dim pageHeight As Integer = 0

        If _titleFont IsNot Nothing Then
            _titleFont.Dispose()
        End If
        _titleFont = New Font(_fontNames(_fontIndex), CSng(_titleFontSize), FontStyle.Bold)
        If _headerFont IsNot Nothing Then
            _headerFont.Dispose()
        End If
        _headerFont = New Font(_fontNames(_fontIndex), CSng(_headerFontSize), FontStyle.Regular)
        If _smallFont IsNot Nothing Then
            _smallFont.Dispose()
        End If
        _smallFont = New Font(_fontNames(_fontIndex), CSng(_smallFontSize), FontStyle.Regular)
        If _dataFont IsNot Nothing Then
            _dataFont.Dispose()
        End If
        _dataFont = New Font(_fontNames(_fontIndex), CSng(_dataFontSize), FontStyle.Regular)

        _thickPen.DashStyle = DashStyle.Solid
        _thinPen.DashStyle = DashStyle.Solid
        _dotPen.DashStyle = DashStyle.Dot

        _hardMarginX = CInt(mo_PrntDOC.DefaultPageSettings.HardMarginX)
        _hardMarginY = CInt(mo_PrntDOC.DefaultPageSettings.HardMarginY)

        ' Adds both default margins back to MarginBounds. This equals the page size when the left
        ' and right (and top and bottom) default margins match.
        pageWidth = e.MarginBounds.Width + e.MarginBounds.X * 2
        pageHeight = e.MarginBounds.Height + e.MarginBounds.Y * 2

        ' Each edge is its margin minus 4, but never below 4: a margin of 28 gives an edge of 24,
        ' and a margin of 3 gives 4.
        If _marginLeft > MarginAdjust Then
            _leftEdge = _marginLeft - MarginAdjust
        Else
            _leftEdge = MarginAdjust
        End If
        If _marginRight > MarginAdjust Then
            _rightEdge = _marginRight - MarginAdjust
        Else
            _rightEdge = MarginAdjust
        End If
        If _marginTop > MarginAdjust Then
            _topEdge = _marginTop - MarginAdjust
        Else
            _topEdge = MarginAdjust
        End If
        If _marginBottom > MarginAdjust Then
            _bottomEdge = _marginBottom - MarginAdjust
        Else
            _bottomEdge = MarginAdjust
        End If

        ' For example, a page width of 1169 with edges of 24 and no hard margin leaves 1169 - 48 =
        ' 1121 units.
        _printWidth = pageWidth - (_leftEdge + _rightEdge) - _hardMarginX * 2
        _printHeight = pageHeight - (_topEdge + _bottomEdge) - _hardMarginY * 2

        ' Height in the Graphics' page units, so it matches the coordinates used for drawing.
        _textHeight = CInt(_dataFont.GetHeight(e.Graphics))
        ' One width unit, as counted by atGetLengthSJis, is taken as half the font height. Every column
        ' width is multiplied by it.
        _charWidth = CInt(_textHeight / 2)

        ' After this step the row pitch (_textHeight + _topGap + _bottomGap) equals _lineHeight.
        ' With text 16 and gap 3, a line height of 14 is raised to 19 with no bottom gap, while a
        ' line height of 32 keeps a bottom gap of 13.
        If _lineHeight < _textHeight + _topGap Then
            _lineHeight = _textHeight + _topGap
            _bottomGap = 0
        Else
            _bottomGap = _lineHeight - (_textHeight + _topGap)
        End If
        ' With a bottom gap of 13 this is 87 + 3 + 13 = 103, the y where the first data row
        ' starts.
        _headerBottom = HeaderHeight + _topGap + _bottomGap
    End Sub

    ''' <summary>
    ''' Two passes. The first picks each column's width in atGetLengthSJis units; the second turns
    ''' those widths into page coordinates and assigns horizontal page numbers. The function returns
    ''' the last page index.
    ''' </summary>
    Private Function LayoutColumns(ByVal left As Integer, ByVal width As Integer, ByVal charWidth As Integer) As Integer
        Dim page As Integer
        Dim position As Integer = 0
        page = 0
        Dim cellWidth As Integer
        Dim columnInPage As Integer = 0
        cellWidth = 0

        For i As Integer = 0 To _columns.Length - 1
            Select Case _columns(i).TypeCode
                Case TypeB8, TypeJ8
                    If _columns(i).TextWidth < MinWidthB8 Then
                        _columns(i).ColumnWidth = MinWidthB8
                    Else
                        _columns(i).ColumnWidth = _columns(i).TextWidth
                    End If
                Case TypeB13, TypeJ13
                    If _columns(i).TextWidth < MinWidthB13 Then
                        _columns(i).ColumnWidth = MinWidthB13
                    Else
                        _columns(i).ColumnWidth = _columns(i).TextWidth
                    End If
                Case TypeB39, TypeC39
                    ' Code 39 columns scale with their text: a text width of 10 gives CInt(15 + 6)
                    ' = 21.
                    _columns(i).ColumnWidth = CInt(_columns(i).TextWidth * 1.5 + Code39Padding)
                Case TypeQr
                    If _columns(i).TextWidth < MinWidthQr Then
                        _columns(i).ColumnWidth = MinWidthQr
                    Else
                        _columns(i).ColumnWidth = _columns(i).TextWidth
                    End If
                Case Else
                    ' Text and number columns are capped at _maxCharsPerColumn. FitCell later cuts
                    ' longer cells to that width.
                    If _columns(i).TextWidth > _maxCharsPerColumn Then
                        _columns(i).ColumnWidth = _maxCharsPerColumn
                    Else
                        _columns(i).ColumnWidth = _columns(i).TextWidth
                    End If
            End Select
        Next

        ' The digit count includes the totals line in _rows; for example 150 rows need 3 digits,
        ' and anything under 10 still gets 2.
        _numberDigits = _rows.Length.ToString().Length
        If _numberDigits < MinimumNumberDigits Then
            _numberDigits = MinimumNumberDigits
        End If
        _numberLeft = left
        ' For example, a left edge of 24, character width 8 and 3 digits give 24 + 24 + 4 = 52.
        _dataLeft = _numberLeft + charWidth * _numberDigits + NumberColumnPadding

        position = _dataLeft
        page = 0
        columnInPage = -1
        For i As Integer = 0 To _columns.Length - 1
            columnInPage += 1
            ' In page units; for example, 30 units at character width 8 and text height 16 give
            ' 240 + 6 + 7 = 253.
            cellWidth = charWidth * _columns(i).ColumnWidth + 6 + ExtraWidth(_textHeight, _columns(i).ColumnWidth)
            ' A column that would end past left + width starts a new horizontal page at _dataLeft,
            ' so a column wider than the whole area sits alone there and runs past the edge.
            If position + cellWidth > left + width Then
                page += 1
                columnInPage = 0
                position = _dataLeft
            End If
            _columns(i).LeftEdge = position
            position += cellWidth
            _columns(i).RightEdge = position
            _columns(i).PageNumber = page
        Next
        ' This is the last page index, so PrepareLayout adds 1 to get the page count.
        Return page
    End Function

    ''' <summary>
    ''' For example, height 16 and 30 units give 16 × 30 × 0.015 = 7.2, rounded by CInt to 7.
    ''' </summary>
    Private Function ExtraWidth(ByVal height As Integer, ByVal chars As Integer) As Integer
        Dim extra As Single = (height * chars) * ColumnWidthFactor
        Return CInt(extra)
    End Function

    ''' <summary>
    ''' Counts up until a row would reach the bottom edge, then returns one less. With a bottom edge
    ''' at 803, a header ending at 103 and a pitch of 32, the loop stops at 22 (103 + 704 = 807) and
    ''' returns 21.
    ''' </summary>
    Private Function CountRowsPerPage(ByVal top As Integer, ByVal height As Integer, ByVal headerBottom As Integer, ByVal textHeight As Integer, ByVal topGap As Integer, ByVal bottomGap As Integer) As Integer
        Dim count As Integer
        Dim rowHeight As Integer = textHeight + topGap + bottomGap
        count = 0
        count = 0
        Do While top + height > headerBottom + rowHeight * count
            count += 1
        Loop
        Return count - 1
    End Function

    ''' <summary>
    ''' The header is drawn first, so the shaded row bands and lines of DrawRows lie below
    ''' _headerBottom.
    ''' </summary>
    Private Function DrawPage(ByVal e As PrintPageEventArgs, ByVal rowPage As Integer, ByVal columnPage As Integer, ByVal totalPages As Integer, Optional ByVal title As String = "") As Integer
        DrawHeader(e, rowPage, columnPage, totalPages, title)
        DrawRows(e, rowPage, columnPage)
        Return 1
    End Function

    ''' <summary>
    ''' Draws the shaded, centred title band, the page label and optional date at the top right, and
    ''' then the header row for this column page's columns. If the page has no columns, it returns
    ''' -1 after drawing the title and label.
    ''' </summary>
    Private Function DrawHeader(ByVal e As PrintPageEventArgs, ByVal rowPage As Integer, ByVal columnPage As Integer, ByVal totalPages As Integer, Optional ByVal title As String = "") As Integer
        Dim x As Integer
        Dim labelWidth As Integer
        Dim pageLabel As String
        Dim fullWidth As Integer
        Dim titleWidth As Integer
        Dim titleTop As Integer = 0
        fullWidth = _printWidth + (_leftEdge + _rightEdge)
        x = 0
        Dim headerBottom, headerTop, cellWidth, textWidth As Integer
        Dim dateText As String
        Dim firstColumn, lastColumn As Integer

        ' The first number is the row page and the bracketed number the column page; the total
        ' counts row pages only. Row page 2, column page 3 of 5 reads "Pg.2(3)/5".
        pageLabel = "Pg." & (rowPage + 1).ToString() & "(" & (columnPage + 1).ToString() & ")/" & totalPages.ToString()
        textWidth = 0
        cellWidth = 0
        dateText = _textHelper.at日付文字列(_textHelper.atGetNowYYYYMMDD(), True)

        If title <> "" Then
            _reportTitle = title
        End If

        titleTop = _topEdge + 12
        titleWidth = CInt(e.Graphics.MeasureString(_reportTitle, _titleFont).Width)
        ' Centres the title on the full page width, shifted left by the hard margin: a width of
        ' 1169 and a title of 300 give 584 - 150 = 434.
        x = CInt(fullWidth / 2 - titleWidth / 2 - _hardMarginX)
        e.Graphics.FillRectangle(_headerBrush, 0.0F, CSng(titleTop - _topGap), CSng(fullWidth), _titleFont.GetHeight(e.Graphics) + _topGap * 2)
        e.Graphics.DrawString(_reportTitle, _titleFont, Brushes.Black, CSng(x), CSng(titleTop))

        labelWidth = CInt(e.Graphics.MeasureString(pageLabel, _smallFont).Width)
        ' Right-aligns the label at the drawing area's right edge; the date, when shown, starts 80
        ' units further left.
        x = _printWidth + _leftEdge - _hardMarginX - labelWidth
        e.Graphics.DrawString(pageLabel, _smallFont, Brushes.Black, CSng(x), CSng(_topEdge))
        If _showPrintDate Then
            e.Graphics.DrawString(dateText, _smallFont, Brushes.Black, CSng(x - 80), CSng(_topEdge))
        End If

        headerTop = 0
        headerBottom = 0
        firstColumn = 0
        lastColumn = 0
        ' Finds the column range for this page; a page with no columns stops here.
        FindPageColumns(columnPage, firstColumn, lastColumn)
        If firstColumn < 0 Then
            Return -1
        End If

        headerBottom = _headerBottom
        ' The header band is one row pitch tall and ends at _headerBottom.
        headerTop = headerBottom - _textHeight - _topGap - _bottomGap
        e.Graphics.FillRectangle(_headerBrush, _numberLeft, headerTop, _columns(lastColumn).RightEdge - _numberLeft, headerBottom - headerTop)
        e.Graphics.DrawString("No", _dataFont, Brushes.Black, CSng(_numberLeft), CSng(headerBottom - _textHeight - _bottomGap))
        e.Graphics.DrawLine(_thickPen, _numberLeft, headerTop, _numberLeft, headerBottom)
        e.Graphics.DrawLine(_thinPen, _dataLeft, headerTop, _dataLeft, headerBottom)

        For i As Integer = firstColumn To lastColumn
            textWidth = CInt(e.Graphics.MeasureString(_columns(i).CellText, _dataFont).Width)
            cellWidth = _columns(i).RightEdge - _columns(i).LeftEdge
            ' Each title is centred within its cell by the measured string width, so an over-wide
            ' title spills equally on both sides.
            e.Graphics.DrawString(_columns(i).CellText, _dataFont, Brushes.Black, CSng(_columns(i).LeftEdge + (cellWidth - textWidth) / 2), CSng(headerBottom - _textHeight - _bottomGap))
            e.Graphics.DrawLine(_thinPen, _columns(i).LeftEdge, headerTop, _columns(i).LeftEdge, headerBottom)
            e.Graphics.DrawLine(_thinPen, _columns(i).RightEdge, headerTop, _columns(i).RightEdge, headerBottom)
        Next

        e.Graphics.DrawLine(_thickPen, _columns(lastColumn).RightEdge, headerTop, _columns(lastColumn).RightEdge, headerBottom)
        e.Graphics.DrawLine(_thickPen, _numberLeft, headerTop, _columns(lastColumn).RightEdge, headerTop)
        e.Graphics.DrawLine(_thinPen, _numberLeft, headerBottom, _columns(lastColumn).RightEdge, headerBottom)
        Return 1
    End Function

    ''' <summary>
    ''' Draws this row page's rows for the column page: shading, number or total label, cell text,
    ''' divider lines, and a dotted line under each row. The last drawn row gets a thick bottom
    ''' line.
    ''' </summary>
    Private Function DrawRows(ByVal e As PrintPageEventArgs, ByVal rowPage As Integer, ByVal columnPage As Integer) As Integer
        Dim cells() As String
        Dim rowLabel As String
        Dim rowBottom, rowTop, lastColumn, lastRow As Integer
        Dim firstColumn As Integer
        Dim firstRow As Integer = 0
        Dim lineNumber As Integer
        lastRow = 0
        firstColumn = 0
        lastColumn = 0
        rowTop = 0
        rowBottom = 0
        lineNumber = 0
        rowLabel = ""
        cells = New String() {}

        ' For example, 21 rows per page on row page 2 gives rows 42 to 62, clipped to the last
        ' stored row.
        firstRow = _rowsPerPage * rowPage
        lastRow = firstRow + _rowsPerPage - 1
        If lastRow > _rows.Length - 1 Then
            lastRow = _rows.Length - 1
        End If

        FindPageColumns(columnPage, firstColumn, lastColumn)
        If firstColumn < 0 Then
            Return -1
        End If

        lineNumber = 0
        For row As Integer = firstRow To lastRow
            lineNumber += 1
            ' Rows stack at the pitch set in SetupPrintMetrics, starting at _headerBottom.
            rowTop = _headerBottom + (_textHeight + _topGap + _bottomGap) * (lineNumber - 1)
            rowBottom = rowTop + (_textHeight + _topGap + _bottomGap)
            ' Counts from the top of each page, so the second, fourth and later rows on every page
            ' are shaded.
            If lineNumber Mod 2 = 0 Then
                e.Graphics.FillRectangle(_headerBrush, _numberLeft, rowTop, _columns(lastColumn).RightEdge - _numberLeft, rowBottom - rowTop)
            End If

            ' When totals exist, the last stored row is the totals line from AppendTotalRow and is
            ' labelled by the width of the number column instead of a number.
            If mb_TLTotalAri And row = _rows.Length - 1 Then
                Select Case _numberDigits
                    Case 1
                        rowLabel = "S"
                    Case 2, 3
                        rowLabel = "計"
                    Case Else
                        rowLabel = "合計"
                End Select
            Else
                ' Pads with spaces and keeps the rightmost characters: row index 7 with 3 digits
                ' gives "  8".
                rowLabel = _textHelper.atStrRight("             " & (row + 1).ToString(), _numberDigits)
            End If

            e.Graphics.DrawString(rowLabel, _dataFont, Brushes.Black, CSng(_numberLeft), CSng(rowTop + _topGap))
            e.Graphics.DrawLine(_thickPen, _numberLeft, rowTop, _numberLeft, rowBottom)

            ' Each stored line has one cell per column, so cells can be indexed by column number.
            cells = _textHelper.at項目分解(_rows(row), "~!")
            For col As Integer = firstColumn To lastColumn
                ' FitCell works in atGetLengthSJis units and pads with spaces, which is how
                ' right-aligned text lines up while x stays at the cell's left edge.
                e.Graphics.DrawString(CStr(FitCell(cells(col), _columns(col).ColumnWidth, _columns(col).Alignment)), _dataFont, Brushes.Black, CSng(_columns(col).LeftEdge), CSng(rowTop + _topGap))
                If mb_TLTotalAri And lastRow = _rows.Length - 1 And col = lastRow Then
                    e.Graphics.DrawLine(_thinPen, _columns(col).LeftEdge, rowTop, _columns(col).LeftEdge, rowBottom)
                Else
                    e.Graphics.DrawLine(_thinPen, _columns(col).RightEdge, rowTop, _columns(col).RightEdge, rowBottom)
                End If
            Next

            e.Graphics.DrawLine(_thickPen, _columns(lastColumn).RightEdge, rowTop, _columns(lastColumn).RightEdge, rowBottom)
            ' Dotted separator under every row; the final row is overdrawn with a thick line after
            ' the loop.
            e.Graphics.DrawLine(_dotPen, _numberLeft, rowBottom, _columns(lastColumn).RightEdge, rowBottom)
        Next

        ' After the loop rowTop belongs to the last drawn row, which is the totals line here, so
        ' this thick line separates it from the data.
        If mb_TLTotalAri And lastRow = _rows.Length - 1 Then
            e.Graphics.DrawLine(_thickPen, _numberLeft, rowTop, _columns(lastColumn).RightEdge, rowTop)
        End If
        ' With no rows on the page, rowBottom is still 0 and this line runs along the top of the
        ' page.
        e.Graphics.DrawLine(_thickPen, _numberLeft, rowBottom, _columns(lastColumn).RightEdge, rowBottom)
        Return 1
    End Function

    ''' <summary>
    ''' Returns False when the column itself is a barcode column, or when the previous column is
    ''' (except for the first index); otherwise it returns True.
    ''' </summary>
    Private Function IsBarcodeNeighbor(ByRef columns() As PrintColumn, ByVal index As Integer, ByVal first As Integer) As Boolean
        If IsBarcodeColumn(columns(index)) Then
            Return False
        End If
        If index > first AndAlso IsBarcodeColumn(columns(index - 1)) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Upper-cases the column's TypeCode in place before comparing, because the column is passed
    ''' ByRef.
    ''' </summary>
    Public Function IsBarcodeColumn(ByRef column As PrintColumn) As Boolean
        column.TypeCode = column.TypeCode.ToUpper()
        If column.TypeCode = TypeB8 Or column.TypeCode = TypeB13 Or column.TypeCode = TypeB39 Or column.TypeCode = TypeQr Or column.TypeCode = TypeJ8 Or column.TypeCode = TypeJ13 Or column.TypeCode = TypeC39 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Widths and padding are in atGetLengthSJis units. With width 10 and text 5, right alignment pads 5
    ''' spaces and centring pads CInt(2.5) = 2.
    ''' </summary>
    Private Function FitCell(ByVal value As String, ByVal width As Integer, ByVal alignment As Integer) As Object
        Dim padding As String = ""
        Dim textWidth As Integer
        Dim rest As String = Nothing
        ' Cuts the trimmed text to the column width first, so any padding is measured against the
        ' shortened text.
        value = _textHelper.atCutString(value.Trim(), width, rest)
        If alignment = AlignRight Then
            textWidth = _textHelper.atGetLengthSJis(value)
            padding = ""
            padding = padding.PadLeft(width - textWidth)
            value = padding & value
        ElseIf alignment = AlignCenter Then
            textWidth = _textHelper.atGetLengthSJis(value)
            padding = ""
            padding = padding.PadLeft(CInt((width - textWidth) / 2))
            value = padding & value
        End If
        Return value
    End Function

    ''' <summary>
    ''' Relies on PageNumber never decreasing across columns, as LayoutColumns assigns it. With
    ''' pages 0,0,1,1,2, page 1 gives first 2 and last 3. A page with no columns leaves first at -1.
    ''' </summary>
    Private Sub FindPageColumns(ByVal page As Integer, ByRef first As Integer, ByRef last As Integer)
        first = -1
        For i As Integer = 0 To _columns.Length - 1
            If _columns(i).PageNumber = page Then
                first = i
                Exit For
            End If
        Next
        last = _columns.Length - 1
        For i As Integer = 0 To _columns.Length - 1
            If _columns(i).PageNumber > page Then
                last = i - 1
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds columns from the table's column names, lets caller titles replace them, infers types,
    ''' then lets the CSV reading of the format string override those types. Only that CSV reading
    ''' is applied here. Returns the table's row count.
    ''' </summary>
    Private Function LoadFromTable(ByRef table As DataTable) As Integer
        Dim values() As String = GetTableTitles(table)
        Dim codes() As String = GetTableTypeCodes(table)
        SetupColumns(values)
        RefreshColumnTitles()
        ApplyTypeCodes(codes)
        ApplyColumnFormats()
        For i As Integer = 0 To table.Rows.Count - 1
            values = GetTableRow(table, i)
            StoreRow(values)
        Next
        Return table.Rows.Count
    End Function

    Private Function GetTableTitles(ByRef table As DataTable) As String()
        Dim titles() As String = New String(table.Columns.Count - 1) {}
        For i As Integer = 0 To table.Columns.Count - 1
            titles(i) = table.Columns(i).ColumnName
        Next
        Return titles
    End Function

    ''' <summary>
    ''' Compares full type names. ApplyTypeCodes acts only on "C" (Decimal), "D" (DateTime) and "S",
    ''' so "L", "R" and "B" columns end up as left-aligned text.
    ''' </summary>
    Private Function GetTableTypeCodes(ByRef table As DataTable) As String()
        Dim codes() As String = New String(table.Columns.Count - 1) {}
        For i As Integer = 0 To table.Columns.Count - 1
            Select Case table.Columns(i).DataType.ToString()
                Case System.Type.GetType("System.Byte").ToString()
                    codes(i) = "L"
                Case System.Type.GetType("System.Int16").ToString()
                    codes(i) = "L"
                Case System.Type.GetType("System.Int32").ToString()
                    codes(i) = "L"
                Case System.Type.GetType("System.Int64").ToString()
                    codes(i) = "L"
                Case System.Type.GetType("System.Single").ToString()
                    codes(i) = "R"
                Case System.Type.GetType("System.Double").ToString()
                    codes(i) = "R"
                Case System.Type.GetType("System.Decimal").ToString()
                    codes(i) = "C"
                Case System.Type.GetType("System.Boolean").ToString()
                    codes(i) = "B"
                Case System.Type.GetType("System.DateTime").ToString()
                    codes(i) = "D"
                Case System.Type.GetType("System.Char").ToString()
                    codes(i) = "S"
                Case System.Type.GetType("System.String").ToString()
                    codes(i) = "S"
                Case Else
                    codes(i) = "S"
            End Select
        Next
        Return codes
    End Function

    Private Function GetTableRow(ByRef table As DataTable, ByVal rowIndex As Integer) As String()
        Dim row As DataRow
        Dim value As String = ""
        Dim values() As String = New String(table.Columns.Count - 1) {}
        For i As Integer = 0 To table.Columns.Count - 1
            row = table.Rows(rowIndex)
            ' A null becomes "0" whatever the column type, so a null text cell prints as 0.
            If IsDBNull(row(i)) Then
                value = "0"
            Else
                value = row(i).ToString()
            End If
            values(i) = value
        Next
        Return values
    End Function

    ''' <summary>
    ''' Same column-building order as LoadFromTable. Hidden rows are skipped but still counted in
    ''' the returned RowCount.
    ''' </summary>
    Private Function LoadFromGrid(ByRef grid As DataGridView) As Integer
        Dim values() As String = GetGridTitles(grid)
        Dim codes() As String = GetGridTypeCodes(grid)
        SetupColumns(values)
        RefreshColumnTitles()
        ApplyTypeCodes(codes)
        ApplyColumnFormats()
        For i As Integer = 0 To grid.RowCount - 1
            If grid.Rows(i).Visible Then
                values = GetGridRow(grid, i)
                StoreRow(values)
            End If
        Next
        Return grid.RowCount
    End Function

    Private Function GetGridTitles(ByRef grid As DataGridView) As String()
        Dim titles() As String = New String(grid.ColumnCount - 1) {}
        For i As Integer = 0 To grid.ColumnCount - 1
            titles(i) = grid.Columns(i).HeaderText
        Next
        Return titles
    End Function

    ''' <summary>
    ''' Maps the nine content alignments onto left, centre and right by their horizontal part;
    ''' NotSet and other values become left.
    ''' </summary>
    Private Function GetGridAlignments(ByRef grid As DataGridView) As Integer()
        Dim alignments() As Integer = New Integer(grid.ColumnCount - 1) {}
        For i As Integer = 0 To grid.ColumnCount - 1
            Select Case grid.Columns(i).DefaultCellStyle.Alignment
                Case DataGridViewContentAlignment.BottomLeft, DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.TopLeft
                    alignments(i) = AlignLeft
                Case DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.TopCenter
                    alignments(i) = AlignCenter
                Case DataGridViewContentAlignment.BottomRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.TopRight
                    alignments(i) = AlignRight
                Case Else
                    alignments(i) = AlignLeft
            End Select
        Next
        Return alignments
    End Function

    Private Function GetGridTypeCodes(ByRef grid As DataGridView) As String()
        Dim codes() As String = New String(grid.ColumnCount - 1) {}
        For i As Integer = 0 To grid.ColumnCount - 1
            ' The helper is called once per column, each time on the whole grid, and only its i-th
            ' element is kept.
            codes(i) = _gridHelper.DGCSV_DGV_列データ型推定取得(grid)(i)
        Next
        Return codes
    End Function

    ''' <summary>
    ''' A DBNull value becomes "0" and Nothing becomes an empty string; the indexer takes the column
    ''' first, then the row.
    ''' </summary>
    Private Function GetGridRow(ByRef grid As DataGridView, ByVal rowIndex As Integer) As String()
        Dim value As String = ""
        Dim values() As String = New String(grid.ColumnCount - 1) {}
        For i As Integer = 0 To grid.ColumnCount - 1
            If IsDBNull(grid(i, rowIndex).Value) Then
                value = "0"
            ElseIf grid(i, rowIndex).Value Is Nothing Then
                value = ""
            Else
                value = grid(i, rowIndex).Value.ToString()
            End If
            values(i) = value
        Next
        Return values
    End Function

    Private Function LoadFromOdbc(ByVal connectionString As String, ByVal sql As String, Optional ByVal silent As Boolean = True, Optional ByRef label As Label = Nothing) As Integer
        Dim result As Integer
        Dim connection As OdbcConnection = Nothing
        Dim message As String = Nothing
        ' message is Nothing here, so OpenOdbc reports an open failure in its own message box.
        result = OpenOdbc(connection, connectionString, message)
        If result < 0 Then
            Return -1
        End If
        result = LoadFromOdbc(connection, sql, silent, label)
        CloseOdbc(connection)
        Return result
    End Function

    ''' <summary>
    ''' Runs the query on the caller's open connection. Any exception from creating the command or
    ''' opening the reader is shown with the SQL and returns -1.
    ''' </summary>
    Private Function LoadFromOdbc(ByRef connection As OdbcConnection, ByVal sql As String, Optional ByVal silent As Boolean = True, Optional ByRef label As Label = Nothing) As Integer
        Dim result As Integer
        Dim command As OdbcCommand
        Dim reader As OdbcDataReader
        Try
            command = New OdbcCommand(sql, connection)
            reader = command.ExecuteReader()
            result = ReadRows(command, reader, sql, silent, label)
        Catch ex As Exception
            MsgBox("ODBCからのデータセットに失敗しました。on _SetDateFmODBC" & vbCrLf & "SQL文が正しくない可能性があります。" & vbCrLf & sql & vbCrLf & ex.Message, MsgBoxStyle.OkOnly)
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Shares ReadRows with the ODBC path through late binding, since ReadRows takes the command
    ''' and reader as Object.
    ''' </summary>
    Private Function LoadFromOleDb(ByRef connection As OleDbConnection, ByVal sql As String, Optional ByVal silent As Boolean = True, Optional ByRef label As Label = Nothing) As Integer
        Dim result As Integer
        Dim command As OleDbCommand
        Dim reader As OleDbDataReader
        Try
            command = New OleDbCommand(sql, connection)
            reader = command.ExecuteReader()
            result = ReadRows(command, reader, sql, silent, label)
        Catch ex As Exception
            MsgBox("ODBCからのデータセットに失敗しました。on _SetDateFmOleDb" & vbCrLf & "SQL文が正しくない可能性があります。" & vbCrLf & sql & vbCrLf & ex.Message, MsgBoxStyle.OkOnly)
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' When message is passed in, it is cleared, and on failure it receives the error text;
    ''' otherwise a message box shows the error. A failed connection is disposed, and the return
    ''' value is 1 or -1.
    ''' </summary>
    Private Function OpenOdbc(ByRef connection As OdbcConnection, ByVal connectionString As String, Optional ByRef message As String = Nothing) As Integer
        connectionString = _textHelper.AtSQL_接続文字列取出(connectionString)
        If Not IsNothing(message) Then
            message = ""
        End If
        Dim result As Integer
        Try
            connection = New OdbcConnection(connectionString)
            connection.ConnectionString = connectionString
            connection.Open()
            result = 1
        Catch ex As Exception
            If connection IsNot Nothing Then
                connection.Dispose()
            End If
            If Not IsNothing(message) Then
                message = "DBのオープンに失敗しました。on ODBCx_Open" & vbCrLf & _textHelper.AtSQL_接続文字列表示整形(connectionString) & vbCrLf & ex.Message
            Else
                MsgBox("DBのオープンに失敗しました。on ODBCx_Open" & vbCrLf & _textHelper.AtSQL_接続文字列表示整形(connectionString) & vbCrLf & ex.Message, MsgBoxStyle.OkOnly)
            End If
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Closes the connection if it is still open and then disposes it. Any failure is shown in a
    ''' message box and returns -1.
    ''' </summary>
    Private Function CloseOdbc(ByRef connection As OdbcConnection) As Integer
        Dim result As Integer
        Try
            If connection.State <> ConnectionState.Closed Then
                connection.Close()
            End If
            If connection IsNot Nothing Then
                connection.Dispose()
            End If
            result = 1
        Catch ex As Exception
            If connection IsNot Nothing Then
                connection.Dispose()
            End If
            MsgBox("DBのクローズに失敗しました。on ODBCx_Close" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.OkOnly)
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works with both ODBC and OLE DB objects through late binding (Option Strict Off). It returns
    ''' 0 when there are no rows, -1 on an exception, and otherwise the number of rows read,
    ''' updating label with progress when one is given.
    ''' </summary>
    Private Function ReadRows(ByRef command As Object, ByRef reader As Object, ByVal sql As String, Optional ByVal silent As Boolean = True, Optional ByRef label As Label = Nothing) As Integer
        Dim result As Integer
        Dim fieldIndex As Integer
        Dim values() As String
        Dim count As Integer = 0
        Dim hasRows As Boolean
        Dim fieldCount As Integer
        Dim tail As String = ""
        fieldCount = 0
        fieldIndex = 0
        hasRows = True
        Dim prefix As String = ""
        If label IsNot Nothing Then
            prefix = ""
        End If
        If label IsNot Nothing Then
            label.Text = prefix & "  データ をグリッドに出力する準備中。。"
            label.Refresh()
        End If

        Try
            Dim cellText As String
            Dim typeNames() As String
            Dim names() As String
            Dim column As Integer

            ' With no rows, the columns are left untouched, the reader and command are released,
            ' and a message is shown only when silent is False.
            If reader.HasRows = False Then
                hasRows = False
                If reader.IsClosed = False Then
                    reader.Close()
                End If
                If command IsNot Nothing Then
                    command.Dispose()
                End If
                If Not silent Then
                    MsgBox("データが一件もありません。 on _SetDateFmODBC" & vbCrLf & vbCrLf, MsgBoxStyle.OkOnly)
                End If
                result = 0
                Return result
            End If

            fieldCount = CInt(reader.FieldCount)
            typeNames = New String(fieldCount - 1) {}
            names = New String(fieldCount - 1) {}

            For fieldIndex = 0 To reader.FieldCount - 1
                names(fieldIndex) = CStr(reader.GetName(fieldIndex))
            Next
            ' Columns must exist before the type loop below writes alignment and type into them.
            SetupColumns(names)

            For fieldIndex = 0 To reader.FieldCount - 1
                typeNames(fieldIndex) = UCase(reader.GetFieldType(fieldIndex).Name)
                ' Strings and chars become text; decimal, double and single become numbers with
                ' _decimalPlaces; Int32 and Int64 become integers. Every other type, such as Int16
                ' or DateTime, is printed as text.
                Select Case UCase(reader.GetFieldType(fieldIndex).Name)
                    Case "STRING", "CHAR"
                        _columns(fieldIndex).Alignment = AlignLeft
                        _columns(fieldIndex).TypeCode = TypeText
                        _columns(fieldIndex).ColumnDecimals = 0
                    Case "DECIMAL", "DOUBLE", "SINGLE"
                        _columns(fieldIndex).Alignment = AlignRight
                        _columns(fieldIndex).TypeCode = TypeNumber
                        _columns(fieldIndex).ColumnDecimals = _decimalPlaces
                    Case "INT32", "INT64"
                        _columns(fieldIndex).Alignment = AlignRight
                        _columns(fieldIndex).TypeCode = TypeInteger
                        _columns(fieldIndex).ColumnDecimals = 0
                    Case Else
                        _columns(fieldIndex).Alignment = AlignLeft
                        _columns(fieldIndex).TypeCode = TypeText
                        _columns(fieldIndex).ColumnDecimals = 0
                End Select
            Next

            ' Caller titles and formats are applied last, so they override the names and types
            ' taken from the reader.
            RefreshColumnTitles()
            ApplyColumnFormats()

            count = 0
            While reader.Read() = True
                column = 0
                count += 1
                If label IsNot Nothing Then
                    label.Text = CStr(count) & " " & prefix & "  データ をグリッドに表示中。。"
                    label.Refresh()
                    ' Lets the form repaint every 1000 rows, but only when a label was supplied.
                    If count Mod 1000 = 0 Then
                        Application.DoEvents()
                    End If
                End If

                values = New String(fieldCount - 1) {}
                For column = 0 To fieldCount - 1
                    ' Nulls in text columns become empty strings; nulls in all other columns
                    ' become "0".
                    Select Case typeNames(column)
                        Case "STRING", "CHAR"
                            If IsDBNull(reader.GetValue(column)) Then
                                cellText = ""
                            Else
                                cellText = CStr(reader.GetValue(column))
                            End If
                            values(column) = cellText
                        Case "DECIMAL", "DOUBLE", "SINGLE"
                            If IsDBNull(reader.GetValue(column)) Then
                                cellText = "0"
                            Else
                                cellText = reader.GetValue(column).ToString()
                            End If
                            values(column) = cellText
                        Case Else
                            If IsDBNull(reader.GetValue(column)) Then
                                cellText = "0"
                            Else
                                cellText = reader.GetValue(column).ToString()
                            End If
                            values(column) = cellText
                    End Select
                Next
                ' StoreRow formats each cell and adds to the totals as rows arrive.
                StoreRow(values)
            End While

            If reader.IsClosed = False Then
                reader.Close()
            End If
            If command IsNot Nothing Then
                command.Dispose()
            End If
        Catch ex As Exception
            MsgBox("データグリッドへの出力に失敗しました。 on _SetDateFmODBC" & vbCrLf & "SQL=" & sql & vbCrLf & ex.Message, MsgBoxStyle.OkOnly)
            If label IsNot Nothing Then
                label.Text = "データグリッドへの出力に失敗しました。 on _SetDateFmODBC"
            End If
            result = -1
            Return result
        End Try

        If label IsNot Nothing Then
            label.Text = "出力終了 件数=" & CStr(count) & " " & tail
            label.Refresh()
        End If
        Return count
    End Function

    ''' <summary>
    ''' Text is split on CR LF only, so text with bare LF line endings is read as a single line.
    ''' Blank text returns 0 and leaves the columns and rows as they were.
    ''' </summary>
    Private Function ParseText(ByRef text As String, Optional ByVal titles As String = "") As Integer
        Dim lines() As String
        Dim values() As String = New String() {}
        Dim firstLine As Integer = 0
        If text.Trim() = "" Then
            Return 0
        End If
        lines = Split(text, vbCrLf)
        ' With no titles argument, the first line supplies the titles and the data starts at the
        ' second line; with titles, every line is data.
        If titles = "" Then
            MS_dataSet_Text = lines(0)
            firstLine = 1
        Else
            MS_dataSet_Text = titles
            firstLine = 0
        End If
        values = SplitLine(MS_dataSet_Text, -1)
        SetupColumns(values)
        ApplyColumnFormatsText(MS_Dataset_title)
        ApplyColumnFormats()
        For i As Integer = firstLine To lines.Length - 1
            values = SplitLine(lines(i), mdd_kType)
            StoreRow(values)
        Next
        ' The return value counts data lines only: 4 lines including a header return 3.
        If firstLine = 1 Then
            Return lines.Length - 1
        End If
        Return lines.Length
    End Function

    ''' <summary>
    ''' One column's layout state. TextWidth is the widest title or cell in atGetLengthSJis units;
    ''' ColumnWidth is the width chosen by LayoutColumns; PageNumber, LeftEdge and RightEdge place
    ''' the column on a horizontal page in page units. IsTotaled is 1 or 0, TotalValue accumulates
    ''' in FormatCell, and TotalText holds the formatted total.
    ''' </summary>
    Public Structure PrintColumn
        Public CellText As String
        Public TextWidth As Integer
        Public ColumnWidth As Integer
        Public Alignment As Integer
        Public PageNumber As Integer
        Public LeftEdge As Integer
        Public RightEdge As Integer
        Public TypeCode As String
        Public IsTotaled As Integer
        Public ColumnDecimals As Integer
        Public TotalValue As Double
        Public TotalText As String
    End Structure

End Class
