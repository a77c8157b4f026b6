' Buffers timestamped log lines in memory and appends them to a Shift-JIS text file, and moves the
' previous log into numbered history copies when the logger is created. Every constructor chooses
' the file name and buffer capacity and then runs the initialization routine. That routine shifts
' the history files, writes a header and starts a stopwatch. After that, the Lap calls format a
' status mark, the lap and total milliseconds, the message and the current time into a buffer, and
' the Write variants append that buffer to the file. The status of the most recent lap is stored
' and decides whether later plain-text and separator calls are kept, compared against the
' configured log level. A second buffer collects text from the Err methods, and Show flushes both
' buffers and, depending on the per-status counts, passes the log path to ClsAtFileIO.at関連付け起動.
Imports System.IO        'File Object , StreamWriter用

''' <summary>Lap問いファイル出力を実現</summary>
Public Class ClsAtLapTime

    Public Const ClsVersion As String = "1.0.0.0,   2014/11/15"

    ''' <summary>正常</summary>
    Public Const cStatus_正常 As Integer = 0
    ''' <summary>注意</summary>
    Public Const cStatus_注意 As Integer = 1
    ''' <summary>警告</summary>
    Public Const cStatus_警告 As Integer = 2
    ''' <summary>異常</summary>
    Public Const cStatus_重大 As Integer = 3
    ''' <summary>SysLOG用
    ''' </summary>
    Public Const cStatus_SysLog As Integer = 8
    ''' <summary>無効
    ''' </summary>
    Public Const cStatus_無効 As Integer = 9

    ''' <summary>
    ''' Minimum capacity for both buffers; a constructor can only raise it, never lower it.
    ''' </summary>
    Protected Const _cBuffSize As Integer = 3000
    ''' <summary>
    ''' Character repeated to build the separator line that opens an error section in the error
    ''' buffer.
    ''' </summary>
    Protected Const _cエラー区切 As String = "~"

    ''' <summary>
    ''' Started once at the end of initialization; every lap and total time is read from its elapsed
    ''' milliseconds.
    ''' </summary>
    Protected _sw As New System.Diagnostics.Stopwatch()
    ''' <summary>
    ''' Master switch: when False, the public output methods and the internal lap, add and separator
    ''' routines return without buffering anything.
    ''' </summary>
    Protected _OutFG As Boolean = True

    ''' <summary>
    ''' Threshold: laps whose status is below this value are counted but not written, and plain text
    ''' is dropped while the last lap was below it.
    ''' </summary>
    Protected _LogErrorLevel As Integer = 0
    ''' <summary>
    ''' Status of the most recent lap; it starts at 0, so with a threshold above 0, plain text and
    ''' separators are dropped until a lap at or above the threshold occurs.
    ''' </summary>
    Protected _prErrorLevel As Integer = 0
    Protected _LogFileName As String = Application.StartupPath & "\SysLog.txt"

    ''' <summary>
    ''' Number of numbered history copies kept; 0 or a value above 999 disables the history shift.
    ''' </summary>
    Protected _履歴数 As Integer = 20

    ''' <summary>
    ''' Elapsed time at initialization, used as the base for the total column of each lap line.
    ''' </summary>
    Protected _tickStart As Long = 0
    ''' <summary>
    ''' Elapsed time of the previous lap, so each lap column shows the time since the prior Lap
    ''' call.
    ''' </summary>
    Protected _tickCount As Long = 0
    Protected _sbNml As System.Text.StringBuilder
    Protected _sbErr As System.Text.StringBuilder
    ''' <summary>
    ''' Lap counts per status, indexed 0 to 3; statuses 8, 9 and other values are not counted.
    ''' </summary>
    Protected _ErrCnt() As Integer = {0, 0, 0, 0}


    ''' <summary>コンストラクター
    ''' </summary>
    Public Sub New(Optional ByVal pLogFileName As String = "")

        ' An empty argument keeps the default SysLog.txt next to the executable; any other name is
        ' forced to a .txt extension.
        If pLogFileName = "" Then
            _LogFileName = Application.StartupPath & "\SysLog.txt"
        Else
            _LogFileName = _拡張子txt化(pLogFileName)
        End If
        _sbNml = New System.Text.StringBuilder(_cBuffSize)
        _sbErr = New System.Text.StringBuilder(_cBuffSize)
        _初期処理()
    End Sub

    Public Sub New(ByVal pLogFileName As String, ByVal pLogErrorLevel As Integer)

        ' Blank names keep the default path; a negative level keeps the default threshold of 0.
        If pLogFileName.Trim <> "" Then
            _LogFileName = _拡張子txt化(pLogFileName)
        End If
        _sbNml = New System.Text.StringBuilder(_cBuffSize)
        _sbErr = New System.Text.StringBuilder(_cBuffSize)

        If pLogErrorLevel >= 0 Then
            _LogErrorLevel = pLogErrorLevel
        End If

        _初期処理()
    End Sub
    Public Sub New(ByVal pLogFileName As String _
                         , ByVal pLogErrorLevel As Integer _
                         , ByVal pBuffSize As Integer)


        If pLogFileName.Trim <> "" Then
            _LogFileName = _拡張子txt化(pLogFileName)
        End If

        ' A requested size of 3000 or less falls back to the 3000 minimum, so the capacity is
        ' never smaller.
        If pBuffSize > _cBuffSize Then
            _sbNml = New System.Text.StringBuilder(pBuffSize)
            _sbErr = New System.Text.StringBuilder(pBuffSize)
        Else
            _sbNml = New System.Text.StringBuilder(_cBuffSize)
            _sbErr = New System.Text.StringBuilder(_cBuffSize)
        End If

        If pLogErrorLevel >= 0 Then
            _LogErrorLevel = pLogErrorLevel
        End If

        _初期処理()
    End Sub

    Public Sub New(ByVal pLogFileName As String _
                         , ByVal pLogErrorLevel As Integer _
                         , ByVal pBuffSize As Integer _
                         , ByVal p履歴数 As Integer)


        If pLogFileName.Trim <> "" Then _LogFileName = _拡張子txt化(pLogFileName)

        If pBuffSize > _cBuffSize Then
            _sbNml = New System.Text.StringBuilder(pBuffSize)
            _sbErr = New System.Text.StringBuilder(pBuffSize)
        Else
            _sbNml = New System.Text.StringBuilder(_cBuffSize)
            _sbErr = New System.Text.StringBuilder(_cBuffSize)
        End If

        If pLogErrorLevel >= 0 Then
            _LogErrorLevel = pLogErrorLevel
        End If

        ' A negative history count keeps the default of 20; 0 is accepted and turns the history
        ' shift off.
        If p履歴数 >= 0 Then
            _履歴数 = p履歴数
        End If
        _初期処理()
    End Sub
    Public Property OutFG() As Boolean
        Get
            Return _OutFG
        End Get
        Set(ByVal value As Boolean)
            _OutFG = value
        End Set
    End Property
    Public Property LogErrorLevel() As Integer
        Get
            Return _LogErrorLevel
        End Get
        Set(ByVal value As Integer)
            _LogErrorLevel = value
        End Set
    End Property
    Public Property LogFileName() As String
        Get
            Return _LogFileName
        End Get
        Set(ByVal value As String)
            _LogFileName = value
        End Set
    End Property
    Public Property 履歴数() As Integer
        Get
            Return _履歴数
        End Get
        Set(ByVal value As Integer)
            _履歴数 = value
        End Set
    End Property
    Public Function GetErrorCnt(ByVal pStatus As Integer) As Integer

        ' Returns -1 for any status outside 0 to 3, such as 8 or 9, which have no counter.
        If pStatus < 0 Or pStatus > 3 Then
            Return -1
        End If
        Return _ErrCnt(pStatus)

    End Function

    ''' <summary>
    ''' Lap only adds a line to the normal buffer; nothing reaches the file until a Write variant or
    ''' Show is called.
    ''' </summary>
    Public Sub Lap(ByVal pStatus As Integer _
                , ByVal pMsg As String _
                , Optional ByVal pOptMg As String = "")
        If _OutFG = False Then
            Exit Sub
        End If
        _Lap(pStatus, pMsg, pOptMg, _sbNml)
    End Sub

    ''' <summary>
    ''' Takes the message first, with the status defaulting to 0, so that a plain message call logs
    ''' as normal.
    ''' </summary>
    Public Sub Lap(ByVal pMsg As String _
                , Optional ByVal pOptMg As String = "" _
                , Optional ByVal pStatus As Integer = 0)
        If _OutFG = False Then
            Exit Sub
        End If
        _Lap(pStatus, pMsg, pOptMg, _sbNml)
    End Sub

    Public Sub Add(ByVal Pstr As String)
        If _OutFG = False Then
            Exit Sub
        End If
        ' Plain text is kept only while the last lap's status is at or above the threshold, so it
        ' stays with the lap it follows.
        If _prErrorLevel < _LogErrorLevel Then
            Exit Sub
        End If
        _Add(Pstr)
    End Sub

    Public Sub LapS(ByVal pStatus As Integer _
            , ByVal pMsg As String _
            , Optional ByVal pOptMg As String = "")
        LapSuccess(pStatus, pMsg, pOptMg)
    End Sub

    Public Sub LapSuccess(ByVal pStatus As Integer _
                        , ByVal pMsg As String _
                        , Optional ByVal pOptMg As String = "")


        ' Clears the normal buffer first, so any unwritten lines buffered before this call are
        ' discarded instead of written.
        If _OutFG = False Then
            Exit Sub
        End If
        _Clear(_sbNml)
        _Lap(pStatus, pMsg, pOptMg, _sbNml)
        _Write(_sbNml)
    End Sub

    ''' <summary>
    ''' Only buffers the legend and version lines; they reach the file with the next write. The
    ''' _OutFG and level checks happen inside the add routine.
    ''' </summary>
    Public Sub AddSysInfo(Optional ByVal Pstr As String = "")
        Dim SystemVersion As System.Version

        Dim AsmUpdate As DateTime
        Dim str As String = ""
        SystemVersion = My.Application.Info.Version

        ' Reads the last-write time of the running executable, built from the startup path and the
        ' assembly name.
        AsmUpdate = File.GetLastWriteTime(Application.StartupPath & "\" & My.Application.Info.AssemblyName & ".exe")
        Dim LogS As String
        LogS = "凡例：○>正常 ●>注意 ◆>警告 ★★>重大  "
        _Add(LogS)
        LogS = Application.StartupPath & "\" & My.Application.Info.AssemblyName & ".exe  Ver " _
                    & SystemVersion.Major & ". " _
                    & SystemVersion.Minor & ". " _
                    & SystemVersion.Build & ". " _
                    & SystemVersion.Revision _
                    & "   ExeUpdate= " & AsmUpdate.ToString() _
                    & "  " & Pstr
        _Add(LogS)

    End Sub

    Public Sub LineSP(ByVal Pch As String)
        If _OutFG = False Then
            Exit Sub
        End If
        If _prErrorLevel < _LogErrorLevel Then
            Exit Sub
        End If
        _LineSP(Pch, _sbNml)

    End Sub

    Public Sub Write()
        _Write(_sbNml)

    End Sub

    Public Sub Clear()
        _Clear(_sbNml)
    End Sub

    Public Sub AddTop(ByVal pHeaderStr As String)
        _AddTop(pHeaderStr)
    End Sub

    Public Sub LapE(ByVal pStatus As Integer _
                , ByVal pMsg As String _
                , Optional ByVal pOptMg As String = "")

        LapWrite(pStatus, pMsg, pOptMg)

    End Sub

    Public Sub LapW(ByVal pStatus As Integer _
                , ByVal pMsg As String _
                , Optional ByVal pOptMg As String = "")

        LapWrite(pStatus, pMsg, pOptMg)

    End Sub


    ''' <summary>
    ''' Unlike LapSuccess, this keeps text already in the normal buffer, and writes it ahead of the
    ''' new lap line.
    ''' </summary>
    Public Sub LapWrite(ByVal pStatus As Integer _
                , ByVal pMsg As String _
                , Optional ByVal pOptMg As String = "")

        If _OutFG = False Then
            Exit Sub
        End If
        _Lap(pStatus, pMsg, pOptMg, _sbNml)
        _Write(_sbNml)

    End Sub
    Public Sub LapWrite(ByVal pMsg As String _
                , Optional ByVal pOptMg As String = "" _
                , Optional ByVal pStatus As Integer = 0)

        If _OutFG = False Then
            Exit Sub
        End If
        _Lap(pStatus, pMsg, pOptMg, _sbNml)
        _Write(_sbNml)

    End Sub


    Public Sub AddWrite(ByVal Pstr As String)
        If _OutFG = False Then
            Exit Sub
        End If
        If _prErrorLevel < _LogErrorLevel Then
            Exit Sub
        End If
        _Add(Pstr)
        _Write(_sbNml)
    End Sub

    ''' <summary>
    ''' Gives the same result as AddWrite, including the _OutFG and level checks.
    ''' </summary>
    Public Sub LogOut(ByVal Pstr As String)
        AddWrite(Pstr)
    End Sub


    Public Sub LineSPWrite(ByVal Pch As String)

        If _OutFG = False Then
            Exit Sub
        End If
        If _prErrorLevel < _LogErrorLevel Then
            Exit Sub
        End If
        _LineSP(Pch, _sbNml)
        _Write(_sbNml)

    End Sub

    Public Sub Show(Optional ByVal pStatus As Integer = -1 _
                , Optional ByVal pEndMsg As String = "")

        ' Both buffers are flushed before the optional end line, so the end line is written last.
        _Write(_sbNml)
        _Write(_sbErr)
        If pEndMsg <> "" Then
            ' The end line uses status 8, which gets the ">>>" mark and is not counted.
            LapWrite(cStatus_SysLog, "終了", pEndMsg)
        End If
        ' A status of 9 or higher only flushes and writes the end message and never reaches the
        ' count check.
        If pStatus >= cStatus_無効 Then
            Exit Sub
        End If

        If _sbNml.ToString.Trim <> "" Then
            _Write(_sbNml)
        End If
        If _sbErr.ToString.Trim <> "" Then
            _Clear(_sbErr)
        End If

        ' Each case checks the counts at its own level and above. With pStatus 2, one warning or
        ' one critical lap triggers the call, while caution laps alone do not. The default of -1
        ' falls to Case Else and always triggers it.
        Select Case pStatus
            Case cStatus_正常
                ' Case 0 also counts normal laps, so any lap with status 0 to 3 triggers the call.
                If _ErrCnt(cStatus_正常) > 0 Or _
                   _ErrCnt(cStatus_注意) > 0 Or _
                   _ErrCnt(cStatus_警告) > 0 Or _
                   _ErrCnt(cStatus_重大) > 0 Then

                    ClsAtFileIO.at関連付け起動(_LogFileName)

                End If
            Case cStatus_注意
                If _ErrCnt(cStatus_注意) > 0 Or _
                   _ErrCnt(cStatus_警告) > 0 Or _
                   _ErrCnt(cStatus_重大) > 0 Then

                    ClsAtFileIO.at関連付け起動(_LogFileName)

                End If
            Case cStatus_警告
                If _ErrCnt(cStatus_警告) > 0 Or _
                   _ErrCnt(cStatus_重大) > 0 Then

                    ClsAtFileIO.at関連付け起動(_LogFileName)

                End If
            Case cStatus_重大
                If _ErrCnt(cStatus_重大) > 0 Then

                    ClsAtFileIO.at関連付け起動(_LogFileName)

                End If
            Case Else

                ClsAtFileIO.at関連付け起動(_LogFileName)

        End Select

    End Sub

