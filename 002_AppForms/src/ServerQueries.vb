' Holds per-server SQL texts for date, time and version queries, plus a helper that reports
' whether a statement runs on a given ODBC connection.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Module ServerQueries

    'Access
    Private Const AsSqlTextCurrentData As String = "select #2012/01/03#"
    Private Const AsSqlTextCurrentTime As String = "select now()"

    'SQLServer 
    Private Const SsSqlTextCurrentData As String = "select GETDATE()"

    'Oracle 
    Private Const OrSqlTextCurrentData As String = "select SYSDATE  from dual"
    Private Const OrSqlTextCurrentTime As String = "select now() from DUAL"
    Private Const OrCurrentVersion As String = "SELECT * FROM V$VERSION"
    Private Const OrCurrentVersion10G As String = "SELECT T.SERVICE_LEVEL FROM　TABLE(ENV_GET_INST_INFO()) AS T"

    'PostgreSQL
    Private Const PgSqlTextCurrentData As String = "select current_date" '現在の日付を取得
    Private Const Pg8Point00 As String = "select version()"              'PostgreSQL バージョンの取得

    'db2
    Private Const db2SqlTextCurrentData As String = "SELECT current date FROM sysibm.sysdummy1"

    Private Const msSqlSurverVersion As String = "Select @@Version"

    ''' <summary>
    ''' Returns True when ExecuteReader succeeds, without reading any rows. Any exception, whether
    ''' from bad SQL or an unusable connection, yields False with no message.
    ''' </summary>
    Private Function AccessCheck(ByRef cn As OdbcConnection, ByVal SqlText As String) As Boolean

        ' Created outside the Try so that the Catch can dispose it.
        Dim cmd As OdbcCommand = New OdbcCommand(SqlText, cn)

        Try

            Dim dr As OdbcDataReader = cmd.ExecuteReader()

            If dr IsNot Nothing Then
                ' The reader is closed before the command is disposed.
                If dr.IsClosed = False Then
                    dr.Close() '後片付け
                End If
            End If

            If cmd IsNot Nothing Then
                cmd.Dispose() '後片付け
            End If

            Return True

        Catch oExcept As Exception

            'エラー時の出力は事象によって異なります。
            If cmd IsNot Nothing Then
                cmd.Dispose() '後片付け
            End If

            Return False

        End Try

    End Function

End Module
