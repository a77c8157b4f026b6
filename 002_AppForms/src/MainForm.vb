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
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu読込 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenu画面印刷 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu終了 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu設定 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu雛型SQL文操作 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuオプション As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn修了 As System.Windows.Forms.Button
    Friend WithEvents btn画面クリア As System.Windows.Forms.Button
    Friend WithEvents btnエクセル出力 As System.Windows.Forms.Button
    Friend WithEvents btn実行 As System.Windows.Forms.Button
    Friend WithEvents btn参照6 As System.Windows.Forms.Button
    Friend WithEvents lblタイトル6 As System.Windows.Forms.Label
    Friend WithEvents msk入力項目6 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btn参照5 As System.Windows.Forms.Button
    Friend WithEvents lblタイトル5 As System.Windows.Forms.Label
    Friend WithEvents msk入力項目5 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btn参照4 As System.Windows.Forms.Button
    Friend WithEvents lblタイトル4 As System.Windows.Forms.Label
    Friend WithEvents msk入力項目4 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btn参照3 As System.Windows.Forms.Button
    Friend WithEvents lblタイトル3 As System.Windows.Forms.Label
    Friend WithEvents msk入力項目3 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btn参照2 As System.Windows.Forms.Button
    Friend WithEvents lblタイトル2 As System.Windows.Forms.Label
    Friend WithEvents msk入力項目2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btn参照1 As System.Windows.Forms.Button
    Friend WithEvents lblタイトル1 As System.Windows.Forms.Label
    Friend WithEvents msk入力項目1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents VSclBar As System.Windows.Forms.VScrollBar
    Friend WithEvents btn参照0 As System.Windows.Forms.Button
    Friend WithEvents lblタイトル0 As System.Windows.Forms.Label
    Friend WithEvents msk入力項目0 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents btn画面印刷 As System.Windows.Forms.Button
    Friend WithEvents lblStatusBar As System.Windows.Forms.Label
    Friend WithEvents CmbSQLTextFile As System.Windows.Forms.ComboBox
    Friend WithEvents txt説明 As System.Windows.Forms.TextBox
    Friend WithEvents btnSQL読込 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuSQL解析表示 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MskTmp As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txt項目説明0 As System.Windows.Forms.TextBox
    Friend WithEvents txt項目説明1 As System.Windows.Forms.TextBox
    Friend WithEvents txt項目説明2 As System.Windows.Forms.TextBox
    Friend WithEvents txt項目説明3 As System.Windows.Forms.TextBox
    Friend WithEvents txt項目説明4 As System.Windows.Forms.TextBox
    Friend WithEvents txt項目説明5 As System.Windows.Forms.TextBox
    Friend WithEvents txt項目説明6 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenu実行ログ表示 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu実行表示 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuエクセル出力 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuCSV出力 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu表示 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuSQL文一覧再読込 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu説明文表示 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuデータ表示 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu詳細設定 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Ten items, numbered 0 through 9.
    ''' </summary>
    Friend WithEvents ToolStripMenuDB参照0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuDB参照1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuDB参照2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuDB参照3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuDB参照4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuDB参照5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuDB参照6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuDB参照7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuDB参照8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuDB参照9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ToolStripMenu印刷設定 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu列幅表示調整 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn直接印刷 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuSQLテキスト参照 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuSQL文作成用基礎情報表示 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuCSV比較 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuXLS_CSV出力フォルタ開く As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuXLS_CSV出力フォルタ開く2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabEx01 As System.Windows.Forms.TabControl
    Friend WithEvents TbPgex01 As System.Windows.Forms.TabPage
    Friend WithEvents TbPgex02 As System.Windows.Forms.TabPage
    Friend WithEvents TabEx02 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabEx03 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenu拡張画面呼出01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu拡張画面呼出02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu拡張画面呼出03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu通常に戻す As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnex01_作業開始 As System.Windows.Forms.Button
    Friend WithEvents txtex01_BarCode01 As System.Windows.Forms.TextBox
    Friend WithEvents lblex01_Cnt As System.Windows.Forms.Label
    Friend WithEvents lblex01_LotNo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtex01_Print_LotNo As System.Windows.Forms.TextBox
    Friend WithEvents btnex01_プルーフリスト As System.Windows.Forms.Button
    Friend WithEvents Cmbex01_出力先_プルーフリスト As System.Windows.Forms.ComboBox
    Friend WithEvents btnex01_ロット参照 As System.Windows.Forms.Button
    Friend WithEvents txtex01_プルーフリスト印刷項目 As System.Windows.Forms.TextBox
    Friend WithEvents lblex01_プルーフリスト印刷項目 As System.Windows.Forms.Label
    Friend WithEvents txtex01_read実行SQL As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TbPgex03 As System.Windows.Forms.TabPage
    Friend WithEvents TbPgex04 As System.Windows.Forms.TabPage
    Friend WithEvents txtex01_BarCode04 As System.Windows.Forms.TextBox
    Friend WithEvents txtex01_BarCode03 As System.Windows.Forms.TextBox
    Friend WithEvents txtex01_BarCode02 As System.Windows.Forms.TextBox
    Friend WithEvents cmbex01_BarCode入力項目数 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnex01_クリア As System.Windows.Forms.Button
    Friend WithEvents btnex01_read実行SQL参照 As System.Windows.Forms.Button
    Friend WithEvents btnex01_読込後実行SQL参照 As System.Windows.Forms.Button
    Friend WithEvents txtex01_読込後バッチ実行SQL As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnex01_読取後処理 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenu元のSQL文表示 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtex01_抽出条件3 As System.Windows.Forms.TextBox
    Friend WithEvents txtex01_抽出条件2 As System.Windows.Forms.TextBox
    Friend WithEvents txtex01_抽出条件1 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtex01_作業種別名 As System.Windows.Forms.TextBox
    Friend WithEvents txtex01_追加条件名3 As System.Windows.Forms.TextBox
    Friend WithEvents txtex01_追加条件名2 As System.Windows.Forms.TextBox
    Friend WithEvents txtex01_追加条件名1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbex01_作業種別 As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripMenu解除キー登録 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnex01_ロット削除 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenu印刷2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu汎用テーブル編集 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RdBex01_確認 As System.Windows.Forms.RadioButton
    Friend WithEvents RdBex01_本番 As System.Windows.Forms.RadioButton
    Friend WithEvents btn取込確認 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuエクセルDB取込 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblタイトル As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenu実行中のSQLテキスト表示 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu出力ファイル表示 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuメンテナンス用SQL実行 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenu表示エクセル出力 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu表示印刷 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM簡単な使い方 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMDB接続手順 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnex01_テーブル初期化 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents btnex02_Sheet参照 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtex02_XLSSheet As System.Windows.Forms.TextBox
    Friend WithEvents btnex02_XLS参照 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtex02_InXLSFileName As System.Windows.Forms.TextBox
    Friend WithEvents btnex02_エクセル読込 As System.Windows.Forms.Button
    Friend WithEvents btnex02_読込後処理 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtex02_Where03 As System.Windows.Forms.TextBox
    Friend WithEvents txtex02_Where02 As System.Windows.Forms.TextBox
    Friend WithEvents txtex02_Where01 As System.Windows.Forms.TextBox
    Friend WithEvents lblex02_Where03 As System.Windows.Forms.Label
    Friend WithEvents lblex02_Where02 As System.Windows.Forms.Label
    Friend WithEvents lblex02_Where01 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtex02_作業番号名 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Cmbex02_作業番号 As System.Windows.Forms.ComboBox
    Friend WithEvents txtex02_EV作業番号名 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Cmbex02_EV作業番号 As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtex02_EVlblWhere03 As System.Windows.Forms.TextBox
    Friend WithEvents txtex02_EVlblWhere02 As System.Windows.Forms.TextBox
    Friend WithEvents txtex02_EVlblWhere01 As System.Windows.Forms.TextBox
    Friend WithEvents txtex02_EV読込後SQL As System.Windows.Forms.TextBox
    Friend WithEvents txtex02_EVCreateTable As System.Windows.Forms.TextBox
    Friend WithEvents txtex02_EVTableName As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Cmbex02_EVDB番号 As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtex02_EVSQL_YobiA As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtex02_EVSQL_YobiC As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtex02_EVSQL_YobiB As System.Windows.Forms.TextBox
    Friend WithEvents btnex02_読込後処理予備A As System.Windows.Forms.Button
    Friend WithEvents btnex02_環境登録 As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtex02_EVBtn_YobiC As System.Windows.Forms.TextBox
    Friend WithEvents txtex02_EVBtn_YobiB As System.Windows.Forms.TextBox
    Friend WithEvents txtex02_EVBtn_YobiA As System.Windows.Forms.TextBox
    Friend WithEvents ChBex02_EVCreateFG As System.Windows.Forms.CheckBox
    Friend WithEvents Lblex02_CreateFGMsg As System.Windows.Forms.Label
    Friend WithEvents btnex02_SQLEdit03 As System.Windows.Forms.Button
    Friend WithEvents btnex02_SQLEdit02 As System.Windows.Forms.Button
    Friend WithEvents btnex02_SQLEdit01 As System.Windows.Forms.Button
    Friend WithEvents btnex02_構文自動作成 As System.Windows.Forms.Button
    Friend WithEvents TabEx04 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents TabEx05 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents ToolStripMenu拡張画面呼出04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu拡張画面呼出05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvEx2work As System.Windows.Forms.DataGridView
    Friend WithEvents btnex02_Xls出力 As System.Windows.Forms.Button
    Friend WithEvents TSM簡単な使い方Free As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenu一括データ抽出 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuCSVエスケープ戻 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMFsql_Manual_Useonly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMFsql_Manual_Free As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMFsql_Manual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Fsql_ConnectDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMqa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMsample_main As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMHomePage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMhistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Seven matches the input rows numbered 0 through 6. msk入力項目, lblタイトル, btn参照 and txt項目説明 each
    ''' run from 0 to 6, so raising this value needs one more set of those controls for every added
    ''' index.
    ''' </summary>
    Private Const MaxItemCount As Integer = 7 '項目数
    Private Const ScreenLabel As String = "画面"
    Private Const PrintLabel As String = "印刷"
    Private Const ExcelLabel As String = "エクセル"
    Private Const CsvLabel As String = "CSV"
    Private Const BarcodeLibraryNote As String = "バーコード印刷には、DotNetBarcode を使用"
    '日付の書式とする置換対象文字列 の定義
    Private Const TimestampFullTemplate As String = "$(YYYYMMDDHHMMSS)"
    ''' <summary>
    ''' Each template is closed by its own parenthesis, so none of them is a substring of another.
    ''' For example, $(YYYYMMDD) does not occur inside $(YYYYMMDDHHMMSS), and $(YYMMDDHHMMSS) does
    ''' not occur inside $(YYYYMMDDHHMMSS). Plain text replacement of one token therefore cannot
    ''' damage another, whatever order they are applied in.
    ''' </summary>
    Private Const TimestampShortTemplate As String = "$(YYMMDDHHMMSS)"
    Private Const DateCompactTemplate As String = "$(YYYYMMDD)"
    Private Const TimeCompactTemplate As String = "$(HHMMSS)"
    Private Const TimestampDashedTemplate As String = "$(YYYY_MM_DD_HH_MM_SS)"
    Private Const DateDashedTemplate As String = "$(YYYY_MM_DD)"
    Private Const TimeDashedTemplate As String = "$(HH_MM_SS)"

    Private _importContext As TablePrinter

    Private _barcodeItems As GridAggregates.AggregateColumn()
    Private Const MaxBatchSize As Integer = 100
    ''' <summary>
    ''' Both prefixes end in a space that is part of the value, so any text appended directly after
    ''' a prefix is already separated from it by that space.
    ''' </summary>
    Private Const ImportStartPrefix As String = "取込開始 "
    Private Const ImportEndPrefix As String = "取込終了 "
    ''' <summary>
    ''' Four matches the boxes txtex01_BarCode01 through txtex01_BarCode04 and the four $(BarCode0n)
    ''' tokens declared below.
    ''' </summary>
    Private Const BarcodeItemCount As Integer = 4
    ''' <summary>
    ''' The token is matched as literal text, with the dollar sign and both parentheses included.
    ''' Changing any character here changes what the SQL text must contain for the replacement to
    ''' happen.
    ''' </summary>
    Private Const LotNoPlaceholder As String = "$(LotNo)" 'ロット番号の置換対象文字列
    Private Const TickCountPlaceholder As String = "$(TickCount)" 'TickCountの置換対象文字列
    Private Const BarCode01Placeholder As String = "$(BarCode01)" 'BarCode１の置換対象文字列
    Private Const BarCode02Placeholder As String = "$(BarCode02)" 'BarCode２の置換対象文字列
    Private Const BarCode03Placeholder As String = "$(BarCode03)" 'BarCode３の置換対象文字列
    Private Const BarCode04Placeholder As String = "$(BarCode04)" 'BarCode４の置換対象文字列
    Private Const Ex01Placeholder1 As String = "$(ex01_001)"
    Private Const Ex01Placeholder2 As String = "$(ex01_002)"
    Private Const Ex01Placeholder3 As String = "$(ex01_003)"
    Private _rowCount As Integer
    Private _barCodeWriter As BarCodeWriter
    Private _currentRecord As BarCodeWriter.BarCodeRecord
    Private _batchParams As String()

    '作業環境起動フォーム用変数
    Private Const Ex02Placeholder1 As String = "$(ex02_001)"
    Private Const Ex02Placeholder2 As String = "$(ex02_002)"
    Private Const Ex02Placeholder3 As String = "$(ex02_003)"
    ''' <summary>
    ''' This text is a literal string.
    ''' </summary>
    Private Const DropHintText As String = "ここに、エクセルをドラッグドロップして下さい。"
    Private Const Ex02WorkEnvName As String = "Ex02_作業環境"
    Private Const MaxWhereCount As Integer = 7 '条件表示数

    Private _tableInfos As DbConnector.TableInfo()


End Class
#End Region
