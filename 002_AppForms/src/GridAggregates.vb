' Supports a field-selection grid and turns the selected fields into SQL fragments. NumberRows and
' RankColumn keep a numeric order column in step with a check column: a row whose check cell reads
' False gets the next number, and a row reading True has its number cleared before RankColumn
' compacts the remaining numbers to 1..n. ValidateAggregates checks the grid rows before any SQL
' is built. BuildSelectList, BuildOrderByClause and BuildGroupByClause each join an array of
' AggregateColumn into a comma-separated list.
Option Explicit On

Module GridAggregates

    '***  ##e2 印刷帳票データグリッド列定義
    Public Const Index0 As Integer = 0     '非表示列位置(0～)
    ''' <summary>
    ''' Together with Index0 above, these are column positions in the grid; ValidateAggregates reads
    ''' Index0 as the row's selected flag, Index2 as the field name, Index4 as the aggregate and
    ''' Index5 as the alias.
    ''' </summary>
    Public Const Index1 As Integer = 1     '印刷対象区分列位置
    Public Const Index2 As Integer = 2     'フィールド物理名列位置
    Public Const Index3 As Integer = 3     'フィールド項目名列位置
    Public Const Index4 As Integer = 4     '集計関数項目選択列位置
    Public Const Index5 As Integer = 5     'フィールド別名列位置
    Public Const Index6 As Integer = 6     '非表示列：初期行(0～)
    Public Const Index7 As Integer = 7     '非表示列：行間隔
    Public Const Index8 As Integer = 8     '列No，フィールド行数
    Public Const Index9 As Integer = 9     'フィールドが1行当りに持つ列数

    '***  ##e3 集計関数項目 {SUM,AVE,CNT,MIN,MAX}
    Public Const NoneLabel As String = ""         ' "【なし】"
    ''' <summary>
    ''' These names are written into the SELECT list by BuildSelectList, except for AVERAGE, which
    ''' emits a literal Avg instead of AveLabel.
    ''' </summary>
    Public Const SumLabel As String = "Sum"
    Public Const AveLabel As String = "Ave"
    Public Const CountLabel As String = "Count"
    Public Const MinLabel As String = "Min"
    Public Const MaxLabel As String = "Max"
    '関数指定文字 
    Public Const EmptyUpper As String = ""          ' "【なし】"
    ''' <summary>
    ''' These are the keys matched against AggregateColumn.Aggregate after ToUpper; a value matching
    ''' none of them leaves the field unwrapped.
    ''' </summary>
    Public Const SumUpper As String = "SUM"
    Public Const AverageUpper As String = "AVERAGE"
    Public Const CountUpper As String = "COUNT"
    Public Const MinUpper As String = "MIN"
    Public Const MaxUpper As String = "MAX"
    ''' <summary>
    ''' This is a shared helper instance; only its atCInt conversion is used here, to read order
    ''' cells as integers.
    ''' </summary>
    Dim m_builder As New ClsAtCom

    ''' <summary>
    ''' Describes one chosen field; the Build functions read FieldName, Aggregate, Alias and
    ''' IsDescending, and no other member is read in this module.
    ''' </summary>
    Public Structure AggregateColumn
        Dim IsSelected As Boolean      '印刷対象区分
        Dim ColumnIndex As Integer
        Dim FieldName As String       'フィールド名
        Dim SourceName As String       'フィールド項目名
        Dim Aggregate As String       '集計関数項目(XXXX)      SUM,AVERAGEなど
        Dim [Alias] As String       'フィールド別名(ASの後の文字)
        Dim IsDescending As Boolean      '降順指定(降順:True)
        Dim SortPosition As Integer
        Dim GroupPosition As Integer
        Dim Remarks As String
    End Structure

    Public Sub NumberRows(ByRef p_data As System.Windows.Forms.DataGridView, _
                   ByVal p_chk_col As Integer, _
                   ByVal p_sort_col As Integer)

        Dim v_val As Integer
        Dim v_cnt As Integer = 0
        Dim v_chk_col_idx As Integer = p_data.CurrentCell.ColumnIndex
        Dim v_row_idx As Integer = p_data.CurrentCell.RowIndex

        ' The sub only reacts when the current cell is in the check column, so edits elsewhere
        ' leave the numbering alone.
        If v_chk_col_idx <> p_chk_col Then Exit Sub

        If p_data(p_chk_col, v_row_idx).Value = True Then
            p_data(p_sort_col, v_row_idx).Value = ""
            Call RankColumn(p_data, p_sort_col)
        End If

        ' Finds the highest number in use so that a newly numbered row goes to the end.
        For I As Integer = 0 To p_data.RowCount - 1
            v_val = m_builder.atCInt(p_data(p_sort_col, I).Value)
            If v_cnt < v_val Then v_cnt = v_val
        Next

        ' A row reading False is given max+1; for example, it gets 3 when the other rows hold 1
        ' and 2.
        If p_data(v_chk_col_idx, v_row_idx).Value = False Then
            p_data(p_sort_col, v_row_idx).Value = v_cnt + 1
        End If

    End Sub

    Public Sub RankColumn(ByRef p_data As System.Windows.Forms.DataGridView, _
                   ByVal p_sort_col As Integer)

        ' Compacts the numbers of checked rows into 1..n while keeping their relative order.
        Dim idx As Integer = -1
        Dim what As Integer = 0
        Dim lcnt As Integer
        Dim v_max As Integer = -1
        Dim chk As Integer

        Dim I As Integer
        Dim J As Integer
        ' 選択された行に、指定順で番号を振り直す
        For I = 0 To p_data.RowCount - 1

            ' Column 0 is read as the check flag here; unchecked rows lose their number, and v_max
            ' ends as the largest number left.
            If p_data(0, I).Value = False Then
                p_data(p_sort_col, I).Value = ""
            End If

            lcnt = m_builder.atCInt(p_data(p_sort_col, I).Value)
            If v_max < lcnt Then v_max = lcnt
        Next

        what = 0
        ' Each pass picks the checked row with the smallest number above the last one assigned and
        ' gives it what+1; chk starts as a large sentinel so that any real number beats it. For
        ' example, checked numbers 2,5,3 become 1,5,3, then 1,5,2, then 1,3,2. Ties go to the
        ' earlier row because the comparison is strict.
        For I = 1 To v_max
            chk = 999999999
            idx = -1
            For J = 0 To p_data.RowCount - 1
                lcnt = m_builder.atCInt(p_data(p_sort_col, J).Value)
                If what < lcnt And chk > lcnt Then
                    If p_data(0, J).Value = True Then
                        chk = lcnt
                        idx = J
                    End If
                End If
            Next
            ' A pass that finds no row assigns nothing, so v_max passes cover every checked
            ' number.
            If idx >= 0 Then
                what = what + 1
                p_data(p_sort_col, idx).Value = what
            End If
        Next

    End Sub


    ''' <summary>
    ''' 集計関数のチェック
    ''' </summary>
    ''' <param name="p_data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValidateAggregates(ByRef p_data As System.Windows.Forms.DataGridView) As Integer

        ' Returns -1 at the first selected row that breaks a rule, after showing an error box, and
        ' returns 1 when all rows pass; rows whose Index0 value is not True are skipped by both
        ' checks.
        Dim func As String = ""
        Dim as_name As String = ""
        Dim fname As String = ""
        Dim I As Integer

        For I = 0 To p_data.RowCount - 1

            func = p_data(GridAggregates.Index4, I).Value.ToString
            as_name = p_data(GridAggregates.Index5, I).Value.ToString
            fname = p_data(GridAggregates.Index2, I).Value.ToString

            ' A selected row with an aggregate needs an alias; an aggregate value that is only
            ' spaces counts as none because it is trimmed before being compared with NoneLabel.
            If p_data(GridAggregates.Index0, I).Value = True And _
               func.Trim <> GridAggregates.NoneLabel And as_name.Trim = "" Then
                MessageBox.Show("集計関数が指定されている項目は、" & vbCrLf & _
                                "列名を指定して下さい。" & vbCrLf & vbCrLf & _
                                "行番号 = " & CStr(I + 1) & vbCrLf & _
                                "フィールド名=" & p_data(GridAggregates.Index2, I).Value.ToString & vbCrLf, _
                                "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If

            ' A * field may only take COUNT; the name is upper-cased before comparing, so Count
            ' and count both pass.
            If p_data(GridAggregates.Index0, I).Value = True And _
               func.Trim <> GridAggregates.NoneLabel And fname.Trim = "*" Then
                If func.ToUpper <> GridAggregates.CountUpper Then
                    MessageBox.Show("全項目指定の時は" & vbCrLf & _
                                    " [ Count ]以外の関数は指定できません。" & vbCrLf & vbCrLf & _
                                    "行番号 = " & CStr(I + 1) & vbCrLf & _
                                    "フィールド名=" & p_data(GridAggregates.Index2, I).Value.ToString & vbCrLf, _
                                    "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return -1
                End If
            End If
        Next

        Return 1

    End Function

    ''' <summary>
    ''' 集計項目/選択順の作成
    ''' </summary>
    ''' <param name="p_field"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BuildSelectList(ByRef p_field() As GridAggregates.AggregateColumn) As String

        ' Builds the SELECT list in array order; for example, {qty, sum, alias total} and {name,
        ' no aggregate} give "Sum(qty) AS total, name". An empty array yields an empty string.
        Dim sql_wk As String = ""
        Dim fields As String = ""

        sql_wk = ""
        fields = ""

        For I As Integer = 0 To p_field.Length - 1

            fields = ""
            Select Case p_field(I).Aggregate.ToUpper

                Case GridAggregates.SumUpper
                    fields = GridAggregates.SumLabel & "(" & p_field(I).FieldName & ")"

                ' The AVERAGE key emits the SQL function Avg, not AVERAGE.
                Case GridAggregates.AverageUpper
                    fields = "Avg" & "(" & p_field(I).FieldName & ")"

                Case GridAggregates.CountUpper
                    fields = GridAggregates.CountLabel & "(" & p_field(I).FieldName & ")"

                Case GridAggregates.MinUpper
                    fields = GridAggregates.MinLabel & "(" & p_field(I).FieldName & ")"

                Case GridAggregates.MaxUpper
                    fields = GridAggregates.MaxLabel & "(" & p_field(I).FieldName & ")"

                Case Else
                    fields = p_field(I).FieldName

            End Select

            ' The alias is appended trimmed, after any function wrapper.
            If p_field(I).Alias.Trim <> "" Then
                fields = fields & " AS " & p_field(I).Alias.Trim
            End If

            ' The separator goes after every item except the last, so no trailing comma is left.
            If I < p_field.Length - 1 Then
                fields = fields & ", "
            End If
            sql_wk = sql_wk & fields
        Next

        Return sql_wk

    End Function
    Public Function BuildOrderByClause(ByRef p_field() As GridAggregates.AggregateColumn) As String

        '選択順指定項目
        Dim sql_wk As String = ""
        ' Builds the ORDER BY list in array order; for example, a (descending) and b give "a desc,
        ' b". SortPosition is not consulted, so the caller's array order decides the sort order.
        Dim fields As String = ""

        sql_wk = ""
        fields = ""

        For I As Integer = 0 To p_field.Length - 1

            fields = ""
            If p_field(I).IsDescending Then
                fields = p_field(I).FieldName & " desc"
            Else
                fields = p_field(I).FieldName
            End If
            If I < p_field.Length - 1 Then
                fields = fields & ", "
            End If
            sql_wk = sql_wk & fields
        Next

        Return sql_wk

    End Function

    Public Function BuildGroupByClause(ByRef p_field() As GridAggregates.AggregateColumn) As String

        ' Builds the GROUP BY list as plain field names in array order, ignoring aggregates and
        ' aliases; for example, a and b give "a, b".
        Dim sql_wk As String = ""
        Dim fields As String = ""

        sql_wk = ""
        fields = ""

        For I As Integer = 0 To p_field.Length - 1

            fields = ""
            fields = p_field(I).FieldName

            If I < p_field.Length - 1 Then
                fields = fields & ", "
            End If
            sql_wk = sql_wk & fields
        Next

        Return sql_wk
    End Function

End Module
