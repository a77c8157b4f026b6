Imports System.IO

''' <summary>
''' Transfers data between ODBC data sources and CSV files.
''' </summary>
Public Class OdbcCsvService
    Public Const VersionInfo = "1.0.0.0,   2014/11/15"
    ''' <summary>
    ''' Describes one target column for ApplyColumnSpecs. When IsLiteral is True, the trimmed
    ''' LiteralValue fills that position and no CSV field is used. Otherwise the next CSV field is
    ''' taken, and a nonzero PadLength sends that field, prefixed with fifteen zeros, through
    ''' builder.atStrRight with that length.
    ''' </summary>
    Public Structure ColumnSpec
        Dim IsLiteral As Boolean
        Dim LiteralValue As String
        Dim PadLength As Integer
    End Structure
    ''' <summary>
    ''' Seed value for TextCipher.KeySeed in ExportCsv, ImportCsv and ImportCsvSync.
    ''' EncryptCsvToTable passes the same number as a literal. An encrypted file can only be read
    ''' back line by line if the reader starts from the same seed as the writer did.
    ''' </summary>
    Public Const DefaultPort = 5003
    ''' <summary>
    ''' Backing value for UseNullLiterals. When False, NULL database values are exported as
    ''' defaults: 0 for numbers, False for booleans and empty text otherwise. When True, non-string
    ''' columns get the text NULL. String columns are written empty under either setting.
    ''' </summary>
    Private m_useNullLiterals As Boolean = False
    ''' <summary>
    ''' Helper objects held for the life of this instance and used by every method. builder supplies
    ''' the at-prefixed string and SQL helpers, files archives and appends files, db opens
    ''' connections and runs SQL, and cipher encrypts and decrypts lines.
    ''' </summary>
    Private builder As New ClsAtCom
    Private files As New FileManager
    Private db As New ClsAtODBC
    Private cipher As New TextCipher

#Region "Settings"
    ''' <summary>
    ''' Read by ExportCsv for every NULL cell, so changing it between calls changes how later
    ''' exports write NULLs. The import methods never read it.
    ''' </summary>
    Public Property UseNullLiterals() As Boolean
        Get
            Return m_useNullLiterals
        End Get
        Set(ByVal value As Boolean)
            m_useNullLiterals = value
        End Set
    End Property
#End Region

