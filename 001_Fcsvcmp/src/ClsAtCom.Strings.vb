' Helper methods of ClsAtCom for working with strings. They pull numbers out of text, convert
' between Boolean and "1"/"0", 1/0 or "True"/"False", cut and pad strings by count or position,
' split around a delimiter found without regard to case, replace text, test character classes with
' regular expressions, and read values from "key=value;" lists. Most methods catch every exception
' and return a fallback value such as the input, "" or False instead of throwing. Several methods
' build on atStrLeft, atStrRight and atStrLeftDell, so the out-of-range rules of those three also
' hold for their callers. The Web and Lan wrappers only route their input through atCutString,
' atEscape変換SQL or atSQLInj_number.
Option Explicit On 

Imports System.Runtime.InteropServices.Marshal
Imports System.Text.RegularExpressions
Imports System.Text


Partial Public Class ClsAtCom

#Region "文字列→数字"

    ''' <summary>
    ''' Reads the leading number from left to right. It keeps digits, the first "-" and the first
    ''' ".", and drops commas; it stops at any other character or at a second "-" or ".". Example
    ''' "-1,234.5kg" gives "-1234.5". The "-" is accepted at any position, so "12-3-4" builds "12-3"
    ''' and then stops at the second "-". Empty input gives "".
    ''' </summary>
    Public Function at前数字のみ取り出し(ByVal pStr As String) As String
        Dim sStr As String = ""
        Dim iOne As String = ""

        Dim mEmArr As Boolean = False
        Dim mDotArr As Boolean = False
        For sc As Integer = 0 To pStr.Length - 1
            iOne = pStr.Substring(sc, 1)
            Select Case iOne
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    sStr &= iOne
                Case "-"
                    If mEmArr = False Then
                        sStr &= iOne
                        mEmArr = True
                    Else
                        Return sStr
                    End If
                ' A comma is skipped without ending the scan, so digit grouping such as "1,000"
                ' gives "1000".
                Case ","
                Case "."
                    If mDotArr = False Then
                        sStr &= iOne
                        mDotArr = True
                    Else
                        Return sStr
                    End If
                Case Else
                    Return sStr
            End Select

        Next

        Return sStr
    End Function


