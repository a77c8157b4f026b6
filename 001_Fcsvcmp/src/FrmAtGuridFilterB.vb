''' <summary>
''' A modal pop-up filter for a DataGridView column: a right-click on a column header opens it, and
''' it lists each distinct value in that column (visible rows only) with its count and the value
''' from the next column. Each filter step hides the non-matching visible rows and writes the step
''' number into a hidden tag column added at the end of the grid. A tag of 0 means the row is not
''' hidden by this filter, and N means step N hid it. The step count is also stored in that column's
''' header, so a later pop-up on the same grid continues from it. Undoing one step unhides the rows
''' tagged with the current number, and clearing all resets every tag to 0. An optional text history
''' of the steps is passed back to the caller, and the count list can be saved to a log file.
''' </summary>
Friend Class FrmAtGuridFilterB

    ''' <summary>
    ''' Filled in on Load when left blank; the log folder used by the export buttons is built under
    ''' it.
    ''' </summary>
    Public pAppDataFolder As String = ""
    Public RgAppName As String = My.Application.Info.AssemblyName
    Private Const cgKeyName As String = "FrmAtGuridFilterB"
    ''' <summary>
    ''' Registry key for this form's settings; 画面表示 adds the caller's suffix, so callers giving
    ''' different suffixes keep separate settings.
    ''' </summary>
    Private _RgKeyName As String = cgKeyName
    ''' <summary>
    ''' Marker written into the tag column's header, name and data property name, followed by the
    ''' current step number, for example "_AtFilter~!2".
    ''' </summary>
    Public Const c追加列タイトル As String = "_AtFilter~!"

    Private Structure 値リストtype
        Dim CellVal As String
        Dim 名称 As String
        Dim Cnt As Integer
    End Structure
    Private Const c残す As String = "残す"          '0                    
    Private Const c消す As String = "消す"          '1     
    Private Const cどれかを含む As String = "どれかを含む"  '2                   
    Private Const cすべてを含む As String = "すべてを含む"  '3                    
    Private Const c以上検索 As String = "以上検索"      '4                    
    Private Const c以下検索 As String = "以下検索"      '5                    
    Private Const c前に戻す As String = "前に戻す"      '6                    
    Private Const c全て戻す As String = "全て戻す"      '7                    
    ''' <summary>
    ''' Progress is written to Seltext on rows 0, 100, 200 and so on of each pass.
    ''' </summary>
    Private Const c表示間隔 As Integer = 100
    Private Const c絞込区切 As String = " ->"

    Private _DGV As DataGridView
    Private _e As DataGridViewCellMouseEventArgs
    ''' <summary>
    ''' Untyped, so the .X and .Y reads in Load are late bound.
    ''' </summary>
    Private _mPos
    ''' <summary>
    ''' Step number of the last filter applied to the grid, read from the tag column header on Load;
    ''' the next filter uses this plus one.
    ''' </summary>
    Private _現在の絞込回数 As Integer = 0
    ''' <summary>
    ''' Rows left visible after the action; it stays -1 when the dialog closes without a filter
    ''' action, and 画面表示 returns it.
    ''' </summary>
    Private _表示件数 As Integer = 0
    ''' <summary>
    ''' Nothing means the caller is not tracking history, so every history update in 絞り込みメイン処理 is
    ''' skipped.
    ''' </summary>
    Private _絞込履歴 As String = ""    '絞り込み履歴
    Private pvMyDocumentsForlder As String = ""
    Private pvLogForlder As String = ""
    Private pv名称列表示 As Boolean = True

    ''' <summary>
    ''' When True, 列の値集積 shows a message listing the cells that were Nothing.
    ''' </summary>
    Private _pNullDispFG As Boolean = False '絞込時にヌルヌルの項目が見つかった場合のメッセージ出力

    Protected _AtCom As New ClsAtCom
    Protected _AtFileIO As New ClsAtFileIO

    Private Sub FrmAtGuridFilterB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Keeps the pop-up above the grid's form while it is open.
        TopMost = True

        '呼び出し元の場所に画面を持ってくる
        _mPos = Control.MousePosition
        ' Flips both buttons from their designer values instead of setting them outright.
        MaximizeBox = Not MaximizeBox
        MinimizeBox = Not MinimizeBox
        ' Keeps the form on the primary screen: if the working area is 1920 wide, a click at
        ' X=1800 is moved to X=1700 (1920-220), and Y is capped at height minus 400 in the same
        ' way.
        Dim area = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
        area.Width -= 220
        area.Height -= 400
        Dim iPosX As Integer = _mPos.X
        Dim iPosY As Integer = _mPos.Y
        If iPosX > area.Width Then iPosX = area.Width
        If iPosY > area.Height Then iPosY = area.Height
        StartPosition = FormStartPosition.Manual
        SetDesktopLocation(iPosX, iPosY)

        Dim Flg As Integer = 0
        ComSel.DropDownStyle = ComboBoxStyle.DropDownList
        With ComSel
            .Items.Clear()
            .Items.Add(c残す)                      '0                   
            .Items.Add(c消す)                      '1     
            .Items.Add(cどれかを含む)               '2             
            .Items.Add(cすべてを含む)               '3                    
            .Items.Add(c以上検索)                   '4                   
            .Items.Add(c以下検索)                   '5                    
            .Text = c残す
        End With

        ' Only builds the default folder when the caller has not set one before showing the form.
        If pAppDataFolder.Trim = "" Then
            pAppDataFolder = _AtFileIO.AtMakeAppDataForlder(RgAppName, "\At")
        End If
        pvMyDocumentsForlder = _AtFileIO.AtMakeMyDocumentsForlder(RgAppName, "\At")
        pvLogForlder = pAppDataFolder & "\Log"
        環境変数読込()

        ' This must run before 列の値集積 and before any filter, because it creates the tag column that
        ' every later step writes to.
        _現在の絞込回数 = 絞込管理列チェック(_DGV)
        列の値集積(_DGV)

    End Sub

    Private Sub FrmAtGuridFilterB_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        環境変数保存()
    End Sub

    Private Sub 環境変数読込()
        'ウインドウサイズは読まない
        chk名称列表示.Checked = gAtReg.AtRegistryRead(RgAppName, _RgKeyName, "chk名称列表示", pv名称列表示)
    End Sub


    Private Sub 環境変数保存()
        Dim iRtn As Integer = 0
        'ウインドウサイズは保存しない
        iRtn = gAtReg.AtRegistrySet(RgAppName, _RgKeyName, "chk名称列表示", chk名称列表示.Checked)
    End Sub

    Private Sub chk名称列表示_CheckedChanged(sender As Object, e As EventArgs) Handles chk名称列表示.CheckedChanged
        ' Column 1 of the list holds the neighbouring-column values, shown or hidden with the
        ' checkbox.
        FilterGuridView.Columns(1).Visible = chk名称列表示.Checked
    End Sub

    ''' <summary>
    ''' 画面表示（メイン処理）
    ''' </summary>
    Public Function 画面表示(ByRef pDGV As DataGridView, ByRef e As DataGridViewCellMouseEventArgs,
                             Optional ByRef p絞込履歴 As String = Nothing, Optional ByVal pSubRgKeyName As String = "",
                             Optional ByVal p名称列表示 As Boolean = True, Optional pNullDispFG As Boolean = False) As Integer

        ' Reset first so that a call which does not open the dialog also returns -1.
        _表示件数 = -1
        ' Only a right-click on a header (RowIndex below 0) opens the dialog; any other mouse
        ' event returns -1 without touching the grid.
        If e.Button = MouseButtons.Right And e.RowIndex < 0 Then
            _DGV = pDGV
            _e = e
            _絞込履歴 = p絞込履歴
            ' An empty suffix uses the plain form key.
            _RgKeyName = cgKeyName & pSubRgKeyName
            pv名称列表示 = p名称列表示
            _pNullDispFG = pNullDispFG
            Me.ShowDialog()
            ' The history is written back only if the caller passed one in, matching the Nothing
            ' check used for tracking.
            If p絞込履歴 IsNot Nothing Then
                p絞込履歴 = _絞込履歴
            End If
            Return _表示件数
        End If
        Return -1
    End Function

    ''' <summary>
    ''' 表の現在の絞込回数を返します。絞り込んでいない表（管理列なし）は 0。表は変えません。
    ''' </summary>
    Public Shared Function 絞込回数取得(ByVal pDGV As DataGridView) As Integer
        ' Reads the header only, so it works without opening the form; a grid with no tag column
        ' gives 0.
        If pDGV Is Nothing OrElse pDGV.ColumnCount = 0 Then Return 0
        Dim HED_Str As String = Trim(pDGV.Columns(pDGV.ColumnCount - 1).HeaderText)
        Dim iFnd As Integer = HED_Str.IndexOf(c追加列タイトル)
        If iFnd < 0 Then Return 0
        Dim wAtCom As New ClsAtCom
        ' The position just past the marker goes to atStrLeftDell with the header, and atCInt
        ' turns the result into the step number written by 絞り込みメイン処理.
        Return wAtCom.atCInt(wAtCom.atStrLeftDell(HED_Str, iFnd + c追加列タイトル.Length))
    End Function

    Private Function 絞込管理列チェック(ByRef pDGV As DataGridView) As Integer
        ' Only the last column is checked, so the tag column must stay last; a column added to the
        ' grid after it makes this add a second tag column.
        Dim HED_Str As String = Trim(pDGV.Columns(pDGV.ColumnCount - 1).HeaderText)
        Dim iFnd As Integer = HED_Str.IndexOf(c追加列タイトル)
        If iFnd >= 0 Then
            Dim 絞込回数 As Integer
            絞込回数 = _AtCom.atCInt(_AtCom.atStrLeftDell(HED_Str, iFnd + 11))
            Return 絞込回数
        End If

        '追加列の作成
        Dim dgvTextBoxColumn As New DataGridViewTextBoxColumn
        ' A new tag column starts at step 0, and every row is tagged 0 (not hidden).
        dgvTextBoxColumn.DataPropertyName = c追加列タイトル & 0
        dgvTextBoxColumn.Name = c追加列タイトル & 0
        dgvTextBoxColumn.HeaderText = c追加列タイトル & 0
        pDGV.Columns.Add(dgvTextBoxColumn)
        pDGV.Columns(pDGV.ColumnCount - 1).Visible = False
        pDGV.Columns(pDGV.ColumnCount - 1).HeaderText = c追加列タイトル & 0

        Dim CurCol As Integer = pDGV.ColumnCount - 1
        ' Rows that already exist get 0 here; the filter routines read the tag back with CType to
        ' Integer.
        For i As Integer = 0 To pDGV.RowCount - 1
            pDGV(CurCol, i).Value = 0
        Next
        ' Setting an empty string instead of Nothing turns history tracking on for the rest of
        ' this dialog session.
        _絞込履歴 = ""
        Return 0
    End Function

    ''' <summary>
    ''' Builds the distinct-value list from the clicked column (_e.ColumnIndex) of the visible rows,
    ''' takes the name from the column to its right, and counts each value.
    ''' </summary>
    Private Sub 列の値集積(ByRef pDGV As DataGridView)
        Dim CurCol As Integer = _e.ColumnIndex
        Dim CellVal As String = ""
        Dim 名称 As String = ""
        Dim m As Boolean = False
        Dim MastrLst() As 値リストtype = {}
        Dim 行数 As Integer = 0
        Dim 空チェックフラグ As Boolean = False
        Dim 空項目一覧 As String = ""
        ' Rows already hidden by earlier steps are left out, so the list and the total reflect
        ' only the current filtered view.
        For i1 As Integer = 0 To pDGV.RowCount - 1
            If pDGV.Rows(i1).Visible Then
                Try
                    CellVal = pDGV(CurCol, i1).Value
                    ' A Nothing cell counts as an empty value, and its 1-based row/column is added
                    ' to the message list.
                    If CellVal Is Nothing Then
                        CellVal = ""
                        空チェックフラグ = True
                        空項目一覧 = 空項目一覧 & "行/例=" & i1 + 1 & "/" & CurCol + 1 & vbCrLf
                    End If
                Catch ex As Exception
                    ' A value that cannot be converted to a String becomes an empty value without
                    ' being added to the null list.
                    CellVal = ""
                End Try
                ' The name comes from column CurCol+1; when the clicked column is the last data
                ' column, that index is the tag column or out of range, and a failed read gives an
                ' empty name.
                Try
                    名称 = pDGV(CurCol + 1, i1).Value
                    If 名称 Is Nothing Then
                        名称 = ""
                        空チェックフラグ = True
                        空項目一覧 = 空項目一覧 & "行/例=" & i1 + 1 & "/" & CurCol + 2 & vbCrLf
                    End If
                Catch ex As Exception
                    名称 = ""
                End Try
                m = False
                ' Linear search for an existing entry; a repeat value only raises Cnt, so the name
                ' kept is the one from the value's first visible row.
                For i2 As Integer = 0 To MastrLst.Length - 1
                    If CellVal = MastrLst(i2).CellVal Then
                        MastrLst(i2).Cnt += 1
                        m = True
                        Exit For
                    End If
                Next
                If m = False Then
                    ' Grows the array by one for each new distinct value.
                    ReDim Preserve MastrLst(MastrLst.Length)
                    MastrLst(MastrLst.Length - 1).CellVal = CellVal
                    MastrLst(MastrLst.Length - 1).名称 = 名称
                    MastrLst(MastrLst.Length - 1).Cnt = 1
                End If
                行数 += 1
            End If
        Next

        '並べ替え
        Array.Sort(MastrLst, Function(x, y) x.CellVal.CompareTo(y.CellVal))

        ' One list row per distinct value, in CellVal order from the sort; for visible values A,
        ' B, A and Nothing the list is "" 1, A 2, B 1.
        FilterGuridView.RowCount = MastrLst.Length
        For i = 0 To FilterGuridView.RowCount - 1
            FilterGuridView(0, i).Value = MastrLst(i).CellVal
            FilterGuridView(1, i).Value = MastrLst(i).名称
            FilterGuridView(2, i).Value = MastrLst(i).Cnt
        Next
        txtセル名.Text = _DGV.Columns(CurCol).HeaderText
        ' Total of visible rows scanned (4 in the example above), not the number of distinct
        ' values.
        txtFCount.Text = Trim(Str(行数)) & " 件"
        FilterGuridView.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        FilterGuridView.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        FilterGuridView.Columns(1).Visible = chk名称列表示.Checked
        '項目リストに行をハイライトしない
        FilterGuridView.ClearSelection()

        ' The message appears only when both a Nothing cell was found and the caller asked for it.
        If 空チェックフラグ And _pNullDispFG Then
            Dim Mess As String = "調査時に、ヌルの項目が見つかりました。" & vbCrLf & vbCrLf
            Mess = Mess & 空項目一覧
            MessageBox.Show(Mess, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    Private Sub FilterGuridView_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FilterGuridView.CellDoubleClick
        Dim CurRow As Integer = e.RowIndex
        If CurRow < 0 Then Exit Sub
        ' In the two "contains" modes a double-click adds a word to Seltext; in every other mode
        ' it replaces the text.
        Select Case ComSel.Text.Trim
            Case c残す                       '0                       
                選択項目_置き換え(CurRow)
            Case c消す                       '1     
                選択項目_置き換え(CurRow)
            Case cどれかを含む               '2     
                選択項目_追加(CurRow)
            Case cすべてを含む               '3                    
                選択項目_追加(CurRow)
            Case c以上検索                   '4                    
                選択項目_置き換え(CurRow)
            Case c以下検索                   '5                    
                選択項目_置き換え(CurRow)
        End Select

    End Sub

    Private Sub 選択項目_置き換え(p行番号 As Integer)
        ' Seltext only shows the chosen value; the keep, delete, at-least and at-most modes take
        ' their values from the list selection in btnOK_Click.
        Seltext.Text = FilterGuridView(0, p行番号).Value.ToString
    End Sub

    Private Sub 選択項目_追加(p行番号 As Integer)
        If Seltext.Text.Trim <> "" Then
            ' Words are separated by single spaces, because the contains filters split on spaces.
            Seltext.Text &= " " & FilterGuridView(0, p行番号).Value
        Else
            Seltext.Text = FilterGuridView(0, p行番号).Value.ToString
        End If
    End Sub

    Private Sub ComSel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComSel.SelectedIndexChanged
        ' Clears the typed or picked words when the mode changes, so words from one mode are not
        ' carried into another.
        Seltext.Text = ""
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Row of the list's current cell, used as the single bound for the at-least and at-most
        ' modes.
        Dim Index As Integer = If(FilterGuridView.CurrentCell Is Nothing, -1, FilterGuridView.CurrentCell.RowIndex)
        Dim SltWord As String = ""
        Dim slctRows = FilterGuridView.SelectedRows

        ' ComSel is a DropDownList, so Text is always one of the six items added on Load.
        Select Case ComSel.Text
            Case c残す
                If 絞込チェック_置き換え(slctRows.Count) < 0 Then Exit Sub
                SltWord = ""
                ' Selected values are joined with spaces, and the filter routine splits them
                ' again, so a value that itself contains a space is matched as separate words.
                For ix = 0 To slctRows.Count - 1
                    If ix > 0 Then SltWord &= " "
                    If FilterGuridView(0, slctRows(ix).Index).Value IsNot Nothing Then
                        SltWord &= FilterGuridView(0, slctRows(ix).Index).Value.ToString
                    End If
                Next
                絞り込みメイン処理(c残す, SltWord)
            Case c消す
                If 絞込チェック_置き換え(slctRows.Count) < 0 Then Exit Sub
                SltWord = ""
                For ix = 0 To slctRows.Count - 1
                    If ix > 0 Then SltWord &= " "
                    If FilterGuridView(0, slctRows(ix).Index).Value IsNot Nothing Then
                        SltWord &= FilterGuridView(0, slctRows(ix).Index).Value.ToString
                    End If
                Next
                絞り込みメイン処理(c消す, SltWord)
            Case cどれかを含む
                If 絞込チェック_追加(Seltext.Text) < 0 Then Exit Sub
                絞り込みメイン処理(cどれかを含む, Seltext.Text.Trim)
            Case cすべてを含む
                If 絞込チェック_追加(Seltext.Text) < 0 Then Exit Sub
                絞り込みメイン処理(cすべてを含む, Seltext.Text.Trim)
            Case c以上検索
                If 絞込チェック_置き換え(slctRows.Count) < 0 Then Exit Sub
                ' Uses the current cell's row rather than the selection, so with several rows
                ' selected only the current one is the bound.
                SltWord = FilterGuridView(0, Index).Value.ToString
                絞り込みメイン処理(c以上検索, SltWord)
            Case c以下検索
                If 絞込チェック_置き換え(slctRows.Count) < 0 Then Exit Sub
                SltWord = FilterGuridView(0, Index).Value.ToString
                絞り込みメイン処理(c以下検索, SltWord)
        End Select

        Me.Close()

    End Sub

    Private Function 絞込チェック_置き換え(ByVal p行番号 As Integer) As Integer
        ' The argument is the number of selected rows; 1 lets the caller go on, and -1 makes it
        ' exit after the message.
        If p行番号 > 0 Then Return 1
        MessageBox.Show("絞り込み文言を選択して下さい。", "絞り込み文言", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Return -1
    End Function

    Private Function 絞込チェック_追加(ByVal p絞込文言 As String) As Integer
        If p絞込文言.Trim <> "" Then Return 1
        MessageBox.Show("絞り込み文言を指定して下さい。", "絞り込み文言", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Return -1
    End Function

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        絞り込みメイン処理(c前に戻す, "")
        Me.Close()
    End Sub

    Private Sub btnAllClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAllClear.Click
        絞り込みメイン処理(c全て戻す, "")
        Me.Close()
    End Sub

    Private Sub 絞り込みメイン処理(pMode As String, p絞込単語 As String)

        ' Each filter gets the next step number, which is the tag given to the rows it hides.
        Dim newSort As Integer = _現在の絞込回数 + 1

        _DGV.SuspendLayout()

        ' Automatic column and row sizing is turned off while many rows are hidden or shown, then
        ' column sizing is turned back on after the pass.
        _DGV.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        _DGV.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        _DGV.AllowUserToResizeRows = False
        _DGV.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        _DGV.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

        Dim sortIndx As Integer
        Select Case pMode
            Case c残す
                _表示件数 = 絞込処理_残す(_e.ColumnIndex, newSort, p絞込単語)
                sortIndx = newSort
                ' Every filter mode records its words with an empty kind, giving entries like
                ' "商品コ:A B[]".
                If _絞込履歴 IsNot Nothing Then
                    絞込履歴追加("", p絞込単語)
                End If
            Case c消す
                _表示件数 = 絞込処理_消す(_e.ColumnIndex, newSort, p絞込単語)
                sortIndx = newSort
                If _絞込履歴 IsNot Nothing Then
                    絞込履歴追加("", p絞込単語)
                End If
            Case cどれかを含む
                _表示件数 = 絞込処理_どれかを含む(_e.ColumnIndex, newSort, p絞込単語)
                sortIndx = newSort
                If _絞込履歴 IsNot Nothing Then
                    絞込履歴追加("", p絞込単語)
                End If
            Case cすべてを含む
                _表示件数 = 絞込処理_すべてを含む(_e.ColumnIndex, newSort, p絞込単語)
                sortIndx = newSort
                If _絞込履歴 IsNot Nothing Then
                    絞込履歴追加("", p絞込単語)
                End If
            Case c以上検索
                _表示件数 = 絞込処理_以上検索(_e.ColumnIndex, newSort, p絞込単語)
                sortIndx = newSort
                If _絞込履歴 IsNot Nothing Then
                    絞込履歴追加("", p絞込単語)
                End If
            Case c以下検索
                _表示件数 = 絞込処理_以下検索(_e.ColumnIndex, newSort, p絞込単語)
                sortIndx = newSort
                If _絞込履歴 IsNot Nothing Then
                    絞込履歴追加("", p絞込単語)
                End If
            Case c前に戻す
                _表示件数 = 絞込処理_前に戻す(_現在の絞込回数)
                ' After undo the grid is at the previous step; with a current count of 0 this
                ' writes -1 into the header.
                sortIndx = _現在の絞込回数 - 1
                If _絞込履歴 IsNot Nothing Then
                    ' The history, one less than the number at項目数返 returns for it, and the " ->"
                    ' separator are passed to at項目数調整.
                    _絞込履歴 = _AtCom.at項目数調整(_絞込履歴, _AtCom.at項目数返(_絞込履歴, c絞込区切) - 1, c絞込区切)
                End If
            Case c全て戻す
                _表示件数 = 絞込処理_全て戻す()
                sortIndx = 0
                If _絞込履歴 IsNot Nothing Then
                    _絞込履歴 = ""
                End If
        End Select

        ' Stores the new step number in the header, where the next Load or 絞込回数取得 reads it; Str
        ' gives positive numbers a leading space, so it is trimmed.
        _DGV.Columns(_DGV.ColumnCount - 1).HeaderText = c追加列タイトル & Trim(Str(sortIndx))

        ' Column sizing comes back only after all rows have changed, so it is worked out once on
        ' the final set of visible rows.
        _DGV.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        _DGV.ResumeLayout()

        _DGV.Refresh()

    End Sub

    Private Sub 絞込履歴追加(絞込種別 As String, 絞込単語 As String)
        ' Entry format: the first three characters of the column header, a colon, the words, then
        ' the kind in brackets; entries are joined with " ->".
        Dim NewRirekiSingle As String = Trim(_AtCom.atStrLeft(txtセル名.Text.Trim, 3)) & ":" & 絞込単語 & "[" & 絞込種別 & "]"
        If _絞込履歴.Trim = "" Then
            _絞込履歴 = NewRirekiSingle
        Else
            _絞込履歴 &= c絞込区切 & NewRirekiSingle
        End If
    End Sub

    Private Function 絞込処理_残す(ByVal p絞込列 As Integer, ByVal p絞込回数 As Integer,
                               ByVal p絞込単語 As String) As Integer

        Dim BakOrgSeltext As String = Seltext.Text
        Dim 絞込単語配列() As String
        Dim 残された数 As Integer = 0
        Dim 追加先 As Integer = _DGV.ColumnCount - 1
        絞込単語配列 = p絞込単語.Split(New Char() {" "c})
        For ix = 0 To 絞込単語配列.Length - 1
            絞込単語配列(ix) = 絞込単語配列(ix).Trim
        Next
        p絞込単語 = p絞込単語.Trim
        ' Clears the current cell first, because DataGridView will not hide the row that holds the
        ' current cell.
        _DGV.CurrentCell = Nothing
        With _DGV
            For i1 = 0 To .RowCount - 1
                ' Progress such as "  200 /1000" overwrites Seltext during the pass; the dialog
                ' closes right after, so the text is not put back.
                If i1 Mod c表示間隔 = 0 Then
                    Seltext.Text = "  " & i1 & " /" & .RowCount
                    Seltext.Refresh()
                End If
                ' Rows hidden by an earlier step keep their earlier tag, so undo brings them back
                ' only at their own step.
                If .Rows(i1).Visible Then
                    If 残す判定(Convert.ToString(_DGV(p絞込列, i1).Value), 絞込単語配列) > 0 Then
                        残された数 += 1
                    Else
                        ' The tag is written before the row is hidden, so 絞込処理_前に戻す can find
                        ' exactly the rows hidden by this step.
                        _DGV(追加先, i1).Value = p絞込回数
                        .Rows(i1).Visible = False
                    End If
                End If
            Next
        End With
        ' Returns the visible rows left, which becomes the value 画面表示 returns.
        Return 残された数
    End Function

    Private Function 残す判定(ByVal p比較元 As String, ByRef pArr() As String) As Integer
        ' Whole-value match after trimming the cell: with words "A" and "B", a cell " A " is kept
        ' and "AB" is hidden; choosing the empty list entry gives the word "" and keeps empty
        ' cells.
        If p比較元 Is Nothing Then Return -1
        p比較元 = p比較元.Trim
        For i As Integer = 0 To pArr.Length - 1
            If p比較元 = pArr(i) Then
                Return 1
            End If
        Next
        Return -1
    End Function

    Private Function 絞込処理_消す(ByVal p絞込列 As Integer, ByVal p絞込回数 As Integer, ByVal p絞込単語 As String) As Integer

        Dim BakOrgSeltext As String = Seltext.Text
        Dim 絞込単語配列() As String
        Dim 残された数 As Integer = 0
        Dim 追加先 As Integer = _DGV.ColumnCount - 1
        絞込単語配列 = p絞込単語.Split(New Char() {" "c})
        For ix = 0 To 絞込単語配列.Length - 1
            絞込単語配列(ix) = 絞込単語配列(ix).Trim
        Next
        p絞込単語 = p絞込単語.Trim
        With _DGV
            For i1 = 0 To .RowCount - 1
                If i1 Mod c表示間隔 = 0 Then
                    Seltext.Text = "  " & i1 & " /" & .RowCount
                    Seltext.Refresh()
                End If
                If .Rows(i1).Visible Then
                    ' Hides the rows whose trimmed value equals one of the words, the reverse of
                    ' the keep filter.
                    If 消す判定(Convert.ToString(_DGV(p絞込列, i1).Value), 絞込単語配列) > 0 Then
                        _DGV(追加先, i1).Value = p絞込回数
                        .Rows(i1).Visible = False
                    Else
                        残された数 += 1
                    End If
                End If
            Next
        End With
        Return 残された数
    End Function

    Private Function 消す判定(ByVal p比較元 As String, ByRef pArr() As String) As Integer
        p比較元 = p比較元.Trim
        For i As Integer = 0 To pArr.Length - 1
            If p比較元 = pArr(i) Then
                Return 1
            End If
        Next
        Return -1
    End Function


    Private Function 絞込処理_どれかを含む(ByVal p絞込列 As Integer, ByVal p絞込回数 As Integer, ByVal p絞込単語 As String) As Integer

        Dim BakOrgSeltext As String = Seltext.Text
        Dim 絞込単語配列() As String
        Dim 残された数 As Integer = 0
        Dim 追加先 As Integer = _DGV.ColumnCount - 1
        絞込単語配列 = p絞込単語.Split(New Char() {" "c})
        For ix = 0 To 絞込単語配列.Length - 1
            絞込単語配列(ix) = 絞込単語配列(ix).Trim
        Next
        With _DGV
            For i1 = 0 To .RowCount - 1
                If i1 Mod c表示間隔 = 0 Then
                    Seltext.Text = "  " & i1 & " /" & .RowCount
                    Seltext.Refresh()
                End If
                If .Rows(i1).Visible Then
                    If どれかを含む判定(Convert.ToString(_DGV(p絞込列, i1).Value),
                                  絞込単語配列) > 0 Then
                        残された数 += 1
                    Else
                        _DGV(追加先, i1).Value = p絞込回数
                        .Rows(i1).Visible = False
                    End If
                End If
            Next
        End With
        Return 残された数
    End Function

    Private Function どれかを含む判定(ByVal p比較元 As String, ByRef pArr() As String) As Integer
        For i As Integer = 0 To pArr.Length - 1
            ' Empty words from double spaces are skipped; the cell is kept when any remaining word
            ' occurs anywhere in it, so "ab" matches "xaby".
            If pArr(i) <> "" Then
                If p比較元.IndexOf(pArr(i)) >= 0 Then
                    Return 1
                End If
            End If
        Next
        Return -1
    End Function

    Private Function 絞込処理_すべてを含む(ByVal p絞込列 As Integer, ByVal p絞込回数 As Integer, ByVal p絞込単語 As String) As Integer

        Dim BakOrgSeltext As String = Seltext.Text
        Dim 絞込単語配列() As String
        Dim 残された数 As Integer = 0
        Dim 追加先 As Integer = _DGV.ColumnCount - 1
        絞込単語配列 = p絞込単語.Split(New Char() {" "c})
        For ix = 0 To 絞込単語配列.Length - 1
            絞込単語配列(ix) = 絞込単語配列(ix).Trim
        Next
        With _DGV
            For i1 = 0 To .RowCount - 1
                If i1 Mod c表示間隔 = 0 Then
                    Seltext.Text = "  " & i1 & " /" & .RowCount & "  " & BakOrgSeltext
                    Seltext.Refresh()
                End If
                If .Rows(i1).Visible Then
                    If すべてを含む判定(Convert.ToString(_DGV(p絞込列, i1).Value),
                                  絞込単語配列) > 0 Then
                        残された数 += 1
                    Else
                        _DGV(追加先, i1).Value = p絞込回数
                        .Rows(i1).Visible = False
                    End If
                End If
            Next
        End With
        Return 残された数
    End Function

    Private Function すべてを含む判定(ByVal p比較元 As String, ByRef pArr() As String) As Integer
        For i As Integer = 0 To pArr.Length - 1
            If pArr(i) <> "" Then
                ' The cell must contain every non-empty word, in any order; if there are no
                ' non-empty words, every row is kept.
                If p比較元.IndexOf(pArr(i)) < 0 Then
                    Return -1
                End If
            End If
        Next
        Return 1
    End Function

    Private Function 絞込処理_以上検索(ByVal p絞込列 As Integer, ByVal p絞込回数 As Integer, ByVal p絞込単語 As String) As Integer

        Dim BakOrgSeltext As String = Seltext.Text
        Dim 残された数 As Integer = 0
        Dim 追加先 As Integer = _DGV.ColumnCount - 1
        p絞込単語 = p絞込単語.Trim
        With _DGV
            For i1 = 0 To .RowCount - 1
                If i1 Mod c表示間隔 = 0 Then
                    Seltext.Text = "  " & i1 & " /" & .RowCount & "  " & BakOrgSeltext
                    Seltext.Refresh()
                End If
                If .Rows(i1).Visible Then
                    ' String comparison, not numeric: with the bound "9", a cell "10" is hidden
                    ' because "10" sorts before "9".
                    If CStr(_DGV(p絞込列, i1).Value) >= p絞込単語 Then
                        残された数 += 1
                    Else
                        _DGV(追加先, i1).Value = p絞込回数
                        .Rows(i1).Visible = False
                    End If
                End If
            Next
        End With
        Return 残された数
    End Function

    Private Function 絞込処理_以下検索(ByVal p絞込列 As Integer, ByVal p絞込回数 As Integer, ByVal p絞込単語 As String) As Integer

        Dim BakOrgSeltext As String = Seltext.Text
        Dim 残された数 As Integer = 0
        Dim 追加先 As Integer = _DGV.ColumnCount - 1
        p絞込単語 = p絞込単語.Trim
        With _DGV
            For i1 = 0 To .RowCount - 1
                If i1 Mod c表示間隔 = 0 Then
                    Seltext.Text = "  " & i1 & " /" & .RowCount
                    Seltext.Refresh()
                End If
                If .Rows(i1).Visible Then
                    ' Same string ordering as the at-least filter: with the bound "9", cells "10"
                    ' and "8" are kept and "95" is hidden.
                    If CStr(_DGV(p絞込列, i1).Value) <= p絞込単語 Then
                        残された数 += 1
                    Else
                        _DGV(追加先, i1).Value = p絞込回数
                        .Rows(i1).Visible = False
                    End If
                End If
            Next
        End With
        Return 残された数
    End Function

    Private Function 絞込処理_前に戻す(ByVal p現在の絞込回数 As Integer) As Integer

        Dim BakOrgSeltext As String = Seltext.Text
        Dim 残された数 As Integer = 0
        Dim 追加先 As Integer = _DGV.ColumnCount - 1
        With _DGV
            For i1 = 0 To .RowCount - 1
                If i1 Mod c表示間隔 = 0 Then
                    Seltext.Text = "  " & i1 & " /" & .RowCount
                    Seltext.Refresh()
                End If
                ' Unhides the rows tagged with the current step and resets their tag to 0, undoing
                ' one step.
                If CType(_DGV(追加先, i1).Value, Integer) = p現在の絞込回数 Then
                    _DGV(追加先, i1).Value = 0
                    .Rows(i1).Visible = True
                End If
                ' Counts every row whose tag is now 0, hidden or not, as the remaining total.
                If CType(_DGV(追加先, i1).Value, Integer) = 0 Then
                    残された数 += 1
                End If
            Next
        End With
        Return 残された数
    End Function

    Private Function 絞込処理_全て戻す() As Integer

        Dim BakOrgSeltext As String = Seltext.Text
        Dim 追加先 As Integer = _DGV.ColumnCount - 1
        With _DGV
            For i1 = 0 To .RowCount - 1
                If i1 Mod c表示間隔 = 0 Then
                    Seltext.Text = "  " & i1 & " /" & .RowCount
                    Seltext.Refresh()
                End If
                ' Resets every row, including rows hidden by any earlier step, and returns the
                ' full row count.
                .Item(追加先, i1).Value = 0
                .Rows(i1).Visible = True
            Next
        End With
        Return _DGV.RowCount
    End Function

    Private Sub btn件数一覧出力_Click(sender As Object, e As EventArgs) Handles btn件数一覧出力.Click
        Dim OutString As String = ""
        ' Both export buttons overwrite the same file after atファイル履歴シフト is called with a limit of
        ' 10.
        Dim LogFileName As String = pvLogForlder & "\絞り込み.txt"

        '履歴をシフト
        _AtFileIO.atファイル履歴シフト(LogFileName, 10)

        For i As Integer = 0 To FilterGuridView.RowCount - 1
            ' One comma-separated line per list row: value, then the name only while the name
            ' column is shown, then the count.
            OutString &= FilterGuridView(0, i).Value.ToString & ","
            If chk名称列表示.Checked Then
                OutString &= FilterGuridView(1, i).Value.ToString & ","
            End If
            OutString &= FilterGuridView(2, i).Value.ToString & vbCrLf
        Next
        ' Writes the text in Shift_JIS through atLogOutSjis, then opens the file with the
        ' application associated with it.
        _AtFileIO.atLogOutSjis(LogFileName, OutString, True, "shift_jis")
        '確認表示
        ClsAtFileIO.at関連付け起動(LogFileName)
    End Sub

    Private Sub btn件数一覧出力_項目のみ_Click(sender As Object, e As EventArgs) Handles btn件数一覧出力_項目のみ.Click
        Dim OutString As String = ""
        Dim LogFileName As String = pvLogForlder & "\絞り込み.txt"

        '履歴をシフト
        _AtFileIO.atファイル履歴シフト(LogFileName, 10)

        For i As Integer = 0 To FilterGuridView.RowCount - 1
            ' Values only, one per line, in the same sorted order as the list.
            OutString &= FilterGuridView(0, i).Value.ToString & vbCrLf
        Next
        _AtFileIO.atLogOutSjis(LogFileName, OutString, True, "shift_jis")
        '確認表示
        ClsAtFileIO.at関連付け起動(LogFileName)
    End Sub

End Class
