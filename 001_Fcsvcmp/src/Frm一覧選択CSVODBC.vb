''' <summary>
''' Shows CSV text in a read-only grid so the user can pick one row, then hands back that row's cell
''' values and a result code. A caller uses one of the three entry methods, which copy their
''' arguments into the form's fields and then show the form. The Load handler reads those fields to
''' size, position and fill the grid, so they must be set before the form is shown. Enter, a
''' double-click or the confirm button all lead to 値を返す, which fills AnsArr, sets pRt to 1 and
''' closes the form. The entry method then copies AnsArr back through pAnsArr and returns pRt.
''' </summary>
Public Class Frm一覧選択CSVODBC
    '戻り値
    Friend Const cRt_キャンセル = 0
    Friend Const cRt_確定 = 1
    Friend Const cRt_設定 = 2
    '引数
    Friend CSVdata As String
    Friend CSV表示順番() As Integer = {}
    Friend CSVDataTypeList() As String = {}
    Friend CSVHeaderList As String() = {}
    ''' <summary>
    ''' These three settings are passed unchanged to the grid loader in Load. Only 表示選択Web changes
    ''' them, to 1 and 0.
    ''' </summary>
    Friend pCSVType As Integer = 0
    Friend pCSVHeader As Integer = 1
    Friend pEscapeType As Integer = 0
    Friend EventType As Integer = 1
    Friend me_caption As String = "一覧選択"
    Friend Me_Width As Integer = 400
    Friend Me_Height As Integer = 300
    '戻り値変数
    Friend pRt As Integer = 0       '戻り値
    Friend AnsArr() As Object = {}        '一覧の単数行選択時　選択された行を返します
    ''' <summary>
    ''' Lower limits for the client area that Resize enforces.
    ''' </summary>
    Const cWidthMin = 300
    Const cHeightMin = 200

    Protected _AtCom As New ClsAtCom
    Protected _AtDGVCSVCom As New ClsAtDGVCSVCom

    Public Function 表示選択(ByVal pCSVData As String, ByRef pAnsArr() As Object, Optional ByVal pTitle As String = "", Optional ByVal pEventType As Integer = 1, Optional ByVal pWidth As Integer = 400, Optional ByVal pHeight As Integer = 300) As Integer
        '変数にセット
        CSVdata = pCSVData
        EventType = pEventType
        me_caption = pTitle
        Me_Width = pWidth
        Me_Height = pHeight
        Me.ShowDialog()
        ' ShowDialog has returned, so the form is closed. If it closed without a selection, AnsArr
        ' is still the empty array and pRt is still 0, the cancel value.
        pAnsArr = AnsArr
        ' The form is disposed after its fields are read, so an instance can be shown only once
        ' through this method.
        Me.Dispose()
        表示選択 = pRt
    End Function
    Public Sub 表示選択Show(ByVal pCSVData As String, ByRef pAnsArr() As Object, Optional ByVal pTitle As String = "", Optional ByVal pEventType As Integer = 1, Optional ByVal pWidth As Integer = 400, Optional ByVal pHeight As Integer = 300)
        '変数にセット
        CSVdata = pCSVData
        EventType = pEventType
        me_caption = pTitle
        Me_Width = pWidth
        Me_Height = pHeight
        ' Show returns without waiting, so pAnsArr receives AnsArr as it is now, before the user
        ' picks a row.
        Me.Show()
        pAnsArr = AnsArr
    End Sub
    Public Function 表示選択Web(ByVal pCSVData As String, ByRef pAnsArr() As Object,
                               Optional ByVal pTitle As String = "",
                               Optional ByVal pHeaderListCSV As String = "",
                               Optional ByVal pDataTypeListCSV As String = "",
                               Optional ByVal pEventType As Integer = 1,
                               Optional ByVal pWidth As Integer = 400, Optional ByVal pHeight As Integer = 300) As Integer
        Dim iA1 As String()
        Dim i As Integer
        Dim i1 As Integer

        ' Blank CSV text returns 0, the same as cancel, and the form is never shown.
        If _AtCom.AtSQL_KTrim(pCSVData) = "" Then
            表示選択Web = 0
            Exit Function
        End If
        If pHeaderListCSV.Trim <> "" Then
            ' For example, "Code, Name" becomes {"Code","Name"}. A blank argument leaves the
            ' existing list unchanged.
            iA1 = Split(pHeaderListCSV, ",")
            ReDim CSVHeaderList(iA1.Length - 1)
            For i = 0 To iA1.Length - 1
                CSVHeaderList(i) = iA1(i).Trim
            Next
        End If
        If pDataTypeListCSV.Trim <> "" Then
            iA1 = Split(pDataTypeListCSV, ",")
            ReDim CSVDataTypeList(iA1.Length - 1)
            For i1 = 0 To iA1.Length - 1
                CSVDataTypeList(i1) = iA1(i1).Trim
            Next
        End If
        '変数にセット
        CSVdata = pCSVData
        EventType = pEventType
        me_caption = pTitle
        Me_Width = pWidth
        Me_Height = pHeight
        ''イベントタイプ別の設定
        '１行目をヘッダーとして取り扱う
        ' ⇒場合により１行目のヘッダーの設定と項目の設定は異なるもの
        '　必要であれば一覧抽出項目を取り出してください
        pCSVType = 1
        pCSVHeader = 0
        Me.ShowDialog()
        pAnsArr = AnsArr
        Me.Dispose()
        表示選択Web = pRt
    End Function

    ''' <summary>
    ''' Sizing and positioning run before the grid is filled, so the grid is laid out at the
    ''' requested size.
    ''' </summary>
    Private Sub Frm一覧選択CSVODBC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim lRow As Long
        '-----------------------------------------
        If me_caption.Trim <> "" Then Me.Text = me_caption
        '初期序画面表示
        Call 初期画面表示位置調整()

        'DGVクリア
        dgv.Columns.Clear()
        lblStatusBar.Text = ""

        lRow = _AtDGVCSVCom.DGCSV_ToDGV_FmCSVString(dgv, CSV表示順番, CSVDataTypeList, CSVHeaderList, CSVdata, pCSVType, pCSVHeader, pEscapeType, Me.lblStatusBar, 9)
        ' Read-only makes Enter and a double-click select the row instead of starting an edit.
        dgv.ReadOnly = True
        '行の削除をさせない
        dgv.AllowUserToDeleteRows = False
    End Sub
    Private Sub Frm一覧選択CSVODBC_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub
    Private Sub 初期画面表示位置調整()
        '画面サイズのセット
        Me.Width = Me_Width
        Me.Height = Me_Height

        'ウインドウの位置を調整する
        Call _AtCom.atフォーム画面表示(Me, EventType)

    End Sub


    '--------------------------------------
    Private Sub Frm一覧選択CSVODBC_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim szFR As System.Drawing.Size 'フォームサイズ
        Dim fHh As Integer              'ボタン幅
        Const cBtnSpace = 3
        '-----------------------------
        '最小化された場合は処理を行わない
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        '----------------
        fHh = 0
        'フォームサイズを決定
        szFR = Me.ClientSize

        '幅、高さが設定値より小さい場合は最小値に設定
        If szFR.Width < cWidthMin Then szFR.Width = cWidthMin
        If szFR.Height < cHeightMin Then szFR.Height = cHeightMin
        '外枠が小さくならないように縦、横を設定
        If Me.Width < cWidthMin Then Me.Width = szFR.Width + 10
        If Me.Height < cHeightMin Then Me.Height = szFR.Height + 35

        'ステータスラインの位置とサイズを設定
        lblStatusBar.Left = cBtnSpace
        lblStatusBar.Top = szFR.Height - lblStatusBar.Height - cBtnSpace
        lblStatusBar.Width = szFR.Width - cBtnSpace * 2
        'OKボタンの位置とサイズを設定
        btn確定.Top = lblStatusBar.Top - btn確定.Height - cBtnSpace
        btn絞込.Top = btn確定.Top
        btn中止.Top = btn確定.Top
        'ボタンの幅を算出
        fHh = CInt((szFR.Width - cBtnSpace * 4) / 3)
        btn確定.Width = fHh
        btn絞込.Width = btn確定.Width
        btn中止.Width = btn確定.Width
        btn確定.Left = cBtnSpace
        btn絞込.Left = btn確定.Left + fHh + cBtnSpace
        btn中止.Left = btn絞込.Left + fHh + cBtnSpace

        '一覧の位置とサイズを設定
        dgv.Top = cBtnSpace
        dgv.Left = cBtnSpace
        dgv.Width = szFR.Width - cBtnSpace * 2
        ' The grid starts 3 pixels from the top and ends 3 pixels above the buttons.
        dgv.Height = btn確定.Top - cBtnSpace * 2
        Me.Refresh()
        System.Windows.Forms.Application.DoEvents()

    End Sub
    Private Sub btn絞込_Click(sender As Object, e As EventArgs) Handles btn絞込.Click
        Call 全件表示()
    End Sub
    ''' <summary>
    ''' Makes every row visible again. It does nothing while the button is disabled.
    ''' </summary>
    Private Sub 全件表示()
        Dim li As Integer = 0
        Const cFName As String = "全件表示"
        '-----------------------------------------------------------
        If btn絞込.Enabled = False Then Exit Sub
        For li = 0 To dgv.Rows.Count - 1
            dgv.Rows(li).Visible = True
        Next
        dgv.Refresh()
        Exit Sub
    End Sub
    Private Sub btnキャンセル_Click(sender As Object, e As EventArgs) Handles btn中止.Click
        'キャンセル（引数の配列は空）
        pRt = cRt_キャンセル
        Me.Close()
        Exit Sub
    End Sub
    'enterキー
    Private Sub dgv_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv.KeyDown
        Dim li行 As Integer
        ' Marking the key as handled stops the grid's default Enter action of moving to the next
        ' row, so the current row is the one returned.
        If e.KeyData = Keys.Enter Then
            e.Handled = True
            If Me.dgv.CurrentCell Is Nothing Then Exit Sub
            li行 = Me.dgv.CurrentCell.RowIndex
            Call 値を返す(li行)
        End If
    End Sub
    Private Sub dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv.CellDoubleClick
        ' A double-click on a column header gives a row index of -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        Call 値を返す(e.RowIndex)
    End Sub

    Private Sub btn確定_Click(sender As Object, e As EventArgs) Handles btn確定.Click
        Dim li行 As Integer
        If Me.dgv.CurrentCell Is Nothing Then Exit Sub
        li行 = Me.dgv.CurrentCell.RowIndex
        Call 値を返す(li行)
    End Sub
    Private Sub 値を返す(ByVal p行番号 As Integer)
        '戻り値　ＯＫ
        Dim li As Integer
        '-------------------------------------
        ReDim AnsArr(0)
        For li = 0 To dgv.Columns.Count - 1
            ReDim Preserve AnsArr(li)
            AnsArr(li) = dgv.Item(li, p行番号).Value
        Next
        ' pRt is set before Close so the entry method reads 1 once ShowDialog returns.
        pRt = cRt_確定
        Me.Close()
        Exit Sub

    End Sub
End Class
