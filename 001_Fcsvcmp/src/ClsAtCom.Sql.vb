' Provides shared text helpers for SQL statements, CSV fields, trimming, rounding, machine
' identity and connection strings; these methods keep no state of their own, and the only shared
' values here are constants and the read-only cSQL更新命令 list. The SQL region rests on one
' per-character classification from AtSQL_文字種別, which AtSQL_単語調査前加工 turns into an upper-cased copy
' with string contents and comments blanked but every position unchanged. AtSQL_先頭単語, AtSQL_単語位置
' and AtSQL_句終了位置 search that copy, and callers such as AtSQL_Select文分解 and AtSQL_テーブル名取出 then cut
' substrings from the original text at the positions found. AtSQL_SQL文種別 feeds AtSQL_SQL文検査, which
' in turn feeds AtSQL_Select文判定. CSV splitting picks plain Split or a quote-aware scanner by type,
' then runs the chosen escape-restoring routine over every field, and the connection-string
' helpers strip an optional label prefix before the DB kind is inferred.
Partial Public Class ClsAtCom

    ''' <summary>
    ''' Multiplier used by AtCV_minchTOmm; it and cUnit_mmTOminch are near reciprocals, since 0.254
    ''' × 3.937 = 0.999998, so a round trip through both conversions shifts a value by about two
    ''' parts per million.
    ''' </summary>
    Public Const cUnit_minchTOmm As Single = 0.254F

    Public Const cUnit_mmTOminch As Single = 3.937F

    Public Function AtSQL_CommentCut(ByVal Source As String) As String

        Dim wkstr As String
        Dim wkstrNext As String
        Dim i As Integer
        Dim iLen As Integer
        Dim istrGet As String = "" ' 方法の戻り値

        Dim kakkoFlg As Integer = 0
        Dim cmntFlg As Integer = 0
        Dim aposFlg As Integer = 0
        kakkoFlg = 0
        cmntFlg = 0
        aposFlg = 0
        iLen = Source.Length
        ' Mid is 1-based, so i runs 1 to iLen; wkstrNext is "" on the last character, so a
        ' trailing "/" or "-" can never open a comment.
        For i = 1 To iLen
            wkstr = Mid(Source, i, 1)
            If i < iLen Then
                wkstrNext = Mid(Source, i + 1, 1)
            Else
                wkstrNext = ""
            End If

            ' The apostrophe toggle runs before the marker checks and only outside comments, so an
            ' apostrophe inside a comment does not change string state; the apostrophe itself is
            ' copied like any other character.
            If wkstr = "'" And cmntFlg = 0 And kakkoFlg = 0 Then
                If aposFlg = 0 Then
                    aposFlg = 1
                Else
                    aposFlg = 0
                End If

            End If
            If aposFlg = 0 Then
                ' The flag is set before the output step below, so the opening "/" (or "-" for a
                ' line comment) is already treated as comment and never reaches istrGet.
                If wkstr = "/" And wkstrNext = "*" And cmntFlg = 0 And kakkoFlg = 0 And aposFlg = 0 Then
                    kakkoFlg = 1
                End If

                If wkstr = "-" And wkstrNext = "-" And cmntFlg = 0 And kakkoFlg = 0 And aposFlg = 0 Then
                    cmntFlg = 1
                End If

            End If

            If cmntFlg = 0 And kakkoFlg = 0 Then
                Select Case wkstr
                    Case vbCr
                        istrGet = istrGet & " "

                    Case vbLf
                        istrGet = istrGet & " "
                    Case vbTab
                        istrGet = istrGet & " "
                    Case Else
                        istrGet = istrGet & wkstr
                End Select
            Else
                If kakkoFlg = 1 And wkstr = "*" And wkstrNext = "/" Then
                    istrGet = istrGet & " "
                    kakkoFlg = 0
                    i = i + 1
                End If

                ' A line comment ends only at a CR immediately followed by LF; that pair becomes
                ' one space and the LF is skipped. With a bare LF, or no line end at all, the rest
                ' of the text stays inside the comment.
                If cmntFlg = 1 And wkstr = vbCr And wkstrNext = vbLf Then
                    istrGet = istrGet & " "
                    cmntFlg = 0
                    i = i + 1
                End If

            End If

        Next i

        Return istrGet

    End Function


    ''' <summary>
    ''' Same comment-removing scan as AtSQL_CommentCut, but line breaks survive: outside comments
    ''' only tabs become spaces, and a line comment's closing CR LF is written back as vbCrLf, so
    ''' the output keeps one line per source line. Block comments still collapse to one space,
    ''' losing any line breaks inside them.
    ''' </summary>
    Public Function AtSQL_CommentCutCR(ByVal Source As String) As String

        Dim wkstr As String
        Dim wkstrNext As String
        Dim i As Integer
        Dim iLen As Integer
        Dim istrGet As String = "" ' 方法の戻り値

        Dim kakkoFlg As Integer
        Dim cmntFlg As Integer

        Dim aposFlg As Integer = 0

        kakkoFlg = 0
        cmntFlg = 0
        aposFlg = 0
        ' Len gives 0 for Nothing, so a Nothing argument returns "".
        iLen = Len(Source)
        For i = 1 To iLen
            wkstr = Mid(Source, i, 1)
            If i < iLen Then
                wkstrNext = Mid(Source, i + 1, 1)
            Else
                wkstrNext = ""
            End If

            If wkstr = "'" And cmntFlg = 0 And kakkoFlg = 0 Then
                If aposFlg = 0 Then
                    aposFlg = 1
                Else
                    aposFlg = 0
                End If

            End If
            If aposFlg = 0 Then

                If wkstr = "/" And wkstrNext = "*" And cmntFlg = 0 And kakkoFlg = 0 Then
                    kakkoFlg = 1
                End If

                If wkstr = "-" And wkstrNext = "-" And cmntFlg = 0 And kakkoFlg = 0 Then
                    cmntFlg = 1
                End If

            End If

            If cmntFlg = 0 And kakkoFlg = 0 Then
                Select Case wkstr
                    Case vbTab
                        istrGet = istrGet & " "

                    Case Else
                        istrGet = istrGet & wkstr
                End Select
            Else
                If kakkoFlg = 1 And wkstr = "*" And wkstrNext = "/" Then
                    istrGet = istrGet & " "
                    kakkoFlg = 0
                    i = i + 1
                End If


                If cmntFlg = 1 And wkstr = vbCr And wkstrNext = vbLf Then
                    istrGet = istrGet & vbCrLf
                    cmntFlg = 0
                    i = i + 1
                End If

            End If


        Next i

        Return istrGet

    End Function

    ''' <summary>
    ''' Alias of AtSQL_空白置換CRLF; at文言標準化 calls it under this name.
    ''' </summary>
    Public Function atReplaceCRLF(ByVal preSQL As String) As String
        Return AtSQL_空白置換CRLF(preSQL)
    End Function

    ''' <summary>
    ''' Replaces each CR, LF, tab and full-width space with one half-width space, character for
    ''' character, so the length never changes: vbCrLf becomes two spaces, e.g. "a" &amp; vbCrLf
    ''' &amp; "b" gives "a  b". Runs of spaces are not merged here; at文言標準化 does that afterwards.
    ''' </summary>
    Public Function AtSQL_空白置換CRLF(ByVal preSQL As String) As String
        Dim targetstr As String
        Dim wkChr As String
        Dim i As Integer
        Dim iLen As Integer

        Const JSP As String = "　"
        iLen = Len(preSQL)
        targetstr = ""
        For i = 1 To iLen
            wkChr = Mid(preSQL, i, 1)
            Select Case wkChr
                Case vbCr
                    targetstr = targetstr & " "
                Case vbLf
                    targetstr = targetstr & " "
                Case vbTab
                    targetstr = targetstr & " "
                Case JSP
                    targetstr = targetstr & " "
                Case Else
                    targetstr = targetstr & wkChr

            End Select

        Next i

        Return targetstr
    End Function


    ''' <summary>
    ''' Normalises a phrase for comparison: trim, convert hiragana to katakana, then wide forms to
    ''' narrow, turn line breaks, tabs and full-width spaces into spaces, lower-case, collapse space
    ''' runs, map a few symbols to ASCII and trim again. Spaces are only collapsed after every break
    ''' and tab has become a space, which is why the steps run in this order. pSrc must not be
    ''' Nothing, since Trim is called on it directly.
    ''' </summary>
    Public Function at文言標準化(ByVal pSrc As String) As String
        Dim wk As String = ""
        Dim strWk As String = ""
        Dim wkBeforeStr As String = ""
        Dim wkChr As String = ""


        ' 前後トリム、半角・全角、大文字小文字の調整

        wk = pSrc.Trim()

        '半角・全角
        wk = StrConv(wk, VbStrConv.Katakana)
        wk = StrConv(wk, VbStrConv.Narrow)

        '改行CRCL変換、小文字に統一
        wk = atReplaceCRLF(wk)
        wk = LCase(wk)

        '連続スペースかへる

        strWk = ""
        ' wkBeforeStr holds the previous input character, including a skipped space, so only the
        ' first space of each run is kept: "a   b" gives "a b".
        wkBeforeStr = ""
        For i As Integer = 0 To wk.Length - 1
            wkChr = wk.Substring(i, 1)

            If wkChr = " " And wkBeforeStr = " " Then
                Continue For
            End If

            Select Case wkChr
                ' Character map applied after Narrow: the multiplication sign becomes "x",
                ' full-width parentheses become ASCII parentheses and the half-width ideographic
                ' comma becomes ","; every other character passes through.
                Case "×"
                    strWk = strWk & "x"
                Case "（"
                    strWk = strWk & "("
                Case "）"
                    strWk = strWk & ")"
                Case "､"
                    strWk = strWk & ","

                Case Else
                    strWk = strWk & wkChr
            End Select

            wkBeforeStr = wkChr
        Next

        wk = strWk.Trim()

        Return wk

    End Function

    ''' <summary>
    ''' Normalises line ends to CR LF while leaving existing pairs alone: a CR followed by LF, and
    ''' an LF preceded by CR, are copied as they are, while a lone CR or lone LF becomes vbCrLf.
    ''' Neighbours beyond either end are "". Example: "a" &amp; vbLf &amp; "b" &amp; vbCr gives "a"
    ''' &amp; vbCrLf &amp; "b" &amp; vbCrLf.
    ''' </summary>
    Public Function AtSQL_復元CRLF(ByVal preSQL As String) As String
        Dim targetstr As String
        Dim wkChr As String
        Dim wkChrB As String
        Dim wkChrA As String
        Dim i As Integer
        Dim iLen As Integer

        iLen = Len(preSQL)
        targetstr = ""
        For i = 1 To iLen
            wkChr = Mid(preSQL, i, 1)
            If i - 1 > 0 Then
                wkChrB = Mid(preSQL, i - 1, 1)
            Else
                wkChrB = ""
            End If

            If i + 1 <= iLen Then
                wkChrA = Mid(preSQL, i + 1, 1)
            Else
                wkChrA = ""
            End If

            Select Case wkChr
                Case vbCr
                    If wkChrA = vbLf Then
                        targetstr = targetstr & vbCr
                    Else
                        targetstr = targetstr & vbCrLf
                    End If

                Case vbLf
                    If wkChrB = vbCr Then
                        targetstr = targetstr & vbLf
                    Else
                        targetstr = targetstr & vbCrLf
                    End If

                Case Else
                    targetstr = targetstr & wkChr
            End Select

        Next

        Return targetstr
    End Function

    ''' <summary>
    ''' Splits on vbCrLf only, drops every line that AtSQL_KTrim reduces to "", and appends vbCrLf
    ''' after each kept line, so a non-empty result always ends with vbCrLf and an all-blank input
    ''' gives "". Lines separated by a bare LF stay together as one piece.
    ''' </summary>
    Public Function AtSQL_空白行取除(ByVal Sstr As String) As String
        Dim Bstr() As String

        Bstr = Split(Sstr, vbCrLf)
        Dim istrTotal As Integer = UBound(Bstr) + 1
        Dim tfStr As String

        AtSQL_空白行取除 = ""
        For i As Integer = 0 To istrTotal - 1
            tfStr = AtSQL_KTrim(Bstr(i))
            If AtSQL_KTrim(Bstr(i)) = "" Then
            Else
                AtSQL_空白行取除 = AtSQL_空白行取除 & Bstr(i) & vbCrLf
            End If

        Next

        Return AtSQL_空白行取除


    End Function

    Public Function AtSQL_コメント行取除(ByVal Sstr As String) As String
        Dim Bstr() As String

        Bstr = Split(Sstr, vbCrLf)
        Dim istrTotal As Integer = UBound(Bstr) + 1
        Dim tfStr As String

        AtSQL_コメント行取除 = ""
        For i As Integer = 0 To istrTotal - 1
            tfStr = AtSQL_KTrim(Bstr(i))
            If tfStr = "" Then

            Else
                If atStrLeft(tfStr, 2) = "--" Then
                Else
                    AtSQL_コメント行取除 = AtSQL_コメント行取除 & Bstr(i) & vbCrLf
                End If


            End If
        Next

        ' The final line's trailing vbCrLf is removed and the whole result is trimmed with
        ' AtSQL_KTrim, so, unlike AtSQL_空白行取除, the output has no line end after its last line.
        If atStrRight(AtSQL_コメント行取除, 2) = vbCrLf Then
            AtSQL_コメント行取除 = AtSQL_KTrim(atStrRightDell(AtSQL_コメント行取除, 2))
        End If

        Return AtSQL_コメント行取除

    End Function

    ''' <summary>
    ''' エラーメッセージ表示用に SQL文・接続文字列を整形する
    ''' パスワード（PWD=～ / Password=～、大文字小文字は問わない）の値は「****」に伏せる。
    ''' 例) "DSN=A;UID=sa;PWD=abc;" → "DSN=A;UID=sa;PWD=****;"
    ''' </summary>
    Public Function AtSQL_接続文字列表示整形(ByVal pSrc As String) As String
        ' Nothing gives "". The pattern needs a word boundary before the key, so "XPWD=" is not
        ' masked, and it tries quoted and braced values before the unquoted form, so "PWD={a;b}"
        ' is masked through the closing brace instead of stopping at the inner ";". Every match is
        ' replaced, keeping the key and "=" through $1.
        If pSrc Is Nothing Then
            Return ""
        End If

        ' 値は "～" / '～' / {～} の囲みごと、囲み無しは「;」の前まで伏せる。
        Return System.Text.RegularExpressions.Regex.Replace(pSrc, _
                    "(\b(?:PWD|Password)\s*=\s*)(""[^""]*""|'[^']*'|\{[^}]*\}|[^;]*)", _
                    "$1****", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Trim

    End Function

    ''' <summary>
    ''' Splits on every comma, with no quote handling, into the caller's array, which is not
    ''' resized: it must already have one slot per comma plus one, or an index error is thrown.
    ''' Returns the field count; "a,,b" fills "a", "", "b" and returns 3, and an empty string still
    ''' yields one empty field and returns 1.
    ''' </summary>
    Public Function AtSQL_Csvカンマ分解(ByVal SorceString As String, ByRef ansString() As String) As Integer

        Dim wkstr As String
        Dim j As Integer
        Dim iMax As Integer
        Dim iLen As Integer

        wkstr = ""
        SorceString = Trim(SorceString)
        iLen = Len(SorceString)
        j = 0
        ansString(j) = ""
        For i As Integer = 1 To iLen
            wkstr = Mid(SorceString, i, 1)

            If wkstr = "," Then
                j = j + 1
                ansString(j) = ""
            Else
                ansString(j) = ansString(j) & wkstr
            End If

        Next

        iMax = j + 1

        Return iMax

    End Function

    ''' <summary>
    ''' Trims the caller's variable in place through ByRef with the rules of AtSQL_KTrim.
    ''' </summary>
    Public Sub AtTrim(ByRef tmp As String)
        Dim wk As String

        wk = AtSQL_KTrim(tmp)
        tmp = wk

    End Sub

    Public Function AtKTrim(ByVal tmp As String) As String
        Return AtSQL_KTrim(tmp)
    End Function

    Public Function AtSQL_KTrim(ByVal tmp As String) As String

        Dim iLen As Integer
        Dim wkstr As String
        Dim spaceStr As String ' 一般スペース
        Dim hSpaceStr As String ' 全角スペース
        Dim wkPoint1 As Integer
        Dim wkPoint2 As Integer
        Dim tmpTrim As String
        Dim i As Integer


        tmpTrim = Trim(tmp)
        spaceStr = " "
        hSpaceStr = "　"
        iLen = Len(tmpTrim)

        AtSQL_KTrim = ""

        wkPoint1 = 0

        For i = iLen To 1 Step -1
            wkstr = Mid(tmpTrim, i, 1)
            If wkstr <> vbNullChar And wkstr <> vbTab And wkstr <> vbCr And wkstr <> vbLf _
                And wkstr <> spaceStr And wkstr <> hSpaceStr Then
                wkPoint1 = i
                Exit For
            End If

        Next

        ' wkPoint2 starts one past the end but is reset whenever wkPoint1 is non-zero, because a
        ' non-blank character then exists for the forward scan to find.
        wkPoint2 = iLen + 1
        For i = 1 To iLen
            wkstr = Mid(tmpTrim, i, 1)
            If wkstr <> vbNullChar And wkstr <> vbTab And wkstr <> vbCr And wkstr <> vbLf _
                And wkstr <> spaceStr And wkstr <> hSpaceStr Then
                wkPoint2 = i
                Exit For

            End If

        Next


        If wkPoint1 = 0 Then
            AtSQL_KTrim = ""
        Else
            AtSQL_KTrim = Mid(tmpTrim, wkPoint2, wkPoint1 - wkPoint2 + 1)
        End If


    End Function

    ''' <summary>
    ''' Same two-ended scan as AtSQL_KTrim with double and single quotes added to the stripped set,
    ''' so quotes are removed from both ends in any number and any mix together with surrounding
    ''' blanks, e.g. a padded 'abc" gives abc. Quotes inside the text are kept.
    ''' </summary>
    Public Function AtTrimKDCSC(ByVal tmp As String) As String

        Dim iLen As Integer
        Dim wkstr As String
        Dim spaceStr As String ' 一般スペース
        Dim hSpaceStr As String ' 全角スペース

        Dim DC_kome = """"
        Dim SC_kome = "'"

        Dim wkPoint1 As Integer
        Dim wkPoint2 As Integer
        Dim tmpTrim As String
        Dim i As Integer
        tmpTrim = Trim(tmp)
        spaceStr = " "
        hSpaceStr = "　"
        iLen = Len(tmpTrim)

        AtTrimKDCSC = ""

        wkPoint1 = 0

        For i = iLen To 1 Step -1
            wkstr = Mid(tmpTrim, i, 1)
            If wkstr <> vbNullChar And wkstr <> vbTab And wkstr <> vbCr And wkstr <> vbLf _
                And wkstr <> spaceStr And wkstr <> hSpaceStr And wkstr <> DC_kome And wkstr <> SC_kome Then
                wkPoint1 = i
                Exit For
            End If

        Next

        wkPoint2 = iLen + 1
        For i = 1 To iLen
            wkstr = Mid(tmpTrim, i, 1)
            If wkstr <> vbNullChar And wkstr <> vbTab And wkstr <> vbCr And wkstr <> vbLf _
                  And wkstr <> spaceStr And wkstr <> hSpaceStr And wkstr <> DC_kome And wkstr <> SC_kome Then
                wkPoint2 = i
                Exit For

            End If

        Next


        If wkPoint1 = 0 Then
            AtTrimKDCSC = ""
        Else
            AtTrimKDCSC = Mid(tmpTrim, wkPoint2, wkPoint1 - wkPoint2 + 1)
        End If


    End Function


    Public Function AtKTrimR(ByVal wkstr As String) As String
        Return AtSQL_KTrimR(wkstr)
    End Function

    Public Function AtSQL_KTrimR(ByVal wkstr As String) As String

        Dim iLen As Integer
        Dim wkstr2 As String
        Dim spaceStr As String ' 一般スペース
        Dim hSpaceStr As String ' 全角スペース
        Dim wkPoint1 As Integer
        Dim i As Integer
        Dim tmp As String

        tmp = wkstr

        spaceStr = " "
        hSpaceStr = "　"
        iLen = Len(tmp)

        AtSQL_KTrimR = ""

        wkPoint1 = 0

        For i = iLen To 1 Step -1
            wkstr2 = Mid(tmp, i, 1)
            If wkstr2 <> vbNullChar And wkstr2 <> vbTab And wkstr2 <> vbCr And wkstr2 <> vbLf _
                And wkstr2 <> spaceStr And wkstr2 <> hSpaceStr Then
                wkPoint1 = i
                Exit For
            End If

        Next

        If wkPoint1 = 0 Then
            AtSQL_KTrimR = ""
        Else
            AtSQL_KTrimR = Mid(tmp, 1, wkPoint1)
        End If


    End Function

    ''' <summary>
    ''' Scales in Single arithmetic; 10 becomes about 39.37 here, and AtCV_minchTOmm turns 100 into
    ''' about 25.4.
    ''' </summary>
    Public Function AtCV_mmTOminch(ByVal pmm As Single) As Single
        Return pmm * ClsAtCom.cUnit_mmTOminch
    End Function

    Public Function AtCV_minchTOmm(ByVal pminch As Single) As Single
        Return pminch * ClsAtCom.cUnit_minchTOmm
    End Function

    ''' <summary>
    ''' Dispatches on the rounding-mode code: "0", the default, truncates toward zero, "2" rounds
    ''' away from zero, and any other string, including "1" and "", rounds half away from zero. 有効桁数
    ''' counts decimal places and may be negative to round left of the point.
    ''' </summary>
    Public Function at端数調整(ByVal 変換数値 As Decimal, ByVal 有効桁数 As Integer, Optional ByVal p消費税端数処理 As String = "0") As Decimal
        Dim retDecimal As Decimal

        Select Case p消費税端数処理
            Case "0"
                ' 切り捨て
                retDecimal = at切り捨て(変換数値, 有効桁数)
            Case "2"
                ' 切り上げ
                retDecimal = at切り上げ(変換数値, 有効桁数)
            Case Else
                ' 四捨五入（デフォルト）
                retDecimal = at四捨五入(変換数値, 有効桁数)
        End Select

        Return retDecimal

    End Function

    ''' <summary>
    ''' Scales by 10^有効桁数, shifts by 0.5 away from zero and cuts back toward zero, giving
    ''' half-away-from-zero rounding. With 2 places, 1.235 → 123.5 + 0.5 = 124 → 1.24, and -1.235 →
    ''' Ceiling(-124) → -1.24. With -1 places the scale is 0.1, so 125 → Int(13) / 0.1 = 130.
    ''' </summary>
    Public Function at四捨五入(ByVal 変換数値 As Decimal, ByVal 有効桁数 As Integer) As Decimal

        ' 任意の桁数で四捨五入
        ' fn返り値:変換後数値 
        Dim 変換前数値 As Decimal
        Dim dKeta As Decimal
        Dim dResult As Decimal

        変換前数値 = 変換数値

        ' Math.Pow returns a Double that is converted to Decimal; an 有効桁数 of 29 or more is too
        ' large for Decimal and the conversion throws, and smaller values can still overflow in
        ' the multiplication for large inputs.
        dKeta = System.Math.Pow(10, 有効桁数)

        ' Zero takes the second branch, where Ceiling(0 - 0.5) is 0, so zero stays zero.
        If 変換前数値 > 0 Then

            dResult = Int(変換前数値 * dKeta + 0.5) / dKeta

        Else

            dResult = System.Math.Ceiling(変換前数値 * dKeta - 0.5) / dKeta

        End If

        Return dResult

    End Function

    ''' <summary>
    ''' Truncates toward zero at 有効桁数 places: Floor for positives, Ceiling for zero and negatives.
    ''' With 2 places, 1.239 → Floor(123.9) = 123 → 1.23, and -1.239 → Ceiling(-123.9) = -123 →
    ''' -1.23.
    ''' </summary>
    Public Function at切り捨て(ByVal 変換数値 As Decimal, ByVal 有効桁数 As Integer) As Decimal

        '(4)任意の桁数で切り捨て
        ' fn返り値:変換後数値 
        Dim 変換前数値 As Decimal
        Dim dKeta As Decimal
        Dim dResult As Decimal

        変換前数値 = 変換数値

        dKeta = System.Math.Pow(10, 有効桁数)

        If 変換前数値 > 0 Then

            dResult = System.Math.Floor(変換前数値 * dKeta) / dKeta

        Else

            dResult = System.Math.Ceiling(変換前数値 * dKeta) / dKeta

        End If

        Return dResult

    End Function

    ''' <summary>
    ''' Rounds away from zero: Ceiling for positives, Floor otherwise. With 2 places, 1.231 →
    ''' Ceiling(123.1) = 124 → 1.24, and -1.231 → Floor(-123.1) = -124 → -1.24; a value already on
    ''' the grid, such as 1.23, is unchanged.
    ''' </summary>
    Public Function at切り上げ(ByVal 変換数値 As Decimal, ByVal 有効桁数 As Integer) As Decimal

        '(5)任意の桁数で切り上げ
        ' fn返り値:変換後数値 
        Dim 変換前数値 As Decimal
        Dim dKeta As Decimal
        Dim dResult As Decimal

        変換前数値 = 変換数値

        dKeta = System.Math.Pow(10, 有効桁数)

        If 変換前数値 > 0 Then

            dResult = System.Math.Ceiling(変換前数値 * dKeta) / dKeta

        Else

            dResult = System.Math.Floor(変換前数値 * dKeta) / dKeta

        End If

        Return dResult

    End Function

    ''' <summary>
    ''' Counts ordered selections of pN items from pAll, the product pAll × (pAll-1) × … ×
    ''' (pAll-pN+1), accumulated in Double so large results lose precision instead of overflowing
    ''' Integer. Example: (5, 2) gives 5 × 4 = 20, and pN of 0 or less gives 1. When pAll &lt; pN a
    ''' message box is shown and -1 is returned.
    ''' </summary>
    Public Function pPartial(ByVal pAll As Integer, ByVal pN As Integer) As Double
        If pAll < pN Then
            MessageBox.Show("Error on pPartial" & vbCrLf & vbCrLf _
                            & "取り出し数の方が、全体の数よりも多い。" & vbCrLf & vbCrLf _
                            & "全体数=" & pAll & vbCrLf _
                            & "取出数=" & pN _
                            , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If


        Dim pVal As Double = 1
        For i As Integer = 0 To pN - 1
            pVal = pVal * (pAll - i)
        Next

        Return pVal

    End Function

    ''' <summary>
    ''' Uses the MAC address chosen by atGetMaxMacAddress and falls back to
    ''' SystemInformation.ComputerName when that returns "", which covers both no suitable adapter
    ''' and any error while enumerating.
    ''' </summary>
    Public Function GetComputerID() As String
        ' march2016（匿名化対応）用
        '
        ' マックアドレスを用います
        Dim rStr As String = ""

        rStr = atGetMaxMacAddress()
        rStr = rStr.Trim

        If rStr <> "" Then
            Return rStr
        End If

        ' マックアドレス名称で取得失敗
        rStr = SystemInformation.ComputerName
        rStr = rStr.Trim

        Return rStr

    End Function

    ''' <summary>
    ''' Among interfaces whose status is Up, keeps the largest 12-character PhysicalAddress string,
    ''' the form a 6-byte address takes as hex digits without separators; adapters whose address
    ''' string has another length, such as an empty one, are skipped. Taking the maximum makes the
    ''' result independent of the order in which adapters are listed. Any exception yields "".
    ''' </summary>
    Public Function atGetMaxMacAddress() As String

        Dim allMacAddressTemp = ""

        Try

            Dim allNetworkInterfaces As System.Net.NetworkInformation.NetworkInterface() = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()

            Dim thisNetworkInterface As System.Net.NetworkInformation.NetworkInterface

            Dim ThisPhysicalAddress As System.Net.NetworkInformation.PhysicalAddress

            For Each thisNetworkInterface In allNetworkInterfaces
                If thisNetworkInterface.OperationalStatus = System.Net.NetworkInformation.OperationalStatus.Up Then

                    ThisPhysicalAddress = thisNetworkInterface.GetPhysicalAddress()
                    Dim thisMacAddressTemp = ThisPhysicalAddress.ToString
                    If thisMacAddressTemp.Length() = 12 Then

                        ' PhysicalAddress.ToString gives uppercase hex, so comparing equal-length
                        ' strings orders them as the addresses' numeric values.
                        If thisMacAddressTemp > allMacAddressTemp Then
                            allMacAddressTemp = thisMacAddressTemp
                        End If

                    End If

                End If
            Next
            Return allMacAddressTemp

        Catch ex As Exception
            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Splits one CSV line into pAnsArr and returns the field count: type 0 uses Split on p区切文字
    ''' with no quote handling, and any other type goes to the quote-aware atCSV分解_DC; each field
    ''' then has escapes undone by pEscapeType. Nothing returns 0 without touching pAnsArr, and an
    ''' exception shows a message box and returns -1.
    ''' </summary>
    Public Function atCSV分解(ByVal pSrc As String, ByRef pAnsArr() As String, ByVal pCSVType As Integer, ByVal pEscapeType As Integer, Optional ByVal p区切文字 As String = ",") As Integer

        If pSrc Is Nothing Then
            Return 0
        End If

        Try

            Dim rithm As Integer = 0
            If pCSVType = 0 Then
                ' No囲文字
                pAnsArr = Split(pSrc, p区切文字)
                rithm = pAnsArr.Length
            Else
                ' 囲文字あり
                rithm = atCSV分解_DC(pSrc, pAnsArr, pCSVType, p区切文字)
            End If

            ' The count is positive only when pAnsArr has been filled by this call, so 0 for empty
            ' input and -1 for a failure both skip escape restoring.
            If rithm > 0 Then
                atCSV分解Escape戻し(pAnsArr, pEscapeType)
            End If

            Return rithm

        Catch ex As Exception
            MessageBox.Show("Error on atCSV分解" & vbCrLf & vbCrLf _
                            & ex.Message _
                            , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Scans pSrc once with dcFlg marking "inside quotes": a delimiter outside quotes starts a new
    ''' field by growing pAnsArr with ReDim Preserve, a delimiter inside quotes is kept as text, and
    ''' a quote character is copied only as the second of a doubled pair inside quotes. The quote is
    ''' an apostrophe for type 2 and a double quote otherwise. Example: a,"b,""c""",d gives a |
    ''' b,"c" | d and returns 3. Nothing or "" returns 0 without touching pAnsArr.
    ''' </summary>
    Public Function atCSV分解_DC(ByVal pSrc As String, ByRef pAnsArr() As String, Optional ByVal pCSVType As Integer = 1, Optional ByVal p区切文字 As String = ",") As Integer

        If pSrc Is Nothing Then
            Return 0
        End If

        Dim spSep As String = p区切文字
        Dim spKakoMoji As String = """"

        Dim dcFlg As Boolean = False

        Dim i As Integer = 0
        Dim wkStr As String = ""
        Dim wkStrN As String = ""
        Dim wkStrA As String = ""

        Dim j As Integer = 0

        Try

            If pSrc = "" Then
                Return 0
            End If

            If pCSVType = 2 Then
                spKakoMoji = "'"
            Else
                spKakoMoji = """"
            End If

            j = 0
            pAnsArr = New String(0) {}
            pAnsArr(0) = ""
            dcFlg = False
            For i = 0 To pSrc.Length - 1
                Try
                    wkStr = pSrc.Substring(i, 1)
                    If i + 1 <= pSrc.Length - 1 Then
                        wkStrN = pSrc.Substring(i + 1, 1)
                    Else
                        wkStrN = ""
                    End If
                    Select Case wkStr
                        Case spSep
                            If dcFlg = True Then
                                pAnsArr(j) = pAnsArr(j) & wkStr
                            Else
                                j = j + 1
                                ReDim Preserve pAnsArr(j)
                                pAnsArr(j) = ""
                            End If
                        ' An opening quote is recognised anywhere in a field, not only at its
                        ' start, so ab"c,d" becomes the single field abc,d.
                        Case spKakoMoji
                            If dcFlg = True Then
                                ' DC=True　囲文字内の時
                                If wkStrN = spKakoMoji Then
                                    pAnsArr(j) = pAnsArr(j) & wkStr
                                    ' Skipping the second quote of the pair keeps it from being
                                    ' read again as a closing quote.
                                    i = i + 1
                                Else
                                    dcFlg = False
                                End If
                            Else
                                ' DC=False　通常処理の時
                                dcFlg = True
                            End If

                        Case Else
                            pAnsArr(j) = pAnsArr(j) & wkStr
                    End Select
                Catch ex As Exception
                    MsgBox("csv分解失敗 on atCSV分解_DC" & vbCrLf & pSrc & vbCrLf & ex.Message)
                    Return -1
                End Try
            Next
            ' j counts delimiters seen outside quotes, so the field count is j + 1; an unclosed
            ' quote simply runs to the end of the line.
            Return j + 1

        Catch ex As Exception
            MessageBox.Show("Error on atCSV分解_DC" & vbCrLf & vbCrLf _
                            & ex.Message _
                        , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1

        End Try

    End Function

    ''' <summary>
    ''' Removes one pair of surrounding double quotes when the string has at least two characters
    ''' and both ends, as atStrLeft and atStrRight report them, are double quotes; two bare quotes
    ''' become "", a lone quote is returned unchanged, and inner doubled quotes are not collapsed.
    ''' </summary>
    Public Function atTrimDC(ByVal pStr As String) As String

        If pStr Is Nothing Then
            Return ""
        End If

        If pStr.Length > 1 And atStrLeft(pStr, 1) = """" And atStrRight(pStr, 1) = """" Then
            Return pStr.Substring(1, pStr.Length - 2)
        Else
            Return pStr
        End If

    End Function

    Public Sub atCSV囲文字取得(ByVal pCSVType As Integer, ByRef 文字囲文字 As String, ByRef 数値囲文字 As String)

        ' 0 = 囲無し
        ' 1 = 文字囲文字 = ", 数値囲文字 = 無し
        ' 2 = 文字囲文字 = ', 数値囲文字 = 無し
        ' 3 = 文字囲文字 = ", 数値囲文字 = "
        Select Case pCSVType
            Case 0
                文字囲文字 = ""
                数値囲文字 = ""

            Case 1
                文字囲文字 = """"
                数値囲文字 = ""

            Case 2
                文字囲文字 = "'"
                数値囲文字 = ""

            Case 3
                文字囲文字 = """"
                数値囲文字 = """"

            ' Any other type falls back to the same pair as type 1.
            Case Else
                文字囲文字 = """"
                数値囲文字 = ""

        End Select

    End Sub

    ''' <summary>
    ''' Undoes escapes in place on every element by type: 1 uses atEscape戻し標準 with False, 2
    ''' atEscape戻し旧VB, 3 atEscape戻しSumai, and any other type leaves the array unchanged. The first
    ''' failure shows a message and stops the loop, so elements before it are converted and the rest
    ''' are not.
    ''' </summary>
    Public Sub atCSV分解Escape戻し(ByRef pAnsArr() As String, ByVal pEscapeType As Integer)
        Dim i As Integer = 0
        For i = 0 To pAnsArr.Length - 1
            Try

                Select Case pEscapeType
                    Case 1
                        pAnsArr(i) = atEscape戻し標準(pAnsArr(i), False)
                    Case 2
                        pAnsArr(i) = atEscape戻し旧VB(pAnsArr(i))
                    Case 3
                        pAnsArr(i) = atEscape戻しSumai(pAnsArr(i))
                    Case Else
                End Select
            Catch ex As Exception
                MsgBox("エスケープ戻し失敗 on atCSV分解Escape戻し" & vbCrLf & pAnsArr(i) & vbCrLf & ex.Message)
                Exit For

            End Try
        Next


    End Sub

    ''' <summary>
    ''' Chooses the escaping routine by type: 1 standard, 2 旧VB, 3 Sumai, 4 SQL with False, 5 CSV;
    ''' Nothing gives "" and an unknown type returns the text unchanged. atEscape戻し maps the same
    ''' numbers to the routines with matching names.
    ''' </summary>
    Public Function atEscape変換(ByVal pSrc As String, ByVal pEscapeType As Integer) As String

        If pSrc Is Nothing Then
            Return ""
        End If

        Select Case pEscapeType
            Case 1
                Return atEscape変換標準(pSrc)
            Case 2
                Return atEscape変換旧VB(pSrc)
            Case 3
                Return atEscape変換Sumai(pSrc)
            Case 4
                Return atEscape変換SQL(pSrc, False)
            Case 5
                Return atEscape変換CSV(pSrc)
            Case Else
                Return pSrc
        End Select

    End Function

    Public Function atEscape戻し(ByVal pSrc As String, ByVal pEscapeType As Integer) As String

        ' 別コードの旧VBとの互換性維持のため残す2016.7.11
        ' atEscape戻しSQLの方を用いてください。

        If pSrc Is Nothing Then
            Return ""
        End If

        ' Type 9 has no counterpart in atEscape変換; it runs the CSV, 旧VB and standard restores in
        ' turn through atEscape戻しAll.
        Select Case pEscapeType
            Case 1
                Return atEscape戻し標準(pSrc, False)
            Case 2
                Return atEscape戻し旧VB(pSrc)
            Case 3
                Return atEscape戻しSumai(pSrc)
            Case 4
                Return atEscape戻しSQL(pSrc)
            Case 5
                Return atEscape戻しCSV(pSrc)
            Case 9
                ' CSV/旧VB/標準をすべて戻し
                Return atEscape戻しAll(pSrc)
            Case Else
                Return pSrc
        End Select

    End Function

    ''' <summary>
    ''' The nesting fixes the sequence: atEscape戻しCSV runs first, atEscape戻し旧VB on its output, and
    ''' atEscape戻し標準 with False last.
    ''' </summary>
    Public Function atEscape戻しAll(ByVal pSrc As String) As String
        Return atEscape戻し標準(atEscape戻し旧VB(atEscape戻しCSV(pSrc)), False)
    End Function

    ''' <summary>
    ''' Escapes with "^" sequences in a fixed order: "^" itself becomes "^h" first so carets already
    ''' in the text cannot be read as markers added afterwards, and vbCrLf is replaced before lone
    ''' CR and LF so a pair becomes one "^n" rather than "^r^f". Example: "a^b" &amp; vbCrLf &amp;
    ''' "'" gives "a^hb^n^s". The result holds no line breaks, quotes, tabs or commas.
    ''' </summary>
    Public Function atEscape変換標準(ByVal pSrc As String) As String

        If pSrc Is Nothing Then
            Return ""
        End If

        Dim wkstr As String = ""

        wkstr = pSrc
        wkstr = wkstr.Replace("^", "^h")
        wkstr = wkstr.Replace(vbCrLf, "^n")
        wkstr = wkstr.Replace(vbCr, "^r")
        wkstr = wkstr.Replace(vbLf, "^f")
        wkstr = wkstr.Replace("""", "^d")
        wkstr = wkstr.Replace("'", "^s")
        '追加
        wkstr = wkstr.Replace(vbTab, "^t")
        wkstr = wkstr.Replace(",", "^c")

        Return wkstr

    End Function



#Region "SQL文の解析（分割・種別・検査・句の取り出し）"

    ''' <summary>
    ''' 更新系の命令。SQL文の先頭以外にあれば「先頭以外の更新命令」とし、入力値にあれば危険な単語とする。
    ''' </summary>
    Private Shared ReadOnly cSQL更新命令() As String = {"INSERT", "UPDATE", "DELETE", "DROP", "CREATE", "ALTER", "TRUNCATE", _
                                                        "EXEC", "EXECUTE", "CALL", "GRANT", "REVOKE", "MERGE", "RENAME"}

    ''' <summary>
    ''' SQL文の各文字の種別を返す。0=SQL本文, 1=文字列・囲み名の中身, 2=コメント, 3=囲み文字
    ''' 囲みは pQuote（二重にすると中身の pQuote）、"～"、[～]。コメントは「--」から行末と「/* ～ */」。
    ''' </summary>
    Private Function AtSQL_文字種別(ByVal pSrc As String, ByVal pQuote As Char) As Byte()
        ' Scans left to right and each branch consumes a whole comment or enclosed span, so
        ' comment markers are recognised only in body text and quotes inside comments are ignored;
        ' body characters stay at the array's default of 0.
        Dim n As Integer = pSrc.Length
        Dim wKind(n - 1) As Byte
        Dim i As Integer = 0
        Do While i < n
            Dim c As Char = pSrc.Chars(i)
            ' A line comment stops before CR or LF, leaving the line break as body text so the
            ' words on either side stay separated for later steps.
            If c = "-"c AndAlso i + 1 < n AndAlso pSrc.Chars(i + 1) = "-"c Then
                ' 行コメント（改行は本文のまま）
                Do While i < n AndAlso pSrc.Chars(i) <> ControlChars.Cr AndAlso pSrc.Chars(i) <> ControlChars.Lf
                    wKind(i) = 2
                    i += 1
                Loop
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso pSrc.Chars(i + 1) = "*"c Then
                ' 範囲コメント
                wKind(i) = 2
                wKind(i + 1) = 2
                i += 2
                Do While i < n
                    wKind(i) = 2
                    If pSrc.Chars(i) = "*"c AndAlso i + 1 < n AndAlso pSrc.Chars(i + 1) = "/"c Then
                        wKind(i + 1) = 2
                        i += 2
                        Exit Do
                    End If
                    i += 1
                Loop
            ElseIf c = pQuote OrElse c = """"c OrElse c = "["c Then
                ' 文字列・囲み名（閉じが無ければ最後まで）
                Dim wEndPos As Char = If(c = "["c, "]"c, c)
                wKind(i) = 3
                i += 1
                Do While i < n
                    If pSrc.Chars(i) = wEndPos Then
                        If wEndPos <> "]"c AndAlso i + 1 < n AndAlso pSrc.Chars(i + 1) = wEndPos Then
                            wKind(i) = 1
                            wKind(i + 1) = 1
                            i += 2
                            Continue Do
                        End If
                        wKind(i) = 3
                        i += 1
                        Exit Do
                    End If
                    wKind(i) = 1
                    i += 1
                Loop
            Else
                i += 1
            End If
        Loop
        Return wKind
    End Function

    ''' <summary>
    ''' 単語を調べる前の加工。コメントと文字列（pQuote・"～"・[～]）の中身を空白にし、改行・タブ・全角空白も空白にする。
    ''' 囲み文字は残す。文字数は変わらないので、結果の位置は元のSQL文の位置と同じ。pUpperFG = True で大文字にする。
    ''' 例) ("select 'a;b' --x", "'", True) → "SELECT '   '    "
    ''' </summary>
    Public Function AtSQL_単語調査前加工(ByVal pSQL As String, Optional ByVal pQuote As String = "'", Optional ByVal pUpperFG As Boolean = True) As String
        ' Nothing or "" gives "", which every caller here reads as an empty statement.
        If pSQL Is Nothing OrElse pSQL = "" Then Return ""
        ' Only the first character of pQuote is used as the extra quote; double quotes and
        ' brackets are always treated as enclosures.
        If pQuote Is Nothing OrElse pQuote = "" Then pQuote = "'"
        Dim wKind() As Byte = AtSQL_文字種別(pSQL, pQuote.Chars(0))
        Dim wChars() As Char = pSQL.ToCharArray
        For i As Integer = 0 To wChars.Length - 1
            ' Content and comment characters become spaces while enclosure characters (kind 3) are
            ' kept, so 'abc' becomes a quote, three spaces and a quote, and an empty literal still
            ' shows as two quotes; in body text, line breaks, tabs and full-width spaces also
            ' become spaces, keeping the length unchanged.
            Select Case wKind(i)
                Case 1, 2
                    wChars(i) = " "c
                Case 0
                    If wChars(i) = ControlChars.Cr OrElse wChars(i) = ControlChars.Lf OrElse wChars(i) = ControlChars.Tab OrElse wChars(i) = "　"c Then
                        wChars(i) = " "c
                    End If
            End Select
        Next
        Dim wRet As String = New String(wChars)
        If pUpperFG Then
            ' ToUpperInvariant は1文字ずつ変換するので文字数は変わらない。
            wRet = wRet.ToUpperInvariant
        End If
        Return wRet
    End Function

    ''' <summary>
    ''' 加工済みの大文字SQL文で、pStart 以降の最初の単語を返す（開き括弧は飛ばす）。pPos にその位置。無ければ ""。
    ''' </summary>
    Private Function AtSQL_先頭単語(ByVal pWords As String, ByVal pStart As Integer, ByRef pPos As Integer) As String
        ' pPos is set to -1 first so it stays -1 whenever "" is returned. \G anchors the match at
        ' pStart, so only spaces and opening parentheses are skipped, and pStart on ")", "," or
        ' ";" gives "". Example: "  (SELECT A" from 0 gives "SELECT" with pPos 3. A word ends only
        ' at whitespace, a parenthesis, comma or semicolon, so it may contain dots or quotes, as
        ' in "DBO.T".
        pPos = -1
        If pStart >= pWords.Length Then Return ""
        Dim m As System.Text.RegularExpressions.Match = New System.Text.RegularExpressions.Regex("\G[\s(]*([^\s(),;]+)").Match(pWords, pStart)
        If Not m.Success Then Return ""
        pPos = m.Groups(1).Index
        Return m.Groups(1).Value
    End Function

    ''' <summary>
    ''' 加工済みの大文字SQL文で、pStart 以降にある単語 pWord（空白は1個以上の空白に一致）の位置。無ければ -1。
    ''' pTopOnly = True なら括弧の外（副問合せ以外）だけを探す。
    ''' </summary>
    Private Function AtSQL_単語位置(ByVal pWords As String, ByVal pWord As String, Optional ByVal pStart As Integer = 0, Optional ByVal pTopOnly As Boolean = True) As Integer
        ' A negative start is clamped to 0.
        If pStart < 0 Then pStart = 0
        If pStart >= pWords.Length Then Return -1
        ' Multi-word keys are split on spaces and rejoined with \s+, so "ORDER BY" also matches
        ' "ORDER   BY"; each part is escaped so its symbols match literally.
        Dim wParts() As String = pWord.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        For p As Integer = 0 To wParts.Length - 1
            wParts(p) = System.Text.RegularExpressions.Regex.Escape(wParts(p))
        Next
        ' The lookarounds treat letters, digits, _, $, # and @ as word characters, so "UPDATE"
        ' does not match inside "UPDATED_AT" or "@UPDATE"; in .NET \w also covers non-ASCII
        ' letters, so an adjacent Japanese character blocks a match too.
        Dim wRx As New System.Text.RegularExpressions.Regex("(?<![\w$#@])" & String.Join("\s+", wParts) & "(?![\w$#@])")
        Dim m As System.Text.RegularExpressions.Match = wRx.Match(pWords, pStart)
        Do While m.Success
            If Not pTopOnly Then Return m.Index
            ' Depth is counted from the start of the whole string, not from pStart, by balancing (
            ' and ) before the match, and depth 0 or below means outside every parenthesis.
            ' Example: in "SELECT * FROM (SELECT X FROM T) A", searching FROM from 10 meets only
            ' the inner FROM at depth 1 and returns -1. In the blanked text callers pass,
            ' parentheses inside strings and comments no longer count.
            Dim wDepth As Integer = 0
            For i As Integer = 0 To m.Index - 1
                If pWords.Chars(i) = "("c Then wDepth += 1
                If pWords.Chars(i) = ")"c Then wDepth -= 1
            Next
            If wDepth <= 0 Then Return m.Index
            m = m.NextMatch
        Loop
        Return -1
    End Function

    ''' <summary>
    ''' 加工済みの大文字SQL文で、pStart 以降の Where 句の終わり（GROUP BY / HAVING / ORDER BY / UNION / ; の位置、無ければ文字数）
    ''' </summary>
    Private Function AtSQL_句終了位置(ByVal pWords As String, ByVal pStart As Integer) As Integer
        ' Starts from the full length and keeps the smallest position among the clause enders, so
        ' the clause stops at whichever comes first; in "SELECT A FROM T WHERE X=1 ORDER BY A" the
        ' result is the index of ORDER. Keywords are searched outside parentheses only, while ";"
        ' is found by IndexOf, relying on semicolons inside strings and comments already being
        ' blanked.
        Dim wEndPos As Integer = pWords.Length
        For Each w As String In New String() {"GROUP BY", "HAVING", "ORDER BY", "UNION", ";"}
            Dim p As Integer
            If w = ";" Then
                p = pWords.IndexOf(";"c, Math.Max(pStart, 0))
            Else
                p = AtSQL_単語位置(pWords, w, pStart)
            End If
            If p >= 0 AndAlso p < wEndPos Then wEndPos = p
        Next
        Return wEndPos
    End Function

    ''' <summary>
    ''' SQL文を区切り文字（通常「;」）で分割する。文字列（'～' "～" [～]）とコメントの中の区切り文字では分割しない。
    ''' 各SQL文の前後の空白・改行は取り除き、空白やコメントしか無い部分は数えない。
    ''' pArr に分割したSQL文、pCnt にその数を返す（戻り値も同じ数）。
    ''' 例) "update a set x=';';" &amp; vbCrLf &amp; "-- 注;" &amp; vbCrLf &amp; "delete from b;" → {"update a set x=';'", "-- 注;" &amp; vbCrLf &amp; "delete from b"}
    ''' </summary>
    Public Function AtSQL_分割(ByVal pSQL As String, ByVal p区切 As String, ByRef pArr() As String, ByRef pCnt As Integer) As Integer
        ' pArr and pCnt are reset before any check, so Nothing or "" input leaves an empty array
        ' and a count of 0.
        Dim wList As New List(Of String)
        pArr = New String() {}
        pCnt = 0
        If pSQL Is Nothing OrElse pSQL = "" Then Return 0
        If p区切 Is Nothing OrElse p区切 = "" Then p区切 = ";"

        ' Kinds come from the raw text, so a cut happens only where the delimiter's first
        ' character is body text; delimiters inside quotes, brackets or comments are kept.
        Dim wKind() As Byte = AtSQL_文字種別(pSQL, "'"c)
        Dim wStart As Integer = 0
        Dim i As Integer = 0
        ' The loop runs one step past the end so the last piece is flushed at i = Length; AndAlso
        ' short-circuits so wKind(i) is never read at that index.
        Do While i <= pSQL.Length
            Dim wCut As Boolean = (i = pSQL.Length)
            If Not wCut AndAlso wKind(i) = 0 AndAlso String.CompareOrdinal(pSQL, i, p区切, 0, p区切.Length) = 0 Then
                wCut = True
            End If
            If wCut Then
                Dim wPiece As String = pSQL.Substring(wStart, i - wStart)
                ' A piece counts only if something besides whitespace and comments remains after
                ' blanking (enclosure quotes remain, so even '' counts); kept pieces are trimmed
                ' with AtSQL_KTrim but keep their comments, as in the "-- 注;" example.
                If AtSQL_単語調査前加工(wPiece, "'", False).Trim <> "" Then
                    wList.Add(AtSQL_KTrim(wPiece))
                End If
                i += p区切.Length
                wStart = i
            Else
                i += 1
            End If
        Loop

        pArr = wList.ToArray
        pCnt = pArr.Length
        Return pCnt
    End Function

    ''' <summary>
    ''' SQL文の種別（cSQL文種別～）を先頭の命令で判定する。コメントと文字列の中は見ない。
    ''' SELECT(WITH)=1（括弧の外に INTO があれば into=2）, CREATE=3, INSERT=4, UPDATE=5, DELETE=6, TRUNCATE=7, DROP=8,
    ''' EXEC/EXECUTE/CALL=9（sp_rename=10, sp_detach_db=11, その他の sp_～=99）, ALTER 等その他の更新命令=99,
    ''' 空（コメントのみを含む）=0, それ以外（$(～) のコマンド等）=999
    ''' </summary>
    Public Function AtSQL_SQL文種別(ByVal pSQL As String) As Integer
        ' Works on the blanked, upper-cased copy, so a keyword inside a string or comment never
        ' decides the kind; an all-blank copy maps to cSQL文種別無効.
        Dim wWords As String = AtSQL_単語調査前加工(pSQL, "'", True)
        If wWords.Trim = "" Then Return cSQL文種別無効
        ' A leading "$(" maps to cSQL文種別other before any keyword is looked at.
        If wWords.TrimStart.StartsWith("$(") Then Return cSQL文種別other

        Dim wPos As Integer
        Dim wHead As String = AtSQL_先頭単語(wWords, 0, wPos)
        Select Case wHead
            Case ""
                Return cSQL文種別無効
            Case "SELECT", "WITH"
                ' INTO is searched after the head word and only outside parentheses, so "SELECT A
                ' INTO T2 FROM T" is classed as into, while an INTO inside a subquery is not.
                If AtSQL_単語位置(wWords, "INTO", wPos) >= 0 Then Return cSQL文種別into
                Return cSQL文種別Select
            Case "CREATE"
                Return cSQL文種別CREATE
            Case "INSERT"
                Return cSQL文種別INSERT
            Case "UPDATE"
                Return cSQL文種別UPDATE
            Case "DELETE"
                Return cSQL文種別DELETE
            Case "TRUNCATE"
                Return cSQL文種別TRUNCATE
            Case "DROP"
                Return cSQL文種別DROP
            Case "EXEC", "EXECUTE", "CALL"
                ' 実行するプロシージャ名で分ける
                Dim wPos2 As Integer
                ' The kind follows the word after EXEC, EXECUTE or CALL: SP_RENAME and
                ' SP_DETACH_DB have their own kinds, other names starting with SP_ map to
                ' cSQL文種別SP_その他命令, and anything else to cSQL文種別EXECUTE; "exec sp_who" therefore
                ' gives cSQL文種別SP_その他命令.
                Select Case AtSQL_先頭単語(wWords, wPos + wHead.Length, wPos2)
                    Case "SP_RENAME"
                        Return cSQL文種別SP_RENAME
                    Case "SP_DETACH_DB"
                        Return cSQL文種別SP_DETACH_DB
                    Case Else
                        If AtSQL_先頭単語(wWords, wPos + wHead.Length, wPos2).StartsWith("SP_") Then Return cSQL文種別SP_その他命令
                        Return cSQL文種別EXECUTE
                End Select
            Case "SP_RENAME"
                Return cSQL文種別SP_RENAME
            Case "SP_DETACH_DB"
                Return cSQL文種別SP_DETACH_DB
            Case Else
                ' Of the verbs in cSQL更新命令, only ALTER, GRANT, REVOKE, MERGE and RENAME reach
                ' here, and they share cSQL文種別SP_その他命令 with bare sp_ names; every other head word,
                ' such as SET or DECLARE, is cSQL文種別other.
                If wHead.StartsWith("SP_") OrElse Array.IndexOf(cSQL更新命令, wHead) >= 0 Then Return cSQL文種別SP_その他命令
                Return cSQL文種別other
        End Select
    End Function

    ''' <summary>
    ''' SQL文の安全性を調べる（コメントと文字列の中は見ない）。
    ''' 戻り値      : 更新命令（INSERT/UPDATE/DELETE/DROP/CREATE/ALTER/TRUNCATE/EXEC 等）がどこかにあれば 1、無ければ 0
    '''               （SELECT ～ INTO は 0。出力先の確認は呼び元で行う）
    ''' pSQL文種別  : AtSQL_SQL文種別 の値
    ''' p先頭命令FG : 先頭が SQL の命令として判定できた（種別が 0 と 999 以外）
    ''' pWhereFG    : WHERE を使っている
    ''' p先頭以外更新FG : 先頭以外に更新命令がある（副問合せ・後続の文など）
    ''' p複文FG     : 「;」の後に別のSQL文が続く
    ''' p理由       : 危険・更新と判定した理由（無ければ ""）
    ''' </summary>
    Public Function AtSQL_SQL文検査(ByVal pSQL As String, ByRef pSQL文種別 As Integer, ByRef p先頭命令FG As Boolean, ByRef pWhereFG As Boolean, _
                                   ByRef p先頭以外更新FG As Boolean, ByRef p複文FG As Boolean, ByRef p理由 As String) As Integer
        Dim wRet As Integer = 0
        ' All ByRef outputs are set first so they are defined even when the blank check below
        ' returns early.
        pSQL文種別 = AtSQL_SQL文種別(pSQL)
        p先頭命令FG = (pSQL文種別 <> cSQL文種別無効 AndAlso pSQL文種別 <> cSQL文種別other)
        pWhereFG = False
        p先頭以外更新FG = False
        p複文FG = False
        p理由 = ""

        Dim wWords As String = AtSQL_単語調査前加工(pSQL, "'", True)
        If wWords.Trim = "" Then Return 0
        Dim wHeadPos As Integer
        Dim wHead As String = AtSQL_先頭単語(wWords, 0, wHeadPos)

        ' WHERE is searched at any depth, so a WHERE that appears only in a subquery still sets
        ' pWhereFG.
        pWhereFG = (AtSQL_単語位置(wWords, "WHERE", 0, False) >= 0)

        ' 更新命令
        If pSQL文種別 >= cSQL文種別CREATE AndAlso pSQL文種別 <> cSQL文種別other Then
            wRet = 1
            p理由 = "更新命令(" & wHead & ")"
        End If
        ' Each verb is searched at every depth; the occurrence at the head position is skipped,
        ' and the first other occurrence sets the flags and adds one reason per verb. Example:
        ' "SELECT * FROM T; DELETE FROM T" finds DELETE at 17, not at the head, so 1 is returned
        ' and the reason names DELETE.
        For Each w As String In cSQL更新命令
            Dim p As Integer = AtSQL_単語位置(wWords, w, 0, False)
            Do While p >= 0
                If p <> wHeadPos Then
                    wRet = 1
                    p先頭以外更新FG = True
                    p理由 &= If(p理由 = "", "", " ") & "先頭以外の更新命令(" & w & ")"
                    Exit Do
                End If
                ' The search resumes just past the occurrence that was skipped.
                p = AtSQL_単語位置(wWords, w, p + w.Length, False)
            Loop
        Next

        ' 複文（最後の「;」の後が空なら複文ではない）
        Dim wSemi As Integer = wWords.IndexOf(";"c)
        If wSemi >= 0 AndAlso wWords.Substring(wSemi + 1).Replace(";", " ").Trim <> "" Then
            p複文FG = True
            p理由 &= If(p理由 = "", "", " ") & "複文(;の後にSQL文)"
        End If

        Return wRet
    End Function

    ''' <summary>
    ''' SELECT 文（更新命令・複文を含まない）なら 1、それ以外は 0。pTable に From 句の最初のテーブル名を返す。
    ''' </summary>
    Public Function AtSQL_Select文判定(ByVal pSQL As String, ByRef pTable As String) As Integer
        ' Accepts only the plain SELECT kind; into, any update verb anywhere, or a second
        ' statement gives 0 and leaves pTable as "". Otherwise pTable is the bare name from
        ' AtSQL_テーブル名取出, with no enclosure added.
        Dim wKind As Integer
        Dim wHeadFG, wWhereFG, wInnerFG, wMultiFG As Boolean
        Dim wReason As String = ""
        pTable = ""
        Dim wUpdate As Integer = AtSQL_SQL文検査(pSQL, wKind, wHeadFG, wWhereFG, wInnerFG, wMultiFG, wReason)
        If wKind <> cSQL文種別Select OrElse wUpdate <> 0 OrElse wMultiFG Then Return 0
        pTable = AtSQL_テーブル名取出(pSQL)
        Return 1
    End Function

    ''' <summary>
    ''' 入力値に SQL インジェクションの危険がある単語（更新命令、;、--、/*、*/）が含まれていれば True。
    ''' 単語は大文字小文字を区別せず、単語単位で調べる。p危険単語 に最初に見つかった単語を返す。
    ''' </summary>
    Public Function AtSQL_危険単語検査(ByVal pSrc As String, ByRef p危険単語 As String) As Boolean
        ' Punctuation markers are tested first by an ordinal search of the raw upper-cased input,
        ' so they are caught even inside quotes; verbs are then matched as whole words at any
        ' depth. The reported word is the first hit in this check order, not in the text: "x;
        ' drop" reports ";".
        p危険単語 = ""
        If pSrc Is Nothing OrElse pSrc.Trim = "" Then Return False
        Dim wUp As String = pSrc.ToUpperInvariant
        For Each w As String In New String() {";", "--", "/*", "*/"}
            If wUp.IndexOf(w, StringComparison.Ordinal) >= 0 Then
                p危険単語 = w
                Return True
            End If
        Next
        For Each w As String In cSQL更新命令
            If AtSQL_単語位置(wUp, w, 0, False) >= 0 Then
                p危険単語 = w
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' SELECT 文を Select 句・From 句・Where 句に分ける（各句のキーワードは含めない）。
    ''' Where 句は GROUP BY / HAVING / ORDER BY / UNION / ; の前まで。
    ''' SELECT で始まらない文は、WHERE で始まればその条件を、それ以外は全体を条件として pWhere に返す。
    ''' 例) "select a from T where x=1 order by a" → "a", "T", "x=1"
    ''' </summary>
    Public Sub AtSQL_Select文分解(ByVal pSQL As String, ByRef pSelect As String, ByRef pFrom As String, ByRef pWhere As String)
        ' Outputs are cleared first so every early exit leaves three empty strings.
        pSelect = ""
        pFrom = ""
        pWhere = ""
        If pSQL Is Nothing Then Exit Sub
        Dim wWords As String = AtSQL_単語調査前加工(pSQL, "'", True)
        Dim wPos As Integer
        Dim wHead As String = AtSQL_先頭単語(wWords, 0, wPos)
        If wHead = "" Then Exit Sub

        ' Positions come from the blanked copy but cut pSQL directly, which works because blanking
        ' never changes length; the offsets 6, 4 and 5 below are the lengths of SELECT, FROM and
        ' WHERE, so the keywords are left out.
        Dim wEndPos As Integer = AtSQL_句終了位置(wWords, wPos)
        Dim wBody As Integer = wPos
        Dim wFromPos As Integer = -1
        Dim wWherePos As Integer = -1
        ' Trace of "select a from T where x=1 order by a": head SELECT at 0, body from 6, FROM at
        ' 9, WHERE at 16, clause end at ORDER (26), giving "a", "T" and "x=1" after AtSQL_KTrim.
        Select Case wHead
            Case "SELECT"
                wBody = wPos + 6
                wFromPos = AtSQL_単語位置(wWords, "FROM", wBody)
                ' A FROM beyond the clause end is ignored, so "select 1 union select a from T"
                ' gives pSelect "1" and no From part.
                If wFromPos > wEndPos Then wFromPos = -1
            Case "FROM"
                wFromPos = wPos
                wBody = wPos
            Case "WHERE"
                wWherePos = wPos
        End Select
        If wHead <> "WHERE" Then
            ' WHERE is searched after the FROM keyword when there is one, otherwise after the body
            ' start.
            wWherePos = AtSQL_単語位置(wWords, "WHERE", If(wFromPos >= 0, wFromPos + 4, wBody))
            If wWherePos > wEndPos Then wWherePos = -1
        End If

        Dim wSelEnd As Integer = If(wFromPos >= 0, wFromPos, If(wWherePos >= 0, wWherePos, wEndPos))
        If wHead = "SELECT" Then
            pSelect = AtSQL_KTrim(pSQL.Substring(wBody, Math.Max(wSelEnd - wBody, 0)))
        End If
        If wFromPos >= 0 Then
            Dim wFromEnd As Integer = If(wWherePos >= 0, wWherePos, wEndPos)
            pFrom = AtSQL_KTrim(pSQL.Substring(wFromPos + 4, Math.Max(wFromEnd - wFromPos - 4, 0)))
        End If
        ' Heads other than SELECT and FROM, with no WHERE keyword, are taken as a bare condition
        ' up to the clause end, so "x=1 order by a" gives pWhere "x=1".
        If wWherePos >= 0 Then
            pWhere = AtSQL_KTrim(pSQL.Substring(wWherePos + 5, Math.Max(wEndPos - wWherePos - 5, 0)))
        ElseIf wHead <> "SELECT" AndAlso wHead <> "FROM" Then
            ' 条件だけの文字列
            pWhere = AtSQL_KTrim(pSQL.Substring(0, wEndPos))
        End If
    End Sub

    ''' <summary>
    ''' 条件から「where ～」の句を作る。空なら ""。先頭の WHERE は重ねず、先頭に残った AND / OR は取り除く。
    ''' ORDER BY / GROUP BY で始まる場合はそのまま返す。
    ''' 例) "x=1" → "where x=1"、"Where x=1" → "where x=1"、" and x=1" → "where x=1"
    ''' </summary>
    Public Function AtSQL_Where句作成(ByVal pWhere As String) As String
        ' Nothing gives "". The loop removes one leading WHERE, AND or OR per pass and trims
        ' again, so " and where x=1" becomes "where x=1" after two passes.
        If pWhere Is Nothing Then Return ""
        Dim w As String = AtSQL_KTrim(pWhere)
        Do
            If w = "" Then Return ""
            Dim wWords As String = AtSQL_単語調査前加工(w, "'", True)
            Dim wPos As Integer
            Select Case AtSQL_先頭単語(wWords, 0, wPos)
                Case "WHERE", "AND", "OR"
                    ' A keyword found only after skipped opening parentheses is part of the
                    ' condition and stays, so "(and x)" becomes "where (and x)".
                    If wPos <> 0 Then Exit Do
                    w = AtSQL_KTrim(w.Substring(AtSQL_先頭単語(wWords, 0, wPos).Length))
                ' Returned as given with no "where" added; head words are whole tokens, so
                ' "orders.id=1" is not taken as ORDER.
                Case "ORDER", "GROUP"
                    Return w
                Case Else
                    Exit Do
            End Select
        Loop
        Return "where " & w
    End Function

    ''' <summary>
    ''' 読込用のSQL文を補う。SELECT（WITH）文はそのまま、空なら「select * from テーブル」、
    ''' WHERE / ORDER BY / GROUP BY で始まる句や条件だけなら「select * from テーブル」に続けて返す。
    ''' 例) ("LotNo='1'", "ApBar_001") → "select * from ApBar_001 where LotNo='1'"
    ''' </summary>
    Public Function AtSQL_Select文補完(ByVal pSQL As String, ByVal pTable As String) As String
        ' Nothing is read as "" for both arguments, so an empty query yields "select * from "
        ' followed by the trimmed table name.
        Dim w As String = If(pSQL Is Nothing, "", AtSQL_KTrim(pSQL))
        If pTable Is Nothing Then pTable = ""
        If w = "" Then Return "select * from " & pTable.Trim
        Dim wPos As Integer
        ' The head word of the blanked copy decides: SELECT or WITH is returned as is, FROM gets
        ' "select * " in front, a WHERE, ORDER or GROUP clause is appended after the table, and
        ' anything else goes through AtSQL_Where句作成 first, so ("and x=1", "T") gives "select *
        ' from T where x=1".
        Select Case AtSQL_先頭単語(AtSQL_単語調査前加工(w, "'", True), 0, wPos)
            Case "SELECT", "WITH"
                Return w
            Case "FROM"
                Return "select * " & w
            Case "WHERE", "ORDER", "GROUP"
                Return "select * from " & pTable.Trim & " " & w
            Case Else
                Return "select * from " & pTable.Trim & " " & AtSQL_Where句作成(w)
        End Select
    End Function

    ''' <summary>
    ''' SQL文を1行にする。コメントを取り除き、改行・タブ・連続する空白を1個の空白にし（文字列の中はそのまま）、
    ''' 前後の空白と最後の「;」を取り除く。
    ''' 例) "select a," &amp; vbCrLf &amp; "  b -- 注" &amp; vbCrLf &amp; "from T;" → "select a, b from T"
    ''' </summary>
    Public Function AtSQL_一行化(ByVal pSQL As String) As String
        ' Nothing or "" gives "".
        If pSQL Is Nothing OrElse pSQL = "" Then Return ""
        Dim wKind() As Byte = AtSQL_文字種別(pSQL, "'"c)
        Dim sb As New System.Text.StringBuilder(pSQL.Length)
        Dim wSpace As Boolean = False
        For i As Integer = 0 To pSQL.Length - 1
            Dim c As Char = pSQL.Chars(i)
            ' String content and enclosures are copied verbatim, line breaks included; whitespace,
            ' full-width spaces and comment characters share the wSpace flag, so any mixed run of
            ' them becomes one space: "a --x" & vbCrLf & "  b" gives "a b".
            If wKind(i) = 1 OrElse wKind(i) = 3 Then
                sb.Append(c)
                wSpace = False
            ElseIf wKind(i) = 2 OrElse Char.IsWhiteSpace(c) OrElse c = "　"c Then
                If Not wSpace Then sb.Append(" "c)
                wSpace = True
            Else
                sb.Append(c)
                wSpace = False
            End If
        Next
        Dim w As String = sb.ToString.Trim
        ' Trailing semicolons are removed one at a time with TrimEnd in between, so "a ; ;" ends
        ' as "a".
        Do While w.EndsWith(";")
            w = w.Substring(0, w.Length - 1).TrimEnd
        Loop
        Return w
    End Function

    ''' <summary>
    ''' SQL文の対象テーブル名を取り出す（INSERT は INTO の後、UPDATE は命令の後、CREATE/DROP/TRUNCATE は TABLE の後、
    ''' それ以外は括弧の外の最初の FROM の後）。[～] "～" `～` の囲みは外し、「所有者.テーブル」はテーブルの部分だけ。
    ''' 見つからない・副問合せなら ""。
    ''' pDB種類 を指定すると、その DB の囲みを付けて返す（ACCESS/SQLSERVER/EXCEL=[～], MYSQL=`～`, その他="～"）。
    ''' 例) ("select * from dbo.[売上 明細] where x=1", "") → "売上 明細"、("select * from T", "ACCESS") → "[T]"
    ''' </summary>
    Public Function AtSQL_テーブル名取出(ByVal pSQL As String, Optional ByVal pDB種類 As String = "") As String
        If pSQL Is Nothing Then Return ""
        Dim wWords As String = AtSQL_単語調査前加工(pSQL, "'", True)
        Dim wPos As Integer
        Dim wHead As String = AtSQL_先頭単語(wWords, 0, wPos)
        If wHead = "" Then Return ""

        ' wAfter is the index just past the keyword before the name: 4 past INTO or FROM, 5 past
        ' TABLE, 6 past UPDATE itself.
        Dim wAfter As Integer = -1
        Dim p As Integer
        Select Case wHead
            Case "INSERT"
                p = AtSQL_単語位置(wWords, "INTO", wPos)
                If p >= 0 Then wAfter = p + 4
            Case "UPDATE"
                wAfter = wPos + 6
            Case "CREATE", "DROP", "TRUNCATE", "ALTER"
                p = AtSQL_単語位置(wWords, "TABLE", wPos)
                If p >= 0 Then wAfter = p + 5
        End Select
        ' Heads without their own rule, and INSERT, CREATE, DROP, TRUNCATE or ALTER forms where
        ' INTO or TABLE was not found, fall back to the first FROM outside parentheses after the
        ' head, so "DELETE FROM T" yields T.
        If wAfter < 0 Then
            p = AtSQL_単語位置(wWords, "FROM", wPos)
            If p >= 0 Then wAfter = p + 4
        End If
        If wAfter < 0 Then Return ""

        ' 名前の読み取り
        Dim n As Integer = pSQL.Length
        Dim i As Integer = wAfter
        ' Spaces are skipped in the blanked copy rather than in pSQL, so comments and line breaks
        ' between the keyword and the name are passed over as well.
        Do While i < n AndAlso wWords.Chars(i) = " "c
            i += 1
        Loop
        Dim wName As String = ""
        Do While i < n
            Dim c As Char = pSQL.Chars(i)
            Dim e As Integer
            ' A [, " or ` opens an enclosed segment read to its closing character, or to the end
            ' when unclosed; a plain segment runs until whitespace, a full-width space or one of (
            ' ) , ; . so a subquery's "(" leaves the name empty and "" is returned.
            If c = "["c OrElse c = """"c OrElse c = "`"c Then
                e = pSQL.IndexOf(If(c = "["c, "]"c, c), i + 1)
                If e < 0 Then e = n
                wName = pSQL.Substring(i + 1, e - i - 1)
                i = e + 1
            Else
                e = i
                Do While e < n AndAlso Not (Char.IsWhiteSpace(pSQL.Chars(e)) OrElse pSQL.Chars(e) = "　"c OrElse "(),;.".IndexOf(pSQL.Chars(e)) >= 0)
                    e += 1
                Loop
                wName = pSQL.Substring(i, e - i)
                i = e
            End If
            ' 「所有者.テーブル」の次の部分へ
            If i < n AndAlso pSQL.Chars(i) = "."c Then
                i += 1
            Else
                Exit Do
            End If
        Loop
        wName = wName.Trim
        If wName = "" Then Return ""

        If pDB種類 Is Nothing Then pDB種類 = ""
        ' The DB kind is compared trimmed and upper-cased; "" returns the bare name, and any
        ' unlisted kind gets double quotes.
        Select Case pDB種類.Trim.ToUpper
            Case ""
                Return wName
            Case "ACCESS", "SQLSERVER", "SQL SERVER", "SQLCE", "EXCEL", "XLS"
                Return "[" & wName & "]"
            Case "MYSQL"
                Return "`" & wName & "`"
            Case Else
                Return """" & wName & """"
        End Select
    End Function

    ''' <summary>
    ''' SQL文から出力ファイル名（拡張子無し）を作る。対象テーブル名が取れればそれを、取れなければ1行にした文を使い、
    ''' ファイル名に使えない文字（\ / : * ? " &lt; &gt; | と「、」「,」「;」、制御文字）を取り除く。100文字まで。
    ''' 例) "select * from [売上] where x=1" → "売上"
    ''' </summary>
    Public Function AtSQL_ファイル名作成(ByVal pSQL As String) As String
        ' Falls back to the one-line statement when no table name is found, so "exec p 1" gives
        ' "exec p 1".
        Dim w As String = AtSQL_テーブル名取出(pSQL)
        If w = "" Then w = AtSQL_一行化(pSQL)
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In w
            ' Characters below U+0020 and the listed symbols, including the ideographic and
            ' full-width commas, are dropped rather than replaced, so "a;b" becomes "ab"; blank
            ' input ends as "".
            If AscW(c) < 32 OrElse "\/:*?""<>|、，,;".IndexOf(c) >= 0 Then Continue For
            sb.Append(c)
        Next
        w = sb.ToString.Trim
        If w.Length > 100 Then w = w.Substring(0, 100).Trim
        Return w
    End Function

