' Collects file and folder utilities for a Windows Forms program. They turn wildcard masks into
' anchored regular expressions that filter names, and write text and logs in Shift_JIS or UTF-8.
' They split and rejoin files, rotate numbered backup generations, clean up names and estimate
' their length, and run bulk copy, rename, compare and flatten jobs over folder trees. Many
' methods report failure through a return code and a message box instead of an exception, so
' callers test the returned value. Every instance holds one ClsAtCom helper, made by the
' constructor, that the path-building steps share. Mask lists flow from MaskToRegexArr into
' FileMaskCheck, which GetFolderSize and GetFileList call per file; each list or comparison log is
' first rotated by atファイル履歴シフトCk, so a run starts a fresh log and keeps older ones as numbered
' backups.
Imports System.Text.RegularExpressions
Public Class ClsAtFileIO
    Public Const ClsVersion As String = "1.0.0.0,   2014/11/15" ''-- add  GetParentFolder()

    ''------------------------------------------------------
    ''
    ''  At File 入出力関係 系.vb
    ''
    ''    0.99.99,    2008/03/09
    ''          atFile名変換    変換処理追加。：：：：：：：：：：：：：：：
    ''      添字 ：  にも対応。
    ''    0.99.99,    2008/03/08
    ''          MaskToRegex     Maskの後方一致対応    付加
    ''                               FileMaskCheck   Maskリスト対応       拡張
    ''    0.99.99,    2008/03/01
    ''          FilekMaskCheck               Maskマッチ      追加    ：：：：：：：：：：：：：：
    ''
    ''    0.99.99,    2008/02/01
    ''          atパス重複削除           追加    ：：：：：：：：：：：：：：
    ''          atFolderCopy             追加    ：：：：：：：：：：：：：：
    ''          atWorkFileCopy           追加    ：：：：：：：：：：：：：：
    ''
    ''    0.99.99,    2008/01/14
    ''          RegInstallFolderSet             最終バージョンアップ日付を追加。  &  更新     ：：：：：：：：：：：：：：
    ''          atGetDriveFmFolderName          追加。    ドライブ番号を見つける      ：：：：：：：：：：：：：：
    ''          at作業フォルダ確保              追加    ：：：：：：：：：：：：：：
    ''    0.99.99,    2007/09/20
    ''          atBackFileSize          ファイルのバックアップを行う  追加
    ''                                  KBサイズを超える時だけ
    ''    0.99.99,    2007/08/11
    ''          GetLastFolder             追加。
    ''          atファイル履歴シフト追加。（DBeditorより）
    ''    0.99.99,    2007/08/10
    ''          GetFolderSize             追加。（フォルダ内のＳＩＺＥを求める）
    ''          at履歴ファイル名作成      追加。（指定されたファイル名から、履歴ファイル名連番を求める）
    ''          atAppSysPath取得          追加。    アプリケーション用システムファイルパス取得
    ''
    ''    0.99.99,    2007/01/30
    ''          GetSubFolder      対象フォルダから対象外フォルダを削除する。   追加。
    ''          GetParentFolder   親フォルダを求める
    ''    ------------------------------------------------------

