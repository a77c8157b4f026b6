' Moves table data between an ODBC connection and a compressed, encrypted file, with a plain CSV
' file as the intermediate step. Export writes query results to a .csv next to the target,
' archives any previous .Fgz, converts the CSV into the .Fgz and deletes the CSV. Import reverses
' this inside a working folder, naming the CSV after the table. Both functions share the
' module-level helper instances, and a negative code from any helper is passed straight back to
' the caller.
Imports System.IO
Imports System.Data.Odbc

Module CsvExportImport

    Private builder As New ClsAtCom()
    Private files As New FileManager()
    Private csv As New OdbcCsvService()
    Private cipher As New FileCipher(2)

    ''' <summary>
    ''' テーブルをCSVに出力し 圧縮暗号化ファイルを作成
    ''' </summary>
    ''' <param name="filePath">(in/out)出力ファイル名 戻り=圧縮ファイル名</param>
    ''' <returns>0以上=正常終了  負=エラー</returns>
    Public Function ExportToCompressedCsv(ByRef conn As OdbcConnection, ByVal sql As String, _
                                          ByRef filePath As String, ByVal separator As String, _
                                          ByVal quote As String, ByVal otherQuote As String, _
                                          ByVal withHeader As Boolean, ByVal escapeType As Integer, _
                                          ByVal password As String, ByRef msg As Object, _
                                          Optional ByRef lbl As Label = Nothing, _
                                          Optional ByRef encoding As String = "shift_jis") As Integer

        Dim rtc, ret As Integer
        Dim csvPath As String = ""
        Dim ext, baseName As String
        Dim gzPath As String = ""

        rtc = 0
        ret = 0
        Dim dir As String = Path.GetDirectoryName(filePath)
        baseName = Path.GetFileNameWithoutExtension(filePath)
        ext = Path.GetExtension(filePath)
        ' Both names are built from the caller's directory and base name, and its extension is
        ' ignored, e.g. C:\o\t.txt gives C:\o\t.csv and C:\o\t.Fgz.
        csvPath = dir & "\" & baseName & ".csv"
        gzPath = dir & "\" & baseName & ".Fgz"
        ' filePath is ByRef, so the caller receives the .Fgz name even when a later step fails.
        filePath = gzPath

        Try
            ' Errors from deleting the old CSV, including when it does not exist, are ignored
            ' here.
            File.Delete(csvPath)
        Catch ex As Exception
        End Try

        rtc = csv.ExportCsv(conn, sql, csvPath, separator, quote, otherQuote, withHeader, escapeType, "", msg, lbl, encoding)
        ' On an export failure, no archiving or conversion happens, and any existing .Fgz is left
        ' as it was.
        If rtc < 0 Then
            Return rtc
        End If

        ' 旧ファイル退避
        files.ArchiveFile(gzPath, 10)
        ' 圧縮暗号化
        rtc = cipher.ConvertFile(csvPath, gzPath, password, True, msg, lbl, True, True)
        If rtc < 0 Then
            Return rtc
        End If

        Try
            File.Delete(csvPath)
        Catch ex As Exception
        End Try

        ' Success returns ret, which stays 0; the codes from the helpers are only checked for
        ' being negative.
        Return ret

    End Function

    ''' <summary>
    ''' 圧縮暗号化ファイルを復元し CSVからテーブルへ取込
    ''' </summary>
    ''' <param name="srcPath">(in)圧縮ファイル名</param>
    ''' <returns>0以上=正常終了  負=エラー</returns>
    Public Function ImportFromCsv(ByRef conn As OdbcConnection, ByVal tableName As String, _
                                  ByVal srcPath As String, ByRef columns() As OdbcCsvService.ColumnSpec, _
                                  ByVal deleteFirst As Boolean, ByVal quoteType As Integer, _
                                  ByVal headerMode As Integer, ByVal escapeType As Integer, _
                                  ByVal password As String, ByRef msg As String, _
                                  Optional ByRef lbl As Label = Nothing, _
                                  Optional ByVal convertDates As Boolean = False, _
                                  Optional ByRef trimTrailingSpaces As Boolean = False) As Integer

        Dim rtc, lc As Integer
        Dim workDir As String
        Dim csvPath As String = ""

        rtc = 0
        lc = 0
        ' The CSV is named after the trimmed table name, so every import of the same table reuses
        ' one path in the working folder.
        workDir = files.ResolveWritableStartupPath("ReadFmCSV", "\At")
        csvPath = workDir & "\" & tableName.Trim() & ".csv"

        Try
            File.Delete(csvPath)
        Catch ex As Exception
        End Try

        ' 復号 解凍
        rtc = cipher.ConvertFile(srcPath, csvPath, password, False, msg, lbl, True, True)
        ' If decryption fails, its code is returned at once and any partial CSV is left for the
        ' next import's delete.
        If rtc < 0 Then
            Return rtc
        End If

        lc = csv.ImportCsv(conn, tableName.Trim(), csvPath, columns, deleteFirst, quoteType, headerMode, escapeType, "", msg, lbl, convertDates, trimTrailingSpaces)
        ' The decrypted CSV is deleted whether ImportCsv fails or succeeds, and its result lc is
        ' returned unchanged either way.
        If lc < 0 Then
            Try
                File.Delete(csvPath)
            Catch ex As Exception
            End Try
            Return lc
        End If

        Try
            File.Delete(csvPath)
        Catch ex As Exception
        End Try

        Return lc

    End Function

End Module
