''' <summary>
''' Lets a user drop a text file of semicolon-separated SQL statements, run them one at a time
''' against ODBC connections chosen per statement, and watch progress and results in a list; in a
''' second mode it instead writes the dropped plain text out as a line-by-line encrypted ".txB"
''' copy. Dropping a file fills both text boxes through LoadFileText, which decrypts each line
''' unless the encrypt check box is ticked, and F2 or the execute button then passes the text to
''' Sql実行 or FileSave. The caller must fill Connections and may set AllowUpdate, SafetyCheckEnabled,
''' SafetyCheckStartIndex, TitleText, ShowEncryptOption and TempFolder before the form is shown.
''' ResultListBox is the shared log that every step writes to, and the log and error files are built
''' from its items.
''' </summary>
Public Class SqlMaintenanceForm
    Inherits System.Windows.Forms.Form

#Region "定数"

#Region "共通"

    ''' <summary>
    ''' Upper bound of the Connections array, so there are 10 slots (0 to 9); a "$(n)" prefix on a
    ''' statement picks one of them, and n must stay inside this range or the array access throws.
    ''' </summary>
    Public Const MaxSlotIndex As Integer = 9 'データベース数 - 1
#End Region

#Region "名前"
    ''' <summary>
    ''' Placeholder put into both text boxes by 初期化; f2_click treats a box still holding this text
    ''' (after Trim) the same as an empty one.
    ''' </summary>
    Private Const 雛形 As String = "ここに、ファイルをドラッグドロップして下さい。"
    ''' <summary>
    ''' Turned into the key by ToKeyBytes for both EncryptLines and DecryptLine, so files written
    ''' with one value can only be read back with the same value.
    ''' </summary>
    Private Const パスワード As String = "YOUR_PASSWORD_HERE"
    ''' <summary>
    ''' Key under which the window position is restored on load and saved on close.
    ''' </summary>
    Private Const 画面ID As String = "_SQLmente"

#End Region

#End Region


#Region "変数定義"

