' Reads and writes rows of a table keyed by the pair 使用目的 and pCode through ODBC, mapping each row
' to a StatusRecord whose fields are all strings. The public methods are thin wrappers over
' protected ones. Those build SQL text by concatenation, pass each value through
' Builder.atCutStringSQL with its column length, and run it on WriteCommand over
' SecondaryConnection. A forward-only reader on Connection fills LoadedRecord and CurrentRecord,
' which UpdateCurrent and DeleteCurrent compare and key on. UpdateBaseline plays the same role for
' UpdateFromBaseline and SaveAgainstBaseline. Constructors taking an open connection use it for
' both roles; constructors taking a string open two connections that ReleaseResources closes.
Option Explicit On

Imports System.Data.Odbc

''' <summary>
''' ST902  のODBC にアクセスするクラス
''' </summary>
Partial Public Class StatusTableAccess

    ' (使用目的,pCode,名称,説明,表示順,ST902_Y01,ST902_Y02,ST902_Y03,ST902_Y04,ST902_Y05,ST902_Y06,ST902_Y07,ST902_Y08,ST902_Y09,更新日時)
    Public Structure StatusRecord
        ''' <summary>
        ''' One string per table column, in the same order as ColumnList. ReadRecord stores a
        ''' database NULL as "", so a loaded record never carries Nothing; a freshly declared
        ''' StatusRecord does, which UpdateFromBaseline relies on.
        ''' </summary>
        Public UsagePurpose As String
        Public Code As String
        Public Name As String
        Public Description As String
        Public DisplayOrder As String
        Public Option01 As String
        Public Option02 As String
        Public Option03 As String
        Public Option04 As String
        Public Option05 As String
        Public Option06 As String
        Public Option07 As String
        Public Option08 As String
        Public Option09 As String
        Public UpdatedAt As String
    End Structure


    ''' <summary>
    ''' 各フィールドの桁数
    ''' </summary>
    Public MustInherit Class FieldLimits
        ''' <summary>
        ''' Each length here matches the length passed to Builder.atCutStringSQL for that column and the
        ''' column size in both CREATE TABLE statements. Change all three places together.
        ''' </summary>
        Public Const UsagePurposeLength = 10
        Public Const CodeLength = 100
        Public Const NameLength = 100
        Public Const DescriptionLength = 250
        Public Const DisplayOrderLength = 4
        Public Const Option01Length = 255
        Public Const Option02Length = 255
        Public Const Option03Length = 255
        Public Const Option04Length = 255
        Public Const Option05Length = 255
        Public Const Option06Length = 255
        Public Const Option07Length = 500
        Public Const Option08Length = 255
        Public Const Option09Length = 255
        Public Const UpdatedAtLength = 12
    End Class


    Public Const DefaultFetchLimit As Integer = 15
    Public Const KeyPrefix As String = "~!"

    ''' <summary>
    ''' The public working copy. ReadNextRecord copies each row read into it, and UpdateCurrent,
    ''' SaveCurrent and InsertCurrent write from it. CloseReaderSafely and PrepareCommand reset it
    ''' to all "".
    ''' </summary>
    Public CurrentRecord As StatusRecord     ' 常に最後に読み込んだデータを保存

    ''全フィールド分ベタッと記述します。
    Protected Const ColumnList As String = "(使用目的,pCode,名称,説明,表示順,ST902_Y01,ST902_Y02,ST902_Y03,ST902_Y04,ST902_Y05,ST902_Y06,ST902_Y07,ST902_Y08,ST902_Y09,更新日時)"
    Protected Const DoubleQuote As String = """"
    Protected Const SingleQuote As String = "'"   'Single Quat 一重引用句
    Protected Const Comma As String = ","

#Region "変数定義"

    '
    ' 接続
    '
    Protected Connection As OdbcConnection = Nothing ' 読込用
    ''' <summary>
    ''' ReadCommand and Reader belong to the OpenReader / ReadNext / CloseReader cycle only. Every
    ''' other read goes through WriteCommand.
    ''' </summary>
    Protected ReadCommand As OdbcCommand = Nothing ' 読込用 コマンド
    Protected Reader As OdbcDataReader = Nothing ' 読込用 データリーダー
    ''' <summary>
    ''' Transaction is begun on SecondaryConnection. TransactionOpen is the sole flag that Begin,
    ''' Commit, Rollback and ReleaseResources check.
    ''' </summary>
    Protected Transaction As OdbcTransaction = Nothing
    Protected TransactionOpen As Boolean = False

    ' 書込用
    Protected SecondaryConnection As OdbcConnection = Nothing

    ' コマンド
    Protected WriteCommand As OdbcCommand = Nothing
    ' SQL文
    Protected LastSql As String = ""
    Protected Disposed As Boolean = False
    ''' <summary>
    ''' True only for the string constructors, which open the connections themselves.
    ''' CloseConnections acts only when it is set, so a connection handed in by the caller is never
    ''' closed here.
    ''' </summary>
    Protected OwnsConnections As Boolean = False

    ''' <summary>
    ''' Table name placed in every generated statement. Defaults to ST902 unless a constructor or
    ''' the Table property supplies a non-blank name.
    ''' </summary>
    Protected TableName As String = "ST902"   ' テーブル名

    ''' <summary>
    ''' Set only by a successful ReadNextRecord. Cleared by every successful write, by SetCurrent
    ''' and by closing the reader, so UpdateCurrent and DeleteCurrent need a fresh read before each
    ''' call.
    ''' </summary>
    Protected HasLoadedRecord As Boolean
    ''' <summary>
    ''' 直前にデータリーダーに取り込まれたデータ
    ''' </summary>
    Protected LoadedRecord As New StatusRecord
    ''' <summary>
    ''' Key and values that UpdateFromBaseline and SaveAgainstBaseline diff against. LoadRecordBySql
    ''' fills it, Insert / UpdateFromBaseline / SaveAgainstBaseline replace it with the record just
    ''' written, and Delete / DeleteByKey reset it to Nothing fields.
    ''' </summary>
    Protected UpdateBaseline As New StatusRecord  ' アップデート前のデータをとっておく
    Protected _pageNumber As Integer = 1
    Protected _pageSize As Integer = 1
    ''' <summary>
    ''' Helper instance used for all value cutting, SELECT completion and connection string
    ''' handling. It is created with the object and never replaced.
    ''' </summary>
    Private Builder As New ClsAtCom

#End Region

    ''' <summary>
    ''' 操作対象テーブル名
    ''' </summary>
    Public Property Table() As String
        Get
            Return TableName
        End Get
        Set(ByVal value As String)
            ' A blank or all-space value leaves the current name as it is; anything else is stored
            ' trimmed, so " ST902A " becomes "ST902A".
            If value.Trim = "" Then
                Return
            Else
                TableName = value.Trim
            End If
        End Set
    End Property

    Public Property PageNumber() As Integer
        Get
            Return _pageNumber
        End Get
        Set(ByVal value As Integer)
            _pageNumber = value
        End Set
    End Property

    Public Property PageSize() As Integer
        Get
            Return _pageSize
        End Get
        Set(ByVal value As Integer)
            _pageSize = value
        End Set
    End Property


#Region "構造破壊関数"

    ''' <summary>
    ''' Commits an open transaction rather than rolling it back, then closes the reader and disposes
    ''' both commands. It closes the connections only when this object opened them. The nested
    ''' Finally blocks make the closing steps run even if the commit throws. That exception is then
    ''' swallowed by the outer Catch before Disposed is set.
    ''' </summary>
    Public Overridable Sub ReleaseResources(Optional ByVal _isReleaseMem As Boolean = False)
        Try
            If Disposed = False Then
                Try
                    If TransactionOpen Then
                        CommitOpenTransaction()
                    End If
                Finally
                    Try
                        If Not Reader Is Nothing AndAlso Reader.IsClosed = False Then
                            Reader.Close()
                        End If
                    Finally
                        If Not ReadCommand Is Nothing Then
                            ReadCommand.Dispose()
                        End If
                        If Not WriteCommand Is Nothing Then
                            WriteCommand.Dispose()
                        End If
                        CloseConnections()
                    End Try
                End Try
            End If
            ' Once Disposed is True, later calls skip all cleanup.
            Disposed = True
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "初期化・終了"

    ''' <summary>
    ''' The one connection serves as both Connection and SecondaryConnection. Because they are the
    ''' same object, OpenReaderSql can enlist its reader in a transaction begun here.
    ''' </summary>
    Public Sub New(ByRef cn As OdbcConnection)

        MyBase.New()

        Dim intRtn As Integer
        Connection = cn
        SecondaryConnection = cn
        intRtn = PrepareCommand()
    End Sub


    ''' <summary>
    ''' Same as the single-argument form, but a non-blank TblName replaces the default table name
    ''' before the command is prepared.
    ''' </summary>
    Public Sub New(ByRef cn As OdbcConnection, ByVal TblName$)

        MyBase.New()

        If TblName.Trim <> "" Then
            Me.TableName = TblName.Trim
        End If

        Dim intRtn As Integer
        Connection = cn
        SecondaryConnection = cn
        intRtn = PrepareCommand()
    End Sub


    ''' <summary>
    ''' Opens two separate connections from the same string, one for reading and one for writing. A
    ''' reader on Connection therefore never joins a transaction begun on SecondaryConnection.
    ''' Return codes from OpenConnection are not checked, so a failed open only shows its message.
    ''' </summary>
    Public Sub New(ByVal strConnect As String)
        MyBase.New()
        Dim intRtn As Integer
        intRtn = OpenConnection(Connection, strConnect)
        intRtn = OpenConnection(SecondaryConnection, strConnect)

        intRtn = PrepareCommand()
        ' Set after PrepareCommand, so CloseConnections will close and dispose both connections.
        OwnsConnections = True
    End Sub

    ''' <summary>
    ''' A non-blank id overrides the table name, as TblName does in the connection-taking
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal connect$, ByVal id$)
        MyBase.New()
        If id.Trim <> "" Then
            TableName = id.Trim
        End If
        Dim intRtn As Integer
        intRtn = OpenConnection(Connection, connect)
        intRtn = OpenConnection(SecondaryConnection, connect)

        intRtn = PrepareCommand()
        OwnsConnections = True
    End Sub

    ''' <summary>
    ''' Clears CurrentRecord and LoadedRecord and drops HasLoadedRecord. WriteCommand is kept as it
    ''' is if it already exists.
    ''' </summary>
    Public Sub Refresh()
        PrepareCommand()
    End Sub

    ''' <summary>
    ''' Closes each connection only if it is not already closed, then disposes it. When the caller
    ''' supplied the connection, nothing happens.
    ''' </summary>
    Public Sub CloseConnections()
        If OwnsConnections Then
            If Connection IsNot Nothing AndAlso Connection.State <> ConnectionState.Closed Then
                Connection.Close()
            End If
            If Connection IsNot Nothing Then
                Connection.Dispose()
            End If
            If SecondaryConnection IsNot Nothing AndAlso SecondaryConnection.State <> ConnectionState.Closed Then
                SecondaryConnection.Close()
            End If
            If SecondaryConnection IsNot Nothing Then
                SecondaryConnection.Dispose()
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns 1 when the query has rows and the reader is open, 0 when it has none (reader
    ''' closed), and -1 on failure. Follow a 1 with ReadNext calls.
    ''' </summary>
    Public Function OpenReader(ByRef sql As String) As Integer
        Return OpenReaderSql(sql)
    End Function

    ''' <summary>
    ''' Returns 1 after moving to the next row and copying it into CurrentRecord, 0 at the end, and
    ''' -1 if no reader is open or the read fails.
    ''' </summary>
    Public Function ReadNext() As Integer
        Return ReadNextRecord()
    End Function

    Public Function CloseReader() As Integer
        Return CloseReaderSafely()
    End Function

    Public Function BeginTransaction() As Integer
        Return BeginOpenTransaction()
    End Function

    Public Function CommitTransaction() As Integer
        Return CommitOpenTransaction()
    End Function

    Public Function RollbackTransaction() As Integer
        Return RollbackOpenTransaction()
    End Function

    ''' <summary>
    ''' Returns the row count matching the WHERE part of the given SELECT, or -1 on failure; see
    ''' CountBySql.
    ''' </summary>
    Public Function CountRecords(ByVal sql As String) As Integer
        Return CountBySql(sql)
    End Function

    ''' <summary>
    ''' Inserts CurrentRecord as it is. Unlike Insert, it does not touch UpdateBaseline.
    ''' </summary>
    Public Function InsertCurrent() As Integer
        Return InsertRecord(CurrentRecord)
    End Function

    Public Function UpdateCurrent() As Integer
        ' HasLoadedRecord is true only between a successful ReadNext and the next write or reader
        ' close, so this refuses with a message and -1 otherwise.
        If Not HasLoadedRecord Then
            MsgBox("読み込み動作の前に、アップデートをしようとしています。 ST902.Update", MsgBoxStyle.OkOnly)
            Return -1
        End If
        ' All fifteen fields must match for the early return. Because ReadNextRecord copies
        ' LoadedRecord into CurrentRecord, an untouched row returns 0 without sending any SQL.
        If CurrentRecord.UsagePurpose = LoadedRecord.UsagePurpose AndAlso
           CurrentRecord.Code = LoadedRecord.Code AndAlso
           CurrentRecord.Name = LoadedRecord.Name AndAlso
           CurrentRecord.Description = LoadedRecord.Description AndAlso
           CurrentRecord.DisplayOrder = LoadedRecord.DisplayOrder AndAlso
           CurrentRecord.Option01 = LoadedRecord.Option01 AndAlso
           CurrentRecord.Option02 = LoadedRecord.Option02 AndAlso
           CurrentRecord.Option03 = LoadedRecord.Option03 AndAlso
           CurrentRecord.Option04 = LoadedRecord.Option04 AndAlso
           CurrentRecord.Option05 = LoadedRecord.Option05 AndAlso
           CurrentRecord.Option06 = LoadedRecord.Option06 AndAlso
           CurrentRecord.Option07 = LoadedRecord.Option07 AndAlso
           CurrentRecord.Option08 = LoadedRecord.Option08 AndAlso
           CurrentRecord.Option09 = LoadedRecord.Option09 AndAlso
           CurrentRecord.UpdatedAt = LoadedRecord.UpdatedAt Then
            Return 0
        End If
        ' Reached only when at least one field differs, which guarantees UpdateChangedColumns
        ' builds a non-empty SET list.
        Return UpdateChangedColumns()
    End Function

    ''' <summary>
    ''' Chooses insert or full update by whether CurrentRecord's key already exists; see
    ''' SaveCurrentRecord.
    ''' </summary>
    Public Function SaveCurrent() As Integer
        Return SaveCurrentRecord()
    End Function

    Public Function DeleteCurrent() As Integer
        ' Deletes the row whose key LoadedRecord holds, not CurrentRecord's key. After a
        ' successful delete the flag is cleared, so a second call shows this message.
        If Not HasLoadedRecord Then
            MsgBox("読込操作を行なっていないので、削除できません。" & vbCrLf & "又は、既に、削除済みです。", MsgBoxStyle.OkOnly)
            Return -1
        End If
        Return DeleteCurrentRecord()
    End Function

    ''' <summary>
    ''' Puts an outside record in CurrentRecord and forgets what was read. UpdateCurrent and
    ''' DeleteCurrent then refuse until the next ReadNext, so SaveCurrent is the way to write such a
    ''' record.
    ''' </summary>
    Public Sub SetCurrent(ByRef record As StatusRecord)
        ClearRecordFields(LoadedRecord)
        HasLoadedRecord = False
        CopyRecord(record, CurrentRecord)
    End Sub

    ''' <summary>
    ''' Discards edits to CurrentRecord by copying the last row read back over it.
    ''' </summary>
    Public Sub RevertCurrent()
        CopyRecord(LoadedRecord, CurrentRecord)
    End Sub

    Public Function Exists(ByVal sql As String) As Integer
        Return ExistsBySql(sql)
    End Function

    ''' <summary>
    ''' Returns 1 if a row with this key exists, 0 if not, and -1 on failure, never the count
    ''' itself.
    ''' </summary>
    Public Function ExistsByKey(ByVal purpose As String, ByVal code As String) As Integer
        Return CountByKey(purpose, code)
    End Function

    Public Function Insert(ByRef record As StatusRecord) As Integer
        ' InsertRecord returns 1 on success whatever the affected count. A successful insert makes
        ' this record the baseline for a later UpdateFromBaseline.
        Dim result As Integer = InsertRecord(record)
        If result > 0 Then
            UpdateBaseline = record
        End If
        Return result
    End Function

    Public Function Update(ByRef record As StatusRecord) As Integer
        Return UpdateRecord(record)
    End Function

    Public Function Save(ByRef record As StatusRecord) As Integer
        Return SaveRecord(record)
    End Function

    ''' <summary>
    ''' Saves in array order and stops at the first failure with -1. Records before it stay written
    ''' unless a transaction is rolled back. On success the array length is returned, not a row
    ''' count: three records saved gives 3.
    ''' </summary>
    Public Function Save(ByRef records() As StatusRecord) As Integer
        Dim i As Integer
        Dim result As Integer
        For i = 0 To records.Length - 1
            result = SaveRecord(records(i))
            If result < 0 Then
                Return -1
            End If
        Next
        Return records.Length
    End Function

    ''' <summary>
    ''' Shows the error text in a message box on failure. The overload below returns it through
    ''' errMsg instead and shows nothing.
    ''' </summary>
    Public Function ExecuteSql(ByVal sql As String) As Integer
        Dim result As Integer
        Dim errMsg As String = ""
        result = 0
        result = ExecuteNonQuerySql(sql, errMsg)
        If result < 0 Then
            MsgBox(errMsg, MsgBoxStyle.OkOnly)
        End If
        Return result
    End Function

    Public Function ExecuteSql(ByVal sql As String, ByRef errMsg As String) As Integer
        Return ExecuteNonQuerySql(sql, errMsg)
    End Function

    ''' <summary>
    ''' Trims both key parts and cuts them to 10 and 100 characters, the lengths of the key columns.
    ''' Returns 1 with record and UpdateBaseline filled from the first matching row, 0 if none, and
    ''' -1 on failure.
    ''' </summary>
    Public Function LoadByKey(ByVal purpose As String, ByVal code As String, ByRef record As StatusRecord) As Integer
        Dim result As Integer
        Dim sql As String = ""
        sql = "select * from " & TableName & " "
        sql = sql & " where 使用目的 = '" & Builder.atCutStringSQL(purpose.Trim, 10, False) & "'"
        sql = sql & "   and pCode = '" & Builder.atCutStringSQL(code.Trim, 100, False) & "'"
        result = LoadRecordBySql(sql, record)
        Return result
    End Function

    Public Function LoadBySql(ByVal sql As String, ByRef record As StatusRecord) As Integer
        Return LoadRecordBySql(sql, record)
    End Function

    Public Function UpdateFromBaseline(ByRef record As StatusRecord) As Integer
        ' A StatusRecord never loaded, or one reset by Delete, has Nothing in its key fields,
        ' while a loaded one holds at least "". This test therefore tells "never fetched" apart
        ' from an empty key.
        If IsNothing(UpdateBaseline.UsagePurpose) OrElse IsNothing(UpdateBaseline.Code) Then
            MessageBox.Show("アップデート前に、データをゲットして下さい。 on ST902.UpdateSQL", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If
        ' Only columns that differ from the baseline are sent, keyed on the baseline's key. On
        ' success the written record becomes the new baseline, so a second call with the same
        ' record finds no changes and returns 0.
        Dim result As Integer = UpdateChangedFields(record, UpdateBaseline)
        If result > 0 Then
            UpdateBaseline = record
        End If
        Return result
    End Function

    ''' <summary>
    ''' Inserts when the record's own key is absent. When it is present, updates only the columns
    ''' changed against UpdateBaseline. A positive result moves the baseline to this record.
    ''' </summary>
    Public Function SaveAgainstBaseline(ByVal record As StatusRecord) As Integer
        Dim result As Integer = SaveAgainstBaseline(record, UpdateBaseline)
        If result > 0 Then
            UpdateBaseline = record
        End If
        Return result
    End Function

    ''' <summary>
    ''' Deletes by the record's trimmed key. A positive row count and resetBaseline reset
    ''' UpdateBaseline so that UpdateFromBaseline refuses until the next load. A delete that matched
    ''' no row returns 0 and keeps the baseline.
    ''' </summary>
    Public Function Delete(ByVal record As StatusRecord, Optional ByVal resetBaseline As Boolean = True) As Integer
        Dim result As Integer = DeleteRecord(record)
        If result > 0 And resetBaseline Then
            UpdateBaseline = Nothing
        End If
        Return result
    End Function

    Public Function DeleteByKey(ByVal purpose As String, ByVal code As String, Optional ByVal resetBaseline As Boolean = True) As Integer
        Dim result As Integer = DeleteWhereKey(purpose, code)
        If result > 0 And resetBaseline Then
            UpdateBaseline = Nothing
        End If
        Return result
    End Function

    ''' <summary>
    ''' Runs any SQL and returns its first column of the first row. Passing errMsg, even as "",
    ''' moves the failure text into it instead of a message box.
    ''' </summary>
    Public Function GetScalar(ByVal sql As String, Optional ByRef errMsg As String = Nothing) As Object
        Return GetScalarSql(sql, errMsg)
    End Function

    ''' <summary>
    ''' The column text is placed into the SELECT list as given, and the key parts are trimmed and
    ''' cut as in LoadByKey.
    ''' </summary>
    Public Function GetValueByColumn(ByVal column As String, ByVal purpose As String, ByVal code As String, Optional ByRef errMsg As String = Nothing) As Object
        Return GetValueSql(column, purpose, code, errMsg)
    End Function

    Public Sub ClearRecord(ByRef record As StatusRecord)
        ClearRecordFields(record)
    End Sub

    Public Sub ClearRecord(ByRef records() As StatusRecord)
        Dim i As Integer = 0
        For i = 0 To records.Length - 1
            ClearRecordFields(records(i))
        Next
    End Sub

    Public Sub LoadFromReader(ByRef rd As OdbcDataReader, ByRef record As StatusRecord)
        ReadRecord(rd, record)
    End Sub

    ''' <summary>
    ''' Fills records with every row of the query and returns the row count, 0 for none or -1 on
    ''' failure. See LoadArrayBySql for what the array holds in each case.
    ''' </summary>
    Public Function LoadArray(ByVal sql As String, ByRef records() As StatusRecord, Optional ByRef errMsg As String = Nothing) As Integer
        Return LoadArrayBySql(sql, records, errMsg)
    End Function

    Public Function CreateTable() As String
        Return ExecuteCreateTable()
    End Function

    Public Function DropTable() As String
        Return ExecuteDropTable()
    End Function

    ''' <summary>
    ''' Resets both record copies so that no stale row can drive an update. It then makes sure
    ''' WriteCommand exists, returning 1 or -1 from CreateWriteCommand.
    ''' </summary>
    Protected Function PrepareCommand() As Integer
        ClearRecordFields(CurrentRecord)
        ClearRecordFields(LoadedRecord)
        HasLoadedRecord = False
        Return CreateWriteCommand()
    End Function

    Protected Function CreateWriteCommand() As Integer
        Try
            ' The command is created once, bound to SecondaryConnection with empty text. Each
            ' writer sets CommandText just before executing, so all writes share this one command.
            If WriteCommand Is Nothing Then
                WriteCommand = New OdbcCommand("", SecondaryConnection)
            End If
        Catch ex As Exception
            If WriteCommand IsNot Nothing Then
                WriteCommand.Dispose()
            End If
            MsgBox("書き込み用コマンドの生成に失敗しました on _CmdWt生成  Table=ST902  " & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            Return -1
        End Try
        Return 1
    End Function

    ''' <summary>
    ''' sql is taken ByRef, but only the completed text in LastSql is executed; the caller's
    ''' variable is not reassigned here.
    ''' </summary>
    Protected Function OpenReaderSql(ByRef sql As String) As Integer
        Dim result As Integer = 0
        Try
            ' Closing any previous reader first also clears CurrentRecord and LoadedRecord, so
            ' starting a new query discards the last row read.
            result = CloseReaderSafely()
            ' The caller's SQL goes through Builder.AtSQL_Select文補完 together with TableName, and the
            ' result is kept in LastSql for error messages.
            LastSql = Builder.AtSQL_Select文補完(sql, TableName)
            ReadCommand = New OdbcCommand(LastSql, Connection)
            ' The transaction belongs to SecondaryConnection, so the reader can be enlisted only
            ' when both fields refer to the same connection object. With two separate connections,
            ' a reader would not see uncommitted writes made by the other connection.
            If TransactionOpen AndAlso Connection Is SecondaryConnection Then ReadCommand.Transaction = Transaction
            Reader = ReadCommand.ExecuteReader()
        Catch ex As Exception
            result = CloseReaderSafely()
            MsgBox("データリーダーのオープンに失敗しました on_drOpen Table=ST902  " & vbCrLf & LastSql & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            Return -1
        End Try
        ' An empty result closes the reader at once and returns 0. ReadNext then returns -1,
        ' because no reader is left open.
        If Not Reader.HasRows Then
            result = CloseReaderSafely()
            Return 0
        End If
        HasLoadedRecord = False
        Return 1
    End Function

    ''' <summary>
    ''' Each row read is written to LoadedRecord first and then copied to CurrentRecord. Edits to
    ''' CurrentRecord can then be compared with the untouched LoadedRecord.
    ''' </summary>
    Protected Function ReadNextRecord() As Integer
        Dim result As Integer = 0
        If Reader Is Nothing OrElse Reader.IsClosed Then
            Return -1
        End If
        Try
            ' HasLoadedRecord becomes true only here, so UpdateCurrent and DeleteCurrent are
            ' allowed only right after a row is read.
            If Reader.Read() Then
                ReadRecord(Reader, LoadedRecord)
                CopyRecord(LoadedRecord, CurrentRecord)
                HasLoadedRecord = True
                Return 1
            End If
            ' At the end of the rows the reader is closed and both record copies are cleared. The
            ' caller must use each row before calling ReadNext again, since the last row does not
            ' survive this call.
            result = CloseReaderSafely()
            Return 0
        Catch ex As Exception
            result = CloseReaderSafely()
            MsgBox("次レコードの取得に失敗しました on _drNext Table=ST902  " & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns 1 or -1, but both paths clear CurrentRecord and LoadedRecord and drop
    ''' HasLoadedRecord, so the record state after a close is the same either way.
    ''' </summary>
    Protected Function CloseReaderSafely() As Integer
        Try
            If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then
                Reader.Close()
            End If
            If ReadCommand IsNot Nothing Then
                ReadCommand.Dispose()
            End If
            ClearRecordFields(CurrentRecord)
            ClearRecordFields(LoadedRecord)
            HasLoadedRecord = False
            Return 1
        Catch ex As Exception
            MsgBox("データリーダーのクローズに失敗しました。 on _drClose Table=ST902  " & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            ClearRecordFields(CurrentRecord)
            ClearRecordFields(LoadedRecord)
            HasLoadedRecord = False
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Starts a transaction on the write connection and enlists WriteCommand in it. A second call
    ''' while one is open returns 0; a failure returns -1 and later writes run without one.
    ''' </summary>
    Protected Function BeginOpenTransaction() As Integer
        If TransactionOpen Then Return 0
        Try
            Transaction = SecondaryConnection.BeginTransaction()
            If WriteCommand IsNot Nothing Then WriteCommand.Transaction = Transaction
            TransactionOpen = True
            Return 1
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 without doing anything when no transaction is open. Otherwise it commits and
    ''' clears the flag; an exception from Commit reaches the caller with the flag still set.
    ''' </summary>
    Protected Function CommitOpenTransaction() As Integer
        If Not TransactionOpen Then
            Return 0
        End If
        Transaction.Commit()
        TransactionOpen = False
        Return 1
    End Function

    ''' <summary>
    ''' Mirrors CommitOpenTransaction: 0 when none is open, 1 after a rollback.
    ''' </summary>
    Protected Function RollbackOpenTransaction() As Integer
        If Not TransactionOpen Then
            Return 0
        End If
        Transaction.Rollback()
        TransactionOpen = False
        Return 1
    End Function

    ''' <summary>
    ''' Of the three parts Builder.AtSQL_Select文分解 fills from the caller's SELECT, only whereText is
    ''' used. It goes through Builder.AtSQL_Where句作成 after a count(*) over TableName, so the
    ''' caller's select list and FROM part are ignored. The result is the actual count, unlike the
    ''' key-based checks, which cap it at 1.
    ''' </summary>
    Protected Function CountBySql(ByVal sql As String) As Integer
        Dim result As Integer
        Dim selectText As String = ""
        Dim scalar As Object
        Dim countSql As String
        Dim fromText As String = ""
        Dim whereText As String = ""
        countSql = ""
        Try
            Builder.AtSQL_Select文分解(sql, selectText, fromText, whereText)
            countSql = "Select count(*)  from " & TableName & " " & Builder.AtSQL_Where句作成(whereText)
            WriteCommand.CommandText = countSql
            scalar = WriteCommand.ExecuteScalar()
            If scalar = 0 Then
                Return 0
            End If
            If IsDBNull(scalar) Then
                Return 0
            End If
            result = CInt(scalar)
        Catch ex As Exception
            MsgBox("データ件数の取得に失敗しました。 on  _SelectCount" & vbCrLf & countSql & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Builds one SET fragment per column whose CurrentRecord value differs from LoadedRecord. For
    ''' example, changing only 名称 from "a" to "b" produces Update ST902 Set 名称= 'b', filtered by the
    ''' loaded key.
    ''' </summary>
    Protected Function UpdateChangedColumns() As Integer
        Dim lastChar As String
        Dim result As Integer
        Dim sql As String
        Dim header As String = "Update " & TableName & " Set "
        sql = ""
        result = 0
        Dim errMsg As String = ""
        lastChar = ""
        sql = ""
        ' Comparing against LoadedRecord means an edited key column is also sent. The WHERE below
        ' still uses the old key, so the edit moves the row to the new key.
        If CurrentRecord.UsagePurpose <> LoadedRecord.UsagePurpose Then
            sql = sql & "使用目的= '" & Builder.atCutStringSQL(CurrentRecord.UsagePurpose, 10, False) & "',"
        End If
        If CurrentRecord.Code <> LoadedRecord.Code Then
            sql = sql & "pCode= '" & Builder.atCutStringSQL(CurrentRecord.Code, 100, False) & "',"
        End If
        If CurrentRecord.Name <> LoadedRecord.Name Then
            sql = sql & "名称= '" & Builder.atCutStringSQL(CurrentRecord.Name, 100, False) & "',"
        End If
        If CurrentRecord.Description <> LoadedRecord.Description Then
            sql = sql & "説明= '" & Builder.atCutStringSQL(CurrentRecord.Description, 250, False) & "',"
        End If
        If CurrentRecord.DisplayOrder <> LoadedRecord.DisplayOrder Then
            sql = sql & "表示順= '" & Builder.atCutStringSQL(CurrentRecord.DisplayOrder, 4, False) & "',"
        End If
        If CurrentRecord.Option01 <> LoadedRecord.Option01 Then
            sql = sql & "ST902_Y01= '" & Builder.atCutStringSQL(CurrentRecord.Option01, 255, False) & "',"
        End If
        If CurrentRecord.Option02 <> LoadedRecord.Option02 Then
            sql = sql & "ST902_Y02= '" & Builder.atCutStringSQL(CurrentRecord.Option02, 255, False) & "',"
        End If
        If CurrentRecord.Option03 <> LoadedRecord.Option03 Then
            sql = sql & "ST902_Y03= '" & Builder.atCutStringSQL(CurrentRecord.Option03, 255, False) & "',"
        End If
        If CurrentRecord.Option04 <> LoadedRecord.Option04 Then
            sql = sql & "ST902_Y04= '" & Builder.atCutStringSQL(CurrentRecord.Option04, 255, False) & "',"
        End If
        If CurrentRecord.Option05 <> LoadedRecord.Option05 Then
            sql = sql & "ST902_Y05= '" & Builder.atCutStringSQL(CurrentRecord.Option05, 255, False) & "',"
        End If
        If CurrentRecord.Option06 <> LoadedRecord.Option06 Then
            sql = sql & "ST902_Y06= '" & Builder.atCutStringSQL(CurrentRecord.Option06, 255, False) & "',"
        End If
        If CurrentRecord.Option07 <> LoadedRecord.Option07 Then
            sql = sql & "ST902_Y07= '" & Builder.atCutStringSQL(CurrentRecord.Option07, 500, False) & "',"
        End If
        If CurrentRecord.Option08 <> LoadedRecord.Option08 Then
            sql = sql & "ST902_Y08= '" & Builder.atCutStringSQL(CurrentRecord.Option08, 255, False) & "',"
        End If
        If CurrentRecord.Option09 <> LoadedRecord.Option09 Then
            sql = sql & "ST902_Y09= '" & Builder.atCutStringSQL(CurrentRecord.Option09, 255, False) & "',"
        End If
        If CurrentRecord.UpdatedAt <> LoadedRecord.UpdatedAt Then
            ' The last fragment has no trailing comma, so a change here ends the list cleanly. If
            ' it is unchanged, the list ends with the comma removed just below.
            sql = sql & "更新日時= '" & Builder.atCutStringSQL(CurrentRecord.UpdatedAt, 12, False) & "'"
        End If
        sql = sql.Trim
        ' With only 名称 changed, sql is "名称= 'b'," and the final comma is dropped, leaving "名称=
        ' 'b'".
        lastChar = sql.Substring(sql.Length - 1, 1)
        If lastChar = "," Then
            sql = sql.Substring(0, sql.Length - 1)
        End If
        If sql = "" Then
            Return 0
        End If
        sql = header & sql
        ' The row is found by the key as it was read, not as edited, which is what lets a key
        ' change take effect.
        sql = sql & " where 使用目的 = '" & Builder.atCutStringSQL(LoadedRecord.UsagePurpose.Trim, 10, False) & "'"
        sql = sql & "   and pCode = '" & Builder.atCutStringSQL(LoadedRecord.Code.Trim, 100, False) & "'"
        sql = sql & ";"
        result = ExecuteNonQuerySql(sql, errMsg)
        If result < 0 Then
            MsgBox(errMsg, MsgBoxStyle.OkOnly)
            Return result
        End If
        ' A successful update ends the read state, so another UpdateCurrent needs another ReadNext
        ' first.
        HasLoadedRecord = False
        Return result
    End Function

    ''' <summary>
    ''' CountCurrentRecord returns 1 for any number of matches, so 0 leads to an insert and 1 to a
    ''' full update keyed on CurrentRecord's own key. -1 is passed on without writing.
    ''' </summary>
    Protected Function SaveCurrentRecord() As Integer
        Dim result As Integer = 0
        result = CountCurrentRecord()
        Select Case result
            Case 0
                Return InsertRecord(CurrentRecord)
            Case 1
                Return UpdateRecord(CurrentRecord)
            Case Else
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' Keys on LoadedRecord, so a key edited in CurrentRecord does not change which row is deleted.
    ''' </summary>
    Protected Function DeleteCurrentRecord() As Integer
        Dim result As Integer
        Dim sql As String = ""
        result = 0
        Dim errMsg As String = ""
        sql = ""
        sql = sql & "Delete from " & TableName & " "
        sql = sql & " where 使用目的 = '" & Builder.atCutStringSQL(LoadedRecord.UsagePurpose.Trim, 10, False) & "'"
        sql = sql & "   and pCode = '" & Builder.atCutStringSQL(LoadedRecord.Code.Trim, 100, False) & "'"
        sql = sql & ";"
        result = ExecuteNonQuerySql(sql, errMsg)
        If result < 0 Then
            MsgBox(errMsg, MsgBoxStyle.OkOnly)
            Return result
        End If
        HasLoadedRecord = False
        Return result
    End Function

    ''' <summary>
    ''' Sets every field to "", not Nothing. This is what separates a cleared record from a
    ''' never-filled one in the baseline checks.
    ''' </summary>
    Protected Sub ClearRecordFields(ByRef record As StatusRecord)
        record.UsagePurpose = ""
        record.Code = ""
        record.Name = ""
        record.Description = ""
        record.DisplayOrder = ""
        record.Option01 = ""
        record.Option02 = ""
        record.Option03 = ""
        record.Option04 = ""
        record.Option05 = ""
        record.Option06 = ""
        record.Option07 = ""
        record.Option08 = ""
        record.Option09 = ""
        record.UpdatedAt = ""
    End Sub

    ''' <summary>
    ''' Copies field by field into target. Both are ByRef so the caller's own variable is changed,
    ''' not a copy.
    ''' </summary>
    Protected Sub CopyRecord(ByRef source As StatusRecord, ByRef target As StatusRecord)
        target.UsagePurpose = source.UsagePurpose
        target.Code = source.Code
        target.Name = source.Name
        target.Description = source.Description
        target.DisplayOrder = source.DisplayOrder
        target.Option01 = source.Option01
        target.Option02 = source.Option02
        target.Option03 = source.Option03
        target.Option04 = source.Option04
        target.Option05 = source.Option05
        target.Option06 = source.Option06
        target.Option07 = source.Option07
        target.Option08 = source.Option08
        target.Option09 = source.Option09
        target.UpdatedAt = source.UpdatedAt
    End Sub

    ''' <summary>
    ''' Starts from a cleared record, so fields not reached because of an error stay "".
    ''' </summary>
    Protected Sub ReadRecord(ByRef rd As OdbcDataReader, ByRef record As StatusRecord)
        ClearRecordFields(record)
        ' Err.Number 9 resumes at the next statement, so such an error leaves that field as "" and
        ' reading goes on. Any other error shows a message and leaves the Sub with the rest of the
        ' fields empty.
        On Error GoTo ErrorHandler
        If IsDBNull(rd("使用目的")) Then
            record.UsagePurpose = ""
        Else
            record.UsagePurpose = CStr(rd("使用目的"))
        End If
        If IsDBNull(rd("pCode")) Then
            record.Code = ""
        Else
            record.Code = CStr(rd("pCode"))
        End If
        If IsDBNull(rd("名称")) Then
            record.Name = ""
        Else
            record.Name = CStr(rd("名称"))
        End If
        If IsDBNull(rd("説明")) Then
            record.Description = ""
        Else
            record.Description = CStr(rd("説明"))
        End If
        If IsDBNull(rd("表示順")) Then
            record.DisplayOrder = ""
        Else
            record.DisplayOrder = CStr(rd("表示順"))
        End If
        If IsDBNull(rd("ST902_Y01")) Then
            record.Option01 = ""
        Else
            record.Option01 = CStr(rd("ST902_Y01"))
        End If
        If IsDBNull(rd("ST902_Y02")) Then
            record.Option02 = ""
        Else
            record.Option02 = CStr(rd("ST902_Y02"))
        End If
        If IsDBNull(rd("ST902_Y03")) Then
            record.Option03 = ""
        Else
            record.Option03 = CStr(rd("ST902_Y03"))
        End If
        If IsDBNull(rd("ST902_Y04")) Then
            record.Option04 = ""
        Else
            record.Option04 = CStr(rd("ST902_Y04"))
        End If
        If IsDBNull(rd("ST902_Y05")) Then
            record.Option05 = ""
        Else
            record.Option05 = CStr(rd("ST902_Y05"))
        End If
        If IsDBNull(rd("ST902_Y06")) Then
            record.Option06 = ""
        Else
            record.Option06 = CStr(rd("ST902_Y06"))
        End If
        If IsDBNull(rd("ST902_Y07")) Then
            record.Option07 = ""
        Else
            record.Option07 = CStr(rd("ST902_Y07"))
        End If
        If IsDBNull(rd("ST902_Y08")) Then
            record.Option08 = ""
        Else
            record.Option08 = CStr(rd("ST902_Y08"))
        End If
        If IsDBNull(rd("ST902_Y09")) Then
            record.Option09 = ""
        Else
            record.Option09 = CStr(rd("ST902_Y09"))
        End If
        If IsDBNull(rd("更新日時")) Then
            record.UpdatedAt = ""
        Else
            record.UpdatedAt = CStr(rd("更新日時"))
        End If
        Exit Sub
ErrorHandler:
        If Err.Number = 9 Then
            Resume Next
        End If
        MsgBox("構造体セットエラー on _SetData エラー番号=" & CStr(Err.Number) & "：" & Err.ToString(), MsgBoxStyle.OkOnly)
    End Sub

    ''' <summary>
    ''' Uses WriteCommand, so it runs on SecondaryConnection and, when one is open, inside the
    ''' transaction.
    ''' </summary>
    Protected Function LoadArrayBySql(ByVal sql As String, ByRef records() As StatusRecord, Optional ByRef errMsg As String = Nothing) As Integer
        Dim result As Integer
        Dim count As Integer = 0
        ' The array is reset to one element first. With no rows, the caller gets a single element
        ' whose fields are Nothing, and a return value of 0 tells it the array holds no data.
        ReDim records(0)
        If Not IsNothing(errMsg) Then
            errMsg = ""
        End If
        Dim rd As OdbcDataReader = Nothing
        Try
            WriteCommand.CommandText = sql
            rd = WriteCommand.ExecuteReader()
            If Not rd.HasRows Then
                rd.Close()
                Return 0
            End If
            count = 0
            While rd.Read()
                ' The array grows by one element per row, keeping earlier entries. For three rows
                ' it ends with indices 0 to 2 and the function returns 3.
                ReDim Preserve records(count)
                ReadRecord(rd, records(count))
                count = count + 1
            End While
            rd.Close()
            result = count
        Catch ex As Exception
            If rd IsNot Nothing AndAlso Not rd.IsClosed Then rd.Close()
            ' An errMsg argument that is not Nothing, even "", means the caller wants the text
            ' returned rather than shown.
            If Not IsNothing(errMsg) Then
                errMsg = "データを構造体配列に読み込むのに失敗しました。 on _GetArrSQL" & vbCrLf & sql & vbCrLf & ex.ToString()
            Else
                MsgBox("データを構造体配列に読み込むのに失敗しました。 on _GetArrSQL" & vbCrLf & sql & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            End If
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Shares its SQL shape with CountByRecord and CountCurrentRecord; only the source of the key
    ''' differs: arguments, a given record, or CurrentRecord.
    ''' </summary>
    Protected Function CountByKey(ByVal purpose As String, ByVal code As String) As Integer
        Dim result As Integer
        Dim sql As String = ""
        Dim count As Integer = 0
        sql = "select count(*) from " & TableName & " "
        sql = sql & " where 使用目的 = '" & Builder.atCutStringSQL(purpose.Trim, 10, False) & "'"
        sql = sql & "   and pCode = '" & Builder.atCutStringSQL(code.Trim, 100, False) & "'"
        sql = sql & ";"
        Try
            WriteCommand.CommandText = sql
            count = CInt(WriteCommand.ExecuteScalar())
            ' Any count of one or more reports 1, so the callers' Select Case sees only 0, 1 or
            ' -1.
            If count < 1 Then
                Return 0
            End If
            result = 1
        Catch ex As Exception
            MsgBox("データの存在確認に失敗しました on ClsODBC_ST902__IsExist" & vbCrLf & sql & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' The caller's SQL must return a single numeric value such as a count. Any value of at least 1
    ''' reports 1.
    ''' </summary>
    Protected Function ExistsBySql(ByVal sql As String) As Integer
        Dim result As Integer
        Dim count As Integer = 0
        Try
            WriteCommand.CommandText = sql
            count = CInt(WriteCommand.ExecuteScalar())
            If count < 1 Then
                Return 0
            End If
            result = 1
        Catch ex As Exception
            MsgBox("データの存在確認に失敗しました on ClsODBC_ST902__IsExist" & vbCrLf & sql & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' The key is trimmed before cutting, as in every WHERE clause in this class, while the SET and
    ''' VALUES lists use the values untrimmed.
    ''' </summary>
    Protected Function CountByRecord(ByRef record As StatusRecord) As Integer
        Dim result As Integer
        Dim sql As String = ""
        Dim count As Integer = 0
        sql = ""
        sql = sql & "select count(*)  from " & TableName & " "
        sql = sql & " where 使用目的 = '" & Builder.atCutStringSQL(record.UsagePurpose.Trim, 10, False) & "'"
        sql = sql & "   and pCode = '" & Builder.atCutStringSQL(record.Code.Trim, 100, False) & "'"
        sql = sql & ";"
        Try
            WriteCommand.CommandText = sql
            count = CInt(WriteCommand.ExecuteScalar())
            If count < 1 Then
                Return 0
            End If
            result = 1
        Catch ex As Exception
            MsgBox("データの存在確認に失敗しました on ClsODBC_ST902__IsExist" & vbCrLf & sql & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Used only by SaveCurrentRecord to choose between insert and update.
    ''' </summary>
    Protected Function CountCurrentRecord() As Integer
        Dim result As Integer
        Dim sql As String = ""
        Dim count As Integer = 0
        sql = ""
        sql = sql & "select count(*)  from " & TableName & " "
        sql = sql & " where 使用目的 = '" & Builder.atCutStringSQL(CurrentRecord.UsagePurpose.Trim, 10, False) & "'"
        sql = sql & "   and pCode = '" & Builder.atCutStringSQL(CurrentRecord.Code.Trim, 100, False) & "'"
        sql = sql & ";"
        Try
            WriteCommand.CommandText = sql
            count = CInt(WriteCommand.ExecuteScalar())
            If count < 1 Then
                Return 0
            End If
            result = 1
        Catch ex As Exception
            MsgBox("データの存在確認に失敗しました on ClsODBC_ST902__IsExist" & vbCrLf & sql & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Values go in the column order of the fixed column list. Each is cut to the length that
    ''' FieldLimits gives for that column, and NULL is never written: an empty field is stored as
    ''' ''.
    ''' </summary>
    Protected Function InsertRecord(ByRef record As StatusRecord) As Integer
        Dim result As Integer
        Dim sql As String = ""
        result = 0
        Dim errMsg As String = ""
        sql = ""
        sql = sql & "Insert Into " & TableName & " (使用目的,pCode,名称,説明,表示順,ST902_Y01,ST902_Y02,ST902_Y03,ST902_Y04,ST902_Y05,ST902_Y06,ST902_Y07,ST902_Y08,ST902_Y09,更新日時) Values ("
        sql = sql & "'" & Builder.atCutStringSQL(record.UsagePurpose, 10, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.Code, 100, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.Name, 100, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.Description, 250, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.DisplayOrder, 4, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.Option01, 255, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.Option02, 255, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.Option03, 255, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.Option04, 255, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.Option05, 255, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.Option06, 255, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.Option07, 500, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.Option08, 255, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.Option09, 255, False) & "',"
        sql = sql & "'" & Builder.atCutStringSQL(record.UpdatedAt, 12, False) & "'"
        sql = sql & ");"
        result = ExecuteNonQuerySql(sql, errMsg)
        If result < 0 Then
            MsgBox(errMsg, MsgBoxStyle.OkOnly)
            Return result
        End If
        HasLoadedRecord = False
        ' Returns 1 on success rather than the affected row count, and drops the read state as
        ' every write does.
        Return 1
    End Function

    ''' <summary>
    ''' Sets all fifteen columns, including the key, and finds the row by the record's own trimmed
    ''' key. Updating to a different key therefore needs UpdateChangedFields or UpdateCurrent
    ''' instead.
    ''' </summary>
    Protected Function UpdateRecord(ByRef record As StatusRecord) As Integer
        Dim result As Integer
        Dim sql As String = ""
        result = 0
        Dim errMsg As String = ""
        sql = ""
        sql = sql & "Update " & TableName & " Set "
        sql = sql & "使用目的= '" & Builder.atCutStringSQL(record.UsagePurpose, 10, False) & "',"
        sql = sql & "pCode= '" & Builder.atCutStringSQL(record.Code, 100, False) & "',"
        sql = sql & "名称= '" & Builder.atCutStringSQL(record.Name, 100, False) & "',"
        sql = sql & "説明= '" & Builder.atCutStringSQL(record.Description, 250, False) & "',"
        sql = sql & "表示順= '" & Builder.atCutStringSQL(record.DisplayOrder, 4, False) & "',"
        sql = sql & "ST902_Y01= '" & Builder.atCutStringSQL(record.Option01, 255, False) & "',"
        sql = sql & "ST902_Y02= '" & Builder.atCutStringSQL(record.Option02, 255, False) & "',"
        sql = sql & "ST902_Y03= '" & Builder.atCutStringSQL(record.Option03, 255, False) & "',"
        sql = sql & "ST902_Y04= '" & Builder.atCutStringSQL(record.Option04, 255, False) & "',"
        sql = sql & "ST902_Y05= '" & Builder.atCutStringSQL(record.Option05, 255, False) & "',"
        sql = sql & "ST902_Y06= '" & Builder.atCutStringSQL(record.Option06, 255, False) & "',"
        sql = sql & "ST902_Y07= '" & Builder.atCutStringSQL(record.Option07, 500, False) & "',"
        sql = sql & "ST902_Y08= '" & Builder.atCutStringSQL(record.Option08, 255, False) & "',"
        sql = sql & "ST902_Y09= '" & Builder.atCutStringSQL(record.Option09, 255, False) & "',"
        sql = sql & "更新日時= '" & Builder.atCutStringSQL(record.UpdatedAt, 12, False) & "'"
        sql = sql & " where 使用目的 = '" & Builder.atCutStringSQL(record.UsagePurpose.Trim, 10, False) & "'"
        sql = sql & "   and pCode = '" & Builder.atCutStringSQL(record.Code.Trim, 100, False) & "'"
        sql = sql & ";"
        result = ExecuteNonQuerySql(sql, errMsg)
        If result < 0 Then
            MsgBox(errMsg, MsgBoxStyle.OkOnly)
            Return result
        End If
        HasLoadedRecord = False
        Return result
    End Function

    ''' <summary>
    ''' Works like UpdateChangedColumns but takes both records as arguments. It compares with VB
    ''' string inequality, which treats Nothing and "" as equal, so a Nothing field against "" is
    ''' not seen as a change.
    ''' </summary>
    Protected Function UpdateChangedFields(ByRef record As StatusRecord, ByRef baseline As StatusRecord) As Integer
        Dim result As Integer
        Dim sql As String
        Dim header As String = "Update " & TableName & " Set "
        sql = ""
        result = 0
        Dim errMsg As String = ""
        ' Repeats the public check so that SaveAgainstBaseline, which reaches this directly, also
        ' refuses an unloaded baseline.
        If IsNothing(baseline.UsagePurpose) OrElse IsNothing(baseline.Code) Then
            MessageBox.Show("アップデート前に、データをゲットして下さい。 on test01._UpdateSQL", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If
        sql = ""
        If record.UsagePurpose <> baseline.UsagePurpose Then
            sql = sql & "使用目的= '" & Builder.atCutStringSQL(record.UsagePurpose, 10, False) & "',"
        End If
        If record.Code <> baseline.Code Then
            sql = sql & "pCode= '" & Builder.atCutStringSQL(record.Code, 100, False) & "',"
        End If
        If record.Name <> baseline.Name Then
            sql = sql & "名称= '" & Builder.atCutStringSQL(record.Name, 100, False) & "',"
        End If
        If record.Description <> baseline.Description Then
            sql = sql & "説明= '" & Builder.atCutStringSQL(record.Description, 250, False) & "',"
        End If
        If record.DisplayOrder <> baseline.DisplayOrder Then
            sql = sql & "表示順= '" & Builder.atCutStringSQL(record.DisplayOrder, 4, False) & "',"
        End If
        If record.Option01 <> baseline.Option01 Then
            sql = sql & "ST902_Y01= '" & Builder.atCutStringSQL(record.Option01, 255, False) & "',"
        End If
        If record.Option02 <> baseline.Option02 Then
            sql = sql & "ST902_Y02= '" & Builder.atCutStringSQL(record.Option02, 255, False) & "',"
        End If
        If record.Option03 <> baseline.Option03 Then
            sql = sql & "ST902_Y03= '" & Builder.atCutStringSQL(record.Option03, 255, False) & "',"
        End If
        If record.Option04 <> baseline.Option04 Then
            sql = sql & "ST902_Y04= '" & Builder.atCutStringSQL(record.Option04, 255, False) & "',"
        End If
        If record.Option05 <> baseline.Option05 Then
            sql = sql & "ST902_Y05= '" & Builder.atCutStringSQL(record.Option05, 255, False) & "',"
        End If
        If record.Option06 <> baseline.Option06 Then
            sql = sql & "ST902_Y06= '" & Builder.atCutStringSQL(record.Option06, 255, False) & "',"
        End If
        If record.Option07 <> baseline.Option07 Then
            sql = sql & "ST902_Y07= '" & Builder.atCutStringSQL(record.Option07, 500, False) & "',"
        End If
        If record.Option08 <> baseline.Option08 Then
            sql = sql & "ST902_Y08= '" & Builder.atCutStringSQL(record.Option08, 255, False) & "',"
        End If
        If record.Option09 <> baseline.Option09 Then
            sql = sql & "ST902_Y09= '" & Builder.atCutStringSQL(record.Option09, 255, False) & "',"
        End If
        If record.UpdatedAt <> baseline.UpdatedAt Then
            sql = sql & "更新日時= '" & Builder.atCutStringSQL(record.UpdatedAt, 12, False) & "'"
        End If
        ' The fragments pass through Builder.atStrRightIsDell with a comma before the empty check, in place
        ' of the manual trim used in UpdateChangedColumns.
        sql = Builder.atStrRightIsDell(sql, ",")
        If sql = "" Then
            Return 0
        End If
        sql = header & sql
        ' Keyed on the baseline, so a record whose key differs from the baseline rewrites the
        ' baseline's row under the new key.
        sql = sql & " where 使用目的 = '" & Builder.atCutStringSQL(baseline.UsagePurpose.Trim, 10, False) & "'"
        sql = sql & "   and pCode = '" & Builder.atCutStringSQL(baseline.Code.Trim, 100, False) & "'"
        sql = sql & ";"
        result = ExecuteNonQuerySql(sql, errMsg)
        If result < 0 Then
            MsgBox(errMsg, MsgBoxStyle.OkOnly)
            Return result
        End If
        HasLoadedRecord = False
        Return result
    End Function

    ''' <summary>
    ''' Writes every column of CurrentRecord, keyed on CurrentRecord's own trimmed key, and returns
    ''' the affected row count.
    ''' </summary>
    Protected Function UpdateCurrentRecord() As Integer
        Dim result As Integer
        Dim sql As String = ""
        result = 0
        Dim errMsg As String = ""
        sql = ""
        sql = sql & "Update " & TableName & " Set "
        sql = sql & "使用目的= '" & Builder.atCutStringSQL(CurrentRecord.UsagePurpose, 10, False) & "',"
        sql = sql & "pCode= '" & Builder.atCutStringSQL(CurrentRecord.Code, 100, False) & "',"
        sql = sql & "名称= '" & Builder.atCutStringSQL(CurrentRecord.Name, 100, False) & "',"
        sql = sql & "説明= '" & Builder.atCutStringSQL(CurrentRecord.Description, 250, False) & "',"
        sql = sql & "表示順= '" & Builder.atCutStringSQL(CurrentRecord.DisplayOrder, 4, False) & "',"
        sql = sql & "ST902_Y01= '" & Builder.atCutStringSQL(CurrentRecord.Option01, 255, False) & "',"
        sql = sql & "ST902_Y02= '" & Builder.atCutStringSQL(CurrentRecord.Option02, 255, False) & "',"
        sql = sql & "ST902_Y03= '" & Builder.atCutStringSQL(CurrentRecord.Option03, 255, False) & "',"
        sql = sql & "ST902_Y04= '" & Builder.atCutStringSQL(CurrentRecord.Option04, 255, False) & "',"
        sql = sql & "ST902_Y05= '" & Builder.atCutStringSQL(CurrentRecord.Option05, 255, False) & "',"
        sql = sql & "ST902_Y06= '" & Builder.atCutStringSQL(CurrentRecord.Option06, 255, False) & "',"
        sql = sql & "ST902_Y07= '" & Builder.atCutStringSQL(CurrentRecord.Option07, 500, False) & "',"
        sql = sql & "ST902_Y08= '" & Builder.atCutStringSQL(CurrentRecord.Option08, 255, False) & "',"
        sql = sql & "ST902_Y09= '" & Builder.atCutStringSQL(CurrentRecord.Option09, 255, False) & "',"
        sql = sql & "更新日時= '" & Builder.atCutStringSQL(CurrentRecord.UpdatedAt, 12, False) & "'"
        sql = sql & " where 使用目的 = '" & Builder.atCutStringSQL(CurrentRecord.UsagePurpose.Trim, 10, False) & "'"
        sql = sql & "   and pCode = '" & Builder.atCutStringSQL(CurrentRecord.Code.Trim, 100, False) & "'"
        sql = sql & ";"
        result = ExecuteNonQuerySql(sql, errMsg)
        If result < 0 Then
            MsgBox(errMsg, MsgBoxStyle.OkOnly)
            Return result
        End If
        HasLoadedRecord = False
        Return result
    End Function

    ''' <summary>
    ''' The same insert-or-update choice as SaveCurrentRecord, applied to a record passed in. Save
    ''' and the array overload use it.
    ''' </summary>
    Protected Function SaveRecord(ByRef record As StatusRecord) As Integer
        Dim result As Integer = 0
        result = CountByRecord(record)
        Select Case result
            Case 0
                Return InsertRecord(record)
            Case 1
                Return UpdateRecord(record)
            Case Else
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' Existence is checked on the record's key, but the update is keyed on the baseline's key.
    ''' With record and baseline sharing the key ("A","X"), only the changed columns of that row are
    ''' sent.
    ''' </summary>
    Protected Function SaveAgainstBaseline(ByRef record As StatusRecord, ByRef baseline As StatusRecord) As Integer
        Dim result As Integer = 0
        result = CountByRecord(record)
        Select Case result
            Case 0
                Return InsertRecord(record)
            Case 1
                Return UpdateChangedFields(record, baseline)
            Case Else
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' Returns the number of rows deleted; 0 when no row had the key.
    ''' </summary>
    Protected Function DeleteRecord(ByRef record As StatusRecord) As Integer
        Dim result As Integer
        Dim sql As String = ""
        result = 0
        Dim errMsg As String = ""
        sql = ""
        sql = sql & "Delete from " & TableName & " "
        sql = sql & " where 使用目的 = '" & Builder.atCutStringSQL(record.UsagePurpose.Trim, 10, False) & "'"
        sql = sql & "   and pCode = '" & Builder.atCutStringSQL(record.Code.Trim, 100, False) & "'"
        sql = sql & ";"
        result = ExecuteNonQuerySql(sql, errMsg)
        If result < 0 Then
            MsgBox(errMsg, MsgBoxStyle.OkOnly)
            Return result
        End If
        HasLoadedRecord = False
        Return result
    End Function

    ''' <summary>
    ''' Like DeleteRecord, but takes the two key parts directly.
    ''' </summary>
    Protected Function DeleteWhereKey(ByVal purpose As String, ByVal code As String) As Integer
        Dim result As Integer
        Dim sql As String = ""
        result = 0
        Dim errMsg As String = ""
        sql = ""
        sql = sql & "Delete from " & TableName & " "
        sql = sql & " where 使用目的 = '" & Builder.atCutStringSQL(purpose.Trim, 10, False) & "'"
        sql = sql & "   and pCode = '" & Builder.atCutStringSQL(code.Trim, 100, False) & "'"
        sql = sql & ";"
        result = ExecuteNonQuerySql(sql, errMsg)
        If result < 0 Then
            MsgBox(errMsg, MsgBoxStyle.OkOnly)
            Return result
        End If
        HasLoadedRecord = False
        Return result
    End Function

    ''' <summary>
    ''' Returns what ExecuteScalar returns: the value, DBNull for a NULL column, or Nothing when no
    ''' row matches. Nothing is also returned on failure, so errMsg is the way to tell the two
    ''' apart.
    ''' </summary>
    Protected Function GetValueSql(ByVal column As String, ByVal purpose As String, ByVal code As String, Optional ByRef errMsg As String = Nothing) As Object
        If Not IsNothing(errMsg) Then
            errMsg = ""
        End If
        Dim result As Object
        Dim sql As String
        Dim scalar As Object
        ' The column text is not cut or quoted, so it may be any select-list expression.
        sql = "select " & column & " from " & TableName & " "
        sql = sql & " where 使用目的 = '" & Builder.atCutStringSQL(purpose.Trim, 10, False) & "'"
        sql = sql & "   and pCode = '" & Builder.atCutStringSQL(code.Trim, 100, False) & "'"
        Try
            WriteCommand.CommandText = sql
            scalar = WriteCommand.ExecuteScalar()
            result = scalar
        Catch ex As Exception
            If Not IsNothing(errMsg) Then
                errMsg = "GetValue の実行に失敗しました。 on _GetValue" & vbCrLf & sql & vbCrLf & ex.ToString()
            Else
                MsgBox("GetValue の実行に失敗しました。 on _GetValue" & vbCrLf & sql & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            End If
            result = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Same shape as GetValueSql, but the whole statement comes from the caller.
    ''' </summary>
    Protected Function GetScalarSql(ByVal sql As String, Optional ByRef errMsg As String = Nothing) As Object
        If Not IsNothing(errMsg) Then
            errMsg = ""
        End If
        Dim result As Object
        Try
            WriteCommand.CommandText = sql
            Dim scalar As Object = WriteCommand.ExecuteScalar()
            result = scalar
        Catch ex As Exception
            If Not IsNothing(errMsg) Then
                errMsg = "GetValueSQL の実行に失敗しました。 on _GetValueSQL" & vbCrLf & sql & vbCrLf & ex.ToString()
            Else
                MsgBox("GetValueSQL の実行に失敗しました。 on _GetValueSQL" & vbCrLf & sql & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            End If
            result = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Every write and DDL statement passes through here on WriteCommand, so all of them join the
    ''' transaction once BeginTransaction has set it. errMsg is always reset, and failure returns -1
    ''' with the text in errMsg.
    ''' </summary>
    Protected Function ExecuteNonQuerySql(ByVal sql As String, ByRef errMsg As String) As Integer
        Dim result As Integer
        Dim affected As Integer = 0
        errMsg = ""
        Try
            WriteCommand.CommandText = sql
            affected = WriteCommand.ExecuteNonQuery()
            ' Negative values from -8 to -1 become 0, so only the Catch path yields a negative
            ' result. ExecuteNonQuery returns -1 for statements such as DROP TABLE; that becomes
            ' 0, and ExecuteDropTable reports success.
            If affected >= -8 And affected < 0 Then
                affected = 0
            End If
            result = affected
        Catch ex As Exception
            errMsg = "SQLの実行に失敗しました。 on _SQLExe" & vbCrLf & sql & vbCrLf & ex.ToString()
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Only the first row is used. A found row is copied into UpdateBaseline so that
    ''' UpdateFromBaseline can diff against it; an empty result returns 0 and leaves the baseline as
    ''' it was.
    ''' </summary>
    Protected Function LoadRecordBySql(ByVal sql As String, ByRef record As StatusRecord) As Integer
        Dim result As Integer
        Dim rd As OdbcDataReader = Nothing
        Try
            WriteCommand.CommandText = sql
            rd = WriteCommand.ExecuteReader()
            If Not rd.HasRows Then
                rd.Close()
                Return 0
            End If
            ' HasRows was true but Read failed, so both the record and the baseline are cleared to
            ' "". The function still returns 1.
            If rd.Read() Then
                ReadRecord(rd, record)
                CopyRecord(record, UpdateBaseline)
            Else
                ClearRecordFields(record)
                ClearRecordFields(UpdateBaseline)
            End If
            rd.Close()
            result = 1
        Catch ex As Exception
            If rd IsNot Nothing AndAlso Not rd.IsClosed Then rd.Close()
            MsgBox("_GetDataSQL の実行に失敗しました。 on _GetDataSQL" & vbCrLf & sql & vbCrLf & ex.ToString(), MsgBoxStyle.OkOnly)
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns "" on success, or else the error text or the unsupported-database message, never a
    ''' number.
    ''' </summary>
    Protected Function ExecuteCreateTable() As String
        Dim result As Integer
        Dim errMsg As String = ""
        ' Builder.AtSQL_DB区分取得 of the write connection's string chooses the dialect: 1 selects the
        ' Access DDL and 2 selects the SQL Server DDL. Any other value returns a message
        ' without running anything.
        If Builder.AtSQL_DB区分取得(SecondaryConnection.ConnectionString) = ClsAtCom.cDBtype_Access Then
            result = ExecuteNonQuerySql(BuildAccessCreateTableSql(), errMsg)
        ElseIf Builder.AtSQL_DB区分取得(SecondaryConnection.ConnectionString) = ClsAtCom.cDBtype_SQLServer Then
            result = ExecuteNonQuerySql(BuildSqlServerCreateTableSql(), errMsg)
        Else
            Return "DB が、SQLServer でも Access でもない。"
        End If
        If result < 0 Then
            Return errMsg
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Returns "" on success and the error text on failure. The table name is the current
    ''' TableName.
    ''' </summary>
    Protected Function ExecuteDropTable() As String
        Dim result As Integer
        Dim sql As String
        Dim errMsg As String = ""
        sql = ""
        sql = "DROP Table " & TableName & ";"
        result = ExecuteNonQuerySql(sql, errMsg)
        If result < 0 Then
            Return errMsg
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Access form of the table. The key columns are Not Null and form the primary key that every
    ''' WHERE clause in this class filters on.
    ''' </summary>
    Protected Function BuildAccessCreateTableSql() As String
        Dim sql As String = ""
        sql = ""
        sql = sql & "CREATE TABLE " & TableName & " ("
        sql = sql & "    使用目的    text(10)      Not Null,"
        sql = sql & "    pCode       text(100)     Not Null,"
        sql = sql & "    名称        text(100)         Null,"
        sql = sql & "    説明        text(250)         Null,"
        sql = sql & "    表示順      text(4)           Null,"
        sql = sql & "    ST902_Y01   text(255)         Null,"
        sql = sql & "    ST902_Y02   text(255)         Null,"
        sql = sql & "    ST902_Y03   text(255)         Null,"
        sql = sql & "    ST902_Y04   text(255)         Null,"
        sql = sql & "    ST902_Y05   text(255)         Null,"
        sql = sql & "    ST902_Y06   text(255)         Null,"
        ' Access gets memo for this column, while the SQL Server form uses varchar(500), matching
        ' the 500 passed to atCutStringSQL.
        sql = sql & "    ST902_Y07   memo              Null,"
        sql = sql & "    ST902_Y08   text(255)         Null,"
        sql = sql & "    ST902_Y09   text(255)         Null,"
        sql = sql & "    更新日時    text(12)          Null,"
        ' The constraint name is TableName followed by Pindex, so a renamed table gets its own
        ' constraint name.
        sql = sql & "CONSTRAINT  " & TableName & "Pindex PRIMARY KEY (使用目的,pCode)"
        sql = sql & ");"
        Return sql
    End Function

    ''' <summary>
    ''' SQL Server form with the same columns and lengths, created in the dbo schema and with an
    ''' unnamed primary key.
    ''' </summary>
    Protected Function BuildSqlServerCreateTableSql() As String
        Dim sql As String = ""
        sql = ""
        sql = sql & "CREATE TABLE dbo." & TableName & " ("
        sql = sql & "    使用目的    varchar(10)             Not Null,"
        sql = sql & "    pCode       varchar(100)            Not Null,"
        sql = sql & "    名称        varchar(100)                Null,"
        sql = sql & "    説明        varchar(250)                Null,"
        sql = sql & "    表示順      varchar(4)                  Null,"
        sql = sql & "    ST902_Y01   varchar(255)                Null,"
        sql = sql & "    ST902_Y02   varchar(255)                Null,"
        sql = sql & "    ST902_Y03   varchar(255)                Null,"
        sql = sql & "    ST902_Y04   varchar(255)                Null,"
        sql = sql & "    ST902_Y05   varchar(255)                Null,"
        sql = sql & "    ST902_Y06   varchar(255)                Null,"
        sql = sql & "    ST902_Y07   varchar(500)                Null,"
        sql = sql & "    ST902_Y08   varchar(255)                Null,"
        sql = sql & "    ST902_Y09   varchar(255)                Null,"
        sql = sql & "    更新日時    varchar(12)                 Null,"
        sql = sql & " PRIMARY KEY (使用目的, pCode)"
        sql = sql & ");"
        Return sql
    End Function

    ''' <summary>
    ''' cn is ByRef, so the constructors' Connection and SecondaryConnection fields receive the new
    ''' object here. Returns 1 when open, -1 otherwise.
    ''' </summary>
    Protected Function OpenConnection(ByRef cn As OdbcConnection, ByVal connStr As String, Optional ByRef errMsg As String = Nothing) As Integer
        ' The string goes through Builder.AtSQL_接続文字列取出 before use. Error messages show Builder.AtSQL_接続文字列表示整形 of
        ' it, not the string itself.
        connStr = Builder.AtSQL_接続文字列取出(connStr)
        If Not IsNothing(errMsg) Then
            errMsg = ""
        End If
        Dim result As Integer
        Try
            cn = New OdbcConnection(connStr)
            cn.ConnectionString = connStr
            cn.Open()
            result = 1
        Catch ex As Exception
            ' On failure the connection is disposed but the field still refers to it. With errMsg
            ' supplied the text is returned; otherwise it is shown.
            If cn IsNot Nothing Then
                cn.Dispose()
            End If
            If Not IsNothing(errMsg) Then
                errMsg = "DBのオープンに失敗しました。on DBOpen" & vbCrLf & Builder.AtSQL_接続文字列表示整形(connStr) & vbCrLf & ex.Message
            Else
                MsgBox("DBのオープンに失敗しました。on DBOpen" & vbCrLf & Builder.AtSQL_接続文字列表示整形(connStr) & vbCrLf & ex.Message, MsgBoxStyle.OkOnly)
            End If
            result = -1
        End Try
        Return result
    End Function

End Class
