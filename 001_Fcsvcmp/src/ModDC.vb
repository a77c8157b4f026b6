Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Shared state for two families of reversible keyed string ciphers. The byte-shift pair works on
''' UTF-8 text and is exchanged as Base64. The table-substitution pair works on Shift_JIS text and
''' needs Dc_Ini to run before it is used.
''' </summary>
Public Module ModDC

    Public Const dc_ClsVersion As String = "1.0.0.0,   2015/09/10"

    ''' <summary>
    ''' Mode passed to _EncodeMessage and _DecodeMessage. With 0, each byte only has the cycled key
    ''' byte added or subtracted. With 1, the previous cipher byte also takes part, so each output
    ''' byte depends on all earlier bytes.
    ''' </summary>
    Private Const cCalc_Normal As Integer = 0
    Private Const cCalc_Hineri As Integer = 1

    ''' <summary>
    ''' Two-character marker that wraps the payload between random padding in Ea/_DecodeAdd and
    ''' Eh/Dh. The padding uses Chr(48) to Chr(122), which never produces a backspace or "{". The
    ''' payload is read between the first and the last marker, so a payload that itself contains the
    ''' marker still comes back whole.
    ''' </summary>
    Private cSeparater As String = vbBack & "{"

    ''' <summary>
    ''' Code page used to turn password strings into key bytes, and by the table cipher for the text
    ''' itself.
    ''' </summary>
    Private Const cEnc_Shift_Jis = 932


    ''' <summary>
    ''' Default key for Dc and Ec. DcKeySet replaces it. The Key02 default serves Dp, Ep, Er and Dr,
    ''' and the Key03 default serves Da, Ea, Eh and Dh.
    ''' </summary>
    Private _Key01 As Byte() = Encoding.ASCII.GetBytes("KEY01_PLACEHOLDER")
    Private _Key02 As Byte() = Encoding.ASCII.GetBytes("KEY02_PLACEHOLDER")
    Private _Key03 As Byte() = Encoding.ASCII.GetBytes("KEY03_PLACEHOLDER")

    ''' <summary>
    ''' Hashes the computer name joined with the trimmed suffix (as UTF-8) with MD5 and returns the
    ''' 16 digest bytes as Base64. The result is always 24 characters ending in "==". It stays the
    ''' same for a given machine name and suffix.
    ''' </summary>
    Public Function DcGetMachineID(Optional pAddPassWord As String = "yjzsAXMHECdCSn3S6_0qPY8") As String
        Dim Ary As Byte()
        Dim ee = System.Windows.Forms.SystemInformation.ComputerName
        Ary = System.Text.Encoding.UTF8.GetBytes(ee & pAddPassWord.Trim)
        Dim bytes As Byte() = _HashMD5(Ary)
        DcGetMachineID = Convert.ToBase64String(bytes)
    End Function
    ''' <summary>
    ''' Replaces the Dc/Ec key with the Shift_JIS bytes of the password. An empty password gives a
    ''' zero-length key, which makes the first pKey(0) lookup fail.
    ''' </summary>
    Public Sub DcKeySet(pPassWord As String)

        _Key01 = Encoding.GetEncoding(cEnc_Shift_Jis).GetBytes(pPassWord)

    End Sub
    ''' <summary>
    ''' Stores the caller's array itself, not a copy, so later changes to that array change the key.
    ''' </summary>
    Public Sub DcKeySet(pPassWord As Byte())

        _Key01 = pPassWord

    End Sub

    ''' <summary>
    ''' Reverses Ec: plain mode with the current Dc/Ec key.
    ''' </summary>
    Public Function Dc(b As String) As String
        Dc = _DecodeMessage(b, _Key01, cCalc_Normal)
    End Function

    ''' <summary>
    ''' An empty or blank p selects the default key. Otherwise p is used untrimmed, so surrounding
    ''' spaces become part of the key. Reverses Ep only when the same p is given.
    ''' </summary>
    Public Function Dp(b As String, Optional p As String = "") As String
        Dim wk As Byte()
        If (p.Trim = "") Then
            wk = _Key02
        Else
            wk = Encoding.GetEncoding(cEnc_Shift_Jis).GetBytes(p)
        End If
        Dp = _DecodeMessage(b, wk, cCalc_Hineri)
    End Function

    ''' <summary>
    ''' Reverses Ea. It recovers the text framed between the markers and discards the random
    ''' padding.
    ''' </summary>
    Public Function Da(b As String, Optional p As String = "") As String
        Dim wk As Byte()
        If (p.Trim = "") Then
            wk = _Key03
        Else
            wk = Encoding.GetEncoding(cEnc_Shift_Jis).GetBytes(p)
        End If
        Da = _DecodeAdd(b, wk)
    End Function


    ''' <summary>
    ''' Blank input gives "". The text is decoded in chained mode, then the part between the first
    ''' and the last marker is returned. Example: "abc"+marker+"hi"+marker+"xyzwvu" gives idx1 = 3
    ''' and idx2 = 7, so Substring(5, 2) returns "hi". No marker, or only one, gives "".
    ''' </summary>
    Private Function _DecodeAdd(Bcote As String, ByRef pKey As Byte()) As String
        If (Bcote.Trim = "") Then Return ""
        Dim str As String = _DecodeMessage(Bcote, pKey, cCalc_Hineri)
        Dim idx1 As Integer = str.IndexOf(cSeparater)
        If (idx1 < 0) Then Return ""
        Dim idx2 As Integer = str.LastIndexOf(cSeparater)
        If (idx2 <= idx1) Then Return ""
        '------------------------
        Return str.Substring(idx1 + cSeparater.Length, idx2 - (idx1 + cSeparater.Length))
    End Function
    ''' <summary>
    ''' Undoes _EncodeMessage byte by byte with the same key cycle and mode. Any exception, such as
    ''' malformed Base64 or an empty key, shows an error box and yields "".
    ''' </summary>
    Private Function _DecodeMessage(Bcote As String, ByRef pKey As Byte(), pCalcNo As Integer) As String


        Try
            Dim data As Byte() = Convert.FromBase64String(Bcote)
            Dim ret As Byte() = New Byte(data.Length - 1) {}
            Dim KeyIndex As Integer = 0  '2015.05.28 0<-1
            Dim Tmp00 As Integer = 0
            Dim pre As Integer = 0
            For i As Integer = 0 To (data.Length - 1)
                ' The key index wraps, so a key of length n repeats every n bytes. It must start
                ' at 0 to line up with the encoder.
                If KeyIndex >= pKey.Length Then
                    KeyIndex = 0
                End If
                Select Case pCalcNo
                    Case cCalc_Normal
                        '------------------------
                        Tmp00 = CInt(data(i)) - pKey(KeyIndex)
                        ' Adding 65536 before masking keeps the value in 0..255. Example: cipher
                        ' 10 and key 200 give -190, then 65346 And 255 = 66, and the encoder turns
                        ' 66 back into (66+200) And 255 = 10.
                        Tmp00 = (Tmp00 + 65536) And 255
                        ret(i) = CByte(Tmp00)
                    Case cCalc_Hineri
                        '------------------------
                        Tmp00 = CInt(data(i)) - pKey(KeyIndex) - pre - (pre >> 2)
                        Tmp00 = (Tmp00 + 65536) And 255
                        ret(i) = CByte(Tmp00)
                        ' pre must be the cipher byte, not the recovered byte, because the encoder
                        ' chains on its own output. Swapping them would desynchronise every byte
                        ' after the first.
                        pre = data(i)
                End Select
                KeyIndex += 1
            Next
            ' Bytes that are not valid UTF-8 are decoded with replacement characters rather than
            ' failing.
            Dim ee As String = Encoding.UTF8.GetString(ret)
            Return ee
        Catch ex As Exception
            ' The error title is itself stored encoded and is decoded with Dc, so it uses whatever
            ' key Dc currently holds.
            System.Windows.Forms.MessageBox.Show(Dc(_cエラー_on__DecodeMessage) & vbCrLf & vbCrLf & vbCrLf & vbCrLf & ex.Message, "",
                                               System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return ""
        End Try
    End Function


    'Encode
    Public Function Ec(w As String) As String
        ' Plain mode with the current Dc/Ec key. Dc reverses it.
        Ec = _EncodeMessage(w, _Key01, cCalc_Normal)
    End Function

    ''' <summary>
    ''' Same key choice as Dp: blank p selects the default key, anything else is used as Shift_JIS
    ''' bytes.
    ''' </summary>
    Public Function Ep(w As String, Optional p As String = "") As String
        Dim wk As Byte()
        If (p.Trim = "") Then
            wk = _Key02
        Else
            wk = Encoding.GetEncoding(cEnc_Shift_Jis).GetBytes(p)
        End If
        Ep = _EncodeMessage(w, wk, cCalc_Hineri)
    End Function

    ''' <summary>
    ''' Same key choice as Da, but the text is wrapped in random padding first, so equal inputs give
    ''' different outputs on each call.
    ''' </summary>
    Public Function Ea(w As String, Optional p As String = "") As String
        Dim wk As Byte()
        If (p.Trim = "") Then
            wk = _Key03
        Else
            wk = Encoding.GetEncoding(cEnc_Shift_Jis).GetBytes(p)
        End If
        Ea = _EncodeAdd(w, wk)
    End Function

    ''' <summary>
    ''' The prefix has 3 to 8 characters and the suffix brings the padding to 11 in total. Example:
    ''' a 5-character prefix gets a 6-character suffix. The whole frame is encoded in chained mode.
    ''' </summary>
    Private Function _EncodeAdd(Wcode As String, ByRef pKey As Byte()) As String
        Dim smstring1 As String = _atRandomString(3, 8)
        Dim smstring2 As String = _atRandomString(11 - smstring1.Length, 11 - smstring1.Length)
        Dim InsertStr As String = smstring1 & cSeparater & Wcode & cSeparater & smstring2
        '------------------------
        Return _EncodeMessage(InsertStr, pKey, cCalc_Hineri)
    End Function
    ''' <summary>
    ''' Adds key bytes, cycled by position, to the UTF-8 bytes of the text, then returns the result
    ''' as Base64. An empty string gives "".
    ''' </summary>
    Private Function _EncodeMessage(Wcode As String, ByRef pKey As Byte(), pCalcNo As Integer) As String

        Dim KeyIndex As Integer = 0    '2015.05.28 0<-1
        Dim tmp00 As Integer = 0
        Dim pre As Integer = 0
        Dim Z() As Byte = Encoding.UTF8.GetBytes(Wcode)
        Dim buffer As Byte() = New Byte(Z.Length - 1) {}
        For i As Integer = 0 To (buffer.Length - 1)
            If KeyIndex >= pKey.Length Then
                KeyIndex = 0
            End If
            Select Case pCalcNo
                Case cCalc_Normal
                    ' Plain mode reads _Key01 directly rather than pKey.
                    tmp00 = (CInt(Z(i)) + _Key01(KeyIndex)) And 255
                    buffer(i) = CByte(tmp00)
                Case cCalc_Hineri
                    ' Chained mode adds the previous cipher byte plus a quarter of it, so changing
                    ' one input byte alters every later output byte.
                    tmp00 = (CInt(Z(i)) + pKey(KeyIndex) + pre + (pre >> 2)) And 255
                    buffer(i) = CByte(tmp00)
                    pre = tmp00
            End Select
            KeyIndex += 1
        Next
        Dim ret As String = Convert.ToBase64String(buffer)
        Return ret
    End Function
    ''' <summary>
    ''' Length is drawn from pMin..pMax inclusive. If it equals the previous call's length it is
    ''' drawn once more, though the repeat may still match. Characters come from Chr(48) to
    ''' Chr(122).
    ''' </summary>
    Private Function _atRandomString(pMin As Integer, pMax As Integer) As String
        Dim n As Integer = 0
        Dim stw As String = ""
        Dim RandNum As Integer = Rand_Next(pMin, pMax)
        If (RandNum = _prln) Then
            RandNum = Rand_Next(pMin, pMax)
        End If
        ' _prln is module-wide, so successive calls from Ea and Eh influence each other's lengths.
        _prln = RandNum
        For i As Integer = 1 To RandNum
            n = Rand_Next(48, 122)
            stw &= Chr(n)
        Next
        Return stw
    End Function
    ''' <summary>
    ''' Builds an unsigned 32-bit value from four cryptographic random bytes, reduces it modulo the
    ''' span, and shifts it to start at pMin. Example: pMin 3 and pMax 8 give a span of 6 and
    ''' results 3..8. When pMin equals pMax the span is 1 and pMin is always returned.
    ''' </summary>
    Private Function Rand_Next(pMin As Integer, pMax As Integer) As Integer
        Dim range As Integer = pMax - pMin + 1
        Dim ret As Integer
        Dim rb As Byte() = New Byte(3) {}
        Dim num As Long
        Dim rng As New RNGCryptoServiceProvider()
        rng.GetBytes(rb)
        num = 0
        ' The last multiply is by a Long, so the value up to 2^32-1 fits without Integer overflow.
        num = ((rb(0) * 256 + rb(1)) * 256 + rb(2)) * 256L + CLng(rb(3))
        If (range < 0) Then
            range = range * -1
        End If
        ret = CInt(num Mod range)
        Return ret + pMin
    End Function
    ''' <summary>
    ''' Returns the 16-byte MD5 digest. Clear releases the provider afterwards.
    ''' </summary>
    Private Function _HashMD5(pBarr As Byte()) As Byte()
        Dim ret As Byte()
        Dim md5 As New MD5CryptoServiceProvider()
        ret = md5.ComputeHash(pBarr)
        md5.Clear()
        Return ret
    End Function

    ''' <summary>
    ''' Length chosen by the latest _atRandomString call.
    ''' </summary>
    Private _prln As Integer = 0
    ''' <summary>
    ''' Password Dc_Ini passes to Da to unpack the substitution tables.
    ''' </summary>
    Private cParaPW As String = "RlMMc5DC7mD2XgjlUAgXslZiLwXF76GikatcweLK="

    '----------------------------------------------
    '　変換コード
    '----------------------------------------------
    Private Const cReplaceSize As Integer = 5
    ''' <summary>
    ''' Forward substitution tables, one per selector value 0..4, each indexed by a plain byte
    ''' value, so each needs 256 entries. RevH(t) must be the inverse of CnvH(t) for Dr to undo Er.
    ''' Both stay Nothing until Dc_Ini runs.
    ''' </summary>
    Private CnvH(4)() As Byte
    Private RevH(4)() As Byte
    '----------------------------------------------
    Private cCnvP00 As String = "oHMPrXwRYTerhR2JPOe6hT7CjDv93aF2GNeaPchhAq+KTgatkF0GiS2+j0HhrVLcmifUhQmTUgimaAWmbT7yuYMx+cRs9Zk85r2BRv32zYEhrF4ju3wvoT/HZRyYIcWQUQKJJMaQbTXVtmEyx4AJhS/WuYljIue2cA6TOfeyXh2JIbJJ/LVa/tmrcxmTZBrWuHk2w694EH8JhlEEnmsg2KNd9rZnI7plGoglp0DxpDHKmVkgtWgfxJ1oHcBzON+iOb9qJM6UcjPouXQelFAHhSjFYe2tRwiGEKVlH8qVPemvfTzmwYFRA3oDbwSlcC7eupBK6aVP6ch/G8dyC4cPwWn50a+ITfe6hT8Gq3A6za1xC4klrodXEtCghT3IfhGbY/3PqU3alSbgnjzcqnIz1YBL7N/Gl1sBqWT5pEbgxJBYG7iQXfmyUOnFexu6YvGgN+KSH8KPTf/JdCvOtpFA8bqiZPexVeXMoV8fuqVjC4wjsHoZombqq0/bs2j1un9J+c94Pt2+kVUFi2YYmCqtYyrUnnI3AKtnAIAkynkauk7WgxK3WtKXUxXHgRTGh04FmFr95adc4ZArzp9cK9vLlTrWjTn2tmMhky7BWyKmOdWqdjPak1X13rFqJbujWOSMJ72YWwrDmmwtxXURmmP5yZ8xsmX51pUft304+MJ2Pdu9kVEAhFQGkvXjy6yMdmA="
    Private cCnvP01 As String = "i4Yrw5Hy7Z1B86xB37N6RuGSYAWufSfOkXIarE/Mh0L1xKJyOOCcP7xuKsNwMqlK0m4sr0PjyKVrCoZR9Neudj/NsGb6nz7EoWQPv5RiFp1F2KN5JbSFHaxd38aAA51iJ82ILNOhci/ZqlMRokPQcwmteyrgvJlV+bZWAbNl+9N9EIkTxX8Uo2Qex34ixoNK+8eWPAOfQMBf9NO0hFD327xuB3cew3QTvWf3r0n+x1382LuJMMORUAq+i0jq0Y8qmyqscT7y5bijZQGSLMKiWf/ZiSakSg+MJrmHVRipRACdcCzCkkYDjjnAXfTLoV8ayLKGNtSHMuGoVBKNLK1SCZAqvJddFKJPCpRwMMuqURGfRL5X9tSnZyfJqmsWnjvdtGcPqEjVgR3GcPG3jV4UsmMjuY5iBqFIA508tkrpvJtbFbCWUPSuV/HSiTvlhB2aPPy2TfnjxpxK4cKQXxanbBfWlTCoQM6wikT6y6p9ILla99CCIdGAG5ko4qMxzJ5jK8t3LNTCoFIQpX05vWb5v5hfEMuhdiy5dP7DoVwBljLHfgWsUsyPUQOya/vRkFsexZQ7BaNS4ZEt1a5/Q+nRq2MMfTDhp1EJhS6yR/u2WwCeaDPEZhmvfjnXqlgnznwYhjPqwZNuIeW5eBOLQ/fFeDu1a/y0kjO3gTjnxHoPvXpC/8ilTQurI92OYFst/RM="
    Private cCnvP02 As String = "l5B1P/izZQ9RTdRrEK93NshtMMWgeCnRk28Wmjy0WBm/kWESwYgnrkrxzpFG/adV5Zhb9qtjGcCNS+S0aS7rto0v47Zg35Ay37OBSe7Wp1/ypFEDlUkCeROLGcR9AYxG+umsXB/CmmIXt2guynUCehK4lF4buJNO5p4zxZY52qhAyoIOwXj4v4VF9sp/NeC9nmEUq4Q2vWjxrYNH6s+ZbSKva/a1kkfdpzzBdfvomDXcwI5jAnMpz7uGOeSbbxOVJpk95syigDoBmU/hl0Dst2cnpkjVeUjOayPTp24Xnm8ZxJhODJ9zHa9GwHpEAqmKUhG7dxWaVAeLLdFrAHcBo0fOnmMc0Z0867SJR+PJekLjokPOfDzuy6ZjKNCCHpM666djIpVEyWQdrj7nzJtlGJNUA655JdyidRqpS9SAPvzSv5d5QNGTOd66eiraeB2dP/y2W/zjuZRF2KddGcOTU/jdrlPfkSzUrGg65MmlUOeSTgKENdWFL7JI/LZG376ddimtcB3as3Iuyqlf7aND0LGNRAGdbR+oX+S0fiCldP7EcQioSdKSUAe6bQ69ilIDjVLj1ZM/uFHhw59fG7qWU+ifR+C0YQq1XfC0TP60R+W+h1cHgkHu1KtxOMenag6MGJdpIM+vfk33xHgKlV7ywZkqvXD525Yu07F6O8+EROC8jEr8wKtwA3sTZmM+698="
    Private cCnvP03 As String = "uooqy9CLTKqGWPSobSHJm1r3zJt5OdGlYDHXkyOjVQarZzrcvogrxXUUt2YAp0jOdPrnliDFj10ZqEwMqnhF4LJfI7hl648v57yETvTgvnAOlEz9wXQ2qVzrnXYIfTrzyp9M0K12PfvUo1kWuF7ehC/mv4JaBrWKPtyROuegSfCWMcVwO8FW9s+lcRmkdS7hvHU+yqRd648Zp35M8OO3kUvsoz7StHINozGzWunVhxywdDzpu10ToGsmz65cLcBv85Y13LR3S/LcrGb+sGYuvm4gjimuSfy3XACYYBuqRwGLZjHZuXY81ZEhpEgFsnVIA7J1E5Qqx6lU57hfAHX935AowppbFqhK+L6XahTEcT3qoDi/aybKoHQn6rlsCH4izJE54IUvs1cQkSjMl2olxG4pu4xTBrVnO+WWOMFtJN6rgTn10IgosGAqw3Mztl7oj1bwomYWy61j9NCSbinToFUYplbSdRK4k0kTu6N2EaE53LJhB50qr1XYrmLfnl8XvIMnzpxuOePJeEbfkTCrURCwdDnayJM824Q69cGDO79zCnk7w2cRwpJX+a2DNOfCkmH53qFBznojxKRmLM69ii3IZxfAcAuiOM+LKtWSHL+NUQOKMdqaajLMn0oYuXILexPFo18fvpdR97Jh+9mRNeebPtR3R+CDLNesiEPHpWkq16uCIdSVRc4/EOfquaA="
    Private cCnvP04 As String = "roNGAGs1ul7y3YgNn2Qc1aM/+taxgjTel3ghtVHcjmAYxKxxOd6lUuejex64fwh/JKZyAmcQvIxfAXMsxp5kDqpUGahRzGj75LuPaRjau3YWmkPwsW0ejzm9VBuWMcuWXCS6XiG6i1wCo1APmjnCavvnwoRO++KxXgR5K9aLK8xqCogl3ZEcr3Q8679hFaeGVQq3dD/flCCOLtewcUL688V7G45EBYou1YApuFUcnSrAm2Mdv18WqX1O8MV0POmgOLRuJ9KrgDkCqGL3t3w41otGwG0BazO7S+7DoWcIfjTev5tQA4Ba/sVl+sKRWRW+gUsElDi3bSfBcyqtU+uMTNNwHb6YXQFzKMy2hjHnonggnz7Ffjz5zKVoMdqiTtCPUuSsa+qdPLiWN7t5NO7JkzHqrJBS+OWegSu0SsJ7OeS/o2Ehx3kYkEsKnkj1njvSgVPsjTngxJVBwo9QCbqHQt/GgCiiOdO1hk0VrZJL66I6zbJdB6MxsVPhuGDtxJBVF7doG6yPVASybjHbmyiZPfjWpHQ68NOKOLR0QtSLVOGWQMyfTNamZx7HhSDEj2oky5pOCJM1r1Tht4FG/9bEnFX6p2MaoUbykz/HZSy+U/fexKJR3q50Sv3Xq1kpxG/znVEFtIRPB7SJOsZ2J92RNN2MOL5nLrZM++a9iDa8mEn/68WjSxZ7WvfbqoJD/vc="
    Private cRevP00 As String = "nIssjI0pr03KnErTl1wPt38i0pRlL9asZDbdkS6fPebCiFP+98p+Gp5J/suBO65g/qWBFpJPC7CALK1yGMGhaSG7k1PjlTXMoWoVwINcDZAwq18WrVcTjyakSfuuTfvTpG8RnGMUv4xM/buQPcJe76p+OO3OqHxF2Zs3x6dhDKI2um3zznsOm1kdwX8jxoZdEqN5JNmYO8Ne8tvChF0azqlgCY035qBXAGn3vFIHhAmWVwqtcQOiWRnNnmD58b1r8KRN+9ildynjtXMRgynUjkHtli+2WxahMc2XVwmiQvK9oGYOsV8gw3sFfSXLoGs73L+EKK9I4btuGrpf8rdcF5YmvIZVDZ1G8rqccx3QlHEWpjm/ekcIn3xDA51T97ZrMsBzNLxyF4RU85lM9tKkUtmuZCfds3wt8r9n544rzqJwON/DnlPzo1AUm0PvkzS0ThSRGrB7N+SmVgKQWBu+hjj1vGb4oFUKq3xT/efGhyu4bjfWjkrHbQR/PNB3I9alfCe3kE8Ov3kyz72IMqU40rCLUyHOrnUXqkTcuHQQqUvUgxO2XdeYWBnRkCfZqXlI+uKccSq/V9udcSjMo3JG76xa5Kh0EZtU34sjp27+n08Nso9L4rlwOOOlehncnz+9V/nmvoRbBrF5G6VR7siLPeODLatSF5IguH9ODqtHAJBrNNGxYPcHjh6vjUo7Ifk="
    Private cRevP01 As String = "lGwr5MdqEWAq5pkjtHtH/dWOUf714KR8INKUMKxQ26uGOuzCmlzzrlkGq1Pkwl3qq00AdfW7hUYIjzbarH1N7NKFVfarTtyPYBjCn2AjwG8GeC7WnVYAZ/erUQiHH8OTUxWoSAKSaiCyfBvNnELBWOnQol4btZtqEqZD1rtuG7tO3Jg287RH47WBQ+GbaR3LnVUZn3IZni2kVxvQnmko78V6GZ5aFZ1XFZEuwFkUkSCxeDPbnEj2wZVWC6ZMCppMymf3zaNfGrqYWf23VPDalT/0nU3cfDzVfy7ZvIw7zapkJc+idRTIhyGUMcaRVgKqe0gFlDy8bjrJilHOfhORWeuJRgSheyOiYRfQoFkQlWkSoC+oS/bQpolD/NicT9WhdhCWZOWYNqt5DoU127yPOr2JRwKhZBerkUDLaPClbizcuXxI8r9uC5JoE5VV4qBMxqhc16lzLtiaOOS3m3AazY9gBZAipUUDolwZxqZtDaFL589/H7tk+KpCAIghs3w59LxgEaWEVAaxYjbenz7HdDLbq45aGLZgBIYq4ZhO+qNQ2Iha54Q+68WZWOe6eVAJmFv03rNq7J5B/Nm2jkwGrV30tGwns28gnkzUhFPxkDz34MWEFsiCTBCxdxnZqE/ejyvTpXVK9evBdiCpaTTRhzywWfethyCPQfnivHL/5rmgdh3Cd1H1rkeWfWZGC+o="
    Private cRevP02 As String = "p4VYG/GxKfGUVuKRPebNsHIUs31B7reTNPHJdPmhQPrZonI1/dGXOcaCRuWjc/S6XuTQiiK7hEj7z3Us1baTRgSFYAF/Bm4Hpm8j2KN2Pcl5CZ5pE5pY3Jg6tYgjjT3kuJVU8MiETP/Kpl8fw3sIcgWgdyvZpIpJ6qM7zq5b98dk8aU7+b9YDK97ONR6Q+7hvnxJ2b95EY0eoWIdxqFgH7t7FptH+rppHooorFIVoDHKpXo4zYZQ9NavaC3IqFr4niu1jFwFvIFbD5U9vHMywoI1rl7upYEalEPy0KFQ6sKBSf3JnVIVtlrrkD7s1K6OSw2tZgCAI82TNeeaRdByP8RZ99CwjkfNqHAx4KN6Kuy0X+B+FMWnYSPDnl/6uWkOrlnz1HcKhRTLdAWhcy7YlC3Wk2AXuIY5A5Aupz7HlFYOyaSIQd+kUO/Pfx+/VN6aKdB+A5FUGc6aOfPMuIg75qGBP9qIJLaNT/TovJla8b5rGtGKPOCCK7FI+7VE5LmVbBOOXAOqdR/RhmQamDvAaCLIjmgm2KplDI1FBIsy2HQIkR/HdQmobSjUoU0Mqnk826pZKtCNGJk69uCpiED50oMfqGUtuHc8wXcaj1jjfS3kt4ZC2aliMO24iDwIljOrRNKheDjqy6VkAYEVoGYNnlzrnEfAkiuobjby3qxaC5hoILqURwWXRZVrQvbiztk="
    Private cRevP03 As String = "w7NkA86J9/KWW+aTQOfMrHACrGAs1p1d+eOrVOGRLua+gloLt3olr0zownQTqj7UfBa/auvBm18Unknyu5BT8ceFX/61UMqGRAaqfjPouGcCgCXckDPXhx6dPwF7EZ5gF72GHb6IYRvAn0YFolXUeBC+i1QVv5hZ8K1F6tGDNtl8F5Ii3Jo438CPVPKldh7dxpZqAq9jBnb/uoJF7tOhcSiuVNmleye+ggiEIJZd8aBR/evWkTnipYVC3cFvOeKTI6ZaCq5qLdOudBGiTOfAgR/OZgiEHsqBC6lyLOWoRfPKp20o3Jh5IrFX1JNlHcekckf0w4EirnglsnoRmjfAlD/EgTn346BA77iNUvfRimgQjSChUxO4gFUFwY8wuVny0IMy5pk8xGMhoUHgtI1g/7V/Ov3uu4Yj2axe8Zw68t+qezXw1Iwyrmw3yItJ1pErr30Qfy3Rp4IwsHQg3sOQVvnfokK9WunNo14ivppnEaRO58FxEqpK0oAa0I0Yun9A7L1hJcizgi/Ym2wipkvVhVUXsIRA/NWPNbZpMLt8MbZpCYZL5pJB78ifTeO7eVAUuIEm2KdN3X8q0LJxNNy6fRmcQdiqVu/GcBOMH8Rv/s6fZy/QfUjq2sCOT+DVqEjXcga2h0L848KdQcxwIMaKKdt3EZo6+69RAquFRt6KVPHRqnQwwaFX9XE+DquBQj4="
    Private cRevP04 As String = "uoRiE+ubDc5vOrxPAJteFJ9L/Nm2iDv2xJxR5IwYnnAqxa9uM9mUOseCQNOVVNWDGZlwCW4i1KeALKyCQAe1gUDQrXIGfxeVZCHCm1cbvHkXm0f3w4E8uWT3o3shoFgGsoxI3KxiLtmfchPTkSuuRODHlVMRrYBI144ernkVrW3/u2Ly3Z4nyah9QOmpfSTQp2EmvadZ965U5LyMRAu2oGb/vl/82Yw/5pUvsUQIgRWmZizlrEj0wJZY/OWvikjTcviwfjjryZJeEJZMzpZd+Lh9Eoo0qnkPiUTzzK5e6c6SXCO9hSvtwWsBagGjeS/ms5hY6qU7y5xW+s9uBIoWyYQcsIlHCJQz2qBzK9SpYie4ZOaaPOrQmGoo7b9qEYQs1Y415okislkNmiPImmsozHMow6x4KOGdcCi5ZOiabDbqzZZ3O8Z7C6FnEJpo7aNU4bxl9cKQTwaSL+K2j2IMrmouxYIcmkkIuX5JA7yEI6dO69eJPfWqUN59PNWCLePInU/XqW5C8r2XOwSNOMJa8M2jbzPZtngntE/55bFhDXoinj78xFwQs4xO55JT8dClbCWxjTnGZueYWQuebx7Pm1Dyrlwgqmccjyq4YB6iP+vQonwmsXYh4L14Mc+6cQhz9611QPPTmm0irWbzw5VN8Mhn+b9WC4YcvYpOD5k02JdmHcSjWyzFb8msc2sq1NA="

    '----------------------------------------------
    ' ブリッジコード
    '----------------------------------------------
    Private cSmstrm As Integer = 19216
    ''' <summary>
    ''' Starting values of the table-selector state, the XOR-stream state and the two running sums.
    ''' Encoder and decoder must begin from the same four values.
    ''' </summary>
    Private cSmRplc As Integer = 191322
    Private cCsum As Integer = 19241113
    Private cHsum As Integer = 1596331
    Private cEnCodetype As Integer = cEnc_Shift_Jis
    ''' <summary>
    ''' Offset at which the table selector starts reading the key. It also makes the minimum key
    ''' length 5.
    ''' </summary>
    Private c位相 As Integer = 3

    '----------------------------------------------
    ' 拡張機能
    '----------------------------------------------

    Private Const _cエラー_on__DecodeReplace As String = "Ke/5V8sOJrwkkLahUJWlyZyn1bOblebLyd2W"
    ''' <summary>
    ''' Error titles stored encoded and decoded with Dc when shown.
    ''' </summary>
    Private Const _cエラー_on__DecodeMessage As String = "Ke/5V8sOJrwkkLahUJWlyZyn1bOWlenSyeGW"


    ''' <summary>
    ''' Returns the first n characters. A negative n gives "", a string shorter than n comes back
    ''' whole, and any exception returns the input unchanged.
    ''' </summary>
    Private Function __atStrLeft(pSrc As String, n As Integer) As String
        Try
            If (n < 0) Then Return ""
            If (pSrc.Length < n) Then Return pSrc
            __atStrLeft = pSrc.Substring(0, n)
        Catch ex As Exception
            Return pSrc
        End Try
    End Function


    '----------------------------------------------
    '　変換コード
    '----------------------------------------------
    Private Function CnvCsvToIntArr(pIntCsv As String) As Integer()
        ' Each field goes through Val, so non-numeric text becomes 0. An empty input gives one
        ' field and so an array holding a single 0.
        Dim wARR As String() = Split(pIntCsv.Trim, ",")
        Dim RET(wARR.Length - 1) As Integer
        For i = 0 To RET.Length - 1
            RET(i) = Val(wARR(i))
        Next
        Return RET
    End Function
    Private Function CnvCsvToByteArr(pIntCsv As String) As Byte()
        Dim wARR As String() = Split(pIntCsv.Trim, ",")
        Dim RET(wARR.Length - 1) As Byte
        For i = 0 To RET.Length - 1
            ' Masking keeps the low 8 bits. Example: "300" gives 44 and "-1" gives 255.
            RET(i) = Val(wARR(i)) And 255
        Next
        Return RET
    End Function
    ''' <summary>
    ''' Parses two hex digits per byte. Example: "0AFF" gives {10, 255}. An odd length shows a
    ''' message box and returns Nothing. A non-hex pair throws from Convert.ToInt32.
    ''' </summary>
    Public Function HexToByteArr(pSrc As String) As Byte()
        pSrc = pSrc.Trim
        If ((pSrc.Length Mod 2) = 1) Then
            MessageBox.Show("文字数が偶数ではありません。" & vbCrLf & vbCrLf &
                            "nothing を返します。", "",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Dim ret As Byte() = New Byte(pSrc.Length \ 2 - 1) {}
        For i = 0 To (pSrc.Length \ 2 - 1)
            ret(i) = Convert.ToInt32(pSrc.Substring(i * 2, 2), 16)
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Must run before Er, Dr, Eh or Dh. Each table is unpacked with Da and then converted from
    ''' hex. If Da fails it returns "", which becomes an empty table and fails at the first lookup.
    ''' </summary>
    Public Sub Dc_Ini()
        CnvH(0) = HexToByteArr(Da(cCnvP00, cParaPW))
        CnvH(1) = HexToByteArr(Da(cCnvP01, cParaPW))
        CnvH(2) = HexToByteArr(Da(cCnvP02, cParaPW))
        CnvH(3) = HexToByteArr(Da(cCnvP03, cParaPW))
        CnvH(4) = HexToByteArr(Da(cCnvP04, cParaPW))
        RevH(0) = HexToByteArr(Da(cRevP00, cParaPW))
        RevH(1) = HexToByteArr(Da(cRevP01, cParaPW))
        RevH(2) = HexToByteArr(Da(cRevP02, cParaPW))
        RevH(3) = HexToByteArr(Da(cRevP03, cParaPW))
        RevH(4) = HexToByteArr(Da(cRevP04, cParaPW))
    End Sub
    ''' <summary>
    ''' Table cipher with the default key unless p is non-blank. Dr reverses it with the same p.
    ''' </summary>
    Public Function Er(Wcode As String, Optional p As String = "") As String
        Dim wk As Byte()
        If (p.Trim = "") Then
            wk = _Key02
        Else
            wk = Encoding.GetEncoding(cEnc_Shift_Jis).GetBytes(p)
        End If
        Er = Dc_EncodeReplace(Wcode, wk)
    End Function
    Public Function Dr(Bcote As String, Optional p As String = "") As String
        Dim wk As Byte()
        If (p.Trim = "") Then
            wk = _Key02
        Else
            wk = Encoding.GetEncoding(cEnc_Shift_Jis).GetBytes(p)
        End If
        Dr = Dc_DecodeReplace(Bcote, wk)
    End Function
    ''' <summary>
    ''' Same as Er, but pads with 3 to 10 random characters before the payload and enough after it
    ''' to make 13 in total. Example: a 4-character prefix gets a 9-character suffix.
    ''' </summary>
    Public Function Eh(Wcode As String, Optional p As String = "") As String
        Dim wk As Byte()
        If (p.Trim = "") Then
            wk = _Key03
        Else
            wk = Encoding.GetEncoding(cEnc_Shift_Jis).GetBytes(p)
        End If
        Dim smstring1 As String = _atRandomString(3, 10)
        Dim smstring2 As String = _atRandomString(13 - smstring1.Length, 13 - smstring1.Length)
        Dim InsertStr As String = smstring1 & cSeparater & Wcode & cSeparater & smstring2
        '------------------------
        Return Dc_EncodeReplace(InsertStr, wk)
    End Function
    ''' <summary>
    ''' Reverses Eh. Blank input, a missing marker or only one marker gives "".
    ''' </summary>
    Public Function Dh(Bcote As String, Optional p As String = "") As String
        If (Bcote.Trim = "") Then Return ""
        Dim wk As Byte()
        If (p.Trim = "") Then
            wk = _Key03
        Else
            wk = Encoding.GetEncoding(cEnc_Shift_Jis).GetBytes(p)
        End If
        Dim str As String = Dc_DecodeReplace(Bcote, wk)
        '------------------------
        Dim idx1 As Integer = str.IndexOf(cSeparater)
        If (idx1 < 0) Then Return ""
        Dim idx2 As Integer = str.LastIndexOf(cSeparater)
        If (idx2 <= idx1) Then Return ""
        '------------------------
        Return str.Substring(idx1 + cSeparater.Length, idx2 - (idx1 + cSeparater.Length))
    End Function

    ''' <summary>
    ''' For each Shift_JIS byte, the selector state picks one of the five tables to substitute it.
    ''' The result is then XORed with the low byte of the stream state plus both running sums. csum
    ''' absorbs the cipher byte and hsum the plain byte, so every output byte depends on everything
    ''' before it.
    ''' </summary>
    Public Function Dc_EncodeReplace(Wcode As String, pKey As Byte()) As String
        Dim KColumn As Integer = 0
        Dim KHead As Integer
        Dim smstrm As Integer = cSmstrm
        Dim smRplc As Integer = cSmRplc
        Dim csum As Integer = cCsum
        Dim hsum As Integer = cHsum
        ' Keys shorter than 5 bytes are rejected with a message box and "".
        If (pKey.Length < c位相 + 2) Then
            MessageBox.Show("パスワードの桁数が短すぎます。" & (c位相 + 2) & "桁以上。", "",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End If
        ' Characters that Shift_JIS cannot represent are replaced during this conversion and do
        ' not come back from Dr.
        Dim Z() As Byte = Encoding.GetEncoding(cEnCodetype).GetBytes(Wcode)
        Dim buf As Byte() = New Byte(Z.Length - 1) {}
        Dim RR As Byte
        KColumn = 0
        KHead = c位相
        For i = 0 To Z.Length - 1
            If (KColumn >= pKey.Length) Then KColumn = 0
            ' KHead starts at 3 and uses only the first len-3 key bytes. Example: with an 8-byte
            ' key it runs 3, 4, 0, 1, 2, 3, 4, 0 and so on, while KColumn runs 0 to 7.
            If (KHead >= pKey.Length - c位相) Then KHead = 0
            smRplc = (CInt(pKey(KHead)) + smRplc + (smRplc >> 1) +
                                         (smRplc >> 7)) And &HFFFFFFF
            RR = CnvH(smRplc Mod cReplaceSize)(Z(i))
            smstrm = (CInt(pKey(KColumn)) + smstrm + (smstrm >> 2) +
                                              (smstrm >> 5)) And &HFFFFFFF
            buf(i) = RR Xor CByte(((smstrm + csum + hsum) And &HFF))
            csum = (csum + buf(i) + (buf(i) >> 3)) And &HFFFFFFF
            hsum = (hsum + Z(i) + (Z(i) >> 3)) And &HFFFFFFF
            KColumn += 1
            KHead += 1
        Next
        Return Convert.ToBase64String(buf)
    End Function

    ''' <summary>
    ''' Mirrors Dc_EncodeReplace step by step. Both states and both sums must advance exactly as in
    ''' the encoder, or every byte from the first mismatch onward decodes wrongly.
    ''' </summary>
    Public Function Dc_DecodeReplace(Bcote As String, pKey As Byte()) As String
        Dim KColumn As Integer = 0
        Dim KHead As Integer
        Dim smstrm As Integer = cSmstrm
        Dim smRplc As Integer = cSmRplc
        Dim csum As Integer = cCsum
        Dim hsum As Integer = cHsum
        If (pKey.Length < c位相 + 2) Then
            MessageBox.Show("パスワードの桁数が短すぎます。" & (c位相 + 2) & "桁以上。", "",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End If

        Try
            ' Malformed Base64 throws here and is reported by the handler below.
            Dim Z As Byte() = Convert.FromBase64String(Bcote)
            Dim buf As Byte() = New Byte(Z.Length - 1) {}
            Dim RR As Integer
            KColumn = 0
            KHead = c位相
            For i = 0 To (Z.Length - 1)
                If (KColumn >= pKey.Length) Then KColumn = 0
                If (KHead >= pKey.Length - c位相) Then KHead = 0
                smstrm = (CInt(pKey(KColumn)) + smstrm + (smstrm >> 2) +
                                                  (smstrm >> 5)) And &HFFFFFFF
                ' The XOR uses csum and hsum as they were before this byte. That is the same
                ' moment the encoder used them, which is why both sums are updated only after the
                ' XOR.
                RR = Z(i) Xor ((smstrm + csum + hsum) And &HFF)
                smRplc = (CInt(pKey(KHead)) + smRplc + (smRplc >> 1) +
                                             (smRplc >> 7)) And &HFFFFFFF
                buf(i) = RevH(smRplc Mod cReplaceSize)(RR)
                ' Here csum takes the cipher byte and hsum the recovered byte, matching the
                ' encoder's buf(i) and Z(i) in that order.
                csum = (csum + Z(i) + (Z(i) >> 3)) And &HFFFFFFF
                hsum = (hsum + buf(i) + (buf(i) >> 3)) And &HFFFFFFF
                KColumn += 1
                KHead += 1
            Next
            ' The same code page as the encoder, so the recovered bytes read back as the original
            ' text.
            Return Encoding.GetEncoding(cEnCodetype).GetString(buf)
        Catch ex As Exception
            ' Errors such as bad Base64 or tables not yet loaded by Dc_Ini show this box and
            ' return "".
            MessageBox.Show(Dc(_cエラー_on__DecodeReplace) & vbCrLf & vbCrLf & vbCrLf & vbCrLf & ex.Message, "",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function

End Module
