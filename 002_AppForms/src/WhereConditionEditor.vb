''' <summary>
''' 抽出条件（Where 句の一つ）を作る画面（My.Forms.WhereConditionEditor）。
''' 「確定」で Filter に項目・演算子・値を入れ ImportHelpers.BuildCondition で条件文を作り Result = 1、
''' キャンセル・閉じるは Result = 0 で Filter はそのまま。
''' </summary>
Public Class WhereConditionEditor

    ''' <summary>
    ''' This number is shown in NumberLabel and passed to ImportHelpers.BuildCondition.
    ''' </summary>
    Public ConditionNumber As Integer = 1                                   '条件番号（1～）
    Public ColumnInfos() As ClsAtODBC.atODBCSchemaColumnType = {}           '項目一覧
    ''' <summary>
    ''' Its values fill the controls on each showing and are written back only by 確定.
    ''' </summary>
    Friend Filter As ImportHelpers.ColumnFilter                             '編集する条件
    Public IsTable As Boolean = True                                        'テーブルとして参照できるか
    Public Result As Integer = 0

    ' The fields are loaded on each showing, not only at Load, as a default instance can be shown again.
    Private Sub WhereConditionEditor_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Result = 0
        ' A FieldName of Nothing is taken as a filter never set, so ResetFilter runs on it before
        ' its values fill the controls.
        If Filter.FieldName Is Nothing Then ImportHelpers.ResetFilter(Filter)
        NumberLabel.Text = "抽出条件 " & ConditionNumber
        FieldCombo.Items.Clear()
        For i As Integer = 0 To ColumnInfos.Length - 1
            FieldCombo.Items.Add(ColumnInfos(i).COLUMN_NAME)
        Next
        ' IndexOf gives -1 when the saved name is not among the columns, which leaves no field
        ' chosen, and 確定 then refuses until one is picked.
        FieldCombo.SelectedIndex = FieldCombo.Items.IndexOf(Filter.FieldName)
        ' An empty operator shows as "=".
        OperatorCombo.Text = If(Filter.[Operator] = "", "=", Filter.[Operator])
        ValueBox.Text = Filter.FilterValue
        InputCheck.Checked = Filter.IsRawExpression
        ParamNameBox.Text = Filter.ParameterName
        ParamTypeBox.Text = Filter.ParameterType
        NoteLabel.Text = If(IsTable, "", "注）テーブルとして参照できません。")
        ' Setting Checked to the value it already has raises no CheckedChanged, so this direct
        ' call keeps the parameter boxes' Enabled state in step with the check box on every
        ' showing.
        InputCheck_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub InputCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputCheck.CheckedChanged
        ParamNameBox.Enabled = InputCheck.Checked
        ParamTypeBox.Enabled = InputCheck.Checked
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If FieldCombo.SelectedIndex < 0 Then
            MessageBox.Show("項目を選択して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The items were added in ColumnInfos order, so the combo index also indexes ColumnInfos,
        ' and FieldIndex keeps that position.
        Dim col As ClsAtODBC.atODBCSchemaColumnType = ColumnInfos(FieldCombo.SelectedIndex)
        Filter.FieldName = col.COLUMN_NAME
        Filter.FieldIndex = FieldCombo.SelectedIndex
        ' TYPE_GROUP (ClsAtODBC.DatatypeGroup): 2 date, 0 numbers, others text.
        Select Case col.TYPE_GROUP
            Case 2
                Filter.FieldKind = "日付"
            Case 0
                Filter.FieldKind = "数値"
            Case Else
                Filter.FieldKind = "文字"
        End Select
        ' Only numbers go unquoted. For example, TYPE_GROUP 0 gives 数値 with no quote, and 2 gives
        ' 日付 with "'".
        Filter.ValueQuote = If(Filter.FieldKind = "数値", "", "'")
        ' The operator is trimmed but the value is stored as typed, spaces included.
        Filter.[Operator] = OperatorCombo.Text.Trim
        Filter.FilterValue = ValueBox.Text
        Filter.IsRawExpression = InputCheck.Checked
        Filter.ParameterName = ParamNameBox.Text
        Filter.ParameterType = ParamTypeBox.Text
        ' Every Filter field is filled above before this call, which builds the condition from the
        ' Filter and the condition number.
        ImportHelpers.BuildCondition(Filter, ConditionNumber)
        Result = 1
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Result = 0
        Me.Close()
    End Sub
End Class