#Region "共通"

    ''' <summary>
    ''' Filled by the caller; a statement with no "$(n)" prefix runs on slot 0, so at least that
    ''' slot must hold a connection before F2 is pressed.
    ''' </summary>
    Public Connections() As System.Data.Odbc.OdbcConnection
    ''' <summary>
    ''' When True, statements whose connection index is at or above SafetyCheckStartIndex are
    ''' inspected by AtSQL_SQL文検査 before they run.
    ''' </summary>
    Public SafetyCheckEnabled As Boolean
    ''' <summary>
    ''' The default of -1 is below every index, so enabling the check alone inspects statements for
    ''' all connections.
    ''' </summary>
    Public SafetyCheckStartIndex As Integer
    ''' <summary>False: every statement but a SELECT is refused, and each SELECT's rows are listed (the read-only runner).</summary>
    Public AllowUpdate As Boolean = True
    Public TitleText As String
    Public ShowEncryptOption As Boolean
    Public TempFolder As String
    Public ExitCode As Integer

#End Region

    Public AssemblyName As String

#End Region

#Region "Form オープン、クローズ その他 (クラス名.****)"

    'コンストラクタ。
    Sub New()
        Connections = New System.Data.Odbc.OdbcConnection(MaxSlotIndex) {}
        SafetyCheckEnabled = False
        SafetyCheckStartIndex = -1
        TitleText = "データメンテナンス"
        ShowEncryptOption = False
        TempFolder = ""
        ExitCode = 0
        AssemblyName = My.Application.Info.AssemblyName
        '共通 初期化
        _sqlTextHelper = New ClsAtCom
        ' The helpers are created before InitializeComponent, so they already exist once any
        ' control event can fire.
        _sqlExecutor = New ClsAtODBC
        _fileHelper = New FileManager
        Me.InitializeComponent()
    End Sub

    Protected _sqlTextHelper As ClsAtCom
    Protected _sqlExecutor As ClsAtODBC
    Protected _fileHelper As FileManager

    'フォームが最初に表時されるときオープン前処理 (クラス名.Form_Load)
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ix As Integer = 0

        Me.Text = "SQL メンテナンス"
        ' Restores size and position saved under 画面ID, with 900 x 700 as the defaults passed when
        ' nothing is stored yet.
        Call AppGlobals.Registry.AtRegistry画面表示位置読込_表示(Me, AssemblyName, 画面ID, 900, 700, 0, 0)
        ' Lets the form see key presses before the focused control does, which Form_KeyDown and
        ' Form_KeyPress need for Enter and the F keys.
        Me.KeyPreview = True

        '(クラス名.Form_Load) 共通 初期化
        TitleLabel.Text = TitleText
        ' The check box always starts unchecked, so the form opens in SQL mode; ShowEncryptOption
        ' only decides whether the user can switch modes.
        If ShowEncryptOption = False Then
            EncryptModeCheckBox.Checked = False
            EncryptModeCheckBox.Visible = False
        Else
            EncryptModeCheckBox.Checked = False
            EncryptModeCheckBox.Visible = True
        End If
        ファンクション_表示()
        初期化()
        '(クラス名.Form_Load) 共通処理
        If (TempFolder.Trim() = "") OrElse (System.IO.Directory.Exists(TempFolder) = False) Then
            ' A blank or missing TempFolder is replaced here, so Sql実行 and the log button always
            ' have a folder for ErrLog.txt and Log.txt.
            TempFolder = _fileHelper.ResolveWritableStartupPath("tmp", "\At")
        End If

    End Sub

    'フォームが閉じるときクローズ前処理 (クラス名.Form_Closing)
    Private Sub Form_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Every close, including one started by f8_click, asks first; answering No cancels the
        ' close and skips the position save.
        If MessageBox.Show("閉じますか?", "確認", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
            e.Cancel = True
            Return
        End If

        '(クラス名.Form_Closeing) 共通処理
        Call AppGlobals.Registry.AtRegistry画面表示位置保存(Me, AssemblyName, 画面ID)
        Me.Hide()
    End Sub

    'フォームがリサイズされたときリサイズ (クラス名.FormResize)
    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Skipped while minimized, when the client size is too small to lay out from.
        If Me.WindowState = FormWindowState.Minimized Then
            Return
        End If

        Dim wk幅ボタン As Integer
        Dim wk高 As Integer
        Dim wk幅 As Integer

        wk高 = MenuStrip1.Height
        wk幅 = Me.ClientSize.Width
        ' The bottom row is cut into eighths: a client width of 900 gives 112.5, stored as 112, so
        ' the status label gets 900 - 6 - 448 = 446 and the three buttons fill the remaining four
        ' eighths.
        wk幅ボタン = wk幅 / 8

        With Me.StatusBarLabel
            ' The bottom row sits one menu-strip height above the client bottom, using the menu
            ' height as the row height.
            .Top = (Me.ClientSize.Height - wk高) - 2
            .Left = 2
            .Width = Me.ClientSize.Width - 6 - wk幅ボタン * 4
            .Height = 23
        End With

        With Me.LogFileButton
            .Top = StatusBarLabel.Top
            ' Buttons sit left to right after the label with a 4-pixel gap: with 446 as above, the
            ' log button starts at 450, execute at 562 (double width 224) and cancel at 786,
            ' ending at 898.
            .Left = StatusBarLabel.Width + 4
            .Width = wk幅ボタン
            .Height = 23
        End With

        With Me.ExecuteButton
            .Top = StatusBarLabel.Top
            .Left = StatusBarLabel.Width + 4 + wk幅ボタン
            .Width = wk幅ボタン * 2
            .Height = 23
        End With

        With Me.F8Button
            .Top = StatusBarLabel.Top
            .Left = StatusBarLabel.Width + 4 + wk幅ボタン * 3
            .Width = wk幅ボタン
            .Height = 23
        End With

        With Me.FileNameTextBox
            .Left = 2
            .Width = Me.ClientSize.Width - 4
        End With

        Dim その他 As Integer

        その他 = ((StatusBarLabel.Top - FileNameTextBox.Top - FileNameTextBox.Height) / 2) + 6

        SqlTextBox.Top = FileNameTextBox.Top + FileNameTextBox.Height
        SqlTextBox.Left = 2
        SqlTextBox.Width = Me.ClientSize.Width - 4
        SqlTextBox.Height = その他

        ResultListBox.Top = SqlTextBox.Top + その他
        ResultListBox.Left = 2
        ResultListBox.Width = Me.ClientSize.Width - 4
        ResultListBox.Height = StatusBarLabel.Top - (SqlTextBox.Top + その他)

        EncryptModeCheckBox.Left = Me.ClientSize.Width - 95
    End Sub


    'キーダウン制御 (クラス名.Form_KeyDown)
    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter moves focus like Tab, and Shift+Enter moves backwards; any other modifier, Ctrl
        ' included, still counts as forward.
        If e.KeyCode = Keys.Enter Then
            Dim wk名 As String
            Dim wkF As Boolean
            wk名 = Me.ActiveControl.Name
            Select Case wk名
                ' These two names keep Enter for themselves, so focus does not move when they are
                ' active.
                Case "txt特記事項xxx"
                    Return
                Case "txt住棟メモxxx"
                    Return
                Case Else
                    wkF = (e.Modifiers <> Keys.Shift)
                    Me.SelectNextControl(Me.ActiveControl, wkF, True, True, True)
                    e.Handled = True
            End Select
        Else
            Select Case e.KeyCode
                Case Keys.F1
                    f1_click()
                Case Keys.F2
                    f2_click()
                Case Keys.F3
                    f3_click()
                Case Keys.F4
                    f4_click()
                Case Keys.F5
                    f5_click()
                Case Keys.F6
                    f6_click()
                Case Keys.F7
                    f7_click()
                Case Keys.F8
                    f8_click()
            End Select
        End If
    End Sub

    'キープレス制御 (クラス名.Form_KeyPress)
    Private Sub Form_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Swallows the carriage-return character that follows the Enter handled in Form_KeyDown,
        ' except for the same two controls.
        If e.KeyChar = vbCr Then
            Dim wk名 As String
            wk名 = Me.ActiveControl.Name
            Select Case wk名
                Case "txt特記事項xxx"
                    Return
                Case "txt住棟メモxxx"
                    Return
                Case Else
                    e.Handled = True
            End Select
        End If
    End Sub

#Region "Private 再表示(クラス名._再表示)"
#Region "Private ファンクション は、常に表示 (クラス名._ファンクション_表示)"
    ''' <summary>
    ''' Sets the caption, visibility and enabled state of all eight function buttons; only F2 and F8
    ''' do real work, the rest show a message.
    ''' </summary>
    Private Sub ファンクション_表示()
        F1Button.Visible = True
        F1Button.Enabled = True
        F1Button.Text = "(F1)"

        ExecuteButton.Visible = True
        ExecuteButton.Enabled = True
        ExecuteButton.Text = "実行(F2)"

        F3Button.Visible = True
        F3Button.Enabled = True
        F3Button.Text = "(F3)"

        F4Button.Visible = True
        F4Button.Enabled = True
        F4Button.Text = "(F4)"

        F5Button.Visible = True
        F5Button.Enabled = True
        F5Button.Text = "(F5)"

        F6Button.Visible = True
        F6Button.Enabled = True
        F6Button.Text = "(F6)"

        F7Button.Visible = True
        F7Button.Enabled = True
        F7Button.Text = "(F7)"

        F8Button.Visible = True
        F8Button.Enabled = True
        F8Button.Text = "ｷｬﾝｾﾙ"
    End Sub
#End Region
#End Region

#End Region

#Region "Private ファンクション処理 (クラス名._腕?_click)"

    'F1コマンドボタンがマウスで押された時 (クラス名.F1Btn_Click)
    Private Sub F1Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F1Button.Click
        f1_click()
    End Sub

    'F2コマンドボタンがマウスで押された時 (クラス名.F2Btn_Click)
    Private Sub F2Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecuteButton.Click
        f2_click()
    End Sub

    'F3コマンドボタンがマウスで押された時 (クラス名.F3Btn_Click)
    Private Sub F3Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F3Button.Click
        f3_click()
    End Sub


    'F4コマンドボタンがマウスで押された時 (クラス名.F4Btn_Click)
    Private Sub F4Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F4Button.Click
        f4_click()
    End Sub


    'F5コマンドボタンがマウスで押された時 (クラス名.F5Btn_Click)
    Private Sub F5Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F5Button.Click
        f5_click()
    End Sub


    'F6コマンドボタンがマウスで押された時 (クラス名.F6Btn_Click)
    Private Sub F6Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F6Button.Click
        f6_click()
    End Sub


    'F7コマンドボタンがマウスで押された時 (クラス名.F7Btn_Click)
    Private Sub F7Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7Button.Click
        f7_click()
    End Sub


    'F8コマンドボタンがマウスで押された時 (クラス名.F8Btn_Click)
    Private Sub F8Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8Button.Click
        f8_click()
    End Sub

#End Region
#Region "ファンクション キーが押された時処理 (クラス名._Fx_click)"

    Private Sub f1_click()
        MsgBox("F1 この処理は未定義です")
    End Sub

    Private Sub f2_click()
        Dim wkCnt As Integer = 0
        ' Both boxes must have been filled by a drop; a box still showing the placeholder or left
        ' blank stops the run before anything is cleared.
        If (FileNameTextBox.Text.Trim() = 雛形) Or (FileNameTextBox.Text.Trim() = "") Then
            MessageBox.Show("まだ、データがセットされていません。" & vbCrLf & "ファイルを、ドラッグ して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If (SqlTextBox.Text.Trim() = 雛形) Or (SqlTextBox.Text.Trim() = "") Then
            MessageBox.Show("まだ、データがセットされていません。" & vbCrLf & "ファイルを、ドラッグ して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ResultListBox.Items.Clear()
        ' Unchecked means SQL mode; checked means the text is written out encrypted through
        ' FileSave instead of being run.
        If EncryptModeCheckBox.Checked = False Then
            wkCnt = Sql実行(SqlTextBox.Text)
            ' Sql実行 returns 0 when nothing ran, for example when update mode skipped every
            ' statement as a SELECT; then no success or failure box is shown.
            If wkCnt > 0 Then
                MessageBox.Show("成功" & vbCrLf & vbCrLf & "件数=" & wkCnt, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf wkCnt < 0 Then
                MessageBox.Show("失敗", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            wkCnt = FileSave(FileNameTextBox.Text, SqlTextBox.Text)

        End If

    End Sub

    Private Sub f3_click()
        MsgBox("F3 この処理は未定義です")
    End Sub

    Private Sub f4_click()
        MsgBox("F4 この処理は未定義です")
    End Sub

    Private Sub f5_click()
        MsgBox("F5 この処理は未定義です")
    End Sub

    Private Sub f6_click()
        MsgBox("F6 この処理は未定義です")
    End Sub

    Private Sub f7_click()
        MsgBox("F7 この処理は未定義です")
    End Sub

    Private Sub f8_click()
        ' Closing still goes through Form_Closing, so the user can cancel, and ExitCode stays 0.
        ExitCode = 0
        Call Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Puts the form back to its starting state with both boxes showing the placeholder that
    ''' f2_click checks for.
    ''' </summary>
    Private Sub 初期化()
        StatusBarLabel.Text = ""
        ResultListBox.Items.Clear()
        SqlTextBox.Text = 雛形
        FileNameTextBox.Text = 雛形
    End Sub

    Private Sub TextBox_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FileNameTextBox.DragDrop, SqlTextBox.DragDrop
        ' Only the first dropped file is used; the same handler serves both text boxes.
        FileNameTextBox.Text = e.Data.GetData(DataFormats.FileDrop)(0)
        ResultListBox.Items.Clear()
        ' The read mode is the reverse of the save mode: in SQL mode the dropped file is taken as
        ' an encrypted .txB file and decrypted, in encrypt mode it is read as plain text.
        ' SqlTextBox.Text is passed ByRef, and VB writes the result back into the property after
        ' the call.
        If EncryptModeCheckBox.Checked = False Then
            LoadFileText(FileNameTextBox.Text, SqlTextBox.Text, True)
        Else
            LoadFileText(FileNameTextBox.Text, SqlTextBox.Text, False)
        End If

    End Sub

    Private Sub TextBox_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FileNameTextBox.DragEnter, SqlTextBox.DragEnter
        ' Only file drops get the Copy effect; any other data keeps the effect at None, so no
        ' DragDrop follows.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub


    ''' <summary>
    ''' Builds outText line by line, each followed by CrLf, so the result always ends with a line
    ''' break; a missing file returns False with outText empty.
    ''' </summary>
    Public Function LoadFileText(ByVal inFile As String, ByRef outText As String, Optional ByVal dec As Boolean = True) As Boolean

        Dim wkパス As Byte() = ToKeyBytes(パスワード)
        Dim wkStr As String = ""
        Dim wkCnt As Integer
        outText = ""

        'ファイルの存在確認
        If System.IO.File.Exists(inFile) = True Then
        Else
            Return False
        End If

        Try
            ' Read with the system default ANSI encoding; in decrypt mode each line must be valid
            ' Base64, otherwise the FormatException is caught below and the method returns False.
            Using wkSreamReader As New System.IO.StreamReader(inFile, System.Text.Encoding.Default)

                wkCnt = 0
                Do While wkSreamReader.Peek() >= 0
                    If dec = True Then
                        wkStr = DecryptLine(wkSreamReader.ReadLine, wkパス, 0)
                    Else
                        wkStr = wkSreamReader.ReadLine
                    End If

                    outText = outText & wkStr & vbCrLf
                    wkCnt = wkCnt + 1
                Loop
                wkSreamReader.Close()
            End Using

            Return True
        Catch ex As Exception
            MsgBox("ファイル読み込み処理に失敗しました。 on  AtUpSQL実行ファイル読み込み" & vbCrLf & inFile & ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Adds the key bytes in turn to each Shift-JIS (code page 932) byte, wrapping at 256, and
    ''' Base64-encodes the result: a text byte of 65 plus a key byte of 200 gives 265, stored as 9.
    ''' An empty line gives an empty string.
    ''' </summary>
    Public Function EncryptLines(ByVal str As String, ByVal pass() As Byte, Optional ByVal addcode As Integer = 0) As String
        Dim textData As Byte() = System.Text.Encoding.GetEncoding(932).GetBytes(str)
        Dim c As Integer
        Dim i As Integer
        Dim code As Integer

        c = 0
        For i = 0 To textData.Length - 1
            code = textData(i) + addcode + pass(c)

            While code >= 256
                code -= (256)
            End While

            textData(i) = CType(code, Byte)
            c += 1
            ' The key index cycles: with a 3-byte key the text bytes use key positions 0, 1, 2, 0,
            ' 1 and so on.
            If c > pass.Length - 1 Then c = 0
        Next

        Return Convert.ToBase64String(textData)
    End Function

    ''' <summary>
    ''' Reverses EncryptLines with the same key and addcode: 9 minus 200 gives -191, plus 256 gives
    ''' 65 again, which is then decoded as Shift-JIS.
    ''' </summary>
    Public Function DecryptLine(ByVal str As String, ByVal pass() As Byte, Optional ByVal addcode As Integer = 0) As String
        Dim textData As Byte() = Convert.FromBase64String(str)
        Dim c As Integer
        Dim i As Integer
        Dim code As Integer


        c = 0
        For i = 0 To textData.Length - 1
            code = textData(i) - addcode - pass(c)

            While code < 0
                code += (256)
            End While

            textData(i) = CType(code, Byte)
            c += 1
            If c > pass.Length - 1 Then c = 0
        Next
        Return System.Text.Encoding.GetEncoding(932).GetString(textData)
    End Function

    ''' <summary>
    ''' Encodes the key text as Shift-JIS and replaces every zero byte with 3, since a zero key byte
    ''' would leave its text byte unchanged.
    ''' </summary>
    Public Function ToKeyBytes(ByVal str As String) As Byte()
        Dim textData As Byte() = System.Text.Encoding.GetEncoding(932).GetBytes(str)
        Dim i As Integer

        For i = 0 To textData.Length - 1
            If textData(i) = 0 Then
                textData(i) = 3
            End If
        Next

        Return textData
    End Function