#End Region


    '-----------------------------
    '文字列 → Boolean
    '-----------------------------
    Public Function OneBool(ByVal pStr As String) As Boolean
        'Return True / False
        Return atOneToBool(pStr)
    End Function

    '-----------------------------
    ' Booleanから "1"/"0"へ変換
    '-----------------------------
    Public Function OneBool(ByVal pBool As Boolean) As String
        'Return "1" / "0"
        Return atBoolToOne(pBool)
    End Function


    '-----------------------------
    ' "1" 文字列 → Boolean
    '-----------------------------
    Public Function atOneToBool(ByVal pBoolStr As String) As Boolean
        ' Only a value that trims to "1" counts as True; " 1 " is True, but "true" and "2" are
        ' False.
        If pBoolStr.Trim = "1" Then Return True
        Return False
    End Function
    '-----------------------------
    ' Booleanから "1"/"0"へ変換
    '-----------------------------
    Public Function atBoolToOne(ByVal pBool As Boolean) As String
        If pBool = "True" Then Return "1"
        Return "0"
    End Function

    '-----------------------------
    ' Integer → Boolean
    '-----------------------------
    Public Function IntBool(ByVal pInt As Integer) As Boolean
        ':Return True / False
        Return atIntToBool(pInt)
    End Function
    '-----------------------------
    ' Boolean → Integer
    '-----------------------------
    Public Function IntBool(ByVal pBool As Boolean) As Integer
        Return atBoolToInt(pBool)
    End Function

    '-----------------------------
    ' Integer 1 → Boolean
    '-----------------------------
    Public Function atIntToBool(ByVal pBoolInt As Integer) As Boolean
        ' Only exactly 1 gives True. Other nonzero values such as 2 or -1 give False, unlike VB's
        ' CBool.
        If pBoolInt = 1 Then Return True
        Return False
    End Function


    '-----------------------------
    ' Boolean → Integer 
    '-----------------------------
    Public Function atBoolToInt(ByVal pBool As Boolean) As Integer
        If pBool = True Then Return 1
        Return 0
    End Function



    '-----------------------------
    ' String → Boolean
    ' 対象　True or 1
    '-----------------------------
    Public Function atStrToBool(ByVal pBoolStr As String) As Boolean
        ' Case is ignored and the value is trimmed, so " true ", "TRUE" and "1" give True;
        ' anything else, including "yes", gives False.
        pBoolStr = pBoolStr.Trim().ToUpper
        If pBoolStr = "TRUE" Or pBoolStr = "1" Then Return True
        Return False
    End Function
    '-----------------------------
    ' String(True か False) → Boolean
    '-----------------------------
    Public Function TFStrToBool(ByVal pBoolStr As String) As Boolean
        Return atStrToBool(pBoolStr)
    End Function


    '-----------------------------
    ' Boolean → String
    '-----------------------------
    Public Function atBoolToStr(ByVal pBool As Boolean) As String
        If pBool = True Then Return "True"
        Return "False"
    End Function


    ''' <summary>
    ''' Zero becomes the empty string; every other value, negatives included, uses ToString.
    ''' </summary>
    Public Function AtIntToStrZero(ByVal pInt As Integer) As String
        If pInt = 0 Then
            Return ""
        Else
            Return pInt.ToString
        End If
    End Function

    '-----------------------------
    '## 数字のCSV("1,2,3,4,") から 数字配列 へ変換 
    '-----------------------------
    Public Function CnvCsvToIntArr(ByVal pIntCsv As String) As Integer()
        Dim sArr() As String
        Dim iArr() As Integer
        ' Microsoft.VisualBasic Split keeps empty fields, so a trailing comma adds a final
        ' element: "1,2,3," gives four items, the last being Val("") = 0. Empty input gives one
        ' element, so the result is {0}.
        sArr = Split(pIntCsv.Trim, ",")
        ReDim iArr(sArr.Length - 1)
        For c As Integer = 0 To iArr.Length - 1
            ' Val reads only the leading number of each field, so "7x" becomes 7 and "abc" becomes
            ' 0. The Double is then converted implicitly to Integer.
            iArr(c) = Val(sArr(c))
        Next
        Return iArr

    End Function

    '----------------------------------------------
    '## 数字のCSV("1,2,3,4,") から 数字配列(0-255) へ変換 ##
    '  NRZ 用
    '----------------------------------------------
    Private Function CnvCsvToByteArr(ByVal pIntCsv As String) As Byte()
        Dim sArr() As String
        Dim iArr() As Byte
        sArr = Split(pIntCsv.Trim, ",")

        ' The array has one slot per comma-separated field, trailing empty field included.
        ReDim iArr(sArr.Length - 1)                           '結果格納
        For c As Integer = 0 To iArr.Length - 1
            '1個分 入れる
            iArr(c) = Val(sArr(c)) Mod 256   '255以上なら 0から反復して足される。
        Next
        Return iArr
    End Function

    '-----------------------------
    ' 真偽
    '-----------------------------
    Public Function at真偽(ByVal pBoolStr As String) As Boolean
        'True or 1 チェック
        Return atStrToBool(pBoolStr)
    End Function

    '-----------------------------
    ' 取り出し Right
    '-----------------------------
    Public Function atStrRight(ByVal pSrc As String, ByVal n As Integer) As String
        ' n < 0 gives "". If n is longer than the string, the whole string comes back. A null
        ' source ends in the Catch and returns pSrc itself. Example ("abcde", 2) gives "de".
        Try
            If n < 0 Then Return ""

            If (pSrc.Length) < n Then
                Return pSrc
            Else
                Return pSrc.Substring(pSrc.Length - n, n)
            End If
        Catch ex As Exception
            Return pSrc
        End Try
    End Function

    '-----------------------------
    ' 取り出し Left
    '-----------------------------
    Public Function atStrLeft(ByVal pSrc As String, ByVal n As Integer) As String
        ' Same bounds rules as atStrRight, taken from the front: ("abcde", 2) gives "ab", and
        ' ("ab", 5) gives "ab".
        Try
            If n < 0 Then Return ""


            If (pSrc.Length) < n Then
                Return pSrc
            Else
                Return pSrc.Substring(0, n)
            End If
        Catch ex As Exception
            Return pSrc
        End Try
    End Function


    '-----------------------------
    ' Right  削除
    '-----------------------------
    Public Function atStrRightDell(ByVal pSrc As String, ByVal n As Integer) As String
        ' Drops n characters from the end. n < 0 returns the input, and n beyond the length gives
        ' "". Example ("abcde", 2) gives "abc"; n equal to the length gives "".
        Try
            If n < 0 Then Return pSrc

            If (pSrc.Length) < n Then
                Return ""
            Else
                Return pSrc.Substring(0, pSrc.Length - n)
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '-----------------------------
    ' Left 削除
    '-----------------------------
    Public Function atStrLeftDell(ByVal pSrc As String, ByVal n As Integer) As String
        ' Drops n characters from the front: ("abcde", 2) gives "cde". atStrSpritRight,
        ' atStrSpritBoth and others rely on n beyond the length yielding "".
        Try
            If n < 0 Then Return pSrc

            If (pSrc.Length) < n Then
                Return ""
            Else
                Return pSrc.Substring(n, pSrc.Length - n)
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function


    '-----------------------------
    ' RightからX + LeftからX 削除
    '-----------------------------
    Public Function atStrRLDell(ByVal pSrc As String, ByVal nL As Integer, ByVal nR As Integer) As String
        Try
            ' The right cut runs first, then the left cut on what remains. ("abcdef", nL 1, nR 2)
            ' goes "abcd" then "bcd"; if nL + nR covers the whole string the result is "".
            pSrc = atStrRightDell(pSrc, nR)
            pSrc = atStrLeftDell(pSrc, nL)
            Return pSrc
        Catch ex As Exception
            Return pSrc
        End Try
    End Function

    '-----------------------------
    ' Mid 削除
    '-----------------------------
    Public Function atStrMidDell(ByVal pSrc As String, ByVal PtS As Integer, ByVal PtE As Integer) As String
        Try
            Dim Ls, Rs As String
            ' Removes the inclusive zero-based range PtS..PtE. The left part keeps the first PtS
            ' characters, and the right part drops the first PtE+1. Example ("abcdef", 1, 3) gives
            ' "a" & "ef" = "aef".
            Ls = atStrLeft(pSrc, PtS)
            Rs = atStrLeftDell(pSrc, PtE + 1)


            Return Ls + Rs
        Catch ex As Exception
            Return pSrc
        End Try
    End Function


    '-----------------------------
    ' Mid 取り出し
    '  (未チェック)
    '-----------------------------
    Public Function atStrMid(ByVal pSrc As String, ByVal pt As Integer, ByVal n As Integer) As String
        'pt:抜き出し開始位置を示す0から始まるインデックス
        'n :抜き出す文字数

        Try
            ' Negative start and count are clamped to 0 instead of raising errors.
            If pt < 0 Then pt = 0
            If n < 0 Then n = 0

            If (pSrc.Length) < pt - 1 Then
                Return ""
            End If

            ' A count that runs past the end is shortened to the rest of the string: ("abcdef", 4,
            ' 10) gives n = 2 and "ef". Example ("abcdef", 2, 3) gives "cde". A start past the end
            ' ends as "", either through the check above or through the Catch.
            If (pSrc.Length) < pt + n Then
                n = pSrc.Length - pt
            End If

            Return pSrc.Substring(pt, n)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '-----------------------------
    ' Mid 取り出し
    '-----------------------------
    Public Function atStrMidPt(ByVal pSrc As String, ByVal ptL As Integer, ByVal ptR As Integer) As String
        Try

            ' Both positions are zero-based and inclusive. ptL is clamped to 0 and ptR to the last
            ' index. ("abcdef", 1, 3) gives "bcd", and ("abcdef", 4, 99) gives "ef".
            If ptL < 0 Then ptL = 0

            If (pSrc.Length - 1) < ptL Then
                Return ""
            End If

            If (pSrc.Length - 1) < ptR Then
                ptR = pSrc.Length - 1
            End If

            ' A reversed range, or one that starts past the end, returns "" instead of throwing.
            If ptL > ptR Then Return ""
            Return pSrc.Substring(ptL, ptR - ptL + 1)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    '-----------------------------
    ' StringのSpritLeft (切ってから文字列を返す)
    '-----------------------------
    Public Function atStrSpritLeft(ByVal pSrc As String, ByVal pDelStr As String) As String
        Try
            ' This guard matters because IndexOf("") returns 0, which would otherwise cut
            ' everything.
            If pDelStr = "" Then Return pSrc

            ' Both sides are uppercased so the search ignores case, and the index found is then
            ' used to cut the original text. ("Key=Val", "=") gives "Key"; if the delimiter is
            ' absent the input comes back whole.
            Dim It As Integer = pSrc.ToUpper.IndexOf(pDelStr.ToUpper)
            If It < 0 Then Return pSrc

            Return pSrc.Substring(0, It)
        Catch ex As Exception
            Return pSrc
        End Try
    End Function
    '-----------------------------
    ' StringのSpritLeft_LastIndexOf (最後の出現位置を探す。切ってから文字列を返す)
    '-----------------------------
    Public Function atStrSpritLeftLast(ByVal pSrc As String, ByVal pDelStr As String) As String
        Try
            If pDelStr = "" Then Return pSrc

            ' Uses the last occurrence, so ("a/b/c", "/") gives "a/b".
            Dim It As Integer = pSrc.ToUpper.LastIndexOf(pDelStr.ToUpper)
            If It < 0 Then Return pSrc

            Return pSrc.Substring(0, It)
        Catch ex As Exception
            Return pSrc
        End Try
    End Function

    '-----------------------------
    ' 左切り（区切り文字以降 削除)
    '-----------------------------
    Public Function GetLeftStr(ByVal pSrc As String, Optional ByVal pDelStr As String = "&!") As String

        Try
            ' This method has no empty-delimiter guard, so an empty pDelStr matches at 0 and gives
            ' "". Both the found and not-found results are trimmed, so " ab &! cd" gives "ab".
            Dim It As Integer = pSrc.ToUpper.IndexOf(pDelStr.ToUpper)
            If It < 0 Then Return pSrc.Trim

            Return pSrc.Substring(0, It).Trim

        Catch ex As Exception
            Return pSrc.Trim
        End Try

    End Function

    '-----------------------------
    ' StringのSpritRight (切ってから文字列を返す)
    '-----------------------------
    Public Function atStrSpritRight(ByVal pSrc As String, ByVal pDelStr As String) As String
        Try

            ' Returns the text after the first case-insensitive match, or "" when there is none:
            ' ("a=b=c", "=") gives "b=c".
            Dim It As Integer = pSrc.ToUpper.IndexOf(pDelStr.ToUpper)
            If It < 0 Then Return ""

            Return atStrLeftDell(pSrc, It + pDelStr.Length)
        Catch ex As Exception
            Return ""
        End Try
    End Function


    '-----------------------------
    ' StringのSpritLastRight (切ってから文字列を返す)
    '-----------------------------
    Public Function atStrSpritLastRight(ByVal pSrc As String, ByVal pDelStr As String) As String
        Try

            ' Returns the text after the last match: ("a=b=c", "=") gives "c"; no match gives "".
            Dim It As Integer = pSrc.ToUpper.LastIndexOf(pDelStr.ToUpper)
            If It < 0 Then Return ""
            Return atStrLeftDell(pSrc, It + pDelStr.Length)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '-----------------------------
    ' pDelStr 文字は無ければ  pSrcそのまま
    ' pDelStr 文字は有れば　その右をすべて取り出す。
    '-----------------------------
    Public Function atStrSpritLRightAll(ByVal pSrc As String, ByVal pDelStr As String) As String
        Try

            ' Works like atStrSpritLastRight, except that a missing delimiter returns the whole
            ' source. ("dir\file.txt", "\") gives "file.txt", and "file.txt" alone stays
            ' "file.txt".
            Dim It As Integer = pSrc.ToUpper.LastIndexOf(pDelStr.ToUpper)
            If It < 0 Then Return pSrc
            Return atStrLeftDell(pSrc, It + pDelStr.Length)
        Catch ex As Exception
            Return ""
        End Try
    End Function


    '-----------------------------
    ' 文字列を指定文字　を区切りの文字より前後に分ける。
    '           pSrc : 入力の文字列
    '        pDelStr : 区切り文字列
    '        pLstr   : 区切り文字より左の文字列　　(出力) 
    '        pRstr   : 区切り文字より右の文字列　　(出力) 
    '      pFirstFG  : 区切り文字が複数含まれている時 1つ目を探していれば、True  / 最後を探すなら、False
    ' 戻り値        : 見つかれば 1 /  存在しない場合は -1 / (Left,Right共 返したい文字列は Trimしない)
    '-----------------------------
    Public Function atStrSpritBoth(ByVal pSrc As String, ByVal pDelStr As String, ByRef pLstr As String, ByRef pRstr As String, Optional ByVal pFirstFG As Boolean = True) As Integer
        ' Both outputs are reset first, so on failure pRstr is always "" and pLstr holds the whole
        ' source.
        pLstr = ""
        pRstr = ""

        Try
            Dim It As Integer = 0
            If pFirstFG = True Then
                It = pSrc.ToUpper.IndexOf(pDelStr.ToUpper)
            Else
                It = pSrc.ToUpper.LastIndexOf(pDelStr.ToUpper)
            End If

            '## 区切れない時
            If It < 0 Then
                pLstr = pSrc
                Return -1
            End If

            ' The delimiter itself goes to neither side. With "a=b=c" and "=", the first-match
            ' mode gives "a" and "b=c"; the last-match mode gives "a=b" and "c".
            pLstr = atStrLeft(pSrc, It)
            pRstr = atStrLeftDell(pSrc, It + pDelStr.Length)
            Return 1
        Catch ex As Exception
            pLstr = pSrc
            Return -1
        End Try

    End Function

    '-----------------------------
    '
    ' 文字列を指定文字 分割したソースの右に 区切り文字と同じ文字列があれば、右の文字列も削除した文字列を返す。
    ' {無ければ Sorceを返す}
    ' 例
    ' Str = "abc/def/hi/t/"  区切り "/"の場合
    ' {"abc/def/hi/"}[td]" を返す。
    '-----------------------------
    Public Function atStrRightIsDell(ByVal pSrc As String, ByVal pDls As String) As String
        Try
            ' The delimiter is trimmed before use, so " / " acts as "/". An empty one leaves the
            ' source as it is.
            pDls = pDls.Trim
            If pDls = "" Then Return pSrc

            Dim It As Integer = pSrc.ToUpper.LastIndexOf(pDls.ToUpper)
            ' The last occurrence must end exactly at the end of the string, so only a true suffix
            ' is removed, and only one copy. "abc/def/" gives "abc/def", "a//" gives "a/", and
            ' "ab/c" stays unchanged.
            If It >= 0 AndAlso pSrc.Length - It = pDls.Length Then
                Return atStrLeft(pSrc, It)

            End If

            Return pSrc
        Catch ex As Exception
            Return pSrc
        End Try
    End Function


    '-----------------------------
    '
    ' 文字列を指定文字 分割したソースの先頭 区切り文字と同じ文字列があれば、削除した文字列を返す。
    ' {無ければ Sorceを返す}
    ' 例
    ' Str = "y/1/abc/def/hi" 区切り "/"の場合
    ' {"1/abc/def/hi"}[y]" を返す。
    '-----------------------------
    Public Function atStrLeftIsDell(ByVal pSrc As String, ByVal pDls As String) As String
        Try

            Dim It As Integer = pSrc.ToUpper.IndexOf(pDls.ToUpper)
            ' Only a match at index 0 counts as a prefix. One copy is removed, and unlike the
            ' right-side version the delimiter is not trimmed.
            If It = 0 Then   '先頭にある
                Return atStrLeftDell(pSrc, It + pDls.Length)
            End If

            Return pSrc
        Catch ex As Exception
            Return pSrc
        End Try
    End Function


    '-----------------------------
    '
    ' 文字列を指定文字 分割したソースの先頭 区切り文字と同じ文字列が無ければ、追加した文字列を返す。。
    ' {あれば Sorceを返す}
    '-----------------------------
    Public Function atStrLeftIsAdd(ByVal pSrc As String, ByVal pDls As String) As String
        Try
            pDls = pDls.Trim
            ' Case-insensitive: ("/abc", "/") is unchanged, and ("abc", "/") gives "/abc".
            Dim It As Integer = pSrc.ToUpper.IndexOf(pDls.ToUpper)
            If It = 0 Then   '先頭にある
                Return pSrc
            End If

            Return pDls & pSrc
        Catch ex As Exception
            Return pSrc
        End Try
    End Function

    '-----------------------------
    '
    ' 文字列を指定文字 分割したソースの右 区切り文字と同じ文字列が無ければ、追加した文字列を返す
    ' {あれば Sorceを返す}
    '-----------------------------
    Public Function atStrRightIsAdd(ByVal pSrc As String, ByVal pDls As String) As String
        Try
            pDls = pDls.Trim
            ' Compares the last pDls.Length characters in lowercase. If the source is shorter,
            ' atStrRight returns it whole, the comparison fails and the delimiter is appended.
            Dim It As String = atStrRight(pSrc, pDls.Length).ToLower
            If It = pDls.ToLower Then   '右端にある
                Return pSrc
            End If

            Return pSrc & pDls
        Catch ex As Exception
            Return pSrc
        End Try
    End Function

    '-----------------------------
    ' 両側削除
    '-----------------------------
    Public Function atStrMidIsDell(ByVal pSrc As String, ByVal pDls As String) As String
        Try
            ' The suffix is stripped before the prefix; "/a/b/" with "/" becomes "/a/b", then
            ' "a/b".
            pSrc = atStrRightIsDell(pSrc, pDls)
            pSrc = atStrLeftIsDell(pSrc, pDls)
            Return pSrc
        Catch ex As Exception
            Return pSrc
        End Try
    End Function

    '------------------------------------------------
    '##　文字変換 大・小文字を区別せず、左からReplaceする　##
    '●最初の１文字目から、検索を行い複数存在した時も、1文字目から検索して始めにデータに違いがある所から検索する。
    '    変換後の置換後文字列が検索文字につながり連続して検索される場合でも１文字目から検索。
    '                  （再帰的置き換え）
    '          1  　Replace(”TestTest", "Test", "_)
    '          12　　　　    ↓
    '               →→［_Test］
    '          2  　                                           ↑
    '       　　　　Replace(”TestTest", "TestTest", "_Test)　　　    ↑
    '          12　　　　    ↓　　　　    ↑
    '               →→［_□□□□Test］
    '●変換後の置換後文字列は、検索しない。
    '          1  　Replace(”TestTest", "Test", "_Test)
    '            ↓12   ↓
    '             →□□□□□□□□■[_Test_Test]
    '          2　　　　ここは対象にならない↑
    ' CulTureInfo　では、大文字、小文字を判断する為使用不可
    '------------------------------------------------
    Public Function atReplaceLS(ByVal SourceStr As String, ByVal SearchStr As String, ByVal ReplaceStr As String) As String
        Try

            Dim sLen As Integer = -1
            Dim stepStr As String = ""
            Dim Rstr As String = ""
            Dim rLen As Integer = ReplaceStr.Length

            ' 一緒なら終了 (an empty search matches everywhere and would insert the replacement forever)
            If SearchStr = "" OrElse SearchStr.ToUpper = ReplaceStr.ToUpper Then
                Return SourceStr
            End If

            ' Search ignores case. After each replacement the next search starts at sLen + rLen,
            ' just past the inserted text, so replacement text is never searched again.
            ' ("TestTest", "test", "_Test") gives "_TestTest", then a search from index 5 finds
            ' the second match, giving "_Test_Test", and a search from 10 ends the loop.
            sLen = SourceStr.IndexOf(SearchStr, StringComparison.OrdinalIgnoreCase)
            While (sLen >= 0)
                stepStr = Left(SourceStr, sLen)                                             'Left
                ' Mid is 1-based, so the text after the match starts at sLen + SearchStr.Length +
                ' 1, and the remaining character count is taken as its length.
                Rstr = Mid(SourceStr, sLen + SearchStr.Length + 1, SourceStr.Length - (sLen + SearchStr.Length))     'Right
                SourceStr = stepStr & ReplaceStr & Rstr
                sLen = SourceStr.IndexOf(SearchStr, sLen + rLen, StringComparison.OrdinalIgnoreCase)
            End While

            Return SourceStr
        Catch ex As Exception
            Return SourceStr
        End Try
    End Function
    ''' <summary>
    ''' Hands the call to atReplaceLS unchanged, so it behaves the same: it scans from the left and
    ''' ignores case.
    ''' </summary>
    Public Function atReplaceRS(ByVal SourceStr As String, ByVal SearchStr As String, ByVal ReplaceStr As String) As String
        Return atReplaceLS(SourceStr, SearchStr, ReplaceStr)
    End Function

    '-----------------------------
    '## 前置変換（文字列内で一文字づつ置換）
    ' ・複数の文字組み替え可・但し同一文字は置き換えない
    ' ・EITHER%は4バイト文字を 2バイトコード(0000-FFFF)にして置き換える。
    ' 例 SourceStr:1234567890  SearchStr:3456    ReplaceStr:ABCD
    ' 　 retStr:12ABCDABCD90 
    ' ☆ AAAAAAAの場合 → Aに置き換わるのではなく、大文字小文字を判断して全く違うキャラクターに変換します。
    ' ☆ abcdef  →  cdeを②へ
    '   　abABCf　→ Aを②へ    　   ②B②Cf
    '   SearchStr = cdA
    '    ReplaceStr = ②②②
    '-----------------------------
    Public Function atReplaceChar(ByVal SourceStr As String, ByVal SearchStr As String, ByVal ReplaceStr As String) As String
        Try
            Dim Search() As Char = SearchStr.ToCharArray
            Dim Replace() As Char = ReplaceStr.ToCharArray
            ' Search and replacement must have the same length, because characters are overwritten
            ' in place; otherwise the source is returned untouched.
            If Search.Length <> Replace.Length Then Return SourceStr

            Dim chars() As Char = SourceStr.ToCharArray()
            Dim i, j, k As Integer
            Dim flag As Boolean
            '文字列を置き換える
            For i = 0 To chars.Length - Search.Length
                If chars(i) = Search(0) Then
                    '指定された文字列かチェック
                    flag = True
                    For j = 1 To Search.Length - 1
                        If chars(i + j) <> Search(j) Then
                            flag = False
                            Exit For
                        End If
                    Next

                    '指定された文字列ならば置換処理を行う
                    If flag Then
                        For k = 0 To Search.Length - 1
                            chars(i + k) = Replace(k)
                        Next
                    End If
                End If
            Next

            Return New String(chars)
        Catch ex As Exception
            Return SourceStr
        End Try
    End Function


    '-----------------------------
    ' 文字列から最後の数字を削る(ライフロング用)
    '-----------------------------
    Public Function atCutLastNumber(ByVal SourceStr As String) As String
        Try
            Dim stepStr As String = ""
            Dim sLen As Integer = -1
            SourceStr = SourceStr.Trim

            ' Scans from the end for the first character that is not a digit and keeps everything
            ' up to it. "ABC123" gives "ABC" and "12A34" gives "12A". An all-digit or empty string
            ' leaves sLen at -1, so Substring(0, 0) gives "".
            For c As Integer = SourceStr.Length - 1 To 0 Step -1
                stepStr = SourceStr.Substring(c, 1)
                If stepStr >= "0" And stepStr <= "9" Then
                Else
                    sLen = c
                    Exit For
                End If
            Next

            Return SourceStr.Substring(0, sLen + 1)

        Catch ex As Exception
            Return SourceStr

        End Try
    End Function


    '-----------------------------
    ' 半角のみか？
    '-----------------------------
    Public Function IsOnlyHankaku(ByVal str As String) As Boolean
        Try

            ' With a Shift_JIS encoding, single-byte characters take one byte and full-width ones
            ' take two, so the byte count equals the character count only when every character is
            ' single-byte. Empty input gives True, and any exception gives False.
            Dim data As Byte() = System.Text.Encoding.GetEncoding(cEnc_Shift_Jis).GetBytes(str)
            If data.Length = str.Length Then Return True
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    '-----------------------------
    ' 指定文字のみか？
    '-----------------------------
    Public Function IsOnlyChar(ByVal pStr As String, ByVal p判定文字 As String) As Boolean
        If String.IsNullOrEmpty(pStr) = True Then Return False

        ' p判定文字 is placed raw inside a character class, so ranges such as "0-9" work: ("123",
        ' "0-9") is True and ("12a", "0-9") is False.
        Return Regex.IsMatch(pStr, "^[" & p判定文字 & "]+$") '半角英数字記号用
    End Function

    '-----------------------------
    ' 半角英数字記号の文字である場合は、
    '-----------------------------
    Public Function IsHankaku(ByVal pStr As String) As Boolean
        If String.IsNullOrEmpty(pStr) = True Then Return False
        ' The class covers ASCII letters, digits, "¥" and punctuation through the ranges !-/, :-@,
        ' [-` and {-~. A space is not included, so "a b" is False.
        Return Regex.IsMatch(pStr, "^[a-zA-Z0-9!-/:-@¥[-`{-~]+$") '半角英数字記号用
    End Function


    '-----------------------------
    ' 空白が混入
    '-----------------------------
    Public Function In空白(ByVal pStr As String) As Boolean
        If String.IsNullOrEmpty(pStr) = True Then Return False

        ' Only the half-width space U+0020 is detected; tabs and full-width spaces are not.
        Return Regex.IsMatch(pStr, ".* .*")
    End Function

    '-----------------------------
    ' 数字が混入
    '-----------------------------
    Public Function In数字(ByVal pStr As String) As Boolean
        If String.IsNullOrEmpty(pStr) = True Then Return False

        ' Only ASCII 0-9 count; full-width digits do not match.
        Return Regex.IsMatch(pStr, ".*[0-9].*")
    End Function

    '-----------------------------
    ' 小文字が混入
    '-----------------------------
    Public Function In小文字(ByVal pStr As String) As Boolean
        If String.IsNullOrEmpty(pStr) = True Then Return False

        Return Regex.IsMatch(pStr, ".*[a-z].*")
    End Function

    '-----------------------------
    ' 大文字が混入
    '-----------------------------
    Public Function In大文字(ByVal pStr As String) As Boolean
        If String.IsNullOrEmpty(pStr) = True Then Return False

        Return Regex.IsMatch(pStr, ".*[A-Z].*")
    End Function

    '-----------------------------
    ' 漢字が混入
    '-----------------------------
    Public Function In漢字(ByVal pStr As String) As Boolean
        If String.IsNullOrEmpty(pStr) = True Then Return False

        ' The pattern is not anchored, so one character from the kanji range 一-龠, the hiragana
        ' range ぁ-ん or the full-width letters and digits anywhere in the string is enough.
        Return Regex.IsMatch(pStr, "[一-龠]+|[ぁ-ん]+|[ァ-ヴ]+]+|[ａ-ｚＡ-Ｚ０-９]+")
    End Function

    '-----------------------------
    ' 記号が混入
    '-----------------------------
    Public Function In記号(ByVal pStr As String, Optional ByVal p判定文字 As String = "!-/:-@¥[-`{-~") As Boolean
        If String.IsNullOrEmpty(pStr) = True Then Return False

        ' The default set is the same ASCII punctuation used by IsHankaku; callers can pass other
        ' class contents.
        Return Regex.IsMatch(pStr, ".*[" & p判定文字 & "].*")
    End Function

    '------------------------------------------------
    '##　位置検索 大・小文字を区別せず、左からIndexを返す　##
    ' 存在しない時:Return -1
    '------------------------------------------------
    Public Function atIndexOfLS(ByVal SourceStr As String, ByVal SearchStr As String) As Integer
        Dim It As Integer = -1
        ' A null on either side gives -1 instead of an exception. An empty SearchStr gives 0, as
        ' IndexOf does.
        If SourceStr Is Nothing Then Return -1
        If SearchStr Is Nothing Then Return -1

        It = SourceStr.ToUpper.IndexOf(SearchStr.ToUpper)

        Return It
    End Function

    '-----------------------------
    ' エラー時のコード表示用の言葉（文字種）
    '-----------------------------
    Public Function CodeCk文字種言葉(ByVal p文字種 As Integer) As String
        ' The code number is concatenated in front of its label, so 2 gives "2：数(0-9)英(A-Z)". Any
        ' code without its own case, such as 5, gives "5：NoCheck".
        Select Case p文字種
            Case 1
                Return 1 & "：数(0-9)"
            Case 2
                Return 2 & "：数(0-9)英(A-Z)"
            Case Else
                Return p文字種 & "：NoCheck"
        End Select
    End Function

    '-----------------------------
    ' 空白区切りデータを分解
    '-----------------------------
    Public Function at項目分解空白(ByVal pSrc As String) As String()
        Dim tArr() As String = Nothing

        Dim c As Integer = -1
        Dim sp As String = " "
        Dim One As String = ""
        Dim Part As String = ""
        ' atReplaceCRLF runs first, and Trim then removes leading and trailing blanks before
        ' splitting.
        pSrc = atReplaceCRLF(pSrc).Trim
        c = -1
        sp = " "
        For vc As Integer = 0 To pSrc.Length - 1
            One = pSrc.Substring(vc, 1)
            Select Case One
                Case " "
                Case Else
                    ' sp holds the previous character, and it starts as " ". A new element
                    ' therefore starts at the first character and after every run of spaces: "a
                    ' bc d" gives {"a", "bc", "d"}. Input with no non-space characters gives
                    ' Nothing, not an empty array.
                    If sp = " " Then
                        c = c + 1
                        ReDim Preserve tArr(c)
                        tArr(c) = ""
                    End If
                    tArr(c) &= One
            End Select
            sp = One
        Next
        Return tArr
    End Function

    '-----------------------------
    '英小文字のランダム文字列を作成
    '-----------------------------
    Public Function atRandomString(ByVal pMin As Integer, ByVal pMax As Integer) As String
        Dim iRet As String = ""
        ' The length comes from Rand_Next(pMin, pMax). Each character code is drawn by Rand_Next
        ' between Asc("a") and Asc("z") and turned into a character with Chr.
        Dim iCnt As Integer = Rand_Next(pMin, pMax)
        For c As Integer = 1 To iCnt
            iRet &= Chr(Rand_Next(Asc("a"), Asc("z")))
        Next
        Return iRet
    End Function

    '-----------------------------
    '##連番作成
    '-----------------------------
    Public Function 連番作成(ByVal No As Integer, Optional ByVal p桁数 As Integer = 3, Optional ByVal pPaddCh As Char = "0"c) As String
        ' p桁数+2 pad characters are put in front and the rightmost p桁数 characters are kept. 7 with
        ' 3 digits gives "00000" & "7" and then "007". Longer numbers keep only their last digits:
        ' 12345 gives "345".
        Dim q As String = New String(pPaddCh, p桁数 + 2)
        Return atStrRight(q & No.ToString, p桁数)
    End Function

    '-----------------------------
    '##Pad_Rightにて埋める  ----　半角で計算
    '-----------------------------
    Public Function atPadright(ByVal pSrc As String, ByVal pSjisLength As Integer, Optional ByVal pPadStr As Char = Chr(32)) As String
        ' Width is measured with atGetLengthSJis. A string already at or above the width is
        ' returned as it is, not shortened. Otherwise pSjisLength+2 pad characters are appended,
        ' and atCutString cuts the result to pSjisLength.
        If atGetLengthSJis(pSrc) >= pSjisLength Then Return pSrc
        Dim q As String = New String(pPadStr, pSjisLength + 2)
        Return atCutString(pSrc & q, pSjisLength, Nothing)
    End Function

    '-----------------------------
    '##Pad_Leftにて埋める（右寄せ）  ----　半角で計算
    '  例) ("12", 5) → "   12"、("12", 5, "0") → "00012"
    '-----------------------------
    Public Function atPadleft(ByVal pSrc As String, ByVal pSjisLength As Integer, Optional ByVal pPadStr As Char = Chr(32)) As String
        ' A null source is treated as "", so the result is pure padding.
        If pSrc Is Nothing Then pSrc = ""
        ' 指定幅以上の文字列は切らずにそのまま返す（atPadright と同じ）。
        Dim wLen As Integer = atGetLengthSJis(pSrc)
        If wLen >= pSjisLength Then Return pSrc
        ' Each pad character adds one to the width: "12" measured as 2 with width 5 gets 3 pad
        ' characters.
        Return New String(pPadStr, pSjisLength - wLen) & pSrc
    End Function

    '-----------------------------
    '##数値を書式文字列で文字列にする
    '  例) (7, "0") → "7"、(7, "00") → "07"、(1234, "#,0") → "1,234"
    '-----------------------------
    Public Function AtIntToStrFormat(ByVal pInt As Integer, ByVal pFormat As String) As String
        ' InvariantCulture is used in both branches, so grouping and digits do not depend on the
        ' machine's regional settings. A null or empty format falls back to plain ToString.
        If pFormat Is Nothing OrElse pFormat = "" Then Return pInt.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Return pInt.ToString(pFormat, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    '-----------------------------
    '##「キー=値;キー=値;」形式の文字列からキーの値を取り出す（接続文字列など）
    '  キーは大文字小文字を区別しない。値の前後の空白と {～} "～" の囲みは取り除く。
    '  区切り文字は {～} "～" の中では区切りとみなさない。キーが無ければ ""。
    '  例) ("Driver={x};DBQ=C:\a.mdb;PWD={p;w}", "pwd") → "p;w"
    '-----------------------------
    Public Function atGetKeyValue(ByVal pSrc As String, ByVal pKey As String, Optional ByVal p代入文字 As String = "=", Optional ByVal p区切文字 As String = ";") As String
        If pSrc Is Nothing OrElse pKey Is Nothing Then Return ""
        ' A null or empty assignment string or separator falls back to "=" and ";".
        If p代入文字 Is Nothing OrElse p代入文字 = "" Then p代入文字 = "="
        If p区切文字 Is Nothing OrElse p区切文字 = "" Then p区切文字 = ";"
        Dim wKey As String = pKey.Trim.ToUpper

        Dim wItems As New List(Of String)
        Dim wStart As Integer = 0
        ' wClose holds the character that ends the current braced or quoted section, and ChrW(0)
        ' means none is open. While a section is open, only its closing character is looked for.
        Dim wClose As Char = ChrW(0)
        Dim i As Integer = 0
        Do While i < pSrc.Length
            Dim c As Char = pSrc.Chars(i)
            If wClose <> ChrW(0) Then
                If c = wClose Then wClose = ChrW(0)
            ElseIf c = "{"c Then
                wClose = "}"c
            ElseIf c = """"c Then
                wClose = """"c
            ElseIf String.CompareOrdinal(pSrc, i, p区切文字, 0, p区切文字.Length) = 0 Then
                wItems.Add(pSrc.Substring(wStart, i - wStart))
                i += p区切文字.Length
                wStart = i
                Continue Do
            End If
            i += 1
        Loop
        ' The text after the last separator is always added, even when it is empty.
        wItems.Add(pSrc.Substring(wStart))

        For Each wItem As String In wItems
            ' Only the first "=" splits key from value, so values may contain further "="
            ' characters.
            Dim wPos As Integer = wItem.IndexOf(p代入文字)
            If wPos < 0 Then Continue For
            ' Keys are trimmed and uppercased on both sides. The first matching item wins:
            ' ("a=1;A=2", "a") gives "1".
            If wItem.Substring(0, wPos).Trim.ToUpper <> wKey Then Continue For
            Dim wVal As String = wItem.Substring(wPos + p代入文字.Length).Trim
            ' Only one enclosing pair of {} or "" is removed. ("Server=s;User ID=u", "user id")
            ' gives "u".
            If wVal.Length >= 2 AndAlso ((wVal.StartsWith("{") And wVal.EndsWith("}")) Or (wVal.StartsWith("""") And wVal.EndsWith(""""))) Then
                wVal = wVal.Substring(1, wVal.Length - 2)
            End If
            Return wVal
        Next
        Return ""
    End Function

#Region "-- 2014.04.02  文字列 ⇒ Web表示用"
    Public Function WebStr(ByVal pSrc As String) As String
        ' Passes True to atEscape変換SQL; LanStr passes False, and that flag is the only difference
        ' between the Web and Lan versions.
        Return (atEscape変換SQL(pSrc, True))
    End Function

    Public Function WebCut(ByVal pSrc As String, ByVal pByteLength As Integer) As String
        ' atCutString limits the source to pByteLength before escaping, so the escaped result may
        ' grow past that length.
        Return (atEscape変換SQL(atCutString(pSrc, pByteLength, Nothing), True))
    End Function

    Public Function WebNum(ByVal pSrc As String) As String
        ' WebNum and LanNum both use the same digit filter.
        Return atSQLInj_number(pSrc)
    End Function

    Public Function LanStr(ByVal pSrc As String) As String
        Return (atEscape変換SQL(pSrc, False))
    End Function

    Public Function LanCut(ByVal pSrc As String, ByVal pByteLength As Integer) As String
        Return (atEscape変換SQL(atCutString(pSrc, pByteLength, Nothing), False))
    End Function

    Public Function LanNum(ByVal pSrc As String) As String
        Return atSQLInj_number(pSrc)
    End Function


    '-----------------------------
    '##  数字関係　SQLインジェクション対策　##
    '-----------------------------
    Public Function atSQLInj_number(ByVal pSrc As String) As String
        Dim stepStr As String = ""
        Dim Ret As String = ""

        Ret = ""
        ' Keeps only digits, "-", "." and ",", and drops every other character without stopping,
        ' unlike at前数字のみ取り出し. "1a2" gives "12", and "12;DROP" gives "12". Signs and dots are not
        ' checked for order, so "--5" stays "--5". Text with none of these characters gives "".
        For c As Integer = 0 To pSrc.Length - 1
            stepStr = pSrc.Substring(c, 1)
            Select Case stepStr
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "-", ".", ","
                    Ret &= stepStr
            End Select
        Next
        Return Ret
    End Function

#End Region


End Class
