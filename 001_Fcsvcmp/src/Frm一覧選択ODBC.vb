' Runs an ODBC query, shows the result set in a read-only grid as a modal picker, and hands back
' every cell of the row the user confirms. Callers use one of the three 表示選択 entry functions,
' which copy their arguments into public fields, call ShowDialog, read AnsArr and pRt back, and
' dispose the form, so each instance serves one call. The Load handler fills the grid from wkCn
' and SQL, then either filters rows by the 絞込履歴 history or shows the contains-search bar.
' Confirming a row fills AnsArr, appends the chosen key to the history, and closes with cRt_確定.
Imports System.Data.Odbc
Public Class Frm一覧選択ODBC

    ''' <summary>
    ''' Results returned through pRt, which starts at 0, so closing the window any other way than
    ''' confirming returns cRt_キャンセル.
    ''' </summary>
    Public Const cRt_キャンセル = 0
    Public Const cRt_確定 = 1
    Public Const cRt_設定 = 2

    Public wkCn As System.Data.Odbc.OdbcConnection
    Public SQL As String
    ''' <summary>
    ''' Empty until 表示選択含む_型 receives a comma-separated list, and passed unchanged to WriteToDGV.
    ''' </summary>
    Public CSVDataTypeList(-1) As String
    ''' <summary>
    ''' History of chosen values, delimited by "~!", which 絞込み uses to hide rows and 値を返す extends.
    ''' </summary>
    Public 絞込履歴 As String = ""
    ''' <summary>
    ''' Grid column matched against the history; a negative value turns filtering and the 全件表示
    ''' button off.
    ''' </summary>
    Public 絞込列番号 As Integer = -1
    Public DispFirstCol As Boolean = True
    Public 含む検索FG As Boolean = False

    Public EventType As Integer = 1         'イベント（０：フォーム初回、１：フォームオープン直後、２：フォームクローズ直前、３：フォームクローズ直後）
    Public me_caption As String = "一覧選択"
    Public Me_Width As Integer = 400
    Public Me_Height As Integer = 300

    Public _RgAppName As String = My.Application.Info.AssemblyName
    Const _RgKeyName As String = "_一覧選択ODBC"
    Public pRt As Integer = 0
    ''' <summary>
    ''' Stays empty unless a row is confirmed, so a cancelled dialog hands the caller an empty
    ''' array.
    ''' </summary>
    Public AnsArr(-1) As Object
    Const cWidthMin As Integer = 300
    Const cHeightMin As Integer = 200
    ''' <summary>
    ''' Grid column tested by the contains-search; the default 1 is the second column.
    ''' </summary>
    Dim _含む検索列番号 As Integer = 1
    ''' <summary>
    ''' Pixels reserved above the grid for the search bar when it is shown.
    ''' </summary>
    Const c含む検索高 As Integer = 25

    Protected _AtCom As New ClsAtCom
    Protected _AtODBC_Grid As New ClsAtODBC_Grid

    ''' <summary>
    ''' Only this entry refuses a closed connection; it returns cancel without showing the form.
    ''' p絞込履歴 is written back with any newly chosen value, so passing it again on the next call
    ''' builds up the history.
    ''' </summary>
    Public Function 表示選択(ByRef pCn As System.Data.Odbc.OdbcConnection, ByVal pSQL As String, ByRef pAnsArr() As Object, Optional ByRef p絞込履歴 As String = "", Optional ByRef p絞込列番号 As Integer = -1, Optional ByVal pEventType As Integer = 1, Optional ByVal pTitle As String = "", Optional ByVal pWidth As Integer = 400, Optional ByVal pHeight As Integer = 300) As Integer

        If pCn.State = ConnectionState.Closed Then
            MessageBox.Show("Cnがクローズ中です。" & vbCrLf & vbCrLf & "on    Frm一覧選択ODBC.表示選択", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return cRt_キャンセル
        End If

        wkCn = pCn
        SQL = pSQL
        絞込履歴 = p絞込履歴
        絞込列番号 = p絞込列番号
        含む検索FG = False
        EventType = pEventType
        me_caption = pTitle
        Me_Width = pWidth
        Me_Height = pHeight
        Me.ShowDialog()
        pAnsArr = AnsArr
        p絞込履歴 = 絞込履歴
        ' Disposing after reading AnsArr and pRt means the instance cannot be shown again.
        Me.Dispose()
        Return pRt

    End Function

    ''' <summary>
    ''' Variant with the search bar enabled and history filtering disabled; the connection state is
    ''' not checked here.
    ''' </summary>
    Public Function 表示選択含む検索(ByRef pCn As System.Data.Odbc.OdbcConnection, ByVal pSQL As String, ByRef pAnsArr() As Object, Optional ByVal p含む検索列番号 As Integer = 1, Optional ByVal pEventType As Integer = 1, Optional ByVal pTitle As String = "", Optional ByVal pWidth As Integer = 400, Optional ByVal pHeight As Integer = 300) As Integer

        wkCn = pCn
        SQL = pSQL
        絞込履歴 = ""
        絞込列番号 = -1
        含む検索FG = True
        _含む検索列番号 = p含む検索列番号
        EventType = pEventType
        me_caption = pTitle
        Me_Width = pWidth
        Me_Height = pHeight
        Me.ShowDialog()
        pAnsArr = AnsArr
        Me.Dispose()
        Return pRt

    End Function


    Public Function 表示選択含む_型(ByRef pCn As System.Data.Odbc.OdbcConnection, ByVal pSQL As String, ByRef pAnsArr() As Object, Optional ByVal p含む検索列番号 As Integer = 1, Optional ByVal pTitle As String = "", Optional ByVal pCSVDataTypeList As String = "", Optional ByVal pWidth As Integer = 400, Optional ByVal pHeight As Integer = 300, Optional ByVal pEventType As Integer = 1) As Integer

        wkCn = pCn
        SQL = pSQL
        絞込履歴 = ""
        絞込列番号 = -1
        含む検索FG = True
        _含む検索列番号 = p含む検索列番号
        EventType = pEventType
        me_caption = pTitle

        ' Pieces are not trimmed after the split; a blank list leaves CSVDataTypeList as it was.
        If pCSVDataTypeList.Trim <> "" Then
            CSVDataTypeList = Split(pCSVDataTypeList, ",")
        End If

        Me_Width = pWidth
        Me_Height = pHeight
        Me.ShowDialog()
        pAnsArr = AnsArr
        Me.Dispose()
        Return pRt

    End Function

    Private Sub Frm一覧選択ODBC_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ClsAtDGVCSVCom.DGCSV_DGV_見出しCellMouseDown(dgv, AddressOf dgv_CellMouseDown1)

        If me_caption.Trim <> "" Then
            Me.Text = me_caption
        End If

        絞込履歴 = 絞込履歴.Trim

        Me.TopMost = True

        Dim lngRt As Long

        ' Whatever size this restores is replaced just below by Me_Width and Me_Height.
        gAtReg.AtRegistry画面表示位置読込_表示(Me, _RgAppName, _RgKeyName, 380, 500, 0, 0)

        dgv.Columns.Clear()
        Me.Width = Me_Width
        Me.Height = Me_Height

        lblStatusBar.Text = ""

        txt含む検索文字.Text = ""
        If 含む検索FG Then
            lbl含む検索文字.Visible = True
            txt含む検索文字.Visible = True
            btn含む検索ボタン.Visible = True
            btn含む全件表示.Visible = True
            txt含む検索文字.Focus()
            lblStatusBar.Text = "含む検索は、空白で区切って複数の文言を指定可能です。（どれかを含む検索）"
        Else
            lbl含む検索文字.Visible = False
            txt含む検索文字.Visible = False
            btn含む検索ボタン.Visible = False
            btn含む全件表示.Visible = False
        End If

        ' Must run before 絞込み and the column 0 check, since both need the grid's rows and columns.
        lngRt = _AtODBC_Grid.WriteToDGV(wkCn, SQL, dgv, CSVDataTypeList, True, Nothing, Nothing, 9)                '2018/09/07 繰り上げ小数点削除　Boolean追加

        dgv.ReadOnly = True

        dgv.AllowUserToDeleteRows = False       '行削除禁止

        Call 絞込み()

        ' Hiding column 0 only affects display; 値を返す still copies it into AnsArr.
        If dgv.ColumnCount > 0 Then
            If DispFirstCol Then
                dgv.Columns(0).Visible = True
            Else
                dgv.Columns(0).Visible = False
            End If
        End If

        If 含む検索FG Then
            txt含む検索文字.Focus()
        End If

    End Sub

    Private Sub Frm一覧選択ODBC_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Runs on every close, cancel included.
        gAtReg.AtRegistry画面表示位置保存(Me, _RgAppName, _RgKeyName)

    End Sub

    Private Sub 初期画面表示位置調整()

        _AtCom.atフォーム画面表示(Me, EventType)
        Me.Width = Me_Width
        Me.Height = Me_Height

    End Sub

    Private Sub Frm一覧選択ODBC_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize

        If Me.WindowState = FormWindowState.Minimized Then Exit Sub '最小化は無視

        Dim h As Integer
        Dim sz As System.Drawing.Size = Me.ClientSize

        With sz
            h = 0
            Dim Top含む As Integer = 0
            If 含む検索FG Then
                Top含む = c含む検索高
            Else
                Top含む = 0
            End If

            '最小・最大を指定
            If .Width < cWidthMin Then .Width = cWidthMin
            If .Height < cHeightMin Then .Height = cHeightMin

            If Me.Width < cWidthMin Then Me.Width = .Width + 10
            If Me.Height < cHeightMin Then Me.Height = .Height + 35
            '↓閉じるボタンが画面からはみ出すのを防ぐ

            lblStatusBar.Left = 3
            lblStatusBar.Top = .Height - lblStatusBar.Height - 3
            lblStatusBar.Width = .Width - 6

            btn確定.Top = lblStatusBar.Top - btn確定.Height - 3
            btn絞込.Top = btn確定.Top
            btn中止.Top = btn確定.Top

            ' The three buttons share the width equally: a client width of 612 gives h = 200, with
            ' buttons at 3, 206 and 409, leaving a 3-pixel right margin.
            h = CInt((.Width - 12) / 3)
            btn確定.Width = h
            btn絞込.Width = btn確定.Width
            btn中止.Width = btn確定.Width

            btn確定.Left = 3
            btn絞込.Left = btn確定.Left + h + 3
            btn中止.Left = btn絞込.Left + h + 3

            ' With the search bar shown the grid moves down by 25 and loses the same height.
            dgv.Top = 3 + Top含む
            dgv.Left = 3
            dgv.Width = .Width - 6
            dgv.Height = btn確定.Top - 6 - Top含む

            ' Search buttons are right-aligned and the text box stretches to fill the space to
            ' their left.
            btn含む全件表示.Left = .Width - 6 - btn含む全件表示.Width
            btn含む検索ボタン.Left = btn含む全件表示.Left - btn含む検索ボタン.Width - 3
            txt含む検索文字.Width = btn含む検索ボタン.Left - txt含む検索文字.Left - 3

            Application.DoEvents()

        End With

    End Sub

    Private Sub 絞込み()

        Dim i As Integer = 0
        Dim cellStr As String = ""

        If 絞込列番号 < 0 Then
            btn絞込.Text = ""
            btn絞込.Enabled = False
            Exit Sub
        End If

        btn絞込.Text = "全件表示"
        btn絞込.Enabled = True

        ' With fewer than five history items nothing is hidden; for example, three past choices
        ' still show the full list.
        Dim irtcn As Integer = _AtCom.at項目数返(絞込履歴, "~!")
        If irtcn < 5 Then Exit Sub

        For i = 0 To dgv.Rows.Count - 1
            cellStr = Trim(dgv.Item(絞込列番号, i).Value)
            ' IndexOf searches the whole joined history, so a cell value that appears inside any
            ' entry counts as a match, and an empty cell value always matches.
            If 絞込履歴.IndexOf(cellStr) < 0 Or 絞込履歴 = "" Then
                dgv.Rows(i).Visible = False
            Else
                dgv.Rows(i).Visible = True
            End If
        Next

        dgv.Refresh()

    End Sub

    Private Sub btn含む検索ボタン_Click(sender As Object, e As System.EventArgs) Handles btn含む検索ボタン.Click
        含む検索()
    End Sub

    Private Sub txt含む検索文字_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt含む検索文字.KeyDown
        If e.KeyData = Keys.Enter Or e.KeyData = Keys.Return Then
            含む検索()
        End If
    End Sub

    ''' <summary>
    ''' Splits the text on spaces and keeps a row visible when its cell contains any one of the
    ''' terms, so "abc xyz" shows a row holding "xxabc". A non-negative result from atIndexOfLS
    ''' counts as a hit, and empty terms from repeated spaces are skipped.
    ''' </summary>
    Private Sub 含む検索()

        Dim i As Integer = 0
        Dim w_絞込検索文字 As String = ""
        Dim cellStr As String = ""

        Dim aStr() As String
        Dim bool_あり As Boolean = False
        Dim j As Integer

        w_絞込検索文字 = txt含む検索文字.Text.Trim

        If w_絞込検索文字 = "" Then
            MessageBox.Show("含む検索文字を指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txt含む検索文字.Focus()
            Exit Sub
        End If

        w_絞込検索文字 = _AtCom.atReplaceCRLF(w_絞込検索文字)

        aStr = w_絞込検索文字.Split(" "c)

        For i = 0 To dgv.Rows.Count - 1
            cellStr = Trim(dgv.Item(_含む検索列番号, i).Value)

            bool_あり = False
            For j = 0 To aStr.Length - 1
                aStr(j) = aStr(j).Trim
                If aStr(j) <> "" Then
                    If _AtCom.atIndexOfLS(cellStr, aStr(j)) >= 0 Then
                        bool_あり = True
                        Exit For
                    End If
                End If
            Next

            If bool_あり = False Then
                dgv.Rows(i).Visible = False
            Else
                dgv.Rows(i).Visible = True
            End If

        Next

        dgv.Refresh()

        dgv.Focus()

    End Sub

    ''' <summary>
    ''' Only unhides rows; the search text is kept.
    ''' </summary>
    Private Sub btn含む全件表示_Click(sender As Object, e As System.EventArgs) Handles btn含む全件表示.Click

        Dim i As Integer = 0
        For i = 0 To dgv.Rows.Count - 1
            dgv.Rows(i).Visible = True
        Next

        dgv.Refresh()

    End Sub

    Private Sub btn絞込_Click(sender As System.Object, e As System.EventArgs) Handles btn絞込.Click
        全件表示()
    End Sub

    Private Sub 全件表示()

        Dim i As Integer = 0
        ' The button is disabled when there is no filter column, so there is nothing to undo.
        If btn絞込.Enabled = False Then Exit Sub
        For i = 0 To dgv.Rows.Count - 1
            dgv.Rows(i).Visible = True
        Next
        dgv.Refresh()

    End Sub

    Private Sub btnキャンセル_Click(sender As System.Object, e As System.EventArgs) Handles btn中止.Click
        pRt = cRt_キャンセル
        Me.Close()
    End Sub

    Private Sub dgv_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgv.KeyDown

        If e.KeyData = Keys.Return Then
            e.Handled = True
            If dgv.CurrentCell Is Nothing Then Exit Sub
            Dim i As Integer = dgv.CurrentCell.RowIndex
            Call 値を返す(i)
        End If

    End Sub

    ''' <summary>
    ''' A double-click on a header passes row -1, the lookup in 値を返す throws and is swallowed, and
    ''' the dialog stays open.
    ''' </summary>
    Private Sub dgv_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv.CellDoubleClick
        'データグリッドで、セルをダブルクリックした場合と、確定ボタンを押した場合に、実行する。
        Call 値を返す(e.RowIndex)
    End Sub

    Private Sub btn確定_Click(sender As System.Object, e As System.EventArgs) Handles btn確定.Click
        'ボタン確定押下で実行する。
        Try
            ' With no current cell this throws and is caught, so the button does nothing.
            Dim i As Integer = dgv.CurrentCell.RowIndex
            Call 値を返す(i)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies every column of the row into AnsArr, adds the filter-column value to the history,
    ''' sets cRt_確定 and closes. Any exception leaves the dialog open with pRt unchanged.
    ''' </summary>
    Private Sub 値を返す(ByVal p行番号 As Integer)

        Dim i As Integer = 0
        Dim wkStr As String = ""

        Try
            ' A grid with no columns leaves AnsArr as one element holding Nothing.
            ReDim AnsArr(0)

            For i = 0 To dgv.Columns.Count - 1
                ReDim Preserve AnsArr(i)
                AnsArr(i) = dgv.Item(i, p行番号).Value
            Next

            If 絞込列番号 >= 0 Then
                wkStr = Trim(AnsArr(絞込列番号))
                ' Blank values are not added to the history.
                If 絞込列番号 >= 0 And wkStr <> "" Then
                    絞込履歴 = _AtCom.at項目追加(絞込履歴, wkStr, "~!")
                End If
            End If

            pRt = cRt_確定
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub dgv_CellMouseDown1(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv.CellMouseDown

        ' A non-negative result is reported as the row count left after filtering; a negative one
        ' clears the status text.
        Dim i As Integer = FrmAtGuridFilterB.画面表示(dgv, e, Nothing, "", True, False)
        If i >= 0 Then
            lblStatusBar.Text = "絞り込み処理終了  件数=" & CStr(i)
        Else
            lblStatusBar.Text = ""
        End If

        lblStatusBar.Refresh()

    End Sub

End Class
