''' <summary>
''' Edits print layout settings for a caller that fills the public fields, shows the form and reads
''' the fields back after it closes. Load copies the fields into the controls, and the OK button
''' parses the controls back into the fields, so a new setting needs both sides changed together.
''' ResultCode reports the outcome: 1 for OK, 0 for cancel or a declined close, and 9 for the reset
''' button. Margins and line height are held in units four times those shown in the text boxes.
''' </summary>
Friend Class PrintSettingsForm

    Public ResultCode As Integer = 0
    Public MaxColumnChars As Integer = 30 '初期値として 30 を設定します.
    Public Landscape As Boolean = True
    Public SelectedPaperSizeIndex As Integer = 0
    Public FontSize As Integer = 10
    Public DecimalDigits As Integer = 0
    Public LineHeight As Integer = 20
    Public BarCodeSupportText As String = ""
    Public LeftMargin As Integer = 28
    Public RightMargin As Integer = 28
    Public TopMargin As Integer = 28
    Public BottomMargin As Integer = 28
    Public VersionText As String = ""
    ''' <summary>
    ''' Turns text and division results into integers for the position, margin and size values.
    ''' </summary>
    Protected _numberParser As New ClsAtCom


    Private Sub FrmTablePrint印刷設定_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim workingHeight As Integer
        Dim workingWidth As Integer

        'ワーキングエリアのサイズを取得する.

        workingWidth = System.Windows.Forms.SystemInformation.WorkingArea.Width
        workingHeight = System.Windows.Forms.SystemInformation.WorkingArea.Height

        'フォームの表示位置を決定する.

        Me.Location = New System.Drawing.Point(_numberParser.atCInt((workingWidth - Me.Width) / 2), _numberParser.atCInt((workingHeight - Me.Height) / 2))

        ' Counts as cancel until a button sets another code.
        ResultCode = 0

        LandscapeCheckBox.Checked = Landscape
        PaperSizeComboBox.SelectedIndex = SelectedPaperSizeIndex
        MaxColumnCharsTextBox.Text = MaxColumnChars.ToString
        FontSizeTextBox.Text = FontSize.ToString
        DecimalDigitsTextBox.Text = DecimalDigits.ToString
        ' Shown in quarters, so 20 shows as 5; CInt rounds a half to even, so 22 (5.5) shows as 6.
        LineHeightTextBox.Text = Trim(Str(CInt(LineHeight / 4)))
        BarCodeSupportLabel.Text = BarCodeSupportText

        ' Str puts a space before positive numbers, which Trim removes; without CInt a margin of
        ' 30 shows as 7.5.
        LeftMarginTextBox.Text = Trim(Str(LeftMargin / 4))
        RightMarginTextBox.Text = Trim(Str(RightMargin / 4))
        TopMarginTextBox.Text = Trim(Str(TopMargin / 4))
        BottomMarginTextBox.Text = Trim(Str(BottomMargin / 4))

        VersionLabel.Text = VersionText
        ' The runtime the assembly was built against, shown beside the runtime actually running
        ' it.
        BuildVersionLabel.Text = "B= " & System.Reflection.Assembly.GetExecutingAssembly().ImageRuntimeVersion
        MachineVersionLabel.Text = "M= " & System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion

    End Sub

    Private Sub FrmTablePrint印刷設定_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Runs on every close, including after OK, cancel and reset. Answering No keeps the form
        ' open and sets ResultCode to 0, but fields already written by OK keep their new values.
        If MessageBox.Show("閉じますか?", "確認", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            e.Cancel = True
            ResultCode = 0
        Else
            ' DialogResult.Yes
            Me.Hide()
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click

        ' Entries are in the same quarter units shown on load, so entering 7 stores 28.
        LeftMargin = _numberParser.atCInt(LeftMarginTextBox.Text) * 4 '用紙の左 緩衝スペース
        RightMargin = _numberParser.atCInt(RightMarginTextBox.Text) * 4 '用紙の右 緩衝スペース
        TopMargin = _numberParser.atCInt(TopMarginTextBox.Text) * 4 '用紙の上 緩衝スペース
        BottomMargin = _numberParser.atCInt(BottomMarginTextBox.Text) * 4 '用紙の下 緩衝スペース

        Landscape = LandscapeCheckBox.Checked
        ' The item shown: under Mono, Return in the box's text part leaves SelectedIndex -1 (Windows keeps the item).
        SelectedPaperSizeIndex = PaperSizeComboBox.FindStringExact(PaperSizeComboBox.Text)
        MaxColumnChars = _numberParser.atCInt(MaxColumnCharsTextBox.Text)
        FontSize = _numberParser.atCInt(FontSizeTextBox.Text)
        DecimalDigits = _numberParser.atCInt(DecimalDigitsTextBox.Text)
        LineHeight = _numberParser.atCInt(LineHeightTextBox.Text) * 4

        ' Set before Close, so the caller sees 1 unless the close prompt is declined.
        ResultCode = 1

        Me.Close()

        Exit Sub


    End Sub


    Private Sub btnキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click

        ResultCode = 0

        Me.Close()

        Exit Sub

    End Sub


    Private Sub btn設定を戻す_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click

        ' Only the code changes here; the fields keep their values, so acting on 9 is left to the
        ' caller.
        ResultCode = 9

        Me.Close()

        Exit Sub


    End Sub

End Class
