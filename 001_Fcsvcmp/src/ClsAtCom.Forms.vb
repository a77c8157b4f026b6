' Shared Windows Forms helpers of ClsAtCom: reading a setting, turning names into XML element
' names, storing and reading values under the current user's registry, titling, placing and
' printing forms, updating a status label, and cleaning up machine, office and company names. The
' registry overloads trim their parts, join them with backslashes and prepend cRegistryKeyAt
' before one FullKey method does the actual work. AtFormHardCopy and printDoc_PrintPage share the
' field pvHardCopyFormWk, which is set before Print raises PrintPage and cleared after printing
' ends.
Option Explicit On

Imports System.IO
Partial Public Class ClsAtCom


    ''' <summary>
    ''' Reads the value through VB6IniFileReadFullPath, default included, then hands the result and
    ''' cMailDlyComment to GetLeftStr, which decides what part is kept.
    ''' </summary>
    Public Function VB6IniFileReadFullPathCut(ByVal IniFileName As String, ByVal Section As String, ByVal KeyWord As String, Optional ByVal pDefault As String = "") As String
        Return GetLeftStr(VB6IniFileReadFullPath(IniFileName, Section, KeyWord, pDefault), cMailDlyComment)
    End Function

    ''' <summary>
    ''' 設定ファイル(XML)のセクション名・キー名を XML の要素名として使える形に調整する
    ''' 要素名に使えない文字は「_xHHHH_」(XmlConvert.EncodeLocalName と同じ形)に置き換える。
    ''' 日本語など要素名に使える文字はそのまま残す。
    ''' 使える名前は変更しないため、調整済みの名前をもう一度通しても同じ名前になる。
    ''' 例) "接続 設定" → "接続_x0020_設定"、"1行目" → "_x0031_行目"、"" → "_"
    ''' </summary>
    Public Function atXML要素調整(ByVal pName As String) As String
        Dim sb As New System.Text.StringBuilder
        Dim c As Char
        Dim i As Integer = 0

        ' An empty or Nothing name gives "_", so the result is never an empty element name; any
        ' other input emits at least one character per loop pass.
        If pName Is Nothing OrElse pName = "" Then
            Return "_"
        End If

        Do While i < pName.Length
            c = pName.Chars(i)
            ' Checked before the NCName tests because those judge one Char at a time; a pair is
            ' consumed as two Chars and written as its full code point in eight hex digits.
            If Char.IsSurrogatePair(pName, i) Then
                'サロゲートペアは１文字として８桁で置き換え
                sb.Append("_x" & Char.ConvertToUtf32(pName, i).ToString("X8") & "_")
                i = i + 2
            Else
                ' The first character must satisfy the stricter start rule, so "-a" becomes
                ' "_x002D_a" while "a-" stays as is; a colon is not an NCName character, so "a:b"
                ' becomes "a_x003A_b".
                If (i = 0 AndAlso System.Xml.XmlConvert.IsStartNCNameChar(c)) _
                    OrElse (i > 0 AndAlso System.Xml.XmlConvert.IsNCNameChar(c)) Then
                    sb.Append(c)
                Else
                    ' AscW gives the UTF-16 code unit, formatted as four uppercase hex digits; "_"
                    ' is itself a valid name character, so an already encoded "_x0020_" passes
                    ' through unchanged.
                    sb.Append("_x" & AscW(c).ToString("X4") & "_")
                End If
                i = i + 1
            End If
        Loop

        Return sb.ToString
    End Function


#Region "AT Registry"

    Private Function AtRegistrySet(ByVal pAppName As String, ByVal pModName As String, ByVal pSubName As String, ByVal pSetValueName As String, ByVal plocation As Object) As Integer
        ' Each part is trimmed and joined with "\", so ("App", " Mod ", "Sub") becomes
        ' "App\Mod\Sub" before the prefix is added.
        Return AtRegistrySet(pAppName.Trim & "\" & pModName.Trim & "\" & pSubName.Trim, pSetValueName, plocation)
    End Function
    Private Function AtRegistrySet(ByVal pAppName As String, ByVal pModName As String, _
                            ByVal pSetValueName As String, ByVal plocation As Object) As Integer
        Return AtRegistrySet(pAppName.Trim & "\" & pModName.Trim, pSetValueName, plocation)
    End Function

    Private Function AtRegistrySet(ByVal pKeyName As String, ByVal pSetValueName As String, ByVal plocation As Object) As Integer
        ' The trimmed key is appended directly to cRegistryKeyAt; any separator between them must
        ' come from the constant.
        Dim FullKeyName As String = cRegistryKeyAt & pKeyName.Trim
        Return AtRegistrySetFullKey(FullKeyName, pSetValueName, plocation)
    End Function

    Private Function AtRegistrySetFullKey(ByVal FullKeyName As String, ByVal pSetValueName As String, ByVal plocation As Object) As Integer

        Try
            'キー作成
            Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(FullKeyName, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)

            '書き込み
            reg.SetValue(pSetValueName, plocation)

            reg.Close()

            ' Callers get 1 on success and -1 after the error message box for any exception.
            Return 1
        Catch ex As Exception
            MsgBox("RegistrySet Error " & ex.Message)
            Return -1
        End Try

    End Function

    Private Function AtRegistryRead(ByVal pAppName As String, ByVal pModName As String, ByVal pSubName As String, ByVal pGetValueName As String, ByVal pDefault As Object) As Object

        Return AtRegistryRead(pAppName.Trim & "\" & pModName.Trim & "\" & pSubName.Trim, pGetValueName, pDefault)
    End Function

    Private Function AtRegistryRead(ByVal pAppName As String, ByVal pModName As String, ByVal pGetValueName As String, ByVal pDefault As Object) As Object
        Return AtRegistryRead(pAppName.Trim & "\" & pModName.Trim, pGetValueName, pDefault)
    End Function


    Private Function AtRegistryRead(ByVal pKeyName As String, ByVal pGetValueName As String, ByVal pDefault As Object) As Object
        Dim FullKeyName As String = cRegistryKeyAt & pKeyName.Trim
        Return AtRegistryReadFullKey(FullKeyName, pGetValueName, pDefault)
    End Function


    '/************************************************************************/
    '/* 機能     : レジストリよりデータを取得                                */
    '/*----------------------------------------------------------------------*/
    '/* 入力     :                                                           */
    '/*           FullKeyName     - レジストリキー名                         */
    '/*           pGetValueName   - 値の名前                                 */
    '/*           pDefault        - データが見つからない場合のデフォルト値   */
    '/* 出力     :                                                           */
    '/*           なし                                                       */
    '/* 戻り値   : データ取得値                                              */
    '/*----------------------------------------------------------------------*/
    Private Function AtRegistryReadFullKey(ByVal FullKeyName As String, ByVal pGetValueName As String, ByVal pDefault As Object) As Object
        Dim retObj As Object
        Dim resultObj As Object


        Try
            'キー読み込み
            Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(FullKeyName)

            resultObj = reg.GetValue(pGetValueName)

            reg.Close()


            ' String values are trimmed; a value that trims to "" is still a String, so it is
            ' returned as "" and not replaced by pDefault.
            If TypeOf resultObj Is String Then
                resultObj = CStr(resultObj).Trim
            End If

            ' GetValue returns Nothing for a missing value name, which is the other path to
            ' pDefault; exceptions other than NullReferenceException reach the caller.
            If resultObj Is Nothing Then
                retObj = pDefault
            Else
                retObj = resultObj
            End If

        Catch ex As NullReferenceException
            retObj = pDefault
        End Try
        Return retObj
    End Function

#End Region

#Region "フォーム共通"


    Public Sub atフォームタイトル表示(ByRef pMe As Form, ByVal pTitle As String, Optional ByVal p更新日時FG As Boolean = False, Optional ByVal pAddInfo As String = "")

        Dim _AssemblyVersion As System.Version = My.Application.Info.Version

        If pTitle.Trim = "" Then
            pTitle = pMe.Name
        End If

        If pAddInfo.Trim <> "" Then
            pMe.Text = "【 " & pAddInfo & " 】   " & pTitle & "   Ver " _
            & _AssemblyVersion.Major _
            & ". " & _AssemblyVersion.Minor _
            & ". " & _AssemblyVersion.Build _
            & ". " & _AssemblyVersion.Revision _
            & "  "
        Else
            pMe.Text = pTitle & "   Ver " _
            & _AssemblyVersion.Major _
            & ". " & _AssemblyVersion.Minor _
            & ". " & _AssemblyVersion.Build _
            & ". " & _AssemblyVersion.Revision _
            & "  "
        End If

        If p更新日時FG Then
            ' The executable's last write time is appended in the current culture's default date
            ' and time format.
            Dim dt As DateTime = File.GetLastWriteTime(Application.ExecutablePath)
            pMe.Text = pMe.Text & "  " & dt.ToString
        End If
    End Sub

    Public Sub atフォーム画面表示(ByRef pMe As Form, Optional ByVal pEventType As Integer = 1)
        ' Only 1, the default, places the form at the mouse; every other value centers it.
        If pEventType = 1 Then
            atマウス位置画面表示(pMe)
        Else
            at画面中央に表示(pMe)
        End If
    End Sub

    Public Sub atマウス位置画面表示(ByRef pMe As Form)
        Dim p As System.Drawing.Point = System.Windows.Forms.Cursor.Position

        Dim iDeskHeight As Integer = Screen.GetWorkingArea(pMe).Height
        Dim iDeskWidth As Integer = Screen.GetWorkingArea(pMe).Width
        Dim x As Integer = p.X
        Dim y As Integer = p.Y

        ' The top edge goes to the cursor and the form is centered horizontally on it, then
        ' clamped to 0 and to the working area's width and height. Example: width 1000, form 400,
        ' cursor X 900 gives Left 700, and 700 + 400 > 1000 moves it to 600.
        pMe.Top = y
        pMe.Left = x - pMe.Width / 2

        If pMe.Top < 0 Then pMe.Top = 0
        If pMe.Left < 0 Then pMe.Left = 0

        If pMe.Left + pMe.Width > iDeskWidth Then
            pMe.Left = iDeskWidth - pMe.Width
        End If

        If pMe.Top + pMe.Height > iDeskHeight Then
            pMe.Top = iDeskHeight - pMe.Height
        End If
    End Sub

    Public Sub at画面中央に表示(ByRef pMe As Form)
        Dim iDeskHeight As Integer
        Dim iDeskWidth As Integer

        ' SystemInformation.WorkingArea is the primary screen's working area, whichever screen the
        ' form is on; the halves are Doubles rounded to Integer by the Point constructor.
        iDeskWidth = SystemInformation.WorkingArea.Width

        iDeskHeight = SystemInformation.WorkingArea.Height

        pMe.Location = New System.Drawing.Point((iDeskWidth - pMe.Width) / 2, _
    (iDeskHeight - pMe.Height) / 2)
    End Sub


    Public Sub AtFormHardCopy(ByVal 印刷画面Form As Form)

        Dim pd As New System.Drawing.Printing.PrintDocument()
        ' StandardPrintController prints without the progress dialog; the page prints landscape on
        ' the default printer, and Print raises PrintPage synchronously before returning.
        Dim stc As New System.Drawing.Printing.StandardPrintController()

        AddHandler pd.PrintPage, AddressOf printDoc_PrintPage
        pd.PrintController = stc
        pvHardCopyFormWk = Nothing
        pvHardCopyFormWk = 印刷画面Form
        pd.DefaultPageSettings.Landscape = True

        Try
            pd.Print()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Printエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        pd.Dispose()
        pvHardCopyFormWk = Nothing
    End Sub


    ''' <summary>
    ''' 印刷処理
    ''' </summary>
    ''' <param name="sender">イベントのソース</param>
    ''' <param name="e">PrintPageイベント データ</param>
    ''' <remarks></remarks>
    Private Sub printDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' The form's size and Location, in screen coordinates for a top-level form, define the
        ' screen rectangle copied, so any window overlapping the form is captured too.
        Dim bmp As New Bitmap(pvHardCopyFormWk.Width, pvHardCopyFormWk.Height)

        Dim g As Graphics = Graphics.FromImage(bmp)

        g.CopyFromScreen(pvHardCopyFormWk.Location, New Point(0, 0), bmp.Size)
        ' Drawing into MarginBounds stretches the capture to the page margins without keeping its
        ' aspect ratio.
        e.Graphics.DrawImage(bmp, e.MarginBounds)
        '先頭ページのみ印刷する設定にする
        e.HasMorePages = False
        g.Dispose()
        bmp.Dispose()
    End Sub

#End Region

    Public Sub atStatusBar(ByRef pStatusBar As Label, ByRef pMsg As String)
        If pStatusBar Is Nothing Then Exit Sub

        ' Refresh repaints the label at once, so the text appears during a long loop that does not
        ' return to the message loop.
        pStatusBar.Text = pMsg
        pStatusBar.Refresh()
    End Sub

    Public Sub atStatusBar(ByRef pMsg As String, ByRef pStatusBar As Label)
        ' Same as the other overload with the arguments in reverse order.
        atStatusBar(pStatusBar, pMsg)
    End Sub


    Public Sub AtStatusDisp(ByVal pCnt As Integer, _
                            ByVal pStr As String, ByRef pStatusBar As System.Windows.Forms.Label)

        If pStatusBar Is Nothing Then Exit Sub

        pStatusBar.Text = pStr
        pStatusBar.Refresh()

        ' Messages are pumped only on nonzero multiples of 500, e.g. 500 or 1500; a count of 0
        ' never triggers DoEvents.
        If pCnt <> 0 And (pCnt Mod 500 = 0) Then
            Application.DoEvents()
        End If
    End Sub


    ''' <summary>
    ''' Returns, per column, the largest atGetLengthSJis of the trimmed cell text; DBNull counts as
    ''' 0 and a table with no rows gives all zeros. On an exception it shows a message and returns
    ''' Nothing, so callers must check for it.
    ''' </summary>
    Public Function atDtGetColMaxSize(ByRef pDt As DataTable) As Integer()
        Dim ColLen(pDt.Columns.Count - 1) As Integer
        Dim WkColLen As Integer = 0
        Dim RowIdx, ColIdx As Integer

        Try
            For ColIdx = 0 To ColLen.Length - 1
                ColLen(ColIdx) = 0
            Next

            For RowIdx = 0 To pDt.Rows.Count - 1

                For ColIdx = 0 To ColLen.Length - 1

                    If IsDBNull(pDt.Rows(RowIdx).Item(ColIdx)) Then
                        WkColLen = 0
                    Else
                        WkColLen = atGetLengthSJis(pDt.Rows(RowIdx).Item(ColIdx).ToString.Trim)
                    End If

                    If ColLen(ColIdx) < WkColLen Then
                        ColLen(ColIdx) = WkColLen
                    End If
                Next
            Next
            Return ColLen
        Catch ex As Exception
            MessageBox.Show("例外エラー   atDtGetColMaxSize" & vbCrLf & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

    End Function

    Public Function atGetOSVersion(ByRef pOSStr As String) As Integer

        pOSStr = My.Computer.Info.OSFullName

        ' Only the part before the first dot of OSVersion is returned, e.g. "6.1.7601" gives 6;
        ' the full name comes back through pOSStr.
        Return CInt(My.Computer.Info.OSVersion.Split("."c)(0))

    End Function

    Public Function atマシン名加工(ByVal OldName As String) As String

        Dim MachineName As String = ""

        Dim SaveStr As String
        Dim Ichi As Integer

        ' Each character is kept only if it falls in one of the string ranges below, compared
        ' under the project's Option Compare setting; every other character is dropped, so the
        ' result may be shorter or empty.
        For Ichi = 1 To Len(OldName)
            SaveStr = Mid$(OldName, Ichi, 1)
            Select Case SaveStr
                Case "0" To "9"
                    ' 0 - 9
                    MachineName = MachineName & SaveStr
                Case "A" To "Z"
                    ' A - Z
                    MachineName = MachineName & SaveStr
                Case "_"
                    ' "_"
                    MachineName = MachineName & SaveStr
                Case "a" To "z"
                    ' a - z
                    MachineName = MachineName & SaveStr
                Case "ｦ" To "ﾟ"
                    ' ｦ - ﾟ
                    MachineName = MachineName & SaveStr
                Case Is >= "ぁ"
                    ' ぁ以降
                    MachineName = MachineName & SaveStr
            End Select
        Next Ichi

        Return Trim$(MachineName)
    End Function

    Public Function at支社住管名調整(ByVal p正式住管名 As String) As String
        Dim Ichi As Integer

        ' "茨城" anywhere in the name returns the fixed "茨城分室" and skips the cutting below.
        Ichi = p正式住管名.IndexOf("茨城")
        If Ichi >= 0 Then
            p正式住管名 = "茨城分室"
        Else
            ' Each keyword is searched in the already shortened string, in this order, and cut by
            ' atStrLeft only when found past index 0, so a keyword at the very start leaves the
            ' name unchanged.
            Ichi = p正式住管名.IndexOf("住宅")
            If Ichi > 0 Then
                p正式住管名 = atStrLeft(p正式住管名, Ichi)
            End If
            Ichi = p正式住管名.IndexOf("地域")
            If Ichi > 0 Then
                p正式住管名 = atStrLeft(p正式住管名, Ichi)
            End If
            Ichi = p正式住管名.IndexOf("支社")
            If Ichi > 0 Then
                p正式住管名 = atStrLeft(p正式住管名, Ichi)
            End If
        End If

        Return p正式住管名.Trim
    End Function

    Public Function at会社敬称取除(ByVal sString As String, ByVal Size As Integer) As String
        Dim s(50) As String
        Dim Ichi As Integer

        ' Full forms such as "（株）" are listed before partial ones like "株）", so removing them
        ' first leaves no stray opening bracket; Replace removes every occurrence, also in the
        ' middle of the name.
        s(0) = "株式会社"
        s(1) = "（株）"
        s(2) = "（株)"
        s(3) = "(株)"
        s(4) = "(株）"
        s(5) = "㈱"
        s(6) = "株）"
        s(7) = "株)"

        s(8) = "有限会社"
        s(9) = "（有）"
        s(10) = "(有)"
        s(11) = "（有)"
        s(12) = "(有）"
        s(13) = "㈲"
        s(14) = "有）"
        s(15) = "有)"

        s(16) = "（財）"
        s(17) = "(財)"
        s(18) = "財）"
        s(19) = "財)"

        s(20) = "（社）"
        s(21) = "(社)"
        s(22) = "社）"
        s(23) = "社)"

        s(24) = "（合）"
        s(25) = "(合)"
        s(26) = "合）"
        s(27) = "合)"

        s(28) = "（学）"
        s(29) = "(学)"
        s(30) = "学）"
        s(31) = "学)"

        s(32) = "（医）"
        s(33) = "(医)"
        s(34) = "医）"
        s(35) = "医)"

        s(36) = "（相）"
        s(37) = "(相)"
        s(38) = "相）"
        s(39) = "相)"

        ' The empty entry ends the loop; String.Replace throws on an empty search string, and
        ' entries placed after it would never be applied.
        s(40) = ""

        For Ichi = 0 To 40
            If s(Ichi) = "" Then Exit For
            sString = sString.Replace(s(Ichi), "")
        Next

        ' The cleaned string, e.g. "株式会社テスト" becoming "テスト", is then passed to atCutString with
        ' Size and Nothing.
        Return atCutString(sString, Size, Nothing)
    End Function

End Class
