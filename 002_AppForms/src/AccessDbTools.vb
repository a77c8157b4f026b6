' Compacts, creates and inspects Access database files through a DAO engine wrapper, and keeps
' numbered backup copies of a file. CompactDatabaseFile drives compaction: it checks the
' extension, has CompactDatabaseWithPassword write a compacted copy named with a "_tmp" suffix
' beside the source, rotates the original into numbered backups through atLogFile処理, then moves
' the copy into the original's place. EncryptDatabaseCopy creates a new empty database, going
' through a temporary file when a password is given, and GetDatabaseVersion opens a file to read
' its version string. Results come back as return codes, with errors shown in message boxes or, in
' CompactDatabaseFile, written into msg when the caller supplies it.
Imports System.IO
Imports DaoInterop

Module AccessDbTools

    ''' <summary>
    ''' アクセスDB最適化
    ''' </summary>
    ''' <param name="pthSrc">フルパス名</param>
    ''' <param name="pwd">暗号</param>
    ''' <returns>1=正常終了   -1=エラー</returns>
    ''' <param name="ls">ログ件数 初期値=3,指定無:省略=3</param>
    ''' <param name="msg">エラーメッセージ</param>
    ''' <remarks> 最適化</remarks>
    Public Function CompactDatabaseFile(ByVal pthSrc As String, ByVal pwd As String, _
                  Optional ByVal ls As Integer = 3, Optional ByRef msg As Object = Nothing) As Integer

        Dim pthDest As String
        Dim lc As Integer = 0
        Dim pth As String = Path.GetDirectoryName(pthSrc)
        Dim fn As String = Path.GetFileNameWithoutExtension(pthSrc)
        Dim ext As String = Path.GetExtension(pthSrc)

        Dim msgx As String

        ' アクセスDBでない
        If (UCase(ext) = ".MDB") Or (UCase(ext) = ".ACCDB") Then
        Else
            ' The extension check ignores case; anything other than .mdb or .accdb is rejected
            ' before any file is touched.
            msgx = "＜＜ アクセスＤＢ最適化エラー ＞＞" & vbCrLf & _
                    vbCrLf & "MDB or AccDBファイルではありません。" & vbCrLf & _
                    vbCrLf & "FileName=" & pthSrc
            ' A caller passing any non-Nothing msg gets the text written back instead of a dialog;
            ' when msg is omitted, the text is shown in a message box.
            If IsNothing(msg) = False Then
                msg = msgx
            Else
                MessageBox.Show(msgx, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return -1
        End If

        ' The temporary copy keeps the source extension so the format choice in
        ' CompactDatabaseWithPassword matches, e.g. C:\d\a.accdb gives C:\d\a_tmp.accdb.
        pthDest = pth & "\" & fn & "_tmp" & ext
        Try
            ' 同名があれば 削除
            If File.Exists(pthDest) Then File.Delete(pthDest)
            ' 最適化 実行
            lc = CompactDatabaseWithPassword(pthSrc, pthDest, pwd)
            ' CompactDatabaseWithPassword shows its own message box and returns -1 on failure, so
            ' this return leaves msg unset and the original file untouched.
            If lc < 1 Then Return -1
            '　 履歴ファイル処理
            atLogFile処理(pthSrc, ls)
            ' 差し替え
            File.Move(pthDest, pthSrc)
            ' The order matters: atLogFile処理 moves the original to its _001 backup name, which
            ' frees the original name for the move of the compacted copy.
            Return 1
        Catch ex As Exception
            msgx = "アクセスＤＢ最適化に失敗しました。 on atAccDB最適化" & vbCrLf & ex.Message()
            If IsNothing(msg) = False Then
                msg = msgx
            Else
                MessageBox.Show(msgx, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' アクセスDB最適化
    ''' </summary>
    ''' <param name="src">フルパス名solid</param>
    '''<param name="dest">フルパス名input</param>
    ''' <param name="pwd">暗号</param>
    ''' <returns>1=正常終了   -1=エラー</returns>
    ''' <remarks> 最適化</remarks>
    Public Function CompactDatabaseWithPassword(ByVal src As String, ByVal dest As String, ByVal pwd As String) As Integer

        Dim adb As New DaoDbEngine
        Dim ext As String

        Try
            ' The destination extension picks the output format: .MDB gets dbVersion40 and any
            ' other extension gets dbVersion120.
            ext = Path.GetExtension(dest).ToUpper()

            ' Trimming means an all-blank password is treated as no password; a Nothing pwd throws
            ' here and ends in the Catch with -1.
            pwd = pwd.Trim()

            If pwd = "" Then
                If ext = ".MDB" Then
                    adb.CompactDatabase(src, dest, _
                                        ";LANGID=0x0411;CP=932;COUNTRY=0", _
                                        DatabaseFlags.dbVersion40)
                Else
                    adb.CompactDatabase(src, dest, _
                                        ";LANGID=0x0411;CP=932;COUNTRY=0", _
                                        DatabaseFlags.dbVersion120)
                End If
            Else
                ' With a password, the same call adds a fifth argument carrying it in the "MS
                ' Access;PWD=...;" form.
                If ext = ".MDB" Then
                    adb.CompactDatabase(src, dest, _
                                         ";LANGID=0x0411;CP=932;COUNTRY=0", _
                                         DatabaseFlags.dbVersion40, _
                                         "MS Access;PWD=" + pwd + ";")
                Else
                    adb.CompactDatabase(src, dest, _
                                         ";LANGID=0x0411;CP=932;COUNTRY=0", _
                                         DatabaseFlags.dbVersion120, _
                                         "MS Access;PWD=" + pwd + ";")
                End If
            End If

            Return 1
        Catch ex As Exception
            ' Failures here are always shown with MsgBox and never returned as text, so they do
            ' not reach CompactDatabaseFile's msg argument.
            MsgBox("アクセスDBの最適化に失敗しました。on atAccDB最適化" + vbCrLf + _
                   src + vbCrLf + ex.Message())
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' アクセスDB 作成
    ''' </summary>
    ''' <param name="pthSrc">作成先フルパス名</param>
    ''' <param name="pwd">暗号</param>
    ''' <returns>1=正常終了 -1=エラー</returns>
    ''' <remarks>パスワード も 有り</remarks>
    Public Function EncryptDatabaseCopy(ByVal pthSrc As String, ByVal pwd As String) As Integer

        Dim dba As DaoDatabase
        Dim adb As New DaoDbEngine
        Dim src, ext As String

        ' The temporary name appends _tmp after the extension, e.g. a.accdb becomes a.accdb_tmp;
        ' only the password branch uses it.
        src = pthSrc & "_tmp"
        Try
            ' The format is chosen from pthSrc's extension, not from the temporary name, whose
            ' extension ends in _tmp.
            ext = Path.GetExtension(pthSrc).ToUpper()

            pwd = pwd.Trim()

            ' Without a password, the database is created directly at pthSrc and the method
            ' returns before the temporary name is used.
            If pwd = "" Then

                If ext = ".MDB" Then
                    dba = adb.CreateDatabase(pthSrc, _
                                        ";LANGID=0x0411;CP=932;COUNTRY=0", _
                                        DatabaseFlags.dbVersion40)
                Else
                    dba = adb.CreateDatabase(pthSrc, _
                                        ";LANGID=0x0411;CP=932;COUNTRY=0", _
                                        DatabaseFlags.dbVersion120)
                End If
                dba.Close()
                dba = Nothing
                adb = Nothing
                Return 1

            End If
            ' 暗号付き
            If ext = ".MDB" Then
                ' With a password, an unprotected database is first created at the temporary name
                ' and closed, then compacted into pthSrc with pwd appended to the locale string,
                ' which produces the protected file.
                dba = adb.CreateDatabase(src, _
                                    ";LANGID=0x0411;CP=932;COUNTRY=0", _
                                    DatabaseFlags.dbVersion40)
                dba.Close()
                dba = Nothing

                ' ボケ防止
                adb = New DaoDbEngine
                adb.CompactDatabase(src, pthSrc, _
                                    ";LANGID=0x0411;CP=932;COUNTRY=0;pwd=" & pwd, _
                                    DatabaseFlags.dbVersion40)
                adb = Nothing

            Else

                dba = adb.CreateDatabase(src, _
                                      ";LANGID=0x0411;CP=932;COUNTRY=0", _
                                      DatabaseFlags.dbVersion120)
                dba.Close()
                dba = Nothing

                ' ボケ防止
                adb = New DaoDbEngine
                adb.CompactDatabase(src, pthSrc, _
                                    ";LANGID=0x0411;CP=932;COUNTRY=0;pwd=" & pwd, _
                                    DatabaseFlags.dbVersion120)
                adb = Nothing

            End If
            ' The temporary file is removed only on success; if creation or compaction throws, it
            ' can remain on disk.
            If File.Exists(src) Then File.Delete(src)
            Return 1

        Catch ex As Exception
            MsgBox("アクセスDBの作成に失敗しました。on atAccDB作成" & vbCrLf & _
                   pthSrc & vbCrLf & ex.Message())
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' アクセスDB バージョン取得
    ''' </summary>
    ''' <param name="pthSrc">(in)取得元DB</param>
    ''' <param name="pwd">(in)暗号</param>
    ''' <param name="ln">(out)バージョン説明</param>
    ''' <returns>バージョン文字列  エラー時=""</returns>
    Public Function GetDatabaseVersion(ByVal pthSrc As String, ByVal pwd As String, Optional ByRef ln As String = "") As String

        Dim adb As New DaoDbEngine
        Dim src, prm, ver As String

        Dim ERM As System.Exception

        src = pthSrc + "_tmp"
        prm = ""
        ver = ""
        ln = ""

        ' A blank or whitespace-only password opens the file with an empty connect string;
        ' otherwise the trimmed password goes into "MS Access;PWD=...;".
        If Trim(pwd) = "" Then
            prm = ""
        Else
            prm = "MS Access;PWD=" + Trim(pwd) + ";"
        End If

        Try
            Dim dba As DaoDatabase
            ' In DAO's OpenDatabase, the two False arguments open the file shared rather than
            ' exclusive, and not read-only.
            dba = adb.OpenDatabase(pthSrc, False, False, prm)
            ver = dba.Version.Trim()
            dba.Close()
            dba = Nothing
            adb = Nothing

            ' ver is matched as exact text, e.g. "4.0" sets ln to the Access 2000 line, while an
            ' unlisted value such as "15.0" falls to Case Else, which embeds it.
            Select Case ver
                Case "1.0" : ln = "(MDB)Access 1.0"
                Case "1.1" : ln = "(MDB)Access 1.1 / （VB3）"
                Case "2.0" : ln = "(MDB)Access 2.0 / Jet.OLEDB.4.0"
                Case "2.5" : ln = "(MDB)DAO 2.5(MDB)"
                Case "3.0" : ln = "(MDB)Access 95 / DAO 3.0（VB4(32)） / Jet.OLEDB.3.51 / Jet.OLEDB.4.0"
                Case "3.5" : ln = "(MDB)Access 97 / Access 2000 / DAO 3.5x（VB5）"
                Case "4.0" : ln = "(MDB)Access 2000 / Jet.OLEDB.4.0 / DAO 3.6/ VB2010"
                Case "12.0" : ln = "(AccDB)Access 2007 "
                Case "14.0" : ln = "(AccDB)Access 2010(暗号化?) "
                Case Else : ln = "未知のバージョン  VerNO=" + ver
            End Select

            Return ver

        Catch ERM
            MsgBox("アクセスDBのバージョン取得に失敗しました。on atGetAccessVersion" + vbCrLf + _
                    pthSrc + vbCrLf + ERM.Message())
            ' An empty string signals failure, and ln stays empty because it was cleared before
            ' the Try.
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' バックアップファイル生成
    ''' </summary>
    ''' <param name="fln">対象ファイル</param>
    ''' <param name="ls">保存世代数</param>
    Private Sub atLogFile処理(ByVal fln As String, ByVal ls As Integer)

        Dim lnk As String = ""
        Dim now As String = ""

        Dim cnt As Integer = 0

        ' An ls outside 1 to 999 skips rotation entirely, because the counters are formatted to
        ' exactly three digits.
        If (ls > 999) Or (ls < 1) Then
            Exit Sub
        End If

        Dim pth As String = Path.GetDirectoryName(fln)
        Dim fn As String = Path.GetFileNameWithoutExtension(fln)
        Dim ext As String = Path.GetExtension(fln)

        ' Deletes slots ls through ls+20, stopping at 999. This removes copies left over from an
        ' earlier, larger ls and frees slot ls for the shift below.
        For cnt = Math.Min(ls + 20, 999) To ls Step -1
            now = pth + "\" + fn + "_" + atFormatCount(cnt) + ext
            If File.Exists(now) Then
                File.Delete(now)
            End If
        Next

        ' Shifting from the highest slot downward means no rename overwrites a copy that is still
        ' needed; with ls=3, _002 becomes _003, then _001 becomes _002.
        For cnt = ls - 1 To 1 Step -1
            lnk = pth + "\" + fn + "_" + atFormatCount(cnt) + ext
            now = pth + "\" + fn + "_" + atFormatCount(cnt + 1) + ext
            If File.Exists(lnk) Then
                Rename(lnk, now)
            End If
        Next

        ' Last, the live file itself becomes _001, which leaves its original name free for the
        ' caller.
        lnk = fln
        now = pth + "\" + fn + "_" + atFormatCount(1) + ext
        If File.Exists(lnk) Then
            File.Move(lnk, now)
        End If

    End Sub

    Private Function atFormatCount(ByVal cnt As Integer) As String
        ' Str leaves a leading space, so Trim is needed before padding; 7 gives "0007" and then
        ' "007", and 12 gives "012".
        Return Right("000" + Trim(Str(cnt)), 3)
    End Function

End Module
