Imports System.Data.Odbc

''' <summary>
''' DB へ アクセスするクラスで、ODBC で処理する
''' </summary>
''' <remarks></remarks>
Public Class KeyValueStore

    '------------------------------------------------------------------------------------
    '   定数定義
    '------------------------------------------------------------------------------------
    Public Const RecordLimit As Integer = 25
    ''' <summary> 配列文字列一つから次の文字列へのマーカー</summary>
    Public Const Marker As String = "~!"

    '===================================================================================
    '   パブリック変数定義
    '===================================================================================
    Public Current As KeyValueRecord

    '-----------------------------------------------------------------------------------
    '   プライベート定数定義
    '-----------------------------------------------------------------------------------
    Protected Const ColumnList As String = "(使用目的,入力項目ID,Key名称,名称,使用日時,区分,ST901_予備1,ST901_予備2,ST901_予備3,ST901_予備4,ST901_予備5,ST901_予備6,ST901_予備7,ST901_予備8,ST901_予備9,ST901_予備10,ST901_予備11,ST901_予備12,ST901_予備13,ST901_予備14,ST901_予備15,ST901_予備16,ST901_予備17,ST901_予備18,ST901_予備19)"
    Protected Const DoubleQuote As String = """"
    Protected Const SingleQuote As String = "'"
    Protected Const Comma As String = ","


    '-----------------------------------------------------------------------------------
    '   プライベート変数定義
    '-----------------------------------------------------------------------------------
    Protected Connection As OdbcConnection = Nothing
    ''' <summary>
    ''' Command behind the forward-only reader used by OpenReader and ReadNext. ExecuteReader makes
    ''' a new one for each query, and CloseReaderSafely disposes it.
    ''' </summary>
    Protected ReadCommand As OdbcCommand = Nothing
    Protected Reader As OdbcDataReader = Nothing
    ''' <summary>
    ''' Target of every insert, update, delete, count and scalar call, and of QueryRecords and
    ''' QuerySingle. With the connection-object constructors it is the same object as Connection;
    ''' with the string constructors it is a second connection opened from the same string.
    ''' </summary>
    Protected WriteConnection As OdbcConnection = Nothing
    ''' <summary>
    ''' One command object shared by all non-reader operations. Each call overwrites its CommandText
    ''' before executing, so two of those calls must not run at once on one instance. It is bound to
    ''' the open transaction in OpenTransaction, so everything sent through it joins that
    ''' transaction.
    ''' </summary>
    Protected WriteCommand As OdbcCommand = Nothing
    ''' <summary>
    ''' Last SELECT text built by ExecuteReader. It is kept so the failure message can show the
    ''' statement that was actually sent.
    ''' </summary>
    Protected LastSql As String = ""            '   読込用                 SQL文字列
    ''' <summary>
    ''' Set at the end of a successful Close so that a second call does nothing. If an exception
    ''' escapes inside Close, this stays False and a later Close tries again.
    ''' </summary>
    Protected IsClosed As Boolean = False
    ''' <summary>
    ''' True only when a string constructor opened the connections itself. CloseConnections closes
    ''' and disposes them only in that case, so a connection passed in by the caller stays open.
    ''' </summary>
    Protected OwnsConnections As Boolean = False    '   Cn  への OdbcConnectionのクローズ をする場合、True
    Protected Transaction As OdbcTransaction = Nothing
    ''' <summary>
    ''' Guards the transaction methods. Begin returns 0 when this is already set, and Commit and
    ''' Rollback return 0 when it is not. Close commits automatically while it is True.
    ''' </summary>
    Protected InTransaction As Boolean = False
    Protected Table As String = "ST901"
    ''' <summary>
    ''' True only between a successful ReadNextRow and the next write, delete or reader close.
    ''' UpdateChanged and DeleteLoaded refuse to run while it is False.
    ''' </summary>
    Protected IsLoaded As Boolean
    ''' <summary>
    ''' Snapshot of the row as last read by ReadNextRow. UpdateChangedFields diffs Current against
    ''' it, and its three key columns form the WHERE clause for UpdateChangedFields and
    ''' DeleteLoadedRow.
    ''' </summary>
    Protected Loaded As KeyValueRecord = Nothing
    ''' <summary>
    ''' Snapshot for the record-passing API. QuerySingle, InsertRecord, UpdateFromSaved and
    ''' UpsertRecord set it, and the delete methods clear it. As a Structure field it starts with
    ''' all strings Nothing, which is what UpdateFromSaved tests for.
    ''' </summary>
    Protected Saved As KeyValueRecord = Nothing
    Protected SelectModeCode As Integer = 1
    Protected UpdateModeCode As Integer = 1
    ''' <summary>
    ''' Every piece of SQL text passes through this helper, for trimming values to column width,
    ''' completing SELECTs and reading connection strings.
    ''' </summary>
    Private Builder As ClsAtCom = New ClsAtCom()

    ''' <summary>
    ''' テーブル情報を考慮して、クラスを呼び出す
    ''' </summary>
    ''' <param name="cn">オープンされた OdbcConnection  が渡される</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef cn As OdbcConnection)
        ' Reads and writes share the caller's connection. Because of that, ExecuteReader can
        ' attach the open transaction to the reader command.
        Connection = cn
        WriteConnection = cn
        ' Blanks Current and Loaded and creates WriteCommand on the write connection; the status
        ' it returns is not checked here.
        Dim iRet As Integer = ResetState()      '   update 用 sql 生成
    End Sub

    ''' <summary>
    ''' テーブル情報を考慮して、クラスを呼び出す
    ''' </summary>
    ''' <param name="cn">オープンされた OdbcConnection  が渡される</param>
    ''' <param name="asCNInf">デフォルトの、”ST901”を、この文字列に入れ替える。</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef cn As OdbcConnection, ByVal asCNInf As String)
        ' A blank or all-space name keeps the default table "ST901"; any other value is trimmed
        ' and used in every statement this class builds.
        If Not asCNInf.Trim = "" Then
            Table = asCNInf.Trim
        End If
        Connection = cn
        WriteConnection = cn
        Dim iRet As Integer = ResetState()      '   update 用 sql 生成
    End Sub


    ''' <summary>
    ''' この時点で、DBオープンを行う。
    ''' </summary>
    ''' <param name="cnstr">接続文字列</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal cnstr As String)
        Dim iRet As Integer = 0

        ' Opens two separate connections from the same string. Reader queries therefore run on
        ' Connection and never join a transaction begun on WriteConnection, because ExecuteReader
        ' compares the two objects. The returned statuses are not checked.
        iRet = OpenConnection(Connection, cnstr)
        iRet = OpenConnection(WriteConnection, cnstr)

        iRet = ResetState()     '   update 用 sql 生成
        ' Set after opening, so CloseConnections releases both connections that were opened here.
        OwnsConnections = True  ' Close で、cn の Closeを行なう。
    End Sub


    ''' <summary>
    ''' この時点で、DBオープンを行う。
    ''' </summary>
    ''' <param name="cnstr">   接続文字列</param>
    ''' <param name="asCNInf"> デフォルトの、”ST901”を、この文字列に入れ替える。</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal cnstr As String, ByVal asCNInf As String)
        ' Same blank-name rule as the other overload: only a non-blank trimmed value replaces
        ' "ST901".
        If Not asCNInf.Trim = "" Then
            Table = asCNInf.Trim
        End If
        Dim iRet As Integer = 0

        iRet = OpenConnection(Connection, cnstr)
        iRet = OpenConnection(WriteConnection, cnstr)

        iRet = ResetState()                                         '   update 用 sql 生成
        ' Only this constructor pair opens connections, so only they hand ownership to Close.
        OwnsConnections = True                                      ' 自分が Openしたものだけ、Close 
    End Sub



    ''' <summary>
    ''' ２重に呼ばれることも考えられるので、Close 関数　を作成。
    ''' </summary>
    Public Overridable Sub Close(Optional ByVal bolOdbc As Boolean = False)
        ' The outer Try discards any error from the shutdown steps, so Close never throws to its
        ' caller.
        Try
            ' 複数回 Close 禁止
            If Not IsClosed Then

                ' DBオープン時、トランザクション行っていれば
                ' 自動コミットする為。
                If InTransaction Then
                    Try
                        ' A transaction still open at close is committed, not rolled back. A
                        ' commit failure is shown in a message box and the rest of the shutdown
                        ' still runs.
                        CommitTransaction2()
                    Catch ex As Exception
                        Call MsgBox("コミットに失敗しました on Close Table=ST901  " & vbCrLf & ex.ToString)
                    End Try
                End If

                '   データリーダーのクローズ　を行う。
                If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then Reader.Close()
                ' The reader command is disposed here as well as in CloseReaderSafely; the write
                ' command follows, then the connections if this instance owns them.
                If ReadCommand IsNot Nothing Then ReadCommand.Dispose()

                If WriteCommand IsNot Nothing Then WriteCommand.Dispose()

                '   DBクローズ、コマンド破棄
                CloseConnections()
            End If
            ' Reached on both paths of the If, so a repeated Close after a clean shutdown skips
            ' every step above.
            IsClosed = True

        Catch ex As Exception
        End Try
    End Sub


    '-----------------------------------------------------------------------------------
    '   プロパティ定義
    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' テーブル名
    ''' </summary>
    ''' <remarks></remarks>
    Public Property TableName() As String
        Get
            ' Returns the trimmed table name used when building every statement.
            Return Me.Table
        End Get
        Set(ByVal value As String)
            ' Same blank-name rule as the constructors. Changing the name affects only statements
            ' built afterwards; an open reader keeps its query.
            If Not value.Trim = "" Then
                Me.Table = value.Trim
            End If
        End Set
    End Property

    Public Property SelectMode() As Integer
        Get
            Return Me.SelectModeCode
        End Get
        Set(ByVal value As Integer)
            Me.SelectModeCode = value
        End Set
    End Property
    Public Property UpdateMode() As Integer
        Get
            Return Me.UpdateModeCode
        End Get
        Set(ByVal value As Integer)
            Me.UpdateModeCode = value
        End Set
    End Property


    ''' <summary>
    ''' Blanks Current and Loaded and clears IsLoaded. An existing WriteCommand is kept, because
    ''' CreateWriteCommand only builds one when the field is Nothing.
    ''' </summary>
    Public Sub Reinitialize()
        ResetState()
    End Sub

    ''' <summary>
    ''' Public so callers can drop the connections without marking the instance closed. It does
    ''' nothing when the connections were passed in by the caller.
    ''' </summary>
    Public Sub CloseConnections()
        If OwnsConnections Then
            If Connection IsNot Nothing AndAlso Connection.State <> ConnectionState.Closed Then Connection.Close()
            If Connection IsNot Nothing Then Connection.Dispose()
            If WriteConnection IsNot Nothing AndAlso WriteConnection.State <> ConnectionState.Closed Then WriteConnection.Close()
            If WriteConnection IsNot Nothing Then WriteConnection.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Starts the cursor pattern: OpenReader returns 1 when rows exist, then ReadNext is called
    ''' until it returns 0. Each ReadNext loads the row into both Current and Loaded.
    ''' </summary>
    Public Function OpenReader(ByRef asSQL As String) As Integer
        Return ExecuteReader(asSQL)
    End Function
    Public Function ReadNext() As Integer
        Return ReadNextRow()
    End Function
    ''' <summary>
    ''' Closes the reader early and blanks Current and Loaded, the same as reaching the end of the
    ''' rows.
    ''' </summary>
    Public Function CloseReader() As Integer
        Return CloseReaderSafely()
    End Function

    ''' <summary>
    ''' 指定Whereに該当する数（件数）を取得する
    ''' </summary>
    ''' <param name="asWhere"></param>
    ''' <returns>-1 = Error</returns>
    ''' <remarks></remarks>
    Public Function CountRecords(ByVal asWhere As String) As Integer
        ' Returns the count, 0 when the count is NULL, or -1 after showing a message box on
        ' failure.
        Return CountBySql(asWhere)
    End Function

    Public Function InsertCurrent() As Integer
        ' Inserts Current without checking IsLoaded or whether the key exists. Saved is left
        ' unchanged.
        Return InsertRow(Current)
    End Function

    ''' <summary>
    ''' Applies the edits made to Current since the last ReadNext. It returns 0 without touching the
    ''' database when all 25 fields still match Loaded, and otherwise returns the affected row count
    ''' from UpdateChangedFields.
    ''' </summary>
    Public Function UpdateChanged() As Integer
        ' Loaded is only meaningful after ReadNextRow. Without this check the diff would run
        ' against a blank record and the WHERE clause would match empty keys.
        If IsLoaded = False Then
            Call MsgBox("読み込み動作の前に、アップデートをしようとしています。 ST901.Update")
            Return -1
        End If

        ' Each nested If compares one field. Reaching the Return 0 at the centre needs all 25 to
        ' be equal; the first difference falls through to the UPDATE.
        If Current.Purpose = Loaded.Purpose Then
            If Current.InputItemId = Loaded.InputItemId Then
                If Current.KeyName = Loaded.KeyName Then
                    If Current.Name = Loaded.Name Then
                        If Current.UsedAt = Loaded.UsedAt Then
                            If Current.Category = Loaded.Category Then
                                If Current.Reserved1 = Loaded.Reserved1 Then
                                    If Current.Reserved2 = Loaded.Reserved2 Then
                                        If Current.Reserved3 = Loaded.Reserved3 Then
                                            If Current.Reserved4 = Loaded.Reserved4 Then
                                                If Current.Reserved5 = Loaded.Reserved5 Then
                                                    If Current.Reserved6 = Loaded.Reserved6 Then
                                                        If Current.Reserved7 = Loaded.Reserved7 Then
                                                            If Current.Reserved8 = Loaded.Reserved8 Then
                                                                If Current.Reserved9 = Loaded.Reserved9 Then
                                                                    If Current.Reserved10 = Loaded.Reserved10 Then
                                                                        If Current.Reserved11 = Loaded.Reserved11 Then
                                                                            If Current.Reserved12 = Loaded.Reserved12 Then
                                                                                If Current.Reserved13 = Loaded.Reserved13 Then
                                                                                    If Current.Reserved14 = Loaded.Reserved14 Then
                                                                                        If Current.Reserved15 = Loaded.Reserved15 Then
                                                                                            If Current.Reserved16 = Loaded.Reserved16 Then
                                                                                                If Current.Reserved17 = Loaded.Reserved17 Then
                                                                                                    If Current.Reserved18 = Loaded.Reserved18 Then
                                                                                                        If Current.Reserved19 = Loaded.Reserved19 Then
                                                                                                            Return 0
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' At least one field differs here, so a SET list is built from only the changed columns.
        Return UpdateChangedFields()
    End Function


    Public Function Save() As Integer
        ' Decides between insert and full update by counting rows with Current's trimmed keys,
        ' then returns that call's result or -1 when the count fails.
        Return SaveCurrent()
    End Function

    Public Function DeleteLoaded() As Integer
        ' IsLoaded is cleared after every successful write or delete, so a row can be deleted
        ' through this method once per read.
        If Me.IsLoaded = False Then
            Call MsgBox("読込操作を行なっていないので、削除できません。" & vbCrLf & "又は、既に、削除済みです。")
            Return -1
        End If

        ' The DELETE matches on Loaded's keys, not Current's, so edits to the key fields of
        ' Current do not change which row is removed.
        Return DeleteLoadedRow()
    End Function


    Public Function BeginTransaction() As Integer
        ' Returns 1 when a transaction starts, 0 when one is already open (the open one is kept),
        ' and -1 when BeginTransaction throws; no message box is shown.
        Return OpenTransaction()
    End Function
    Public Function CommitTransaction() As Integer
        ' Returns 1 after committing or 0 when nothing is open. A commit exception is not caught
        ' and reaches the caller.
        Return CommitTransaction2()
    End Function
    Public Function RollbackTransaction() As Integer
        ' Returns 1 after rolling back or 0 when nothing is open. A rollback exception reaches the
        ' caller.
        Return RollbackTransaction2()
    End Function

    ''' <summary>
    ''' Copies a caller's record into Current and forgets the read snapshot. After this,
    ''' UpdateChanged refuses to run until a new ReadNext, and Save or InsertCurrent must be used
    ''' instead.
    ''' </summary>
    Public Sub SetCurrent(ByRef aData As KeyValueRecord)
        ResetRecord(Loaded)
        IsLoaded = False
        CopyRecord(aData, Current)
    End Sub

    Public Sub RestoreCurrent()
        ' Discards edits to Current by copying Loaded back. After the reader has been closed,
        ' Loaded is blank, so Current becomes blank too.
        CopyRecord(Loaded, Current)
    End Sub

    Public Function ExistsBySql(ByVal asSQL As String) As Integer
        ' The SQL must return one numeric scalar, such as count(*). A value of 3 gives 1, and 0
        ' gives 0; a failure shows a message box and gives -1.
        Return QueryExists(asSQL)
    End Function

    Public Function Exists(ByVal asT1 As String, ByVal asT2 As String, ByVal asT3 As String) As Integer
        ' Takes the three key values in table order (使用目的, 入力項目ID, Key名称). Each is trimmed and
        ' width-limited before the count query.
        Return ExistsByKeys(asT1, asT2, asT3)
    End Function

    ''' <summary>
    ''' On success the inserted record becomes Saved, so a later UpdateFromSaved sends only the
    ''' fields changed since this insert. KeyValueRecord is a Structure, so the assignment copies
    ''' its fields.
    ''' </summary>
    Public Function InsertRecord(ByRef aData As KeyValueRecord) As Integer
        Dim iRet As Integer = InsertRow(aData)
        If iRet > 0 Then
            Saved = aData
        End If
        Return iRet
    End Function

    Public Function UpdateRecord(ByRef aData As KeyValueRecord) As Integer
        ' Overwrites every column of the row whose trimmed keys match aData and returns the
        ' affected count (0 when no row matched). Saved is not changed.
        Return UpdateRow(aData)
    End Function

    Public Function SaveRecord(ByRef aData As KeyValueRecord) As Integer
        ' Insert when the key is absent, full update when present, -1 when the existence check
        ' fails; Saved is not changed.
        Return SaveRow(aData)
    End Function

    ''' <summary>
    ''' Saves each element in order and stops at the first failure with -1. Elements saved before
    ''' the failure stay written unless a transaction is open and the caller rolls back. On success
    ''' it returns the array length, so an empty array gives 0.
    ''' </summary>
    Public Function SaveRecords(ByRef aary() As KeyValueRecord) As Integer
        Dim i As Integer
        Dim iRet As Integer
        For i = 0 To aary.Length - 1
            iRet = SaveRow(aary(i))
            If iRet < 0 Then
                Return -1
            End If
        Next
        Return aary.Length
    End Function

    Public Function ExecuteSql(ByVal asSQL As String) As Integer
        Dim iRet As Integer
        Dim strMsg As String = ""
        iRet = 0
        ' Runs any non-query SQL on the write command, inside the open transaction if there is
        ' one. Statements that report no row count come back as 0, and -1 means the statement
        ' threw.
        iRet = ExecuteNonQuery(asSQL, strMsg)
        If iRet < 0 Then
            Call MsgBox(strMsg)
        End If
        Return iRet
    End Function

    Public Function ExecuteSql(ByVal asSQL As String, ByRef asErr As String) As Integer
        ' Same execution, but the failure text goes to asErr and no message box appears; asErr is
        ' set to an empty string on success.
        Return ExecuteNonQuery(asSQL, asErr)
    End Function

    Public Function LoadByKeys(ByVal asT1 As String, ByVal asT2 As String, ByVal asT3 As String, ByRef aData As KeyValueRecord) As Integer
        Dim iRet As Integer
        Dim strSQL As String = ""

        ' "select *" lets MapRecord find every column by name.
        strSQL = "select * from " & Me.Table & " "
        ' Keys are trimmed before being limited to the key column widths 100, 250 and 250, the
        ' same way the write methods build their WHERE clauses.
        strSQL = strSQL & " where 使用目的 = '" & Builder.atCutStringSQL(asT1.Trim, 100, False) & "'"
        strSQL = strSQL & "   and 入力項目ID = '" & Builder.atCutStringSQL(asT2.Trim, 250, False) & "'"
        strSQL = strSQL & "   and Key名称 = '" & Builder.atCutStringSQL(asT3.Trim, 250, False) & "'"

        ' Returns 0 when no row matches, in which case aData and Saved are untouched. It returns 1
        ' when the first row was copied into aData and Saved, and -1 on failure.
        iRet = QuerySingle(strSQL, aData)

        Return iRet
    End Function

    Public Function LoadBySql(ByVal asSQL As String, ByRef aData As KeyValueRecord) As Integer
        ' The caller's SQL should return the table's columns by their names. Any column it leaves
        ' out stays "" or 0 in aData because of MapRecord's error handling.
        Return QuerySingle(asSQL, aData)
    End Function

    Public Function UpdateFromSaved(ByRef aData As KeyValueRecord) As Integer
        ' Saved keys are Nothing only before any QuerySingle, InsertRecord or upsert, or after a
        ' delete with bolClear. ResetRecord's "" values pass this check.
        If Saved.Purpose Is Nothing OrElse Saved.InputItemId Is Nothing OrElse Saved.KeyName Is Nothing Then
            Call MessageBox.Show("アップデート前に、データをゲットして下さい。 on ST901.UpdateSQL", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        ' The SET list holds only fields where aData differs from Saved, and the WHERE clause uses
        ' Saved's keys. Changing a key field in aData therefore re-keys the stored row.
        Dim iRet As Integer = UpdateChangedRow(aData, Saved)
        ' Only a nonzero affected count advances the snapshot. A diff with no changes returns 0
        ' and keeps the previous Saved.
        If iRet > 0 Then
            Saved = aData
        End If
        Return iRet
    End Function

    Public Function UpsertRecord(ByVal aData As KeyValueRecord) As Integer
        ' Inserts when no row has aData's keys. Otherwise it diffs against Saved, which fails with
        ' -1 and a message box when nothing has been loaded yet.
        Dim iRet As Integer = UpsertRow(aData, Saved)
        If iRet > 0 Then
            Saved = aData
        End If
        Return iRet
    End Function

    Public Function DeleteRecord(ByVal aData As KeyValueRecord, Optional ByVal bolClear As Boolean = True) As Integer
        Dim iRet As Integer = DeleteRow(aData)
        ' A positive count means at least one row went. With bolClear left True, Saved is then
        ' reset to all-Nothing, which blocks UpdateFromSaved until the next load.
        If iRet > 0 And bolClear Then
            Saved = Nothing
        End If
        Return iRet
    End Function

    Public Function DeleteByKeys(ByVal asT1 As String, ByVal asT2 As String, ByVal asT3 As String, Optional ByVal bolClear As Boolean = True) As Integer
        ' Deletes by three loose key values instead of a record, with the same trimming and the
        ' same Saved-clearing rule as DeleteRecord.
        Dim iRet As Integer = RemoveByKeys(asT1, asT2, asT3)
        If iRet > 0 And bolClear Then
            Saved = Nothing
        End If
        Return iRet
    End Function

    Public Function GetScalar(ByVal asSQL As String, Optional ByVal iType As Integer = 1, Optional ByRef asErr As String = Nothing) As Object
        ' ExecuteScalar gives Nothing when the query returns no rows and DBNull when the first
        ' value is NULL. Only Nothing is replaced below: iType 1 gives "", 2 gives 0, and any
        ' other value returns Nothing. A NULL column comes back as DBNull.
        Dim oRet As Object = GetScalarSql(asSQL, asErr)
        If IsNothing(oRet) Then
            ' The same Nothing replacement follows an exception, because GetScalarSql returns
            ' Nothing from its Catch; asErr tells the two cases apart.
            Select Case iType
                Case 2
                    Return 0
                Case 1
                    Return ""
                Case Else
                    Return oRet
            End Select
        End If
        Return oRet
    End Function

    Public Function GetValue(ByVal asField As String, ByVal asT1 As String, ByVal asT2 As String, ByVal asT3 As String, Optional ByVal iType As Integer = 1, Optional ByRef asErr As String = Nothing) As Object
        ' Reads one column, named by asField, from the row with the given keys. A missing row
        ' triggers the same iType default as GetScalar, and a NULL value comes back as DBNull.
        Dim oRet As Object = GetValueByKeys(asField, asT1, asT2, asT3, asErr)
        If IsNothing(oRet) Then
            Select Case iType
                Case 2
                    Return 0
                Case 1
                    Return ""
                Case Else
                    Return oRet
            End Select
        End If
        Return oRet
    End Function

    Public Sub ClearRecord(ByRef aData As KeyValueRecord)
        ' Sets strings to "" and Category to 0. This is unlike a new KeyValueRecord, whose strings
        ' are Nothing.
        ResetRecord(aData)
    End Sub

    Public Sub ClearRecords(ByRef aary() As KeyValueRecord)
        Dim i As Integer = 0
        For i = 0 To aary.Length - 1
            ' Blanks each element in place; the array itself keeps its length.
            ResetRecord(aary(i))
        Next
    End Sub

    ''' <summary>構造体へセット</summary>
    Public Sub ReadRecord(ByRef aDtr As OdbcDataReader, ByRef aData As KeyValueRecord)
        ' Lets a caller map rows from its own reader with the same column-name and NULL rules used
        ' internally.
        MapRecord(aDtr, aData)
    End Sub

    ''' <summary>SQL文を直接指定　での取得</summary>
    Public Function LoadRecords(ByVal asSQL As String, ByRef aary() As KeyValueRecord, Optional ByRef asErr As String = Nothing) As Integer
        ' Runs the caller's SQL and returns one record per row. It returns the row count, 0 when
        ' empty, or -1 on failure; see QueryRecords for how the array is sized.
        Return QueryRecords(asSQL, aary, asErr)
    End Function

    Public Function CreateTable() As String
        ' Returns "" on success, or the error text, or a fixed message when the connection is
        ' neither Access nor SQL Server.
        Return CreateTableOnServer()
    End Function

    Public Function DropTable() As String
        ' Drops the table named by TableName and returns "" or the error text.
        Return DropTableOnServer()
    End Function


    '-----------------------------------------------------------------------------------
    '   プライベート関数定義
    '-----------------------------------------------------------------------------------
    Protected Function ResetState() As Integer
        Call ResetRecord(Current)
        Call ResetRecord(Loaded)
        IsLoaded = False
        Return CreateWriteCommand()
    End Function

    ''' <summary>
    ''' Builds WriteCommand only once, with empty text on WriteConnection. Later calls keep the same
    ''' object, so a transaction bound to it in OpenTransaction stays attached.
    ''' </summary>
    Protected Function CreateWriteCommand() As Integer
        Try
            If WriteCommand Is Nothing Then
                WriteCommand = New OdbcCommand("", WriteConnection)
            End If
        Catch ex As Exception
            If WriteCommand IsNot Nothing Then WriteCommand.Dispose()
            Call MsgBox("書き込み用コマンドの生成に失敗しました on _CmdWt生成  Table=ST901  " & vbCrLf & ex.ToString)
            Return -1
        End Try
        Return 1
    End Function

    ''' <summary>
    ''' データリーダーを開く関数
    ''' </summary>
    ''' <returns>-1=error, 0=No Data, 1=OK</returns>
    ''' <remarks></remarks>
    Protected Function ExecuteReader(ByRef asSQL As String) As Integer
        Dim iRet As Integer = 0
        Try
            iRet = CloseReaderSafely()
            LastSql = Builder.AtSQL_Select文補完(asSQL, Table)
            ReadCommand = New OdbcCommand(LastSql, Connection)
            ' With a shared connection, a reader without the open transaction would fail or read
            ' outside it. With two connections the reader always runs without one.
            If InTransaction AndAlso Connection Is WriteConnection Then ReadCommand.Transaction = Transaction
            Reader = ReadCommand.ExecuteReader()
        Catch ex As Exception
            '   データリーダーのクローズ を行う。
            iRet = CloseReaderSafely()
            '   エラー情報を呼び元へ返す。
            Call MsgBox("データリーダーのオープンに失敗しました on_drOpen Table=ST901  " & vbCrLf & LastSql & vbCrLf & ex.ToString)
            Return -1
        End Try

        ' For an empty result the reader is closed at once. A later ReadNext then returns -1
        ' rather than 0, so callers must stop when OpenReader returns 0.
        If Not Reader.HasRows Then
            iRet = CloseReaderSafely()
            Return 0
        End If
        ' OpenReader only prepares the cursor; IsLoaded becomes True when ReadNext actually
        ' fetches a row.
        IsLoaded = False
        Return 1
    End Function

    ''' <summary>
    ''' ゲットしたデータを1行、読み込む関数
    ''' </summary>
    ''' <returns>-1=error, 0=No Data, 1=OK</returns>
    ''' <remarks></remarks>
    Protected Function ReadNextRow() As Integer

        Dim iRet As Integer = 0

        ' Covers a reader that was never opened, was empty, or has already reached its end.
        If Reader Is Nothing OrElse Reader.IsClosed = True Then
            Return -1
        End If

        Try
            '   次のデータがある場合、
            If Reader.Read Then
                '   取得できた
                Call MapRecord(Reader, Loaded)
                Call CopyRecord(Loaded, Current)
                IsLoaded = True
                Return 1
            Else
                ' Reaching the end closes the reader and blanks Current and Loaded. After ReadNext
                ' returns 0, the last row's values are no longer in Current.
                iRet = CloseReaderSafely()
                Return 0
            End If
        Catch ex As Exception
            '   データリーダーのクローズ を行う。
            iRet = CloseReaderSafely()
            '   エラー情報を呼び元へ返す。
            Call MsgBox("次レコードの取得に失敗しました on _drNext Table=ST901  " & vbCrLf & ex.ToString)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Closes only the reader and its command; the connections stay open. Current, Loaded and
    ''' IsLoaded are cleared on both the success and the failure path, so no stale row survives a
    ''' close.
    ''' </summary>
    Protected Function CloseReaderSafely() As Integer

        Try
            '   Command、DataReader　の破棄のみ、行う。Connection　は閉じない。
            If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then Reader.Close()

            If ReadCommand IsNot Nothing Then
                ReadCommand.Dispose()
            End If
            ' 構造体の値を破棄
            Call ResetRecord(Current)
            Call ResetRecord(Loaded)
            IsLoaded = False
            Return 1
        Catch ex As Exception
            Call MsgBox("データリーダーのクローズに失敗しました。 on _drClose Table=ST901  " & vbCrLf & ex.ToString)
            Call ResetRecord(Current)
            Call ResetRecord(Loaded)
            IsLoaded = False
            Return -1
        End Try
    End Function


    ''' <summary>
    ''' Splits asWhere with the helper, keeps only its WHERE part and rebuilds a count(*) against
    ''' this table. The query runs on WriteCommand, so uncommitted rows of the open transaction are
    ''' counted.
    ''' </summary>
    Protected Function CountBySql(ByVal asWhere As String) As Integer
        Dim strWork As String = ""
        Dim Ret As Object
        Dim strSQL As String
        Dim strSQLLog As String = ""
        Dim strSQLWhere As String = ""

        strSQL = ""
        ' SQL 実行
        Try
            Builder.AtSQL_Select文分解(asWhere, strWork, strSQLLog, strSQLWhere)
            strSQL = "Select count(*)  from " & Me.Table & " " & Builder.AtSQL_Where句作成(strSQLWhere)
            WriteCommand.CommandText = strSQL
            Ret = WriteCommand.ExecuteScalar()

            If Ret = 0 Then Return 0

            ' A NULL count gives 0. A failure shows a message box with the SQL and returns -1.
            If IsDBNull(Ret) = True Then
                Return 0
            End If
            Return CInt(Ret)

        Catch ex As Exception
            Call MsgBox("データ件数の取得に失敗しました。 on  _SelectCount" & vbCrLf & strSQL & vbCrLf & ex.ToString)
            Return -1
        End Try
    End Function

    ''' <summary> </summary>
    ''' <returns>0以外=error, 1=OK</returns>
    ''' <remarks></remarks>
    Protected Function UpdateChangedFields() As Integer

        Dim strSQL As String = "Update " & Me.Table & " Set "
        Dim strSQLAdd As String = ""
        Dim iRet As Integer = 0
        Dim strMsg As String = ""
        Dim cntMoji As String = ""

        strSQLAdd = ""

        If Current.Purpose <> Loaded.Purpose Then
            ' Each string value is limited to its column width, the same widths listed in
            ' ColumnLimits and the SQL Server schema.
            strSQLAdd = strSQLAdd & "使用目的= '" & Builder.atCutStringSQL(Current.Purpose, 100, False) & "'" & ","
        End If

        If Current.InputItemId <> Loaded.InputItemId Then
            strSQLAdd = strSQLAdd & "入力項目ID= '" & Builder.atCutStringSQL(Current.InputItemId, 250, False) & "'" & ","
        End If

        If Current.KeyName <> Loaded.KeyName Then
            strSQLAdd = strSQLAdd & "Key名称= '" & Builder.atCutStringSQL(Current.KeyName, 250, False) & "'" & ","
        End If

        If Current.Name <> Loaded.Name Then
            strSQLAdd = strSQLAdd & "名称= '" & Builder.atCutStringSQL(Current.Name, 1000, False) & "'" & ","
        End If

        If Current.UsedAt <> Loaded.UsedAt Then
            strSQLAdd = strSQLAdd & "使用日時= '" & Builder.atCutStringSQL(Current.UsedAt, 20, False) & "'" & ","
        End If

        If Current.Category <> Loaded.Category Then
            ' 区分 is an Integer, so it is written unquoted as a number.
            strSQLAdd = strSQLAdd & "区分= " & Current.Category & ","
        End If

        If Current.Reserved1 <> Loaded.Reserved1 Then
            strSQLAdd = strSQLAdd & "ST901_予備1= '" & Builder.atCutStringSQL(Current.Reserved1, 3000, False) & "'" & ","
        End If

        If Current.Reserved2 <> Loaded.Reserved2 Then
            strSQLAdd = strSQLAdd & "ST901_予備2= '" & Builder.atCutStringSQL(Current.Reserved2, 200, False) & "'" & ","
        End If

        If Current.Reserved3 <> Loaded.Reserved3 Then
            strSQLAdd = strSQLAdd & "ST901_予備3= '" & Builder.atCutStringSQL(Current.Reserved3, 200, False) & "'" & ","
        End If

        If Current.Reserved4 <> Loaded.Reserved4 Then
            strSQLAdd = strSQLAdd & "ST901_予備4= '" & Builder.atCutStringSQL(Current.Reserved4, 100, False) & "'" & ","
        End If

        If Current.Reserved5 <> Loaded.Reserved5 Then
            strSQLAdd = strSQLAdd & "ST901_予備5= '" & Builder.atCutStringSQL(Current.Reserved5, 100, False) & "'" & ","
        End If

        If Current.Reserved6 <> Loaded.Reserved6 Then
            strSQLAdd = strSQLAdd & "ST901_予備6= '" & Builder.atCutStringSQL(Current.Reserved6, 100, False) & "'" & ","
        End If

        If Current.Reserved7 <> Loaded.Reserved7 Then
            strSQLAdd = strSQLAdd & "ST901_予備7= '" & Builder.atCutStringSQL(Current.Reserved7, 100, False) & "'" & ","
        End If

        If Current.Reserved8 <> Loaded.Reserved8 Then
            strSQLAdd = strSQLAdd & "ST901_予備8= '" & Builder.atCutStringSQL(Current.Reserved8, 100, False) & "'" & ","
        End If

        If Current.Reserved9 <> Loaded.Reserved9 Then
            strSQLAdd = strSQLAdd & "ST901_予備9= '" & Builder.atCutStringSQL(Current.Reserved9, 100, False) & "'" & ","
        End If

        If Current.Reserved10 <> Loaded.Reserved10 Then
            strSQLAdd = strSQLAdd & "ST901_予備10= '" & Builder.atCutStringSQL(Current.Reserved10, 100, False) & "'" & ","
        End If

        If Current.Reserved11 <> Loaded.Reserved11 Then
            strSQLAdd = strSQLAdd & "ST901_予備11= '" & Builder.atCutStringSQL(Current.Reserved11, 100, False) & "'" & ","
        End If

        If Current.Reserved12 <> Loaded.Reserved12 Then
            strSQLAdd = strSQLAdd & "ST901_予備12= '" & Builder.atCutStringSQL(Current.Reserved12, 100, False) & "'" & ","
        End If

        If Current.Reserved13 <> Loaded.Reserved13 Then
            strSQLAdd = strSQLAdd & "ST901_予備13= '" & Builder.atCutStringSQL(Current.Reserved13, 100, False) & "'" & ","
        End If

        If Current.Reserved14 <> Loaded.Reserved14 Then
            strSQLAdd = strSQLAdd & "ST901_予備14= '" & Builder.atCutStringSQL(Current.Reserved14, 100, False) & "'" & ","
        End If

        If Current.Reserved15 <> Loaded.Reserved15 Then
            strSQLAdd = strSQLAdd & "ST901_予備15= '" & Builder.atCutStringSQL(Current.Reserved15, 100, False) & "'" & ","
        End If

        If Current.Reserved16 <> Loaded.Reserved16 Then
            strSQLAdd = strSQLAdd & "ST901_予備16= '" & Builder.atCutStringSQL(Current.Reserved16, 100, False) & "'" & ","
        End If

        If Current.Reserved17 <> Loaded.Reserved17 Then
            strSQLAdd = strSQLAdd & "ST901_予備17= '" & Builder.atCutStringSQL(Current.Reserved17, 100, False) & "'" & ","
        End If

        If Current.Reserved18 <> Loaded.Reserved18 Then
            strSQLAdd = strSQLAdd & "ST901_予備18= '" & Builder.atCutStringSQL(Current.Reserved18, 100, False) & "'" & ","
        End If

        If Current.Reserved19 <> Loaded.Reserved19 Then
            ' The last column adds no trailing comma. Every earlier column does, which is why the
            ' comma is trimmed below.
            strSQLAdd = strSQLAdd & "ST901_予備19= '" & Builder.atCutStringSQL(Current.Reserved19, 100, False) & "'"
        End If


        ' The trailing comma left by the last changed non-final column is removed. For example
        ' "名称= 'a',区分= 3," becomes "名称= 'a',区分= 3".
        strSQLAdd = strSQLAdd.Trim

        cntMoji = strSQLAdd.Substring(strSQLAdd.Length - 1, 1)

        If cntMoji = "," Then
            strSQLAdd = strSQLAdd.Substring(0, strSQLAdd.Length - 1)
        End If

        ' Nothing changed, so no statement is sent and 0 is returned.
        If strSQLAdd = "" Then
            Return 0
        End If

        strSQL = strSQL & strSQLAdd

        ' The WHERE clause uses Loaded's trimmed keys. A key changed in Current is written by the
        ' SET list, and the row is still found by its old key.
        strSQL = strSQL & " where 使用目的 = '" & Builder.atCutStringSQL(Loaded.Purpose.Trim, 100, False) & "'"
        strSQL = strSQL & "   and 入力項目ID = '" & Builder.atCutStringSQL(Loaded.InputItemId.Trim, 250, False) & "'"
        strSQL = strSQL & "   and Key名称 = '" & Builder.atCutStringSQL(Loaded.KeyName.Trim, 250, False) & "'"
        strSQL = strSQL & ";"

        iRet = ExecuteNonQuery(strSQL, strMsg)

        If iRet < 0 Then
            Call MsgBox(strMsg)
            Return iRet
        End If

        ' Cleared only on success. A second UpdateChanged needs a fresh ReadNext, because Loaded
        ' still holds the values from before this update.
        IsLoaded = False

        Return iRet

    End Function

    ''' <summary>
    ''' Counts rows with Current's trimmed keys: 0 leads to an insert, 1 to a full update, and a
    ''' failed count to -1.
    ''' </summary>
    Protected Function SaveCurrent() As Integer
        Dim iRet As Integer = 0
        iRet = ExistsCurrent()
        Select Case iRet
            Case 0
                Return InsertRow(Current)
            Case 1
                Return UpdateRow(Current)
            Case Else
                Return -1
        End Select
    End Function

    ''' <summary> </summary>
    ''' <returns>0以外=error, 1=OK</returns>
    ''' <remarks></remarks>
    Protected Function DeleteLoadedRow() As Integer

        Dim strSQL As String = ""
        Dim iRet As Integer = 0
        Dim strMsg As String = ""

        strSQL = ""
        strSQL = strSQL & "Delete from " & Me.Table & " "
        strSQL = strSQL & " where 使用目的 = '" & Builder.atCutStringSQL(Loaded.Purpose.Trim, 100, False) & "'"
        strSQL = strSQL & "   and 入力項目ID = '" & Builder.atCutStringSQL(Loaded.InputItemId.Trim, 250, False) & "'"
        strSQL = strSQL & "   and Key名称 = '" & Builder.atCutStringSQL(Loaded.KeyName.Trim, 250, False) & "'"
        strSQL = strSQL & ";"

        iRet = ExecuteNonQuery(strSQL, strMsg)
        If iRet < 0 Then
            Call MsgBox(strMsg)
            Return iRet
        End If

        ' Clearing IsLoaded makes a second DeleteLoaded stop at its guard with a message instead
        ' of sending another DELETE.
        IsLoaded = False
        Return iRet

    End Function

    ''' <summary>
    ''' Starts the transaction on WriteConnection and binds WriteCommand to it. From then on every
    ''' statement sent through WriteCommand is part of it until Commit or Rollback.
    ''' </summary>
    Protected Function OpenTransaction() As Integer
        If InTransaction Then
            Return 0
        End If
        Try
            Transaction = WriteConnection.BeginTransaction()
            WriteCommand.Transaction = Transaction
            InTransaction = True
            Return 1
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Protected Function CommitTransaction2() As Integer
        If Not InTransaction Then
            Return 0
        End If
        ' InTransaction is cleared only after Commit returns. If Commit throws, the flag stays
        ' True and Close will try to commit again.
        Transaction.Commit()
        InTransaction = False
        Return 1
    End Function

    Protected Function RollbackTransaction2() As Integer
        If Not InTransaction Then
            Return 0
        End If
        ' As with commit, the flag is cleared only when Rollback completes without throwing.
        Transaction.Rollback()
        InTransaction = False
        Return 1
    End Function

    ''' <summary>
    ''' Blanks every field to "" or 0. MapRecord and the reader methods rely on this for columns
    ''' that are missing or NULL.
    ''' </summary>
    Protected Sub ResetRecord(ByRef aData As KeyValueRecord)
        aData.Purpose = ""
        aData.InputItemId = ""
        aData.KeyName = ""
        aData.Name = ""
        aData.UsedAt = ""
        aData.Category = 0
        aData.Reserved1 = ""
        aData.Reserved2 = ""
        aData.Reserved3 = ""
        aData.Reserved4 = ""
        aData.Reserved5 = ""
        aData.Reserved6 = ""
        aData.Reserved7 = ""
        aData.Reserved8 = ""
        aData.Reserved9 = ""
        aData.Reserved10 = ""
        aData.Reserved11 = ""
        aData.Reserved12 = ""
        aData.Reserved13 = ""
        aData.Reserved14 = ""
        aData.Reserved15 = ""
        aData.Reserved16 = ""
        aData.Reserved17 = ""
        aData.Reserved18 = ""
        aData.Reserved19 = ""
    End Sub

    ''' <summary>
    ''' Copies field by field into the ByRef target, so the caller's own variable (such as Current
    ''' or Saved) receives the values.
    ''' </summary>
    Protected Sub CopyRecord(ByRef aFrom As KeyValueRecord, ByRef aTo As KeyValueRecord)
        aTo.Purpose = aFrom.Purpose
        aTo.InputItemId = aFrom.InputItemId
        aTo.KeyName = aFrom.KeyName
        aTo.Name = aFrom.Name
        aTo.UsedAt = aFrom.UsedAt
        aTo.Category = aFrom.Category
        aTo.Reserved1 = aFrom.Reserved1
        aTo.Reserved2 = aFrom.Reserved2
        aTo.Reserved3 = aFrom.Reserved3
        aTo.Reserved4 = aFrom.Reserved4
        aTo.Reserved5 = aFrom.Reserved5
        aTo.Reserved6 = aFrom.Reserved6
        aTo.Reserved7 = aFrom.Reserved7
        aTo.Reserved8 = aFrom.Reserved8
        aTo.Reserved9 = aFrom.Reserved9
        aTo.Reserved10 = aFrom.Reserved10
        aTo.Reserved11 = aFrom.Reserved11
        aTo.Reserved12 = aFrom.Reserved12
        aTo.Reserved13 = aFrom.Reserved13
        aTo.Reserved14 = aFrom.Reserved14
        aTo.Reserved15 = aFrom.Reserved15
        aTo.Reserved16 = aFrom.Reserved16
        aTo.Reserved17 = aFrom.Reserved17
        aTo.Reserved18 = aFrom.Reserved18
        aTo.Reserved19 = aFrom.Reserved19
    End Sub

    ''' <summary>構造体へのセット</summary>
    Protected Sub MapRecord(ByRef aDtr As OdbcDataReader, ByRef aData As KeyValueRecord)
        ResetRecord(aData)
        ' The handler below skips a field whose column is absent from the result, so a SELECT of
        ' only some columns still fills the columns that are present.
        On Error GoTo ErrorHandler
        If IsDBNull(aDtr("使用目的")) Then
            aData.Purpose = ""
        Else
            aData.Purpose = CStr(aDtr("使用目的"))
        End If
        If IsDBNull(aDtr("入力項目ID")) Then
            aData.InputItemId = ""
        Else
            aData.InputItemId = CStr(aDtr("入力項目ID"))
        End If
        If IsDBNull(aDtr("Key名称")) Then
            aData.KeyName = ""
        Else
            aData.KeyName = CStr(aDtr("Key名称"))
        End If
        If IsDBNull(aDtr("名称")) Then
            aData.Name = ""
        Else
            aData.Name = CStr(aDtr("名称"))
        End If
        If IsDBNull(aDtr("使用日時")) Then
            aData.UsedAt = ""
        Else
            aData.UsedAt = CStr(aDtr("使用日時"))
        End If
        If IsDBNull(aDtr("区分")) Then
            aData.Category = 0
        Else
            ' 区分 goes through CInt, so a non-numeric value raises an error other than 9 and ends
            ' up in the message box.
            aData.Category = CInt(aDtr("区分"))
        End If
        If IsDBNull(aDtr("ST901_予備1")) Then
            aData.Reserved1 = ""
        Else
            aData.Reserved1 = CStr(aDtr("ST901_予備1"))
        End If
        If IsDBNull(aDtr("ST901_予備2")) Then
            aData.Reserved2 = ""
        Else
            aData.Reserved2 = CStr(aDtr("ST901_予備2"))
        End If
        If IsDBNull(aDtr("ST901_予備3")) Then
            aData.Reserved3 = ""
        Else
            aData.Reserved3 = CStr(aDtr("ST901_予備3"))
        End If
        If IsDBNull(aDtr("ST901_予備4")) Then
            aData.Reserved4 = ""
        Else
            aData.Reserved4 = CStr(aDtr("ST901_予備4"))
        End If
        If IsDBNull(aDtr("ST901_予備5")) Then
            aData.Reserved5 = ""
        Else
            aData.Reserved5 = CStr(aDtr("ST901_予備5"))
        End If
        If IsDBNull(aDtr("ST901_予備6")) Then
            aData.Reserved6 = ""
        Else
            aData.Reserved6 = CStr(aDtr("ST901_予備6"))
        End If
        If IsDBNull(aDtr("ST901_予備7")) Then
            aData.Reserved7 = ""
        Else
            aData.Reserved7 = CStr(aDtr("ST901_予備7"))
        End If
        If IsDBNull(aDtr("ST901_予備8")) Then
            aData.Reserved8 = ""
        Else
            aData.Reserved8 = CStr(aDtr("ST901_予備8"))
        End If
        If IsDBNull(aDtr("ST901_予備9")) Then
            aData.Reserved9 = ""
        Else
            aData.Reserved9 = CStr(aDtr("ST901_予備9"))
        End If
        If IsDBNull(aDtr("ST901_予備10")) Then
            aData.Reserved10 = ""
        Else
            aData.Reserved10 = CStr(aDtr("ST901_予備10"))
        End If
        If IsDBNull(aDtr("ST901_予備11")) Then
            aData.Reserved11 = ""
        Else
            aData.Reserved11 = CStr(aDtr("ST901_予備11"))
        End If
        If IsDBNull(aDtr("ST901_予備12")) Then
            aData.Reserved12 = ""
        Else
            aData.Reserved12 = CStr(aDtr("ST901_予備12"))
        End If
        If IsDBNull(aDtr("ST901_予備13")) Then
            aData.Reserved13 = ""
        Else
            aData.Reserved13 = CStr(aDtr("ST901_予備13"))
        End If
        If IsDBNull(aDtr("ST901_予備14")) Then
            aData.Reserved14 = ""
        Else
            aData.Reserved14 = CStr(aDtr("ST901_予備14"))
        End If
        If IsDBNull(aDtr("ST901_予備15")) Then
            aData.Reserved15 = ""
        Else
            aData.Reserved15 = CStr(aDtr("ST901_予備15"))
        End If
        If IsDBNull(aDtr("ST901_予備16")) Then
            aData.Reserved16 = ""
        Else
            aData.Reserved16 = CStr(aDtr("ST901_予備16"))
        End If
        If IsDBNull(aDtr("ST901_予備17")) Then
            aData.Reserved17 = ""
        Else
            aData.Reserved17 = CStr(aDtr("ST901_予備17"))
        End If
        If IsDBNull(aDtr("ST901_予備18")) Then
            aData.Reserved18 = ""
        Else
            aData.Reserved18 = CStr(aDtr("ST901_予備18"))
        End If
        If IsDBNull(aDtr("ST901_予備19")) Then
            aData.Reserved19 = ""
        Else
            aData.Reserved19 = CStr(aDtr("ST901_予備19"))
        End If
        Exit Sub