#End Region

#Region "接続文字列（ラベル・DB区分・日付値）"

    ''' <summary>
    ''' 「ラベル::接続文字列」の区切り（cラベル区切）の位置。ラベルが無ければ -1。
    ''' 区切りの後が空か「キー=」で始まる場合だけラベルとみなす（SQL文中の「a::int」などは区切りではない）。
    ''' </summary>
    Private Function AtSQL_ラベル区切位置(ByVal pSrc As String) As Integer
        ' Nothing or text without the separator gives -1; only the first occurrence of cラベル区切 is
        ' examined.
        If pSrc Is Nothing Then Return -1
        Dim wPos As Integer = pSrc.IndexOf(cラベル区切, StringComparison.Ordinal)
        If wPos < 0 Then Return -1
        Dim wRight As String = pSrc.Substring(wPos + cラベル区切.Length).Trim
        ' The right side must be empty or start with a key name (an ASCII letter, then letters,
        ' digits or _) followed by optional spaces and "="; in "select a::int from t" the right
        ' side "int from t" has no "=" after its first word, so no label is found.
        If wRight = "" OrElse System.Text.RegularExpressions.Regex.IsMatch(wRight, "^[A-Za-z][A-Za-z0-9_]*\s*=") Then
            Return wPos
        End If
        Return -1
    End Function

    ''' <summary>
    ''' 「ラベル::接続文字列」から接続文字列を取り出す（ラベルが無ければ全体）。前後の空白は取り除く。
    ''' 例) "本番::DSN=A;UID=u" → "DSN=A;UID=u"、"DSN=A" → "DSN=A"
    ''' </summary>
    Public Function AtSQL_接続文字列取出(ByVal pSrc As String) As String
        If pSrc Is Nothing Then Return ""
        Dim wPos As Integer = AtSQL_ラベル区切位置(pSrc)
        ' Without a label the whole text is returned, trimmed.
        If wPos < 0 Then Return pSrc.Trim
        Return pSrc.Substring(wPos + cラベル区切.Length).Trim
    End Function

    ''' <summary>
    ''' 「ラベル::接続文字列」からラベルを取り出す（ラベルが無ければ ""）。
    ''' 例) "本番::DSN=A" → "本番"
    ''' </summary>
    Public Function AtSQL_接続ラベル取出(ByVal pSrc As String) As String
        ' AtSQL_ラベル区切位置 returns -1 for Nothing, so Substring is only reached with a real separator
        ' position.
        Dim wPos As Integer = AtSQL_ラベル区切位置(pSrc)
        If wPos < 0 Then Return ""
        Return pSrc.Substring(0, wPos).Trim
    End Function

    ''' <summary>
    ''' 接続のラベルとして使えるように整える。「:」は全角「：」に（「::」の区切りと紛れないように）、
    ''' 設定の区切り「^|」は「|」に、改行・タブは空白にし、前後の空白を取り除く。
    ''' 例) " DB:本番 " → "DB：本番"
    ''' </summary>
    Public Function AtSQL_接続ラベル調整(ByVal pLabel As String) As String
        If pLabel Is Nothing Then Return ""
        ' Every half-width colon becomes full-width, so no half-width colon remains in the
        ' adjusted label.
        Dim w As String = pLabel.Replace(":", "：").Replace("^|", "|")
        w = w.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
        Return w.Trim
    End Function

    ''' <summary>
    ''' 接続文字列から DB区分（cDBtype_～）を判定する。ラベルは無視する。
    ''' Driver / Provider の名前で判定し、無ければ DSN=（cDBtype_DSN）、DBQ / Data Source の拡張子で判定する。
    ''' 例) "Driver={Microsoft Access Driver (*.mdb)};DBQ=a.mdb" → 1、"Driver={SQL Server};Server=s" → 2、空 → 0
    ''' </summary>
    Public Function AtSQL_DB区分取得(ByVal pConStr As String) As Integer
        ' The label is removed and the rest upper-cased once, so every key lookup and Contains
        ' test below is case-insensitive; an empty connection string gives 0.
        Dim w As String = AtSQL_接続文字列取出(pConStr).ToUpperInvariant
        If w = "" Then Return 0

        ' Driver, Provider and Extended Properties values are joined so one set of Contains tests
        ' covers ODBC and OLE DB forms.
        Dim wDrv As String = atGetKeyValue(w, "DRIVER") & " " & atGetKeyValue(w, "PROVIDER") & " " & atGetKeyValue(w, "EXTENDED PROPERTIES")
        If wDrv.Trim <> "" Then
            ' Test order settles overlaps: EXCEL comes before ACCESS and ACE.OLEDB, so an ACE
            ' provider whose Extended Properties name Excel is XLS, and COMPACT comes before SQL
            ' SERVER, so text containing both is SQLCE. A named driver matching none of them gives
            ' cDBtype_その他 without looking at DSN or file keys.
            If wDrv.Contains("EXCEL") Then Return cDBtype_XLS
            If wDrv.Contains("ACCESS") OrElse wDrv.Contains("JET") OrElse wDrv.Contains("ACE.OLEDB") Then Return cDBtype_Access
            If wDrv.Contains("COMPACT") OrElse wDrv.Contains("SQLSERVERCE") Then Return cDBtype_SQLCE
            If wDrv.Contains("SQL SERVER") OrElse wDrv.Contains("SQLNCLI") OrElse wDrv.Contains("SQLOLEDB") _
                OrElse wDrv.Contains("MSOLEDBSQL") OrElse wDrv.Contains("NATIVE CLIENT") Then Return cDBtype_SQLServer
            If wDrv.Contains("ORACLE") OrElse wDrv.Contains("MSDAORA") OrElse wDrv.Contains("ORAOLEDB") Then Return cDBtype_Oracle
            If wDrv.Contains("MYSQL") OrElse wDrv.Contains("MARIADB") Then Return cDBtype_MySQL
            If wDrv.Contains("POSTGRE") OrElse wDrv.Contains("PSQL") Then Return cDBtype_Postgre
            If wDrv.Contains("SQLITE") Then Return cDBtype_SQLite
            If wDrv.Contains("DB2") Then Return cDBtype_DB2
            If wDrv.Contains("TEXT") OrElse wDrv.Contains("CSV") Then Return cDBtype_CSV
            Return cDBtype_その他
        End If

        ' With no driver or provider value, a DSN or FILEDSN key decides next.
        If atGetKeyValue(w, "DSN") <> "" OrElse atGetKeyValue(w, "FILEDSN") <> "" Then Return cDBtype_DSN

        ' The three file keys are joined with spaces and trimmed, so EndsWith tests the DATABASE
        ' value when it has one, then DATA SOURCE, then DBQ.
        Dim wFile As String = (atGetKeyValue(w, "DBQ") & " " & atGetKeyValue(w, "DATA SOURCE") & " " & atGetKeyValue(w, "DATABASE")).Trim
        If wFile.EndsWith(".MDB") OrElse wFile.EndsWith(".ACCDB") Then Return cDBtype_Access
        If wFile.EndsWith(".XLS") OrElse wFile.EndsWith(".XLSX") OrElse wFile.EndsWith(".XLSM") OrElse wFile.EndsWith(".XLSB") Then Return cDBtype_XLS
        If wFile.EndsWith(".SDF") Then Return cDBtype_SQLCE
        If wFile.EndsWith(".CSV") OrElse wFile.EndsWith(".TXT") Then Return cDBtype_CSV
        If wFile.EndsWith(".SQLITE") OrElse wFile.EndsWith(".DB3") Then Return cDBtype_SQLite
        Return cDBtype_その他
    End Function

    ''' <summary>
    ''' 日付の文字列を SQL の値にする（INSERT の Values 用、囲みの「'」を含む）。
    ''' 日付として読めれば 'yyyy/MM/dd'（時刻があれば 'yyyy/MM/dd HH:mm:ss'）、空・"0"・Null は Null、
    ''' 読めない文字列はそのまま「'」で囲む（' は '' にする）。
    ''' 例) "20150203" → '2015/02/03'、"2015/2/3 9:05" → '2015/02/03 09:05:00'、"" → Null
    ''' </summary>
    Public Function AtSQL_日付値(ByVal pSrc As String) As String
        ' Nothing, blank, "0" and "null" in any casing all give the unquoted SQL literal Null.
        If pSrc Is Nothing Then Return "Null"
        Dim w As String = pSrc.Trim
        If w = "" OrElse w = "0" OrElse w.ToUpper = "NULL" Then Return "Null"

        Dim wYMD As Integer = at日付文字数値化(w)
        ' A zero from at日付文字数値化 is taken as "not a date"; the text is then escaped with
        ' atEscape変換SQL and quoted as plain text.
        If wYMD = 0 Then Return "'" & atEscape変換SQL(w, False) & "'"

        Dim wRet As String = at日付文字列(wYMD, True)
        ' The time must follow whitespace or "T" at the end of the text as h:mm or h:mm:ss, with
        ' seconds defaulting to 0; "2015/2/3 9:05" gives hh 9, mm 5, ss 0 and appends " 09:05:00".
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(w, "[\sT](\d{1,2}):(\d{2})(?::(\d{2}))?\s*$")
        If m.Success Then
            Dim hh As Integer = CInt(m.Groups(1).Value)
            Dim mm As Integer = CInt(m.Groups(2).Value)
            Dim ss As Integer = If(m.Groups(3).Success, CInt(m.Groups(3).Value), 0)
            ' An out-of-range time such as 25:00 is dropped and only the quoted date is returned.
            If hh < 24 AndAlso mm < 60 AndAlso ss < 60 Then
                wRet &= " " & hh.ToString("00") & ":" & mm.ToString("00") & ":" & ss.ToString("00")
            End If
        End If
        Return "'" & wRet & "'"
    End Function

#End Region


End Class
