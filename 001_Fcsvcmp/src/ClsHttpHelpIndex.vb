' Loads a help index of "key=path" lines, either read from a backslash-style folder or downloaded
' over HTTP, and opens the help page for a key in its associated program. DispHelpIndex drives the
' flow: on first use it calls _Ini, which fills _List through GetDataListFmFile or
' GetDataListFmURL and _split. It then asks MakeHelpURL, which uses GetKey and _hosei, for a
' target and starts it. _AvailableFG is shared by DispHelpIndex, GetKey, MakeHelpURL and _Ini;
' once an initialization fails it is set to False and all four stop early. _IniFG records that
' _List was loaded, and Ini clears it so that the next display loads the list again.
Option Explicit On
Option Strict On

Imports System.Net


Public Class ClsHttpHelpIndex


    Dim _AtCom As New ClsAtCom

    Dim _AtFileIO As New ClsAtFileIO

    Structure DataListtype
        Dim Key As String
        Dim Data As String
        Dim Classification As String
    End Structure
    ''' <summary>
    ''' Holds one entry per parsed index line. Each load replaces the list, and the first key match
    ''' wins in GetKey.
    ''' </summary>
    Public _List() As DataListtype = New ClsHttpHelpIndex.DataListtype() {}


    ''' <summary>
    ''' The number of download attempts GetTextFile makes, with _cTryWait passed to AtSleep after
    ''' each failed attempt.
    ''' </summary>
    Const _cTryCnt As Integer = 3
    Const _cTryWait As Integer = 500
    ''' <summary>
    ''' _Ini adds this name to the base folder after trimming that folder's trailing separator, and
    ''' switches its slashes to match the folder style.
    ''' </summary>
    Const _cHelpIndexFile As String = "/helpindex.txt"
    '-----------------------------------------------------------------------------------------------
    '   クラス内変数
    '-----------------------------------------------------------------------------------------------
    Dim _AvailableFG As Boolean = True
    Dim _IniFG As Boolean = False
    Dim _BaseFolder As String = ""
    Dim _wkFile As String = ""


    ''' <summary>
    ''' Exposes the flag as the strings "True" or "False". Setting "True" lets help run again after
    ''' a failed initialization. A string that CType cannot turn into a Boolean throws
    ''' InvalidCastException.
    ''' </summary>
    Property Available As String
        Get
            Available = CType(_AvailableFG, String)
        End Get
        Set(ByVal Value As String)
            _AvailableFG = CType(Value, Boolean)
        End Set
    End Property


    Property BaseFolder As String 'ベース ファルダ URL か、UNC 形式でしていする。
        '-------------------------------------------------------------------------------
        '   変更、参照
        '-------------------------------------------------------------------------------
        Set(ByVal Value As String)
            _BaseFolder = Value
        End Set
        Get
            BaseFolder = _BaseFolder
        End Get
    End Property

    ''' <summary>
    ''' A blank or omitted base folder leaves _BaseFolder unset, so MakeHelpURL returns "" until
    ''' BaseFolder or Ini supplies one.
    ''' </summary>
    Public Sub New(Optional pBaseFolder As String = "")

        If pBaseFolder.Trim <> "" Then
            Call Ini(pBaseFolder)
        End If

    End Sub


    ''' <summary>
    ''' Loads nothing itself. It only records the trimmed folder when it is non-blank, and resets
    ''' _IniFG so the next DispHelpIndex reloads the index. _AvailableFG is left as it is, and the
    ''' result is always 1.
    ''' </summary>
    Function Ini(pBaseFolder As String) As Integer




        _IniFG = False

        If pBaseFolder.Trim <> "" Then
            _BaseFolder = pBaseFolder.Trim
        End If


        Ini = 1
    End Function


    ''' <summary>
    ''' Returns 1 as soon as one attempt succeeds. Otherwise it makes three attempts in all, pausing
    ''' after each one, then shows only the last exception message and returns -1.
    ''' </summary>
    Function GetTextFile(pSrcURL As String, pLocalFile As String) As Integer
        '------------------------------------------------------------------------------
        '
        '   Web サーバーからダウンロード
        '
        '   pSrcURL     ;   URL
        '
        '   pLocalFile  ;   ローカルファイル名
        '
        '   戻り        ;   < 0     ;   エラー発生（メッセージを表示）
        '                   > 0     ;   ダウンロード成功
        '------------------------------------------------------------------------------

        Dim ErrMsg As String = ""
        Dim i As Integer = 0

        Do
            '------------------------------------------------------------------------------
            '   ダウンロードを試行する
            '------------------------------------------------------------------------------
            GetTextFile = _GetTextFile(pSrcURL, pLocalFile, ErrMsg)
            If GetTextFile >= 0 Then
                Exit Function
            End If
            _AtCom.AtSleep(_cTryWait)
            i += 1
        Loop While i < _cTryCnt

        MessageBox.Show("Error on ClsHttpUpDown.GetTextFile" + ControlChars.CrLf + ControlChars.CrLf + ErrMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Error)

        GetTextFile = -1

    End Function

    ''' <summary>
    ''' WebClient.DownloadFile writes the response to pLocalFile. Any exception, such as a network
    ''' or HTTP error, becomes -1 and its message is returned through pErrMsg.
    ''' </summary>
    Private Function _GetTextFile(pSrcURL As String, pLocalFile As String, ByRef pErrMsg As String) As Integer

        Try
            Using c As New System.Net.WebClient
                c.DownloadFile(pSrcURL, pLocalFile)
            End Using
            _GetTextFile = 1
        Catch ex As Exception
            pErrMsg = ex.Message
            _GetTextFile = -1
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 when help is disabled or no target is found for the key, -1 when initialization
    ''' fails or starting the target throws, and 1 when the target was started. pStatusBar, if
    ''' given, shows each stage.
    ''' </summary>
    Function DispHelpIndex(pkey As String, Optional ByRef pStatusBar As Label = Nothing) As Integer


        '------------------------------------------------------------
        '   使用可能かチェック
        '------------------------------------------------------------
        If _AvailableFG = False Then
            MessageBox.Show("現在、インターネットにアクセスして、" + ControlChars.CrLf + "ヘルプを表示出来ません。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        '------------------------------------------------------------
        '   URLの取得
        '------------------------------------------------------------
        Dim pSTR As String
        Dim RTN As Integer
        Dim ret As Integer
        Dim s1 As String
        Dim s2 As String

        _AtCom.atStatusBar("ヘルプ 表示中。。", pStatusBar)

        ret = 0

        ' The index loads lazily on the first call. If _Ini returns 0 (unavailable, or an empty
        ' index) or a negative value (a read or download error), help is disabled and stays
        ' disabled until Available is set to "True".
        If _IniFG = False Then

            _AtCom.atStatusBar("ヘルプ 初期化中", pStatusBar)
            '-------------------
            '   初期化
            '-------------------
            ret = _Ini(_BaseFolder)
            If ret > 0 Then
                _IniFG = True
            Else
                _IniFG = False
                _AvailableFG = False
                _AtCom.atStatusBar("ヘルプ 初期化失敗", pStatusBar)
                Return -1
            End If

        End If

        _AtCom.atStatusBar("ヘルプ URL準備", pStatusBar)
        pSTR = MakeHelpURL(pkey)
        If pSTR.Trim = "" Then
            MessageBox.Show("現在、ヘルプは表示できません。" + ControlChars.CrLf + ControlChars.CrLf _
                          + "Kye= " + pkey + ControlChars.CrLf _
                          + "URL= " + pSTR, "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            _AtCom.atStatusBar("", pStatusBar)
            Return 0
        End If

        'UNCの時は " で括る。（# 付きは除く）
        If pSTR.IndexOf("\") >= 0 AndAlso pSTR.IndexOf("#") < 0 Then
            pSTR = Chr(34) + pSTR + Chr(34)
        End If

        Try
            '-----------------------------------
            '   ブラウザを開く
            '-----------------------------------
            _AtCom.atStatusBar("ヘルプ 表示中。Process.Start", pStatusBar)

            pSTR = pSTR.Trim
            If pSTR.IndexOf("#") < 0 Then
                ClsAtFileIO.at関連付け起動(pSTR.Trim)
            Else
                s1 = _AtCom.atStrSpritLeft(pSTR, "#")
                s2 = _AtCom.atStrSpritRight(pSTR, "#")

                ClsAtFileIO.at関連付け起動(s1, "#" + s2)
            End If

            RTN = 1

        Catch ex As Exception
            MessageBox.Show("Error on ClsHttpUpDown.DispHelpIndex" + ControlChars.CrLf + ControlChars.CrLf + ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _AtCom.atStatusBar("", pStatusBar)
            RTN = -1
        End Try


        Return RTN

    End Function


    ''' <summary>
    ''' Downloads to one fixed temporary file under the application data folder, which each call
    ''' overwrites, then parses it. The result is the entry count, or a negative value on a download
    ''' or read failure.
    ''' </summary>
    Function GetDataListFmURL(pSrcURL As String) As Integer

        Dim AppData As String = _AtFileIO.AtMakeAppDataForlder(My.Application.Info.AssemblyName, "Ft") ''2011.10.12
        _wkFile = AppData + "\_tmpHttpUpDown.txt"


        Dim ret As Integer = 0

        '----------------------------------------
        '   ファイルをダウンロードする
        '----------------------------------------
        ret = GetTextFile(pSrcURL, _wkFile)
        If ret < 0 Then
            Return ret
        End If

        '----------------------------------------
        '   ファイルから、リストを作成する
        '----------------------------------------
        ret = _split(_wkFile, _List)
        If ret < 0 Then
            Return ret
        End If

        Return ret

    End Function

    Function GetDataListFmFile(pSrcFile As String) As Integer

        Dim ret As Integer = 0

        '----------------------------------------
        '   ファイルから、リストを作成する
        '----------------------------------------
        ret = _split(pSrcFile, _List)
        If ret < 0 Then
            Return ret
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Splits only on CrLf. For each line it keeps what atStrSpritLeft returns before an
    ''' apostrophe, then splits that text on "=". For example, "tool=a/x.htm=Menu ' note" gives Key
    ''' "tool", Data "a/x.htm" and Classification "Menu". A fourth field is ignored, and lines
    ''' without "=" are skipped.
    ''' </summary>
    Function GetDataListFmString(pBuf As String) As Integer

        Dim wkStr2 As String() = New String() {}


        Dim listCNt As Integer = 0
        Dim wkstr3 As String

        '----------------------------------------
        '   ラインに区切る
        '----------------------------------------
        wkStr2 = Split(pBuf, ControlChars.CrLf)


        '----------------------------------------
        '   Key と 項目に分割する
        '----------------------------------------
        Dim wkstr4() As String
        For i = 0 To wkStr2.Length - 1

            wkstr3 = _AtCom.atStrSpritLeft(wkStr2(i), "'")

            wkstr4 = Split(wkstr3, "=")
            If wkstr4.Length >= 2 Then

                ' The upper bound becomes the current count, so the first stored entry cuts any
                ' longer earlier list down to size. If no line parses, the previous _List stays as
                ' it was.
                ReDim Preserve _List(listCNt)
                _List(listCNt).Key = wkstr4(0).Trim
                _List(listCNt).Data = wkstr4(1).Trim

                If wkstr4.Length >= 3 Then
                    _List(listCNt).Classification = wkstr4(2).Trim

                Else
                    _List(listCNt).Classification = ""

                End If


                listCNt += 1
            End If

        Next

        Return listCNt

    End Function
    ''' <summary>
    ''' Compares trimmed keys without regard to case, so " Help " matches "help". It returns the
    ''' first match's Data, or "" when help is disabled or no key matches.
    ''' </summary>
    Function GetKey(pKey As String) As String

        If _AvailableFG = False Then
            Return ""
        End If

        GetKey = ""
        For i As Integer = 0 To _List.Length - 1
            If _List(i).Key.ToLower.Trim = pKey.ToLower.Trim Then
                Return _List(i).Data
            End If
        Next

        Return ""

    End Function

    ''' <summary>
    ''' Returns "" when help is disabled, the base folder is blank, the key is missing, or the
    ''' result falls outside the base folder. A backslash in _BaseFolder selects "\" handling;
    ''' otherwise "/" is used and UNCFG stays True.
    ''' </summary>
    Function MakeHelpURL(pKey As String) As String

        If _AvailableFG = False Then
            Return ""
        End If

        Dim wkData As String
        Dim wkStr As String

        Dim UNCFG As Boolean = True
        Dim sp As String = "/"

        '-------------------------------------
        '   設定確認
        '-------------------------------------
        If _BaseFolder.Trim = "" Then
            Return ""
        End If

        If _BaseFolder.IndexOf("\") >= 0 Then
            UNCFG = False
            sp = "\"
        End If


        wkData = GetKey(pKey)
        If wkData = "" Then
            Return ""
        End If

        '----------------------------------------------
        '   期待した URL を作成する
        '----------------------------------------------
        _BaseFolder = _AtCom.atStrRightIsDell(_BaseFolder, sp)
        wkData = _AtCom.atStrLeftIsAdd(wkData, sp)
        wkStr = _BaseFolder + wkData

        If UNCFG = True Then
            wkStr = wkStr.Replace("\", "/")
            '------------------------------------------------------------
            '   ../ を解釈する
            '------------------------------------------------------------
            wkStr = _hosei(wkStr, "/")

        Else
            wkStr = wkStr.Replace("/", "\")
            '------------------------------------------------------------
            '   ../ を解釈する
            '------------------------------------------------------------
            wkStr = _hosei(wkStr, "\")

        End If

        '----------------------------------------------
        '   ベース フォルダ 配下であることを確認する
        '----------------------------------------------
        Dim wkBase As String
        If UNCFG = True Then
            wkBase = _hosei(_BaseFolder.Replace("\", "/"), "/")
        Else
            wkBase = _hosei(_BaseFolder.Replace("/", "\"), "\")
        End If
        If Not wkStr.StartsWith(wkBase + sp, StringComparison.Ordinal) Then
            Return ""
        End If


        Return wkStr

    End Function

    ''' <summary>
    ''' ../ を解釈する
    ''' </summary>
    Private Function _hosei(pUrl As String, Optional pSep As String = "/") As String

        Dim wStr() As String

        wStr = Split(pUrl, pSep)
        Dim wKeep As Boolean = wStr.Length > 1 AndAlso wStr(1).Trim = "" AndAlso (wStr(0).Trim = "" OrElse wStr(0).Trim.EndsWith(":"))

        _hosei = ""
        '----------------------------
        '   ../ を 除去する
        '----------------------------
        Dim j As Integer
        For i = 0 To wStr.Length - 1
            If wStr(i).Trim = ".." Then  '.. が有る
                '---------------------------------------
                '   前を探す
                '---------------------------------------
                For j = i - 1 To 0 Step -1
                    If Not (wStr(j).Trim = "") And Not (wStr(j).Trim = "..") Then
                        '前データが有る
                        wStr(i) = ""
                        wStr(j) = ""
                        Exit For
                    End If
                Next
            End If
        Next

        '----------------------------
        '   ../ を除去した、文字を再生
        '----------------------------
        _hosei = ""
        ' Every kept segment is prefixed with the separator, so the rebuilt string always starts
        ' with one. The check below keeps that separator only when pUrl itself began with the
        ' separator.
        For i = 0 To wStr.Length - 1
            If i = 1 AndAlso wKeep Then
                _hosei = _hosei + pSep
            ElseIf Not (wStr(i).Trim = "") And Not (wStr(i).Trim = "..") Then
                _hosei = _hosei + pSep + wStr(i).Trim
            End If
        Next

        '----------------------------
        '   先頭が / なら、対策
        '----------------------------
        If _AtCom.atStrLeft(pUrl, 1) = pSep Then
            '' いままで通り
        Else
            _hosei = _AtCom.atStrLeftIsDell(_hosei, pSep)
        End If

        Return _hosei

    End Function


    ''' <summary>
    ''' Uses the _BaseFolder field, not the argument. A backslash means the index is read as a file
    ''' from the share; otherwise it is downloaded from the URL. Its result is the entry count or an
    ''' error code, and DispHelpIndex needs a value above 0.
    ''' </summary>
    Private Function _Ini(pBaseFolder As String) As Integer

        If _AvailableFG = False Then
            Return 0
        End If


        Dim wkStr As String = ""
        Dim wkData As Integer = 0

        '-------------------------
        '   設定確認
        '-------------------------
        If _BaseFolder.IndexOf("\") >= 0 Then
            wkStr = _AtCom.atStrRightIsDell(_BaseFolder, "\") + _cHelpIndexFile
            wkStr = wkStr.Replace("/", "\")

            wkData = GetDataListFmFile(wkStr)
        Else
            wkStr = _AtCom.atStrRightIsDell(_BaseFolder, "/") + _cHelpIndexFile
            wkStr = wkStr.Replace("\", "/")

            wkData = GetDataListFmURL(wkStr)
        End If

        Return wkData

    End Function
    ''' <summary>
    ''' Returns -1 when the file text is blank. Line breaks are CrLf if any are present, otherwise
    ''' Lf; text with neither becomes a single line. A file whose lines all lack "=" returns 0,
    ''' which _Ini's caller treats as failure.
    ''' </summary>
    Private Function _split(pLocalFile As String, ByRef pList() As DataListtype) As Integer


        Dim wkStr1 As String = ""
        Dim wkStr2 As String() = New String() {}


        '----------------------------------------
        '   一括読み込み
        '----------------------------------------
        wkStr1 = _AtFileIO.atTextFileReadAllSJis(pLocalFile, "utf-8")
        If wkStr1.Trim = "" Then
            Return -1
        End If


        '----------------------------------------
        '   ラインに区切る
        '----------------------------------------
        If wkStr1.IndexOf(ControlChars.CrLf) >= 0 Then
            wkStr2 = Split(wkStr1, ControlChars.CrLf)
        ElseIf wkStr1.IndexOf(ControlChars.Lf) >= 0 Then
            wkStr2 = Split(wkStr1, ControlChars.Lf)
        Else
            wkStr2 = Split(wkStr1, ControlChars.CrLf)

        End If


        Dim listCNt As Integer = 0
        Dim wkstr3 As String
        '----------------------------------------
        '   Key と 項目に分割する
        '----------------------------------------
        Dim wkstr4() As String
        For i = 0 To wkStr2.Length - 1

            wkstr3 = _AtCom.atStrSpritLeft(wkStr2(i), "'")

            wkstr4 = Split(wkstr3, "=")
            If wkstr4.Length >= 2 Then

                ' ReDim Preserve sets the caller's array to exactly the parsed count so far, which
                ' is how GetDataListFmFile and GetDataListFmURL replace _List.
                ReDim Preserve pList(listCNt)
                pList(listCNt).Key = wkstr4(0).Trim
                pList(listCNt).Data = wkstr4(1).Trim

                If wkstr4.Length >= 3 Then
                    _List(listCNt).Classification = wkstr4(2).Trim

                Else
                    _List(listCNt).Classification = ""

                End If

                listCNt += 1
            End If

        Next

        Return listCNt
    End Function

End Class
