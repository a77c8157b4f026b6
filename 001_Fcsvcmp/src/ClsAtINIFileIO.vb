' Stores and retrieves settings as text values in an XML file laid out as a fixed root, then a
' section element, then an element per setting. The file defaults to aInitial.xml beside the
' executable. Every public reader and writer (single values, string arrays, combo boxes,
' autocomplete collections) goes through the protected _Write and _Read with the fixed root.
' Values are escaped on the way in and unescaped on the way out. Each change reloads the file,
' keeps a .back copy while it works and saves again. Internally, _Read signals "missing or failed"
' with the ReadErr sentinel, which the public readers turn into a default, Nothing or an empty
' string.
Imports System.Xml

Public Class ClsAtINIFileIO
    Public Const ClsVersion = "1.0.0.0,   2014/11/15"
    'XMLのルート
    Protected Const _cRoot = "システム環境設定"

    '読込に失敗した時の返答
    Protected Const _cReadErr = "ReadErr"

    ''' <summary>
    ''' The constructor can replace this path, and the property can change it later. Only the
    ''' constructor creates a missing file; the writers and deletes refuse to run without one.
    ''' </summary>
    Protected _IniFileFullPathName As String = Application.StartupPath + "\aInitial.xml"

    '設定区切
    Protected Const c設定区切 = "`^|~"
    ''' <summary>
    ''' FmArr joins with this separator and ToArr splits with it, so both must see the same value.
    ''' For example, {"a","b"} is stored as "a~!b".
    ''' </summary>
    Protected _項目区切 As String = "~!"
    Protected _SettingTitleWidth As Integer = 30
    ''' <summary>
    ''' Filled only by the SettingFile setter, which appends. It is cleared by the SettingMakeFG
    ''' setter and by Dispose.
    ''' </summary>
    Protected _SettingString As String = ""                     ' 実際の設定ファイル内容
    Protected _SettingMakeFG As Boolean = False

    Protected _AtCom As New ClsAtCom
    Private _AtFileIO As New ClsAtFileIO

    ''' <summary>
    ''' If the file is missing, a skeleton is written. Its result is ignored, so a failed create
    ''' only shows the message box from the writer, and later writes then refuse to run.
    ''' </summary>
    Public Sub New(Optional ByVal strFilePath As String = "")

        Dim iRtn As Integer = 0

        If strFilePath <> "" Then
            _IniFileFullPathName = strFilePath
        End If

        If Not System.IO.File.Exists(_IniFileFullPathName) Then
            iRtn = _初期化雛形ファイル書き込み()
        End If

    End Sub

    ''' <summary>
    ''' Releases nothing but the accumulated setting text.
    ''' </summary>
    Overridable Sub Dispose(Optional ByVal disposing As Boolean = False)

        Try
            _SettingString = ""
        Catch e As Exception

        End Try
    End Sub

    ' Sg.Iniを作る際に全設定を記録
    Public Property SettingMakeFG() As Boolean
        Get
            Return _SettingMakeFG
        End Get
        Set(ByVal Value As Boolean)
            _SettingMakeFG = Value
            ' Changing the flag also empties the buffer, so each toggle starts a fresh
            ' accumulation.
            _SettingString = ""
        End Set
    End Property

    '  Sg.Iniファイル用　Set Get
    Public Property SettingFile() As String
        Get
            Return _SettingString
        End Get
        Set(ByVal Value As String)
            ' Assignment appends rather than replaces: setting "a" and then "b" leaves "ab".
            _SettingString &= Value
        End Set
    End Property

    'Iniファルのフルパス　ファイル名指定
    'ファイルは既にあること
    Public Property IniFileFullPathName() As String
        Get
            Return _IniFileFullPathName
        End Get
        Set(ByVal Value As String)
            _IniFileFullPathName = Value
        End Set
    End Property

    '検索時の項目間隔
    Public Property 項目区切() As String
        Get
            Return _項目区切
        End Get
        Set(ByVal Value As String)
            _項目区切 = Value
        End Set
    End Property

    Public ReadOnly Property Root() As String
        Get
            Return _cRoot
        End Get
    End Property

    ' 基本設定の読込書込関数（単数項目）
    ' 複数行は配列関数をつかう
    Overridable Function Write(ByVal strSection As String, _
                               ByVal strElement As String, _
                               ByVal strValue As String, _
                               Optional ByVal pTitle As String = "") As Integer

        ' The optional title is passed along, but the shown _Write never uses it.
        Return _Write(_cRoot, strSection, strElement, strValue, pTitle)

    End Function

    Public Function WriteArr(ByVal strSection As String, _
                                ByVal strElement As String, _
                                ByVal strValue() As String, _
                                Optional ByVal pTitle As String = "") As Integer

        '配列をマダラ境界の文字列に変換
        Dim sTmp As String = FmArr(strValue)
        Return _Write(_cRoot, strSection, strElement, sTmp, pTitle)

    End Function

    Public Function WriteCmb(ByVal strSection As String, _
                                ByVal strElement As String, _
                                ByRef pCmb As System.Windows.Forms.ComboBox, _
                                Optional ByVal pTitle As String = "") As Integer

        '配列をマダラ境界の文字列に変換
        Dim sTmp As String = _AtCom.atCmb_項目文字列作成(pCmb)
        ' The readers do not make this substitution, so a value written with a blank name is read
        ' back by passing "dmy" explicitly.
        If strElement.Trim = "" Then
            strElement = "dmy"
        End If
        Return _Write(_cRoot, strSection, strElement, sTmp, pTitle)

    End Function

    Public Function WriteAtC(ByVal strSection As String, _
                                ByVal strElement As String, _
                                ByRef pAtC As System.Windows.Forms.AutoCompleteStringCollection, _
                                Optional ByVal pTitle As String = "") As Integer

        '配列をマダラ境界の文字列に変換
        Dim sTmp As String = _AtCom.AutoCmp項目文字列作成(pAtC, "~!", 30)
        If strElement.Trim = "" Then
            strElement = "dmy"
        End If
        Return _Write(_cRoot, strSection, strElement, sTmp, pTitle)

    End Function

    '基本設定の読込関数
    Public Function Read(ByVal strSection As String, _
                               ByVal strElement As String, _
                               ByVal DefaultVal As String) As String

        Dim sRtn As String = ""
        ' The result is trimmed before the sentinel check. The default is returned only when the
        ' element is missing or the read failed; an element that exists but is empty returns "".
        sRtn = _Read(_cRoot, strSection, strElement).Trim

        If sRtn = _cReadErr Then
            Return DefaultVal
        End If


        Return sRtn

    End Function

    Public Function ReadArr(ByVal strSection As String, _
                                ByVal strElement As String) As String()

        Dim sRtn As String = ""

        sRtn = _Read(_cRoot, strSection, strElement).Trim

        If sRtn <> _cReadErr Then
            ' A stored empty value still yields a one-item array holding "", because Visual
            ' Basic's Split returns one empty element for an empty string. Only a missing element
            ' or a failed read gives Nothing.
            Return ToArr(sRtn)
        End If

        Return Nothing

    End Function

    Public Sub ReadCmb(ByVal strSection As String, _
                                ByVal strElement As String, _
                                ByRef pCmb As System.Windows.Forms.ComboBox)

        Dim sRtn As String = ""

        sRtn = _Read(_cRoot, strSection, strElement).Trim

        ' Missing and failed reads are both treated as an empty list before the combo box is
        ' filled.
        If sRtn = _cReadErr Then
            sRtn = ""
        End If

        _AtCom.atCmb_設定(pCmb, sRtn, True, False)

    End Sub


    Public Sub ReadAtC(ByVal strSection As String, _
                                ByVal strElement As String, _
                                ByRef pAtC As System.Windows.Forms.AutoCompleteStringCollection)

        Dim sRtn As String = ""

        sRtn = _Read(_cRoot, strSection, strElement).Trim

        ' Treated the same way as in ReadCmb: a missing entry becomes an empty string before the
        ' collection is filled.
        If sRtn = _cReadErr Then
            sRtn = ""
        End If

        _AtCom.AutoCmp設定(pAtC, sRtn, "~!", True)

    End Sub


    '配列をマダラ境界の文字列に変換
    Public Function FmArr(ByRef pArr() As String) As String

        Dim sRtn As String = ""
        Dim i As Integer = 0

        If pArr Is Nothing Then
            Return ""
        End If


        For i = 0 To pArr.Length - 1
            If i > 0 Then
                sRtn &= _項目区切
            End If
            sRtn &= pArr(i)
        Next

        Return sRtn
    End Function

    Public Function DeleteSectionAll(ByVal strSection As String) As Integer
        Return _DeleteSectionAll(_cRoot, strSection)
    End Function

    Public Function DeleteElement(ByVal strSection As String, ByVal strElement As String) As Integer
        Return _DeleteElement(_cRoot, strSection, strElement)
    End Function

    '文字列を配列に変換　項目間境界は~!
    Public Function ToArr(ByVal pSrc As String) As String()

        Dim sRtn() As String

        ' Visual Basic Split on the current separator: "a~!b" gives {"a","b"}.
        sRtn = Split(pSrc, _項目区切)
        Return sRtn

    End Function

    ''' <summary>
    ''' Expects the words True or False, while BooleanToStr writes "1" or "0". Values written by
    ''' BooleanToStr are read back with StrToBoolean, not with this.
    ''' </summary>
    Public Function TFStrToBool(ByVal pBoolStr As String) As Boolean
        Return _TFStrToBool(pBoolStr)
    End Function

    Public Function BooleanToStr(ByVal pFG As Boolean) As String
        Return _BooleanToStr(pFG)
    End Function

    Public Function StrToBoolean(ByVal pStr As String) As Boolean
        Return _StrToBoolean(pStr)
    End Function

#Region "     Private"


    'XMLファイル作成　雛形付加
    Protected Function _初期化雛形ファイル書き込み() As Integer
        Dim sTmp As String = ""

        sTmp = ""
        sTmp &= "<?xml version='1.0' encoding='utf-8'?>" + vbCrLf
        sTmp &= "<" & _cRoot & ">" + vbCrLf
        sTmp &= "</" & _cRoot & ">"

        Try
            Using objWriter As New System.IO.StreamWriter(_IniFileFullPathName, False, _
                                                        System.Text.Encoding.GetEncoding("utf-8"))
                objWriter.Write(sTmp)
                objWriter.Close()
            End Using
        Catch e As Exception
            MsgBox("XMLファイルの新規作成に失敗しました。。 on pv初期化雛形書き込み" + vbCrLf _
                    & "  フォルダに書き込み権限がない可能性があります。 " + vbCrLf _
                    & _IniFileFullPathName + vbCrLf _
                    & e.Message)
            Return -1
        End Try

        Return 1

    End Function

    '指定されたSectionに書き込み
    Protected Overridable Function _Write(ByVal strRoot As String, _
                                         ByVal strSection As String, _
                                         ByVal strElement As String, _
                                         ByVal strValue As String, _
                                         Optional ByVal pTitle As String = "") As Integer

        ' Filled from _Read. The insert branch is taken only when this is the sentinel and no node
        ' matches.
        Dim sTmpOld As String = ""  '書き込み前値があるかどうかを確認するため　無かったらXMLの変なところに作られないため作成するため
        Dim BackupIniFileFullPathName As String
        Dim xmlDoc As New XmlDocument
        ' Names go through the same adjustment as in _Read, so both methods look up the same node.
        strSection = _AtCom.atXML要素調整(strSection)
        strElement = _AtCom.atXML要素調整(strElement)

        ' Escaping here is undone by _Read, so callers always see the original text.
        strValue = _atEscape変換初期化ファイル(strValue)

        If Not System.IO.File.Exists(_IniFileFullPathName) Then
            MessageBox.Show("設定ファイルが存在しません" & Environment.NewLine & _IniFileFullPathName, "設定保存", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' The backup has the same name with a .back extension, for example aInitial.xml becomes
        ' aInitial.back. It is copied only if none exists, so a backup left by an earlier run is
        ' kept, not replaced.
        BackupIniFileFullPathName = System.IO.Path.ChangeExtension(_IniFileFullPathName, ".back")

        If System.IO.File.Exists(BackupIniFileFullPathName) = False Then
            System.IO.File.Copy(_IniFileFullPathName, BackupIniFileFullPathName)
        End If

        xmlDoc.XmlResolver = Nothing
        ' The load runs outside the Try, so a malformed file raises to the caller instead of
        ' showing the message box below.
        xmlDoc.Load(_IniFileFullPathName)

        ' _Read loads the file a second time on its own. The document loaded above is the one
        ' edited and saved.
        sTmpOld = _Read(strRoot, strSection, strElement)

        Try

            Dim NodeList_S As XmlNodeList
            Dim NodeList_E As XmlNodeList

            Dim Node_S As XmlNode
            Dim Node_E As XmlNode

            '一旦Sentionノードがあるかどうかチェック
            NodeList_S = xmlDoc.SelectNodes("/" & strRoot & "/" & strSection)

            'これから書こうとしている所に設定がまだなかったら
            NodeList_E = xmlDoc.SelectNodes("/" & strRoot & "/" & strSection & "/" & strElement)
            ' Insert path: if the section exists, the element is appended to the first matching
            ' section. Otherwise a new section is created under the root, and then the element
            ' under it.
            If sTmpOld = _cReadErr AndAlso NodeList_E.Count = 0 Then

                If NodeList_S.Count > 0 Then

                    Node_S = NodeList_S(0)
                    Node_E = xmlDoc.CreateElement(strElement)
                    Node_E.InnerText = strValue
                    Node_S.AppendChild(Node_E)

                Else
                    'Sentionノードがないなら作る
                    Dim nlRoot As XmlNodeList
                    Dim oNode As XmlNode
                    Dim xElement_S As XmlElement
                    Dim xElement_E As XmlElement

                    ' Without a root element there is nowhere to attach the section, so the write
                    ' stops with -1 and the backup is left in place.
                    nlRoot = xmlDoc.SelectNodes("/" & strRoot)
                    If nlRoot.Count > 0 Then
                        oNode = nlRoot(0)

                        xElement_S = xmlDoc.CreateElement(strSection)
                        oNode.AppendChild(CType(xElement_S, Xml.XmlNode))

                        xElement_E = xmlDoc.CreateElement(strElement)
                        xElement_E.InnerText = strValue
                        xElement_S.AppendChild(CType(xElement_E, Xml.XmlNode))

                    Else
                        MessageBox.Show("設定が書き込めません" & Environment.NewLine _
                                        & "ファイルが壊れている可能性があります" & Environment.NewLine & _IniFileFullPathName, "環境設定保存", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Return -1

                    End If
                End If

                xmlDoc.Save(_IniFileFullPathName)
                ' Skips the update path while still reaching the backup deletion. Finally runs on
                ' the way out.
                GoTo Exit_Proc
            End If

            Dim nodeList As XmlNodeList

            ' Update path: only the first matching element is overwritten, and any later
            ' duplicates stay unchanged.
            nodeList = xmlDoc.SelectNodes("/" & strRoot & "/" & strSection & "/" & strElement)
            nodeList(0).InnerText = strValue

            xmlDoc.Save(_IniFileFullPathName)

        Catch ex As Exception

            MessageBox.Show("設定が書き込めません" & Environment.NewLine & ex.Message, "環境設定保存", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1

        Finally

            xmlDoc = Nothing

        End Try

' Reached after either save path. The backup is removed only here, so an early return of -1 leaves
' it on disk.
Exit_Proc:

        Try
            ' A failed delete is ignored; the write has already succeeded.
            System.IO.File.Delete(BackupIniFileFullPathName)
        Catch ex As Exception

        End Try

        Return 1

    End Function


    '指定されたSectionから所得
    Protected Function _Read(ByVal strRoot As String, _
                                ByVal strSection As String, _
                                    ByVal strElement As String) As String

        ' Every call loads the file from disk; nothing is cached between reads.
        Dim xmlDoc As New XmlDocument
        Dim sTmp As String

        ' Stays as the sentinel when no node matches. The unescape step leaves "ReadErr"
        ' unchanged, so callers still detect it. A stored value that is literally ReadErr cannot
        ' be told apart from a missing one.
        sTmp = _cReadErr

        strSection = _AtCom.atXML要素調整(strSection)
        strElement = _AtCom.atXML要素調整(strElement)

        If Not System.IO.File.Exists(_IniFileFullPathName) Then
            ' Unlike the writers, a missing file is silent here and just yields the sentinel.
            Return _cReadErr
        End If

        Try
            Dim nodeList As XmlNodeList

            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(_IniFileFullPathName)
            ' The path is built by joining strings, and only the first match is used.
            nodeList = xmlDoc.SelectNodes("/" & strRoot & "/" & strSection & "/" & strElement)
            If nodeList.Count > 0 Then

                sTmp = nodeList(0).InnerText

            End If

            Return _atEscape戻し初期化ファイル(sTmp)

        Catch ex As Exception

            ' Any failure, including an XPath made invalid by a blank name, is reported only as
            ' the sentinel.
            Return _cReadErr

        End Try

    End Function

    ''' <summary>
    ''' Empties the first matching section but keeps its element. RemoveAll drops its children and
    ''' attributes. The file is saved only if the section was found.
    ''' </summary>
    Protected Function _DeleteSectionAll(ByVal strRoot As String, _
                                         ByVal strSection As String) As Integer

        Dim sTmpOld As String = ""
        Dim BackupIniFileFullPathName As String
        Dim xmlDoc As New XmlDocument
        strSection = _AtCom.atXML要素調整(strSection)

        If Not System.IO.File.Exists(_IniFileFullPathName) Then
            MessageBox.Show("設定ファイルが存在しません" & Environment.NewLine & _IniFileFullPathName, "設定保存", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        BackupIniFileFullPathName = System.IO.Path.ChangeExtension(_IniFileFullPathName, ".back")

        If System.IO.File.Exists(BackupIniFileFullPathName) = False Then
            System.IO.File.Copy(_IniFileFullPathName, BackupIniFileFullPathName)
        End If

        xmlDoc.XmlResolver = Nothing
        ' As in _Write, a load failure raises to the caller, and the backup made above stays.
        xmlDoc.Load(_IniFileFullPathName)

        Try

            Dim NodeList_S As XmlNodeList
            Dim Node_S As XmlNode

            NodeList_S = xmlDoc.SelectNodes("/" & strRoot & "/" & strSection)

            If NodeList_S.Count > 0 Then
                Node_S = NodeList_S(0)
                Node_S.RemoveAll()
                xmlDoc.Save(_IniFileFullPathName)
            End If

        Catch ex As Exception

            MessageBox.Show("設定が書き込めません" & Environment.NewLine & ex.Message, "環境設定保存", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1

        Finally

            xmlDoc = Nothing

        End Try

        ' Not wrapped in a Try as in _Write, so an error while deleting the backup goes to the
        ' caller.
        System.IO.File.Delete(BackupIniFileFullPathName)

        Return 1

    End Function

    ''' <summary>
    ''' Removes the first matching element only when _Read also finds it. An element with empty text
    ''' still counts as found, because _Read returns "" rather than the sentinel.
    ''' </summary>
    Protected Function _DeleteElement(ByVal strRoot As String, _
                                         ByVal strSection As String, _
                                         ByVal strElement As String) As Integer

        Dim sTmpOld As String = ""
        Dim BackupIniFileFullPathName As String
        Dim xmlDoc As New XmlDocument
        strSection = _AtCom.atXML要素調整(strSection)
        strElement = _AtCom.atXML要素調整(strElement)

        If Not System.IO.File.Exists(_IniFileFullPathName) Then
            MessageBox.Show("設定ファイルが存在しません" & Environment.NewLine & _IniFileFullPathName, "設定保存", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        BackupIniFileFullPathName = System.IO.Path.ChangeExtension(_IniFileFullPathName, ".back")

        If System.IO.File.Exists(BackupIniFileFullPathName) = False Then
            System.IO.File.Copy(_IniFileFullPathName, BackupIniFileFullPathName)
        End If

        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(_IniFileFullPathName)

        sTmpOld = _Read(strRoot, strSection, strElement)

        Try

            Dim NodeList_S As XmlNodeList
            Dim NodeList_E As XmlNodeList

            Dim Node_S As XmlNode
            Dim Node_E As XmlNode

            '一旦Sentionノードがあるかどうかチェック
            NodeList_S = xmlDoc.SelectNodes("/" & strRoot & "/" & strSection)

            '削除しようとしている所に設定があったら
            NodeList_E = xmlDoc.SelectNodes("/" & strRoot & "/" & strSection & "/" & strElement)

            If sTmpOld <> _cReadErr AndAlso NodeList_E.Count > 0 Then

                Node_S = NodeList_S(0)
                Node_E = NodeList_E(0)

                ' The element is removed from the first matching section, and the file is saved
                ' only in this case. Otherwise the file is left untouched and 1 is still returned.
                Node_S.RemoveChild(Node_E)
                xmlDoc.Save(_IniFileFullPathName)

            End If

        Catch ex As Exception

            MessageBox.Show("設定が書き込めません" & Environment.NewLine & ex.Message, "環境設定保存", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1

        Finally

            xmlDoc = Nothing

        End Try

        System.IO.File.Delete(BackupIniFileFullPathName)

        Return 1

    End Function


    ''' <summary>
    ''' Trims and upper-cases the text, so " true " gives True. Any other text, including "1", gives
    ''' False.
    ''' </summary>
    Protected Function _TFStrToBool(ByVal pBoolStr As String) As Boolean

        pBoolStr = pBoolStr.Trim.ToUpper

        If pBoolStr = "TRUE" Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Writes "1" or "0", the form StrToBoolean reads.
    ''' </summary>
    Protected Function _BooleanToStr(ByVal pFG As Boolean) As String

        If pFG Then
            Return "1"
        End If

        Return "0"

    End Function

    ''' <summary>
    ''' Only "1" after trimming gives True, so "TRUE" or "-1" give False.
    ''' </summary>
    Protected Function _StrToBoolean(ByVal pStr As String) As Boolean

        If pStr.Trim = "1" Then
            Return True
        Else
            Return False
        End If

    End Function

    'Sg用 書込可能な中間特殊文字へ変換
    '変換文字　^~+文字
    'iniファイルはXMLで送りたいので文字制限が他にも出てくる
    'pSrcがnull（vbnull）なら""を返す
    Protected Function _atEscape変換初期化ファイル(ByVal pSrc As String) As String

        Dim sRtn As String = ""

        If pSrc Is Nothing Then
            Return ""
        End If

        sRtn = pSrc

        'まず@を変換
        sRtn = sRtn.Replace("@", "^~a")

        sRtn = sRtn.Replace("<", "^~x")
        sRtn = sRtn.Replace(">", "^~y")
        sRtn = sRtn.Replace("/", "^~z")

        ' The CR+LF pair is replaced before lone CR and LF, so it becomes a single ^~n instead of
        ' ^~r^~f.
        sRtn = sRtn.Replace(vbCrLf, "^~n")
        sRtn = sRtn.Replace(vbCr, "^~r")
        sRtn = sRtn.Replace(vbLf, "^~f")

        sRtn = sRtn.Replace("""", "^~d")     'ダブルコーテーション
        sRtn = sRtn.Replace("'", "^~s")     'シングルコーテーション
        sRtn = sRtn.Replace(vbTab, "^~t")     'タブ
        sRtn = sRtn.Replace(",", "^~c")     'カンマ


        Return sRtn

    End Function

    'Sg用 書込可能な中間特殊文字から元の文字へ変換
    'nullの場合は"" （nullを外部に伝えると不具合起きやすい）
    Protected Function _atEscape戻し初期化ファイル(ByVal pSrc As String) As String

        Dim sRtn As String = ""

        ' Visual Basic string equality treats Nothing as equal to "", so this catches both a null
        ' and an empty input.
        If pSrc = vbNullString Then
            pSrc = ""
        End If

        sRtn = pSrc


        'まず表記を戻してく
        sRtn = sRtn.Replace("^~c", ",")
        sRtn = sRtn.Replace("^~t", vbTab)
        sRtn = sRtn.Replace("^~s", "'")
        sRtn = sRtn.Replace("^~d", """")

        sRtn = sRtn.Replace("^~f", vbLf)
        sRtn = sRtn.Replace("^~r", vbCr)
        ' Runs after ^~f and ^~r are restored, and each marker maps back to exactly one form, so
        ' ^~n becomes CR+LF again.
        sRtn = sRtn.Replace("^~n", vbCrLf)

        sRtn = sRtn.Replace("^~z", "/")
        sRtn = sRtn.Replace("^~y", ">")
        sRtn = sRtn.Replace("^~x", "<")

        sRtn = sRtn.Replace("^~a", "@")

        Return sRtn

    End Function
#End Region

End Class
