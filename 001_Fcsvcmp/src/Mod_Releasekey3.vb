''' <summary>
''' Checks whether the program may run by validating a user name and release key, and an install
''' date, that are kept in two parallel HKCU registry locations. Each location holds the same values
''' encrypted under a different byte key, and the checks compare the two copies. The module keeps
''' one private ClsReleasekey3 instance, so Releasekey3_new has to run before any other wrapper. Its
''' constructor does all the work: it builds keys and registry paths, records the install date, sets
''' a status code and may show warning boxes. Each other wrapper reads that code or cached values,
''' or delegates to the instance. Release keys are 16 letters derived from an MD5 hash of the
''' application number and the name.
''' </summary>
Public Module Mod_Releasekey3
#Region "Releasekey3"
    ''' <summary>
    ''' Status codes returned by Releasekey3_OK. These values must stay equal to the c認証_ fields of
    ''' the nested class, because the instance stores those fields and callers compare the result
    ''' against these.
    ''' </summary>
    Public cReleasekey3_認証_成功 As Integer = 7
    Public cReleasekey3_認証_組込 As Integer = 6
    Public cReleasekey3_認証_試用 As Integer = 2
    Public cReleasekey3_認証_失敗 As Integer = 0
    Public cReleasekey3_認証_未録 As Integer = -1
    Public cReleasekey3_認証_相違 As Integer = -2
    Public cReleasekey3_認証_超過 As Integer = -9
    ''' <summary>
    ''' Replaced with a fresh instance on every Releasekey3_new call. It is Nothing until the first
    ''' call, so every wrapper below depends on that call.
    ''' </summary>
    Private _Releasekey3 As ClsReleasekey3
    ''' <summary>
    ''' The arguments go positionally to _New as app name, name, key, application number, registry
    ''' subkey suffix, validity days, excluded name, and the two warning thresholds. The constructor
    ''' may write the registry and show message boxes during this call.
    ''' </summary>
    Public Sub Releasekey3_new(Optional ByVal A As String = "", Optional ByVal N As String = "", Optional ByVal K As String = "", Optional ByVal BAN As String = "", Optional ByVal BRK As String = "", Optional ByVal BR As Integer = -1, Optional ByVal BN As String = "", Optional ByVal Sc As Integer = -1, Optional ByVal Sk As Integer = -1)
        _Releasekey3 = New ClsReleasekey3(A, N, K, BAN, BRK, BR, BN, Sc, Sk)
    End Sub
    ''' <summary>
    ''' Returns the code fixed at construction. A later Releasekey3_解除キー登録 writes the registry but
    ''' does not change this value until Releasekey3_new is called again.
    ''' </summary>
    Public Function Releasekey3_OK() As Integer
        Return _Releasekey3.OK
    End Function
    Public Function Releasekey3_OKMessage() As String
        Return _Releasekey3.OKMessage
    End Function
    ''' <summary>
    ''' Returns the registry flag as text: "0" when the value is absent, and "1" once the
    ''' registration dialog has been closed without pRt = 1.
    ''' </summary>
    Public Function Releasekey3_認証画面過去表示() As String
        Return _Releasekey3.認証画面過去表示
    End Function
    ''' <summary>
    ''' Empty unless _レジストリ氏名解除キーチェック reached the point where it decrypts the stored values. In the
    ''' 組込 early exit of _New, that check never runs.
    ''' </summary>
    Public Function Releasekey3_登録氏名() As String
        Return _Releasekey3.Asm
    End Function
    ''' <summary>
    ''' Holds today's yyyyMMdd or the decrypted stored date from _インストール日登録. It is overwritten with
    ''' the decrypted Om-side date when all four name and key values exist.
    ''' </summary>
    Public Function Releasekey3_InstallDate() As String
        Return _Releasekey3.IDt
    End Function
    ''' <summary>
    ''' Stays -1 unless _インストール日チェック got through every test and computed a non-negative remainder.
    ''' </summary>
    Public Function Releasekey3_残日数() As Integer
        Return _Releasekey3.Zsn
    End Function
    ''' <summary>
    ''' Set only by _アプリ組み込み用解除キー設定, and empty otherwise.
    ''' </summary>
    Public Function Releasekey3_組込氏名() As String
        Return _Releasekey3.Ksm
    End Function
    Public Function Releasekey3_解除キー登録画面表示( _
            ByVal pMsg01 As String,
            ByVal pMsg02 As String) As Boolean
        Return _Releasekey3.解除キー登録画面表示(pMsg01, pMsg02)
    End Function
    Public Function Releasekey3_解除キー登録( _
            ByVal p氏名 As String, _
            ByVal p解除キー As String) As Integer
        Return _Releasekey3.解除キー登録(p氏名, p解除キー)
    End Function
    ''' <summary>
    ''' Runs the date checks again and returns their raw code (2, 1, -1, -2 or -9) rather than a
    ''' c認証_ value.
    ''' </summary>
    Public Function Releasekey3_インストール日チェック() As Integer
        Return _Releasekey3.インストール日チェック()
    End Function
    Public Function Releasekey3_レジストリ氏名解除キーチェック() As Boolean
        Return _Releasekey3.レジストリ氏名解除キーチェック()
    End Function
    ''' <summary>
    ''' Decrypts with the Om key only, so values stored under the Ur key will not come back readable
    ''' through this wrapper.
    ''' </summary>
    Public Function Releasekey3_復号化(pSrc As String) As String
        Return _Releasekey3.復号化(pSrc)
    End Function
    Public Function Releasekey3_Version() As String
        Return ClsReleasekey3.ClsVersion
    End Function
    Private Class ClsReleasekey3
        Public Const ClsVersion As String = "2.0.0.3,   2015/09/19"
        ''' <summary>
        ''' Base64 ciphertexts that are decrypted with _BcodeOmByte only when a message box or form
        ''' needs the text.
        ''' </summary>
        Private Bc_試用期間終了間際_ As String = "rHFo8Vt+85ecfKvWWBDMIv4Xy+xLfphjJiU="
        Private Bcもうすぐ_試用期間が終了します As String = "U3TGlr04/+79VIXNatnGi6LlIStRb0AXBUo1LO/Lb4I="
        Private Bc残日数 As String = "3WZOI5FMKw=="
        Private Bc試用期間が_残り少なくなってきました As String = "3Xf753wcYEQ6ZWA949gW/KoeKoGCXUFaVEKTgedJbciGbHTGzcI="
        Private Bc_ご注意 As String = "rHFo8VvzLoYc6UX7uN2vog=="
        Private Const _Bc登録完了 As String = "09ZJRU0VFvk="
        Private Const _Bc組込登録完了 As String = "tBjTpuXHdorEBCVD"
        Private Const _Bc試用期間中 As String = "3Xf753wcYEQ14g=="
        Private Const _Bc認証失敗 As String = "Pp2MfBFmbDQ="
        Private Const _Bc未登録_失敗 As String = "mQ7jXjSH0f/i3QE="
        Private Const _Bc鍵相違_失敗 As String = "9H6cLDNCR4/btcQ="
        Private Const _Bc試用期間_超過 As String = "3Xf753wcYEQaiwBEng=="
        ''' <summary>
        ''' Code page 932 (Shift_JIS) turns strings into bytes for the cipher, so both directions
        ''' must use the same code page.
        ''' </summary>
        Private Const cEnc_Shift_Jis As Integer = 932
        ''' <summary>
        ''' Substitution table indexed by values reduced to 0..255, both in Bc暗号化 and in
        ''' _解除キー作成_sub. Bc復号化 looks up _DecodeArr with each encrypted byte to recover the index
        ''' used here, so for a round trip each table must undo the other.
        ''' </summary>
        Private _EncodeArr As Byte() = New Byte() { _
            &H72, 3, &H4A, &HE8, 4, &HE9, &H25, &H55, &HC4, &HBF, _
            &H24, &H22, &H11, &H57, &HD2, &H7A, &HD4, &HDC, _
            &H52, &HE0, &HD7, 11, &HFC, &HC2, &HE5, 8, 135, &HEF, _
            &H82, 0, &H43, &H21, &HEA, &HEC, &H81, &H2A, &H2D, &H30, _
            &HFE, &H15, &H47, &H67, &H93, 15, &H18, &H2E, &H71, 5, _
            &H2B, &H40, &H3F, &H74, 6, &HD8, &H4B, &H69, &H3C, &HE6, _
            &HAD, &HF5, &HA2, &H38, &HF0, &H94, &H39, &HE3, &H6F, &H8E, _
            &HF6, 7, &H5C, &H4E, &HFA, &H37, &HA8, &HDA, &HC9, &H66, _
            &H59, &HAB, &H7C, 14, &H60, &H23, &H20, &HD6, &H68, 2, _
            &HB3, &HF8, &H13, &HFD, 13, &H41, &H44, &H8C, &HA0, &H7B, _
            &H29, &H48, &HE2, &H80, &H70, &H1A, &HAE, &H64, 98, &HA9, _
            &HBD, &H50, &H58, &H1B, &HBE, 70, &H56, &HB7, &H10, &H76, _
            20, &H8A, &H77, &HB2, &H28, 101, 77, &HA6, &HF9, &HF7, _
            &H90, &H6C, &HE4, &H2C, &H17, &HFF, &H88, &H8D, &HC1, &H89, _
            9, &HEB, 1, &HFB, &H27, 38, &H92, &H73, &HA7, &HCE, _
            &HB5, &H98, &HC, &HB6, &H9D, &HDB, &H9E, &HE1, &H79, &HD5, _
            &H8F, &HCC, &HA1, &HF3, &H97, &H9B, &HAA, &HC0, &H9F, &HCB, _
            &H42, &HD9, &HB1, &H78, &HE7, &H7E, &H75, &H5E, &H6A, 156, _
            &HB0, &HBA, 31, &H5D, 18, &H6B, &HCD, &HC5, &H9A, &HC7, _
            &H85, &H54, &HC3, 10, &HBB, &HA3, &H95, &HCA, &H36, &HAF, _
            50, &HC6, &H3D, &H3A, &HD1, &H45, &H33, &HB8, &H5A, 22, _
            &H49, &H5B, &H8B, 28, &H31, &HA4, 25, &H6E, &H84, 53, _
            &HCF, &H83, &HF2, &H2F, &HB9, &H7D, &H4F, &H3B, &HDE, &HBC, _
            &H96, &HC8, 81, &H5F, 127, &HAC, 83, &HED, &HEE, &H61, _
            &HDF, 52, 30, 109, &H4C, 134, &HF4, &HA5, &HDD, &HF1, _
            99, &HB4, &H91, &HD3, &H3E, &H1D, &H99, &HD0 _
        }
        ''' <summary>
        ''' Indexed by each Base64-decoded byte (0..255) in Bc復号化. Editing one entry without the
        ''' matching entry in _EncodeArr breaks decryption of every stored value.
        ''' </summary>
        Private _DecodeArr As Byte() = New Byte() { _
            29, &H8C, &H57, 1, 4, &H2F, &H34, &H45, &H19, &H8A, _
            &HBF, 21, &H96, &H5C, &H51, &H2B, &H74, 12, &HB6, &H5A, _
            &H76, &H27, &HCF, &H84, 44, &HD6, &H67, 111, &HD3, &HFD, _
            &HF0, &HB4, &H54, 31, 11, &H53, 10, 6, &H8F, &H8E, _
            &H7A, 98, 35, 48, &H83, 36, 45, &HDD, 37, &HD4, _
            &HC6, &HCC, &HEF, &HD9, &HC4, 73, 61, 64, &HC9, &HE1, _
            56, &HC8, &HFC, 50, 49, 93, &HA8, 30, 94, &HCB, _
            &H71, 40, 99, &HD0, 2, 54, &HF2, 124, 71, &HE0, _
            &H6D, &HE6, 18, &HEA, &HBD, 7, 114, 13, 110, 78, _
            &HCE, &HD1, 70, &HB5, &HAF, &HE7, 82, &HED, &H6A, &HF8, _
            105, 123, 77, 41, 86, 55, &HB0, &HB7, &H81, &HF1, _
            &HD7, 66, 102, 46, 0, &H91, 51, &HAE, 117, 120, _
            &HAB, &H9C, 15, 97, 80, &HDF, &HAD, &HE8, 101, 34, _
            28, &HDB, &HD8, &HBC, &HF3, 26, &H86, &H89, 119, &HD2, _
            95, &H87, 67, &H9E, &H80, &HFA, &H90, 42, 63, &HC2, _
            &HE4, &HA2, &H95, &HFE, &HBA, &HA3, &HB1, &H98, &H9A, _
            &HA6, 96, &HA0, 60, &HC1, &HD5, &HF5, 125, &H92, 74, _
            &H6B, &HA4, 79, &HE9, 58, &H68, &HC5, &HB2, &HAA, 121, _
            &H58, &HF9, &H94, &H97, 115, &HCD, &HDE, &HB3, &HC0, _
            &HE3, 108, 112, 9, &HA5, &H88, 23, &HBE, 8, &HB9, _
            &HC7, &HBB, &HE5, &H4C, &HC3, &HA7, &H9F, &HB8, &H93, _
            &HDA, 255, &HCA, 14, &HFB, &H10, &H9D, 85, 20, 53, _
            &HA9, 75, &H99, 17, &HF6, &HE2, &HEE, 19, &H9B, 100, _
            65, &H82, 24, 57, &HAC, 3, 5, 32, &H8B, 33, _
            &HEB, &HEC, 27, 62, &HF7, &HDC, &HA1, &HF4, 59, 68, _
            &H7F, 89, &H7E, 72, &H8D, 22, 91, 38, &H85 _
        }
        ''' <summary>
        ''' Encrypted default app name. _New decrypts it with the Om key when the caller passes a
        ''' blank name.
        ''' </summary>
        Private _cAppName As String = "hWoxZ0xRWFt0PRU="
        ''' <summary>
        ''' Plain registry value name stored under the Om base path. _New reads it, the registration
        ''' dialog writes "1" to it, and the 認証画面過去表示 property reports it.
        ''' </summary>
        Private _c認証画面過去表示 As String = "=4xcccz=aBc65"
        ''' <summary>
        ''' Instance copies of the module's status codes. _New assigns them to _RlKey_認証結果, and
        ''' _OKMessage maps each one to a message.
        ''' </summary>
        Public c認証_成功 As Integer = 7
        Public c認証_組込 As Integer = 6
        Public c認証_試用 As Integer = 2
        Public c認証_失敗 As Integer = 0
        Public c認証_未録 As Integer = -1
        Public c認証_相違 As Integer = -2
        Public c認証_超過 As Integer = -9
        Private _AppName As String = ""
        ''' <summary>
        ''' Cipher keys built from the BcBCode constants in _New. Om encrypts the primary copy of
        ''' each value and Ur encrypts the second copy.
        ''' </summary>
        Private _BcodeOmByte As Byte()
        Private _BcodeOkByte As Byte()
        Private _BcodeUrByte As Byte()
        ''' <summary>
        ''' Full HKCU subkey paths, completed in _New. Values are read and written under both paths,
        ''' and the checks require the copies to agree.
        ''' </summary>
        Private _RegKey_Base_Om As String = ""
        Private _RegKey_Base_Ur As String = ""
        ''' <summary>
        ''' Registry value names, each being the ciphertext of a plain word. The same logical value
        ''' therefore has a different name under Om and under Ur.
        ''' </summary>
        Private _RegKey_氏名_Om As String = ""
        Private _RegKey_解除_Om As String = ""
        Private _RegKey_日付_Om As String = ""
        Private _RegKey_臨時_Om As String = ""
        Private _RegKey_組込_Ur As String = ""
        Private _RegKey_組込_Om As String = ""
        Private _RegKey_氏名_Ur As String = ""
        Private _RegKey_解除_Ur As String = ""
        Private _RegKey_日付_Ur As String = ""
        Private _氏名 As String = ""
        Private _解除キー As String = ""
        Private _インストール日 As String = ""
        Private _組込氏名 As String = ""
        Private _組込解除キー As String = ""
        ''' <summary>
        ''' Reset to c認証_失敗 at the start of _New and set exactly once more there. No other method
        ''' changes it.
        ''' </summary>
        Private _RlKey_認証結果 As Integer = 0
        ''' <summary>
        ''' -1 means no remainder has been computed. Only _インストール日チェック assigns it, and it never
        ''' stores a negative count.
        ''' </summary>
        Private _残試用日数 As Integer = -1
        Private _BcAppNo As String = ""
        Private _BcRegKey_App As String = ""
        Private _Bc汎用_氏名 As String = ""
        ''' <summary>
        ''' Constructor inputs. _Bc有効期間 is the day count that _インストール日チェック subtracts elapsed days
        ''' from. The two thresholds, which may be -1, decide which reminder box _New shows.
        ''' </summary>
        Private _Bc有効期間 As Integer = -1
        Private _Sc試用終了注意 As Integer = -1
        Private _Sk試用終了警告 As Integer = -1
        ''' <summary>
        ''' BcLenCode (16) serves as the radix of the checksum text and as the divisor that yields
        ''' key letters. BcAddStr pads short names. BcBCodeOm and BcBCodeOk supply the salt bytes
        ''' for the two key variants. The Bc-prefixed strings are ciphertexts decrypted with the Om
        ''' key.
        ''' </summary>
        Public Const BcLenCode As Integer = 16, BcAddStr As String = "5HjK12FHyu08HuhHTtCd4378TyG", BcBCodeOm As String = "hj8KgFtR64DjnBVcX3TkmDs$Yuh731S3AHv12345", BcBCodeOk As String = "4dnb8ghy60gGxAzRfvGtR63BbCcEhjKKmN2wFcWr", BcBCodeUr As String = "ykO96YrFjKWq47Yyc12DVcxzutNk8", BcRegKey_Base_Om As String = "x9BZWNx/rVQfW+E6eXScrcMFJDZc", BcRegKey_Base_Ur As String = "x9BZWNx/rVQfhJW97/PwPeTBhlmXK2Xu6hKrMPErvz6/3D0=", BcRegKey_氏名 As String = "氏名", BcRegKey_解除 As String = "解除", BcRegKey_日付 As String = "日付", BcRegKey_臨時 As String = "臨時", BcRegKey_組込 As String = "組込", Bc臨時_氏名 As String = "Y9jl3165", Bc臨時_解除 As String = "nXYgZg==", Bcmsg_解除キー正しくない As String = "bYCRW2AMHf1euDsgz0cOUYX3fvq93axpPVRQJw==", Bcmsg_解除キー正しい As String = "09ZJRbcILYNqcw5bwzHxTWLqcEXjvdQ6xIoW0yPx", Bcmsg_解除キーを登録して下さい As String = "UyFIl5UOtbJ/gcpLELXd86KS8PvjFklNYGk=", Bcmsg_解除キー登録されていない As String = "bYCRW2AMHf1euJZYL5lXzELxUMeklLSFgDenbuMk", Bcmsg_試用期間超過 As String = "3Xf753wcYEQ6ZROB5j+i1WR5vtXWLA=="
        Public Const BcEnc_Shift_Jis As Integer = 932
        Public Const BcEnc_Jis As Integer = 50220
        Public Const BcEnc_EUC As Integer = 51932
        ''' <summary>
        ''' Separator between the Base64 body and the optional hex checksum. Bc復号化 splits on its
        ''' first occurrence.
        ''' </summary>
        Public Const _c項目区切 As String = "~!"
        ''' <summary>
        ''' All initialisation, including registry writes and possible message boxes, happens inside
        ''' _New.
        ''' </summary>
        Public Sub New(Optional ByVal A As String = "", Optional ByVal N As String = "", Optional ByVal K As String = "", Optional ByVal BAN As String = "", Optional ByVal BRK As String = "", Optional ByVal BR As Integer = -1, Optional ByVal BN As String = "", Optional ByVal Sc As Integer = -1, Optional ByVal Sk As Integer = -1)
            _New(A, N, K, BAN, BRK, BR, BN, Sc, Sk)
        End Sub
        Public ReadOnly Property OK() As Integer
            Get
                Return _RlKey_認証結果
            End Get
        End Property
        Public ReadOnly Property OKMessage() As String
            Get
                Return _OKMessage()
            End Get
        End Property
        Public ReadOnly Property 認証画面過去表示() As String
            Get
                Dim wr As String
                ' BcRegistryReadFullKey returns an Object, and the default "0" covers both a
                ' missing key and a missing value.
                wr = BcRegistryReadFullKey( _
                    _RegKey_Base_Om, _c認証画面過去表示, "0")
                Return wr
            End Get
        End Property
        Public ReadOnly Property Asm() As String
            Get
                Return _氏名
            End Get
        End Property
        Public ReadOnly Property IDt() As String
            Get
                Return _インストール日
            End Get
        End Property
        Public ReadOnly Property Zsn() As Integer
            Get
                Return _残試用日数
            End Get
        End Property
        Public ReadOnly Property Ksm() As String
            Get
                Return _組込氏名
            End Get
        End Property
        Public Function 解除キー登録画面表示( _
                                ByVal pMsg01 As String,
                                ByVal pMsg02 As String) As Boolean
            Return _解除キー登録画面表示(pMsg01, pMsg02)
        End Function
        Public Function 解除キー登録( _
                                ByVal p氏名 As String, _
                                ByVal p解除キー As String) As Integer
            Return _解除キー登録(p氏名, p解除キー)
        End Function
        Public Function インストール日チェック() As Integer
            Dim rt As Integer
            Dim wd As Integer = 0
            rt = 0
            ' wd receives the remaining-day count, but only the status code reaches the caller.
            rt = _インストール日チェック(wd)
            Return rt
        End Function
        Public Function レジストリ氏名解除キーチェック() As Boolean
            Return _レジストリ氏名解除キーチェック()
        End Function
        Public Function 解除キー作成( _
            ByVal pBcAppNo As String, _
            ByVal p氏名 As String, _
            Optional ByVal p組込用解除キー作成FG As Boolean = False) As String
            Return _解除キー作成(pBcAppNo, p氏名, p組込用解除キー作成FG)
        End Function
        Public Function 暗号化(ByVal pSrc As String) As String
            Return Bc暗号化(pSrc, _BcodeOmByte)
        End Function
        Public Function 復号化(ByVal pSrc As String) As String
            Return Bc復号化(pSrc, _BcodeOmByte)
        End Function
        Public Function 解除キー確認( _
            ByRef p氏名 As String, _
            ByRef p解除キー As String, _
            Optional ByVal pAppNo As String = "", _
            Optional ByVal p組込用解除キーFG As Boolean = False) As Boolean
            Return _解除キーチェック(p氏名, p解除キー, pAppNo, p組込用解除キーFG)
        End Function
        ''' <summary>
        ''' Builds the text of the current status by decrypting one constant per code with the Om
        ''' key. A code outside the seven known values yields "".
        ''' </summary>
        Private Function _OKMessage() As String
            Select Case _RlKey_認証結果
                Case c認証_成功
                    Return Bc復号化(_Bc登録完了, _BcodeOmByte)
                Case c認証_組込
                    Return Bc復号化(_Bc組込登録完了, _BcodeOmByte)
                Case c認証_試用
                    Return Bc復号化(_Bc試用期間中, _BcodeOmByte)
                Case c認証_失敗
                    Return Bc復号化(_Bc認証失敗, _BcodeOmByte)
                Case c認証_未録
                    Return Bc復号化(_Bc未登録_失敗, _BcodeOmByte)
                Case c認証_相違
                    Return Bc復号化(_Bc鍵相違_失敗, _BcodeOmByte)
                Case c認証_超過
                    Return Bc復号化(_Bc試用期間_超過, _BcodeOmByte)
                Case Else
                    Return ""
            End Select
        End Function
        ''' <summary>
        ''' Fills FrmReleasekey3 from the current state and shows it modally, then acts on the name,
        ''' key and pRt it returns. A temporary pair is accepted first. With pRt = 1, either key
        ''' variant is registered. Any other close sets the 認証画面過去表示 flag.
        ''' </summary>
        Private Function _解除キー登録画面表示( _
                            ByVal pMsg01 As String,
                            ByVal pMsg02 As String) As Boolean
            Dim p氏名 As String = ""
            Dim p解除キー As String = ""
            Dim rc As Integer = 0
            Dim f As FrmReleasekey3 = New FrmReleasekey3()
            Dim dt As String = ""
            ' The stored install date is read from the Om side and decrypted. An absent value
            ' reads as "" and decrypts to "".
            dt = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Om, _RegKey_日付_Om, "")
            dt = Bc復号化(dt, _BcodeOmByte)
            With f
                .AppName = _AppName
                ' In the trial state the form shows the remaining days instead of the install
                ' date.
                If _RlKey_認証結果 = c認証_試用 Then
                    .インストール日 = "残日数 " & _残試用日数.ToString
                Else
                    .インストール日 = "Install   " & dt
                End If
                .OKMessage = _OKMessage()
                .Msg01 = pMsg01
                .Msg02 = pMsg02
                ' Only codes 7 and 6 exceed c認証_試用, so only they show the registered name read
                ' back from the Om side.
                If _RlKey_認証結果 > c認証_試用 Then
                    Dim wr As String = ""
                    wr = BcRegistryReadFullKeyToString( _
                        _RegKey_Base_Om, _RegKey_氏名_Om, "")
                    wr = Bc復号化(wr, _BcodeOmByte)
                    .登録者名 = "登録者  " & wr
                Else
                    .登録者名 = ""
                End If
                .p青い鳥 = Bc復号化(Bc臨時_氏名, _BcodeOmByte)
                .ShowDialog()
                .Dispose()
                p氏名 = .氏名
                p解除キー = .解除
                ' This runs before the pRt check, so a matching temporary pair returns True
                ' whichever way the dialog was closed.
                If _
                    _臨時解除キー設定(p氏名, p解除キー) Then
                    Return True
                End If
                If .pRt = 1 Then
                    ' Either the plain or the 組込 variant of the key is accepted, checked against
                    ' the configured application number.
                    If _
                        _解除キーチェック(p氏名, p解除キー, _BcAppNo) _
                        Or _
                        _解除キーチェック(p氏名, p解除キー, _BcAppNo, True) _
                    Then
                        rc = _解除キー登録(p氏名, p解除キー)
                        MessageBox.Show(Bc復号化(Bcmsg_解除キー正しい, _BcodeOmByte), _
                            "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return True
                    Else
                        MessageBox.Show( _
                            Bc復号化(Bcmsg_解除キー正しくない, _BcodeOmByte) & "" & vbCr & vbLf & vbCr & vbLf _
                            & p氏名 & vbCr & vbLf _
                            & p解除キー, _
                            "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                Else
                    ' Records that the dialog was shown and left without a registration attempt.
                    rc = BcRegistrySetFullKey( _
                        _RegKey_Base_Om, _c認証画面過去表示, "1")
                End If
            End With
            Return False
        End Function
        ''' <summary>
        ''' Compares the trimmed inputs with the decrypted Bc臨時_氏名 and Bc臨時_解除. On a match it stores
        ''' today's yyyyMMdd, encrypted with the Om key, which makes _インストール日チェック return 1 for that
        ''' same calendar day only.
        ''' </summary>
        Private Function _臨時解除キー設定( _
            ByVal p氏名 As String, _
            ByVal p解除キー As String) As Boolean
            Dim c日付 As String
            c日付 = System.DateTime.Now.ToString("yyyyMMdd")
            Dim rc As Integer = 0
            If _
                p氏名.Trim = _
                Bc復号化(Bc臨時_氏名, _BcodeOmByte) _
                And _
                p解除キー.Trim = _
                Bc復号化(Bc臨時_解除, _BcodeOmByte) _
            Then
                rc = BcRegistrySetFullKey( _
                    _RegKey_Base_Om, _RegKey_臨時_Om, _
                    Bc暗号化(c日付, _BcodeOmByte))
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Rejects the excluded name and any key that fails the 組込 variant. Otherwise it stamps
        ''' today's date into both 組込 values. _インストール日チェック then returns 1 while both equal today and
        ''' -9 if either is later than today.
        ''' </summary>
        Private Function _アプリ組み込み用解除キー設定( _
            ByVal p氏名 As String, _
            ByVal p解除キー As String) As Boolean
            Dim c日付 As String
            c日付 = System.DateTime.Now.ToString("yyyyMMdd")
            Dim k汎用_氏名 As String = Bc復号化(_Bc汎用_氏名, _BcodeOmByte)
            Dim rc As Integer = 0
            If _
                p氏名.Trim = k汎用_氏名.Trim Then
                Return False
            End If
            If _
                _解除キーチェック(p氏名, p解除キー, _BcAppNo, True) = False _
            Then
                Return False
            End If
            rc = BcRegistrySetFullKey( _
                    _RegKey_Base_Ur, _RegKey_組込_Ur, _
                    Bc暗号化(c日付, _BcodeUrByte))
            rc = BcRegistrySetFullKey( _
                    _RegKey_Base_Om, _RegKey_組込_Om, _
                    Bc暗号化(c日付, _BcodeOmByte))
            _組込氏名 = p氏名
            _組込解除キー = p解除キー
            Return True
        End Function
        ''' <summary>
        ''' Returns 1 when the Ur date is missing and both copies get today's date (first run).
        ''' Returns 2 when only the Om copy is missing and is rewritten with today. Returns 3 when
        ''' both exist. The copies are not compared here; _インストール日チェック detects a mismatch.
        ''' </summary>
        Private Function _インストール日登録() As Integer
            Dim key As String
            Dim wr As String = ""
            Dim rc As Integer = 0
            wr = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Ur, _RegKey_日付_Ur, "")
            key = System.DateTime.Now.ToString("yyyyMMdd")
            ' Today's date is cached first and replaced with the stored Om date only in the
            ' return-3 path.
            _インストール日 = key
            If _
                wr.Trim = "" Then
                rc = BcRegistrySetFullKey( _
                    _RegKey_Base_Ur, _RegKey_日付_Ur, _
                    Bc暗号化(key, _BcodeUrByte))
                rc = BcRegistrySetFullKey( _
                    _RegKey_Base_Om, _RegKey_日付_Om, _
                    Bc暗号化(key, _BcodeOmByte))
                Return 1
            End If
            wr = BcRegistryReadFullKeyToString( _
                 _RegKey_Base_Om, _RegKey_日付_Om, "")
            If _
                wr.Trim = "" Then
                rc = BcRegistrySetFullKey( _
                    _RegKey_Base_Om, _RegKey_日付_Om, _
                    Bc暗号化(key, _BcodeOmByte))
                Return 2
            End If
            _インストール日 = Bc復号化(wr, _BcodeOmByte)
            Return 3
        End Function
        ''' <summary>
        ''' Checks run in a fixed order, and the first hit decides. A future 組込 date gives -9, a 組込
        ''' stamp of today gives 1, and a temporary stamp of today gives 1. A missing Ur install
        ''' date gives -1, a future install date gives -9, and unequal copies give -2. Otherwise the
        ''' remaining days are computed: a negative remainder gives -9, and any other result gives
        ''' 2.
        ''' </summary>
        Private Function _インストール日チェック( _
                ByRef p残試用期間 As Integer) As Integer
            Dim nowDate As String
            nowDate = System.DateTime.Now.ToString("yyyyMMdd")
            Dim idUr As String = ""
            Dim idOm As String = ""
            Dim ksUr As String = ""
            Dim ksOm As String = ""
            Dim rk As String = ""
            Dim rc As Integer = 0
            idUr = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Ur, _RegKey_日付_Ur, "")
            idOm = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Om, _RegKey_日付_Om, "")
            ksUr = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Ur, _RegKey_組込_Ur, "")
            ksOm = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Om, _RegKey_組込_Om, "")
            rk = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Om, _RegKey_臨時_Om, "")

            ' A missing value reads as "", decrypts to "" and becomes 0 under Val, so it can never
            ' count as a future date.
            ksUr = Bc復号化(ksUr, _BcodeUrByte)
            ksOm = Bc復号化(ksOm, _BcodeOmByte)
            ' yyyyMMdd strings compare correctly as numbers, because a later calendar day always
            ' gives a larger eight-digit value.
            If _
                Val(ksUr) > Val(nowDate) _
                Or _
                Val(ksOm) > Val(nowDate) _
            Then
                Return -9
            End If
            ' Both 組込 copies must equal today. One stale copy falls through to the remaining
            ' checks.
            If _
                ksUr = nowDate _
                And _
                ksOm = nowDate _
            Then
                Return 1
            End If
            rk = Bc復号化(rk, _BcodeOmByte)
            If _
                nowDate = rk _
            Then
                Return 1
            End If
            ' Tested before decryption. If the Ur date is present but the Om date is missing, idOm
            ' decrypts to "" and the copy comparison below returns -2.
            If _
                idUr.Trim = "" Then
                Return -1
            End If
            idUr = Bc復号化(idUr, _BcodeUrByte)
            idOm = Bc復号化(idOm, _BcodeOmByte)
            If _
                Val(idUr) > Val(nowDate) _
                Or _
                Val(idOm) > Val(nowDate) _
            Then
                Return -9
            End If
            If _
                idUr.Trim <> idOm.Trim _
            Then
                Return -2
            End If
            ' Remaining days are the validity days minus the days elapsed since install. With 30
            ' validity days, 10 elapsed gives 20, 30 elapsed gives 0 (still code 2), and 31
            ' elapsed gives -1 (code -9). The default period of -1 is already negative on the
            ' install day.
            p残試用期間 = _Bc有効期間 - Bc日数差計算(_atCInt(idUr), _atCInt(nowDate))
            If p残試用期間 < 0 Then
                Return -9
            End If
            _残試用日数 = p残試用期間
            Return 2
        End Function
        ''' <summary>
        ''' Requires all four name and key values on both sides, then decrypts each with its own
        ''' side's key. The Om values go into _氏名, _解除キー and _インストール日 before the comparisons, so
        ''' those fields hold them even when the result is False.
        ''' </summary>
        Private Function _レジストリ氏名解除キーチェック() As Boolean
            Dim idUr As String = ""
            Dim idOm As String = ""
            Dim anUr As String = ""
            Dim anOm As String = ""
            Dim akUr As String = ""
            Dim akOm As String = ""
            Dim rc As Integer = 0
            idUr = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Ur, _RegKey_日付_Ur, "")
            idOm = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Om, _RegKey_日付_Om, "")
            anUr = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Ur, _RegKey_氏名_Ur, "")
            anOm = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Om, _RegKey_氏名_Om, "")
            akUr = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Ur, _RegKey_解除_Ur, "")
            akOm = BcRegistryReadFullKeyToString( _
                _RegKey_Base_Om, _RegKey_解除_Om, "")
            If _
                anUr.Trim = "" Then
                Return False
            End If
            If _
                anOm.Trim = "" Then
                Return False
            End If
            If _
                akUr.Trim = "" Then
                Return False
            End If
            If _
                akOm.Trim = "" Then
                Return False
            End If
            idUr = Bc復号化(idUr, _BcodeUrByte)
            idOm = Bc復号化(idOm, _BcodeOmByte)
            anUr = Bc復号化(anUr, _BcodeUrByte)
            anOm = Bc復号化(anOm, _BcodeOmByte)
            akUr = Bc復号化(akUr, _BcodeUrByte)
            akOm = Bc復号化(akOm, _BcodeOmByte)
            _氏名 = anOm
            _解除キー = akOm
            _インストール日 = idOm
            ' A copy edited on one side only fails here, before any key computation.
            If _
                anUr <> anOm Then
                Return False
            End If
            If _
                akUr <> akOm Then
                Return False
            End If
            ' Tries the 組込 variant first and then the plain variant. Either match makes the stored
            ' registration valid.
            If _
                _解除キーチェック(anUr, akUr, _BcAppNo, True) _
                Or _
                _解除キーチェック(anUr, akUr, _BcAppNo) _
            Then
                Return True
            Else
                Return False
            End If

        End Function
        ''' <summary>
        ''' Normalises the entered key by trimming, uppercasing and keeping only the characters A to
        ''' P. The space or underscore separators, and any other characters, drop out. For example,
        ''' "abcd efgh_ijkl mnop" becomes "ABCDEFGHIJKLMNOP". The result is then compared with the
        ''' freshly computed 16-letter code.
        ''' </summary>
        Private Function _解除キーチェック( _
              ByVal p氏名 As String, _
              ByVal p解除キー As String, _
            Optional ByVal pBcAppNo As String = "", _
            Optional ByVal p組込用解除キーFG As Boolean = False) As Boolean
            Dim wk As String = "", wm As String = ""
            Dim w_c As String = ""
            ' A blank application number falls back to the one given at construction.
            If pBcAppNo.Trim = "" Then
                pBcAppNo = _BcAppNo
            End If
            wk = ""
            p解除キー = p解除キー.Trim.ToUpper
            For i = 0 To ( _
                p解除キー.Length - 1)
                w_c = p解除キー.Substring(i, 1)
                If w_c >= "A" And w_c <= "P" Then
                    wk = wk & w_c
                End If
            Next
            wm = _解除キー作成_sub(pBcAppNo, p氏名, p組込用解除キーFG).ToUpper
            If wk = wm Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Formats the 16-letter code in groups of four, with "_" between groups for the 組込 variant
        ''' and " " otherwise. For example, "ABCDEFGHIJKLMNOP" becomes "ABCD EFGH IJKL MNOP". The
        ''' checker strips separators, so they never affect validation.
        ''' </summary>
        Private Function _解除キー作成(ByVal pBcAppNo As String, _
            ByVal p氏名 As String, _
            Optional ByVal p組込用解除キー作成FG As Boolean = False) As String
            Dim WkS1, WkS2 As String
            Dim WkCode As String
            WkCode = _解除キー作成_sub(pBcAppNo, p氏名, p組込用解除キー作成FG)
            WkS1 = ""
            If p組込用解除キー作成FG Then
                WkS2 = "_"
            Else
                WkS2 = " "
            End If
            WkS1 = ""
            For i = 0 To (WkCode.Length - 1)
                If i = 4 Or i = 8 Or i = 12 Then
                    WkS1 += WkS2
                End If
                WkS1 += WkCode.Substring(i, 1)
            Next i
            Return WkS1
        End Function
        ''' <summary>
        ''' Derives the 16-letter key from the MD5 of the application number plus the name, mixed
        ''' with salt bytes from BcBCodeOm or BcBCodeOk, so the two variants give different keys for
        ''' the same name.
        ''' </summary>
        Private Function _解除キー作成_sub(ByVal pBcAppNo As String, _
            ByVal p氏名 As String, _
            Optional ByVal p組込用解除キー作成FG As Boolean = False) As String
            Dim rg As Integer = 0, srcB(), bcode() As Byte, wkSrc(), wkCode() As Integer, Work1, Work2 As String
            Dim cheCheck As Integer
            ReDim wkSrc(15), wkCode(7)
            Work1 = "" : Work2 = ""
            Dim str As String = ""
            cheCheck = 2334
            If p組込用解除キー作成FG = False Then
                str = BcBCodeOm
            Else
                str = BcBCodeOk
            End If
            ' Names shorter than 12 characters are padded with BcAddStr, cut to 12 and uppercased.
            ' For example, "abc" becomes "ABC5HJK12FHY". Names of 12 or more characters are used
            ' unchanged, so their letter case matters.
            If p氏名.Length < 12 Then
                p氏名 = (p氏名 & BcAddStr).Substring(0, 12).ToUpper
            End If
            ' MD5 always yields 16 bytes, matching the loop bound below. The salt strings are
            ' longer than 16 bytes, so srcB(i) stays in range.
            bcode = _HashMD5(System.Text.Encoding.GetEncoding(BcEnc_Shift_Jis).GetBytes(pBcAppNo & p氏名))
            srcB = System.Text.Encoding.GetEncoding(BcEnc_Shift_Jis).GetBytes(str)
            ' cheCheck is a running sum seeded with 2334. The Mod keeps it below &H4000000, so
            ' adding two bytes and its own shifts never overflows Integer. Its low byte picks the
            ' table entry.
            For i = 0 To 15
                cheCheck = (CInt(bcode(i)) + srcB(i) + cheCheck + _
                         (cheCheck >> 3) + (cheCheck >> 11)) Mod &H4000000
                wkSrc(i) = _EncodeArr(cheCheck Mod 256)
            Next i
            ' Folds 16 values into 8 by adding positions i and i+8 modulo 256.
            For i = 0 To 7
                wkCode(i) = (wkSrc(i) + wkSrc(i + 8)) Mod 256
            Next i
            Work1 = ""
            ' Each byte becomes two letters: "A" plus its high nibble and "A" plus its low nibble.
            ' For example, 60 (&H3C) becomes "DM". Every code therefore uses only A to P, which is
            ' exactly what _解除キーチェック keeps.
            For i = 0 To 7
                Work1 += Chr(65 + (wkCode(i) >> 4))
                Work1 += Chr(65 + (wkCode(i) Mod BcLenCode))
            Next i
            Return Work1
        End Function
        ''' <summary>
        ''' Trims both inputs and rejects (-1) when neither key variant matches. Otherwise it writes
        ''' the name and the key as entered, separators included, to both sides, each encrypted with
        ''' its own side's key, and returns 1.
        ''' </summary>
        Private Function _解除キー登録( _
            ByVal p氏名 As String, _
            ByVal p解除キー As String) As Integer
            Dim rc As Integer = 0
            p氏名 = p氏名.Trim
            p解除キー = p解除キー.Trim
            If _
                _解除キーチェック(p氏名, p解除キー, _BcAppNo) = False _
                And _
                _解除キーチェック(p氏名, p解除キー, _BcAppNo, True) = False _
            Then
                Return -1
            End If
            rc = BcRegistrySetFullKey( _
                _RegKey_Base_Ur, _RegKey_氏名_Ur, _
                Bc暗号化(p氏名, _BcodeUrByte))
            rc = BcRegistrySetFullKey( _
                _RegKey_Base_Om, _RegKey_氏名_Om, _
                Bc暗号化(p氏名, _BcodeOmByte))
            rc = BcRegistrySetFullKey( _
                _RegKey_Base_Ur, _RegKey_解除_Ur, _
                Bc暗号化(p解除キー, _BcodeUrByte))
            rc = BcRegistrySetFullKey( _
                _RegKey_Base_Om, _RegKey_解除_Om, _
                Bc暗号化(p解除キー, _BcodeOmByte))
            Return 1
        End Function
        ''' <summary>
        ''' Removes a value under the Om base path only. The Ur copy is left in place.
        ''' </summary>
        Private Sub _解除キー削除(ByVal pDelValueName As String)
            BcRegistryDeleteValue(_RegKey_Base_Om, pDelValueName)
        End Sub
        ''' <summary>
        ''' Returns the 16-byte MD5 digest of the given bytes.
        ''' </summary>
        Private Function _HashMD5(ByVal pBarr() As Byte) As Byte()
            Dim Hash As Byte()
            Dim MD5CSP As New System.Security.Cryptography.MD5CryptoServiceProvider
            Hash = MD5CSP.ComputeHash(pBarr)
            MD5CSP.Clear() : Return Hash
        End Function

        ''' <summary>
        ''' The order matters here. The keys must exist before any decryption. The registry paths
        ''' must exist before _インストール日登録, and that must run before the date check reads the dates
        ''' back.
        ''' </summary>
        Private Sub _New(ByVal pAppName As String, _
                            ByVal p氏名 As String, _
                            ByVal p解除キー As String, _
                            ByVal pBcAppNo As String, _
                            ByVal pBcRegKey_App As String, _
                            ByVal pBc有効期間 As Integer, _
                            ByVal pBc汎用_氏名 As String, _
                            ByVal pSc試用終了注意 As Integer, _
                            ByVal pSk試用終了警告 As Integer)
            Dim chk As Integer = 0
            Dim wkClst As String
            Dim wkC As String
            _RlKey_認証結果 = c認証_失敗
            _BcAppNo = pBcAppNo
            _BcRegKey_App = pBcRegKey_App
            _Bc有効期間 = pBc有効期間
            _Bc汎用_氏名 = pBc汎用_氏名
            _Sc試用終了注意 = pSc試用終了注意
            _Sk試用終了警告 = pSk試用終了警告

            ' Every later Bc暗号化 or Bc復号化 call depends on these arrays, so they are built first.
            _BcodeOmByte = BcMakeBKey(BcBCodeOm)
            _BcodeOkByte = BcMakeBKey(BcBCodeOk)
            _BcodeUrByte = BcMakeBKey(BcBCodeUr)
            If pAppName.Trim <> "" Then
                _AppName = pAppName
            Else
                _AppName = Bc復号化(_cAppName, _BcodeOmByte)
            End If
            ' The base path is a decrypted fixed prefix followed by the encrypted suffix from the
            ' caller. A different suffix gives a different registry location. The Ur suffix is
            ' encrypted with the Ur key while its prefix is still decrypted with the Om key.
            _RegKey_Base_Om = Bc復号化(BcRegKey_Base_Om, _BcodeOmByte) & Bc暗号化(_BcRegKey_App, _BcodeOmByte)
            _RegKey_Base_Ur = Bc復号化(BcRegKey_Base_Ur, _BcodeOmByte) & Bc暗号化(_BcRegKey_App, _BcodeUrByte)

            ' The cipher has no randomness when pSubRand is 0, so these names come out identical
            ' on every run and find the same values again.
            _RegKey_氏名_Om = Bc暗号化(BcRegKey_氏名, _BcodeOmByte)
            _RegKey_解除_Om = Bc暗号化(BcRegKey_解除, _BcodeOmByte)
            _RegKey_日付_Om = Bc暗号化(BcRegKey_日付, _BcodeOmByte)
            _RegKey_組込_Om = Bc暗号化(BcRegKey_組込, _BcodeOmByte)
            _RegKey_臨時_Om = Bc暗号化(BcRegKey_臨時, _BcodeOmByte)
            _RegKey_氏名_Ur = Bc暗号化(BcRegKey_氏名, _BcodeUrByte)
            _RegKey_解除_Ur = Bc暗号化(BcRegKey_解除, _BcodeUrByte)
            _RegKey_日付_Ur = Bc暗号化(BcRegKey_日付, _BcodeUrByte)
            _RegKey_組込_Ur = Bc暗号化(BcRegKey_組込, _BcodeUrByte)
            ' On a first run this writes today's date to both sides, so the check below sees zero
            ' elapsed days.
            _インストール日登録()
            wkClst = BcRegistryReadFullKey( _
                _RegKey_Base_Om, _c認証画面過去表示, "0")
            ' A non-blank name that differs from the decrypted excluded name and passes the 組込
            ' variant gives code 6 and returns at once. The registry checks, the date checks and
            ' the reminders are all skipped.
            If p氏名.Trim <> "" Then
                wkC = Bc復号化(_Bc汎用_氏名, _BcodeOmByte)
                If p氏名.Trim <> wkC.Trim Then
                    If _解除キーチェック(p氏名, p解除キー, _BcAppNo, True) Then
                        _RlKey_認証結果 = c認証_組込
                        Exit Sub
                    End If
                End If
            End If
            ' A valid stored registration wins over any date state. Only when it fails does the
            ' date code decide, with 1 also mapping to c認証_成功.
            If _レジストリ氏名解除キーチェック() = False Then
                Select Case _インストール日チェック(chk)
                    Case 2 : _RlKey_認証結果 = c認証_試用
                    Case 1 : _RlKey_認証結果 = c認証_成功
                    Case -1 : _RlKey_認証結果 = c認証_未録
                    Case -2 : _RlKey_認証結果 = c認証_相違
                    Case -9 : _RlKey_認証結果 = c認証_超過
                    Case Else : _RlKey_認証結果 = c認証_失敗
                End Select
            Else
                _RlKey_認証結果 = c認証_成功
            End If
            ' chk holds the remaining days. With _Sk試用終了警告 = 3 and _Sc試用終了注意 = 10, chk 2 shows the
            ' error box, chk 7 shows the warning box and chk 12 shows nothing. A threshold of -1
            ' disables its box.
            If _RlKey_認証結果 = c認証_試用 Then
                If _Sk試用終了警告 >= 0 And chk <= _Sk試用終了警告 Then
                    MessageBox.Show( _
                        Bc復号化(Bc_試用期間終了間際_, _BcodeOmByte) & vbCr & vbLf & vbCr & vbLf _
                        & Bc復号化(Bcもうすぐ_試用期間が終了します, _BcodeOmByte) & vbCr & vbLf _
                        & vbCr & vbLf _
                        & Bc復号化(Bc残日数, _BcodeOmByte) _
                        & chk, _
                        "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                If _Sc試用終了注意 >= 0 And _
                    chk > _Sk試用終了警告 And _
                    chk <= _Sc試用終了注意 Then
                    MessageBox.Show( _
                        Bc復号化(Bc_ご注意, _BcodeOmByte) & vbCr & vbLf & vbCr & vbLf _
                        & Bc復号化(Bc試用期間が_残り少なくなってきました, _BcodeOmByte) _
                               & vbCr & vbLf & vbCr & vbLf & vbCr & vbLf _
                               & Bc復号化(Bc残日数, _BcodeOmByte) _
                               & chk _
               , "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End Sub
        ''' <summary>
        ''' Turns an integer yyyyMMdd into a "#M/D/YYYY#" literal, and clamps anything below
        ''' 19700101 to the first day of 1970. The fractions divided away are at most .1231 and .31,
        ''' so CInt's rounding never carries into the year or the month.
        ''' </summary>
        Public Function Bc日付リテラル(ByVal YYYYMMDD As Integer) As String
            If YYYYMMDD < 19700101 Then
                Return "#01/01/1970#"
            End If
            Dim DDDD As Integer, MM As Integer, DD As Integer
            DDDD = CInt(YYYYMMDD / 10000)
            MM = CInt((YYYYMMDD Mod 10000) / 100)
            DD = (YYYYMMDD Mod 100)
            Return "#" & MM.ToString & "/" & DD.ToString & "/" & DDDD.ToString & "#"
        End Function
        ''' <summary>
        ''' Returns the text after the first case-insensitive occurrence of pDelStr, or "" when it
        ''' is absent. For example, "QUJD~!1f" with "~!" gives "1f".
        ''' </summary>
        Public Function BcStrSpritRight(ByVal pSrc As String, ByVal pDelStr As String) As String
            Dim p As Integer = pSrc.ToUpper.IndexOf(pDelStr.ToUpper())
            If p < 0 Then
                Return ""
            End If
            Return BcStrLeftDell(pSrc, p + pDelStr.Length)
        End Function

        ''' <summary>
        ''' Drops the first n characters. A negative n returns the input unchanged, and an n beyond
        ''' the length returns "".
        ''' </summary>
        Public Function BcStrLeftDell(ByVal pSrc As String, ByVal n As Integer) As String
            If n < 0 Then
                Return pSrc
            End If
            If pSrc.Length < n Then
                Return ""
            End If
            Return pSrc.Substring(n, pSrc.Length - n)
        End Function
        ''' <summary>
        ''' Returns the first n characters. A negative n gives "", and an n beyond the length gives
        ''' the whole string.
        ''' </summary>
        Public Function BcStrLeft(ByVal pSrc As String, ByVal n As Integer) As String
            If n < 0 Then
                Return ""
            End If
            If pSrc.Length < n Then
                Return pSrc
            End If
            Return pSrc.Substring(0, n)
        End Function
        ''' <summary>
        ''' Returns the text before the first case-insensitive occurrence of pDelStr, or the whole
        ''' string when it is absent.
        ''' </summary>
        Public Function BcStrSpritLeft(ByVal pSrc As String, ByVal pDelStr As String) As String
            Dim p As Integer = pSrc.ToUpper.IndexOf(pDelStr.ToUpper())
            If p < 0 Then
                Return pSrc
            End If
            Return BcStrLeft(pSrc, p)
        End Function
        ''' <summary>
        ''' Returns the days from the first date to the second, which is positive when the second is
        ''' later. Both dates go through Bc日付リテラル, so dates before 1970 are clamped first.
        ''' </summary>
        Public Function Bc日数差計算(ByVal FrmYYYYMMDD As Integer, ByVal ToYYYYMMDD As Integer) As Long
            Dim dat1 As DateTime = DateTime.Parse(Bc日付リテラル(FrmYYYYMMDD))
            Dim dat2 As DateTime = DateTime.Parse(Bc日付リテラル(ToYYYYMMDD))
            Return DateDiff(DateInterval.Day, dat1, dat2)
        End Function
        Public Function BcRegistryReadFullKeyToString( _
                              ByVal FullKeyName As String, _
                              ByVal pGetValueName As String, _
                              ByVal pDefault As Object) As String
            Return BcRegistryReadFullKey(FullKeyName, pGetValueName, pDefault)
        End Function
        ''' <summary>
        ''' Opens the HKCU subkey read-only. A missing key makes OpenSubKey return Nothing, and the
        ''' resulting NullReferenceException is caught to return the default. A missing value also
        ''' yields the default. String values come back trimmed.
        ''' </summary>
        Public Function BcRegistryReadFullKey( _
                              ByVal FullKeyName As String, _
                              ByVal pGetValueName As String, _
                              ByVal pDefault As Object) As Object
            Try
                Dim RK_SubKey As Microsoft.Win32.RegistryKey
                Dim rc As Object
                RK_SubKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey( _
                     FullKeyName)
                rc = RK_SubKey.GetValue( _
                   pGetValueName)
                RK_SubKey.Close()
                If TypeOf rc Is String Then
                    rc = CType(rc, String).Trim
                End If
                If rc Is Nothing Then
                    Return pDefault
                Else
                    Return rc
                End If
            Catch ex As System.NullReferenceException
                Return pDefault
            End Try
        End Function
        ''' <summary>
        ''' CreateSubKey opens the path or creates it. Any failure shows a box with the exception
        ''' text and returns -1 instead of throwing.
        ''' </summary>
        Public Function BcRegistrySetFullKey( _
                              ByVal FullKeyName As String, _
                              ByVal pSetValueName As String, _
                              ByVal plocation As Object) As Integer
            Try
                Dim RK_SubKey As Microsoft.Win32.RegistryKey
                RK_SubKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey( _
                  FullKeyName, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
                RK_SubKey.SetValue( _
                        pSetValueName, plocation)
                RK_SubKey.Close()
                Return 1
            Catch ex As Exception
                MsgBox("RegistrySet Error " & ex.Message)
                Return -1
            End Try
        End Function
        ''' <summary>
        ''' The key is opened writable. If it is missing, the Nothing reference fails inside the Try
        ''' and is swallowed. Passing False makes a missing value a no-op.
        ''' </summary>
        Public Sub BcRegistryDeleteValue( _
                              ByVal FullKeyName As String, _
                              ByVal pDelValueName As String)
            Dim RK_SubKey As Microsoft.Win32.RegistryKey
            RK_SubKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey( _
                 FullKeyName, True)
            Try
                RK_SubKey.DeleteValue( _
                   pDelValueName, False)
                RK_SubKey.Close()
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Encrypts Shift_JIS bytes one at a time. Each output byte depends on the plaintext byte,
        ''' the previous output byte, a running sum of plaintext (randP) and the key byte, which
        ''' cycles through pBKey. The bytes are returned as Base64, optionally followed by "~!" and
        ''' randP in lowercase base 16 (300 becomes "12c").
        ''' </summary>
        Public Function Bc暗号化( _
                   ByVal pSrc As String, _
                   ByVal pBKey() As Byte, _
          Optional ByVal pSubRand As Integer = 0, _
          Optional ByVal pChecksumFG As Boolean = False) As String
            Dim srcB As Byte()
            Dim BufB As Byte()
            Dim KeyPtr As Integer
            Dim randP As Integer
            Dim Wkint As Integer
            Dim inSum As String
            Dim i As Integer
            srcB = System.Text.Encoding.GetEncoding(cEnc_Shift_Jis).GetBytes(pSrc)
            randP = 0
            ' An empty string gives a zero-length buffer, and the result is "".
            ReDim BufB(srcB.Length - 1)
            Wkint = 0 : KeyPtr = 0
            randP = pSubRand
            For i = 0 To srcB.Length - 1
                Wkint = srcB(i) + Wkint + (randP >> 5) + (randP >> 3) + randP + pBKey(KeyPtr)
                While Wkint >= 256
                    Wkint = Wkint - 256
                End While
                BufB(i) = _EncodeArr(Wkint)
                ' The output byte is chained into the next step, so changing one plaintext byte
                ' changes every later ciphertext byte.
                Wkint = BufB(i)
                randP = randP + srcB(i)

                ' randP stays below 65535, and each step adds at most 255, so one subtraction at
                ' most is ever needed.
                While randP >= 65535
                    randP = randP - 65535
                End While
                KeyPtr += 1
                If KeyPtr > pBKey.Length - 1 Then
                    KeyPtr = 0
                End If
            Next i
            inSum = Convert.ToString(randP, BcLenCode)
            If pChecksumFG = False Then
                Return Convert.ToBase64String(BufB)
            Else
                Return Convert.ToBase64String(BufB) & _
                    _c項目区切 & inSum
            End If
        End Function
        ''' <summary>
        ''' Reverses Bc暗号化. It splits off any checksum, decodes the Base64 and undoes each step. The
        ''' chaining value is the ciphertext byte itself, and randP is rebuilt from the recovered
        ''' bytes. pChecksumFG reports whether a supplied checksum matches, and it is True when none
        ''' is present. Text that is not Base64 makes Convert.FromBase64String throw, and nothing
        ''' here catches it.
        ''' </summary>
        Public Function Bc復号化(ByVal pSrc As String, _
                   ByVal pBKey() As Byte, _
         Optional ByVal pSubRand As Integer = 0, _
         Optional ByRef pChecksumFG As Boolean = True) As String

            Dim srcB As Byte(), BufB() As Byte
            Dim KeyPtr As Integer, ReBuf As Integer
            Dim randP As Integer = 0, inSum As String = ""
            Dim Wkint As Integer = 0
            Dim i As Integer
            inSum = BcStrSpritRight(pSrc, _c項目区切)
            pSrc = BcStrSpritLeft(pSrc, _c項目区切)
            srcB = System.Convert.FromBase64String(pSrc)
            ReDim BufB(srcB.Length - 1)
            Wkint = 0
            randP = pSubRand
            KeyPtr = 0
            For i = 0 To srcB.Length - 1
                ReBuf = _DecodeArr(CType(srcB(i), Integer)) - Wkint - _
                    (randP >> 5) - (randP >> 3) - randP - pBKey(KeyPtr)

                ' The subtractions can reach tens of thousands below zero, so adding 256
                ' repeatedly brings the value back into 0..255.
                While ReBuf < 0
                    ReBuf = ReBuf + 256
                End While
                BufB(i) = ReBuf
                KeyPtr += 1
                If KeyPtr > pBKey.Length - 1 Then
                    KeyPtr = 0
                End If
                randP += BufB(i)
                While randP >= 65535
                    randP = randP - 65535
                End While
                Wkint = srcB(i)
            Next
            If inSum.Trim = "" Then
                pChecksumFG = True
            Else
                ' The checksum text is parsed as base 16, which is how Bc暗号化 wrote it.
                If System.Convert.ToInt32( _
                        inSum.Trim(), BcLenCode) = randP Then
                    pChecksumFG = True
                Else
                    pChecksumFG = False
                End If
            End If
            Return System.Text.Encoding.GetEncoding( _
                cEnc_Shift_Jis).GetString(BufB)
        End Function
        ''' <summary>
        ''' Shift_JIS bytes of the key text, with any zero byte replaced by 3. An empty source gives
        ''' an empty array, and the cipher methods index pBKey(0) for any non-empty input.
        ''' </summary>
        Public Function BcMakeBKey(pSrc As String) As Byte()
            Dim BWork As Byte() = System.Text.Encoding.GetEncoding(BcEnc_Shift_Jis).GetBytes(pSrc)
            For i As Integer = 0 To (BWork.Length - 1)
                If BWork(i) = 0 Then
                    BWork(i) = 3
                End If
            Next
            Return BWork
        End Function
        ''' <summary>
        ''' Trims the string and parses its leading numeric prefix. Blank input, Nothing (through
        ''' the caught exception from Trim) and unparsable input all return 0. For example, "123abc"
        ''' gives 123.
        ''' </summary>
        Public Function _atCInt(ByVal pStr As String) As Integer
            Try
                pStr = pStr.Trim
                If IsNothing(pStr) = True Then
                    Return 0
                End If
                If pStr.Trim = "" Then
                    Return 0
                End If
                pStr = at前数字のみ取り出し(pStr)
                Return CType(pStr, Integer)
            Catch ex As Exception
                Return 0
            End Try
        End Function
        ''' <summary>
        ''' Object overload. Nothing or an empty value returns 0 before the value is converted to
        ''' text.
        ''' </summary>
        Private Function _atCInt(ByVal pObj As Object) As Integer
            Dim pStr As String = ""
            Try
                If IsNothing(pObj) = True Then
                    Return 0
                End If
                If pObj = "" Then
                    Return 0
                End If
                pStr = pObj.ToString
                pStr = at前数字のみ取り出し(pStr)
                Return CType(pStr, Integer)
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Keeps leading digits, at most one "-" and one ".", and skips commas. It stops at the
        ''' first other character or at a second "-" or ".". For example, "1,234.5x" gives "1234.5".
        ''' "12-3" passes through whole, and _atCInt then turns it into 0.
        ''' </summary>
        Private Function at前数字のみ取り出し(ByVal pStr As String) As String
            Dim w_Rt As String = "", w_Str As String = ""
            Dim w_minus As Boolean = False, w_ten As Boolean = False
            w_Str = ""
            w_minus = False : w_ten = False
            For i As Integer = 0 To pStr.Length - 1
                w_Str = pStr.Substring(i, 1)
                Select Case w_Str
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                        w_Rt = w_Rt & w_Str
                    Case "-"
                        If w_minus = False Then
                            w_Rt = w_Rt & w_Str
                            w_minus = True
                        Else
                            Return w_Rt
                        End If
                    Case ","
                    Case "."
                        If w_ten = False Then
                            w_Rt = w_Rt & w_Str
                            w_ten = True
                        Else
                            Return w_Rt
                        End If
                    Case Else
                        Return w_Rt
                End Select
            Next
            Return w_Rt
        End Function
        ''' <summary>
        ''' Case-insensitive replace-all. Each pass searches again from the start of the rebuilt
        ''' string. The early return covers a replacement that equals the search text ignoring case,
        ''' which would otherwise be found forever.
        ''' </summary>
        Public Function _atReplaceLS(ByVal SourceStr As String, ByVal SearchStr As String, ByVal ReplaceStr As String) As String
            Dim ssPos As Integer = -1
            Dim rc_L As String = "", rc_R As String = ""
            If SearchStr.ToUpper = ReplaceStr.ToUpper Then
                Return SourceStr
            End If

            ssPos = SourceStr.IndexOf(SearchStr, System.StringComparison.OrdinalIgnoreCase)

            While ssPos >= 0
                rc_L = Left(SourceStr, ssPos)
                ' Mid is 1-based, hence the +1. For example, with "aXb" and search "x", ssPos is
                ' 1, the left part is "a" and Mid from position 3 gives "b".
                rc_R = Mid(SourceStr, ssPos + SearchStr.Length + 1, (SourceStr.Length) - (ssPos + SearchStr.Length))
                SourceStr = rc_L & ReplaceStr & rc_R
                ssPos = SourceStr.IndexOf(SearchStr, System.StringComparison.OrdinalIgnoreCase)
            End While
            Return SourceStr
        End Function
    End Class
#End Region
End Module