#Region "Sql を実行する "

    ''' <summary>
    ''' Returns -1 on the first failed or refused statement, 0 when the text holds no statement, and
    ''' otherwise the count: one per statement run in update mode, or the total number of rows
    ''' listed in read-only mode.
    ''' </summary>
    Private Function Sql実行(ByVal inSql文 As String) As Integer


        ' ＳＱＬ実行
        '
        Dim wkSql文群() As String = New String() {}

        Dim wkSql文数 As Integer = 0
        Dim wkInt As Integer
        Dim wkCn As Integer = 0
        Dim wkSql文 As String = ""
        Dim wkNo As Integer = 0
        Dim wkCnt As Integer = 0
        Dim wkErrCnt As Integer = 0
        Dim wkコマンド As New System.Data.Odbc.OdbcCommand
        Dim wkDT As DataTable = Nothing

        Dim wkアフェクト As Integer = 0
        Dim wkエラー理由 As String = ""
        Dim wkErr As Integer = 0
        Dim wk危 As Boolean
        Dim wk開始 As Boolean = False
        Dim wk終了 As Boolean = False
        Dim 危険 As Boolean = False
        Dim 危険理由 As String = ""

        ' Splits the whole text on ";" into wkSql文群 and reports the number of pieces in wkSql文数.
        _sqlTextHelper.AtSQL_分割(inSql文, ";", wkSql文群, wkSql文数)

        If wkSql文数 = 0 Then
            MessageBox.Show("＜＜ＳＱＬ実行＞＞" & vbCrLf & vbCrLf & "実行すべき、SQL文は、一個もありませんでした。", "SQL実行", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return 0
        End If
        wkNo = 0

        For wkInt = 0 To wkSql文群.Length - 1
            一行ずつの処理(wkSql文群(wkInt), wkCn, wkSql文)
            If _sqlTextHelper.AtSQL_SQL文種別(wkSql文) <> ClsAtCom.cSQL文種別Select OrElse Not AllowUpdate Then              '//SELECT文は実行せずに次へ（読取専用の時は実行して行を一覧に出す）

                wkNo = wkNo + 1
                ResultListBox.Items.Add("*********   Cnt=" & wkNo & "    Cn=" & wkCn & "  ************************************")
                Log(wkSql文)
                ResultListBox.Items.Add("-------------------------------------")
                ResultListBox.Refresh()
                ' In read-only mode, a statement for which AtSQL_Select文判定 returns 0 ends the
                ' whole run with -1; statements already run stay done.
                If Not AllowUpdate AndAlso _sqlTextHelper.AtSQL_Select文判定(wkSql文, "") = 0 Then
                    ResultListBox.Items.Add("失敗：SELECT文以外は実行できません =" & wkSql文)
                    MessageBox.Show("SELECT文以外は実行できません。" & vbCrLf & vbCrLf & "SQL=" & wkSql文, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return -1
                End If
                ' Either danger flag from the inspection stops the run with -1 before this
                ' statement reaches the connection.
                If SafetyCheckEnabled And SafetyCheckStartIndex <= wkCn Then
                    wkアフェクト = _sqlTextHelper.AtSQL_SQL文検査(wkSql文, wkErr, wk開始, wk終了, 危険, wk危, 危険理由)
                    If 危険 Or wk危 Then       '危険??????
                        ResultListBox.Items.Add("===========================================================================")
                        ResultListBox.Items.Add("失敗：危険なＳＱＬ文 =" & wkSql文 & wkCnt)
                        MessageBox.Show("危険なＳＱＬ文の為、処理を中断します。" & vbCrLf & vbCrLf & "理由=" & 危険理由 & vbCrLf & vbCrLf & "SQL=" & wkSql文, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return -1
                    End If
                End If
                ' A new command is made for each statement on the connection its prefix chose, and
                ' is disposed once that statement is finished.
                wkコマンド = New System.Data.Odbc.OdbcCommand("", Connections(wkCn))
                If AllowUpdate Then
                    wkアフェクト = _sqlExecutor.SQLExe(wkコマンド, wkSql文, wkエラー理由)
                ElseIf New ClsAtODBC_Grid().GetToDT(Connections(wkCn), wkSql文, wkDT) < 0 Then
                    wkエラー理由 = "SELECT文の実行に失敗しました。" & vbCrLf & "SQL=" & wkSql文
                Else
                    ' 読取専用：SELECT の列名と行を一覧に出す（件数は行数）
                    ResultListBox.Items.Add(String.Join(",", wkDT.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName)))
                    For Each wkRow As DataRow In wkDT.Rows
                        ResultListBox.Items.Add(String.Join(",", wkRow.ItemArray))
                    Next
                    wkアフェクト = wkDT.Rows.Count
                End If
                ' Any non-blank error text counts as failure: the list so far, including the
                ' error, is written to ErrLog.txt in TempFolder, opened with its associated
                ' program, and the remaining statements are not run.
                If wkエラー理由.Trim() <> "" Then
                    wkErrCnt = wkErrCnt + 1
                    If wkコマンド IsNot Nothing Then
                        wkコマンド.Dispose()
                    End If
                    ResultListBox.Items.Add("== 失敗 ============================= ")
                    Log(wkエラー理由)

                    ResultListBox.Items.Add("**********  SQL実行失敗  **********")
                    Dim ファイル名 As String = TempFolder & "\" & "ErrLog.txt"
                    _fileHelper.ArchiveFile(ファイル名, 10)
                    Dim wk出力 As String = 一覧取得()
                    _fileHelper.WriteLog(ファイル名, wk出力, True, False, "shift_jis")
                    ClsAtFileIO.at関連付け起動(ファイル名)
                    Return -1
                End If
                ' Update mode counts statements; read-only mode adds the row count from the
                ' SELECT.
                wkCnt = wkCnt + If(AllowUpdate, 1, wkアフェクト)
                ResultListBox.Items.Add(wkCnt & "  成功  rt=" & wkアフェクト)
                If wkコマンド IsNot Nothing Then
                    wkコマンド.Dispose()
                End If
            End If

            ResultListBox.Refresh()
        Next

        If wkコマンド IsNot Nothing Then
            wkコマンド.Dispose()
        End If
        ResultListBox.Items.Add("===========================================================================")
        ResultListBox.Items.Add("SQL文連続実行完了  成功  件数=" & wkCnt)
        Return wkCnt

    End Function

    ''' <summary>
    ''' Adds one list item per line of inText, so multi-line statements and error texts stay
    ''' readable in the list.
    ''' </summary>
    Private Sub Log(ByVal inText As String)
        ' 文字列配列を一行ずつListBoxに表示する
        Dim wkText As String()

        wkText = Split(inText, vbNewLine)
        For wkInt As Integer = 0 To wkText.Length - 1
            ResultListBox.Items.Add(wkText(wkInt))

        Next
    End Sub

    ''' <summary>
    ''' Joins every list item with CrLf; both the error log and the log button write files from this
    ''' text.
    ''' </summary>
    Private Function 一覧取得() As String
        Dim wk出力 As String = ""
        For int As Integer = 0 To ResultListBox.Items.Count - 1
            wk出力 = wk出力 & (ResultListBox.Items(int) & vbCrLf)
        Next
        Return wk出力
    End Function

    ''' <summary>
    ''' A line starting with "$(" carries a connection index: for "$(3)UPDATE ...", the ")" is found
    ''' at position 3, Val of the text between gives 3, and the text from position 4 onward goes to
    ''' atStrLeftDell; with no prefix the index is 0. Val gives 0 when that text is not a number.
    ''' </summary>
    Private Sub 一行ずつの処理(ByVal in行 As String, ByRef out間隔 As Integer, ByRef outSql文 As String)
        '///上段に数字（=間隔）があれば取得して実行し下段にある文字列（=アップデート文）を返す
        '///上段にない場合
        '///
        Dim wkBuff As String = ""
        Dim wk間隔 As Integer = 0

        out間隔 = 0
        outSql文 = ""
        wkBuff = _sqlTextHelper.AtSQL_CommentCutCR(in行)
        wkBuff = _sqlTextHelper.AtKTrim(wkBuff)
        ' The prefix only counts at the very start of the line, after comment removal and
        ' trimming.
        If wkBuff.IndexOf("$(") <> 0 Then
            out間隔 = 0
            outSql文 = wkBuff
        Else
            wk間隔 = wkBuff.IndexOf(")", 2)
            out間隔 = Val(wkBuff.Substring(2, wk間隔 - 2))
            outSql文 = _sqlTextHelper.atStrLeftDell(wkBuff, wk間隔 + 1)
        End If
        outSql文 = _sqlTextHelper.atStrLeftIsDell(outSql文, ";").Trim()

    End Sub
