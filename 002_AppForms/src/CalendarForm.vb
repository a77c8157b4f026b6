''' <summary>
''' A pop-up date picker that shows three consecutive months in three read-only grids and reports
''' the chosen day through public fields. The caller sets DefaultDate (a YYYYMMDD integer) or
''' SavedDate (text read by the CalendarConverter) before the form loads. Load turns one of them
''' into the highlighted date and the middle month. The paging handlers move that month and redraw
''' every grid through カレンダー表示, カレンダー履行 and 描画選択日付連動. OK, leaving the date box by keyboard, or a
''' double-click sets SelectedDate and DateConfirmed and hides the form; when the form closes,
''' FormClosing either clears the outputs or writes SavedDate back through the converter.
''' </summary>
Public Class CalendarForm

    ' 入力項目
    Public DefaultDate As Integer = 0
    ''' <summary>
    ''' Caller-supplied converter text; when non-empty it takes precedence over DefaultDate and
    ''' switches the month labels to the converter's format. On a confirmed close it is overwritten
    ''' with the converter's text for SelectedDate; otherwise it is emptied.
    ''' </summary>
    Public SavedDate As String = ""

    ' 出力項目
    Public SelectedDate As Integer = 0
    ''' <summary>
    ''' Set to 1 by OK, by leaving the date box with the keyboard, or by a double-click; Load resets
    ''' it to 0.
    ''' </summary>
    Public DateConfirmed As Integer = 0

    ' 내부 저장항목
    Private Const dataGridViewCount As Integer = 3
    ''' <summary>
    ''' The date shown in the box and highlighted, kept apart from 表示基準日付 so that paging months does
    ''' not lose the selection.
    ''' </summary>
    Private 表示初期日付 As Integer = 0
    ''' <summary>
    ''' Month anchors for grids 1 to 3, stored at indexes 0 to 2; the click handlers add the clicked
    ''' day number to these to rebuild a full date.
    ''' </summary>
    Private 表示開始日付(3) As Integer
    ''' <summary>
    ''' Month shown in the middle grid; the other two grids show the month before and the month
    ''' after it.
    ''' </summary>
    Private 表示基準日付 As Integer = 0
    Dim 週跨基属性 As String = "MonthCalendar3M" ' 속성 텍스트

    ''' <summary>
    ''' True when the form started from SavedDate; selects the converter's label format in カレンダー履行.
    ''' </summary>
    Private 初期表示済 As Boolean = False

    ''' <summary>
    ''' Cell-size basis for DGV初期化, captured once in Load from the designer layout.
    ''' </summary>
    Private pnlWidth As Integer = 0
    Private pnlHeight As Integer = 0
    ''' <summary>
    ''' Every holiday lookup and converter label goes through this object, so it must exist before
    ''' the first redraw.
    ''' </summary>
    Private dao月度 As CalendarConverter

    ' **************************************************************************************************
    ' **************************************************************************************************
    ' **************************************************************************************************
    Private Sub CalendarForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A missing or impossible DefaultDate, such as 0 or 20240231, falls back to today.
        If 初期化チェック日付(DefaultDate) = False Then
            DefaultDate = 当日取得()
        End If

        画面位置移動(Me)

        Me.TopMost = True

        ' The height is the gap between the middle label's bottom and the OK button's top; both
        ' values must be read before any DGV初期化 call.
        pnlWidth = Me.ThirdMonthGrid.Width
        pnlHeight = OkButton.Top - SecondMonthLabel.Top - SecondMonthLabel.Height

        ' Lets the form's KeyDown and KeyPress see Enter before the focused control does.
        Me.KeyPreview = True

        ' Built before the first redraw because カレンダー履行 calls it for holidays and labels.
        dao月度 = New CalendarConverter(129, 20000101, 20291231, "")

        If SavedDate <> "" Then
            表示初期日付 = dao月度.ParseEraDate(SavedDate, 99) 'YYYYMMDD
            初期表示済 = True
        Else
            表示初期日付 = DefaultDate 'YYYYMMDD
            初期表示済 = False
        End If

        ' Either source is clamped to this window, so any value outside 19000101..20300101, 0
        ' included, becomes today.
        If 表示初期日付 < 19000101 Or 表示初期日付 > 20300101 Then
            表示初期日付 = 当日取得()
        End If

        表示基準日付 = 表示初期日付
        カレンダー表示(表示基準日付)
        ' The box is filled before the highlighting step, e.g. 20240507 shows as 2024/05/07.
        SelectedDateBox.Text = 文字変換日付(表示初期日付, True)
        描画選択日付連動(表示初期日付)
        ' Reset after カレンダー表示, which writes DefaultDate into SelectedDate, so a fresh form reports
        ' nothing until the user confirms.
        SelectedDate = 0
        DateConfirmed = 0

    End Sub

    '********************************************************************************************************************************************
    Private Sub CalendarForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' An unconfirmed close leaves the caller with 0 and an empty string.
        If DateConfirmed = 0 Then
            SelectedDate = 0
            SavedDate = ""
        Else
            ' A confirmed date is handed back as converter text, so a later showing can start from
            ' SavedDate.
            SavedDate = dao月度.FormatKey(SelectedDate, 1)
        End If

        dao月度 = Nothing

    End Sub

    '********************************************************************************************************************************************
    Private Sub CalendarForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Enter Then
            Dim ac As Boolean
            ' Matches on control Names: inside the three grids Enter is left alone; elsewhere it
            ' moves focus like Tab.
            Select Case Me.ActiveControl.Name
                Case "DGVMonthCalendar01"
                Case "DGVMonthCalendar02"
                Case "DGVMonthCalendar03"
                Case Else
                    ' Focus moves forward unless the modifiers are exactly Shift, so
                    ' Ctrl+Shift+Enter still moves forward.
                    ac = e.Modifiers <> Keys.Shift
                    Me.SelectNextControl(Me.ActiveControl, ac, True, True, True)
                    e.Handled = True
            End Select

        End If

    End Sub

    '********************************************************************************************************************************************
    Private Sub CalendarForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Pairs with KeyDown: outside the grids the carriage-return character is swallowed so it
        ' does not reach the focused control.
        If e.KeyChar = ControlChars.Cr Then
            Select Case Me.ActiveControl.Name
                Case "DGVMonthCalendar01"
                Case "DGVMonthCalendar02"
                Case "DGVMonthCalendar03"
                Case Else
                    e.Handled = True
            End Select
        End If
    End Sub

    '********************************************************************************************************************************************
    ' 過去ボタンクリック
    Private Sub PreviousButton_Click(sender As Object, e As EventArgs) Handles PreviousButton.Click
        表示基準日付 = 日付加算(表示基準日付, -1)

        カレンダー表示(表示基準日付)
        ' Lets pending repaint work run before the stored date is highlighted again, which happens
        ' only if its month is still on screen.
        Application.DoEvents()
        描画選択日付連動(表示初期日付)

    End Sub

    ' 未来ボタンクリック
    Private Sub NextButton_Click(sender As Object, e As EventArgs) Handles NextButton.Click
        表示基準日付 = 日付加算(表示基準日付, 1)

        カレンダー表示(表示基準日付)
        Application.DoEvents()
        描画選択日付連動(表示初期日付)

    End Sub

    ' ラベル① クリック
    Private Sub FirstMonthLabel_Click(sender As Object, e As EventArgs) Handles FirstMonthLabel.Click
        表示基準日付 = 日付加算(表示基準日付, -3)

        カレンダー表示(表示基準日付)
        Application.DoEvents()
        描画選択日付連動(表示初期日付)
    End Sub

    ' ラベル③ クリック
    Private Sub ThirdMonthLabel_Click(sender As Object, e As EventArgs) Handles ThirdMonthLabel.Click
        表示基準日付 = 日付加算(表示基準日付, 3)

        カレンダー表示(表示基準日付)
        Application.DoEvents()
        描画選択日付連動(表示初期日付)
    End Sub


    ' 決定ボタン
    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        ' The typed text is parsed and checked first; e.g. 2024/02/30 fails, and the form stays
        ' open with nothing set.
        If 初期化チェック日付(データ変換日付(SelectedDateBox.Text)) = False Then Return
        DateConfirmed = 1
        SelectedDate = データ変換日付(SelectedDateBox.Text)
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    ' キャンセルボタン
    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles btnキャンセル.Click
        ' データは出力しない情報
        SelectedDate = 0
        ' DateConfirmed is not touched here; FormClosing relies on it to decide whether to clear
        ' or keep SavedDate.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ' DataGridView カレンダー格納用DGV取得
    Private Function dgvCalendar取得(ByVal intIndex As Integer) As System.Windows.Forms.DataGridView
        ' Looks the grid up by Name among the form's direct child controls, e.g. index 2 gives
        ' DGVMonthCalendar02; a name that is not found yields Nothing.
        Dim DGVCalendarName As String = "DGVMonthCalendar0"
        DGVCalendarName = DGVCalendarName & intIndex.ToString
        Return DirectCast(Me.Controls(DGVCalendarName), System.Windows.Forms.DataGridView)

    End Function

    ' DataGridView カレンダー月度 LABEL格納用取得
    Private Function lbl月度取得(ByVal intIndex As Integer) As System.Windows.Forms.Label
        ' Same lookup for the month labels lbl月度01 to lbl月度03.
        Dim lbl月度名 As String = "lbl月度0"
        lbl月度名 = lbl月度名 & intIndex.ToString
        Return DirectCast(Me.Controls(lbl月度名), System.Windows.Forms.Label)

    End Function

    ' ====================================================================================================
    Private Sub カレンダー表示(ByVal dtm As Integer)

        ' LABEL初期化
        lbl月度取得(1).Text = ""
        lbl月度取得(2).Text = ""
        lbl月度取得(3).Text = ""

        ' DGV初期化
        DGV初期化(dgvCalendar取得(1))
        DGV初期化(dgvCalendar取得(2))
        DGV初期化(dgvCalendar取得(3))

        SelectedDate = DefaultDate
        ' Every redraw first sets SelectedDate to DefaultDate; an out-of-window base is redrawn
        ' from today, the same window Load uses.
        If dtm < 19000101 Or dtm > 20300101 Then
            dtm = 当日取得()
        End If
        表示開始日付(0) = 日付加算(dtm, -1)
        表示開始日付(1) = dtm
        表示開始日付(2) = 日付加算(dtm, 1)

        ' Grid n always shows 表示開始日付(n-1); e.g. base 20240517 gives April, May and June 2024.
        Call カレンダー履行(1, 表示開始日付(0), "")
        Call カレンダー履行(2, 表示開始日付(1), "")
        Call カレンダー履行(3, 表示開始日付(2), "")

        dgvCalendar取得(1).Refresh()
        dgvCalendar取得(2).Refresh()
        dgvCalendar取得(3).Refresh()

    End Sub

    ' 日付欄描画
    Private Function カレンダー履行(ByVal intIndex As Integer, ByVal 開始日付 As Integer, ByVal 選択方向 As String) As Integer
        Dim r As Integer
        Dim col As Integer
        Dim prevMonth As Integer
        Dim nextMonth As Integer
        Dim startCol As Integer  ' 出し始め日数
        Dim eday As Integer ' 最終日

        Dim gdt As DataGridView = dgvCalendar取得(intIndex)

        開始日付 = Int(開始日付 / 100) * 100 + 1   'YYYYMM01 に設定
        prevMonth = 日付加算(開始日付, -1)    ' 前月
        nextMonth = 日付加算(開始日付, 1)     ' 翌月
        ' The last day is the first of the next month minus one day, e.g. 20240201 gives 20240301
        ' and then 20240229.
        eday = 日付加算日数(日付加算(開始日付, 1), -1)

        ' 週落位置取得
        Dim firstWeekday As Integer = getDayOfWeek(開始日付)

        r = 0
        col = 0
        Dim 休日種別 As Integer = 0

        '//////////////////////////////////////////////////////////////////////////////////////////////
        If firstWeekday = 1 Then
            ' Weekday counts Sunday=1 to Saturday=7, but column 0 is Monday. So Sunday maps to
            ' column 6 and the rest to firstWeekday-2; e.g. a month starting on Wednesday (4) fills from
            ' column 2.
            startCol = 6 ' 月曜日に若番
        Else
            startCol = firstWeekday - 2  ' 月曜日に若番
        End If

        r = 0
        ' col is the column and r the week row. The day loop below steps the YYYYMMDD integer
        ' directly, which works because both ends lie in the same month.
        col = startCol

        ' 当月分追加
        For i As Integer = 開始日付 To eday
            ' Wraps after Sunday. A 31-day month starting on Sunday begins at column 6 of row 0
            ' and ends in row 5, so six rows are the most any month needs.
            If col > 6 Then
                r = r + 1
                col = 0
            End If
            休日種別 = 休日チェック(i)
            ' The cell holds only the day number as text, e.g. 20240507 becomes "7"; the click
            ' handlers read it back with Val.
            gdt(col, r).Value = Str(i Mod 100).Trim

            Select Case 休日種別
                Case 2, 3
                    gdt(col, r).Style.ForeColor = Color.Red
                Case 1
                    gdt(col, r).Style.ForeColor = Color.Green
                Case Else
                    gdt(col, r).Style.ForeColor = Color.Black
            End Select

            col = col + 1
        Next

        '//////////////////////////////////////////////////////////////////////////////////////////////
        ' 当月分 月度 印字
        lbl月度取得(intIndex).Text = データ変換月度再表示(開始日付)

        ' Replaces the text written just above: a form started from SavedDate labels its months
        ' through the converter instead.
        If 初期表示済 = True Then
            lbl月度取得(intIndex).Text = dao月度.FormatKey(開始日付, 25)
        Else
            lbl月度取得(intIndex).Text = データ変換月度再表示(開始日付)
        End If

        gdt.Refresh()
        Return 1
    End Function

    ' DataGridViewの初期設定＋日付の当時を設定
    Private Sub DGV初期化(ByRef gdt As System.Windows.Forms.DataGridView)
        Dim i As Integer
        ' Using / on integers yields a Double that is rounded when stored, e.g. a width of 300
        ' gives 42.857, stored as 43, so seven columns take 301.
        Dim wc As Integer = pnlWidth / 7 '週行幅計算
        ' Row height is one seventh of the panel height, e.g. 210 gives rows of 30.
        Dim rh As Integer = pnlHeight / 7 'マス目身長

        Dim emptyRow(6) As String
        emptyRow(0) = ""
        emptyRow(1) = ""
        emptyRow(2) = ""
        emptyRow(3) = ""
        emptyRow(4) = ""
        emptyRow(5) = ""
        emptyRow(6) = ""

        ' Appends six empty rows on every call, one per possible week row.
        For i = 0 To 5 ' MAX 6週
            gdt.Rows.Add(emptyRow) ' 配置行列数を FORで反復
        Next

        For r As Integer = 0 To gdt.RowCount - 1 Step 1
            gdt.Rows(r).Height = rh
        Next

        gdt.ScrollBars = ScrollBars.None
        gdt.RowHeadersVisible = False
        gdt.CellBorderStyle = DataGridViewCellBorderStyle.None

        ' それぞれの行列各々 幅と初期値設定
        For w As Integer = 0 To gdt.ColumnCount - 1 Step 1
            gdt.Columns(w).Width = wc
            gdt.Columns(w).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            For r As Integer = 0 To gdt.RowCount - 1 Step 1
                gdt(w, r).Value = ""
            Next
        Next w
        ' Read-only stops typing into day cells, while clicks still select them.
        gdt.ReadOnly = True

        ' DGVMonthCalendar選択初期化
        gdt.ClearSelection()
        gdt.Refresh()

    End Sub

    ' 3Month データグリッドビュー セルクリック時
    Private Sub MonthGrid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles FirstMonthGrid.CellClick, SecondMonthGrid.CellClick, ThirdMonthGrid.CellClick

        ' Header clicks report index -1 and are ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then
            Exit Sub
        End If

        Dim dtg As DataGridView = DirectCast(sender, System.Windows.Forms.DataGridView)
        Dim name As String = dtg.Name
        Dim 基準字 As String = "DGVMonthCalendar0"
        ' The grid number is the text after the common prefix, converted implicitly to Integer,
        ' e.g. DGVMonthCalendar03 gives 3.
        Dim 現名称 As Integer = name.Substring(基準字.Length, name.Length - 基準字.Length)
        'i 現クリック時ないのデータグリッド以外選択解除
        For i As Integer = 1 To dataGridViewCount
            ' Only the clicked grid is read; the other two lose their selection, so a single day
            ' stays highlighted across all three.
            If i = 現名称 Then
                Dim 選択日字 As String = dgvCalendar取得(i).Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                選択日字 = 選択日字.Trim
                If 選択日字 <> "" Then
                    ' The date is the grid's month anchor plus the day, e.g. anchor 20240401 and
                    ' cell "15" give 20240415, shown as 2024/04/15. 表示初期日付 follows it, so paging
                    ' highlights it again.
                    SelectedDateBox.Text = 文字変換日付(CInt(Int(表示開始日付(i - 1) / 100) * 100 + Val(選択日字)), True).Trim
                    表示初期日付 = Int(表示開始日付(i - 1) / 100) * 100 + Val(選択日字)
                End If
            Else
                dgvCalendar取得(i).ClearSelection()
                dgvCalendar取得(i).Refresh()
            End If
        Next i
    End Sub

    ' 3Month データグリッドビュー ダブルクリック時
    Private Sub MonthGrid_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles FirstMonthGrid.CellContentDoubleClick, SecondMonthGrid.CellContentDoubleClick, ThirdMonthGrid.CellContentDoubleClick

        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then
            Exit Sub
        End If

        Dim dtg As DataGridView = DirectCast(sender, System.Windows.Forms.DataGridView)
        Dim name As String = dtg.Name
        Dim 基準字 As String = "DGVMonthCalendar0"
        Dim 現名称 As Integer = name.Substring(基準字.Length, name.Length - 基準字.Length)

        Dim 選択日字 As String = dgvCalendar取得(現名称).Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        Dim 選択日付 As Integer
        選択日字 = 選択日字.Trim

        ' Same date arithmetic as the single click. A blank cell gives 0, and the form is still
        ' confirmed and hidden with that value.
        If 選択日字 <> "" Then
            選択日付 = Int(表示開始日付(現名称 - 1) / 100) * 100 + Val(選択日字)
        Else
            選択日付 = 0
        End If

        SelectedDate = 選択日付
        DateConfirmed = 1

        Me.DialogResult = DialogResult.OK
        Me.Hide()

    End Sub

    ' ラベル②月度
    Private Function データ変換月度再表示(ByVal 日付 As Integer) As String
        Dim 月 As Integer = 0
        Dim 年 As Integer = 0

        年 = Int(日付 / 100)
        月 = 年 Mod 100
        年 = 年 / 100

        ' For 20240501: 202405 gives month 5, and 2024.05 is stored as year 2024. The month is
        ' space-padded to two characters, giving 2024年  5月.
        Return Str(年).Trim & "年 " & 右文字切出し("   " & Str(月).Trim, 2) & "月"
    End Function

    ' 休日種別 0：平日(黒) 1：土曜日(緑) 2,3：休日(赤)
    Private Function 休日チェック(ByVal 年月日 As Integer) As Integer

        ' A status of 1 forces black and 3 forces red regardless of the weekday. Case 2 has no
        ' body, so a 2 leaves the Select and continues to the checks below like any other value.
        Select Case 日付種別(年月日)
            Case 1
                Return 0
            Case 2
            Case 3
                Return 3
        End Select

        ' Next, a weekday holiday flagged by the converter is red, then Saturday (Weekday 7) is
        ' green; Sunday has no case here.
        If 休日種別(年月日) = 2 Then
            Return 2
        End If

        Dim 曜日 As Integer = getDayOfWeek(年月日)
        Select Case 曜日
            Case 7 ' 土曜日
                Return 1
        End Select

        Return 0

    End Function

    ' 日付種別取得
    Private Function 日付種別(ByVal 年月日 As Integer) As Integer
        Return dao月度.GetHolidayStatus(年月日, 0)
    End Function

    ' 休日種別取得 2：休日 0：その他
    Private Function 休日種別(ByVal 年月日 As Integer) As Integer
        If dao月度.IsWeekdayHoliday(年月日, 0) = 1 Then
            Return 2
        End If
        Return 0
    End Function

    ' 選択日付 選択処理
    Private Sub 描画選択日付連動(ByVal 選択日付値 As Integer)
        Dim 現在値 As Integer = 0

        ' Only a grid whose YYYYMM matches is scanned, e.g. 20240415 matches anchor 20240401
        ' because both give 202404.
        For r As Integer = 0 To dataGridViewCount - 1
            If Int(表示開始日付(r) / 100) = Int(選択日付値 / 100) Then
                Dim 日 As Integer = 選択日付値 Mod 100
                Dim gdt As DataGridView = dgvCalendar取得(r + 1)
                For i As Integer = 0 To gdt.ColumnCount - 1
                    For j As Integer = 0 To gdt.RowCount - 1
                        現在値 = Val(gdt.Item(i, j).Value)
                        If 現在値 = 日 Then
                            gdt.CurrentCell = gdt.Rows(j).Cells(i)
                        End If
                    Next j
                Next i
            End If
        Next r

    End Sub

    ' カレンダーデフォルトPOP位置設定
    Private Sub 画面位置移動(ByRef fmm As Form)
        ' Puts the form's top edge at the mouse pointer and centres it horizontally on it, then
        ' pushes it back inside the working area's width and height.
        Dim SPos As Point = Cursor.Position
        Dim sy As Integer = Screen.GetWorkingArea(fmm).Height
        Dim sx As Integer = Screen.GetWorkingArea(fmm).Width

        Dim Gx As Integer = SPos.X
        Dim Gy As Integer = SPos.Y

        fmm.Top = Gy
        fmm.Left = Gx - fmm.Width / 2

        If fmm.Top < 0 Then fmm.Top = 0
        If fmm.Left < 0 Then fmm.Left = 0

        If fmm.Left + fmm.Width > sx Then fmm.Left = sx - fmm.Width
        If fmm.Top + fmm.Height > sy Then fmm.Top = sy - fmm.Height

    End Sub

    ' 当日日付を取得する
    Private Function 当日取得() As Integer
        ' Today as an integer, e.g. "20240517" becomes 20240517.
        Return 日付データ変換(DateTime.Now.ToString("yyyyMMdd"))
    End Function

    ' 日付データ変換(日付データ数値)
    Private Function 日付データ変換(ByVal 文字入力 As String) As Integer
        Dim ret As Integer
        Try
            ' For a String, = Nothing is also true for "", so empty input returns 0 directly. Text
            ' with no leading digit filters to "", and the CInt exception also yields 0.
            If 文字入力 = Nothing Then
                ret = 0
            Else
                文字入力 = 数値データ取得(文字入力)
                ' Only the leading numeric part survives, e.g. "2024/05/17" gives 2024.
                ret = CInt(文字入力)
            End If
        Catch ex As Exception
            ret = 0
        End Try

        Return ret

    End Function

    ' 日付データ変換
    Private Function 日付データ変換(ByVal 文字入力 As Object) As Integer
        Dim ret As Integer
        Dim wk As String = ""
        Try
            If 文字入力 = Nothing Then
                ret = 0
            Else
                ' After ToString this follows the same filter and conversion as the String
                ' overload.
                wk = 文字入力.ToString
                wk = 数値データ取得(wk)
                ret = CInt(wk)
            End If
        Catch ex As Exception
            ret = 0
        End Try

        Return ret

    End Function

    ' 数値文字のみ取得
    Private Function 数値データ取得(ByVal 文字入力 As String) As String
        Dim 文字列 As String = ""
        Dim 文字 As String = ""
        Dim 小数点区切 As Boolean = False
        Dim 年表示区切 As Boolean = False
        ' 文字列を１文字ずつ数値取り出し
        For i As Integer = 0 To 文字入力.Length - 1
            文字 = 文字入力.Substring(i, 1)
            ' Copies characters until the first one that is not a digit, comma, minus or dot.
            ' Commas are dropped, and a second minus or a second dot also ends the copy, e.g.
            ' "1,234.5x" gives "1234.5".
            Select Case 文字
                Case "0"
                    文字列 &= 文字
                Case "1"
                    文字列 &= 文字
                Case "2"
                    文字列 &= 文字
                Case "3"
                    文字列 &= 文字
                Case "4"
                    文字列 &= 文字
                Case "5"
                    文字列 &= 文字
                Case "6"
                    文字列 &= 文字
                Case "7"
                    文字列 &= 文字
                Case "8"
                    文字列 &= 文字
                Case "9"
                    文字列 &= 文字
                Case "-"
                    ' マイナス記号は1回のみ有効
                    If 小数点区切 = False Then
                        文字列 &= 文字
                        小数点区切 = True
                    Else
                        Return 文字列
                    End If
                Case ","
                    ' カンマは読み飛ばし
                    Continue For
                Case "."
                    If 年表示区切 = False Then
                        文字列 &= 文字
                        年表示区切 = True
                    Else
                        Return 文字列
                    End If
                Case Else
                    Return 文字列
            End Select
        Next
        Return 文字列

    End Function

    ' 月度加算
    Private Function 日付加算(ByVal val As Integer, ByVal addmon As Integer) As Integer
        Dim ret_val As Integer
        Try
            ' The integer date is turned into #m/d/yyyy# text and parsed with the invariant
            ' culture; any failure returns today instead.
            Dim 日付 As DateTime = DateTime.Parse(数値日付取得(val), Globalization.CultureInfo.InvariantCulture)
            日付 = 日付.AddMonths(addmon)
            ' AddMonths keeps the day where it can and otherwise uses the month's last day, e.g.
            ' 20240131 plus one month gives 20240229.
            ret_val = 日付データ変換(日付.ToString("yyyyMMdd"))
        Catch ex As Exception
            ret_val = Me.当日取得()
        End Try
        Return ret_val

    End Function

    Private Function データ変換日付(ByVal 文字入力 As String) As Integer
        Dim dtStr1 As String
        Dim dtStr2 As String
        Dim dtStr3 As String

        ' 月度情報取得
        dtStr1 = 文字列項目取得(文字入力, "/")
        ' Splits Y/M/D text: the year is before the first slash, the month sits between the first
        ' and second slash, and the day is after the last slash, e.g. "2024/05/17" gives 20240517.
        dtStr3 = 右項目取得(文字入力, "/")
        dtStr2 = 文字列項目取得(dtStr3, "/")
        ' With one slash, e.g. "2024/05", the day part is empty, the result is 20240500, and
        ' validation rejects it.
        dtStr3 = 左項目取得_最後に出現(dtStr3, "/")

        ' 月度情報取得
        Return 日付データ変換(dtStr1) * 10000 + 日付データ変換(dtStr2) * 100 + 日付データ変換(dtStr3)
    End Function

    ' 日付データ変換
    Private Function 数値日付取得(ByVal 数値入力 As Integer) As String
        Dim y As Integer
        Dim m As Integer
        Dim d As Integer

        ' Integer-assigned / results are rounded, yet they still give the whole part because the
        ' remainders stay small: 20241231 gives 2024.1231, stored as 2024, and 1231/100 gives
        ' 12.31, stored as 12.
        y = 数値入力 / 10000
        m = (数値入力 Mod 10000) / 100
        d = 数値入力 Mod 100

        ' Month-first text in date-literal style, e.g. 20240517 gives #5/17/2024#.
        Return "#" & m.ToString() & "/" & d.ToString & "/" & y.ToString & "#"

    End Function

    ' 左項目取得(項目文字列, (lit) + 文字列key値, (Str_Nm) + 文字列)
    Private Function 文字列項目取得(ByVal 項目文字列 As String, ByVal str文字列 As String) As String
        Dim ret As String

        ' key値位置取得
        Dim lit As Integer = 項目文字列.ToUpper.IndexOf(str文字列.ToUpper)
        ' Separator matching ignores case via ToUpper. With no separator the whole text is
        ' returned; otherwise the text before the first separator.
        If lit < 0 Then
            Return 項目文字列
        Else
            ret = 左項目取得(項目文字列, lit)
        End If

        Return ret

    End Function

    ' 左項目取得(項目文字列, (lit) + 文字列key値, (Str_Nm) + 文字列)
    Private Function 左項目取得(ByVal 項目文字列 As String, ByVal lit As Integer) As String
        If lit < 0 Then
            Return ""
        End If

        ' key値位置取得
        If 項目文字列.Length < lit Then
            Return 項目文字列
        End If

        Return 項目文字列.Substring(0, lit)

    End Function

    ' 日数加算
    Private Function 日付加算日数(ByVal val As Integer, ByVal addmon As Integer) As Integer
        Dim ret_val As Integer
        Try
            ' Same parse and fallback path as 日付加算 but with AddDays; called with -1 to step back
            ' from the next month's first day.
            Dim 日付 As DateTime = DateTime.Parse(Me.数値日付取得(val), Globalization.CultureInfo.InvariantCulture)
            日付 = 日付.AddDays(addmon)
            ret_val = 日付データ変換(日付.ToString("yyyyMMdd"))
        Catch ex As Exception
            ret_val = Me.当日取得()
        End Try
        Return ret_val

    End Function

    ' 曜日取得
    Private Function getDayOfWeek(ByVal val As Integer) As Integer
        Try
            Dim 日付 As DateTime = DateTime.Parse(数値日付取得(val), Globalization.CultureInfo.InvariantCulture)
            ' Weekday counts Sunday as 1 through Saturday as 7; a parse failure returns 1, which
            ' カレンダー履行 places in the Sunday column.
            Return Weekday(日付, FirstDayOfWeek.Sunday)
        Catch ex As Exception
            Return 1
        End Try
    End Function

    ' 日付データ変換(日付データ数値)
    Private Function 文字変換日付(ByVal 数値入力 As Integer, Optional 区分 As Boolean = True) As String
        Dim y As Integer
        Dim m As Integer
        Dim d As Integer

        y = 数値入力 / 10000
        m = (数値入力 Mod 10000) / 100
        d = 数値入力 Mod 100
        ' With 区分 True the month and day are zero-padded, e.g. 20240507 gives 2024/05/07;
        ' otherwise it gives 2024/5/7.
        If 区分 = True Then
            Return y.ToString & "/" & 文字数値変換月(m) & "/" & 文字数値変換月(d)
        Else
            Return y.ToString & "/" & m.ToString & "/" & d.ToString
        End If
    End Function

    ' 右項目取得(項目文字列, (lit) + 文字列key値, (Str_Nm) + 文字列)
    Private Function 右文字切出し(ByVal 項目文字列 As String, ByVal len As Integer) As String
        If len < 0 Then
            Return ""
        End If

        ' key値位置取得
        If 項目文字列.Length < len Then
            Return 項目文字列
        End If

        ' Returns the last len characters, e.g. ("   5", 2) gives " 5"; shorter text comes back
        ' whole.
        Return 項目文字列.Substring(項目文字列.Length - len, len)
    End Function

    ' 数値を桁数分の0埋め文字列に変換
    Private Function 数値文字変換(ByVal 数値入力 As Integer, Optional 桁数 As Integer = 2) As String

        Dim max As Integer

        ' The digit count is capped at 8, and the value is clamped to 0..10^digits-1 before
        ' padding, e.g. (7, 2) gives "07" and (123, 2) gives "99".
        If 桁数 > 8 Then
            桁数 = 8
        End If

        max = CInt(10 ^ 桁数) - 1

        If 数値入力 < 0 Then
            数値入力 = 0
        End If

        If 数値入力 > max Then
            数値入力 = max
        End If

        Return 右文字切出し("0000000000" & 数値入力.ToString, 桁数)

    End Function

    ' 2桁文字列変換
    Private Function 文字数値変換月(ByVal 数値入力 As Integer) As String
        Return 数値文字変換(数値入力, 2)
    End Function

    ' 右項目取得(項目文字列, (lit) + 文字列key値, (Str_Nm) + 文字列)
    Private Function 右項目取得(ByVal 項目文字列 As String, ByVal str文字列 As String) As String
        Dim ret As String
        ' key値位置取得
        Dim lit As Integer = 項目文字列.ToUpper.IndexOf(str文字列.ToUpper)
        ' Returns the text after the first separator, or "" when there is none; the Integer
        ' overload below does the cut because lit + Length is an Integer.
        If lit < 0 Then
            Return ""
        Else
            ret = 右項目取得(項目文字列, lit + str文字列.Length)
        End If
        Return ret
    End Function

    ' 右項目取得(項目文字列, (lit) + 文字列key値, (Str_Nm) + 文字列)
    Private Function 右項目取得(ByVal 項目文字列 As String, ByVal lit As Integer) As String
        ' A negative position returns the whole text, and a position beyond the end gives "".
        If lit < 0 Then
            Return 項目文字列
        End If

        ' key値位置取得
        If 項目文字列.Length < lit Then
            Return ""
        End If

        Return 項目文字列.Substring(lit, 項目文字列.Length - lit)

    End Function

    ' 最後に出現際項目取得(項目文字列, (lit) + 文字列key値, (Str_Nm) + 文字列)
    Private Function 左項目取得_最後に出現(ByVal 項目文字列 As String, ByVal str文字列 As String) As String
        Dim ret As String

        ' key値位置取得
        Dim lit As Integer = 項目文字列.ToUpper.LastIndexOf(str文字列.ToUpper)
        ' Returns the text after the last separator, e.g. "2024/05/17" gives "17", and "" when
        ' there is none.
        If lit < 0 Then
            Return ""
        Else
            ret = 右項目取得(項目文字列, lit + str文字列.Length)
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Splits YYYYMMDD with the same rounding division as 数値日付取得 and checks it as a real date, e.g.
    ''' 20240230 is rejected and 0 fails on year 0.
    ''' </summary>
    Private Function 初期化チェック日付(ByVal 日付 As Integer) As Boolean
        Dim 日 As Integer
        Dim 月 As Integer
        Dim 年 As Integer

        年 = 日付 / 10000
        月 = (日付 Mod 10000) / 100
        日 = 日付 Mod 100

        Return 初期化チェック日付(年, 月, 日)

    End Function


    Private Function 初期化チェック日付(ByVal 年 As Integer, ByVal 月 As Integer, ByVal 日 As Integer) As Boolean

        Dim 月度日数 As Integer

        ' The year must lie in 1..9999, the month in 1..12 and the day in 1..days of that month;
        ' year and month are checked first, so DaysInMonth only ever sees valid input.
        If Date.MinValue.Year <= 年 And 年 <= Date.MaxValue.Year Then
        Else
            Return False
        End If

        If Date.MinValue.Month <= 月 And 月 <= Date.MaxValue.Month Then
        Else
            Return False
        End If

        ' 初期日
        月度日数 = DateTime.DaysInMonth(年, 月)


        If Date.MinValue.Day <= 日 And 日 <= 月度日数 Then
        Else
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Fires whenever focus leaves the date box and validation passes. Leaving it by the keyboard
    ''' (Enter moves focus on) confirms the typed date and hides the form; a mouse press elsewhere
    ''' leaves the box to that control's own action (navigation, cell selection, OK, Cancel). An
    ''' impossible date (month 13, day 45) is not confirmed, here or by OK; the form stays open.
    ''' </summary>
    Private Sub SelectedDateBox_Validated(sender As Object, e As EventArgs) Handles SelectedDateBox.Validated
        ' Control.MouseButtons gives the buttons held at the moment focus left, which separates a
        ' mouse exit from a keyboard exit.
        If Control.MouseButtons <> MouseButtons.None Then Return
        If 初期化チェック日付(データ変換日付(SelectedDateBox.Text)) = False Then Return
        DateConfirmed = 1
        SelectedDate = データ変換日付(SelectedDateBox.Text)
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub SelectedDateBox_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles SelectedDateBox.MaskInputRejected

    End Sub

End Class
