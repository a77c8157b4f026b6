Option Strict Off
Option Explicit On

Imports System.Globalization

''' <summary>
''' DataGridView と CSV の共通処理
''' CSV文字列からグリッドへの表示、グリッドの初期・終了設定、列の情報（型・名前・表示）の取得。
''' </summary>
Public Class ClsAtDGVCSVCom
    '**************************************************************************************
    '**  　アットマーク DataGridView CSV 共通ルーチンクラス
    '**

    Protected _AtCom As New ClsAtCom

    ''' <summary>
    ''' CSV文字列をグリッドに表示する
    ''' 行は CR/LF（LF のみ、CR のみも可）で区切り、各行は ClsAtCom.atCSV分解 で項目に分ける。空の行は読み飛ばす。
    ''' pCSVHeader = 1 : １行目を列見出しとして扱う（空の見出しは pHeaderList、それも無ければ「項目n」）
    ''' pCSVHeader = 0 : すべての行をデータとして扱い、見出しは pHeaderList（無い列は「項目n」）
    ''' p表示順番 : 表示する元の項目番号(0～)を表示順に並べたもの。空なら全項目をそのままの順で表示。
    ''' pHeaderList・pDataTypeList は表示する列ごと（表示順）に指定する。型の無い列は "S"。
    ''' </summary>
    ''' <returns>データ行数。エラーの場合 -1</returns>
    Public Function DGCSV_ToDGV_FmCSVString(ByRef dgv As DataGridView, ByVal p表示順番() As Integer, ByVal pDataTypeList() As String,
                                            ByVal pHeaderList() As String, ByVal pCSVData As String,
                                            ByVal pCSVType As Integer, ByVal pCSVHeader As Integer, ByVal pEscapeType As Integer,
                                            ByRef pStatusBar As Label, ByVal pFontSize As Integer) As Long
        Dim Lines() As String
        Dim 行List As New List(Of String())
        Dim 見出し() As String = New String() {}
        Dim 列番号() As Integer
        Dim 型List() As String
        Dim wArr() As String = Nothing
        Dim AppVal() As Object
        Dim LabelText As String = ""
        Dim 項目数Max As Integer = 0
        Dim 列数 As Integer = 0
        Dim Rowcnt As Long = 0
        Dim 設定中FG As Boolean = False
        Dim 見出し済FG As Boolean = False
        Dim i As Integer
        Dim k As Integer
        Dim n As Integer
        Dim wStr As String

        ' Nothing arguments become empty values, so the rest of the method can use Length and
        ' Replace without further checks.
        If p表示順番 Is Nothing Then p表示順番 = New Integer() {}
        If pDataTypeList Is Nothing Then pDataTypeList = New String() {}
        If pHeaderList Is Nothing Then pHeaderList = New String() {}
        If pCSVData Is Nothing Then pCSVData = ""

        ' The caller's status text is kept in LabelText and reused in the progress messages.
        If pStatusBar IsNot Nothing Then
            LabelText = pStatusBar.Text
            pStatusBar.Text = LabelText & "  データ をグリッドに出力する準備中。。"
            pStatusBar.Refresh()
        End If

        Try
            '----------------------------------------
            ' CSV 分解（行 → 項目）
            '----------------------------------------
            Lines = pCSVData.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(CChar(vbLf))
            ' CRLF is folded before lone CR, so every line break becomes one LF before splitting.
            ' Empty lines, including the one after a final break, are skipped below.
            For i = 0 To Lines.Length - 1
                If Lines(i) = "" Then Continue For
                wArr = Nothing
                ' Each non-empty line is split on its own with the caller's CSV type and escape
                ' type. A negative count returns -1 before the grid has been touched.
                n = _AtCom.atCSV分解(Lines(i), wArr, pCSVType, pEscapeType)
                If n < 0 Then
                    ' atCSV分解 がメッセージを表示済み
                    If pStatusBar IsNot Nothing Then
                        pStatusBar.Text = "CSVの分解に失敗しました。 on DGCSV_ToDGV_FmCSVString"
                    End If
                    Return -1
                End If
                ' A line that atCSV分解 leaves without an array is kept as an empty row, and its
                ' cells become blank below.
                If wArr Is Nothing Then wArr = New String() {}
                ' With pCSVHeader = 1, only the first non-empty line is taken as headings. Any
                ' other value treats every line as data.
                If pCSVHeader = 1 AndAlso Not 見出し済FG Then
                    '１行目は見出し
                    見出し = wArr
                    見出し済FG = True
                Else
                    行List.Add(wArr)
                End If
                ' The heading row counts here too, so a heading wider than every data row still
                ' sets the column count.
                If 項目数Max < wArr.Length Then 項目数Max = wArr.Length
            Next

            '----------------------------------------
            ' 表示する列（元の項目番号）を決める
            '----------------------------------------
            If p表示順番.Length > 0 Then
                列番号 = CType(p表示順番.Clone, Integer())
            Else
                列数 = 項目数Max
                ' Without a heading row, pHeaderList can widen the grid. Data rows of 3 items with
                ' 5 headers give 5 columns, and the last 2 are blank.
                If pCSVHeader <> 1 AndAlso 列数 < pHeaderList.Length Then 列数 = pHeaderList.Length
                ' With no items and no headers, 列数 is 0 and this yields an empty array, so no
                ' columns are made.
                ReDim 列番号(列数 - 1)
                For k = 0 To 列数 - 1
                    列番号(k) = k
                Next
            End If
            列数 = 列番号.Length

            ' 表示列ごとの型（無い場合は文字）
            ReDim 型List(列数 - 1)
            For k = 0 To 列数 - 1
                wStr = ""
                ' Types are matched to display position k, not to the source item number. With
                ' p表示順番 {3,0}, pDataTypeList(0) describes source item 3.
                If k < pDataTypeList.Length AndAlso pDataTypeList(k) IsNot Nothing Then
                    wStr = pDataTypeList(k).Trim.ToUpper
                End If
                If wStr = "" Then wStr = ClsAtCom.cDT文字
                型List(k) = wStr
            Next

            '----------------------------------------
            ' 列の作成
            '----------------------------------------
            If dgv.DataSource IsNot Nothing Then dgv.DataSource = Nothing
            ' Any bound DataSource is dropped first, so the columns built here are the only ones
            ' in the grid.
            dgv.Columns.Clear()
            For k = 0 To 列数 - 1
                wStr = ""
                ' CSV headings are looked up by source item number, while pHeaderList is indexed
                ' by display position. With p表示順番 {3,0}, column 1 takes heading item 0, else
                ' pHeaderList(1), else 項目2.
                If pCSVHeader = 1 AndAlso 列番号(k) >= 0 AndAlso 列番号(k) < 見出し.Length Then
                    wStr = 見出し(列番号(k))
                End If
                If (wStr Is Nothing OrElse wStr.Trim = "") AndAlso k < pHeaderList.Length Then
                    wStr = pHeaderList(k)
                End If
                If wStr Is Nothing OrElse wStr.Trim = "" Then
                    wStr = "項目" & (k + 1)
                End If
                DGCSV_DGV_列追加(dgv, wStr)
            Next

            ' Layout stays suspended from here until 終了設定, called with True after the rows are
            ' added, resumes it. 設定中FG records the suspension so the Catch block can balance it.
            DGCSV_DGV_グリッドの初期設定(dgv)
            設定中FG = True

            '----------------------------------------
            ' 行の追加
            '----------------------------------------
            Rowcnt = 0
            For Each wArr In 行List
                Rowcnt = Rowcnt + 1
                ReDim AppVal(列数 - 1)
                For k = 0 To 列数 - 1
                    ' Negative or too-large source numbers, and rows shorter than the widest row,
                    ' both give "" in that cell.
                    If 列番号(k) >= 0 AndAlso 列番号(k) < wArr.Length Then
                        AppVal(k) = wArr(列番号(k))
                    Else
                        ' 項目の足りない行は空
                        AppVal(k) = ""
                    End If
                Next
                ' With no columns, rows are still counted but nothing is added.
                If 列数 > 0 Then
                    dgv.Rows.Add(AppVal)
                End If

                ' The status text updates every 100 rows. Every 1000 rows, pending window messages
                ' are processed so the form keeps responding during large loads.
                If pStatusBar IsNot Nothing AndAlso (Rowcnt Mod 100 = 0) Then
                    pStatusBar.Text = Rowcnt & " " & LabelText & "  データ をグリッドに表示中。。"
                    pStatusBar.Refresh()
                    If Rowcnt Mod 1000 = 0 Then
                        System.Windows.Forms.Application.DoEvents()
                    End If
                End If
            Next

            ' 列設定処理　終了
            DGCSV_DGV_グリッドの終了設定(dgv, 型List, True, pFontSize)
            設定中FG = False

        Catch ex As Exception
            ' ResumeLayout runs only if 初期設定 already suspended the layout, so the pair stays
            ' balanced.
            If 設定中FG Then
                dgv.ResumeLayout()
            End If
            If pStatusBar IsNot Nothing Then
                pStatusBar.Text = "データグリッドへの出力に失敗しました。 on DGCSV_ToDGV_FmCSVString"
            End If
            MessageBox.Show("データグリッドへの出力に失敗しました。 on DGCSV_ToDGV_FmCSVString" & vbCrLf & vbCrLf _
                            & ex.Message _
                            , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End Try

        If pStatusBar IsNot Nothing Then
            pStatusBar.Text = "出力終了 件数=" & Rowcnt
            pStatusBar.Refresh()
        End If

        ' Rowcnt counts data rows only; the heading line is excluded.
        Return Rowcnt

    End Function

    ''' <summary>
    ''' テキスト列を１列追加する（列名・見出しとも pColName）
    ''' </summary>
    Public Sub DGCSV_DGV_列追加(ByRef dgv As DataGridView, ByVal pColName As String)
        Dim col As New DataGridViewTextBoxColumn

        ' Nothing becomes "", so the name and header are never Nothing.
        If pColName Is Nothing Then pColName = ""
        col.Name = pColName
        col.HeaderText = pColName
        ' Automatic lets a header click sort the column, using the grid's default comparison
        ' unless DGCSV_DGV_値比較ソート設定 is attached.
        col.SortMode = DataGridViewColumnSortMode.Automatic
        ' FillWeight の合計は 65535 まで。既定の 100 のままだと 656 列以上で例外になるため小さくする。
        col.FillWeight = 1
        dgv.Columns.Add(col)

    End Sub

    ''' <summary>
    ''' 列見出しのマウスダウンを CellMouseDown の処理 pHandler に渡す（行 -1、座標はセル内）。
    ''' Windows の DataGridView は列見出しでも CellMouseDown を出すが、Mono は MouseDown しか出さないため、
    ''' Mono の場合だけ MouseDown から同じ引数で呼ぶ。
    ''' Mono は右ボタンでも列見出しで並べ替えるため（Windows は左ボタンだけ）、右ボタンを押した列は次のマウスダウンまで自動では並べ替えない。
    ''' </summary>
    Public Shared Sub DGCSV_DGV_見出しCellMouseDown(ByVal dgv As DataGridView, ByVal pHandler As DataGridViewCellMouseEventHandler)
        ' Mono.Runtime is a type present only on the Mono runtime. Elsewhere nothing is hooked,
        ' and the grid's own CellMouseDown stays in use.
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        ' Captured by the lambda, so it persists between mouse downs on this grid. Each call adds
        ' another handler with its own copy.
        Dim 右ボタン列 As DataGridViewColumn = Nothing
        AddHandler dgv.MouseDown,
            Sub(sender As Object, e As MouseEventArgs)
                ' The column switched to Programmatic on the previous press is restored first,
                ' whatever is clicked now.
                If 右ボタン列 IsNot Nothing Then 右ボタン列.SortMode = DataGridViewColumnSortMode.Automatic
                右ボタン列 = Nothing
                Dim ht As DataGridView.HitTestInfo = dgv.HitTest(e.X, e.Y)
                If ht.Type <> DataGridViewHitTestType.ColumnHeader Then Exit Sub
                ' Only columns that are currently Automatic are switched. Columns set to
                ' NotSortable or Programmatic elsewhere are never turned into Automatic here.
                If e.Button = MouseButtons.Right AndAlso dgv.Columns(ht.ColumnIndex).SortMode = DataGridViewColumnSortMode.Automatic Then
                    右ボタン列 = dgv.Columns(ht.ColumnIndex)
                    右ボタン列.SortMode = DataGridViewColumnSortMode.Programmatic
                End If
                ' The header cell rectangle (row -1) converts grid coordinates into cell-relative
                ' X and Y, matching what the Windows CellMouseDown supplies.
                Dim rc As Rectangle = dgv.GetCellDisplayRectangle(ht.ColumnIndex, -1, False)
                pHandler(dgv, New DataGridViewCellMouseEventArgs(ht.ColumnIndex, -1, e.X - rc.X, e.Y - rc.Y, e))
            End Sub
    End Sub

    ''' <summary>
    ''' グリッドの初期設定（行を追加する前）
    ''' 描画を止め、行の追加なし・行全体の単一選択・交互の背景色にする。
    ''' 描画は DGCSV_DGV_グリッドの終了設定 で再開する。
    ''' </summary>
    Public Sub DGCSV_DGV_グリッドの初期設定(ByRef dgv As DataGridView)

        ' Must be matched by ResumeLayout. 終了設定 does this only when pResumeLayoutFG is True;
        ' otherwise the caller must.
        dgv.SuspendLayout()
        ' With no add row, RowCount equals the number of data rows, and the IsNewRow checks
        ' elsewhere find nothing.
        dgv.AllowUserToAddRows = False
        dgv.RowHeadersVisible = True
        dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgv.MultiSelect = False
        dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        ' Column auto-sizing is off while rows are added; 終了設定 sizes the columns once at the end
        ' instead.
        dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

    End Sub

    ''' <summary>
    ''' グリッドの終了設定（行を追加した後）
    ''' フォントサイズ、型リストによる列の寄せ・書式（型リストの無い列はそのまま）。
    ''' pResumeLayoutFG = True で列幅を内容に合わせ、描画を再開する。
    ''' False の場合は呼び出し側で ResumeLayout すること。
    ''' </summary>
    Public Sub DGCSV_DGV_グリッドの終了設定(ByRef dgv As DataGridView, ByVal pDataTypeList() As String, ByVal pResumeLayoutFG As Boolean, ByVal pFontSize As Integer)
        Dim i As Integer
        Dim wType As String
        Const c列幅Max As Integer = 500

        ' Zero or a negative value leaves the font as is. Otherwise only the size changes; the
        ' family and style are kept.
        If pFontSize > 0 Then
            dgv.Font = New Font(dgv.Font.FontFamily, CSng(pFontSize), dgv.Font.Style)
        End If

        If pDataTypeList IsNot Nothing Then
            For i = 0 To pDataTypeList.Length - 1
                ' Type entries beyond the column count are ignored, and columns beyond the list
                ' keep their current alignment.
                If i >= dgv.ColumnCount Then Exit For
                If pDataTypeList(i) Is Nothing OrElse pDataTypeList(i).Trim = "" Then Continue For
                wType = pDataTypeList(i).Trim.ToUpper
                ' 型コードを列に記録（DGCSV_GetDGVDataType で使用）
                dgv.Columns(i).Tag = wType
                ' Integer, currency and real codes are right-aligned. Any other non-blank code,
                ' including an unknown one, is left-aligned.
                Select Case wType
                    Case ClsAtCom.cDT整数
                        dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case ClsAtCom.cDT通貨
                        dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        ' Currency columns also get a thousands-separated format with no decimals.
                        dgv.Columns(i).DefaultCellStyle.Format = "#,##0"
                    Case ClsAtCom.cDT実数
                        dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case Else
                        dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                End Select
            Next
        End If

        If pResumeLayoutFG Then
            ' Sizing by all cells fits the widest value. The loop then caps each column at c列幅Max,
            ' so an 800-pixel column becomes 500.
            dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            ' 長い文字列で列が広がりすぎないようにする
            For i = 0 To dgv.ColumnCount - 1
                If dgv.Columns(i).Width > c列幅Max Then dgv.Columns(i).Width = c列幅Max
            Next
            dgv.ResumeLayout()
            dgv.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' セルの内容から列ごとのデータ型を推定する（空のセルは無視）
    ''' すべて整数 → "L"、小数を含む数値 → "R"、すべて日付 → "D"、それ以外（混在・空のみ）→ "S"
    ''' 先頭が 0 の数字（コード等 "0012"）は文字とする。
    ''' </summary>
    Public Function DGCSV_DGV_列データ型推定取得(ByRef dgv As DataGridView) As String()
        ' One code per column, indexed like dgv.Columns.
        Dim Ans(dgv.ColumnCount - 1) As String
        Dim c As Integer
        Dim r As Integer
        Dim v As Object
        Dim s As String
        Dim d As Decimal
        Dim dt As DateTime
        Dim 件数 As Integer
        Dim 整数件数 As Integer
        Dim 実数件数 As Integer
        Dim 日付件数 As Integer

        For c = 0 To dgv.ColumnCount - 1
            件数 = 0
            整数件数 = 0
            実数件数 = 0
            日付件数 = 0
            For r = 0 To dgv.RowCount - 1
                If dgv.Rows(r).IsNewRow Then Continue For
                v = dgv(c, r).Value
                ' Nothing and DBNull are skipped before counting, so they never count against a
                ' type.
                If v Is Nothing OrElse IsDBNull(v) Then Continue For
                If TypeOf v Is String Then
                    s = CStr(v).Trim
                    ' 件数 counts only non-blank cells. A cell that matches no test raises 件数 alone
                    ' and so makes the column text.
                    If s = "" Then Continue For
                    件数 = 件数 + 1
                    ' The second character must be a digit, so "0012" stays text while "0" and
                    ' "0.5" go on to the number test.
                    If s.Length > 1 AndAlso s.StartsWith("0") AndAlso Char.IsDigit(s.Chars(1)) Then
                        ' 先頭 0 のコードは文字
                    ElseIf Decimal.TryParse(s, NumberStyles.Number, CultureInfo.CurrentCulture, d) Then
                        ' A decimal separator or a value outside Int32 marks a real, so "12.0" and
                        ' "3000000000" count as real. A date is tried only when the text is not a
                        ' number, so a bare number never counts as a date.
                        If s.Contains(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) _
                            OrElse d > Integer.MaxValue OrElse d < Integer.MinValue Then
                            実数件数 = 実数件数 + 1
                        Else
                            整数件数 = 整数件数 + 1
                        End If
                    ElseIf DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, dt) Then
                        日付件数 = 日付件数 + 1
                    End If
                Else
                    件数 = 件数 + 1
                    ' Non-string cells are classed by their runtime type. Other types, such as
                    ' Boolean, raise 件数 alone.
                    Select Case Type.GetTypeCode(v.GetType)
                        Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16,
                             TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64,
                             TypeCode.Decimal, TypeCode.Double, TypeCode.Single
                            Try
                                d = CDec(v)
                                ' Whole values within Int32 count as integer; 2.5, or a whole
                                ' Int64 beyond Int32, counts as real.
                                If d = Decimal.Truncate(d) AndAlso d <= Integer.MaxValue AndAlso d >= Integer.MinValue Then
                                    整数件数 = 整数件数 + 1
                                Else
                                    実数件数 = 実数件数 + 1
                                End If
                            Catch ex As OverflowException
                                ' Decimal に収まらない Double
                                実数件数 = 実数件数 + 1
                            End Try
                        Case TypeCode.DateTime
                            日付件数 = 日付件数 + 1
                    End Select
                End If
            Next

            ' The order of these tests means integers mixed with reals give real, and numbers
            ' mixed with dates give text. "1", "2.5" and "" give 件数 2 with one of each kind, hence
            ' cDT実数.
            If 件数 = 0 Then
                Ans(c) = ClsAtCom.cDT文字
            ElseIf 整数件数 = 件数 Then
                Ans(c) = ClsAtCom.cDT整数
            ElseIf 整数件数 + 実数件数 = 件数 Then
                Ans(c) = ClsAtCom.cDT実数
            ElseIf 日付件数 = 件数 Then
                Ans(c) = ClsAtCom.cDT日付
            Else
                Ans(c) = ClsAtCom.cDT文字
            End If
        Next

        Return Ans

    End Function

    ''' <summary>
    ''' グリッドの列ごとのデータ型コードを返す
    ''' 列の ValueType（DataTable 連結時など）→ 作成時の型コード（終了設定で記録）→ セルの値の型 の順に判断。
    ''' 整数系 "L"、Decimal "C"、Double/Single "R"、DateTime "D"、それ以外 "S"
    ''' </summary>
    Public Function DGCSV_GetDGVDataType(ByRef dgv As DataGridView) As String()
        Dim Ans(dgv.ColumnCount - 1) As String
        Dim c As Integer
        Dim r As Integer
        Dim v As Object
        Dim wType As String
        Dim wCell As String
        ' .NET の型 → 型コード
        Dim 型コード As Func(Of Type, String) =
            Function(pType As Type) As String
                If pType Is Nothing Then Return ClsAtCom.cDT文字
                ' Nullable(Of Integer) and similar types are unwrapped so they map like their base
                ' type.
                If Nullable.GetUnderlyingType(pType) IsNot Nothing Then
                    pType = Nullable.GetUnderlyingType(pType)
                End If
                Select Case Type.GetTypeCode(pType)
                    Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16,
                         TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64
                        Return ClsAtCom.cDT整数
                    Case TypeCode.Decimal
                        ' Decimal maps to the currency code, not to real.
                        Return ClsAtCom.cDT通貨
                    Case TypeCode.Double, TypeCode.Single
                        Return ClsAtCom.cDT実数
                    Case TypeCode.DateTime
                        Return ClsAtCom.cDT日付
                    Case Else
                        Return ClsAtCom.cDT文字
                End Select
            End Function

        For c = 0 To dgv.ColumnCount - 1
            wType = ""
            ' A typed column, such as one from a bound DataTable, decides first. String and Object
            ' carry no type information and fall through.
            If dgv.Columns(c).ValueType IsNot Nothing _
                AndAlso dgv.Columns(c).ValueType IsNot GetType(String) _
                AndAlso dgv.Columns(c).ValueType IsNot GetType(Object) Then
                wType = 型コード(dgv.Columns(c).ValueType)
            ElseIf TypeOf dgv.Columns(c).Tag Is String AndAlso CStr(dgv.Columns(c).Tag) <> "" Then
                ' The Tag is the code stored by 終了設定, used as given.
                wType = CStr(dgv.Columns(c).Tag)
            Else
                ' セルの値の型（空以外がすべて同じ型コードの場合のみ）
                For r = 0 To dgv.RowCount - 1
                    If dgv.Rows(r).IsNewRow Then Continue For
                    v = dgv(c, r).Value
                    If v Is Nothing OrElse IsDBNull(v) Then Continue For
                    ' Reached for columns with neither a type nor a Tag. The first non-empty value
                    ' sets the code, and a value of another code turns the column to text and
                    ' stops the scan.
                    wCell = 型コード(v.GetType)
                    If wType = "" Then
                        wType = wCell
                    ElseIf wType <> wCell Then
                        wType = ClsAtCom.cDT文字
                        Exit For
                    End If
                Next
            End If
            ' A column with no values, or a grid with no rows, is text.
            If wType = "" Then wType = ClsAtCom.cDT文字
            Ans(c) = wType
        Next

        Return Ans

    End Function

    ''' <summary>
    ''' 列ごとの見出し（見出しが空の場合は列名）
    ''' </summary>
    Public Function DGCSV_GetColName(ByRef dgv As DataGridView) As String()
        Dim Ans(dgv.ColumnCount - 1) As String
        Dim c As Integer

        For c = 0 To dgv.ColumnCount - 1
            Ans(c) = dgv.Columns(c).HeaderText
            ' The heading wins over the name; the name is used only when the heading is Nothing or
            ' empty.
            If Ans(c) Is Nothing OrElse Ans(c) = "" Then
                Ans(c) = dgv.Columns(c).Name
            End If
        Next

        Return Ans

    End Function

    ''' <summary>
    ''' 列ごとの表示・非表示
    ''' </summary>
    Public Function DGCSV_GetColVisible(ByRef dgv As DataGridView) As Boolean()
        Dim Ans(dgv.ColumnCount - 1) As Boolean
        Dim c As Integer

        For c = 0 To dgv.ColumnCount - 1
            ' Gives each column's Visible flag as set, in column order.
            Ans(c) = dgv.Columns(c).Visible
        Next

        Return Ans

    End Function

End Class