#End Region

#Region "ファイルに暗号化して書き込み"

    ''' <summary>
    ''' Returns 1 after writing the file and 0 when the file name or the text is blank; each line is
    ''' encrypted on its own, so lines and their order are kept.
    ''' </summary>
    Private Function FileSave(ByVal inFile As String, ByVal inText As String) As Integer

        Dim wkEndStr As String
        Dim wkパス As Byte() = ToKeyBytes(パスワード)
        Dim wkStr As String
        Dim wkSar() As String

        ' The text from LoadFileText ends with CrLf, so the last piece is empty and becomes an
        ' empty line in the output.
        wkSar = Split(inText, vbNewLine)
        wkEndStr = ""
        wkStr = ""
        Dim wk暗号文 As String = ""

        'ファイル名指定チェック
        If inFile.Trim() = "" Then
            MessageBox.Show("ファイル名を指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
        'データ存在チェック
        If inText.Trim() = "" Then
            MessageBox.Show("暗号化する中身が、空です。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        Dim wkint As Integer
        For wkint = 0 To wkSar.Length - 1
            wk暗号文 = EncryptLines(wkSar(wkint), wkパス, 0)
            wkEndStr = wkEndStr & wk暗号文 & vbCrLf
            ResultListBox.Items.Add(wk暗号文)
            ResultListBox.Refresh()
        Next

        '        wkEndStr から ファイルを作る
        Dim wkDir As String
        Dim 第一 As String
        Dim 拡張子部 As String
        wkDir = IO.Path.GetDirectoryName(inFile)
        第一 = System.IO.Path.GetFileNameWithoutExtension(inFile)
        拡張子部 = System.IO.Path.GetExtension(inFile)
        ' The output keeps the folder and base name of the dropped file but always gets the ".txB"
        ' extension, so the plain source file is not overwritten.
        wkStr = wkDir & "\" & 第一 & ".txB"

        ' ArchiveFile is given the target path and 10 before the file is written.
        _fileHelper.ArchiveFile(wkStr, 10)
        _fileHelper.WriteLog(wkStr, wkEndStr, True, False, "shift_jis")
        MessageBox.Show("暗号化ファイル 作成成功" & vbCrLf & vbCrLf & "作成場所は、元のファイルと同じフォルダです" & vbCrLf & "File=" & wkStr, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return 1
    End Function

    ''' <summary>
    ''' Writes the current SQL text, a separator line and every result list item to Log.txt in
    ''' TempFolder, then opens that file with its associated program.
    ''' </summary>
    Private Sub Lbx結果_Log出力(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogFileButton.Click
        Dim can連結 As String
        Dim can既存 As String
        Dim wkパス As String
        can既存 = SqlTextBox.Text

        wkパス = TempFolder & "\" & "Log.txt"
        _fileHelper.ArchiveFile(wkパス, 10)
        can連結 = 一覧取得()
        can既存 = can既存 & vbCrLf & "＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠" & vbCrLf & can連結
        _fileHelper.WriteLog(wkパス, can既存, True, False, "shift_jis")

        ClsAtFileIO.at関連付け起動(wkパス)
    End Sub

#End Region

End Class
