' Reads and writes settings under HKEY_CURRENT_USER: single values, numbered lists, combo box
' items, install and data folders, proxy settings, and form position and size. The overloads with
' app, module and sub names join them with backslashes, put the company key held in _CompanyKey in
' front, and pass the full path to AtRegistrySetFullKey or AtRegistryReadFullKey, which open the
' key and do the work. The constructor sets _CompanyKey and the Company setter can replace it, so
' the same call can reach a different key depending on which ran last. List, combo and window
' helpers are layered on these primitives, and each save method writes the same value names that
' its matching read method looks for.
Imports Microsoft.Win32


Public Class ClsAtRegistry

    ' *********************************************************
    ' * ClsAtRegistry
    ' *********************************************************
    '*************************************************************************************************
    'Registryを操作するクラスライブラリーです。
    '*************************************************************************************************

    Private _DmynU1 As String = "Ql94wTp16HaFnGQYZAA7WOMWM6IXLau+lliaVlj6t2BcuYk+UXBIT1lMPahsB85GeR/USiwWEK4aCcD4a="
    Private _DmynU2 As String = "5IaRdtLR5Z6BL55/4G3ddnrjn1VT24xqFEzLz/F7VexIIh3XNAV6hNhDTJnAZQSTOHV+s+E0A55BW2F+91p4OoYGxqxjjRD0wmkyT65oH8k+HJYpMlVHHHcdBdojDggJ5lu"
    Private _DmynU3 As String = "v2qXFHig+XdZoFVkcVjDKWbOZNzXi9mlrqh6DVqm7f/YCIzcR0UAodzNqj1E6CvAA/k33b9WpEfxS2lavgZh8LU9Y="

    ''' <summary>
    ''' Prefix for every path the class builds, so all keys end up under HKEY_CURRENT_USER\Software.
    ''' </summary>
    Const cRegistryKeySoft As String = "Software\"

    ''' <summary>
    ''' The constructor always assigns this field, so this starting value is never used by a
    ''' constructed instance.
    ''' </summary>
    Private _CompanyKey As String = "Software\Garrinix\"
    Private _AtCom As New ClsAtCom()
    ''************************************************
    '' * AtRegistry_InitialyzeComp
    '' * KEY "HKEY_CURRENT_USER\Software\[ 会社 ]\Reg"
    '' * ※このKEYの配下にしかアプリケーションのKEYを持たない事。
    '' *************************************************
    Public Sub New(ByVal pCompany As String, ByVal pBKey As String)
        ' A blank company name falls back to a fixed default, so the key never starts with
        ' "Software\\Reg\".
        If pCompany.Trim = "" Then pCompany = "Drarozo"
        ' Gives "Software\<company>\Reg\" with a trailing backslash, which the relative overloads
        ' rely on because they append the key name directly.
        _CompanyKey = cRegistryKeySoft & pCompany.Trim & "\Reg\"
    End Sub
    Public Property Company() As String
        Get
            ' Replace strips the "Software\" prefix wherever it occurs, and the result is then
            ' passed to atStrRightIsDell with a backslash. With the constructor's key the value
            ' read back still contains the Reg segment.
            Dim W会社コード As String = _CompanyKey.Replace(cRegistryKeySoft, "") : W会社コード = _AtCom.atStrRightIsDell(W会社コード, "\")
            Company = W会社コード
        End Get
        Set(ByVal value As String)
            ' A blank value is ignored and the current key is kept.
            If value.Trim <> "" Then
                ' Unlike the constructor, this setter adds no "Reg\" segment, so later calls go to
                ' Software\<value>\ directly.
                _CompanyKey = cRegistryKeySoft & value.Trim & "\"
            End If
        End Set
    End Property
    ''************************************************
    '' * AtRegistrySet
    '' * 文字列のためレジストリに登録する
    '' *************************************************
    Public Function AtRegistrySet(ByVal pAppName As String, _
                                    ByVal pModName As String, _
                                    ByVal pSubName As String, _
                                    ByVal pSetValueName As String, _
                                    ByVal plocation As Object) As Integer
        ' Joins the three trimmed names into "App\Mod\Sub" and writes below the company key.
        Return AtRegistrySet(pAppName.Trim & "\" & pModName.Trim & "\" & pSubName.Trim, _
                            pSetValueName, _
                            plocation)
    End Function
    Public Function AtRegistrySet(ByVal pAppName As String, _
                                    ByVal pModName As String, _
                                    ByVal pSetValueName As String, _
                                    ByVal plocation As Object) As Integer
        ' Joins the two trimmed names into "App\Mod" and writes below the company key.
        Return AtRegistrySet(pAppName.Trim & "\" & pModName.Trim, pSetValueName, plocation)
    End Function
    Public Function AtRegistrySet(ByVal pKeyName As String, _
                                       ByVal pSetValueName As String, _
                                       ByVal plocation As Object) As Integer
        ' The key name is appended to _CompanyKey as is, so it must not start with a backslash.
        Dim W会社部門コード As String = _CompanyKey & pKeyName.Trim
        Return AtRegistrySetFullKey(W会社部門コード, pSetValueName, plocation)
    End Function
    Public Function AtRegistrySetKey(ByVal KeyName As String, _
                                    ByVal pSetValueName As String, _
                                    ByVal plocation As Object) As Integer
        ' Skips the company key entirely and writes to Software\<KeyName>.
        Dim W会社部門コード As String = cRegistryKeySoft & KeyName
        Return AtRegistrySetFullKey(W会社部門コード, pSetValueName, plocation)
    End Function
    Public Function AtRegistrySetFullKey(ByVal pAppName As String, _
                                    ByVal pModName As String, _
                                    ByVal pSubName As String, _
                                    ByVal pSetValueName As String, _
                                    ByVal plocation As Object, _
                                    Optional ByVal pCompany As String = "") As Integer
        Dim W会社部門コード As String = ""
        ' With no company argument this uses _CompanyKey. With one, it builds Software\<company>\
        ' with no Reg segment.
        If pCompany.Trim = "" Then
            W会社部門コード = _CompanyKey
        Else
            ' atStrRightIsAdd is given the backslash so that the sub-key names appended below
            ' follow a separator.
            pCompany = _AtCom.atStrRightIsAdd(pCompany.Trim, "\")
            W会社部門コード = cRegistryKeySoft & pCompany
        End If
        W会社部門コード = W会社部門コード & pAppName.Trim & "\" & pModName.Trim & "\" & pSubName.Trim
        Return AtRegistrySetFullKey(W会社部門コード, pSetValueName, plocation)
    End Function
    Public Function AtRegistrySetFullKey(ByVal FullKeyName As String, _
                                    ByVal pSetValueName As String, _
                                    ByVal plocation As Object) As Integer
        Try
            ' CreateSubKey opens the key or creates any missing part of the path, so writing never
            ' needs the key to exist beforehand.
            Dim rkey As RegistryKey = Registry.CurrentUser.CreateSubKey(FullKeyName, RegistryKeyPermissionCheck.ReadWriteSubTree) ':レジストリキーを開く
            Try
                ' The .NET type of the value picks the registry type, and the callers in this
                ' class mostly pass strings. A Nothing value makes SetValue throw, which the outer
                ' Catch reports.
                rkey.SetValue(pSetValueName, plocation)     ':レジストリキーに値を書き込む
            Finally
                ' Finally closes the key even if SetValue throws, before the outer Catch runs.
                rkey.Close()    ':開いたキーを閉じる
            End Try
            ' Returns 1 on success and -1 after showing a message box on any exception. Callers
            ' test for a negative result.
            Return 1
        Catch e As Exception
            MsgBox("RegistrySet Error " & e.Message)
            Return -1
        End Try
    End Function

    ''************************************************
    '' * AtRegistrySetArr
    '' * レジストリに「配列」を登録する
    '' *************************************************
    Public Function AtRegistrySetArr(ByVal pAppName As String, _
                                     ByVal pModName As String, _
                                     ByVal pSubName As String, _
                                     ByVal pSetValueNameBase As String, _
                                     ByRef plocation As String(), _
                                     ByVal pArrMax As Integer) As Integer
        ' Folds app and module into one "App\Mod" path and treats the sub name as the module, so
        ' the list lives one level deeper.
        Return AtRegistrySetArr(pAppName & "\" & pModName, pSubName, pSetValueNameBase, plocation, pArrMax)
    End Function
    Public Function AtRegistrySetArr(ByVal pAppName As String, _
                                     ByVal pModName As String, _
                                     ByVal pSetValueNameBase As String, _
                                     ByRef plocation As String(), _
                                     ByVal pArrMax As Integer) As Integer
        Dim W番号 As String = ""
        Dim W件数 As Integer
        Dim retI As Integer
        pSetValueNameBase = pSetValueNameBase.Trim
        ' Deletes the whole module key first so that entries from a longer earlier list do not
        ' survive. Any other values stored under that key are deleted too.
        AtRegistryDeleteMod(pAppName, pModName)
        ' At most 1000 entries, which matches the three-digit suffix 000 to 999.
        If pArrMax >= 1000 Then pArrMax = 1000
        ' Writes min(pArrMax, array length) entries. With array length 5 and pArrMax 10, five
        ' values are written. With pArrMax zero or negative, nothing is written but the key has
        ' still been deleted.
        If pArrMax > plocation.Length Then
            W件数 = plocation.Length
        Else
            W件数 = pArrMax
        End If
        For i As Integer = 0 To W件数 - 1
            ' Str puts a leading space before non-negative numbers, which Trim removes. The last
            ' three characters then give a zero-padded suffix: i=7 becomes "000007", then "007",
            ' so the value name is base & "007".
            W番号 = "00000" & Trim(Str(i))
            W番号 = W番号.Substring(W番号.Length - 3, 3)
            ' Each write result is kept but not checked, and the function returns 1 even if a
            ' write failed.
            retI = AtRegistrySet(pAppName.Trim & "\" & pModName.Trim, pSetValueNameBase & W番号, plocation(i))
        Next
        Return 1
    End Function
    Public Function AtRegistrySetCmb(ByVal pAppName As String, _
                                     ByVal pModName As String, _
                                     ByVal pSubName As String, _
                                     ByVal pSetValueNameBase As String, _
                                     ByRef pCmb As ComboBox, _
                                     ByVal pArrMax As Integer) As Integer

        ' Takes the combo box items as a string array through atCmb_配列 and stores them with the
        ' list writer, so they read back with AtRegistryReadCmb.
        Dim plocation As String() = _AtCom.atCmb_配列(pCmb)
        Return AtRegistrySetArr(pAppName & "\" & pModName, pSubName, pSetValueNameBase, plocation, pArrMax)

    End Function
    Public Function AtRegistrySetCmb(ByVal pAppName As String, _
                                     ByVal pModName As String, _
                                     ByVal pSetValueNameBase As String, _
                                     ByRef pCmb As ComboBox, _
                                     ByVal pArrMax As Integer) As Integer
        ' Same as the overload above, without the extra sub-key level.
        Dim plocation As String() = _AtCom.atCmb_配列(pCmb)
        Return AtRegistrySetArr(pAppName, pModName, pSetValueNameBase, plocation, pArrMax)
    End Function

    ''************************************************
    '' * AtRegistryRead
    '' * レジストリから値を読み込む
    '' *************************************************
    Public Function AtRegistryRead(ByVal pAppName As String, _
                                    ByVal pModName As String, _
                                    ByVal pSubName As String, _
                                    ByVal pGetValueName As String, _
                                    ByVal pDefault As Object) As Object
        ' Joins the three trimmed names into "App\Mod\Sub" under the company key before reading.
        Return AtRegistryRead(pAppName.Trim & "\" & pModName.Trim & "\" & pSubName.Trim, _
                         pGetValueName, _
                         pDefault)
    End Function
    Public Function AtRegistryRead(ByVal pAppName As String, _
                                    ByVal pModName As String, _
                                    ByVal pGetValueName As String, _
                                    ByVal pDefault As Object) As Object
        ' Joins the two trimmed names into "App\Mod" under the company key before reading.
        Return AtRegistryRead(pAppName.Trim & "\" & pModName.Trim, _
                         pGetValueName, _
                         pDefault)
    End Function
    Public Function AtRegistryRead(ByVal pKeyName As String, _
                                   ByVal pGetValueName As String, _
                                   ByVal pDefault As Object) As Object
        ' Appends the key name directly to _CompanyKey, which ends with a backslash.
        Dim W会社部門コード As String = _CompanyKey & pKeyName.Trim
        Return AtRegistryReadFullKey(W会社部門コード, pGetValueName, pDefault)
    End Function
    Public Function AtRegistryReadKey(ByVal KeyName As String, _
                                   ByVal pGetValueName As String, _
                                   ByVal pDefault As Object) As Object
        ' Reads from Software\<KeyName>, bypassing the company key, to mirror AtRegistrySetKey.
        Dim W会社部門コード As String = cRegistryKeySoft & KeyName
        Return AtRegistryReadFullKey(W会社部門コード, pGetValueName, pDefault)
    End Function
    Public Function AtRegistryReadFullKey(ByVal pAppName As String, _
                                    ByVal pModName As String, _
                                    ByVal pSubName As String, _
                                    ByVal pGetValueName As String, _
                                    ByVal pDefault As Object, _
                                    Optional ByVal pCompany As String = "") As Object
        Dim W会社部門コード As String = ""
        ' Same key choice as the write overload: _CompanyKey, or Software\<company>\ without Reg.
        If pCompany.Trim = "" Then
            W会社部門コード = _CompanyKey
        Else
            pCompany = _AtCom.atStrRightIsAdd(pCompany.Trim, "\")
            W会社部門コード = cRegistryKeySoft & pCompany
        End If
        W会社部門コード = W会社部門コード & pAppName.Trim & "\" & pModName.Trim & "\" & pSubName.Trim
        Return AtRegistryReadFullKey(W会社部門コード, pGetValueName, pDefault)
    End Function
    Public Function AtRegistryReadFullKey(ByVal FullKeyName As String, _
                                   ByVal pGetValueName As String, _
                                   ByVal pDefault As Object) As Object
        Try
            Dim getV1 As Object = Nothing
            ' OpenSubKey opens the key read-only and returns Nothing when the key does not exist.
            ' The next line then throws NullReferenceException, and the Catch turns that into
            ' pDefault.
            Dim rkey As RegistryKey = Registry.CurrentUser.OpenSubKey(FullKeyName)  ':レジストリキーを開く
            ' GetValue returns Nothing for a missing value name, which is handled below.
            getV1 = rkey.GetValue(pGetValueName)    'レジストリキーから値を取得する
            rkey.Close()    ':開いたキーを閉じる
            ' String values come back trimmed, so stored padding is lost. Other registry types are
            ' returned unchanged.
            If TypeOf getV1 Is String Then
                getV1 = CStr(getV1).Trim
            End If
            If getV1 Is Nothing Then
                Return pDefault
            End If
            Return getV1
        Catch e As NullReferenceException
            ' Only a missing key is turned into the default. Any other exception, such as denied
            ' access, reaches the caller.
            Return pDefault
        End Try
    End Function

    ''************************************************
    '' * AtRegistryReadArr
    '' *************************************************
    Public Function AtRegistryReadArr(ByVal pAppName As String, _
                                     ByVal pModName As String, _
                                     ByVal pSubName As String, _
                                     ByVal pGetValueNameBase As String, _
                                     ByVal pArrMax As Integer) As String()
        ' Mirrors the five-argument AtRegistrySetArr overload so that a list written there is read
        ' from the same "App\Mod\Sub" path.
        Return AtRegistryReadArr(pAppName & "\" & pModName, pSubName, pGetValueNameBase, pArrMax)
    End Function
    Public Function AtRegistryReadArr(ByVal pAppName As String, _
                                      ByVal pModName As String, _
                                      ByVal pGetValueNameBase As String, _
                                      ByVal pArrMax As Integer) As String()

        Dim W番号 As String = ""
        Dim W配列名用 As Object
        Dim W件数 As Integer = 0
        Dim W配列名 As String() = New String() {}
        Dim W取得件数 As Integer
        pGetValueNameBase = pGetValueNameBase.Trim
        ' Looks up at most 1000 numbered names, the same cap the writer uses.
        If pArrMax > 1000 Then
            W取得件数 = 1000
        Else
            W取得件数 = pArrMax
        End If
        W件数 = 0
        ' Tries every suffix from 000 up to the limit, even past the last stored entry, so each
        ' call costs up to pArrMax registry reads.
        For i As Integer = 0 To W取得件数 - 1
            W番号 = "00000" & Trim(Str(i))
            W番号 = W番号.Substring(W番号.Length - 3, 3)
            ' Passing Nothing as the default lets a missing name be told apart from a stored empty
            ' string.
            W配列名用 = AtRegistryRead(pAppName.Trim & "\" & pModName.Trim, pGetValueNameBase.Trim & W番号, Nothing)
            ' Missing names are skipped and the rest are packed together. If only 000 and 002
            ' exist, the result has two elements, and an empty array comes back when nothing is
            ' found.
            If W配列名用 IsNot Nothing Then
                ' Grows the array by one per hit, keeping what is already there.
                ReDim Preserve W配列名(W件数)
                W配列名(W件数) = CStr(W配列名用)
                W件数 += 1
            End If
        Next
        Return W配列名
    End Function
    Public Sub AtRegistryReadCmb(ByVal pAppName As String, _
                                     ByVal pModName As String, _
                                     ByVal pSubName As String, _
                                     ByVal pGetValueNameBase As String, _
                                     ByRef pCmb As ComboBox, _
                                     ByVal pArrMax As Integer)
        ' Reads from the same nested path that the matching AtRegistrySetCmb overload writes, then
        ' fills the combo box through atCmb_設定.
        Dim plocation As String() = AtRegistryReadArr(pAppName & "\" & pModName, pSubName, pGetValueNameBase, pArrMax)
        _AtCom.atCmb_設定(pCmb, plocation)
    End Sub
    Public Sub AtRegistryReadCmb(ByVal pAppName As String, _
                                     ByVal pModName As String, _
                                     ByVal pGetValueNameBase As String, _
                                     ByRef pCmb As ComboBox, _
                                     ByVal pArrMax As Integer)
        ' Reads the list from "App\Mod" under the company key and hands it to atCmb_設定.
        Dim plocation As String() = AtRegistryReadArr(pAppName, pModName, pGetValueNameBase, pArrMax)
        _AtCom.atCmb_設定(pCmb, plocation)
    End Sub

    ''***********************************************************
    ''  * AtRegistryDeleteFull
    ''  * フルKEYレジストリを削除する
    ''***********************************************************
    Public Sub AtRegistryDeleteFull(ByVal pFullKeyName As String, Optional ByVal pCompanyKey As String = "")
        Dim 会社部門コード As String = ""
        ' A blank pCompanyKey uses _CompanyKey. Otherwise it builds Software\<company>\ without
        ' the Reg segment.
        If pCompanyKey.Trim = "" Then
            会社部門コード = _CompanyKey
        Else
            会社部門コード = cRegistryKeySoft & pCompanyKey.Trim & "\"
        End If
        ' A blank name exits early, so this call can never delete the company key itself.
        If pFullKeyName.Trim = "" Then Exit Sub
        pFullKeyName = 会社部門コード & pFullKeyName
        ' The trailing backslash is stripped so that the path can be split into the parent path
        ' and the last segment.
        pFullKeyName = _AtCom.atStrRightIsDell(pFullKeyName, "\")
        Dim W既存 As String = _AtCom.atStrSpritLeftLast(pFullKeyName, "\")
        Dim WFD6ID As String = _AtCom.atStrSpritLastRight(pFullKeyName, "\")
        ' No last segment means nothing to delete, so it returns instead of calling
        ' DeleteSubKeyTree with a blank name.
        If WFD6ID.Trim = "" Then Exit Sub
        Try
            ' The parent must be opened writable for DeleteSubKeyTree. A missing parent or sub-key
            ' throws, and the empty Catch ignores it.
            Dim RK As RegistryKey = Registry.CurrentUser.OpenSubKey(W既存, True)
            RK.DeleteSubKeyTree(WFD6ID)
            RK.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''************************************************
    '' * AtRegistryDeleteApp
    '' * アプリケーションを削除する
    '' * "App1\ 配下を全削除される
    '' *************************************************
    Public Sub AtRegistryDeleteApp(ByVal pAppName As String)
        ' Deletes the whole app subtree directly under the company key. Every failure, including a
        ' missing key, is silently ignored.
        Dim 既存 As String = _CompanyKey
        Try
            Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey(既存, True)
            rk.DeleteSubKeyTree(pAppName) : rk.Close() 'レジストリ削除
        Catch e As Exception
        End Try
    End Sub
    Public Sub AtRegistryDeleteMod(ByVal pAppName As String, ByVal pModName As String)
        ' pAppName is appended untrimmed, while pModName is trimmed below.
        Dim 既存 As String = _CompanyKey & pAppName
        Try
            Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey(既存, True)
            Try
                ' Finally closes the parent key whether or not the delete succeeded. Errors are
                ' swallowed by the outer Catch.
                rk.DeleteSubKeyTree(pModName.Trim) 'レジストリ削除
            Finally
                rk.Close()
            End Try
        Catch e As Exception
        End Try
    End Sub
    Public Sub AtRegistryDeleteSub(ByVal pAppName As String, ByVal pModName As String, ByVal pSubName As String)
        Dim 既存 As String
        Try
            ' With a sub name, only that sub-key is removed. With a blank sub name, the whole
            ' module key is removed.
            If pSubName.Trim <> "" Then
                既存 = _CompanyKey & pAppName & "\" & pModName.Trim
                Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey(既存, True)
                rk.DeleteSubKeyTree(pSubName) : rk.Close() 'レジストリ削除
            Else
                既存 = _CompanyKey & pAppName
                Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey(既存, True)
                rk.DeleteSubKeyTree(pModName.Trim) : rk.Close() 'レジストリ削除
            End If
        Catch e As Exception
        End Try
    End Sub
    Public Sub AtRegistryDeleteValue(ByVal pAppName As String, ByVal pModName As String, ByVal pDelValueName As String)
        ' Unlike the other delete methods, there is no Try here. If the key is missing, rk is
        ' Nothing and the exception reaches the caller.
        Dim 既存 As String = _CompanyKey & pAppName & "\" & pModName.Trim
        Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey(既存, True)
        ' Passing False to DeleteValue means a missing value name is not an error.
        rk.DeleteValue(pDelValueName, False) : rk.Close()
    End Sub
    ''' <summary>
    ''' Fixed path for install information, which does not depend on _CompanyKey.
    ''' </summary>
    Private Const cRegMiroza As String = "Software\MiroZa\"
    Private Const cRegInstallFolder As String = "InstallFolder"
    Private Const cRegDataFolder As String = "DataFolder"
    Private Const cRegInstallDate As String = "RegInstallDate"
    ''' <summary>
    ''' These values live under the fixed Software\MiroZa\&lt;app&gt; path, independent of the
    ''' company key. A blank app name means the assembly name.
    ''' </summary>
    Public Function RegInstallFolderSet(ByVal pDataFolder As String, Optional ByVal pAppName As String = "") As Integer
        ' A blank app name falls back to the assembly name, so each executable gets its own key.
        If pAppName.Trim = "" Then pAppName = My.Application.Info.AssemblyName

        Dim 既存 As String = cRegMiroza & pAppName
        Dim W戻り値 As Integer = 0
        ' Stores the running executable's folder, not a value from the caller. Each step returns
        ' -1 at the first failed write.
        W戻り値 = AtRegistrySetFullKey(既存, cRegInstallFolder, Application.StartupPath) : If W戻り値 < 0 Then Return -1
        W戻り値 = AtRegistrySetFullKey(既存, cRegDataFolder, pDataFolder) : If W戻り値 < 0 Then Return -1
        ' The date comes from atGetNowYYYYMMDD and is stored as a string. Its result becomes the
        ' return value, so success gives 1 and failure gives -1.
        W戻り値 = AtRegistrySetFullKey(既存, cRegInstallDate, _AtCom.atGetNowYYYYMMDD().ToString)

        Return W戻り値

    End Function
    Public Function RegInstallFolderRead(ByRef pInstallFolder As String, ByRef pDataFolder As String, ByRef pYYYYMMDD As String, Optional ByVal pAppName As String = "") As Integer
        Dim W戻り値 As Integer = 0
        Dim wkey As String = ""
        If pAppName.Trim = "" Then pAppName = My.Application.Info.AssemblyName

        Dim 既存 As String = cRegMiroza & pAppName
        ' The outputs are reset first, so after a -1 return they hold only the values read before
        ' the failure.
        pInstallFolder = "" : pDataFolder = "" : pYYYYMMDD = "0"
        ' A missing key or value reads back as "", which counts as failure. That is why each of
        ' the three values must be non-blank for the method to return 1.
        pInstallFolder = AtRegistryReadFullKey(既存, cRegInstallFolder, "") : If pInstallFolder.Trim = "" Then Return -1
        pDataFolder = AtRegistryReadFullKey(既存, cRegDataFolder, "") : If pDataFolder.Trim = "" Then Return -1
        pYYYYMMDD = AtRegistryReadFullKey(既存, cRegInstallDate, "") : If pYYYYMMDD.Trim = "" Then Return -1
        Return 1

    End Function
    ''************************************************************************************
    'レジストリー プロキシーの登録
    ''************************************************************************************
    Const cRegKeyName As String = "proxy_data"
    Public Function SetRegProxy(ByVal PproxyFG As Integer, ByVal Pproxy_URL As String, ByVal Pproxy_ID As String, ByVal Pproxy_PW As String, ByVal Pproxy_Bypass() As String) As Integer
        Dim sRegFG As Integer = 0
        ' All proxy values go under "<company key>proxy_data". The first negative result stops the
        ' sequence, so later values keep their old contents.
        sRegFG = AtRegistrySet(cRegKeyName, "proxyFG", PproxyFG.ToString)
        If sRegFG < 0 Then Return sRegFG
        ' The URL, ID and password are stored after passing through ModDC.Ea. ReadRegProxy passes
        ' them through ModDC.Da when reading them back.
        sRegFG = AtRegistrySet(cRegKeyName, "proxy_URL", ModDC.Ea(Pproxy_URL.Trim, ""))
        If sRegFG < 0 Then Return sRegFG
        sRegFG = AtRegistrySet(cRegKeyName, "proxy_ID", ModDC.Ea(Pproxy_ID.Trim, ""))
        If sRegFG < 0 Then Return sRegFG
        sRegFG = AtRegistrySet(cRegKeyName, "proxy_PW", ModDC.Ea(Pproxy_PW.Trim, ""))
        If sRegFG < 0 Then Return sRegFG
        ' The bypass list is stored as one string joined by カンマ結合 and is split again by カンマ分解 when
        ' read.
        sRegFG = AtRegistrySet(cRegKeyName, "proxy_Bypass", _AtCom.カンマ結合(Pproxy_Bypass))
        If sRegFG < 0 Then Return sRegFG
        Return 1
    End Function
    Public Function ReadRegProxy(ByRef PproxyFG As Integer, ByRef Pproxy_URL As String, ByRef Pproxy_ID As String, ByRef Pproxy_PW As String, ByRef Pproxy_Bypass() As String) As Integer
        Pproxy_URL = "" : Pproxy_ID = "" : Pproxy_PW = "" : Pproxy_Bypass = Nothing
        Dim W取得 As String = ""
        ' Val turns a missing or non-numeric flag into 0. For example, "abc" gives 0 and "1" gives
        ' 1.
        PproxyFG = CInt(Val(AtRegistryRead(cRegKeyName, "proxyFG", "0")))
        Pproxy_URL = ModDC.Da(CStr(AtRegistryRead(cRegKeyName, "proxy_URL", "")), "")
        Pproxy_ID = ModDC.Da(CStr(AtRegistryRead(cRegKeyName, "proxy_ID", "")), "")
        Pproxy_PW = ModDC.Da(CStr(AtRegistryRead(cRegKeyName, "proxy_PW", "")), "")
        W取得 = CStr(AtRegistryRead(cRegKeyName, "proxy_Bypass", ""))
        Pproxy_Bypass = _AtCom.カンマ分解(W取得.Trim)
        ' Always returns 1, because missing values are replaced by defaults instead of being
        ' reported.
        Return 1
    End Function

    '/*====== AtRegistry_固定画面位置読込表示 ======*/
    '/// ARG	 	: By Form = 対象画面
    '/// RET	 	: VOID	
    '/// EXP	 	: Registoryより場所を取得する
    Public Sub AtRegistry固定画面位置読込表示(ByRef pMe As System.Windows.Forms.Form)
        ' Uses the assembly name as the app key and the form's Name as the module key, so each
        ' form keeps its own position.
        Dim pRgAppName As String = My.Application.Info.AssemblyName
        Dim pRgKeyName As String = pMe.Name
        AtRegistry固定画面位置読込表示(pMe, pRgAppName, pRgKeyName)
    End Sub
    Public Sub AtRegistry固定画面位置読込表示(ByRef pMe As System.Windows.Forms.Form, ByVal pRgAppName As String, ByVal pRgKeyName As String)
        ' The working area leaves out the taskbar, and its width and height are the limits the
        ' clamping below uses.
        Dim cWidth As Integer = SystemInformation.WorkingArea.Width
        Dim cHeight As Integer = SystemInformation.WorkingArea.Height
        Dim wT, wL As Integer
        Dim wTL_String As String = ""

        wTL_String = CStr(AtRegistryRead(pRgAppName, pRgKeyName, "FmTop", ""))      '不在なら空文字が返ります
        If wTL_String.Trim = "" Then
            ' With no stored top, the form is centered vertically. CInt rounds halves to even, so
            ' (1041 - 400) / 2 = 320.5 gives 320.
            wT = CInt((cHeight - pMe.Height) / 2)     '画面の中央
        Else
            ' atCInt turns the stored string into the top coordinate.
            wT = _AtCom.atCInt(wTL_String)
        End If
        wTL_String = CStr(AtRegistryRead(pRgAppName, pRgKeyName, "FmLeft", ""))      '不在なら空文字が返ります
        If wTL_String.Trim = "" Then
            wL = CInt((cWidth - pMe.Width) / 2)      '画面の中央
        Else
            wL = _AtCom.atCInt(wTL_String)
        End If
        ' A top outside 0 to (working height - form height) is replaced by the centered value.
        ' With height 1040 and a 400-pixel form the allowed range is 0 to 640, so a stored 900
        ' becomes 320.
        If wT < 0 Or wT > (cHeight - pMe.Height) Then pMe.Top = CInt((cHeight - pMe.Height) / 2) Else pMe.Top = wT  ':初期値
        ' Horizontal counterpart of the previous line, using the working-area width and the form's
        ' width.
        If wL < 0 Or wL > (cWidth - pMe.Width) Then pMe.Left = CInt((cWidth - pMe.Width) / 2) Else pMe.Left = wL   ':初期値
    End Sub
    Public Sub AtRegistry画面表示位置読込_表示(ByRef pMe As System.Windows.Forms.Form, _
                                       Optional ByVal pDefaultWidth As Integer = 500, _
                                       Optional ByVal pDefaultHeight As Integer = 300, _
                                       Optional ByVal pMinWidth As Integer = 0, _
                                       Optional ByVal pMinHeight As Integer = 0)
        ' Same keys as the fixed-size variant: the assembly name and the form's Name.
        Dim pRgAppName As String = My.Application.Info.AssemblyName
        Dim pRgKeyName As String = pMe.Name
        AtRegistry画面表示位置読込_表示(pMe, pRgAppName, pRgKeyName, pDefaultWidth, pDefaultHeight, pMinWidth, pMinHeight)
    End Sub
    '/*====== AtRegistry_画面位置読込表示 ======*/
    '/// ARG	 	: By LONG = pDefaultWidth    画面デフォルト幅
    '/// ARG	 	: By LONG = pDefaultHeight    画面デフォルト高
    '/// ARG	 	: By LONG = pMinWidth    最小幅
    '/// ARG	 	: By LONG = pMinHeight   最小高
    '/// RET	 	: VOID	
    '/// EXP	 	: Registoryより場所を取得する
    Public Sub AtRegistry画面表示位置読込_表示(ByRef pMe As System.Windows.Forms.Form, _
                                       ByVal pRgAppName As String, _
                                       ByVal pRgKeyName As String, _
                                       Optional ByVal pDefaultWidth As Integer = 500, _
                                       Optional ByVal pDefaultHeight As Integer = 300, _
                                       Optional ByVal pMinWidth As Integer = 0, _
                                       Optional ByVal pMinHeight As Integer = 0)
        ' Only the working-area size is used, not its origin, so positions are checked against a
        ' range that starts at 0.
        Dim cWidth As Integer = SystemInformation.WorkingArea.Width
        Dim cHeight As Integer = SystemInformation.WorkingArea.Height
        Dim wT, wL, wW, wH As Integer
        Dim wTL_String As String = ""

        ' Raises small minimums to 200 by 150, so a stored size below that is always rejected.
        If pMinWidth < 200 Then pMinWidth = 200
        If pMinHeight < 150 Then pMinHeight = 150

        wTL_String = CStr(AtRegistryRead(pRgAppName, pRgKeyName, "FmTop", ""))      '不在なら空文字が返ります
        If wTL_String.Trim = "" Then
            wT = CInt((cHeight - pMe.Height) / 2)     '画面の中央
        Else
            ' The stored top is converted with atCInt. Its range is checked only after the size
            ' has been applied.
            wT = _AtCom.atCInt(wTL_String)
        End If
        wTL_String = CStr(AtRegistryRead(pRgAppName, pRgKeyName, "FmLeft", ""))      '不在なら空文字が返ります
        If wTL_String.Trim = "" Then
            wL = CInt((cWidth - pMe.Width) / 2)      '画面の中央
        Else
            wL = _AtCom.atCInt(wTL_String)
        End If
        ' The default width is passed as the fallback, so a missing value reads back as that
        ' number and CStr turns it into its text.
        wTL_String = CStr(AtRegistryRead(pRgAppName, pRgKeyName, "FmWidth", pDefaultWidth))      '不在なら指定値
        wW = _AtCom.atCInt(wTL_String)
        wTL_String = CStr(AtRegistryRead(pRgAppName, pRgKeyName, "FmHeight", pDefaultHeight))   'Optional 不在なら指定値
        wH = _AtCom.atCInt(wTL_String)

        ' A width below the minimum or wider than the working area falls back to pDefaultWidth.
        ' With a minimum of 200, a stored "150" gives 500 when the default is used.
        If wW < pMinWidth Or wW > cWidth Then pMe.Width = pDefaultWidth Else pMe.Width = wW  ':初期値
        If wH < pMinHeight Or wH > cHeight Then pMe.Height = pDefaultHeight Else pMe.Height = wH  ':初期値
        ' Runs after the size is set, so the range check uses the final height. The earlier
        ' centering on a missing value used the height from before the resize.
        If wT < 0 Or wT > (cHeight - pMe.Height) Then pMe.Top = CInt((cHeight - pMe.Height) / 2) Else pMe.Top = wT  ':初期値
        If wL < 0 Or wL > (cWidth - pMe.Width) Then pMe.Left = CInt((cWidth - pMe.Width) / 2) Else pMe.Left = wL   ':初期値
    End Sub

    '/*====== AtRegistry_画面表示位置保存 ======*/
    '/// ARG	 	: By Form = 対象画面
    '/// RET	 	: VOID	
    '/// EXP	 	: Registoryに場所を保存する
    Public Sub AtRegistry画面表示位置保存(ByRef pMe As System.Windows.Forms.Form)
        ' Uses the same assembly-name and form-name keys as the read methods, so a form saved here
        ' is restored there.
        Dim pRgAppName As String = My.Application.Info.AssemblyName
        Dim pRgKeyName As String = pMe.Name
        AtRegistry画面表示位置保存(pMe, pRgAppName, pRgKeyName)
    End Sub
    Public Sub AtRegistry画面表示位置保存(ByRef pMe As System.Windows.Forms.Form, _
                                  ByVal pRgAppName As String, _
                                  ByVal pRgKeyName As String)
        Dim nTmp As Integer

        ' Str adds a leading space before non-negative numbers, which Trim removes. A negative
        ' coordinate such as -8 is stored as "-8" and is recentered on the next read. The write
        ' results are ignored.
        nTmp = AtRegistrySet(pRgAppName, pRgKeyName, "FmTop", Str(pMe.Top).Trim)
        nTmp = AtRegistrySet(pRgAppName, pRgKeyName, "FmLeft", Str(pMe.Left).Trim)
        ' Stores the current size, which AtRegistry画面表示位置読込_表示 reads back. The fixed-position
        ' variant ignores it.
        nTmp = AtRegistrySet(pRgAppName, pRgKeyName, "FmWidth", Str(pMe.Width).Trim)
        nTmp = AtRegistrySet(pRgAppName, pRgKeyName, "FmHeight", Str(pMe.Height).Trim)

    End Sub

End Class
