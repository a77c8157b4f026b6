' Gathers the application's shared file and folder routines in one class: wildcard filtering
' through anchored regexes, retrying text logs, reading text into arrays, byte-level file
' splitting and joining, file-name cleaning and length weighting, path slicing and relative paths,
' numbered backup generations, bulk copy, rename and date jobs, writable-folder discovery and
' registry recording. Many routines report failure with a message box plus an integer or
' empty-string code rather than an exception. String slicing comes from the shared _helper
' instance, so several path results depend on its rules. FormatIndex's three-digit numbering links
' the rotate, restore and list-writing routines.
Imports System.IO
Imports System.Text
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports Microsoft.Win32    'Registry , RegistryKey クラスを使用するために必要

' *************************************************************************************************
'   機能      : 一般用サブルーチン集
'-------------------------------------------------------------------------------------------------
'   機能説明  : ファイルの入出力　配列処理
' *************************************************************************************************
Public Class FileManager

    '  Subルーチン内で使用する変数はここで定義する

    Public Const VersionString As String = "1.0.0.0,   2014/11/15"     'バージョン情報

    ''' <summary>
    ''' Stands in for a backslash when EncodeFolderName folds a relative path into one file name,
    ''' and DecodeFolderName turns it back into backslashes. EncodeFolderName refuses any path that
    ''' already contains it, so a folded name never holds this text for any other reason.
    ''' </summary>
    Public Const PathSeparatorSubstitute As String = "~!"       '区切り文字 "\" の置換文字
    ''' <summary>
    ''' Replaces ':' in EncodeFolderName output because a colon cannot appear in a file name.
    ''' DecodeFolderName does not map it back, so a folded path that held a colon keeps this
    ''' character after decoding.
    ''' </summary>
    Public Const ColonSubstitute As String = "^"                ' ":" の置換文字

    Private _workList1() As String = {}
    Private _workList2() As String = {}

    Private Const SystemSubFolder As String = "\At"      'システム　ファイル用　サブフォルダ名

    ''' <summary>
    ''' Shared string and status helper used by CopyFile, SanitizePath, SplitFile, the path routines
    ''' and the progress loops; it is Protected, so derived classes use the same instance.
    ''' </summary>
    Protected _helper As New ClsAtCom

    '-------------------------------------------------------------------------------------------------
    '  動作モード区分
    '-------------------------------------------------------------------------------------------------
    Public Const ModeCharWidthLimit As Integer = 3    'mode = 3:  文字数で制限する
    ''' <summary>
    ''' Mode value that SanitizeFileName and GetSafeFileNameLength treat as a byte-weight limit; 3
    ''' selects the character-weight limit.
    ''' </summary>
    Public Const ModeByteLimit As Integer = 1         'mode = 1:  バイト数で制限する
    ''' <summary>
    ''' Any mode other than 1 or 3 reaches the Case Else paths: SanitizeFileName keeps the whole
    ''' name, and GetSafeFileNameLength returns _helper.atGetLengthSJis of the name instead of its
    ''' weighted count.
    ''' </summary>
    Public Const ModeDefault As Integer = 2           'mode = 2:  既定
    ''' <summary>
    ''' Same number as the CreateShortcut location that selects the Start Menu folder; 1 and any
    ''' unknown value fall back to the desktop.
    ''' </summary>
    Public Const LocationStartMenu As Integer = 5     'スタートメニュー
    ''' <summary>
    ''' Equals the numeric value of a Yes answer from MessageBox.Show, which RotateFileHistory,
    ''' ChangeFileDates and both bulk rename routines compare against as the literal 6.
    ''' </summary>
    Public Const DialogYes As Integer = 6             'はい
    ''' <summary>
    ''' Same number as the CreateShortcut location that makes the folder argument the whole target
    ''' folder instead of a subfolder of the desktop; with a blank folder it still resolves to the
    ''' desktop.
    ''' </summary>
    Public Const LocationCustom As Integer = 99       '指定フォルダ

    '-----------------------------------------------------
    '  レジストリ関連の定数
    '-----------------------------------------------------
    Private Const RegistryRootKey As String = "Software\MiroZa\"          'キーハイアラーキー　ルート・フォルダー
    ''' <summary>
    ''' Value names that RegisterFolders writes under HKEY_CURRENT_USER, below RegistryRootKey plus
    ''' the application name.
    ''' </summary>
    Private Const InstallFolderKey As String = "InstallFolder"           'キー名　インストール-フォルダー
    Private Const DataFolderKey As String = "DataFolder"                 'キー名　データ-フォルダー
    ''' <summary>
    ''' Holds _helper.atGetNowYYYYMMDD converted to text, and it is rewritten on every
    ''' ResolveLogFolder call, not only at the first run.
    ''' </summary>
    Private Const InstallDateKey As String = "RegInstallDate"            'キー名　インストール-日付


    '-------------------------------------------------------------------------------------------------
    '  機能    : ワイルドカードを正規表現に変換する
    '-------------------------------------------------------------------------------------------------
    Public Function WildcardToRegex(ByVal mask As String, Optional ByVal ignoreCase As Boolean = True) As String

        ' Builds the pattern one character at a time, so only '*' and '?' become regex wildcards
        ' and every other character, '.' included, is escaped. ' *.TXT ' with ignoreCase on
        ' becomes ^.*\.txt$. The ^ and $ anchors force the whole name to match, so '*.txt' rejects
        ' 'a.txt.bak'.
        Dim ch, result As String

        ch = ""
        result = ""

        ' Outer spaces are trimmed so an entry such as ' *.txt' taken from a comma list behaves
        ' like '*.txt'; inner spaces are escaped and must match literally.
        mask = mask.Trim

        Dim pos As Integer

        For pos = 0 To mask.Length - 1

            ch = mask.Substring(pos, 1)

            Select Case ch
                Case "*"
                    result = result & ".*"
                Case "?"
                    result = result & "."
                Case Else
                    ' Escaping each character separately means characters such as '(', '+' or '$'
                    ' in a mask are matched literally rather than as regex syntax.
                    result = result & System.Text.RegularExpressions.Regex.Escape(ch)
            End Select

        Next

        ' The finished pattern is lowercased instead of using RegexOptions.IgnoreCase, so the name
        ' being tested must be lowercased too; MatchesFileMask does that only when its own
        ' ignoreCase is True, so both calls need the same flag.
        If ignoreCase = True Then
            result = result.ToLower()
        End If

        Return ("^" & result & "$")

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : カンマ区切りのワイルドカードを正規表現の配列に変換する
    '-------------------------------------------------------------------------------------------------
    Public Function WildcardListToRegex(ByVal maskList As String, Optional ByVal ignoreCase As Boolean = True) As String()

        ' Splits on commas, trims each part and drops blanks, growing the result with ReDim
        ' Preserve only for real masks; 'a*.log, ,*.tmp' yields two patterns. A blank or
        ' comma-only list returns an empty array, not Nothing, and MatchesFileMask treats that the
        ' same as having no include list.
        Dim count As Integer
        Dim result() As String = {}
        Dim parts() As String = Split(maskList, ",")

        count = 0

        count = 0
        For pos As Integer = 0 To parts.Length - 1
            parts(pos) = parts(pos).Trim
            If parts(pos) <> "" Then
                ReDim Preserve result(count)
                result(count) = WildcardToRegex(parts(pos), ignoreCase)
                count = count + 1
            End If
        Next

        Return result

    End Function
    '-------------------------------------------------------------------------------------------------
    '  機能    : ファイルマスクチェック 　関数
    '                                          Boolean値 を返す
    '----------------------------------------------------------------------------------------
    Public Function MatchesFileMask(ByVal fileName As String, ByVal excludeList As String, ByVal includeList As String _
                                                                        , Optional ByVal ignoreCase As Boolean = True) As Boolean

        ' Converts a list only when it has non-blank text and passes Nothing otherwise, then
        ' defers to the array overload. A blank exclude list excludes nothing, and a blank include
        ' list admits every name that is not excluded.
        Dim excludeMasks As String()
        Dim includeMasks As String()

        If excludeList.Trim = "" Then
            excludeMasks = Nothing
        Else
            excludeMasks = WildcardListToRegex(excludeList, ignoreCase)
        End If

        If includeList.Trim = "" Then
            includeMasks = Nothing
        Else
            includeMasks = WildcardListToRegex(includeList, ignoreCase)
        End If

        Return MatchesFileMask(fileName, excludeMasks, includeMasks, ignoreCase)

    End Function


    '----------------------------------------------------------------------------------------
    '  機能    : ファイルマスクチェック 　関数
    '                                          Boolean値 を返す
    '                  引数で、除外するワイルドカードと、対象とする ワイルドカードを指定する。
    '                  除外するものが優先される。
    '----------------------------------------------------------------------------------------
    Public Function MatchesFileMask(ByVal fileName As String, ByVal excludeMasks As String() _
                                        , ByVal includeMasks As String(), Optional ByVal ignoreCase As Boolean = True) As Boolean

        ' Exclusion is checked first and wins. With excludes {^.*\.bak$} and includes {^.*\.txt$},
        ' 'a.bak' gives False, 'a.txt' gives True and 'a.doc' gives False because a real include
        ' pattern was tried and missed.
        Dim pattern As String
        pattern = ""
        ' The name is lowercased to meet patterns that WildcardToRegex lowercased; capital letters
        ' in hand-built patterns cannot match a lowercased name.
        If ignoreCase = True Then
            fileName = fileName.ToLower
        End If

        Dim excludePos, includePos As Integer

        Try
            If Not (excludeMasks Is Nothing) Then
                If Not (excludeMasks Is Nothing) Then
                    For excludePos = 0 To excludeMasks.Length - 1
                        ' Trimming writes back into the caller's array, so the arrays passed in
                        ' are changed in place. Blank entries are skipped rather than tested.
                        excludeMasks(excludePos) = excludeMasks(excludePos).Trim
                        If excludeMasks(excludePos) <> "" Then
                            pattern = excludeMasks(excludePos)

                            If System.Text.RegularExpressions.Regex.IsMatch(fileName, pattern) Then
                                Return False    ' 対象外
                            End If
                        End If
                    Next
                End If

            End If

            If includeMasks Is Nothing Then
                Return True     '対象指定がないので、対象
            End If

            Dim hasInclude As Boolean = False
            For includePos = 0 To includeMasks.Length - 1
                includeMasks(includePos) = includeMasks(includePos).Trim
                If includeMasks(includePos) <> "" Then
                    hasInclude = True
                    pattern = includeMasks(includePos)
                    If System.Text.RegularExpressions.Regex.IsMatch(fileName, pattern) Then
                        Return True
                    End If
                End If
            Next

            ' Reached when nothing matched. The result is True if every include entry was blank or
            ' the array was empty, and False if at least one real include pattern was tried.
            Return Not hasInclude

        Catch ex As Exception
            ' A malformed pattern makes Regex.IsMatch throw; the error is shown and True is
            ' returned, so the name is kept as if it had matched.
            MessageBox.Show("Error on FileMaskCheck" _
                & vbNewLine & vbNewLine & "pFileName=" & fileName _
                & vbNewLine & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True

        End Try

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : ログ出力（ヘッダー付き可）
    '-------------------------------------------------------------------------------------------------
    Public Sub WriteLog(ByVal logPath As String, ByVal text As String, Optional ByVal append As Boolean = True _
                                            , Optional ByVal withHeader As Boolean = False, Optional ByVal encodingName As String = "shift_jis")
        ' A blank path writes nothing and raises no message. With withHeader a banner comes first,
        ' holding the assembly name, the Major, Minor and Revision numbers and a yyyyMMdd:HHmmss
        ' stamp. Str puts a leading space before non-negative numbers, so version 1.2 with
        ' revision 0 appears as ' 1: 2: 0'.
        If logPath.Trim = "" Then
            Exit Sub
        End If

        If withHeader = True Then
            Dim header As String
            header = ""
            header = header & "--- " & My.Application.Info.AssemblyName & " - " & Str(My.Application.Info.Version.Major) & ":" & Str(My.Application.Info.Version.Minor) & ":" _
            & Str(My.Application.Info.Version.Revision) & " --------"
            header = header & System.DateTime.Now.ToString("yyyyMMdd") & ":" & System.DateTime.Now.ToString("HHmmss") _
                                                    & "  ----------------------"
            ' The header goes through the same retry path as the text and so becomes its own line
            ' before it; the text is then appended after it.
            Me.WriteLogWithRetry(logPath, header, append, encodingName)
        End If

        ' 'append Or withHeader' forces append after a banner so the text lands below it. When
        ' append is False, the banner write is the one that truncates the file.
        Me.WriteLogWithRetry(logPath, text, append Or withHeader, encodingName)

    End Sub

    '-------------------------------------------------------------------------------------------------
    '  機能    : ログ出力（書込みできるまで再試行する）
    '-------------------------------------------------------------------------------------------------
    Public Sub WriteLogWithRetry(ByVal logPath As String, ByVal text As String, Optional ByVal append As Boolean = True, Optional ByVal encodingName As String = "shift_jis")

        Dim result As Integer
        Dim errorMessage As String = ""

        result = 0

        ' Up to 101 attempts, with ClsAtCom.Sleep(100) between them, for a log held open
        ' elsewhere. Only the last error is shown, once, and nothing is thrown.
        For retry As Integer = 0 To 100
            result = TryWriteLog(logPath, text, append, errorMessage, encodingName)
            ' TryWriteLog returns 1 on success and -1 on any exception, so any positive result
            ' ends the loop. The caller gets no result back; a final failure is visible only as
            ' the message box.
            If result > 0 Then
                Exit Sub
            End If
            ClsAtCom.Sleep(100)
        Next

        MsgBox(errorMessage)

    End Sub
    ''' <summary>
    ''' Makes one write attempt. A missing trailing line break is added so each call ends a line.
    ''' Any exception, such as an unknown encoding name or a file held open elsewhere, becomes -1
    ''' with errorMessage filled in.
    ''' </summary>
    Private Function TryWriteLog(ByVal logPath As String, ByVal text As String, ByVal append As Boolean _
                                            , ByRef errorMessage As String, Optional ByVal encodingName As String = "shift_jis") As Integer

        Dim enc As New System.Text.UTF8Encoding(True)

        errorMessage = ""

        If text.EndsWith(vbNewLine) = False Then
            text = text & vbNewLine
        End If

        Try

            ' With append False the StreamWriter truncates an existing file; with True it creates
            ' a missing file and writes at the end of an existing one.
            Using sw As New System.IO.StreamWriter(logPath, append, System.Text.Encoding.GetEncoding(encodingName))

                sw.Write(text)

                sw.Close()

            End Using

            Return 1

        Catch ex As Exception
            errorMessage = "出力ファイルのオープンに失敗しました。 on atLogOutSjisSub" & vbNewLine & logPath & vbNewLine & ex.Message
            Return -1
        End Try

    End Function
    ''' <summary>
    ''' Writes UTF-8 text with the same trailing-line-break rule as TryWriteLog, but makes only one
    ''' attempt and reports failure only through a message box, so callers cannot detect it.
    ''' </summary>
    Public Sub WriteUtf8Text(ByVal filePath As String, ByVal text As String, Optional ByVal append As Boolean = True)

        Dim enc As New System.Text.UTF8Encoding(True)

        If text.EndsWith(vbNewLine) = False Then
            text = text & vbNewLine
        End If

        Try

            Using sw As New System.IO.StreamWriter(filePath, append, System.Text.Encoding.GetEncoding("utf-8"))

                sw.Write(text)

                sw.Close()

                Exit Sub

            End Using

        Catch ex As Exception
            MsgBox("出力ファイルのオープンに失敗しました。 on atLogOutUTF" & vbNewLine & filePath & vbNewLine & ex.Message)
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------------
    '  機能    : テキストファイル　読み込み and String　変数に代入
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   ファイルのフルパス,  文字コード（通常省略。SHIFT-JIS　になっている）
    '            ret  読み込んだ文字列
    '-----------------------------------------------------
    Public Function ReadSjisText(ByVal filePath As String, Optional ByVal encodingName As String = "shift_jis") As String

        ' Returns the whole file decoded with the named encoding, Shift_JIS unless another is
        ' given. A missing file and a read error both show a message and return an empty string,
        ' so an empty result cannot tell an empty file from a failure.
        If (File.Exists(filePath)) Then
        Else
            MsgBox("ファイルが存在しません。" & vbNewLine & filePath)
            Return ""
        End If

        Try

            Using sr As New StreamReader(filePath, System.Text.Encoding.GetEncoding(encodingName))

                Dim content As String = sr.ReadToEnd()

                sr.Close()

                Return content

            End Using
        Catch ex As Exception
            MsgBox("ファイルの読み込みに失敗しました。 on  atTextFileReadAllSJis" & vbNewLine & filePath & vbNewLine & ex.Message)
            Return ""
        End Try

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : テキストファイルの行数を数える
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   ファイルのフルパス
    '            ret  行数  -1:エラー
    '-----------------------------------------------------
    Public Function CountLines(ByVal filePath As String) As Integer

        ' Counts lines with the VB runtime file-number API. The count rises before each LineInput,
        ' so a three-line file gives 3 and an empty file gives 0. -1 means a missing file or a
        ' read error, and each is announced with a message box.
        Dim lineText As String
        Dim lineCount As Integer = 0

        lineText = ""

        If (File.Exists(filePath)) Then
        Else
            MsgBox("ファイルが存在しません。" & vbNewLine & filePath)
            Return -1
        End If

        Dim fileNo As Integer

        Try
            fileNo = FreeFile()
            FileOpen(fileNo, filePath, OpenMode.Input)
            lineCount = 0
            While Not EOF(fileNo)
                lineCount = lineCount + 1
                lineText = LineInput(fileNo)
            End While

            FileClose(fileNo)

            Return lineCount

        Catch ex As Exception
            MsgBox("ファイルの行数カウントに失敗しました。 on  atTextFileLineCnt" & vbNewLine & filePath & vbNewLine & ex.Message)
            Return -1
        End Try

    End Function

    '----------------------------------------------------------------------------------------
    '  機能    : ファイル名　選択　関数　（文字列）
    '                 戻り値 選択されたファイル名
    '----------------------------------------------------------------------------------------
    Public Function SelectFileDialog(ByVal initialFolder As String, ByVal filter As String, Optional ByVal title As String = "" _
                        , Optional ByVal openSelected As Boolean = True) As String
        ' Multiselect is on, but only Dialog.FileName is returned, which is the first selected
        ' file. Cancel returns an empty string.
        Dim selectedName As String
        selectedName = ""

        Dim Dialog As New OpenFileDialog()
        Dialog.Title = title                     '表示名
        Dialog.InitialDirectory = initialFolder  '初期表示するフォルダ
        Dialog.FileName = ""                     '初期表示時にコンボボックスに設定されているファイル名を指定
        Dialog.Filter = filter                   'ファイルフィルタ指定
        Dialog.FilterIndex = 1                   'ファイルフィルタで先頭を選択状態にする
        Dialog.RestoreDirectory = True           'ダイアログを閉じる時、元のフォルダに戻す
        Dialog.Multiselect = True                '複数のファイル名を選択できるようにする
        Dialog.ShowHelp = True                   'ヘルプボタン表示
        Dialog.ShowReadOnly = True               '読み取り専用ファイルを開くチェックボックス
        Dialog.ReadOnlyChecked = True            '読み取り専用ファイルを開く チェックボックス　初期状態オン

        If Dialog.ShowDialog() = DialogResult.OK Then
            selectedName = Dialog.FileName
            ' When openSelected is True, the chosen file is handed to ClsAtFileIO.at関連付け起動 before
            ' the name is returned.
            If openSelected = True Then
                ClsAtFileIO.at関連付け起動(Dialog.FileName)   '選択したファイルを表示する
            End If

            Dialog.Dispose()

            Return selectedName
        End If

        Dialog.Dispose()

        Return ""

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : ファイル移動　＝　名前変更 Function
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0: 元
    '               : 1: 移動先
    '            ret  1: 成功  -1:エラー
    '-------------------------------------------------------------------------------------------------
    Public Function RenameFile(ByVal sourcePath As String, ByVal destPath As String) As Integer
        ' Tries File.Move with the paths as given. If that throws, it tries again with each path
        ' wrapped in double quotes. Only when both fail is a message shown, carrying the first
        ' attempt's error, and -1 returned; otherwise the result is 1.
        Dim srcName, dstName As String

        srcName = sourcePath
        dstName = destPath

        Try
            File.Move(srcName, dstName)
        Catch ex1 As Exception
            'エラーが発生した時の処理
            Try
                srcName = """" & sourcePath & """"
                dstName = """" & destPath & """"
                File.Move(srcName, dstName)
            Catch ex As Exception
                'エラーが発生した時の処理
                MessageBox.Show("ファイル名の変更に失敗しました。" & vbNewLine & vbNewLine _
                                & "Src =" & sourcePath & vbNewLine _
                                & "Dst =" & destPath & vbNewLine _
                                & ex1.Message _
                                , "DBEditor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End Try
        End Try

        Return 1

    End Function
    '-------------------------------------------------------------------------------------------------
    '  機能    : ファイルコピー Function
    '-------------------------------------------------------------------------------------------------
    '  Note    : flag = True  : 上書きする
    '                   False  : 上書きしない
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0: 元（フォルダ）
    '               : 1: 元（ファイル名）
    '               : 2: 先（フォルダ）
    '               : 3: 先（ファイル名）
    '            ret  1: 成功  0: 既に存在  -1: エラー
    '-------------------------------------------------------------------------------------------------
    Public Function CopyFile(ByVal sourceFolder As String, ByVal sourceName As String, ByVal destFolder As String _
                                                        , ByVal destName As String, Optional ByVal overwrite As Boolean = False) As Integer
        ' Each full path is joined from folder and name with one backslash, after
        ' _helper.atStrRightIsDell on the folder and atStrLeftIsDell on the name (with the
        ' full-width yen sign). With overwrite False, an existing destination returns 0 before any
        ' copy. Otherwise 1 means success and -1 follows the same quoted retry and message as
        ' RenameFile. The message shows only the names, not the full paths.
        Dim srcPath, dstPath As String

        srcPath = _helper.atStrRightIsDell(sourceFolder, "\") & "\" & _helper.atStrLeftIsDell(sourceName, "￥")
        dstPath = _helper.atStrRightIsDell(destFolder, "\") & "\" & _helper.atStrLeftIsDell(destName, "￥")

        If overwrite = False Then
            If (System.IO.File.Exists(dstPath)) Then        '新ファイル名と、同じファイルが存在すれば。
                Return 0
            End If
        End If

        Try

            System.IO.File.Copy(srcPath, dstPath, overwrite)

        Catch ex1 As Exception
            'エラーが発生した時の処理
            Try
                srcPath = """" & srcPath & """"
                dstPath = """" & dstPath & """"
                System.IO.File.Copy(srcPath, dstPath, overwrite)
            Catch ex As Exception
                'エラーが発生した時の処理
                MessageBox.Show("ファイル名のコピーに失敗しました。" & vbNewLine & vbNewLine _
                                & "Src =" & sourceName & vbNewLine _
                                & "Dst =" & destName & vbNewLine _
                                & ex1.Message _
                                , "DBEditor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End Try
        End Try

        Return 1

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : ファイルの分割
    '-------------------------------------------------------------------------------------------------
    '  Note     日付、時間情報は、部品ファイルにコピーされない
    '           16KB/Record　とし、分割する。
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0: 対象ファイル
    '               : 1: 部品ファイルのサイズ（KB）
    '            out  2: エラーメッセージ（指定時）
    '            ret  部品ファイル数  -1: エラー
    '-------------------------------------------------------------------------------------------------
    Public Function SplitFile(ByVal filePath As String, ByVal partSize As Integer, Optional ByRef errorResult As Object = Nothing _
                                                            , Optional ByVal suffix As String = "-") As Integer
        ' Cuts a file into numbered part files beside it by streaming 16 KB reads. recordSize is
        ' 16384 \ 1024 = 16, and a part is closed after partSize / 16 reads, so partSize 1024
        ' gives 64 reads, or 1 MB, per part. Returns the number of part files created, or -1.
        Dim outStream As System.IO.FileStream = Nothing
        Dim recordSize, readSize, bufferSize, recordCount, wkj, partNo As Integer
        Dim errorText As String

        Dim partName As String = ""

        ' buffer and spare are declared with upper bound bufferSize, so each holds 16385 bytes
        ' while each read asks for 16384.
        bufferSize = 16384
        recordSize = bufferSize \ 1024
        Dim buffer(bufferSize) As Byte

        Dim spare(bufferSize) As Byte

        readSize = 0
        partNo = 0
        recordCount = 0
        wkj = 0

        '-----------------------------------------------------
        '  元ファイルがあるかを確認
        '-----------------------------------------------------
        If (File.Exists(filePath)) Then
        Else
            errorText = "Error on Atファイル分割   指定されたファイルが、存在しません。" & vbNewLine _
                            & "ファイル名=" & filePath


            ' An error goes into errorResult only when the caller passed a non-Nothing object for
            ' it; otherwise a message box is shown. Every failure branch below follows the same
            ' rule.
            If Not (IsNothing(errorResult)) Then

                '  エラーは引き数で返す
                '-----------------------------------------------------
                errorResult = errorText
            Else
                MessageBox.Show(errorText, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return -1
        End If

        '-----------------------------------------------------
        '  ファイル読込み
        '-----------------------------------------------------
        Using sourceStream As New System.IO.FileStream(filePath _
                                    , System.IO.FileMode.Open, System.IO.FileAccess.Read)

            Do
                ' (2)１レコード読み込み
                ' ------------------------------------------------------------------------------
                Try
                    readSize = sourceStream.Read(buffer, 0, bufferSize)
                Catch ex As Exception
                    errorText = "Error on Atファイル分割   ファイルの読込に失敗しました。" & vbNewLine _
                                    & "ファイル名=" & filePath & vbNewLine _
                                    & ex.Message

                    If Not (IsNothing(errorResult)) Then

                        '  エラーは引き数で返す
                        '-----------------------------------------------------
                        errorResult = errorText
                    Else
                        MessageBox.Show(errorText, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    sourceStream.Close()

                    If Not (outStream Is Nothing) Then

                        outStream.Close()

                    End If

                    Return -1
                End Try

                ' A new part is opened at the top of the pass that follows a close, before the
                ' end-of-file test. So an empty source still yields one empty part and returns 1.
                ' A source that ends exactly on a part boundary also gets a final empty part,
                ' counted in the result.
                If outStream Is Nothing Then
                    partNo = partNo + 1
                    ' Each part name is filePath plus suffix plus the part number padded through
                    ' _helper.atStrRight on a '00000' prefix. JoinFiles builds names with the same
                    ' expression, so both calls must use the same suffix.
                    partName = filePath & suffix & _helper.atStrRight("00000" & partNo.ToString, 3)
                    outStream = New System.IO.FileStream(partName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                    recordCount = 0
                End If

                'EOFなら、終了
                ' ---------------------------------------------------------------------------------
                If readSize = 0 Then
                    outStream.Close()
                    outStream.Dispose()
                    Exit Do
                End If

                If outStream Is Nothing Then
                    errorText = "Error on Atファイル分割   ファイルの書込みに失敗しました。(FileStrimがオープンされていない)" _
                                                            & vbNewLine & "ファイル名=" & partName
                    If Not (IsNothing(errorResult)) Then

                        '  エラーは引き数で返す
                        '-----------------------------------------------------
                        errorResult = errorText
                    Else
                        MessageBox.Show(errorText, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    sourceStream.Close()

                    If Not (outStream Is Nothing) Then
                        outStream.Close()

                    End If
                    Return -1
                End If

                ' (3)ファイル書込み
                ' ----------------------------------------------------------------------------

                Try
                    outStream.Write(buffer, 0, readSize)
                Catch ex As Exception
                    errorText = "Error on Atファイル分割   ファイルの書込みに失敗しました。(書込み失敗)" _
                                        & vbNewLine & "ファイル名=" & partName & vbNewLine _
                                        & ex.Message

                    If Not (IsNothing(errorResult)) Then

                        '  エラーは引き数で返す
                        '-----------------------------------------------------
                        errorResult = errorText
                    Else
                        MessageBox.Show(errorText, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    sourceStream.Close()

                    If Not (outStream Is Nothing) Then

                        outStream.Close()

                    End If
                    Return -1
                End Try

                'レコードカウントアップ
                recordCount = recordCount + 1
                ' The test is done in Double, so a partSize that is not a multiple of 16 rounds
                ' up. partSize 100 gives 6.25, and the part closes after the seventh read, at 112
                ' KB.
                If recordCount >= (CDbl(partSize) / CDbl(recordSize)) Then
                    outStream.Close()
                    outStream.Dispose()
                    outStream = Nothing
                End If
            Loop

        End Using
        Return partNo
    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : 分割したファイルの結合
    '-------------------------------------------------------------------------------------------------
    Public Function JoinFiles(ByVal filePath As String, ByVal partCount As Integer, Optional ByRef errorResult As Object = Nothing _
                                                            , Optional ByVal suffix As String = "-") As Integer

        ' Rebuilds filePath by appending parts 1 through partCount in order, using 1 KB reads.
        ' FileMode.Create truncates any existing target first. partCount should be the number
        ' SplitFile returned and suffix must match. Returns partCount, or -1.
        Dim readSize, bufferSize, wki, wkj As Integer
        Dim errorText As String

        Dim partName As String = ""

        bufferSize = 1024
        Dim buffer(bufferSize) As Byte

        readSize = 0
        wki = 0
        wkj = 0

        errorText = ""

        Using outStream As New System.IO.FileStream(filePath _
                        , System.IO.FileMode.Create, System.IO.FileAccess.Write)


            For partNo As Integer = 1 To partCount
                partName = filePath & suffix & _helper.atStrRight("00000" & partNo.ToString, 3)
                '-----------------------------------------------------
                '  元ファイルがあるかを確認
                '-----------------------------------------------------
                If (File.Exists(partName)) Then
                Else
                    ' A missing part ends the join with -1 after the earlier parts were already
                    ' written, so a partial target file is left behind.
                    errorText = "Error on Atファイル分割   指定されたファイルが、存在しません。" & vbNewLine _
                                    & "ファイル名=" & partName
                    If Not (IsNothing(errorResult)) Then

                        '  エラーは引き数で返す
                        '-----------------------------------------------------
                        errorResult = errorText
                    Else
                        MessageBox.Show(errorText, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    outStream.Close()

                    Return -1
                End If

                ' Each part is read until Read returns 0 before the next part name is built.
                Using partStream As New System.IO.FileStream(partName _
                        , System.IO.FileMode.Open, System.IO.FileAccess.Read)

                    Do
                        ' (2)１レコード読み込み
                        ' ------------------------------------------------------------------------------
                        Try
                            readSize = partStream.Read(buffer, 0, bufferSize)
                        Catch ex As Exception
                            errorText = "Error on Atファイル分割   ファイルの読込に失敗しました。" & vbNewLine _
                                            & "ファイル名=" & partName & vbNewLine _
                                            & ex.Message

                            If Not (IsNothing(errorResult)) Then

                                '  エラーは引き数で返す
                                '-----------------------------------------------------
                                errorResult = errorText
                            Else
                                MessageBox.Show(errorText, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                            partStream.Close()

                            outStream.Close()

                            Return -1
                        End Try

                        'EOFなら、終了
                        ' ---------------------------------------------------------------------------------
                        If readSize = 0 Then
                            Exit Do
                        End If

                        ' (3)ファイル書込み
                        ' ----------------------------------------------------------------------------

                        Try
                            outStream.Write(buffer, 0, readSize)
                        Catch ex As Exception
                            errorText = "Error on Atファイル分割   ファイルの書込みに失敗しました。" & vbNewLine _
                                                & "ファイル名=" & filePath & vbNewLine _
                                                & ex.Message

                            If Not (IsNothing(errorResult)) Then

                                '  エラーは引き数で返す
                                '-----------------------------------------------------
                                errorResult = errorText
                            Else
                                MessageBox.Show(errorText, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                            partStream.Close()

                            outStream.Close()

                            Return -1
                        End Try


                    Loop

                End Using

            Next
        End Using

        Return partCount
    End Function


    '-------------------------------------------------------------------------------------------------
    '  機能    : ショートカットの作成
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0: 対象ファイル
    '               : 1: ショートカット名
    '               : 2: 作成場所  1: デスクトップ  5: スタートメニュー  99: 指定フォルダ
    '               : 3: フォルダ
    '               : 4: 説明
    '               : 5: 引数
    '            ret  1: 成功  0: 既に存在  -1: エラー
    '-------------------------------------------------------------------------------------------------
    Public Function CreateShortcut(ByVal targetPath As String, ByVal shortcutName As String, Optional ByVal location As Integer = 1 _
                                            , Optional ByVal folder As String = "" _
                                            , Optional ByVal description As String = "" _
                                            , Optional ByVal arguments As String = "") As Integer

        ' Picks the base folder from location: 5 is the Start Menu and any other value the
        ' desktop. A non-blank folder then replaces the base when location is 99, or is appended
        ' under it otherwise. An existing file with the same name returns 0 and is left untouched;
        ' success returns 1, and a COM or IO failure returns -1 after a message.
        Dim baseFolder As String

        baseFolder = ""

        Select Case location
            Case 1      'Desk　Top　Folder
                baseFolder = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            Case 5
                baseFolder = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
            Case Else
                baseFolder = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        End Select

        '  フォルダが指定されていれば付加する
        '------------------------------------------------
        If folder.Trim <> "" Then
            If location = 99 Then
                baseFolder = folder.Trim
            Else
                baseFolder = baseFolder & "\" & folder.Trim
            End If
        End If

        '  同名のショートカットが存在すれば、処理しない。
        '--------------------------------------------------------
        If File.Exists(baseFolder & "\" & shortcutName) Then
            Return 0
        End If

        Dim WSh As Object
        Dim SC As Object
        Dim result As Integer

        Try
            ' WScript.Shell is late-bound through CreateObject, so the members used on SC are
            ' resolved only at run time.
            WSh = CreateObject("WScript.Shell")
            SC = WSh.CreateShortcut(baseFolder & "\" & shortcutName)

            If folder.Trim <> "" Then
                ' The custom or appended folder is created before Save because the shortcut file
                ' is written into it; the plain desktop and Start Menu bases are not created here.
                Directory.CreateDirectory(baseFolder)
            End If
            If description.Trim = "" Then
                description = shortcutName
            End If
            SC.targetpath = targetPath                'アイコンが指すファイル名
            SC.description = description              'アイコンの説明
            ' The target also serves as the icon source, and the working folder is this
            ' application's startup folder, not the target's own folder.
            SC.iconlocation = targetPath
            SC.workingdirectory = Application.StartupPath   '作業フォルダ
            SC.WindowStyle = 1                        'プログラムの実行時に表示されるウィンドウのスタイル
            If (arguments.Trim <> "") Then
                SC.Arguments = arguments
            End If
            SC.save()
            SC = Nothing
            WSh = Nothing

            result = 1

        Catch ex As Exception
            MessageBox.Show("ショートカット作成 失敗 on MakeShortcut" & vbNewLine & vbNewLine & vbNewLine _
                        & ex.Message & vbNewLine & vbNewLine, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try

        Return result

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : パスの各部を、PCで使用出来る文字だけに変換する
    '-------------------------------------------------------------------------------------------------
    Public Function SanitizePath(ByVal fullPath As String, Optional ByVal separator As String = "\", Optional ByVal mode As Integer = 1) As String

        ' Keeps a drive prefix and cleans each separator-delimited segment with SanitizeFileName,
        ' rejoining them with the same separator. The prefix is detected when
        ' _helper.atStrMidPt(fullPath, 1, 2) equals ':' plus separator. It has to be split off
        ' because ':' is an invalid file-name character that SanitizeFileName would turn into '_'.
        Dim flg01 As Boolean = False
        Dim driveMark As String
        Dim parts() As String
        Dim result As String = ""

        fullPath = fullPath.Trim

        driveMark = _helper.atStrMidPt(fullPath, 1, 2)

        Dim restPath As String = ""

        If driveMark = ":" & separator Then
            result = _helper.atStrMid(fullPath, 0, 1) & ":" & separator
            restPath = _helper.atStrLeftDell(fullPath, 3)
        Else
            result = ""
            restPath = fullPath
        End If

        ' Every segment is cleaned with the same mode, so length limits apply to each segment
        ' separately. An empty segment from a doubled separator stays empty because
        ' SanitizeFileName returns '' for blank input.
        parts = Split(restPath, separator)
        For pos As Integer = 0 To parts.Length - 1
            If pos > 0 Then
                result = result & separator
            End If
            result = result & SanitizeFileName(parts(pos), mode)
        Next

        Return result

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : PCで使用出来る文字だけに変換する　関数　（文字列）
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0:  対象文字列
    '                1:  1（バイト数で制限）  3:（文字数で制限）
    '                     規定外は、制限しない
    '           ret  不可文字を "_" に置換えた文字列
    '-------------------------------------------------------------------------------------------------
    Public Function SanitizeFileName(ByVal fileName As String, Optional ByVal mode As Integer = 1) As String

        ' Replaces invalid characters in the base name with '_' and adds the extension back
        ' unchanged, while weighting characters to decide where to cut. Among Shift_JIS one-byte
        ' characters, letters, digits, '-', '_' and '.' weigh 2 bytes and other symbols 4. A
        ' replaced character weighs 1, and any other character 9. Character weight is 2 for
        ' one-byte or replaced characters and 4 otherwise.
        Dim result, ch As String

        result = ""   '結果保存用変数

        fileName = fileName.Trim

        If fileName = "" Then
            Return ""
        End If

        '-----------------------------------------------------
        '  ファイル名に使用出来ない文字を定義
        '-----------------------------------------------------
        '  \ / : *  ? "　<　>　| と制御文字など
        Dim invalidChars() As Char = System.IO.Path.GetInvalidFileNameChars()

        Dim pos, byteCount As Integer

        ch = ""

        Dim baseName, extName As String

        Dim charCount, maxByte, maxChars As Integer
        byteCount = 0
        charCount = 0
        maxByte = 0
        maxChars = 0

        baseName = System.IO.Path.GetFileNameWithoutExtension(fileName)
        extName = System.IO.Path.GetExtension(fileName)

        ' The limits leave room for the extension: '.txt' gives maxByte 241 and maxChars 246. A
        ' name of plain letters gains 2 bytes per character, so in mode 1 the loop stops after the
        ' 121st character, when byteCount first reaches 242, and that character is kept.
        maxByte = 245 - extName.Length
        maxChars = 250 - extName.Length

        '-----------------------------------------------------
        '  　ファイル名から、使用出来ない文字を "_" に変換する。
        '    置換結果をresult変数に格納する
        '-----------------------------------------------------
        For pos = 0 To baseName.Length - 1

            ch = baseName.Substring(pos, 1)

            ' IndexOfAny on a one-character string returns 0 when the character is invalid and -1
            ' otherwise, so '0 >' selects allowed characters.
            If 0 > ch.IndexOfAny(invalidChars) Then     '使用出来ない文字があるかチェック

                result = result & ch                  'false: 追加


                If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(ch) = 1 Then
                    byteCount = byteCount + 1
                    Select Case ch
                        Case "0" To "9"

                        Case "A" To "Z"

                        Case "a" To "z"

                        Case "-"

                        Case "_"

                        Case "."
                        Case Else
                            ' 英数字以外の記号は、多めに数える
                            byteCount = byteCount + 2
                    End Select
                    byteCount = byteCount + 1
                    charCount = charCount + 2

                Else
                    '保存し難い文字が含まれている可能性があるので、多めに数える
                    '---------------------------------------------------------------------
                    byteCount = byteCount + 9
                    charCount = charCount + 4
                End If
            Else                                    'true: "_"をセット
                result = result & "_"
                byteCount = byteCount + 1
                charCount = charCount + 2

            End If

            ' The check runs after the character has been added, so the result can end one
            ' character past the exact limit. Mode values other than 1 and 3 never stop early.
            Select Case mode
                Case 1
                    If maxByte <= byteCount Then      ' ファイル名の最大バイト数に達した
                        Exit For
                    End If
                Case 3
                    If maxChars <= charCount Then      ' ファイル名の最大文字数に達した
                        Exit For
                    End If
            End Select

        Next

        ' Only the base name is cut and cleaned; the extension is returned as it was, even if it
        ' contains invalid characters.
        Return result & extName

    End Function
    '-------------------------------------------------------------------------------------------------
    '  機能    : 変換後のファイル名の長さを返す
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0:  対象文字列
    '                1:  1（戻り値=byte数）  3:（戻り値=文字数）
    '           ret  変換後の長さ
    '-------------------------------------------------------------------------------------------------
    Public Function GetSafeFileNameLength(ByVal fileName As String, Optional ByVal mode As Integer = 1) As Integer

        ' Uses the same weights as SanitizeFileName but over base name plus extension, then adds
        ' the raw extension length again. For 'ab.c' in mode 1, the four characters weigh 2 each
        ' for 8, plus 2 for '.c', giving 10. Any folder part of the input is dropped first.
        fileName = fileName.Trim

        If fileName = "" Then
            Return 0
        End If

        Dim dirName, ch, extName, baseName, fullName As String
        Dim pos, charCount, byteCount As Integer

        dirName = System.IO.Path.GetDirectoryName(fileName)
        baseName = System.IO.Path.GetFileNameWithoutExtension(fileName)

        extName = System.IO.Path.GetExtension(fileName)
        fullName = baseName & extName

        '-----------------------------------------------------
        '  ファイル名に使用出来ない文字を定義
        '-----------------------------------------------------
        Dim invalidChars() As Char = System.IO.Path.GetInvalidFileNameChars()


        Dim result As String

        result = ""
        ch = ""

        byteCount = 0
        charCount = 0

        Dim maxByte, maxChars As Integer
        maxByte = 0
        maxChars = 0

        maxByte = 245 - extName.Length
        maxChars = 250 - extName.Length

        For pos = 0 To fullName.Length - 1

            ch = fullName.Substring(pos, 1)

            If 0 > ch.IndexOfAny(invalidChars) Then     '使用出来ない文字があるかチェック

                result = result & ch                 'false: 追加

                If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(ch) = 1 Then

                    byteCount = byteCount + 1
                    Select Case ch
                        Case "0" To "9"

                        Case "A" To "Z"

                        Case "a" To "z"

                        Case "-"

                        Case "_"

                        Case "."
                        Case Else
                            ' 英数字以外の記号は、多めに数える
                            byteCount = byteCount + 2
                    End Select
                    byteCount = byteCount + 1
                    charCount = charCount + 2
                Else

                    '保存し難い文字が含まれている可能性があるので、多めに数える
                    '---------------------------------------------------------------------
                    byteCount = byteCount + 9
                    charCount = charCount + 4
                End If
            Else                                    'true: "_"をセット
                ' Both branches add the same weight, so a colon counts like any other replaced
                ' character.
                If ch = ":" Then
                    result = result & "_"
                    byteCount = byteCount + 1
                    charCount = charCount + 2
                Else
                    result = result & "_"
                    byteCount = byteCount + 1
                    charCount = charCount + 2
                End If


            End If

            ' The same early stop as in SanitizeFileName applies, so a very long name measures
            ' about maxByte or maxChars plus the extension length, not its full weight.
            Select Case mode
                Case 1
                    If maxByte <= byteCount Then      ' ファイル名の最大バイト数に達した
                        Exit For
                    End If
                Case 3
                    If maxChars <= charCount Then      ' ファイル名の最大文字数に達した
                        Exit For
                    End If
            End Select

        Next

        Select Case mode
            Case 1
                Return byteCount + extName.Length
            Case 3
                Return charCount + extName.Length
            Case Else
                Return _helper.atGetLengthSJis(fullName)
        End Select

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : カンマ区切りのファイル名の長さをチェックする
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0:  対象文字列（カンマ区切り）
    '                1:  1（byte数）  3:（文字数）
    '                2:  最大長
    '           ret  1: OK  負: エラー
    '-------------------------------------------------------------------------------------------------
    Public Function CheckFileNameLengths(ByVal fileNames As String, Optional ByVal mode As Integer = 1 _
                                                                    , Optional ByVal maxLength As Integer = 240) As Integer

        ' Checks each comma-separated name with CheckFileNameLength and stops at the first
        ' negative result, so only the first failing name raises messages. A blank list, and each
        ' blank entry, counts as valid.
        fileNames = fileNames.Trim

        If fileNames = "" Then
            Return 1
        End If

        Dim names() As String
        Dim result, pos As Integer

        names = Split(fileNames, ",")

        result = 0

        For pos = 0 To names.Length - 1
            result = CheckFileNameLength(names(pos), mode, maxLength)
            If result < 0 Then
                Return result
            End If
        Next

        Return 1

    End Function
    '-------------------------------------------------------------------------------------------------
    '  機能    : ファイル名の文字と長さをチェックする
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0:  対象文字列
    '                1:  1（byte数）  3:（文字数）
    '                2:  最大長
    '           ret  1: OK  -1: エラー
    '-------------------------------------------------------------------------------------------------
    Public Function CheckFileNameLength(ByVal filePath As String, Optional ByVal mode As Integer = 1 _
                                                                    , Optional ByVal maxLength As Integer = 240) As Integer

        ' Validation runs first, so an invalid character is reported by ValidateFileName's own
        ' message and -1. Only then is the weighted length compared with maxLength, and only a
        ' strictly greater value fails. 115 plain letters plus '.txt' weigh 115×2 + 4×2 + 4 = 242
        ' in mode 1, which fails the default 240.
        filePath = filePath.Trim

        If filePath = "" Then
            Return 1
        End If

        Dim nameLength As Integer
        Dim isValid As Boolean
        Dim fileName, extName, baseName As String

        Dim dirName As String = System.IO.Path.GetDirectoryName(filePath)
        baseName = System.IO.Path.GetFileNameWithoutExtension(filePath)
        extName = System.IO.Path.GetExtension(filePath)
        fileName = baseName & extName

        isValid = False
        nameLength = 0

        '  警告メッセージを出力する
        isValid = ValidateFileName(fileName)

        If isValid = False Then
            Return -1
        End If

        nameLength = GetSafeFileNameLength(fileName, mode)

        If nameLength > maxLength Then
            MessageBox.Show("ファイル名が、長過ぎます。" & vbNewLine & vbNewLine _
                            & "File= " & fileName & vbNewLine _
                            & "変換後のサイズ= " & nameLength _
                            , "エラーメッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Return 1

    End Function

    ' 機能 ： ファイル名に使用できない文字が含まれていないかチェックする
    ' 入力 ： in   :フルパスファイル名
    ' 戻値 ： ret  :不可能な文字を含んでいれば　False/オッケーなら　True
    Public Function ValidateFileName(ByVal filePath As String, Optional ByRef message As String = Nothing) As Boolean

        ' Drops any folder part, then walks the file name and returns False at the first character
        ' listed by Path.GetInvalidFileNameChars, showing it with its zero-based position. The
        ' colon branch shows the same message as the general one. Blank input counts as valid.
        filePath = filePath.Trim

        If filePath = "" Then
            Return True
        End If

        Dim dirName As String = System.IO.Path.GetDirectoryName(filePath)
        Dim baseName, extName As String

        baseName = System.IO.Path.GetFileNameWithoutExtension(filePath)
        extName = System.IO.Path.GetExtension(filePath)

        Dim fileName As String

        fileName = baseName & extName

        '-----------------------------------------------------
        '  ファイル名に使用出来ない文字を定義
        '-----------------------------------------------------
        Dim invalidChars() As Char = System.IO.Path.GetInvalidFileNameChars()

        Dim pos As Integer
        Dim ch As String

        For pos = 0 To fileName.Length - 1

            ch = fileName.Substring(pos, 1)

            If 0 <= ch.IndexOfAny(invalidChars) Then     '使用出来ない文字があるかチェック
                If ch = ":" Then
                    MsgBox("ファイル名に使用できない文字が使われています。[" & ch & "]  pt= " & pos & "         " & fileName)

                    Return False
                End If

                MsgBox("ファイル名に使用できない文字が使われています。[" & ch & "]  pt= " & pos & "         " & fileName)

                Return False

            End If
        Next

        Return True

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : ２文字ならんだ \\ を、\ にする（先頭は除く）
    '-------------------------------------------------------------------------------------------------
    Public Function CollapseDoubleBackslash(ByVal fullPath As String) As String

        ' Starts searching at the second character so the leading '\\' of a UNC path survives, and
        ' removes one backslash from each doubled pair until none is left. 'C:\\a\\\b' becomes
        ' 'C:\a\b', and '\\\srv' becomes '\\srv' because the pair starting at the second character
        ' is collapsed.
        Dim pos As Integer

        pos = InStr(2, fullPath, "\\")
        Do Until pos = 0

            ' Left keeps everything before the pair and Right keeps everything from its second
            ' backslash on, so each pass removes exactly one character.
            fullPath = Left(fullPath, pos - 1) & Right(fullPath, Len(fullPath) - pos)

            pos = InStr(2, fullPath, "\\")
        Loop

        Return fullPath

    End Function

    ''' <summary>
    ''' Only collapses doubled backslashes; '..', letter case and forward slashes are left as they
    ''' are.
    ''' </summary>
    Public Function NormalizePath(ByVal fullPath As String) As String

        Return CollapseDoubleBackslash(fullPath)

    End Function


    ''' <summary>
    ''' Passes fullPath and the base folder, after _helper.atStrRightIsDell with a backslash, to
    ''' _helper.atStrLeftIsDell and returns that result; no text is joined here.
    ''' </summary>
    Public Function JoinWithBase(ByVal fullPath As String, ByVal baseFolder As String) As String

        Dim result As String = ""

        baseFolder = _helper.atStrRightIsDell(baseFolder, "\")

        result = _helper.atStrLeftIsDell(fullPath, baseFolder)

        Return result
    End Function


    '-------------------------------------------------------------------------------------------------
    '  機能    : フルパス・フォルダーを分解し、配列に格納
    '-------------------------------------------------------------------------------------------------
    Public Function SplitPath(ByVal fullPath As String) As String()

        ' A leading '\\' is removed through the helper before splitting, so a UNC server name
        ' becomes the first element, and the trailing separator goes through atStrRightIsDell. VB
        ' Split then breaks at every backslash, so doubled separators leave empty elements and an
        ' empty input gives one empty string.
        fullPath = fullPath.Trim
        If _helper.atStrLeft(fullPath, 2) = "\\" Then
            fullPath = _helper.atStrLeftDell(fullPath, 2)
        End If

        fullPath = _helper.atStrRightIsDell(fullPath, "\")

        Dim String_Array() As String = Nothing
        String_Array = Split(fullPath, "\")

        Return String_Array

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : 親フォルダーを返す
    '-------------------------------------------------------------------------------------------------
    Public Function GetParentFolder(ByVal fullFolder As String) As String

        ' Cuts at the last backslash and drops it: 'C:\a\b' gives 'C:\a', and 'C:\a' gives 'C:'
        ' with no backslash. With no backslash, the text up to and including the last colon is
        ' returned, so 'C:' stays 'C:'. A name with neither character gives ''.
        Dim left_pos As Integer
        Dim myParent As String
        Dim delimita1 As String

        myParent = ""

        Try

            fullFolder = _helper.atStrRightIsDell(fullFolder, "\")
            delimita1 = "\"     'フォルダの区切り文字

            '  一番右の ”\” or “:” を取得する
            left_pos = fullFolder.LastIndexOf(delimita1)

            If left_pos < 0 Then
                left_pos = fullFolder.LastIndexOf(":")
                If left_pos < 0 Then
                    Return ""
                End If

                myParent = fullFolder.Substring(0, left_pos + 1)

                Return myParent

            End If
            myParent = fullFolder.Substring(0, left_pos)

            Return myParent

        Catch ex As Exception
            MessageBox.Show("Error on GetParentFolder" & vbNewLine & vbNewLine _
                            & "pFullFolder=" & fullFolder _
                            & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : 最後のフォルダー名のみ
    '-------------------------------------------------------------------------------------------------
    Public Function GetLastFolderName(ByVal fullFolder As String) As String

        ' With a backslash present, the slice from the last backslash onward is taken, so 'C:\a\b'
        ' yields '\b' before the helper calls. With none, text holding a colon past its first
        ' character, or starting with '\\', is returned as it is, and anything else gets a leading
        ' backslash through atStrLeftIsAdd.
        Dim left_pos As Integer

        Dim myTop As String
        myTop = ""

        fullFolder = _helper.atStrRightIsDell(fullFolder, "\")

        '  一番右の ”\” を取得する
        left_pos = fullFolder.LastIndexOf("\")

        If left_pos < 0 Then

            myTop = _helper.atStrRightIsDell(fullFolder, "\")

            If myTop.IndexOf(":") > 0 Or _helper.atStrLeft(myTop, 2) = "\\" Then
            Else
                myTop = _helper.atStrLeftIsAdd(myTop, "\")
            End If

            Return myTop
        End If

        myTop = fullFolder.Substring(left_pos, fullFolder.Length - left_pos)

        myTop = _helper.atStrRightIsDell(myTop, "\")

        myTop = _helper.atStrLeftIsAdd(myTop, "\")

        Return myTop

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : 基準パスからの相対パスを返す
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0:  対象パス
    '                1:  基準パス（省略時は実行ファイル）
    '           ret  相対パス
    '-------------------------------------------------------------------------------------------------
    Public Function GetRelativePath(ByVal targetPath As String, Optional ByVal basePath As String = "") As String


        ' Splits both paths at backslashes and compares segments from the left without regard to
        ' case. The last segment of basePath is treated as a file name, which fits the default of
        ' the executable path. If the first segments differ, targetPath is returned unchanged.
        Dim pa1, pa2 As Integer
        pa1 = 0
        Dim pSplit1(), pSplit2() As String

        Dim list_cnt1, list_cnt2 As Integer
        Dim pHitPoint As Integer
        pHitPoint = -1
        Dim myRelative As String
        myRelative = ""

        targetPath = targetPath.Trim

        basePath = basePath.Trim

        If basePath.Trim = "" Then

            basePath = Application.ExecutablePath

        End If

        pSplit1 = Split(targetPath, "\")
        pSplit2 = Split(basePath, "\")

        list_cnt1 = pSplit1.Length
        list_cnt2 = pSplit2.Length

        pa1 = 0
        pHitPoint = -1
        ' When a mismatch stops the loop, pHitPoint is the index of the last matching segment.
        ' When the shorter path runs out without a mismatch, it is one less than that, because the
        ' match branch also stores pa1 - 1. A single matching segment therefore leaves -1 and
        ' returns targetPath.
        Do While (pa1 < list_cnt1) And (pa1 < list_cnt2)
            If pSplit1(pa1).ToUpper <> pSplit2(pa1).ToUpper Then
                pHitPoint = pa1 - 1
                Exit Do
            Else
                '  一致している場合
                pHitPoint = pa1 - 1
            End If
            pa1 = pa1 + 1
        Loop

        If pHitPoint < 0 Then

            Return targetPath

        End If

        ' Worked example: target C:\app\data\x.txt and base C:\app\bin\a.exe match on 'C:' and
        ' 'app', so pHitPoint is 1. One '..\' is added for 'bin', then 'data' and 'x.txt' follow,
        ' giving '..\data\x.txt'.
        For pa2 = pHitPoint + 1 To list_cnt2 - 2
            myRelative = myRelative & "..\"
        Next

        For pa2 = pHitPoint + 1 To list_cnt1 - 1
            If pa2 <> pHitPoint + 1 Then
                myRelative = myRelative & "\"
            End If
            myRelative = myRelative & pSplit1(pa2)
        Next

        Return myRelative

    End Function
    '-------------------------------------------------------------------------------------------------
    '  機能    : パスを変更しないで　ファイル名（拡張子以外）を短くする
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0:  対象文字列
    '                    1: 取り除く側（"後" = 後ろを取り除く）
    '                    2: 文字数
    '            ret  変換後の文字列
    '-------------------------------------------------------------------------------------------------
    Public Function TrimFileName(ByVal filePath As String, ByVal side As String, ByVal length As Integer) As String

        ' Removes length characters from the base name, from the end when side is '後' and from the
        ' front otherwise, and keeps folder and extension. 'abcdefghij' with 3 gives 'abcdefg' or
        ' 'defghij'. A base name no longer than length is kept whole. The folder is rejoined with
        ' a backslash, so a bare file name comes back starting with '\'.
        Dim pdir, ffile, pext As String

        pdir = System.IO.Path.GetDirectoryName(filePath)

        ffile = System.IO.Path.GetFileNameWithoutExtension(filePath)
        pext = System.IO.Path.GetExtension(filePath)

        Dim wkhed As String

        If ffile.Length <= length Then
            wkhed = ffile
        ElseIf side.Trim = "後" Then
            wkhed = ffile.Substring(0, ffile.Length - length)
        Else
            wkhed = ffile.Substring(length, ffile.Length - length)
        End If

        Return pdir & "\" & wkhed & pext

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : 基準フォルダ以降のパスを、１つのファイル名に変換する
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0:  対象文字列
    '                1:  取り除く基準フォルダ
    '           ret  変換後の文字列　（変換できない場合は ""）
    '-------------------------------------------------------------------------------------------------
    Public Function EncodeFolderName(ByVal filePath As String, ByVal baseFolder As String) As String
        ' Folds the part of filePath below baseFolder into one file name. The base must match the
        ' start of the path without regard to case; colons become ColonSubstitute and backslashes
        ' PathSeparatorSubstitute. Base 'D:\src' and path 'D:\src\a\b.txt' give '~!a~!b.txt',
        ' since the backslash after the base is kept. A path outside the base gives ''.
        Dim wkwk As Integer
        Dim ss1 As String = ""

        wkwk = InStr(UCase(filePath), UCase(baseFolder))

        If wkwk <> 1 Then
            Return ""
        End If

        ' A path that already holds the substitute would decode into extra folders, so it is
        ' rejected with a message and ''.
        wkwk = InStr(UCase(filePath), UCase(PathSeparatorSubstitute), vbBinaryCompare)

        If wkwk > 0 Then
            MsgBox("【エラー】" & vbNewLine & vbNewLine _
                    & "ファイル名に区切り文字と同じ文字が使われているので、変換できません。" _
                    & vbNewLine & vbNewLine _
                    & "ファイル名＝" & filePath & vbNewLine & "区切り文字=" & PathSeparatorSubstitute _
                    , MsgBoxStyle.Critical)

            Return ""

        End If

        ' With an empty base, InStr reports a match at position 1, so the whole path is folded,
        ' drive colon included.
        If baseFolder <> "" Then
            ss1 = Mid(filePath, Len(baseFolder) + 1, Len(filePath) - Len(baseFolder) + 1)
        Else
            ss1 = filePath
        End If

        '　ファイル名文字列置換
        ss1 = ss1.Replace(":", ColonSubstitute)
        ss1 = ss1.Replace("\", PathSeparatorSubstitute)

        Return ss1

    End Function
    '-------------------------------------------------------------------------------------------------
    '  機能    : 変換したファイル名を、フォルダー付きのパスに戻す
    '-------------------------------------------------------------------------------------------------
    Public Function DecodeFolderName(ByVal encodedName As String, ByVal baseFolder As String) As String
        ' Turns each separator substitute back into a backslash and places the result under
        ' baseFolder with one more backslash. '~!a~!b.txt' under 'E:\out' becomes
        ' 'E:\out\\a\b.txt'. ColonSubstitute is not reversed here.
        Dim ss1 As String = ""

        encodedName = encodedName.Replace(PathSeparatorSubstitute, "\")

        ss1 = baseFolder & "\" & encodedName

        Return ss1

    End Function
    '-------------------------------------------------------------------------------------------------
    '  機能    : 先頭のフォルダ部分を取り除く
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0:  対象文字列
    '                1:  取り除く文字列
    '           ret  取り除いた後の文字列　（先頭が一致しない場合は ""）
    '-------------------------------------------------------------------------------------------------
    Public Function RemovePrefix(ByVal filePath As String, ByVal prefix As String) As String

        ' Returns filePath without prefix and without the one character after it, normally the
        ' separator: 'D:\src\a.txt' with 'D:\src' gives 'a.txt'. The prefix must match the start
        ' without regard to case, otherwise ''. An empty prefix matches and drops the first
        ' character.
        Dim wkwk As Integer
        Dim wks5, ss1 As String

        ss1 = ""

        wks5 = ""

        wkwk = InStr(UCase(filePath), UCase(prefix))

        If wkwk = 1 Then
            wks5 = Mid(filePath, Len(prefix) + 2, Len(filePath) - Len(prefix) + 1)
            ss1 = wks5
        End If

        Return ss1

    End Function
    '-------------------------------------------------------------------------------------------------
    '  機能    : フルパスの、”ファイル名部”に　"_000" を付ける
    '-------------------------------------------------------------------------------------------------
    Public Function AppendIndexSuffix(ByVal filePath As String, ByVal index As Integer) As String

        ' Inserts '_' and the three-digit FormatIndex number between base name and extension, the
        ' same naming RotateFileHistory uses; 'C:\d\log.txt' with 3 gives 'C:\d\log_003.txt'.
        Dim dirName, baseName, extName As String

        dirName = System.IO.Path.GetDirectoryName(filePath)
        baseName = System.IO.Path.GetFileNameWithoutExtension(filePath)
        extName = System.IO.Path.GetExtension(filePath)

        Return dirName & "\" & baseName & "_" & FormatIndex(index) & extName

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : パスの種類を返す
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   対象文字列
    '            ret  -1:  not exist    -2:  Error 1:  file    2: dir
    '-------------------------------------------------------------------------------------------------
    Public Function GetPathType(ByVal targetPath As String) As Integer
        ' The file test runs before the directory test; -1 means neither exists, and -2 is
        ' returned only if one of the checks throws.
        Try
            If System.IO.File.Exists(targetPath) Then
                Return 1
            ElseIf System.IO.Directory.Exists(targetPath) Then
                Return 2
            End If

            Return -1
        Catch ex As Exception
            Return -2
        End Try

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : 他で開かれているかのチェック
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   対象ファイル
    '            ret  True: 開かれている   False: 開かれていない、又は、存在しない
    '-------------------------------------------------------------------------------------------------
    Public Function IsFileLocked(ByVal filePath As String) As Boolean

        ' Tries to open the file through the VB file-number API with OpenShare.LockReadWrite,
        ' which cannot succeed while another handle has the file open. Any failure, denied access
        ' included, is reported as locked. A missing file is reported as not locked.
        If File.Exists(filePath) Then
        Else
            Return False
        End If

        Dim fileNo As Integer

        Try
            fileNo = FreeFile()
            FileOpen(fileNo, filePath, OpenMode.Input, , OpenShare.LockReadWrite)

            FileClose(fileNo)

            Return False

        Catch ex As Exception
            Return True

        End Try

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : Log File の世代毎の保管（サイズ超過時）
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0: Fullpath FileName
    '                    1: このサイズ（KB）を超えたら保管する
    '                    2: 保管世代数
    '-------------------------------------------------------------------------------------------------
    Public Sub ArchiveLargeFile(ByVal filePath As String, Optional ByVal maxSizeKb As Integer = 100, Optional ByVal generations As Integer = 3)
        ' The size is taken in whole KB by integer division and must exceed maxSizeKb. With the
        ' default 100, a 102,400-byte file (100 KB) is left alone, and a 103,424-byte file (101
        ' KB) is rotated into 3 generations. If the size cannot be read, nothing happens.
        Dim sizeKb As Integer
        sizeKb = 0
        If File.Exists(filePath) Then
            Try
                Dim fiTrg As New System.IO.FileInfo(filePath)
                sizeKb = CInt(fiTrg.Length \ 1024)      '（KB）
                fiTrg = Nothing
            Catch ex As Exception
                Exit Sub
            End Try

            If sizeKb > maxSizeKb Then
                ArchiveFile(filePath, generations)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Identical to ArchiveFile: both rotate without the open-file check and discard the Boolean
    ''' result, so a failed rotation goes unnoticed.
    ''' </summary>
    Public Sub ArchiveFileSilently(ByVal filePath As String, ByVal generations As Integer)
        Dim ff As Boolean
        ff = RotateFileHistory(filePath, generations, False)

    End Sub
    ''' <summary>
    ''' The list, compare and OpenWithLog routines call this before appending. Rotation moves the
    ''' current file to _001, so the appends that follow start a new, empty file.
    ''' </summary>
    Public Sub ArchiveFile(ByVal filePath As String, ByVal generations As Integer)
        Dim ff As Boolean
        ff = RotateFileHistory(filePath, generations, False)

    End Sub
    '-------------------------------------------------------------------------------------------------
    '  機能    : Log File の世代毎の保管
    '-------------------------------------------------------------------------------------------------
    '  Note    : 古いファイルは削除し、他は世代名に変更する
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0: Fullpath FileName
    '                    1: 保管世代数　999以下　（0: 元を削除）
    '                    2: 開かれていないかチェックする
    '            ret  True: 成功  False: 失敗
    '-------------------------------------------------------------------------------------------------
    Public Function RotateFileHistory(ByVal filePath As String, ByVal generations As Integer _
                                                               , Optional ByVal checkOpen As Boolean = True) As Boolean
        ' Keeps up to generations numbered copies named base_001.ext to base_NNN.ext beside the
        ' file, with _001 the newest. The folder is created even when the file is absent, and a
        ' missing file counts as success. Returns False when generations is outside 0 to 999, when
        ' the user declines, or when a delete or rename throws.
        Dim pw1 As Integer

        Dim awk2, awk3 As String
        awk2 = ""
        awk3 = ""
        pw1 = 0

        '-----------------------------------------------------
        '  世代指定　999世代限界
        '-----------------------------------------------------
        If generations > 999 Or generations < 0 Then
            Return False
        End If

        Dim fs1, fs2, fs3 As String

        fs1 = System.IO.Path.GetDirectoryName(filePath)
        fs2 = System.IO.Path.GetFileNameWithoutExtension(filePath)
        fs3 = System.IO.Path.GetExtension(filePath)
        System.IO.Directory.CreateDirectory(fs1)

        '-----------------------------------------------------
        '  メイン　Fileが存在しなければ、終了
        '-----------------------------------------------------
        If (File.Exists(filePath)) Then
        Else
            Return True
        End If

        If checkOpen = True Then
            '-----------------------------------------------------
            '  Write 中であれば、開いてるはずなので、チェックする
            '-----------------------------------------------------
            Dim flg01 As Boolean
            Dim answer As Integer
            flg01 = True
            pw1 = 0
            ' Checks up to three times. Each time the file is locked the user is asked: Yes (6)
            ' checks again, and any other answer returns False. If the file is still locked after
            ' the third check, flg01 stays True and the rotation is abandoned.
            Do
                If IsFileLocked(filePath) Then
                    answer = MessageBox.Show("出力先ファイルが" & vbNewLine _
                        & "開かれたままに、なっている可能性があります。" & vbNewLine _
                        & vbNewLine _
                        & "終了、又は、閉じて下さい。" & vbNewLine _
                        & vbNewLine _
                        & "File= " & fs2 & fs3 _
                        , "エラーメッセージ", MessageBoxButtons.YesNo, MessageBoxIcon.Error)

                    If answer <> 6 Then
                        Return False
                    End If
                Else
                    flg01 = False
                    Exit Do
                End If
                pw1 = pw1 + 1
            Loop While pw1 <= 2

            If flg01 = True Then
                Return False
            End If

        End If

        Try

            ' Deletes slot generations and up to 20 slots above it, capped at 999, which clears
            ' leftovers from a larger earlier setting. With 3 generations it removes _023 down to
            ' _003, renames _002 to _003 and _001 to _002, and finally moves the file to _001.
            For pw1 = Math.Min(generations + 20, 999) To generations Step -1
                awk2 = fs1 & "\" & fs2 & "_" & FormatIndex(pw1) & fs3
                If File.Exists(awk2) Then
                    File.Delete(awk2)
                End If
            Next

            ' Renaming has to run from the highest slot down; going upward would target a slot
            ' whose file has not been moved yet.
            For pw1 = generations - 1 To 1 Step -1

                awk2 = fs1 & "\" & fs2 & "_" & FormatIndex(pw1) & fs3

                awk3 = fs1 & "\" & fs2 & "_" & FormatIndex(pw1 + 1) & fs3

                If File.Exists(awk2) Then
                    Rename(awk2, awk3)
                End If
            Next

            If generations > 0 Then
                awk2 = filePath
                awk3 = fs1 & "\" & fs2 & "_" & FormatIndex(1) & fs3
                If File.Exists(awk2) Then
                    System.IO.File.Move(awk2, awk3)
                End If
                Return True
            Else
                '0世代の場合は、元を削除して、終了
                If File.Exists(filePath) Then
                    File.Delete(filePath)
                End If

                Return True

            End If

        Catch ex As Exception
            Return False
        End Try

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : 世代番号の文字列を返す関数   ”001 ~ 999”
    '-------------------------------------------------------------------------------------------------
    Private Function FormatIndex(ByVal index As Integer) As String

        ' Pads to three digits by keeping the last three characters: 7 gives '007' and 1234 gives
        ' '234', which is why the generation routines cap numbers at 999.
        Return Right("000" & Trim(Str(index)), 3)
    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : ファイルの履歴を１世代戻す
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0: file full path
    '               : 1: ファイルの保管数
    '               : 2: True: 元ファイルを削除してから戻す
    '            ret  1: 成功  -1: 削除に失敗した
    '-------------------------------------------------------------------------------------------------
    Public Function RestoreFileHistory(ByVal filePath As String, ByVal generations As Integer, Optional ByVal deleteCurrent As Boolean = True) As String

        ' Undoes one rotation: the current file is removed, _001 becomes the file, and each _n
        ' moves down to _(n-1) for n from 2 to generations. With deleteCurrent False, the current
        ' file is removed only when _001 exists, so without history the file is kept. The declared
        ' return type is String, so callers receive the 1 and -1 codes as text.
        Dim pp1, pp2 As String
        pp2 = ""
        pp1 = ""

        Dim dirName, baseName, extName As String

        dirName = System.IO.Path.GetDirectoryName(filePath)
        baseName = System.IO.Path.GetFileNameWithoutExtension(filePath)
        extName = System.IO.Path.GetExtension(filePath)

        pp1 = dirName & "\" & baseName & "_" & FormatIndex(1) & extName

        If deleteCurrent = True Then
            If File.Exists(filePath) Then
                Try
                    File.Delete(filePath)
                Catch ex As Exception
                    MessageBox.Show("atファイル履歴戻し 失敗" & vbNewLine & vbNewLine _
                                    & "指定されたファイルの削除に失敗しました。" _
                                    & vbNewLine & vbNewLine _
                                    & "File=" & filePath _
                                    , "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return -1
                End Try
            End If
        Else
            If File.Exists(pp1) Then    '  _001　が存在する　かつ　本体も存在する
                If File.Exists(filePath) Then
                    Try
                        File.Delete(filePath)
                    Catch ex As Exception
                        MessageBox.Show("atファイル履歴戻し 失敗" & vbNewLine & vbNewLine _
                                    & "指定されたファイルの削除に失敗しました。" _
                                    & vbNewLine & vbNewLine _
                                    & "File=" & filePath _
                                        , "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return -1
                    End Try
                End If
            End If
        End If

        pp2 = filePath
        pp1 = dirName & "\" & baseName & "_" & FormatIndex(1) & extName
        If File.Exists(pp1) Then
            Try
                File.Move(pp1, pp2)
            Catch ex As Exception
                'エラーが発生した時の処理
                MessageBox.Show("atファイル履歴戻し 失敗" & vbNewLine & vbNewLine & "履歴ファイルの戻しに失敗しました。" _
                                & vbNewLine & vbNewLine & "File=" & pp1 & vbNewLine & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End Try
        End If

        Dim pa1 As Integer
        ' Moving upward from 2 works because each target slot was emptied by the previous move; a
        ' missing slot is skipped, so gaps in the history remain gaps.
        For pa1 = 2 To generations
            pp2 = dirName & "\" & baseName & "_" & FormatIndex(pa1 - 1) & extName
            pp1 = dirName & "\" & baseName & "_" & FormatIndex(pa1) & extName

            If File.Exists(pp1) Then      ' 該当世代が、無い場合のチェック
                Try
                    File.Move(pp1, pp2)
                Catch ex As Exception
                    'エラーが発生した時の処理
                    MessageBox.Show("atファイル履歴戻し 失敗" & vbNewLine & vbNewLine & "履歴ファイルの戻しに失敗しました。" _
                                    & vbNewLine & vbNewLine & "File=" & pp1 & vbNewLine & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return -1
                End Try
            End If
        Next pa1

        Return 1

    End Function
    '-------------------------------------------------------------------------------------------------
    '  機能    : ファイルの世代毎の保管（拡張子の後ろに "_000" を付ける）
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0: file full path
    '               : 1: ファイルの保管数　1～999
    '               : 2: 開かれていないかチェックする
    '            ret  True: 成功  False: 失敗
    '-------------------------------------------------------------------------------------------------
    Public Function RotateFileHistoryChecked(ByVal filePath As String, ByVal generations As Integer, Optional ByVal checkOpen As Boolean = True) As Boolean

        ' Rotates like RotateFileHistory, but the number goes after the extension, as in
        ' 'data.csv_001', and at least one generation is required. An open file is reported once
        ' with a message and returns False, with no Yes/No retry loop.
        Dim awkAtn As String = ""
        Dim pawk2 As String = ""
        Dim pawkInt As Integer = 0

        If (generations > 999) Or (generations < 1) Then
            Return False
        End If

        Dim dirName, baseName, extName As String
        dirName = System.IO.Path.GetDirectoryName(filePath)
        baseName = System.IO.Path.GetFileNameWithoutExtension(filePath)
        extName = System.IO.Path.GetExtension(filePath)
        System.IO.Directory.CreateDirectory(dirName)

        '-----------------------------------------------------
        '  メイン　Fileが存在しなければ、終了
        '-----------------------------------------------------
        If (File.Exists(filePath)) Then
        Else
            Return True
        End If


        If checkOpen = True Then
            '-----------------------------------------------------
            '  Write 中であれば、開いてるはずなので、チェックする
            '-----------------------------------------------------
            If IsFileLocked(filePath) Then
                MsgBox("出力先ファイル名と同じファイルが" & vbNewLine _
                                 & "開かれているままに、なっている可能性があります。" & vbNewLine _
                                 & vbNewLine & "エクセルファイルを閉じて下さい。" & vbNewLine _
                                 & vbNewLine & "ファイル名=" & filePath, MsgBoxStyle.Critical)
                Return False
            End If
        End If

        Try

            '-----------------------------------------------------
            '  保管世代数 より　古いファイルを削除
            '-----------------------------------------------------
            For pawkInt = Math.Min(generations + 20, 999) To generations Step -1
                awkAtn = dirName & "\" & baseName & extName & "_" & FormatIndex(pawkInt)

                If File.Exists(awkAtn) Then
                    File.Delete(awkAtn)
                End If
            Next

            For pawkInt = generations - 1 To 1 Step -1

                awkAtn = dirName & "\" & baseName & extName & "_" & FormatIndex(pawkInt)

                pawk2 = dirName & "\" & baseName & extName & "_" & FormatIndex(pawkInt + 1)

                If File.Exists(awkAtn) Then
                    Rename(awkAtn, pawk2)
                End If
            Next

            awkAtn = filePath
            pawk2 = dirName & "\" & baseName & extName & "_" & FormatIndex(1)

            If File.Exists(awkAtn) Then
                File.Move(awkAtn, pawk2)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    '-------------------------------------------------------------------------------------------------
    '  機能    : 日付に基づき、古いファイルを削除する。
    '-------------------------------------------------------------------------------------------------
    '  引数    : in   0: folder full path
    '               : 1: 保管日数
    '               : 2: ファイルマスク
    '            ret  削除件数  -1: エラー
    '-------------------------------------------------------------------------------------------------
    Public Function DeleteOldFiles(ByVal folder As String, ByVal keepDays As Integer _
                                           , Optional ByVal mask As String = "*.*") As Integer

        ' Deletes, in folder and all subfolders, every file matching mask whose last-write day is
        ' on or before the calendar day of now minus keepDays. DateDiff with DateInterval.Day
        ' counts day boundaries, so with keepDays 7 a file written late on the cutoff day is
        ' removed even though less than seven full days have passed.
        Dim ret, mywk1, file_cnt As Integer
        ret = 0
        Dim filelist1() As String = {}
        file_cnt = 0

        Dim myspan As New System.TimeSpan(keepDays, 0, 0, 0)

        Dim mytoday As Date = Date.Now - myspan

        Dim awklats As Date

        Try
            ' A folder that cannot be listed returns 0, the same as finding nothing. Only a
            ' failure while reading dates or deleting returns -1, and by then earlier deletions
            ' have already happened.
            filelist1 = System.IO.Directory.GetFiles(folder, mask, SearchOption.AllDirectories)
        Catch ex2 As Exception
            Return 0
        End Try

        Try
            file_cnt = 0
            For mywk1 = 0 To filelist1.Length - 1
                awklats = System.IO.File.GetLastWriteTime(filelist1(mywk1))
                ret = DateDiff(DateInterval.Day, awklats, mytoday)
                If ret >= 0 Then
                    If File.Exists(filelist1(mywk1)) Then
                        File.Delete(filelist1(mywk1))
                    End If
                    ' The count rises even when the file vanished before the delete.
                    file_cnt = file_cnt + 1
                End If
            Next
        Catch ex2 As Exception
            Return -1
        End Try


        Return file_cnt

    End Function

    '--------------------------------------------------------------------------
    '   機能    : 雛形ファイルを、作業フォルダーへ コピーする
    '--------------------------------------------------------------------------
    '   params  :  templatePath     [ in] 元（フルパス）
    '           :  destination      [ in] 先（フォルダ、又は、フルパス）
    '   return  :  コピー先のフルパス　（失敗時は ""）
    '--------------------------------------------------------------------------
    Public Function CopyTemplateToWorkFolder(ByVal templatePath As String, ByVal destination As String) As String

        ' Treats destination as a folder when it ends with a backslash or has no extension, and
        ' then uses the template's own name under it; template 'C:\t\form.dat' with 'D:\work'
        ' gives 'D:\work\form.dat'. Otherwise destination is the full target path. An existing
        ' target is returned without copying, so the template never overwrites a working copy
        ' here.
        Dim retstr As String
        retstr = ""

        Dim destsmode As Boolean = False
        Dim destsuffix As String

        If _helper.atStrRight(destination, 1) = "\" Then
            destination = _helper.atStrRightIsDell(destination, "\")
            destsmode = True
        End If

        If System.IO.Path.GetExtension(destination) = "" Then
            destsmode = True
        End If

        If destsmode = True Then
            Dim destprefix As String
            destprefix = System.IO.Path.GetFileNameWithoutExtension(templatePath)
            destsuffix = System.IO.Path.GetExtension(templatePath)
            retstr = destination & "\" & destprefix & destsuffix
        Else
            retstr = destination
        End If


        If System.IO.File.Exists(retstr) Then
            Return retstr
        End If

        Dim PostDirectory As String
        PostDirectory = IO.Path.GetDirectoryName(retstr)
        IO.Directory.CreateDirectory(PostDirectory)

        Try
            System.IO.File.Copy(templatePath, retstr)
            Return retstr
        Catch ex As Exception
            MsgBox("雛形ファイルの作業フォルタへの移動に失敗しました。 on at作業ファイル作成" & vbNewLine _
                            & "Fm=" & templatePath & vbNewLine _
                            & "To=" & destination & vbNewLine _
                            & ex.Message)
            Return ""
        End Try

    End Function


    '-------------------------------------------------------------------------
    '   機能    : 指定フォルダが存在するドライブを探す（C～W）
    '   戻値    : ドライブレター　（見つからない場合は ""）
    '-------------------------------------------------------------------------
    Public Function FindDriveWithFolder(ByVal folderName As String) As String
        ' Tries drive letters C through W in order, comparing letters as strings until 'X' is
        ' reached. Returns the first letter whose root holds folderName, with no colon or
        ' backslash.
        Dim posAlpha As String = ""

        posAlpha = "C"

        Do Until posAlpha >= "X"
            Dim candidate As String = posAlpha & ":\" & folderName
            If System.IO.Directory.Exists(candidate) = True Then
                Return posAlpha
            End If
            posAlpha = Chr(Asc(posAlpha) + 1)
        Loop

        Return ""
    End Function

    '-------------------------------------------------------------------------
    '   機能    : 指定ファイルが存在するドライブを探す（C～Z）
    '   戻値    : ドライブレター　（見つからない場合は ""）
    '-------------------------------------------------------------------------
    Public Function FindDriveWithFile(ByVal folderName As String, ByVal fileName As String) As String
        ' Scans character codes 67 to 90, C through Z, for folderName\fileName under each root
        ' with doubled backslashes collapsed. Returns the letter alone, or '' when no drive has
        ' the file or folderName is blank.
        If folderName.Trim = "" Then
            Return ""
        End If

        Dim posAlpha As String

        Dim i As Integer = 67
        Do
            posAlpha = Chr(i)

            Dim candidate As String
            candidate = NormalizePath(posAlpha & ":\" & folderName & "\" & fileName)

            If System.IO.File.Exists(candidate) Then
                Return posAlpha
            End If

            i = i + 1
        Loop While i <= 90

        Return ""
    End Function


    '-------------------------------------------------------------------------
    '   機能    : フォルダ（又は、ファイルを含むフォルダ）を探す
    '   Parameters  :   0   フォルダ名
    '               :   1   ファイル名（"" の場合はフォルダのみで探す）
    '               :   2   True: 実行フォルダを最初に探す
    '   Return      :   見つかったフォルダ　（見つからない場合は ""）
    '-------------------------------------------------------------------------
    Public Function FindFolderPath(ByVal folderName As String, ByVal fileName As String _
                            , Optional ByVal searchStartupFirst As Boolean = False) As String

        ' Search order: the startup folder when searchStartupFirst is True, the root of the
        ' startup path's drive, roots C through Z, roaming AppData, then Documents. A blank
        ' fileName looks for the folder itself; otherwise the folder must contain the file, and
        ' the folder path is returned. On Error with Resume Next sends any exception on to the
        ' next statement.
        Dim i As Integer
        Dim candidatePath As String

        Dim driveLetter As String = ""

        On Error GoTo L0

        FindFolderPath = ""

        fileName = fileName.Trim

        If searchStartupFirst = True Then
            Dim startupFolder As String
            startupFolder = Application.StartupPath

            If fileName = "" Then
                candidatePath = NormalizePath(startupFolder & "\" & folderName)
                If System.IO.Directory.Exists(candidatePath) Then
                    FindFolderPath = candidatePath
                    Exit Function
                End If

            Else
                candidatePath = NormalizePath(startupFolder & "\" & folderName & "\" & fileName)
                If System.IO.File.Exists(candidatePath) Then
                    FindFolderPath = NormalizePath(startupFolder & "\" & folderName)
                    Exit Function
                End If

            End If
        End If

        Dim startupPath As String
        startupPath = Application.StartupPath
        ' The startup path is split at ':' through _helper.atStrSpritLeft, and only a
        ' one-character result is used as a drive letter.
        driveLetter = _helper.atStrSpritLeft(startupPath, ":")

        If driveLetter.Length = 1 Then
            Dim driveRoot As String
            driveRoot = driveLetter & ":"

            If fileName = "" Then
                candidatePath = NormalizePath(driveRoot & "\" & folderName)
                If System.IO.Directory.Exists(candidatePath) Then
                    FindFolderPath = candidatePath
                    Exit Function
                End If
            Else

                candidatePath = NormalizePath(driveRoot & "\" & folderName & "\" & fileName)
                If System.IO.File.Exists(candidatePath) Then
                    FindFolderPath = NormalizePath(driveRoot & "\" & folderName)
                    Exit Function
                End If
            End If
        End If

        For i = Asc("C") To Asc("Z")

            Dim drivePath As String
            drivePath = Chr(i) & ":"

            If fileName = "" Then
                candidatePath = NormalizePath(drivePath & "\" & folderName)
                If System.IO.Directory.Exists(candidatePath) Then
                    FindFolderPath = candidatePath

                    Exit Function
                End If
            Else
                candidatePath = NormalizePath(drivePath & "\" & folderName & "\" & fileName)
                If System.IO.File.Exists(candidatePath) Then
                    FindFolderPath = NormalizePath(drivePath & "\" & folderName)
                    Exit Function
                End If
            End If

        Next

        Dim searchFolder As String

        searchFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        If Trim(searchFolder) <> "" Then
            If fileName = "" Then
                candidatePath = NormalizePath(searchFolder & "\" & folderName)
                If System.IO.Directory.Exists(candidatePath) Then
                    FindFolderPath = candidatePath

                    Exit Function
                End If
            Else
                candidatePath = NormalizePath(searchFolder & "\" & folderName & "\" & fileName)
                If System.IO.File.Exists(candidatePath) Then
                    FindFolderPath = NormalizePath(searchFolder & "\" & folderName)
                    Exit Function
                End If
            End If
        End If

        searchFolder = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        If Trim(searchFolder) <> "" Then
            If fileName = "" Then
                candidatePath = NormalizePath(searchFolder & "\" & folderName)
                If System.IO.Directory.Exists(candidatePath) Then
                    FindFolderPath = candidatePath

                    Exit Function
                End If
            Else
                candidatePath = NormalizePath(searchFolder & "\" & folderName & "\" & fileName)
                If System.IO.File.Exists(candidatePath) Then
                    FindFolderPath = NormalizePath(searchFolder & "\" & folderName)
                    Exit Function
                End If
            End If
        End If

        ' Final fallback: with no fileName the application folder is returned. Otherwise it is
        ' returned only if fileName sits directly in it, not under folderName, and '' results if
        ' not.
        FindFolderPath = My.Application.Info.DirectoryPath

        If fileName = "" Then
            Exit Function
        End If

        candidatePath = My.Application.Info.DirectoryPath & "\" & fileName
        If System.IO.File.Exists(candidatePath) Then
            Exit Function
        End If

        FindFolderPath = ""
        Exit Function

L0:
        Resume Next

    End Function

    '-------------------------------------------------------------------------
    '   機能    : 書込み可能なフォルダを返す
    '             指定フォルダに書き込めない場合は、AppData 配下に作成する
    '-------------------------------------------------------------------------
    Public Function ResolveWritablePath(ByVal preferredPath As String, ByVal subFolder As String, Optional ByVal rootName As String = "\At") As String
        ' IsFolderWritable returns 0 for a writable folder, so the preferred folder is used only
        ' then. Otherwise a folder under roaming AppData is created and returned, or '' if that
        ' fails too.
        Dim a1 As String
        a1 = preferredPath

        If IsFolderWritable(a1) = 0 Then
            Return a1
        End If

        Return CreateAppDataSubFolder(subFolder, rootName)

    End Function

    '-------------------------------------------------------------------------
    '   機能    : 書込み可能なフォルダを返す
    '             実行フォルダに書き込めない場合は、AppData 配下に作成する
    '-------------------------------------------------------------------------
    Public Function ResolveWritableStartupPath(ByVal subFolder As String, Optional ByVal rootName As String = "\At") As String
        ' Applies the same rule with the application's startup folder as the preferred path.
        Dim a1 As String
        a1 = Application.StartupPath

        If IsFolderWritable(a1) = 0 Then
            Return a1
        End If

        Return CreateAppDataSubFolder(subFolder, rootName)

    End Function

    '-------------------------------------------------------------------------
    '   機能    : ログフォルダを決定し、レジストリに記録する
    '-------------------------------------------------------------------------
    Public Function ResolveLogFolder(ByVal subFolder As String, Optional ByVal rootName As String = "\At" _
                            , Optional ByVal reserved As String = "") As String
        ' Records the install folder, the chosen folder and a date in the current user's registry
        ' on every call; the registry result is ignored, so the folder is returned even when
        ' recording failed.
        Dim myRet As Integer
        Dim pvre As String
        pvre = ""
        pvre = ResolveWritableStartupPath(subFolder, rootName)
        myRet = RegisterFolders(pvre)
        Return pvre
    End Function

    '-------------------------------------------------------------------------
    '   機能    : ファイルサイズを返す　（エラー時は 0）
    '-------------------------------------------------------------------------
    Public Function GetFileSize(ByVal filePath As String) As Long
        ' Returns the length in bytes; a missing or unreadable file returns 0, the same as an
        ' empty file.
        Try
            Dim fiTrg As New System.IO.FileInfo(filePath)
            Return fiTrg.Length
        Catch ex As Exception
            Return 0
        End Try
    End Function

    '-------------------------------------------------------------------------
    '   機能    : フォルダサイズを返す
    '-------------------------------------------------------------------------
    Public Function GetFolderSize(ByVal folder As String) As Long

        ' Neither this overload nor the recursive one catches exceptions, so an unreadable
        ' subfolder throws to the caller.
        Dim pn As New System.IO.DirectoryInfo(folder)

        Return GetFolderSize(pn)

    End Function

    '-------------------------------------------------------------------------
    '   機能    : フォルダサイズを返す（サブフォルダを含む）
    '-------------------------------------------------------------------------
    Public Function GetFolderSize(ByVal folder As System.IO.DirectoryInfo) As Long

        ' Sums file lengths depth-first: files directly in the folder first, then each subfolder's
        ' total from a recursive call.
        Dim vc_dirPath As System.IO.DirectoryInfo
        Dim vc_file As System.IO.FileInfo

        Dim size As Long = 0

        'ファイル一覧を取得
        For Each vc_file In folder.GetFiles()
            size = size + vc_file.Length
        Next

        'サブフォルダも再帰して取得
        For Each vc_dirPath In folder.GetDirectories()
            size += GetFolderSize(vc_dirPath)
        Next

        Return size

    End Function


    ''' <summary>
    ''' Converts both comma lists to regex arrays with ignoreCase on. A blank include list becomes
    ''' an empty array, which admits every name that is not excluded.
    ''' </summary>
    Public Function GetFolderSize(ByVal folder As String, ByRef fileCount As Integer, ByVal excludeList As String, ByVal includeList As String _
                        , Optional ByRef messageLabel As Label = Nothing) As Long

        Dim pn As New System.IO.DirectoryInfo(folder)

        Dim excludeMasks() As String

        excludeMasks = Me.WildcardListToRegex(excludeList)

        Dim includeMasks() As String
        includeMasks = Me.WildcardListToRegex(includeList)

        Return Me.GetFolderSize(pn, fileCount, excludeMasks, includeMasks, messageLabel)

    End Function

    '-------------------------------------------------------------------------
    '   機能    : マスクに該当するファイルのサイズと件数を返す（サブフォルダを含む）
    '-------------------------------------------------------------------------
    Public Function GetFolderSize(ByVal folder As System.IO.DirectoryInfo, ByRef fileCount As Integer, ByVal excludeMasks As String() _
                                , ByVal includeMasks As String(), Optional ByRef messageLabel As Label = Nothing) As Long

        ' fileCount is reset and then built up from direct matches plus each subfolder's count,
        ' returned through subCount. Masks are tested against the bare file name. The label is not
        ' passed to the recursive calls.
        Dim vc_dirPath As System.IO.DirectoryInfo
        Dim vc_file As System.IO.FileInfo

        Dim size As Long = 0

        Dim subCount As Integer = 0
        Dim checkedCount As Integer

        checkedCount = 0
        fileCount = 0
        'ファイル一覧を取得
        For Each vc_file In folder.GetFiles()
            checkedCount = checkedCount + 1

            ' MatchesFileMask trims the shared mask arrays in place on every call.
            If Me.MatchesFileMask(vc_file.Name, excludeMasks, includeMasks) = True Then
                size += vc_file.Length

                fileCount = fileCount + 1

            End If

            _helper.atStatusBar("フォルダ調査中 " & fileCount & "/" & checkedCount & "/" & size & ":" & vc_file.FullName, messageLabel)

        Next

        'サブフォルダも再帰して取得
        For Each vc_dirPath In folder.GetDirectories()
            size += GetFolderSize(vc_dirPath, subCount, excludeMasks, includeMasks)
            fileCount = fileCount + subCount
        Next

        Return size

    End Function

    ''' <summary>
    ''' Empties both fields of the slot that CollectFileList has just added, before it fills them.
    ''' </summary>
    Protected Sub ClearTransferItem(ByRef item As FileEntry)
        item.RelativePath = ""       '相対パス
        item.BaseFolder = ""
    End Sub
    '-------------------------------------------------------------------------
    '   機能    : ファイル、フォルダの一覧から、対象ファイルのリストを作る
    '   Parameters  :   0   ファイル、又は、フォルダのリスト
    '               :   1   結果（追加される）
    '               :   2   基準フォルダ
    '               :   3   除外マスク
    '               :   4   対象マスク
    '   Return      :   追加件数  -1: エラー
    '-------------------------------------------------------------------------
    Public Function CollectFileList(ByVal paths() As String, ByRef entries() As FileEntry _
                                    , Optional ByVal baseFolder As String = "" _
                                    , Optional ByVal excludeMasks As String() = Nothing _
                                    , Optional ByVal includeMasks As String() = Nothing) As Integer

        ' Appends a FileEntry for each wanted file. A path that is a file is tested against the
        ' masks by its full path; a folder is listed recursively and fed back through this method.
        ' entries must already be an array, even an empty one, because its Length is read before
        ' each append. Returns the number added, or -1 after a message.
        Dim isTarget As Boolean
        isTarget = True
        Dim pathType As Integer
        Dim pPreFolder As String
        pPreFolder = ""
        Dim hitFile As Integer

        hitFile = 0
        pathType = 0

        Try
            For wk1 As Integer = 0 To paths.Length - 1
                ' The trimmed paths are written back into the caller's array.
                paths(wk1) = paths(wk1).Trim

                pathType = GetPathType(paths(wk1))

                Select Case pathType
                    Case 1      'ファイルの場合
                        If Not System.IO.File.Exists(paths(wk1)) Then
                            Continue For

                        End If

                        isTarget = MatchesFileMask(paths(wk1), excludeMasks, includeMasks)

                        If isTarget = True Then

                            ReDim Preserve entries(entries.Length)        '  配列追加

                            ClearTransferItem(entries(entries.Length - 1))

                            ' BaseFolder is the given base, or the file's own folder when none was
                            ' given. RelativePath is the path with that base and then a leading
                            ' backslash removed through the helper.
                            If baseFolder.Trim <> "" Then
                                pPreFolder = baseFolder.Trim
                            Else
                                pPreFolder = System.IO.Path.GetDirectoryName(paths(wk1))
                            End If


                            '　見つかったフォルダ
                            entries(entries.Length - 1).BaseFolder = pPreFolder


                            '　入力パスーサーチ開始パス
                            entries(entries.Length - 1).RelativePath = _helper.atStrLeftIsDell(_helper.atStrLeftIsDell(paths(wk1).Trim, pPreFolder.Trim), "\")

                            hitFile = hitFile + 1

                        End If

                    ' For a folder the base becomes its parent when none was given, so
                    ' RelativePath starts with the folder's own name: files listed from 'C:\a\b'
                    ' are recorded relative to 'C:\a'.
                    Case 2      'ディレクトリの場合
                        If baseFolder.Trim <> "" Then
                            pPreFolder = baseFolder.Trim
                        Else
                            pPreFolder = GetParentFolder(paths(wk1))
                        End If

                        Dim arr() As String = System.IO.Directory.GetFiles(paths(wk1), "*.*", System.IO.SearchOption.AllDirectories)

                        ' The recursive call's count is added to hitFile; pathType is reused to
                        ' hold it.
                        pathType = Me.CollectFileList(arr, entries, pPreFolder, excludeMasks, includeMasks)

                        hitFile = hitFile + pathType

                    Case Else

                End Select

            Next

            Return hitFile

        Catch ex As Exception
            MessageBox.Show("Error on GetFileList" _
                            & vbNewLine & vbNewLine _
                            & "pInList=" & paths.Length _
                            & vbNewLine & "pBaseFolder=" _
                            & baseFolder _
                            & vbNewLine & ex.Message _
                            , "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1

        End Try

    End Function

    '-------------------------------------------------------------------------
    '   機能    : ファイルリストを取得する
    '   Parameters  :   0   対象フォルダ
    '               :   1   マスク（カンマ区切り）
    '               :   2   True: 直下のみ
    '               :   3   True: 対象フォルダ部分を取り除く
    '               :   4   メッセージを入れるlabel
    '   Return      :   ファイルリスト（ソート済）
    '-------------------------------------------------------------------------
    Public Function ListFiles(ByVal folder As String, ByVal masks As String _
                                        , Optional ByVal topOnly As Boolean = True _
                                        , Optional ByVal stripFolder As Boolean = False _
                                        , Optional ByRef messageLabel As Label = Nothing) As String()

        ' Runs one Directory.GetFiles per comma-separated mask and joins the results, so a file
        ' that matches two masks appears twice. A blank masks string means '*'. Returns Nothing
        ' when no file is found or on any error.
        Dim returnList() As String
        Dim pos_r As Integer
        Dim retstr() As String
        returnList = Nothing
        pos_r = 0
        retstr = Nothing
        Dim maskList() As String
        maskList = Split(masks, ",")

        ' VB Split of an empty string returns one empty element, so the blank test on masks is
        ' what brings in the '*' default.
        If maskList.Length = 0 OrElse Trim(masks) = "" Then
            ReDim maskList(0)
            maskList(0) = "*"
        End If

        Dim cmp01 As StringComparer

        Try
            pos_r = -1
            Dim pos1, pos2 As Integer
            For pos1 = 0 To maskList.Length - 1
                _helper.atStatusBar("ファイルリスト取得中。。Mask=" & maskList(pos1) & " ：" & folder, messageLabel)

                If topOnly = True Then
                    retstr = System.IO.Directory.GetFiles(folder, maskList(pos1) _
                                        , System.IO.SearchOption.TopDirectoryOnly)
                Else
                    retstr = System.IO.Directory.GetFiles(folder, maskList(pos1) _
                                        , System.IO.SearchOption.AllDirectories)
                End If

                For pos2 = 0 To retstr.Length - 1
                    pos_r = pos_r + 1
                    ReDim Preserve returnList(pos_r)
                    returnList(pos_r) = retstr(pos2)
                Next

            Next
            _helper.atStatusBar("調整中。。", messageLabel)

            cmp01 = StringComparer.OrdinalIgnoreCase

            If Not (IsNothing(returnList) = True) Then
                Array.Sort(returnList, cmp01)

                ' Stripping uses String.Replace, which is case-sensitive and removes the folder
                ' text wherever it occurs; each entry is left with its leading backslash.
                If stripFolder = True Then
                    For pos1 = 0 To returnList.Length - 1
                        returnList(pos1) = returnList(pos1).Replace(folder, "")
                    Next
                End If

            End If
            _helper.atStatusBar("", messageLabel)

            Return returnList

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    '-------------------------------------------------------------------------
    '   機能    : ファイルリストをファイルに出力する
    '   Parameters  :   0   対象フォルダ
    '               :   1   マスク
    '               :   2   出力ファイル名
    '               :   3   メッセージを入れるlabel
    '   Return      :   件数  -1: エラー
    '-------------------------------------------------------------------------
    Public Function WriteFileListFile(ByVal folder As String, ByVal mask As String, ByVal outputPath As String _
                                                    , ByRef messageLabel As Windows.Forms.Label) As Integer
        ' Lists every file under folder matching mask in all subfolders, sorts the list, and
        ' writes one folder-relative path per line in Shift_JIS. The label updates every 100
        ' entries, and messages are pumped every 1000. The listing is outside the Try, so a bad
        ' folder throws; only the writing is guarded.
        Dim r01 As Integer
        r01 = 0

        messageLabel.Text = "ファイルリスト 作成開始。。。"
        messageLabel.Refresh()
        Windows.Forms.Application.DoEvents()

        Dim list_1() As String
        list_1 = System.IO.Directory.GetFiles(folder, mask, System.IO.SearchOption.AllDirectories)

        Array.Sort(list_1)

        ' Rotation moves the old output to _001 first, so opening with append True starts an empty
        ' file.
        ArchiveFile(outputPath, 10)

        Dim enc As New System.Text.UTF8Encoding(True)

        Try

            Using sw As New System.IO.StreamWriter(outputPath, True _
                                        , System.Text.Encoding.GetEncoding("shift_jis"))

                r01 = 0

                For vw As Integer = 0 To list_1.Length - 1
                    If vw Mod 100 = 0 Then
                        messageLabel.Text = vw & "/" & list_1.Length & "     " & list_1(vw)
                        messageLabel.Refresh()
                        If vw Mod 1000 = 0 Then
                            Windows.Forms.Application.DoEvents()
                        End If

                    End If

                    Dim wk5 As String

                    ' Removing the folder with Replace leaves each line starting with a backslash.
                    wk5 = list_1(vw).Replace(folder, "") & vbNewLine

                    sw.Write(wk5)

                    r01 = r01 + 1
                Next

                sw.Close()

            End Using

        Catch ex As Exception
            MsgBox("出力ファイルのオープンに失敗しました。 on patLogOut" & vbNewLine & outputPath & vbNewLine & ex.Message)

            Return -1

        End Try

        messageLabel.Text = ""
        messageLabel.Refresh()

        Return list_1.Length

    End Function

    ''' <summary>
    ''' Uses the dated form, so each line carries the file's last-write time.
    ''' </summary>
    Public Function WriteFileListLog(ByVal folder As String, ByVal mask As String, ByVal outputPath As String _
                                                    , ByRef messageLabel As Windows.Forms.Label) As Integer
        Return WriteFileListLog(folder, mask, True, outputPath, messageLabel)
    End Function

    ''' <summary>
    ''' Works like WriteFileListFile, except that withDate adds a tab and the last-write time,
    ''' formatted with the current culture's default format, to each line.
    ''' </summary>
    Public Function WriteFileListLog(ByVal folder As String, ByVal mask As String, ByVal withDate As Boolean _
                                    , ByVal outputPath As String, ByRef messageLabel As Windows.Forms.Label) As Integer

        Dim r01 As Integer
        r01 = 0

        messageLabel.Text = "ファイルリスト 作成開始。。。"
        messageLabel.Refresh()
        Windows.Forms.Application.DoEvents()

        Dim list_1() As String
        list_1 = System.IO.Directory.GetFiles(folder, mask, System.IO.SearchOption.AllDirectories)

        Array.Sort(list_1)

        ArchiveFile(outputPath, 10)

        Dim enc As New System.Text.UTF8Encoding(True)

        Try

            Using sw As New System.IO.StreamWriter(outputPath, True _
                                        , System.Text.Encoding.GetEncoding("shift_jis"))

                r01 = 0

                Dim wkdate As Date
                Dim pw1 As Integer
                Dim wrstr As String
                wrstr = ""

                For pw1 = 0 To list_1.Length - 1
                    If pw1 Mod 100 = 0 Then
                        messageLabel.Text = pw1 & "/" & list_1.Length & "     " & list_1(pw1)
                        messageLabel.Refresh()
                        If pw1 Mod 1000 = 0 Then
                            Windows.Forms.Application.DoEvents()
                        End If

                    End If

                    wkdate = System.IO.File.GetLastWriteTime(list_1(pw1))
                    wrstr = list_1(pw1).Replace(folder, "")
                    If withDate = True Then
                        wrstr = wrstr & vbTab & wkdate.ToString
                    End If
                    wrstr = wrstr & vbNewLine

                    sw.Write(wrstr)

                    r01 = r01 + 1
                Next

                sw.Close()

            End Using

        Catch ex As Exception
            MsgBox("出力ファイルのオープンに失敗しました。 on patLogOut" & vbNewLine & outputPath & vbNewLine & ex.Message)

            Return -1

        End Try

        messageLabel.Text = ""
        messageLabel.Refresh()

        Return list_1.Length

    End Function

    '-------------------------------------------------------------------------
    '   機能    : サブフォルダのファイルを、対象フォルダに集める
    '   Parameters  :   0   対象フォルダ
    '               :   1   拡張子（"" の場合は全て）
    '               :   2   メッセージを入れるlabel
    '   Return      :   件数  -1: エラー
    '-------------------------------------------------------------------------
    Public Function CollectFilesByExtension(ByVal targetFolder As String, ByVal extension As String _
                                        , ByRef messageLabel As Windows.Forms.Label) As Integer

        ' Moves files from every subfolder into targetFolder itself: each match is copied to
        ' targetFolder\name.ext and then deleted with Kill. The count returned covers every file
        ' found, including skipped ones, not the number moved. A blank folder returns -1.
        Dim pw, fileCount As Integer
        fileCount = 0
        pw = 0

        Dim filelist1() As String
        Dim matchPattern, wkFolder, extUpper, destPath, wkpathfile, wkextname As String
        matchPattern = ""
        wkFolder = ""
        destPath = ""
        extUpper = ""
        pw = 0

        wkpathfile = ""
        wkextname = ""

        If Trim(targetFolder) = "" Then
            MsgBox("集積対象フォルダを指定して下さい。", MsgBoxStyle.Critical)

            Return -1

        End If

        extUpper = UCase(Trim(extension))
        If extUpper = "" Then
            matchPattern = "*.*"
        Else
            matchPattern = "*." & extUpper
        End If

        wkFolder = Trim(targetFolder)
        filelist1 = System.IO.Directory.GetFiles(wkFolder, matchPattern, System.IO.SearchOption.AllDirectories)

        fileCount = filelist1.Length

        For pw = 0 To fileCount - 1
            messageLabel.Text = "ファイルコピー中。" & filelist1(pw)
            messageLabel.Refresh()
            If pw Mod 100 = 0 Then
                Windows.Forms.Application.DoEvents()
            End If

            wkpathfile = System.IO.Path.GetFileNameWithoutExtension(filelist1(pw))
            wkextname = System.IO.Path.GetExtension(filelist1(pw))

            ' The extension is compared exactly here because a GetFiles wildcard with a
            ' three-character extension also matches longer extensions, so '*.HTM' would also list
            ' '.html' files.
            If (extUpper = "") Or ("." & extUpper = UCase(wkextname)) Then      '拡張子の指定

                destPath = wkFolder & "\" & wkpathfile & wkextname
                ' Files already in the target folder are skipped, and a file whose name is
                ' already taken there stays where it is.
                If UCase(filelist1(pw).ToUpper) <> UCase(destPath.ToUpper) AndAlso Not System.IO.File.Exists(destPath) Then

                    System.IO.File.Copy(filelist1(pw), destPath, True)

                    Kill(filelist1(pw))

                End If

            End If

        Next


        messageLabel.Text = "ファイル集積 終了。 件数= " & fileCount
        messageLabel.Refresh()

        Return fileCount

    End Function

    '-------------------------------------------------------------------------
    '   機能    : ファイル名を変換して、ファイルをコピーする
    '   Parameters  :   0   入力元フォルダ
    '               :   1   出力先フォルダ
    '               :   2   拡張子選択条件
    '               :   3   メッセージを入れるlabel
    '   Return      :   件数  -1: エラー
    '-------------------------------------------------------------------------
    Public Function ConvertFileNames(ByVal sourceFolder As String, ByVal destFolder As String, ByVal extension As String _
                                        , ByRef messageLabel As Windows.Forms.Label) As Integer

        ' Copies each matching file under sourceFolder into the flat destFolder under the name
        ' EncodeFolderName builds from its path below sourceFolder, overwriting existing copies. A
        ' path that cannot be encoded is skipped after EncodeFolderName's own message, if any.
        ' Returns the number of files found.
        Dim wNum, cnt2 As Integer

        cnt2 = 0
        wNum = 0
        Dim wkExtName As String
        Dim copyWork As String = ""
        wkExtName = ""
        wNum = 0

        Dim pTargetFile, wkFolder, extUpper As String
        Dim filelist1() As String
        pTargetFile = ""
        wkFolder = ""

        extUpper = ""

        If Trim(sourceFolder) = "" Then
            MsgBox("変換元フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return -1
        End If

        If Trim(destFolder) = "" Then
            MsgBox("変換先フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return -1
        End If

        extUpper = UCase(Trim(extension))
        If extUpper = "" Then
            copyWork = "*.*"
        Else
            copyWork = "*." & extUpper
        End If

        wkFolder = Trim(sourceFolder)

        pTargetFile = Trim(destFolder)

        filelist1 = System.IO.Directory.GetFiles(wkFolder, copyWork, System.IO.SearchOption.AllDirectories)
        cnt2 = filelist1.Length

        For w1 As Integer = 0 To cnt2 - 1
            messageLabel.Text = "ファイル名変換 & コピー中。" & w1 & "    " & filelist1(w1)
            messageLabel.Refresh()
            If w1 Mod 100 = 0 Then
                Windows.Forms.Application.DoEvents()
            End If

            wkExtName = System.IO.Path.GetExtension(filelist1(w1))
            If (extUpper = "") Or ("." & extUpper = UCase(wkExtName)) Then      '拡張子の指定
                ' When sourceFolder has no trailing backslash, each encoded name begins with the
                ' separator substitute, as in '~!sub~!a.txt'.
                copyWork = EncodeFolderName(filelist1(w1), wkFolder)
                If copyWork <> "" Then
                    System.IO.File.Copy(filelist1(w1), pTargetFile & "\" & copyWork, True)
                End If
            End If

        Next

        messageLabel.Text = "ファイル名変換 終了 " & cnt2
        messageLabel.Refresh()

        Return cnt2

    End Function

    '-------------------------------------------------------------------------
    '   機能    : 変換したファイル名を、元のフォルダ構成に戻してコピーする
    '-------------------------------------------------------------------------
    Public Function CopyConvertedFiles(ByVal sourceFolder As String, ByVal destFolder As String, ByVal extension As String _
                                        , ByRef messageLabel As Label, Optional ByVal recursive As Boolean = False) As Integer
        ' Reverses ConvertFileNames: each matching file in sourceFolder, or in its subfolders when
        ' recursive, has its name after sourceFolder decoded into a path under destFolder. The
        ' folder is created through EnsureWritableFile, and the file is copied there with
        ' overwrite. Stops with -1 at the first folder that cannot be written.
        Dim mode11, cnt2 As Integer

        cnt2 = 0

        Dim ss, wkExtName As String
        ss = ""
        Dim moveWork As String = ""
        wkExtName = ""

        Dim pTargetDir, wkFolder, subFolder, pChWork As String
        Dim filelist1() As String
        pTargetDir = ""
        wkFolder = ""

        subFolder = ""

        mode11 = 0

        If Trim(sourceFolder) = "" Then
            MsgBox("変換元フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return -1

        End If

        If Trim(destFolder) = "" Then
            MsgBox("変換先フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return -1

        End If

        pChWork = UCase(extension)
        If pChWork = "" Then
            subFolder = "*.*"
        Else
            subFolder = "*." & pChWork
        End If

        wkFolder = Trim(sourceFolder)
        pTargetDir = Trim(destFolder)
        If recursive = True Then
            filelist1 = System.IO.Directory.GetFiles(wkFolder, subFolder, System.IO.SearchOption.AllDirectories)
        Else
            filelist1 = System.IO.Directory.GetFiles(wkFolder, subFolder, System.IO.SearchOption.TopDirectoryOnly)
        End If
        Array.Sort(filelist1)
        cnt2 = filelist1.Length

        For w1 As Integer = 0 To cnt2 - 1
            messageLabel.Text = "ファイル変換コピー中。" & w1 & "/" & cnt2 & "  " & filelist1(w1)
            messageLabel.Refresh()
            If w1 Mod 100 = 0 Then
                Windows.Forms.Application.DoEvents()
            End If
            wkExtName = System.IO.Path.GetExtension(filelist1(w1))
            If (pChWork = "") Or ("." & pChWork = UCase(wkExtName)) Then      '拡張子の指定
                ' RemovePrefix drops sourceFolder and the backslash after it, leaving just the
                ' encoded name for DecodeFolderName.
                moveWork = RemovePrefix(filelist1(w1), wkFolder)
                ss = DecodeFolderName(moveWork, pTargetDir)

                mode11 = EnsureWritableFile(ss, True)
                If mode11 < 1 Then
                    MessageBox.Show("書き込み先フォルダの作成に失敗しました。" _
                                    & vbNewLine & vbNewLine _
                                    & "件数  =" & w1 & "/" & cnt2 _
                                    & vbNewLine & "作成先=" & moveWork _
                                    , "ファイルコピー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return -1

                End If

                System.IO.File.Copy(filelist1(w1), ss, True)

            End If

        Next

        messageLabel.Text = "ファイル変換コピー 終了 " & cnt2
        messageLabel.Refresh()

        Return cnt2

    End Function

    '-------------------------------------------------------------------------
    '   機能    : 変換元と変換先のフォルダを比較し、結果をログに出力する
    '   Parameters  :   0   変換元フォルダ
    '               :   1   変換元の拡張子（"" の場合は全て）
    '               :   2   変換先フォルダ
    '               :   3   変換先の拡張子
    '               :   4   ログファイル
    '               :   5   メッセージを入れるlabel
    '               :   6   True: サブフォルダを含む
    '   Return      :   件数  -1: エラー
    '-------------------------------------------------------------------------
    Public Function CompareFolders(ByVal sourceFolder As String, ByVal extension As String, ByVal targetFolder As String _
                        , ByVal targetExtension As String, ByVal logPath As String, ByRef messageLabel As Label _
                        , Optional ByVal recursive As Boolean = True) As Integer

        ' Checks that every matching source file has a counterpart in targetFolder with the same
        ' relative folder, the same base name and targetExtension; with 'pdf', 'src\sub\a.doc'
        ' expects 'dst\sub\a.PDF'. Each file adds a '○' or '▲' line to the log, which is first
        ' rotated into 10 generations, and a summary follows. Returns the number of source files
        ' checked.
        Dim w1, unused1 As Integer
        Dim extName, baseName, dirName As String
        Dim filelist1() As String
        Dim fileCount As Integer = 0
        unused1 = 0
        Dim errorCount, okCount As Integer
        Dim relativePath, logFile, matchPattern, logLine, extUpper, targetExtUpper As String
        Dim srcFolder As String = ""
        Dim dstFolder As String = ""
        w1 = 0
        matchPattern = ""
        extUpper = ""
        targetExtUpper = ""
        relativePath = ""
        Dim targetPath As String = ""
        errorCount = 0
        okCount = 0
        logLine = ""
        logFile = ""
        dirName = ""
        baseName = ""
        extName = ""

        If Trim(sourceFolder) = "" Then
            MsgBox("変換元フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return -1
        End If

        If Trim(targetFolder) = "" Then
            MsgBox("変換先フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return -1
        End If

        extUpper = UCase(Trim(extension))
        targetExtUpper = UCase(Trim(targetExtension))
        If extUpper = "" Then
            matchPattern = "*.*"
        Else
            matchPattern = "*." & extUpper
        End If

        srcFolder = Trim(sourceFolder)
        dstFolder = Trim(targetFolder)
        If recursive = True Then
            filelist1 = System.IO.Directory.GetFiles(srcFolder, matchPattern, System.IO.SearchOption.AllDirectories)
        Else
            filelist1 = System.IO.Directory.GetFiles(srcFolder, matchPattern, System.IO.SearchOption.TopDirectoryOnly)
        End If
        Array.Sort(filelist1)
        fileCount = filelist1.Length

        logFile = logPath
        ArchiveFile(logFile, 10)

        errorCount = 0
        okCount = 0

        For w1 = 0 To fileCount - 1
            messageLabel.Text = "ファイル比較中。" & filelist1(w1)
            messageLabel.Refresh()
            If w1 Mod 100 = 0 Then
                Windows.Forms.Application.DoEvents()
            End If

            relativePath = RemovePrefix(filelist1(w1), srcFolder)
            ' GetDirectoryName of a bare name returns '', so files at the top level use the
            ' shorter target path.
            dirName = System.IO.Path.GetDirectoryName(relativePath)
            baseName = System.IO.Path.GetFileNameWithoutExtension(filelist1(w1))
            extName = System.IO.Path.GetExtension(filelist1(w1))

            If (extUpper = "") Or ("." & extUpper = UCase(extName)) Then      '拡張子の指定
                If dirName.Trim <> "" Then
                    targetPath = dstFolder & "\" & dirName & "\" & baseName & "." & targetExtUpper
                Else
                    targetPath = dstFolder & "\" & baseName & "." & targetExtUpper
                End If

                If System.IO.File.Exists(targetPath) Then
                    logLine = "○," & dirName & "," & baseName & "," & targetExtUpper
                    okCount = okCount + 1
                Else
                    logLine = "▲," & dirName & "," & baseName & "," & targetExtUpper & ",  左記ファイルが、変換先フォルダに存在しない。"
                    errorCount = errorCount + 1
                End If

                ' WriteLog appends with no banner, so each result is exactly one line.
                WriteLog(logFile, logLine)
            End If

        Next

        If errorCount > 0 Then
            logLine = "【【 比較結果 エラー  】】" & vbNewLine & vbNewLine _
                        & "変換先に存在しないファイルがあります。" & vbNewLine & vbNewLine _
                        & "エラー件数=" & errorCount & vbNewLine & vbNewLine _
                        & "注）ログファイル  ▲   で指定。"
        Else
            logLine = "＜ 比較結果成功 ！ ＞" & vbNewLine & vbNewLine _
                        & "変換元と、変換先のファイルは一致しています。"
        End If

        WriteLog(logFile, logLine)

        messageLabel.Text = "ファイル終了"
        messageLabel.Refresh()

        Return fileCount

    End Function

    '-------------------------------------------------------------------------
    '   機能    : AppData 配下にフォルダを作成する
    '   Return  : 作成したフォルダ　（失敗時は ""）
    '-------------------------------------------------------------------------
    Public Function CreateAppDataSubFolder(ByVal subFolder As String, Optional ByVal rootName As String = "\At") As String
        ' Builds roaming AppData\rootName\subFolder and collapses the doubled backslash that the
        ' default '\At' creates, so AppData & '\' & '\At' & '\' & 'Logs' ends as ...\At\Logs.
        ' Returns the folder, or '' if it cannot be created.
        Dim PostDirectory, syuchFol As String

        syuchFol = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        PostDirectory = syuchFol & "\" & rootName & "\" & subFolder.Trim
        PostDirectory = NormalizePath(PostDirectory)

        Try
            System.IO.Directory.CreateDirectory(PostDirectory)
            Return PostDirectory
        Catch ex As Exception
            Return ""
        End Try

    End Function

    '--------------------------------------------------------------------------
    '   機能    : マイドキュメント配下にフォルダを作成する
    '   Return  : 作成したフォルダ　（失敗時は ""）
    '--------------------------------------------------------------------------
    Public Function CreateDocumentSubFolder(ByVal subFolder As String, Optional ByVal rootName As String = "\At") As String
        ' rootName is appended with no separator, so it must start with a backslash; a blank
        ' rootName puts subFolder directly under Documents. Doubled backslashes are not collapsed
        ' here.
        Dim syuchFol As String

        syuchFol = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

        If rootName = "" Then
            syuchFol = syuchFol & "\" & subFolder.Trim
        Else
            syuchFol = syuchFol & rootName & "\" & subFolder.Trim
        End If


        Try
            System.IO.Directory.CreateDirectory(syuchFol)
            Return syuchFol
        Catch ex As Exception
            Return ""
        End Try

    End Function

    '-------------------------------------------------------------------------
    '   機能    : マイドキュメント直下にフォルダを作成する
    '   Return  : 作成したフォルダ　（失敗時は ""）
    '-------------------------------------------------------------------------
    Public Function CreateDocumentFolder(ByVal folderName As String) As String
        ' Creates a folder directly under Documents and returns it, or '' if creation fails.
        Dim syuchFol As String

        syuchFol = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

        syuchFol = syuchFol & "\" & folderName.Trim

        Try
            System.IO.Directory.CreateDirectory(syuchFol)
            Return syuchFol
        Catch ex As Exception
            Return ""
        End Try

    End Function

    '-------------------------------------------------------------------------
    '   機能    : デスクトップフォルダを返す
    '-------------------------------------------------------------------------
    Public Function GetDesktopFolder() As String

        Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

    End Function

    '-------------------------------------------------------------------------
    '   機能    : ファイルの日付を一括変更する
    '   Parameters  :   0   対象フォルダ
    '               :   1   拡張子
    '               :   2   更新日時
    '               :   3   作成日時
    '               :   4   アクセス日時
    '               :   5   メッセージを入れるlabel
    '               :   6   True: サブフォルダを含む
    '   Return      :   件数  -1: 中止、又は、エラー
    '-------------------------------------------------------------------------
    Public Function ChangeFileDates(ByVal folder As String, ByVal extension As String, ByVal writeTime As String _
                        , ByVal creationTime As String, ByVal accessTime As String, ByRef messageLabel As Label _
                        , Optional ByVal recursive As Boolean = False) As Integer

        ' Each time argument that Date.TryParse accepts is applied to every matching file and
        ' listed in the confirmation. One that does not parse is set to Nothing, which is
        ' Date.MinValue, and skipped by the '<> Nothing' tests. If none parse, -1 is returned
        ' before any dialog; a No answer also returns -1.
        Dim w1, answer, v_cnt As Integer

        Dim ssm, pFname, retstr As String

        Dim wkdate1, wkdate2, wkdate3 As Date

        retstr = ""

        If Date.TryParse(writeTime, wkdate1) = True Then
            retstr = retstr & "更新日時 =" & wkdate1.ToString & vbNewLine
        Else
            wkdate1 = Nothing
        End If

        If Date.TryParse(creationTime, wkdate2) = True Then
            retstr = retstr & "作成日時 =" & wkdate2.ToString & vbNewLine
        Else
            wkdate2 = Nothing
        End If

        If Date.TryParse(accessTime, wkdate3) = True Then
            retstr = retstr & "アクセス日時 =" & wkdate3.ToString & vbNewLine
        Else
            wkdate3 = Nothing
        End If

        v_cnt = 0
        answer = 0
        pFname = ""
        ssm = ""
        w1 = 0

        Dim filelist1() As String

        If Trim(folder) = "" Then
            MsgBox("変換対象フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return -1
        End If

        If retstr = "" Then
            Return -1
        End If

        answer = MessageBox.Show("ファイル日付を一括変更しますか？" & vbNewLine & vbNewLine _
                             & retstr _
                                & vbNewLine, "ファイル名 変換", MessageBoxButtons.YesNo _
                                , MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

        If answer <> 6 Then
            Return -1
        End If

        ' extension goes into the GetFiles pattern as given, without the exact recheck used
        ' elsewhere, so GetFiles' own pattern rules decide which files change.
        If extension = "" Then
            ssm = "*.*"
        Else
            ssm = "*." & extension.Trim
        End If

        pFname = Trim(folder)
        If recursive = True Then
            filelist1 = System.IO.Directory.GetFiles(pFname, ssm, System.IO.SearchOption.AllDirectories)
        Else
            filelist1 = System.IO.Directory.GetFiles(pFname, ssm, System.IO.SearchOption.TopDirectoryOnly)
        End If

        v_cnt = filelist1.Length
        ' There is no Try here: a file that cannot be changed throws out of the loop, and files
        ' already changed stay changed.
        For w1 = 0 To v_cnt - 1
            messageLabel.Text = "ファイル日付変更中。" & filelist1(w1)
            messageLabel.Refresh()
            If w1 Mod 100 = 0 Then
                Windows.Forms.Application.DoEvents()
            End If

            If wkdate1 <> Nothing Then
                System.IO.File.SetLastWriteTime(filelist1(w1), wkdate1)

            End If
            If wkdate2 <> Nothing Then
                System.IO.File.SetCreationTime(filelist1(w1), wkdate2)

            End If
            If wkdate3 <> Nothing Then
                System.IO.File.SetLastAccessTime(filelist1(w1), wkdate3)

            End If

        Next

        messageLabel.Text = "ファイル日付変更 終了。 件数= " & v_cnt
        messageLabel.Refresh()

        Return v_cnt

    End Function

    '-------------------------------------------------------------------------
    '   機能    : ファイル名を連番で一括変更する
    '   Parameters  :   0   対象フォルダ
    '               :   1   拡張子
    '               :   2   新しいファイル名（この後に連番を付ける）
    '               :   3   新しい拡張子
    '               :   4   連番の桁数
    '               :   5   メッセージを入れるlabel
    '               :   6   True: サブフォルダを含む
    '   Return      :   件数  -1: 中止、又は、エラー
    '-------------------------------------------------------------------------
    Public Function RenameFilesSequentially(ByVal folder As String, ByVal extension As String, ByVal newName As String _
                            , ByVal newExtension As String, ByVal digits As Integer _
                            , ByRef messageLabel As Label, Optional ByVal recursive As Boolean = False) As Integer


        ' Renames matching files, in Array.Sort order, to newName plus a zero-padded counter from
        ' 1, optionally with a new extension; with a blank newName only the extension changes.
        ' Returns 0 when both are blank, -1 on cancel, otherwise the count.
        Dim w1, answer, v_cnt As Integer

        newName = newName.Trim
        newExtension = newExtension.Trim

        If newName = "" And newExtension = "" Then
            Return 0
        End If

        v_cnt = 0
        answer = 0

        Dim vas1, vef1, po1, pwor1, vefname As String
        vas1 = ""
        vef1 = ""
        w1 = 0
        vefname = ""
        po1 = ""
        Dim pwa1 As Integer
        Dim wkFileName1, wkDirName As String
        wkFileName1 = ""
        wkDirName = ""
        pwor1 = ""
        pwa1 = 1

        Dim filelist1() As String

        If Trim(folder) = "" Then
            MsgBox("変換対象フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return -1
        End If

        answer = MessageBox.Show("ファイル名を一括変更しますか？" & vbNewLine & vbNewLine _
                                & vbNewLine _
                                , "ファイル名 変換", MessageBoxButtons.YesNo _
                                , MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

        If answer <> 6 Then
            Return -1
        End If

        If extension = "" Then
            vefname = "*.*"
        Else
            vefname = "*." & extension.Trim
        End If

        vas1 = Trim(folder)
        If recursive = True Then
            filelist1 = System.IO.Directory.GetFiles(vas1, vefname, System.IO.SearchOption.AllDirectories)
        Else
            filelist1 = System.IO.Directory.GetFiles(vas1, vefname, System.IO.SearchOption.TopDirectoryOnly)
        End If

        Array.Sort(filelist1)

        v_cnt = filelist1.Length

        ' digits is raised to the width of the file count, so 250 files force at least 3 digits
        ' and the seventh file becomes newName & '007'. Padding comes from Right on a '0000000'
        ' prefix, so widths above eight are not fully filled.
        pwa1 = Trim(Str(v_cnt)).Length
        If digits < pwa1 Then
            digits = pwa1
        End If

        For w1 = 0 To v_cnt - 1
            messageLabel.Text = "ファイル名変更中。" & filelist1(w1)
            messageLabel.Refresh()
            If w1 Mod 100 = 0 Then
                Windows.Forms.Application.DoEvents()
            End If

            wkDirName = System.IO.Path.GetDirectoryName(filelist1(w1))
            wkFileName1 = System.IO.Path.GetFileNameWithoutExtension(filelist1(w1))
            po1 = System.IO.Path.GetExtension(filelist1(w1))

            pwor1 = Right("0000000" & Trim(Str(w1 + 1)), digits)

            If newName <> "" Then
                wkFileName1 = newName & pwor1
            End If

            If newExtension <> "" Then
                po1 = "." & newExtension
            End If

            vef1 = wkDirName & "\" & wkFileName1 & po1
            ' File.Move throws when the new name already exists, and there is no Try, so renaming
            ' stops part-way with an exception.
            System.IO.File.Move(filelist1(w1), vef1)

        Next

        messageLabel.Text = "ファイル名変更 終了。 件数= " & v_cnt
        messageLabel.Refresh()

        Return v_cnt

    End Function

    '-------------------------------------------------------------------------
    '   機能    : ファイル名に文字列を追加して一括変更する
    '   Parameters  :   0   対象フォルダ
    '               :   1   拡張子　（"" の場合は "*.*"）
    '               :   2   追加する文字列
    '               :   3   追加位置  1: 先頭  2: 指定位置  3: 末尾
    '               :   4   指定位置
    '               :   5   新しい拡張子
    '               :   6   メッセージを入れるlabel
    '               :   7   True: サブフォルダを含む
    '   Return      :   件数  -1: 中止、又は、エラー
    '-------------------------------------------------------------------------
    Public Function RenameFilesByPattern(ByVal folder As String, ByVal extension As String, ByVal insertText As String _
                            , ByVal insertMode As Integer, ByVal position As Integer, ByVal newExtension As String _
                            , ByRef messageLabel As Label, Optional ByVal recursive As Boolean = False) As Integer
        ' insertMode 1 puts insertText before the base name, 3 after it, and 2 at a position
        ' counted from 1 through the helper's left and middle slices; a new extension replaces the
        ' old one when given. Confirmation, sort order and return codes match
        ' RenameFilesSequentially.
        Dim w1, answer, v_cnt As Integer

        insertText = insertText.Trim
        newExtension = newExtension.Trim

        '----------------------------------------------------
        '　追加する文字列、拡張子のどちらも無ければ、終了
        '----------------------------------------------------
        If insertText = "" And newExtension = "" Then
            Return 0
        End If

        v_cnt = 0
        answer = 0

        Dim vas1, vef1, po1, vefname As String
        vas1 = ""
        w1 = 0
        vefname = ""
        po1 = ""
        Dim pwa1 As Integer

        Dim wkFileName1, wkDirName As String
        wkFileName1 = ""
        wkDirName = ""
        vef1 = ""
        pwa1 = 1

        Dim filelist1() As String

        If Trim(folder) = "" Then
            MsgBox("変換対象フォルダを指定して下さい。", MsgBoxStyle.Critical)

            Return -1

        End If

        answer = MessageBox.Show("ファイル名を一括変更しますか？" & vbNewLine & vbNewLine _
                                & vbNewLine _
                                , "ファイル名 変換", MessageBoxButtons.YesNo _
                                , MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

        If answer <> 6 Then

            Return -1

        End If

        newExtension = newExtension.Trim

        If extension = "" Then
            vefname = "*.*"
        Else
            vefname = "*." & extension.Trim
        End If

        vas1 = Trim(folder)
        If recursive = True Then      '再帰の有無
            filelist1 = System.IO.Directory.GetFiles(vas1, vefname, System.IO.SearchOption.AllDirectories)
        Else
            filelist1 = System.IO.Directory.GetFiles(vas1, vefname, System.IO.SearchOption.TopDirectoryOnly)
        End If

        Array.Sort(filelist1)

        v_cnt = filelist1.Length

        For w1 = 0 To v_cnt - 1
            messageLabel.Text = "ファイル名変更中。" & filelist1(w1)
            messageLabel.Refresh()
            If w1 Mod 100 = 0 Then
                Windows.Forms.Application.DoEvents()
            End If

            wkDirName = System.IO.Path.GetDirectoryName(filelist1(w1))
            wkFileName1 = System.IO.Path.GetFileNameWithoutExtension(filelist1(w1))
            po1 = System.IO.Path.GetExtension(filelist1(w1))

            Select Case insertMode
                Case 1
                    vef1 = insertText & wkFileName1
                Case 2
                    vef1 = _helper.atStrLeft(wkFileName1, position - 1) & insertText & _helper.atStrMid(wkFileName1, position - 1, wkFileName1.Length - position + 1)
                Case 3
                    vef1 = wkFileName1 & insertText
            End Select
            If newExtension <> "" Then
                po1 = "." & newExtension
            End If

            vef1 = wkDirName & "\" & vef1 & po1
            System.IO.File.Move(filelist1(w1), vef1)

        Next

        messageLabel.Text = "ファイル名変更 終了。 件数= " & v_cnt
        messageLabel.Refresh()

        Return v_cnt

    End Function

    '-------------------------------------------------------------------------
    '   機能    : ファイルの親フォルダを作成する
    '   Return  : 1: 成功  -1: エラー
    '-------------------------------------------------------------------------
    Public Function EnsureParentFolder(ByVal filePath As String) As Integer
        ' Directory.CreateDirectory also succeeds when the folder already exists, so 1 means the
        ' folder is present. A bare file name or an invalid path gives -1.
        Try
            Dim folderName As String = System.IO.Path.GetDirectoryName(filePath)
            System.IO.Directory.CreateDirectory(folderName)
            Return 1

        Catch ex As Exception
            Return -1
        End Try

    End Function

    ' *************************************************************************
    ' 機能     : フォルダに書き込み可能かを確認する
    ' Input    : フォルダパス
    ' return   : 0　：書き込み可能
    '          : 0以外: エラー番号  （99999: フォルダが存在しない）
    ' *************************************************************************
    Public Function IsFolderWritable(ByVal folderPath As String) As Integer

        ' Tests writability by appending a line to a probe file '__Fs.xxx' in the folder and then
        ' deleting it. 0 means writable, 99999 a missing folder, and any other value is the VB
        ' error number of the failed step.
        Dim fileNo As Integer
        Dim testPath As String
        fileNo = 0
        testPath = ""

        folderPath = _helper.atStrRightIsAdd(folderPath, "\")

        If Directory.Exists(folderPath) Then
        Else
            Return 99999
        End If

        ' The folder already ends with a backslash, so the doubled one from this join is
        ' collapsed, while a UNC folder keeps its leading pair.
        testPath = CollapseDoubleBackslash(folderPath & "\__Fs.xxx")

        On Error GoTo L0
        fileNo = FreeFile()
        FileOpen(fileNo, testPath, OpenMode.Append)
        PrintLine(fileNo, "Fs System File Write Test")
        FileClose(fileNo)
        Kill(testPath)
        Return 0
L0:
        Return Err.Number

    End Function

    '-------------------------------------------------------------------------
    '  Note     : 目的ファイルのフォルダが、書込み可能かを返す
    '-------------------------------------------------------------------------
    Public Function CanWriteFile(ByVal filePath As String) As Integer

        ' Tests the folder the file would go in; the file itself is not touched.
        Return TestFileWrite(filePath)

    End Function

    '-------------------------------------------------------------------------
    '  Note     : 目的ファイルのフォルダが、テスト書込み可能かを返す
    '              0: 書込み可能　0以外: エラー番号
    '-------------------------------------------------------------------------
    Public Function TestFileWrite(ByVal filePath As String) As Integer

        ' Runs the same probe as IsFolderWritable in the folder of filePath, but without the
        ' existence check, so a missing folder gives a non-zero error number rather than 99999.
        Dim fileNo As Integer = 0
        Dim dirName As String = ""
        Dim testName As String = ""

        dirName = System.IO.Path.GetDirectoryName(filePath)
        testName = dirName & "\__Fs.xxx"

        On Error GoTo L0
        fileNo = FreeFile()
        FileOpen(fileNo, testName, OpenMode.Append)
        PrintLine(fileNo, "Fs System File Write Test")
        FileClose(fileNo)
        Kill(testName)
        Return 0
L0:
        Return Err.Number

    End Function

    '-------------------------------------------------------------------------
    '  Note     : 目的ファイルのフォルダーが無い場合は作る処理
    '             1: 書込み可能  0: 書込み不可
    '-------------------------------------------------------------------------
    Public Function EnsureWritableFile(ByVal filePath As String, ByVal showMessage As Boolean) As Integer
        ' Probes, creates the folder, and probes again. Returns 1 once a probe succeeds and 0
        ' otherwise, with a message only when showMessage is True. CreateDirectory is not guarded,
        ' so an invalid folder path throws instead of returning 0.
        Dim testResult As Integer
        testResult = 0

        testResult = TestFileWrite(filePath)
        If testResult = 0 Then
            Return 1
        End If

        Dim dirName As String = System.IO.Path.GetDirectoryName(filePath)

        System.IO.Directory.CreateDirectory(dirName)

        testResult = TestFileWrite(filePath)
        If testResult = 0 Then
            Return 1
        End If

        If showMessage = True Then
            MessageBox.Show("指定されたファイルを書き込みできません。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        Return 0

    End Function

    '-------------------------------------------------------------------------
    '  Note　　　　：　ディレクトリー毎、ファイルのコピー
    ' overwrite : true: 上書きする    false: 存在したら、何もしない
    ' *************************************************************************
    Public Function BackupFolder(ByVal sourceFolder As String, ByVal destFolder As String _
                                        , Optional ByVal overwrite As Boolean = False _
                                        , Optional ByRef messageLabel As Label = Nothing) As Integer
        ' Mirrors every file under sourceFolder into destFolder with the same relative folders,
        ' creating each destination folder. With overwrite False, existing copies are kept.
        ' Returns 1 when every file was handled, or -1 at the first listing or copy failure after
        ' a message, leaving earlier copies in place.
        Dim posf4 As Integer

        Dim posfiles() As String
        Dim wkpathfile, wkpathfile2, wkpath, wkext, wkwk2 As String
        Dim pSrc As String = sourceFolder
        Dim pDest As String = destFolder

        wkpathfile = ""
        wkpathfile2 = ""
        wkpath = ""
        wkext = ""
        wkwk2 = ""
        posfiles = {}

        Try
            posfiles = Directory.GetFiles(pSrc, "*.*", SearchOption.AllDirectories)
        Catch ex As Exception
            MsgBox("イメージファイルのコピーに失敗しました。 on atFolderCopy" _
                & vbNewLine & ex.Message)
            Return -1
        End Try

        For posf4 = 0 To posfiles.Length - 1

            wkpath = System.IO.Path.GetDirectoryName(posfiles(posf4))
            wkpathfile = System.IO.Path.GetFileNameWithoutExtension(posfiles(posf4))
            wkext = System.IO.Path.GetExtension(posfiles(posf4))
            ' The relative folder comes from removing sourceFolder from the file's folder through
            ' the helper, with '/' turned into '\' on both sides; NormalizePath then collapses the
            ' backslashes doubled by the joins.
            wkpathfile2 = NormalizePath(pDest & "\" & _helper.atStrLeftIsDell(wkpath.Replace("/", "\") & "\", pSrc.Replace("/", "\")) & "\")

            System.IO.Directory.CreateDirectory(wkpathfile2)
            wkwk2 = NormalizePath(wkpathfile2 & "\" & wkpathfile & wkext)

            Try
                _helper.atStatusBar("BkUp " & posf4 & "：" & wkwk2, messageLabel)
                If overwrite = True Then
                    System.IO.File.Copy(posfiles(posf4), wkwk2, True)
                    Continue For
                End If

                If System.IO.File.Exists(wkwk2) = True Then
                Else
                    System.IO.File.Copy(posfiles(posf4), wkwk2, True)
                End If
            Catch ex As Exception
                MsgBox("イメージファイルのコピーに失敗しました。 on atFolderCopy" _
                    & vbNewLine & posfiles(posf4) & vbNewLine & ex.Message)
                Return -1
            End Try

        Next

        Return 1

    End Function
    '--------------------------------------------------------
    '   システムフォルダの取り出し
    '--------------------------------------------------------
    Public Function GetSystemFolder() As String

        Return Environment.GetFolderPath(Environment.SpecialFolder.System)

    End Function

    '-------------------------------------------------------------------------
    '  機能    : フルパスファイル名を、ディレクトリ、ファイル名部、拡張子の３分割
    '              ディレクトリは　\を含まない。　ファイル名は　拡張子を含まない
    '              拡張子は　"." を含まない
    '-------------------------------------------------------------------------
    Public Sub SplitFilePath(ByVal filePath As String _
                      , ByRef dirName As String _
                      , ByRef baseName As String _
                      , ByRef extName As String)

        ' 'C:\a\b.txt' gives 'C:\a', 'b' and 'txt'; a file with no extension gives an empty
        ' extName.
        dirName = System.IO.Path.GetDirectoryName(filePath)
        baseName = System.IO.Path.GetFileNameWithoutExtension(filePath)
        extName = System.IO.Path.GetExtension(filePath)
        If extName.Length >= 1 Then
            If extName.Substring(0, 1) = "." Then
                extName = extName.Substring(1, extName.Length - 1)
            End If
        End If

    End Sub

    '-------------------------------------------------------------------------
    '  機能    : ログに１行出力する
    '  input   : mode  "追加" 以外の場合は、ヘッダーを出力する
    '-------------------------------------------------------------------------
    Public Sub WriteLogLine(ByVal logPath As String, ByVal mode As String, ByVal text As String _
                                                                             , ByVal headerText As String)
        ' Any mode other than '追加' first writes the same version and time banner as WriteLog, with
        ' headerText on the same line. Both writes go through WriteLogWithRetry with append on, so
        ' this routine never truncates the log.
        If mode <> "追加" Then

            Dim header As String
            header = "--- " & My.Application.Info.AssemblyName & " - " & Str(My.Application.Info.Version.Major) & ":" & Str(My.Application.Info.Version.Minor) & ":" _
            & Str(My.Application.Info.Version.Revision) & " --------"
            header = header & System.DateTime.Now.ToString("yyyyMMdd") & ":" & System.DateTime.Now.ToString("HHmmss") _
                                                    & "  ----------------------"
            header = header & headerText
            WriteLogWithRetry(logPath, header, True)
        End If

        WriteLogWithRetry(logPath, text, True)
    End Sub

    '------------------------------------
    '   機能　フォルダ選択ダイアログを開く
    '------------------------------------
    Public Function SelectFolderDialog(ByRef owner As Object, ByVal initialPath As String) As String
        ' Returns the chosen folder, or '' when cancelled; owner is passed to ShowDialog as the
        ' dialog's parent window.
        Dim Dialog As New FolderBrowserDialog()

        Dialog.Description = "フォルダを指定してください。"
        'Rootに出来るのはDesktopとMyComputerのみ
        Dialog.RootFolder = System.Environment.SpecialFolder.Desktop

        'デフォルトを指定する場合（SelectedPath にパス設定）
        Dialog.SelectedPath = initialPath

        Dialog.ShowNewFolderButton = True  'フォルダ作成ボタン（「新しいフォルダ」ボタン有）

        '[フォルダの参照]ダイアログを表示
        If Dialog.ShowDialog(owner) = DialogResult.OK Then
            Return Dialog.SelectedPath
        End If

        Return ""

    End Function

    '-------------------------------------------------------------------------
    '  機能    : フォルダ作成
    '-------------------------------------------------------------------------
    Public Function CreateFolder(ByVal folderPath As String) As Integer

        ' Always returns 1; a failure throws instead of returning an error code.
        System.IO.Directory.CreateDirectory(folderPath)

        CreateFolder = 1

    End Function

    '-------------------------------------------------------------------------
    '  機能    : ファイルの親フォルダ作成
    '-------------------------------------------------------------------------
    Public Function CreateParentFolder(ByVal filePath As String) As Integer
        ' GetDirectoryName of a bare file name is '', which makes CreateDirectory throw.
        Return CreateFolder(IO.Path.GetDirectoryName(filePath))
    End Function

    '-------------------------------------------------------------------------
    '  機能    : 対象フルパスファイル名の修正日付、時刻を取得する
    '-------------------------------------------------------------------------
    '  引数    : in  0 : フルパスファイル名
    '          : out 0 : 日付　整数yyyymmdd
    '            out 1 : 時刻　整数hhMMss
    '          : ret  1 : 出来た  -1  出来ない
    '-------------------------------------------------------------------------
    Public Function GetFileDateTimeParts(ByVal filePath As String, ByRef datePart As Integer, ByRef timePart As Integer) As Integer
        ' Reads the last-write time and packs it as yyyyMMdd and HHmmss integers through
        ' _helper.atCInt; an eight-digit date fits in an Integer. GetLastWriteTime does not throw
        ' for a missing file but returns a fixed early date, so 1 can come back with that date. A
        ' failure sets both to 0 and returns -1.
        Try
            Dim wkdate As Date
            wkdate = System.IO.File.GetLastWriteTime(filePath)
            datePart = _helper.atCInt(wkdate.ToString("yyyyMMdd"))
            timePart = _helper.atCInt(wkdate.ToString("HHmmss"))
            Return 1
        Catch ex As Exception
            datePart = 0
            timePart = 0
            Return -1
        End Try

    End Function

    '-------------------------------------------------------------------------
    '  機能    : ファイルコピー（上書き）
    '-------------------------------------------------------------------------
    '  引数    : in  0 ： コピー元フルパスファイル
    '            in  1 ： コピー先フルパスファイル
    '            ret  1 : 成功  -1 : エラー
    '-------------------------------------------------------------------------
    Public Function CopyFileTo(ByVal sourcePath As String, ByVal destPath As String) As Integer

        ' Copies with overwrite and reports any failure only as -1, with no message.
        Dim copystr, posHD1 As String

        copystr = sourcePath
        posHD1 = destPath

        Try
            File.Copy(copystr, posHD1, True)

        Catch ex As Exception
            Return -1
        End Try

        Return 1

    End Function
    '-------------------------------------------------------------------------
    '  機能    : 配列をログに出力して、開く
    '-------------------------------------------------------------------------
    Public Function OpenWithLog(ByVal logPath As String, ByRef lines() As String, ByVal lineCount As Integer) As Integer
        ArchiveFile(logPath, 10)

        Dim wkf As Integer
        For wkf = 0 To lineCount - 1
            WriteLogLine(logPath, "追加", lines(wkf), "")
        Next

        ClsAtFileIO.at関連付け起動("""" & logPath & """")

        Return 1
    End Function


    '-------------------------------------------------------------------------
    '  機能    : テキストファイルを配列に読み込む
    '-------------------------------------------------------------------------
    '  引数    : in  0 :  FullPath FileName
    '            out 1 :  配列
    '            out 2 :  エラーメッセージ（追加される）
    '            ret      行数  -1: エラー
    '-------------------------------------------------------------------------
    Public Function ReadLinesToArray(ByVal filePath As String, ByRef lines() As String, ByRef errorMessages As String) As Integer

        ' Reads with Encoding.Default and grows lines by one element per line with ReDim Preserve,
        ' so large files copy the array many times. Returns the line count. An empty file leaves
        ' one element set to Nothing. A missing file appends to errorMessages and shows a message;
        ' either failure returns -1.
        Dim recordc As Integer

        If (File.Exists(filePath)) Then
        Else
            Dim message As String
            message = "指定されたファイルが、存在しません。" & vbNewLine & "ファイル名=" & filePath
            errorMessages = errorMessages & message & vbNewLine

            MsgBox(message)

            Return -1
        End If

        Try

            Using sr As New StreamReader(filePath, System.Text.Encoding.Default)
                recordc = 0
                ' lines is replaced on entry, so anything the caller had in it is discarded.
                ReDim lines(recordc)

                Do While sr.Peek() >= 0
                    ReDim Preserve lines(recordc)
                    lines(recordc) = sr.ReadLine

                    recordc = recordc + 1

                Loop

                sr.Close()

            End Using

            Return recordc

        Catch ex As Exception
            MsgBox("ファイル読み込み処理に失敗しました。 on  atTextFileReadToArray" _
                            & vbNewLine & ex.Message)
            Return -1
        End Try

    End Function


    ''' <summary>
    ''' This overload hands the label to ReadLinesWithProgress.
    ''' </summary>
    Public Function ReadLinesToArray(ByVal filePath As String, ByRef lines() As String, ByRef errorMessages As String, ByRef messageLabel As Label) As Integer
        Return ReadLinesWithProgress(filePath, lines, errorMessages, messageLabel)
    End Function


    '-------------------------------------------------------------------------
    '   機能    : テキストファイルを配列に読み込む（進捗表示付き）
    '   Parameters  :   0   入力ファイル（フルパスファイル名)
    '               :   1   配列
    '               :   2   エラーメッセージ（追加される）
    '               :   3   メッセージを入れるlabel
    '   Return      :   行数  -1: エラー
    '-------------------------------------------------------------------------
    Public Function ReadLinesWithProgress(ByVal filePath As String, ByRef lines() As String, ByRef errorMessages As String, ByRef messageLabel As Label) As Integer

        ' Works like ReadLinesToArray but updates the label every 200 lines, after its original
        ' text, and pumps messages so the form stays responsive.
        Dim recordc As Integer
        Dim wkdefMsg As String
        wkdefMsg = messageLabel.Text

        If (File.Exists(filePath)) Then
        Else
            Dim message As String
            message = "指定されたファイルが、存在しません。" & vbNewLine & "ファイル名=" & filePath
            errorMessages = errorMessages & message & vbNewLine

            MsgBox(message)

            Return -1
        End If

        Try

            Using sr As New StreamReader(filePath, System.Text.Encoding.Default)
                recordc = 0
                ReDim lines(recordc)

                Do While sr.Peek() >= 0
                    If recordc Mod 200 = 0 Then
                        messageLabel.Text = wkdefMsg & " 配列読み込み中。。。" & recordc
                        Windows.Forms.Application.DoEvents()
                    End If
                    ReDim Preserve lines(recordc)
                    lines(recordc) = sr.ReadLine

                    recordc = recordc + 1

                Loop

                sr.Close()

            End Using

            Return recordc

        Catch ex As Exception
            MsgBox("ファイル読み込み処理に失敗しました。 on  atTextFileReadToArray" _
                            & vbNewLine & ex.Message)
            Return -1
        End Try

    End Function


    '-------------------------------------------------------------------------
    '   機能    : テキストファイルを配列に読み込む（10000行単位で配列を拡張）
    '-------------------------------------------------------------------------
    Public Function ReadLinesChunked(ByVal filePath As String, ByRef lines() As String, ByRef errorMessages As String, ByRef messageLabel As Label) As Integer

        ' Grows lines in steps of 10000 instead of one line at a time, so the array ends longer
        ' than the data and only the returned count marks the valid lines.
        Dim recordc As Integer
        Dim wkdefMsg As String
        wkdefMsg = messageLabel.Text

        If (File.Exists(filePath)) Then
        Else
            Dim message As String
            message = "指定されたファイルが、存在しません。" & vbNewLine & "ファイル名=" & filePath
            errorMessages = errorMessages & message & vbNewLine

            MsgBox(message)

            Return -1
        End If
        ReDim lines(10000)

        Try

            Using sr As New StreamReader(filePath, System.Text.Encoding.Default)
                recordc = 0

                Do While sr.Peek() >= 0
                    If recordc Mod 200 = 0 Then
                        messageLabel.Text = wkdefMsg & " 配列読み込み中。。。" & recordc
                        Windows.Forms.Application.DoEvents()
                    End If
                    If lines.Length < recordc + 5 Then
                        ReDim Preserve lines(recordc + 10000)
                    End If
                    lines(recordc) = sr.ReadLine

                    recordc = recordc + 1

                Loop

                sr.Close()

            End Using

            Return recordc

        Catch ex As Exception
            MsgBox("ファイル読み込み処理に失敗しました。 on  atTextFileReadToArray" _
                            & vbNewLine & ex.Message)
            Return -1
        End Try

    End Function


    '-------------------------------------------------------------------------
    '  機能    : レジストリ情報の更新
    '-------------------------------------------------------------------------
    '  Note　　：  インストールフォルダ、データフォルダ、日付を記録する
    '-------------------------------------------------------------------------
    '  引数    : in  0 :  データフォルダ
    '          : in  1 :  アプリケーション名（省略時はアセンブリ名）
    '          : ret      1: 成功  -1: エラー
    '-------------------------------------------------------------------------
    Private Function RegisterFolders(ByVal dataFolder As String, Optional ByVal appName As String = "") As Integer

        ' Writes three values under HKEY_CURRENT_USER at RegistryRootKey plus the application
        ' name, which is the assembly name when blank: the startup folder, dataFolder, and the
        ' current date from the helper. Returns -1 at the first failed write; otherwise the last
        ' write's own result.
        If appName.Trim = "" Then
            appName = My.Application.Info.AssemblyName
        End If

        Dim keyPath As String
        keyPath = RegistryRootKey & appName

        '-----------------------------------------------------
        ' Current user Registry への書き込み
        '-----------------------------------------------------
        Dim retint As Integer
        retint = 0

        retint = SetRegistryValue(keyPath, InstallFolderKey, System.Windows.Forms.Application.StartupPath)
        If retint < 0 Then
            Return -1
        End If

        retint = SetRegistryValue(keyPath, DataFolderKey, dataFolder)
        If retint < 0 Then
            Return -1
        End If

        retint = Me.SetRegistryValue(keyPath, InstallDateKey, _helper.atGetNowYYYYMMDD().ToString)

        Return retint

    End Function

    '-------------------------------------------------------------------------
    '  機能    : レジストリ情報の更新　サブルーチン
    '-------------------------------------------------------------------------
    '  引数    : in  0 :  キー
    '          : in  1 :  値の名前
    '          : in  2 :  値
    '          : ret      1: 成功  -1: エラー
    '-------------------------------------------------------------------------
    Private Function SetRegistryValue(ByVal keyPath As String, ByVal valueName As String, ByVal value As Object) As Integer

        ' CreateSubKey opens the key or creates it with any missing parents, so no prior setup is
        ' needed. The registry value type follows the object passed in. Returns 1, or -1 after a
        ' message.
        Try
            Dim regKey As Microsoft.Win32.RegistryKey

            regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(keyPath _
                , Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)

            regKey.SetValue(valueName, value)

            regKey.Close()

            Return 1
        Catch ex As Exception
            MsgBox("RegistrySet Error " & ex.Message)

            Return -1
        End Try

    End Function

    ''' <summary>
    ''' One row produced by CollectFileList: the folder used as the base, and the file path relative
    ''' to it.
    ''' </summary>
    Public Structure FileEntry
        Public RelativePath As String      '相対パス 見つかったパス－サーチ開始パス
        Public BaseFolder As String        '見つかったフォルダ
    End Structure

End Class