#Region " Fileを 移動して下の階層へ名称変更"

    ''------------------------------------------------------
    ''
    ''  Fileを 移動して下の階層へ名称変更
    ''     遠い階層   Filename ：　#BASE#\_送信テスト\FO20070525100000\￥ABCD_M.txt
    ''     変換後　   Filename ：　#BASE#\~!_送信テスト~!FO20070525100000~!！ABCD_M.txt
    ''  逆変換
    ''     変換後　   Filename ：　#BASE#\~!_送信テスト~!FO20070525100000~!！ABCD_M.txt
    ''     遠い階層   Filename ：　#BASE#\_送信テスト\FO20070525100000\￥ABCD_M.txt
    ''
    ''------------------------------------------------------

    Public Const cAtFileIO_Folder区切 As String = "~!"
    ''' <summary>
    ''' Takes the place of ":" inside flattened names, next to the "~!" folder separator above.
    ''' atFolderToFile名変換 writes the same "^" literally, so changing this constant alone does not
    ''' change that conversion.
    ''' </summary>
    Public Const cAtコロン区切 As String = "^"

#End Region
#Region " 変数定義部 "

    Private F短縮短縮名() As String = New String() {}
    Private F短縮元の名() As String = New String() {}

#End Region
#Region " 定数定義部 "

    ''------------------------------------------------------
    '' フォルダ情報
    ''------------------------------------------------------
    Private Const cAtFolder As String = "\At"

    ''------------------------------------------------------
    '' レジストリ情報
    ''------------------------------------------------------
    Private Const cRegMiroza As String = "Software\MiroZa\"
    ''' <summary>
    ''' Value names written under the per-application registry key by RegInstallFolderSet: the
    ''' startup folder, the chosen data folder and the day of registration.
    ''' </summary>
    Private Const cRegInstallFolder As String = "InstallFolder"
    Private Const cRegDataFolder As String = "DataFolder"
    Private Const cRegInstallDate As String = "RegInstallDate"

#End Region

#Region " ファイル読込み関係 "
    ''' <summary>
    ''' String helper created once per instance by the constructor and used by every path-building
    ''' step that trims or adds separators.
    ''' </summary>
    Protected _AtCom As ClsAtCom

    Public Sub New()
        Me._AtCom = New ClsAtCom
    End Sub

    ''' <summary>
    ''' One entry of GetFileList's output. BaseFolder is the folder the entry is relative to, and
    ''' FilePath holds the part of the path that remains after that base folder.
    ''' </summary>
    Public Structure FileListtype
        Dim FilePath As String
        Dim BaseFolder As String
    End Structure

#End Region

#Region " Mask 関係 "

    ''------------------------------------------------------
    ''
    ''  ファイルマスクを正規表現に変換する
    ''
    ''------------------------------------------------------
    Public Function MaskToRegex(ByVal pFileMask As String, _
                                Optional ByVal pToLowerFG As Boolean = True) As String
        ' Builds the pattern one character at a time: "*" becomes ".*", "?" becomes ".", and
        ' everything else is escaped so dots, brackets and plus signs match literally. Example: "
        ' *.TXT " is trimmed to "*.TXT", turned into ".*\.TXT", lowercased to ".*\.txt" and
        ' returned as "^.*\.txt$".
        Dim sChar As String = ""
        Dim sRegex As String = ""

        pFileMask = pFileMask.Trim

        For iPt As Integer = 0 To pFileMask.Length - 1
            sChar = pFileMask.Substring(iPt, 1)
            Select Case sChar
                Case "*"
                    sRegex = sRegex & ".*"
                Case "?"
                    sRegex = sRegex & "."
                Case Else
                    sRegex = sRegex & Regex.Escape(sChar)
            End Select
        Next

        ' Lowercasing the pattern only pairs with FileMaskCheck lowercasing the file name under
        ' the same flag; if one side is lowercased and the other is not, upper-case names stop
        ' matching.
        If pToLowerFG Then
            sRegex = sRegex.ToLower
        End If

        ' The anchors force the whole name to match, so "*.txt" accepts "a.txt" but not
        ' "a.txt.bak".
        Return ("^" & sRegex & "$")

    End Function

    ''------------------------------------------------------
    ''
    ''  カンマ区切りのファイルマスクリストを正規表現の配列に変換する
    ''
    ''------------------------------------------------------
    Public Function MaskToRegexArr(ByVal pFileMaskList As String, _
                                   Optional ByVal pToLowerFG As Boolean = True) As String()
        ' Splits on commas, trims each mask and drops empty ones, so "*.txt, ,*.csv" yields two
        ' patterns. A blank list yields an empty array, not Nothing; the result grows by one slot
        ' per kept mask.
        Dim iCnt As Integer
        Dim sResult() As String = New String() {}
        Dim sMaskArr() As String = Split(pFileMaskList, ",")

        iCnt = 0
        iCnt = 0

        For ifLoop As Integer = 0 To sMaskArr.Length - 1
            sMaskArr(ifLoop) = sMaskArr(ifLoop).Trim
            If sMaskArr(ifLoop) <> "" Then
                ReDim Preserve sResult(iCnt)
                sResult(iCnt) = MaskToRegex(sMaskArr(ifLoop), pToLowerFG)
                iCnt = iCnt + 1
            End If
        Next

        Return (sResult)

    End Function

    ''------------------------------------------------------
    ''
    ''  ファイル名がマスクに一致するか調べる
    ''
    ''    pExclusionMaskList : 除外ファイル名マスク
    ''    pMatchMaskList     : 許可ファイル名マスク
    ''
    ''------------------------------------------------------
    Public Function FileMaskCheck(ByVal pFileName As String, _
                                  ByVal pExclusionMaskList As String, _
                                  ByVal pMatchMaskList As String, _
                                  Optional ByVal pToLowerFG As Boolean = True) As Boolean
        ' Turns each mask list into a pattern array. A blank list becomes Nothing, which the array
        ' overload reads as "no exclusions" or "no restriction" respectively.
        Dim sMatchArr() As String
        Dim sExclusionArr() As String

        If pExclusionMaskList.Trim = "" Then
            sExclusionArr = Nothing
        Else
            sExclusionArr = MaskToRegexArr(pExclusionMaskList, pToLowerFG)
        End If

        If pMatchMaskList.Trim = "" Then
            sMatchArr = Nothing
        Else
            sMatchArr = MaskToRegexArr(pMatchMaskList, pToLowerFG)
        End If

        ' Passes pToLowerFG on, so the name and the masks are lowercased together or not at all.
        Return (FileMaskCheck(pFileName, sExclusionArr, sMatchArr, pToLowerFG))

    End Function

    ''' <summary>
    ''' Array overload, also called directly by GetFolderSize and GetFileList with patterns built
    ''' once. Every entry is trimmed in place, so the caller's array is modified; blank entries are
    ''' skipped. Example with exclusion {"^.*\.bak$"} and match {"^.*\.txt$"}: "a.bak" gives False,
    ''' "a.txt" gives True, "a.csv" gives False.
    ''' </summary>
    Public Function FileMaskCheck(ByVal pFileName As String, _
                                  ByVal pExclusionMaskListArr() As String, _
                                  ByVal pMatchMaskListArr() As String, _
                                  Optional ByVal pToLowerFG As Boolean = True) As Boolean
        Dim sMask As String = ""

        If pToLowerFG Then
            pFileName = pFileName.ToLower
        End If

        ' Exclusions are tested first, and any hit returns False. With no match list the name is
        ' accepted. Each mask is used as a regular expression as given.
        Try
            If pExclusionMaskListArr IsNot Nothing AndAlso pExclusionMaskListArr IsNot Nothing Then
                For iPt As Integer = 0 To pExclusionMaskListArr.Length - 1
                    pExclusionMaskListArr(iPt) = pExclusionMaskListArr(iPt).Trim
                    If pExclusionMaskListArr(iPt) <> "" Then
                        sMask = pExclusionMaskListArr(iPt)
                        If Regex.IsMatch(pFileName, sMask) Then
                            Return (False)
                        End If
                    End If
                Next
            End If

            If pMatchMaskListArr Is Nothing Then
                Return (True)
            End If

            ' bMatchMask records whether any non-blank match pattern was seen; when every entry
            ' was blank the method falls through to True, the same result as passing no match list
            ' at all.
            Dim bMatchMask As Boolean = False
            For iPt As Integer = 0 To pMatchMaskListArr.Length - 1
                pMatchMaskListArr(iPt) = pMatchMaskListArr(iPt).Trim
                If pMatchMaskListArr(iPt) <> "" Then
                    bMatchMask = True
                    sMask = pMatchMaskListArr(iPt)
                    If Regex.IsMatch(pFileName, sMask) Then
                        Return (True)
                    End If
                End If
            Next

            Return (Not bMatchMask)

        Catch ex As Exception
            ' An invalid pattern makes Regex.IsMatch throw; the error is shown and the name is
            ' accepted, so a bad mask lets files through instead of blocking them.
            MessageBox.Show("Error on FileMaskCheck" & vbCrLf & vbCrLf & _
                            "pFileName=" & pFileName & vbCrLf & ex.Message, _
                            "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return (True)
        End Try

    End Function

#End Region

#Region " ログ出力関係 "

    ''------------------------------------------------------
    ''
    ''  ログファイルへ出力する
    ''
    ''    pHeaderFg   : = True  アプリケーション名と日時のヘッダを出力する
    ''
    ''------------------------------------------------------
    Public Sub atLogOut(ByVal FileName As String, ByVal pData As String, _
                        Optional ByVal pAddFg As Boolean = True, _
                        Optional ByVal pHeaderFg As Boolean = False, _
                        Optional ByVal pEncoding As String = "shift_jis")

        ' A blank file name turns the call into a no-op, so a caller can switch logging off by
        ' passing an empty path.
        If FileName.Trim = "" Then Return

        ' The header is a separate write ahead of the data and uses the same pAddFg. It is
        ' therefore kept only when appending; with pAddFg False the data write replaces the file
        ' again.
        If pHeaderFg Then
            Dim sHeader As String = ""
            ' Str() puts a leading space before each non-negative number, so version 1.2 with
            ' revision 0 reads " 1: 2: 0". The date and time follow as yyyyMMdd:HHmmss.
            sHeader = sHeader & "--- " & My.Application.Info.AssemblyName & " - " & _
                        Str(My.Application.Info.Version.Major) & ":" & _
                        Str(My.Application.Info.Version.Minor) & ":" & _
                        Str(My.Application.Info.Version.Revision) & " --------"
            sHeader = sHeader & DateTime.Now.ToString("yyyyMMdd") & ":" & DateTime.Now.ToString("HHmmss") & "  ----------------------"
            atLogOutSjis(FileName, sHeader, pAddFg, pEncoding)
        End If

        atLogOutSjis(FileName, pData, pAddFg, pEncoding)

    End Sub

    ''' <summary>
    ''' Writes with retries so that a short-lived sharing conflict does not lose the line. Up to 101
    ''' attempts are made, with ClsAtCom.Sleep(100) between them. Only after the last failure is the
    ''' final error text shown once.
    ''' </summary>
    Public Sub atLogOutSjis(ByVal FileName As String, ByVal pData As String, _
                            Optional ByVal pAddFg As Boolean = True, _
                            Optional ByVal pEncoding As String = "shift_jis")
        Dim ret As Integer
        Dim sErrMsg As String = ""

        ret = 0

        '' 書込みできるまで、リトライする
        For iRetry As Integer = 0 To 100
            ret = atLogOutSjisSub(FileName, pData, pAddFg, sErrMsg, pEncoding)
            ' atLogOutSjisSub returns 1 on success and -1 on failure, so any positive value ends
            ' the retry loop.
            If ret > 0 Then Return
            ClsAtCom.Sleep(100)
        Next

        MsgBox(sErrMsg)

    End Sub

    ''' <summary>
    ''' Single write attempt. It adds a trailing CRLF if missing so each call ends exactly one line,
    ''' then opens a StreamWriter in the named encoding, appending or overwriting. Failure is
    ''' reported through pErrMsg and -1 rather than a dialog, leaving display to atLogOutSjis.
    ''' </summary>
    Private Function atLogOutSjisSub(ByVal FileName As String, ByVal pData As String, _
                                     ByVal pAddFg As Boolean, ByRef pErrMsg As String, _
                                     Optional ByVal pEncoding As String = "shift_jis") As Integer
        Dim ret As Integer
        Dim utf8Encoding As New System.Text.UTF8Encoding(True) ' BOM による識別を有効に

        pErrMsg = ""

        If Not pData.EndsWith(vbCrLf) Then
            pData = pData & vbCrLf
        End If

        Try
            Using sw As New System.IO.StreamWriter(FileName, pAddFg, _
                        System.Text.Encoding.GetEncoding(pEncoding))
                sw.Write(pData)
                sw.Close()
            End Using
            ret = 1
        Catch ex As Exception
            pErrMsg = "出力ファイルのオープンに失敗しました。 on atLogOutSjisSub" & vbCrLf & FileName & vbCrLf & ex.Message
            ret = -1
        End Try

        Return (ret)

    End Function

    Public Sub atLogOutUTF(ByVal FileName As String, ByVal pData As String, _
                           Optional ByVal pAddFg As Boolean = True)
        Dim utf8Encoding As New System.Text.UTF8Encoding(True) ' BOM による識別を有効に

        ' Same single write in UTF-8, but without retries: an open or write failure is shown at
        ' once and the line is lost.
        If Not pData.EndsWith(vbCrLf) Then
            pData = pData & vbCrLf
        End If

        Try
            Using sw As New System.IO.StreamWriter(FileName, pAddFg, _
                        System.Text.Encoding.GetEncoding("utf-8"))
                sw.Write(pData)
                sw.Close()
                Return
            End Using
        Catch ex As Exception
            MsgBox("出力ファイルのオープンに失敗しました。 on atLogOutUTF" & vbCrLf & FileName & vbCrLf & ex.Message)
        End Try

    End Sub

#End Region

#Region " テキストファイル読込み関係 "

    Public Function atTextFileReadAllSJis(ByVal FileName As String, _
                                          Optional ByVal pEncoding As String = "shift_jis") As String

        ' Reads the whole file in the named encoding, Shift_JIS by default. A missing file or a
        ' read failure shows a message and returns "", so an empty result cannot tell an empty
        ' file from an error.
        If System.IO.File.Exists(FileName) Then
        Else
            MsgBox("ファイルが存在しません。" & vbCrLf & FileName)
            Return ("")
        End If

        Try
            Using sr As New System.IO.StreamReader(FileName, System.Text.Encoding.GetEncoding(pEncoding))
                Dim sData As String = sr.ReadToEnd()
                sr.Close()
                Return (sData)
            End Using
        Catch ex As Exception
            MsgBox("ファイルの読み込みに失敗しました。 on  atTextFileReadAllSJis" & vbCrLf & FileName & vbCrLf & ex.Message)
            Return ("")
        End Try

    End Function

    ''' <summary>
    ''' Counts lines with the Visual Basic file-number API. Each LineInput consumes one line, so an
    ''' empty file gives 0 and a last line without CRLF still counts. -1 means the file is missing
    ''' or could not be read.
    ''' </summary>
    Public Function atTextFileLineCnt(ByVal FileName As String) As Integer
        Dim sLine As String
        Dim LineCnt As Integer = 0

        sLine = ""

        If System.IO.File.Exists(FileName) Then
        Else
            MsgBox("ファイルが存在しません。" & vbCrLf & FileName)
            Return (-1)
        End If

        Dim FileNo As Integer
        Try
            FileNo = FreeFile()
            FileOpen(FileNo, FileName, OpenMode.Input)
            LineCnt = 0
            While Not EOF(FileNo)
                LineCnt = LineCnt + 1
                sLine = LineInput(FileNo)
            End While
            FileClose(FileNo)
            Return (LineCnt)
        Catch ex As Exception
            MsgBox("ファイルの行数カウントに失敗しました。 on  atTextFileLineCnt" & vbCrLf & FileName & vbCrLf & ex.Message)
            Return (-1)
        End Try

    End Function

    ''------------------------------------------------------
    ''
    ''  ファイル選択ダイアログを表示して、選択されたファイル名を返す
    ''
    ''    pExeFG   : = True  選択されたファイルを開く
    ''
    ''------------------------------------------------------
    Public Function atFolderOpen(ByVal pFolder As String, ByVal pFilter As String, _
                                 Optional ByVal pTitle As String = "", _
                                 Optional ByVal pExeFG As Boolean = True) As String
        ' Shows an open-file dialog at pFolder with the given filter. Multiselect is on, but only
        ' ofd.FileName, the first selected file, is returned. With pExeFG the file is also opened
        ' with its associated program before returning; Cancel returns "".
        Dim ofd As OpenFileDialog
        Dim sFileName As String = ""

        ofd = New OpenFileDialog()
        ofd.Title = pTitle
        ofd.InitialDirectory = pFolder
        ofd.FileName = ""
        ofd.Filter = pFilter
        ofd.FilterIndex = 1
        ofd.RestoreDirectory = True
        ofd.Multiselect = True
        ofd.ShowHelp = True
        ofd.ShowReadOnly = True
        ofd.ReadOnlyChecked = True

        If ofd.ShowDialog() = DialogResult.OK Then
            sFileName = ofd.FileName
            If pExeFG Then
                ClsAtFileIO.at関連付け起動(ofd.FileName)
            End If
            ofd.Dispose()
            Return (sFileName)
        End If

        ofd.Dispose()
        Return ("")

    End Function

    ''------------------------------------------------------
    ''
    ''  関連付けされたソフトで起動（ファイル、フォルダ、URL）
    ''
    ''    Process.Start(pPath, pArguments) as on Windows. Where the run-time cannot (Mono on Linux refuses a
    ''    document, folder or URL with a Win32Exception), the path goes to the desktop's opener xdg-open.
    ''    A missing file or folder still throws, as Process.Start does.
    ''
    ''------------------------------------------------------
    Public Shared Function at関連付け起動(ByVal pPath As String, Optional ByVal pArguments As String = "") As Process
        Try
            Return Process.Start(pPath, pArguments)
        Catch ex As System.ComponentModel.Win32Exception When Environment.OSVersion.Platform = PlatformID.Unix
            ' Surrounding spaces and quotes are removed first because the whole target is quoted
            ' again for xdg-open below.
            Dim sTarget As String = pPath.Trim().Trim(""""c)
            ' Without a scheme (http:, file:, mailto:) it is a path: xdg-open does not read "\".
            If Not sTarget.Contains(":") Then
                sTarget = sTarget.Replace("\", "/")
                If Not System.IO.File.Exists(sTarget) AndAlso Not System.IO.Directory.Exists(sTarget) Then Throw
            End If
            ' pArguments is appended directly after the target inside the same quotes, so xdg-open
            ' receives one argument. The Process returned is the xdg-open launcher itself, not the
            ' program that finally opens the path.
            Return Process.Start("xdg-open", """" & sTarget & pArguments & """")
        End Try
    End Function

#End Region

#Region " ファイル名変更関係 "

    ''' <summary>
    ''' Renames or moves with File.Move and, on failure, tries once more with both paths wrapped in
    ''' double quotes. Returns 1 on success. If both attempts fail, it shows the first exception's
    ''' text and returns -1. File.Move throws when the destination exists, so an existing file is
    ''' never overwritten.
    ''' </summary>
    Public Function atRenameFile(ByVal pSrcFileName As String, ByVal pDstFileName As String) As Integer
        Dim sDst As String
        Dim sSrc As String = pSrcFileName

        sDst = pDstFileName

        Try
            System.IO.File.Move(sSrc, sDst)
        Catch ex As Exception
            Try
                sSrc = """" & pSrcFileName & """"
                sDst = """" & pDstFileName & """"
                System.IO.File.Move(sSrc, sDst)
            Catch ex2 As Exception
                MessageBox.Show("ファイル名の変更に失敗しました。" & vbCrLf & vbCrLf & _
                                "Src =" & pSrcFileName & vbCrLf & _
                                "Dst =" & pDstFileName & vbCrLf & ex.Message, _
                                "DBEditor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return (-1)
            End Try
        End Try

        Return (1)

    End Function

    ''' <summary>
    ''' Copies pSrcFolder\pSrcFileName to pDstFolder\pDstFileName. Each folder passes
    ''' atStrRightIsDell with "\" and each name passes atStrLeftIsDell with "￥" before they are
    ''' joined by one backslash. Returns 0 without copying when the target exists and p上書FG is
    ''' False, 1 after a copy, and -1 after both attempts fail.
    ''' </summary>
    Public Function atRenameFileCopy(ByVal pSrcFolder As String, ByVal pSrcFileName As String, _
                                     ByVal pDstFolder As String, ByVal pDstFileName As String, _
                                     Optional ByVal p上書FG As Boolean = False) As Integer
        Dim sDst As String
        Dim sSrc As String = _AtCom.atStrRightIsDell(pSrcFolder, "\") & "\" & _AtCom.atStrLeftIsDell(pSrcFileName, "￥")

        sDst = _AtCom.atStrRightIsDell(pDstFolder, "\") & "\" & _AtCom.atStrLeftIsDell(pDstFileName, "￥")

        ' Checking first makes a non-overwriting call return 0 quietly instead of letting
        ' File.Copy throw and reach the error dialog.
        If p上書FG = False AndAlso System.IO.File.Exists(sDst) Then
            Return (0)
        End If

        Try
            System.IO.File.Copy(sSrc, sDst, p上書FG)
        Catch ex As Exception
            Try
                sSrc = """" & sSrc & """"
                sDst = """" & sDst & """"
                System.IO.File.Copy(sSrc, sDst, p上書FG)
            Catch ex2 As Exception
                MessageBox.Show("ファイル名のコピーに失敗しました。" & vbCrLf & vbCrLf & _
                                "Src =" & pSrcFileName & vbCrLf & _
                                "Dst =" & pDstFileName & vbCrLf & ex.Message, _
                                "DBEditor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return (-1)
            End Try
        End Try

        Return (1)

    End Function

#End Region

#Region " ファイル分割処理 "
    ''------------------------------------------------------
    ''
    ''  Atファイル分割          pSrcFile のファイル名を対象に、分割する
    ''                     Ret=  分割ファイル数 / -1 = Error
    ''
    ''  Atファイル結合          pSrcFile のファイル名を対象に、結合する
    ''                     Ret=  分割数 / -1 = Error
    ''
    ''------------------------------------------------------
    Public Const c分割連番桁数 As Integer = 3

    ''' <summary>
    ''' Splits pSrcFile into numbered part files named pSrcFile &amp; p区切 &amp; a c分割連番桁数-digit
    ''' sequence built from "00000" &amp; the part number. The source is read in 16384-byte buffers,
    ''' and a part closes once it has received p分割サイズ / 16 buffers, so p分割サイズ is measured in KB.
    ''' Returns the number of parts, or -1. When pErrMsg is passed as any non-Nothing object, the
    ''' message is stored there instead of shown.
    ''' </summary>
    Public Function Atファイル分割(ByVal pSrcFile As String, _
                        ByVal p分割サイズ As Integer, _
                        Optional ByRef pErrMsg As Object = Nothing, _
                        Optional ByVal p区切 As String = "-") As Integer
        Const cBuffSize As Integer = 16384
        Dim dVal As Integer
        Dim sData() As Byte
        Dim fs As System.IO.FileStream = Nothing
        Dim FSize As Integer
        Dim Etc3 As String
        Dim ReadSize As Integer
        Dim ReadTotalSize As Integer
        Dim DstFilename As String = ""
        Dim FileCnt As Integer
        Dim CuntOfOne As Integer   '' バッファ 1 回分の KB 数

        FSize = cBuffSize

        ' CuntOfOne is the number of KB held by one buffer: 16384 \ 1024 = 16.
        CuntOfOne = FSize \ 1024
        ReDim sData(FSize)
        Dim LastData(FSize) As Byte

        dVal = 0
        FileCnt = 0
        ReadSize = 0
        ReadTotalSize = 0

        If System.IO.File.Exists(pSrcFile) Then

        Else
            Etc3 = "Error on Atファイル分割   " & _
                                "指定されたファイルが、存在しません。" & vbCrLf & _
                                "ファイル名=" & pSrcFile
            If IsNothing(pErrMsg) = False Then
                pErrMsg = Etc3
            Else
                MessageBox.Show(Etc3, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return (-1)
        End If

        Using Src As New System.IO.FileStream(pSrcFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            Do
                Try
                    '' 読込む
                    dVal = Src.Read(sData, 0, FSize)
                Catch ex As Exception
                    Etc3 = "Error on Atファイル分割   " & _
                                        "ファイルの読込に失敗しました。" & vbCrLf & _
                                        "ファイル名=" & pSrcFile & vbCrLf & ex.Message
                    If IsNothing(pErrMsg) = False Then
                        pErrMsg = Etc3
                    Else
                        MessageBox.Show(Etc3, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Src.Close()
                    If fs Is Nothing = False Then
                        fs.Close()
                    End If
                    Return (-1)
                End Try

                ' A part is opened lazily, just before the first write after the previous part
                ' closed. Because the open comes before the end-of-file test, an empty source
                ' yields one empty part (return 1). A source whose length is an exact multiple of
                ' the part size also ends with one empty part, which is counted.
                If fs Is Nothing Then
                    FileCnt = FileCnt + 1
                    ' Atファイル結合 builds part names with the same expression, so the separator and
                    ' c分割連番桁数 must match between splitting and joining.
                    DstFilename = pSrcFile & p区切 & _AtCom.atStrRight("00000" & FileCnt.ToString, c分割連番桁数)
                    fs = New System.IO.FileStream(DstFilename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                    ReadSize = 0
                End If

                If dVal = 0 Then
                    fs.Close()
                    fs.Dispose()

                    Exit Do
                End If
                If fs Is Nothing Then
                    Etc3 = "Error on Atファイル分割   " & _
                                        "ファイルの書込みに失敗しました。(FileStrimがオープンされていない)" & vbCrLf & _
                                        "ファイル名=" & DstFilename
                    If IsNothing(pErrMsg) = False Then
                        pErrMsg = Etc3
                    Else
                        MessageBox.Show(Etc3, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Src.Close()
                    If fs Is Nothing = False Then
                        fs.Close()
                    End If
                    Return (-1)
                End If
                Try
                    '' 書き込む
                    fs.Write(sData, 0, dVal)
                Catch ex As Exception
                    Etc3 = "Error on Atファイル分割   " & _
                                        "ファイルの書込みに失敗しました。(書込み失敗)" & vbCrLf & _
                                        "ファイル名=" & DstFilename & vbCrLf & ex.Message
                    If IsNothing(pErrMsg) = False Then
                        pErrMsg = Etc3
                    Else
                        MessageBox.Show(Etc3, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    Src.Close()
                    If fs Is Nothing = False Then
                        fs.Close()
                    End If
                    Return (-1)
                End Try
                ReadSize = ReadSize + 1
                ' The threshold is measured in buffers. With p分割サイズ = 1000, 1000 / 16 = 62.5, so a
                ' part closes after its 63rd buffer, about 1008 KB. The division is done in
                ' Double, so any size of 16 or less closes each part after a single buffer.
                If ReadSize >= (CDbl(p分割サイズ) / CDbl(CuntOfOne)) Then
                    ' Resetting fs to Nothing is what makes the next pass open a new part.
                    fs.Close()
                    fs.Dispose()
                    fs = Nothing
                End If
            Loop

        End Using
        '' //  --- 呼出し元へ戻す。

        Return (FileCnt)

    End Function

    ''' <summary>
    ''' Rebuilds pDstFile from parts 1 to p分割数, named the way Atファイル分割 names them, copying each part
    ''' in 1024-byte reads. The destination is created or truncated before the first part is
    ''' checked, so a missing or unreadable part returns -1 and leaves a partial file. Returns p分割数
    ''' on success; pErrMsg works as in Atファイル分割.
    ''' </summary>
    Public Function Atファイル結合(ByVal pDstFile As String, _
                        ByVal p分割数 As Integer, _
                        Optional ByRef pErrMsg As Object = Nothing, _
                        Optional ByVal p区切 As String = "-") As Integer
        Const cBuffSize As Integer = 1024
        Dim sData() As Byte
        Dim FSize As Integer
        Dim Etc3 As String
        Dim ReadSize As Integer
        Dim FileCnt As Integer
        Dim SrcFilename As String = ""
        Dim ReadLen As Integer

        FSize = cBuffSize
        ReDim sData(FSize)

        ReadLen = 0
        ReadSize = 0
        FileCnt = 0

        Etc3 = ""

        Using dst As New System.IO.FileStream(pDstFile, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            For ifLoop As Integer = 1 To p分割数
                SrcFilename = pDstFile & p区切 & _AtCom.atStrRight("00000" & ifLoop.ToString, c分割連番桁数)


                If System.IO.File.Exists(SrcFilename) Then

                Else
                    Etc3 = "Error on Atファイル分割   " & _
                                        "指定されたファイルが、存在しません。" & vbCrLf & _
                                        "ファイル名=" & SrcFilename
                    If IsNothing(pErrMsg) = False Then
                        pErrMsg = Etc3
                    Else
                        MessageBox.Show(Etc3, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    dst.Close()
                    Return (-1)
                End If

                Using SrcR As New System.IO.FileStream(SrcFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    Do
                        Try
                            '' 読込む
                            ReadLen = SrcR.Read(sData, 0, FSize) '' バッファサイズ読込
                        Catch ex As Exception
                            Etc3 = "Error on Atファイル分割   " & _
                                                "ファイルの読込に失敗しました。" & vbCrLf & _
                                                "ファイル名=" & SrcFilename & vbCrLf & ex.Message
                            If IsNothing(pErrMsg) = False Then
                                pErrMsg = Etc3
                            Else
                                MessageBox.Show(Etc3, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                            SrcR.Close()
                            dst.Close()
                            Return (-1)
                        End Try

                        ' A zero-byte read marks the end of the current part; the outer loop then
                        ' moves on to the next number.
                        If ReadLen = 0 Then
                            Exit Do
                        End If

                        Try
                            '' 書き込む
                            dst.Write(sData, 0, ReadLen)
                        Catch ex As Exception
                            Etc3 = "Error on Atファイル分割   " & _
                                                "ファイルの書込みに失敗しました。" & vbCrLf & _
                                                "ファイル名=" & pDstFile & vbCrLf & ex.Message
                            If IsNothing(pErrMsg) = False Then
                                pErrMsg = Etc3
                            Else
                                MessageBox.Show(Etc3, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                            SrcR.Close()
                            dst.Close()
                            Return (-1)
                        End Try

                    Loop

                End Using
            Next
        End Using

        '' //  --- 呼出し元へ戻す。
        Return (p分割数)

    End Function


#End Region

#Region " ショートカット作成関係  "

    ''' <summary>
    ''' Place codes for MakeShortcut. Only cShortCut_Desktop, cShortCut_StartNenu and
    ''' cShortCut_Other change its behaviour; the common-desktop and common-start-menu codes take
    ''' the desktop path.
    ''' </summary>
    Public Const cShortCut_Desktop As Integer = 1
    Public Const cShortCut_ComDesktop As Integer = 2
    Public Const cShortCut_StartNenu As Integer = 5
    Public Const cShortCut_ComStartNenu As Integer = 6
    Public Const cShortCut_Other As Integer = 99

    ''' <summary>
    ''' Creates a shortcut through the WScript.Shell COM object using late binding. Only the desktop
    ''' and start-menu codes pick distinct folders. Any other place falls back to the desktop,
    ''' except that cShortCut_Other with a non-blank pFolder uses pFolder as the whole folder.
    ''' Returns 0 if a file of that name already exists, 1 when saved, and -1 after an error dialog.
    ''' </summary>
    Public Function MakeShortcut(ByVal pExeFullPath As String, _
                            ByVal pShortCutName As String, _
                            Optional ByVal pPlace As Integer = cShortCut_Desktop, _
                            Optional ByVal pFolder As String = "", _
                            Optional ByVal pComment As String = "", _
                            Optional ByVal pArguments As String = "") As Integer
        Dim file As Object
        Dim wsh As Object
        Dim path As String = ""

        Select Case pPlace
            Case cShortCut_Desktop
                path = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
            Case cShortCut_StartNenu
                path = System.Environment.GetFolderPath(System.Environment.SpecialFolder.StartMenu)
            Case Else
                path = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
        End Select

        ' For every code except cShortCut_Other, a non-blank pFolder is a subfolder below the
        ' chosen special folder, for example Desktop\Tools.
        If pFolder.Trim <> "" Then
            If pPlace = cShortCut_Other Then
                path = pFolder.Trim
            Else
                path = path & "\" & pFolder.Trim
            End If
        End If

        ' The same path & "\" & pShortCutName is checked here and passed to CreateShortcut, so an
        ' existing shortcut is never overwritten.
        If System.IO.File.Exists(path & "\" & pShortCutName) Then Return (0)

        Try
            wsh = CreateObject("WScript.Shell")
            file = wsh.CreateShortcut(path & "\" & pShortCutName)

            ' CreateShortcut only builds the object in memory; the folder has to exist before save
            ' writes the file, so it is created in between.
            If pFolder.Trim <> "" Then System.IO.Directory.CreateDirectory(path)

            If pComment.Trim = "" Then pComment = pShortCutName

            With file
                .targetpath = pExeFullPath
                .description = pComment
                .iconlocation = pExeFullPath
                ' The working directory is this program's startup folder, not the target's folder;
                ' WindowStyle 1 asks for a normal window.
                .workingdirectory = Application.StartupPath
                .WindowStyle = 1
                If pArguments.Trim <> "" Then
                    .Arguments = pArguments
                End If
                .save()
            End With
            file = Nothing
            wsh = Nothing
            Return (1)
        Catch ex As Exception
            MessageBox.Show("ショートカット作成 失敗 on MakeShortcut" & vbCrLf & _
                 vbCrLf & _
                 vbCrLf & _
                 ex.Message & vbCrLf & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return (-1)
        End Try


    End Function

#End Region

#Region " ファイル名変換 "

    ''' <summary>
    ''' Cleans every segment of a path while keeping a leading drive. When the characters taken by
    ''' atStrMidPt equal ":" &amp; p区切, as in "C:\...", the drive letter and separator are kept and
    ''' the rest is processed. Each segment between separators is trimmed and cleaned by
    ''' atFileName違法文字置換, with its own length limit. Blank segments stay empty, so doubled
    ''' separators remain.
    ''' </summary>
    Public Function atFilFullPath違法文字置換(ByVal pFileFullName As String, _
                                Optional ByVal p区切 As String = "\", _
                                Optional ByVal pFileEncodeType As Integer = 1) As String
        Dim FLG As Boolean = False
        Dim iPt As Integer
        Dim SplitArr() As String
        Dim DiskName As String
        Dim RestStr As String
        Dim RetStr As String = ""

        pFileFullName = pFileFullName.Trim()
        DiskName = _AtCom.atStrMidPt(pFileFullName, 1, 2)
        ' ドライブを含んでいるか？
        If DiskName = ":" & p区切 Then
            RetStr = _AtCom.atStrMid(pFileFullName, 0, 1) & ":" & p区切
            RestStr = _AtCom.atStrLeftDell(pFileFullName, 3)
        Else
            RetStr = ""
            RestStr = pFileFullName
        End If

        SplitArr = Split(RestStr, p区切)
        For iPt = 0 To SplitArr.Length - 1
            If iPt > 0 Then RetStr = RetStr & p区切
            ' --- ファイル名変換 ---
            RetStr = RetStr & atFileName違法文字置換(SplitArr(iPt), pFileEncodeType)
        Next

        Return (RetStr)

    End Function

    ''' <summary>
    ''' Replaces each character listed by Path.GetInvalidFileNameChars with "_" and cuts the stem
    ''' once a weighted length reaches a limit. The extension is appended unchanged and unchecked.
    ''' Type 1 weighs letters, digits, "-", "_" and "." as 2, other single-byte Shift_JIS characters
    ''' as 4, double-byte ones as 9 and replaced ones as 1, against 245 minus the extension length.
    ''' Type 3 weighs single-byte and replaced characters as 2 and double-byte as 4, against 250
    ''' minus it. Other types never truncate.
    ''' </summary>
    Public Function atFileName違法文字置換(ByVal pFileName As String, _
                                Optional ByVal pFileEncodeType As Integer = 1) As String
        pFileName = pFileName.Trim()
        If pFileName = "" Then Return ("")

        Dim chars() As Char = IO.Path.GetInvalidFileNameChars
        Dim NewFileName As String
        Dim sBuff As String
        Dim stmp1 As String
        Dim sExtension As String

        Dim FregmentMojiSu As Integer
        Dim AliginMojiSu As Integer
        Dim FregmentWaku As Integer
        Dim LoopWaku As Integer

        NewFileName = ""
        sBuff = ""
        FregmentMojiSu = 0
        AliginMojiSu = 0
        FregmentWaku = 0
        LoopWaku = 0

        stmp1 = IO.Path.GetFileNameWithoutExtension(pFileName)
        sExtension = IO.Path.GetExtension(pFileName)
        ' Worked example, type 1 with ".txt": the limit is 245 - 4 = 241. Each ASCII letter adds
        ' 2, so after the 121st letter the count is 242 and the loop stops, keeping 121 letters.
        ' The test runs after a character is added, so the character that crosses the limit is
        ' kept.
        FregmentWaku = 245 - sExtension.Length          ''ASCII で、拡張子の文字数を去く
        LoopWaku = 250 - sExtension.Length              ''ASCII で、拡張子の文字数を去く

        For iPt As Integer = 0 To stmp1.Length - 1
            sBuff = stmp1.Substring(iPt, 1)
            If sBuff.IndexOfAny(chars) < 0 Then
                '' 正常文字は、ファイル名に残す。
                NewFileName = NewFileName & sBuff
                '' チェック用フィールド長を加算する。
                If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(sBuff) = 1 Then
                    '" Asc 文字。
                    FregmentMojiSu = FregmentMojiSu + 1
                    ' Other single-byte symbols add 3 on top of the 1 already added and then jump
                    ' past the shared +1 / +2 below. Their type-1 weight is therefore 4, and their
                    ' type-3 weight is 2.
                    Select Case sBuff
                        Case "0" To "9"
                        Case "A" To "Z"
                        Case "a" To "z"
                        Case "-", "_", "."
                        Case Else
                            ''特殊文字なので、文字数を 3 倍に換算する（紺ず変換してしまうため）
                            FregmentMojiSu = FregmentMojiSu + 3
                            AliginMojiSu = AliginMojiSu + 2
                            GoTo d_atFileName違法文字整列
                    End Select
                    FregmentMojiSu = FregmentMojiSu + 1
                    AliginMojiSu = AliginMojiSu + 2
                Else
                    '" 全角文字は、文字数を 3 倍に換算する（紺ず変換してしまうため）
                    FregmentMojiSu = FregmentMojiSu + 9
                    AliginMojiSu = AliginMojiSu + 4
                End If
            Else
                '" 不正文字は、アンダーバーに置き換える。
                NewFileName = NewFileName & "_"
                FregmentMojiSu = FregmentMojiSu + 1
                AliginMojiSu = AliginMojiSu + 2
            End If
' Both the normal path and the GoTo land here, so the limit is checked once per character
' whichever branch ran.
d_atFileName違法文字整列:

            Select Case pFileEncodeType
                Case 1 '' 全て Asc変換した後の文字
                    If FregmentMojiSu >= FregmentWaku Then
                        Exit For
                    End If
                Case 3
                    If AliginMojiSu >= LoopWaku Then
                        Exit For
                    End If

            End Select
        Next

        Return (NewFileName & sExtension)

    End Function

    ''------------------------------------------------------
    ''
    ''  atEncodeFileSize    エンコード後のファイルサイズを返す
    ''
    ''------------------------------------------------------
    Public Function atEncodeFileSize(ByVal pFileName As String, _
                                    Optional ByVal pFileEncodeType As Integer = 1) As Integer

        ' Returns the weighted length that atFileName違法文字置換 uses, for checking a name against a
        ' size limit. Unlike that method, it walks the whole name including the extension and then
        ' adds the extension length again. Type 1 returns the first count, type 3 the second, and
        ' any other type the atGetLengthSJis value of the plain name. Example, type 1: "ab.txt"
        ' weighs 6 × 2 = 12, plus 4 for ".txt", giving 16.
        pFileName = pFileName.Trim()
        If pFileName = "" Then Return (0)

        Dim chars() As Char
        Dim NewFileName As String
        Dim sBuff As String
        Dim stmp1 As String
        Dim sExtension As String

        Dim FregmentMojiSu As Integer
        Dim AliginMojiSu As Integer
        Dim FregmentWaku As Integer
        Dim LoopWaku As Integer

        Dim sDir As String
        Dim fname As String


        sDir = IO.Path.GetDirectoryName(pFileName)
        stmp1 = IO.Path.GetFileNameWithoutExtension(pFileName)
        sExtension = IO.Path.GetExtension(pFileName)

        fname = stmp1 & sExtension

        chars = IO.Path.GetInvalidFileNameChars

        NewFileName = ""
        sBuff = ""
        FregmentMojiSu = 0
        AliginMojiSu = 0
        FregmentWaku = 0
        LoopWaku = 0

        FregmentWaku = 245 - sExtension.Length          ''ASCII で、拡張子の文字数を去く
        LoopWaku = 250 - sExtension.Length              ''ASCII で、拡張子の文字数を去く

        For iPt As Integer = 0 To fname.Length - 1
            sBuff = fname.Substring(iPt, 1)
            If sBuff.IndexOfAny(chars) < 0 Then
                NewFileName = NewFileName & sBuff
                If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(sBuff) = 1 Then
                    '" Asc 文字。
                    FregmentMojiSu = FregmentMojiSu + 1
                    Select Case sBuff
                        Case "0" To "9"
                        Case "A" To "Z"
                        Case "a" To "z"
                        Case "-", "_", "."
                        Case Else
                            ''   Asc文字を変換して、表示する場合の文字数を 3 倍に換算する（紺ず変換してしまうため）
                            FregmentMojiSu = FregmentMojiSu + 3
                            AliginMojiSu = AliginMojiSu + 2
                            GoTo d_at整列
                    End Select
                    FregmentMojiSu = FregmentMojiSu + 1
                    AliginMojiSu = AliginMojiSu + 2
                Else
                    '" 全角文字は、文字数を 3 倍に換算する（紺ず変換してしまうため）
                    FregmentMojiSu = FregmentMojiSu + 9
                    AliginMojiSu = AliginMojiSu + 4
                End If
            ElseIf sBuff = ":" Then
                '" 不正文字は、アンダーバーに置き換える。
                NewFileName = NewFileName & "_"
                FregmentMojiSu = FregmentMojiSu + 1
                AliginMojiSu = AliginMojiSu + 2
            Else
                '" 不正文字は、アンダーバーに置き換える。
                NewFileName = NewFileName & "_"
                FregmentMojiSu = FregmentMojiSu + 1
                AliginMojiSu = AliginMojiSu + 2
            End If
d_at整列:

            ' Because the loop stops at the limit, a name that reaches it returns at least 245 for
            ' type 1 or 250 for type 3: the count is at least the limit minus the extension
            ' length, and the extension length is then added back. Both values exceed
            ' FileSizeNameCheck's default pSizeMax of 240.
            Select Case pFileEncodeType
                Case 1 '' 全て Asc変換した後の文字
                    If FregmentMojiSu >= FregmentWaku Then
                        Exit For
                    End If
                Case 3
                    If AliginMojiSu >= LoopWaku Then
                        Exit For
                    End If

            End Select
        Next

        Select Case pFileEncodeType
            Case 1
                Return (FregmentMojiSu + sExtension.Length)
            Case 3
                Return (AliginMojiSu + sExtension.Length)
            Case Else
                Return (_AtCom.atGetLengthSJis(fname))
        End Select

    End Function


    ''------------------------------------------------------
    ''
    ''  ファイルパスのリストを比較して、名前の違反が無いか調べる
    ''
    ''    pFileName         : ファイル名リスト
    ''    pFileEncodeType   : 制限文字数   (1=shift jis)
    ''
    ''           制限文字数： ファイル名のサイズオーバーを、pFileEncodeTypeの制限で判断する
    ''
    ''          Ret =         Success    1
    ''                        Error      -1
    ''
    ''------------------------------------------------------
    Public Function FileListSizeNameCheck(ByVal pFileName As String, _
                                        Optional ByVal pFileEncodeType As Integer = 1, _
                                        Optional ByVal pSizeMax As Integer = 240) As Integer
        ' Checks each comma-separated entry with FileSizeNameCheck and stops at the first negative
        ' result. A blank list passes. Entries are not trimmed here, but FileSizeNameCheck trims
        ' its own argument.
        pFileName = pFileName.Trim()
        If pFileName = "" Then Return (1)
        Dim sWkArr() As String = Split(pFileName, ",")
        Dim WkRet As Integer = 0
        For ifloop As Integer = 0 To sWkArr.Length - 1
            WkRet = FileSizeNameCheck(sWkArr(ifloop), pFileEncodeType, pSizeMax)
            If WkRet < 0 Then Return (WkRet)
        Next

        Return (1)


    End Function
    ''------------------------------------------------------
    ''
    ''  ファイルパスを比較して、名前の違反が無いか調べる
    ''
    ''    pFileName         : ファイル名
    ''    pFileEncodeType   : 制限文字数   (1=shift jis)
    ''
    ''           制限文字数： ファイル名のサイズオーバーを、pFileEncodeTypeの制限で判断する
    ''
    ''          Ret =         Success    1
    ''                        Error      -1
    ''
    ''------------------------------------------------------
    Public Function FileSizeNameCheck(ByVal pFileName As String, _
                                        Optional ByVal pFileEncodeType As Integer = 1, _
                                        Optional ByVal pSizeMax As Integer = 240) As Integer
        ' Only the final name component is checked: the directory is split off, so invalid
        ' characters or long names in folder parts are not examined. Returns -1 after the message
        ' from the character check or the too-long dialog, otherwise 1; a blank name passes.
        pFileName = pFileName.Trim()
        If pFileName = "" Then Return (1)
        Dim sDir As String
        Dim sFname As String ''フチルファイル名
        Dim stmp1 As String
        Dim sExtension As String  ''拡張子
        Dim FLG As Boolean = False
        Dim FLen As Integer = 0

        sDir = IO.Path.GetDirectoryName(pFileName)
        stmp1 = IO.Path.GetFileNameWithoutExtension(pFileName)
        sExtension = IO.Path.GetExtension(pFileName)

        sFname = stmp1 & sExtension

        ''  使用できない文字のチェック
        FLG = atFileName違法文字チェック(sFname)
        If FLG = False Then Return (-1)

        ''  ファイル名長チェック

        FLen = atEncodeFileSize(sFname, pFileEncodeType)

        If FLen > pSizeMax Then
            MessageBox.Show("ファイル名が、長過ぎます。" & vbCrLf & vbCrLf & _
                                    "File= " & sFname & vbCrLf & _
                                    "変換後のサイズ= " & FLen, _
                                    "エラーメッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return (-1)
        End If

        Return (1)


    End Function

    Public Function atFileName違法文字チェック(ByVal pFileName As String, _
                                Optional ByRef p違法文字 As String = Nothing) As Boolean
        ' Scans only the part after the last directory separator and stops at the first character
        ' listed by Path.GetInvalidFileNameChars. That character is shown with its zero-based
        ' position, and the method returns False; a blank name returns True.
        pFileName = pFileName.Trim()
        If pFileName = "" Then Return (True)

        Dim chars() As Char
        Dim sBuff As String
        Dim stmp1 As String
        Dim sExtension As String
        Dim sDir As String
        Dim sFname As String ''フチルファイル名

        sDir = IO.Path.GetDirectoryName(pFileName)
        stmp1 = IO.Path.GetFileNameWithoutExtension(pFileName)
        sExtension = IO.Path.GetExtension(pFileName)

        sFname = stmp1 & sExtension ''フチルファイル名

        chars = IO.Path.GetInvalidFileNameChars

        For iPt As Integer = 0 To sFname.Length - 1
            sBuff = sFname.Substring(iPt, 1)
            If sBuff.IndexOfAny(chars) >= 0 Then
                If sBuff = ":" Then
                    MsgBox("ファイル名に使用できない文字が使われています。[" & sBuff & "]  pt= " & iPt & "         " & sFname)
                    Return (False)
                End If
                MsgBox("ファイル名に使用できない文字が使われています。[" & sBuff & "]  pt= " & iPt & "         " & sFname)
                Return (False)
            End If

        Next

        Return (True)

    End Function

    ''' <summary>
    ''' Collapses every run of backslashes into one, each pass removing a single backslash and
    ''' searching again. The search starts at position 2, so a leading "\\" of a UNC path survives.
    ''' Examples: "\\srv\\a\\\b" gives "\\srv\a\b", and "C:\\x" gives "C:\x".
    ''' </summary>
    Public Function atPath(ByVal Sorce As String) As String
        Dim htPT As Integer
        htPT = InStr(2, Sorce, "\\")
        While htPT > 0
            Sorce = Left(Sorce, htPT - 1) & Right(Sorce, Len(Sorce) - htPT)
            htPT = InStr(2, Sorce, "\\")
        End While
        Return (Sorce)
    End Function

    ''' <summary>
    ''' Same as atPath. The path builders in this class call it after joining pieces with "\", so
    ''' doubled separators from pieces that already end or start with one disappear.
    ''' </summary>
    Public Function atパス重複削除(ByVal Sorce As String) As String
        Return (atPath(Sorce))
    End Function

#End Region


#Region " フォルダ＆ファイルインフォメーション処理 "


#Region " フォルダ名取り出し "
    ''' <summary>
    ''' Removes pBasefolder from the front of pFolder after pBasefolder passes atStrRightIsDell with
    ''' "\". Whatever atStrLeftIsDell leaves, including any leading separator, is returned.
    ''' </summary>
    Public Function GetSubFolder(ByVal pFolder As String, ByVal pBasefolder As String) As String
        'MemO: Basefolder削除パス
        Dim Ret As String = ""

        pBasefolder = _AtCom.atStrRightIsDell(pBasefolder, "\")

        Ret = _AtCom.atStrLeftIsDell(pFolder, pBasefolder)

        Return (Ret)
    End Function

    ''' <summary>
    ''' Splits a path into its segments after dropping a leading "\\" and passing the rest through
    ''' atStrRightIsDell with "\". For example, "\\srv\share\dir" gives {"srv", "share", "dir"}.
    ''' Split always returns at least one element, so "" gives a single empty string.
    ''' </summary>
    Public Function SpritFolder(ByVal pFullFile As String) As String()
        Dim sResult() As String '' ステータス戻り値用変数

        pFullFile = pFullFile.Trim
        If _AtCom.atStrLeft(pFullFile, 2) = "\\" Then
            pFullFile = _AtCom.atStrLeftDell(pFullFile, 2)
        End If
        pFullFile = _AtCom.atStrRightIsDell(pFullFile, "\")

        sResult = Nothing

        sResult = Split(pFullFile, "\")

        Return (sResult)

    End Function

    ''' <summary>
    ''' Returns everything before the last backslash. With no backslash, it returns up to and
    ''' including the last ":", or else "". Examples: "C:\a\b" gives "C:\a", "C:\a" gives "C:" with
    ''' no trailing separator, "C:" stays "C:", and "abc" gives "". Errors show a dialog and return
    ''' "".
    ''' </summary>
    Public Function GetParentFolder(ByVal pFullFolder As String) As String
        Dim ipos As Integer
        Dim Ret As String = ""

        Try

            pFullFolder = _AtCom.atStrRightIsDell(pFullFolder, "\")

            ipos = pFullFolder.LastIndexOf("\")

            If ipos < 0 Then
                ipos = pFullFolder.LastIndexOf(":")
                If ipos < 0 Then
                    Return ("")
                Else
                    Ret = pFullFolder.Substring(0, ipos + 1)
                    Return (Ret)
                End If
            End If

            Ret = pFullFolder.Substring(0, ipos)
            Return (Ret)
        Catch ex As Exception
            MessageBox.Show("Error on GetParentFolder" & vbCrLf & vbCrLf & _
                            "pFullFolder=" & pFullFolder & ex.Message, _
                            "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ("")
        End Try

    End Function

    ''------------------------------------------------------
    ''
    ''  Full Path から最後のフォルダだけを求める。
    ''      先頭に '\' を付けて返す。
    ''
    ''------------------------------------------------------
    Public Function GetLastFolder(ByVal pFullFolder As String) As String
        ' Takes the text from the last backslash on, so "C:\a\b" gives "\b". With no backslash, a
        ' drive such as "C:" or a "\\" prefix is returned as it is, while any other single name
        ' goes through atStrLeftIsAdd with "\".
        Dim ipt As Integer
        Dim sOutFolder As String = ""

        pFullFolder = _AtCom.atStrRightIsDell(pFullFolder, "\")
        ipt = pFullFolder.LastIndexOf("\")

        If ipt < 0 Then
            sOutFolder = _AtCom.atStrRightIsDell(pFullFolder, "\")

            If (sOutFolder.IndexOf(":") > 0) Or (_AtCom.atStrLeft(sOutFolder, 2) = "\\") Then
            Else
                sOutFolder = _AtCom.atStrLeftIsAdd(sOutFolder, "\")
            End If
            Return (sOutFolder)
        End If

        sOutFolder = pFullFolder.Substring(ipt, pFullFolder.Length - ipt)
        sOutFolder = _AtCom.atStrRightIsDell(sOutFolder, "\")
        sOutFolder = _AtCom.atStrLeftIsAdd(sOutFolder, "\")

        Return (sOutFolder)

    End Function

    ''' <summary>
    ''' Builds a path to pFileName relative to the folder of pBaseFile, the running executable by
    ''' default, by comparing backslash-separated segments without regard to case. Example:
    ''' "C:\A\B\x.txt" against "C:\A\C\app.exe" gives "..\B\x.txt". If even the first segment
    ''' differs, as with another drive, pFileName comes back unchanged.
    ''' </summary>
    Public Function atGetRelativePath(ByVal pFileName As String, _
                                Optional ByVal pBaseFile As String = "") As String
        Dim DirArr() As String '' ファイル名の分割パステーブル
        Dim BaseArr() As String '' 基本ファイル名の分割パステーブル
        Dim ipt As Integer = 0
        Dim cnt As Integer
        Dim ifr As Integer
        Dim dcnt As Integer = -1
        Dim RtStr As String = ""    ''戻り値

        pFileName = pFileName.Trim
        pBaseFile = pBaseFile.Trim

        If pBaseFile.Trim = "" Then pBaseFile = System.Windows.Forms.Application.ExecutablePath

        DirArr = Split(pFileName, "\")
        BaseArr = Split(pBaseFile, "\")

        cnt = DirArr.Length
        ifr = BaseArr.Length

        ipt = 0
        dcnt = -1

        While (ipt < cnt) And (ipt < ifr)

            If DirArr(ipt).ToUpper <> BaseArr(ipt).ToUpper Then

                dcnt = ipt - 1
                Exit While
            End If
            ' dcnt trails ipt by one, so when the loop ends it indexes the last segment both paths
            ' share.
            dcnt = ipt - 1
            ipt = ipt + 1
        End While

        If dcnt < 0 Then
            Return (pFileName)
        Else
            ' One "..\" per base segment after the shared ones, not counting the base's last
            ' segment, which is taken as its file name.
            For ifloop As Integer = dcnt + 1 To ifr - 2
                RtStr = RtStr & "..\"
            Next
            ' The remaining segments of pFileName follow, joined with "\".
            For ifloop As Integer = dcnt + 1 To cnt - 1
                If ifloop <> (dcnt + 1) Then
                    RtStr = RtStr & "\"
                End If
                RtStr = RtStr & DirArr(ifloop)
            Next

            Return (RtStr)
        End If


    End Function
#End Region
#Region " ファイル名他取り出し "


    ''------------------------------------------------------
    ''
    ''  ファイル名の前、又は、後から指定桁数を削除したパスを返す。
    ''    pSrcFname      : ファイル名
    ''    p前後          ：前、後
    ''    p桁数          ; 削除桁数
    ''
    ''------------------------------------------------------
    Public Function atFileNameCut(ByVal pSrcFname As String, _
                                ByVal p前後 As String, _
                                ByVal p桁数 As Integer) As String

        ' Removes p桁数 characters from the end of the stem when p前後 is "後", and from its start for
        ' any other value; the extension is kept. A stem not longer than p桁数 is left whole.
        ' Example "C:\d\abcdef.txt" with 2: "後" gives "C:\d\abcd.txt", otherwise "C:\d\cdef.txt".
        ' The directory is joined back with "\".
        Dim sDir As String
        Dim stmp1 As String
        Dim sExtension As String
        Dim sResult As String

        sDir = IO.Path.GetDirectoryName(pSrcFname)
        stmp1 = IO.Path.GetFileNameWithoutExtension(pSrcFname)
        sExtension = IO.Path.GetExtension(pSrcFname)

        If stmp1.Length <= p桁数 Then
            sResult = stmp1
        Else
            If p前後.Trim = "後" Then
                sResult = stmp1.Substring(0, stmp1.Length - p桁数)
            Else
                sResult = stmp1.Substring(p桁数, stmp1.Length - p桁数)
            End If
        End If

        Return (sDir & "\" & sResult & sExtension)

    End Function

    ''' <summary>
    ''' Flattens a path below pBaseFolder into one file name, turning ":" into "^" and each "\" into
    ''' "~!" so the folders can later be restored by atFileToFolder名変換. It returns "" when the path
    ''' is outside the base or cannot be encoded.
    ''' </summary>
    Public Function atFolderToFile名変換(ByVal pFullPathFileName As String, _
                                          ByVal pBaseFolder As String) As String
        Dim sResult As String = ""
        Dim PT As Integer

        '' フォルダ名が違ったら、エラー
        PT = InStr(UCase(pFullPathFileName), UCase(pBaseFolder))
        ' The base folder must be a prefix, compared without case (InStr gives 1); otherwise "" is
        ' returned. An empty pBaseFolder passes because InStr with an empty search string returns
        ' 1, and the whole path is then converted.
        If PT <> 1 Then Return ("")

        ' A path that already contains "~!" could not be split back into folders, so it is refused
        ' with a message and "".
        PT = InStr(UCase(pFullPathFileName), UCase(cAtFileIO_Folder区切))
        If PT > 0 Then
            MsgBox("【エラー】" & vbCrLf & vbCrLf & _
                   "ファイル名に区切り文字と同じ文字が使われているので、変換できません。" & vbCrLf & vbCrLf & _
                   "ファイル名＝" & pFullPathFileName & vbCrLf & _
                   "区切り文字=~!", MsgBoxStyle.Critical)
            Return ("")
        End If


        If pBaseFolder <> "" Then
            ' Keeps the text after the base folder, including the separator that follows it; the
            ' length argument reaches past the end, and Mid stops there. Example: base "C:\B" and
            ' file "C:\B\x\y.txt" give "\x\y.txt", which becomes "~!x~!y.txt" below.
            sResult = Mid(pFullPathFileName, Len(pBaseFolder) + 1, Len(pFullPathFileName) - Len(pBaseFolder) + 1)
        Else
            sResult = pFullPathFileName
        End If

        sResult = sResult.Replace(":", "^")
        sResult = sResult.Replace("\", cAtFileIO_Folder区切)

        Return (sResult)
    End Function

    ''' <summary>
    ''' Turns each "~!" back into "\" and places the result under pBaseFolder, joined with one more
    ''' "\".
    ''' </summary>
    Public Function atFileToFolder名変換(ByVal pFileName As String, _
                                          ByVal pBaseFolder As String) As String
        Dim sResult As String = ""

        pFileName = pFileName.Replace(cAtFileIO_Folder区切, "\")
        sResult = pBaseFolder & "\" & pFileName

        Return (sResult)

    End Function

    ''' <summary>
    ''' Returns the part after pBaseFolder and the one character that follows it, normally the
    ''' separator. For example, "C:\B\x\y.txt" with base "C:\B" gives "x\y.txt". The prefix test
    ''' ignores case, and a path that does not start with the base gives "".
    ''' </summary>
    Public Function atFile切出(ByVal pFullPathFileName As String, _
                                          ByVal pBaseFolder As String) As String
        Dim sResult As String = ""
        Dim PT As Integer

        sResult = ""
        PT = InStr(UCase(pFullPathFileName), UCase(pBaseFolder))
        If PT = 1 Then
            sResult = Mid(pFullPathFileName, Len(pBaseFolder) + 2, Len(pFullPathFileName) - Len(pBaseFolder) + 1)
            Return (sResult)
        End If

        Return ("")
    End Function

    ''------------------------------------------------------
    ''
    ''  履歴ファイルのフルパス文字列を返す
    ''         ＢＫＵＰ 履歴ファイル (1～VerNo      ： 1～VerNo（VerNo＜1000）
    ''
    ''------------------------------------------------------
    Public Function at履歴ファイル名作成(ByVal pFileName As String, ByVal p連番 As Integer) As String
        ' Builds the name that atファイル履歴シフトCk uses for generation p連番, for example "C:\d\log.txt"
        ' with 3 gives "C:\d\log_003.txt".
        Dim DirStr = IO.Path.GetDirectoryName(pFileName)
        Dim stmp1 As String = IO.Path.GetFileNameWithoutExtension(pFileName)
        Dim ExtensionStr As String = IO.Path.GetExtension(pFileName)

        Return (DirStr & "\" & stmp1 & "_" & pfile連番作成(p連番) & ExtensionStr)

    End Function

#End Region


#Region " ファイル存在情報 "


    ''------------------------------------------------------
    ''
    ''  対象パスの存在を調べる
    ''
    ''  pPath         ; Path 情報
    ''
    ''  Ret = -2      : Error
    ''        -1      : Not Find
    ''         1      : File Find
    ''         2      : Folder Find
    ''
    ''------------------------------------------------------
    Public Function IsFile(ByVal pPath As String) As Integer
        ' A file is tested before a folder, so 1 takes precedence; -2 comes only from an exception
        ' in either test.
        Try

            If System.IO.File.Exists(pPath) Then
                Return (1)
            End If

            If System.IO.Directory.Exists(pPath) Then
                Return (2)
            End If

            Return (-1)

        Catch ex As Exception

            Return (-2)

        End Try

    End Function


    ''------------------------------------------------------
    ''
    ''  対象ファイルがロックされているか調べる
    ''
    ''  pFileName ; File name
    ''
    ''          Ret = True  ; lock状態
    ''                False ; lock されていない
    ''
    ''------------------------------------------------------
    Public Function atFileLockCheck(ByVal pFileName As String) As Boolean
        ' Tries to open the file for input while denying other readers and writers. If another
        ' process holds it in a conflicting way, the open throws and the file is reported as
        ' locked. Any other open failure, such as missing rights, also reports True; a missing
        ' file reports False.
        Dim FileNo As Integer

        If IO.File.Exists(pFileName) = False Then
            Return (False)
        End If

        '' ファイルオープン処理
        Try
            FileNo = FreeFile()
            FileOpen(FileNo, pFileName, OpenMode.Input, OpenAccess.Default, OpenShare.LockReadWrite)
            ' Closing at once releases the probe lock so the caller can use the file.
            FileClose(FileNo)
            Return (False)
        Catch ex As Exception
            '' ファイルオープン不可
            Return (True)
        End Try
    End Function


    ''------------------------------------------------------
    ''
    ''  ファイルのサイズが、指定を超える場合、指定された世代までファイルをバックアップする。
    ''
    ''  pFileName          : 対象ファイル
    ''  pSizeKbyte         : サイズ(KB)
    ''  pBackNo            : Back 世代数
    ''
    ''------------------------------------------------------
    Public Sub atBackFileSize(ByVal pFileName As String, _
                                Optional ByVal pSizeKbyte As Integer = 100, _
                                Optional ByVal pBackNo As Integer = 3)
        ' The size is counted in whole KB by integer division, and shifting needs strictly more
        ' than pSizeKbyte. At the default of 100, a 102400-byte file is 100 KB and is kept, while
        ' a 103424-byte file is 101 KB and is shifted into pBackNo generations. A FileInfo failure
        ' skips the shift.
        Dim flen As Integer = 0
        Dim fi As IO.FileInfo

        If System.IO.File.Exists(pFileName) Then
            Try
                fi = New System.IO.FileInfo(pFileName)

                flen = CInt(fi.Length \ 1024)

                fi = Nothing
            Catch ex As Exception
                Return
            End Try

            If flen > pSizeKbyte Then
                atファイル履歴シフト(pFileName, pBackNo)
            End If

        End If


    End Sub


#End Region
#Region " ファイル履歴処理 "

    ''------------------------------------------------------
    ''
    ''  指定されたファイルを指定世代に履歴シフトする。
    ''         各アプリケーションのログファイルは、ＢＫＵＰを指定して呼び出す。
    ''         ＢＫＵＰアペンド                     ： ０
    ''         ＢＫＵＰ 履歴ファイル (1～VerNo      ： 1～VerNo（VerNo＜1000）
    ''
    ''  Sfilename          : 対象ファイルパス付き名称
    ''  VerNo              : 世代数(<1000)
    ''                        0 = Delete
    ''
    ''          Ret =         Success    True
    ''                        Error      False
    ''
    ''
    ''------------------------------------------------------
    Public Sub FileShift(ByVal sfilename As String, ByVal VerNo As Integer)
        ''Bug Fix  2010/02/09
        Dim rc As Boolean
        ' Runs the generation shift without the lock prompt and discards its success flag.
        rc = atファイル履歴シフトCk(sfilename, VerNo, False)

    End Sub
    ''Old
    Public Sub atファイル履歴シフト(ByVal sfilename As String, ByVal VerNo As Integer)
        ''Bug Fix  2010/02/09
        Dim rc As Boolean
        ' Same as FileShift: no lock prompt, and the result is ignored.
        rc = atファイル履歴シフトCk(sfilename, VerNo, False)

    End Sub

    ''' <summary>
    ''' Rotates numbered backups name_001 to name_VerNo beside sfilename, with _001 the newest, then
    ''' moves the file itself to _001 so the caller can write a fresh one. VerNo must be 0 to 999; 0
    ''' deletes the file instead of keeping a copy. Returns True also when the file does not exist,
    ''' and False on a refused lock prompt or any I/O error, which can leave a half-done rotation.
    ''' </summary>
    Public Function atファイル履歴シフトCk(ByVal sfilename As String, ByVal VerNo As Integer, Optional ByVal pLockCheck As Boolean = True) As Boolean
        Dim update As Boolean
        Dim retch As MsgBoxResult
        Dim ip As Integer

        Dim BK1 As String
        Dim BK2 As String

        BK1 = ""
        BK2 = ""
        ip = 0

        If VerNo > 999 Or VerNo < 0 Then Return (False)

        Dim sDir As String
        Dim stmp1 As String
        Dim sExtension As String

        sDir = IO.Path.GetDirectoryName(sfilename)
        stmp1 = IO.Path.GetFileNameWithoutExtension(sfilename)
        sExtension = IO.Path.GetExtension(sfilename)

        '対象フォルダ作成

        IO.Directory.CreateDirectory(sDir)

        If System.IO.File.Exists(sfilename) = False Then
            '' 変更対象ファイルが無ければ、すぐ帰る
            Return (True)
        End If

        ' With pLockCheck the file is probed up to three times. Each time it is locked the user is
        ' asked: Yes probes again, No returns False. update stays True only if all three probes
        ' found a lock, and that also returns False.
        If pLockCheck Then
            update = True
            For ip = 0 To 2
                ''2008/08/09　add for file lock
                If atFileLockCheck(sfilename) Then

                    retch = MessageBox.Show("出力先ファイルが" & vbCrLf & _
                                            "開かれたままに、なっている可能性があります。" & vbCrLf & vbCrLf & _
                                                "終了、又は、閉じて下さい。" & vbCrLf & vbCrLf & _
                                                "File= " & stmp1 & sExtension, _
                                            "エラーメッセージ", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                    If retch <> MsgBoxResult.Yes Then
                        Return (False)
                    End If
                Else
                    update = False
                    Exit For
                End If
            Next
            If update Then Return (False)

        End If

        Try

            ' Deletes generation VerNo and up to 20 numbers above it, capped at 999, so the shifts
            ' below never hit an existing target and extra generations above the limit are
            ' cleared. Example VerNo = 3: log_023 to log_003 are deleted, then log_002 becomes
            ' log_003, log_001 becomes log_002, and log.txt becomes log_001.
            For ip = Math.Min(VerNo + 20, 999) To VerNo Step (-1)
                BK2 = sDir & "\" & stmp1 & "_" & pfile連番作成(ip) & sExtension
                If System.IO.File.Exists(BK2) Then
                    System.IO.File.Delete(BK2)
                End If
            Next ip

            ' Renaming runs from the oldest number down, so each target has just been freed by the
            ' step before.
            For ip = VerNo - 1 To 1 Step (-1)
                BK1 = sDir & "\" & stmp1 & "_" & pfile連番作成(ip) & sExtension
                BK2 = sDir & "\" & stmp1 & "_" & pfile連番作成(ip + 1) & sExtension
                If System.IO.File.Exists(BK1) Then
                    Rename(BK1, BK2)
                End If
            Next ip
            ' With VerNo = 0 the deletion loop above covered _000 to _020 and nothing is renamed;
            ' the file itself is deleted below instead.
            If VerNo > 0 Then
                BK1 = sfilename
                BK2 = sDir & "\" & stmp1 & "_" & pfile連番作成(1) & sExtension
                If (System.IO.File.Exists(BK1)) Then
                    ' After this move sfilename no longer exists, which is what lets a writer that
                    ' appends create a new file.
                    System.IO.File.Move(BK1, BK2)
                End If
                Return (True)
            End If

            If (System.IO.File.Exists(sfilename)) Then
                System.IO.File.Delete(sfilename)
            End If

            Return (True)
        Catch ex As Exception
            Return (False)
        End Try

    End Function

    ''' <summary>
    ''' Str puts a space before non-negative numbers, Trim removes it, and Right keeps the last
    ''' three characters of "000" &amp; digits. For example, 7 gives "007", 42 gives "042" and 123
    ''' gives "123".
    ''' </summary>
    Private Function pfile連番作成(ByVal No As Integer) As String
        Return (Right("000" & Trim(Str(No)), 3))

    End Function

    ''------------------------------------------------------
    ''
    ''  指定されたファイルに履歴ファイルを戻す。
    ''
    ''  sfilename          : 対象ファイルパス付き名称
    ''  VerNo              : 世代数(<1000)
    ''
    ''          Ret =         Success    1
    ''                        Error      -1
    ''
    ''
    ''------------------------------------------------------
    Public Function atファイル履歴戻し(ByVal sfilename As String, ByVal VerNo As Integer, Optional ByVal pAllDeleteFg As Boolean = True) As String

        ' Undoes one shift: _001 becomes sfilename again and each _N moves to _(N-1) up to VerNo.
        ' With pAllDeleteFg the current file is deleted first in any case; otherwise it is deleted
        ' only when a _001 exists to replace it. Example VerNo = 3: log_001 becomes log.txt,
        ' log_002 becomes log_001, log_003 becomes log_002. It stops at the first failure after a
        ' dialog, and returns "1" when done.
        Dim BK1 As String
        Dim BK2 As String
        Dim Ictr As Integer

        BK1 = ""
        BK2 = ""

        Dim sDir As String
        Dim stmp1 As String
        Dim sExtension As String

        sDir = IO.Path.GetDirectoryName(sfilename)
        stmp1 = IO.Path.GetFileNameWithoutExtension(sfilename)
        sExtension = IO.Path.GetExtension(sfilename)

        '' // ---- 作成ファイルを削除
        BK1 = sDir & "\" & stmp1 & "_" & pfile連番作成(1) & sExtension
        If pAllDeleteFg Then
            If System.IO.File.Exists(sfilename) Then
                Try
                    System.IO.File.Delete(sfilename)

                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show("atファイル履歴戻し 失敗" & vbCrLf & vbCrLf & _
                                                "指定されたファイルの削除に失敗しました。" & vbCrLf & vbCrLf & _
                                                "File=" & sfilename, _
                                                "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return (-1)
                End Try
            End If

        ElseIf IO.File.Exists(BK1) Then
            If System.IO.File.Exists(sfilename) Then
                Try
                    System.IO.File.Delete(sfilename)

                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show("atファイル履歴戻し 失敗" & vbCrLf & vbCrLf & _
                                                "指定されたファイルの削除に失敗しました。" & vbCrLf & vbCrLf & _
                                                "File=" & sfilename, _
                                                "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return (-1)
                End Try
            End If
        End If


        BK2 = sfilename
        BK1 = sDir & "\" & stmp1 & "_" & pfile連番作成(1) & sExtension

        If System.IO.File.Exists(BK1) Then
            Try
                System.IO.File.Move(BK1, BK2)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("atファイル履歴戻し 失敗" & vbCrLf & vbCrLf & _
                                            "履歴ファイルの戻しに失敗しました。" & vbCrLf & vbCrLf & _
                                            "File=" & BK1 & vbCrLf & ex.Message, _
                                            "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return (-1)
            End Try

        End If

        ' Moves run from the lowest number up, so each target has just been vacated.
        For Ictr = 2 To VerNo

            BK1 = sDir & "\" & stmp1 & "_" & pfile連番作成(Ictr - 1) & sExtension
            BK2 = sDir & "\" & stmp1 & "_" & pfile連番作成(Ictr) & sExtension

            If System.IO.File.Exists(BK2) Then
                Try
                    System.IO.File.Move(BK2, BK1)
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show("atファイル履歴戻し 失敗" & vbCrLf & vbCrLf & _
                                                "履歴ファイルの戻しに失敗しました。" & vbCrLf & vbCrLf & _
                                                "File=" & BK2 & vbCrLf & ex.Message, _
                                                "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return (-1)
                End Try
            End If
        Next
        Return ("1")


    End Function

    ''------------------------------------------------------
    ''
    ''  指定されたファイルを、拡張子の後ろに連番を付けて指定世代に履歴シフトする。
    ''         ＢＫＵＰ 履歴ファイル (1～VerNo      ： 1～VerNo（VerNo＜1000）
    ''
    ''  Sfilename          : 対象ファイルパス付き名称
    ''  VerNo              : 世代数(1～999)
    ''
    ''          Ret =         Success    True
    ''                        Error      False
    ''
    ''
    ''------------------------------------------------------
    Public Function FileBkup拡張子変更(ByVal sfilename As String, ByVal VerNo As Integer, Optional ByVal pLockCheck As Boolean = True) As Boolean
        ' Same rotation as atファイル履歴シフトCk, but the number follows the whole name, so "log.txt"
        ' becomes "log.txt_001". VerNo must be 1 to 999. A locked file gets a single message and
        ' False, with no retry.
        Dim ip As Integer

        Dim BK1 As String
        Dim BK2 As String

        BK1 = ""
        BK2 = ""
        ip = 0

        If VerNo > 999 Or VerNo < 1 Then Return (False)

        Dim sDir As String
        Dim stmp1 As String
        Dim sExtension As String

        sDir = IO.Path.GetDirectoryName(sfilename)
        stmp1 = IO.Path.GetFileNameWithoutExtension(sfilename)
        sExtension = IO.Path.GetExtension(sfilename)

        '対象フォルダ作成

        IO.Directory.CreateDirectory(sDir)

        '' 変更対象ファイルが無ければ、すぐ帰る
        If System.IO.File.Exists(sfilename) = False Then
            Return (True)
        End If

        If pLockCheck Then
            ''2008/08/09　add for file lock
            If atFileLockCheck(sfilename) Then
                MsgBox("出力先ファイル名と同じファイルが" & vbCrLf & _
                        "開かれているままに、なっている可能性があります。" & vbCrLf & vbCrLf & _
                            "エクセルファイルを閉じて下さい。" & vbCrLf & vbCrLf & _
                            "ファイル名=" & sfilename, MsgBoxStyle.Critical)
                Return (False)
            End If

        End If

        Try

            For ip = Math.Min(VerNo + 20, 999) To VerNo Step (-1)
                BK2 = sDir & "\" & stmp1 & sExtension & "_" & pfile連番作成(ip)
                If System.IO.File.Exists(BK2) Then
                    System.IO.File.Delete(BK2)
                End If
            Next ip

            For ip = VerNo - 1 To 1 Step (-1)
                BK1 = sDir & "\" & stmp1 & sExtension & "_" & pfile連番作成(ip)
                BK2 = sDir & "\" & stmp1 & sExtension & "_" & pfile連番作成(ip + 1)
                If System.IO.File.Exists(BK1) Then
                    Rename(BK1, BK2)
                End If
            Next ip

            BK1 = sfilename
            BK2 = sDir & "\" & stmp1 & sExtension & "_" & pfile連番作成(1)
            If (System.IO.File.Exists(BK1)) Then
                System.IO.File.Move(BK1, BK2)
            End If
            Return (True)
        Catch ex As Exception
            Return (False)
        End Try

    End Function


    ''------------------------------------------------------
    ''  指定日数より古いファイルを削除する
    ''------------------------------------------------------
    Public Function at古い日付のファイル削除(ByVal pFolder As String, _
        ByVal p削除日数 As Integer, _
        Optional ByVal pFileMask As String = "*.*") As Integer

        ' Deletes files under pFolder and all its subfolders matching pFileMask when DateDiff, in
        ' days, from the file's last-write time to the cutoff (now minus p削除日数 days) is zero or
        ' more. Returns the number deleted. A folder that cannot be listed gives 0, and a failing
        ' read or delete gives -1, with earlier deletions kept.
        Dim RangeDays As New TimeSpan(p削除日数, 0, 0, 0)
        Dim RangeDate As DateTime = Date.Now - RangeDays
        Dim FromDate As DateTime
        Dim dFiles As String()
        Dim dDiff As Integer = 0
        Dim dCnt As Integer = 0
        Dim ifLoop As Integer

        dFiles = New String() {}

        dCnt = 0

        Try
            '" file List 作成
            dFiles = IO.Directory.GetFiles(pFolder, pFileMask, System.IO.SearchOption.AllDirectories)

        Catch ex As Exception
            Return (0)
        End Try
        Try
            dCnt = 0
            For ifLoop = 0 To dFiles.Length - 1
                FromDate = IO.File.GetLastWriteTime(dFiles(ifLoop))
                '" 満了を過ぎたものは、削除する。
                dDiff = CInt(DateDiff(DateInterval.Day, FromDate, RangeDate))
                If dDiff >= 0 Then
                    If System.IO.File.Exists(dFiles(ifLoop)) Then System.IO.File.Delete(dFiles(ifLoop))
                    dCnt = dCnt + 1

                End If
            Next
        Catch ex As Exception
            Return (-1)
        End Try

        Return (dCnt)

    End Function

#End Region
#Region " Work ファイル操作 "

    ''' <summary>
    ''' Copies template p雛形ファイル to a work location once and returns the work file's path. p作業ファイル is
    ''' treated as a folder when it ends with "\" or has no extension, and the template's name is
    ''' then appended; "D:\w\" with "C:\t\form.xls" gives "D:\w\form.xls". An existing work file is
    ''' returned untouched, so later calls keep the edited copy. A copy failure shows a message and
    ''' returns "".
    ''' </summary>
    Public Function atWorkFileCopy(ByVal p雛形ファイル As String, _
                                    ByVal p作業ファイル As String) As String
        Dim NewFileName As String = ""
        Dim sdir As String
        Dim FolderFlg As Boolean = False

        If _AtCom.atStrRight(p作業ファイル, 1) = "\" Then
            p作業ファイル = _AtCom.atStrRightIsDell(p作業ファイル, "\")
            FolderFlg = True
        End If


        If IO.Path.GetExtension(p作業ファイル) = "" Then
            FolderFlg = True
        End If


        If FolderFlg Then
            Dim stmp1 As String
            Dim ExtensionStr As String
            stmp1 = IO.Path.GetFileNameWithoutExtension(p雛形ファイル)
            ExtensionStr = IO.Path.GetExtension(p雛形ファイル)

            NewFileName = p作業ファイル & "\" & stmp1 & ExtensionStr
        Else
            NewFileName = p作業ファイル
        End If


        If System.IO.File.Exists(NewFileName) Then
            Return (NewFileName)
        End If

        sdir = IO.Path.GetDirectoryName(NewFileName)
        System.IO.Directory.CreateDirectory(sdir)

        Try
            System.IO.File.Copy(p雛形ファイル, NewFileName)
            Return (NewFileName)

        Catch ex As Exception
            MsgBox("雛形ファイルの作業フォルタへの移動に失敗しました。 on at作業ファイル作成" & vbCrLf & "Fm=" & p雛形ファイル & vbCrLf & "To=" & p作業ファイル & vbCrLf & ex.Message)
        End Try


        Return ("")


    End Function

#End Region
#Region " Work 処理 "

    ''------------------------------------------------------
    ''
    ''  フォルダ名から設定場所のドライブ文字列を返す
    ''  pFolderName   : 設定フォルダ名
    ''
    ''  Ret           : Drive 名　       （ex; C)
    ''
    ''------------------------------------------------------
    Public Function atGetDriveFmFolderName(ByVal pFolderName As String) As String
        Dim dfolder As String = ""
        Dim ddrv As String = ""

        ' Probes drives C through W, since the loop stops before "X" by string comparison, for
        ' letter:\pFolderName. It returns the first letter whose folder exists, or "".
        dfolder = "C"
        While dfolder < "X"
            ddrv = dfolder & ":\" & pFolderName
            If System.IO.Directory.Exists(ddrv) Then
                Return (dfolder)
            End If
            dfolder = Chr(Asc(dfolder) + 1)
        End While

        Return ("")

    End Function

    Public Function インストール先ドライブ調査(ByVal pTargetPath As String, _
                                            ByVal pTargetFile As String) As String
        Dim ichar As Integer
        Dim sTar As String
        Dim sWkName As String

        ' Probes drives C through Z for letter:\pTargetPath\pTargetFile and returns the first
        ' letter where the file exists. atパス重複削除 collapses doubled backslashes when pTargetPath
        ' already starts or ends with one.
        If pTargetPath.Trim = "" Then Return ("")

        ichar = Asc("C")

        Do
            sTar = Chr(ichar)
            sWkName = atパス重複削除(sTar & ":\" & pTargetPath & "\" & pTargetFile)

            If System.IO.File.Exists(sWkName) Then
                Return (sTar)
            End If

            ichar = ichar + 1

            If ichar > Asc("Z") Then
                Exit Do
            End If
        Loop
        Return ("")

    End Function
    ''------------------------------------------------------
    ''
    ''   Key指定に成ったフォルダ、又は、ファイルを検索して、そのフォルダを求める。
    ''
    ''  pTargetFolder : 探す folder名
    ''  pTargetFname  : 検索ファイル名
    ''  pAppPathFirstFG ; = True  EXE Folder 優先検索
    ''
    ''  Ret           : 発見された Path（Drive名を含む）
    ''                  ""  :  発見できない。
    ''
    ''------------------------------------------------------
    Public Function atAppSysPath取得(ByVal pTargetFolder As String, ByVal pTargetFname As String, _
                                     Optional ByVal pAppPathFirstFG As Boolean = False) As String
        Dim ichar As Integer
        Dim sTar As String
        Dim sWkName As String
        Dim wkAppPath As String = ""

        ' Any error jumps to L0, whose Resume Next continues with the statement after the failing
        ' one, so an unreadable location is skipped instead of ending the search.
        On Error GoTo L0

        ' Searches in this order: the startup folder (only with pAppPathFirstFG), the root of the
        ' startup drive, the roots of C to Z, the ApplicationData folder, and the Personal folder.
        ' With a blank pTargetFname, a location counts when pTargetFolder exists there, and that
        ' folder is returned. Otherwise the file must exist inside pTargetFolder, and the folder
        ' holding it is returned.
        atAppSysPath取得 = ""
        pTargetFname = pTargetFname.Trim

        ' -----; 1; Application path
        If pAppPathFirstFG Then
            sTar = System.Windows.Forms.Application.StartupPath
            If pTargetFname = "" Then
                sWkName = atパス重複削除(sTar & "\" & pTargetFolder)
                If System.IO.Directory.Exists(sWkName) Then
                    atAppSysPath取得 = sWkName : GoTo End_atAppSysPath取得
                End If
            Else
                sWkName = atパス重複削除(sTar & "\" & pTargetFolder & "\" & pTargetFname)
                If System.IO.File.Exists(sWkName) Then
                    atAppSysPath取得 = atパス重複削除(sTar & "\" & pTargetFolder) : GoTo End_atAppSysPath取得
                End If
            End If
        End If

        ' -----; 2; 実行ファイルのドライブ名の場所にスタートアップ
        sTar = System.Windows.Forms.Application.StartupPath
        ' Only a one-character result from atStrSpritLeft on ":" is taken as a drive letter;
        ' anything else skips this step.
        wkAppPath = _AtCom.atStrSpritLeft(sTar, ":")
        If wkAppPath.Length = 1 Then
            sTar = wkAppPath & ":"
            If pTargetFname = "" Then
                sWkName = atパス重複削除(sTar & "\" & pTargetFolder)
                If System.IO.Directory.Exists(sWkName) Then
                    atAppSysPath取得 = sWkName : GoTo End_atAppSysPath取得
                End If
            Else
                sWkName = atパス重複削除(sTar & "\" & pTargetFolder & "\" & pTargetFname)
                If System.IO.File.Exists(sWkName) Then
                    atAppSysPath取得 = atパス重複削除(sTar & "\" & pTargetFolder) : GoTo End_atAppSysPath取得
                End If
            End If
        End If

        ' -----; 3; 各ドライブ
        ichar = Asc("C")
        Do
            sTar = Chr(ichar) & ":"
            If pTargetFname = "" Then
                sWkName = atパス重複削除(sTar & "\" & pTargetFolder)
                If System.IO.Directory.Exists(sWkName) Then
                    atAppSysPath取得 = sWkName : GoTo End_atAppSysPath取得
                End If
            Else
                sWkName = atパス重複削除(sTar & "\" & pTargetFolder & "\" & pTargetFname)
                If System.IO.File.Exists(sWkName) Then
                    atAppSysPath取得 = atパス重複削除(sTar & "\" & pTargetFolder) : GoTo End_atAppSysPath取得
                End If
            End If

            ichar = ichar + 1
            If ichar > Asc("Z") Then Exit Do
        Loop

        ' -Application Data-
        sTar = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        If Trim(sTar) <> "" Then
            If pTargetFname = "" Then
                sWkName = atパス重複削除(sTar & "\" & pTargetFolder)
                If System.IO.Directory.Exists(sWkName) Then
                    atAppSysPath取得 = sWkName : GoTo End_atAppSysPath取得
                End If
            Else
                sWkName = atパス重複削除(sTar & "\" & pTargetFolder & "\" & pTargetFname)
                If System.IO.File.Exists(sWkName) Then
                    atAppSysPath取得 = atパス重複削除(sTar & "\" & pTargetFolder) : GoTo End_atAppSysPath取得
                End If
            End If
        End If

        ' -personal-
        sTar = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        If Trim(sTar) <> "" Then
            If pTargetFname = "" Then
                sWkName = atパス重複削除(sTar & "\" & pTargetFolder)
                If System.IO.Directory.Exists(sWkName) Then
                    atAppSysPath取得 = sWkName : GoTo End_atAppSysPath取得
                End If
            Else
                sWkName = atパス重複削除(sTar & "\" & pTargetFolder & "\" & pTargetFname)
                If System.IO.File.Exists(sWkName) Then
                    atAppSysPath取得 = atパス重複削除(sTar & "\" & pTargetFolder) : GoTo End_atAppSysPath取得
                End If
            End If
        End If

        ' --- 最後は、実行ファイルの存在しているフォルダを調査して、戻す。
        atAppSysPath取得 = My.Application.Info.DirectoryPath
        If pTargetFname = "" Then
            GoTo End_atAppSysPath取得
        End If

        sWkName = My.Application.Info.DirectoryPath & "\" & pTargetFname
        If System.IO.File.Exists(sWkName) Then
            GoTo End_atAppSysPath取得
        End If

        ' Not search
        atAppSysPath取得 = ""

End_atAppSysPath取得:
        Exit Function
L0:
        Resume Next
    End Function

    ''' <summary>
    ''' Returns pSrcFolder when a probe file can be written there (atFolder書込確認 gives 0). Otherwise
    ''' it falls back to the ApplicationData subfolder pCompany\pAppName, which is created.
    ''' </summary>
    Public Function at作業フォルダ確保Src(ByVal pSrcFolder As String, _
                                            ByVal pAppName As String, _
                                            Optional ByVal pCompany As String = cAtFolder) As String
        Dim ifs As Integer

        Dim wkAppPath As String = pSrcFolder

        ifs = atFolder書込確認(wkAppPath)
        If ifs = 0 Then
            Return (wkAppPath)
        End If

        'Memo: システムレベルのプログラム操作の場合
        Return (AtMakeAppDataForlder(pAppName, pCompany))

    End Function
    ''' <summary>
    ''' Same choice for the startup folder: a writable program folder is used as it is, otherwise
    ''' the ApplicationData subfolder pCompany\pAppName.
    ''' </summary>
    Public Function at作業フォルダ確保(ByVal pAppName As String, _
                                        Optional ByVal pCompany As String = cAtFolder) As String
        Dim ifs As Integer

        Dim wkAppPath As String = Application.StartupPath

        ifs = atFolder書込確認(wkAppPath)
        If ifs = 0 Then
            Return (wkAppPath)
        End If

        'Memo: システムレベルのプログラム操作の場合
        Return (AtMakeAppDataForlder(pAppName, pCompany))

    End Function

    ''------------------------------------------------------
    ''
    ''  記録機能付き作業フォルダ 確保
    ''
    ''  pAppName:           アプリケーション名  ''My.Application.Info.AssemblyName
    ''  pBKey:              記録キー
    ''
    ''------------------------------------------------------
    Public Function at作業フォルダ確保_記録(ByVal pAppName As String, _
                                        Optional ByVal pCompany As String = cAtFolder, _
                                        Optional ByVal pBKey As String = "") As String
        ' Picks the work folder as at作業フォルダ確保 does, then records it with the startup folder and
        ' today's date in the registry. The registry result does not affect the returned path.
        Dim watkサーバパス As String = "" ''vers.100
        Dim ifs As Integer

        watkサーバパス = at作業フォルダ確保(pAppName, pCompany)
        ifs = RegInstallFolderSet(watkサーバパス)

        Return (watkサーバパス)

    End Function

#End Region

#Region "  Folderサイズを求める "

#Region " FileSize "

    ''' <summary>
    ''' Returns the byte length, or 0 when FileInfo cannot be read, for example for a missing file,
    ''' so 0 does not tell an empty file from an error.
    ''' </summary>
    Public Function GetFileSize(ByVal pFilePath As String) As Int64
        Dim FileSizeBuf As Int64

        Try
            Dim fi As New System.IO.FileInfo( _
                pFilePath)

            FileSizeBuf = fi.Length
        Catch ex As Exception
            FileSizeBuf = 0
        End Try

        Return (FileSizeBuf)

    End Function

#End Region
#Region " フォルダサイズを求める "


    ''------------------------------------------------------
    ''
    ''  フォルダﾞのサイズを求める
    ''
    ''  pFolderPath     : Folderのフルパス
    ''
    ''------------------------------------------------------
    Public Function GetFolderSize(ByVal pFolderPath As String) As Int64
        Dim folderInfo As New System.IO.DirectoryInfo(pFolderPath)
        ' Wraps the path in a DirectoryInfo for the recursive overload below.
        Return GetFolderSize(folderInfo)
    End Function

    ''------------------------------------------------------
    ''
    ''  フォルダﾞのサイズを求める
    ''
    ''  pFolderInfo     : Folderの情報変数
    ''
    ''------------------------------------------------------
    Public Function GetFolderSize(ByVal pFolderInfo As System.IO.DirectoryInfo) As Int64
        ' Adds the lengths of the files in this folder and then recurses into every subfolder.
        ' Neither this overload nor the String one catches exceptions, so a missing or unreadable
        ' folder aborts the whole sum with an exception.
        Dim size As Int64 = 0

        'ファイルのサイズを合計していく
        Dim file As System.IO.FileInfo
        For Each file In pFolderInfo.GetFiles

            size += file.Length
        Next

        'サブディレクトリのサイズを合計する
        Dim dir As System.IO.DirectoryInfo
        For Each dir In pFolderInfo.GetDirectories
            size += GetFolderSize(dir)
        Next

        Return size
    End Function

    ''------------------------------------------------------
    ''
    ''  フォルダﾞのサイズを求める
    ''
    ''  pFolderPath     ; folder path
    ''  pFileCnt        ; 取得File Cnt
    ''
    ''------------------------------------------------------
    Public Function GetFolderSize(ByVal pFolderPath As String, ByRef pFileCnt As Integer, _
                            ByVal pExclusionMaskList As String, ByVal pMatchMaskList As String, _
                            Optional ByRef pStatusBar As Windows.Forms.Label = Nothing) As Int64
        Dim folderInfo As New System.IO.DirectoryInfo(pFolderPath)
        Dim sMatchMaskListArr() As String
        Dim sExclusionMaskListArr() As String

        ' Blank lists give empty arrays, which FileMaskCheck treats like no list: nothing excluded
        ' and everything matched. Patterns are lowercased by MaskToRegexArr's default, and
        ' FileMaskCheck lowercases the name, so matching ignores case.
        sExclusionMaskListArr = MaskToRegexArr(pExclusionMaskList)
        sMatchMaskListArr = MaskToRegexArr(pMatchMaskList)


        Return GetFolderSize(folderInfo, pFileCnt, sExclusionMaskListArr, sMatchMaskListArr, pStatusBar)
    End Function

    Public Function GetFolderSize(ByVal pFolderInfo As System.IO.DirectoryInfo, ByRef pFileCnt As Integer, _
                            ByVal pExclusionMaskArr() As String, ByVal pMatchMaskArr() As String, _
                            Optional ByRef pStatusBar As Windows.Forms.Label = Nothing) As Int64
        Dim size As Int64 = 0
        Dim ifCnt As Integer = 0
        Dim idx As Integer = 0

        ' pFileCnt counts only files that pass the masks. It is reset here, and each subfolder's
        ' count arrives through ifCnt, so the caller gets the total for the whole tree.
        pFileCnt = 0

        ''   -----  Search File Size and Count
        Dim file As System.IO.FileInfo
        For Each file In pFolderInfo.GetFiles

            idx += 1

            ' Only file.Name is matched here, whereas GetFileList passes the full path to
            ' FileMaskCheck.
            If FileMaskCheck(file.Name, pExclusionMaskArr, pMatchMaskArr) Then
                size += file.Length
                pFileCnt += 1
            End If

            ' The status text shows counted / seen / bytes and the current path. Subfolders are
            ' called with Nothing, so only files in the top folder update the label.
            _AtCom.atStatusBar("フォルダ調査中 " & pFileCnt & "/" & idx & "/" & size & ":" & file.FullName, pStatusBar)

        Next

        'サブディレクトリの分も合計する
        Dim dir As System.IO.DirectoryInfo
        For Each dir In pFolderInfo.GetDirectories
            size += GetFolderSize(dir, ifCnt, pExclusionMaskArr, pMatchMaskArr, Nothing)
            pFileCnt += ifCnt
        Next

        Return size
    End Function

#End Region
#Region " Folder内ファイルリストを取得する "


    ''' <summary>
    ''' Clears both fields of the entry GetFileList has just added.
    ''' </summary>
    Protected Sub InitializeFileList(ByRef pFileList As FileListtype)
        pFileList.FilePath = ""
        pFileList.BaseFolder = ""
    End Sub

    ''------------------------------------------------------
    Public Function GetFileList(ByVal pInList() As String, ByRef pFileList() As FileListtype, _
                                Optional ByVal pBaseFolder As String = "", _
                                Optional ByVal pExclusionMask() As String = Nothing, _
                                Optional ByVal pMatchMaskListArr() As String = Nothing) As Integer
        '' Exclution mask  : 除外ファイル名マスク
        '' Match Masｋ      : 許可ファイル名マスク

        ''memo: Inlistに指定された名称がフォルダであれば、配下のファイル名を集計して、戻して行く。

        Dim bMatch As Boolean = True
        ' Appends entries to pFileList for each name in pInList. A file is added when it passes
        ' the masks, and a folder is expanded into all files below it by calling this method
        ' again. pFileList must already be an array (an empty one is fine) because its Length is
        ' read. Entries in pInList are trimmed in place. Returns the number of entries added, or
        ' -1 after a message.
        Dim ret() As String
        Dim FolderName As String = ""
        Dim ifMask As Integer = 0
        Dim iFileType As Integer = 0
        Dim iBuf As Integer = 0

        Try
            For ifLoop As Integer = 0 To pInList.Length - 1

                pInList(ifLoop) = pInList(ifLoop).Trim
                iFileType = IsFile(pInList(ifLoop))

                Select Case iFileType
                    Case 1
                        If System.IO.File.Exists(pInList(ifLoop)) = False Then
                            Continue For
                        End If
                        ' The masks are matched against the whole trimmed path, not just the name.
                        ' With the anchored patterns from MaskToRegex, a mask such as "*.txt"
                        ' still works, but "a*.txt" needs the full path to start with "a".
                        bMatch = FileMaskCheck(pInList(ifLoop), pExclusionMask, pMatchMaskListArr)
                        If bMatch Then
                            ReDim Preserve pFileList(pFileList.Length)
                            Call InitializeFileList( _
                                pFileList(pFileList.Length - 1))

                            ' BaseFolder is pBaseFolder when given, otherwise the file's own
                            ' folder. FilePath is what remains after atStrLeftIsDell removes the
                            ' base folder and then "\".
                            If pBaseFolder.Trim <> "" Then
                                FolderName = pBaseFolder.Trim
                            Else
                                FolderName = IO.Path.GetDirectoryName(pInList(ifLoop))
                            End If

                            pFileList(pFileList.Length - 1).BaseFolder = FolderName
                            pFileList(pFileList.Length - 1).FilePath = _
                             _AtCom.atStrLeftIsDell( _
                              _AtCom.atStrLeftIsDell( _
                               pInList(ifLoop).Trim, _
                                FolderName.Trim), _
                                 "\")
                            ifMask = ifMask + 1
                        End If
                        Continue For
                    Case 2
                    Case Else
                        Continue For
                End Select

                ' For a folder without pBaseFolder the base is its parent, so FilePath keeps the
                ' folder's own name: "C:\data\sub" gives BaseFolder "C:\data". The recursive call
                ' receives only file paths, so IsFile returns 1 for each.
                If pBaseFolder.Trim <> "" Then
                    FolderName = pBaseFolder.Trim
                Else
                    FolderName = GetParentFolder(pInList(ifLoop))
                End If

                ret = System.IO.Directory.GetFiles(pInList(ifLoop), "*.*", System.IO.SearchOption.AllDirectories)
                ' Both mask lists are passed on, so files found inside a folder are filtered
                ' the same way as listed files.
                iBuf = GetFileList(ret, pFileList, FolderName, pExclusionMask, pMatchMaskListArr)
                ifMask = ifMask + iBuf

            Next

            Return ifMask

        Catch ex As Exception
            MessageBox.Show("Error on GetFileList" & vbCrLf & vbCrLf & _
                            "pInList=" & pInList.Length & vbCrLf & _
                            "pBaseFolder=" & pBaseFolder & vbCrLf & ex.Message, _
                            "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return (-1)


    End Function

#End Region

#End Region
#End Region
#Region " ファイルリスト取得 "

    ''------------------------------------------------------
    ''
    ''  対象フォルダのファイル名リストを返す
    ''
    ''  pFolder         : Folder Path
    ''  pMaskList       : Mask 制合
    ''
    ''------------------------------------------------------
    Public Function atGetFileList(ByVal pFolder As String, _
                                  ByVal pMaskList As String, _
                                  Optional ByVal pTopOnlyFG As Boolean = True, _
                                  Optional ByVal pCutFG As Boolean = False, _
                                  Optional ByRef pStatusBar As Windows.Forms.Label = Nothing) As String()
        ' Collects file paths under pFolder for each comma-separated mask, used as given as the
        ' Directory.GetFiles pattern, at the top level or through all subfolders. Results for all
        ' masks are concatenated, so a file matching two masks appears twice. The list is then
        ' sorted without regard to case. Returns Nothing when nothing is found or listing fails.
        Dim iPt As Integer
        Dim iPt2 As Integer
        Dim SrcFiles() As String = Nothing ''受け用
        Dim Cnt As Integer = 0
        Dim sFiles() As String = Nothing
        Dim sMaskList() As String
        Dim myComparer As System.StringComparer

        sFiles = Nothing
        sMaskList = Split(pMaskList, ",")

        ' Split never returns an empty array, so the blank test is what turns "" into the single
        ' mask "*".
        If sMaskList.Length = 0 OrElse Trim(pMaskList) = "" Then
            '' ----; すべての maskを求める
            ReDim sMaskList(0)
            sMaskList(0) = "*"

        End If


        Try

            Cnt = -1

            For iPt = 0 To sMaskList.Length - 1
                _AtCom.atStatusBar("ファイルリスト取得中。。" & "Mask=" & sMaskList(iPt) & " ：" & pFolder, pStatusBar)

                If pTopOnlyFG Then
                    SrcFiles = IO.Directory.GetFiles(pFolder, sMaskList(iPt), System.IO.SearchOption.TopDirectoryOnly)
                Else
                    SrcFiles = IO.Directory.GetFiles(pFolder, sMaskList(iPt), System.IO.SearchOption.AllDirectories)

                End If

                For iPt2 = 0 To SrcFiles.Length - 1
                    Cnt = Cnt + 1

                    ReDim Preserve sFiles(Cnt)
                    sFiles(Cnt) = SrcFiles(iPt2)
                Next
            Next

            _AtCom.atStatusBar("調整中。。", pStatusBar)

            'memo; ファイル名のソート                ＩＧＮＯＲＥ　Case
            myComparer = System.StringComparer.OrdinalIgnoreCase
            If IsNothing(sFiles) = False Then
                Array.Sort(Of String)(sFiles, myComparer)

                ' pCutFG removes every occurrence of pFolder from each path. Without a trailing
                ' "\" on pFolder the results start with the separator, for example "\a.txt".
                If pCutFG Then
                    For iPt = 0 To sFiles.Length - 1
                        sFiles(iPt) = sFiles(iPt).Replace(pFolder, "")
                    Next

                End If
            End If

            _AtCom.atStatusBar("", pStatusBar)

            Return (sFiles)

        Catch ex As Exception
            Return (Nothing)
        End Try


    End Function
#End Region

#Region " ファイルリスト比較 "

    ''------------------------------------------------------
    ''
    ''  ファイルリスト作成                          pFolder 以下のファイルツリーリストを出力する
    ''
    ''           pFolder      : 対象フォルダ
    ''           pFileMask    : Ｍａｓｋ条件
    ''           plogFile     : 出力ファイル名
    ''
    ''------------------------------------------------------
    Public Function atファイルリスト作成(ByVal pFolder As String, ByVal pFileMask As String, ByVal pLogFile As String, _
                                         ByRef pStatusBar As System.Windows.Forms.Label) As Integer ''ファイル名のソート

        Dim ret() As String
        Dim sData As String
        Dim Cnt As Integer = 0

        ' Writes every file path under pFolder matching pFileMask, with pFolder removed, one per
        ' line in Shift_JIS. pStatusBar must not be Nothing because it is used directly. Returns
        ' the number of files found, or -1 if the log cannot be written.
        pStatusBar.Text = "ファイルリスト 作成開始。。。"
        pStatusBar.Refresh()
        Application.DoEvents()

        ' Array.Sort here uses the default culture-aware comparison, unlike the ordinal,
        ' case-ignoring sort in atGetFileList.
        ret = System.IO.Directory.GetFiles(pFolder, pFileMask, System.IO.SearchOption.AllDirectories)

        '' ==; ソート
        Array.Sort(ret)    ''2008/12/13  2.01　SORT vars UP  '' vers1.04 case UP

        ' Shifting before the writer opens means the append below starts a new file, while ten
        ' earlier lists are kept as _001 to _010.
        atファイル履歴シフト(pLogFile, 10)

        Dim utf8Encoding As New System.Text.UTF8Encoding(True) ' BOM による識別を有効に
        Try
            Using sw As New System.IO.StreamWriter(pLogFile, True, _
                        System.Text.Encoding.GetEncoding("shift_jis"))
                Cnt = 0

                For ifLoop As Integer = 0 To ret.Length - 1
                    ' Progress is shown every 100 files, and the message loop is pumped every
                    ' 1000, keeping the window responsive without a refresh per file.
                    If ifLoop Mod 100 = 0 Then
                        pStatusBar.Text = ifLoop & "/" & ret.Length & "     " & ret(ifLoop)
                        pStatusBar.Refresh()
                        If ifLoop Mod 1000 = 0 Then Application.DoEvents()
                    End If

                    ' Replace removes pFolder wherever it appears in the path, normally only its
                    ' leading folder.
                    sData = ret(ifLoop).Replace(pFolder, "") & vbCrLf '' base dir out
                    sw.Write(sData)
                    Cnt = Cnt + 1
                Next
                sw.Close()
                pStatusBar.Text = ""
                pStatusBar.Refresh()
                GoTo End_atファイルリスト作成
            End Using


        Catch ex As Exception
            MsgBox("出力ファイルのオープンに失敗しました。 on patLogOut" & vbCrLf & pLogFile & vbCrLf & ex.Message)
            Return (-1)

        End Try
End_atファイルリスト作成:

        pStatusBar.Text = ""
        pStatusBar.Refresh()

        Return (ret.Length)

    End Function

    Public Function atファイルリスト作成with更新日(ByVal pFolder As String, ByVal pFileMask As String, ByVal pLogFile As String, _
                                                ByRef pStatusBar As System.Windows.Forms.Label) As Integer
        ' Wrapper that always writes the date column.
        Return (atファイルリスト作成with更新日(pFolder, pFileMask, True, pLogFile, pStatusBar))
    End Function
    Public Function atファイルリスト作成with更新日(ByVal pFolder As String, ByVal pFileMask As String, ByVal p更新日時も出力 As Boolean, ByVal pLogFile As String, _
                                                ByRef pStatusBar As System.Windows.Forms.Label) As Integer ''ファイル名のソート

        ' Same as atファイルリスト作成, adding a tab and each file's last-write time, formatted with the
        ' current culture, when p更新日時も出力 is True.
        Dim ret() As String
        Dim sData As String
        Dim Cnt As Integer = 0

        pStatusBar.Text = "ファイルリスト 作成開始。。。"
        pStatusBar.Refresh()
        Application.DoEvents()

        ret = System.IO.Directory.GetFiles(pFolder, pFileMask, System.IO.SearchOption.AllDirectories)

        '' ==; ソート
        Array.Sort(ret)    ''2008/12/13  2.01　SORT vars UP  '' vers1.04 case UP

        atファイル履歴シフト(pLogFile, 10)

        Dim utf8Encoding As New System.Text.UTF8Encoding(True) ' BOM による識別を有効に
        Try
            Using sw As New System.IO.StreamWriter(pLogFile, True, _
                        System.Text.Encoding.GetEncoding("shift_jis"))
                Cnt = 0
                Dim FiledDateStr As DateTime

                For ifLoop As Integer = 0 To ret.Length - 1
                    If ifLoop Mod 100 = 0 Then
                        pStatusBar.Text = ifLoop & "/" & ret.Length & "     " & ret(ifLoop)
                        pStatusBar.Refresh()
                        If ifLoop Mod 1000 = 0 Then Application.DoEvents()
                    End If

                    FiledDateStr = System.IO.File.GetLastWriteTime(ret(ifLoop))
                    sData = ret(ifLoop).Replace(pFolder, "")
                    If p更新日時も出力 Then
                        sData = sData & vbTab & FiledDateStr.ToString()
                    End If
                    sData = sData & vbCrLf '' base dir out
                    sw.Write(sData)
                    Cnt = Cnt + 1
                Next
                sw.Close()
                pStatusBar.Text = ""
                pStatusBar.Refresh()
                GoTo End_atファイルリスト作成with更新日
            End Using


        Catch ex As Exception
            MsgBox("出力ファイルのオープンに失敗しました。 on patLogOut" & vbCrLf & pLogFile & vbCrLf & ex.Message)
            Return (-1)

        End Try
End_atファイルリスト作成with更新日:
        pStatusBar.Text = ""
        pStatusBar.Refresh()

        Return (ret.Length)

    End Function


    ''------------------------------------------------------
    ''
    ''  下の階層の File をベースフォルダに集める
    ''      遠い階層   Filename ：　#BASE#\_送信テスト\FO20070525100000\￥ABCD_M.txt
    ''      変換後　   Filename ：　#BASE#\￥ABCD_M.txt
    ''
    ''    pベース集積フォルダ 対象ベースフォルダ
    ''    p拡張子             対象拡張子
    ''
    ''------------------------------------------------------
    Public Function atFileを一階層上に集める(ByVal pベース集積フォルダ As String, ByVal p拡張子 As String, _
                                              ByRef pStatusBar As Windows.Forms.Label) As Integer
        Dim sResult() As String '' ステータス戻り値用変数
        Dim iFLoop As Integer ''ループカウンタ
        Dim iCount As Integer ''カウンタ
        Dim FileCnt As Integer = 0


        ' Moves every file below pベース集積フォルダ with the given extension directly into that folder, by
        ' copying it and then using Kill on the source. When several files share a name, the first
        ' in listing order is the one moved. Returns how many files were found, not how many
        ' moved. Example: "C:\B\x\y\a.txt" ends as "C:\B\a.txt".
        atFileを一階層上に集める = 0
        Dim sCopyFile As String = ""
        Dim search As String = ""
        Dim SearchFile As String = ""
        Dim sExtension As String = ""
        Dim BaseFolder As String = ""
        Dim ExtensionStr As String = ""

        If Trim(pベース集積フォルダ) = "" Then
            MsgBox("集積対象フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return (-1)
        End If

        ' The extension is compared in upper case against each file's upper-cased extension, so
        ' "txt" and "TXT" both work; a blank extension takes every file.
        sExtension = UCase(Trim(p拡張子))

        If sExtension = "" Then
            search = "*.*"
        Else
            search = "*." & sExtension
        End If
        BaseFolder = Trim(pベース集積フォルダ)

        sResult = IO.Directory.GetFiles(BaseFolder, search, System.IO.SearchOption.AllDirectories)

        FileCnt = sResult.Length
        For iFLoop = 0 To FileCnt - 1
            pStatusBar.Text = "ファイルコピー中。" & sResult(iFLoop)
            pStatusBar.Refresh()
            If iFLoop Mod 100 = 0 Then Application.DoEvents()

            SearchFile = IO.Path.GetFileNameWithoutExtension(sResult(iFLoop))
            ExtensionStr = IO.Path.GetExtension(sResult(iFLoop))

            If sExtension = "" Or "." & sExtension = UCase(ExtensionStr) Then
                sCopyFile = BaseFolder & "\" & SearchFile & ExtensionStr
                ' Files already directly in the base are left alone, and a file whose name is
                ' already taken in the base stays where it is.
                If UCase(sResult(iFLoop).ToUpper) <> UCase(sCopyFile.ToUpper) AndAlso Not IO.File.Exists(sCopyFile) Then
                    ' The copy is allowed to overwrite, but the existence test above means no
                    ' target exists here. The source is killed only after the copy succeeded; a
                    ' failed copy throws before Kill runs.
                    IO.File.Copy(sResult(iFLoop), sCopyFile, True)
                    Kill(sResult(iFLoop))
                End If
            End If

        Next iFLoop
        pStatusBar.Text = "ファイル集積 終了。 件数= " & FileCnt
        pStatusBar.Refresh()


        atFileを一階層上に集める = FileCnt


    End Function


    ''------------------------------------------------------
    ''
    '' フォルダ名をファイル名に変換して、別フォルダに移す。
    ''
    ''           警告： フォルダ名に既に「~!」が使われていれば、正しく作成とれない。
    ''
    ''------------------------------------------------------
    Public Function atConvert_FolderToFile変換(ByVal pSrcFolder As String, _
                                ByVal pDstFolder As String, _
                                ByVal p拡張子 As String, _
                                ByRef pStatusBar As Windows.Forms.Label) As Integer
        Dim sResult() As String '' ステータス戻り値用変数
        Dim iFLoop As Integer ''ループカウンタ
        Dim iBuff As Integer
        Dim FileCnt As Integer = 0

        ' Copies every matching file under pSrcFolder into pDstFolder as a flat file whose name
        ' encodes its relative folders through atFolderToFile名変換. Files whose path already holds
        ' "~!" are skipped after that method's message. pDstFolder must exist, since File.Copy
        ' does not create it. Returns the number of files found.
        atConvert_FolderToFile変換 = 0
        Dim search As String = ""
        Dim sExtension As String = ""
        Dim NewFname As String = ""
        Dim SrcFolder As String = ""
        Dim DstFolder As String = ""
        Dim ExtensionStr As String = ""

        If Trim(pSrcFolder) = "" Then
            MsgBox("変換元フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return (-1)
        End If
        If Trim(pDstFolder) = "" Then
            MsgBox("変換先フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return (-1)
        End If

        sExtension = UCase(Trim(p拡張子))

        If sExtension = "" Then
            search = "*.*"
        Else
            search = "*." & sExtension
        End If
        SrcFolder = Trim(pSrcFolder)
        DstFolder = Trim(pDstFolder)

        sResult = IO.Directory.GetFiles(SrcFolder, search, System.IO.SearchOption.AllDirectories)

        FileCnt = sResult.Length
        For iFLoop = 0 To FileCnt - 1
            pStatusBar.Text = "ファイル名変換 & コピー中。" & iFLoop & "    " & sResult(iFLoop)
            pStatusBar.Refresh()
            If iFLoop Mod 100 = 0 Then Application.DoEvents()

            ExtensionStr = IO.Path.GetExtension(sResult(iFLoop))

            If sExtension = "" Or "." & sExtension = UCase(ExtensionStr) Then
                NewFname = atFolderToFile名変換(sResult(iFLoop), SrcFolder)
                If NewFname <> "" Then
                    ' Overwrite is on, so running again into the same folder replaces earlier
                    ' copies.
                    IO.File.Copy(sResult(iFLoop), DstFolder & "\" & NewFname, True)
                End If
            End If

        Next iFLoop
        pStatusBar.Text = "ファイル名変換 終了 " & FileCnt
        pStatusBar.Refresh()

        Return (FileCnt)

    End Function

    ''------------------------------------------------------
    ''
    ''    変換されたファイル名から、フォルダ階層を戻して、別フォルダへコピーする
    ''      変換後　   Filename ：　#BASE#\~!_送信テスト~!FO20070525100000~!！ABCD_M.txt
    ''      遠い階層   Filename ：　#BASE#\_送信テスト\FO20070525100000\￥ABCD_M.txt
    ''
    ''           pSrcFolder     : 変換元フォルダ
    ''           pDstFolder     : 変換先フォルダ
    ''           p拡張子         : 拡張子あり限定 例）" xxx"
    ''           pAllDirectories ; 下位のFolder 検索まで行うか？
    ''
    ''------------------------------------------------------
    Public Function atConvert_FileToFolder変換(ByVal pSrcFolder As String, _
                                ByVal pDstFolder As String, _
                                ByVal p拡張子 As String, _
                                ByRef pStatusBar As Windows.Forms.Label, _
                                Optional pAllDirectories As Boolean = False) As Integer
        Dim sResult() As String '' ステータス戻り値用変数
        Dim iFLoop As Integer ''ループカウンタ
        Dim iBuff As Integer
        Dim FileCnt As Integer = 0

        ' Reverse of the folder-to-file copy. Each file in pSrcFolder, and optionally its
        ' subfolders, has "~!" turned back into folders under pDstFolder; those folders are
        ' created, and the file is copied there with overwrite. Sorting fixes the processing
        ' order. Returns the number of files found, or -1 when a target folder cannot be created.
        atConvert_FileToFolder変換 = 0
        Dim search As String = ""
        Dim sExtension As String = ""
        Dim NewFolder As String = ""
        Dim NewFileName As String = ""
        Dim SrcFolder As String = ""
        Dim DstFolder As String = ""
        Dim ExtensionStr As String = ""

        If Trim(pSrcFolder) = "" Then
            MsgBox("変換元フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return (-1)
        End If
        If Trim(pDstFolder) = "" Then
            MsgBox("変換先フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return (-1)
        End If

        sExtension = UCase(p拡張子)

        If sExtension = "" Then
            search = "*.*"
        Else
            search = "*." & sExtension.Trim
        End If
        SrcFolder = Trim(pSrcFolder)
        DstFolder = Trim(pDstFolder)

        If pAllDirectories Then
            sResult = IO.Directory.GetFiles(SrcFolder, search, System.IO.SearchOption.AllDirectories)
        Else
            sResult = IO.Directory.GetFiles(SrcFolder, search, System.IO.SearchOption.TopDirectoryOnly)
        End If
        Array.Sort(sResult)

        FileCnt = sResult.Length

        For iFLoop = 0 To FileCnt - 1
            pStatusBar.Text = "ファイル変換コピー中。" & iFLoop & "/" & FileCnt & "  " & sResult(iFLoop)
            pStatusBar.Refresh()
            If iFLoop Mod 100 = 0 Then Application.DoEvents()

            ExtensionStr = IO.Path.GetExtension(sResult(iFLoop))


            If sExtension = "" Or "." & sExtension.Trim = UCase(ExtensionStr) Then
                NewFileName = atFile切出(sResult(iFLoop), SrcFolder)
                NewFolder = atFileToFolder名変換(NewFileName, DstFolder)

                ' NewFolder holds the full target file path; atDir書込作成 creates its directory and
                ' checks that a file can be written there.
                iBuff = atDir書込作成(NewFolder, True)
                If iBuff < 1 Then
                    MessageBox.Show("書き込み先フォルダの作成に失敗しました。" & vbCrLf & vbCrLf & _
                            "件数  =" & iFLoop & "/" & FileCnt & vbCrLf & _
                            "作成先=" & NewFileName, _
                            "ファイルコピー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return (-1)
                End If

                IO.File.Copy(sResult(iFLoop), NewFolder, True)

            End If
        Next iFLoop
        pStatusBar.Text = "ファイル変換コピー 終了 " & FileCnt
        pStatusBar.Refresh()

        Return (FileCnt)

    End Function

    ''------------------------------------------------------
    ''
    ''    Files の比較                                pSrcFolder内の pSrc拡張子を持つファイルを、pDstFolder pDst拡張子へ変換した場合
    ''                                                を想定し、pDstFolder内の pDst拡張子を持つファイルのチェックを行い、
    ''                                                pSrcFolder内の pSrc拡張子 と pDst拡張子 の矛盾性をチェックする
    ''
    ''           pSrcFolder     : 変換元フォルダ
    ''           pSrc拡張子      : 変換元の拡張子
    ''           pDstFolder     : 変換先フォルダ
    ''           pDst拡張子      : 変換先の拡張子
    ''           pLogFile       : 比較結果出力ファイル名
    ''           pAllDirectories ; 下位のFolder 検索まで行うか？
    ''
    ''------------------------------------------------------
    Public Function atフォルダ比較(ByVal pSrcFolder As String, _
                                    ByVal pSrc拡張子 As String, _
                                    ByVal pDstFolder As String, _
                                    ByVal pDst拡張子 As String, _
                                    ByVal pLogFile As String, _
                                    ByRef pStatusBar As Windows.Forms.Label, _
                                    Optional pAllDirectories As Boolean = True) As Integer
        Dim sResult() As String '' ステータス戻り値用変数
        Dim FileCnt As Integer = 0
        Dim iFLoop As Integer ''ループカウンタ
        Dim sSrcSearchStr As String = ""
        Dim SrcFolder As String = ""
        Dim DstFolder As String = ""
        Dim sSrcExt As String = ""
        Dim sDstExt As String = ""
        Dim sLogFile As String = ""
        Dim OutStr As String = ""
        Dim sWork1 As String = ""
        Dim iError As Integer = 0
        Dim iMatch As Integer = 0
        Dim sSrcFolderPath As String = ""
        Dim sSrcExtn As String = ""
        Dim sSrcFname As String = ""
        Dim sSrcFullPath As String = ""

        ' For each source file, expects a file with the same relative folder and stem but
        ' extension pDst拡張子 under pDstFolder. Each is logged as "○" when found or "▲" when
        ' missing, followed by a summary. The log's previous content is first moved to a numbered
        ' backup. Returns the number of source files listed.
        atフォルダ比較 = 0

        If Trim(pSrcFolder) = "" Then
            MsgBox("変換元フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return (-1)
        End If
        If Trim(pDstFolder) = "" Then
            MsgBox("変換先フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return (-1)
        End If

        sSrcExt = UCase(Trim(pSrc拡張子))
        sDstExt = UCase(Trim(pDst拡張子))

        If sSrcExt = "" Then
            sSrcSearchStr = "*.*"
        Else
            sSrcSearchStr = "*." & sSrcExt
        End If
        SrcFolder = Trim(pSrcFolder)
        DstFolder = Trim(pDstFolder)

        ''  元ファイル名のターゲット検索
        If pAllDirectories Then
            sResult = IO.Directory.GetFiles(SrcFolder, sSrcSearchStr, System.IO.SearchOption.AllDirectories)
        Else
            sResult = IO.Directory.GetFiles(SrcFolder, sSrcSearchStr, System.IO.SearchOption.TopDirectoryOnly)
        End If
        Array.Sort(sResult)
        FileCnt = sResult.Length

        '' --- ログ ファイル名
        sLogFile = pLogFile
        atファイル履歴シフト(sLogFile, 10)
        iError = 0
        iMatch = 0
        For iFLoop = 0 To FileCnt - 1
            pStatusBar.Text = "ファイル比較中。" & sResult(iFLoop)
            pStatusBar.Refresh()
            If iFLoop Mod 100 = 0 Then Application.DoEvents()
            sWork1 = atFile切出(sResult(iFLoop), SrcFolder)

            '' 存在するか？
            If sWork1 <> "" Then
                sSrcFolderPath = IO.Path.GetDirectoryName(sWork1)
            Else
                sSrcFolderPath = ""
            End If
            sSrcFname = IO.Path.GetFileNameWithoutExtension(sResult(iFLoop)) '' pDst拡張子を加えて、探す
            sSrcExtn = IO.Path.GetExtension(sResult(iFLoop))


            If sSrcExt = "" Or "." & sSrcExt = UCase(sSrcExtn) Then
                If sSrcFolderPath.Trim <> "" Then
                    ' Example: source "C:\S\a\b.csv", pDstFolder "D:\D" and pDst拡張子 "xml" give the
                    ' expected path "D:\D\a\b.XML", since the extension was uppercased above.
                    sSrcFullPath = pDstFolder & "\" & sSrcFolderPath & "\" & sSrcFname & "." & sDstExt
                Else
                    sSrcFullPath = pDstFolder & "\" & sSrcFname & "." & sDstExt
                End If

                If IO.File.Exists(sSrcFullPath) Then
                    OutStr = "○," & sSrcFolderPath & "," & sSrcFname & "," & sDstExt & ""
                    iMatch = iMatch + 1
                Else
                    OutStr = "▲," & sSrcFolderPath & "," & sSrcFname & "," & sDstExt & ",  左記ファイルが、変換先フォルダに存在しない。"
                    iError = iError + 1
                End If

                ' Each result line is appended separately through atLogOut in Shift_JIS, so a
                ' failing write is retried there before its error shows.
                atLogOut(sLogFile, OutStr)
            End If

        Next iFLoop
        If iError > 0 Then
            OutStr = "【【 比較結果 エラー  】】" & vbCrLf & vbCrLf & "変換先に存在しないファイルがあります。" & vbCrLf & vbCrLf & "エラー件数=" & iError & vbCrLf & vbCrLf & "注）ログファイル  ▲   で指定。"
        Else
            OutStr = "＜ 比較結果成功 ！ ＞" & vbCrLf & vbCrLf & "変換元と、変換先のファイルは一致しています。"
        End If

        atLogOut(sLogFile, OutStr)

        pStatusBar.Text = "ファイル終了"
        pStatusBar.Refresh()

        Return (FileCnt)

    End Function


#End Region

#Region " MyDocuments フォルダに直接ファイルを登録します。 "

    '-------------------------------------------------------------------------------
    ''' <summary>
    ''' ApplicationData フォルダにアプリケーション用フォルダを作成します。
    ''' </summary>
    ''' <returns>作成したフォルダのパス</returns>
    Public Function AtMakeAppDataForlder(ByVal pAppName As String, _
                                            Optional ByVal pCompany As String = cAtFolder) As String
        ' Builds ApplicationData\pCompany\pAppName and creates it. The default pCompany "\At"
        ' makes a doubled backslash that atパス重複削除 removes, so the result reads
        ' <ApplicationData>\At\<pAppName>. Returns "" if creation fails.
        Dim sFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        sFolder = sFolder & "\" & pCompany & "\" & pAppName.Trim
        sFolder = atパス重複削除(sFolder)

        Try
            '' フォルダが存在しない場合は、フォルダを作成します。
            System.IO.Directory.CreateDirectory(sFolder)
            Return (sFolder)
        Catch ex As Exception

        End Try
        Return ("")

    End Function
    Public Function AtMakeMyDocumentsForlder(ByVal pAppName As String, Optional ByVal pAt As String = cAtFolder) As String
        ' Builds a folder under the Personal folder; with the default pAt "\At" it is
        ' Personal\At\pAppName. pAt is concatenated without an added separator, so it needs its
        ' own leading "\". Creates the folder and returns it, or "" on failure.
        Dim sFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)

        If pAt = "" Then
            sFolder = sFolder & pAppName.Trim
        Else
            sFolder = sFolder & pAt & "\" & pAppName.Trim
        End If

        Try
            '' フォルダが存在しない場合は、フォルダを作成します。
            System.IO.Directory.CreateDirectory(sFolder)
            Return (sFolder)
        Catch ex As Exception

        End Try
        Return ("")

    End Function
    Public Function AtMakeMyDocumentsURf(ByVal pAppName As String) As String
        ' Creates and returns Personal\pAppName, or "" on failure.
        Dim sFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)

        sFolder = sFolder & "\" & pAppName.Trim

        Try
            '' フォルダが存在しない場合は、フォルダを作成します。
            System.IO.Directory.CreateDirectory(sFolder)
            Return (sFolder)
        Catch ex As Exception

        End Try
        Return ("")

    End Function

    Public Function AtGetDesktopDirectory() As String
        Dim sFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)

        Return (sFolder)

    End Function
#End Region

#Region " トランザクション・ファイル日付一括処理"

    ''------------------------------------------------------
    ''
    ''      FileのLastWrite Dateを一括して、指定年月日へ変更する
    ''           pSrcFolder     : 対象フォルダ
    ''
    ''
    ''------------------------------------------------------
    Public Function atファイル日付一括変換(ByVal pSrcFolder As String, _
                                         ByVal pSrc拡張子 As String, _
                                         ByVal p更新日時 As String, _
                                         ByVal p作成日時 As String, _
                                         ByVal p読込日時 As String, _
                                         ByRef pStatusBar As Windows.Forms.Label, _
                                         Optional ByVal pAllDirectories As Boolean = False) As Integer
        Dim ret As MsgBoxResult
        Dim sResult() As String '' ステータス戻り値用変数
        Dim sMsg As String = ""
        Dim iFLoop As Integer ''ループカウンタ
        Dim SrcFolder As String = ""
        Dim sExtn As String = ""
        Dim FileCnt As Integer = 0
        Dim search As String = ""
        Dim ip As Integer = 0
        Dim d更新日時 As DateTime
        Dim d作成日時 As DateTime
        Dim d読込日時 As DateTime

        ' Each date string that parses enables that timestamp. One that does not parse becomes
        ' Nothing, which is DateTime.MinValue, and that timestamp is left alone. If none parse,
        ' sMsg stays empty and the method returns -1 without asking.
        If DateTime.TryParse(p更新日時, d更新日時) Then
            sMsg = sMsg & "更新日時 =" & d更新日時.ToString & vbCrLf
        Else
            d更新日時 = Nothing
        End If
        If DateTime.TryParse(p作成日時, d作成日時) Then
            sMsg = sMsg & "作成日時 =" & d作成日時.ToString & vbCrLf
        Else
            d作成日時 = Nothing
        End If
        If DateTime.TryParse(p読込日時, d読込日時) Then
            sMsg = sMsg & "アクセス日時 =" & d読込日時.ToString & vbCrLf
        Else
            d読込日時 = Nothing
        End If

        If Trim(pSrcFolder) = "" Then
            MsgBox("変換対象フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return (-1)
        End If

        If sMsg = "" Then
            Return (-1)
        End If

        ' The confirmation lists the dates that will be applied; any answer but Yes returns -1
        ' before files are touched.
        ret = MessageBox.Show("ファイル日付を一括変更しますか？" & vbCrLf & vbCrLf & sMsg & vbCrLf, _
            "ファイル名 変換", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If ret <> MsgBoxResult.Yes Then
            Return (-1)
        End If

        ' pSrc拡張子 goes into the search pattern as "*.ext". Directory.GetFiles and the Set...Time
        ' calls are not wrapped in Try, so a missing folder or a locked file throws to the caller
        ' and files already changed stay changed.
        If pSrc拡張子 = "" Then
            search = "*.*"
        Else
            search = "*." & pSrc拡張子.Trim
        End If
        SrcFolder = Trim(pSrcFolder)

        If pAllDirectories Then
            sResult = IO.Directory.GetFiles(SrcFolder, search, System.IO.SearchOption.AllDirectories)
        Else
            sResult = IO.Directory.GetFiles(SrcFolder, search, System.IO.SearchOption.TopDirectoryOnly)
        End If

        FileCnt = sResult.Length

        For iFLoop = 0 To FileCnt - 1
            pStatusBar.Text = "ファイル日付変更中。" & sResult(iFLoop)
            pStatusBar.Refresh()
            If iFLoop Mod 100 = 0 Then Application.DoEvents()
            ''-----------------------------------------------------------------------------
            If d更新日時 <> Nothing Then
                Call System.IO.File.SetLastWriteTime(sResult(iFLoop), d更新日時)
            End If
            If d作成日時 <> Nothing Then
                Call System.IO.File.SetCreationTime(sResult(iFLoop), d作成日時)
            End If
            If d読込日時 <> Nothing Then
                Call System.IO.File.SetLastAccessTime(sResult(iFLoop), d読込日時)
            End If

        Next iFLoop
        pStatusBar.Text = "ファイル日付変更 終了。 件数= " & FileCnt
        pStatusBar.Refresh()


        Return (FileCnt)

    End Function
#End Region
#Region " トランザクション・ファイル名一括処理"

    ''------------------------------------------------------
    ''
    ''      FileName を一括して、番号ベースでファイルを作成する
    ''           pSrcFolder     : 対象フォルダ
    ''           pファイル名基底 : 基底ファイル名（後ろに連番を付ける）
    ''           p変換後拡張子   : 変換後の拡張子
    ''           p連番桁数       : 連番の桁数
    ''
    ''------------------------------------------------------
    Public Function atファイル名一括変換(ByVal pSrcFolder As String, _
                                         ByVal pSrc拡張子 As String, _
                                         ByVal pファイル名基底 As String, _
                                         ByVal p変換後拡張子 As String, _
                                         ByVal p連番桁数 As Integer, _
                                         ByRef pStatusBar As Windows.Forms.Label, _
                                         Optional ByVal pAllDirectories As Boolean = False) As Integer
        Dim ret As MsgBoxResult
        Dim sResult() As String '' ステータス戻り値用変数
        Dim sMsg As String = ""
        Dim iFLoop As Integer ''ループカウンタ
        Dim SrcFolder As String = ""
        Dim sExtn As String = ""
        Dim FileCnt As Integer = 0
        Dim search As String = ""
        Dim sFolder As String = ""
        Dim sFileName As String = ""
        Dim stmp1 As String = ""
        Dim idisit1 As Integer = 0
        Dim ip As Integer = 0
        Dim SrcFName As String = ""
        Dim DstFName As String = ""

        ' Renames the matching files in sorted order to pファイル名基底 plus a zero-padded sequence
        ' starting at 1, and/or gives them the extension p変換後拡張子. When both are blank nothing
        ' happens and 0 is returned.
        pファイル名基底 = pファイル名基底.Trim : p変換後拡張子 = p変換後拡張子.Trim
        If pファイル名基底 = "" And p変換後拡張子 = "" Then
            Return (0)
        End If

        If Trim(pSrcFolder) = "" Then
            MsgBox("変換対象フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return (-1)
        End If

        ret = MessageBox.Show("ファイル名を一括変更しますか？" & vbCrLf & vbCrLf & vbCrLf, _
            "ファイル名 変換", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If ret <> MsgBoxResult.Yes Then
            Return (-1)
        End If

        If pSrc拡張子 = "" Then
            search = "*.*"
        Else
            search = "*." & pSrc拡張子.Trim
        End If
        SrcFolder = Trim(pSrcFolder)

        If pAllDirectories Then
            sResult = IO.Directory.GetFiles(SrcFolder, search, System.IO.SearchOption.AllDirectories)
        Else
            sResult = IO.Directory.GetFiles(SrcFolder, search, System.IO.SearchOption.TopDirectoryOnly)
        End If
        Array.Sort(sResult)

        FileCnt = sResult.Length
        ' The width is raised to the digit count of the file count, so names stay aligned: 150
        ' files with p連番桁数 = 2 give base001 to base150.
        idisit1 = Trim(Str(FileCnt)).Length
        If p連番桁数 < idisit1 Then p連番桁数 = idisit1
        For iFLoop = 0 To FileCnt - 1
            pStatusBar.Text = "ファイル名変更中。" & sResult(iFLoop)
            pStatusBar.Refresh()
            If iFLoop Mod 100 = 0 Then Application.DoEvents()
            ''-----------------------------------------------------------------------------
            sFolder = IO.Path.GetDirectoryName(sResult(iFLoop))
            SrcFName = IO.Path.GetFileNameWithoutExtension(sResult(iFLoop))
            sExtn = IO.Path.GetExtension(sResult(iFLoop))

            stmp1 = Right("0000000" & Trim(Str(iFLoop + 1)), p連番桁数)

            ' With a blank base the original stem is kept and only the extension changes.
            If pファイル名基底 <> "" Then
                SrcFName = pファイル名基底 & stmp1
            End If

            If p変換後拡張子 <> "" Then
                sExtn = "." & p変換後拡張子
            End If
            DstFName = sFolder & "\" & SrcFName & sExtn
            ' File.Move is not guarded, so an existing target or other failure throws out of the
            ' loop, leaving earlier files renamed.
            System.IO.File.Move(sResult(iFLoop), DstFName)
        Next iFLoop
        pStatusBar.Text = "ファイル名変更 終了。 件数= " & FileCnt
        pStatusBar.Refresh()


        Return (FileCnt)

    End Function
    ''------------------------------------------------------
    ''
    ''      FileName に文字列を一括して追加する
    ''           pSrcFolder     : 対象フォルダ
    ''           pSrc拡張子
    ''           p追加文字      : 追加文字列
    ''           p追加場所      : 追加場所（１＝前、２＝次から、３＝後名前）
    ''           p先頭から位置  ; 次から指定位置
    ''           p変換後拡張子       ; 変換後の拡張子
    ''           pStatusBar
    ''           pAllDirectories
    ''
    ''------------------------------------------------------
    Public Function atファイル名名称追加一括変換(ByVal pSrcFolder As String, _
                                         ByVal pSrc拡張子 As String, _
                                         ByVal p追加文字 As String, _
                                         ByVal p追加場所 As Integer, _
                                         ByVal p先頭から位置 As Integer, _
                                         ByVal p変換後拡張子 As String, _
                                         ByRef pStatusBar As Windows.Forms.Label, _
                                         Optional ByVal pAllDirectories As Boolean = False) As Integer
        Dim ret As MsgBoxResult
        Dim sResult() As String '' ステータス戻り値用変数
        Dim sMsg As String = ""
        Dim iFLoop As Integer ''ループカウンタ
        Dim SrcFolder As String = ""
        Dim sExtn As String = ""
        Dim FileCnt As Integer = 0
        Dim search As String = ""
        Dim sFolder As String = ""
        Dim sFileName As String = ""
        Dim stmp1 As String = ""
        Dim ip As Integer = 0
        Dim SrcFName As String = ""
        Dim DstFName As String = ""

        ' Inserts p追加文字 into each matching file's stem: code 1 puts it in front, 3 at the end, and
        ' 2 at p先頭から位置 using atStrLeft and atStrMid. It can also replace the extension. Both blank
        ' returns 0. Files are processed in sorted order, and the moves are not guarded.
        p追加文字 = p追加文字.Trim : p変換後拡張子 = p変換後拡張子.Trim

        If p追加文字 = "" And p変換後拡張子 = "" Then
            Return (0)
        End If

        If Trim(pSrcFolder) = "" Then
            MsgBox("変換対象フォルダを指定して下さい。", MsgBoxStyle.Critical)
            Return (-1)
        End If

        ret = MessageBox.Show("ファイル名を一括変更しますか？" & vbCrLf & vbCrLf & vbCrLf, _
            "ファイル名 変換", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If ret <> MsgBoxResult.Yes Then
            Return (-1)
        End If

        p変換後拡張子 = p変換後拡張子.Trim

        If pSrc拡張子 = "" Then
            search = "*.*"
        Else
            search = "*." & pSrc拡張子.Trim
        End If
        SrcFolder = Trim(pSrcFolder)

        If pAllDirectories Then
            sResult = IO.Directory.GetFiles(SrcFolder, search, System.IO.SearchOption.AllDirectories)
        Else
            sResult = IO.Directory.GetFiles(SrcFolder, search, System.IO.SearchOption.TopDirectoryOnly)
        End If
        Array.Sort(sResult)

        FileCnt = sResult.Length
        For iFLoop = 0 To FileCnt - 1
            pStatusBar.Text = "ファイル名変更中。" & sResult(iFLoop)
            pStatusBar.Refresh()
            If iFLoop Mod 100 = 0 Then Application.DoEvents()
            ''-----------------------------------------------------------------------------
            sFolder = IO.Path.GetDirectoryName(sResult(iFLoop))
            SrcFName = IO.Path.GetFileNameWithoutExtension(sResult(iFLoop))
            sExtn = IO.Path.GetExtension(sResult(iFLoop))

            Select Case p追加場所
                Case 1
                    DstFName = p追加文字 & SrcFName
                Case 2
                    DstFName = _AtCom.atStrLeft(SrcFName, p先頭から位置 - 1) & _
                                            p追加文字 & _
                                        _AtCom.atStrMid(SrcFName, p先頭から位置 - 1, SrcFName.Length - p先頭から位置 + 1)
                Case 3
                    DstFName = SrcFName & p追加文字
            End Select


            If p変換後拡張子 <> "" Then
                sExtn = "." & p変換後拡張子
            End If
            DstFName = sFolder & "\" & DstFName & sExtn
            System.IO.File.Move(sResult(iFLoop), DstFName)
        Next iFLoop
        pStatusBar.Text = "ファイル名変更 終了。 件数= " & FileCnt
        pStatusBar.Refresh()


        Return (FileCnt)

    End Function
#End Region

#Region " MkDirAllFmFile "

    ''------------------------------------------------------
    ''
    ''  Folderパスを書込可能な状態にする
    ''
    ''------------------------------------------------------
    Public Function MkDirAllFmFile(ByVal pFileFullPath As String) As Integer

        Dim sFolder As String
        Try
            ' Creates every missing level of the directory part of a file path. Returns 1 on
            ' success, or -1 when the path has no directory part or creation fails.
            sFolder = IO.Path.GetDirectoryName(pFileFullPath)

            System.IO.Directory.CreateDirectory(sFolder)

            Return (1)
        Catch ex As Exception
        End Try

        Return (-1)

    End Function


#End Region
#Region " 書き込み確認関係 "

    Public Function atFolder書込確認(ByVal sFolder As String) As Integer
        Dim sfilename As String = ""
        Dim FFn As Integer = 0

        ' Tests writing by appending a line to a fixed probe file, "__Fs.xxx", in the folder and
        ' then deleting it. Returns 0 when that works, 99999 for a missing folder, and the Visual
        ' Basic error number otherwise. A file already named "__Fs.xxx" there is appended to and
        ' then deleted.
        sFolder = _AtCom.atStrRightIsAdd(sFolder, "\")

        If System.IO.Directory.Exists(sFolder) Then
        Else
            Return (99999)
        End If

        ' The folder already ends with "\" and another is added, so atPath collapses the pair.
        sfilename = atPath(sFolder & "\" & "__Fs.xxx")

        On Error GoTo L10

        FFn = FreeFile()
        FileOpen(FFn, sfilename, OpenMode.Append)
        PrintLine(FFn, "Fs System File Write Test")
        FileClose(FFn)

        Kill(sfilename)

        Return (0)
L10:
        Return (Err.Number)

    End Function
    Public Function atFile書込確認(ByVal sfilename As String) As Integer

        ' Same probe as atDir書込確認, on the folder of sfilename.
        Return (atDir書込確認(sfilename))

    End Function
    Public Function atDir書込確認(ByVal sfilename As String) As Integer
        Dim Folder As String = ""
        Dim FFn As Integer = 0
        Dim BkF As String = ""

        ' Probes the folder of sfilename with the same "__Fs.xxx" file; sfilename itself is not
        ' touched. A missing folder makes FileOpen fail, and its error number is returned.
        Folder = IO.Path.GetDirectoryName(sfilename)

        BkF = Folder & "\" & "__Fs.xxx"

        On Error GoTo L10

        FFn = FreeFile()

        FileOpen(FFn, BkF, OpenMode.Append)
        PrintLine(FFn, "Fs System File Write Test")
        FileClose(FFn)

        Kill(BkF)

        Return (0)
L10:
        Return (Err.Number)

    End Function
    ''------------------------------------------------------
    ''
    ''  対象ファイルを書き込み可能フォルダを作成
    ''
    ''  Name     ； ファイル名
    ''
    ''  Ret  ; 0 = 失敗
    ''         1 = 成功
    ''
    ''------------------------------------------------------
    Public Function atDir書込作成(ByVal sfilename As String, ByVal MsgFg As Boolean) As Integer
        Dim ret As Integer = 0
        ' Returns 1 at once if the folder of sfilename is writable; otherwise creates that folder
        ' and probes again. 0 means it is still not writable, with a dialog when MsgFg is True.
        ' CreateDirectory is not guarded, so an invalid path throws.
        ret = atDir書込確認(sfilename)
        If ret = 0 Then Return (1)

        Dim Folder As String = ""
        Folder = IO.Path.GetDirectoryName(sfilename)
        System.IO.Directory.CreateDirectory(Folder)

        ret = atDir書込確認(sfilename)
        If ret = 0 Then Return (1)

        If MsgFg Then
            MessageBox.Show("指定されたファイルを書き込みできません。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return (0)

    End Function

#End Region

#Region " Copy 関係 "

    ''' <summary>
    ''' Copies every file under pSrcFolder into the same relative folders under pDstFolder, creating
    ''' folders as needed. Without p上書FG, existing targets are kept. Returns 1, or -1 at the first
    ''' failure after a message, with files copied before it kept.
    ''' </summary>
    Public Function atFolderCopy(ByVal pSrcFolder As String, ByVal pDstFolder As String, _
                                 Optional ByVal p上書FG As Boolean = False, _
                                 Optional ByRef pStatusBar As System.Windows.Forms.Label = Nothing) As Integer
        Dim sfilename As String
        Dim sCoypyFolder As String
        Dim Folder As String = ""
        Dim FileName As String = ""
        Dim sExtenstion As String = ""
        Dim SrcFileNames() As String

        Dim ifLoop As Integer
        Dim SrcFolder As String = pSrcFolder
        Dim DstFolder As String = pDstFolder


        ''Copy Send
        SrcFileNames = New String() {}
        Try
            '" file List 作成
            SrcFileNames = IO.Directory.GetFiles(SrcFolder, "*.*", System.IO.SearchOption.AllDirectories)

        Catch ex As Exception
            MsgBox("イメージファイルのコピーに失敗しました。 on atFolderCopy" & vbCrLf & ex.Message)
            Return (-1)
        End Try

        For ifLoop = 0 To SrcFileNames.Length - 1

            Folder = IO.Path.GetDirectoryName(SrcFileNames(ifLoop))
            FileName = IO.Path.GetFileNameWithoutExtension(SrcFileNames(ifLoop))
            sExtenstion = IO.Path.GetExtension(SrcFileNames(ifLoop))


            ' The relative folder is what atStrLeftIsDell leaves of the file's folder plus "\"
            ' once pSrcFolder is taken off. The extra separators from joining are collapsed by
            ' atパス重複削除.
            sCoypyFolder = atパス重複削除(pDstFolder & "\" & _AtCom.atStrLeftIsDell(Folder & "\", pSrcFolder) & "\")

            Call System.IO.Directory.CreateDirectory(sCoypyFolder)
            sfilename = atパス重複削除(sCoypyFolder & "\" & FileName & sExtenstion)

            Try
                _AtCom.atStatusBar("BkUp " & ifLoop & "：" & sfilename, pStatusBar)

                If p上書FG Then
                    System.IO.File.Copy(SrcFileNames(ifLoop), sfilename, True)
                Else
                    If System.IO.File.Exists(sfilename) = False Then
                        System.IO.File.Copy(SrcFileNames(ifLoop), sfilename, True)
                    End If
                End If
            Catch ex As Exception
                MsgBox("イメージファイルのコピーに失敗しました。 on atFolderCopy" & vbCrLf & SrcFileNames(ifLoop) & vbCrLf & ex.Message)
                Return (-1)
            End Try
        Next

        Return (1)

    End Function

#End Region



#Region " At Folder関連処理 "
    ''' <summary>
    ''' Writes the startup folder, pDataFolder and today's date under HKEY_CURRENT_USER\cRegMiroza
    ''' + AppName. It stops at the first failure, and the date write's result is returned.
    ''' </summary>
    Private Function RegInstallFolderSet(ByVal pDataFolder As String, Optional ByVal pAppName As String = "") As Integer
        Dim FullKey As String
        Dim ret As Integer


        ' A blank pAppName falls back to the assembly name, so each program writes under its own
        ' key; each value is written by a separate AtRegistrySetFullKey call that opens the key
        ' again.
        If pAppName.Trim = "" Then pAppName = My.Application.Info.AssemblyName

        FullKey = cRegMiroza & pAppName

        ret = AtRegistrySetFullKey(FullKey, cRegInstallFolder, Application.StartupPath)
        If ret < 0 Then Return (-1)

        ret = AtRegistrySetFullKey(FullKey, cRegDataFolder, pDataFolder)
        If ret < 0 Then Return (-1)

        ''登録日
        ret = AtRegistrySetFullKey(FullKey, cRegInstallDate, _AtCom.atGetNowYYYYMMDD.ToString)

        Return (ret)

    End Function

    Private Function AtRegistrySetFullKey(ByVal FullKeyName As String, _
                                            ByVal pSetValueName As String, _
                                                ByVal plocation As Object) As Integer
        ' CreateSubKey opens the key under HKEY_CURRENT_USER or creates it, so the first run needs
        ' no setup. SetValue picks the registry type from the runtime type of plocation, and the
        ' strings passed here are stored as text values. Returns 1, or -1 after a message.
        Dim rgKey As Microsoft.Win32.RegistryKey

        Try
            '' Attatch Programm Path
            rgKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(FullKeyName, _
                        Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)

            rgKey.SetValue(pSetValueName, plocation)
            rgKey.Close()

            Return (1)

        Catch ex As Exception
            MsgBox("RegistrySet Error " & ex.Message)
            Return (-1)

        End Try

    End Function


#End Region

End Class
