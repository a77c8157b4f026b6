' Helpers for three kinds of string work. First, paired escape and restore functions for several
' schemes: caret tags, backslash tags, brace tags, doubled quotes and SQL literals. Each restore
' function applies the inverse replacements in an order chosen so that escaped text round-trips.
' Second, item lists held as one string joined by a separator (default "~!"), where new items are
' moved to the front, duplicates and blanks are dropped, and the count is capped by c項目Max. Third,
' ComboBox, AutoCompleteStringCollection and ListBox contents are kept as most-recent-first
' histories that convert to and from such strings, and two thin wrappers read and write INI files
' through the Windows profile-string API.
Option Strict Off
Option Explicit On

Partial Public Class ClsAtCom

    ''' <summary>
    ''' Restores caret tags to the characters they stand for; with pSQLFG True, "^s" becomes two
    ''' quotes so the result can sit inside an SQL string literal. "^h" is replaced last so that a
    ''' restored caret cannot join a following letter into a new tag: "^hc" has no "^c" in it, so it
    ''' stays untouched until the last step turns it into the literal text "^c".
    ''' </summary>
    Public Function atEscape戻し標準(ByVal pSrc As String, Optional ByVal pSQLFG As Boolean = False) As String
        If pSrc Is Nothing Then
            Return ""
        End If
        Dim wRTN As String = ""
        If pSrc = vbNullString Then
            pSrc = ""
        End If
        wRTN = pSrc
        wRTN = wRTN.Replace("^c", ",")
        wRTN = wRTN.Replace("^t", vbTab)
        If pSQLFG = False Then
            wRTN = wRTN.Replace("^s", "'")
        Else
            wRTN = wRTN.Replace("^s", "''")
        End If
        wRTN = wRTN.Replace("^d", """")
        wRTN = wRTN.Replace("^f", vbLf)
        wRTN = wRTN.Replace("^r", vbCr)
        wRTN = wRTN.Replace("^n", vbCrLf)
        wRTN = wRTN.Replace("^h", "^")

        Return wRTN
    End Function

    ''' <summary>
    ''' Backslash is escaped to "\e" first so that backslashes added by the later tags are not
    ''' escaped again. CrLf is replaced before the lone CR and LF so the pair becomes one "\n"
    ''' rather than "\r\f". Example: "a,b\c" becomes "a,b\ec" and then "a\cb\ec".
    ''' </summary>
    Public Function atEscape変換CSV(ByVal pSrc As String) As String
        If pSrc Is Nothing Then
            Return ""
        End If
        Dim wRTN As String = ""
        wRTN = pSrc
        wRTN = wRTN.Replace("\", "\e")
        wRTN = wRTN.Replace(vbCrLf, "\n")
        wRTN = wRTN.Replace(vbCr, "\r")
        wRTN = wRTN.Replace(vbLf, "\f")
        wRTN = wRTN.Replace("""", "\d")
        wRTN = wRTN.Replace("'", "\s")
        wRTN = wRTN.Replace(vbTab, "\t")
        wRTN = wRTN.Replace(",", "\c")

        Return wRTN
    End Function

    ''' <summary>
    ''' Inverse of atEscape変換CSV, with the replacements in reverse order and "\e" last. Example:
    ''' "a\cb\ec" gives "a,b\ec" and then "a,b\c". The "\ec" is not read as "\c" because the "\c"
    ''' pass runs while the "\e" is still in place.
    ''' </summary>
    Public Function atEscape戻しCSV(ByVal pSrc As String) As String
        If pSrc Is Nothing Then
            Return ""
        End If
        Dim wRTN As String = ""
        If pSrc = vbNullString Then
            pSrc = ""
        End If
        wRTN = pSrc
        wRTN = wRTN.Replace("\c", ",")
        wRTN = wRTN.Replace("\t", vbTab)
        wRTN = wRTN.Replace("\s", "'")
        wRTN = wRTN.Replace("\d", """")
        wRTN = wRTN.Replace("\f", vbLf)
        wRTN = wRTN.Replace("\r", vbCr)
        wRTN = wRTN.Replace("\n", vbCrLf)
        wRTN = wRTN.Replace("\e", "\")

        Return wRTN
    End Function

    ''' <summary>
    ''' Replaces CR, LF and comma with the brace tags that atEscape戻し旧VB turns back. A CrLf pair
    ''' becomes two tags, CR then LF.
    ''' </summary>
    Public Function atEscape変換旧VB(ByVal pSrc As String) As String
        If pSrc Is Nothing Then
            Return ""
        End If
        Dim wRTN As String = ""
        wRTN = pSrc
        wRTN = wRTN.Replace(vbCr, "{'CR}")
        wRTN = wRTN.Replace(vbLf, "{'LF}")
        wRTN = wRTN.Replace(",", "{'CM}")

        Return wRTN
    End Function

    Public Function atEscape戻し旧VB(ByVal pSrc As String) As String
        If pSrc Is Nothing Then
            Return ""
        End If
        Dim wRTN As String = ""
        If pSrc = vbNullString Then
            pSrc = ""
        End If
        wRTN = pSrc
        wRTN = wRTN.Replace("{'CR}", vbCr)
        wRTN = wRTN.Replace("{'LF}", vbLf)
        wRTN = wRTN.Replace("{'CM}", ",")

        Return wRTN
    End Function

    ''' <summary>
    ''' Walks the string one character at a time, doubling each backslash and each double quote;
    ''' only after that is every CrLf turned into "\n". Example: a"b\ becomes a""b\\.
    ''' </summary>
    Public Function atEscape変換Sumai(ByVal pSrc As String) As String
        If pSrc Is Nothing Then
            Return ""
        End If
        Dim W1 As String
        Dim i As Integer
        Dim wRTN As String = ""
        wRTN = ""
        For i = 0 To pSrc.Length - 1
            W1 = pSrc.Substring(i, 1)
            Select Case W1
                Case "\"
                    wRTN = wRTN & "\\"
                Case """"
                    wRTN = wRTN & """"""
                Case Else
                    wRTN = wRTN & W1
            End Select
        Next
        wRTN = wRTN.Replace(vbCrLf, "\n")
        Return wRTN
    End Function

    ''' <summary>
    ''' Scans the text in pairs: "\n" gives CrLf, "\\" gives one backslash, and two double quotes
    ''' give one. Any other backslash or quote is copied as is. Because pairs are read left to
    ''' right, "\\n" yields a backslash followed by the letter n, not a newline.
    ''' </summary>
    Public Function atEscape戻しSumai(ByVal pSrc As String) As String
        If pSrc Is Nothing Then
            Return ""
        End If
        Dim W1, W2 As String
        Dim i As Integer
        Dim wRTN As String = ""


        If pSrc = vbNullString Then
            pSrc = ""
        End If
        wRTN = ""
        For i = 0 To pSrc.Length - 1
            W1 = pSrc.Substring(i, 1)
            ' At the last character W2 is empty, so a trailing lone backslash or quote falls to
            ' Case Else and is copied unchanged.
            If (i + 1) <= (pSrc.Length - 1) Then
                W2 = pSrc.Substring(i + 1, 1)
            Else
                W2 = ""
            End If
            Select Case W1
                Case "\"
                    Select Case W2
                        Case "n"
                            wRTN = wRTN & vbCrLf
                            ' Advancing the For counter here skips the second character of the
                            ' pair that was just consumed.
                            i = i + 1
                        Case "\"
                            wRTN = wRTN & "\"
                            i = i + 1
                        Case Else
                            wRTN = wRTN & W1
                    End Select
                Case """" '(通常)ダブルコーテーション１つは必要なもの
                    Select Case W2
                        Case """"
                            wRTN = wRTN & """"
                            i = i + 1
                        Case Else
                            wRTN = wRTN & W1
                    End Select
                Case Else
                    wRTN = wRTN & W1
            End Select
        Next
        Return wRTN
    End Function

    ''' <summary>
    ''' SQL文の文字列リテラル（'～'）に埋め込むためのエスケープ変換
    ''' 「'」は「''」にする。pMySQLFg = True の場合は「\」も「\\」にする（MySQL は「\」がエスケープ文字のため）。
    ''' 戻しは DB がリテラルを読む時に行われるため、atEscape戻しSQL は何もしない。
    ''' 例) "O'Neil" → "O''Neil"、pMySQLFg = True で "C:\a" → "C:\\a"
    ''' </summary>
    Public Function atEscape変換SQL(ByVal pSrc As String, ByVal pMySQLFg As Boolean) As String
        If pSrc Is Nothing Then
            Return ""
        End If
        Dim wRTN As String = ""
        wRTN = pSrc
        If pMySQLFg Then
            wRTN = wRTN.Replace("\", "\\")
        End If
        wRTN = wRTN.Replace("'", "''")

        Return wRTN
    End Function

    ''' <summary>
    ''' Returns its input unchanged. There is no Nothing check here, so Nothing comes back as
    ''' Nothing rather than "".
    ''' </summary>
    Public Function atEscape戻しSQL(ByVal pSrc As String) As String
        Dim wRTN As String = ""
        wRTN = pSrc

        '文字列「～」の場合は「''～''」となっているため、
        '戻し時は不用 Replaceは必要なし。

        Return wRTN
    End Function

    ''' <summary>
    ''' The source is trimmed and passed through atStrRightIsDell and atStrLeftIsDell with the
    ''' separator. It is then split, sorted with the default culture-aware string comparison, and
    ''' rejoined with trimmed items. The source must be non-blank, because at項目分解 returns Nothing
    ''' for blank input and Array.Sort does not accept Nothing.
    ''' </summary>
    Public Function at項目ソート(ByVal pSrc As String, Optional ByVal p区切文字列 As String = "~!") As String
        pSrc = atStrRightIsDell(pSrc.Trim, p区切文字列)
        pSrc = atStrLeftIsDell(pSrc.Trim, p区切文字列)
        Dim w配列() As String
        w配列 = at項目分解(pSrc, p区切文字列)
        System.Array.Sort(w配列)
        Dim w結果はStr As String = ""
        w結果はStr = at項目結合(w配列, p区切文字列)
        Return w結果はStr
    End Function

    ''' <summary>
    ''' Comma-separated shortcuts for at項目結合 and at項目分解.
    ''' </summary>
    Public Function カンマ結合(ByRef pArr() As String) As String
        Return at項目結合(pArr, ",")
    End Function

    Public Function カンマ分解(ByVal pSrc As String) As String()
        Return at項目分解(pSrc, ",")
    End Function

    ''' <summary>
    ''' The separator goes only between items, never at either end, and each item is trimmed.
    ''' Example: {" a","b "} gives "a~!b". A Nothing or empty array gives "".
    ''' </summary>
    Public Function at項目結合(ByRef pArr() As String, Optional ByVal p区切文字列 As String = "~!") As String
        Dim i As Integer = 0
        Dim wRTN As String = ""
        If pArr Is Nothing Then
            Return ""
        End If
        If pArr.Length = 0 Then
            Return ""
        End If
        For i = 0 To pArr.Length - 1 'ながさ==最大としてみる
            If i > 0 Then
                wRTN = wRTN & p区切文字列
            End If
            wRTN = wRTN & pArr(i).Trim
        Next
        Return wRTN
    End Function

    ''' <summary>
    ''' Blank or all-space input gives Nothing rather than an empty array, so callers must check for
    ''' it. Otherwise VB Split keeps empty fields: "a~!~!b" gives {"a","","b"}.
    ''' </summary>
    Public Function at項目分解(ByVal pSrc As String, Optional ByVal p区切文字列 As String = "~!") As String()
        If pSrc.Trim = "" Then
            Return Nothing
        End If
        Return Split(pSrc, p区切文字列)
    End Function

    ''' <summary>
    ''' Counts fields exactly as Split produces them, empty ones included. "a~!b~!" counts 3, and ""
    ''' counts 1 because Split returns a single empty field.
    ''' </summary>
    Public Function at項目数返(ByVal pSrc As String, Optional ByVal p区切文字列 As String = "~!") As Integer
        Dim wArr() As String
        wArr = Split(pSrc, p区切文字列)
        Return wArr.Length
    End Function

    ''' <summary>
    ''' Returns the zero-based index of the first field equal to p検査項目, or -1 if none matches.
    ''' Fields are not trimmed, so " a" does not match "a".
    ''' </summary>
    Public Function at項目位置(ByVal pSrc As String, ByVal p検査項目 As String, Optional ByVal p区切文字列 As String = "~!") As Integer
        at項目位置 = -1
        Dim wArr() As String
        wArr = Split(pSrc, p区切文字列)
        Dim i As Integer
        For i = 0 To wArr.Length - 1
            If wArr(i) = p検査項目 Then
                at項目位置 = i
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Uses the class constant c項目Max as the item cap.
    ''' </summary>
    Public Function at項目追加(ByVal pSrc As String, ByVal p追加項目 As String, Optional ByVal p区切文字列 As String = "~!") As String
        Return at項目追加(pSrc, p追加項目, c項目Max, p区切文字列)
    End Function

    ''' <summary>
    ''' Builds a most-recent-first list: the new item first, then each existing non-blank field that
    ''' differs from it, stopping once wCNT reaches p調整項目数. The new item counts as one. Example:
    ''' "b~!a~!c" with "a" added and a cap of 3 gives "a~!b~!c"; the old "a" is skipped and the loop
    ''' exits after "c".
    ''' </summary>
    Public Function at項目追加(ByVal pSrc As String, ByVal p追加項目 As String, ByVal p調整項目数 As Integer, Optional ByVal p区切文字列 As String = "~!") As String
        Dim wArr() As String
        wArr = Split(pSrc, p区切文字列)
        Dim wCNT As Integer = 0
        Dim wRTN As String = ""
        wCNT = 0
        wRTN = p追加項目 & p区切文字列
        wCNT = 1
        Dim i As Integer
        For i = 0 To wArr.Length - 1
            If (Not (p追加項目 = wArr(i))) And (Not (wArr(i).Trim = "")) Then
                wRTN = wRTN & wArr(i) & p区切文字列
                wCNT = wCNT + 1
                If wCNT >= p調整項目数 Then
                    Exit For
                End If
            End If
        Next
        ' Removes the trailing separator left by the loop. wRTN always starts with the new item
        ' and a separator, so it is never shorter than the separator here.
        If wRTN.Substring(wRTN.Length - p区切文字列.Length, p区切文字列.Length) = p区切文字列 Then
            wRTN = wRTN.Substring(0, wRTN.Length - p区切文字列.Length)
        End If

        Return wRTN
    End Function

    Public Function at項目削除(ByVal pSrc As String, ByVal p削除項目 As String, Optional ByVal p区切文字列 As String = "~!") As String
        Return at項目削除(pSrc, p削除項目, c項目Max, p区切文字列)
    End Function

    ''' <summary>
    ''' The same filter as at項目追加 but with no new item: drops every field equal to p削除項目 and every
    ''' blank field, and keeps at most p調整項目数 fields.
    ''' </summary>
    Public Function at項目削除(ByVal pSrc As String, ByVal p削除項目 As String, ByVal p調整項目数 As Integer, Optional ByVal p区切文字列 As String = "~!") As String
        Dim wArr() As String
        wArr = Split(pSrc, p区切文字列)
        Dim wCNT As Integer = 0
        Dim wRTN As String = ""
        wCNT = 0
        wRTN = ""
        Dim i As Integer
        For i = 0 To wArr.Length - 1
            If (Not (p削除項目 = wArr(i))) And (Not (wArr(i).Trim = "")) Then
                wRTN = wRTN & wArr(i) & p区切文字列
                wCNT = wCNT + 1
                If wCNT >= p調整項目数 Then
                    Exit For
                End If
            End If
        Next
        ' When every field was dropped, the result is "", and the Substring below would be given a
        ' negative start; this returns early instead.
        If wRTN = "" Then
            Return wRTN
        End If
        If wRTN.Substring(wRTN.Length - p区切文字列.Length, p区切文字列.Length) = p区切文字列 Then
            wRTN = wRTN.Substring(0, wRTN.Length - p区切文字列.Length)
        End If

        Return wRTN
    End Function


    ''' <summary>
    ''' Uses the class constant c項目Max as the item cap.
    ''' </summary>
    Public Function at項目数調整(ByVal pSrc As String, Optional ByVal p区切文字列 As String = "~!") As String
        Return at項目数調整(pSrc, c項目Max, p区切文字列)
    End Function

    ''' <summary>
    ''' Keeps only the first p調整項目数 fields. Unlike add and delete, it keeps blanks and duplicates.
    ''' Example: "a~!~!b~!c" with 3 gives "a~!~!b".
    ''' </summary>
    Public Function at項目数調整(ByVal pSrc As String, ByVal p調整項目数 As Integer, Optional ByVal p区切文字列 As String = "~!") As String
        Dim wArr() As String
        wArr = Split(pSrc, p区切文字列)
        Dim wCNT As Integer = 0
        Dim wRTN As String = ""
        wRTN = ""
        wCNT = 0
        Dim i As Integer
        For i = 0 To wArr.Length - 1
            If wCNT >= p調整項目数 Then
                Exit For
            End If
            wRTN = wRTN & wArr(i) & p区切文字列
            wCNT = wCNT + 1
        Next
        ' A cap of zero or less leaves wRTN empty, and this guard keeps Substring from being
        ' called on it.
        If wRTN = "" Then
            Return wRTN
        End If
        If wRTN.Substring(wRTN.Length - p区切文字列.Length, p区切文字列.Length) = p区切文字列 Then
            wRTN = wRTN.Substring(0, wRTN.Length - p区切文字列.Length)
        End If

        Return wRTN
    End Function

    ''' <summary>
    ''' Returns a 0/1 array of length p配列サイズ with 1 at each index listed in the comma-separated
    ''' pSrc; blank entries and indexes outside the array are ignored. Example: "0,2,9" with size 4
    ''' gives {1,0,1,0}. A size of 0 gives an empty array.
    ''' </summary>
    Public Function at項目フラグ配列作成(ByVal pSrc As String, ByVal p配列サイズ As Integer) As Integer()
        Dim wRTN(p配列サイズ - 1) As Integer
        Dim wVal As Integer = 0
        Dim i, j As Integer
        For i = 0 To wRTN.Length - 1
            wRTN(i) = 0
        Next
        Dim wStrs() As String
        wStrs = pSrc.Split(CChar(","))
        For i = 0 To wStrs.Length - 1
            If wStrs(i).Trim <> "" Then
                wVal = atCInt(wStrs(i))
                If wVal >= 0 And wVal < wRTN.Length Then
                    wRTN(wVal) = 1
                End If
            End If
        Next
        Return wRTN
    End Function

    ''' <summary>
    ''' A Nothing pStr is replaced through ByRef, so the caller's variable becomes an empty array.
    ''' Existing items are trimmed, and blanks and copies of the new item are dropped; pMax of 0
    ''' means no cap. With pTopFG the new item goes first: {"a","b","c"} plus "d" with pMax 3 gives
    ''' {"d","a","b"}.
    ''' </summary>
    Public Function atArrAdd(ByRef pStr() As String, ByVal pAddStr As String, Optional ByVal pMax As Integer = 0,
                             Optional ByVal pTopFG As Boolean = True) As String()
        Dim wRTNStr() As String = {}
        Dim wCNT As Integer = 0
        Dim i As Integer
        If pStr Is Nothing Then
            ReDim pStr(-1)
        End If
        pAddStr = pAddStr.Trim
        If pTopFG Then
            ReDim wRTNStr(0)
            wCNT = 0
            If pAddStr <> "" Then
                ReDim Preserve wRTNStr(wCNT)
                wRTNStr(wCNT) = pAddStr
                wCNT = wCNT + 1
            End If
            For i = 0 To pStr.Length - 1
                If (pAddStr <> pStr(i).Trim) And (pStr(i).Trim <> "") Then
                    ReDim Preserve wRTNStr(wCNT)
                    wRTNStr(wCNT) = pStr(i).Trim
                    wCNT = wCNT + 1
                    If pMax > 0 And pMax <= wCNT Then
                        Exit For
                    End If
                End If
            Next
            Return wRTNStr
        Else
            ' Bottom mode puts the new item last, so the limit check reserves one slot for it:
            ' {"a","b","c"} plus "d" with pMax 3 stops after "b" and gives {"a","b","d"}.
            wCNT = 0
            For i = 0 To pStr.Length - 1
                If (pAddStr <> pStr(i).Trim) And (pStr(i).Trim <> "") Then
                    ReDim Preserve wRTNStr(wCNT)
                    wRTNStr(wCNT) = pStr(i).Trim
                    wCNT = wCNT + 1
                    If pMax > 0 And pMax <= If(pAddStr <> "", wCNT + 1, wCNT) Then
                        Exit For
                    End If
                End If
            Next
            If pAddStr <> "" Then
                ReDim Preserve wRTNStr(wCNT)
                wRTNStr(wCNT) = pAddStr
                wCNT = wCNT + 1
            End If
            Return wRTNStr
        End If
    End Function

    ''' <summary>
    ''' Returns a new trimmed array without blanks and without entries equal to the trimmed pDelStr,
    ''' capped at pMax when pMax is above 0. The caller's array is left as it was, except that
    ''' Nothing becomes an empty array.
    ''' </summary>
    Public Function atArrDel(ByRef pStr() As String, ByVal pDelStr As String, Optional ByVal pMax As Integer = 0) As String()
        Dim wRTNStr() As String = {}
        Dim wCNT As Integer = 0
        Dim i As Integer
        If pStr Is Nothing Then
            ReDim pStr(-1)
        End If
        pDelStr = pDelStr.Trim
        wCNT = 0
        ReDim wRTNStr(-1)
        For i = 0 To pStr.Length - 1
            If (pDelStr <> pStr(i).Trim) And (pStr(i).Trim <> "") Then
                ReDim Preserve wRTNStr(wCNT)
                wRTNStr(wCNT) = pStr(i).Trim
                wCNT = wCNT + 1
                If pMax > 0 And pMax <= wCNT Then
                    Exit For
                End If
            End If
        Next

        Return wRTNStr
    End Function

    ''' <summary>
    ''' Applies the same filter as atArrDel but writes the result back into pStr. It returns the
    ''' index of the last skipped element, or -1. Blanks count as skipped too: {"a","","b","a"} with
    ''' "a" leaves pStr as {"b"} and returns 3.
    ''' </summary>
    Public Function atArrDel削除位置(ByRef pStr() As String, ByVal pDelStr As String, Optional ByVal pMax As Integer = 0) As Integer
        Dim wRTNStr() As String = {}
        Dim wCNT As Integer = 0
        Dim wDel位置 As Integer = -1
        Dim i As Integer
        If pStr Is Nothing Then
            ReDim pStr(-1)
        End If
        pDelStr = pDelStr.Trim
        wCNT = 0
        ReDim wRTNStr(-1)
        For i = 0 To pStr.Length - 1
            If (pDelStr <> pStr(i).Trim) And (pStr(i).Trim <> "") Then
                ReDim Preserve wRTNStr(wCNT)
                wRTNStr(wCNT) = pStr(i).Trim
                wCNT = wCNT + 1
                If pMax > 0 And pMax <= wCNT Then
                    Exit For
                End If
            Else
                wDel位置 = i
            End If
        Next
        pStr = wRTNStr
        Return wDel位置
    End Function

    ''' <summary>
    ''' Copies every element except the one at pIndex, trimming each and keeping blanks. An index
    ''' outside the array gives a full copy. pStr must not be Nothing, as there is no guard for it.
    ''' </summary>
    Public Function atArrDelIndex(ByRef pStr() As String, ByVal pIndex As Integer, Optional ByVal pMax As Integer = 0) As String()
        Dim wRTNStr() As String = {}
        Dim wCNT As Integer = 0
        Dim i As Integer
        wCNT = 0
        ReDim wRTNStr(-1)
        For i = 0 To pStr.Length - 1
            If pIndex <> i Then
                ReDim Preserve wRTNStr(wCNT)
                wRTNStr(wCNT) = pStr(i).Trim
                wCNT = wCNT + 1
                If pMax > 0 And pMax <= wCNT Then
                    Exit For
                End If
            End If
        Next

        Return wRTNStr
    End Function

    ''' <summary>
    ''' Adds the trimmed text of the TextBox to the history.
    ''' </summary>
    Public Function AutoCmp追加(ByRef AutoC As Windows.Forms.AutoCompleteStringCollection, ByVal pTextBox As System.Windows.Forms.TextBox) As String
        Dim wValue As String = pTextBox.Text.Trim
        Return AutoCmp追加(AutoC, wValue)
    End Function

    ''' <summary>
    ''' Moves the item to the front of the list: the first exact match is removed, then the item is
    ''' inserted at index 0. Nothing or "" is ignored. Any exception is swallowed, and pItem is
    ''' returned in every case.
    ''' </summary>
    Public Function AutoCmp追加(ByRef AutoC As Windows.Forms.AutoCompleteStringCollection, ByVal pItem As String) As String
        Dim wIndex As Integer = 0
        Try
            If Not String.IsNullOrEmpty(pItem) Then

                wIndex = AutoC.IndexOf(pItem)
                If wIndex >= 0 Then
                    AutoC.RemoveAt(wIndex)
                End If
                AutoC.Insert(0, pItem)
            End If
            Return pItem
        Catch ex As Exception
            Return pItem
        End Try
    End Function

    ''' <summary>
    ''' Fills the list from a delimited string, trimming each entry but keeping blanks and
    ''' duplicates. An exception stops the fill silently, so the list may be left partly filled.
    ''' </summary>
    Public Sub AutoCmp設定(ByRef AutoC As Windows.Forms.AutoCompleteStringCollection,
                           ByVal pSrc As String, Optional ByVal p区切 As String = "~!",
                           Optional ByVal pClearFG As Boolean = True)
        Try
            If pClearFG Then
                AutoC.Clear()
            End If
            Dim wstrs() As String
            wstrs = Split(pSrc, p区切)
            Dim i As Integer = 0
            For i = 0 To wstrs.Length - 1
                AutoC.Add(wstrs(i).Trim)
            Next
        Catch ex As Exception
            '戻り値を無しにしうるので
        End Try

    End Sub

    ''' <summary>
    ''' Joins the first p項目Max entries (default 30), or all of them if there are fewer, with p区切
    ''' between them. On an exception it returns a fixed error text instead of a list.
    ''' </summary>
    Public Function AutoCmp項目文字列作成(ByRef AutoC As Windows.Forms.AutoCompleteStringCollection,
                Optional ByVal p区切 As String = "~!", Optional ByVal p項目Max As Integer = 30) As String
        Dim wcmbstring As String = ""
        Dim i As Integer = 0
        Dim iMAX As Integer = 0
        Try
            If AutoC.Count >= p項目Max Then
                iMAX = p項目Max
            Else
                iMAX = AutoC.Count
            End If
            For i = 0 To iMAX - 1
                If i > 0 Then
                    wcmbstring = wcmbstring & p区切
                End If
                wcmbstring = wcmbstring & AutoC(i)
            Next
            Return wcmbstring
        Catch ex As Exception
            Return "Err On atCmb_項目文字列作成"
        End Try
    End Function

    ''' <summary>
    ''' Inserts the current text at the top, then searches from the bottom up to index 1 and removes
    ''' the first duplicate it finds, so a copy from an earlier add does not remain. Text is set
    ''' again after the list changes so that the edit box shows the added item. Blank text is
    ''' inserted as well.
    ''' </summary>
    Public Function atCmb_項目追加(ByRef pCmb As Windows.Forms.ComboBox) As String
        Dim i As Integer = 0
        Dim w項目 As String = ""
        Try
            w項目 = pCmb.Text.Trim
            pCmb.Items.Insert(0, w項目)
            i = pCmb.Items.Count - 1
            Do While i >= 1
                If pCmb.GetItemText(pCmb.Items(i)) = w項目 Then
                    pCmb.Items.RemoveAt(i)
                    pCmb.Text = w項目
                    Return w項目
                End If
                i = i - 1
            Loop
            pCmb.Text = w項目
            Return w項目
        Catch ex As Exception
            pCmb.Text = w項目
            Return w項目
        End Try

    End Function

    ''' <summary>
    ''' Uses the class constant c項目区切 as the separator.
    ''' </summary>
    Public Sub atCmb_設定(ByRef pCmb As Windows.Forms.ComboBox, ByVal pSrc As String, Optional ByVal pClearFG As Boolean = True, Optional ByVal p空AddFG As Boolean = False)
        atCmb_設定(pCmb, pSrc, c項目区切, pClearFG, p空AddFG)
    End Sub


    ''' <summary>
    ''' Each field is added through atCmb_項目追加最後, which trims it and skips duplicates and, unless
    ''' p空AddFG is set, blanks. Afterwards the first entry is shown. If no entry was added, Items(0)
    ''' throws and the exception is swallowed, leaving Text as it was.
    ''' </summary>
    Public Sub atCmb_設定(ByRef pCmb As Windows.Forms.ComboBox, ByVal pSrc As String, ByVal p区切 As String, Optional ByVal pClearFG As Boolean = True, Optional ByVal p空AddFG As Boolean = False)
        Dim i As Integer = 0
        Dim w項目() As String = Split(pSrc, p区切)
        Try
            If pClearFG Then
                pCmb.Items.Clear()
            End If

            For i = 0 To w項目.Length - 1
                atCmb_項目追加最後(pCmb, w項目(i).Trim, p空AddFG)
            Next
            pCmb.Text = pCmb.GetItemText(pCmb.Items(0))
        Catch ex As Exception
            'handle the exception as you wish
        End Try


    End Sub

    ''' <summary>
    ''' Uses the class constant c項目区切 as the separator.
    ''' </summary>
    Public Function atCmb_項目文字列作成(ByRef pCmb As Windows.Forms.ComboBox) As String
        Return atCmb_項目文字列作成(pCmb, c項目区切)
    End Function

    ''' <summary>
    ''' The combo is first passed to atCmb_項目削除 with cCmb項目max, and the remaining display texts are
    ''' then joined with p区切. The result can be loaded back with atCmb_設定.
    ''' </summary>
    Public Function atCmb_項目文字列作成(ByRef pCmb As Windows.Forms.ComboBox, ByVal p区切 As String) As String
        Dim wcmbstring As String = ""
        Dim i As Integer = 0
        Call atCmb_項目削除(pCmb, cCmb項目max)
        Try
            For i = 0 To pCmb.Items.Count - 1
                If i > 0 Then
                    wcmbstring = wcmbstring & p区切
                End If
                wcmbstring = wcmbstring & pCmb.GetItemText(pCmb.Items(i))
            Next
            Return wcmbstring
        Catch ex As Exception
            Return "Err On atCmb_項目文字列作成"
        End Try
    End Function

    ''' <summary>
    ''' Removes every entry whose display text equals p項目 (compared before trimming), then trims p項目
    ''' in the caller's variable and inserts it at ptInsert. An insert index out of range throws and
    ''' is caught. The return value is -1 on every path.
    ''' </summary>
    Public Function atCmb_項目追加(ByRef pCmb As Windows.Forms.ComboBox, ByRef p項目 As String, Optional ByVal ptInsert As Integer = 0) As Integer
        Dim i As Integer = 0
        Try
            i = pCmb.Items.Count - 1
            Do While i >= 0
                If pCmb.GetItemText(pCmb.Items(i)) = p項目 Then
                    pCmb.Items.RemoveAt(i)
                End If
                i = i - 1
            Loop

            p項目 = p項目.Trim
            pCmb.Items.Insert(ptInsert, p項目)
        Catch ex As Exception
            Return -1
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Trims p項目 in the caller's variable and appends it only if no entry has the same display
    ''' text. Blank items are skipped unless p空AddFG is True.
    ''' </summary>
    Public Sub atCmb_項目追加最後(ByRef pCmb As Windows.Forms.ComboBox, ByRef p項目 As String, Optional ByVal p空AddFG As Boolean = False)
        Dim i As Integer = 0
        Try
            p項目 = p項目.Trim
            If Not (p空AddFG) Then
                If p項目 = "" Then
                    Exit Sub
                End If
            End If
            i = pCmb.Items.Count - 1
            Do While i >= 0
                If pCmb.GetItemText(pCmb.Items(i)) = p項目 Then
                    Exit Sub
                End If
                i = i - 1
            Loop
            pCmb.Items.Add(p項目)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Removes the entry with the highest index whose display text equals the trimmed p項目 and
    ''' returns that index, or -1 when there is no match or an error occurs.
    ''' </summary>
    Public Function atCmb_項目削除(ByRef pCmb As Windows.Forms.ComboBox, ByVal p項目 As String) As Integer
        Dim i As Integer = 0
        Dim strWork As String = ""
        p項目 = p項目.Trim
        Try
            i = pCmb.Items.Count - 1
            Do While i >= 0
                strWork = pCmb.GetItemText(pCmb.Items(i))
                If pCmb.GetItemText(pCmb.Items(i)) = p項目 Then
                    pCmb.Items.RemoveAt(i)
                    Return i
                End If
                i = i - 1
            Loop
        Catch ex As Exception
            Return -1
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Uses the class constant cCmb項目max as the cap.
    ''' </summary>
    Public Sub atCmb_項目削除(ByRef pCmb As Windows.Forms.ComboBox)
        Call atCmb_項目削除(pCmb, cCmb項目max)
    End Sub


    ''' <summary>
    ''' When the combo holds more than pMax entries, removes the last entry and returns, so one
    ''' entry goes per call. The loop stops at index 1, so the top entry is never removed.
    ''' </summary>
    Public Sub atCmb_項目削除(ByRef pCmb As Windows.Forms.ComboBox, ByVal pMax As Integer)
        Dim i As Integer = 0
        Try
            i = pCmb.Items.Count - 1
            Do While i >= 1
                If i >= pMax Then
                    pCmb.Items.RemoveAt(i)
                    Exit Sub
                End If
                i = i - 1
            Loop
            Exit Sub
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the string overload, this adds every trimmed array element, blanks and duplicates
    ''' included. An empty array makes Items(0) throw, and that exception is swallowed.
    ''' </summary>
    Public Sub atCmb_設定(ByRef pCmb As Windows.Forms.ComboBox, ByRef pArr() As String)
        Dim i As Integer = 0
        Try
            pCmb.Items.Clear()
            For i = 0 To pArr.Length - 1
                pCmb.Items.Add(pArr(i).Trim)
            Next
            pCmb.Text = pCmb.GetItemText(pCmb.Items(0))
        Catch ex As Exception
            'handle the exception as you wish
        End Try


    End Sub

    ''' <summary>
    ''' Returns the trimmed display texts in list order: an empty array when there are no items,
    ''' Nothing on an exception.
    ''' </summary>
    Public Function atCmb_配列(ByRef pCmb As Windows.Forms.ComboBox) As String()
        Dim wStr() As String = {}
        Dim i As Integer = 0
        Try
            For i = 0 To pCmb.Items.Count - 1
                ReDim Preserve wStr(i)
                wStr(i) = pCmb.GetItemText(pCmb.Items(i)).Trim
            Next
            Return wStr
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Appends the split pieces to the existing items without clearing them. BeginUpdate and
    ''' EndUpdate hold off repainting until all items are added.
    ''' </summary>
    Public Sub atListBoxOut(ByRef pListBox As Windows.Forms.ListBox, ByVal pStr As String, Optional ByVal p区切 As String = vbCrLf)
        Dim i As Integer
        Dim wListStr() As String

        wListStr = Split(pStr, p区切)

        pListBox.BeginUpdate()

        For i = 0 To wListStr.Length - 1
            pListBox.Items.Add(wListStr(i))
        Next
        pListBox.EndUpdate()
    End Sub

    ''' <summary>
    ''' The separator follows every item, the last one included: {"a","b"} gives "a" &amp; vbCrLf
    ''' &amp; "b" &amp; vbCrLf. Feeding this back to atListBoxOut therefore adds one extra empty
    ''' item.
    ''' </summary>
    Public Function atListBoxToString(ByRef pListBox As Windows.Forms.ListBox, Optional ByVal p区切 As String = vbCrLf) As String
        Dim i As Integer
        Dim wListStr As String = ""
        For i = 0 To pListBox.Items.Count - 1
            wListStr = wListStr & pListBox.Items(i).ToString & p区切
        Next

        Return wListStr
    End Function


    ''' <summary>
    ''' Passes the arguments to WritePrivateProfileString in section, key, value, file order and
    ''' returns its result, which is nonzero on success.
    ''' </summary>
    Public Function VB6IniFileWriteFullPath(ByVal IniFileName As String, ByVal Section As String, ByRef KeyWord As String, ByRef WriteData As String) As Integer
        Dim atc As Integer
        atc = WritePrivateProfileString(Section, KeyWord, WriteData, IniFileName)
        Return atc
    End Function


    ''' <summary>
    ''' The buffer is prefilled with 16000 spaces so the API has room to write. It writes the value,
    ''' or pDefault, followed by a null character, and only the text before that first null is
    ''' returned.
    ''' </summary>
    Public Function VB6IniFileReadFullPath(ByVal IniFileName As String, ByVal Section As String, ByVal KeyWord As String, Optional ByVal pDefault As String = "") As String
        Dim atc As Integer
        Dim R_データ As String
        R_データ = ""
        R_データ = R_データ.PadRight(16000, " "c)
        atc = GetPrivateProfileString(Section, KeyWord, pDefault, R_データ, 16000, IniFileName)
        Return Left(R_データ, InStr(R_データ, vbNullChar) - 1)
    End Function

End Class
