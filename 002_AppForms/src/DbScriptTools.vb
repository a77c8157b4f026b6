' Turns ODBC table metadata and rows into SQL text, and moves rows between databases. Column
' arrays filled by db.GetSchemaColumn drive nearly everything. Each entry's position must match
' the field position in the rows read, Pkey = 1 marks a key column, and db.DatatypeGroup of
' DATA_TYPE picks how a value is written or bound. The script builders only return strings, while
' CopyTableRows writes rows through RowExists, ExecuteInsertRow and ExecuteUpdateRow. The sync
' methods read one database in key order, query the other by key through CreateKeyCommand, and
' append Delete and Insert lines with fileMgr.WriteLog.
Imports System.Data.Odbc
Imports System.Collections.Generic

Module DbScriptTools

    ''' <summary>
    ''' A single ClsAtCom instance, created once for the module and shared by every method here. It
    ''' serves the AtSQL_* statement helpers and the at* text helpers. Any state it keeps is
    ''' therefore common to all callers of this module.
    ''' </summary>
    Dim builder As New ClsAtCom
    ''' <summary>
    ''' The shared ClsAtODBC instance, used for Open, Close, SQLExe, GetSchemaColumn,
    ''' ReservedWordQuote, IsSelectable and DatatypeGroup. The DatatypeGroup result (0, 1, 2 or
    ''' another value) selects the value format in every Insert, Update, Where and parameter path in
    ''' this module. A change to that grouping therefore changes all of them together.
    ''' </summary>
    Dim db As New ClsAtODBC
    ''' <summary>
    ''' Used only by the sync methods. ArchiveFile is called once per output file before a run.
    ''' WriteLog is called for every line written, and each call passes True, False and shift_jis.
    ''' </summary>
    Dim fileMgr As New FileManager


    ' Access   http://msdn.microsoft.com/ja-jp/library/bb208866.aspx
    '          2.2.5.2 予約語とキーワードの作成または使用を拒否された識別子
    Public Function ExecuteSqlBatch(ByRef connection As Data.Odbc.OdbcConnection, ByVal sqlText As String, ByRef resultLog As String, ByRef errorLog As String, ByRef errorCount As Integer, Optional ByVal stopOnError As Boolean = False, Optional ByVal useTransaction As Boolean = False) As Integer

        ' Runs each ';'-separated statement from sqlText through one command and returns how many
        ' succeeded. Returns 0 when AtSQL_分割 finds no statements, and -1 when stopOnError is set and a
        ' statement fails. resultLog, errorLog and errorCount are cleared on entry. A return of 0
        ' or more does not mean every statement succeeded; errorCount holds the failures.
        Dim wko_Com As OdbcCommand
        ' Stays Nothing unless useTransaction is True. Every later use of it sits behind the same
        ' test, so a run without a transaction never touches it.
        Dim wko_Tran As OdbcTransaction

        ' 文字列をSQL別に分割するための配列を宣言
        Dim strSql() As String = {}
        Dim sqlCount As Integer = 0

        Dim failCount As Integer
        Dim sqlLine As String = ""

        ' lineNo numbers the statements that were run, for the log headers. RecCount counts only
        ' successes and becomes the return value. After the first failure the two numbers drift
        ' apart.
        Dim lineNo, execResult, RecCount As Integer
        RecCount = 0
        failCount = 0
        execResult = 0

        Dim errText As String = ""

        wko_Tran = Nothing

        lineNo = 0

        resultLog = ""
        errorLog = ""
        errorCount = 0

        ' AtSQL_分割 gets ';' as the separator and fills both strSql and sqlCount. sqlCount is used only
        ' for this empty check; the loop runs over strSql.Length.
        builder.AtSQL_分割(sqlText, ";", strSql, sqlCount)
        ' On this early exit no command or transaction exists yet, so nothing needs closing.
        ' errorLog gets a copy of resultLog, raw sqlText included, so a caller that shows only
        ' errorLog still sees why nothing ran. errorCount stays 0.
        If sqlCount = 0 Then
            ' The message is followed directly by sqlText on the next step, with no line break
            ' between them.
            resultLog = resultLog & "★＜＜ＳＱＬ実行＞＞" & vbCrLf & vbCrLf & "実行すべき、SQL文は、一個もありませんでした。"
            resultLog = resultLog & sqlText
            errorLog = resultLog
            Return (0)
        End If


        ' One command is created for the whole batch and reused, and SQLExe receives it with each
        ' statement text. It is disposed on both exits below: the stopOnError return and the
        ' normal end.
        wko_Com = New OdbcCommand("", connection)
        ' The transaction is begun before the loop and then attached to the command. An
        ' OdbcCommand must carry the connection's pending transaction to run while that
        ' transaction is open. That is also why the command is attached again after each rollback.
        If useTransaction = True Then wko_Tran = connection.BeginTransaction()

        lineNo = 0
        If useTransaction = True Then wko_Com.Transaction = wko_Tran


        ' CntCol is declared by the loop itself. Each entry passes through AtSQL_CommentCutCR
        ' before it is classified, so the text that is logged and executed is that helper's
        ' result, not the raw piece split from sqlText.
        For CntCol = 0 To strSql.Length - 1
            ' ☆ SQL文は、半角ブランクを消去 ＆ 全大文字に変換
            sqlLine = builder.AtSQL_CommentCutCR(strSql(CntCol))
            ' Entries for which AtSQL_SQL文種別 returns 1 are skipped without a number, so lineNo counts only
            ' statements that were run.
            If builder.AtSQL_SQL文種別(sqlLine) <> ClsAtCom.cSQL文種別Select Then
                '★★非空白★★
                '実行すべき、SQL文があった場合

                lineNo = lineNo + 1
                ' Each executed statement writes a numbered header, its processed text and a
                ' dashed rule to resultLog. The outcome lines follow these.
                resultLog = resultLog & "********************   No " & lineNo & "  ****************************************************************" & vbCrLf
                resultLog = resultLog & sqlLine & vbCrLf
                resultLog = resultLog & "---------------------------------------------------------------------------" & vbCrLf


                ' コマンドの実行
                errText = ""
                ' execResult is used only in the success line ('rt='). Failure is judged solely
                ' from errText, so a call that returns any value but leaves errText blank counts
                ' as a success.
                execResult = db.SQLExe(wko_Com, sqlLine, errText)
                ' Because of Trim, an errText made only of spaces still counts as success.
                ' Example: errText '  ' takes the success branch and increments RecCount.
                If errText.Trim <> "" Then
                    ' SQL実行失敗の場合
                    failCount = failCount + 1
                    ' With useTransaction the rollback is issued as soon as a statement fails,
                    ' before stopOnError is checked, and a new transaction takes the statements after it.
                    If useTransaction = True Then wko_Tran.Rollback() : wko_Tran = connection.BeginTransaction() : wko_Com.Transaction = wko_Tran

                    ' resultLog gets only the error text here, because the statement text is
                    ' already under its header. errorLog repeats the SQL so that each of its
                    ' entries can be read on its own.
                    resultLog = resultLog & "★**********  SQL実行失敗  **********" & vbCrLf
                    resultLog = resultLog & errText & vbCrLf

                    errorLog = errorLog & "★**********  SQL実行失敗  **********" & vbCrLf
                    errorLog = errorLog & "SQL=" & sqlLine & vbCrLf
                    errorLog = errorLog & "Err=" & errText & vbCrLf

                    ' errorCount is updated before the stopOnError test. A caller that gets -1
                    ' therefore also sees a count of at least 1.
                    errorCount = errorCount + 1
                    ' With useTransaction, the rollback just above undoes every statement run
                    ' since the transaction last began: the start of the batch or the previous
                    ' failure. If stopOnError is also set, the rollback below ends the fresh,
                    ' still empty transaction before -1 is returned. Nothing is committed on this
                    ' path.
                    If stopOnError = True Then
                        If useTransaction = True Then wko_Tran.Rollback()
                        ' オブジェクトを消去する
                        If Not wko_Com Is Nothing Then
                            wko_Com.Dispose()
                        End If
                        ' Returning -1 discards RecCount. The logs still hold the success lines
                        ' written for statements before the failure.
                        Return (-1)
                    End If
                Else
                    'SQL成功
                    RecCount = RecCount + 1
                    ' Success lines are numbered by RecCount, not lineNo. Example: statement 1
                    ' succeeds, 2 fails and 3 succeeds. The headers read No 1, No 2 and No 3,
                    ' while the success lines read 1 and 2.
                    resultLog = resultLog & RecCount & "  成功  rt=" & execResult & vbCrLf
                End If
            End If
        Next

        ' ==============================================================================
        ' トランザクションをコミットする
        ' ==============================================================================
        If useTransaction = True Then wko_Tran.Commit()
        ' オブジェクトを消去する
        If Not wko_Com Is Nothing Then
            ' The commit above has ended the transaction covering the statements after the last
            ' failure before the command is disposed here. No transaction is left open when
            ' useTransaction is set.
            wko_Com.Dispose()
        End If
        ' ==============================================================================
        ' ユーザメッセージ
        ' ==============================================================================
        resultLog = resultLog & "===========================================================================" & vbCrLf
        ' The summary reports successes only. Failures show up through errorCount and errorLog.
        resultLog = resultLog & "SQL文連続実行完了  成功  件数=" & RecCount & vbCrLf
        Return (RecCount)

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' データベーステーブル定義情報を基に、値設定用の構造体定義を作成する
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function GenerateVbValueStructure(ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, ByVal structName As String, Optional ByVal declareWord As String = "Dim") As String

        ' Builds VB source text for a structure named structName.Trim plus 'Type'. It holds one
        ' field per column and a ValSet sub that assigns every field from a parameter named 'p'
        ' plus the field name. Example: structName 'Item' with CODE (DATA_TYPE 12) and QTY (DATA_TYPE 4) gives
        ' 'Public Structure ItemType', fields 'Dim CODE As String' and 'Dim QTY As integer', and
        ' assignments 'CODE = pCODE' and 'QTY = pQTY'.
        Dim fieldCount As Integer
        ' indent (four spaces) goes before each field line and before the ValSet header and
        ' footer. indent2 (eight spaces) goes before each assignment inside ValSet.
        Dim indent As String
        Dim indent2 As String
        ' Three texts grow in step, one entry per column each: by_Out holds the field
        ' declarations, paramList the ValSet parameters and bw_Like the assignments. Because they
        ' grow together, ValSet's parameter order matches the field order, which is the column
        ' order.
        Dim by_Out As String = ""
        Dim paramList As String = ""
        Dim bw_Like As String
        Dim result As String

        bw_Like = ""
        result = ""
        fieldCount = 0
        indent = "    "
        indent2 = "        "

        ' An empty columns array gives a structure with no fields, and a ValSet with no parameters
        ' and no assignments.
        For cnt = 0 To columns.Length - 1
            Select Case columns(cnt).DATA_TYPE
                ' This branch and the next write identical text and differ only in their DATA_TYPE
                ' lists, so a change to the type word must be made in both.
                Case -9, -8, 1, 12
                    ' declareWord is written as given before each field name. The default 'Dim'
                    ' gives 'Dim NAME As String', while 'Public' would give 'Public NAME As
                    ' String'.
                    by_Out = by_Out & indent & declareWord & " " & columns(cnt).COLUMN_NAME.Trim & " As String" & vbCrLf
                    ' Each parameter entry starts with a space and ends with a comma, so the list
                    ' ends with ',' until the step after the loop. The parameter name is 'p' plus
                    ' the trimmed column name, and the assignment refers to the same name.
                    paramList = paramList & " Byval p" & columns(cnt).COLUMN_NAME.Trim & " As String,"
                    bw_Like = bw_Like & indent2 & columns(cnt).COLUMN_NAME.Trim & " = p" & columns(cnt).COLUMN_NAME.Trim & vbCrLf
                Case -10, -1
                    by_Out = by_Out & indent & declareWord & " " & columns(cnt).COLUMN_NAME.Trim & " As String" & vbCrLf
                    paramList = paramList & " Byval p" & columns(cnt).COLUMN_NAME.Trim & " As String,"
                    bw_Like = bw_Like & indent2 & columns(cnt).COLUMN_NAME.Trim & " = p" & columns(cnt).COLUMN_NAME.Trim & vbCrLf
                ' The two integer branches, like the two string branches, produce the same text,
                ' so each pair must be edited together.
                Case -7, -6, 5
                    by_Out = by_Out & indent & declareWord & " " & columns(cnt).COLUMN_NAME.Trim & " As integer" & vbCrLf
                    paramList = paramList & " Byval p" & columns(cnt).COLUMN_NAME.Trim & " As integer,"
                    bw_Like = bw_Like & indent2 & columns(cnt).COLUMN_NAME.Trim & " = p" & columns(cnt).COLUMN_NAME.Trim & vbCrLf
                Case -5, 4
                    by_Out = by_Out & indent & declareWord & " " & columns(cnt).COLUMN_NAME.Trim & " As integer" & vbCrLf
                    paramList = paramList & " Byval p" & columns(cnt).COLUMN_NAME.Trim & " As integer,"
                    bw_Like = bw_Like & indent2 & columns(cnt).COLUMN_NAME.Trim & " = p" & columns(cnt).COLUMN_NAME.Trim & vbCrLf
                ' Codes 2 and 3 become Decimal, 7 becomes Single, 6 and 8 become Double, and 91 to
                ' 93 become Date. Each case writes the same three pieces; only the type word
                ' changes.
                Case 2, 3
                    by_Out = by_Out & indent & declareWord & " " & columns(cnt).COLUMN_NAME.Trim & " As Decimal" & vbCrLf
                    paramList = paramList & " Byval p" & columns(cnt).COLUMN_NAME.Trim & " As Decimal,"
                    bw_Like = bw_Like & indent2 & columns(cnt).COLUMN_NAME.Trim & " = p" & columns(cnt).COLUMN_NAME.Trim & vbCrLf
                Case 7
                    by_Out = by_Out & indent & declareWord & " " & columns(cnt).COLUMN_NAME.Trim & " As Single" & vbCrLf
                    paramList = paramList & " Byval p" & columns(cnt).COLUMN_NAME.Trim & " As Single,"
                    bw_Like = bw_Like & indent2 & columns(cnt).COLUMN_NAME.Trim & " = p" & columns(cnt).COLUMN_NAME.Trim & vbCrLf
                Case 6, 8
                    by_Out = by_Out & indent & declareWord & " " & columns(cnt).COLUMN_NAME.Trim & " As Double" & vbCrLf
                    paramList = paramList & " Byval p" & columns(cnt).COLUMN_NAME.Trim & " As Double,"
                    bw_Like = bw_Like & indent2 & columns(cnt).COLUMN_NAME.Trim & " = p" & columns(cnt).COLUMN_NAME.Trim & vbCrLf
                Case 91, 92, 93
                    by_Out = by_Out & indent & declareWord & " " & columns(cnt).COLUMN_NAME.Trim & " As Date" & vbCrLf
                    paramList = paramList & " Byval p" & columns(cnt).COLUMN_NAME.Trim & " As Date,"
                    bw_Like = bw_Like & indent2 & columns(cnt).COLUMN_NAME.Trim & " = p" & columns(cnt).COLUMN_NAME.Trim & vbCrLf
                Case Else

                    ' Any DATA_TYPE value not listed above gets 'Error' as its type word. The field,
                    ' parameter and assignment are still written, so every column yields exactly
                    ' one of each.
                    by_Out = by_Out & indent & declareWord & " " & columns(cnt).COLUMN_NAME.Trim & " As Error" & vbCrLf
                    paramList = paramList & " Byval p" & columns(cnt).COLUMN_NAME.Trim & " As Error,"
                    bw_Like = bw_Like & indent2 & columns(cnt).COLUMN_NAME.Trim & " = p" & columns(cnt).COLUMN_NAME.Trim & vbCrLf
            End Select
        Next

        ' The last parameter entry leaves a trailing comma, and the list is handed to
        ' atStrRightIsDell with ','. Example: columns CODE and QTY give ' Byval pCODE As String,
        ' Byval pQTY As integer,' before this call.
        paramList = builder.atStrRightIsDell(paramList, ",")
        result = ""
        ' The structure name is the trimmed structName with 'Type' appended. ValSet and its
        ' assignments come before the field declarations, with a blank line between them, and the
        ' text ends with a line break after End Structure.
        result = result & "Public Structure " & structName.Trim & "Type" & vbCrLf
        ' ValSet is written as a Public Sub inside the structure. Its parameters keep the 'Byval'
        ' spelling and the type words chosen above, for example ' Byval pQTY As integer'.
        result = result & indent & "Public Sub ValSet(" & paramList & ")" & vbCrLf
        result = result & bw_Like
        result = result & indent & "end sub" & vbCrLf & vbCrLf
        result = result & by_Out
        result = result & "End Structure" & vbCrLf

        ' The text is returned through the function name and is not compiled or checked here.
        GenerateVbValueStructure = result
    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' データベーステーブル定義情報を基に、テーブル定義文（Create文）を作成する
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function CreateTableScriptFromConnectionString(ByRef connectionString As String, ByVal sourceTable As String, ByVal targetTable As String, Optional ByVal dropTable As Boolean = False) As String
        ' Opens a connection of its own for this one script. Returns an empty string, with no
        ' message, when Open gives a value below 1.
        Dim ct As New OdbcConnection

        ' データベースに接続する
        Dim openResult As Integer
        ' Set first so that the early exit below returns an empty string. A caller cannot tell an
        ' Open failure apart from an empty script returned by the call below.
        CreateTableScriptFromConnectionString = ""
        ' ct is a new connection owned by this call. db.Open receives the connection string as
        ' passed, with Nothing as its third argument.
        openResult = db.Open(ct, connectionString, Nothing)
        If openResult < 1 Then
            Exit Function
        End If

        ' dropTable is passed through unchanged. The result is the Access form built by
        ' CreateTableScriptFromConnection.
        CreateTableScriptFromConnectionString = CreateTableScriptFromConnection(ct, sourceTable, targetTable, dropTable)

        ' データベース接続を閉じる
        If ct.State <> ConnectionState.Closed Then ct.Close()
        ' The connection is closed if still open and then disposed, after the script text has been
        ' taken.
        If ct IsNot Nothing Then
            ct.Dispose()
        End If
    End Function

    ''' <summary>
    ''' Always produces the Access form, whatever database the connection points at. Metadata comes
    ''' from sourceTable and the script names targetTable. When GetSchemaColumn gives 0 or less, it shows a
    ''' message box with sf and returns an empty string.
    ''' </summary>
    Public Function CreateTableScriptFromConnection(ByRef connection As OdbcConnection, ByVal sourceTable As String, ByVal targetTable As String, Optional ByVal dropTable As Boolean = False) As String
        ' フィールド情報を取得し、テーブル作成
        Dim columns() As ClsAtODBC.atODBCSchemaColumnType = {}
        ' rt is declared String, so 0 and GetSchemaColumn's result are held as text. The '<= 0'
        ' test compares them through implicit conversion.
        Dim sf, rt As String
        ' sf starts empty and is handed to GetSchemaColumn. Whatever it holds afterwards is shown
        ' in the failure message.
        sf = ""

        rt = 0
        ' Columns are read from sourceTable on the given connection. The True and False flags are
        ' the same pair that every GetSchemaColumn call in this module passes.
        rt = db.GetSchemaColumn(connection, sourceTable, columns, sf, True, False)
        If rt <= 0 Then
            ' The message box has an empty title. sf follows the fixed text on a new line.
            MessageBox.Show("テーブル列情報の取得に失敗しました。" & vbCrLf & sf, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End If

        ' prefix is always empty here, so neither the DROP line nor the CREATE line carries one.
        Return CreateAccessTableScript(columns, targetTable, dropTable, "")

    End Function

    ''' <summary>
    ''' Builds an Access CREATE TABLE script from the column list. Types follow DATA_TYPE. Pkey = 1 marks a
    ''' key column: it becomes Not Null and joins the PRIMARY KEY, while every other column is
    ''' written Null. prefix goes before the DROP and CREATE lines only, never before column lines.
    ''' </summary>
    Public Function CreateAccessTableScript(ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, ByVal tableName As String, Optional ByVal dropTable As Boolean = False, Optional ByVal prefix As String = "") As String

        ' pkCount counts key columns while pkList is built, so the code knows whether a comma goes
        ' before the next key name.
        Dim pkCount As Integer
        Dim columnLine As String
        Dim nullClause As String
        Dim pkList As String
        Dim script As String = ""
        ' escapedTable holds the table name as returned by ReservedWordQuote. Every line below
        ' uses it in place of tableName.
        Dim escapedTable As String = ""

        columnLine = ""
        nullClause = ""
        pkList = ""
        Dim escapedColumn As String = ""
        pkCount = 0

        ' The second argument is a '$'-delimited word list, passed along with 'x'. The same list
        ' is passed again for each column below. Table and column names are handled alike only
        ' while both copies match, so edit them together.
        escapedTable = db.ReservedWordQuote(tableName, "$ADD$ALL$ALPHANUMERIC$ALTER$AND$ANY$APPLICATION$AS$ASC$ASSISTANT$AUTOINCREMENT$AVG$BETWEEN$BINARY$BIT$BOOLEAN$BY$BYTE$CHAR$CHARACTER$COLUMN$COMPACTDATABASE$CONSTRAINT$CONTAINER$COUNT$COUNTER$CREATE$CREATEDATABASE$CREATEFIELD$CREATEGROUP$CREATEINDEX$CREATEOBJECT$CREATEPROPERTY$CREATERELATION$CREATETABLEDEF$CREATEUSER$CREATEWORKSPACE$CURRENCY$CURRENTUSER$DATABASE$DATE$DATETIME$DEL$DESC$DESCRIPTION$DISALLOW$DISTINCT$DISTINCTROW$DOCUMENT$DOUBLE$DROP$ECHO$ELSE$END$EQV$ERROR$EXISTS$EXIT$FALSE$FIELD$FIELDS$FILLCACHE$FLOAT$FLOAT4$FLOAT8$FOREIGN$FORM$FORMS$FROM$FULL$FUNCTION$GENERAL$GETOBJECT$GETOPTION$GOTOPAGE$GROUP$GROUP BY$GUID$HAVING$IDLE$IEEEDOUBLE$IEEESINGLE$IF$IGNORE$IMP$IN$INDEX$INDEX$INDEXES$INNER$INSERT$INSERTTEXT$INT$INTEGER$INTEGER1$INTEGER2$INTEGER4$INTO$IS$JOIN$KEY$LASTMODIFIED$LEFT$LEVEL$LIKE$LOGICAL$LOGICAL1$LONG$LONGBINARY$LONGTEXT$MACRO$MATCH$MAX$MIN$MOD$MEMO$MODULE$MONEY$MOVE$NAME$NEWPASSWORD$NO$NOT$NOTE$NULL$NUMBER$NUMERIC$OBJECT$OFF$OLEOBJECT$ON$OPENRECORDSET$OPTION$OR$ORDER$ORIENTATION$OUTER$OWNERACCESS$PARAMETER$PARAMETERS$PARTIAL$PERCENT$PIVOT$PRIMARY$PROCEDURE$PROPERTY$QUERIES$QUERY$QUIT$REAL$RECALC$RECORDSET$REFERENCES$REFRESH$REFRESHLINK$REGISTERDATABASE$RELATION$REPAINT$REPAIRDATABASE$REPORT$REPORTS$REQUERY$RIGHT$SCREEN$SECTION$SELECT$SET$SETFOCUS$SETOPTION$SHORT$SINGLE$SMALLINT$SOME$SQL$STDEV$STDEVP$STRING$SUM$TABLE$TABLEDEF$TABLEDEFS$TABLEID$TEXT$TIME$TIMESTAMP$TOP$TRANSFORM$TRUE$TYPE$UNION$UNIQUE$UPDATE$USER$VALUE$VALUES$VAR$VARP$VARBINARY$VARCHAR$VERSION$WHERE$WITH$WORKSPACE$XOR$YEAR$YES$YESNO$", "x")

        ' 主キー項目の取得
        pkCount = 0
        ' Key columns are listed in column order using COLUMN_NAME exactly as stored, without Trim or ReservedWordQuote.
        ' The column lines below use the trimmed name after ReservedWordQuote.
        For cnt = 0 To columns.Length - 1
            ' Only the value 1 marks a key. Any other Pkey value makes a plain column.
            If columns(cnt).Pkey = 1 Then
                ' Example: key columns ID and SEQ, in that column order, give pkList 'ID,SEQ'. A
                ' single key gives just its name.
                If pkCount > 0 Then pkList = pkList & ","
                pkList = pkList & columns(cnt).COLUMN_NAME
                pkCount = pkCount + 1
            End If
        Next

        ' 文字列の連結（ブランク開けだけにする）
        script = script & "--  =============================================================" & vbCrLf
        ' The banner and the closing notes are SQL '--' comment lines. When the script runs, only
        ' the CREATE TABLE and, if enabled, the DROP are executed.
        script = script & "--  Access のテーブルを作成する" & vbCrLf
        script = script & "--  =============================================================" & vbCrLf
        script = script & vbCrLf
        ' dropTable decides whether the DROP line is live. When it is False the same line is
        ' written behind '-- ', so a user can enable it by deleting the marker.
        If dropTable = True Then
            script = script & prefix & "DROP Table " & escapedTable & ";  -- テーブル削除の場合  ACCESS" & vbCrLf
        Else
            script = script & "-- " & prefix & "DROP Table " & escapedTable & ";  -- テーブル削除の場合  ACCESS" & vbCrLf
        End If
        ' With a non-empty prefix and dropTable False, the commented DROP line reads '-- '
        ' followed by the prefix, while this CREATE line starts with the prefix itself.
        script = script & prefix & "CREATE TABLE " & escapedTable & " (" & vbCrLf

        ' Every column writes exactly one line, because the Select below ends in Case Else. The
        ' number of column lines therefore equals columns.Length.
        For cnt = 0 To columns.Length - 1

            ' フィールド定義情報を、Access　Create文に変換
            If columns(cnt).Pkey = 1 Then
                ' The comma is part of the null clause, so every column line, the last one
                ' included, ends with ','. The step after the loop deals with that final comma.
                nullClause = " Not Null,"
            Else
                nullClause = " Null,"
            End If

            ' Each column name is passed through ReservedWordQuote with the same list as the table
            ' name, and the result stands in for the name on its line.
            escapedColumn = db.ReservedWordQuote(columns(cnt).COLUMN_NAME.Trim, "$ADD$ALL$ALPHANUMERIC$ALTER$AND$ANY$APPLICATION$AS$ASC$ASSISTANT$AUTOINCREMENT$AVG$BETWEEN$BINARY$BIT$BOOLEAN$BY$BYTE$CHAR$CHARACTER$COLUMN$COMPACTDATABASE$CONSTRAINT$CONTAINER$COUNT$COUNTER$CREATE$CREATEDATABASE$CREATEFIELD$CREATEGROUP$CREATEINDEX$CREATEOBJECT$CREATEPROPERTY$CREATERELATION$CREATETABLEDEF$CREATEUSER$CREATEWORKSPACE$CURRENCY$CURRENTUSER$DATABASE$DATE$DATETIME$DEL$DESC$DESCRIPTION$DISALLOW$DISTINCT$DISTINCTROW$DOCUMENT$DOUBLE$DROP$ECHO$ELSE$END$EQV$ERROR$EXISTS$EXIT$FALSE$FIELD$FIELDS$FILLCACHE$FLOAT$FLOAT4$FLOAT8$FOREIGN$FORM$FORMS$FROM$FULL$FUNCTION$GENERAL$GETOBJECT$GETOPTION$GOTOPAGE$GROUP$GROUP BY$GUID$HAVING$IDLE$IEEEDOUBLE$IEEESINGLE$IF$IGNORE$IMP$IN$INDEX$INDEX$INDEXES$INNER$INSERT$INSERTTEXT$INT$INTEGER$INTEGER1$INTEGER2$INTEGER4$INTO$IS$JOIN$KEY$LASTMODIFIED$LEFT$LEVEL$LIKE$LOGICAL$LOGICAL1$LONG$LONGBINARY$LONGTEXT$MACRO$MATCH$MAX$MIN$MOD$MEMO$MODULE$MONEY$MOVE$NAME$NEWPASSWORD$NO$NOT$NOTE$NULL$NUMBER$NUMERIC$OBJECT$OFF$OLEOBJECT$ON$OPENRECORDSET$OPTION$OR$ORDER$ORIENTATION$OUTER$OWNERACCESS$PARAMETER$PARAMETERS$PARTIAL$PERCENT$PIVOT$PRIMARY$PROCEDURE$PROPERTY$QUERIES$QUERY$QUIT$REAL$RECALC$RECORDSET$REFERENCES$REFRESH$REFRESHLINK$REGISTERDATABASE$RELATION$REPAINT$REPAIRDATABASE$REPORT$REPORTS$REQUERY$RIGHT$SCREEN$SECTION$SELECT$SET$SETFOCUS$SETOPTION$SHORT$SINGLE$SMALLINT$SOME$SQL$STDEV$STDEVP$STRING$SUM$TABLE$TABLEDEF$TABLEDEFS$TABLEID$TEXT$TIME$TIMESTAMP$TOP$TRANSFORM$TRUE$TYPE$UNION$UNIQUE$UPDATE$USER$VALUE$VALUES$VAR$VARP$VARBINARY$VARCHAR$VERSION$WHERE$WITH$WORKSPACE$XOR$YEAR$YES$YESNO$", "x")

            '  -- 文字列項目
            '  -- 日付項目
            '  -- 数値項目
            '  -- boolean項目
            ' データ型情報種類毎処理分岐
            Select Case columns(cnt).DATA_TYPE
                Case -9, -8, 1, 12
                    ' Example: COLUMN_SIZE 255 gives text(255); COLUMN_SIZE 256 gives memo.
                    If columns(cnt).COLUMN_SIZE < 256 Then
                        ' The same atPadright arguments, 15 for the name and 45 for the line, are used by
                        ' every branch of every dialect below.
                        columnLine = "    " & builder.atPadright(escapedColumn, 15) & " text(" & columns(cnt).COLUMN_SIZE.ToString & ")"
                    Else
                        ' memo takes no size, so COLUMN_SIZE is dropped for long string columns.
                        columnLine = "    " & builder.atPadright(escapedColumn, 15) & " memo"
                    End If
                    ' The whole column text is handed to atPadright with 45, and the null clause
                    ' is appended after the returned text.
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' These two codes always become memo, whatever COLUMN_SIZE holds.
                Case -10, -1
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " memo"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' Integer mapping for Access: these three codes give short, and -5 and 4 give
                ' INTEGER. No branch here writes a wider integer type.
                Case -7, -6, 5
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " short"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case -5, 4
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " INTEGER"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' Codes 2 and 3 give currency, 7 gives single, 6 and 8 give Double, and 91 to 93
                ' give datetime. None of them carries precision or scale from the metadata.
                Case 2, 3
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " currency"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 7
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " single"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 6, 8
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " Double"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 91, 92, 93
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " datetime"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case Else
                    ' The raw TYPE_NAME text becomes the type. The line always ends ' NULL,' even for a
                    ' key column, followed by a SQL comment asking for manual correction.
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " " & columns(cnt).TYPE_NAME

                    script = script & builder.atPadright(columnLine, 45) & " NULL,   --注意：データ型判定エラー手作業修正必要" & vbCrLf
            End Select
        Next
        ' With key columns the constraint line comes last and has no comma, so the comma after the
        ' final column line is correct as is. Without keys that final line still ends with ',',
        ' and atStrRightIsDell gets the trimmed script. Trim also drops the final line break, so '  );' lands
        ' on the same line as the last column.
        If pkList.Trim <> "" Then
            ' The constraint name is escapedTable with 'index' appended directly. Example: table
            ' ITEM with keys ID and SEQ gives '  CONSTRAINT  ITEMindex PRIMARY KEY (ID,SEQ) '.
            script = script & "  CONSTRAINT  " & escapedTable & "index PRIMARY KEY (" & pkList & ") " & vbCrLf
        Else
            ' 注意：最後の行のフィールド定義末尾の 「，」（カンマ）は、取り除く
            script = builder.atStrRightIsDell(script.Trim, ",")
        End If
        ' The closing parenthesis and ';' end the CREATE TABLE statement after either branch
        ' above.
        script = script & "  );" & vbCrLf

        ' Both closing lines are '--' comments: a reminder, and a CREATE INDEX template with
        ' '<field??>' placeholders for the user to fill in.
        script = script & "    -- 注意：最後の行のフィールド定義末尾の 「，」（カンマ）は、取り除いて下さい。 " & vbCrLf
        script = script & "    -- CREATE INDEX " & escapedTable & "_<field??>    ON " & escapedTable & "   (<field??>,,);" & vbCrLf
        Return script

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' データベーステーブル定義情報を基に、テーブル定義文（Create文）を作成する
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function CreateSqlServerTableScript(ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, ByVal tableName As String, Optional ByVal dropTable As Boolean = False) As String

        ' Same layout as Access, differing in type words, the 'dbo.' schema on DROP and CREATE,
        ' and an unnamed PRIMARY KEY. DATA_TYPE -5 alone becomes bigint; 4 and the small-integer group
        ' become int.
        Dim pkCount As Integer
        ' columnLine, nullClause and pkList play the same roles as in CreateAccessTableScript.
        Dim columnLine, nullClause, pkList As String
        Dim script As String = ""
        Dim escapedTable As String = ""

        columnLine = ""
        nullClause = ""
        pkList = ""
        Dim escapedColumn As String = ""
        pkCount = 0

        ' The SQL Server word list, passed again for each column below. Keep both copies
        ' identical.
        escapedTable = db.ReservedWordQuote(tableName, "$ALL$ALTER$AND$ANY$AS$ASC$AUTHORIZATION$BACKUP$BEGIN$BETWEEN$BREAK$BROWSE$BULK$BY$CASCADE$CASE$CHECK$CHECKPOINT$CLOSE$CLUSTERED$COALESCE$COLLATE$COLUMN$COMMIT$COMPUTE$CONSTRAINT$CONTAINS$CONTAINSTABLE$CONTINUE$CONVERT$CREATE$CROSS$CURRENT$CURRENT_DATE$CURRENT_TIME$CURRENT_TIMESTAMP$CURRENT_USER$CURSOR$DATABASE$DBCC$DEALLOCATE$DECLARE$DEFAULT$DELETE$DENY$DESC$DISK$DISTINCT$DISTRIBUTED$DOUBLE$DROP$DUMP$ELSE$END$ERRLVL$ESCAPE$EXCEPT$EXEC$EXECUTE$EXIT$EXTERNAL$FETCH$FILE$FILLFACTOR$FOR$FOREIGN$FREETEXT$FREETEXTTABLE$FROM$FULL$FUNCTION$GOTO$GRANT$GROUP$HAVING$HOLDLOCK$IDENTITY$IDENTITY_INSERT$IDENTITYCOL$IF$IN$INDEX$INNER$INSERT$INTERSECT$INTO$IS$JOIN$KEY$KILL$LEFT$LIKE$LINENO$LOAD$MERGE$NATIONAL$NOCHECK$NONCLUSTERED$NOT$NULL$NULLIF$OF$OFF$OFFSETS$ON$OPEN$OPENDATASOURCE$OPENQUERY$OPENROWSET$OPENXML$OPTION$OR$ORDER$OUTER$OVER$PERCENT$PIVOT$PLAN$PRIMARY$PRINT$PROC$PROCEDURE$PUBLIC$RAISERROR$READ$READTEXT$RECONFIGURE$REFERENCES$REPLICATION$RESTORE$RESTRICT$RETURN$REVERT$REVOKE$RIGHT$ROLLBACK$ROWCOUNT$ROWGUIDCOL$RULE$SAVE$SCHEMA$SECURITYAUDIT$SELECT$SESSION_USER$SET$SETUSER$SHUTDOWN$SOME$STATISTICS$SYSTEM_USER$TABLE$TABLESAMPLE$TEXTSIZE$THEN$TO$TOP$TRAN$TRANSACTION$TRIGGER$TRUNCATE$TSEQUAL$UNION$UNIQUE$UNPIVOT$UPDATE$UPDATETEXT$USE$USER$VALUES$VARYING$VIEW$WAITFOR$WHEN$WHERE$WHILE$WITH$WRITETEXT$", "x")

        ' 主キー項目の取得
        pkCount = 0
        ' The key list is built exactly as in the Access builder, from untrimmed names in column
        ' order.
        For cnt = 0 To columns.Length - 1
            If columns(cnt).Pkey = 1 Then
                If pkCount > 0 Then pkList = pkList & ","
                pkList = pkList & columns(cnt).COLUMN_NAME
                pkCount = pkCount + 1
            End If
        Next

        ' 文字列の連結（ブランク開けだけにする）
        script = script & "--  =============================================================" & vbCrLf
        ' Every dialect builder writes the same three-line banner followed by an empty line; only
        ' the dialect name in the middle line changes.
        script = script & "--  SQL Server のテーブルを作成する" & vbCrLf
        script = script & "--  =============================================================" & vbCrLf
        script = script & "" & vbCrLf
        If dropTable = True Then
            ' Both the live and the commented DROP carry 'dbo.', and so does CREATE below.
            ' ReservedWordQuote receives the table name alone, so 'dbo.' stays outside whatever it
            ' returns.
            script = script & "DROP Table dbo." & escapedTable & ";  -- テーブル削除の場合  " & vbCrLf
        Else
            script = script & "-- DROP Table dbo." & escapedTable & ";  -- テーブル削除の場合  " & vbCrLf
        End If
        ' Unlike the Access builder, CREATE is indented two spaces and there is no prefix
        ' parameter.
        script = script & "  CREATE TABLE dbo." & escapedTable & " (" & vbCrLf

        For cnt = 0 To columns.Length - 1

            ' フィールド定義情報を、SQL Server　Create文に変換
            If columns(cnt).Pkey = 1 Then
                nullClause = " Not Null,"
            Else
                nullClause = " Null,"
            End If

            escapedColumn = db.ReservedWordQuote(columns(cnt).COLUMN_NAME.Trim, "$ALL$ALTER$AND$ANY$AS$ASC$AUTHORIZATION$BACKUP$BEGIN$BETWEEN$BREAK$BROWSE$BULK$BY$CASCADE$CASE$CHECK$CHECKPOINT$CLOSE$CLUSTERED$COALESCE$COLLATE$COLUMN$COMMIT$COMPUTE$CONSTRAINT$CONTAINS$CONTAINSTABLE$CONTINUE$CONVERT$CREATE$CROSS$CURRENT$CURRENT_DATE$CURRENT_TIME$CURRENT_TIMESTAMP$CURRENT_USER$CURSOR$DATABASE$DBCC$DEALLOCATE$DECLARE$DEFAULT$DELETE$DENY$DESC$DISK$DISTINCT$DISTRIBUTED$DOUBLE$DROP$DUMP$ELSE$END$ERRLVL$ESCAPE$EXCEPT$EXEC$EXECUTE$EXIT$EXTERNAL$FETCH$FILE$FILLFACTOR$FOR$FOREIGN$FREETEXT$FREETEXTTABLE$FROM$FULL$FUNCTION$GOTO$GRANT$GROUP$HAVING$HOLDLOCK$IDENTITY$IDENTITY_INSERT$IDENTITYCOL$IF$IN$INDEX$INNER$INSERT$INTERSECT$INTO$IS$JOIN$KEY$KILL$LEFT$LIKE$LINENO$LOAD$MERGE$NATIONAL$NOCHECK$NONCLUSTERED$NOT$NULL$NULLIF$OF$OFF$OFFSETS$ON$OPEN$OPENDATASOURCE$OPENQUERY$OPENROWSET$OPENXML$OPTION$OR$ORDER$OUTER$OVER$PERCENT$PIVOT$PLAN$PRIMARY$PRINT$PROC$PROCEDURE$PUBLIC$RAISERROR$READ$READTEXT$RECONFIGURE$REFERENCES$REPLICATION$RESTORE$RESTRICT$RETURN$REVERT$REVOKE$RIGHT$ROLLBACK$ROWCOUNT$ROWGUIDCOL$RULE$SAVE$SCHEMA$SECURITYAUDIT$SELECT$SESSION_USER$SET$SETUSER$SHUTDOWN$SOME$STATISTICS$SYSTEM_USER$TABLE$TABLESAMPLE$TEXTSIZE$THEN$TO$TOP$TRAN$TRANSACTION$TRIGGER$TRUNCATE$TSEQUAL$UNION$UNIQUE$UNPIVOT$UPDATE$UPDATETEXT$USE$USER$VALUES$VARYING$VIEW$WAITFOR$WHEN$WHERE$WHILE$WITH$WRITETEXT$", "x")

            '  -- 文字列項目
            '  -- 日付項目
            '  -- 数値項目
            '  -- boolean項目
            ' データ型情報種類毎処理分岐
            Select Case columns(cnt).DATA_TYPE
                Case -9, -8, 1, 12
                    ' Example: COLUMN_SIZE 4999 gives varchar(4999); COLUMN_SIZE 5000 gives text.
                    If columns(cnt).COLUMN_SIZE < 5000 Then
                        columnLine = "    " & builder.atPadright(escapedColumn, 15) & " varchar(" & columns(cnt).COLUMN_SIZE.ToString & ")"
                    Else
                        ' text takes no size, so long string columns lose COLUMN_SIZE.
                        columnLine = "    " & builder.atPadright(escapedColumn, 15) & " text"
                    End If
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' These two codes always map to text.
                Case -10, -1
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " text"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' The three small-integer codes here and code 4 in the next branch both write int,
                ' so the two branches give the same output.
                Case -7, -6, 5
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " int"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 4
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " int"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case -5
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " bigint"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' Codes 2 and 3 become money, 7 becomes real, 6 and 8 become float, and 91 to 93
                ' become datetime, with no precision taken from the metadata.
                Case 2, 3
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " money"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 7
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " real"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 6, 8
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " float"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 91, 92, 93
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " datetime"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' Unknown codes fall back to the raw TYPE_NAME plus a trailing SQL comment, as in
                ' the Access builder.
                Case Else
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " " & columns(cnt).TYPE_NAME
                    script = script & builder.atPadright(columnLine, 45) & " NULL,   --注意：データ型判定エラー手作業修正必要" & vbCrLf
            End Select
        Next
        If pkList.Trim <> "" Then
            ' The key clause is an unnamed PRIMARY KEY, unlike the named constraint in the Access
            ' builder.
            script = script & "  PRIMARY KEY  (" & pkList & ") " & vbCrLf
        Else
            ' 注意：最後の行のフィールド定義末尾の 「，」（カンマ）は、取り除く
            script = builder.atStrRightIsDell(script.Trim, ",")
        End If
        script = script & "  );" & vbCrLf

        script = script & "    -- 注意：最後の行のフィールド定義末尾の 「，」（カンマ）は、取り除いて下さい。 " & vbCrLf
        ' The index template names the table without 'dbo.'.
        script = script & "    -- CREATE INDEX " & escapedTable & "_<field??>    ON " & escapedTable & "   (<field??>,,);" & vbCrLf
        Return script

    End Function

    ' -------------------------------------------------------------------------------------------------------------------
    ' データベーステーブル定義情報を基に、テーブル定義文（Create文）を作成する
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function CreateMySqlTableScript(ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, ByVal tableName As String, Optional ByVal dropTable As Boolean = False) As String

        ' Follows the same structure as the other builders, with a MySQL word list and no schema
        ' or prefix. The closing line adds an ENGINE and CHARSET clause, and commented
        ' alternatives and notes follow it.
        Dim pkCount As Integer
        Dim columnLine, nullClause, pkList As String
        Dim script As String = ""
        Dim escapedTable As String = ""

        columnLine = ""
        nullClause = ""
        pkList = ""
        Dim escapedColumn As String = ""
        pkCount = 0

        ' The MySQL word list, repeated for each column below. Both copies must stay identical.
        escapedTable = db.ReservedWordQuote(tableName, "$ACCESSIBLE$ADD$ALL$ALTER$ANALYZE$AND$AS$ASC$ASENSITIVE$BEFORE$BETWEEN$BIGINT$BINARY$BLOB$BOTH$BY$CALL$CASCADE$CASE$CHANGE$CHAR$CHARACTER$CHECK$COLLATE$COLUMN$CONDITION$CONSTRAINT$CONTINUE$CONVERT$CREATE$CROSS$CURRENT_DATE$CURRENT_TIME$CURRENT_TIMESTAMP$CURRENT_USER$CURSOR$DATABASE$DATABASES$DAY_HOUR$DAY_MICROSECOND$DAY_MINUTE$DAY_SECOND$DEC$DECIMAL$DECLARE$DEFAULT$DELAYED$DELETE$DESC$DESCRIBE$DETERMINISTIC$DISTINCT$DISTINCTROW$DIV$DOUBLE$DROP$DUAL$EACH$ELSE$ELSEIF$ENCLOSED$ESCAPED$EXISTS$EXIT$EXPLAIN$FALSE$FETCH$FLOAT$FLOAT4$FLOAT8$FOR$FORCE$FOREIGN$FROM$FULLTEXT$GRANT$GROUP$HAVING$HIGH_PRIORITY$HOUR_MICROSECOND$HOUR_MINUTE$HOUR_SECOND$IF$IGNORE$IN$INDEX$INFILE$INNER$INOUT$INSENSITIVE$INSERT$INT$INT1$INT2$INT3$INT4$INT8$INTEGER$INTERVAL$INTO$IS$ITERATE$JOIN$KEY$KEYS$KILL$LEADING$LEAVE$LEFT$LIKE$LIMIT$LINEAR$LINES$LOAD$LOCALTIME$LOCALTIMESTAMP$LOCK$LONG$LONGBLOB$LONGTEXT$LOOP$LOW_PRIORITY$MASTER_SSL_VERIFY_SERVER_CERT$MATCH$MEDIUMBLOB$MEDIUMINT$MEDIUMTEXT$MIDDLEINT$MINUTE_MICROSECOND$MINUTE_SECOND$MOD$MODIFIES$NATURAL$NOT$NO_WRITE_TO_BINLOG$NULL$NUMERIC$ON$OPTIMIZE$OPTION$OPTIONALLY$OR$ORDER$OUT$OUTER$OUTFILE$PRECISION$PRIMARY$PROCEDURE$PURGE$RANGE$READ$READS$READ_ONLY$READ_WRITE$REAL$REFERENCES$REGEXP$RELEASE$RENAME$REPEAT$REPLACE$REQUIRE$RESTRICT$RETURN$REVOKE$RIGHT$RLIKE$SCHEMA$SCHEMAS$SECOND_MICROSECOND$SELECT$SENSITIVE$SEPARATOR$SET$SHOW$SMALLINT$SPATIAL$SPECIFIC$SQL$SQLEXCEPTION$SQLSTATE$SQLWARNING$SQL_BIG_RESULT$SQL_CALC_FOUND_ROWS$SQL_SMALL_RESULT$SSL$STARTING$STRAIGHT_JOIN$TABLE$TERMINATED$THEN$TINYBLOB$TINYINT$TINYTEXT$TO$TRAILING$TRIGGER$TRUE$UNDO$UNION$UNIQUE$UNLOCK$UNSIGNED$UPDATE$USAGE$USE$USING$UTC_DATE$UTC_TIME$UTC_TIMESTAMP$VALUES$VARBINARY$VARCHAR$VARCHARACTER$VARYING$WHEN$WHERE$WHILE$WITH$WRITE$XOR$YEAR_MONTH$ZEROFILL$", "x")

        ' 主キー項目の取得
        pkCount = 0
        For cnt = 0 To columns.Length - 1
            If columns(cnt).Pkey = 1 Then
                If pkCount > 0 Then pkList = pkList & ","
                pkList = pkList & columns(cnt).COLUMN_NAME
                pkCount = pkCount + 1
            End If
        Next

        ' 文字列の連結（ブランク開けだけにする）
        script = script & "--  =============================================================" & vbCrLf
        script = script & "--  MySQL のテーブルを作成する" & vbCrLf
        script = script & "--  =============================================================" & vbCrLf
        script = script & "" & vbCrLf
        If dropTable = True Then
            ' DROP and CREATE use escapedTable with no schema qualifier.
            script = script & "DROP Table " & escapedTable & ";  -- テーブル削除の場合  " & vbCrLf
        Else
            script = script & "-- DROP Table " & escapedTable & ";  -- テーブル削除の場合  " & vbCrLf
        End If
        script = script & "  CREATE TABLE " & escapedTable & " (" & vbCrLf

        For cnt = 0 To columns.Length - 1

            ' フィールド定義情報を、MySQL　Create文に変換
            If columns(cnt).Pkey = 1 Then
                nullClause = " Not Null,"
            Else
                nullClause = " Null,"
            End If

            escapedColumn = db.ReservedWordQuote(columns(cnt).COLUMN_NAME.Trim, "$ACCESSIBLE$ADD$ALL$ALTER$ANALYZE$AND$AS$ASC$ASENSITIVE$BEFORE$BETWEEN$BIGINT$BINARY$BLOB$BOTH$BY$CALL$CASCADE$CASE$CHANGE$CHAR$CHARACTER$CHECK$COLLATE$COLUMN$CONDITION$CONSTRAINT$CONTINUE$CONVERT$CREATE$CROSS$CURRENT_DATE$CURRENT_TIME$CURRENT_TIMESTAMP$CURRENT_USER$CURSOR$DATABASE$DATABASES$DAY_HOUR$DAY_MICROSECOND$DAY_MINUTE$DAY_SECOND$DEC$DECIMAL$DECLARE$DEFAULT$DELAYED$DELETE$DESC$DESCRIBE$DETERMINISTIC$DISTINCT$DISTINCTROW$DIV$DOUBLE$DROP$DUAL$EACH$ELSE$ELSEIF$ENCLOSED$ESCAPED$EXISTS$EXIT$EXPLAIN$FALSE$FETCH$FLOAT$FLOAT4$FLOAT8$FOR$FORCE$FOREIGN$FROM$FULLTEXT$GRANT$GROUP$HAVING$HIGH_PRIORITY$HOUR_MICROSECOND$HOUR_MINUTE$HOUR_SECOND$IF$IGNORE$IN$INDEX$INFILE$INNER$INOUT$INSENSITIVE$INSERT$INT$INT1$INT2$INT3$INT4$INT8$INTEGER$INTERVAL$INTO$IS$ITERATE$JOIN$KEY$KEYS$KILL$LEADING$LEAVE$LEFT$LIKE$LIMIT$LINEAR$LINES$LOAD$LOCALTIME$LOCALTIMESTAMP$LOCK$LONG$LONGBLOB$LONGTEXT$LOOP$LOW_PRIORITY$MASTER_SSL_VERIFY_SERVER_CERT$MATCH$MEDIUMBLOB$MEDIUMINT$MEDIUMTEXT$MIDDLEINT$MINUTE_MICROSECOND$MINUTE_SECOND$MOD$MODIFIES$NATURAL$NOT$NO_WRITE_TO_BINLOG$NULL$NUMERIC$ON$OPTIMIZE$OPTION$OPTIONALLY$OR$ORDER$OUT$OUTER$OUTFILE$PRECISION$PRIMARY$PROCEDURE$PURGE$RANGE$READ$READS$READ_ONLY$READ_WRITE$REAL$REFERENCES$REGEXP$RELEASE$RENAME$REPEAT$REPLACE$REQUIRE$RESTRICT$RETURN$REVOKE$RIGHT$RLIKE$SCHEMA$SCHEMAS$SECOND_MICROSECOND$SELECT$SENSITIVE$SEPARATOR$SET$SHOW$SMALLINT$SPATIAL$SPECIFIC$SQL$SQLEXCEPTION$SQLSTATE$SQLWARNING$SQL_BIG_RESULT$SQL_CALC_FOUND_ROWS$SQL_SMALL_RESULT$SSL$STARTING$STRAIGHT_JOIN$TABLE$TERMINATED$THEN$TINYBLOB$TINYINT$TINYTEXT$TO$TRAILING$TRIGGER$TRUE$UNDO$UNION$UNIQUE$UNLOCK$UNSIGNED$UPDATE$USAGE$USE$USING$UTC_DATE$UTC_TIME$UTC_TIMESTAMP$VALUES$VARBINARY$VARCHAR$VARCHARACTER$VARYING$WHEN$WHERE$WHILE$WITH$WRITE$XOR$YEAR_MONTH$ZEROFILL$", "x")

            '  -- 文字列項目
            '  -- 日付項目
            '  -- 数値項目
            '  -- boolean項目
            ' データ型情報種類毎処理分岐
            Select Case columns(cnt).DATA_TYPE
                Case -9, -8, 1, 12
                    ' Example: COLUMN_SIZE 255 gives char(255); COLUMN_SIZE 256 gives text.
                    If columns(cnt).COLUMN_SIZE < 256 Then
                        ' Example: COLUMN_SIZE 20 gives char(20). This builder writes char where
                        ' the SQL Server builder writes varchar.
                        columnLine = "    " & builder.atPadright(escapedColumn, 15) & " char(" & columns(cnt).COLUMN_SIZE.ToString & ")"
                    Else
                        ' Long string columns become text with no size.
                        columnLine = "    " & builder.atPadright(escapedColumn, 15) & " text"
                    End If
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case -10, -1
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " text"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' Codes -7, -6, 5 and 4 all give int; only -5 gives bigint.
                Case -7, -6, 5
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " int"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 4
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " int"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case -5
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " bigint"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' Codes 2 and 3 give DECIMAL with no precision, 7 gives FLOAT, 6 and 8 give REAL,
                ' and 91 to 93 give datetime.
                Case 2, 3
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " DECIMAL"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 7
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " FLOAT"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 6, 8
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " REAL"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 91, 92, 93
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " datetime"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case Else
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " " & columns(cnt).TYPE_NAME
                    script = script & builder.atPadright(columnLine, 45) & " NULL,   --注意：データ型判定エラー手作業修正必要" & vbCrLf
            End Select
        Next
        If pkList.Trim <> "" Then
            ' An unnamed PRIMARY KEY, as in the SQL Server builder.
            script = script & "  PRIMARY KEY  (" & pkList & ") " & vbCrLf
        Else
            ' 注意：最後の行のフィールド定義末尾の 「，」（カンマ）は、取り除く
            script = builder.atStrRightIsDell(script.Trim, ",")
        End If
        ' The closing parenthesis carries the ENGINE and CHARSET clause on the same line and ends
        ' with ';'.
        script = script & "  ) ENGINE=InnoDB DEFAULT CHARSET=utf8 ; " & vbCrLf
        ' The lines from here on start with ' --', so they are inert alternatives and notes for
        ' the user.
        script = script & " -- ) ENGINE=InnoDB DEFAULT CHARSET=cp932 ; " & vbCrLf
        script = script & " -- cp932  (Windows SJIS)  参考 utf8 eucjp " & vbCrLf
        script = script & " -- InnoDB（トランザクション）http://yumewaza.yumemi.co.jp/2009/08/mysqlinnodb.html   参考 InnoDB or MyISAM(参照系のみ)  " & vbCrLf

        script = script & " -- 注意：最後の行のフィールド定義末尾の 「，」（カンマ）は、取り除いて下さい。 " & vbCrLf
        script = script & " -- CREATE INDEX " & escapedTable & "_<field??>    ON " & escapedTable & "   (<field??>,,);" & vbCrLf
        Return script

    End Function

    ' -------------------------------------------------------------------------------------------------------------------
    ' データベーステーブル定義情報を基に、テーブル定義文（Create文）を作成する
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function CreateOracleTableScript(ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, ByVal tableName As String, Optional ByVal dropTable As Boolean = False) As String

        ' Follows the same structure as the MySQL builder and writes the same type word for each
        ' code, but uses an Oracle word list. It adds commented CHECK and UNIQUE templates before
        ' the key clause, and commented storage templates between ')' and the final ';'.
        Dim pkCount As Integer
        Dim columnLine, nullClause, pkList As String
        Dim script As String = ""
        Dim escapedTable As String = ""

        columnLine = ""
        nullClause = ""
        pkList = ""
        Dim escapedColumn As String = ""
        pkCount = 0

        ' The Oracle word list, repeated for each column below. Keep both copies identical.
        escapedTable = db.ReservedWordQuote(tableName, "$ACCESS$ACCOUNT$ACTIVATE$ADD$ADMIN$ADVISE$AFTER$ALL$ALL_ROWS$ALLOCATE$ALTER$ANALYZE$AND$ANY$ARCHIVE$ARCHIVELOG$ARRAY$AS$ASC$AT$AUDIT$AUTHENTICATED$AUTHORIZATION$AUTOEXTEND$AUTOMATIC$BACKUP$BECOME$BEFORE$BEGIN$BETWEEN$BFILE$BITMAP$BLOB$BLOCK$BODY$BY$CACHE$CACHE_INSTANCES$CANCEL$CASCADE$CAST$CFILE$CHAINED$CHANGE$CHAR$CHAR_CS$CHARACTER$CHECK$CHECKPOINT$CHOOSE$CHUNK$CLEAR$CLOB$CLONE$CLOSE$CLOSE_CACHED_OPEN_CURSORS$CLUSTER$COALESCE$COLUMN$COLUMNS$COMMENT$COMMIT$COMMITTED$COMPATIBILITY$COMPILE$COMPLETE$COMPOSITE_LIMIT$COMPRESS$COMPUTE$CONNECT$CONNECT_TIME$CONSTRAINT$CONSTRAINTS$CONTENTS$CONTINUE$CONTROLFILE$CONVERT$COST$CPU_PER_CALL$CPU_PER_SESSION$CREATE$CURRENT$CURRENT_SCHEMA$CURREN_USER$CURSOR$CYCLE$DANGLING$DATABASE$DATAFILE$DATAFILES$DATAOBJNO$DATE$DBA$DBHIGH$DBLOW$DBMAC$DEALLOCATE$DEBUG$DEC$DECIMAL$DECLARE$DEFAULT$DEFERRABLE$DEFERRED$DEGREE$DELETE$DEREF$DESC$DIRECTORY$DISABLE$DISCONNECT$DISMOUNT$DISTINCT$DISTRIBUTED$DML$DOUBLE$DROP$DUMP$EACH$ELSE$ENABLE$END$ENFORCE$ENTRY$ESCAPE$EXCEPT$EXCEPTIONS$EXCHANGE$EXCLUDING$EXCLUSIVE$EXECUTE$EXISTS$EXPIRE$EXPLAIN$EXTENT$EXTENTS$EXTERNALLY$FAILED_LOGIN_ATTEMPTS$FALSE$FAST$FILE$FIRST_ROWS$FLAGGER$FLOAT$FLOB$FLUSH$FOR$FORCE$FOREIGN$FREELIST$FREELISTS$FROM$FULL$FUNCTION$GLOBAL$GLOBALLY$GLOBAL_NAME$GRANT$GROUP$GROUPS$HASH$HASHKEYS$HAVING$HEADER$HEAP$IDENTIFIED$IDGENERATORS$IDLE_TIME$IF$IMMEDIATE$IN$INCLUDING$INCREMENT$INDEX$INDEXED$INDEXES$INDICATOR$IND_PARTITION$INITIAL$INITIALLY$INITRANS$INSERT$INSTANCE$INSTANCES$INSTEAD$INT$INTEGER$INTERMEDIATE$INTERSECT$INTO$IS$ISOLATION$ISOLATION_LEVEL$KEEP$KEY$KILL$LABEL$LAYER$LESS$LEVEL$LIBRARY$LIKE$LIMIT$LINK$LIST$LOB$LOCAL$LOCK$LOCKED$LOG$LOGFILE$LOGGING$LOGICAL_READS_PER_CALL$LOGICAL_READS_PER_SESSION$LONG$MANAGE$MASTER$MAX$MAXARCHLOGS$MAXDATAFILES$MAXEXTENTS$MAXINSTANCES$MAXLOGFILES$MAXLOGHISTORY$MAXLOGMEMBERS$MAXSIZE$MAXTRANS$MAXVALUE$MIN$MEMBER$MINIMUM$MINEXTENTS$MINUS$MINVALUE$MLSLABEL$MLS_LABEL_FORMAT$MODE$MODIFY$MOUNT$MOVE$MTS_DISPATCHERS$MULTISET$NATIONAL$NCHAR$NCHAR_CS$NCLOB$NEEDED$NESTED$NETWORK$NEW$NEXT$NOARCHIVELOG$NOAUDIT$NOCACHE$NOCOMPRESS$NOCYCLE$NOFORCE$NOLOGGING$NOMAXVALUE$NOMINVALUE$NONE$NOORDER$NOOVERRIDE$NOPARALLEL$NOPARALLEL$NOREVERSE$NORMAL$NOSORT$NOT$NOTHING$NOWAIT$NULL$NUMBER$NUMERIC$NVARCHAR2$OBJECT$OBJNO$OBJNO_REUSE$OF$OFF$OFFLINE$OID$OIDINDEX$OLD$ON$ONLINE$ONLY$OPCODE$OPEN$OPTIMAL$OPTIMIZER_GOAL$OPTION$OR$ORDER$ORGANIZATION$OSLABEL$OVERFLOW$OWN$PACKAGE$PARALLEL$PARTITION$PASSWORD$PASSWORD_GRACE_TIME$PASSWORD_LIFE_TIME$PASSWORD_LOCK_TIME$PASSWORD_REUSE_MAX$PASSWORD_REUSE_TIME$PASSWORD_VERIFY_FUNCTION$PCTFREE$PCTINCREASE$PCTTHRESHOLD$PCTUSED$PCTVERSION$PERCENT$PERMANENT$PLAN$PLSQL_DEBUG$POST_TRANSACTION$PRECISION$PRESERVE$PRIMARY$PRIOR$PRIVATE$PRIVATE_SGA$PRIVILEGE$PRIVILEGES$PROCEDURE$PROFILE$PUBLIC$PURGE$QUEUE$QUOTA$RANGE$RAW$RBA$READ$READUP$REAL$REBUILD$RECOVER$RECOVERABLE$RECOVERY$REF$REFERENCES$REFERENCING$REFRESH$RENAME$REPLACE$RESET$RESETLOGS$RESIZE$RESOURCE$RESTRICTED$RETURN$RETURNING$REUSE$REVERSE$REVOKE$ROLE$ROLES$ROLLBACK$ROW$ROWID$ROWNUM$ROWS$RULE$SAMPLE$SAVEPOINT$SB4$SCAN_INSTANCES$SCHEMA$SCN$SCOPE$SD_ALL$SD_INHIBIT$SD_SHOW$SEGMENT$SEG_BLOCK$SEG_FILE$SELECT$SEQUENCE$SERIALIZABLE$SESSION$SESSION_CACHED_CURSORS$SESSIONS_PER_USER$SET$SHARE$SHARED$SHARED_POOL$SHRINK$SIZE$SKIP$SKIP_UNUSABLE_INDEXES$SMALLINT$SNAPSHOT$SOME$SORT$SPECIFICATION$SPLIT$SQL_TRACE$STANDBY$START$STATEMENT_ID$STATISTICS$STOP$STORAGE$STORE$STRUCTURE$SUCCESSFUL$SWITCH$SYS_OP_ENFORCE_NOT_NULL$SYS_OP_NTCIMG$SYNONYM$SYSDATE$SYSDBA$SYSOPER$SYSTEM$TABLE$TABLES$TABLESPACE$TABLESPACE_NO$TABNO$TEMPORARY$THAN$THE$THEN$THREAD$TIMESTAMP$TIME$TO$TOPLEVEL$TRACE$TRACING$TRANSACTION$TRANSITIONAL$TRIGGER$TRIGGERS$TRUE$TRUNCATE$TX$TYPE$UB2$UBA$UID$UNARCHIVED$UNDO$UNION$UNIQUE$UNLIMITED$UNLOCK$UNRECOVERABLE$UNTIL$UNUSABLE$UNUSED$UPDATABLE$UPDATE$USAGE$USE$USER$USING$VALIDATE$VALIDATION$VALUE$VALUES$VARCHAR$VARCHAR2$VARYING$VIEW$WHEN$WHENEVER$WHERE$WITH$WITHOUT$WORK$WRITE$WRITEDOWN$WRITEUP$XID$YEAR$ZONE$", "x")

        ' 主キー項目の取得
        pkCount = 0
        For cnt = 0 To columns.Length - 1
            If columns(cnt).Pkey = 1 Then
                If pkCount > 0 Then pkList = pkList & ","
                pkList = pkList & columns(cnt).COLUMN_NAME
                pkCount = pkCount + 1
            End If
        Next

        ' 文字列の連結（ブランク開けだけにする）
        script = script & "--  =============================================================" & vbCrLf
        script = script & "--  Oracle のテーブルを作成する" & vbCrLf
        script = script & "--  =============================================================" & vbCrLf
        script = script & "" & vbCrLf
        If dropTable = True Then
            script = script & "DROP Table " & escapedTable & ";  -- テーブル削除の場合  " & vbCrLf
        Else
            script = script & "-- DROP Table " & escapedTable & ";  -- テーブル削除の場合  " & vbCrLf
        End If
        script = script & "  CREATE TABLE " & escapedTable & " (" & vbCrLf

        For cnt = 0 To columns.Length - 1

            ' フィールド定義情報を、Oracle　Create文に変換
            If columns(cnt).Pkey = 1 Then
                nullClause = " Not Null,"
            Else
                nullClause = " Null,"
            End If

            escapedColumn = db.ReservedWordQuote(columns(cnt).COLUMN_NAME.Trim, "$ACCESS$ACCOUNT$ACTIVATE$ADD$ADMIN$ADVISE$AFTER$ALL$ALL_ROWS$ALLOCATE$ALTER$ANALYZE$AND$ANY$ARCHIVE$ARCHIVELOG$ARRAY$AS$ASC$AT$AUDIT$AUTHENTICATED$AUTHORIZATION$AUTOEXTEND$AUTOMATIC$BACKUP$BECOME$BEFORE$BEGIN$BETWEEN$BFILE$BITMAP$BLOB$BLOCK$BODY$BY$CACHE$CACHE_INSTANCES$CANCEL$CASCADE$CAST$CFILE$CHAINED$CHANGE$CHAR$CHAR_CS$CHARACTER$CHECK$CHECKPOINT$CHOOSE$CHUNK$CLEAR$CLOB$CLONE$CLOSE$CLOSE_CACHED_OPEN_CURSORS$CLUSTER$COALESCE$COLUMN$COLUMNS$COMMENT$COMMIT$COMMITTED$COMPATIBILITY$COMPILE$COMPLETE$COMPOSITE_LIMIT$COMPRESS$COMPUTE$CONNECT$CONNECT_TIME$CONSTRAINT$CONSTRAINTS$CONTENTS$CONTINUE$CONTROLFILE$CONVERT$COST$CPU_PER_CALL$CPU_PER_SESSION$CREATE$CURRENT$CURRENT_SCHEMA$CURREN_USER$CURSOR$CYCLE$DANGLING$DATABASE$DATAFILE$DATAFILES$DATAOBJNO$DATE$DBA$DBHIGH$DBLOW$DBMAC$DEALLOCATE$DEBUG$DEC$DECIMAL$DECLARE$DEFAULT$DEFERRABLE$DEFERRED$DEGREE$DELETE$DEREF$DESC$DIRECTORY$DISABLE$DISCONNECT$DISMOUNT$DISTINCT$DISTRIBUTED$DML$DOUBLE$DROP$DUMP$EACH$ELSE$ENABLE$END$ENFORCE$ENTRY$ESCAPE$EXCEPT$EXCEPTIONS$EXCHANGE$EXCLUDING$EXCLUSIVE$EXECUTE$EXISTS$EXPIRE$EXPLAIN$EXTENT$EXTENTS$EXTERNALLY$FAILED_LOGIN_ATTEMPTS$FALSE$FAST$FILE$FIRST_ROWS$FLAGGER$FLOAT$FLOB$FLUSH$FOR$FORCE$FOREIGN$FREELIST$FREELISTS$FROM$FULL$FUNCTION$GLOBAL$GLOBALLY$GLOBAL_NAME$GRANT$GROUP$GROUPS$HASH$HASHKEYS$HAVING$HEADER$HEAP$IDENTIFIED$IDGENERATORS$IDLE_TIME$IF$IMMEDIATE$IN$INCLUDING$INCREMENT$INDEX$INDEXED$INDEXES$INDICATOR$IND_PARTITION$INITIAL$INITIALLY$INITRANS$INSERT$INSTANCE$INSTANCES$INSTEAD$INT$INTEGER$INTERMEDIATE$INTERSECT$INTO$IS$ISOLATION$ISOLATION_LEVEL$KEEP$KEY$KILL$LABEL$LAYER$LESS$LEVEL$LIBRARY$LIKE$LIMIT$LINK$LIST$LOB$LOCAL$LOCK$LOCKED$LOG$LOGFILE$LOGGING$LOGICAL_READS_PER_CALL$LOGICAL_READS_PER_SESSION$LONG$MANAGE$MASTER$MAX$MAXARCHLOGS$MAXDATAFILES$MAXEXTENTS$MAXINSTANCES$MAXLOGFILES$MAXLOGHISTORY$MAXLOGMEMBERS$MAXSIZE$MAXTRANS$MAXVALUE$MIN$MEMBER$MINIMUM$MINEXTENTS$MINUS$MINVALUE$MLSLABEL$MLS_LABEL_FORMAT$MODE$MODIFY$MOUNT$MOVE$MTS_DISPATCHERS$MULTISET$NATIONAL$NCHAR$NCHAR_CS$NCLOB$NEEDED$NESTED$NETWORK$NEW$NEXT$NOARCHIVELOG$NOAUDIT$NOCACHE$NOCOMPRESS$NOCYCLE$NOFORCE$NOLOGGING$NOMAXVALUE$NOMINVALUE$NONE$NOORDER$NOOVERRIDE$NOPARALLEL$NOPARALLEL$NOREVERSE$NORMAL$NOSORT$NOT$NOTHING$NOWAIT$NULL$NUMBER$NUMERIC$NVARCHAR2$OBJECT$OBJNO$OBJNO_REUSE$OF$OFF$OFFLINE$OID$OIDINDEX$OLD$ON$ONLINE$ONLY$OPCODE$OPEN$OPTIMAL$OPTIMIZER_GOAL$OPTION$OR$ORDER$ORGANIZATION$OSLABEL$OVERFLOW$OWN$PACKAGE$PARALLEL$PARTITION$PASSWORD$PASSWORD_GRACE_TIME$PASSWORD_LIFE_TIME$PASSWORD_LOCK_TIME$PASSWORD_REUSE_MAX$PASSWORD_REUSE_TIME$PASSWORD_VERIFY_FUNCTION$PCTFREE$PCTINCREASE$PCTTHRESHOLD$PCTUSED$PCTVERSION$PERCENT$PERMANENT$PLAN$PLSQL_DEBUG$POST_TRANSACTION$PRECISION$PRESERVE$PRIMARY$PRIOR$PRIVATE$PRIVATE_SGA$PRIVILEGE$PRIVILEGES$PROCEDURE$PROFILE$PUBLIC$PURGE$QUEUE$QUOTA$RANGE$RAW$RBA$READ$READUP$REAL$REBUILD$RECOVER$RECOVERABLE$RECOVERY$REF$REFERENCES$REFERENCING$REFRESH$RENAME$REPLACE$RESET$RESETLOGS$RESIZE$RESOURCE$RESTRICTED$RETURN$RETURNING$REUSE$REVERSE$REVOKE$ROLE$ROLES$ROLLBACK$ROW$ROWID$ROWNUM$ROWS$RULE$SAMPLE$SAVEPOINT$SB4$SCAN_INSTANCES$SCHEMA$SCN$SCOPE$SD_ALL$SD_INHIBIT$SD_SHOW$SEGMENT$SEG_BLOCK$SEG_FILE$SELECT$SEQUENCE$SERIALIZABLE$SESSION$SESSION_CACHED_CURSORS$SESSIONS_PER_USER$SET$SHARE$SHARED$SHARED_POOL$SHRINK$SIZE$SKIP$SKIP_UNUSABLE_INDEXES$SMALLINT$SNAPSHOT$SOME$SORT$SPECIFICATION$SPLIT$SQL_TRACE$STANDBY$START$STATEMENT_ID$STATISTICS$STOP$STORAGE$STORE$STRUCTURE$SUCCESSFUL$SWITCH$SYS_OP_ENFORCE_NOT_NULL$SYS_OP_NTCIMG$SYNONYM$SYSDATE$SYSDBA$SYSOPER$SYSTEM$TABLE$TABLES$TABLESPACE$TABLESPACE_NO$TABNO$TEMPORARY$THAN$THE$THEN$THREAD$TIMESTAMP$TIME$TO$TOPLEVEL$TRACE$TRACING$TRANSACTION$TRANSITIONAL$TRIGGER$TRIGGERS$TRUE$TRUNCATE$TX$TYPE$UB2$UBA$UID$UNARCHIVED$UNDO$UNION$UNIQUE$UNLIMITED$UNLOCK$UNRECOVERABLE$UNTIL$UNUSABLE$UNUSED$UPDATABLE$UPDATE$USAGE$USE$USER$USING$VALIDATE$VALIDATION$VALUE$VALUES$VARCHAR$VARCHAR2$VARYING$VIEW$WHEN$WHENEVER$WHERE$WITH$WITHOUT$WORK$WRITE$WRITEDOWN$WRITEUP$XID$YEAR$ZONE$", "x")
            '  -- 文字列項目
            '  -- 日付項目
            '  -- 数値項目
            '  -- boolean項目
            ' データ型情報種類毎処理分岐
            Select Case columns(cnt).DATA_TYPE
                Case -9, -8, 1, 12
                    ' Example: COLUMN_SIZE 255 gives char(255), and COLUMN_SIZE 256 gives text.
                    If columns(cnt).COLUMN_SIZE < 256 Then
                        columnLine = "    " & builder.atPadright(escapedColumn, 15) & " char(" & columns(cnt).COLUMN_SIZE.ToString & ")"
                    Else

                        columnLine = "    " & builder.atPadright(escapedColumn, 15) & " text"
                    End If
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case -10, -1
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " text"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' Codes -7, -6, 5 and 4 give int, and -5 gives bigint.
                Case -7, -6, 5
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " int"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 4
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " int"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case -5
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " bigint"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' DECIMAL, FLOAT, REAL and datetime follow for 2 and 3, for 7, for 6 and 8, and
                ' for 91 to 93, as in the MySQL builder.
                Case 2, 3
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " DECIMAL"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf


                Case 7
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " FLOAT"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 6, 8
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " REAL"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 91, 92, 93
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " datetime"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case Else
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " " & columns(cnt).TYPE_NAME
                    script = script & builder.atPadright(columnLine, 45) & " NULL,   --注意：データ型判定エラー手作業修正必要" & vbCrLf
            End Select
        Next
        ' These two template lines come after the last column line and before the key clause, and
        ' each starts with ' --'.
        script = script & " -- CHECK (<field??> IS NOT NULL),  " & vbCrLf
        script = script & " -- UNIQUE  (<field??>),   " & vbCrLf
        If pkList.Trim <> "" Then
            ' An unnamed PRIMARY KEY.
            script = script & "  PRIMARY KEY  (" & pkList & ") " & vbCrLf
        Else
            ' 注意：最後の行のフィールド定義末尾の 「，」（カンマ）は、取り除く
            script = builder.atStrRightIsDell(script.Trim, ",")
        End If
        ' The parenthesis closes without ';'. The statement ends only at the '  ;' line after the
        ' commented storage templates, so the templates sit where storage options would go.
        script = script & "  )  " & vbCrLf
        ' The storage templates carry '<20K??>' and '<2K??>' placeholders and stay commented.
        script = script & " -- PCTFREE 20 PCTUSED 60 INITRANS 2 MAXTRANS 255   " & vbCrLf
        script = script & " -- STORAGE ( INITIAL <20K??> NEXT <2K??> MINEXTENTS 1 MAXEXTENTS 121 PCTINCREASE 0)  " & vbCrLf

        script = script & "  ;  " & vbCrLf

        script = script & "    -- 注意：最後の行のフィールド定義末尾の 「，」（カンマ）は、取り除いて下さい。 " & vbCrLf
        script = script & "    -- CREATE INDEX " & escapedTable & "_<field??>    ON " & escapedTable & "   (<field??>,,);" & vbCrLf
        Return script

    End Function

    ' -------------------------------------------------------------------------------------------------------------------
    ' データベーステーブル定義情報を基に、テーブル定義文（Create文）を作成する
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function CreatePostgreSqlTableScript(ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, ByVal tableName As String, Optional ByVal dropTable As Boolean = False) As String

        ' Follows the same structure with a PostgreSQL word list. It writes varchar up to the size
        ' limit below and text beyond it or for the long codes, then integer, bigint, float4,
        ' float8 and timestamp. The key clause is a named constraint, preceded by commented CHECK
        ' and UNIQUE templates.
        Dim pkCount As Integer
        Dim columnLine, nullClause, pkList As String
        Dim script As String = ""
        Dim escapedTable As String = ""

        columnLine = ""
        nullClause = ""
        pkList = ""
        Dim escapedColumn As String = ""
        pkCount = 0

        ' The PostgreSQL word list, repeated for each column below. Keep both copies identical.
        escapedTable = db.ReservedWordQuote(tableName, "$ABORT$ANALYZE$BINARY$CLUSTER$CONSTRAINT$COPY$DO$EXPLAIN$EXTEND$LISTEN$LOAD$LOCK$MOVE$NEW$NONE$NOTIFY$RESET$SETOF$SHOW$UNLISTEN$UNTIL$VACUUM$VERBOSE$CASE$COALESCE$CROSS$CURRENT$ELSE$END$FALSE$FOREIGN$GLOBAL$GROUP$LOCAL$NULLIF$ORDER$POSITION$PRECISION$TABLE$THEN$TRANSACTION$TRUE$WHEN$ADD$ALL$ALTER$AND$ANY$AS$ASC$BEGIN$BETWEEN$BOTH$BY$CASCADE$CAST$CHAR$CHARACTER$CHECK$CLOSE$COLLATE$COLUMN$COMMIT$CONSTRAINT$CREATE$CURRENT_DATE$CURRENT_TIME$CURRENT_TIMESTAMP$CURRENT_USER$CURSOR$DECIMAL$DECLARE$DEFAULT$DELETE$DESC$DISTINCT$DROP$EXECUTE$EXISTS$EXTRACT$FETCH$FLOAT$FOR$FROM$FULL$GRANT$HAVING$IN$INNER$INSERT$INTERVAL$INTO$IS$JOIN$LEADING$LEFT$LIKE$LOCAL$NAMES$NATIONAL$NATURAL$NCHAR$NO$NOT$NULL$NUMERIC$ON$OR$OUTER$PARTIAL$PRIMARY$PRIVILEGES$PROCEDURE$PUBLIC$REFERENCES$REVOKE$RIGHT$ROLLBACK$SELECT$SET$SUBSTRING$TO$TRAILING$TRIM$UNION$UNIQUE$UPDATE$USER$USING$VALUES$VARCHAR$VARYING$VIEW$WHERE$WITH$WORK$", "x")

        ' 主キー項目の取得
        pkCount = 0
        For cnt = 0 To columns.Length - 1
            If columns(cnt).Pkey = 1 Then
                If pkCount > 0 Then pkList = pkList & ","
                pkList = pkList & columns(cnt).COLUMN_NAME
                pkCount = pkCount + 1
            End If
        Next

        ' 文字列の連結（ブランク開けだけにする）
        script = script & "--  =============================================================" & vbCrLf
        script = script & "--  PostgreSQL のテーブルを作成する" & vbCrLf
        script = script & "--  =============================================================" & vbCrLf
        script = script & "" & vbCrLf
        If dropTable = True Then
            script = script & "DROP Table " & escapedTable & ";  -- テーブル削除の場合  " & vbCrLf
        Else
            script = script & "-- DROP Table " & escapedTable & ";  -- テーブル削除の場合  " & vbCrLf
        End If
        script = script & "  CREATE TABLE " & escapedTable & " (" & vbCrLf

        For cnt = 0 To columns.Length - 1

            ' フィールド定義情報を、PostgreSQL　Create文に変換
            If columns(cnt).Pkey = 1 Then
                nullClause = " Not Null,"
            Else
                nullClause = " Null,"
            End If

            escapedColumn = db.ReservedWordQuote(columns(cnt).COLUMN_NAME.Trim, "$ABORT$ANALYZE$BINARY$CLUSTER$CONSTRAINT$COPY$DO$EXPLAIN$EXTEND$LISTEN$LOAD$LOCK$MOVE$NEW$NONE$NOTIFY$RESET$SETOF$SHOW$UNLISTEN$UNTIL$VACUUM$VERBOSE$CASE$COALESCE$CROSS$CURRENT$ELSE$END$FALSE$FOREIGN$GLOBAL$GROUP$LOCAL$NULLIF$ORDER$POSITION$PRECISION$TABLE$THEN$TRANSACTION$TRUE$WHEN$ADD$ALL$ALTER$AND$ANY$AS$ASC$BEGIN$BETWEEN$BOTH$BY$CASCADE$CAST$CHAR$CHARACTER$CHECK$CLOSE$COLLATE$COLUMN$COMMIT$CONSTRAINT$CREATE$CURRENT_DATE$CURRENT_TIME$CURRENT_TIMESTAMP$CURRENT_USER$CURSOR$DECIMAL$DECLARE$DEFAULT$DELETE$DESC$DISTINCT$DROP$EXECUTE$EXISTS$EXTRACT$FETCH$FLOAT$FOR$FROM$FULL$GRANT$HAVING$IN$INNER$INSERT$INTERVAL$INTO$IS$JOIN$LEADING$LEFT$LIKE$LOCAL$NAMES$NATIONAL$NATURAL$NCHAR$NO$NOT$NULL$NUMERIC$ON$OR$OUTER$PARTIAL$PRIMARY$PRIVILEGES$PROCEDURE$PUBLIC$REFERENCES$REVOKE$RIGHT$ROLLBACK$SELECT$SET$SUBSTRING$TO$TRAILING$TRIM$UNION$UNIQUE$UPDATE$USER$USING$VALUES$VARCHAR$VARYING$VIEW$WHERE$WITH$WORK$", "x")

            '  -- 文字列項目
            '  -- 日付項目
            '  -- 数値項目
            '  -- boolean項目
            ' データ型情報種類毎処理分岐
            Select Case columns(cnt).DATA_TYPE
                Case -9, -8, 1, 12
                    ' Example: COLUMN_SIZE 4095 gives varchar(4095); COLUMN_SIZE 4096 gives text.
                    If columns(cnt).COLUMN_SIZE < 4096 Then
                        columnLine = "    " & builder.atPadright(escapedColumn, 15) & " varchar(" & columns(cnt).COLUMN_SIZE.ToString & ")"
                    Else
                        columnLine = "    " & builder.atPadright(escapedColumn, 15) & " text"
                    End If
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case -10, -1
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " text"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' Codes -7, -6, 5 and 4 give integer, and -5 gives bigint.
                Case -7, -6, 5
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " integer"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 4
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " integer"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case -5
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " bigint"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 2, 3
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " DECIMAL(15.4)"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' Code 7 gives float4, 6 and 8 give float8, and 91 to 93 give timestamp.
                Case 7
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " float4"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 6, 8
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " float8"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 91, 92, 93
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " timestamp"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case Else
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " " & columns(cnt).TYPE_NAME
                    script = script & builder.atPadright(columnLine, 45) & " NULL,   --注意：データ型判定エラー手作業修正必要" & vbCrLf
            End Select
        Next
        ' The same two commented templates as in the Oracle builder, placed after the last column
        ' line.
        script = script & " -- CHECK (<field??> IS NOT NULL),  " & vbCrLf
        script = script & " -- UNIQUE  (<field??>),   " & vbCrLf
        If pkList.Trim <> "" Then
            ' The constraint name is the trimmed escapedTable followed by '_Kye'. Example: table
            ' ITEM with key ID gives 'constraint ITEM_Kye PRIMARY KEY  (ID) '.
            script = script & "constraint " & escapedTable.Trim & "_Kye PRIMARY KEY  (" & pkList & ") " & vbCrLf
        Else
            ' 注意：最後の行のフィールド定義末尾の 「，」（カンマ）は、取り除く
            script = builder.atStrRightIsDell(script.Trim, ",")
        End If
        script = script & "  ); " & vbCrLf
        script = script & "    -- 注意：最後の行のフィールド定義末尾の 「，」（カンマ）は、取り除いて下さい。 " & vbCrLf
        script = script & "    -- CREATE INDEX " & escapedTable & "_<field??>    ON " & escapedTable & "   (<field??>,,);" & vbCrLf
        Return script

    End Function

    ' -------------------------------------------------------------------------------------------------------------------
    ' データベーステーブル定義情報を基に、テーブル定義文（Create文）を作成する
    ' SQLite
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function CreateSqliteTableScript(ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, ByVal tableName As String, Optional ByVal dropTable As Boolean = False) As String

        ' Follows the same structure with a SQLite word list and broader type words. Every string
        ' code gives TEXT, every integer code INTEGER, 2 and 3 NUMERIC, the floating codes REAL,
        ' and the date codes NONE. Non-key columns carry no Null word, the key clause is named as
        ' in the PostgreSQL builder, and no CHECK or UNIQUE templates are written.
        Dim pkCount As Integer
        Dim columnLine, nullClause, pkList As String
        Dim script As String = ""
        Dim escapedTable As String = ""

        columnLine = ""
        nullClause = ""
        pkList = ""
        Dim escapedColumn As String = ""
        pkCount = 0

        ' The SQLite word list, repeated for each column below. Keep both copies identical.
        escapedTable = db.ReservedWordQuote(tableName, "$_ROWID_$ABORT$ADD$AFTER$ALL$ALTER$ANALYZE$AND$AS$ASC$ATTACH$AUTOINCREMENT$BEFORE$BEGIN$BETWEEN$BY$CASCADE$CASE$CAST$CHECK$COLLATE$COLUMN$COMMIT$CONFLICT$CONSTRAINT$CREATE$CROSS$CURRENT_DATE$CURRENT_TIME$CURRENT_TIMESTAMP$DATABASE$DEFAULT$DEFERRABLE$DEFERRED$DELETE$DESC$DETACH$DISTINCT$DROP$EACH$ELSE$END$ESCAPE$EXCEPT$EXCLUSIVE$EXISTS$EXPLAIN$FAIL$FOR$FOREIGN$FROM$FULL$GLOB$GROUP$HAVING$IF$IGNORE$IMMEDIATE$IN$INDEX$INDEXED$INITIALLY$INNER$INSERT$INSTEAD$INTERSECT$INTO$IS$ISNULL$JOIN$KEY$LEFT$LIKE$LIMIT$MAIN$MATCH$NATURAL$NOT$NOTNULL$NULL$OF$OFFSET$OID$ON$OR$ORDER$OUTER$PLAN$PRAGMA$PRIMARY$QUERY$RAISE$REFERENCES$REGEXP$REINDEX$RELEASE$RENAME$REPLACE$RESTRICT$RIGHT$ROLLBACK$ROW$ROWID$SAVEPOINT$SELECT$SET$SQLITE_MASTER$SQLITE_SEQUENCE$SQLITE_TEMP_MASTER$TABLE$TEMP$TEMPORARY$THEN$TO$TRANSACTION$TRIGGER$UNION$UNIQUE$UPDATE$USING$VACUUM$VALUES$VIEW$VIRTUAL$WHEN$WHERE$", "x")

        ' 主キー項目の取得
        pkCount = 0
        For cnt = 0 To columns.Length - 1
            If columns(cnt).Pkey = 1 Then
                If pkCount > 0 Then pkList = pkList & ","
                pkList = pkList & columns(cnt).COLUMN_NAME
                pkCount = pkCount + 1
            End If
        Next

        ' 文字列の連結（ブランク開けだけにする）
        script = script & "--  =============================================================" & vbCrLf
        script = script & "--  SQLite のテーブルを作成する" & vbCrLf
        script = script & "--  =============================================================" & vbCrLf
        script = script & "" & vbCrLf
        If dropTable = True Then
            script = script & "DROP Table " & escapedTable & ";  -- テーブル削除の場合  " & vbCrLf
        Else
            script = script & "-- DROP Table " & escapedTable & ";  -- テーブル削除の場合  " & vbCrLf
        End If
        script = script & "  CREATE TABLE " & escapedTable & " (" & vbCrLf

        For cnt = 0 To columns.Length - 1

            ' フィールド定義情報を、SQLite　Create文に変換
            If columns(cnt).Pkey = 1 Then
                nullClause = " Not Null,"
            Else
                ' A non-key column gets only ' ,', so its line ends with the type word and a
                ' comma, with no NULL keyword.
                nullClause = " ,"
            End If
            escapedColumn = db.ReservedWordQuote(columns(cnt).COLUMN_NAME.Trim, "$_ROWID_$ABORT$ADD$AFTER$ALL$ALTER$ANALYZE$AND$AS$ASC$ATTACH$AUTOINCREMENT$BEFORE$BEGIN$BETWEEN$BY$CASCADE$CASE$CAST$CHECK$COLLATE$COLUMN$COMMIT$CONFLICT$CONSTRAINT$CREATE$CROSS$CURRENT_DATE$CURRENT_TIME$CURRENT_TIMESTAMP$DATABASE$DEFAULT$DEFERRABLE$DEFERRED$DELETE$DESC$DETACH$DISTINCT$DROP$EACH$ELSE$END$ESCAPE$EXCEPT$EXCLUSIVE$EXISTS$EXPLAIN$FAIL$FOR$FOREIGN$FROM$FULL$GLOB$GROUP$HAVING$IF$IGNORE$IMMEDIATE$IN$INDEX$INDEXED$INITIALLY$INNER$INSERT$INSTEAD$INTERSECT$INTO$IS$ISNULL$JOIN$KEY$LEFT$LIKE$LIMIT$MAIN$MATCH$NATURAL$NOT$NOTNULL$NULL$OF$OFFSET$OID$ON$OR$ORDER$OUTER$PLAN$PRAGMA$PRIMARY$QUERY$RAISE$REFERENCES$REGEXP$REINDEX$RELEASE$RENAME$REPLACE$RESTRICT$RIGHT$ROLLBACK$ROW$ROWID$SAVEPOINT$SELECT$SET$SQLITE_MASTER$SQLITE_SEQUENCE$SQLITE_TEMP_MASTER$TABLE$TEMP$TEMPORARY$THEN$TO$TRANSACTION$TRIGGER$UNION$UNIQUE$UPDATE$USING$VACUUM$VALUES$VIEW$VIRTUAL$WHEN$WHERE$", "x")

            '  -- 文字列項目
            '  -- 日付項目
            '  -- 数値項目
            '  -- boolean項目
            ' データ型情報種類毎処理分岐
            Select Case columns(cnt).DATA_TYPE
                Case -9, -8, 1, 12
                    ' Both branches write TEXT, so COLUMN_SIZE has no effect on the output here.
                    If columns(cnt).COLUMN_SIZE < 4096 Then
                        columnLine = "    " & builder.atPadright(escapedColumn, 15) & " TEXT"
                    Else
                        columnLine = "    " & builder.atPadright(escapedColumn, 15) & " TEXT"
                    End If
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case -10, -1
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " TEXT"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case -7, -6, 5
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " INTEGER"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 4
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " INTEGER"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' Code -5 also maps to INTEGER, so this builder never writes bigint.
                Case -5
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " INTEGER"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 2, 3
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " NUMERIC"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 7
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " REAL"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case 6, 8
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " REAL"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                ' The date and time codes give NONE as the type word.
                Case 91, 92, 93
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " NONE"
                    script = script & builder.atPadright(columnLine, 45) & nullClause & vbCrLf

                Case Else
                    columnLine = "    " & builder.atPadright(escapedColumn, 15) & " " & columns(cnt).TYPE_NAME
                    script = script & builder.atPadright(columnLine, 45) & " NULL,   --注意：データ型判定エラー手作業修正必要" & vbCrLf
            End Select
        Next
        If pkList.Trim <> "" Then
            ' Named the same way as in the PostgreSQL builder: table ITEM gives 'ITEM_Kye'.
            script = script & "constraint " & escapedTable.Trim & "_Kye PRIMARY KEY  (" & pkList & ") " & vbCrLf
        Else
            ' 注意：最後の行のフィールド定義末尾の 「，」（カンマ）は、取り除く
            script = builder.atStrRightIsDell(script.Trim, ",")
        End If
        script = script & "  ); " & vbCrLf
        script = script & "    -- 注意：最後の行のフィールド定義末尾の 「，」（カンマ）は、取り除いて下さい。 " & vbCrLf
        script = script & "    -- CREATE INDEX " & escapedTable & "_<field??>    ON " & escapedTable & "   (<field??>,,);" & vbCrLf
        Return script

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' ■ テーブルデータの転送（接続文字列指定）
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function CopyTableRowsFromConnectionStrings(ByRef sourceConnectionString As String, ByRef targetConnectionString As String, ByVal selectSql As String, ByVal tableName As String, Optional ByVal columns() As ClsAtODBC.atODBCSchemaColumnType = Nothing, _
                                        Optional ByVal updateExisting As Boolean = False, Optional ByRef statusLabel As Label = Nothing, Optional ByRef message As Object = Nothing, _
                                                                                                     Optional ByVal zeroPad As Integer = 9) As Integer
        ' Opens source and target from their connection strings, copies with CopyTableRows and
        ' closes both. Returns -1 when either Open result is below 1, otherwise whatever
        ' CopyTableRows returns.
        Dim mo_Ku As New OdbcConnection
        Dim mo_Su As New OdbcConnection

        ' データベース接続
        Dim rt As Integer

        mo_Su = New OdbcConnection
        ' mo_Ku receives the source connection string and mo_Su the target. CopyTableRows reads
        ' from the first and writes to the second.
        rt = db.Open(mo_Ku, sourceConnectionString, Nothing)
        If rt < 1 Then
            Return (-1)
        End If

        rt = db.Open(mo_Su, targetConnectionString, Nothing)
        If rt < 1 Then
            Return (-1)
        End If

        ' rt is reused to hold CopyTableRows' result, which is returned after both connections are
        ' closed.
        rt = CopyTableRows(mo_Ku, mo_Su, selectSql, tableName, columns, updateExisting, statusLabel, message, zeroPad)

        ' データベース接続クローズ
        If mo_Ku.State <> ConnectionState.Closed Then mo_Ku.Close()
        If mo_Ku IsNot Nothing Then mo_Ku.Dispose()
        If mo_Su.State <> ConnectionState.Closed Then mo_Su.Close()
        If mo_Su IsNot Nothing Then mo_Su.Dispose()

        Return (rt)
    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' ■ テーブルデータの転送
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function CopyTableRows(ByRef sourceConn As OdbcConnection, ByRef targetConn As OdbcConnection, ByVal selectSql As String, ByVal tableName As String, _
                                        Optional ByVal columns() As ClsAtODBC.atODBCSchemaColumnType = Nothing, Optional ByVal updateExisting As Boolean = False, _
                                        Optional ByRef statusLabel As Label = Nothing, _
                                        Optional ByRef message As Object = Nothing, _
                                        Optional ByVal zeroPad As Integer = 9) As Integer

        ' Returns insertCount plus updateCount. It returns 0 when the select yields no rows, and
        ' -1 on a schema failure, a field count mismatch, a failed insert or update, or an
        ' exception. Each failure text goes to message when the caller supplied one, otherwise to
        ' a message box. statusLabel is cleared on every exit.
        Dim ret, pkCount, rt As Integer
        Dim rt_SQL As String
        Dim data As Object()
        ' Counts every row read, whether it was inserted, updated, skipped as all-null or skipped
        ' as existing. It drives the progress text and the summary.
        Dim wf_rd_できた As Integer
        Dim rt_MESSAGE As String
        ' insertCount and updateCount are the two parts of the return value. nullCount is reset
        ' for each row.
        Dim insertCount, nullCount As Integer
        Dim wk_SQL As String = ""
        rt_MESSAGE = ""
        rt_SQL = ""
        rt = 0
        pkCount = 0
        Dim padValue As String = ""
        Dim updateCount As Integer
        ' Quote marks for the literal text shown with errors: mg_Zen around group 1 values and
        ' mg_Han around group 2 values.
        Dim mg_Zen As String = "'"
        Dim mg_Han As String = "#"
        nullCount = 0

        ' A message object supplied by the caller is cleared to an empty string, which keeps it
        ' non-Nothing. Every later 'message Is Nothing' test then sends errors into it instead of
        ' a message box.
        If Not IsNothing(message) Then message = ""
        If statusLabel IsNot Nothing Then
            ' Refresh repaints the label at once. This method has no DoEvents call of its own.
            statusLabel.Text = "転送先情報 取得中"
            statusLabel.Refresh()
        End If

        ' SQL実行用
        Dim mo_Data_Real As OdbcDataReader

        ' Metadata is read from the target table only when the caller passes none. Here only a
        ' negative GetSchemaColumn result counts as failure.
        If columns Is Nothing Then
            ' The metadata comes from the target connection, so Pkey and DATA_TYPE describe the
            ' table being written, not the source.
            rt = db.GetSchemaColumn(targetConn, tableName, columns, Nothing, True, False)
            If rt < 0 Then
                rt_MESSAGE = ""
                rt_MESSAGE = rt_MESSAGE & "Err on ODBCx_TableAdd" & vbCrLf
                rt_MESSAGE = rt_MESSAGE & vbCrLf
                rt_MESSAGE = rt_MESSAGE & "テーブル情報の取得に失敗" & vbCrLf
                rt_MESSAGE = rt_MESSAGE & "テーブル名=" & tableName & vbCrLf
                rt_MESSAGE = rt_MESSAGE & vbCrLf
                If message Is Nothing Then
                    MessageBox.Show(rt_MESSAGE, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    message = rt_MESSAGE
                End If
                If statusLabel IsNot Nothing Then statusLabel.Text = ""
                Return (-1)
            End If
        End If

        pkCount = 0
        ' pkCount is 0 when the metadata marks no key. Every row with at least one non-null value
        ' is then inserted without an existence check.
        For CntCom = 0 To columns.Length - 1
            If columns(CntCom).Pkey = 1 Then
                pkCount = pkCount + 1
            End If
        Next

        ' IsSelectable picks the mark used around group 2 values in the literal text: '#' when it returns
        ' True, otherwise a single quote.
        If db.IsSelectable(targetConn, tableName) = True Then
            mg_Han = "#"
        Else
            mg_Han = "'"
        End If

        ' データリーダーにデータを追加。
        ReDim data(columns.Length - 1)

        wf_rd_できた = 0
        insertCount = 0
        updateCount = 0

        ' データの出力書き込み
        Try

            ' Using disposes the select command on every exit from this block, including the early
            ' returns and an exception.
            Using mo_Com_Real As New OdbcCommand(selectSql, sourceConn)
                ' The reader stays open on sourceConn for the whole loop, while the inserts and
                ' updates run on targetConn.
                mo_Data_Real = mo_Com_Real.ExecuteReader()

                ' An empty result returns 0, the same value as a run that wrote nothing. message
                ' or the message box still reports the select text.
                If mo_Data_Real.HasRows = False Then
                    rt_MESSAGE = ""
                    rt_MESSAGE = rt_MESSAGE & "データが一件もありません。" & vbCrLf & selectSql & vbCrLf
                    If message Is Nothing Then
                        MessageBox.Show(rt_MESSAGE, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        message = rt_MESSAGE
                    End If
                    ' The reader is closed and the command disposed by hand before returning.
                    ' Using then disposes the command again on the way out.
                    If mo_Data_Real IsNot Nothing AndAlso mo_Data_Real.IsClosed = False Then mo_Data_Real.Close()
                    If Not mo_Com_Real Is Nothing Then
                        mo_Com_Real.Dispose()
                    End If
                    ' 表示Clear
                    If statusLabel IsNot Nothing Then statusLabel.Text = ""

                    Return (0)
                End If

                ' Values are matched to columns by position, not by name, so the select must
                ' return exactly one field per metadata column, in table order. Example: a select
                ' of 5 fields against 6 columns returns -1 before any row is written.
                If mo_Data_Real.FieldCount <> columns.Length Then
                    rt_MESSAGE = ""
                    rt_MESSAGE = rt_MESSAGE & "Err on ODBCx_TableAdd" & vbCrLf
                    rt_MESSAGE = rt_MESSAGE & vbCrLf
                    rt_MESSAGE = rt_MESSAGE & "転送元と転送先の列の数が違います。" & vbCrLf
                    rt_MESSAGE = rt_MESSAGE & "転送元列数=" & mo_Data_Real.FieldCount & vbCrLf
                    rt_MESSAGE = rt_MESSAGE & "転送先列数=" & columns.Length & vbCrLf
                    If message Is Nothing Then
                        MessageBox.Show(rt_MESSAGE, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        message = rt_MESSAGE
                    End If

                    If mo_Data_Real IsNot Nothing AndAlso mo_Data_Real.IsClosed = False Then mo_Data_Real.Close()
                    If Not mo_Com_Real Is Nothing Then
                        mo_Com_Real.Dispose()
                    End If

                    ' 表示Clear
                    If statusLabel IsNot Nothing Then statusLabel.Text = ""
                    Return (-1)
                End If


                While (mo_Data_Real.Read())

                    wf_rd_できた = wf_rd_できた + 1
                    ' Example: the label updates at rows 100, 200 and so on; the rows between are
                    ' not reported.
                    If wf_rd_できた Mod 100 = 0 AndAlso statusLabel IsNot Nothing Then
                        statusLabel.Text = "転送先中。。" & wf_rd_できた
                        statusLabel.Refresh()
                    End If

                    nullCount = 0

                    ' フィールド数分取得
                    For CntCom = 0 To mo_Data_Real.FieldCount - 1 Step 1
                        ' The raw value may be DBNull. It is kept as read unless the padding below
                        ' applies.
                        data(CntCom) = mo_Data_Real.Item(CntCom)

                        ' CodeSize is used as a Boolean here, so any non-zero value turns padding on
                        ' for a column where DatatypeGroup returns 1. And evaluates both operands.
                        ' A null value stays null.
                        If (db.DatatypeGroup(columns(CntCom).DATA_TYPE) = 1 And columns(CntCom).CodeSize) AndAlso Not IsDBNull(data(CntCom)) Then
                            ' Converted to text and trimmed before the length test, so surrounding
                            ' spaces do not count toward CodeSize.
                            padValue = CStr(data(CntCom))
                            padValue = padValue.Trim
                            ' Only values no longer than CodeSize are padded. A run of zeros goes in
                            ' front and atStrRight is given CodeSize. Example: '123' with CodeSize 5 reaches atStrRight as
                            ' the zeros followed by '123', together with 5. A 6-character value
                            ' with CodeSize 5 is kept as read.
                            If padValue.Length <= columns(CntCom).CodeSize Then
                                data(CntCom) = builder.atStrRight("0000000000000000000000000000000000" & padValue.Trim, columns(CntCom).CodeSize)
                            End If
                        End If

                        ' Counted after padding, which never applies to a null value.
                        If (data(CntCom) Is Nothing OrElse IsDBNull(data(CntCom))) Then
                            nullCount = nullCount + 1
                        End If
                    Next

                    ' ☆ 登録処理
                    If nullCount < columns.Length Then
                        ' 登録対象キー存在チェック処理
                        If pkCount = 0 OrElse Not RowExists(targetConn, columns, data, tableName, "'", "#") Then
                            ' Reached when the row has at least one non-null value and either the
                            ' table has no key or RowExists found no match. The literal text is
                            ' built only for display on failure; ExecuteInsertRow writes the row
                            ' itself with parameters. Both calls pass 9 as their zeroPad argument.
                            wk_SQL = BuildInsertStatement(columns, data, tableName, mg_Zen, mg_Han, 9)
                            ' The row count in rt is not examined. Failure is judged from rt_SQL,
                            ' which ExecuteInsertRow clears on entry.
                            rt = ExecuteInsertRow(targetConn, columns, data, tableName, 9, rt_SQL)
                            ' A failed insert stops the whole copy with -1. This method starts no
                            ' transaction, so rows written before the failure remain.
                            If rt_SQL.Trim <> "" Then
                                rt_MESSAGE = ""
                                rt_MESSAGE = rt_MESSAGE & "Err on ODBCx_TableAdd" & vbCrLf
                                rt_MESSAGE = rt_MESSAGE & vbCrLf
                                rt_MESSAGE = rt_MESSAGE & "インサートに失敗しました。" & vbCrLf
                                rt_MESSAGE = rt_MESSAGE & "SQL=" & wk_SQL & vbCrLf
                                rt_MESSAGE = rt_MESSAGE & "Err=" & rt_SQL & vbCrLf
                                If message Is Nothing Then
                                    MessageBox.Show(rt_MESSAGE, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    message = rt_MESSAGE
                                End If
                                If mo_Data_Real IsNot Nothing AndAlso mo_Data_Real.IsClosed = False Then mo_Data_Real.Close()
                                If Not mo_Com_Real Is Nothing Then
                                    mo_Com_Real.Dispose()
                                End If
                                If statusLabel IsNot Nothing Then statusLabel.Text = ""
                                Return (-1)
                            End If
                            insertCount = insertCount + 1
                        ElseIf updateExisting Then
                            ' Reached only when the key already exists and updateExisting is set.
                            ' With updateExisting False, an existing row is left untouched and
                            ' counted in neither total.
                            wk_SQL = BuildUpdateStatement(columns, data, tableName, mg_Zen, mg_Han)
                            ' Updates the row by its key with parameters. As on the insert path,
                            ' failure is read from rt_SQL and stops the copy.
                            rt = ExecuteUpdateRow(targetConn, columns, data, tableName, rt_SQL)
                            If rt_SQL.Trim <> "" Then
                                rt_MESSAGE = ""
                                rt_MESSAGE = rt_MESSAGE & "Err on ODBCx_TableAdd" & vbCrLf
                                rt_MESSAGE = rt_MESSAGE & vbCrLf
                                rt_MESSAGE = rt_MESSAGE & "アップデートに失敗しました。" & vbCrLf
                                rt_MESSAGE = rt_MESSAGE & "SQL=" & wk_SQL & vbCrLf
                                rt_MESSAGE = rt_MESSAGE & "Err=" & rt_SQL & vbCrLf
                                If message Is Nothing Then
                                    MessageBox.Show(rt_MESSAGE, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    message = rt_MESSAGE
                                End If
                                If mo_Data_Real IsNot Nothing AndAlso mo_Data_Real.IsClosed = False Then mo_Data_Real.Close()
                                If Not mo_Com_Real Is Nothing Then
                                    mo_Com_Real.Dispose()
                                End If
                                If statusLabel IsNot Nothing Then statusLabel.Text = ""
                                Return (-1)
                            End If
                            updateCount = updateCount + 1
                        End If
                    End If

                End While
                ' On the normal end, the reader is closed and the command disposed before the
                ' summary is written.
                If mo_Data_Real IsNot Nothing AndAlso mo_Data_Real.IsClosed = False Then mo_Data_Real.Close()
                If Not mo_Com_Real Is Nothing Then
                    mo_Com_Real.Dispose()
                End If
                ' 表示Clear
                If statusLabel IsNot Nothing Then statusLabel.Text = ""
                ' message receives the summary whatever the caller passed, and 件数 is the number of
                ' rows read. Example: 10 rows read, 5 inserted, 3 updated and 2 skipped give '成功
                ' 件数=10   内Updte=3' and a return of 8.
                message = "成功 件数=" & wf_rd_できた & "   内Updte=" & updateCount
            End Using

            ' ret is set only after the Using block ends normally; the early returns inside it
            ' never reach this line.
            ret = insertCount + updateCount

            ' 例外時の処理を開始する
        Catch ob_Ex As Exception
            ' Any exception inside the Try ends here, whether from the select, the reader or a
            ' helper that throws. The text shows selectSql even when the failure came from the
            ' target side.
            rt_MESSAGE = ""
            rt_MESSAGE = rt_MESSAGE & "Err on ODBCx_TableAdd" & vbCrLf
            rt_MESSAGE = rt_MESSAGE & "SQL=" & selectSql & vbCrLf
            rt_MESSAGE = rt_MESSAGE & "Err=" & ob_Ex.Message & vbCrLf
            If message Is Nothing Then
                MessageBox.Show(rt_MESSAGE, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                message = rt_MESSAGE
            End If

            ' 表示Clear
            If statusLabel IsNot Nothing Then statusLabel.Text = ""

            ret = -1
        End Try

        Return (ret)

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' ■ 一件分の Insert文を生成
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function BuildInsertStatement(ByRef mp_Flist() As ClsAtODBC.atODBCSchemaColumnType, ByRef mp_data() As Object, _
                                            ByVal mp_Table_Name As String, _
                                            Optional ByVal mp_MarkZen As String = "'", _
                                            Optional ByVal mp_MarkHan As String = "#", _
                                            Optional ByVal zeroPad As Integer = 9) As String

        ' Renders one row as literal Insert text with no column list, so data must be in the
        ' table's column order. Values are formatted by their DatatypeGroup. Group 0 and unlisted groups use
        ' plain ToString. Group 1 goes through atCutStringSQL, atEscape戻し and atEscape変換SQL between mp_MarkZen marks. Group 2
        ' is trimmed and placed between mp_MarkHan marks. Any exception, such as a Nothing in
        ' data, yields an empty string.
        Dim wk_SQL As String

        Dim CntCom As Integer

        wk_SQL = ""

        Try

            ' The table name goes in as given, without ReservedWordQuote.
            wk_SQL = wk_SQL & "Insert Into " & mp_Table_Name & " Values ("
            For CntCom = 0 To mp_Flist.Length - 1
                ' Commas go before each value after the first.
                If CntCom > 0 Then wk_SQL = wk_SQL & ","

                Select Case db.DatatypeGroup(mp_Flist(CntCom).DATA_TYPE)
                    Case 0
                        ' Group 0 values are not quoted. A DBNull converts to an empty string and
                        ' leaves an empty slot, such as '1,,3'.
                        wk_SQL = wk_SQL & mp_data(CntCom).ToString

                    ' The calls nest innermost first. The trimmed text goes to atCutStringSQL with
                    ' COLUMN_SIZE, that result to atEscape戻し with zeroPad, and that result to
                    ' atEscape変換SQL with False.
                    Case 1

                        ' The value ExecuteInsertRow binds, quoted for SQL, so the text shown on
                        ' failure carries the value that was sent.
                        wk_SQL = wk_SQL & mp_MarkZen & builder.atEscape変換SQL(builder.atEscape戻し(builder.atCutStringSQL(mp_data(CntCom).ToString.Trim, mp_Flist(CntCom).COLUMN_SIZE, False), zeroPad), False) & mp_MarkZen

                    Case 2
                        ' Group 2 is trimmed and placed between mp_MarkHan marks, which
                        ' CopyTableRows chooses through IsSelectable. Example: with mark '#', a
                        ' value whose text is X becomes #X#.
                        wk_SQL = wk_SQL & mp_MarkHan & mp_data(CntCom).ToString.Trim & mp_MarkHan

                    Case Else    ' 見た目バイナリ対策 2008/4/10
                        wk_SQL = wk_SQL & mp_data(CntCom).ToString

                End Select
            Next

            wk_SQL = builder.atStrRightIsDell(wk_SQL, ",")
            wk_SQL = wk_SQL & ")"

            BuildInsertStatement = wk_SQL

            ' 例外時の処理を開始する
        Catch ob_Ex As Exception
            BuildInsertStatement = ""
        End Try

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' ■ 一件分の Update文を生成
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function BuildUpdateStatement(ByRef mp_Flist() As ClsAtODBC.atODBCSchemaColumnType, ByRef mp_data() As Object, _
                                            ByVal mp_Table_Name As String, _
                                            Optional ByVal mp_MarkZen As String = "'", _
                                            Optional ByVal mp_MarkHan As String = "#") As String
        ' Renders one row as literal Update text. Every column, key columns included, goes into
        ' SET; key columns also build the WHERE list joined with ' and '. Group 1 passes through
        ' atCutStringSQL only, without the atEscape戻し and atEscape変換SQL steps used for inserts. Returns an empty string when
        ' no column has Pkey = 1, so an Update without WHERE is never produced. Example: ID (key,
        ' group 0) = 5 and QTY (group 0) = 2 on table T build 'Update T set ID=5,QTY=2' and key
        ' text 'ID=5' before atStrRightIsDell.
        Dim wf_SQL_data, wf_SQL_PK As String
        Dim CntCom, rd_PkNum As Integer

        wf_SQL_data = ""
        wf_SQL_PK = ""
        rd_PkNum = 0

        ' The table name is used as given, and the column names below are used raw, neither
        ' trimmed nor quoted.
        wf_SQL_data = wf_SQL_data & "Update " & mp_Table_Name & " set "

        For CntCom = 0 To mp_Flist.Length - 1
            If CntCom > 0 Then wf_SQL_data = wf_SQL_data & ","
            Select Case db.DatatypeGroup(mp_Flist(CntCom).DATA_TYPE)
                Case 0
                    wf_SQL_data = wf_SQL_data & mp_Flist(CntCom).COLUMN_NAME & "=" & mp_data(CntCom).ToString
                Case 1
                    ' Group 1 is cut to COLUMN_SIZE by atCutStringSQL and placed between
                    ' mp_MarkZen marks. The same text is built again for the key list when the
                    ' column is a key.
                    wf_SQL_data = wf_SQL_data & mp_Flist(CntCom).COLUMN_NAME & "=" & mp_MarkZen & builder.atCutStringSQL(mp_data(CntCom).ToString.Trim, mp_Flist(CntCom).COLUMN_SIZE, False) & mp_MarkZen
                Case 2
                    wf_SQL_data = wf_SQL_data & mp_Flist(CntCom).COLUMN_NAME & "=" & mp_MarkHan & mp_data(CntCom).ToString.Trim & mp_MarkHan
                Case Else
                    wf_SQL_data = wf_SQL_data & mp_Flist(CntCom).COLUMN_NAME & "=" & mp_data(CntCom).ToString
            End Select

            If mp_Flist(CntCom).Pkey = 1 Then
                ' Key conditions are joined with ' and ' in column order. Example: keys A (group
                ' 0) = 1 and B (group 1) = x give A=1 and B='x' with the default marks.
                If rd_PkNum > 0 Then wf_SQL_PK = wf_SQL_PK & " and "

                Select Case db.DatatypeGroup(mp_Flist(CntCom).DATA_TYPE)
                    Case 0
                        wf_SQL_PK = wf_SQL_PK & mp_Flist(CntCom).COLUMN_NAME & "=" & mp_data(CntCom).ToString
                    Case 1
                        wf_SQL_PK = wf_SQL_PK & mp_Flist(CntCom).COLUMN_NAME & "=" & mp_MarkZen & builder.atCutStringSQL(mp_data(CntCom).ToString.Trim, mp_Flist(CntCom).COLUMN_SIZE, False) & mp_MarkZen
                    Case 2
                        wf_SQL_PK = wf_SQL_PK & mp_Flist(CntCom).COLUMN_NAME & "=" & mp_MarkHan & mp_data(CntCom).ToString.Trim & mp_MarkHan
                    Case Else
                        wf_SQL_PK = wf_SQL_PK & mp_Flist(CntCom).COLUMN_NAME & "=" & mp_data(CntCom).ToString
                End Select
                rd_PkNum = rd_PkNum + 1
            End If
        Next

        ' Trimmed, then handed to atStrRightIsDell with 'and'.
        wf_SQL_PK = wf_SQL_PK.Trim

        wf_SQL_PK = builder.atStrRightIsDell(wf_SQL_PK, "and")

        wf_SQL_data = builder.atStrRightIsDell(wf_SQL_data, ",")

        If rd_PkNum > 0 Then
            ' ' Where ' joins the SET text and the key text with single spaces.
            BuildUpdateStatement = wf_SQL_data & " Where " & wf_SQL_PK
        Else
            BuildUpdateStatement = ""
        End If
    End Function

    ' -------------------------------------------------------------------------------------------------------------------
    '
    '   主キーでデータの存在を確認する
    '
    ' -------------------------------------------------------------------------------------------------------------------
    Public Function RowExists(ByRef ca As OdbcConnection, _
                                        ByRef mp_Flist() As ClsAtODBC.atODBCSchemaColumnType, _
                                        ByRef mp_data() As Object, _
                                        ByVal mp_TableName As String, _
                                        Optional ByVal mp_MarkZen As String = "'", _
                                        Optional ByVal mp_MarkHan As String = "#") As Boolean

        ' Counts rows in mp_TableName whose key columns equal this row's values. The values go in
        ' as positional '?' parameters in column order; mp_MarkZen and mp_MarkHan take no part.
        ' The WHERE text is empty when no column has Pkey = 1, so call this only with at least one
        ' key; CopyTableRows skips it when pkCount is 0. On an exception it shows a message box
        ' and returns False, and CopyTableRows then inserts the row.
        Dim wf_SQL As String = ""
        Dim wf_SQL_All As String
        Dim wf_SQL_data As String = ""

        Dim CntCom As Integer
        Dim rd_PkNum As Integer = 0
        wf_SQL_All = ""
        Dim rd_Count As Integer = 0
        ' keyValues holds the bound values in the same order as the '?' markers, which ODBC
        ' matches by position.
        Dim keyValues As New List(Of Object)

        ' Two spaces follow the table name, and ' Where ' is appended to this text below.
        wf_SQL = wf_SQL & "select count(*) from " & mp_TableName & "  "

        For CntCom = 0 To mp_Flist.Length - 1
            If mp_Flist(CntCom).Pkey = 1 Then
                If rd_PkNum > 0 Then wf_SQL_data = wf_SQL_data & " and "

                ' Example: keys A and B give 'A=? and B=?', with A's value added first and B's
                ' second.
                wf_SQL_data = wf_SQL_data & mp_Flist(CntCom).COLUMN_NAME & "=?"
                ' Converted by RowParameterValue, the same conversion ExecuteUpdateRow binds. A
                ' group 1 key is therefore compared as the cut text an update would write.
                keyValues.Add(RowParameterValue(mp_Flist(CntCom), mp_data(CntCom)))
                rd_PkNum = rd_PkNum + 1
            End If
        Next

        wf_SQL_data = wf_SQL_data.Trim

        wf_SQL_data = builder.atStrRightIsDell(wf_SQL_data, "and")

        wf_SQL_All = wf_SQL & " Where " & wf_SQL_data

        Dim wko_Com As OdbcCommand
        Try

            wko_Com = New OdbcCommand("", ca)

            wko_Com.CommandText = wf_SQL_All
            For Each keyValue As Object In keyValues
                ' Parameters are added in the order their markers were written; the name '?' plays
                ' no part in matching.
                wko_Com.Parameters.AddWithValue("?", keyValue)
            Next
            ' CInt converts whatever numeric type the driver returns for count(*).
            rd_Count = CInt(wko_Com.ExecuteScalar())
            ' オブジェクトを消去する
            If Not wko_Com Is Nothing Then
                wko_Com.Dispose()
            End If

            ' データが存在しいない場合
            If rd_Count < 1 Then
                RowExists = False
                Exit Function
            End If

            ' データが存在する場合
            RowExists = True

            ' 例外時の処理を開始する
        Catch ob_Ex As Exception
            MsgBox("データの存在確認に失敗しました on ODBCx_IsExitPk" & vbCrLf & wf_SQL_All & vbCrLf & ob_Ex.ToString)
            RowExists = False
        End Try
    End Function

    ' -------------------------------------------------------------------------------------------------------------------
    ' テーブル指定文字列からテーブル名を取り出す
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Private Function GetTableName(ByVal mp_Str As String) As String

        ' Entries have the form 'table' or 'table:excluded columns'. GenerateUpdateScript passes
        ' the same ':' to atStrSpritRight for the part after it, so both calls must use the same separator.
        Return builder.atStrSpritLeft(mp_Str, ":")

    End Function

    ''' <summary>
    ''' Converts one value for binding. The group 1 branch runs before the Nothing test. A DBNull
    ''' string column is therefore bound as an empty string, not as DBNull, and a Nothing
    ''' there raises an exception. Other groups pass through unchanged, except that Nothing becomes
    ''' DBNull.
    ''' </summary>
    Private Function RowParameterValue(ByVal column As ClsAtODBC.atODBCSchemaColumnType, ByVal value As Object) As Object
        If db.DatatypeGroup(column.DATA_TYPE) = 1 Then
            ' Uses atCutString, not the atCutStringSQL of the literal text builders, and applies
            ' no atEscape step. ExecuteInsertRow applies atEscape戻し itself to its own group 1
            ' values.
            Return builder.atCutString(value.ToString.Trim, column.COLUMN_SIZE)
        End If
        If value Is Nothing Then Return DBNull.Value
        Return value
    End Function

    ''' <summary>
    ''' Inserts one row with one '?' per column and no column list, so data must be in table column
    ''' order. Group 1 is cut and unescaped (atEscape戻し) as in BuildInsertStatement, but not quoted for SQL; other
    ''' groups go through RowParameterValue. Returns rows affected, or -1 with errorText set.
    ''' errorText is cleared on entry because the caller judges failure from it.
    ''' </summary>
    Private Function ExecuteInsertRow(ByRef connection As OdbcConnection, ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, ByRef data() As Object, _
                                      ByVal tableName As String, ByVal zeroPad As Integer, ByRef errorText As String) As Integer
        ' marks grows to one '?' per column. Example: three columns give '?,?,?'.
        Dim marks As String = ""
        errorText = ""
        Try
            ' Using disposes the command on the normal return and when an exception is caught
            ' below.
            Using command As New OdbcCommand("", connection)
                For CntCom = 0 To columns.Length - 1
                    If CntCom > 0 Then marks = marks & ","
                    marks = marks & "?"
                    If db.DatatypeGroup(columns(CntCom).DATA_TYPE) = 1 Then
                        ' Group 1 value: trimmed, cut to COLUMN_SIZE by atCutString, then passed
                        ' to atEscape戻し with zeroPad.
                        command.Parameters.AddWithValue("?", builder.atEscape戻し(builder.atCutString(data(CntCom).ToString.Trim, columns(CntCom).COLUMN_SIZE), zeroPad))
                    Else
                        command.Parameters.AddWithValue("?", RowParameterValue(columns(CntCom), data(CntCom)))
                    End If
                Next
                ' CommandText is set after all parameters are added; only the count and order of
                ' the parameters must match the markers. The table name is used as given.
                command.CommandText = "Insert Into " & tableName & " Values (" & marks & ")"
                Return command.ExecuteNonQuery()
            End Using
        Catch ob_Ex As Exception
            ' Only the exception message is kept. The caller shows it next to its own literal
            ' rendering of the same row.
            errorText = ob_Ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Updates one row by key with positional parameters and returns rows affected, or -1 with
    ''' errorText set. Every column, key columns included, goes into the SET list. Key columns are
    ''' also repeated in the WHERE list. With no Pkey = 1 column the WHERE text would be empty;
    ''' CopyTableRows only reaches this when pkCount is above zero and the key already exists.
    ''' </summary>
    Private Function ExecuteUpdateRow(ByRef connection As OdbcConnection, ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, ByRef data() As Object, _
                                      ByVal tableName As String, ByRef errorText As String) As Integer
        Dim setText As String = ""
        Dim keyText As String = ""
        Dim keyValues As New List(Of Object)
        errorText = ""
        Try
            Using command As New OdbcCommand("", connection)
                For CntCom = 0 To columns.Length - 1
                    ' Converted once, so for a key column the SET value and the WHERE value are
                    ' the same object.
                    Dim columnValue As Object = RowParameterValue(columns(CntCom), data(CntCom))
                    If setText <> "" Then setText = setText & ","
                    setText = setText & columns(CntCom).COLUMN_NAME & "=?"
                    ' SET parameters are added during the loop. Key parameters wait until after
                    ' it, because their markers come after every SET marker in the text.
                    command.Parameters.AddWithValue("?", columnValue)
                    If columns(CntCom).Pkey = 1 Then
                        If keyText <> "" Then keyText = keyText & " and "
                        keyText = keyText & columns(CntCom).COLUMN_NAME & "=?"
                        keyValues.Add(columnValue)
                    End If
                Next
                ' Example: ID (a key) and QTY give 'ID=?,QTY=? Where ID=?' with parameters ID, QTY
                ' and ID, in that order.
                For Each keyValue As Object In keyValues
                    command.Parameters.AddWithValue("?", keyValue)
                Next
                command.CommandText = "Update " & tableName & " set " & setText & " Where " & keyText
                Return command.ExecuteNonQuery()
            End Using
        Catch ob_Ex As Exception
            errorText = ob_Ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Builds a command on connection, not yet executed, from sqlHead plus a WHERE over the key
    ''' columns. It binds the key values of reader's current row at the same index as columns:
    ''' groups 0 and 2 as read, any other group as trimmed text. The caller owns the command, and
    ''' CountRows and the private CompareRowValues dispose it. Example: 'select * from T' with keys
    ''' A and B gives 'select * from T where A=? and  B=? ;'.
    ''' </summary>
    Private Function CreateKeyCommand(ByRef connection As OdbcConnection, ByVal sqlHead As String, _
                                      ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, ByRef reader As OdbcDataReader) As OdbcCommand
        ' Created without a connection; the connection and the text are attached at the end.
        Dim command As New OdbcCommand()
        Dim whereText As String = ""
        For col = 0 To columns.Length - 1
            If columns(col).Pkey = 1 Then
                If whereText <> "" Then whereText = whereText & " and  "
                whereText = whereText & columns(col).COLUMN_NAME & "=?"
                Select Case db.DatatypeGroup(columns(col).DATA_TYPE)
                    Case 0, 2
                        ' A DBNull key value is bound as read.
                        command.Parameters.AddWithValue("?", reader(col))
                    Case Else
                        ' reader(col) must hold the key at the same index as columns(col), so the
                        ' reader's select has to return its fields in metadata order.
                        command.Parameters.AddWithValue("?", reader(col).ToString.Trim)
                End Select
            End If
        Next
        command.Connection = connection
        command.CommandText = sqlHead & " where " & whereText & " ;"
        Return command
    End Function

    ''' <summary>
    ''' Runs the count command and returns its value, or -1 on any exception. Finally disposes the
    ''' command on both paths, so the caller must not reuse it.
    ''' </summary>
    Private Function CountRows(ByVal command As OdbcCommand) As Integer
        Try
            ' CInt of the scalar. A DBNull or non-numeric result raises an exception and gives -1.
            Return CInt(command.ExecuteScalar())
        Catch ob_Ex As Exception
            Return -1
        Finally
            command.Dispose()
        End Try
    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' データベース間の差分SQL文を出力する
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function SyncTableData(ByRef newConn As OdbcConnection, _
                                  ByRef oldConn As OdbcConnection, _
                                  ByVal tableList As String, _
                                  ByVal outputFile As String, _
                                  Optional ByRef statusLabel As Label = Nothing, _
                                  Optional ByRef replaceAll As Boolean = False, _
                                  Optional ByRef includeColumnNames As Boolean = True) As Integer

        ' Forwards with deleteFile Nothing and isAccess True. Group 2 values are therefore written
        ' between '#' marks, no delete file is written, and no connection info lines are added.
        Return SyncTableData(newConn, oldConn, tableList, outputFile, Nothing, True, replaceAll, includeColumnNames, statusLabel, "", "")

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' データベース間の差分SQL文を出力する（接続文字列指定）
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function SyncTableDataFromConnectionStrings(ByRef newConnectionString As String, _
                                                       ByRef oldConnectionString As String, _
                                                       ByVal tableList As String, _
                                                       ByVal outputFile As String, _
                                                       ByVal deleteFile As String, _
                                                       ByVal isAccess As Boolean, _
                                                       Optional ByRef replaceAll As Boolean = False, _
                                                       Optional ByRef includeColumnNames As Boolean = True, _
                                                       Optional ByRef statusLabel As Label = Nothing) As Integer

        ' Opens the new connection and, unless replaceAll is set, the old one, then runs
        ' SyncTableData. Here only a negative Open result stops the run; the other
        ' connection-string helpers stop below 1. The connection strings are passed on as newInfo
        ' and oldInfo and are written as '-- 参考新：' and '-- 参考旧：' comment lines at the top of the
        ' output files.
        Dim rt, ret As Integer
        Dim newConn As OdbcConnection = Nothing
        Dim oldConn As OdbcConnection = Nothing
        ret = 0
        rt = 0

        ' A negative Open result is returned as it is and nothing is written. A result of 0
        ' continues.
        rt = db.Open(newConn, newConnectionString, Nothing)
        If rt < 0 Then
            Return rt
        End If

        ' In replaceAll mode the old database is never read. oldConn stays Nothing and is passed
        ' on to SyncTableData and Close as Nothing.
        If replaceAll Then
            oldConn = Nothing
        Else
            rt = db.Open(oldConn, oldConnectionString, Nothing)
            If rt < 0 Then
                Return rt
            End If
        End If

        ret = SyncTableData(newConn, oldConn, tableList, outputFile, deleteFile, isAccess, replaceAll, includeColumnNames, statusLabel, newConnectionString, oldConnectionString)

        ' データベース接続のクローズ
        rt = db.Close(newConn, Nothing)
        rt = db.Close(oldConn, Nothing)
        Return ret

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' データベース間の差分SQL文を出力する（テーブル一覧単位）
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function SyncTableData(ByRef newConn As OdbcConnection, _
                                  ByRef oldConn As OdbcConnection, _
                                  ByVal tableList As String, _
                                  ByVal outputFile As String, _
                                  ByVal deleteFile As String, _
                                  ByVal isAccess As Boolean, _
                                  Optional ByRef replaceAll As Boolean = False, _
                                  Optional ByRef includeColumnNames As Boolean = True, _
                                  Optional ByRef statusLabel As Label = Nothing, _
                                  Optional ByVal newInfo As String = "", _
                                  Optional ByVal oldInfo As String = "") As Integer

        ' Writes difference SQL for each comma-separated entry of tableList into outputFile, and
        ' also writes Deletes into deleteFile when one is given. Returns the sum of Delete lines
        ' and written rows across all tables, or -1 as soon as one table fails. Lines already
        ' written stay in the files.
        Dim rt, ret As Integer
        Dim mode As String
        Dim deleteSql As String
        ' An entry may carry ':' and excluded column numbers. Only GenerateUpdateScript reads that
        ' part; the other calls get the table name alone.
        Dim tables() As String = Split(tableList, ",")
        Dim deleteTotal As Integer = 0
        Dim updateTotal As Integer = 0
        mode = ""
        deleteSql = ""
        rt = 0
        ret = 0

        If tables.Length < 1 Then
            MessageBox.Show("テーブル名のリストが指定さえていません。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return (-1)
        End If

        ' Both files go to ArchiveFile before the first WriteLog, with 10 for outputFile and 3 for
        ' deleteFile.
        fileMgr.ArchiveFile(outputFile, 10)
        If deleteFile IsNot Nothing Then
            fileMgr.ArchiveFile(deleteFile, 3)
        End If

        ' mode only labels the per-table header lines.
        If replaceAll Then
            mode = " (全レコード置換) "
        Else
            mode = " (差分更新) "
        End If

        ' The info lines come first, then the dated header block, then one section per table.
        If newInfo.Trim <> "" Then
            fileMgr.WriteLog(outputFile, "-- 参考新： " & newInfo, True, False, "shift_jis")
        End If
        If oldInfo.Trim <> "" Then
            fileMgr.WriteLog(outputFile, "-- 参考旧： " & oldInfo, True, False, "shift_jis")
        End If
        If Not deleteFile Is Nothing And Not newInfo.Trim = "" Then
            fileMgr.WriteLog(deleteFile, "-- 参考新： " & newInfo, True, False, "shift_jis")
        End If
        If Not deleteFile Is Nothing And Not oldInfo.Trim = "" Then
            fileMgr.WriteLog(deleteFile, "-- 参考旧： " & oldInfo, True, False, "shift_jis")
        End If

        ' 制御情報の出力
        fileMgr.WriteLog(outputFile, "-- =====================================================", True, False, "shift_jis")
        ' atGetNow日時文字列 supplies the time text, and the table list is written as passed.
        fileMgr.WriteLog(outputFile, "-- " & builder.atGetNow日時文字列() & "  " & tableList, True, False, "shift_jis")
        fileMgr.WriteLog(outputFile, "-- =====================================================", True, False, "shift_jis")
        If deleteFile IsNot Nothing Then
            fileMgr.WriteLog(deleteFile, "-- =====================================================", True, False, "shift_jis")
            fileMgr.WriteLog(deleteFile, "-- 【削除SQL文】" & builder.atGetNow日時文字列() & "  " & tableList, True, False, "shift_jis")
            fileMgr.WriteLog(deleteFile, "-- =====================================================", True, False, "shift_jis")
        End If

        For cnt_0 = 0 To tables.Length - 1

            ' 処理説明
            If GetTableName(tables(cnt_0)).Trim <> "" Then
                ' An entry whose table part is blank, such as one left by a doubled or trailing
                ' comma, writes nothing and is skipped.
                fileMgr.WriteLog(outputFile, "-- -------------------------------------------------", True, False, "shift_jis")
                ' The header shows the whole entry, including any ':' exclusion part.
                fileMgr.WriteLog(outputFile, "-- ★ " & tables(cnt_0) & mode, True, False, "shift_jis")
                fileMgr.WriteLog(outputFile, "-- -------------------------------------------------", True, False, "shift_jis")
                If deleteFile IsNot Nothing Then
                    fileMgr.WriteLog(deleteFile, "-- -------------------------------------------------", True, False, "shift_jis")
                    fileMgr.WriteLog(deleteFile, "-- ★ " & tables(cnt_0) & mode, True, False, "shift_jis")
                    fileMgr.WriteLog(deleteFile, "-- -------------------------------------------------", True, False, "shift_jis")
                End If

                If Not replaceAll Then
                    ' ■移動先と移動元のデータベースの比較（削除用）
                    ret = GenerateDeleteScript(newConn, oldConn, GetTableName(tables(cnt_0)), outputFile, deleteFile, isAccess, statusLabel)
                    ' A failure stops the remaining tables and returns -1 without the final status
                    ' text.
                    If ret < 0 Then
                        Return (-1)
                    End If
                    deleteTotal = deleteTotal + ret

                    ' ■移動先と移動元のデータベースの比較（更新用）
                    ret = GenerateUpdateScript(newConn, oldConn, tables(cnt_0), outputFile, isAccess, includeColumnNames, statusLabel)
                    If ret < 0 Then
                        Return (-1)
                    End If
                    updateTotal = updateTotal + ret
                Else
                    ' 全レコード置換
                    deleteSql = "Delete from  " & GetTableName(tables(cnt_0)) & " ;"
                    fileMgr.WriteLog(outputFile, deleteSql, True, False, "shift_jis")
                    ret = GenerateNewRowsScript(newConn, GetTableName(tables(cnt_0)), outputFile, isAccess, includeColumnNames, statusLabel)
                    If ret < 0 Then
                        Return (-1)
                    End If
                    updateTotal = updateTotal + ret
                End If
            End If

        Next

        ' Final counts. In replace mode deleteTotal stays 0, because the whole-table Delete is not
        ' counted.
        builder.atStatusBar(statusLabel, "完了 削除=" & deleteTotal & "  更新=" & updateTotal)
        Return (deleteTotal + updateTotal)

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' 更新用SQL文を出力する（接続文字列指定）
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function GenerateUpdateScriptFromConnectionStrings(ByRef newConnectionString As String, _
                                                              ByRef oldConnectionString As String, _
                                                              ByVal tableSpec As String, _
                                                              ByVal outputFile As String, _
                                                              ByVal isAccess As Boolean, _
                                                              Optional ByRef includeColumnNames As Boolean = True, _
                                                              Optional ByRef statusLabel As Label = Nothing) As Integer

        ' Opens both databases, runs GenerateUpdateScript and closes both. Returns -1 when either
        ' Open result is below 1.
        Dim rt As Integer
        Dim newConn As New OdbcConnection
        Dim oldConn As New OdbcConnection

        rt = db.Open(newConn, newConnectionString, Nothing)
        If rt < 1 Then
            Return (-1)
        End If

        rt = db.Open(oldConn, oldConnectionString, Nothing)
        If rt < 1 Then
            Return (-1)
        End If

        ' tableSpec is passed whole, so its ':' exclusion part is honoured.
        rt = GenerateUpdateScript(newConn, oldConn, tableSpec, outputFile, isAccess, includeColumnNames, statusLabel)

        ' データベース接続のクローズ
        If newConn.State <> ConnectionState.Closed Then newConn.Close()
        If newConn IsNot Nothing Then newConn.Dispose()
        If oldConn.State <> ConnectionState.Closed Then oldConn.Close()
        If oldConn IsNot Nothing Then oldConn.Dispose()
        Return rt

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' データベース間のテーブル単位（更新用）
    '   tableSpec は 「テーブル名:比較除外列番号(_区切り)」
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function GenerateUpdateScript(ByRef newConn As OdbcConnection, _
                                         ByRef oldConn As OdbcConnection, _
                                         ByVal tableSpec As String, _
                                         ByVal outputFile As String, _
                                         ByVal isAccess As Boolean, _
                                         Optional ByRef includeColumnNames As Boolean = True, _
                                         Optional ByRef statusLabel As Label = Nothing) As Integer

        ' For every row of the new database, in key order, fetches the old row with the same key
        ' and compares the two. A missing (0) or different (1) row writes a Delete by key followed
        ' by an Insert of the new row; an equal row (9) or an error (-1) writes nothing. Returns
        ' the number of pairs written, 0 for an empty table, or -1 on failure.
        Dim mo_Com As OdbcCommand = Nothing
        Dim writeCount As Integer
        Dim mo_Data As OdbcDataReader = Nothing
        Dim checkSql As String
        Dim readCount, ret, rt As Integer
        Dim selectSql As String
        Dim columns() As ClsAtODBC.atODBCSchemaColumnType = {}
        selectSql = ""
        Dim excludeSpec As String
        Dim excludeColumns() As Integer
        Dim orderBy As String = ""
        Dim tableName As String
        Dim total As Integer = 0
        writeCount = 0
        readCount = 0
        rt = 0
        checkSql = ""
        ' Example: tableSpec 'ITEM:2_5' gives tableName ITEM and excludeSpec '2_5'. 'ITEM' alone
        ' gives an empty excludeSpec and no exclusions.
        excludeSpec = builder.atStrSpritRight(tableSpec, ":")
        tableName = GetTableName(tableSpec)
        excludeColumns = Nothing

        ' 比較除外列番号の取得
        If excludeSpec.Trim <> "" Then
            ' Column numbers are 1-based, because IsColumnCompared receives the field index plus
            ' one. Example: '2_5' skips reader fields 1 and 4. Val turns a non-numeric part into
            ' 0, which matches no column.
            Dim parts() As String = Split(excludeSpec, "_")
            ReDim excludeColumns(parts.Length - 1)
            For cnt = 0 To parts.Length - 1
                excludeColumns(cnt) = CInt(Val(parts(cnt)))
            Next
        End If

        ' Lets pending UI messages run before the work starts.
        Application.DoEvents()
        Try
            ' Metadata comes from the new database. Fewer than 1 column counts as failure here.
            rt = db.GetSchemaColumn(newConn, tableName, columns, Nothing, True, False)
            If rt < 1 Then
                MessageBox.Show("テーブルの定義情報の取得に失敗しました。" & vbCrLf & vbCrLf & vbCrLf & "テーブル名=" & tableName, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return (-1)
            End If

            ' Rows are read in the key order produced by BuildOrderByList.
            orderBy = BuildOrderByList(columns)
            selectSql = "Select * from " & tableName & " order by " & orderBy
            mo_Com = New OdbcCommand(selectSql, newConn)
            ' This reader stays open on newConn for the whole loop. The per-row key queries go to
            ' oldConn.
            mo_Data = mo_Com.ExecuteReader()
            ' An empty new table returns 0 without querying the old database.
            If Not mo_Data.HasRows Then
                If Not mo_Data.IsClosed Then mo_Data.Close()
                If mo_Com IsNot Nothing Then mo_Com.Dispose()
                Return (0)
            End If

            readCount = 0
            writeCount = 0
            While mo_Data.Read()
                readCount = readCount + 1
                ' Status text every 100 rows and a DoEvents every 1000 rows. The number shown is
                ' the count of pairs written so far.
                If readCount Mod 100 = 0 AndAlso statusLabel IsNot Nothing Then
                    statusLabel.Text = writeCount & "   更新用SQLデータ作成  Table=" & tableName
                    statusLabel.Refresh()
                    If readCount Mod 1000 = 0 Then
                        Application.DoEvents()
                    End If
                End If

                ' The key command carries this row's key values. CompareRowValues runs it against
                ' oldConn, compares field by field and disposes it.
                rt = CompareRowValues(CreateKeyCommand(oldConn, "select *  from " & tableName, columns, mo_Data), mo_Data, excludeColumns)
                ' Example: a key missing from the old database gives 0, and a row with one
                ' changed, non-excluded field gives 1; both write a pair. An unchanged row gives 9
                ' and is skipped.
                If rt >= 0 And rt <= 1 Then
                    ' The Delete uses the new row's key values and the Insert its full values.
                    ' Applied in file order, the pair replaces the old row.
                    fileMgr.WriteLog(outputFile, BuildDeleteStatement(tableName, columns, mo_Data, isAccess), True, False, "shift_jis")
                    fileMgr.WriteLog(outputFile, BuildInsertValues(tableName, columns, mo_Data, isAccess, includeColumnNames), True, False, "shift_jis")
                    writeCount = writeCount + 1
                    total = total + 1
                End If
            End While

            If mo_Data IsNot Nothing AndAlso Not mo_Data.IsClosed Then mo_Data.Close()
            If mo_Com IsNot Nothing Then mo_Com.Dispose()
            ret = total

        Catch ob_Ex As Exception
            ' Any exception ends this table with -1 after a message box, and the reader and
            ' command are closed.
            MsgBox("更新用CSVの作成に失敗しました。 on ODBCx_SQL作成_更新用" & vbCrLf & "SQL=" & selectSql & vbCrLf & ob_Ex.ToString)
            If mo_Data IsNot Nothing AndAlso Not mo_Data.IsClosed Then mo_Data.Close()
            If mo_Com IsNot Nothing Then mo_Com.Dispose()
            ret = -1
        End Try

        Return ret

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' 新規用SQL文を出力する（接続文字列指定）
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function GenerateNewRowsScriptFromConnectionString(ByRef connectionString As String, _
                                                              ByVal tableName As String, _
                                                              ByVal outputFile As String, _
                                                              ByVal isAccess As Boolean, _
                                                              Optional ByRef includeColumnNames As Boolean = True, _
                                                              Optional ByRef statusLabel As Label = Nothing) As Integer

        Dim rt As Integer
        Dim mo_Sc As New OdbcConnection

        ' Opens one connection. An Open result below 1 returns -1.
        rt = db.Open(mo_Sc, connectionString, Nothing)
        If rt < 1 Then
            Return (-1)
        End If

        rt = GenerateNewRowsScript(mo_Sc, tableName, outputFile, isAccess, includeColumnNames, statusLabel)

        ' データベース接続のクローズ
        If mo_Sc.State <> ConnectionState.Closed Then mo_Sc.Close()
        If mo_Sc IsNot Nothing Then mo_Sc.Dispose()
        Return rt

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' データベース間のテーブル単位（新規用）
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function GenerateNewRowsScript(ByRef connection As OdbcConnection, _
                                          ByVal tableName As String, _
                                          ByVal outputFile As String, _
                                          ByVal isAccess As Boolean, _
                                          Optional ByRef includeColumnNames As Boolean = True, _
                                          Optional ByRef statusLabel As Label = Nothing) As Integer

        ' Writes an Insert for every row of the table, in key order, with no comparison; replace
        ' mode pairs it with a whole-table Delete. Returns the number of rows written, 0 for an
        ' empty table, or -1 on failure.
        Dim mo_Com As OdbcCommand = Nothing
        Dim writeCount As Integer
        Dim mo_Data As OdbcDataReader = Nothing
        Dim readCount, ret, rt As Integer
        Dim selectSql As String
        Dim columns() As ClsAtODBC.atODBCSchemaColumnType = {}
        selectSql = ""
        Dim orderBy As String = ""
        Dim total As Integer = 0
        writeCount = 0
        readCount = 0
        rt = 0

        Application.DoEvents()
        Try
            ' Fewer than 1 column counts as failure, as in the other script generators.
            rt = db.GetSchemaColumn(connection, tableName, columns, Nothing, True, False)
            If rt < 1 Then
                MessageBox.Show("テーブルの定義情報の取得に失敗しました。" & vbCrLf & vbCrLf & vbCrLf & "テーブル名=" & tableName, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return (-1)
            End If

            orderBy = BuildOrderByList(columns)
            selectSql = "Select * from " & tableName & " order by " & orderBy
            mo_Com = New OdbcCommand(selectSql, connection)
            mo_Data = mo_Com.ExecuteReader()
            ' An empty table returns 0 and writes nothing.
            If Not mo_Data.HasRows Then
                If Not mo_Data.IsClosed Then mo_Data.Close()
                If mo_Com IsNot Nothing Then mo_Com.Dispose()
                Return (0)
            End If

            readCount = 0
            writeCount = 0
            While mo_Data.Read()
                readCount = readCount + 1
                If readCount Mod 100 = 0 AndAlso statusLabel IsNot Nothing Then
                    ' The status line uses the same wording as in GenerateUpdateScript.
                    statusLabel.Text = writeCount & "   更新用SQLデータ作成  Table=" & tableName
                    statusLabel.Refresh()
                    If readCount Mod 1000 = 0 Then
                        Application.DoEvents()
                    End If
                End If

                ' Each row becomes one Insert line. includeColumnNames decides whether the column
                ' list is written.
                fileMgr.WriteLog(outputFile, BuildInsertValues(tableName, columns, mo_Data, isAccess, includeColumnNames), True, False, "shift_jis")
                writeCount = writeCount + 1
                total = total + 1
            End While

            If mo_Data IsNot Nothing AndAlso Not mo_Data.IsClosed Then mo_Data.Close()
            If mo_Com IsNot Nothing Then mo_Com.Dispose()
            ret = total

        Catch ob_Ex As Exception
            MsgBox("新規用CSVの作成に失敗しました。 on ODBCx_SQL作成_新規用" & vbCrLf & "SQL=" & selectSql & vbCrLf & ob_Ex.ToString)
            If mo_Data IsNot Nothing AndAlso Not mo_Data.IsClosed Then mo_Data.Close()
            If mo_Com IsNot Nothing Then mo_Com.Dispose()
            ret = -1
        End Try

        Return ret

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' 削除用SQL文を出力する（接続文字列指定）
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function GenerateDeleteScriptFromConnectionStrings(ByRef newConnectionString As String, _
                                                              ByRef oldConnectionString As String, _
                                                              ByVal tableName As String, _
                                                              ByVal outputFile As String, _
                                                              ByVal deleteFile As String, _
                                                              ByVal isAccess As Boolean, _
                                                              Optional ByRef statusLabel As Label = Nothing) As Integer

        Dim rt As Integer
        Dim newConn As New OdbcConnection
        Dim oldConn As New OdbcConnection

        ' Both connections must open with a result of 1 or more; otherwise the result is -1.
        rt = db.Open(newConn, newConnectionString, Nothing)
        If rt < 1 Then
            Return (-1)
        End If

        rt = db.Open(oldConn, oldConnectionString, Nothing)
        If rt < 1 Then
            Return (-1)
        End If

        rt = GenerateDeleteScript(newConn, oldConn, tableName, outputFile, deleteFile, isAccess, statusLabel)

        ' データベース接続のクローズ
        If newConn.State <> ConnectionState.Closed Then newConn.Close()
        If newConn IsNot Nothing Then newConn.Dispose()
        If oldConn.State <> ConnectionState.Closed Then oldConn.Close()
        If oldConn IsNot Nothing Then oldConn.Dispose()
        Return rt

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' データベース間のテーブル単位（削除用）
    '   旧データにあって新データに無いレコードの Delete文を出力
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function GenerateDeleteScript(ByRef newConn As OdbcConnection, _
                                         ByRef oldConn As OdbcConnection, _
                                         ByVal tableName As String, _
                                         ByVal outputFile As String, _
                                         ByVal deleteFile As String, _
                                         ByVal isAccess As Boolean, _
                                         Optional ByRef statusLabel As Label = Nothing) As Integer

        ' Reads every row of the old database in key order and counts the rows with the same key
        ' in the new database. A count of 0 writes a Delete by key to outputFile and, when given,
        ' to deleteFile. Metadata comes from the new database while rows come from the old, so
        ' both tables must list their columns in the same order. Returns the number of Deletes
        ' written, 0 for an empty old table, or -1 on failure.
        Dim mo_Com As OdbcCommand = Nothing
        Dim writeCount As Integer
        Dim mo_Data As OdbcDataReader = Nothing
        Dim countSql As String
        Dim readCount, ret, rt As Integer
        Dim selectSql As String
        Dim columns() As ClsAtODBC.atODBCSchemaColumnType = {}
        selectSql = ""
        Dim orderBy As String = ""
        Dim deleteSql As String
        Dim total As Integer = 0
        writeCount = 0
        readCount = 0
        rt = 0
        countSql = ""
        deleteSql = ""

        Application.DoEvents()
        Try
            ' Metadata comes from newConn. A table missing there fails at this point with a
            ' message box and -1.
            rt = db.GetSchemaColumn(newConn, tableName, columns, Nothing, True, False)
            If rt < 1 Then
                MessageBox.Show("テーブルの定義情報の取得に失敗しました。" & vbCrLf & vbCrLf & vbCrLf & "テーブル名=" & tableName, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return (-1)
            End If

            orderBy = BuildOrderByList(columns)
            selectSql = "Select * from " & tableName & " order by " & orderBy
            ' The reader runs on oldConn, while the count queries inside the loop go to newConn.
            mo_Com = New OdbcCommand(selectSql, oldConn)
            mo_Data = mo_Com.ExecuteReader()
            ' An empty old table writes nothing and returns 0.
            If Not mo_Data.HasRows Then
                If Not mo_Data.IsClosed Then mo_Data.Close()
                If mo_Com IsNot Nothing Then mo_Com.Dispose()
                Return (0)
            End If

            readCount = 0
            writeCount = 0
            While mo_Data.Read()
                readCount = readCount + 1
                If readCount Mod 100 = 0 AndAlso statusLabel IsNot Nothing Then
                    statusLabel.Text = writeCount & "   削除用SQLデータ作成  Table=" & tableName
                    statusLabel.Refresh()
                    If readCount Mod 1000 = 0 Then
                        Application.DoEvents()
                    End If
                End If

                ' The count command takes the old row's key values and runs against the new
                ' database. A result of 0 writes a Delete; -1 from a failed count writes nothing.
                If CountRows(CreateKeyCommand(newConn, "select count(*) as rd件数 from " & tableName, columns, mo_Data)) = 0 Then
                    ' The Delete text is built from the old row's key values, and the same text
                    ' goes to both files.
                    deleteSql = BuildDeleteStatement(tableName, columns, mo_Data, isAccess)
                    fileMgr.WriteLog(outputFile, deleteSql, True, False, "shift_jis")
                    If deleteFile IsNot Nothing Then
                        fileMgr.WriteLog(deleteFile, deleteSql, True, False, "shift_jis")
                    End If
                    writeCount = writeCount + 1
                    total = total + 1
                End If
            End While

            If mo_Data IsNot Nothing AndAlso Not mo_Data.IsClosed Then mo_Data.Close()
            If mo_Com IsNot Nothing Then mo_Com.Dispose()
            ret = total

        Catch ob_Ex As Exception
            ' Any exception ends this table with -1 after a message box, and the reader and
            ' command are closed.
            MsgBox("削除用CSVの作成に失敗しました。 ODBCx_SQL作成_削除用" & vbCrLf & "SQL=" & selectSql & vbCrLf & ob_Ex.ToString)
            If mo_Data IsNot Nothing AndAlso Not mo_Data.IsClosed Then mo_Data.Close()
            If mo_Com IsNot Nothing Then mo_Com.Dispose()
            ret = -1
        End Try

        Return ret

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' 比較先のレコードと値を比較する
    '   0 = 比較先に無し   1 = 値が異なる   9 = 同一   -1 = エラー
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function CompareRowValues(ByRef connection As OdbcConnection, _
                                     ByVal sql As String, _
                                     ByRef sourceReader As OdbcDataReader, _
                                     ByRef excludeColumns() As Integer) As Integer

        ' The command built from sql is handed to the private overload, which disposes it.
        Return CompareRowValues(New OdbcCommand(sql, connection), sourceReader, excludeColumns)

    End Function

    ''' <summary>
    ''' Runs command and compares only the first row it returns with sourceReader's current row,
    ''' field by field. Returns 0 when no row comes back, 1 at the first compared field whose texts
    ''' differ, 9 when every compared field matches, and -1 on an exception or a failed Read. Fields
    ''' are paired by index, and the loop is bounded by the fetched row's FieldCount.
    ''' </summary>
    Private Function CompareRowValues(ByVal command As OdbcCommand, _
                                      ByRef sourceReader As OdbcDataReader, _
                                      ByRef excludeColumns() As Integer) As Integer

        Dim mo_Com As OdbcCommand = command
        Dim mo_Data As OdbcDataReader = Nothing
        Dim compare As Boolean
        Dim col As Integer

        Try
            mo_Data = mo_Com.ExecuteReader()
            If Not mo_Data.HasRows Then
                If mo_Data IsNot Nothing AndAlso Not mo_Data.IsClosed Then mo_Data.Close()
                If mo_Com IsNot Nothing Then mo_Com.Dispose()
                Return 0
            End If

            If mo_Data.Read() Then
                For col = 0 To mo_Data.FieldCount - 1
                    ' col + 1 because the exclusion numbers are 1-based.
                    compare = IsColumnCompared(excludeColumns, col + 1)
                    ' Values are compared as ToString text without trimming. A DBNull and an empty
                    ' string therefore match, while texts that differ only in spacing do not.
                    If compare AndAlso mo_Data(col).ToString <> sourceReader(col).ToString Then
                        If mo_Data IsNot Nothing AndAlso Not mo_Data.IsClosed Then mo_Data.Close()
                        If mo_Com IsNot Nothing Then mo_Com.Dispose()
                        Return 1
                    End If
                Next
            Else
                ' HasRows was True but Read returned False; this is treated as an error.
                If mo_Data IsNot Nothing AndAlso Not mo_Data.IsClosed Then mo_Data.Close()
                If mo_Com IsNot Nothing Then mo_Com.Dispose()
                Return -1
            End If

            If mo_Data IsNot Nothing AndAlso Not mo_Data.IsClosed Then mo_Data.Close()
            If mo_Com IsNot Nothing Then mo_Com.Dispose()
            ' 9 is assigned through the function name after the cleanup above has run.
            CompareRowValues = 9

        Catch ob_Ex As Exception
            If mo_Data IsNot Nothing AndAlso Not mo_Data.IsClosed Then mo_Data.Close()
            If mo_Com IsNot Nothing Then mo_Com.Dispose()
            CompareRowValues = -1
        End Try

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' 比較対象の列かどうか（除外列番号に含まれなければ True）
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Private Function IsColumnCompared(ByRef excludeColumns() As Integer, ByVal columnNo As Integer) As Boolean

        ' Nothing means no exclusions, so every column is compared.
        If excludeColumns Is Nothing Then
            Return True
        End If

        ' A linear scan; duplicates in the list have no extra effect. Example: the list {2, 5}
        ' with columnNo 5 returns False.
        For cnt = 0 To excludeColumns.Length - 1
            If excludeColumns(cnt) = columnNo Then
                Return False
            End If
        Next
        Return True

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' 主キーによる件数確認SQL文
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function BuildCountQuery(ByVal tableName As String, _
                                    ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, _
                                    ByRef reader As OdbcDataReader, _
                                    Optional ByVal isAccess As Boolean = False) As String

        Dim sql As String = ""
        ' The literal form of the key count. Example: table T with keys A (group 0) = 1 and B
        ' (group 1) = x gives 'select count(*) as rd件数 from T where A=1 and  B='x' ;'.
        sql = "select count(*) as rd件数 from " & tableName & " where " & BuildWhereClause(columns, reader, isAccess) & " ;"
        Return sql

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' 主キーによる Delete文
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function BuildDeleteStatement(ByVal tableName As String, _
                                         ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, _
                                         ByRef reader As OdbcDataReader, _
                                         Optional ByVal isAccess As Boolean = False) As String

        Dim sql As String = ""
        ' Example: the same row gives 'Delete from T where A=1 and  B='x' ;'. Key formatting,
        ' including the isAccess choice for group 2, comes from BuildWhereClause.
        sql = "Delete from " & tableName & " where " & BuildWhereClause(columns, reader, isAccess) & " ;"
        Return sql

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' 読込みレコードの Insert文
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function BuildInsertValues(ByVal tableName As String, _
                                      ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, _
                                      ByRef reader As OdbcDataReader, _
                                      Optional ByVal isAccess As Boolean = False, _
                                      Optional ByRef includeColumnNames As Boolean = True) As String

        ' Builds a literal Insert from the reader's current row. The name list is always built;
        ' includeColumnNames only picks which form is returned. Group 0 is unquoted, so a DBNull
        ' there leaves an empty slot between commas. Group 2 gets '#' marks when isAccess is set,
        ' and quotes after atEscape変換SQL otherwise. Group 1 and unlisted groups are quoted after atEscape変換標準.
        Dim idx As Integer
        Dim valueList As String = ""
        Dim nameList As String = ""
        idx = 0

        ' idx equals col at every step and only decides whether a comma goes first.
        For col = 0 To columns.Length - 1
            If idx > 0 Then
                valueList = valueList & ","
                nameList = nameList & ","
            End If
            ' Column names are used raw, neither trimmed nor quoted.
            nameList = nameList & columns(col).COLUMN_NAME

            Select Case db.DatatypeGroup(columns(col).DATA_TYPE)
                Case 0
                    valueList = valueList & reader(col).ToString
                Case 1
                    ' atEscape変換標準 is applied to group 1 and to unlisted groups. Group 2 outside
                    ' Access uses atEscape変換SQL instead.
                    valueList = valueList & "'" & builder.atEscape変換標準(reader(col).ToString.Trim) & "'"
                Case 2
                    If Not isAccess Then
                        valueList = valueList & "'" & builder.atEscape変換SQL(reader(col).ToString.Trim, False) & "'"
                    Else
                        valueList = valueList & "#" & reader(col).ToString.Trim & "#"
                    End If
                Case Else
                    valueList = valueList & "'" & builder.atEscape変換標準(reader(col).ToString.Trim) & "'"
            End Select
            idx = idx + 1
        Next

        If includeColumnNames Then
            ' Example: table T with A (group 0) = 1 and B (group 1) = x gives 'Insert Into T (A,B)
            ' Values (1,'x');'. Without names it gives 'Insert Into T Values (1,'x');'.
            Return "Insert Into " & tableName & " (" & nameList & ")  Values (" & valueList & ");"
        End If
        Return "Insert Into " & tableName & " Values (" & valueList & ");"

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' 主キーによる Where句
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function BuildWhereClause(ByRef columns() As ClsAtODBC.atODBCSchemaColumnType, _
                                     ByRef reader As OdbcDataReader, _
                                     Optional ByVal isAccess As Boolean = False) As String

        ' Uses the same per-group formatting as BuildInsertValues, so a Delete matches the key
        ' values of the Insert written beside it. Only Pkey = 1 columns take part; with none the
        ' result is empty.
        Dim pkCount As Integer
        Dim whereText As String = ""
        pkCount = 0

        For col = 0 To columns.Length - 1
            If columns(col).Pkey = 1 Then
                ' Conditions are joined by ' and ' followed by a second space. Example: keys A
                ' (group 0) = 1 and B (group 1) = x give 'A=1 and  B='x''.
                If pkCount > 0 Then whereText = whereText & " and  "

                Select Case db.DatatypeGroup(columns(col).DATA_TYPE)
                    Case 0
                        whereText = whereText & columns(col).COLUMN_NAME & "=" & reader(col).ToString
                    Case 1
                        whereText = whereText & columns(col).COLUMN_NAME & "='" & builder.atEscape変換標準(reader(col).ToString.Trim) & "'"
                    Case 2
                        If Not isAccess Then
                            whereText = whereText & columns(col).COLUMN_NAME & "='" & builder.atEscape変換SQL(reader(col).ToString.Trim, False) & "'"
                        Else
                            ' With isAccess, group 2 uses '#' marks and no escaping, matching
                            ' BuildInsertValues.
                            whereText = whereText & columns(col).COLUMN_NAME & "=#" & reader(col).ToString.Trim & "#"
                        End If
                    Case Else
                        whereText = whereText & columns(col).COLUMN_NAME & "='" & builder.atEscape変換標準(reader(col).ToString.Trim) & "'"
                End Select
                pkCount = pkCount + 1
            End If
        Next

        Return whereText

    End Function
    '
    ' -------------------------------------------------------------------------------------------------------------------
    ' 主キー列の並び（Order by 用）
    ' -------------------------------------------------------------------------------------------------------------------
    '
    Public Function BuildOrderByList(ByRef columns() As ClsAtODBC.atODBCSchemaColumnType) As String

        Dim pkCount As Integer
        Dim orderList As String = ""
        pkCount = 0
        ' The list starts with a space, so it reads correctly after 'order by'. Example: keys A
        ' and B give ' A,B'; with no keys the result is a single space.
        orderList = " "
        pkCount = 0

        For col = 0 To columns.Length - 1
            If columns(col).Pkey = 1 Then
                If pkCount > 0 Then orderList = orderList & ","
                ' Names are trimmed here, unlike in the WHERE and Insert builders.
                orderList = orderList & columns(col).COLUMN_NAME.Trim
                pkCount = pkCount + 1
            End If
        Next

        Return orderList

    End Function

End Module
