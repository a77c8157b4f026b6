' Exports query results from an ODBC connection to CSV or XLS files, one file per non-blank line
' typed into SqlTextBox. Each line may be a table name, a table name plus file name, or a full
' SELECT. The Export button calls funOutputCSV or funOutputXLS depending on the radio buttons.
' Both parse lines the same way, call _fileManager.ArchiveFile on each target path, pass the query
' to an exporter and record the outcome in ResultListBox. Window position and output folder are
' kept under the _commonKey section of AppGlobals.MainIni, read during Load and written during
' FormClosing.
Imports System.IO
Imports System.Data.Odbc


Public Class ExportForm

    ''' <summary>
    ''' Becomes the window caption at load when non-empty; otherwise the default caption set in
    ''' Frm_Load is used.
    ''' </summary>
    Public _formTitle As String = "" '***** フォームテキスト
    ''' <summary>
    ''' Passed unchanged to every exporter and to GetTableList; this form neither opens nor closes
    ''' it.
    ''' </summary>
    Public _odbcConnection As OdbcConnection = Nothing
    ''' <summary>
    ''' Read once at load to fill OutputFileTextBox; when blank, funMainScreenLoad fills it from the
    ''' INI value "OutFolder".
    ''' </summary>
    Public _outputFolder As String = ""

    Public _startupIndex As Integer = 0

    Protected _baseTitle As String = ""

    ''' <summary>
    ''' INI section name shared by every MainIni read and write in this form, so all saved settings
    ''' for this form live in one section.
    ''' </summary>
    Const _commonKey As String = "CsvXls連続Export"

    Private _sqlBuilder As New ClsAtCom
    Private _dbAccess As New ClsAtODBC
    Private _fileManager As New FileManager
    Private _csvService As New OdbcCsvService
    '

    ''***************************************************************************************************************
    Private Sub Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Centres the form in the working area; funMainScreenLoad on the next step may replace Top
        ' and Left with saved values.
        Dim wkW, wkH As Integer

        wkW = SystemInformation.WorkingArea.Width
        wkH = SystemInformation.WorkingArea.Height

        Me.Location = New Point(_sqlBuilder.atCInt((wkW - Me.Width) / 2), _sqlBuilder.atCInt((wkH - Me.Height) / 2))

        ' Must run before OutputFileTextBox is filled below, because it may replace a blank
        ' _outputFolder with the saved folder.
        Call funMainScreenLoad()

        Me.SqlTextBox.Text = ""

        Me.OutputFileTextBox.Text = _outputFolder

        Me.ResultListBox.Items.Clear()

        If _formTitle <> "" Then
            Me.Text = _formTitle
        Else
            Me.Text = "エクスポート   "
        End If


        ' Lets the form see Enter before the focused control, which Frm_KeyDown and Frm_KeyPress
        ' rely on.
        Me.KeyPreview = True

        ' Sets CSV as the default mode and applies the matching group-box state directly, without
        ' relying on the CheckedChanged handlers.
        Me.CsvRadioButton.Checked = True
        Me.CsvGroupBox.Enabled = True
        Me.XlsGroupBox.Enabled = False

        ' Index 0 is the choice without a password; funOutputCSV and fncPasswdSet both treat any
        ' index above 0 as needing one.
        Me.EncryptComboBox.SelectedIndex = 0
        Me.EncryptComboBox.Text = Me.EncryptComboBox.Items(0).ToString

        ' Called explicitly so the password controls match index 0 even if SelectedIndexChanged
        ' did not fire.
        Call fncPasswdSet()

        Me.TitleRowCheckBox.Checked = True

        Me.NoQuoteRadioButton.Checked = True  '20140414

    End Sub
    ''***************************************************************************************************************
    Private Sub Frm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Answering No cancels the close, but funMainScreenClose below still runs, so position and
        ' folder are saved on either answer.
        If MessageBox.Show("閉じますか?", "確認", System.Windows.Forms.MessageBoxButtons.YesNo) = DialogResult.No Then
            e.Cancel = True
        End If

        Call funMainScreenClose()


    End Sub
    ''************************************************************************************************************************
    Private Sub btnキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click
        Me.Close()
    End Sub
    ''******************************************************************************************************************************
    Private Sub Frm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Dim bolForward As Boolean

        ' Enter acts like Tab, except in the two named controls, which keep Enter for themselves.
        If e.KeyCode = Keys.Enter Then

            '除外コントロール
            Select Case Me.ActiveControl.Name
                Case "txt特記事項"
                    Exit Sub
                Case "txt住棟メモ"
                    Exit Sub
            End Select

            ' Only a plain Shift modifier moves backwards; Enter alone, or with any other modifier
            ' mix, moves forwards.
            bolForward = (Not e.Modifiers = Keys.Shift)
            ' Arguments are forward, tab-stop controls only, nested controls included, and wrap
            ' around at the end.
            Me.SelectNextControl(Me.ActiveControl, bolForward, True, True, True)
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Pairs with Frm_KeyDown: the same controls are excluded, and marking the Enter character
    ''' handled keeps other controls from beeping.
    ''' </summary>
    Private Sub Frm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        'Enterキー押下のビープ音抑止

        If e.KeyChar = ChrW(13) Then
            '除外コントロール
            Select Case Me.ActiveControl.Name
                Case "txt特記事項"
                    Exit Sub
                Case "txt住棟メモ"
                    Exit Sub
            End Select
            e.Handled = True
        End If

    End Sub
    ''******************************************************************************************************************************

    Private Sub funMainScreenLoad()

        Call funフォームポジションLoad()
        '

        '
        If _outputFolder.Trim = "" Then
            ' The saved folder is only a fallback; a non-blank folder given by the caller wins.
            _outputFolder = AppGlobals.MainIni.Read(_commonKey, "OutFolder", "")
        End If

    End Sub

    ''' <summary>
    ''' Restores Top and Left from the INI, falling back to centring when a value is missing or
    ''' would put the form outside the working area.
    ''' </summary>
    Private Sub funフォームポジションLoad()

        Dim wkW, wkH As Integer
        Dim ScN As String

        '初期設定 LEFT TOP
        wkW = SystemInformation.WorkingArea.Width
        wkH = SystemInformation.WorkingArea.Height

        '縦位置
        ScN = ""
        ScN = AppGlobals.MainIni.Read(_commonKey, "FmTop", "")
        Dim tp As Integer

        ' A missing key returns the "" default, giving a centred position. Example: working height
        ' 1040 and form height 700 give (1040-700)/2 = 170.
        If ScN.Trim = "" Then
            tp = _sqlBuilder.atCInt((wkH - Me.Height) / 2)
        Else
            tp = _sqlBuilder.atCInt(ScN)
        End If

        '横位置
        ScN = AppGlobals.MainIni.Read(_commonKey, "FmLeft", "")
        Dim lf As Integer

        If ScN.Trim = "" Then
            lf = _sqlBuilder.atCInt((wkW - Me.Width) / 2)
        Else
            lf = _sqlBuilder.atCInt(ScN)
        End If

        '幅
        ScN = AppGlobals.MainIni.Read(_commonKey, "FmWidth", "1000")
        Dim fWidth As Integer
        fWidth = _sqlBuilder.atCInt(ScN)

        '高さ
        ScN = AppGlobals.MainIni.Read(_commonKey, "FmHeight", "700")
        Dim fHeight As Integer
        fHeight = _sqlBuilder.atCInt(ScN)

        'フォームポジション

        If tp < 0 Or tp > wkH - Me.Height Then
            ' Range check: with the 1040-high area and 700-high form, a saved FmTop of 500 exceeds
            ' 340, so the form is re-centred at 170; a negative value is re-centred too.
            Me.Top = _sqlBuilder.atCInt((wkH - Me.Height) / 2)
        Else
            Me.Top = tp
        End If

        If lf < 0 Or lf > wkW - Me.Width Then
            Me.Left = _sqlBuilder.atCInt((wkW - Me.Width) / 2)
        Else
            Me.Left = lf
        End If


    End Sub
    ''' <summary>
    ''' Saves position and size first, then the folder currently in the text box, so a folder edited
    ''' by the user is what the next load restores.
    ''' </summary>
    Private Sub funMainScreenClose()
        Call funフォームポジションClose()

        Dim ScN As Integer
        ScN = AppGlobals.MainIni.Write(_commonKey, "OutFolder", Me.OutputFileTextBox.Text, "")

    End Sub
    Private Sub funフォームポジションClose()
        Dim ScN As Integer

        ' Str puts a leading space before non-negative numbers, so Trim is needed before writing;
        ' negatives keep their minus sign.
        ScN = AppGlobals.MainIni.Write(_commonKey, "FmTop", Str(Me.Top).Trim, "")
        ScN = AppGlobals.MainIni.Write(_commonKey, "FmLeft", Str(Me.Left).Trim, "")
        ScN = AppGlobals.MainIni.Write(_commonKey, "FmWidth", Str(Me.Width).Trim, "")
        ScN = AppGlobals.MainIni.Write(_commonKey, "FmHeight", Str(Me.Height).Trim, "")


    End Sub

    ''' <summary>
    ''' Neither handler reads Checked, so each sets the group-box state every time its event fires,
    ''' including when its radio button becomes unchecked.
    ''' </summary>
    Private Sub RdBCSV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CsvRadioButton.CheckedChanged
        Me.CsvGroupBox.Enabled = True
        Me.XlsGroupBox.Enabled = False
    End Sub

    Private Sub RdBXLS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XlsRadioButton.CheckedChanged
        Me.CsvGroupBox.Enabled = False
        Me.XlsGroupBox.Enabled = True
    End Sub

    ''' <summary>
    ''' Keeps the folder and extension of argfile but swaps the base name for the one AtSQL_ファイル名作成
    ''' builds from argIn. Example: argfile "C:\out\a.csv" and a built name "X" give "C:\out\X.csv".
    ''' </summary>
    Private Function fncファイル名搬出先(ByVal argfile As String, ByVal argIn As String) As String
        Dim wkFile As String
        Dim wkName As String
        Dim wkDir As String
        Dim wkExt As String
        '
        wkFile = _sqlBuilder.AtSQL_ファイル名作成(argIn)
        wkDir = Path.GetDirectoryName(argfile)
        wkName = Path.GetFileNameWithoutExtension(argfile)
        wkExt = Path.GetExtension(argfile)
        '
        If wkFile.Trim = "" Then
            ' Fallback name so an empty result never yields a bare extension such as
            ' "C:\out\.csv".
            wkFile = "TmpDmy"
        End If
        Return wkDir & "\" & wkFile.Trim & wkExt
        '
    End Function

    ''' <summary>
    ''' Uses only the first dropped item: a folder is taken as is, and a file contributes its
    ''' containing folder.
    ''' </summary>
    Private Sub txtOUTiFileName_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles OutputFileTextBox.DragDrop
        Dim files As Object = e.Data.GetData(DataFormats.FileDrop)
        Dim wks As String

        wks = CType(files(0), String)
        If Directory.Exists(wks) Then
            Me.OutputFileTextBox.Text = wks
        Else
            Me.OutputFileTextBox.Text = Path.GetDirectoryName(wks)
        End If

    End Sub

    Private Sub txtOUTFileName_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles OutputFileTextBox.DragEnter
        ' ドラッグされているデータがファイルの場合はコピー
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Only file drops are accepted, which ensures the FileDrop data read in the DragDrop
            ' handler is present.
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub btn参照_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        ' A file dialog is used to choose a location, but only the chosen file's folder is kept;
        ' Cancel leaves the text box unchanged.
        Using wkDlg As New OpenFileDialog
            '
            wkDlg.InitialDirectory = Me.OutputFileTextBox.Text
            '
            If wkDlg.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            '
            Me.OutputFileTextBox.Text = Path.GetDirectoryName(wkDlg.FileName)
            '
        End Using
    End Sub

    ''' <summary>
    ''' Passes the current folder text to ClsAtFileIO.at関連付け起動 without checking that it exists.
    ''' </summary>
    Private Sub btn出力先_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutputFolderButton.Click
        Dim DirAddress As String = Me.OutputFileTextBox.Text
        ClsAtFileIO.at関連付け起動(DirAddress)
    End Sub
    Private Sub btn出力_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        Dim intERR As Integer
        Dim OutSQL As String

        '
        OutSQL = Me.OutputFileTextBox.Text.Trim
        '
        If Me.CsvRadioButton.Checked = True Then
            ' The error count returned by either export routine is stored but not acted on here;
            ' both routines already report results to the user.
            intERR = funOutputCSV(OutSQL)
        Else
            intERR = funOutputXLS(OutSQL)
        End If
        '
    End Sub

    ''' <summary>
    ''' Reads the export options from the controls, then exports each non-blank line of SqlTextBox
    ''' to its own CSV file under argOUT. It returns the number of failed lines, or 1 when a
    ''' password is required but missing.
    ''' </summary>
    Private Function funOutputCSV(ByVal argOUT As String) As Integer
        Dim NumError As Integer = 0
        Dim i As Integer
        '
        Dim OutData() As String
        Dim OutRec() As String
        Dim strOUTFILENAME As String
        Dim strOUTSTR As String
        '
        Dim cntAll As Integer
        Dim cntERR As Integer
        '
        'デフォルト
        Dim bolOUTTitle As Boolean = False    '//出力・・タイトル
        Dim strOUTKugiri As String = ""
        Dim strOUTmoji As String = """"
        Const strOUTEncod As String = "shift_jis"        'Encod 指定なしの場合は、Shift_jis に設定する。
        '
        Dim wkEscapeType As Integer = 0       '//囲まない場合はエスケープしない。   20140414
        Dim strPassWord As String = ""        '//PassWord  20140416   ==>暗号左側
        Dim PW As String = ""        '//PW   20160527 暗号右側用
        '

        OutRec = New String() {}
        OutData = New String() {}
        strOUTFILENAME = ""
        strOUTSTR = ""


        '
        Dim strSQL As String = ""
        '
        cntERR = 0
        cntAll = 0

        ' Controls whether the title row is written.
        If Me.TitleRowCheckBox.Checked = True Then
            bolOUTTitle = True   '//出力・・タイトル行
        Else
            bolOUTTitle = False   '//出力・・タイトル行
        End If

        '
        If Me.DelimiterComboBox.Text.Trim = "カンマ" Then
            ' Any delimiter text other than "カンマ" or "タブ" falls back to a comma.
            strOUTKugiri = ","          '区切子
        ElseIf Me.DelimiterComboBox.Text.Trim = "タブ" Then
            strOUTKugiri = vbTab        '区切子のTAB
        Else
            strOUTKugiri = ","          '区切子
        End If

        ' Maps the escape-type text to the code passed to the exporter; unrecognised text gets 2,
        ' the same as "旧VB6".
        If Me.EscapeTypeComboBox.Text.Trim = "なし" Then
            wkEscapeType = 0
        ElseIf Me.EscapeTypeComboBox.Text.Trim = "標準" Then
            wkEscapeType = 1
        ElseIf Me.EscapeTypeComboBox.Text.Trim = "旧VB6" Then
            wkEscapeType = 2
        ElseIf Me.EscapeTypeComboBox.Text.Trim = "Sumai" Then
            wkEscapeType = 3
        ElseIf Me.EscapeTypeComboBox.Text.Trim = "EscapeSQL" Then
            wkEscapeType = 4
        Else
            wkEscapeType = 2
        End If
        '2016.06.16 暗号化を選択し、PWが未入力の場合はエラーとする
        If (Me.EncryptComboBox.SelectedIndex > 0) Then
            If (Me.PasswordTextBox.Text.Trim = "") Then
                MessageBox.Show("パスワードを指定して下さい。", "出力", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                Return 1
            End If
            strPassWord = Me.PasswordTextBox.Text.Trim  '//Password を左側に出力
        Else
            strPassWord = ""
        End If
        ' When several quote options read as checked, the last block wins. If none is checked, the
        ' initial double quote stays, and PW is non-empty only for QuoteAllRadioButton.
        If Me.NoQuoteRadioButton.Checked = True Then    '//strOUTmoji無しの時
            strOUTmoji = ""       '//文字項目を囲まない。
            PW = ""
        End If
        '
        If Me.DoubleQuoteRadioButton.Checked = True Then
            strOUTmoji = """"     '//文字項目を囲む。
            PW = ""
        End If
        '
        If Me.SingleQuoteRadioButton.Checked = True Then
            strOUTmoji = "'"     '//文字項目を囲む。
            PW = ""
        End If

        If Me.QuoteAllRadioButton.Checked = True Then
            strOUTmoji = """"     '//文字項目を囲む
            PW = """"            '//PW用
        End If

        Me.ResultListBox.Items.Clear()

        ' Split always returns at least one element, so OutRec(0) on the next line exists even for
        ' an empty line. Blank lines are skipped and are not counted in cntAll.
        ' Lines typed into the list end with LF alone under Mono (CR LF on Windows)
        OutData = Split(Me.SqlTextBox.Text.Replace(vbCrLf, vbLf), vbLf)
        cntAll = 0
        cntERR = 0
        '
        For i = 0 To OutData.Length - 1
            ' Each line is split on commas. A line holding SELECT is the query as a whole; otherwise
            ' exactly two fields mean a table name followed by an output file name.
            OutRec = Split(OutData(i), ",")

            ' Example of the three cases: "T_A,out1" exports "select * from T_A" to out1 plus
            ' ".csv" after atStrRightIsDell. "select a,b from T" is run as written. "T_A" alone
            ' exports to "T_A.csv".
            If OutRec(0).Trim <> "" Then

                cntAll = cntAll + 1
                ' The SELECT test looks only at the text before the first comma, ignoring case.
                ' Any first field containing those letters, even inside a table name, is run as
                ' the whole line's SQL.
                If OutRec.Length = 2 And OutRec(0).ToUpper.IndexOf("SELECT") < 0 Then   'テーブル名指定
                    strSQL = "select * from " & OutRec(0)
                    strOUTFILENAME = _sqlBuilder.atStrRightIsDell(argOUT, "\") & "\" & _sqlBuilder.atStrRightIsDell(OutRec(1), ".csv") & ".csv"
                ElseIf OutRec(0).ToUpper.IndexOf("SELECT") >= 0 Then
                    ' The whole line, commas included, is sent as the query, and the file name is
                    ' built from that SQL.
                    strSQL = OutData(i)
                    strOUTFILENAME = _sqlBuilder.atStrRightIsDell(argOUT, "\") & "\" & _sqlBuilder.AtSQL_ファイル名作成(OutData(i)) & ".csv"
                Else
                    ' One field, or three or more without SELECT: fields after the first are
                    ' ignored, and the trimmed first field names both the table and the file.
                    strSQL = "select * from " & OutRec(0)
                    strOUTFILENAME = _sqlBuilder.atStrRightIsDell(argOUT, "\") & "\" & OutRec(0).Trim & ".csv"
                End If

                ' Called with each target path before the exporter writes to it, so an existing
                ' file there is handed to ArchiveFile first.
                _fileManager.ArchiveFile(strOUTFILENAME, 10)

                '
                StatusLabel.Text = ""
                Me.ResultListBox.Items.Add("****   No " & cntAll & "  *************************  " & OutRec(0) & "     " & strSQL)
                '
                If Me.EncryptComboBox.SelectedIndex < 2 Then
                    ' Index 1 goes to ExportCsv with the password, and index 2 or above goes to
                    ' CsvExportImport.ExportToCompressedCsv. Both return a negative number on
                    ' failure and a count otherwise.
                    NumError = _csvService.ExportCsv(_odbcConnection, strSQL, strOUTFILENAME, strOUTKugiri, strOUTmoji, PW, bolOUTTitle, wkEscapeType, strPassWord, strOUTSTR, StatusLabel, strOUTEncod)
                    ' On failure, strOUTSTR holds the message that is logged line by line and
                    ' shown. A failure does not stop the loop, so later lines are still exported.
                    If NumError < 0 Then
                        '失敗 ! 
                        Me.ResultListBox.Items.Add("失敗 ! ")
                        Call funLog(strOUTSTR)
                        MsgBox(strOUTSTR)
                        cntERR = cntERR + 1
                    Else
                        Me.ResultListBox.Items.Add("成功  件数=" & NumError)
                    End If
                Else
                    NumError = CsvExportImport.ExportToCompressedCsv(_odbcConnection, strSQL, strOUTFILENAME, strOUTKugiri, strOUTmoji, PW, bolOUTTitle, wkEscapeType, strPassWord, strOUTSTR, StatusLabel, strOUTEncod)
                    If NumError < 0 Then
                        '失敗 ! 
                        Me.ResultListBox.Items.Add("失敗 ! ")
                        Call funLog(strOUTSTR)
                        MsgBox(strOUTSTR)
                        cntERR = cntERR + 1
                    Else
                        Me.ResultListBox.Items.Add("成功  件数=" & NumError)
                    End If
                End If

            End If
        Next

        '

        Me.ResultListBox.Items.Add("-----------------------------------------")
        ' Example: three non-blank lines with one failure report 件数=3 and エラー件数=1, then show the
        ' error box instead of the success box.
        Me.ResultListBox.Items.Add("作業完了  件数=" & cntAll & "     エラー件数=" & cntERR)

        If cntERR > 0 Then
            MessageBox.Show("＜＜  エラー  ＞＞" & vbCrLf & "作業終了！" & vbCrLf & "エラーがありました。" & vbCrLf & vbCrLf & "エラー件数 =" & cntERR & vbCrLf & "全体件数    =" & cntAll & vbCrLf & vbCrLf, "SQL実行", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)

        Else
            MessageBox.Show("作業  正常終了！" & vbCrLf & vbCrLf & "全体件数    =" & cntAll & vbCrLf & vbCrLf, "連続エクスポート", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End If
        '
        Return cntERR
    End Function
    ''' <summary>
    ''' Splits on CR LF only, so a message using LF alone becomes a single list entry.
    ''' </summary>
    Private Sub funLog(ByVal argData As String)
        Dim i As Integer
        Dim wkDatas() As String

        wkDatas = Split(argData, vbCrLf)

        For i = 0 To wkDatas.Length - 1
            Me.ResultListBox.Items.Add(wkDatas(i))
        Next

    End Sub
    ''' <summary>
    ''' Shows the given SQL in a modeless SqlEditorDialog sized 400 by 600.
    ''' </summary>
    Private Sub funDebugSQL(ByVal argsql As String)

        Dim wfrm As New SqlEditorDialog
        wfrm.rtpx内容 = argsql
        wfrm.ApptitleC1 = "_SQL実行"
        wfrm.ApWidth = 400
        wfrm.ApHeight = 600
        wfrm.Show()

    End Sub
    ''' <summary>
    ''' Same line parsing and result reporting as funOutputCSV but with the ".XLS" extension and no
    ''' delimiter, quote or password options; each query goes to _dbAccess.SQLToXls.
    ''' </summary>
    Private Function funOutputXLS(ByVal argOUT As String) As Integer
        Dim NumError As Integer = 0
        Dim i As Integer
        '
        Dim OutData() As String
        Dim OutRec() As String
        Dim strOUTFILENAME As String
        Dim strOUTSTR As String = ""
        '
        Dim cntAll As Integer
        Dim cntERR As Integer

        OutData = New String() {}
        OutRec = New String() {}

        '
        Dim strSQL As String = ""
        strOUTFILENAME = ""
        '
        cntERR = 0
        cntAll = 0

        '
        Me.ResultListBox.Items.Clear()

        ' Lines typed into the list end with LF alone under Mono (CR LF on Windows)
        OutData = Split(Me.SqlTextBox.Text.Replace(vbCrLf, vbLf), vbLf)
        cntAll = 0
        cntERR = 0
        '
        For i = 0 To OutData.Length - 1
            ' Blank lines are skipped here too, and Split returns at least one element, so
            ' OutRec(0) exists for every line.
            OutRec = Split(OutData(i), ",")

            If OutRec(0).Trim <> "" Then

                cntAll = cntAll + 1

                If OutRec.Length = 2 And OutRec(0).ToUpper.IndexOf("SELECT") < 0 Then   'テーブル名指定
                    strSQL = "select * from " & OutRec(0)
                    strOUTFILENAME = _sqlBuilder.atStrRightIsDell(argOUT, "\") & "\" & _sqlBuilder.atStrRightIsDell(OutRec(1), ".XLS") & ".XLS"
                ElseIf OutRec(0).ToUpper.IndexOf("SELECT") >= 0 Then
                    strSQL = OutData(i)
                    strOUTFILENAME = _sqlBuilder.atStrRightIsDell(argOUT, "\") & "\" & _sqlBuilder.AtSQL_ファイル名作成(OutData(i)) & ".XLS"
                Else
                    strSQL = "select * from " & OutRec(0)
                    strOUTFILENAME = _sqlBuilder.atStrRightIsDell(argOUT, "\") & "\" & OutRec(0).Trim & ".XLS"
                End If

                '
                _fileManager.ArchiveFile(strOUTFILENAME, 10)
                '
                Me.ResultListBox.Items.Add("****   No " & cntAll & "  *************************  " & OutRec(0) & "     " & strSQL)
                ' strOUTSTR is shared by all lines and set to "" only once, before the loop; a
                ' negative result marks a failure.
                NumError = _dbAccess.SQLToXls(_odbcConnection, strSQL, strOUTFILENAME, strOUTSTR, StatusLabel)
                If NumError < 0 Then
                    '失敗 ! 
                    Me.ResultListBox.Items.Add("失敗 ! ")
                    Call funLog(strOUTSTR)
                    MsgBox(strOUTSTR)
                    cntERR = cntERR + 1
                Else
                    Me.ResultListBox.Items.Add("成功  件数=" & NumError)
                End If

            End If
        Next

        '

        Me.ResultListBox.Items.Add("-----------------------------------------")
        Me.ResultListBox.Items.Add("作業完了  件数=" & cntAll & "     エラー件数=" & cntERR)

        If cntERR > 0 Then
            MessageBox.Show("＜＜  エラー  ＞＞" & vbCrLf & "作業終了！" & vbCrLf & "エラーがありました。" & vbCrLf & vbCrLf & "エラー件数 =" & cntERR & vbCrLf & "全体件数    =" & cntAll & vbCrLf & vbCrLf, "SQL実行", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)

        Else
            MessageBox.Show("作業  正常終了！" & vbCrLf & vbCrLf & "全体件数    =" & cntAll & vbCrLf & vbCrLf, "連続エクスポート", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End If
        '
        Return cntERR

    End Function
    ''' <summary>
    ''' Fills SqlTextBox with one table name per line, which an export then handles in the one-field
    ''' branch, giving one file named after each table.
    ''' </summary>
    Private Sub btnTableList作成_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TableListButton.Click
        'Table List 作成
        Dim wkAf() As ClsAtODBC.atODBCSchemaTableType
        Dim intRet As Integer = 0
        Dim i As Integer
        Dim wkStr As String

        ' Starts from an empty array, so the loop below writes nothing if GetTableList returns no
        ' tables; its return value is not checked.
        ReDim wkAf(-1)

        '
        intRet = _dbAccess.GetTableList(_odbcConnection, wkAf, "", Nothing, False)
        '
        wkStr = ""

        '
        For i = 0 To wkAf.Length - 1
            ' Each name ends with CR LF, leaving a blank last line that the export routines skip.
            wkStr = wkStr & wkAf(i).TableName & vbCrLf
        Next

        Me.SqlTextBox.Text = wkStr

        '
    End Sub

    ''' <summary>
    ''' Copies every result line into one text block and shows it in a modal SqlEditorDialog sized
    ''' 1000 by 700.
    ''' </summary>
    Private Sub btnLog表示_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogButton.Click
        'Log 表示
        Dim wfrm As SqlEditorDialog
        Dim wkStr As String = ""
        Dim i As Integer

        '
        For i = 0 To Me.ResultListBox.Items.Count - 1
            wkStr = wkStr & Me.ResultListBox.Items.Item(i) & vbCrLf
        Next

        '
        wfrm = New SqlEditorDialog
        wfrm.SettingsKey = "SQLEditor"
        wfrm.rtpx内容 = wkStr
        wfrm.ApptitleC1 = "SQL実行"

        wfrm.ApWidth = 1000
        wfrm.ApHeight = 700


        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        wfrm.ShowDialog()
        wfrm.Dispose()
        '
    End Sub
    ''' <summary>
    ''' Shows the password controls for any index above 0, matching the condition funOutputCSV uses
    ''' to require a password.
    ''' </summary>
    Private Sub fncPasswdSet()

        If Me.EncryptComboBox.SelectedIndex > 0 Then
            Me.PasswordTextBox.Visible = True
            Me.PasswordLabel.Visible = True
        Else
            Me.PasswordTextBox.Visible = False
            Me.PasswordLabel.Visible = False
        End If
    End Sub

    Private Sub Cmb暗号化_SelectedIndexChanged(sender As Object, e As EventArgs) Handles EncryptComboBox.SelectedIndexChanged
        Call fncPasswdSet()
    End Sub


End Class
