' Runs a caller-supplied SQL query over an ODBC connection and writes the rows to one of three
' outputs: a delimited file, an Excel workbook, or a text file of INSERT statements. Three radio
' buttons choose the output. The caller fills the public fields before showing the form. Load then
' restores the position and the last output name from the ini section, proposes a file name built
' from the SQL text, and sets the option controls. Every change to the output path goes through
' ExportOutFile, which keeps the extension matched to the selected format. OutputButton_Click
' reads the options, calls one of three output functions and may open the result, and closing the
' form saves the position, output name and auto-compare flag.
Option Explicit On

Imports System.Data.Odbc
Imports System.IO

''' <summary>
''' The caller must set the public fields before the form loads, because Load reads them once to
''' fill the SQL box, the output path and the caption.
''' </summary>
Public Class ExportForm2
    ''' <summary>
    ''' When not empty, this becomes the window caption; otherwise Load uses a fixed export caption.
    ''' </summary>
    Public _defaultTitle As String = ""                       '＊　呼出し元フォーム
    ''' <summary>
    ''' Open connection that each output function passes on together with _sqlText; the form neither
    ''' opens nor closes it.
    ''' </summary>
    Public _connection As OdbcConnection = Nothing
    ''' <summary>
    ''' Query that is both shown in SqlTextBox and executed; its text also becomes the suggested
    ''' output file name.
    ''' </summary>
    Public _sqlText As String = ""                   '検索条件
    ''' <summary>
    ''' Initial output path; if blank, Load falls back to the ini value and then to a file in
    ''' _baseDirectory.
    ''' </summary>
    Public _outFileName As String = ""                        '出力ファイル名
    ''' <summary>
    ''' Folder used only when neither the caller nor the ini file supplies an output name.
    ''' </summary>
    Public _baseDirectory As String = ""                      '実行Path
    Public _exportFlag As Integer = 0                         '＊　区切り方式  1:タブ
    ''' <summary>シリーズ名称</summary>
    Protected _baseTitle As String = ""
    ''' <summary>ツール名称</summary>
    Private Const ToolName As String = "CsvXlsExport"
    ''' <summary>メソッド汎用クラス</summary>
    Private Ck As New ClsAtCom
    ''' <summary>ファイル処理クラス</summary>
    Private Chk As New FileManager
    ''' <summary>DB用クラス</summary>
    Private Odb As New ClsAtODBC
    ''' <summary>出力クラス</summary>
    Private Dlt As New OdbcCsvService

    ''' <summary>エクセル処理</summary>
    Private Xls As New ExcelExporter


    '''=========================================================================
    ''' <summary>初期処理</summary>
    Private Sub ExportForm2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'フォーム上部座標及び高さを取得する。
        Dim Width1 As Integer = SystemInformation.WorkingArea.Width
        ' This centring is provisional; GamenIniRead below overrides Top and Left with the ini
        ' values or recentres the form.
        Dim Height1 As Integer = SystemInformation.WorkingArea.Height

        'フォームを画面に対して中央になるようにする
        Me.Location = New Point(Ck.atCInt((Width1 - Me.Width) / 2), Ck.atCInt((Height1 - Me.Height) / 2))

        'フォーム上部座標及び高さを設定ファイルより読み取り、設定する。
        GamenIniRead()

        '検索条件を設定する。
        SqlTextBox.Text = _sqlText

        '出力ファイル名設定

        If _outFileName.Trim() <> "" Then
            ' A caller-supplied or ini-stored name is kept here, but the ExportOutFile call at the
            ' end of Load still replaces its file-name part with the SQL-derived name and sets the
            ' extension, unless GetPathType reports 2.
            OutFileTextBox.Text = _outFileName
        Else
            ' SqlTextBox must already hold the query, because SubFName takes the file name from
            ' it; with base folder C:\App the seed C:\App\tmp.txt becomes C:\App\<cleaned
            ' SQL>.txt.
            OutFileTextBox.Text = SubFName(_baseDirectory & "\tmp.txt", SqlTextBox.Text)
        End If


        'タイトル設定
        If _defaultTitle <> "" Then
            Me.Text = _defaultTitle
        Else
            Me.Text = "エクスポート   "
        End If

        'KeyPreviewをTrueに設定します
        Me.KeyPreview = True

        '**********************************************************************
        CsvRadio.Checked = True
        ' These group states match the CSV radio selected just above; the radio handlers reset
        ' them whenever the format changes.
        CsvGroup.Enabled = True
        XlsGroup.Enabled = False
        ' SqCheck, YenCheck and LineBreakCheck are read only by the INSERT-text output, where
        ' CSVText_Output turns them into a digit flag.
        SqCheck.Checked = True
        YenCheck.Checked = True
        LineBreakCheck.Checked = True

        ' CSV defaults: header row on, no quoting, and the result is not opened after export.
        TitleRowCheck.Checked = True

        ShowResultCheck.Checked = False
        NoQuoteRadio.Checked = True

        '==========================================================================



        'EncryptCombo（プルダウンの表示なし設定）
        EncryptCombo.SelectedIndex = 0
        ' Index 0 means no encryption, so the xPasswordShow call that follows hides the password
        ' controls.
        EncryptCombo.Text = EncryptCombo.Items(0).ToString()
        xPasswordShow()

        '罫線表示チェック  旧仕様による。
        If ImportHelpers.DefaultIntValue = 1 Then
            ' The border preference is shared through ImportHelpers.DefaultIntValue, which
            ' OutputButton_Click rewrites and also stores in the ini file.
            AddBorderCheck.Checked = True
        Else
            AddBorderCheck.Checked = False
        End If

        '自動比較スタート 設定
        If AppGlobals.AutoCompareStart = 1 Then
            ' The auto-compare state is kept in AppGlobals so it lasts between openings;
            ' FormClosing writes it back.
            AutoCompareCheck.Checked = True
        Else
            AutoCompareCheck.Checked = False
        End If


        'エンコード方式設定
        Me.EncodeTypeCombo.Items.Clear()
        ' These names are passed as the Encode argument of the CSV and INSERT outputs, and
        ' shift_jis also decides how the finished file is opened.
        Me.EncodeTypeCombo.Items.Add("shift_jis")
        Me.EncodeTypeCombo.Items.Add("utf-8")
        Me.EncodeTypeCombo.Items.Add("utf-7")
        Me.EncodeTypeCombo.Items.Add("utf-16")
        Me.EncodeTypeCombo.Items.Add("euc-jp")

        EncodeTypeCombo.Text = "shift_jis"


        ' Applies the extension for the selected format; with CSV chosen, C:\App\X.txt becomes
        ' C:\App\X.CSV.
        ExportOutFile(OutFileTextBox.Text)


    End Sub


    '''=========================================================================
    ''' <summary>エクスポート画面 クローズ用</summary>
    Private Sub ExportForm2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Answering No cancels the close, but the statements below still run, so the auto-compare
        ' flag and the ini values are written on every close attempt.
        If (MessageBox.Show("閉じますか?", "確認", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No) Then
            e.Cancel = True
        End If


        If Me.AutoCompareCheck.Checked = True Then
            AppGlobals.AutoCompareStart = 1
        Else
            AppGlobals.AutoCompareStart = 0
        End If


        'フォームの上部、幅を記録する。
        GamenIniWrite()

    End Sub


    '''=========================================================================
    ''' <summary>終了ボタン ハンドラ</summary>
    Private Sub CancelButton_Click(sender As System.Object, e As System.EventArgs) Handles btnキャンセル.Click
        ' Close goes through FormClosing, so the confirmation prompt appears here as well.
        Me.Close()
    End Sub


    '''=========================================================================
    '''<summary>エンターキーでフォーカス移動</summary>
    ''' <remarks>
    ''' フォームのKeyDownイベントハンドラ
    ''' フォームのKeyPreviewを"True"にしておく
    ''' 行コントロールのMultiline = Falseにしておく
    ''' </remarks>
    Private Sub ExportForm2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter acts like Tab and Shift+Enter moves backwards; the two named controls are excluded
        ' so they keep normal Enter handling.
        If e.KeyCode = Keys.Enter Then
            Dim actCtl As String = Me.ActiveControl.Name
            If actCtl <> "txt特記事項" And actCtl <> "txt住棟メモ" Then
                Dim bForward As Boolean = Not (e.Modifiers = Keys.Shift)
                ' The arguments are forward, tabStopOnly, nested and wrap, so focus skips controls
                ' that are not tab stops and wraps around at the ends.
                Me.SelectNextControl(Me.ActiveControl, bForward, True, True, True)
                ' Marking the key handled keeps the focused control from also processing it.
                e.Handled = True
            End If
        End If
    End Sub


    '''=========================================================================
    '''<summary>エンター文字設定</summary>
    ''' <remarks>
    ''' フォームのKeyPressイベントハンドラ
    ''' </remarks>
    Private Sub ExportForm2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        '何かキーを押したとき
        If e.KeyChar = ChrW(Keys.Return) Then
            ' Works with KeyDown: swallowing the Return character keeps it from reaching
            ' single-line controls. The excluded names must match those in KeyDown.
            Dim actCtl As String = Me.ActiveControl.Name
            If actCtl <> "txt特記事項" And actCtl <> "txt住棟メモ" Then
                e.Handled = True
            End If
        End If
    End Sub

    '''=========================================================================
    ''' <summary>画面座標を設定する。</summary>
    ''' <remarks>画面を中央に設定する。</remarks>
    Private Sub GamenIniRead()

        'IniファイルよりフォーマットTop,Leftを読み出す。
        GamenIniFileRead()

        '出力ファイル名が指定されていない時は、Iniファイルより読み出す。
        If _outFileName.Trim() = "" Then
            ' The field is filled only when the caller gave no name, so a caller value always wins
            ' over the stored one.
            _outFileName = AppGlobals.MainIni.Read(ToolName, "OutFileName", "")
        End If

    End Sub

    '''=========================================================================
    ''' <summary>ファイルのフォーマット部のTop,Leftを設定する。</summary>
    Private Sub GamenIniFileRead()
        'IniファイルよりフォーマットTop,Leftを読み出す。

        Dim FmTop As Integer
        ' Stored values are parsed with Ck.atCInt; a missing Top or Left key means the form is
        ' centred.
        Dim FmLeft As Integer
        Dim FmWidth As Integer
        Dim FmHeight As Integer

        '画面の幅 WorkingArea:タスクバーを除く
        Dim Width1 As Integer = SystemInformation.WorkingArea.Width
        Dim Height1 As Integer = SystemInformation.WorkingArea.Height
        Dim BufText As String = ""

        '==============================================================
        ' フォームTOPが書かれていない時
        BufText = AppGlobals.MainIni.Read(ToolName, "FmTop", "")
        ' A blank or missing key means there is no saved position, so the centred value is used.
        If BufText.Trim() = "" Then

            'フォームを画面に対して中央になるようにする
            FmTop = Ck.atCInt((Height1 - Me.Height) / 2)

        Else
            FmTop = Ck.atCInt(BufText)
        End If

        '==============================================================
        ' フォームLeftが書かれていない時
        BufText = AppGlobals.MainIni.Read(ToolName, "FmLeft", "")
        If BufText.Trim() = "" Then
            'フォームを画面に対して中央になるようにする
            FmLeft = Ck.atCInt((Width1 - Me.Width) / 2)
        Else
            FmLeft = Ck.atCInt(BufText)
        End If

        '==============================================================
        ' フォームWidthが書かれていない時
        BufText = AppGlobals.MainIni.Read(ToolName, "FmWidth", "1000")
        FmWidth = Ck.atCInt(BufText)

        '==============================================================
        ' フォーム高さが書かれていない時
        BufText = AppGlobals.MainIni.Read(ToolName, "FmHeight", "700")
        FmHeight = Ck.atCInt(BufText)


        ' A saved position is accepted only if the whole form fits. For a working-area height of
        ' 1040 and a form height of 700, valid Top values run from 0 to 340, so a stored 500 is
        ' replaced by 170.
        If FmTop < 0 Or FmTop > Height1 - Me.Height Then
            Me.Top = Ck.atCInt((Height1 - Me.Height) / 2)
        Else
            Me.Top = FmTop
        End If

        ' The same fit check, applied horizontally against the working-area width.
        If FmLeft < 0 Or FmLeft > Width1 - Me.Width Then
            Me.Left = Ck.atCInt((Width1 - Me.Width) / 2)
        Else
            Me.Left = FmLeft
        End If


    End Sub


    '''=========================================================================
    ''' <summary>フォームの上部、幅を記録する。</summary>
    Private Sub GamenIniWrite()

        ' Called from FormClosing, so the last position and output path are reused the next time
        ' the form opens without a caller-supplied name.
        Dim JobCode As Integer = 0

        '変更した？ 変更則書き込み
        GamenIniWriteJob()

        '出力ファイル名をファイルへ書き込む。
        JobCode = AppGlobals.MainIni.Write(ToolName, "OutFileName", OutFileTextBox.Text, "")

    End Sub

    '''=========================================================================
    ''' <summary>フォームの上部、幅をファイルへ書き込む。</summary>
    Private Sub GamenIniWriteJob()

        Dim Item As String
        Dim SearchText As String = ""
        Dim lngDataValue As String
        Dim JobCode As Integer = 0


        'フォームTOPをファイルへ書き込む。
        Item = "FmTop"
        ' Str puts a leading space before non-negative numbers (Str(120) is " 120"), hence the
        ' Trim before writing.
        lngDataValue = Str(Me.Top).Trim()
        JobCode = AppGlobals.MainIni.Write(ToolName, Item, lngDataValue, SearchText)

        'フォームLeftをファイルへ書き込む。
        Item = "FmLeft"
        lngDataValue = Str(Me.Left).Trim()
        JobCode = AppGlobals.MainIni.Write(ToolName, Item, lngDataValue, SearchText)


        'フォームWidthをファイルへ書き込む。
        Item = "FmWidth"
        lngDataValue = Str(Me.Width).Trim()
        JobCode = AppGlobals.MainIni.Write(ToolName, Item, lngDataValue, SearchText)

        'フォーム高さをファイルへ書き込む。
        Item = "FmHeight"
        lngDataValue = Str(Me.Height).Trim()
        JobCode = AppGlobals.MainIni.Write(ToolName, Item, lngDataValue, SearchText)


    End Sub

    '''=========================================================================
    ''' <summary>ラジオボタン CSV選択 ハンドラ</summary>
    Private Sub CsvRadio_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CsvRadio.CheckedChanged
        ' Runs on both checking and unchecking. The extension comes from ExportOutFile, which
        ' reads the radio states itself and so follows whichever radio is checked.
        CsvGroup.Enabled = True
        XlsGroup.Enabled = False
        ShowResultCheck.Checked = False
        ExportOutFile(OutFileTextBox.Text)
    End Sub

    '''=========================================================================
    ''' <summary>ラジオボタン エクセル選択 ハンドラ</summary>
    Private Sub XlsRadio_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles XlsRadio.CheckedChanged

        ' The CSV group is disabled here because XLS_Output reads none of its settings.
        CsvGroup.Enabled = False
        XlsGroup.Enabled = True

        '終了後、結果表示チェック
        ShowResultCheck.Checked = True

        ExportOutFile(OutFileTextBox.Text)
    End Sub


    '''=========================================================================
    ''' <summary>ラジオボタン Insert文選択 ハンドラ</summary>
    Private Sub InsertRadio_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles InsertRadio.CheckedChanged

        ' INSERT output keeps the CSV group enabled, but CSVText_Output reads only the three check
        ' boxes and the encoding, not the delimiter or quote settings.
        CsvGroup.Enabled = True
        XlsGroup.Enabled = False

        '終了後、結果表示チェック
        ShowResultCheck.Checked = True

        ' Neither CSV nor XLS is checked at this point, so ExportOutFile picks the TXT extension.
        ExportOutFile(OutFileTextBox.Text)

        ' Presets for INSERT text: UTF-8, single quotes, no header row and no encryption.
        EncodeTypeCombo.Text = "utf-8"
        SingleQuoteRadio.Checked = True
        TitleRowCheck.Checked = False
        EncryptCombo.SelectedIndex = 0
        SqCheck.Checked = True
        YenCheck.Checked = True
        LineBreakCheck.Checked = True

    End Sub


    '''=========================================================================
    ''' <summary>出力ファイルをデフォルト設定</summary>
    ''' <param name="NewFileName">出力ファイル名(暫定)</param>
    Private Sub ExportOutFile(ByVal NewFileName As String)
        ' Shared by Load, the radio and version handlers, drag-and-drop and the browse button, so
        ' every route to a new output path is renamed the same way.
        Dim Ext3 As String
        Dim CsvXlText As String

        ' A blank input leaves the text box unchanged.
        If NewFileName.Trim() = "" Then
            Exit Sub
        End If

        '出力名を編集する。  CSV or XLS
        CsvXlText = SubFName(NewFileName, SqlTextBox.Text)

        'Ext3 = "CSV" or "XLS" or ?

        If CsvRadio.Checked = True Then
            Ext3 = "CSV"
        ElseIf XlsRadio.Checked = True Then
            ' Any version text other than XLSX, including blank, gives the .XLS extension.
            If XlsVersionCombo.Text = "XLSX" Then
                Ext3 = "XLSX"
            Else
                Ext3 = "XLS"
            End If

        Else
            ' Reached when InsertRadio is checked, or when no radio is checked.
            Ext3 = "TXT"
        End If


        OutFileTextBox.Text = FnameConvert(CsvXlText, Ext3)


    End Sub


    '''=========================================================================
    ''' <summary>ファイルのフォルダとファイル名及び拡張子を分離する。</summary>
    ''' <param name="OutFileName1">出力ファイル名</param>
    ''' <param name="Title1">タイトル名</param>
    ''' <returns>ファイルパス</returns>
    ''' <remarks>主にファイルパスに使う</remarks>
    Private Function SubFName(ByVal OutFileName1 As String, ByVal Title1 As String) As String

        ' Builds a path from OutFileName1's folder, the cleaned title as file name, and
        ' OutFileName1's own extension.
        Dim FileDiv4 As Integer
        Dim NewFileName As String
        Dim ExtFlg As Boolean
        Dim FilePath3 As String
        Dim FileName3 As String


        'タイトルに「、」などがあると出力エラーするのでタイトルをファイル名とする時は除去する。
        Dim Title2 As String = Ck.AtSQL_ファイル名作成(Title1)
        FileDiv4 = Chk.GetPathType(OutFileName1)
        ExtFlg = True
        ' When GetPathType returns 2, the whole input is used as the folder instead of its parent
        ' directory.
        If FileDiv4 = 2 Then
            ExtFlg = False
        End If

        FilePath3 = System.IO.Path.GetDirectoryName(OutFileName1)
        FileName3 = System.IO.Path.GetFileNameWithoutExtension(OutFileName1)
        Dim Ext4 As String = System.IO.Path.GetExtension(OutFileName1)
        Dim Ext5 As String = System.IO.Path.GetExtension(OutFileName1)

        ' TmpDmy keeps the result a usable file name when the query text yields nothing.
        If Title2.Trim() = "" Then
            Title2 = "TmpDmy"
        End If


        If ExtFlg = True Then
            NewFileName = FilePath3 & "\" & Title2.Trim() & Ext4

        Else
            ' Ext5 is the extension GetExtension finds on the whole input, and it is empty when
            ' the last segment has no dot, so the name may lack an extension until FnameConvert
            ' adds one.
            NewFileName = OutFileName1 & "\" & Title2.Trim() & Ext5

        End If

        Return NewFileName

    End Function

    '''=========================================================================
    ''' <summary>ファイルの拡張子を指定の種類に変更する。</summary>
    ''' <param name="OutFileName1">ファイル名</param>
    ''' <param name="Ext">拡張子の種類</param>
    ''' <returns>拡張子を変更したファイルパス</returns>
    Private Function FnameConvert(ByVal OutFileName1 As String, ByVal Ext As String) As String

        Dim Ext4 As String = ""
        Dim FilePath As String
        Dim FileName As String
        Dim FileExt As String


        ' Splits the path so that only the extension changes; C:\a\b.txt with XLSX gives
        ' C:\a\b.XLSX.
        FilePath = System.IO.Path.GetDirectoryName(OutFileName1)
        FileName = System.IO.Path.GetFileNameWithoutExtension(OutFileName1)
        FileExt = System.IO.Path.GetExtension(OutFileName1)


        ' The comparison ignores case; an unknown type keeps the file's current extension.
        Select Case Ext.ToUpper()

            Case Is = "CSV"
                Ext4 = ".CSV"

            Case Is = "XLS"
                Ext4 = ".XLS"

            Case Is = "XLSX"
                Ext4 = ".XLSX"

            Case Is = "TXT"
                Ext4 = ".TXT"


            Case Else
                Ext4 = FileExt

        End Select

        ' The four known types always get upper-case extensions, and the file name is trimmed of
        ' surrounding spaces.
        Return FilePath & "\" & FileName.Trim() & Ext4

    End Function

    '''=========================================================================
    ''' <summary>XLSバージョン 変更ハンドラ</summary>
    Private Sub XlsVersionCombo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles XlsVersionCombo.SelectedIndexChanged
        '出力ファイルをデフォルト設定
        ExportOutFile(OutFileTextBox.Text)
    End Sub


    '''=========================================================================
    ''' <summary>ドラドロップ ドロップ処理</summary>
    Private Sub OutFileTextBox_DragDrop(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles OutFileTextBox.DragDrop

        'ドロップされたファイル名を取得します
        Dim AryData As Object = e.Data.GetData(DataFormats.FileDrop)
        ' FileDrop data is an array of paths; only the first is used, and ExportOutFile keeps only
        ' its folder.
        Dim OutFileName99 As String
        OutFileName99 = AryData(0)

        '出力ファイルをデフォルト設定
        ExportOutFile(OutFileName99)
    End Sub


    '''=========================================================================
    ''' <summary>ドラドロップ ドラッグエンター処理</summary>
    Private Sub OutFileTextBox_DragEnter(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles OutFileTextBox.DragEnter
        'ドロップされたときファイルをコピーしたことにする
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy Else e.Effect = DragDropEffects.None
    End Sub


    '''=========================================================================
    ''' <summary>ドラドロップ クリック処理</summary>
    Private Sub OutFileTextBox_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles OutFileTextBox.MouseMove
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    '''=========================================================================
    ''' <summary>参照ボタン ハンドラ</summary>
    Private Sub ReferenceButton_Click(sender As System.Object, e As System.EventArgs) Handles ReferenceButton.Click
        ' The dialog opens in the current output folder; the chosen file is then renamed by
        ' ExportOutFile like any other new path.
        Dim FileDialog1 As New OpenFileDialog()
        Dim FilePath4 As String = Path.GetDirectoryName(OutFileTextBox.Text)
        FileDialog1.InitialDirectory = FilePath4


        If FileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            '出力ファイルをデフォルト設定
            ExportOutFile(FileDialog1.FileName)
        End If
        ' Dispose runs whether or not the user pressed OK.
        FileDialog1.Dispose()

    End Sub

    '''=========================================================================
    ''' <summary>出力先ボタン ハンドラ</summary>
    Private Sub OutputDirButton_Click(sender As System.Object, e As System.EventArgs) Handles OutputDirButton.Click
        Dim FilePath4 As String
        FilePath4 = System.IO.Path.GetDirectoryName(OutFileTextBox.Text)
        ' Passes the folder to the same launcher used to open output files, so the folder opens in
        ' its associated program.
        ClsAtFileIO.at関連付け起動(FilePath4)
    End Sub

    '''=========================================================================
    ''' <summary>暗号化コンボボックス 変更ハンドラ</summary>
    Private Sub EncryptCombo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles EncryptCombo.SelectedIndexChanged
        xPasswordShow()
    End Sub
    '''=========================================================================
    ''' <summary>パスワード表示</summary>
    Private Sub xPasswordShow()

        ' Index 0 means no encryption; any other index needs a password, which Csv_Output checks
        ' before writing.
        If EncryptCombo.SelectedIndex > 0 Then
            PasswordTextBox.Visible = True
            PasswordLabel.Visible = True
        Else
            PasswordTextBox.Visible = False
            PasswordLabel.Visible = False
        End If

    End Sub


    ''' <summary>
    ''' Order: Chk.ArchiveFile on the target, save the border preference, run the chosen export,
    ''' then optionally post-process and open the result.
    ''' </summary>
    Private Sub OutputButton_Click(sender As System.Object, e As System.EventArgs) Handles OutputButton.Click
        Dim rtncd As Integer
        Dim OutFileName As String = OutFileTextBox.Text.Trim()

        ' Chk.ArchiveFile is called on the target path before anything is written, so it runs even
        ' when the export later fails or stops at the password check.
        Chk.ArchiveFile(OutFileName, 20)

        '罫線を引く場合 ON
        If AddBorderCheck.Checked = True Then
            ImportHelpers.DefaultIntValue = 1
        Else
            ImportHelpers.DefaultIntValue = 0
        End If

        '罫線を引く or 引かない時呼ばれる    旧様式による。
        rtncd = AppGlobals.MainIni.Write("InExport", "Xls_AddLine", CStr(ImportHelpers.DefaultIntValue), "")

        '出力処理
        If CsvRadio.Checked Then
            ' Each output function shows its own message and returns a negative code on failure;
            ' Csv_Output returns 0 when the password is missing.
            rtncd = Csv_Output(OutFileName, EncodeTypeCombo.Text.Trim())

        ElseIf XlsRadio.Checked Then

            rtncd = XLS_Output(OutFileName)

        Else
            rtncd = CSVText_Output(OutFileName, EncodeTypeCombo.Text.Trim())

        End If


        '中止・終了されたとき　消さない。
        If rtncd > 0 And ShowResultCheck.Checked = True Then
            ' A zero or negative result skips post-processing and opening, so a missing password
            ' or a failed export opens nothing.
            If XlsRadio.Checked = True And AddBorderCheck.Checked = True Then
                ' Borders are added in a second pass over the finished workbook; its return value
                ' replaces rtncd but is not checked again.
                rtncd = Xls.WriteExcelFile(OutFileName, "", "", "", "", "", Me.StatusLabel, False, 14, True, 1, 1)
            End If

            '出力結果表示
            If XlsRadio.Checked = True Then
                ' Excel files and Shift_JIS text open in the associated program; text in any other
                ' encoding opens in Notepad.
                ClsAtFileIO.at関連付け起動(OutFileName)              '関連付けされたソフトで起動
            ElseIf EncodeTypeCombo.Text = "shift_jis" Then
                ClsAtFileIO.at関連付け起動(OutFileName)              '関連付けされたソフトで起動
            Else
                ' The path is wrapped in double quotes so a path with spaces reaches Notepad as
                ' one argument.
                Process.Start("Notepad", Chr(34) & OutFileName & Chr(34))     'メモ帳で起動

            End If
        End If

    End Sub

    '''=========================================================================
    '''<summary>CSV授受処理制御。</summary>
    ''' <param name="OutFileName">出力ファイル</param>
    ''' <remarks>
    '''　CSV授受処理
    '''  使用領域：StatusLabel:ステータス表示用LabelControl
    ''' </remarks>
    Private Function Csv_Output(ByVal OutFileName As String, Optional ByVal Encode As String = "shift_jis") As Integer
        ' Turns the form's controls into arguments for the CSV writer, then picks the plain or
        ' compressed writer from the encryption choice.
        Dim InsF As Boolean = False
        Dim CenterChar As String = ""
        Dim CenterFG As Integer = 0
        Dim Escape1 As String = """"
        Dim Escape2 As String = ""
        Dim title As String = ""
        Dim CsvOneFG As Integer = 0
        Dim CsvErrtext As String = ""

        'タイトル行出力するしないは、次の引数によって処理される。
        If TitleRowCheck.Checked = True Then
            InsF = True
        End If


        '区切り設定
        Dim CenterStr1 As String = DelimiterCombo.Text.Trim()
        ' Any delimiter text other than the two recognised values falls back to a comma.
        If CenterStr1 = "カンマ" Then
            CenterChar = ","
        ElseIf CenterStr1 = "タブ" Then
            CenterChar = vbTab
        Else
            CenterChar = ","
        End If

        'エスケープ制御設定
        Dim ComboText1 As String = EscapeTypeCombo.Text.Trim()
        If ComboText1 = "なし" Then
            CenterFG = 0
        ElseIf ComboText1 = "標準" Then
            CenterFG = 1
        ElseIf ComboText1 = "旧VB6" Then
            CenterFG = 2
        ElseIf ComboText1 = "Sumai" Then
            CenterFG = 3
        ElseIf ComboText1 = "EscapeSQL" Then
            CenterFG = 4
        Else
            ' Unrecognised escape text falls back to mode 2, the same mode as 旧VB6.
            CenterFG = 2
        End If

        '暗号化パスワード設定
        If EncryptCombo.SelectedIndex > 0 Then
            ' A missing password shows an error and returns 0, which the caller treats as nothing
            ' to open.
            If PasswordTextBox.Text.Trim() = "" Then
                MessageBox.Show("パスワードを指定して下さい。", "出力", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return 0
            End If

            ' The password is passed in the variable named title, in the writer's key argument.
            title = PasswordTextBox.Text.Trim()
        Else
            title = ""
        End If

        '文字項目囲い文字設定 " or ' or なし
        If NoQuoteRadio.Checked = True Then
            ' Only one radio can be checked, so at most one of these blocks applies; if none is
            ' checked, Escape1 keeps its initial double quote.
            Escape1 = ""                '囲い文字なし
            Escape2 = ""
        End If

        If DoubleQuoteRadio.Checked = True Then
            Escape1 = Chr(&H22)           '囲い文字 ”
            Escape2 = ""
        End If

        If SingleQuoteRadio.Checked = True Then
            Escape1 = Chr(&H27)           '囲い文字 '
            Escape2 = ""
        End If

        ' QuoteAllRadio is the only choice that fills Escape2 as well as Escape1.
        If QuoteAllRadio.Checked = True Then
            Escape1 = Chr(&H22)           '囲い文字 ”
            Escape2 = Chr(&H22)           '囲い文字 ”
        End If


        ' Indexes 0 and 1 use Dlt.ExportCsv; index 2 and above use
        ' CsvExportImport.ExportToCompressedCsv.
        If EncryptCombo.SelectedIndex < 2 Then
            'title:暗号キー
            CsvOneFG = Dlt.ExportCsv(_connection, _sqlText, OutFileName, CenterChar, Escape1, Escape2, InsF, CenterFG, title, CsvErrtext, StatusLabel, Encode)
            If CsvOneFG < 0 Then
                MsgBox(CsvErrtext)
                Return CsvOneFG
            End If

            ' This path returns without the success message, which is shown only after the
            ' compressed export.
            Return CsvOneFG

        Else


            CsvOneFG = CsvExportImport.ExportToCompressedCsv(_connection, _sqlText, OutFileName, CenterChar, Escape1, Escape2, InsF, CenterFG, title, CsvErrtext, StatusLabel, Encode)

            If CsvOneFG < 0 Then
                MsgBox(CsvErrtext)
                Return CsvOneFG

            End If

        End If


        MessageBox.Show("出力成功" & vbCrLf & vbCrLf & "File= " & OutFileName, "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        ' Returns the compressed exporter's non-negative code, which the caller compares with 0.
        Return CsvOneFG

    End Function

    '''=========================================================================
    '''<summary>XLS出力</summary>
    ''' <param name="OutFileName">出力ファイル名</param>
    ''' <returns>0以上=成功、0未満=エラー</returns>
    Private Function XLS_Output(ByVal OutFileName As String) As Integer
        Dim CsvOneFG As Integer = 0
        Dim CsvErrtext As String = ""

        ' Excel export reads no option controls; the file name is passed as it stands in the text
        ' box.
        CsvOneFG = Odb.SQLToXls(_connection, _sqlText, OutFileName, CsvErrtext, StatusLabel)
        If CsvOneFG < 0 Then
            MsgBox(CsvErrtext)
            Return CsvOneFG

        End If

        Return CsvOneFG

    End Function

    '''=========================================================================
    '''<summary>Insert文出力</summary>
    ''' <returns>0以上=成功、0未満=エラー</returns>
    Private Function CSVText_Output(ByVal OutFileName As String, Optional ByVal Encode As String = "shift_jis") As Integer
        Dim CsvOneFG As Integer = 0
        Dim CsvErrtext As String = ""
        Dim SqlLineFG As Integer = 0

        '-----------------------------------------
        '- チェックボックスのオンオフを1,2,4の数字に換算し、
        '- これらを連結することで表の種類、内容を決定する。
        '-----------------------------------------
        If SqCheck.Checked Then
            ' SqlLineFG & 1 is string concatenation converted back to Integer, so the decimal
            ' digits list the checked boxes. All three checked gives 124, only Yen and line break
            ' gives 24, and none gives 0.
            SqlLineFG = SqlLineFG & 1
        End If

        If YenCheck.Checked Then
            SqlLineFG = SqlLineFG & 2
        End If

        If LineBreakCheck.Checked Then
            SqlLineFG = SqlLineFG & 4
        End If


        ' The digit flag and the encoding go to Odb.SQLToInsertText together with the fixed
        ' argument "1".
        CsvOneFG = Odb.SQLToInsertText(_connection, _sqlText, OutFileName, "1", SqlLineFG, CsvErrtext, StatusLabel, Encode)

        If CsvOneFG < 0 Then
            MsgBox(CsvErrtext)
            Return CsvOneFG

        End If

        Return CsvOneFG

    End Function


    '''=========================================================================
    ''' <summary>比較・検索ボタン ハンドラ</summary>
    Private Sub CompareButton_Click(sender As System.Object, e As System.EventArgs) Handles CompareButton.Click
        Dim CmpFileName As String = OutFileTextBox.Text.Trim()                               '出力ファイル名
        Dim CmpFileName2 As String

        ' The name of the file to compare against comes from Chk.AppendIndexSuffix with index 1 on
        ' the current output path.
        CmpFileName2 = Chk.AppendIndexSuffix(CmpFileName, 1)                                 '比較ファイル名

        Dim frm1 As New CompareForm

        '自動比較スタート
        If AutoCompareCheck.Checked = True Then
            frm1.AutoStart = True
        Else
            frm1.AutoStart = False
        End If

        ' The output path goes into SQLText and the comparison name into CSVExt; ExePath and
        ' ExeName are cleared.
        frm1.SQLText = CmpFileName                          '出力ファイル名
        frm1.CSVExt = CmpFileName2                          '比較ファイル名
        frm1.ExePath = ""
        frm1.ExeName = ""

        ' The compare form is modal, so this form waits until it closes and then disposes it.
        frm1.ShowDialog()                                   'フォームオープン
        frm1.Dispose()

    End Sub

    '''=========================================================================
    ''' <summary>エスケープチェック変換表表示 ハンドラ</summary>
    Private Sub ConversionTableButton_Click(sender As System.Object, e As System.EventArgs) Handles ConversionTableButton.Click
        Dim EscapeString As String = ""
        Dim rtncode As Integer = 0
        ' Builds a fixed text description of the selected escape mode for display.
        Dim cmbstr As String = EscapeTypeCombo.Text.Trim()
        If cmbstr = "なし" Then
            EscapeString = ""

        ElseIf cmbstr = "標準" Then
            EscapeString = "" _
& "^    -> ^h  ( ハット )" & vbCrLf _
& "CrLf -> ^n  ( 改行 )" & vbCrLf _
& "Cr   -> ^r  ( キャリッジリターン )" & vbCrLf _
& "Lf   -> ^f  ( フォーム フィード )" & vbCrLf _
& """    -> ^d  ( ダブルクオーテーション )" & vbCrLf _
& "'    -> ^s  ( シングルオーテーション )" & vbCrLf _
& "Tab  -> ^t  ( タブ )" & vbCrLf _
& ",    -> ^c  ( カンマ Comma )"

        ElseIf cmbstr = "旧VB6" Then
            EscapeString = "" _
& "Cr   -> {'CR}  ( キャリッジリターン )" & vbCrLf _
& "Lf   -> {'LF}  ( フォーム フィード )" & vbCrLf _
& ",    -> {'CM}  ( カンマ Comma )"

        ElseIf cmbstr = "Sumai" Then
            EscapeString = "" _
& "CrLf -> \n  ( 改行 )" & vbCrLf _
& """    -> """"  ( ダブルクオーテーション  は、ダブルクオーテーションを２個続ける。 )" & vbCrLf _
& "\    -> \\  ( ￥ マークは、￥ を２個続ける )"

        ElseIf cmbstr = "EscapeSQL" Then
            EscapeString = ""

        Else
            'とりあえず。
            EscapeString = ""

        End If

        ' なし, EscapeSQL and unknown modes have no table, so a short message is shown instead.
        If EscapeString = "" Then
            MessageBox.Show("未作成 又は なし", "", MessageBoxButtons.OK, MessageBoxIcon.None)
        Else
            ' Shows the table in the shared TextDialog form.
            rtncode = My.Forms.TextDialog.DisplayListBox(EscapeString, 1, True, "", 600, 300)
        End If

    End Sub

    '''=========================================================================
    ''' <summary>エスケープチェック変換 INSERT用表表示ハンドラ</summary>
    Private Sub InsertConvertButton_Click(sender As System.Object, e As System.EventArgs) Handles InsertConvertButton.Click
        ' Shows a fixed list of the INSERT-text conversions; the list is plain text here and is
        ' not read from the writer.
        MessageBox.Show("'    --> ''" & vbCrLf & "\    --> \\" & vbCrLf & "改行 --> \r\n" & vbCrLf & "", "", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

    Private Sub OutFileTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles OutFileTextBox.TextChanged

    End Sub


End Class
