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
    Private mbFlg As Boolean = True
    Private mbIndexInit As Boolean = False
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
            ' CBool on a String accepts "True"/"False" or a numeric string and throws
            ' InvalidCastException on anything else.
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

    Public Sub New(Optional ByVal rs As String = "")
        If rs.Trim <> "" Then
            Dim rrn As Integer = SetHelpFolder(rs)
        End If
    End Sub

    ''' <summary>
    ''' ヘルプファイルの'_http'以前のパスをセット
    ''' </summary>
    ''' <param name="rs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetHelpFolder(ByVal rs As String) As Integer
        ' Cleared on every call, even when rs is blank, so the next ShowHelp reloads the index.
        mbIndexInit = False
        ' A blank argument keeps the current help folder.
        If rs.Trim <> "" Then msHelpPath = rs.Trim
        Return 1
    End Function

    ''' <summary>
    ''' HttpToText+
    ''' </summary>
    ''' <param name="rs"></param>
    ''' <param name="rb"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTextFileWithRetry(ByVal rs As String, ByVal rb As String) As Integer
        Dim rsEr As String = ""
        ' A result of 0 or more ends the loop at once. A negative result counts as a failure, so
        ' at most 3 attempts are made.
        For ii = 0 To miBaiCNT - 1
            Dim ires As Integer = GetTextFile(rs, rb, rsEr)
            If ires >= 0 Then
                Return ires
            Else
                clsHt.AtSleep(miWAIT)
            End If
        Next
        ' Shown only after all miBaiCNT attempts have failed.
        MessageBox.Show("Error on ClsHttpUpDown.GetTextFile" & vbCrLf & vbCrLf & rsEr, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return -1
    End Function

    ''' <summary>
    ''' One download of rs to the local file rb: 1 on success, -1 with the message in rsEr.
    ''' </summary>
    Private Function GetTextFile(ByVal rs As String, ByVal rb As String, ByRef rsEr As String) As Integer
        Try
            Using client As New System.Net.WebClient
                client.DownloadFile(rs, rb)
            End Using
            Return 1
        Catch ex As Exception
            rsEr = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' ヘルプ・インデックスを表示する
    ''' </summary>
    ''' <param name="rs">rs=key。key-> "TeibetuSkumi|SKUM01.htm"</param>
    ''' <param name="rsende"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowHelp(ByVal rs As String, Optional ByRef rsende As System.Windows.Forms.Label = Nothing) As Integer

        ' mbFlg is also set to False when the index fails to load, so help stays off until Online
        ' is set to "True" again.
        If mbFlg = False Then
            MessageBox.Show("現在、インターネットにアクセスして、" & vbCrLf & "ヘルプを表示出来ません。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        With clsHt
            .atStatusBar("ヘルプ 表示中。。", rsende)

            Dim riRes As Integer = 0
            ' The index is loaded once and kept until SetHelpFolder resets mbIndexInit. A load
            ' that yields 0 entries counts as a failure.
            If mbIndexInit = False Then
                clsHt.atStatusBar("ヘルプ 初期化中", rsende)
                riRes = InitHelpIndex(msHelpPath)
                If riRes > 0 Then
                    mbIndexInit = True
                Else
                    mbIndexInit = False
                    mbFlg = False
                    clsHt.atStatusBar("ヘルプ 初期化失敗", rsende)
                    Return -1
                End If
            End If

            clsHt.atStatusBar("ヘルプ URL準備", rsende)

            ' BuildHelpUrl returns "" when help is off, the folder is blank, the key is not in the
            ' index, or the URL scheme differs from the folder's.
            Dim rsTmpURL As String = BuildHelpUrl(rs)
            If rsTmpURL.Trim = "" Then
                MessageBox.Show("現在、ヘルプは表示できません。" & vbCrLf & vbCrLf & _
                                "Kye= " & rs & vbCrLf & _
                                "URL= " & rsTmpURL _
                                , "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                clsHt.atStatusBar("", rsende)
                Return 0
            End If
            If rsTmpURL.IndexOf("\") >= 0 AndAlso rsTmpURL.IndexOf("#") < 0 Then rsTmpURL = """" & rsTmpURL & """"

            Try
                clsHt.atStatusBar("ヘルプ 表示中。Process.Start", rsende)
                rsTmpURL = rsTmpURL.Trim
                ' A URL with "#" is split, and the part after it is passed as the argument. A file
                ' name passed to Process.Start has to name the page alone, without the anchor.
                If rsTmpURL.IndexOf("#") >= 0 Then
                    Dim ris As String = clsHt.atStrSpritLeft(rsTmpURL, "#")
                    Dim ris2 As String = clsHt.atStrSpritRight(rsTmpURL, "#")
                    ClsAtFileIO.at関連付け起動(ris, "#" & ris2)
                Else
                    ClsAtFileIO.at関連付け起動(rsTmpURL.Trim)
                End If
                riRes = 1
            Catch ex As Exception
                MessageBox.Show("Error on ClsHttpUpDown.DispHelpIndex" & vbCrLf & vbCrLf & _
                                ex.Message _
                                , "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                clsHt.atStatusBar("", rsende)
                riRes = -1
            End Try
            Return riRes
        End With
    End Function

    ''' <summary>
    ''' ヘルプインデックスのWeb用バージョンの取得
    ''' </summary>
    ''' <param name="rs">代入）サーバのヘルプインデックスファイルのURL</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DownloadHelpIndex(ByVal rs As String) As Integer
        ' Every download overwrites the same file in the "Ft" subfolder under the assembly's
        ' app-data folder.
        Dim rrsTmpPath As String = clsFl.CreateAppDataSubFolder(My.Application.Info.AssemblyName, "Ft")
        msTmpPath = rrsTmpPath & "\_tmpHttpUpDown.txt"

        Dim ri As Integer = 0
        ri = GetTextFileWithRetry(rs, msTmpPath)
        If ri < 0 Then Return ri

        ri = ReadHelpIndexFile(msTmpPath, Entries)
        If ri < 0 Then Return ri
        Return ri
    End Function

    ''' <summary>
    ''' ヘルプインデックスのローカル用バージョンの取得
    ''' </summary>
    ''' <param name="rs">代入）ヘルプインデックスファイルパス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function LoadIndexFromFile(ByVal rs As String) As Integer
        Dim ri As Integer = 0
        ri = ReadHelpIndexFile(rs, Entries)
        If ri < 0 Then Return ri

        Return ri
    End Function

    ''' <summary>
    ''' ヘルプindexの取得
    ''' </summary>
    ''' <param name="rs">代入）インデックスのテキスト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ParseIndexText(ByVal rs As String) As Integer
        Dim rs1() As String = New String() {}
        rs1 = Split(rs, vbCrLf)
        Dim ri As Integer = 0
        For ii = 0 To rs1.Length - 1
            Dim ris2 As String = clsHt.atStrSpritLeft(rs1(ii), "'")
            Dim rs2() As String = Split(ris2, "=")
            If rs2.Length >= 2 Then
                ' Each line of the form key=url[=note] adds one entry, and lines without "=" are
                ' skipped. If no line matches, Entries keeps its earlier contents.
                ReDim Preserve Entries(ri)
                Entries(ri).Key = rs2(0).Trim
                Entries(ri).Url = rs2(1).Trim
                If rs2.Length >= 3 Then
                    Entries(ri).Note = rs2(2).Trim
                Else
                    Entries(ri).Note = ""
                End If
                ri = ri + 1
            End If
        Next

        Return ri
    End Function

#Region "略"
    Public Overloads Function FindUrl(ByVal rs As String) As String
        If mbFlg = False Then Return ""
        Dim ris As String = ""

        For ii = 0 To Entries.Length - 1
            ' The match ignores case and surrounding spaces, and the first match wins, so a later
            ' duplicate key is never used.
            If Entries(ii).Key.ToLower.Trim = rs.ToLower.Trim Then
                Return Entries(ii).Url
            End If
        Next
        Return ""
    End Function


    ''' <summary>
    ''' Return "Http://~~~/htmlファイル名"
    ''' keyからURLを返す
    ''' </summary>
    ''' <param name="rsBig"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function BuildHelpUrl(ByVal rsBig As String) As String
        If mbFlg = False Then Return ""
        Dim rs As String
        Dim ris As String
        Dim msUlidsp As String

        Dim bUl As Boolean = True
        msUlidsp = "/"
        If msHelpPath.Trim = "" Then Return ""
        ' A backslash anywhere in the folder selects local-path mode: "\" separators and no scheme
        ' check.
        If msHelpPath.IndexOf("\") >= 0 Then bUl = False : msUlidsp = "\"

        rs = FindUrl(rsBig)
        If rs = "" Then Return ""
        ' This writes back to the field, so HelpFolder returns the adjusted value afterwards.
        msHelpPath = clsHt.atStrRightIsDell(msHelpPath, msUlidsp)
        rs = clsHt.atStrLeftIsAdd(rs, msUlidsp)  '/gj/ActionList.htm#Ctl-TbTekiyoCD

        ris = msHelpPath & rs
        If bUl = True Then
            ris = ris.Replace("\", "/")
            ris = RemoveDotDirs(ris)
            ' The scheme check runs only in URL mode. A mismatch returns "", which ShowHelp
            ' reports as help not available.
            If Not HasSameScheme(ris, msHelpPath) Then Return ""
        Else
            ris = ris.Replace("/", "\")
            ris = RemoveDotDirs(ris, "\")
        End If
        Return ris
    End Function

    ''' <summary>
    ''' URLがヘルプフォルダと同じスキームかどうか。
    ''' </summary>
    Private Function HasSameScheme(ByVal rsUrl As String, ByVal rsBase As String) As Boolean
        Dim uBase As Uri = Nothing
        Dim uUrl As Uri = Nothing
        Dim bBase As Boolean = Uri.TryCreate(rsBase.Trim, UriKind.Absolute, uBase)
        Dim bUrl As Boolean = Uri.TryCreate(rsUrl.Trim, UriKind.Absolute, uUrl)
        ' When the base is not an absolute URI, the check passes only if the URL is not absolute
        ' either.
        If Not bBase Then Return Not bUrl
        If Not bUrl Then Return False
        Return String.Equals(uBase.Scheme, uUrl.Scheme, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' ".." による階層を除去する。
    ''' </summary>
    ''' <param name="rs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RemoveDotDirs(ByVal rs As String, Optional ByVal rs2 As String = "/") As String
        ' Example: "/gj/sub/../ActionList.htm" gives "/gj/ActionList.htm". A ".." removes the
        ' nearest earlier non-empty segment, and a ".." with nothing before it is simply dropped.
        Dim rss1() As String = Split(rs, rs2)
        Dim bUnc As Boolean = rss1.Length > 1 AndAlso rss1(0) = "" AndAlso rss1(1) = ""
        Dim ris As String
        ris = ""
        For ii = 0 To rss1.Length - 1
            If rss1(ii).Trim = ".." Then
                For jj = ii - 1 To 0 Step -1
                    If rss1(jj).Trim <> "" And rss1(jj).Trim <> ".." Then
                        rss1(ii) = "" : rss1(jj) = ""
                        Exit For
                    End If
                Next
            End If
        Next

        ris = ""
        For ii = 0 To rss1.Length - 1
            ' Empty segments are dropped, so doubled separators do not survive, except the one after a
            ' scheme ("http:" + "" keeps "http://") and the leading pair of a shared folder ("\\srv").
            If (rss1(ii).Trim <> "" And rss1(ii).Trim <> "..") Or (ii = 1 And (rss1(0).EndsWith(":") Or bUnc)) Then
                ris = ris & rs2 & rss1(ii).Trim
            End If
        Next

        If clsHt.atStrLeft(rs, 1) <> rs2 Then
            ris = clsHt.atStrLeftIsDell(ris, rs2)
        End If

        Return ris
    End Function
#End Region

    ''' <summary>
    ''' ヘルプインデックスを初期化する
    ''' </summary>
    ''' <param name="rs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitHelpIndex(ByVal rs As String) As Integer
        If mbFlg = False Then Return 0
        Dim ris As String = ""
        Dim ri As Integer = 0
        ' The same backslash test as BuildHelpUrl decides whether helpindex.txt is read locally or
        ' downloaded.
        If msHelpPath.IndexOf("\") >= 0 Then
            ris = clsHt.atStrRightIsDell(msHelpPath, "\") & HELP_INX_FILE_KEY1
            ris = ris.Replace("/", "\")
            ri = LoadIndexFromFile(ris)
        Else
            ris = clsHt.atStrRightIsDell(msHelpPath, "/") & HELP_INX_FILE_KEY1
            ris = ris.Replace("\", "/")
            ri = DownloadHelpIndex(ris)
        End If
        Return ri
    End Function


    Private Function ReadHelpIndexFile(ByVal rs As String, ByRef rs1() As HelpEntry) As Integer

        Dim rsTmp() As String = New String() {}
        Dim ris As String = ""
        ris = clsFl.ReadSjisText(rs, "utf-8")
        ' An empty or blank file returns -1, which ShowHelp treats as a failed initialisation.
        If ris.Trim = "" Then Return -1
        ' CRLF is tried first, then LF. Text with neither becomes a single line.
        If ris.IndexOf(vbCrLf) >= 0 Then
            rsTmp = Split(ris, vbCrLf)
        ElseIf ris.IndexOf(vbLf) >= 0 Then
            rsTmp = Split(ris, vbLf)
        Else
            rsTmp = Split(ris, vbCrLf)
        End If

        Dim ri As Integer = 0
        For ii = 0 To rsTmp.Length - 1
            Dim ris2 As String = clsHt.atStrSpritLeft(rsTmp(ii), "'")
            Dim rsTmp2() As String = Split(ris2, "=")
            If rsTmp2.Length >= 2 Then
                ReDim Preserve rs1(ri)
                rs1(ri).Key = rsTmp2(0).Trim
                rs1(ri).Url = rsTmp2(1).Trim
                If rsTmp2.Length >= 3 Then
                    Entries(ri).Note = rsTmp2(2).Trim
                Else
                    Entries(ri).Note = ""
                End If
                ri = ri + 1
            End If
        Next

        Return ri
    End Function

End Class
