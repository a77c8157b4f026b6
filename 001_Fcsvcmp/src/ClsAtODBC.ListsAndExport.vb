Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Imports System.Runtime.InteropServices

''' <summary>
''' The rest of ClsAtODBC: closing, table lists, single values and row counts, export of a SELECT
''' to Excel / CSV / INSERT text, Excel sheet import, connection-string builders and SQL helpers.
''' </summary>
Partial Public Class ClsAtODBC

    '**************************************************************************************
    '**  接続
    '**************************************************************************************

    ''' <summary>
    ''' Closes pCn when it is open. Returns 1, or -1 on failure (text to pErrMsg when one is passed,
    ''' otherwise a message box).
    ''' </summary>
    Public Function Close(ByRef pCn As OdbcConnection, Optional ByRef pErrMsg As Object = Nothing) As Integer
        Try
            If pCn IsNot Nothing AndAlso pCn.State <> ConnectionState.Closed Then
                pCn.Close()
            End If
            Return 1
        Catch ex As Exception
            _エラー通知("DBのクローズに失敗しました。 on ODBCx_Close", ex, pErrMsg, False)
            Return -1
        End Try
    End Function

    ''' <summary>DSN connection string: DSN=…;UID=…;PWD=… (UID/PWD only when given).</summary>
    Public Function DSN接続文字列作成(ByVal pDSN As String, ByVal pUID As String, ByVal pPWD As String) As String
        Dim s As String = "DSN=" & pDSN.Trim & ";"
        If pUID.Trim <> "" Then s = s & "UID=" & pUID.Trim & ";"
        If pPWD.Trim <> "" Then s = s & "PWD=" & pPWD.Trim & ";"
        Return s
    End Function

    ''' <summary>
    ''' Access connection string for an .mdb (driver "Microsoft Access Driver (*.mdb)") or an .accdb
    ''' (driver "Microsoft Access Driver (*.mdb, *.accdb)").
    ''' </summary>
    Public Function Access接続文字列作成(ByVal pMdbFileName As String) As String
        If System.IO.Path.GetExtension(pMdbFileName.Trim).ToUpper = ".MDB" Then
            Return "Driver={Microsoft Access Driver (*.mdb)};DBQ=" & pMdbFileName.Trim & ";"
        End If
        Return "Driver={Microsoft Access Driver (*.mdb, *.accdb)};DBQ=" & pMdbFileName.Trim & ";"
    End Function

    ''' <summary>
    ''' SQL Server connection string: pProvider (e.g. "Driver={SQL Server}") then Server, Database and
    ''' either UID/PWD or Trusted_Connection when no user is given; pTcp adds Network=DBMSSOCN.
    ''' </summary>
    Public Function SQLServer接続文字列作成(ByVal pProvider As String, ByVal pDatabase As String, ByVal pServer As String, _
                                           ByVal pUID As String, ByVal pPWD As String, ByVal pTcp As Boolean) As String
        Dim s As String = CStr(pProvider).Trim
        If s <> "" AndAlso Not s.EndsWith(";") Then s = s & ";"
        s = s & "Server=" & pServer.Trim & ";Database=" & pDatabase.Trim & ";"
        If pUID.Trim <> "" Then
            s = s & "UID=" & pUID.Trim & ";PWD=" & pPWD.Trim & ";"
        Else
            s = s & "Trusted_Connection=Yes;"
        End If
        If pTcp Then s = s & "Network=DBMSSOCN;"
        Return s
    End Function

    ''' <summary>
    ''' MySQL connection string: pDriver (e.g. "Driver={mySQL ODBC 5.1 Driver}") then Server,
    ''' Database, UID, PWD, and Port / OPTION / charset when given.
    ''' </summary>
    Public Function MySQL接続文字列作成(ByVal pServer As String, ByVal pDatabase As String, ByVal pUID As String, ByVal pPWD As String, _
                                       ByVal pDriver As String, ByVal pOption As String, ByVal pPort As String, ByVal pCharset As String) As String
        Dim s As String = CStr(pDriver).Trim
        If s <> "" AndAlso Not s.EndsWith(";") Then s = s & ";"
        s = s & "Server=" & pServer.Trim & ";Database=" & pDatabase.Trim & ";UID=" & pUID.Trim & ";PWD=" & pPWD.Trim & ";"
        If pPort.Trim <> "" Then s = s & "Port=" & pPort.Trim & ";"
        If pOption.Trim <> "" Then s = s & "OPTION=" & pOption.Trim & ";"
        If pCharset.Trim <> "" Then s = s & "charset=" & pCharset.Trim & ";"
        Return s
    End Function

    ''' <summary>
    ''' Text (CSV/TXT) connection string: the text driver reads every file of the file's folder as a
    ''' table (DBQ = the folder).
    ''' </summary>
    Public Function Text接続文字列作成(ByVal pTextFileName As String) As String
        Dim Folder As String = System.IO.Path.GetDirectoryName(pTextFileName.Trim)
        Return "Driver={Microsoft Text Driver (*.txt; *.csv)};DBQ=" & Folder & ";Extensions=asc,csv,tab,txt;"
    End Function

    ''' <summary>
    ''' Kind of database a connection string points at: 1 Access (DSN-less), 2 SQL Server, 3 MySQL,
    ''' 4 PostgreSQL, 5 Oracle, 6 SQLite, 7 text files, 8 Excel, 0 anything else (a DSN included).
    ''' </summary>
    Public Function GetDbKind(ByVal pCnString As String) As Integer
        Dim s As String = pCnString.ToUpper
        If s.Contains("MICROSOFT ACCESS DRIVER") OrElse s.Contains("MICROSOFT.JET.OLEDB") OrElse s.Contains("MICROSOFT.ACE.OLEDB") Then Return 1
        If s.Contains("MICROSOFT EXCEL DRIVER") Then Return 8
        If s.Contains("SQL SERVER") OrElse s.Contains("SQLSERVER") OrElse s.Contains("SQLNCLI") Then Return 2
        If s.Contains("MYSQL") OrElse s.Contains("MARIADB") Then Return 3
        If s.Contains("POSTGRESQL") OrElse s.Contains("PSQLODBC") Then Return 4
        If s.Contains("ORACLE") Then Return 5
        If s.Contains("SQLITE") Then Return 6
        If s.Contains("TEXT DRIVER") Then Return 7
        Return 0
    End Function

    ''' <summary>GetDbKind of the connection's connection string.</summary>
    Public Function GetDbKind(ByVal pCn As OdbcConnection) As Integer
        If pCn Is Nothing Then Return 0
        Return GetDbKind(pCn.ConnectionString)
    End Function

    ''' <summary>True when the database of the connection string takes [name] quoting (Access, SQL Server, Excel).</summary>
    Public Function IsBracketQuote(ByVal pCnString As String) As Boolean
        Select Case GetDbKind(pCnString)
            Case 1, 2, 8
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' True when pTableName can be selected on pCn and the database writes date literals as #…#
    ''' (Access and Excel); False otherwise.
    ''' </summary>
    Public Function IsSelectable(ByVal pCn As OdbcConnection, ByVal pTableName As String) As Boolean
        Select Case GetDbKind(pCn)
            Case 1, 8
            Case Else
                Return False
        End Select
        Return _テーブル有無(pCn, pTableName)
    End Function

    '**************************************************************************************
    '**  テーブル一覧・項目
    '**************************************************************************************

    ''' <summary>
    ''' GetSchemaColumn on a connection string (the catalog opens its own connection).
    ''' </summary>
    Public Function GetSchemaColumn(ByVal pCnString As String, ByVal pTableName As String, ByRef pColumnArr() As atODBCSchemaColumnType, _
                                    Optional ByRef pErrMsg As Object = Nothing, Optional ByVal pBatFg As Boolean = True, _
                                    Optional ByVal pCloseFg As Boolean = False) As Integer
        Dim Cn As New OdbcConnection(pCnString)
        Try
            Return GetSchemaColumn(Cn, pTableName, pColumnArr, pErrMsg, pBatFg, False)
        Finally
            Cn.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Lists the tables of pCn's database through the ODBC catalog (SQLTables) into pTables.
    ''' pTableType ("TABLE", "VIEW", …) keeps only that type; "" keeps all. Returns the count, or -1.
    ''' </summary>
    Public Function GetTableList(ByVal pCn As OdbcConnection, ByRef pTables() As atODBCSchemaTableType, ByVal pTableType As String, _
                                 Optional ByRef pErrMsg As Object = Nothing, Optional ByVal pBatFg As Boolean = True) As Integer
        ReDim pTables(-1)
        Try
            Return _テーブル一覧作成(GetSchemaTables(pCn), pTables, pTableType)
        Catch ex As Exception
            _エラー通知("テーブル一覧の取得に失敗しました。 on ODBCx_GetTableList", ex, pErrMsg, pBatFg)
            Return -1
        End Try
    End Function

    ''' <summary>GetTableList on a connection string (the catalog opens its own connection).</summary>
    Public Function GetTableList(ByVal pCnString As String, ByRef pTables() As atODBCSchemaTableType, ByVal pTableType As String, _
                                 Optional ByRef pErrMsg As Object = Nothing, Optional ByVal pBatFg As Boolean = True) As Integer
        ReDim pTables(-1)
        Try
            Dim dt As DataTable = _ODBCカタログ取得(pCnString, _
                                    Function(hStmt) SQLTablesW(hStmt, Nothing, 0, Nothing, 0, Nothing, 0, Nothing, 0))
            Return _テーブル一覧作成(dt, pTables, pTableType)
        Catch ex As Exception
            _エラー通知("テーブル一覧の取得に失敗しました。 on ODBCx_GetTableList", ex, pErrMsg, pBatFg)
            Return -1
        End Try
    End Function

    Private Function _テーブル一覧作成(ByVal dt As DataTable, ByRef pTables() As atODBCSchemaTableType, ByVal pTableType As String) As Integer
        ' SQLTables の列位置: 1=TABLE_CAT, 2=TABLE_SCHEM, 3=TABLE_NAME, 4=TABLE_TYPE
        Dim lst As New List(Of atODBCSchemaTableType)
        For Each row As DataRow In dt.Rows
            Dim t As atODBCSchemaTableType
            t.Catalog = If(IsDBNull(row(0)), "", CStr(row(0)))
            t.Schema = If(IsDBNull(row(1)), "", CStr(row(1)))
            t.TableName = If(IsDBNull(row(2)), "", CStr(row(2)))
            t.TableType = If(IsDBNull(row(3)), "", CStr(row(3)))
            If CStr(pTableType).Trim = "" OrElse String.Compare(t.TableType, CStr(pTableType).Trim, True) = 0 Then
                lst.Add(t)
            End If
        Next
        pTables = lst.ToArray()
        Return pTables.Length
    End Function

    ''' <summary>
    ''' One line per table: pMode 1 = name, 2 = name, delimiter, type. pHeader adds a first line
    ''' naming the fields.
    ''' </summary>
    Public Function JoinTableNames(ByVal pTables() As atODBCSchemaTableType, ByVal pMode As Integer, ByVal pDelimiter As String, ByVal pHeader As Boolean) As String
        Dim sb As New System.Text.StringBuilder
        If pHeader Then
            sb.Append("TABLE_NAME")
            If pMode = 2 Then sb.Append(pDelimiter & "TABLE_TYPE")
            sb.Append(vbCrLf)
        End If
        If pTables Is Nothing Then Return sb.ToString()
        For Each t As atODBCSchemaTableType In pTables
            sb.Append(t.TableName)
            If pMode = 2 Then sb.Append(pDelimiter & t.TableType)
            sb.Append(vbCrLf)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' One line per column from index pStart: pMode 1 = name, type name, size, key mark ("○");
    ''' 2 = name only. pHeader adds a first line naming the fields.
    ''' </summary>
    Public Function JoinColumnNames(ByVal pColumns() As atODBCSchemaColumnType, ByVal pMode As Integer, ByVal pDelimiter As String, _
                                    ByVal pStart As Integer, ByVal pHeader As Boolean) As String
        Dim sb As New System.Text.StringBuilder
        If pHeader Then
            If pMode = 2 Then
                sb.Append("COLUMN_NAME" & vbCrLf)
            Else
                sb.Append("COLUMN_NAME" & pDelimiter & "TYPE_NAME" & pDelimiter & "COLUMN_SIZE" & pDelimiter & "KEY" & vbCrLf)
            End If
        End If
        If pColumns Is Nothing Then Return sb.ToString()
        For i As Integer = Math.Max(pStart, 0) To pColumns.Length - 1
            sb.Append(pColumns(i).COLUMN_NAME)
            If pMode <> 2 Then
                sb.Append(pDelimiter & pColumns(i).TYPE_NAME & pDelimiter & pColumns(i).COLUMN_SIZE & pDelimiter & If(pColumns(i).Pkey = 1, "○", ""))
            End If
            sb.Append(vbCrLf)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Primary-key column names of the table named in pSQL ("select … from T …" or a bare table
    ''' name), in key order, through the ODBC catalog (SQLPrimaryKeys). Nothing on failure (the
    ''' text goes to pErrMsg).
    ''' </summary>
    Public Function GetPrimaryKey(ByVal pCn As OdbcConnection, ByVal pSQL As String, Optional ByRef pErrMsg As Object = Nothing) As String()
        Try
            Dim Tbl As String = _SQLテーブル名(pSQL)
            Dim Cols() As atODBCSchemaColumnType = Nothing
            Dim Err As Object = ""
            If GetSchemaColumn(pCn, Tbl, Cols, Err, True, False) < 0 Then
                pErrMsg = Err
                Return Nothing
            End If
            Return (From c In Cols Where c.KeyOrder > 0 Order By c.KeyOrder Select c.COLUMN_NAME).ToArray()
        Catch ex As Exception
            pErrMsg = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Appends " order by &lt;primary key columns&gt;" to pSQL when it has no ORDER BY and the
    ''' table named in it has a primary key; otherwise returns pSQL as it is. pAddPKey / pAddCRLF are not used.
    ''' </summary>
    Public Function SQLAddPrimaryKeyOrder(ByVal pCn As OdbcConnection, ByVal pSQL As String, ByVal pAddPKey As Integer, ByVal pAddCRLF As Integer) As String
        If System.Text.RegularExpressions.Regex.IsMatch(pSQL, "\border\s+by\b", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Return pSQL
        End If
        Dim Keys() As String = GetPrimaryKey(pCn, pSQL, "")
        If Keys Is Nothing OrElse Keys.Length = 0 Then Return pSQL
        Return pSQL.TrimEnd().TrimEnd(";"c) & " order by " & String.Join(",", Keys)
    End Function

    ' "select … from T …" → T (brackets kept); anything without FROM is taken as a table name.
    Private Function _SQLテーブル名(ByVal pSQL As String) As String
        Dim m = System.Text.RegularExpressions.Regex.Match(pSQL, "\bfrom\s+(\[[^\]]+\]|`[^`]+`|""[^""]+""|[^\s;,()]+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim t As String = If(m.Success, m.Groups(1).Value, pSQL.Trim)
        If (t.StartsWith("[") AndAlso t.EndsWith("]")) OrElse (t.StartsWith("`") AndAlso t.EndsWith("`")) OrElse (t.StartsWith("""") AndAlso t.EndsWith("""")) Then
            t = t.Substring(1, t.Length - 2)
        End If
        Return t
    End Function

    ''' <summary>ODBC SQL type code → its SQL name (CHAR, VARCHAR, INTEGER, …); the number as text when unknown.</summary>
    Public Function DatatypeName(ByVal pDataType As Integer) As String
        Select Case pDataType
            Case 1 : Return "CHAR"
            Case 2 : Return "NUMERIC"
            Case 3 : Return "DECIMAL"
            Case 4 : Return "INTEGER"
            Case 5 : Return "SMALLINT"
            Case 6 : Return "FLOAT"
            Case 7 : Return "REAL"
            Case 8 : Return "DOUBLE"
            Case 9, 91 : Return "DATE"
            Case 10, 92 : Return "TIME"
            Case 11, 93 : Return "TIMESTAMP"
            Case 12 : Return "VARCHAR"
            Case -1 : Return "LONGVARCHAR"
            Case -2 : Return "BINARY"
            Case -3 : Return "VARBINARY"
            Case -4 : Return "LONGVARBINARY"
            Case -5 : Return "BIGINT"
            Case -6 : Return "TINYINT"
            Case -7 : Return "BIT"
            Case -8 : Return "WCHAR"
            Case -9 : Return "WVARCHAR"
            Case -10 : Return "WLONGVARCHAR"
            Case -11 : Return "GUID"
        End Select
        Return pDataType.ToString()
    End Function

    '**************************************************************************************
    '**  SQL 補助
    '**************************************************************************************

    ''' <summary>
    ''' pWord as it can stand in SQL: when "$WORD$" (upper case) is in the '$'-delimited word list
    ''' pReservedList, pMark is appended to it (e.g. DATE → DATEx); otherwise pWord unchanged.
    ''' </summary>
    Public Function ReservedWordQuote(ByVal pWord As String, ByVal pReservedList As String, ByVal pMark As String) As String
        If CStr(pReservedList).ToUpper.Contains("$" & CStr(pWord).Trim.ToUpper & "$") Then
            Return pWord & pMark
        End If
        Return pWord
    End Function

    ''' <summary>
    ''' Reserved words of each database ('$'-delimited, upper case), the same lists the table-script
    ''' generator of Fsql (DbScriptTools.Create*TableScript) passes to ReservedWordQuote.
    ''' </summary>
    Private Shared ReadOnly _予約語一覧 As String(,) = { _
        {"Access", "$ADD$ALL$ALPHANUMERIC$ALTER$AND$ANY$APPLICATION$AS$ASC$ASSISTANT$AUTOINCREMENT$AVG$BETWEEN$BINARY$BIT$BOOLEAN$BY$BYTE$CHAR$CHARACTER$COLUMN$COMPACTDAT" & _
            "ABASE$CONSTRAINT$CONTAINER$COUNT$COUNTER$CREATE$CREATEDATABASE$CREATEFIELD$CREATEGROUP$CREATEINDEX$CREATEOBJECT$CREATEPROPERTY$CREATERELATION$CREATETA" & _
            "BLEDEF$CREATEUSER$CREATEWORKSPACE$CURRENCY$CURRENTUSER$DATABASE$DATE$DATETIME$DEL$DESC$DESCRIPTION$DISALLOW$DISTINCT$DISTINCTROW$DOCUMENT$DOUBLE$DROP$" & _
            "ECHO$ELSE$END$EQV$ERROR$EXISTS$EXIT$FALSE$FIELD$FIELDS$FILLCACHE$FLOAT$FLOAT4$FLOAT8$FOREIGN$FORM$FORMS$FROM$FULL$FUNCTION$GENERAL$GETOBJECT$GETOPTION" & _
            "$GOTOPAGE$GROUP$GROUP BY$GUID$HAVING$IDLE$IEEEDOUBLE$IEEESINGLE$IF$IGNORE$IMP$IN$INDEX$INDEX$INDEXES$INNER$INSERT$INSERTTEXT$INT$INTEGER$INTEGER1$INTE" & _
            "GER2$INTEGER4$INTO$IS$JOIN$KEY$LASTMODIFIED$LEFT$LEVEL$LIKE$LOGICAL$LOGICAL1$LONG$LONGBINARY$LONGTEXT$MACRO$MATCH$MAX$MIN$MOD$MEMO$MODULE$MONEY$MOVE$N" & _
            "AME$NEWPASSWORD$NO$NOT$NOTE$NULL$NUMBER$NUMERIC$OBJECT$OFF$OLEOBJECT$ON$OPENRECORDSET$OPTION$OR$ORDER$ORIENTATION$OUTER$OWNERACCESS$PARAMETER$PARAMETE" & _
            "RS$PARTIAL$PERCENT$PIVOT$PRIMARY$PROCEDURE$PROPERTY$QUERIES$QUERY$QUIT$REAL$RECALC$RECORDSET$REFERENCES$REFRESH$REFRESHLINK$REGISTERDATABASE$RELATION$" & _
            "REPAINT$REPAIRDATABASE$REPORT$REPORTS$REQUERY$RIGHT$SCREEN$SECTION$SELECT$SET$SETFOCUS$SETOPTION$SHORT$SINGLE$SMALLINT$SOME$SQL$STDEV$STDEVP$STRING$SU" & _
            "M$TABLE$TABLEDEF$TABLEDEFS$TABLEID$TEXT$TIME$TIMESTAMP$TOP$TRANSFORM$TRUE$TYPE$UNION$UNIQUE$UPDATE$USER$VALUE$VALUES$VAR$VARP$VARBINARY$VARCHAR$VERSIO" & _
            "N$WHERE$WITH$WORKSPACE$XOR$YEAR$YES$YESNO$"}, _
        {"SQLServer", "$ALL$ALTER$AND$ANY$AS$ASC$AUTHORIZATION$BACKUP$BEGIN$BETWEEN$BREAK$BROWSE$BULK$BY$CASCADE$CASE$CHECK$CHECKPOINT$CLOSE$CLUSTERED$COALESCE$COLLATE$COLUM" & _
            "N$COMMIT$COMPUTE$CONSTRAINT$CONTAINS$CONTAINSTABLE$CONTINUE$CONVERT$CREATE$CROSS$CURRENT$CURRENT_DATE$CURRENT_TIME$CURRENT_TIMESTAMP$CURRENT_USER$CURS" & _
            "OR$DATABASE$DBCC$DEALLOCATE$DECLARE$DEFAULT$DELETE$DENY$DESC$DISK$DISTINCT$DISTRIBUTED$DOUBLE$DROP$DUMP$ELSE$END$ERRLVL$ESCAPE$EXCEPT$EXEC$EXECUTE$EXI" & _
            "T$EXTERNAL$FETCH$FILE$FILLFACTOR$FOR$FOREIGN$FREETEXT$FREETEXTTABLE$FROM$FULL$FUNCTION$GOTO$GRANT$GROUP$HAVING$HOLDLOCK$IDENTITY$IDENTITY_INSERT$IDENT" & _
            "ITYCOL$IF$IN$INDEX$INNER$INSERT$INTERSECT$INTO$IS$JOIN$KEY$KILL$LEFT$LIKE$LINENO$LOAD$MERGE$NATIONAL$NOCHECK$NONCLUSTERED$NOT$NULL$NULLIF$OF$OFF$OFFSE" & _
            "TS$ON$OPEN$OPENDATASOURCE$OPENQUERY$OPENROWSET$OPENXML$OPTION$OR$ORDER$OUTER$OVER$PERCENT$PIVOT$PLAN$PRIMARY$PRINT$PROC$PROCEDURE$PUBLIC$RAISERROR$REA" & _
            "D$READTEXT$RECONFIGURE$REFERENCES$REPLICATION$RESTORE$RESTRICT$RETURN$REVERT$REVOKE$RIGHT$ROLLBACK$ROWCOUNT$ROWGUIDCOL$RULE$SAVE$SCHEMA$SECURITYAUDIT$" & _
            "SELECT$SESSION_USER$SET$SETUSER$SHUTDOWN$SOME$STATISTICS$SYSTEM_USER$TABLE$TABLESAMPLE$TEXTSIZE$THEN$TO$TOP$TRAN$TRANSACTION$TRIGGER$TRUNCATE$TSEQUAL$" & _
            "UNION$UNIQUE$UNPIVOT$UPDATE$UPDATETEXT$USE$USER$VALUES$VARYING$VIEW$WAITFOR$WHEN$WHERE$WHILE$WITH$WRITETEXT$"}, _
        {"MySQL", "$ACCESSIBLE$ADD$ALL$ALTER$ANALYZE$AND$AS$ASC$ASENSITIVE$BEFORE$BETWEEN$BIGINT$BINARY$BLOB$BOTH$BY$CALL$CASCADE$CASE$CHANGE$CHAR$CHARACTER$CHECK$COLLAT" & _
            "E$COLUMN$CONDITION$CONSTRAINT$CONTINUE$CONVERT$CREATE$CROSS$CURRENT_DATE$CURRENT_TIME$CURRENT_TIMESTAMP$CURRENT_USER$CURSOR$DATABASE$DATABASES$DAY_HOU" & _
            "R$DAY_MICROSECOND$DAY_MINUTE$DAY_SECOND$DEC$DECIMAL$DECLARE$DEFAULT$DELAYED$DELETE$DESC$DESCRIBE$DETERMINISTIC$DISTINCT$DISTINCTROW$DIV$DOUBLE$DROP$DU" & _
            "AL$EACH$ELSE$ELSEIF$ENCLOSED$ESCAPED$EXISTS$EXIT$EXPLAIN$FALSE$FETCH$FLOAT$FLOAT4$FLOAT8$FOR$FORCE$FOREIGN$FROM$FULLTEXT$GRANT$GROUP$HAVING$HIGH_PRIOR" & _
            "ITY$HOUR_MICROSECOND$HOUR_MINUTE$HOUR_SECOND$IF$IGNORE$IN$INDEX$INFILE$INNER$INOUT$INSENSITIVE$INSERT$INT$INT1$INT2$INT3$INT4$INT8$INTEGER$INTERVAL$IN" & _
            "TO$IS$ITERATE$JOIN$KEY$KEYS$KILL$LEADING$LEAVE$LEFT$LIKE$LIMIT$LINEAR$LINES$LOAD$LOCALTIME$LOCALTIMESTAMP$LOCK$LONG$LONGBLOB$LONGTEXT$LOOP$LOW_PRIORIT" & _
            "Y$MASTER_SSL_VERIFY_SERVER_CERT$MATCH$MEDIUMBLOB$MEDIUMINT$MEDIUMTEXT$MIDDLEINT$MINUTE_MICROSECOND$MINUTE_SECOND$MOD$MODIFIES$NATURAL$NOT$NO_WRITE_TO_" & _
            "BINLOG$NULL$NUMERIC$ON$OPTIMIZE$OPTION$OPTIONALLY$OR$ORDER$OUT$OUTER$OUTFILE$PRECISION$PRIMARY$PROCEDURE$PURGE$RANGE$READ$READS$READ_ONLY$READ_WRITE$R" & _
            "EAL$REFERENCES$REGEXP$RELEASE$RENAME$REPEAT$REPLACE$REQUIRE$RESTRICT$RETURN$REVOKE$RIGHT$RLIKE$SCHEMA$SCHEMAS$SECOND_MICROSECOND$SELECT$SENSITIVE$SEPA" & _
            "RATOR$SET$SHOW$SMALLINT$SPATIAL$SPECIFIC$SQL$SQLEXCEPTION$SQLSTATE$SQLWARNING$SQL_BIG_RESULT$SQL_CALC_FOUND_ROWS$SQL_SMALL_RESULT$SSL$STARTING$STRAIGH" & _
            "T_JOIN$TABLE$TERMINATED$THEN$TINYBLOB$TINYINT$TINYTEXT$TO$TRAILING$TRIGGER$TRUE$UNDO$UNION$UNIQUE$UNLOCK$UNSIGNED$UPDATE$USAGE$USE$USING$UTC_DATE$UTC_" & _
            "TIME$UTC_TIMESTAMP$VALUES$VARBINARY$VARCHAR$VARCHARACTER$VARYING$WHEN$WHERE$WHILE$WITH$WRITE$XOR$YEAR_MONTH$ZEROFILL$"}, _
        {"Oracle", "$ACCESS$ACCOUNT$ACTIVATE$ADD$ADMIN$ADVISE$AFTER$ALL$ALL_ROWS$ALLOCATE$ALTER$ANALYZE$AND$ANY$ARCHIVE$ARCHIVELOG$ARRAY$AS$ASC$AT$AUDIT$AUTHENTICATED$AUT" & _
            "HORIZATION$AUTOEXTEND$AUTOMATIC$BACKUP$BECOME$BEFORE$BEGIN$BETWEEN$BFILE$BITMAP$BLOB$BLOCK$BODY$BY$CACHE$CACHE_INSTANCES$CANCEL$CASCADE$CAST$CFILE$CHA" & _
            "INED$CHANGE$CHAR$CHAR_CS$CHARACTER$CHECK$CHECKPOINT$CHOOSE$CHUNK$CLEAR$CLOB$CLONE$CLOSE$CLOSE_CACHED_OPEN_CURSORS$CLUSTER$COALESCE$COLUMN$COLUMNS$COMM" & _
            "ENT$COMMIT$COMMITTED$COMPATIBILITY$COMPILE$COMPLETE$COMPOSITE_LIMIT$COMPRESS$COMPUTE$CONNECT$CONNECT_TIME$CONSTRAINT$CONSTRAINTS$CONTENTS$CONTINUE$CON" & _
            "TROLFILE$CONVERT$COST$CPU_PER_CALL$CPU_PER_SESSION$CREATE$CURRENT$CURRENT_SCHEMA$CURREN_USER$CURSOR$CYCLE$DANGLING$DATABASE$DATAFILE$DATAFILES$DATAOBJ" & _
            "NO$DATE$DBA$DBHIGH$DBLOW$DBMAC$DEALLOCATE$DEBUG$DEC$DECIMAL$DECLARE$DEFAULT$DEFERRABLE$DEFERRED$DEGREE$DELETE$DEREF$DESC$DIRECTORY$DISABLE$DISCONNECT$" & _
            "DISMOUNT$DISTINCT$DISTRIBUTED$DML$DOUBLE$DROP$DUMP$EACH$ELSE$ENABLE$END$ENFORCE$ENTRY$ESCAPE$EXCEPT$EXCEPTIONS$EXCHANGE$EXCLUDING$EXCLUSIVE$EXECUTE$EX" & _
            "ISTS$EXPIRE$EXPLAIN$EXTENT$EXTENTS$EXTERNALLY$FAILED_LOGIN_ATTEMPTS$FALSE$FAST$FILE$FIRST_ROWS$FLAGGER$FLOAT$FLOB$FLUSH$FOR$FORCE$FOREIGN$FREELIST$FRE" & _
            "ELISTS$FROM$FULL$FUNCTION$GLOBAL$GLOBALLY$GLOBAL_NAME$GRANT$GROUP$GROUPS$HASH$HASHKEYS$HAVING$HEADER$HEAP$IDENTIFIED$IDGENERATORS$IDLE_TIME$IF$IMMEDIA" & _
            "TE$IN$INCLUDING$INCREMENT$INDEX$INDEXED$INDEXES$INDICATOR$IND_PARTITION$INITIAL$INITIALLY$INITRANS$INSERT$INSTANCE$INSTANCES$INSTEAD$INT$INTEGER$INTER" & _
            "MEDIATE$INTERSECT$INTO$IS$ISOLATION$ISOLATION_LEVEL$KEEP$KEY$KILL$LABEL$LAYER$LESS$LEVEL$LIBRARY$LIKE$LIMIT$LINK$LIST$LOB$LOCAL$LOCK$LOCKED$LOG$LOGFIL" & _
            "E$LOGGING$LOGICAL_READS_PER_CALL$LOGICAL_READS_PER_SESSION$LONG$MANAGE$MASTER$MAX$MAXARCHLOGS$MAXDATAFILES$MAXEXTENTS$MAXINSTANCES$MAXLOGFILES$MAXLOGH" & _
            "ISTORY$MAXLOGMEMBERS$MAXSIZE$MAXTRANS$MAXVALUE$MIN$MEMBER$MINIMUM$MINEXTENTS$MINUS$MINVALUE$MLSLABEL$MLS_LABEL_FORMAT$MODE$MODIFY$MOUNT$MOVE$MTS_DISPA" & _
            "TCHERS$MULTISET$NATIONAL$NCHAR$NCHAR_CS$NCLOB$NEEDED$NESTED$NETWORK$NEW$NEXT$NOARCHIVELOG$NOAUDIT$NOCACHE$NOCOMPRESS$NOCYCLE$NOFORCE$NOLOGGING$NOMAXVA" & _
            "LUE$NOMINVALUE$NONE$NOORDER$NOOVERRIDE$NOPARALLEL$NOPARALLEL$NOREVERSE$NORMAL$NOSORT$NOT$NOTHING$NOWAIT$NULL$NUMBER$NUMERIC$NVARCHAR2$OBJECT$OBJNO$OBJ" & _
            "NO_REUSE$OF$OFF$OFFLINE$OID$OIDINDEX$OLD$ON$ONLINE$ONLY$OPCODE$OPEN$OPTIMAL$OPTIMIZER_GOAL$OPTION$OR$ORDER$ORGANIZATION$OSLABEL$OVERFLOW$OWN$PACKAGE$P" & _
            "ARALLEL$PARTITION$PASSWORD$PASSWORD_GRACE_TIME$PASSWORD_LIFE_TIME$PASSWORD_LOCK_TIME$PASSWORD_REUSE_MAX$PASSWORD_REUSE_TIME$PASSWORD_VERIFY_FUNCTION$P" & _
            "CTFREE$PCTINCREASE$PCTTHRESHOLD$PCTUSED$PCTVERSION$PERCENT$PERMANENT$PLAN$PLSQL_DEBUG$POST_TRANSACTION$PRECISION$PRESERVE$PRIMARY$PRIOR$PRIVATE$PRIVAT" & _
            "E_SGA$PRIVILEGE$PRIVILEGES$PROCEDURE$PROFILE$PUBLIC$PURGE$QUEUE$QUOTA$RANGE$RAW$RBA$READ$READUP$REAL$REBUILD$RECOVER$RECOVERABLE$RECOVERY$REF$REFERENC" & _
            "ES$REFERENCING$REFRESH$RENAME$REPLACE$RESET$RESETLOGS$RESIZE$RESOURCE$RESTRICTED$RETURN$RETURNING$REUSE$REVERSE$REVOKE$ROLE$ROLES$ROLLBACK$ROW$ROWID$R" & _
            "OWNUM$ROWS$RULE$SAMPLE$SAVEPOINT$SB4$SCAN_INSTANCES$SCHEMA$SCN$SCOPE$SD_ALL$SD_INHIBIT$SD_SHOW$SEGMENT$SEG_BLOCK$SEG_FILE$SELECT$SEQUENCE$SERIALIZABLE" & _
            "$SESSION$SESSION_CACHED_CURSORS$SESSIONS_PER_USER$SET$SHARE$SHARED$SHARED_POOL$SHRINK$SIZE$SKIP$SKIP_UNUSABLE_INDEXES$SMALLINT$SNAPSHOT$SOME$SORT$SPEC" & _
            "IFICATION$SPLIT$SQL_TRACE$STANDBY$START$STATEMENT_ID$STATISTICS$STOP$STORAGE$STORE$STRUCTURE$SUCCESSFUL$SWITCH$SYS_OP_ENFORCE_NOT_NULL$SYS_OP_NTCIMG$S" & _
            "YNONYM$SYSDATE$SYSDBA$SYSOPER$SYSTEM$TABLE$TABLES$TABLESPACE$TABLESPACE_NO$TABNO$TEMPORARY$THAN$THE$THEN$THREAD$TIMESTAMP$TIME$TO$TOPLEVEL$TRACE$TRACI" & _
            "NG$TRANSACTION$TRANSITIONAL$TRIGGER$TRIGGERS$TRUE$TRUNCATE$TX$TYPE$UB2$UBA$UID$UNARCHIVED$UNDO$UNION$UNIQUE$UNLIMITED$UNLOCK$UNRECOVERABLE$UNTIL$UNUSA" & _
            "BLE$UNUSED$UPDATABLE$UPDATE$USAGE$USE$USER$USING$VALIDATE$VALIDATION$VALUE$VALUES$VARCHAR$VARCHAR2$VARYING$VIEW$WHEN$WHENEVER$WHERE$WITH$WITHOUT$WORK$" & _
            "WRITE$WRITEDOWN$WRITEUP$XID$YEAR$ZONE$"}, _
        {"PostgreSQL", "$ABORT$ANALYZE$BINARY$CLUSTER$CONSTRAINT$COPY$DO$EXPLAIN$EXTEND$LISTEN$LOAD$LOCK$MOVE$NEW$NONE$NOTIFY$RESET$SETOF$SHOW$UNLISTEN$UNTIL$VACUUM$VERBOSE$C" & _
            "ASE$COALESCE$CROSS$CURRENT$ELSE$END$FALSE$FOREIGN$GLOBAL$GROUP$LOCAL$NULLIF$ORDER$POSITION$PRECISION$TABLE$THEN$TRANSACTION$TRUE$WHEN$ADD$ALL$ALTER$AN" & _
            "D$ANY$AS$ASC$BEGIN$BETWEEN$BOTH$BY$CASCADE$CAST$CHAR$CHARACTER$CHECK$CLOSE$COLLATE$COLUMN$COMMIT$CONSTRAINT$CREATE$CURRENT_DATE$CURRENT_TIME$CURRENT_T" & _
            "IMESTAMP$CURRENT_USER$CURSOR$DECIMAL$DECLARE$DEFAULT$DELETE$DESC$DISTINCT$DROP$EXECUTE$EXISTS$EXTRACT$FETCH$FLOAT$FOR$FROM$FULL$GRANT$HAVING$IN$INNER$" & _
            "INSERT$INTERVAL$INTO$IS$JOIN$LEADING$LEFT$LIKE$LOCAL$NAMES$NATIONAL$NATURAL$NCHAR$NO$NOT$NULL$NUMERIC$ON$OR$OUTER$PARTIAL$PRIMARY$PRIVILEGES$PROCEDURE" & _
            "$PUBLIC$REFERENCES$REVOKE$RIGHT$ROLLBACK$SELECT$SET$SUBSTRING$TO$TRAILING$TRIM$UNION$UNIQUE$UPDATE$USER$USING$VALUES$VARCHAR$VARYING$VIEW$WHERE$WITH$W" & _
            "ORK$"}, _
        {"SQLite", "$_ROWID_$ABORT$ADD$AFTER$ALL$ALTER$ANALYZE$AND$AS$ASC$ATTACH$AUTOINCREMENT$BEFORE$BEGIN$BETWEEN$BY$CASCADE$CASE$CAST$CHECK$COLLATE$COLUMN$COMMIT$CONFL" & _
            "ICT$CONSTRAINT$CREATE$CROSS$CURRENT_DATE$CURRENT_TIME$CURRENT_TIMESTAMP$DATABASE$DEFAULT$DEFERRABLE$DEFERRED$DELETE$DESC$DETACH$DISTINCT$DROP$EACH$ELS" & _
            "E$END$ESCAPE$EXCEPT$EXCLUSIVE$EXISTS$EXPLAIN$FAIL$FOR$FOREIGN$FROM$FULL$GLOB$GROUP$HAVING$IF$IGNORE$IMMEDIATE$IN$INDEX$INDEXED$INITIALLY$INNER$INSERT$" & _
            "INSTEAD$INTERSECT$INTO$IS$ISNULL$JOIN$KEY$LEFT$LIKE$LIMIT$MAIN$MATCH$NATURAL$NOT$NOTNULL$NULL$OF$OFFSET$OID$ON$OR$ORDER$OUTER$PLAN$PRAGMA$PRIMARY$QUER" & _
            "Y$RAISE$REFERENCES$REGEXP$REINDEX$RELEASE$RENAME$REPLACE$RESTRICT$RIGHT$ROLLBACK$ROW$ROWID$SAVEPOINT$SELECT$SET$SQLITE_MASTER$SQLITE_SEQUENCE$SQLITE_T" & _
            "EMP_MASTER$TABLE$TEMP$TEMPORARY$THEN$TO$TRANSACTION$TRIGGER$UNION$UNIQUE$UPDATE$USING$VACUUM$VALUES$VIEW$VIRTUAL$WHEN$WHERE$"} _
    }

    ''' <summary>
    ''' Looks pWord up in the reserved-word list of each database; when it is reserved anywhere, a
    ''' message names the databases. Returns True when reserved in at least one.
    ''' </summary>
    Public Function ReservedWordCheck(ByVal pWord As String) As Boolean
        Dim w As String = "$" & CStr(pWord).Trim.ToUpper & "$"
        Dim DBs As New List(Of String)
        If w = "$$" Then Return False
        For i As Integer = 0 To _予約語一覧.GetLength(0) - 1
            If _予約語一覧(i, 1).Contains(w) Then DBs.Add(_予約語一覧(i, 0))
        Next
        If DBs.Count = 0 Then Return False
        MessageBox.Show("予約語です。" & vbCrLf & vbCrLf & "調査単語=" & pWord & vbCrLf & vbCrLf & "予約語のDB=" & String.Join(", ", DBs), "各DBの予約語の調査", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return True
    End Function

    ''' <summary>
    ''' Alternative statements that fetch the first pRows rows of pSQL, one per SQL dialect, in the
    ''' order to try: SELECT TOP n (Access, SQL Server), … LIMIT n (MySQL, PostgreSQL, SQLite),
    ''' … FETCH FIRST n ROWS ONLY (Oracle 12c, DB2), and ROWNUM &lt;= n (older Oracle).
    ''' </summary>
    Public Function BuildPagedSelects(ByVal pSQL As String, ByVal pRows As Integer) As String()
        Dim s As String = CStr(pSQL).Trim.TrimEnd(";"c).Trim
        If s = "" Then Return New String() {}
        Dim n As String = pRows.ToString()
        Dim lst As New List(Of String)
        Dim m = System.Text.RegularExpressions.Regex.Match(s, "^select(\s+distinct)?\s", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        If m.Success Then
            lst.Add(s.Substring(0, m.Length) & "top " & n & " " & s.Substring(m.Length))
        End If
        lst.Add(s & " limit " & n)
        lst.Add(s & " fetch first " & n & " rows only")
        lst.Add("select * from (" & s & ") where rownum <= " & n)
        Return lst.ToArray()
    End Function

    '**************************************************************************************
    '**  値・件数
    '**************************************************************************************

    ''' <summary>
    ''' First column of the first row pSQL returns (DBNull as ""); Nothing when there is no row;
    ''' -1 on failure (text to pErrMsg when one is passed, otherwise a message box).
    ''' </summary>
    Public Function GetValue(ByVal pCn As OdbcConnection, ByVal pSQL As String, Optional ByRef pErrMsg As Object = Nothing) As Object
        Try
            Using Cmd As New OdbcCommand(pSQL, pCn)
                Using Rd As OdbcDataReader = Cmd.ExecuteReader()
                    If Not Rd.Read() Then Return Nothing
                    If Rd.IsDBNull(0) Then Return ""
                    Return Rd.GetValue(0)
                End Using
            End Using
        Catch ex As Exception
            _エラー通知("SQLの実行に失敗しました。 on ODBCx_GetValue" & vbCrLf & "SQL=" & pSQL, ex, pErrMsg, False)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Number of rows the SELECT pSQL returns (read through), or -1 on failure (text to pErrMsg when
    ''' one is passed, otherwise a message box).
    ''' </summary>
    Public Function GetRecordCount(ByVal pCn As OdbcConnection, ByVal pSQL As String, Optional ByRef pErrMsg As Object = Nothing) As Integer
        Try
            Dim cnt As Integer = 0
            Using Cmd As New OdbcCommand(pSQL, pCn)
                Using Rd As OdbcDataReader = Cmd.ExecuteReader()
                    While Rd.Read()
                        cnt += 1
                    End While
                End Using
            End Using
            Return cnt
        Catch ex As Exception
            _エラー通知("件数の取得に失敗しました。 on ODBCx_GetRecordCount" & vbCrLf & "SQL=" & pSQL, ex, pErrMsg, False)
            Return -1
        End Try
    End Function

    '**************************************************************************************
    '**  出力（Excel / CSV / INSERT文）
    '**************************************************************************************

    ''' <summary>
    ''' Writes the rows of pSQL to Sheet1 of the workbook pXlsFileName through the Excel ODBC driver
    ''' (Create Table Sheet1, then one parameterised Insert per row; an existing file is replaced).
    ''' Returns the rows written, or -1 (text to pErrMsg).
    ''' </summary>
    Public Function SQLToXls(ByVal pCn As OdbcConnection, ByVal pSQL As String, ByVal pXlsFileName As String, _
                             Optional ByRef pErrMsg As Object = Nothing, Optional ByRef pStatusBar As System.Windows.Forms.Label = Nothing) As Integer
        Dim XlsCn As OdbcConnection = Nothing
        Dim cnt As Integer = 0
        Try
            If System.IO.File.Exists(pXlsFileName) Then System.IO.File.Delete(pXlsFileName)
            Using Cmd As New OdbcCommand(pSQL, pCn)
                Using Rd As OdbcDataReader = Cmd.ExecuteReader()
                    XlsCn = New OdbcConnection(Excel接続文字列作成(pXlsFileName))
                    XlsCn.Open()
                    Dim Names As New List(Of String)
                    Dim Defs As New List(Of String)
                    For i As Integer = 0 To Rd.FieldCount - 1
                        Dim nm As String = "[" & Rd.GetName(i).Replace("]", "") & "]"
                        Names.Add(nm)
                        Defs.Add(nm & " " & _Excel列型(Rd.GetFieldType(i)))
                    Next
                    Using XCmd As New OdbcCommand("Create Table Sheet1 (" & String.Join(",", Defs) & ")", XlsCn)
                        XCmd.ExecuteNonQuery()
                    End Using
                    Dim Marks As String = String.Join(",", Enumerable.Repeat("?", Rd.FieldCount))
                    Using ICmd As New OdbcCommand("Insert Into [Sheet1] (" & String.Join(",", Names) & ") Values (" & Marks & ")", XlsCn)
                        cnt = _行複写(Rd, ICmd, pStatusBar)
                    End Using
                End Using
            End Using
            Return cnt
        Catch ex As Exception
            _エラー通知("エクセル出力に失敗しました。 on ODBCx_SQLToXls" & vbCrLf & "SQL=" & pSQL & vbCrLf & "File=" & pXlsFileName, ex, pErrMsg, True)
            Return -1
        Finally
            If XlsCn IsNot Nothing Then XlsCn.Dispose()
        End Try
    End Function

    Private Function _Excel列型(ByVal t As Type) As String
        Select Case Type.GetTypeCode(t)
            Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Byte, TypeCode.SByte, TypeCode.UInt16, TypeCode.UInt32
                Return "long"
            Case TypeCode.Decimal, TypeCode.Double, TypeCode.Single
                Return "float"
            Case TypeCode.DateTime
                Return "datetime"
            Case Else
                Return "char(255)"
        End Select
    End Function

    ''' <summary>
    ''' Writes pSQL's rows to pCsvFileName (in the system encoding, which the program's CSV import reads: Shift_JIS on Japanese Windows): a header line of column names, then one line
    ''' per row, each value in double quotes ("" inside). Returns the rows written, or -1 (text to
    ''' pErrMsg).
    ''' </summary>
    Public Function SQLToCsv(ByVal pCn As OdbcConnection, ByVal pSQL As String, ByVal pCsvFileName As String, _
                             Optional ByRef pErrMsg As Object = Nothing, Optional ByRef pStatusBar As System.Windows.Forms.Label = Nothing) As Integer
        Dim cnt As Integer = 0
        Try
            Using Cmd As New OdbcCommand(pSQL, pCn)
                Using Rd As OdbcDataReader = Cmd.ExecuteReader()
                    Using Wr As New System.IO.StreamWriter(pCsvFileName, False, System.Text.Encoding.Default)
                        Dim Vals(Rd.FieldCount - 1) As String
                        For i As Integer = 0 To Rd.FieldCount - 1
                            Vals(i) = _CSV項目(Rd.GetName(i))
                        Next
                        Wr.Write(String.Join(",", Vals) & vbCrLf)
                        While Rd.Read()
                            For i As Integer = 0 To Rd.FieldCount - 1
                                Vals(i) = _CSV項目(If(Rd.IsDBNull(i), "", _値文字列(Rd.GetValue(i))))
                            Next
                            Wr.Write(String.Join(",", Vals) & vbCrLf)
                            cnt += 1
                            _状態表示(pStatusBar, cnt)
                        End While
                    End Using
                End Using
            End Using
            Return cnt
        Catch ex As Exception
            _エラー通知("CSV出力に失敗しました。 on ODBCx_SQLToCsv" & vbCrLf & "SQL=" & pSQL & vbCrLf & "File=" & pCsvFileName, ex, pErrMsg, True)
            Return -1
        End Try
    End Function

    Private Function _CSV項目(ByVal s As String) As String
        Return """" & s.Replace("""", """""") & """"
    End Function

    Private Function _値文字列(ByVal v As Object) As String
        If TypeOf v Is DateTime Then Return CType(v, DateTime).ToString("yyyy/MM/dd HH:mm:ss")
        Return Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Writes one "Insert Into T (cols) Values (…);" line per row of pSQL to pOutFileName, T being
    ''' the table named in pSQL. pFlags lists digit options as written by the export form:
    ''' 1 = start each statement with the column list, 2 = escape \ as \\ (MySQL), 4 = keep line
    ''' breaks inside values (otherwise they become a space). Text and dates are quoted with ' ('').
    ''' pEncoding names the file encoding ("" = Shift_JIS). pX is not used. Returns the rows, or -1.
    ''' </summary>
    Public Function SQLToInsertText(ByVal pCn As OdbcConnection, ByVal pSQL As String, ByVal pOutFileName As String, ByVal pX As String, _
                                    ByVal pFlags As Integer, Optional ByRef pErrMsg As Object = Nothing, _
                                    Optional ByRef pStatusBar As System.Windows.Forms.Label = Nothing, Optional ByVal pEncoding As String = "") As Integer
        Dim cnt As Integer = 0
        Dim F As String = pFlags.ToString()
        Dim 列名付 As Boolean = F.Contains("1")
        Dim 円変換 As Boolean = F.Contains("2")
        Dim 改行残 As Boolean = F.Contains("4")
        Try
            Dim Enc As System.Text.Encoding = If(CStr(pEncoding).Trim = "", System.Text.Encoding.GetEncoding("shift_jis"), System.Text.Encoding.GetEncoding(CStr(pEncoding).Trim))
            Dim Tbl As String = _SQLテーブル名(pSQL)
            Using Cmd As New OdbcCommand(pSQL, pCn)
                Using Rd As OdbcDataReader = Cmd.ExecuteReader()
                    Using Wr As New System.IO.StreamWriter(pOutFileName, False, Enc)
                        Dim Names(Rd.FieldCount - 1) As String
                        For i As Integer = 0 To Rd.FieldCount - 1
                            Names(i) = Rd.GetName(i)
                        Next
                        Dim Head As String = "Insert Into " & Tbl & If(列名付, " (" & String.Join(",", Names) & ")", "") & " Values ("
                        While Rd.Read()
                            Dim Vals(Rd.FieldCount - 1) As String
                            For i As Integer = 0 To Rd.FieldCount - 1
                                If Rd.IsDBNull(i) Then
                                    Vals(i) = "NULL"
                                Else
                                    Dim v As Object = Rd.GetValue(i)
                                    Select Case Type.GetTypeCode(v.GetType())
                                        Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Byte, TypeCode.SByte, TypeCode.Decimal, TypeCode.Double, TypeCode.Single
                                            Vals(i) = _値文字列(v)
                                        Case TypeCode.Boolean
                                            Vals(i) = If(CBool(v), "1", "0")
                                        Case Else
                                            Dim s As String = _値文字列(v).Replace("'", "''")
                                            If 円変換 Then s = s.Replace("\", "\\")
                                            If Not 改行残 Then s = s.Replace(vbCrLf, " ").Replace(vbLf, " ").Replace(vbCr, " ")
                                            Vals(i) = "'" & s & "'"
                                    End Select
                                End If
                            Next
                            Wr.Write(Head & String.Join(",", Vals) & ");" & vbCrLf)
                            cnt += 1
                            _状態表示(pStatusBar, cnt)
                        End While
                    End Using
                End Using
            End Using
            Return cnt
        Catch ex As Exception
            _エラー通知("INSERT文出力に失敗しました。 on ODBCx_SQLToInsertText" & vbCrLf & "SQL=" & pSQL & vbCrLf & "File=" & pOutFileName, ex, pErrMsg, True)
            Return -1
        End Try
    End Function

    '**************************************************************************************
    '**  Excel 読込
    '**************************************************************************************

    ''' <summary>
    ''' Sheet names of the workbook pXlsFileName (its tables through the Excel ODBC driver, SQLTables).
    ''' pXlsVer / pXlsType (8, 12 / 4, 12) are not needed by the ODBC driver, which picks the format
    ''' by extension. Returns the count, or -1.
    ''' </summary>
    Public Function GetXlsSheetNames(ByVal pXlsFileName As String, ByVal pXlsVer As Integer, ByVal pXlsType As Integer, ByRef pSheetNames() As String) As Integer
        ReDim pSheetNames(-1)
        Try
            Dim Lst() As atODBCSchemaTableType = Nothing
            Dim Err As Object = ""
            If GetTableList(Excel接続文字列作成(pXlsFileName), Lst, "", Err, True) < 0 Then Return -1
            pSheetNames = (From t In Lst Select t.TableName).ToArray()
            Return pSheetNames.Length
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Copies the sheet pSheetName ("Sheet1$" or a table name) of pXlsFileName into the table
    ''' pTableName on pCn: the table is created (every column as text, VARCHAR(255)) when it does not
    ''' exist, then each sheet row is inserted with parameters. pHDR: the first row holds column names
    ''' (otherwise F1, F2, …). pXlsVer / pXlsType / pX are not needed by the ODBC driver. Returns the
    ''' rows inserted, or -1 (text to pErrMsg).
    ''' </summary>
    Public Function XlsToDB(ByVal pCn As OdbcConnection, ByVal pTableName As String, ByVal pXlsFileName As String, ByVal pSheetName As String, _
                            ByVal pXlsVer As Integer, ByVal pHDR As Boolean, ByVal pXlsType As Integer, ByVal pX As Boolean, _
                            Optional ByRef pErrMsg As Object = Nothing, Optional ByRef pStatusBar As System.Windows.Forms.Label = Nothing) As Integer
        Dim XlsCn As OdbcConnection = Nothing
        Dim cnt As Integer = 0
        Try
            Dim CnStr As String = Excel接続文字列作成(pXlsFileName) & "HDR=" & If(pHDR, "Yes", "No") & ";"
            XlsCn = New OdbcConnection(CnStr)
            XlsCn.Open()
            Dim Sheet As String = CStr(pSheetName).Trim
            If Not Sheet.StartsWith("[") Then Sheet = "[" & Sheet & "]"
            Using XCmd As New OdbcCommand("select * from " & Sheet, XlsCn)
                Using Rd As OdbcDataReader = XCmd.ExecuteReader()
                    Dim Names As New List(Of String)
                    For i As Integer = 0 To Rd.FieldCount - 1
                        Names.Add("[" & If(pHDR, Rd.GetName(i), "F" & (i + 1).ToString()).Replace("]", "") & "]")
                    Next
                    If Not _テーブル有無(pCn, pTableName) Then
                        Using CCmd As New OdbcCommand("Create Table " & pTableName & " (" & String.Join(",", Names.Select(Function(n) n & " VARCHAR(255)")) & ")", pCn)
                            CCmd.ExecuteNonQuery()
                        End Using
                    End If
                    Dim Marks As String = String.Join(",", Enumerable.Repeat("?", Rd.FieldCount))
                    Using ICmd As New OdbcCommand("Insert Into " & pTableName & " (" & String.Join(",", Names) & ") Values (" & Marks & ")", pCn)
                        cnt = _行複写(Rd, ICmd, pStatusBar)
                    End Using
                End Using
            End Using
            Return cnt
        Catch ex As Exception
            _エラー通知("エクセル読込に失敗しました。 on ODBCx_XlsToDB" & vbCrLf & "File=" & pXlsFileName & vbCrLf & "Sheet=" & pSheetName, ex, pErrMsg, True)
            Return -1
        Finally
            If XlsCn IsNot Nothing Then XlsCn.Dispose()
        End Try
    End Function

    Private Function _テーブル有無(ByVal pCn As OdbcConnection, ByVal pTableName As String) As Boolean
        Try
            Using Cmd As New OdbcCommand("select * from " & pTableName & " where 1=0", pCn)
                Using Rd As OdbcDataReader = Cmd.ExecuteReader()
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '**************************************************************************************
    '**  共通
    '**************************************************************************************

    ''' <summary>
    ''' Inserts every row of pRd through pInsert (one "?" per column); returns the rows inserted.
    ''' </summary>
    Private Function _行複写(ByVal pRd As OdbcDataReader, ByVal pInsert As OdbcCommand, ByVal pStatusBar As System.Windows.Forms.Label) As Integer
        Dim cnt As Integer = 0
        While pRd.Read()
            pInsert.Parameters.Clear()
            For i As Integer = 0 To pRd.FieldCount - 1
                pInsert.Parameters.AddWithValue("?", pRd.GetValue(i))
            Next
            pInsert.ExecuteNonQuery()
            cnt += 1
            _状態表示(pStatusBar, cnt)
        End While
        Return cnt
    End Function

    Private Sub _状態表示(ByVal pStatusBar As System.Windows.Forms.Label, ByVal pCnt As Integer)
        If pStatusBar IsNot Nothing AndAlso pCnt Mod 100 = 0 Then
            pStatusBar.Text = "処理中 件数=" & pCnt
            pStatusBar.Refresh()
        End If
    End Sub

    ' Failure text goes to pErrMsg when one is passed; a message box is shown only when pBatFg is False
    ' and no pErrMsg was passed.
    Private Sub _エラー通知(ByVal pMsg As String, ByVal ex As Exception, ByRef pErrMsg As Object, ByVal pBatFg As Boolean)
        Dim AMsg As String = pMsg & vbCrLf & ex.Message
        If Not IsNothing(pErrMsg) Then
            pErrMsg = AMsg
        ElseIf pBatFg = False Then
            MsgBox(AMsg)
        End If
    End Sub

End Class
