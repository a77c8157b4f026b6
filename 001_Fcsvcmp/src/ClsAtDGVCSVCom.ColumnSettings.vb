Option Strict Off
Option Explicit On

''' <summary>
''' The rest of ClsAtDGVCSVCom: column settings read from a spec text (width, heading, read-only,
''' required), a required-column check, type-code names, and a value-aware sort for a grid.
''' </summary>
Partial Public Class ClsAtDGVCSVCom

    ''' <summary>
    ''' One column setting: 列番号 (from 0), 幅 (0 = leave as is), 見出し ("" = leave as is),
    ''' 読取専用, 必須 (the cell must not be blank).
    ''' </summary>
    Public Structure DGCSV_列設定Type
        ''' <summary>
        ''' Zero-based grid column index; DGCSV_DGV_列設定適用 skips values below 0 or at or beyond
        ''' ColumnCount.
        ''' </summary>
        Public 列番号 As Integer
        Public 幅 As Integer
        Public 見出し As String
        Public 読取専用 As Boolean
        Public 必須 As Boolean
    End Structure

    ''' <summary>
    ''' 列設定の文字列を読み、pSp に追加する。
    ''' 設定は ";" か改行で区切り、１件は "列番号,幅,見出し,属性"（幅以降は省略可）。属性に R を含むと読取専用、M を含むと必須。
    ''' </summary>
    ''' <returns>pSp の件数。列番号が数字でない設定があれば -1（それまでの分は追加済み）</returns>
    Public Function DGCSV_列設定追加(ByRef pSp() As DGCSV_列設定Type, ByVal pSpec As String) As Integer
        If pSp Is Nothing Then pSp = New DGCSV_列設定Type() {}
        Dim lst As New List(Of DGCSV_列設定Type)(pSp)
        Dim rtn As Integer = 0
        ' Semicolons, CR and LF all separate entries, so "0,80;1,,Name,R" and the same two entries
        ' on separate lines parse alike. RemoveEmptyEntries drops the empty piece that a CRLF pair
        ' leaves.
        For Each ent As String In CStr(pSpec).Split(New Char() {";"c, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' An entry of only spaces is skipped rather than failing the column-number parse.
            If ent.Trim = "" Then Continue For
            Dim f() As String = ent.Split(","c)
            Dim sp As DGCSV_列設定Type
            ' A non-numeric column number sets the -1 result and stops the loop, but entries
            ' parsed before it are still written back to pSp below.
            If Not Integer.TryParse(f(0).Trim, sp.列番号) Then
                rtn = -1
                Exit For
            End If
            ' A width that does not parse is not an error: TryParse leaves 0, which 列設定適用 treats
            ' as keep the current width.
            If f.Length >= 2 Then Integer.TryParse(f(1).Trim, sp.幅)
            sp.見出し = If(f.Length >= 3, f(2).Trim, "")
            If f.Length >= 4 Then
                ' Flags are matched case-insensitively anywhere in the fourth field.
                ' "2,120,Name,rm" gives column 2, width 120, heading "Name", read-only and
                ' required.
                sp.読取専用 = f(3).ToUpper.Contains("R")
                sp.必須 = f(3).ToUpper.Contains("M")
            End If
            lst.Add(sp)
        Next
        ' pSp is replaced by a new array holding the old entries first and the new ones after, in
        ' spec order.
        pSp = lst.ToArray()
        If rtn < 0 Then Return -1
        ' The count includes entries pSp held before the call, not just the ones added now.
        Return pSp.Length
    End Function

    ''' <summary>
    ''' 列設定をグリッドに当てる（幅・見出し・読取専用、必須列は見出しを太字）。範囲外の列番号は無視する。
    ''' </summary>
    Public Sub DGCSV_DGV_列設定適用(ByRef dgv As DataGridView, ByVal pSp() As DGCSV_列設定Type)
        If pSp Is Nothing Then Return
        For Each sp As DGCSV_列設定Type In pSp
            ' Out-of-range settings are skipped without a message, so a spec written for a wider
            ' layout can be applied to a narrower grid.
            If sp.列番号 < 0 OrElse sp.列番号 >= dgv.ColumnCount Then Continue For
            Dim col As DataGridViewColumn = dgv.Columns(sp.列番号)
            If sp.幅 > 0 Then col.Width = sp.幅
            If CStr(sp.見出し) <> "" Then col.HeaderText = sp.見出し
            ' ReadOnly is assigned even when false, so a setting clears read-only on a column that
            ' had it, and a later setting for the same column overrides an earlier one.
            col.ReadOnly = sp.読取専用
            ' The bold font is derived from the grid's own font. A setting with 必須 false does not
            ' remove bold set earlier.
            If sp.必須 Then col.HeaderCell.Style.Font = New Font(dgv.Font, FontStyle.Bold)
        Next
    End Sub

    ''' <summary>
    ''' pRequired（カンマ区切りの列番号）の列が、どの行でも空でないかを調べる。空のセルがあればメッセージを出し、そのセルを選ぶ。
    ''' </summary>
    ''' <returns>1 = 正常（pRequired が空の場合も）、-1 = 空のセルあり</returns>
    Public Function DGCSV_DGV_列設定チェック(ByRef dgv As DataGridView, ByVal pRequired As String) As Integer
        For Each s As String In CStr(pRequired).Split(","c)
            Dim c As Integer
            ' Entries that are not numbers or lie outside the grid's columns are skipped, which is
            ' why an empty pRequired ends up returning 1.
            If Not Integer.TryParse(s.Trim, c) OrElse c < 0 OrElse c >= dgv.ColumnCount Then Continue For
            For r As Integer = 0 To dgv.RowCount - 1
                ' The uncommitted new row is excluded, so a grid that allows adding rows does not
                ' fail every required column.
                If dgv.Rows(r).IsNewRow Then Continue For
                Dim v As Object = dgv(c, r).Value
                ' Non-string values are converted with CStr before the blank test, so only
                ' Nothing, DBNull or whitespace-only text counts as missing.
                If v Is Nothing OrElse IsDBNull(v) OrElse CStr(v).Trim = "" Then
                    MessageBox.Show(dgv.Columns(c).HeaderText & " が未入力です。" & vbCrLf & vbCrLf & "行数=" & (r + 1).ToString, "入力チェック", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Columns are checked in the listed order and rows from top to bottom. Only
                    ' the first blank found is reported, and it becomes the current cell.
                    dgv.CurrentCell = dgv(c, r)
                    Return -1
                End If
            Next
        Next
        Return 1
    End Function

    ''' <summary>データ型コード（ClsAtCom.cDT*）の名称。不明なコードはそのまま返す。</summary>
    Public Function DGCSV_データ型名称(ByVal pType As String) As String
        Select Case pType
            Case ClsAtCom.cDT文字 : Return "文字"
            Case ClsAtCom.cDT全角 : Return "全角"
            Case ClsAtCom.cDT半角 : Return "半角"
            Case ClsAtCom.cDT整数 : Return "整数"
            Case ClsAtCom.cDT通貨 : Return "通貨"
            Case ClsAtCom.cDT日付 : Return "日付"
            Case ClsAtCom.cDT時刻 : Return "時刻"
            Case ClsAtCom.cDT日時 : Return "日時"
            Case ClsAtCom.cDT実数 : Return "実数"
            Case ClsAtCom.cDT真偽 : Return "真偽"
        End Select
        Return pType
    End Function

    ''' <summary>
    ''' 列見出しクリックの並べ替えを値で比べるようにする：両方が数値なら数値、両方が日付なら日付、それ以外は文字列で比べる（空は先頭）。
    ''' </summary>
    Public Sub DGCSV_DGV_値比較ソート設定(ByRef dgv As DataGridView)
        ' Removing before adding keeps a single subscription when this is called again for the
        ' same grid, so comparisons are not handled twice.
        RemoveHandler dgv.SortCompare, AddressOf _値比較SortCompare
        AddHandler dgv.SortCompare, AddressOf _値比較SortCompare
        For Each col As DataGridViewColumn In dgv.Columns
            ' Columns marked NotSortable become sortable by header click; Programmatic columns are
            ' left as they are.
            If col.SortMode = DataGridViewColumnSortMode.NotSortable Then col.SortMode = DataGridViewColumnSortMode.Automatic
        Next
    End Sub

    ''' <summary>
    ''' Shared, so it keeps no instance state and one delegate serves every grid it is attached to.
    ''' </summary>
    Private Shared Sub _値比較SortCompare(ByVal sender As Object, ByVal e As DataGridViewSortCompareEventArgs)
        Dim a As String = If(e.CellValue1 Is Nothing OrElse IsDBNull(e.CellValue1), "", e.CellValue1.ToString().Trim)
        Dim b As String = If(e.CellValue2 Is Nothing OrElse IsDBNull(e.CellValue2), "", e.CellValue2.ToString().Trim)
        Dim da As Decimal, db As Decimal
        Dim ta As DateTime, tb As DateTime
        ' A blank sorts before any value in ascending order: "" vs "5" gives -1, and two blanks
        ' give 0.
        If a = "" OrElse b = "" Then
            e.SortResult = If(a = "", If(b = "", 0, -1), 1)
        ElseIf Decimal.TryParse(a, da) AndAlso Decimal.TryParse(b, db) Then
            ' Both sides must parse as Decimal. "9" vs "10" gives -1 here, where a text comparison
            ' would put "10" first.
            e.SortResult = da.CompareTo(db)
        ElseIf DateTime.TryParse(a, ta) AndAlso DateTime.TryParse(b, tb) Then
            ' Reached when either side is not a number. A number paired with a date also fails
            ' here and falls through to text.
            e.SortResult = ta.CompareTo(tb)
        Else
            ' Culture-sensitive text comparison for every mixed or non-parsing pair.
            e.SortResult = String.Compare(a, b, StringComparison.CurrentCulture)
        End If
        ' Handled tells the grid to use SortResult instead of its own comparison.
        e.Handled = True
    End Sub

End Class
