''' <summary>
''' A test form that drives a SqlMacroRunner through loading a SQL file, splitting it into
''' statements and parsing input macros, then lets the user view each stage as text in TextDialog.
''' The runner is created once in Load and kept in sqlToken, so every display button shows whatever
''' state the last parse left behind. The remaining buttons try out MaskedTextBox masks,
''' barcode-style input, a calendar dialog and string helpers on the shared ClsAtCom instance.
''' </summary>
Public Class SqlTextForm
    Dim sqlToken As SqlMacroRunner
    Dim builder As New ClsAtCom
    Dim database As New ClsAtODBC
    Dim fileStore As New FileManager
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
#Region " フォームロード"
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sqlToken = New SqlMacroRunner()
        ' Label(1) resolves to the control named "Label1"; if no such control exists the lookup
        ' yields Nothing and setting Width throws.
        Label(1).Width = 100
        MsgBox(SystemInformation.ComputerName)
        MsgBox(My.Computer.Info.OSFullName)

        ' Eight required digits grouped 4-2-2, with "/" shown as the culture's date separator.
        Me.CodeInputBox.Mask = "0000/00/00"

        Me.CurrencyInputBox.Mask = "#,###"
        Me.HiddenDateBox.Mask = "0000/00/00"

    End Sub
#Region " ドラッグアンドドロップ"

    Private Sub Frm_Text_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _
        SqlFileNameBox.DragDrop


        'テキストボックスを取得
        Dim txt As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
        'ドロップされたすべてのファイル名を取得
        'ファイルがドロップされた場合、ドロップされたファイル名を
        'テキスト文字列として取り出す
        '複数ドロップしても取得できるのは1つ目のファイルの名前だけ
        txt.Text = e.Data.GetData(DataFormats.FileDrop)(0)
    End Sub

    ''' <summary>
    ''' Only file drops get the Copy effect; any other data keeps the effect None, so the drop is
    ''' refused and DragDrop never runs.
    ''' </summary>
    Private Sub Frm_Text_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles _
    SqlFileNameBox.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
#End Region
    Private Function Label(ByVal l As Integer) As System.Windows.Forms.Label
        ' Builds the name from the number, e.g. 3 gives "Label3"; the string indexer searches only
        ' this form's direct child controls, not controls inside panels.
        Return CType(Me.Controls("Label" & l.ToString), System.Windows.Forms.Label)
    End Function
#End Region

    Private Sub btnSQL文解析_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParseSqlButton.Click
        Dim i As Integer = 0
        Dim l As String = ""

        i = sqlToken.LoadSqlFile(SqlFileNameBox.Text)

        ' The order matters: statements are split from the loaded file before the input macros are
        ' parsed from them.
        sqlToken.ParseSqlStatements()
        i = sqlToken.ParseInputMacros()
        ' The value from ParseInputMacros is shown as the error count, and any count above zero
        ' opens a dump of the input macros followed by the source header.
        If i > 0 Then
            MessageBox.Show("入力構文の解析で、エラーがありました。" & vbCrLf & vbCrLf & "件数=" & i, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            l = l & sqlToken.BuildInputDump(False)
            l = l & sqlToken.BuildSourceHeader()
            My.Forms.TextDialog.ShowText(l, "", 400, 300)
        End If
        MsgBox("解析 終了")

    End Sub

    Private Sub btnSQL分解表示_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitSqlButton.Click
        Dim l As String = ""
        l = l & sqlToken.BuildSourceHeader()
        My.Forms.TextDialog.ShowText(l, "", 400, 300)
    End Sub

    Private Sub btnSQL実行配列表示_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExecArrayButton.Click
        Dim l As String = ""
        l = l & sqlToken.BuildStatementDump()
        My.Forms.TextDialog.ShowText(l, "", 400, 300)

    End Sub

    Private Sub btn入力構文解析表示_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputSyntaxButton.Click
        Dim l As String = ""
        l = l & sqlToken.BuildInputDump(False)
        My.Forms.TextDialog.ShowText(l, "", 400, 300)

    End Sub

    Private Sub btnValue取出_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetValueButton.Click
        ' Without literals the text holds only the entered digits, e.g. "1234/56/78" reads as
        ' "12345678".
        Me.HiddenDateBox.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
        Dim Text As String = Me.HiddenDateBox.Text
        MsgBox(Text)
    End Sub
    Private Sub btnText取出_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetTextButton.Click
        ' With literals kept, the same entry reads back as "1234/56/78".
        Me.HiddenDateBox.TextMaskFormat = MaskFormat.IncludeLiterals
        Dim Text As String = Me.HiddenDateBox.Text
        MsgBox(Text)

    End Sub

    Private Sub btnセット_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetButton.Click
        Dim Text As String = Me.ValueTextBox.Text.Trim
        MsgBox(Text)
        Me.HiddenDateBox.Text = Text
    End Sub

    Private Sub btnロット取得_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LotFetchButton.Click
        MsgBox(builder.atGetNowYYMMDDHHMMSS())
    End Sub

    Private Sub txtBarCode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BarCodeBox.KeyUp
        ' Enter ends one entry: its text is shown, then the box is cleared and refocused for the
        ' next one.
        If e.KeyCode = Keys.Enter Then
            MsgBox(Me.BarCodeBox.Text)
            Me.BarCodeBox.Text = ""
            Me.BarCodeBox.Focus()

        End If

    End Sub

    Private Sub btnカレンダー_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalendarButton.Click
        Dim s As CalendarForm = New CalendarForm
        Dim d As Integer = 0

        ' The numeric form of the date text becomes the calendar default only when it is above
        ' 1000; otherwise DefaultDate is left unset.
        If builder.at日付文字数値化(DateTextBox.Text) > 1000 Then
            s.DefaultDate = builder.at日付文字数値化(DateTextBox.Text)
        End If
        s.ShowDialog()
        ' The same above-1000 test decides whether a selection is written back; Dispose is needed
        ' because a form shown with ShowDialog is not disposed on close.
        If s.SelectedDate > 1000 Then
            DateTextBox.Text = s.SelectedDate.ToString
        End If
        s.Dispose()


    End Sub

    Private Sub txtBarCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BarCodeBox.TextChanged

    End Sub

    Private Sub btnトークン取出_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetTokenButton.Click
        ' "=" separates a key from its value and ";" separates the pairs in the connection string
        ' text.
        MsgBox(builder.atGetKeyValue(ConnectionStringBox.Text, KeyWordBox.Text, "=", ";"))
    End Sub

    Private Sub btnファイル不正文字表示_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InvalidCharsButton.Click
        MsgBox(IO.Path.GetInvalidFileNameChars())

    End Sub

    Private Sub btnat単語調査_前加工_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WordAnalyzeButton.Click
        MsgBox(builder.AtSQL_単語調査前加工(SqlFileNameBox.Text, "'", True))
    End Sub

    Private Sub Btn文字列置換_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplaceStringButton.Click
        ' The source, search and replacement boxes feed atReplaceLS, and its result overwrites
        ' ReplaceResultBox.
        ReplaceResultBox.Text = builder.atReplaceLS(ReplaceSourceBox.Text, ReplaceSearchBox.Text, ReplaceCharBox.Text)
    End Sub
End Class
