Partial Public Class ClsAtCom

    ''' <summary>
    ''' Example: 100 gives 25.4 mm.
    ''' </summary>
    Public Const cUnit_minchTOmm As Single = 0.254F

    ''' <summary>
    ''' Only approximately the inverse of cUnit_minchTOmm: 25.4 mm gives 99.9998, not 100.
    ''' </summary>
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
        For i = 1 To iLen
            wkstr = Mid(Source, i, 1)
            If i < iLen Then
                wkstrNext = Mid(Source, i + 1, 1)
            Else
                wkstrNext = ""
            End If

            ' A quote toggles literal state, so a doubled quote inside a literal toggles twice and
            ' the literal stays open. Quotes inside comments are ignored.
            If wkstr = "'" And cmntFlg = 0 And kakkoFlg = 0 Then
                If aposFlg = 0 Then
                    aposFlg = 1
                Else
                    aposFlg = 0
                End If

            End If
            ' Comment markers inside a quoted literal are kept as text.
            If aposFlg = 0 Then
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

                ' Only a CR followed by LF ends a line comment. A lone CR or LF leaves it open,
                ' and a comment with no CRLF swallows the rest of the text.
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
    ''' Same as AtSQL_CommentCut, but line breaks are kept and a line comment is replaced by CRLF.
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
                    ' The comment's CRLF is kept so the line count survives.
                    istrGet = istrGet & vbCrLf
                    cmntFlg = 0
                    i = i + 1
                End If

            End If


        Next i

        Return istrGet

    End Function

    Public Function atReplaceCRLF(ByVal preSQL As String) As String
        Return AtSQL_空白置換CRLF(preSQL)
    End Function

    ''' <summary>
    ''' Each CR, LF, tab or full-width space becomes one space, so length is preserved and CRLF
    ''' becomes two spaces.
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
    ''' Normalizes text for comparison: trimmed, half-width, lower case, single spaces and ASCII
    ''' punctuation.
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
        ' StrConv Katakana and Narrow depend on the system locale. Narrow turns the ideographic
        ' comma into the half-width comma mapped below.
        wk = StrConv(wk, VbStrConv.Narrow)

        '改行CRCL変換、小文字に統一
        wk = atReplaceCRLF(wk)
        wk = LCase(wk)

        '連続スペースかへる

        strWk = ""
        wkBeforeStr = ""
        For i As Integer = 0 To wk.Length - 1
            wkChr = wk.Substring(i, 1)

            ' Compared against the raw previous character, so runs of spaces collapse to one.
            If wkChr = " " And wkBeforeStr = " " Then
                Continue For
            End If

            Select Case wkChr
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
    ''' Turns lone CR or lone LF into CRLF; existing CRLF pairs are kept as they are.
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

    Public Function AtSQL_空白行取除(ByVal Sstr As String) As String
        Dim Bstr() As String

        ' Splits on CRLF only. A text with lone LF line breaks counts as one line.
        Bstr = Split(Sstr, vbCrLf)
        Dim istrTotal As Integer = UBound(Bstr) + 1
        Dim tfStr As String

        AtSQL_空白行取除 = ""
        For i As Integer = 0 To istrTotal - 1
            tfStr = AtSQL_KTrim(Bstr(i))
            If AtSQL_KTrim(Bstr(i)) = "" Then
            Else
                ' Every kept line gets CRLF, including the last one.
                AtSQL_空白行取除 = AtSQL_空白行取除 & Bstr(i) & vbCrLf
            End If

        Next

        Return AtSQL_空白行取除


    End Function

    ''' <summary>
    ''' Drops blank lines and lines starting with "--". A -- comment after code on a line is kept.
    ''' </summary>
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

        ' Removes the final CRLF; KTrim also trims the start of the first line.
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
        If pSrc Is Nothing Then
            Return ""
        End If

        ' 値は "～" / '～' / {～} の囲みごと、囲み無しは「;」の前まで伏せる。
        Return System.Text.RegularExpressions.Regex.Replace(pSrc, _
                    "(\b(?:PWD|Password)\s*=\s*)(""[^""]*""|'[^']*'|\{[^}]*\}|[^;]*)", _
                    "$1****", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Trim

    End Function

    ''' <summary>
    ''' No quote handling. The caller must size ansString for every field, or the index runs out of
    ''' range. Empty input returns 1 with ansString(0) = "".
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

    Public Sub AtTrim(ByRef tmp As String)
        Dim wk As String

        wk = AtSQL_KTrim(tmp)
        tmp = wk

    End Sub

    Public Function AtKTrim(ByVal tmp As String) As String
        Return AtSQL_KTrim(tmp)
    End Function

    ''' <summary>
    ''' Strips NUL, tab, CR, LF, space and full-width space from both ends. Example: full-width
    ''' space + "ab" + CRLF gives "ab". All-blank input gives "".
    ''' </summary>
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
    ''' Like AtSQL_KTrim but also strips any mix of single and double quotes at both ends. Example:
    ''' ' "abc" ' gives abc.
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

    ''' <summary>
    ''' Right side only. The value is not pre-trimmed, so leading blanks are kept.
    ''' </summary>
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
            ' wkPoint1 is the last non-blank position, so this keeps everything up to it.
            AtSQL_KTrimR = Mid(tmp, 1, wkPoint1)
        End If


    End Function

    Public Function AtCV_mmTOminch(ByVal pmm As Single) As Single
        Return pmm * ClsAtCom.cUnit_mmTOminch
    End Function

    Public Function AtCV_minchTOmm(ByVal pminch As Single) As Single
        Return pminch * ClsAtCom.cUnit_minchTOmm
    End Function

    ''' <summary>
    ''' "0" truncates and "2" rounds up. Any other value, including "1", rounds half away from zero.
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

    Public Function at四捨五入(ByVal 変換数値 As Decimal, ByVal 有効桁数 As Integer) As Decimal

        ' 任意の桁数で四捨五入
        ' fn返り値:変換後数値 
        Dim 変換前数値 As Decimal
        Dim dKeta As Decimal
        Dim dResult As Decimal

        変換前数値 = 変換数値

        ' 有効桁数 is the number of decimal places kept; a negative value rounds to tens, hundreds and
        ' so on.
        dKeta = System.Math.Pow(10, 有効桁数)

        If 変換前数値 > 0 Then

            ' Example: 2.345 at 2 places gives 2.35, and -2.345 gives -2.35 in the other branch.
            dResult = Int(変換前数値 * dKeta + 0.5) / dKeta

        Else

            dResult = System.Math.Ceiling(変換前数値 * dKeta - 0.5) / dKeta

        End If

        Return dResult

    End Function

    Public Function at切り捨て(ByVal 変換数値 As Decimal, ByVal 有効桁数 As Integer) As Decimal

        '(4)任意の桁数で切り捨て
        ' fn返り値:変換後数値 
        Dim 変換前数値 As Decimal
        Dim dKeta As Decimal
        Dim dResult As Decimal

        変換前数値 = 変換数値

        dKeta = System.Math.Pow(10, 有効桁数)

        If 変換前数値 > 0 Then

            ' Truncates toward zero. Example: 1.239 gives 1.23, and -1.239 gives -1.23.
            dResult = System.Math.Floor(変換前数値 * dKeta) / dKeta

        Else

            dResult = System.Math.Ceiling(変換前数値 * dKeta) / dKeta

        End If

        Return dResult

    End Function

    Public Function at切り上げ(ByVal 変換数値 As Decimal, ByVal 有効桁数 As Integer) As Decimal

        '(5)任意の桁数で切り上げ
        ' fn返り値:変換後数値 
        Dim 変換前数値 As Decimal
        Dim dKeta As Decimal
        Dim dResult As Decimal

        変換前数値 = 変換数値

        dKeta = System.Math.Pow(10, 有効桁数)

        If 変換前数値 > 0 Then

            ' Rounds away from zero. Example: 1.231 gives 1.24, and -1.231 gives -1.24.
            dResult = System.Math.Ceiling(変換前数値 * dKeta) / dKeta

        Else

            dResult = System.Math.Floor(変換前数値 * dKeta) / dKeta

        End If

        Return dResult

    End Function

    ''' <summary>
    ''' Number of ordered selections of pN from pAll. Example: 5 and 2 give 20; pN &lt;= 0 gives 1.
    ''' Double allows results beyond Integer range.
    ''' </summary>
    Public Function pPartial(ByVal pAll As Integer, ByVal pN As Integer) As Double
        If pAll < pN Then
            MessageBox.Show("Error on pPartial" & vbCrLf & vbCrLf _
                            & "取り出し数の方が、全体の数よりも多い。" & vbCrLf & vbCrLf _
                            & "全体数=" & pAll & vbCrLf _
                            & "取出数=" & pN _
                            , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            ' -1 marks the error after the message is shown.
            Return -1
        End If


        Dim pVal As Double = 1
        For i As Integer = 0 To pN - 1
            pVal = pVal * (pAll - i)
        Next

        Return pVal

    End Function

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
    ''' Returns the address as hex digits with no separators, or "" if none is found.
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
                    ' Twelve hex digits skips interfaces that report an empty or differently sized
                    ' address.
                    If thisMacAddressTemp.Length() = 12 Then

                        ' Keeps the highest address by string comparison, so the result does not
                        ' depend on the order interfaces are listed in. It does change when
                        ' adapters go up or down.
                        If thisMacAddressTemp > allMacAddressTemp Then
                            allMacAddressTemp = thisMacAddressTemp
                        End If

                    End If

                End If
            Next
            ' Returns "" when no running interface qualifies or on any exception; GetComputerID
            ' then falls back to the computer name.
            Return allMacAddressTemp

        Catch ex As Exception
            Return ""

        End Try

    End Function

    Public Function atCSV分解(ByVal pSrc As String, ByRef pAnsArr() As String, ByVal pCSVType As Integer, ByVal pEscapeType As Integer, Optional ByVal p区切文字 As String = ",") As Integer

        If pSrc Is Nothing Then
            Return 0
        End If

        Try

            Dim rithm As Integer = 0
            ' Type 0 splits plainly, so quotes stay in the fields and an empty string yields one
            ' empty field.
            If pCSVType = 0 Then
                ' No囲文字
                pAnsArr = Split(pSrc, p区切文字)
                rithm = pAnsArr.Length
            Else
                ' 囲文字あり
                rithm = atCSV分解_DC(pSrc, pAnsArr, pCSVType, p区切文字)
            End If

            ' Escapes are undone only after splitting, so an escaped comma never splits a field.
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
    ''' pCSVType 2 encloses with an apostrophe; any other value uses a double quote.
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

            ' Empty input returns 0 and leaves pAnsArr untouched. Example: a,"b,c",d returns 3
            ' fields: a, b,c and d.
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
                        ' A quote starts quoting anywhere in a field, not only at its start.
                        ' Inside quotes, a doubled quote adds one quote and skips the second.
                        Case spKakoMoji
                            If dcFlg = True Then
                                ' DC=True　囲文字内の時
                                If wkStrN = spKakoMoji Then
                                    pAnsArr(j) = pAnsArr(j) & wkStr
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
            Return j + 1

        Catch ex As Exception
            MessageBox.Show("Error on atCSV分解_DC" & vbCrLf & vbCrLf _
                            & ex.Message _
                        , "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1

        End Try

    End Function

    Public Function atTrimDC(ByVal pStr As String) As String

        If pStr Is Nothing Then
            Return ""
        End If

        ' Removes exactly one enclosing pair of double quotes; inner quotes stay.
        If atStrLeft(pStr, 1) = """" And atStrRight(pStr, 1) = """" Then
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

            ' Unknown types fall back to type 1.
            Case Else
                文字囲文字 = """"
                数値囲文字 = ""

        End Select

    End Sub

    ''' <summary>
    ''' Only escape types 1 to 3 are undone here; other types leave the fields as read. The first
    ''' failure shows a message and stops, leaving later fields unconverted.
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

    Public Function atEscape戻しAll(ByVal pSrc As String) As String
        ' Undone in the order CSV, old VB, then standard.
        Return atEscape戻し標準(atEscape戻し旧VB(atEscape戻しCSV(pSrc)), False)
    End Function

    Public Function atEscape変換標準(ByVal pSrc As String) As String

        If pSrc Is Nothing Then
            Return ""
        End If

        Dim wkstr As String = ""

        wkstr = pSrc
        ' Caret must be escaped first; otherwise the ^n, ^r and other codes added by later steps
        ' would have their caret escaped again. Example: "a^b" gives "a^hb".
        wkstr = wkstr.Replace("^", "^h")
        ' CRLF is replaced before lone CR and LF, so a pair becomes one "^n" rather than "^r^f".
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



End Class
