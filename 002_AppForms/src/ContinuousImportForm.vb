''' <summary>
''' Loads a series of CSV files or Excel sheets into database tables over the ODBC connection held
''' in _odbcConnection, one table after another. The user picks a folder and fills the table-name
''' box by hand, from the database's table list or from the folder's files. Each non-blank line
''' names a target table and, after an optional comma, a file. The import button routes to
''' Btn読込作業_CSV or Btn読込作業_XLS, which walk those lines in order, log one block per table in the
''' result list and stop at the first failure. Plain CSV rows go through CSV_Touroku inside one
''' transaction per file. The window position is read on load and saved on a confirmed close, keyed
''' by the application name and Initファイル名.
''' </summary>
Public Class ContinuousImportForm

    '-------------------------------------------
    '   連続して、複数のCSVファイル、または、エクセルファイルを
    '   DBに読み込む。
    '-------------------------------------------
    Public _currentFolder As String = ""

    ''' <summary>
    ''' Supplied from outside the form and shared by the table list, the Excel import and the CSV
    ''' import. CSV_Touroku begins a transaction on it, so it has to be open before an import runs.
    ''' </summary>
    Public _odbcConnection As System.Data.Odbc.OdbcConnection = Nothing
    Public _lastTableName As String = ""

    Private Const DELETE_SQL As String = "delete  from tmp"
    Private Const TRUNCATE_SQL As String = "TRUNCATE TABLE tmp"
    ''' <summary>
    ''' These are the two choices for Cmb区切. Load selects index 0, the comma entry.
    ''' </summary>
    Private Const BUN_CSV_KUGIRI_カンマ As String = "カンマ"
    Private Const BUN_CSV_KUGIRI_タブ As String = "タブ"

    ''' <summary>
    ''' The escape combo lists these texts. Btn読込作業_CSV maps them by literal text to EscapeType 0, 1
    ''' and 2, and any other text falls back to 2.
    ''' </summary>
    Private Const BUN_CSV_ANGOUKA_なし As String = "なし"
    Private Const BUN_CSV_ANGOUKA_標準 As String = "標準"
    Private Const BUN_CSV_ANGOUKA_旧VB6 As String = "旧VB6"
    ''' <summary>
    ''' Btn読込作業_XLS turns these texts into XLSVer 7 and 8, and any other text into 8.
    ''' </summary>
    Private Const BUN_XLS_VER_EX5 As String = "Excel 5.0"
    Private Const BUN_XLS_VER_EX8 As String = "Excel 8.0"

    Public _appName As String = My.Application.Info.AssemblyName
    ''' <summary>
    ''' Load appends this to Initファイル名 once, so it has to be set before the form is shown for the
    ''' registry key to include it.
    ''' </summary>
    Public _logSuffix As String = ""
    Private Initファイル名 As String = "InPort"
    Dim Log標準 As New ClsAtCom
    Dim ODBCx_Read As New ClsAtODBC
    ''' <summary>
    ''' Derives key bytes from the password and decrypts each encrypted CSV line in CSV_Touroku.
    ''' </summary>
    Dim YesNOEncode As New TextCipher
    Dim ODBCx_gyou As New OdbcCsvService

    Public Sub New()
        InitializeComponent()
        ' btnFileList作成_Click has no Handles clause and is wired only here. Adding a Handles
        ' clause as well would run it twice per click.
        AddHandler btnFileList作成.Click, AddressOf btnFileList作成_Click
    End Sub

    Private Sub Frm連続InportODBC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim X軸描画位置 As Integer = 0

        ' This runs before the registry read, so the saved position is looked up under the
        ' suffixed name, the same one FormClosing saves under.
        Initファイル名 = Initファイル名 + _logSuffix
        AppGlobals.Registry.AtRegistry固定画面位置読込表示(Me, _appName, Initファイル名)

        '---------- 初期値設定
        '-- コンボボックス　設定
        Cmb区切.Items.Clear()
        Cmb区切.Items.Add(BUN_CSV_KUGIRI_カンマ)
        Cmb区切.Items.Add(BUN_CSV_KUGIRI_タブ)
        Cmb区切.Text = Cmb区切.Items(0).ToString

        _cmbEscapeType.DropDownStyle = ComboBoxStyle.DropDownList
        _cmbEscapeType.Items.Clear()

        _cmbEscapeType.Items.Add(BUN_CSV_ANGOUKA_なし)
        _cmbEscapeType.Items.Add(BUN_CSV_ANGOUKA_標準)
        _cmbEscapeType.Items.Add(BUN_CSV_ANGOUKA_旧VB6)
        ' The default is index 2 (旧VB6), which is also the value Btn読込作業_CSV falls back to for
        ' unknown text.
        _cmbEscapeType.Text = _cmbEscapeType.Items(2).ToString

        chkインポート前にテーブルを削除する.Checked = True

        RdBCSV.Checked = True
        ' This is called directly because CheckedChanged fires only on a change, and RdBCSV may
        ' already be checked.
        GBoxCSV設定()

        ' If the index is already 0, setting it raises no SelectedIndexChanged, so Cmb暗号化設定 is
        ' called explicitly on the next line.
        Cmb暗号化.SelectedIndex = 0
        Cmb暗号化.Text = Cmb暗号化.Items(0).ToString()
        Cmb暗号化設定()

        '---------- 初期値設定
        RdB囲まない.Checked = True
        chkタイトル行あり.Checked = True

        txtファイル区切.Text = ""
        _txtTableName.Text = ""

        Lbx結果.Items.Clear()

    End Sub

    Private Sub Frm連続InportODBC_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Answering No cancels the close, so the position is saved and the form disposed only
        ' after confirmation.
        If MessageBox.Show("閉じますか?", "確認", MessageBoxButtons.YesNo) = DialogResult.No Then
            e.Cancel = True
            Exit Sub
        End If
        ' 終了

        AppGlobals.Registry.AtRegistry画面表示位置保存(Me, _appName, Initファイル名)
        Me.Dispose()

    End Sub

    Private Sub btnキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click
        ' This goes through FormClosing, so the cancel button also asks for confirmation.
        Me.Close()
        Exit Sub

    End Sub

    Private Sub btnLog表示_Click(sender As System.Object, e As System.EventArgs) Handles btnLog表示.Click
        'Log 表示: 連続Export と同じく、結果一覧を 1 行ずつエディタ画面に出す
        Dim wkStr As String = ""
        ' Each result line is joined with CRLF and shown in a modal editor dialog, which Using
        ' disposes when it closes.
        For Each wkItem As Object In Lbx結果.Items
            wkStr = wkStr & wkItem & vbCrLf
        Next
        Using wfrm As New SqlEditorDialog With {.SettingsKey = "SQLEditor", .rtpx内容 = wkStr, .ApptitleC1 = Me.Text, .ApWidth = 1000, .ApHeight = 700}
            wfrm.ShowDialog()
        End Using
    End Sub

    Private Sub Cmb暗号化_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles Cmb暗号化.SelectedIndexChanged
        Cmb暗号化設定()

    End Sub

    Private Sub Cmb暗号化設定()
        ' Any choice other than index 0 shows the password field. Btn読込作業_CSV then demands a
        ' non-blank password.
        If Cmb暗号化.SelectedIndex > 0 Then
            _txtPassWord.Visible = True
            _lblPassWord.Visible = True
        Else
            _txtPassWord.Visible = False
            _lblPassWord.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Both radios share this handler. Switching between them raises it once for each radio, and
    ''' the outcome depends only on RdBCSV.Checked.
    ''' </summary>
    Private Sub RdBCSV_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RdBXLS.CheckedChanged, RdBCSV.CheckedChanged
        GBoxCSV設定()

    End Sub

    Private Sub GBoxCSV設定()
        If RdBCSV.Checked Then
            GBoxCSV.Visible = True
            GBoxXLS.Visible = False
        Else
            GBoxCSV.Visible = False
            GBoxXLS.Visible = True
        End If
    End Sub

    Private Sub txtInFileName_DragDrop(sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _txtInFileName.DragDrop
        '　　フォルダ指定のみで、フォルダ名にする

        Dim 引数1 As String = ""
        Dim 引数2 As String = ""
        Dim 引数TB1 As TextBox

        引数TB1 = sender

        ' FileDrop data is a string array, and only its first path is used. A folder is kept as is
        ' and a file is replaced by its parent folder, so the box ends up holding a folder.
        Dim ary As Object = e.Data.GetData(DataFormats.FileDrop)
        引数1 = ary(0)

        If System.IO.Directory.Exists(引数1) Then
            引数TB1.Text = 引数1
        Else
            引数TB1.Text = System.IO.Path.GetDirectoryName(引数1)
        End If

    End Sub

    Private Sub txtInFileName_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles _txtInFileName.DragEnter
        ' Only file drops get the Copy effect. Anything else keeps the default effect of None, and
        ' no drop takes place.
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub btn参照_Click(sender As System.Object, e As System.EventArgs) Handles btn参照.Click
        'OpenFileDialogクラスのインスタンスを作成
        Dim ofd As New OpenFileDialog()

        Dim 比較用パス1 As String = ""

        If _txtInFileName.Text.Trim <> "" Then
            比較用パス1 = System.IO.Path.GetDirectoryName(_txtInFileName.Text)
        Else
            比較用パス1 = ""
        End If

        ofd.Title = "読み込むファイル指定"

        ' The dialog opens at the current box text, and a confirmed choice replaces the box with
        ' the full path of the file.
        ofd.InitialDirectory = _txtInFileName.Text
        '[ファイルの種類]に表示される選択肢を指定する
        ofd.Filter = "ファイル|*.txt;*.XLS;*.csv|*.*" & "|*.*"


        'ダイアログを表示する
        If ofd.ShowDialog() = DialogResult.OK Then
            'OKボタンがクリックされたとき、選択されたファイル名を表示する
            _txtInFileName.Text = ofd.FileName
        End If

        '後始末
        ofd.Dispose()

        '---------------------------
        Exit Sub

    End Sub

    Private Sub btn読込_Click(sender As System.Object, e As System.EventArgs) Handles btn読込.Click
        Dim bYesNo As Integer
        Dim SuuchiSeikei As Integer = 0

        ' The default button is No, so pressing Enter does not start an import.
        bYesNo = MessageBox.Show("実行しますか ？", "クエリー", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        ' DialogResult.Yes and MsgBoxResult.Yes share the value 6, so this comparison holds when
        ' the user answers Yes.
        If bYesNo <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' Only the CSV/Excel radio decides which import routine runs. Both read the folder and the
        ' table-name box.
        If RdBCSV.Checked Then  'ＣＳＶ読み込み
            SuuchiSeikei = Btn読込作業_CSV()
        Else
            SuuchiSeikei = Btn読込作業_XLS()
        End If

    End Sub

    Private Sub btnTableList作成_Click(sender As System.Object, e As System.EventArgs) Handles btnTableList作成.Click

        Dim TbResult() As ClsAtODBC.atODBCSchemaTableType
        Dim WRet As Integer = 0

        TbResult = New ClsAtODBC.atODBCSchemaTableType() {}

        ' Fills TbResult with the names of objects of type "TABLE" reachable through
        ' _odbcConnection.
        WRet = ODBCx_Read.GetTableList(_odbcConnection, TbResult, "TABLE", Nothing, False)

        Dim WStr As String = ""
        For WCou = 0 To TbResult.Length - 1
            WStr = WStr & TbResult(WCou).TableName & vbCrLf
        Next

        ' This replaces the box with one table name per line. The import then looks for
        ' <folder>\<name>.csv or .XLS for each of them.
        _txtTableName.Text = WStr
        Exit Sub

    End Sub

    ' File List 作成: 読込フォルダにある CSV(.csv) または エクセル(.XLS) ファイルの名前 (拡張子なし) を
    ' 1 行ずつ一覧に書く。読込はその名前をテーブル名とし、<フォルダ>\<名前>.csv / .XLS を読む。
    Private Sub btnFileList作成_Click(sender As System.Object, e As System.EventArgs)

        Dim Wフォルダー As String = _txtInFileName.Text.Trim
        ' Only an exact ".xls" extension matches, ignoring case. "book.xlsx" gives ".xlsx" and is
        ' left out.
        Dim W拡張子 As String = If(RdBCSV.Checked, ".csv", ".xls")

        If Wフォルダー = "" OrElse System.IO.Directory.Exists(Wフォルダー) = False Then
            MessageBox.Show("読込対象のフォルダが存在しません。" & vbCrLf & vbCrLf & "フォルダ名=" & _txtInFileName.Text, "File List 作成" _
                 , MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim WFiles As New List(Of String)
        For Each WFile As String In System.IO.Directory.GetFiles(Wフォルダー)
            If String.Equals(System.IO.Path.GetExtension(WFile), W拡張子, StringComparison.OrdinalIgnoreCase) Then
                WFiles.Add(System.IO.Path.GetFileNameWithoutExtension(WFile))
            End If
        Next
        ' The order ignores case. For a folder holding b.CSV, A.csv and x.txt with CSV selected,
        ' the box becomes "A" then "b".
        WFiles.Sort(StringComparer.OrdinalIgnoreCase)

        Dim WStr As String = ""
        For Each WName As String In WFiles
            WStr = WStr & WName & vbCrLf
        Next

        _txtTableName.Text = WStr

    End Sub

    ''' <summary>
    ''' Returns the number of non-blank lines handled, or -1 on the first missing file, unreadable
    ''' workbook, cancelled sheet choice or failed load. Tables loaded before a failure stay loaded.
    ''' </summary>
    Private Function Btn読込作業_XLS() As Integer
        '---------------------------- XLS 
        Dim XLSTABLEList() As String = {}
        Dim W取込シート As String = ""
        Dim XLSVer As Integer = 8
        Dim YesNoHDR_Ver As Boolean = False
        Dim WRet As Integer = 0
        Dim WError As String = ""
        Dim VWork行() As String = {}
        Dim Winp() As String = {}
        Dim 呼出先Kind As String = ""
        Dim Wフォルダー As String = ""
        Dim CSVファイル名 As String = ""
        Dim XLStableSU As Integer = 0
        Dim 件数UPD As Integer = 0
        Dim 読込キロク種差Ver As Integer
        Dim i As Integer
        Dim 拡張子 As String
        Dim Vバレット_T As String

        Select Case _cmbXLSVer.Text.Trim
            Case BUN_XLS_VER_EX5
                XLSVer = 7
            Case BUN_XLS_VER_EX8
                XLSVer = 8
            Case Else
                XLSVer = 8
        End Select


        If chkタイトル行あり.Checked Then
            YesNoHDR_Ver = True
        Else
            YesNoHDR_Ver = False
        End If

        ' The table and file names come from _txtTableName. The workbook whose sheets are listed
        ' comes from the path in _txtInFileName.
        Wフォルダー = _txtInFileName.Text.Trim

        Lbx結果.Items.Clear()

        ' Lines typed into the list end with LF alone under Mono (CR LF on Windows)
        VWork行 = Split(_txtTableName.Text.Replace(vbCrLf, vbLf), vbLf)

        XLStableSU = 0
        件数UPD = 0
        For i = 0 To VWork行.Length - 1

            ' With two fields, "Sales,book1" loads table Sales from <folder>\book1.XLS. With one
            ' field, the text is both the table and the file name, unless it contains SELECT (any
            ' case), in which case AtSQL_ファイル名作成 builds the file name from it. Lines with three or
            ' more fields use only the first.
            Winp = Split(VWork行(i), ",")

            ' Blank lines, including the empty piece after a final line break, are skipped and not
            ' counted.
            If Winp(0).Trim <> "" Then

                ' The count is increased before the import, so it doubles as the "No" shown in the
                ' result list.
                XLStableSU = XLStableSU + 1

                If Winp.Length = 2 Then
                    呼出先Kind = Winp(0)
                    CSVファイル名 = Log標準.atStrRightIsDell(Wフォルダー, "\") + "\" + Log標準.atStrRightIsDell(Winp(1), ".XLS") + ".XLS"
                Else
                    If Winp(0).ToUpper.IndexOf("SELECT") >= 0 Then
                        呼出先Kind = Winp(0)
                        CSVファイル名 = Log標準.atStrRightIsDell(Wフォルダー, "\") + "\" + Log標準.AtSQL_ファイル名作成(Winp(0)) + ".XLS"
                    Else
                        呼出先Kind = Winp(0)
                        CSVファイル名 = Log標準.atStrRightIsDell(Wフォルダー, "\") + "\" + Winp(0).Trim + ".XLS"
                    End If
                End If

                ' A missing file ends the whole run. Tables imported from earlier lines are kept.
                If System.IO.File.Exists(CSVファイル名) = False Then
                    MessageBox.Show("読込対象のエクセルファイルが存在しません。" & vbCrLf & vbCrLf & "ファイル名=" & _txtInFileName.Text, "読込" _
                         , MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Btn読込作業_XLS = -1
                    Exit Function
                End If

                拡張子 = System.IO.Path.GetExtension(_txtInFileName.Text)
                ' The extension picks 12 for ".XLSX" and 4 otherwise, and the same value is passed
                ' to XlsToDB as 読込キロク種差Ver.
                Select Case 拡張子
                    Case ".XLSX"
                        読込キロク種差Ver = 12
                        WRet = ODBCx_Read.GetXlsSheetNames(_txtInFileName.Text, XLSVer, 12, XLSTABLEList)
                    Case Else
                        読込キロク種差Ver = 4
                        WRet = ODBCx_Read.GetXlsSheetNames(_txtInFileName.Text, XLSVer, 4, XLSTABLEList)
                End Select

                ' A result below 1 counts as no sheet names read. The message depends on whether
                ' the extension is ".XLSX".
                If WRet < 1 Then
                    If 拡張子 = ".XLSX" Then
                        MessageBox.Show("＜エクセルファイル読み込みエラー＞" & vbCrLf & vbCrLf & _
                                        "拡張子が、XLSX の新しい形式のエクセルを読み込む場合、" & vbCrLf & _
                                        "Microsoft Office 14.0 Access database  engine Object Library を、インストールして下さい。" & vbCrLf & vbCrLf & vbCrLf & _
                                        "FileName=" + _txtInFileName.Text, "CSV比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("＜エクセルファイル読み込みエラー＞" & vbCrLf & vbCrLf & _
                                        "エクセルファイル異常" & vbCrLf & _
                                        "シートが一枚もありません。" & vbCrLf & vbCrLf & _
                                        "FileName=" + _txtInFileName.Text, "CSV比較", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Btn読込作業_XLS = -1
                    Exit Function
                End If


                ' A single sheet is used without asking. Otherwise the user picks one from a list
                ' dialog, once for each line.
                If WRet = 1 Then
                    W取込シート = XLSTABLEList(0).Trim
                Else
                    ' Builds one sheet name per row, joined by CRLF with no trailing break, as the
                    ' dialog's data.
                    Vバレット_T = ""
                    For i2 = 0 To XLSTABLEList.Length - 1
                        If i2 > 0 Then
                            Vバレット_T = Vバレット_T & vbCrLf
                        End If
                        Vバレット_T = Vバレット_T & XLSTABLEList(i2).Trim
                    Next

                    ' The dialog gets one column of type "S" headed シート名. pRt is set to 0
                    ' beforehand, and the code treats a positive pRt afterwards as a choice held
                    ' in AnsArr(0).
                    Dim Refワーク As New Frm一覧選択CSVODBC

                    Dim 作業汎用名称配列() As Integer = {0}
                    Dim name1() As String = {"S"}
                    Dim name2() As String = {"シート名"}

                    Refワーク.CSVdata = Vバレット_T
                    Refワーク.CSV表示順番 = 作業汎用名称配列
                    Refワーク.CSVDataTypeList = name1
                    Refワーク.CSVHeaderList = name2
                    Refワーク.pCSVHeader = 0
                    Refワーク.pEscapeType = 0
                    Refワーク.pRt = 0
                    Refワーク.me_caption = "エクセルシート一覧"
                    Refワーク.Me_Width = 100
                    Refワーク.Me_Height = 300

                    Refワーク.ShowDialog()

                    If Refワーク.pRt > 0 Then
                        W取込シート = Refワーク.AnsArr(0)

                        Refワーク.Dispose()
                    Else
                        ' Cancelling the sheet choice aborts the remaining lines as well.
                        Refワーク.Dispose()
                        Btn読込作業_XLS = -1
                        Exit Function
                    End If

                End If

                W取込シート = Log標準.atStrRightIsDell(W取込シート, "$")

                Lbx結果.Items.Add("****   No " & XLStableSU & "  *************************  " & 呼出先Kind)

                ' XlsToDB returns a row count, or a negative value with the reason placed in
                ' WError.
                WRet = ODBCx_Read.XlsToDB(_odbcConnection, 呼出先Kind, CSVファイル名, W取込シート, XLSVer, YesNoHDR_Ver, 読込キロク種差Ver, False, WError, _lblStatusBar)

                If WRet < 0 Then
                    Lbx結果.Items.Add("失敗 ! ")
                    メッセージボックス表示(WError)
                    MsgBox(WError)
                    Btn読込作業_XLS = -1
                    Exit Function
                End If

                Lbx結果.Items.Add("成功  件数=" & WRet)

            End If

        Next

        Lbx結果.Items.Add("-----------------------------------------")
        ' This total is the number of lines processed, not the number of rows.
        Lbx結果.Items.Add("作業完了  件数=" & XLStableSU)

        MessageBox.Show("作業  正常終了！" & vbCrLf & vbCrLf & _
                        "件数    =" & XLStableSU & vbCrLf & vbCrLf _
                        , "連続インポート", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Btn読込作業_XLS = XLStableSU

        Exit Function

    End Function

    ''' <summary>
    ''' Returns the number of non-blank lines imported, or -1 on a missing folder or a failed file.
    ''' When a password is needed but blank, it returns without assigning a result, so the caller
    ''' gets 0.
    ''' </summary>
    Private Function Btn読込作業_CSV() As Integer
        '---------------------------- CSV 
        Dim CSVタイトルの行数 As Integer = 1
        Dim WError As String = ""
        Dim WRet As Integer = 0
        Dim VWork行() As String = {}
        Dim Winp() As String = {}
        Dim CSV区切文字 As String = ""
        Dim 呼出先Kind As String = ""
        Dim 件数 As Integer = 0
        Dim 件数UPD As Integer = 0
        Dim Wフォルダー As String = ""
        Dim CSVファイル名 As String = ""
        Dim SYUBETU As String = ""
        Dim Angouka As String = ""
        Dim QuoteType As Integer
        Dim WAngou暗号化 As String
        Dim EscapeType As Integer
        Dim 日付整数化 As Boolean
        Dim 後ろ空白削除 As Boolean
        Dim i As Integer

        ' The existence check uses the box text untrimmed, while Wフォルダー below is trimmed.
        If System.IO.Directory.Exists(_txtInFileName.Text) = False Then
            MessageBox.Show("読込対象のフォルダが存在しません。" & vbCrLf & vbCrLf & "フォルダ名=" & _txtInFileName.Text, "読込" _
                 , MessageBoxButtons.OK, MessageBoxIcon.Error)
            Btn読込作業_CSV = -1
            Exit Function
        End If

        If chkタイトル行あり.Checked Then
            CSVタイトルの行数 = 1
        Else
            CSVタイトルの行数 = 0
        End If

        If Cmb暗号化.SelectedIndex > 0 Then
            If _txtPassWord.Text.Trim = "" Then
                MessageBox.Show("パスワードを指定して下さい。", "出力", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Function
            End If
            WAngou暗号化 = _txtPassWord.Text.Trim

        Else
            WAngou暗号化 = ""
        End If

        Select Case _cmbEscapeType.Text
            Case "なし"
                EscapeType = 0
            Case "標準"
                EscapeType = 1
            Case "旧VB6"
                EscapeType = 2
            Case Else
                EscapeType = 2
        End Select

        ' Maps the quote radios to 0 (none), 1 or 2, with 0 if none is checked, and passes the
        ' value to the CSV splitter.
        If RdB囲まない.Checked Then
            QuoteType = 0
        ElseIf RdBダブルダブルクォーテーションで囲む.Checked Then
            QuoteType = 1
        ElseIf RdBシングルダブルクォーテーションで囲む.Checked Then
            QuoteType = 2
        Else
            QuoteType = 0
        End If

        If chk日付文字整数化.Checked Then
            日付整数化 = True
        Else
            日付整数化 = False
        End If

        If chk後ろ空白削除.Checked Then
            後ろ空白削除 = True
        Else
            後ろ空白削除 = False
        End If

        Wフォルダー = _txtInFileName.Text.Trim

        Lbx結果.Items.Clear()

        ' Lines typed into the list end with LF alone under Mono (CR LF on Windows)
        VWork行 = Split(_txtTableName.Text.Replace(vbCrLf, vbLf), vbLf)

        件数 = 0
        件数UPD = 0

        For i = 0 To VWork行.Length - 1

            Winp = Split(VWork行(i), ",")

            If Winp(0).Trim <> "" Then

                件数 = 件数 + 1

                ' With two fields the second names the file. "Sales,s2024" reads
                ' <folder>\s2024.csv into table Sales, and otherwise the first field names both.
                If Winp.Length = 2 Then
                    SYUBETU = Winp(0).Trim
                    CSVファイル名 = Log標準.atStrRightIsDell(Wフォルダー, "\") + "\" + Log標準.atStrRightIsDell(Winp(1), ".csv") + ".csv"
                Else
                    SYUBETU = Winp(0)
                    CSVファイル名 = Log標準.atStrRightIsDell(Wフォルダー, "\") + "\" + Winp(0).Trim + ".csv"
                End If

                _lblStatusBar.Text = ""
                Lbx結果.Items.Add("****   No " & 件数 & "  *************************  " & Winp(0) & "     " & CSV区切文字)

                ' Index 0 (no password) and index 1 go through CSV_Touroku. Higher indexes go to
                ' ImportFromCsv with the extension swapped, for example C:\in\Sales.csv to
                ' C:\in\Sales.Fgz.
                If (Cmb暗号化.SelectedIndex < 2) Then
                    WRet = Me.CSV_Touroku(_odbcConnection, SYUBETU, CSVファイル名, chkインポート前にテーブルを削除する.Checked, QuoteType, CSVタイトルの行数, EscapeType, WAngou暗号化, WError, _lblStatusBar, 日付整数化, 後ろ空白削除)

                    ' A failed file stops the loop, so later lines are not imported.
                    If WRet < 0 Then
                        Lbx結果.Items.Add("失敗 ! ")
                        メッセージボックス表示(WError)
                        MsgBox(WError)
                        件数UPD = 件数UPD + 1
                        Btn読込作業_CSV = -1
                        Exit Function
                    End If

                    Lbx結果.Items.Add("成功  件数=" & WRet)

                Else
                    WRet = CsvExportImport.ImportFromCsv(_odbcConnection, SYUBETU, System.IO.Path.ChangeExtension(CSVファイル名, ".Fgz"), Nothing, chkインポート前にテーブルを削除する.Checked, QuoteType, CSVタイトルの行数, EscapeType, WAngou暗号化, WError, _lblStatusBar, 日付整数化, 後ろ空白削除)

                    If WRet < 0 Then
                        Lbx結果.Items.Add("失敗 ! ")
                        メッセージボックス表示(WError)
                        MsgBox(WError)
                        件数UPD = 件数UPD + 1
                        Btn読込作業_CSV = -1
                        Exit Function
                    End If
                    Lbx結果.Items.Add("成功  件数=" & WRet)

                End If
            End If

        Next

        Lbx結果.Items.Add("-----------------------------------------")
        Lbx結果.Items.Add("作業完了  件数=" & 件数)

        MessageBox.Show("作業  正常終了！" & vbCrLf & vbCrLf & _
                        "件数    =" & 件数 & vbCrLf & vbCrLf _
                        , "連続インポート", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Btn読込作業_CSV = 件数

        Exit Function

    End Function


    Private Sub メッセージボックス表示(バレット As String)
        ' Each CRLF-separated piece of the message becomes its own line in the result list.
        Dim VErr_T = Split(バレット, vbCrLf)
        For i = 0 To VErr_T.Length - 1
            Lbx結果.Items.Add(VErr_T(i))
        Next

    End Sub

    Private Sub VBコード実行(Vコード As String)

        ' Opened modelessly with Show, so the method returns at once and the dialog lives on after
        ' it.
        Dim ワークパネル = New SqlEditorDialog
        ワークパネル.rtpx内容 = Vコード
        ワークパネル.ApptitleC1 = "_SQL実行"
        ワークパネル.ApWidth = 400
        ワークパネル.ApHeight = 600
        ワークパネル.Show()

    End Sub

    'CSV連続読込
    Private Function CSV_Touroku(ByRef Dbase3 As System.Data.Odbc.OdbcConnection _
                            , ByVal テーブル名 As String _
                            , ByVal CSVファイル名 As String _
                            , ByVal Inport時にテーブルを削除する As Boolean _
                            , ByVal QuoteType As Integer _
                            , ByVal CSVタイトルの行数 As Integer _
                            , ByVal EscapeType As Integer _
                            , ByVal Angougata As String _
                            , ByRef egout_str As String _
                            , ByRef Refhyouji3 As System.Windows.Forms.Label _
                            , ByVal CheckDate As Boolean _
                            , ByRef 後ろ空白削除 As Boolean _
                            ) As Integer
        ' Loads one CSV file into the table given, within one transaction. It optionally empties
        ' the table first, takes the column list from the table schema and inserts one row per
        ' non-blank data line. It returns the number of lines read (minus the header when there is
        ' one) or -1 on any failure.
        Dim dblHenkan As Integer = 0
        Dim インポートテーブル属性 As Integer = 0
        Dim strSQL As String = ""
        Dim i As Integer = 0
        Dim strSQL2 As String = ""
        Dim col As Integer = 0
        Dim RetShori As Integer
        Dim iret As Integer = 0
        Dim strSQL削除 As String = ""
        Dim vareable As String = ""
        Dim item_tence() As String = {}
        Dim wstr_w As String = ""
        Dim WErr As String = ""
        Dim Hyouji2 As String = ""
        ' The transaction starts before the file is opened, so the Catch can roll back whatever
        ' ran, including the optional delete.
        Dim AscTransaction As System.Data.Odbc.OdbcTransaction = Dbase3.BeginTransaction()
        Dim 鍵Seed As TextCipher.KeySeed = Nothing
        Dim 鍵Bytes() As Byte = {}
        Dim oDBCommand As System.Data.Odbc.OdbcCommand
        Dim Read列属性() As ClsAtODBC.atODBCSchemaColumnType
        Dim Readstr As String

        ' A non-blank password yields key bytes and a key sequence seeded with 5003. Each
        ' decrypted line draws its next value.
        Angougata = Angougata.Trim
        If Angougata <> "" Then
            鍵Seed = New TextCipher.KeySeed(5003)
            鍵Bytes = YesNOEncode.GetKeyBytes(Angougata)
        End If

        Try
            ' The file is read with Encoding.Default, the platform's default text encoding.
            Using sr As New System.IO.StreamReader(CSVファイル名, System.Text.Encoding.Default)

                If Refhyouji3 IsNot Nothing Then
                    Hyouji2 = Refhyouji3.Text
                End If

                ' "2=1" matches no rows. The command is bound to the transaction, and each SQLExe
                ' call below reuses it with new text.
                oDBCommand = New System.Data.Odbc.OdbcCommand("select * from " & テーブル名 & " Where 2=1", Dbase3)
                oDBCommand.Transaction = AscTransaction

                ' The delete runs inside the same transaction, so a later failure in this file
                ' rolls back the emptied table as well.
                If Inport時にテーブルを削除する Then
                    strSQL削除 = ""
                    strSQL削除 = strSQL削除 & " Delete from " & テーブル名 & "  ;"

                    iret = ODBCx_Read.SQLExe(oDBCommand, strSQL削除, WErr)

                    If iret < 0 Then
                        AscTransaction.Rollback()
                        If oDBCommand IsNot Nothing Then
                            oDBCommand.Dispose()
                        End If
                        MsgBox("テーブルのデータ削除に失敗しました On ODBCx_ReadFmCSV" & vbCrLf & _
                        strSQL削除 & vbCrLf & WErr)
                        RetShori = -1
                        GoTo CSV読込_失敗jmp
                    End If
                End If

                oDBCommand.CommandText = "select * from " & テーブル名 & " Where 2=1"

                Read列属性 = New ClsAtODBC.atODBCSchemaColumnType() {}
                ' The schema column order fixes both the insert column list and the field count
                ' each CSV line has to match.
                iret = ODBCx_Read.GetSchemaColumn(Dbase3, テーブル名, Read列属性, Nothing, False, False)

                インポートテーブル属性 = Read列属性.Length

                strSQL = ""

                For i = 0 To インポートテーブル属性 - 1
                    If i > 0 Then
                        strSQL = strSQL & ","
                    End If

                    strSQL = strSQL & Read列属性(i).COLUMN_NAME
                Next

                ' For columns ID and NAME, this yields "(ID,NAME)".
                strSQL = "(" & strSQL & ")"

                i = 0

                Do While Not sr.Peek() < 0

                    ' i counts every physical line, including the header and blank lines, and it
                    ' drives both the progress display and the returned count.
                    i = i + 1
                    Readstr = sr.ReadLine()

                    ' The header line is skipped, but when encrypted it still advances the key
                    ' sequence. Blank data lines do not advance it.
                    If i = 1 And CSVタイトルの行数 = 1 Then
                        If Angougata <> "" Then
                            iret = 鍵Seed.NextValue()
                        End If
                    Else
                        ' The label updates every 50 lines and the message loop is pumped every
                        ' 1000. Because 1000 is a multiple of 50, that check can sit inside.
                        ' DoEvents can also process other clicks during the import.
                        If i Mod 50 = 0 AndAlso Refhyouji3 IsNot Nothing Then
                            Refhyouji3.Text = Hyouji2 & "   書き込み作業中。。 行数=" & i
                            Refhyouji3.Refresh()
                            If i Mod 1000 = 0 Then
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        End If

                        If Readstr.Trim <> "" Then

                            If Angougata <> "" Then
                                Readstr = YesNOEncode.DecryptWithKeyBytes(Readstr, 鍵Bytes, 鍵Seed.NextValue(), True)
                            End If

                            dblHenkan = Log標準.atCSV分解(Readstr, item_tence, QuoteType, EscapeType, ",")
                            ' For a 3-column table, a line with 4 fields rolls back the whole
                            ' file. No rows from it remain, and any deleted rows are restored.
                            If item_tence.Length <> インポートテーブル属性 Then
                                MsgBox("書き込み先テーブルの項目数と、ＣＳＶの項目数が一致しません  " & vbCrLf & _
                                "ＤＢ項目数=" & インポートテーブル属性 & "   テーブル名=" & テーブル名 & vbCrLf & "CSV 項目数=" & dblHenkan & "   行の内容=" & Readstr)
                                AscTransaction.Rollback()

                                If oDBCommand IsNot Nothing Then
                                    oDBCommand.Dispose()
                                End If
                                RetShori = -1
                                GoTo CSV読込_失敗jmp
                            End If

                            strSQL2 = " Insert Into " & テーブル名 & " " & strSQL & " Values ("

                            vareable = ""
                            oDBCommand.Parameters.Clear()
                            For col = 0 To インポートテーブル属性 - 1
                                If col > 0 Then
                                    vareable = vareable & ","
                                End If
                                ' TYPE_GROUP 1 columns are inlined as quoted literals, cut to
                                ' COLUMN_SIZE by atCutStringSQL. DATA_TYPE 93 is ODBC
                                ' SQL_TYPE_TIMESTAMP, which is inlined via AtSQL_日付値 when
                                ' CheckDate is set and bound as a parameter otherwise.
                                If Read列属性(col).TYPE_GROUP = 1 Then
                                    vareable = vareable & "'" & Log標準.atCutStringSQL(item_tence(col), Read列属性(col).COLUMN_SIZE, False) & "'"
                                ElseIf Read列属性(col).DATA_TYPE = 93 Then
                                    If CheckDate Then
                                        vareable = vareable & Log標準.AtSQL_日付値(item_tence(col))
                                    Else
                                        vareable = vareable & "?"
                                        ' ODBC parameters are positional "?" markers, so the names
                                        ' stay empty and the Add order has to follow the column
                                        ' order.
                                        oDBCommand.Parameters.AddWithValue("", item_tence(col))
                                    End If
                                Else
                                    vareable = vareable & "?"
                                    ' -7 is ODBC SQL_BIT, and its text goes through CBool. "1"
                                    ' gives True and "0" gives False. Text CBool cannot convert
                                    ' throws, and the Catch rolls back the file.
                                    oDBCommand.Parameters.AddWithValue("", If(Read列属性(col).DATA_TYPE = -7, CObj(CBool(item_tence(col))), item_tence(col)))
                                End If
                            Next

                            strSQL2 = strSQL2 & vareable & ");"
                            iret = ODBCx_Read.SQLExe(oDBCommand, strSQL2, Nothing)

                            If iret < 0 Then
                                AscTransaction.Rollback()
                                sr.Close()
                                If oDBCommand IsNot Nothing Then
                                    oDBCommand.Dispose()
                                End If
                                RetShori = -1
                                GoTo CSV読込_失敗jmp
                            End If
                        End If
                    End If
                Loop

                ' The commit is reached only after every line has been inserted, so each file
                ' loads completely or not at all.
                AscTransaction.Commit()
                sr.Close()
                If oDBCommand IsNot Nothing Then
                    oDBCommand.Dispose()
                End If
                ' Jumping out of the Using block still disposes the reader.
                GoTo CSV読込_正常終了jmp

            End Using
        Catch ex As Exception
            ' Any exception inside the block ends up here, not only open failures but also
            ' conversion or reader errors during the loop.
            AscTransaction.Rollback()
            MsgBox("ＣＳＶファイルのオープンに失敗しました。 on ODBCx_ReadFmCSV" & vbCrLf & CSVファイル名 & vbCrLf & ex.ToString())
            RetShori = -1
            GoTo CSV読込_失敗jmp
        End Try

CSV読込_正常終了jmp:
        ' With a header, one line is subtracted. A header plus 10 data lines gives i = 11 and
        ' returns 10. Blank lines are still included in the count.
        If CSVタイトルの行数 = 1 Then
            If Refhyouji3 IsNot Nothing Then
                Refhyouji3.Text = Hyouji2 & "   書き込み完了  行数=" & (i - 1)
                Refhyouji3.Refresh()
            End If
            Return i - 1
        End If
        If Refhyouji3 IsNot Nothing Then
            Refhyouji3.Text = Hyouji2 & "   書き込み完了  行数=" & i
            Refhyouji3.Refresh()
        End If
        Return i

CSV読込_失敗jmp:
        Return RetShori

    End Function

    Private Structure ImportStatus
        Public IsValid As Boolean
        Public Message As String
        Public Code As Integer
    End Structure

End Class
