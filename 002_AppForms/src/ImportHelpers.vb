''' <summary>
''' Shared constants, state and helpers for a spreadsheet import feature. ColumnFilter values are
''' first cleared by ResetFilter or ResetFilters, then BuildCondition fills their two output fields
''' from the input fields. OptimizeAccessDb compacts an Access file, closing the connections that
''' use it first and reopening them afterwards. SaveCodeSize and LoadCodeSize keep each column's
''' CodeSize in the main settings file as a semicolon list, keyed by sheet number and file name. The
''' module-level builder and accessor instances are shared by every helper.
''' </summary>
Friend Module ImportHelpers

    Public Const DateNotItemMessage As String = "日付項目でない"
    Public Const IntegerDateType As String = "整数型の日付"
    Public Const StandardDateType As String = "標準的日付型"
    Public Const AccessDateType As String = "Access日付型"
    Public Const ColumnTypeText As Integer = 0
    Public Const ColumnTypeNumber As Integer = 1
    Public Const ColumnTypeDate As Integer = 2
    Public Const ColumnTypeOther As Integer = 3
    Public Const ProcessCodeSt902 As String = "ST902"
    Public Const ProcessCodeHt001 As String = "HT001"
    Public Const CodeSizeSettingKey As String = "XLS取込_CodeSize"
    Public Const ImportSettingKey As String = "XLS取込_設定"
    Public Const Sheet As String = "Sheet"
    Public Const OutDBNo As String = "OutDBNo"
    Public Const DBType As String = "DBType"
    Public Const ExtractTableName As String = "抽出テーブル名"
    Public Const UpdateMode As String = "更新"
    Public Const ClearTableBeforeLoad As String = "読込前にテーブルをクリア"
    Public Const ApBarCode As String = "ApBar_001"
    Public Const ProductionLabel As String = "本番"
    Public Const ConfirmLabel As String = "確認"
    Public Const ModeNone As Integer = 0
    Public Const ModeSeven As Integer = 7

    Public TableNameCache As String = ""
    Public ColumnNameCache As String = ""
    Public DefaultIntValue As Integer = CInt("0")
    Public EnableFlag As Boolean = True
    Public MaxRetryCount As Integer = 10
    Public ErrorCodeNone As Integer = -9

    ''' <summary>
    ''' Shared instance used for number formatting, key lookup in connection strings and integer
    ''' parsing.
    ''' </summary>
    Private builder As New ClsAtCom()
    ''' <summary>
    ''' Shared instance used to check the database kind and to close and reopen the global
    ''' connection.
    ''' </summary>
    Private accessor As New ClsAtODBC()

    ''' <summary>
    ''' 抽出パラメータの初期化
    ''' </summary>
    Public Sub ResetFilter(ByRef filter As ColumnFilter)
        ' Every string field is set to an empty string rather than left as Nothing, because
        ' BuildCondition calls Trim on these fields.
        filter.FieldName = ""
        filter.FieldIndex = 0
        filter.FieldAlias = ""
        filter.FieldKind = ""
        filter.[Operator] = ""
        filter.FilterValue = ""
        filter.ValueQuote = ""
        filter.IsRawExpression = False
        filter.ParameterName = ""
        filter.ParameterType = ""
        filter.UseCustomFormat = False
        filter.ClosingText = ""
        filter.DefaultFormat = ""
        filter.OpeningText = ""
        filter.SuffixText = ""
        filter.FormatText = ""
        filter.InClause = ""
        filter.ConditionSql = ""
    End Sub

    ''' <summary>
    ''' Each element is passed ByRef, so the structure stored in the array is cleared in place
    ''' rather than a copy. An empty array makes no calls.
    ''' </summary>
    Public Sub ResetFilters(ByRef filters() As ColumnFilter)
        Dim isc As Integer
        For isc = 0 To filters.Length - 1
            ResetFilter(filters(isc))
        Next
    End Sub

    Public Sub BuildCondition(ByRef filter As ColumnFilter, ByVal isc As Integer)
        Dim s4 As String
        Dim str伝票IdxTxt As String
        Dim str検索式条件txt As String
        Dim s2 As String
        Dim s5 As String

        ' Placeholder token for this filter's position: the formatted index wrapped as $(V...),
        ' which both the condition and the descriptor below refer to.
        s2 = "$(V" + builder.AtIntToStrFormat(isc, "0") + ")"

        str検索式条件txt = ""
        str伝票IdxTxt = ""
        s4 = ""
        s5 = "S"
        ' Type letter used in the descriptor: only 数値 gives N, and every other kind, including 日付,
        ' gives S.
        Select Case filter.FieldKind
            Case "文字"
                s5 = "S"
            Case "数値"
                s5 = "N"
            Case "日付"
                s5 = "S"
            Case Else
                s5 = "S"
        End Select


        ' s4 is either empty or FormatText wrapped as $(...), and it is placed between OpeningText
        ' and ClosingText in the descriptor.
        If filter.FormatText.Trim = "" Then
            s4 = ""
        Else
            s4 = "$(" + filter.FormatText.Trim + ")"
        End If

        ' Literal branch: the value is written straight into the condition and no parameter
        ' descriptor is produced.
        If filter.IsRawExpression = False Then
            ' A value containing "F(" is discarded, so the condition ends with the operator and an
            ' empty value.
            If filter.FilterValue.IndexOf("F(") >= 0 Then
                filter.FilterValue = ""
            End If
            str検索式条件txt = str検索式条件txt + filter.FieldName + " " + filter.[Operator] + " "
            ' For IN, the value is appended as typed, with no quoting or escaping, so it must
            ' already be in list form.
            If filter.[Operator].ToUpper = "IN" Then
                str検索式条件txt += filter.FilterValue.Trim
            Else
                If filter.ValueQuote.Trim <> "" Then
                    ' Any quote character inside the value is doubled. With quote ' and value
                    ' O'Neil, the result is 'O''Neil'.
                    str検索式条件txt += filter.ValueQuote.Trim + filter.FilterValue.Trim.Replace(filter.ValueQuote.Trim, filter.ValueQuote.Trim + filter.ValueQuote.Trim) + filter.ValueQuote.Trim
                Else
                    str検索式条件txt += filter.ValueQuote.Trim + filter.FilterValue.Trim + filter.ValueQuote.Trim
                End If
            End If

            str伝票IdxTxt = ""

        Else

            ' Parameter branch: the condition uses the $(Vn) placeholder instead of the value,
            ' except for IN, which still embeds the raw value.
            str検索式条件txt = str検索式条件txt + filter.FieldName + " " + filter.[Operator] + " "
            If filter.[Operator].ToUpper = "IN" Then
                str検索式条件txt += filter.FilterValue.Trim
            Else
                str検索式条件txt += filter.ValueQuote.Trim + s2 + filter.ValueQuote.Trim
            End If
            ' The descriptor starts as placeholder, "=<$", parameter name, then index plus type
            ' letter. For index 2, name P and kind 数値, this gives $(V2)=<$P;2N;
            str伝票IdxTxt = str伝票IdxTxt + s2 + "=<$" _
                  + filter.ParameterName.Trim + ";" _
                  + isc.ToString + s5 + ";"

            str伝票IdxTxt = str伝票IdxTxt + filter.FilterValue.Trim + ";" + filter.ParameterType.Trim + ";"
            ' With UseCustomFormat set, the literal C replaces DefaultFormat in the descriptor.
            If filter.UseCustomFormat Then
                str伝票IdxTxt = str伝票IdxTxt + "C;"
            Else
                str伝票IdxTxt = str伝票IdxTxt + filter.DefaultFormat.Trim + ";"
            End If

            ' SuffixText is only checked for being non-empty and its text is never added. It only
            ' chooses between the terminators ";1$>" and ";$>".
            If filter.SuffixText.Trim <> "" Then
                str伝票IdxTxt = str伝票IdxTxt + filter.OpeningText.Trim + ";" + s4 + filter.ClosingText.Trim _
               + ";1$>"
            Else
                str伝票IdxTxt = str伝票IdxTxt + filter.OpeningText.Trim + ";" + s4 + filter.ClosingText.Trim _
               + ";$>"
            End If
        End If

        ' Both outputs are overwritten on every call. In the literal branch ConditionSql becomes
        ' empty.
        filter.InClause = str検索式条件txt
        filter.ConditionSql = str伝票IdxTxt

    End Sub

    ''' <summary>
    ''' Returns 0 when the target is not an Access file, 1 when compaction succeeds and -1 when it
    ''' fails, showing a message box in each case.
    ''' </summary>
    Public Function OptimizeAccessDb(ByVal idx介在Combo番号 As Integer, Optional ByRef 表示項目Txt As Label = Nothing) As Integer
        Dim rc As Integer = 0
        Dim 最適化結果 As Integer
        Dim str分離mdb_connect As String
        Dim str分離mdb_passwd As String

        '接続が Access でないとき
        If accessor.GetDbKind(AppGlobals.PathSettings.GetConnectionString(idx介在Combo番号)) <> 1 Then
            MessageBox.Show("指定されたDBは、Access でありません。" & vbCrLf & vbCrLf & "又は、DSN 接続をされています。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
        ' The file path (DBQ) and the password (PWD) are taken from the same connection string the
        ' Access check used.
        str分離mdb_connect = builder.atGetKeyValue(AppGlobals.PathSettings.GetConnectionString(idx介在Combo番号), "DBQ", "=", ";")
        str分離mdb_passwd = builder.atGetKeyValue(AppGlobals.PathSettings.GetConnectionString(idx介在Combo番号), "PWD", "=", ";")

        '最適化の為にAccess アクセスがブロックされるので closeする-------------------------------------------------------------------
        AppGlobals.PathSettings.CloseDb(idx介在Combo番号)

        ' Index 8 also backs the global connection and its lookup session, so these are closed and
        ' cleared as well before compacting.
        If idx介在Combo番号 = 8 Then
            Call accessor.Close(AppGlobals.DbConnection, Nothing)
            AppGlobals.CurrentSession = Nothing
        End If
        '--------------------------------------------------

        If Not 表示項目Txt Is Nothing Then
            表示項目Txt.Text = "アクセス mdb 最適化中。。 しばらくお待ちください。"
        End If
        If Not 表示項目Txt Is Nothing Then
            表示項目Txt.Refresh()
        End If

        最適化結果 = AccessDbTools.CompactDatabaseFile(str分離mdb_connect, str分離mdb_passwd, 3, Nothing)
        '接続オープン
        rc = AppGlobals.PathSettings.OpenDb(idx介在Combo番号, 1, False)

        '最適化の為にAccess アクセスがブロックされるので open する-------------------------------------------------------------------
        If idx介在Combo番号 = 8 Then
            ' The global connection is reopened and a new PagedLookupCache is built on it,
            ' replacing the one cleared before compaction.
            rc = accessor.Open(AppGlobals.DbConnection, AppGlobals.PathSettings.GetConnectionString(8), Nothing)
            AppGlobals.CurrentSession = New PagedLookupCache(AppGlobals.DbConnection)
        End If
        If Not 表示項目Txt Is Nothing Then
            表示項目Txt.Text = ""
        End If
        If Not 表示項目Txt Is Nothing Then
            表示項目Txt.Refresh()
        End If

        ' Only the compaction result decides the return value and the message shown.
        If 最適化結果 > 0 Then
            MessageBox.Show("アクセスＤＢ  最適化成功" + vbCrLf + vbCrLf + "File=" + str分離mdb_connect, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return 1
        Else
            MessageBox.Show("アクセスＤＢ  最適化失敗" + vbCrLf + vbCrLf + "File=" + str分離mdb_connect, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

    End Function

    ''' <summary>
    ''' DB番号コンボの文字列（"0"～"7", "M", "W"）をDB番号にする。M は Master(8)、W は Work(9)、
    ''' それ以外は先頭の数字（数字が無ければ 0）。
    ''' </summary>
    Public Function ParseDbNumber(ByVal dbNoText As String) As Integer
        ' The text is trimmed and upper-cased first, so " m" also maps to the master number.
        Dim str番号 As String = dbNoText.Trim.ToUpper
        If str番号 = "M" Then str番号 = SqlMacroRunner.MasterDbNo.ToString
        If str番号 = "W" Then str番号 = SqlMacroRunner.WorkDbNo.ToString
        Return builder.atCInt(str番号)
    End Function

    ''' <summary>
    ''' Writes under the key "&lt;sheet&gt;_&lt;name&gt;" each CodeSize followed by ";". For sheet
    ''' 1, book.xls and sizes 10 and 4, this writes key 1_book.xls with value 10;4; and returns the
    ''' Write result.
    ''' </summary>
    Public Function SaveCodeSize(ByVal シート番号 As Integer, ByVal EXCEL名 As String, ByRef ITEMs() As ClsAtODBC.atODBCSchemaColumnType) As Integer
        Dim イベント名 As String
        Dim 値 As String
        Dim isc As Integer
        イベント名 = シート番号.ToString + "_" + EXCEL名.Trim()

        値 = ""
        For isc = 0 To ITEMs.Length - 1
            値 += ITEMs(isc).CodeSize.ToString + ";"
        Next

        Return AppGlobals.MainIni.Write(CodeSizeSettingKey, イベント名, 値, "")

    End Function

    ''' <summary>
    ''' Reads back the list written by SaveCodeSize, returning -1 when nothing is stored and 1
    ''' otherwise.
    ''' </summary>
    Public Function LoadCodeSize(ByVal シート番号 As Integer, ByVal EXCEL名 As String, ByRef ITEMs() As ClsAtODBC.atODBCSchemaColumnType) As Integer
        Dim 値 As String
        Dim イベント名 As String
        Dim isc As Integer
        Dim sp() As String
        イベント名 = シート番号.ToString + "_" + EXCEL名.Trim()

        値 = AppGlobals.MainIni.Read(CodeSizeSettingKey, イベント名, "")

        LoadCodeSize = 0
        If 値.Trim() = "" Then
            Return -1
        End If

        ' The trailing ";" gives an extra empty last element.
        sp = Split(値, ";")
        For isc = 0 To ITEMs.Length - 1
            ' Items beyond the stored count keep their current CodeSize.
            If isc <= sp.Length - 1 Then
                ITEMs(isc).CodeSize = builder.atCInt(sp(isc))
            End If
        Next

        Return 1

    End Function

    ''' <summary>
    ''' A value type, so the helpers take it ByRef to change the caller's variable. InClause and
    ''' ConditionSql are the outputs of BuildCondition, and the other fields are its inputs.
    ''' </summary>
    Public Structure ColumnFilter
        Dim FieldName As String
        Dim FieldIndex As Integer
        Dim FieldAlias As String
        Dim FieldKind As String
        Dim [Operator] As String
        Dim FilterValue As String
        Dim ValueQuote As String
        Dim IsRawExpression As Boolean
        Dim ParameterName As String
        Dim ParameterType As String
        Dim UseCustomFormat As Boolean
        Dim ClosingText As String
        Dim FormatText As String
        Dim DefaultFormat As String
        Dim OpeningText As String
        Dim SuffixText As String
        Dim InClause As String
        Dim ConditionSql As String
    End Structure

End Module