#Region "CSV"
    ''' <summary>
    ''' Exports the result of a query to a CSV file.
    ''' </summary>
    Public Function ExportCsv(ByVal connectionString As String, ByVal sql As String, ByVal filePath As String, ByRef message As Object, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing) As Integer
        ' Plain export with a comma separator, double-quoted string columns, unquoted other
        ' columns, a header line and escape type 2. The empty key means nothing is encrypted.
        ' Control passes to the connection-string overload, which opens and closes its own
        ' connection.
        Dim key As String
        Dim escapeType As Integer
        Dim withHeader As Boolean
        Dim separator As String = ","
        Dim quote As String = """"
        Dim otherQuote As String = ""
        withHeader = True
        escapeType = 2
        key = ""
        Return ExportCsv(connectionString, sql, filePath, separator, quote, otherQuote, withHeader, escapeType, key, message, statusLabel)
    End Function

    ''' <summary>
    ''' Exports the result of a query to an encrypted CSV file.
    ''' </summary>
    Public Function ExportCsv(ByVal connectionString As String, ByVal sql As String, ByVal filePath As String, ByVal key As String, ByRef message As Object, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing) As Integer
        ' Same defaults as the plain export. A non-empty key makes every output line, the header
        ' included, encrypted with successive seed values.
        Dim escapeType As Integer
        Dim withHeader As Boolean
        Dim separator As String = ","
        Dim quote As String = """"
        Dim otherQuote As String = ""
        withHeader = True
        escapeType = 2
        Return ExportCsv(connectionString, sql, filePath, separator, quote, otherQuote, withHeader, escapeType, key, message, statusLabel)
    End Function

    ''' <summary>
    ''' Exports the result of a query to a CSV file over an open connection.
    ''' </summary>
    Public Function ExportCsv(ByRef connection As System.Data.Odbc.OdbcConnection, ByVal sql As String, ByVal filePath As String, ByRef message As Object, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing) As Integer
        ' Uses the caller's open connection, which is neither opened nor closed here. The other
        ' defaults match the connection-string overloads.
        Dim key As String
        Dim escapeType As Integer
        Dim withHeader As Boolean
        Dim separator As String = ","
        Dim quote As String = """"
        Dim otherQuote As String = ""
        withHeader = True
        escapeType = 2
        key = ""
        Return ExportCsv(connection, sql, filePath, separator, quote, otherQuote, withHeader, escapeType, key, message, statusLabel)
    End Function

    ''' <summary>
    ''' Exports the result of a query to an encrypted CSV file over an open connection.
    ''' </summary>
    Public Function ExportCsv(ByRef connection As System.Data.Odbc.OdbcConnection, ByVal sql As String, ByVal filePath As String, ByVal key As String, ByRef message As Object, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing) As Integer
        ' Encrypted export over the caller's connection. The connection stays open afterwards.
        Dim escapeType As Integer
        Dim withHeader As Boolean
        Dim separator As String = ","
        Dim quote As String = """"
        Dim otherQuote As String = ""
        withHeader = True
        escapeType = 2
        Return ExportCsv(connection, sql, filePath, separator, quote, otherQuote, withHeader, escapeType, key, message, statusLabel)
    End Function

    ''' <summary>
    ''' Exports the result of a query to a CSV file with the given escape type.
    ''' </summary>
    Public Function ExportCsv(ByVal connectionString As String, ByVal sql As String, ByVal filePath As String, ByVal escapeType As Integer, ByVal key As String, ByRef message As Object, ByRef statusLabel As System.Windows.Forms.Label) As Integer
        ' Lets the caller choose escapeType while keeping the comma, double quote and header
        ' defaults. escapeType is passed to builder.atEscape変換 for each string value. statusLabel
        ' is required in this overload.
        Return ExportCsv(connectionString, sql, filePath, ",", """", "", True, escapeType, key, message, statusLabel)
    End Function

    ''' <summary>
    ''' Opens a connection and exports the result of a query to a CSV file.
    ''' </summary>
    Public Function ExportCsv(ByVal connectionString As String, ByVal sql As String, ByVal filePath As String, ByVal separator As String, ByVal quote As String, ByVal otherQuote As String, ByVal withHeader As Boolean, ByVal escapeType As Integer, ByVal key As String _
                                    , ByRef message As Object, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing) As Integer
        ' Opens a new connection with db.Open and treats any result below 1 as failure, returning
        ' -1 before the file is touched. Otherwise the inner export's result is returned unchanged
        ' after the connection is closed and disposed. This overload owns the connection lifetime;
        ' the inner one only borrows it.
        Dim ret As Integer
        Dim connection As New System.Data.Odbc.OdbcConnection
        ret = 0
        ret = db.Open(connection, connectionString, Nothing)
        If ret < 1 Then
            Return -1
        End If
        ret = ExportCsv(connection, sql, filePath, separator, quote, otherQuote, withHeader, escapeType, key, message, statusLabel)
        If connection.State <> ConnectionState.Closed Then
            connection.Close()
        End If
        If connection IsNot Nothing Then connection.Dispose()
        Return ret
    End Function

    ''' <summary>
    ''' Writes the result of a query to a CSV file.
    ''' </summary>
    ''' <returns>The number of rows written, 0 when there are none, -1 on error.</returns>
    Public Function ExportCsv(ByRef connection As System.Data.Odbc.OdbcConnection, ByVal sql As String, ByVal filePath As String, ByVal separator As String, ByVal quote As String, ByVal otherQuote As String, ByVal withHeader As Boolean, ByVal escapeType As Integer, ByVal key As String _
                                          , ByRef message As Object, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing, Optional ByRef encodingName As String = "shift_jis") As Integer
        ' Returns the number of data rows written, not counting the header. The steps run in this
        ' order: key setup, archiving any existing file, creating the writer, running the query,
        ' reading the column types once, then writing one line per row. A failure before or during
        ' writing returns -1 with message set, and a query with no rows returns 0.
        Dim cmd As System.Data.Odbc.OdbcCommand
        Dim i As Integer
        Dim writer As System.IO.StreamWriter
        Dim seed As TextCipher.KeySeed
        Dim keyBytes() As Byte
        Dim line As String
        Dim count As Integer = 0
        line = ""
        Dim fieldCount As Integer
        Dim labelText As String
        Dim value As String = ""
        labelText = ""
        fieldCount = 0
        i = 0
        seed = Nothing
        ' An empty key array and a Nothing seed stand for no encryption. Both are replaced only
        ' when key is non-empty.
        ReDim keyBytes(-1)
        ' Because the key is trimmed, a key made only of spaces disables encryption.
        key = key.Trim
        message = ""
        ' The original label text is kept so that progress messages can be appended to it rather
        ' than replace it.
        If statusLabel IsNot Nothing Then
            labelText = statusLabel.Text
        End If

        ' The separator is trimmed, so " , " becomes ",".
        separator = separator.Trim
        ' Lets the form repaint before the blocking file and query work starts.
        System.Windows.Forms.Application.DoEvents()

        ' One seed object is created per export and advanced once per written line, so the nth
        ' line of the file uses the nth seed value. ImportCsv, ImportCsvSync and EncryptCsvToTable
        ' must consume values in the same order to decrypt.
        If key <> "" Then
            seed = New TextCipher.KeySeed(DefaultPort)
            keyBytes = cipher.GetKeyBytes(key)
        End If
        Try
            ' An existing output file is handed to files.ArchiveFile with 10 before the writer
            ' truncates it; the writer is opened with append set to False.
            If File.Exists(filePath) = True Then
                files.ArchiveFile(filePath, 10)
            End If

            ' The encoding comes from encodingName, which is shift_jis unless the caller gives
            ' another. An unknown name throws inside this Try and is reported as an open failure.
            writer = New StreamWriter(filePath, False, System.Text.Encoding.GetEncoding(encodingName))
        Catch ex As System.Exception
            message = "出力ファイルのオープンに失敗しました。 on ODBCx_WriteToCSV" & vbCrLf & filePath & vbCrLf & ex.Message
            Return -1
        End Try
        Dim reader As System.Data.Odbc.OdbcDataReader
        Dim typeNames() As String
        Dim typeName As String
        Try
            cmd = New System.Data.Odbc.OdbcCommand(sql, connection)
            reader = cmd.ExecuteReader()
            ' With no rows the method returns 0 before writing anything. The Finally block still
            ' disposes the writer, so the new file exists but is empty, and any earlier file has
            ' already been archived.
            If reader.HasRows = False Then
                message = "一件がデータがありません。 on ODBCx_WriteToCSV" & vbCrLf & builder.AtSQL_接続文字列表示整形(sql)
                If reader.IsClosed = False Then reader.Close()
                If cmd Is Nothing = False Then cmd.Dispose()
                Return 0
            End If
            fieldCount = reader.FieldCount
            ' Type names are read once from the reader's field types and upper-cased, so
            ' System.Int32 gives INT32 and System.DateTime gives DATETIME. The per-cell branches
            ' below compare against these strings.
            ReDim typeNames(fieldCount)
            For i = 0 To reader.FieldCount - 1
                typeNames(i) = UCase(reader.GetFieldType(i).Name)
            Next

            count = 0
            ' count rises before the header check, so count = 1 on the first row triggers the
            ' header, and the final count equals the number of data rows.
            Do While reader.Read() = True
                count += 1
                ' The header holds the reader's column names joined by the separator, without
                ' quotes. When encrypting, it takes the first seed value.
                If withHeader = True AndAlso count = 1 Then
                    line = ""
                    For i = 0 To reader.FieldCount - 1
                        If i > 0 Then line += separator
                        line += reader.GetName(i)
                    Next
                    If key <> "" Then
                        line = cipher.EncryptWithKeyBytes(line, keyBytes, seed.NextValue(), False)
                    End If

                    writer.WriteLine(line)
                End If
                line = ""
                ' Each cell is formatted by its column type. With the defaults and UseNullLiterals
                ' False, a row with name Ann (STRING), qty 0.00 (DECIMAL) and flag NULL (BOOLEAN)
                ' becomes "Ann",0,False.
                For i = 0 To fieldCount - 1
                    typeName = typeNames(i)
                    ' String columns are the only ones passed through builder.atEscape変換 and
                    ' wrapped in quote. A NULL string becomes empty text under either setting.
                    If typeName = "STRING" OrElse typeName = "CHAR" Then
                        If IsDBNull(reader.GetValue(i)) = True Then
                            If m_useNullLiterals = False Then
                                value = ""
                            Else
                                value = ""
                            End If
                        Else
                            value = reader.GetValue(i)
                        End If
                        value = builder.atEscape変換(value, escapeType)
                        If i > 0 Then line += separator
                        line = line & quote & value & quote

                    ElseIf typeName = "DECIMAL" OrElse typeName = "CURRENCY" OrElse typeName = "DOUBLE" OrElse typeName = "SINGLE" Then
                        If IsDBNull(reader.GetValue(i)) = True Then
                            If m_useNullLiterals = False Then
                                value = "0"
                            Else
                                value = "NULL"
                            End If
                        Else
                            value = reader.GetValue(i)
                            If CDbl(reader.GetValue(i)) = 0 Then
                                value = "0"
                            End If
                        End If
                        If i > 0 Then line += separator
                        line = line & otherQuote & value & otherQuote

                    ElseIf typeName = "BYTE" OrElse typeName = "INT16" OrElse typeName = "INT32" OrElse typeName = "INT64" Then
                        If IsDBNull(reader.GetValue(i)) = True Then
                            If m_useNullLiterals = False Then
                                value = "0"
                            Else
                                value = "NULL"
                            End If
                        Else
                            value = reader.GetValue(i)
                            If CDbl(reader.GetValue(i)) = 0 Then
                                value = "0"
                            End If
                        End If
                        If i > 0 Then line += separator
                        line = line & otherQuote & value & otherQuote
                    ElseIf typeName = "BOOLEAN" Then
                        If IsDBNull(reader.GetValue(i)) = True Then
                            If m_useNullLiterals = False Then
                                value = "False"
                            Else
                                value = "NULL"
                            End If
                        Else
                            value = reader.GetValue(i)
                            If CInt(reader.GetValue(i)) = 0 Then
                                value = "False"
                            End If
                        End If
                        If i > 0 Then line += separator
                        line = line & otherQuote & value & otherQuote

                    ElseIf typeName = "DATE" OrElse typeName = "DATETIME" OrElse typeName = "TIME" Then
                        If IsDBNull(reader.GetValue(i)) = True Then
                            If m_useNullLiterals = False Then
                                value = ""
                            Else
                                value = "NULL"
                            End If
                        Else
                            value = reader.GetValue(i)
                        End If

                        If i > 0 Then line += separator
                        line = line & otherQuote & value & otherQuote

                    Else

                        If IsDBNull(reader.GetValue(i)) = True Then
                            If m_useNullLiterals = False Then
                                value = ""
                            Else
                                value = "NULL"
                            End If
                        Else
                            value = reader.GetValue(i)
                        End If

                        If i > 0 Then line += separator
                        line = line & otherQuote & value & otherQuote

                    End If

                Next

                ' Data rows take the next seed value after the header's, keeping the
                ' one-value-per-line sequence.
                If key <> "" Then
                    line = cipher.EncryptWithKeyBytes(line, keyBytes, seed.NextValue(), False)
                End If

                writer.WriteLine(line)

                ' The label is refreshed every 100 rows and the message loop runs every 1000 rows.
                ' This keeps the window responsive without doing UI work on every row.
                If count Mod 100 = 0 Then
                    If statusLabel IsNot Nothing Then
                        statusLabel.Text = count & " " & labelText & " -> " & filePath
                        statusLabel.Refresh()
                        If count Mod 1000 = 0 Then System.Windows.Forms.Application.DoEvents()
                    End If
                End If
            Loop
            writer.Close()
            If writer Is Nothing = False Then
                writer.Dispose()
            End If
            If reader.IsClosed = False Then reader.Close()
            If cmd Is Nothing = False Then cmd.Dispose()
        Catch ex As System.Exception
            ' Any exception while querying or writing returns -1 with the SQL and the exception
            ' text in message. Rows already written remain in the output file.
            message = "CSV行の出力に失敗しました。 on ODBCx_WriteToCSV" & vbCrLf & "SQL=" & builder.AtSQL_接続文字列表示整形(sql) & vbCrLf & ex.Message
            Return -1
        Finally
            If writer Is Nothing = False Then
                writer.Dispose()
            End If
        End Try
        writer.Close()
        If writer Is Nothing = False Then
            writer.Dispose()
        End If

        ' The final label shows the row count, the original label text and the output path.
        If statusLabel IsNot Nothing Then
            statusLabel.Text = "End 件数=" & count & " " & labelText & " -> " & filePath
        End If

        Return count

    End Function

    ''' <summary>
    ''' Opens a connection and imports a CSV file into a table.
    ''' </summary>
    Public Function ImportCsv(ByVal connectionString As String, ByVal tableName As String, ByVal csvPath As String, ByRef specs() As OdbcCsvService.ColumnSpec, ByRef message As String, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing) As Integer
        ' Default import. It deletes existing rows first, uses quoteType 1 and escapeType 2, and
        ' sets headerMode 1 so the first line is skipped as a header. There is no key. It opens
        ' and closes its own connection, and a db.Open result below 1 returns -1.
        Dim key As String
        Dim deleteFirst As Boolean = True
        Dim headerMode As Integer
        Dim quoteType As Integer = 1
        headerMode = 1
        Dim escapeType As Integer = 2
        key = ""
        Dim ret As Integer
        Dim connection As New System.Data.Odbc.OdbcConnection
        ret = 0
        ret = db.Open(connection, connectionString, Nothing)
        If ret < 1 Then
            Return -1
        End If

        ret = ImportCsv(connection, tableName, csvPath, specs, deleteFirst, quoteType, headerMode, escapeType, key, message, statusLabel)
        If connection.State <> ConnectionState.Closed Then
            connection.Close()
        End If
        If connection IsNot Nothing Then connection.Dispose()
        Return ret
    End Function

    ''' <summary>
    ''' Opens a connection and imports an encrypted CSV file into a table.
    ''' </summary>
    Public Function ImportCsv(ByVal connectionString As String, ByVal tableName As String, ByVal csvPath As String, ByRef specs() As OdbcCsvService.ColumnSpec, ByVal key As String, ByRef message As String, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing) As Integer
        ' Same as the default import, but each data line is decrypted with key. The header line
        ' still consumes one seed value, so the data lines line up with ExportCsv's sequence.
        Dim deleteFirst As Boolean = True
        Dim headerMode As Integer
        Dim quoteType As Integer = 1
        headerMode = 1
        Dim escapeType As Integer = 2
        Dim ret As Integer
        Dim connection As New System.Data.Odbc.OdbcConnection
        ret = 0
        ret = db.Open(connection, connectionString, Nothing)
        If ret < 1 Then
            Return -1
        End If
        ret = ImportCsv(connection, tableName, csvPath, specs, deleteFirst, quoteType, headerMode, escapeType, key, message, statusLabel)
        If connection.State <> ConnectionState.Closed Then
            connection.Close()
        End If
        If connection IsNot Nothing Then connection.Dispose()
        Return ret
    End Function

    ''' <summary>
    ''' Imports a CSV file into a table over an open connection.
    ''' </summary>
    Public Function ImportCsv(ByRef connection As System.Data.Odbc.OdbcConnection, ByVal tableName As String, ByVal csvPath As String, ByRef specs() As OdbcCsvService.ColumnSpec, ByRef message As String, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing) As Integer
        ' Default import over the caller's connection, which stays open afterwards.
        Dim key As String
        Dim deleteFirst As Boolean = True
        Dim headerMode As Integer
        Dim quoteType As Integer = 1
        headerMode = 1
        Dim escapeType As Integer = 2
        key = ""
        Return ImportCsv(connection, tableName, csvPath, specs, deleteFirst, quoteType, headerMode, escapeType, key, message, statusLabel)
    End Function

    ''' <summary>
    ''' Imports an encrypted CSV file into a table over an open connection.
    ''' </summary>
    Public Function ImportCsv(ByRef connection As System.Data.Odbc.OdbcConnection, ByVal tableName As String, ByVal csvPath As String, ByRef specs() As OdbcCsvService.ColumnSpec, ByVal key As String, ByRef message As String, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing) As Integer
        ' Encrypted import over the caller's connection, using the same defaults as the other
        ' overloads.
        Dim deleteFirst As Boolean = True
        Dim headerMode As Integer
        Dim quoteType As Integer = 1
        headerMode = 1
        Dim escapeType As Integer = 2
        Return ImportCsv(connection, tableName, csvPath, specs, deleteFirst, quoteType, headerMode, escapeType, key, message, statusLabel)
    End Function

    ''' <summary>
    ''' Opens a connection and imports a CSV file into a table with the given options.
    ''' </summary>
    Public Function ImportCsv(ByVal connectionString As String, ByVal tableName As String, ByVal csvPath As String, ByRef specs() As OdbcCsvService.ColumnSpec, ByVal deleteFirst As Boolean, ByVal quoteType As Integer, ByVal headerMode As Integer, ByVal escapeType As Integer, ByVal key As String _
                                        , ByRef message As String, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing) As Integer
        ' Full-option import that owns its connection. It opens the connection, delegates the
        ' work, then closes and disposes the connection whatever the result.
        Dim ret As Integer
        Dim connection As New System.Data.Odbc.OdbcConnection
        ret = 0
        ret = db.Open(connection, connectionString, Nothing)
        If ret < 1 Then
            Return -1
        End If
        ret = ImportCsv(connection, tableName, csvPath, specs, deleteFirst, quoteType, headerMode, escapeType, key, message, statusLabel)
        If connection.State <> ConnectionState.Closed Then
            connection.Close()
        End If
        If connection IsNot Nothing Then connection.Dispose()
        Return ret
    End Function

    ''' <summary>
    ''' Reads a CSV file and inserts its rows into a table inside one transaction.
    ''' </summary>
    ''' <returns>The number of lines read, -1 on error.</returns>
    Public Function ImportCsv(ByRef connection As System.Data.Odbc.OdbcConnection, ByVal tableName As String, ByVal csvPath As String, ByRef specs() As OdbcCsvService.ColumnSpec, ByVal deleteFirst As Boolean, ByVal quoteType As Integer, ByVal headerMode As Integer, ByVal escapeType As Integer, ByVal key As String _
                                        , ByRef message As String, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing, Optional ByVal convertDates As Boolean = False, Optional ByRef trimTrailingSpaces As Boolean = False) As Integer
        ' All work happens in one transaction begun before the Try: an optional delete of all
        ' rows, reading column names and types from an empty query, then one INSERT per non-blank
        ' line. Any failure rolls back, so the table is either fully loaded or left as it was. The
        ' return counts every line read, blanks included, less the header when headerMode is 1.
        Dim readCount, fieldCount As Integer
        Dim columnList As String
        Dim elapsed As Integer
        Dim lineNo As Integer = 0
        Dim insertSql As String
        Dim col As Integer = 0
        Dim columns() As ClsAtODBC.atODBCSchemaColumnType
        Dim seed As TextCipher.KeySeed
        Dim ret As Integer = 0
        Dim deleteSql As String = ""
        insertSql = ""
        Dim values As String
        Dim transaction As System.Data.Odbc.OdbcTransaction
        Dim fields() As String
        Dim keyBytes() As Byte
        Dim errText As String = ""
        fieldCount = 0
        readCount = 0
        columnList = ""
        ReDim fields(-1)
        values = ""
        Dim startTick As Integer
        Dim labelText As String = ""
        seed = Nothing
        ReDim keyBytes(-1)
        ReDim columns(-1)
        Dim cmd As System.Data.Odbc.OdbcCommand
        Dim dataReader As System.Data.Odbc.OdbcDataReader
        Dim typeNames() As String
        Dim typeList As String
        Dim line As String
        Dim rowValues() As String
        Dim typeName As String
        ' The schema columns supply COLUMN_SIZE for cutting string values. They are indexed by the
        ' same position as the select's columns below, so both must list the columns in the same
        ' order.
        ret = db.GetSchemaColumn(connection, tableName, columns, Nothing, True, False)
        key = key.Trim
        ' The transaction starts before the Try so that the Catch can always roll it back. Every
        ' command on this connection must carry the transaction, because an ODBC connection with a
        ' pending local transaction rejects commands without one.
        transaction = connection.BeginTransaction()
        If key <> "" Then
            seed = New TextCipher.KeySeed(DefaultPort)
            keyBytes = cipher.GetKeyBytes(key)
        End If
        ' Masking with Integer.MaxValue keeps the tick count non-negative for the elapsed time
        ' shown at the end.
        startTick = System.Environment.TickCount() And Integer.MaxValue
        Try
            ' The file is read with the system default encoding, not with an encoding name like
            ' the one ExportCsv takes.
            Using reader As New System.IO.StreamReader(csvPath, System.Text.Encoding.Default)
                If statusLabel Is Nothing = False Then
                    labelText = statusLabel.Text
                End If
                ' The Where 2=1 query returns no rows but still exposes the table's column names
                ' and types.
                cmd = New System.Data.Odbc.OdbcCommand("select * from " & tableName & " Where 2=1", connection)
                cmd.Transaction = transaction

                ' Deleting inside the transaction means a later failing line also brings the
                ' deleted rows back. If the delete fails, its SQL and error text are shown and -1
                ' is returned.
                If deleteFirst = True Then
                    deleteSql = ""
                    deleteSql = deleteSql & " Delete from " & tableName & "  ;"
                    ret = db.SQLExe(cmd, deleteSql, errText)
                    If ret < 0 Then
                        transaction.Rollback()
                        If cmd Is Nothing = False Then
                            cmd.Dispose()
                        End If
                        MsgBox("テーブルのデータ削除に失敗しました On ODBCx_ReadFmCSV" & vbCrLf & _
                                              builder.AtSQL_接続文字列表示整形(deleteSql) & vbCrLf & _
                                               builder.AtSQL_接続文字列表示整形(errText))
                        Return -1
                    End If

                End If

                ' CommandText is set again so that the metadata query does not depend on what the
                ' delete step left on the shared command.
                cmd.CommandText = "select * from " & tableName & " Where 2=1"
                dataReader = cmd.ExecuteReader()
                fieldCount = dataReader.FieldCount
                ' For a table with id (Int32) and name (String), this loop produces typeNames
                ' INT32 and STRING and a columnList of (id,name).
                ReDim typeNames(fieldCount)
                typeList = ""
                columnList = ""
                For lineNo = 0 To dataReader.FieldCount - 1
                    typeNames(lineNo) = UCase(dataReader.GetFieldType(lineNo).Name)
                    If lineNo > 0 Then typeList += ","
                    typeList += typeNames(lineNo)
                    If lineNo > 0 Then columnList += ","
                    columnList += dataReader.GetName(lineNo)
                Next
                columnList = "(" & columnList & ")"

                ' The metadata reader is closed before the same command runs the inserts.
                If dataReader.IsClosed = False Then dataReader.Close()
                lineNo = 0
                ' lineNo counts every physical line, including the header and blank lines, and
                ' becomes the return value.
                Do While reader.Peek >= 0
                    lineNo += 1
                    line = reader.ReadLine
                    ' With headerMode 1 the first line is not parsed, but one seed value is still
                    ' consumed. The first data line therefore decrypts with the second value, as
                    ' ExportCsv wrote it after a header.
                    If lineNo = 1 And headerMode = 1 Then
                        If key <> "" Then
                            ret = seed.NextValue()
                        End If
                    Else
                        ' Progress is shown every 50 lines and the message loop runs every 1000
                        ' lines.
                        If lineNo Mod 50 = 0 Then
                            If statusLabel Is Nothing = False Then
                                statusLabel.Text = labelText & "   書き込み作業中。。 行数=" & lineNo
                                statusLabel.Refresh()
                                If lineNo Mod 1000 = 0 Then
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            End If
                        End If
                        ' Blank lines are skipped without consuming a seed value or inserting
                        ' anything, but they still count in lineNo.
                        If line.Trim <> "" Then

                            If key <> "" Then
                                line = cipher.DecryptWithKeyBytes(line, keyBytes, seed.NextValue(), True)
                            End If
                            ' builder.atCSV分解 fills fields using quoteType and escapeType with a
                            ' fixed comma separator. Its return value, readCount, is used only in
                            ' the mismatch message.
                            readCount = builder.atCSV分解(line, fields, quoteType, escapeType, ",")
                            ReDim rowValues(-1)
                            ' Without specs, CSV fields map one to one onto table columns. With
                            ' specs, ApplyColumnSpecs may add literal columns and pad values, and
                            ' when it fails its own message box has already been shown.
                            If specs Is Nothing = True Then
                                ReDim rowValues(fields.Length - 1)
                                For col = 0 To fields.Length - 1
                                    rowValues(col) = fields(col)
                                Next

                            ElseIf ApplyColumnSpecs(fields, rowValues, specs, convertDates, trimTrailingSpaces) = False Then
                                transaction.Rollback()
                                Return -1
                            End If

                            ' The row's value count must equal the table's column count. A
                            ' mismatch rolls everything back and returns -1.
                            If rowValues.Length <> fieldCount Then
                                MsgBox("書き込み先テーブルの項目数と、ＣＳＶの項目数が一致しません  " & vbCrLf & "ＤＢ項目数=" & fieldCount & "   テーブル名=" & tableName & vbCrLf & "CSV 項目数=" & readCount & "   行の内容=" & line)
                                transaction.Rollback()
                                dataReader.Close()
                                If cmd Is Nothing = False Then
                                    cmd.Dispose()
                                End If
                                Return -1
                            End If

                            ' Strings and dates are written into the SQL text, while other values
                            ' use ? placeholders. ODBC parameters are positional, so values must
                            ' be added to cmd.Parameters in the same order as their placeholders,
                            ' and the collection is cleared for each row.
                            insertSql = " Insert Into " & tableName & " " & columnList & " Values ("
                            values = ""
                            cmd.Parameters.Clear()
                            For col = 0 To fieldCount - 1
                                If col > 0 Then values += ","
                                typeName = typeNames(col)
                                ' String values, right-trimmed when trimTrailingSpaces is True, go
                                ' through builder.atCutStringSQL with the column's COLUMN_SIZE
                                ' before being wrapped in single quotes.
                                If typeName = "STRING" OrElse typeName = "CHAR" Then
                                    If trimTrailingSpaces = True Then
                                        values = values & "'" & builder.atCutStringSQL(builder.AtKTrimR(rowValues(col)), columns(col).COLUMN_SIZE, False) & "'"
                                    Else
                                        values = values & "'" & builder.atCutStringSQL(rowValues(col), columns(col).COLUMN_SIZE, False) & "'"
                                    End If
                                ElseIf typeName = "DECIMAL" OrElse typeName = "CURRENCY" OrElse typeName = "DOUBLE" OrElse typeName = "SINGLE" Then
                                    ' A blank numeric field inserts a literal 0 with no parameter.
                                    ' For example, the fields "" and "12" for two INT32 columns
                                    ' give Values (0,?) with one parameter, 12.
                                    If rowValues(col).Trim = "" Then
                                        values = values & "0"
                                    Else
                                        values = values & "?"
                                        cmd.Parameters.AddWithValue("", rowValues(col))
                                    End If
                                ElseIf typeName = "BYTE" OrElse typeName = "INT16" OrElse typeName = "INT32" OrElse typeName = "INT64" Then
                                    If rowValues(col).Trim = "" Then
                                        values = values & "0"
                                    Else
                                        values = values & "?"
                                        cmd.Parameters.AddWithValue("", rowValues(col))
                                    End If
                                ElseIf typeName = "BOOLEAN" Then
                                    ' CBool accepts True or False text and numeric text, so
                                    ' exported boolean values load back. A blank field becomes
                                    ' False.
                                    If rowValues(col).Trim = "" Then
                                        values = values & "False"
                                    Else
                                        values = values & "?"
                                        cmd.Parameters.AddWithValue("", CBool(rowValues(col)))
                                    End If
                                ElseIf typeName = "DATE" OrElse typeName = "DATETIME" OrElse typeName = "TIME" Then
                                    ' With convertDates, the text goes through builder.AtSQL_日付値,
                                    ' with blank fields passed as "0". Otherwise the word NULL in
                                    ' any case is inserted bare and anything else goes in single
                                    ' quotes, matching what ExportCsv writes when UseNullLiterals
                                    ' is True.
                                    If convertDates = True Then
                                        If rowValues(col).Trim = "" Then
                                            values = values & builder.AtSQL_日付値("0")
                                        Else
                                            values = values & builder.AtSQL_日付値(rowValues(col))
                                        End If
                                    Else
                                        If rowValues(col).ToUpper = "NULL" Then
                                            values = values & rowValues(col)
                                        Else
                                            values = values & "'" & rowValues(col) & "'"
                                        End If
                                    End If
                                Else
                                    values = values & "?"
                                    cmd.Parameters.AddWithValue("", rowValues(col))
                                End If
                            Next
                            insertSql = insertSql & values & ");"
                            ' Each row is executed on its own, and any negative result rolls back
                            ' every row inserted so far.
                            ret = db.SQLExe(cmd, insertSql, Nothing)
                            If ret < 0 Then
                                transaction.Rollback()
                                cmd.Dispose()
                                Return -1
                            End If

                        End If
                    End If
                Loop
                ' The transaction commits only after every line has succeeded.
                transaction.Commit()
                reader.Close()
                If cmd Is Nothing = False Then
                    cmd.Dispose()
                End If
            End Using
        Catch ex As System.Exception
            ' Any exception, including a missing file, rolls back and returns -1. The message box
            ' shows the path and the exception text.
            transaction.Rollback()
            MsgBox("ＣＳＶファイルのオープンに失敗しました。 on ODBCx_ReadFmCSV" & vbCrLf & csvPath & vbCrLf & ex.Message)
            Return -1
        End Try
        elapsed = (System.Environment.TickCount() And Integer.MaxValue) - startTick
        ' A header plus three data lines gives lineNo 4, so 3 is shown and returned. With any
        ' other headerMode all 4 lines count.
        If headerMode = 1 Then
            If statusLabel Is Nothing = False Then
                statusLabel.Text = labelText & "   書き込み完了  行数=" & (lineNo - 1) & _
                    "  処理時間=" & elapsed.ToString("#,0") & " ms"
                statusLabel.Refresh()
            End If
            Return lineNo - 1
        Else
            If statusLabel Is Nothing = False Then
                statusLabel.Text = labelText & "   書き込み完了  行数=" & lineNo & _
                    "  処理時間=" & elapsed.ToString("#,0") & " ms"
                statusLabel.Refresh()
            End If
            Return lineNo
        End If

    End Function

    ''' <summary>
    ''' Builds a result with exactly one entry per spec, consuming CSV fields left to right for
    ''' non-literal specs, and fails unless every field is used exactly once. Specs of literal X,
    ''' field, field with source a,b give X,a,b. With source a,b,c the loop ends with srcIndex at 2
    ''' of 3, so a message box appears, the result becomes empty and False is returned.
    ''' </summary>
    Private Function ApplyColumnSpecs(ByRef source() As String, ByRef result() As String, ByRef specs() As ColumnSpec, ByVal convertDates As Boolean, ByVal trimTrailingSpaces As Boolean) As Boolean
        Dim srcIndex As Integer
        ' values is sized to the spec count, not the field count.
        Dim values(specs.Length - 1) As String
        srcIndex = 0
        Dim i As Integer
        For i = 0 To specs.Length - 1
            ' A literal spec does not advance srcIndex, so it inserts a column without using a CSV
            ' field.
            If specs(i).IsLiteral = True Then
                values(i) = specs(i).LiteralValue.Trim
            Else
                If specs(i).PadLength = 0 Then
                    values(i) = source(srcIndex)
                Else
                    values(i) = builder.atStrRight("000000000000000" & source(srcIndex), specs(i).PadLength)
                End If
                ' Trimming here happens before the insert code may trim string columns again.
                If trimTrailingSpaces = True Then
                    values(i) = builder.AtKTrimR(values(i))
                End If
                srcIndex += 1
            End If
            ' Checked after each spec. On failure the result is replaced by an empty array, so the
            ' caller never receives partial values.
            If srcIndex > source.Length Then
                System.Windows.Forms.MessageBox.Show("空列の挿入数が多すぎます。", "読込", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                ReDim values(-1)
                result = values
                Return False
            End If
        Next
        ' srcIndex equal to the source length means every CSV field was used.
        If srcIndex = source.Length Then
            result = values
            Return True
        Else
            System.Windows.Forms.MessageBox.Show("空列の挿入数が少なすぎます。", "読込", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            ReDim values(-1)
            result = values
            Return False
        End If
    End Function

    ''' <summary>
    ''' Inserts the lines of CSV text into a table, updating rows that cannot be inserted.
    ''' </summary>
    ''' <returns>The number of lines processed, -1 on error.</returns>
    Public Function ImportCsvSync(ByRef connection As System.Data.Odbc.OdbcConnection, ByVal tableName As String, ByVal csvText As String, ByVal deleteFirst As Boolean, ByVal quoteType As Integer, ByVal headerMode As Integer, ByVal escapeType As Integer, ByVal key As String _
                                               , ByRef message As String, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing) As Integer
        ' Works on CSV text in memory instead of a file. Each non-blank line is first tried as an
        ' INSERT, and when db.SQLExe returns -9 or lower the same values are applied as an UPDATE
        ' matched on the key columns. Column names, sizes, type groups and keys all come from
        ' db.GetSchemaColumn. Everything runs in one transaction that is rolled back on any error.
        Dim readCount, fieldCount As Integer
        Dim columnList As String
        Dim lineIndex As Integer = 0
        Dim insertSql As String
        Dim col As Integer = 0
        Dim columns() As ClsAtODBC.atODBCSchemaColumnType
        Dim seed As TextCipher.KeySeed
        Dim ret As Integer = 0
        Dim deleteSql As String = ""
        insertSql = ""
        Dim valueList As String
        Dim transaction As System.Data.Odbc.OdbcTransaction
        Dim updateSql, setList, whereList As String
        Dim fields() As String
        Dim keyBytes() As Byte
        Dim errText As String = ""
        fieldCount = 0
        readCount = 0
        columnList = ""
        ReDim fields(-1)
        valueList = ""
        Dim labelText As String = ""
        seed = Nothing
        ReDim keyBytes(-1)
        ReDim columns(-1)
        updateSql = ""
        setList = ""
        whereList = ""
        Dim lines() As String
        Dim cmd As System.Data.Odbc.OdbcCommand
        Dim dataReader As System.Data.Odbc.OdbcDataReader
        Dim line As String
        ' columns supplies COLUMN_NAME, COLUMN_SIZE, TYPE_GROUP, DATA_TYPE and KeyOrder for each
        ' position, up to the reader's field count.
        ret = db.GetSchemaColumn(connection, tableName, columns, Nothing, True, False)
        key = key.Trim
        ' The delete, inserts and updates share this transaction, so a rollback also restores
        ' deleted rows.
        transaction = connection.BeginTransaction()
        If key <> "" Then
            seed = New TextCipher.KeySeed(DefaultPort)
            keyBytes = cipher.GetKeyBytes(key)
        End If

        Try
            If statusLabel Is Nothing = False Then
                labelText = statusLabel.Text
            End If
            cmd = New System.Data.Odbc.OdbcCommand("select * from " & tableName & " Where 2=1", connection)
            cmd.Transaction = transaction

            If deleteFirst = True Then
                deleteSql = ""
                deleteSql = deleteSql & " Delete from " & tableName & "  ;"
                ret = db.SQLExe(cmd, deleteSql, errText)
                If ret < 0 Then
                    transaction.Rollback()
                    If cmd Is Nothing = False Then
                        cmd.Dispose()
                    End If
                    MsgBox("テーブルのデータ削除に失敗しました On ODBCx_ReadFmCSVSync" & vbCrLf & _
                                          builder.AtSQL_接続文字列表示整形(deleteSql) & vbCrLf & _
                                           builder.AtSQL_接続文字列表示整形(errText))
                    Return -1
                End If

            End If
            ' Only the field count is taken from the empty query; column names come from the
            ' schema columns instead.
            cmd.CommandText = "select * from " & tableName & " Where 2=1"
            dataReader = cmd.ExecuteReader()

            fieldCount = dataReader.FieldCount
            columnList = ""
            For lineIndex = 0 To fieldCount - 1
                If lineIndex > 0 Then columnList += ","
                columnList += columns(lineIndex).COLUMN_NAME
            Next
            columnList = "(" & columnList & ")"

            If dataReader.IsClosed = False Then dataReader.Close()

            ' The text is split on CRLF. A trailing CRLF yields a final empty element, which is
            ' skipped as blank but still counted.
            lines = Split(csvText, vbCrLf)
            For lineIndex = 0 To lines.Length - 1
                ' The four-character text \r\n inside a line is turned back into a real CRLF
                ' before parsing, so a value can carry a line break into the table.
                line = lines(lineIndex).Replace("\r\n", vbCrLf)
                ' lineIndex is zero-based here, so index 0 is the header when headerMode is 1. The
                ' header still consumes one seed value.
                If lineIndex = 0 And headerMode = 1 Then
                    If key <> "" Then ret = seed.NextValue()
                Else
                    If lineIndex Mod 50 = 0 Then
                        If statusLabel Is Nothing = False Then
                            statusLabel.Text = labelText & "   書き込み作業中。。 行数=" & lineIndex
                            statusLabel.Refresh()
                            If lineIndex Mod 1000 = 0 Then
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        End If
                    End If

                    ' Blank lines insert nothing and consume no seed value.
                    If line.Trim <> "" Then

                        If key <> "" Then
                            line = cipher.DecryptWithKeyBytes(line, keyBytes, seed.NextValue(), True)
                        End If

                        readCount = builder.atCSV分解(line, fields, quoteType, escapeType, ",")

                        ' The parsed field count itself must match the table, because no column
                        ' specs are applied here.
                        If readCount <> fieldCount Then
                            MsgBox("書き込み先テーブルの項目数と、ＣＳＶの項目数が一致しません  " & vbCrLf & _
                                    "ＤＢ項目数=" & fieldCount & "   テーブル名=" & tableName & vbCrLf & _
                                    "CSV 項目数=" & readCount & "   行の内容=" & line)
                            transaction.Rollback()
                            dataReader.Close()
                            If cmd Is Nothing = False Then
                                cmd.Dispose()
                            End If
                            Return -1
                        End If

                        ' The insert and the update are built from the same fields. With id
                        ' (INT32, key) and qty (INT32) and the fields 7 and 2, the insert is
                        ' Values (?,?) with parameters 7,2, and the update is set id=?,qty=? Where
                        ' id=?.
                        insertSql = " Insert Into " & tableName & " " & columnList & " Values ("
                        updateSql = " Update      " & tableName & " set "
                        valueList = ""
                        setList = ""
                        whereList = ""
                        Dim values As New List(Of Object), keyValues As New List(Of Object)
                        For col = 0 To fieldCount - 1
                            If col > 0 Then
                                valueList += ","
                                setList += ","
                            End If
                            ' Columns in TYPE_GROUP 1 or 2 are inlined as quoted text cut to
                            ' COLUMN_SIZE in the values, in the set list and, for key columns, in
                            ' the where list. No parameter is added for them.
                            If columns(col).TYPE_GROUP = 1 Or columns(col).TYPE_GROUP = 2 Then
                                valueList = valueList & "'" & builder.atCutStringSQL(fields(col), columns(col).COLUMN_SIZE, False) & "'"
                                setList = setList & columns(col).COLUMN_NAME & "='" & builder.atCutStringSQL(fields(col), columns(col).COLUMN_SIZE, False) & "'"
                                If columns(col).KeyOrder > 0 Then
                                    whereList = whereList & " " & columns(col).COLUMN_NAME & "='" & builder.atCutStringSQL(fields(col), columns(col).COLUMN_SIZE, False) & "' and"
                                End If
                            Else
                                ' Other columns become placeholders, and a DATA_TYPE of -7 has its
                                ' text converted by CBool first. Key columns add the same value
                                ' again to keyValues for the where clause.
                                valueList = valueList & "?"
                                setList = setList & columns(col).COLUMN_NAME & "=?"
                                values.Add(If(columns(col).DATA_TYPE = -7, CObj(CBool(fields(col))), fields(col)))
                                If columns(col).KeyOrder > 0 Then
                                    whereList = whereList & " " & columns(col).COLUMN_NAME & "=? and"
                                    keyValues.Add(values(values.Count - 1))
                                End If
                            End If
                        Next
                        insertSql = insertSql & valueList & ");"
                        ' Each key condition ends with and. The trimmed where text is passed with
                        ' "and" to builder.atStrRightIsDell before it is appended to the update.
                        whereList = builder.atStrRightIsDell(whereList.Trim, "and")
                        updateSql = updateSql & setList & " Where " & whereList
                        ' Parameters are rebuilt for each line from values, in column order, which
                        ' matches the order of ? in the insert.
                        cmd.Parameters.Clear()
                        For Each value As Object In values
                            cmd.Parameters.AddWithValue("", value)
                        Next
                        ret = db.SQLExe(cmd, insertSql, errText)
                        ' The update is tried only when the insert returns -9 or lower. The insert
                        ' parameters are kept and keyValues appended, because the update's
                        ' placeholders are the set list in column order followed by the where
                        ' list; in the example above the parameters become 7,2,7.
                        If ret <= -9 Then
                            For Each value As Object In keyValues
                                cmd.Parameters.AddWithValue("", value)
                            Next
                            ret = db.SQLExe(cmd, updateSql, errText)
                            ' A failed update rolls back every line so far and returns -1, showing
                            ' the update SQL and the error text.
                            If ret <= -9 Then
                                transaction.Rollback()
                                MsgBox("ＣＳＶレコードの更新に失敗しました。。 on ODBCx_ReadFmCSVSync" & _
                                    vbCrLf & updateSql & _
                                    vbCrLf & errText)
                                Return -1
                            End If
                        End If

                    End If

                End If

            Next
            ' The transaction commits after all lines have been processed.
            transaction.Commit()
            If cmd Is Nothing = False Then
                cmd.Dispose()
            End If

        Catch ex As System.Exception
            ' Any exception rolls back the whole batch and returns -1.
            transaction.Rollback()
            MsgBox("ＣＳＶ書込み失敗。 on ODBCx_ReadFmCSVSync" & _
                   vbCrLf & _
                   vbCrLf & ex.Message)
            Return -1
        End Try
        ' After the For loop, lineIndex equals the number of split lines. A header plus two rows
        ' with no trailing CRLF gives 3, and 2 is returned when headerMode is 1.
        If headerMode = 1 Then
            If statusLabel Is Nothing = False Then
                statusLabel.Text = labelText & "   書き込み完了  行数=" & _
                    (lineIndex - 1)
                statusLabel.Refresh()
            End If
            Return lineIndex - 1
        Else
            If statusLabel Is Nothing = False Then
                statusLabel.Text = labelText & "   書き込み完了  行数=" & _
                    (lineIndex)
                statusLabel.Refresh()
            End If
            Return lineIndex
        End If
    End Function

    ''' <summary>
    ''' Decrypts the lines of an encrypted CSV file into another file.
    ''' </summary>
    ''' <returns>The number of lines written, -1 on error.</returns>
    Public Function EncryptCsvToTable(ByVal sourcePath As String, ByVal destPath As String, ByVal key As String, ByRef statusLabel As System.Windows.Forms.Label) As Integer
        ' Reads sourcePath line by line, decrypts each line with successive seed values when key
        ' is non-empty, and appends the result to destPath in shift_jis. With an empty key the
        ' lines are copied unchanged. Returns the number of lines read, or -1 on error.
        Dim count As Integer = 0
        Dim seed As TextCipher.KeySeed
        Dim decoded As String
        Dim keyBytes() As Byte
        Dim labelText As String = ""
        seed = Nothing
        ReDim keyBytes(-1)
        decoded = ""
        key = key.Trim()
        ' statusLabel is read and written without a Nothing check, so callers must pass a label.
        labelText = statusLabel.Text
        If key <> "" Then
            ' The seed 5003 equals DefaultPort, so a file written by ExportCsv with the same key
            ' decrypts in order here.
            seed = New TextCipher.KeySeed(5003)
            keyBytes = cipher.GetKeyBytes(key)
        End If
        ' destPath is handed to files.ArchiveFile with 3 before any line is written; afterwards
        ' lines are appended one call at a time.
        files.ArchiveFile(destPath, 3)
        Dim line As String
        Try
            Using reader As New StreamReader(sourcePath, System.Text.Encoding.Default)
                count = 0
                ' Every line, header included, consumes one seed value. This matches ExportCsv,
                ' which encrypts its header with the first value.
                Do While reader.Peek >= 0
                    count += 1

                    If count Mod 100 = 0 Then
                        statusLabel.Text = labelText & "   書き込み作業中。。 行数=" & count
                        statusLabel.Refresh()
                        If count Mod 1000 = 0 Then
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If
                    line = reader.ReadLine
                    If key <> "" Then
                        decoded = cipher.DecryptWithKeyBytes(line, keyBytes, seed.NextValue(), True)
                    Else
                        decoded = line
                    End If
                    ' Each decoded line goes through files.WriteLogWithRetry with append set to
                    ' True, so the output accumulates in destPath.
                    files.WriteLogWithRetry(destPath, decoded, True, "shift_jis")
                Loop
                reader.Close()
            End Using
        Catch ex As System.Exception
            ' A failure while reading or writing returns -1, and lines already appended stay in
            ' destPath.
            MsgBox("ＣＳＶファイルのオープンに失敗しました。 on ODBCx_暗号化CSV戻" & vbCrLf & _
                   sourcePath & vbCrLf & _
                   ex.Message)
            Return -1
        End Try
        ' count includes every line read, the header and blank lines included.
        statusLabel.Text = labelText & "   書き込み完了  行数=" & (count)
        statusLabel.Refresh()
        Return count
    End Function
#End Region

End Class