#Region "エラーコメント2012=>要らない？"

    ''' <summary> エラー表示用、行区切線を挿入し初期エラーメッセージをセット
    ''' エラー表示用、変数クリアー処理
    ''' 一連のエラー表示の始まり
    ''' </summary>
    ''' <param name="Pstr">初期エラーメッセージ</param>
    Public Sub ErrStart(ByRef Pstr As String)

        ' Starts a new error section: earlier unwritten error text is dropped and a line of 80
        ' separator characters begins the buffer.
        _Clear(_sbErr)
        _LineSP(_cエラー区切, _sbErr)

        If Pstr.Trim <> "" Then
            If Pstr.EndsWith(ControlChars.NewLine) = False Then
                ' Pstr is passed ByRef, so the caller's variable also gets the trailing newline.
                Pstr &= ControlChars.NewLine
            End If

            _sbErr.Append(Pstr)
        End If
    End Sub

    ''' <summary> EW文字列を追加書き
    ''' </summary>
    Public Sub ErrAdd(ByRef Pstr As String, _
                      Optional ByVal pClearFG As Boolean = False)

        ' When pClearFG is False, the buffer is cleared and a new separator line begins it. When
        ' it is True, the text is appended to the current section.
        If pClearFG = False Then
            _Clear(_sbErr)
            _LineSP(_cエラー区切, _sbErr)
        End If

        If Pstr.Trim <> "" Then
            If Pstr.EndsWith(ControlChars.NewLine) = False Then
                Pstr &= ControlChars.NewLine
            End If
            _sbErr.Append(Pstr)
        End If

    End Sub

    ''' <summary>Err変数に追加しすぐに書き込む
    ''' </summary>
    Public Sub ErrWrite(ByVal pMsg As String _
                       , Optional ByVal pOptMg As String = "" _
                       , Optional ByVal pStatus As Integer = cStatus_重大)

        ' Goes through the normal lap formatting, so the status is counted and the lap timer moves
        ' on exactly as for a regular lap, but the line lands in the error buffer.
        _Lap(pStatus, pMsg, pOptMg, _sbErr)
        _Write(_sbErr)

    End Sub

    Public Sub ErrWrite(ByVal pStatus As Integer _
                   , ByVal pMsg As String _
                   , Optional ByVal pOptMg As String = "")


        ' Overload taking the status first; it forwards with the arguments reordered, and the
        ' status has no default here.
        ErrWrite(pMsg, pOptMg, pStatus)

    End Sub

#End Region

#Region "Protectedメソッド"

    Protected Sub _初期処理()


        ' ログファイル作成
        Dim ScrLog As String = System.IO.Path.GetDirectoryName(_LogFileName)
        ' Creates the log folder if needed; this must run before the history shift and the first
        ' write, which both work inside that folder.
        System.IO.Directory.CreateDirectory(ScrLog)

        ' Runs before anything is written, so the previous run's log becomes copy _001 and this
        ' run starts a new file.
        _ファイル履歴シフト(_LogFileName, _履歴数)

        _Clear(_sbNml)
        _Clear(_sbErr)

        ' Header line recording the start time and the executable's last-write time; it is placed
        ' in the normal buffer and written with the system info below.
        _sbNml.Append("記号     Lap       経過     タイトル    起動日時= " _
                & Date.Now.ToString("yyyy/MM/dd HH:mm:ss") _
                & "     Exe作成日時=" & File.GetLastWriteTime(Application.StartupPath & "\" & My.Application.Info.AssemblyName & ".exe").ToString() & ControlChars.NewLine)
        _LineSP("*", _sbNml)
        AddSysInfo()
        _Write(_sbNml)

        ' The stopwatch starts after the header write, so both tick bases begin near zero and file
        ' I/O time is excluded from the first lap.
        _sw.Start()

        _tickCount = _sw.ElapsedMilliseconds
        _tickStart = _tickCount


    End Sub

    Protected Function _拡張子txt化(ByVal pLogFile As String) As String

        ' Only the extension is replaced. For example, "logs\run.log" relative to the current
        ' directory becomes the full path ending in "logs\run.txt".
        Dim directory As String = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(pLogFile))
        Dim filename As String = System.IO.Path.GetFileNameWithoutExtension(pLogFile)
        Dim extension As String = System.IO.Path.GetExtension(pLogFile)

        Return directory & "\" & filename & ".txt"

    End Function

    ''' <summary>
    ''' pStatus is ByRef, but it is only read here. The lap clock moves on even when the line is
    ''' filtered out, so the next lap measures from this call.
    ''' </summary>
    Protected Sub _Lap(ByRef pStatus As Integer _
                        , ByVal pMsg As String _
                        , ByVal pOptMg As String _
                        , ByRef pSb As Text.StringBuilder)

        If _OutFG = False Then
            Exit Sub
        End If

        _prErrorLevel = pStatus

        Dim Strs As String
        ' Milliseconds are narrowed to Integer, which is enough for about 24 days of elapsed time.
        Dim tickNow As Integer = _sw.ElapsedMilliseconds

        ' Removes one trailing CR LF so the message stays on the formatted line; only a single
        ' trailing pair is removed.
        pMsg = _atStrRightIsDell(pMsg, ControlChars.NewLine)

        Strs = ""
        Select Case pStatus
            Case cStatus_正常
                Strs = "○> "
                _ErrCnt(cStatus_正常) += 1
            Case cStatus_注意
                Strs = "●> "
                _ErrCnt(cStatus_注意) += 1
            Case cStatus_警告
                Strs = "◆> "
                _ErrCnt(cStatus_警告) += 1
            Case cStatus_重大
                Strs = "★★> "
                _ErrCnt(cStatus_重大) += 1
            Case Else
                Strs = ">>> "
        End Select

        ' Filtered laps still increment their counter above, so Show can react to them even though
        ' they are never written.
        If pStatus >= _LogErrorLevel Then

            ' Str puts a space before positive numbers, and each column is right-aligned. For
            ' example, with 150 ms since the last lap and 2300 ms since start, the lap field is "
            ' 150" (8 characters) and the total field is "        2300" (12 characters).
            Strs = Strs & (Strings.Right("          " & Str(tickNow - _tickCount), 8) _
                                                & "/" _
                                                & Strings.Right("          " & Str(tickNow - _tickStart), 12) _
                                                & " --- " _
                                                & pMsg _
                                                & " --- " _
                                                & Date.Now.ToString("yyyy/MM/dd HH:mm:ss") _
                                                & "    " & ControlChars.NewLine)


            If pOptMg.Trim = "" Then
                pSb.Append(Strs)
            Else
                ' The optional text goes on its own line(s) after the lap line and is forced to
                ' end with a newline.
                If pOptMg.EndsWith(ControlChars.NewLine) = False Then
                    pOptMg &= ControlChars.NewLine
                End If
                pSb.Append(Strs & pOptMg)
            End If

        End If

        _tickCount = tickNow

    End Sub
    Protected Sub _Add(ByRef Pstr As String)

        Try
            If _OutFG = False Then
                Exit Sub
            End If
            ' Uses the same level gate as the public Add, so internal calls such as AddSysInfo are
            ' suppressed in the same way.
            If _prErrorLevel < _LogErrorLevel Then
                Exit Sub
            End If
            ' Pstr is ByRef, so callers passing a variable get the added newline back.
            If Pstr.EndsWith(ControlChars.NewLine) = False Then
                Pstr &= ControlChars.NewLine
            End If
            _sbNml.Append(Pstr)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>任意文字(Pch)×80を書き込む
    ''' </summary>
    Protected Sub _LineSP(ByRef Pch As String _
                               , ByRef pSb As Text.StringBuilder)

        Try

            If _OutFG = False Then
                Exit Sub
            End If
            ' Separators follow the same last-lap level gate as plain text.
            If _prErrorLevel < _LogErrorLevel Then
                Exit Sub
            End If

            Dim Strs As String = ""

            ' Pads an empty string to 80 copies of the fill character, using the first character
            ' of Pch.
            Strs = Strs.PadRight((80), Pch) & ControlChars.NewLine
            pSb.Append(Strs)

        Catch ex As Exception

        End Try

    End Sub

    Protected Sub _Write(ByRef pSb As Text.StringBuilder)

        Try

            ' Opens in append mode each time, so every flush adds to the file.
            Using fs As New StreamWriter(_LogFileName _
                                , True _
                                , System.Text.Encoding.GetEncoding("shift_jis") _
                                )
                fs.Write(pSb.ToString())
                fs.Close()

                ' The buffer is cleared only after a successful write. If the open fails, the text
                ' stays buffered and is written again with the next flush.
                _Clear(pSb)

            End Using

        Catch ex As Exception

            MsgBox("出力ファイルのオープンに失敗しました。 on ClsAtDebugLog._LogOutSjis" _
                            & vbCrLf _
                            & _LogFileName _
                            & vbCrLf _
                            & ex.Message _
                            )

        End Try

    End Sub


    ''' <summary>全部クリアー
    ''' </summary>
    Protected Sub _Clear(ByRef pSb As Text.StringBuilder)

        ' Setting Length to 0 empties the builder but keeps its allocated capacity.
        pSb.Length = 0

    End Sub
    Protected Sub _AddTop(ByVal pHeaderStr As String)


        ' Both buffers are flushed first, so the file holds everything logged so far before it is
        ' rebuilt.
        _Write(_sbErr)
        _Write(_sbNml)


        Dim svFileName As String
        Dim directory As String = System.IO.Path.GetDirectoryName(_LogFileName)
        Dim filename As String = System.IO.Path.GetFileNameWithoutExtension(_LogFileName)
        Dim extension As String = System.IO.Path.GetExtension(_LogFileName)

        svFileName = directory & "\" & filename & "_tmp" & extension

        Dim str As String = ""
        ' The current log is renamed to a _tmp file next to it, and is then copied back line by
        ' line below the new header.
        File.Move(_LogFileName, svFileName)

        Try
            Using sw As New StreamWriter(_LogFileName _
                    , False _
                    , System.Text.Encoding.GetEncoding("shift_jis") _
                    )
                sw.Write(pHeaderStr & ControlChars.NewLine)
                ' This separator is always 80 asterisks and is written even when _OutFG is False
                ' or the level gate would drop a separator.
                sw.Write("********************************************************************************" & ControlChars.NewLine)
                Using rd As Global.System.IO.StreamReader = New Global.System.IO.StreamReader(svFileName, Global.System.Text.Encoding.GetEncoding("shift_jis"))
                    Do
                        str = rd.ReadLine
                        ' ReadLine drops the original line endings, so each line is rewritten with
                        ' CR LF.
                        If str IsNot Nothing Then sw.Write(str & ControlChars.NewLine)
                    Loop Until str Is Nothing
                    rd.Close()
                End Using
                sw.Close()
            End Using
            ' The temporary copy is deleted only if the rebuild succeeded; after a failure it
            ' remains beside the log.
            File.Delete(svFileName)

        Catch ex As Exception

            MsgBox("出力ファイルのオープンに失敗しました。 on ClsAtDebugLog._LogOutSjis" _
                            & vbCrLf _
                            & _LogFileName _
                            & vbCrLf _
                            & ex.Message _
                            )

        End Try

    End Sub

    Protected Sub _ファイル履歴シフト(ByVal sfilename As String _
                    , ByVal VerNo As Integer)

        ' ファイルの履歴シフト
        '
        Dim I As Integer
        Dim preFName As String = ""
        Dim curFName As String = ""

        ' Only counts from 1 to 999 are handled, which matches the three-digit number suffix.
        If VerNo > 999 Or _
            VerNo < 1 Then
            Exit Sub
        End If

        Dim directory As String = System.IO.Path.GetDirectoryName(sfilename)
        Dim filename As String = System.IO.Path.GetFileNameWithoutExtension(sfilename)
        Dim extension As String = System.IO.Path.GetExtension(sfilename)

        ' Deletes the oldest kept number and up to 20 numbers above it. With a count of 3, files
        ' _003 through _023 are removed.
        For I = Math.Min(VerNo + 20, 999) To VerNo Step -1

            curFName = directory & "\" & filename & "_" & _file連番作成(I) & extension

            If File.Exists(curFName) = True Then

                Kill(curFName)

            End If
        Next

        curFName = directory & "\" & filename & "_" & _file連番作成(VerNo) & extension
        If File.Exists(curFName) = True Then

            Kill(curFName)

        End If

        ' Shifts downward from the highest number so that no rename overwrites an existing file.
        ' With a count of 3, _002 becomes _003 and then _001 becomes _002.
        For I = VerNo - 1 To 1 Step -1

            preFName = directory & "\" & filename & "_" & _file連番作成(I) & extension
            curFName = directory & "\" & filename & "_" & _file連番作成(I + 1) & extension

            If File.Exists(preFName) = True Then

                Rename(preFName, _
                        curFName)

            End If

        Next

        ' Finally the current log itself becomes _001, so the new run starts with no existing base
        ' file.
        preFName = sfilename
        curFName = directory & "\" & filename & "_" & _file連番作成(1) & extension

        If File.Exists(preFName) = True Then

            Rename(preFName, _
                    curFName)

        End If
    End Sub
    Protected Function _file連番作成(ByVal No As Integer) As String

        Dim bufStr As String

        ' Zero-pads to three digits and keeps the rightmost three characters: 7 gives "007" and 42
        ' gives "042".
        bufStr = Strings.Right("000" & Trim(Str(No)), 3)

        Return (bufStr)
    End Function

    ''' <param name="pDls">含むときに削除したい文字　例 "\r\n"</param>
    ''' <remarks>pSrc右側に指定文字があったら削除した値を返す</remarks>
    Private Function _atStrRightIsDell(ByVal pSrc As String, ByVal pDls As String) As String


        ' The match ignores case, and is only used when it sits exactly at the end. For "abc"
        ' followed by CR LF, the index is 3 and 5 minus 3 equals 2, so "abc" is returned.
        Dim Idx As Integer = pSrc.ToUpper.LastIndexOf(pDls.ToUpper)

        If Idx >= 0 AndAlso (pSrc.Length - Idx) = pDls.Length Then
            Return _atStrLeft(pSrc, Idx)
        End If
        Return (pSrc)
    End Function

    Private Function _atStrLeft(ByVal pSrc As String, ByVal n As Integer) As String

        ' A negative count returns an empty string, and a count longer than the text returns it
        ' unchanged, so Substring is never given an invalid length.
        If n < 0 Then
            Return ""
        End If

        If pSrc.Length < n Then
            Return pSrc
        End If

        Return pSrc.Substring(0, n)

    End Function

#End Region

End Class
