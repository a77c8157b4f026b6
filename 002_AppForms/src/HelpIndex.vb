' Finds help pages by key and opens them. The help folder is either a path containing "\" or a
' URL. On the first ShowHelp, InitHelpIndex loads helpindex.txt from that folder, by reading it
' directly or by downloading it with retries into an app-data file, and parses "key=url=note"
' lines into Entries. BuildHelpUrl then looks up the key, joins it to the folder, removes ".."
' segments, checks the scheme and hands the result to at関連付け起動. mbFlg gates everything: a failed
' initialization clears it, so help stays off until Online is set again. SetHelpFolder clears
' mbIndexInit, which forces a reload.
Option Explicit On
Option Strict On
''' <summary>
''' アプリケーションの_httpの「ヘルプ」を見るためのクラス。
''' アプリケーションが存在する_httpサーバを参照する。
''' </summary>
''' <remarks></remarks>
Partial Public Class HelpIndex

    Dim clsHt As ClsAtCom = New ClsAtCom
    Dim clsFl As FileManager = New FileManager

    ''' <summary>
    ''' ヘルプ・インデックス取得用
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure HelpEntry
        Public Key As String
        Public Url As String
        Public Note As String
    End Structure

    ''' <summary>
    ''' ヘルプ・インデックス結果。
    ''' </summary>
    ''' <remarks></remarks>
    Public Entries() As HelpEntry = New HelpEntry() {}

    ''' <summary>
    ''' miBaiCNT is the number of download attempts, and miWAIT is passed to clsHt.AtSleep after each
    ''' failed one.
    ''' </summary>
    Private Const miBaiCNT As Integer = 3
    Private Const miWAIT As Integer = 500
    Private Const HELP_INX_FILE_KEY1 As String = "/helpindex.txt"
    ''' <summary>
    ''' Online flag. ShowHelp sets it to False when index loading fails, and FindUrl, BuildHelpUrl
    ''' and InitHelpIndex then return empty or 0.
    ''' </summary>
    Private mbFlg As Boolean = True
    ''' <summary>
    ''' True once the index has loaded; checked by ShowHelp so that loading happens only once per
    ''' folder.
    ''' </summary>
    Private mbIndexInit As Boolean = False
    ''' <summary>
    ''' Containing "\" selects local-file mode, otherwise URL mode. BuildHelpUrl writes an adjusted
    ''' value back into this field.
    ''' </summary>
    Private msHelpPath As String = ""
    Private msTmpPath As String = ""


    ''' <summary>
    ''' ヘルプを表示できる状態かどうか（文字列で表す）。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property Online() As String
        Set(ByVal value As String)
            ' The text goes through CBool, so "True", "False" and numeric text are accepted; other
            ' text throws InvalidCastException.
            mbFlg = CBool(value)
        End Set
        Get
            Return CStr(mbFlg)
        End Get
    End Property
    ''' <summary>
    ''' ヘルプ・インデックスのあるフォルダのパスまたはURL。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property HelpFolder() As String
        Set(ByVal value As String)
            msHelpPath = value
        End Set
        Get
            Return msHelpPath
        End Get
    End Property

    Public Sub New(Optional ByVal baseFolder As String = "")
        If baseFolder.Trim <> "" Then
            ' The result is discarded, since SetHelpFolder returns 1 in every case.
            Dim result As Integer = SetHelpFolder(baseFolder)
        End If
    End Sub

    ''' <summary>
    ''' ヘルプファイルの'_http'以前のパスをセット
    ''' </summary>
    ''' <param name="baseFolder"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetHelpFolder(ByVal baseFolder As String) As Integer
        ' Cleared on every call, even when baseFolder is blank, so the next ShowHelp reloads the index.
        mbIndexInit = False
        If baseFolder.Trim <> "" Then msHelpPath = baseFolder.Trim
        Return 1
    End Function

    ''' <summary>
    ''' HttpToText+
    ''' </summary>
    ''' <param name="srcUrl"></param>
    ''' <param name="localFile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTextFileWithRetry(ByVal srcUrl As String, ByVal localFile As String) As Integer
        Dim errMsg As String = ""
        ' Makes up to three attempts and sleeps with miWAIT after each failure, including the
        ' last. Only the message from the final failure is shown.
        For ii = 0 To miBaiCNT - 1
            Dim result As Integer = GetTextFile(srcUrl, localFile, errMsg)
            If result >= 0 Then
                Return result
            Else
                clsHt.AtSleep(miWAIT)
            End If
        Next
        MessageBox.Show("Error on ClsHttpUpDown.GetTextFile" & vbCrLf & vbCrLf & errMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return -1
    End Function

    ''' <summary>
    ''' One download of srcUrl to the local file localFile: 1 on success, -1 with the message in errMsg.
    ''' </summary>
    Private Function GetTextFile(ByVal srcUrl As String, ByVal localFile As String, ByRef errMsg As String) As Integer
        Try
            Using client As New System.Net.WebClient
                client.DownloadFile(srcUrl, localFile)
            End Using
            Return 1
        Catch ex As Exception
            errMsg = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' ヘルプ・インデックスを表示する
    ''' </summary>
    ''' <param name="key">key-> "TeibetuSkumi|SKUM01.htm"</param>
    ''' <param name="statusLabel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowHelp(ByVal key As String, Optional ByRef statusLabel As System.Windows.Forms.Label = Nothing) As Integer

        ' While offline, it returns 0 without loading anything or touching the status label.
        If mbFlg = False Then
            MessageBox.Show("現在、インターネットにアクセスして、" & vbCrLf & "ヘルプを表示出来ません。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        With clsHt
            .atStatusBar("ヘルプ 表示中。。", statusLabel)

            Dim riRes As Integer = 0
            ' On failure, both flags are cleared, so later calls show the offline message until
            ' Online is set back to True.
            If mbIndexInit = False Then
                clsHt.atStatusBar("ヘルプ 初期化中", statusLabel)
                riRes = InitHelpIndex(msHelpPath)
                If riRes > 0 Then
                    mbIndexInit = True
                Else
                    mbIndexInit = False
                    mbFlg = False
                    clsHt.atStatusBar("ヘルプ 初期化失敗", statusLabel)
                    Return -1
                End If
            End If

            clsHt.atStatusBar("ヘルプ URL準備", statusLabel)

            Dim rsTmpURL As String = BuildHelpUrl(key)
            If rsTmpURL.Trim = "" Then
                MessageBox.Show("現在、ヘルプは表示できません。" & vbCrLf & vbCrLf & _
                                "Kye= " & key & vbCrLf & _
                                "URL= " & rsTmpURL _
                                , "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                clsHt.atStatusBar("", statusLabel)
                Return 0
            End If
            ' A file path without an anchor is wrapped in double quotes; a value containing "#" is
            ' instead split below.
            If rsTmpURL.IndexOf("\") >= 0 AndAlso rsTmpURL.IndexOf("#") < 0 Then rsTmpURL = """" & rsTmpURL & """"

            Try
                clsHt.atStatusBar("ヘルプ 表示中。Process.Start", statusLabel)
                rsTmpURL = rsTmpURL.Trim
                ' Split at "#" with atStrSpritLeft and atStrSpritRight, and the anchor is passed
                ' on with "#" added back.
                If rsTmpURL.IndexOf("#") >= 0 Then
                    Dim pageUrl As String = clsHt.atStrSpritLeft(rsTmpURL, "#")
                    Dim anchor As String = clsHt.atStrSpritRight(rsTmpURL, "#")
                    ClsAtFileIO.at関連付け起動(pageUrl, "#" & anchor)
                Else
                    ClsAtFileIO.at関連付け起動(rsTmpURL.Trim)
                End If
                riRes = 1
            Catch ex As Exception
                MessageBox.Show("Error on ClsHttpUpDown.DispHelpIndex" & vbCrLf & vbCrLf & _
                                ex.Message _
                                , "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                clsHt.atStatusBar("", statusLabel)
                riRes = -1
            End Try
            Return riRes
        End With
    End Function

    ''' <summary>
    ''' ヘルプインデックスのWeb用バージョンの取得
    ''' </summary>
    ''' <param name="srcUrl">代入）サーバのヘルプインデックスファイルのURL</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DownloadHelpIndex(ByVal srcUrl As String) As Integer
        ' The download always goes to the same file in an app-data subfolder "Ft" named after the
        ' assembly, so each download replaces the previous one.
        Dim tmpFolder As String = clsFl.CreateAppDataSubFolder(My.Application.Info.AssemblyName, "Ft")
        msTmpPath = tmpFolder & "\_tmpHttpUpDown.txt"

        Dim result As Integer = 0
        result = GetTextFileWithRetry(srcUrl, msTmpPath)
        If result < 0 Then Return result

        ' The parsed entries go into Entries. The count of entries is returned, or -1 when the
        ' file text is blank.
        result = ReadHelpIndexFile(msTmpPath, Entries)
        If result < 0 Then Return result
        Return result
    End Function

    ''' <summary>
    ''' ヘルプインデックスのローカル用バージョンの取得
    ''' </summary>
    ''' <param name="srcFile">代入）ヘルプインデックスファイルパス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function LoadIndexFromFile(ByVal srcFile As String) As Integer
        Dim result As Integer = 0
        result = ReadHelpIndexFile(srcFile, Entries)
        If result < 0 Then Return result

        Return result
    End Function

    ''' <summary>
    ''' ヘルプindexの取得
    ''' </summary>
    ''' <param name="text">代入）インデックスのテキスト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ParseIndexText(ByVal text As String) As Integer
        ' Parses the same line format as ReadHelpIndexFile but splits only on CRLF. Because "="
        ' separates fields, "k=p.htm?a=1" gives the URL "p.htm?a" and the note "1", and any fourth
        ' field is ignored. If no line matches, Entries keeps its previous contents.
        Dim lines() As String = New String() {}
        lines = Split(text, vbCrLf)
        Dim count As Integer = 0
        For ii = 0 To lines.Length - 1
            Dim lineText As String = clsHt.atStrSpritLeft(lines(ii), "'")
            Dim fields() As String = Split(lineText, "=")
            If fields.Length >= 2 Then
                ReDim Preserve Entries(count)
                Entries(count).Key = fields(0).Trim
                Entries(count).Url = fields(1).Trim
                If fields.Length >= 3 Then
                    Entries(count).Note = fields(2).Trim
                Else
                    Entries(count).Note = ""
                End If
                count = count + 1
            End If
        Next

        Return count
    End Function

#Region "略"
    ''' <summary>
    ''' The key comparison ignores case and surrounding spaces, and the first match wins. It returns
    ''' "" when offline or when no key matches.
    ''' </summary>
    Public Overloads Function FindUrl(ByVal key As String) As String
        If mbFlg = False Then Return ""
        Dim url As String = ""

        For ii = 0 To Entries.Length - 1
            If Entries(ii).Key.ToLower.Trim = key.ToLower.Trim Then
                Return Entries(ii).Url
            End If
        Next
        Return ""
    End Function


    ''' <summary>
    ''' Return "Http://~~~/htmlファイル名"
    ''' keyからURLを返す
    ''' </summary>
    ''' <param name="key"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function BuildHelpUrl(ByVal key As String) As String
        If mbFlg = False Then Return ""
        Dim pageUrl As String
        Dim url As String
        Dim separator As String

        Dim bUl As Boolean = True
        separator = "/"
        If msHelpPath.Trim = "" Then Return ""
        ' A folder containing "\" switches to file-system mode, with "\" as the separator and no
        ' scheme check.
        If msHelpPath.IndexOf("\") >= 0 Then bUl = False : separator = "\"

        pageUrl = FindUrl(key)
        If pageUrl = "" Then Return ""
        ' The adjusted folder is stored back into the field msHelpPath, not into a local copy, so
        ' later calls see the changed value.
        msHelpPath = clsHt.atStrRightIsDell(msHelpPath, separator)
        pageUrl = clsHt.atStrLeftIsAdd(pageUrl, separator)  '/gj/ActionList.htm#Ctl-TbTekiyoCD

        url = msHelpPath & pageUrl
        If bUl = True Then
            url = url.Replace("\", "/")
            url = RemoveDotDirs(url)
            ' A URL that no longer has the folder's scheme after ".." removal, or that parses as
            ' absolute on only one side, yields "".
            If Not HasSameScheme(url, msHelpPath) Then Return ""
        Else
            url = url.Replace("/", "\")
            url = RemoveDotDirs(url, "\")
        End If
        Return url
    End Function

    ''' <summary>
    ''' URLがヘルプフォルダと同じスキームかどうか。
    ''' </summary>
    Private Function HasSameScheme(ByVal rsUrl As String, ByVal rsBase As String) As Boolean
        Dim uBase As Uri = Nothing
        Dim uUrl As Uri = Nothing
        Dim bBase As Boolean = Uri.TryCreate(rsBase.Trim, UriKind.Absolute, uBase)
        Dim bUrl As Boolean = Uri.TryCreate(rsUrl.Trim, UriKind.Absolute, uUrl)
        ' When the base is not an absolute URI, the result is True only if the URL is not absolute
        ' either.
        If Not bBase Then Return Not bUrl
        If Not bUrl Then Return False
        Return String.Equals(uBase.Scheme, uUrl.Scheme, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' ".." による階層を除去する。
    ''' </summary>
    ''' <param name="url"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RemoveDotDirs(ByVal url As String, Optional ByVal separator As String = "/") As String
        Dim segments() As String = Split(url, separator)
        ' True when the path starts with two separators; for example, "\\srv\share" splits into
        ' "", "", "srv", "share".
        Dim bUnc As Boolean = segments.Length > 1 AndAlso segments(0) = "" AndAlso segments(1) = ""
        Dim result As String
        result = ""
        For ii = 0 To segments.Length - 1
            ' Each ".." clears itself and the nearest earlier segment that is neither blank nor
            ' "..". A ".." with nothing before it stays and is dropped in the rebuild, so "../a"
            ' becomes "a".
            If segments(ii).Trim = ".." Then
                For jj = ii - 1 To 0 Step -1
                    If segments(jj).Trim <> "" And segments(jj).Trim <> ".." Then
                        segments(ii) = "" : segments(jj) = ""
                        Exit For
                    End If
                Next
            End If
        Next

        result = ""
        For ii = 0 To segments.Length - 1
            ' Empty segments are dropped, so doubled separators do not survive, except the one after a
            ' scheme ("http:" + "" keeps "http://") and the leading pair of a shared folder ("\\srv").
            If (segments(ii).Trim <> "" And segments(ii).Trim <> "..") Or (ii = 1 And (segments(0).EndsWith(":") Or bUnc)) Then
                result = result & separator & segments(ii).Trim
            End If
        Next

        ' The rebuild adds a separator before every segment, so the leading one is removed unless
        ' the input itself started with the separator.
        If clsHt.atStrLeft(url, 1) <> separator Then
            result = clsHt.atStrLeftIsDell(result, separator)
        End If

        Return result
    End Function
#End Region

    ''' <summary>
    ''' ヘルプインデックスを初期化する
    ''' </summary>
    ''' <param name="baseFolder"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitHelpIndex(ByVal baseFolder As String) As Integer
        If mbFlg = False Then Return 0
        Dim indexPath As String = ""
        Dim result As Integer = 0
        ' The index is always the file helpindex.txt in the help folder; local mode reads it
        ' directly, and URL mode downloads it first.
        If msHelpPath.IndexOf("\") >= 0 Then
            indexPath = clsHt.atStrRightIsDell(msHelpPath, "\") & HELP_INX_FILE_KEY1
            indexPath = indexPath.Replace("/", "\")
            result = LoadIndexFromFile(indexPath)
        Else
            indexPath = clsHt.atStrRightIsDell(msHelpPath, "/") & HELP_INX_FILE_KEY1
            indexPath = indexPath.Replace("\", "/")
            result = DownloadHelpIndex(indexPath)
        End If
        Return result
    End Function


    Private Function ReadHelpIndexFile(ByVal localFile As String, ByRef list() As HelpEntry) As Integer

        Dim lines() As String = New String() {}
        Dim text As String = ""
        text = clsFl.ReadSjisText(localFile, "utf-8")
        ' An empty or all-blank file returns -1, which makes ShowHelp treat initialization as
        ' failed.
        If text.Trim = "" Then Return -1
        ' CRLF is tried first, then LF; text with neither becomes a single line.
        If text.IndexOf(vbCrLf) >= 0 Then
            lines = Split(text, vbCrLf)
        ElseIf text.IndexOf(vbLf) >= 0 Then
            lines = Split(text, vbLf)
        Else
            lines = Split(text, vbCrLf)
        End If

        Dim count As Integer = 0
        For ii = 0 To lines.Length - 1
            Dim lineText As String = clsHt.atStrSpritLeft(lines(ii), "'")
            Dim fields() As String = Split(lineText, "=")
            If fields.Length >= 2 Then
                ' Both callers pass Entries as list, so list and Entries refer to the same array
                ' inside this loop.
                ReDim Preserve list(count)
                list(count).Key = fields(0).Trim
                list(count).Url = fields(1).Trim
                If fields.Length >= 3 Then
                    Entries(count).Note = fields(2).Trim
                Else
                    Entries(count).Note = ""
                End If
                count = count + 1
            End If
        Next

        Return count
    End Function

End Class