ErrorHandler:
        ' Error 9 is resumed so that a column missing from the reader does not stop the mapping of
        ' the remaining columns.
        If Err.Number = 9 Then
            Resume Next
        End If
        ' Any other error shows a message and leaves the Sub. Fields after the failing one keep
        ' their reset values.
        Call MsgBox("構造体セットエラー on _SetData エラー番号=" & Err.Number & "：" & Err.ToString)
    End Sub

    ''' <summary>SQL文を直接指定　での取得</summary>
    ''' <returns>読み込んだ件数, 0=No Data, -1=error</returns>
    ''' <remarks></remarks>
    Protected Function QueryRecords(ByVal asSQL As String, ByRef aary() As KeyValueRecord, Optional ByRef asErr As String = Nothing) As Integer

        Dim cntData As Integer = 0

        ' The array is reset to one element up front. With no rows it still has length 1 (a
        ' default record) while the return is 0, so callers must use the returned count.
        ReDim aary(0)

        ' A caller that passes a string gets the error text in it and no message box. Omitting the
        ' argument leaves it Nothing, and the message box is shown instead.
        If IsNothing(asErr) = False Then
            asErr = ""
        End If

        Dim dr As OdbcDataReader = Nothing
        Try
            WriteCommand.CommandText = asSQL

            dr = WriteCommand.ExecuteReader()

            ' An empty result closes the reader and returns 0 with the one-element array from
            ' above.
            If dr.HasRows = False Then
                dr.Close()
                Return 0
            End If
            cntData = 0
            Do While dr.Read()
                ' ReDim Preserve keeps the earlier rows while making room for the new index.
                ReDim Preserve aary(cntData)
                Call MapRecord(dr, aary(cntData))
                cntData += 1
            Loop

            dr.Close()
            Return cntData

        Catch ex As Exception
            ' The reader is closed on failure so the shared command can run again. Elements filled
            ' before the error remain in the array.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If Not IsNothing(asErr) Then
                asErr = "データを構造体配列に読み込むのに失敗しました。 on _GetArrSQL" & vbCrLf & asSQL & vbCrLf & ex.ToString
            Else
                Call MsgBox("データを構造体配列に読み込むのに失敗しました。 on _GetArrSQL" & vbCrLf & asSQL & vbCrLf & ex.ToString)
            End If
            Return -1
        End Try

    End Function

    '   指定テーブル　内の存在チェック
    ''' <returns>0=No Data, 1=OK, -1=error</returns>
    Protected Function ExistsByKeys(ByVal asT1 As String, ByVal asT2 As String, ByVal asT3 As String) As Integer

        Dim strSQL As String = ""
        Dim Ret As Integer = 0

        strSQL = "select count(*) from " & Me.Table & " "
        strSQL = strSQL & " where 使用目的 = '" & Builder.atCutStringSQL(asT1.Trim, 100, False) & "'"
        strSQL = strSQL & "   and 入力項目ID = '" & Builder.atCutStringSQL(asT2.Trim, 250, False) & "'"
        strSQL = strSQL & "   and Key名称 = '" & Builder.atCutStringSQL(asT3.Trim, 250, False) & "'"
        strSQL = strSQL & ";"

        ' SQL 実行
        Try
            WriteCommand.CommandText = strSQL
            ' CInt turns the count scalar into an Integer; a conversion failure lands in the Catch
            ' and gives -1.
            Ret = CInt(WriteCommand.ExecuteScalar())
            If Ret < 1 Then
                Return 0
            End If
            Return 1
        Catch ex As Exception
            Call MsgBox("データの存在確認に失敗しました on ClsODBC_ST901__IsExist" & vbCrLf & strSQL & vbCrLf & ex.ToString)
            Return -1
        End Try
    End Function

    '   指定SQL　での存在チェック
    ''' <returns>0=No Data, 1=OK, -1=error</returns>
    Protected Function QueryExists(ByVal asSQL As String) As Integer

        Dim Ret As Integer = 0

        Try
            WriteCommand.CommandText = asSQL
            Ret = CInt(WriteCommand.ExecuteScalar())
            If Ret < 1 Then
                Return 0
            End If
            Return 1
        Catch ex As Exception
            Call MsgBox("データの存在確認に失敗しました on ClsODBC_ST901__IsExist" & vbCrLf & asSQL & vbCrLf & ex.ToString)
            Return -1
        End Try
    End Function

    '   指定テーブル　内の存在チェック
    ''' <summary>データがあれば 1,　0 = 無し、-1 = ERROR</summary>
    ''' <returns>0=No Data, 1=OK, -1=error</returns>
    ''' <remarks></remarks>
    Protected Function ExistsRecord(ByRef aData As KeyValueRecord) As Integer

        Dim strSQL As String = ""
        Dim Ret As Integer = 0

        strSQL = ""
        strSQL = strSQL & "select count(*)  from " & Me.Table & " "
        strSQL = strSQL & " where 使用目的 = '" & Builder.atCutStringSQL(aData.Purpose.Trim, 100, False) & "'"
        strSQL = strSQL & "   and 入力項目ID = '" & Builder.atCutStringSQL(aData.InputItemId.Trim, 250, False) & "'"
        strSQL = strSQL & "   and Key名称 = '" & Builder.atCutStringSQL(aData.KeyName.Trim, 250, False) & "'"
        strSQL = strSQL & ";"

        ' SQL 実行
        Try
            WriteCommand.CommandText = strSQL
            Ret = CInt(WriteCommand.ExecuteScalar())
            If Ret < 1 Then
                Return 0
            End If
            Return 1
        Catch ex As Exception
            Call MsgBox("データの存在確認に失敗しました on ClsODBC_ST901__IsExist" & vbCrLf & strSQL & vbCrLf & ex.ToString)
            Return -1
        End Try
    End Function

    '   指定テーブル　内の存在チェック
    ''' <returns>0=No Data, 1=OK, -1=error</returns>
    ''' <remarks></remarks>
    Protected Function ExistsCurrent() As Integer

        Dim strSQL As String = ""
        Dim Ret As Integer = 0

        strSQL = ""
        strSQL = strSQL & "select count(*)  from " & Me.Table & " "
        strSQL = strSQL & " where 使用目的 = '" & Builder.atCutStringSQL(Me.Current.Purpose.Trim, 100, False) & "'"
        strSQL = strSQL & "   and 入力項目ID = '" & Builder.atCutStringSQL(Me.Current.InputItemId.Trim, 250, False) & "'"
        strSQL = strSQL & "   and Key名称 = '" & Builder.atCutStringSQL(Me.Current.KeyName.Trim, 250, False) & "'"
        strSQL = strSQL & ";"

        ' SQL 実行
        Try
            WriteCommand.CommandText = strSQL
            Ret = CInt(WriteCommand.ExecuteScalar())
            If Ret < 1 Then
                Return 0
            End If
            Return 1
        Catch ex As Exception
            Call MsgBox("データの存在確認に失敗しました on ClsODBC_ST901__IsExist" & vbCrLf & strSQL & vbCrLf & ex.ToString)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Writes all 25 columns. Values are width-limited but not trimmed, unlike the trimmed keys
    ''' used by the WHERE clauses elsewhere. It returns 1 on success rather than the affected count.
    ''' </summary>
    Protected Function InsertRow(ByRef aData As KeyValueRecord) As Integer

        Dim strSQL As String = ""
        Dim iRet As Integer = 0
        Dim strMsg As String = ""

        strSQL = ""
        ' The column list order must stay in step with the value lines below, one value per
        ' column.
        strSQL = strSQL & "Insert Into " & Me.Table & " (使用目的,入力項目ID,Key名称,名称,使用日時,区分,ST901_予備1,ST901_予備2,ST901_予備3,ST901_予備4,ST901_予備5,ST901_予備6,ST901_予備7,ST901_予備8,ST901_予備9,ST901_予備10,ST901_予備11,ST901_予備12,ST901_予備13,ST901_予備14,ST901_予備15,ST901_予備16,ST901_予備17,ST901_予備18,ST901_予備19) Values ("

        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Purpose, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.InputItemId, 250, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.KeyName, 250, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Name, 1000, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.UsedAt, 20, False) & "'" & ","
        ' 区分 is written as a bare number, with no quotes around it.
        strSQL = strSQL & aData.Category & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved1, 3000, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved2, 200, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved3, 200, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved4, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved5, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved6, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved7, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved8, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved9, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved10, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved11, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved12, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved13, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved14, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved15, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved16, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved17, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved18, 100, False) & "'" & ","
        strSQL = strSQL & "'" & Builder.atCutStringSQL(aData.Reserved19, 100, False) & "'"

        strSQL = strSQL & ");"

        iRet = ExecuteNonQuery(strSQL, strMsg)

        If iRet < 0 Then
            Call MsgBox(strMsg)
            Return iRet
        End If

        ' Any pending read snapshot is invalidated, so UpdateChanged and DeleteLoaded need a new
        ' ReadNext.
        IsLoaded = False

        Return 1

    End Function

    ''' <summary>
    ''' Overwrites every column of the row found by aData's trimmed keys and returns the affected
    ''' count. When no row matches it returns 0 and nothing is inserted.
    ''' </summary>
    Protected Function UpdateRow(ByRef aData As KeyValueRecord) As Integer

        Dim strSQL As String = ""
        Dim iRet As Integer = 0
        Dim strMsg As String = ""

        strSQL = ""
        strSQL = strSQL & "Update " & Me.Table & " Set "
        strSQL = strSQL & "使用目的= '" & Builder.atCutStringSQL(aData.Purpose, 100, False) & "'" & ","
        strSQL = strSQL & "入力項目ID= '" & Builder.atCutStringSQL(aData.InputItemId, 250, False) & "'" & ","
        strSQL = strSQL & "Key名称= '" & Builder.atCutStringSQL(aData.KeyName, 250, False) & "'" & ","
        strSQL = strSQL & "名称= '" & Builder.atCutStringSQL(aData.Name, 1000, False) & "'" & ","
        strSQL = strSQL & "使用日時= '" & Builder.atCutStringSQL(aData.UsedAt, 20, False) & "'" & ","
        strSQL = strSQL & "区分= " & aData.Category & ","
        strSQL = strSQL & "ST901_予備1= '" & Builder.atCutStringSQL(aData.Reserved1, 3000, False) & "'" & ","
        strSQL = strSQL & "ST901_予備2= '" & Builder.atCutStringSQL(aData.Reserved2, 200, False) & "'" & ","
        strSQL = strSQL & "ST901_予備3= '" & Builder.atCutStringSQL(aData.Reserved3, 200, False) & "'" & ","
        strSQL = strSQL & "ST901_予備4= '" & Builder.atCutStringSQL(aData.Reserved4, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備5= '" & Builder.atCutStringSQL(aData.Reserved5, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備6= '" & Builder.atCutStringSQL(aData.Reserved6, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備7= '" & Builder.atCutStringSQL(aData.Reserved7, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備8= '" & Builder.atCutStringSQL(aData.Reserved8, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備9= '" & Builder.atCutStringSQL(aData.Reserved9, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備10= '" & Builder.atCutStringSQL(aData.Reserved10, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備11= '" & Builder.atCutStringSQL(aData.Reserved11, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備12= '" & Builder.atCutStringSQL(aData.Reserved12, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備13= '" & Builder.atCutStringSQL(aData.Reserved13, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備14= '" & Builder.atCutStringSQL(aData.Reserved14, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備15= '" & Builder.atCutStringSQL(aData.Reserved15, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備16= '" & Builder.atCutStringSQL(aData.Reserved16, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備17= '" & Builder.atCutStringSQL(aData.Reserved17, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備18= '" & Builder.atCutStringSQL(aData.Reserved18, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備19= '" & Builder.atCutStringSQL(aData.Reserved19, 100, False) & "'"
        ' The same record supplies both the SET values and the WHERE keys, so this method cannot
        ' move a row to a different key.
        strSQL = strSQL & " where 使用目的 = '" & Builder.atCutStringSQL(aData.Purpose.Trim, 100, False) & "'"
        strSQL = strSQL & "   and 入力項目ID = '" & Builder.atCutStringSQL(aData.InputItemId.Trim, 250, False) & "'"
        strSQL = strSQL & "   and Key名称 = '" & Builder.atCutStringSQL(aData.KeyName.Trim, 250, False) & "'"
        strSQL = strSQL & ";"

        iRet = ExecuteNonQuery(strSQL, strMsg)

        If iRet < 0 Then
            Call MsgBox(strMsg)
            Return iRet
        End If

        IsLoaded = False

        Return iRet

    End Function

    ''' <summary>
    ''' Diffs dm1 against dm2 and updates only the columns that differ, on the row identified by
    ''' dm2's trimmed keys. UpdateFromSaved and UpsertRow pass the new data first and Saved second.
    ''' </summary>
    Protected Function UpdateChangedRow(ByRef dm1 As KeyValueRecord, ByRef dm2 As KeyValueRecord) As Integer
        Dim strSQL As String = "Update " & Me.Table & " Set "
        Dim strSQLAdd As String = ""
        Dim iRet As Integer = 0
        Dim strMsg As String = ""

        ' A default KeyValueRecord has Nothing keys, so calling this before anything has been
        ' loaded or inserted fails here with a message box.
        If dm2.Purpose Is Nothing OrElse dm2.InputItemId Is Nothing OrElse dm2.KeyName Is Nothing Then
            Call MessageBox.Show("アップデート前に、データをゲットして下さい。 on test01._UpdateSQL", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        strSQLAdd = ""
        ' VB string comparison treats Nothing and "" as equal, so a field that is Nothing in one
        ' record and "" in the other is not treated as a change.
        If dm1.Purpose <> dm2.Purpose Then
            strSQLAdd = strSQLAdd & "使用目的= '" & Builder.atCutStringSQL(dm1.Purpose, 100, False) & "'" & ","
        End If

        If dm1.InputItemId <> dm2.InputItemId Then
            strSQLAdd = strSQLAdd & "入力項目ID= '" & Builder.atCutStringSQL(dm1.InputItemId, 250, False) & "'" & ","
        End If

        If dm1.KeyName <> dm2.KeyName Then
            strSQLAdd = strSQLAdd & "Key名称= '" & Builder.atCutStringSQL(dm1.KeyName, 250, False) & "'" & ","
        End If

        If dm1.Name <> dm2.Name Then
            strSQLAdd = strSQLAdd & "名称= '" & Builder.atCutStringSQL(dm1.Name, 1000, False) & "'" & ","
        End If

        If dm1.UsedAt <> dm2.UsedAt Then
            strSQLAdd = strSQLAdd & "使用日時= '" & Builder.atCutStringSQL(dm1.UsedAt, 20, False) & "'" & ","
        End If

        If dm1.Category <> dm2.Category Then
            strSQLAdd = strSQLAdd & "区分= " & dm1.Category & ","
        End If

        If dm1.Reserved1 <> dm2.Reserved1 Then
            strSQLAdd = strSQLAdd & "ST901_予備1= '" & Builder.atCutStringSQL(dm1.Reserved1, 3000, False) & "'" & ","
        End If

        If dm1.Reserved2 <> dm2.Reserved2 Then
            strSQLAdd = strSQLAdd & "ST901_予備2= '" & Builder.atCutStringSQL(dm1.Reserved2, 200, False) & "'" & ","
        End If

        If dm1.Reserved3 <> dm2.Reserved3 Then
            strSQLAdd = strSQLAdd & "ST901_予備3= '" & Builder.atCutStringSQL(dm1.Reserved3, 200, False) & "'" & ","
        End If

        If dm1.Reserved4 <> dm2.Reserved4 Then
            strSQLAdd = strSQLAdd & "ST901_予備4= '" & Builder.atCutStringSQL(dm1.Reserved4, 100, False) & "'" & ","
        End If

        If dm1.Reserved5 <> dm2.Reserved5 Then
            strSQLAdd = strSQLAdd & "ST901_予備5= '" & Builder.atCutStringSQL(dm1.Reserved5, 100, False) & "'" & ","
        End If

        If dm1.Reserved6 <> dm2.Reserved6 Then
            strSQLAdd = strSQLAdd & "ST901_予備6= '" & Builder.atCutStringSQL(dm1.Reserved6, 100, False) & "'" & ","
        End If

        If dm1.Reserved7 <> dm2.Reserved7 Then
            strSQLAdd = strSQLAdd & "ST901_予備7= '" & Builder.atCutStringSQL(dm1.Reserved7, 100, False) & "'" & ","
        End If

        If dm1.Reserved8 <> dm2.Reserved8 Then
            strSQLAdd = strSQLAdd & "ST901_予備8= '" & Builder.atCutStringSQL(dm1.Reserved8, 100, False) & "'" & ","
        End If

        If dm1.Reserved9 <> dm2.Reserved9 Then
            strSQLAdd = strSQLAdd & "ST901_予備9= '" & Builder.atCutStringSQL(dm1.Reserved9, 100, False) & "'" & ","
        End If

        If dm1.Reserved10 <> dm2.Reserved10 Then
            strSQLAdd = strSQLAdd & "ST901_予備10= '" & Builder.atCutStringSQL(dm1.Reserved10, 100, False) & "'" & ","
        End If

        If dm1.Reserved11 <> dm2.Reserved11 Then
            strSQLAdd = strSQLAdd & "ST901_予備11= '" & Builder.atCutStringSQL(dm1.Reserved11, 100, False) & "'" & ","
        End If

        If dm1.Reserved12 <> dm2.Reserved12 Then
            strSQLAdd = strSQLAdd & "ST901_予備12= '" & Builder.atCutStringSQL(dm1.Reserved12, 100, False) & "'" & ","
        End If

        If dm1.Reserved13 <> dm2.Reserved13 Then
            strSQLAdd = strSQLAdd & "ST901_予備13= '" & Builder.atCutStringSQL(dm1.Reserved13, 100, False) & "'" & ","
        End If

        If dm1.Reserved14 <> dm2.Reserved14 Then
            strSQLAdd = strSQLAdd & "ST901_予備14= '" & Builder.atCutStringSQL(dm1.Reserved14, 100, False) & "'" & ","
        End If

        If dm1.Reserved15 <> dm2.Reserved15 Then
            strSQLAdd = strSQLAdd & "ST901_予備15= '" & Builder.atCutStringSQL(dm1.Reserved15, 100, False) & "'" & ","
        End If

        If dm1.Reserved16 <> dm2.Reserved16 Then
            strSQLAdd = strSQLAdd & "ST901_予備16= '" & Builder.atCutStringSQL(dm1.Reserved16, 100, False) & "'" & ","
        End If

        If dm1.Reserved17 <> dm2.Reserved17 Then
            strSQLAdd = strSQLAdd & "ST901_予備17= '" & Builder.atCutStringSQL(dm1.Reserved17, 100, False) & "'" & ","
        End If

        If dm1.Reserved18 <> dm2.Reserved18 Then
            strSQLAdd = strSQLAdd & "ST901_予備18= '" & Builder.atCutStringSQL(dm1.Reserved18, 100, False) & "'" & ","
        End If

        If dm1.Reserved19 <> dm2.Reserved19 Then
            strSQLAdd = strSQLAdd & "ST901_予備19= '" & Builder.atCutStringSQL(dm1.Reserved19, 100, False) & "'"
        End If


        ' The SET list is passed to the helper together with ","; an empty result means nothing
        ' changed and returns 0 below.
        strSQLAdd = Builder.atStrRightIsDell(strSQLAdd, ",")

        If strSQLAdd = "" Then
            Return 0
        End If

        strSQL = strSQL & strSQLAdd

        ' The WHERE keys come from dm2, the earlier snapshot. A key that differs in dm1 therefore
        ' re-keys the existing row.
        strSQL = strSQL & " where 使用目的 = '" & Builder.atCutStringSQL(dm2.Purpose.Trim, 100, False) & "'"
        strSQL = strSQL & "   and 入力項目ID = '" & Builder.atCutStringSQL(dm2.InputItemId.Trim, 250, False) & "'"
        strSQL = strSQL & "   and Key名称 = '" & Builder.atCutStringSQL(dm2.KeyName.Trim, 250, False) & "'"
        strSQL = strSQL & ";"

        iRet = ExecuteNonQuery(strSQL, strMsg)

        If iRet < 0 Then
            Call MsgBox(strMsg)
            Return iRet
        End If

        IsLoaded = False

        Return iRet

    End Function

    ''' <summary>
    ''' Full overwrite of the row found by Current's trimmed keys, built the same way as UpdateRow
    ''' but reading Current directly.
    ''' </summary>
    Protected Function UpdateCurrent() As Integer

        Dim strSQL As String = ""
        Dim iRet As Integer = 0
        Dim strMsg As String = ""

        strSQL = ""
        strSQL = strSQL & "Update " & Me.Table & " Set "
        strSQL = strSQL & "使用目的= '" & Builder.atCutStringSQL(Current.Purpose, 100, False) & "'" & ","
        strSQL = strSQL & "入力項目ID= '" & Builder.atCutStringSQL(Current.InputItemId, 250, False) & "'" & ","
        strSQL = strSQL & "Key名称= '" & Builder.atCutStringSQL(Current.KeyName, 250, False) & "'" & ","
        strSQL = strSQL & "名称= '" & Builder.atCutStringSQL(Current.Name, 1000, False) & "'" & ","
        strSQL = strSQL & "使用日時= '" & Builder.atCutStringSQL(Current.UsedAt, 20, False) & "'" & ","
        strSQL = strSQL & "区分= " & Current.Category & ","
        strSQL = strSQL & "ST901_予備1= '" & Builder.atCutStringSQL(Current.Reserved1, 3000, False) & "'" & ","
        strSQL = strSQL & "ST901_予備2= '" & Builder.atCutStringSQL(Current.Reserved2, 200, False) & "'" & ","
        strSQL = strSQL & "ST901_予備3= '" & Builder.atCutStringSQL(Current.Reserved3, 200, False) & "'" & ","
        strSQL = strSQL & "ST901_予備4= '" & Builder.atCutStringSQL(Current.Reserved4, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備5= '" & Builder.atCutStringSQL(Current.Reserved5, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備6= '" & Builder.atCutStringSQL(Current.Reserved6, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備7= '" & Builder.atCutStringSQL(Current.Reserved7, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備8= '" & Builder.atCutStringSQL(Current.Reserved8, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備9= '" & Builder.atCutStringSQL(Current.Reserved9, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備10= '" & Builder.atCutStringSQL(Current.Reserved10, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備11= '" & Builder.atCutStringSQL(Current.Reserved11, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備12= '" & Builder.atCutStringSQL(Current.Reserved12, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備13= '" & Builder.atCutStringSQL(Current.Reserved13, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備14= '" & Builder.atCutStringSQL(Current.Reserved14, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備15= '" & Builder.atCutStringSQL(Current.Reserved15, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備16= '" & Builder.atCutStringSQL(Current.Reserved16, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備17= '" & Builder.atCutStringSQL(Current.Reserved17, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備18= '" & Builder.atCutStringSQL(Current.Reserved18, 100, False) & "'" & ","
        strSQL = strSQL & "ST901_予備19= '" & Builder.atCutStringSQL(Current.Reserved19, 100, False) & "'"
        strSQL = strSQL & " where 使用目的 = '" & Builder.atCutStringSQL(Current.Purpose.Trim, 100, False) & "'"
        strSQL = strSQL & "   and 入力項目ID = '" & Builder.atCutStringSQL(Current.InputItemId.Trim, 250, False) & "'"
        strSQL = strSQL & "   and Key名称 = '" & Builder.atCutStringSQL(Current.KeyName.Trim, 250, False) & "'"
        strSQL = strSQL & ";"

        iRet = ExecuteNonQuery(strSQL, strMsg)

        If iRet < 0 Then
            Call MsgBox(strMsg)
            Return iRet
        End If

        IsLoaded = False

        Return iRet

    End Function

    ''' <summary>
    ''' Insert when the record's key is absent, full update when present, and -1 when the existence
    ''' check fails. InsertRow returns 1, while UpdateRow returns the affected count.
    ''' </summary>
    Protected Function SaveRow(ByRef aData As KeyValueRecord) As Integer
        Dim iRet As Integer = 0
        iRet = ExistsRecord(aData)
        Select Case iRet
            Case 0
                Return InsertRow(aData)
            Case 1
                Return UpdateRow(aData)
            Case Else
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' Insert when dm1's key is absent. Otherwise it updates only the fields that differ from dm2,
    ''' and gets -1 when dm2 has never been loaded.
    ''' </summary>
    Protected Function UpsertRow(ByRef dm1 As KeyValueRecord, ByRef dm2 As KeyValueRecord) As Integer
        Dim iRet As Integer = 0
        iRet = ExistsRecord(dm1)
        Select Case iRet
            Case 0
                Return InsertRow(dm1)
            Case 1
                Return UpdateChangedRow(dm1, dm2)
            Case Else
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' Deletes by the record's trimmed keys and returns the affected count: 0 when no row matched,
    ''' -1 after a message box.
    ''' </summary>
    Protected Function DeleteRow(ByRef aData As KeyValueRecord) As Integer

        Dim strSQL As String = ""
        Dim iRet As Integer = 0
        Dim strMsg As String = ""

        strSQL = ""
        strSQL = strSQL & "Delete from " & Me.Table & " "
        strSQL = strSQL & " where 使用目的 = '" & Builder.atCutStringSQL(aData.Purpose.Trim, 100, False) & "'"
        strSQL = strSQL & "   and 入力項目ID = '" & Builder.atCutStringSQL(aData.InputItemId.Trim, 250, False) & "'"
        strSQL = strSQL & "   and Key名称 = '" & Builder.atCutStringSQL(aData.KeyName.Trim, 250, False) & "'"
        strSQL = strSQL & ";"

        iRet = ExecuteNonQuery(strSQL, strMsg)

        If iRet < 0 Then
            Call MsgBox(strMsg)
            Return iRet
        End If

        IsLoaded = False

        Return iRet

    End Function

    ''' <summary>
    ''' Same DELETE as DeleteRow but from three loose values. Each is trimmed before being
    ''' width-limited.
    ''' </summary>
    Protected Function RemoveByKeys(ByVal asT1 As String, ByVal asT2 As String, ByVal asT3 As String) As Integer

        Dim strSQL As String = ""
        Dim iRet As Integer = 0
        Dim strMsg As String = ""

        strSQL = ""
        strSQL = strSQL & "Delete from " & Me.Table & " "
        strSQL = strSQL & " where 使用目的 = '" & Builder.atCutStringSQL(asT1.Trim, 100, False) & "'"
        strSQL = strSQL & "   and 入力項目ID = '" & Builder.atCutStringSQL(asT2.Trim, 250, False) & "'"
        strSQL = strSQL & "   and Key名称 = '" & Builder.atCutStringSQL(asT3.Trim, 250, False) & "'"
        strSQL = strSQL & ";"

        iRet = ExecuteNonQuery(strSQL, strMsg)

        If iRet < 0 Then
            Call MsgBox(strMsg)
            Return iRet
        End If

        IsLoaded = False

        Return iRet

    End Function

    ''' <summary>
    ''' asField is inserted into the select list as given, and ExecuteScalar returns the first
    ''' column of the first row. No row gives Nothing; a failure also gives Nothing, with the text
    ''' in asErr or a message box.
    ''' </summary>
    Protected Function GetValueByKeys(ByVal asField As String, ByVal asT1 As String, ByVal asT2 As String, ByVal asT3 As String, Optional ByRef asErr As String = Nothing) As Object
        If Not IsNothing(asErr) Then
            asErr = ""
        End If

        Dim strSQL As String

        ' Any expression the database accepts in a select list can be passed as asField, because
        ' the string is used as it stands.
        strSQL = "select " & asField & " from " & Me.Table & " "
        strSQL = strSQL & " where 使用目的 = '" & Builder.atCutStringSQL(asT1.Trim, 100, False) & "'"
        strSQL = strSQL & "   and 入力項目ID = '" & Builder.atCutStringSQL(asT2.Trim, 250, False) & "'"
        strSQL = strSQL & "   and Key名称 = '" & Builder.atCutStringSQL(asT3.Trim, 250, False) & "'"

        Try
            WriteCommand.CommandText = strSQL
            Return WriteCommand.ExecuteScalar()
        Catch ex As Exception
            If Not IsNothing(asErr) Then
                asErr = "GetValue の実行に失敗しました。 on _GetValue" & vbCrLf & strSQL & vbCrLf & ex.ToString
            Else
                Call MsgBox("GetValue の実行に失敗しました。 on _GetValue" & vbCrLf & strSQL & vbCrLf & ex.ToString)
            End If
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs caller SQL and returns its first value, or Nothing on failure. Because the result is
    ''' Nothing either way, a failure is reported in asErr or in a message box.
    ''' </summary>
    Protected Function GetScalarSql(ByVal asSQL As String, Optional ByRef asErr As String = Nothing) As Object
        If Not IsNothing(asErr) Then
            asErr = ""
        End If

        Try
            WriteCommand.CommandText = asSQL
            Return WriteCommand.ExecuteScalar()
        Catch ex As Exception
            If Not IsNothing(asErr) Then
                asErr = "GetValueSQL の実行に失敗しました。 on _GetValueSQL" & vbCrLf & asSQL & vbCrLf & ex.ToString
            Else
                Call MsgBox("GetValueSQL の実行に失敗しました。 on _GetValueSQL" & vbCrLf & asSQL & vbCrLf & ex.ToString)
            End If
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Common execution path for every write. asErr is always reset, the affected row count is
    ''' returned, and a thrown exception becomes -1 with the SQL and exception text in asErr.
    ''' </summary>
    Protected Function ExecuteNonQuery(ByVal asSQL As String, ByRef asErr As String) As Integer
        Dim iRet As Integer = 0

        asErr = ""
        Try
            WriteCommand.CommandText = asSQL
            iRet = WriteCommand.ExecuteNonQuery()
            ' ExecuteNonQuery reports -1 for statements without a row count, such as DROP TABLE.
            ' Mapping -8 to -1 to 0 means a -1 returned from here comes from the Catch, which is
            ' the failure test callers use.
            If iRet >= -8 And iRet < 0 Then
                iRet = 0
            End If
            Return iRet
        Catch ex As Exception
            asErr = "SQLの実行に失敗しました。 on _SQLExe" & vbCrLf & asSQL & vbCrLf & ex.ToString
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Reads only the first row of the caller's SQL into aData and copies it into Saved. An empty
    ''' result returns 0 and leaves both untouched; extra rows are ignored.
    ''' </summary>
    Protected Function QuerySingle(ByVal asSQL As String, ByRef aData As KeyValueRecord) As Integer
        Dim dr As OdbcDataReader = Nothing
        Try
            WriteCommand.CommandText = asSQL
            dr = WriteCommand.ExecuteReader()
            If Not dr.HasRows Then
                dr.Close()
                Return 0
            End If
            ' HasRows was True, but Read can still yield nothing; both records are then blanked
            ' and 1 is still returned.
            If dr.Read() Then
                Call MapRecord(dr, aData)
                Call CopyRecord(aData, Saved)
            Else
                Call ResetRecord(aData)
                Call ResetRecord(Saved)
            End If
            ' The reader must be closed before the shared WriteCommand can run another statement.
            dr.Close()
            Return 1
        Catch ex As Exception
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            Call MsgBox("_GetDataSQL の実行に失敗しました。 on _GetDataSQL" & vbCrLf & asSQL & vbCrLf & ex.ToString)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' The database type is read from the write connection's string through the helper, and the
    ''' matching CREATE TABLE dialect is chosen. Any other type returns a message without sending
    ''' SQL.
    ''' </summary>
    Protected Function CreateTableOnServer() As String
        Dim iRet As Integer
        Dim strMsg As String = ""

        If Builder.AtSQL_DB区分取得(WriteConnection.ConnectionString) = ClsAtCom.cDBtype_Access Then
            iRet = ExecuteNonQuery(BuildAccessCreateSql(), strMsg)
        ElseIf Builder.AtSQL_DB区分取得(WriteConnection.ConnectionString) = ClsAtCom.cDBtype_SQLServer Then
            iRet = ExecuteNonQuery(BuildSqlServerCreateSql(), strMsg)
        Else
            Return "DB が、SQLServer でも Access でもない。"
        End If

        ' Success returns "", so callers test for an empty string rather than a number.
        If iRet < 0 Then
            Return strMsg
        End If

        Return ""
    End Function

    ''' <summary> テーブル削除のSQL文を実行する</summary>
    ''' <returns>エラーメッセージ（成功時は空文字）</returns>
    ''' <remarks></remarks>
    Protected Function DropTableOnServer() As String
        Dim iRet As Integer
        Dim strSQL As String
        Dim strMsg As String = ""

        strSQL = ""
        strSQL = "DROP Table " & Me.Table & ";"

        iRet = ExecuteNonQuery(strSQL, strMsg)
        If iRet < 0 Then
            Return strMsg
        End If

        Return ""

    End Function


    ''' <summary> テーブルスキーマをＳＱＬで作成する(Access)</summary>
    ''' <returns>CREATE TABLE 文</returns>
    ''' <remarks></remarks>
    Protected Function BuildAccessCreateSql() As String

        Dim strSQL As String = ""

        strSQL = ""

        strSQL = strSQL & "CREATE TABLE " & Me.Table & " ("

        strSQL = strSQL & "    使用目的       text(100)     Not Null,"
        strSQL = strSQL & "    入力項目ID     text(250)     Not Null,"
        strSQL = strSQL & "    Key名称        text(250)     Not Null,"
        strSQL = strSQL & "    名称           memo              Null,"
        strSQL = strSQL & "    使用日時       text(20)          Null,"
        strSQL = strSQL & "    区分           long              Null,"
        strSQL = strSQL & "    ST901_予備1    memo              Null,"
        strSQL = strSQL & "    ST901_予備2    text(200)         Null,"
        strSQL = strSQL & "    ST901_予備3    text(200)         Null,"
        strSQL = strSQL & "    ST901_予備4    text(100)         Null,"
        strSQL = strSQL & "    ST901_予備5    text(100)         Null,"
        strSQL = strSQL & "    ST901_予備6    text(100)         Null,"
        strSQL = strSQL & "    ST901_予備7    text(100)         Null,"
        strSQL = strSQL & "    ST901_予備8    text(100)         Null,"
        strSQL = strSQL & "    ST901_予備9    text(100)         Null,"
        strSQL = strSQL & "    ST901_予備10   text(100)         Null,"
        strSQL = strSQL & "    ST901_予備11   text(100)         Null,"
        strSQL = strSQL & "    ST901_予備12   text(100)         Null,"
        strSQL = strSQL & "    ST901_予備13   text(100)         Null,"
        strSQL = strSQL & "    ST901_予備14   text(100)         Null,"
        strSQL = strSQL & "    ST901_予備15   text(100)         Null,"
        strSQL = strSQL & "    ST901_予備16   text(100)         Null,"
        strSQL = strSQL & "    ST901_予備17   text(100)         Null,"
        strSQL = strSQL & "    ST901_予備18   text(100)         Null,"
        strSQL = strSQL & "    ST901_予備19   text(100)         Null,"
        ' The constraint name is the table name followed by "Pindex", so renaming the table
        ' through TableName also renames the constraint.
        strSQL = strSQL & "CONSTRAINT  " & Me.Table & "Pindex PRIMARY KEY (使用目的,入力項目ID,Key名称)"
        strSQL = strSQL & ");"

        Return strSQL

    End Function


    ''' <summary> テーブルスキーマをＳＱＬで作成する(SQLServer)</summary>
    ''' <returns>CREATE TABLE 文</returns>
    ''' <remarks></remarks>
    Protected Function BuildSqlServerCreateSql() As String

        Dim strSQL As String = ""

        strSQL = ""

        strSQL = strSQL & "CREATE TABLE dbo." & Me.Table & " ("

        strSQL = strSQL & "    使用目的       varchar(100)            Not Null,"
        strSQL = strSQL & "    入力項目ID     varchar(250)            Not Null,"
        strSQL = strSQL & "    Key名称        varchar(250)            Not Null,"
        strSQL = strSQL & "    名称           varchar(1000)               Null,"
        strSQL = strSQL & "    使用日時       varchar(20)                 Null,"
        strSQL = strSQL & "    区分           int                         Null,"
        strSQL = strSQL & "    ST901_予備1    varchar(3000)               Null,"
        strSQL = strSQL & "    ST901_予備2    varchar(200)                Null,"
        strSQL = strSQL & "    ST901_予備3    varchar(200)                Null,"
        strSQL = strSQL & "    ST901_予備4    varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備5    varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備6    varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備7    varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備8    varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備9    varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備10   varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備11   varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備12   varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備13   varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備14   varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備15   varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備16   varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備17   varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備18   varchar(100)                Null,"
        strSQL = strSQL & "    ST901_予備19   varchar(100)                Null,"
        strSQL = strSQL & " PRIMARY KEY (使用目的, 入力項目ID, Key名称)"
        strSQL = strSQL & ");"

        Return strSQL

    End Function

    ''' <summary>
    ''' cn is ByRef, so the constructor's Connection or WriteConnection field receives the new
    ''' connection. The string is first passed through the helper, and the helper's display form of
    ''' it appears in the failure text.
    ''' </summary>
    Protected Function OpenConnection(ByRef cn As OdbcConnection, ByVal cnstr As String, Optional ByRef asErr As String = Nothing) As Integer
        cnstr = Builder.AtSQL_接続文字列取出(cnstr)
        If Not IsNothing(asErr) Then
            asErr = ""
        End If

        Try
            cn = New OdbcConnection(cnstr)
            cn.ConnectionString = cnstr
            cn.Open()
            Return 1
        Catch ex As Exception
            ' On failure the connection is disposed, but the field passed in still refers to that
            ' disposed object and the method returns -1.
            If cn IsNot Nothing Then cn.Dispose()
            If Not IsNothing(asErr) Then
                asErr = "DBのオープンに失敗しました。on DBOpen" & vbCrLf & Builder.AtSQL_接続文字列表示整形(cnstr) & vbCrLf & ex.Message
            Else
                Call MsgBox("DBのオープンに失敗しました。on DBOpen" & vbCrLf & Builder.AtSQL_接続文字列表示整形(cnstr) & vbCrLf & ex.Message)
            End If
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Width constants for each column, equal to the limits passed to atCutStringSQL and the SQL
    ''' Server schema. MustInherit stops the holder from being instantiated.
    ''' </summary>
    Public MustInherit Class ColumnLimits
        Public Const PurposeMaxLength As Integer = 100
        Public Const InputItemIdMaxLength As Integer = 250
        Public Const KeyNameMaxLength As Integer = 250
        Public Const NameMaxLength As Integer = 1000
        Public Const UsedAtMaxLength As Integer = 20
        Public Const CategoryMaxLength As Integer = 4
        Public Const Reserved1MaxLength As Integer = 3000
        Public Const Reserved2MaxLength As Integer = 200
        Public Const Reserved3MaxLength As Integer = 200
        Public Const Reserved4MaxLength As Integer = 100
        Public Const Reserved5MaxLength As Integer = 100
        Public Const Reserved6MaxLength As Integer = 100
        Public Const Reserved7MaxLength As Integer = 100
        Public Const Reserved8MaxLength As Integer = 100
        Public Const Reserved9MaxLength As Integer = 100
        Public Const Reserved10MaxLength As Integer = 100
        Public Const Reserved11MaxLength As Integer = 100
        Public Const Reserved12MaxLength As Integer = 100
        Public Const Reserved13MaxLength As Integer = 100
        Public Const Reserved14MaxLength As Integer = 100
        Public Const Reserved15MaxLength As Integer = 100
        Public Const Reserved16MaxLength As Integer = 100
        Public Const Reserved17MaxLength As Integer = 100
        Public Const Reserved18MaxLength As Integer = 100
        Public Const Reserved19MaxLength As Integer = 100
    End Class

    ''' <summary>
    ''' One table row as a Structure, so assignment copies all 25 fields. A default instance has
    ''' Nothing strings and Category 0, unlike ResetRecord's "", and UpdateFromSaved relies on that
    ''' difference.
    ''' </summary>
    Public Structure KeyValueRecord
        Public Purpose As String
        Public InputItemId As String
        Public KeyName As String
        Public Name As String
        Public UsedAt As String
        Public Category As Integer
        Public Reserved1 As String
        Public Reserved2 As String
        Public Reserved3 As String
        Public Reserved4 As String
        Public Reserved5 As String
        Public Reserved6 As String
        Public Reserved7 As String
        Public Reserved8 As String
        Public Reserved9 As String
        Public Reserved10 As String
        Public Reserved11 As String
        Public Reserved12 As String
        Public Reserved13 As String
        Public Reserved14 As String
        Public Reserved15 As String
        Public Reserved16 As String
        Public Reserved17 As String
        Public Reserved18 As String
        Public Reserved19 As String
    End Structure

End Class
