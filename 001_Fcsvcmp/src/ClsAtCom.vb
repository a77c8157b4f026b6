' Shared constants and general helpers: codes for data types, rounding, tax, database kinds, SQL
' statement kinds, encodings, escape styles, CSV layout and holiday bits, plus Win32 declarations
' and utility routines. atCutString trims text to a Shift_JIS byte budget without splitting a
' double-byte character. SetText builds on it and on atGetLengthSJis to fit text into a control,
' eliding the middle when it is too long. GetStrictRandomStr takes its character pool from
' GetStrictRandomByte and uses Rand_Next to force required character kinds into random positions.
' Dates travel as YYYYMMDD integers, and atYYYYMMDDToDate validates each one before formatting,
' adding or parsing, so bad input gives "" or 0 instead of an exception. Option Strict Off allows
' the late-bound calls SetText makes on its Object argument and the implicit narrowing conversions
' used throughout.
Option Strict Off
Option Explicit On

Imports System.Security.Cryptography
Imports System.DateTime
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading
Imports System.Text

Partial Public Class ClsAtCom
    'Partial Class は、　.net2.0 以上


    '-------------------------------------------------
    ' 定数定義 （あらゆるプログラムが参照）
    '-------------------------------------------------
    Public Const ClsVersion As String = "1.0.0.3,   2015/02/23"
    Public Const cProcessWeight As Integer = 2000       '進捗管理の重み付け

    '
    ' パラメータデータタイプ
    '
    Public Const cAtDType_Obj As Integer = 0
    ''' <summary>
    ''' cAtDType_* and cAtDataType_* carry the same values (0 object, 1 string, 2 integer), so a
    ''' value from one family compares equal to its twin in the other.
    ''' </summary>
    Public Const cAtDType_Str As Integer = 1
    Public Const cAtDType_Int As Integer = 2
    Public Const cAtDataType_Object As Integer = 0
    Public Const cAtDataType_String As Integer = 1
    Public Const cAtDataType_Integer As Integer = 2

    '
    ' 端数処理
    '
    Public Const cAt端数_切り捨て As String = "0"
    ''' <summary>
    ''' Rounding codes are the one-character strings "0" to "2" rather than integers; SetText passes
    ''' the literal "0" to at端数調整 in this string form.
    ''' </summary>
    Public Const cAt端数_四捨五入 As String = "1"
    Public Const cAt端数_切り上げ As String = "2"

    '
    ' 消費税計算方法
    '
    Public Const cAt消費税_外税 As String = "0"
    ''' <summary>
    ''' Tax method codes are likewise strings "0" to "2", so they must be compared as text, not as
    ''' numbers.
    ''' </summary>
    Public Const cAt消費税_内税 As String = "1"
    Public Const cAt消費税_非課税 As String = "2"

    '
    ' 締め日
    '
    Public Const cAt締め月末判断 As Integer = 28

    '
    ' データタイプ
    '
    Public Const cDT文字 As String = "S"       'sjis(shift_jis) 半角含む
    Public Const cDT全角 As String = "Z"        '全角文字のみ
    Public Const cDT半角 As String = "H"        '半角文字のみ
    Public Const cDT整数 As String = "L"        '整数 青色(\0)
    Public Const cDT通貨 As String = "C"        '通貨 "0-"
    Public Const cDT日付 As String = "D"        '日付 YYYY/MM/DD
    Public Const cDT時刻 As String = "T"       ' 時刻 HH:NN:SS
    Public Const cDT日時 As String = "N"        '日付、時刻
    Public Const cDT実数 As String = "R"        '実数
    Public Const cDT真偽 As String = "B"       'ブール型 ( A("Name") + A(true,false)
    Public Const cDTeny As String = "E"         '列挙型

    '
    ' SQL関係
    '
    Public Const cSQLmemoSize As Integer = 9999         ' Access はmemo型　で　99999999を設定する
    Public Const cSQLCEnvarcharMax As Integer = 4000  'SQLCEでのnvarcharmax 4000

    Public Const cラベル区切 As String = "::"

    ' DB区分
    Public Const cDBtype_Access As Integer = 1
    ''' <summary>
    ''' Engine-specific database kinds run from 1 to 11, while the generic and other kinds sit apart
    ''' at 78 and 79, so new engines can take 12 upward without a clash.
    ''' </summary>
    Public Const cDBtype_SQLServer As Integer = 2
    Public Const cDBtype_Oracle As Integer = 3
    Public Const cDBtype_SQLCE As Integer = 4
    Public Const cDBtype_MySQL As Integer = 5
    Public Const cDBtype_Postgre As Integer = 6
    Public Const cDBtype_DSN As Integer = 7
    Public Const cDBtype_XLS As Integer = 8
    Public Const cDBtype_CSV As Integer = 9
    Public Const cDBtype_SQLite As Integer = 10
    Public Const cDBtype_DB2 As Integer = 11

    Public Const cDBtype_汎用 As Integer = 78
    Public Const cDBtype_その他 As Integer = 79

    'SQL文種別
    Public Const cSQL文種別無効 As Integer = 0

    Public Const cSQL文種別Select As Integer = 1
    Public Const cSQL文種別into As Integer = 2

    Public Const cSQL文種別CREATE As Integer = 3
    Public Const cSQL文種別INSERT As Integer = 4
    Public Const cSQL文種別UPDATE As Integer = 5
    Public Const cSQL文種別DELETE As Integer = 6
    Public Const cSQL文種別TRUNCATE As Integer = 7
    Public Const cSQL文種別DROP As Integer = 8
    Public Const cSQL文種別EXECUTE As Integer = 9
    Public Const cSQL文種別SP_RENAME As Integer = 10
    Public Const cSQL文種別SP_DETACH_DB As Integer = 11
    Public Const cSQL文種別SP_その他命令 As Integer = 99
    Public Const cSQL文種別other As Integer = 999


    ' EncodingID
    Public Const cEnc_Shift_Jis As Integer = 932
    Public Const cEnc_Jis As Integer = 50220
    Public Const cEnc_EUC As Integer = 51932
    Public Const cEnc_EUC_JP As Integer = 20932
    ''' <summary>
    ''' AtEncodeString defaults its source to this value, and a UTF-8 side goes straight to
    ''' Encoding.UTF8 instead of Encoding.GetEncoding.
    ''' </summary>
    Public Const cEnc_UTF8 As Integer = 65001       ' UTF-8

    ' Encoding Name (encode.name で設定される　小文字)
    '   (XMLファイル保存時のencoding と。ファイルオープンの文字コードの判断で使用)
    Public Const cEncN_Shift_Jis As String = "shift_jis"
    Public Const cEncN_EUC_JP As String = "euc-jp"
    Public Const cEncN_UTF7 As String = "utf-7"
    Public Const cEncN_UTF8 As String = "utf-8"
    Public Const cEncN_UTF16 As String = "utf-16"

    ''' <summary>
    ''' cIsOnlyChar_Number : 数字のみ
    ''' </summary>
    Public Const cIsOnlyChar_Number As String = "0-9"
    ''' <summary>
    ''' cIsOnlyChar_LowerCase : 半角小英字
    ''' </summary>
    Public Const cIsOnlyChar_LowerCase As String = "0-9a-z"
    ''' <summary>
    ''' cIsOnlyChar_UpperCase : 半角大英字
    ''' </summary>
    Public Const cIsOnlyChar_UpperCase As String = "0-9a-zA-Z"
    ''' <summary>
    ''' cIsOnlyChar_UnderBar : 半角アンダーバー付き英数字
    ''' </summary>
    Public Const cIsOnlyChar_UnderBar As String = "0-9a-zA-Z_"
    ''' <summary>
    ''' cIsOnlyChar_Symbol : 記号なし
    ''' </summary>
    Public Const cIsOnlyChar_Symbol As String = "a-zA-Z0-9!-/:-@¥[-`{-~"

    '
    ' HTML　標準エスケープ
    '
    Public Const cEscapeなし As Integer = 0
    Public Const cEscape標準 As Integer = 1
    Public Const cEscape旧vb As Integer = 2
    Public Const cEscapeSumai As Integer = 3
    Public Const cEscapeSQL As Integer = 4
    Public Const cEscapeCSV As Integer = 5

    Public Const cEscapeAll As Integer = 9

    '標準エスケープ
    Public Const c変換表_Escape標準 As String = "" _
        & "^    -> ^h  ( ハット )" & vbCrLf _
        & "CrLf -> ^n  ( 改行 )" & vbCrLf _
        & "Cr   -> ^r  ( キャリッジリターン )" & vbCrLf _
        & "Lf   -> ^f  ( フォーム フィード )" & vbCrLf _
        & """    -> ^d  ( ダブルクオーテーション )" & vbCrLf _
        & "'    -> ^s  ( シングルオーテーション )" & vbCrLf _
        & "Tab  -> ^t  ( タブ )" & vbCrLf _
        & ",    -> ^c  ( カンマ Comma )"

    '旧VBエスケープ
    Public Const c変換表_Escape旧vb As String = "" _
        & "Cr   -> {'CR}  ( キャリッジリターン )" & vbCrLf _
        & "Lf   -> {'LF}  ( フォーム フィード )" & vbCrLf _
        & ",    -> {'CM}  ( カンマ Comma )"

    '住居差出人エスケープ
    Public Const c変換表_EscapeSumai As String = "" _
        & "CrLf -> \n  ( 改行 )" & vbCrLf _
        & """    -> """"  ( ダブルクオーテーション  は、ダブルクオーテーションを２個続ける。 )" & vbCrLf _
        & "\    -> \\  ( ￥ マークは、￥ を２個続ける )"

    '
    'CSV File
    '
    Public Const cCSVTypeカンマ As Integer = 0
    Public Const cCSVTypeダブル As Integer = 1
    Public Const cCSVTypeシングル As Integer = 2
    Public Const cCSVTypeSumai As Integer = 3

    Public Const cCSVHeaderFG_Data As Integer = 0
    Public Const cCSVHeaderFG_Title As Integer = 1

    '例)　DATAファイル中の１レコード
    '    0~!カンマ~!A^|A^|B^||^|C~!タブ~!x，xx ‘^|’で連番
    '
    '項目区切り  ~!
    '補助区切り  ^|
    '
    Public Const c項目区切 As String = "~!"
    Public Const c補助区切 As String = "^|"
    Public Const c項目Max As Integer = 15
    '
    ' cmb 定数
    '
    '項目数　
    Public Const cCmb項目max As Integer = 30  '汎用的なパラメータファイルとしての上限

    'イベントTYPE
    Public Const cEventType_Key As Integer = 0
    Public Const cEventType_Mouse As Integer = 1

    '暗号キー　ファイル用
    Public Const cAtIniBcodeKey As String = "YOUR_INI_ENCRYPTION_KEY"

    ''' <summary>
    ''' The full-width space below is U+3000, which String.Trim also strips because .NET classes it
    ''' as whitespace.
    ''' </summary>
    Public Const cat半角空白 As String = " "
    Public Const cat全角空白 As String = "　"

    '====================================================
    'レジストリサブキー 　($@Computer / HKEY_CLASSS_ROOT […]　以降)
    '
    '
    Private Const cRegistryKeyAt As String = "Software\At\"

    Private Const cArrMax As Integer = 100

    ''' <summary>
    '連番変数　プレフィックス
    ''' </summary>
    Public Const c連番区切_前 As String = "<^"       '連番
    Public Const c連番区切_後 As String = "^>"       '連番

    ''' <summary>
    'ナンバーカウント変数用
    '多進変換の結果の配列で、１番目の返答．
    '多進法の配列修正の場合に修正すること．
    ''' </summary>
    ''' <remarks></remarks>
    Public Const c多進法Max_1 As Integer = 62
    ''' <summary>
    ''' Successive powers of 62: 3,844, 238,328, 14,776,336 and 916,132,832; a sixth power would
    ''' exceed Integer.MaxValue (2,147,483,647).
    ''' </summary>
    Public Const c多進法Max_2 As Integer = c多進法Max_1 * c多進法Max_1
    Public Const c多進法Max_3 As Integer = c多進法Max_2 * c多進法Max_1
    Public Const c多進法Max_4 As Integer = c多進法Max_3 * c多進法Max_1
    Public Const c多進法Max_5 As Integer = c多進法Max_4 * c多進法Max_1

    Public Const c多進法Max_2可 As Integer = 3800

    '日時フォーマット
    Public Const c日時書式 As String = "yyyy/MM/dd HH:mm:ss"

    '単位系


    ' フォント関連
    Public Const cFont_ＭＳゴシック As String = "ＭＳ ゴシック"
    Public Const cFont_MSUIGothic As String = "MS UI Gothic"

    '明朝
    Public Const cFont_ＭＳ明朝 As String = "ＭＳ 明朝"

    '色

    Public gColor赤 As Color
    Public gColor桃 As Color
    Public gColor黄 As Color
    Public gColor水 As Color
    Public gColor白 As Color
    Public gColor緑 As Color
    Public gColor黒 As Color
    Public gColorダ As Color '青
    Public gColor灰 As Color
    Public gColorBK As Color

    Public gColor薄赤 As Color
    Public gColor薄黄 As Color
    Public gColor薄水 As Color

    Public gColor背景色 As Color

    '休日サイクル
    Public Const Is休日日曜日 As Integer = &H1
    ''' <summary>
    ''' Each day of the week and the public-holiday flag own one bit, so a pattern is the Or of its
    ''' days; at曜日パターン展開 and at曜日パターン作成 convert between this mask and separate Boolean flags.
    ''' </summary>
    Public Const Is休日月曜日 As Integer = &H2
    Public Const Is休日火曜日 As Integer = &H4
    Public Const Is休日水曜日 As Integer = &H8
    Public Const Is休日木曜日 As Integer = &H10
    Public Const Is休日金曜日 As Integer = &H20
    Public Const Is休日土曜日 As Integer = &H40
    Public Const Is休日祝祭日 As Integer = &H80


    ''' <summary>
    ''' 文字種別チェック用定数(数のみ)
    ''' </summary>
    Public Const cCodeCk_数のみ As Integer = 1
    ''' <summary>
    ''' 文字種別チェック用定数(半角英数)
    ''' </summary>
    Public Const cCodeCk_英数 As Integer = 2
    ''' <summary>
    ''' cXModN is a mask of the low N bits, 2^N - 1; for example cXMod16 = 65,535, so "value And
    ''' cXMod16" keeps the low 16 bits.
    ''' </summary>
    Public Const cXMod30 As Integer = &H3FFFFFFF
    Public Const cXMod29 As Integer = &H1FFFFFFF
    Public Const cXMod28 As Integer = &HFFFFFFF
    Public Const cXMod27 As Integer = &H7FFFFFF
    Public Const cXMod26 As Integer = &H3FFFFFF
    Public Const cXMod24 As Integer = &HFFFFFF
    Public Const cXMod20 As Integer = &HFFFFF
    Public Const cXMod16 As Integer = &HFFFF
    Public Const cX512 As Integer = &H1FF
    Public Const cX256 As Integer = &HFF
    Public Const cX128 As Integer = &H7F

    ''' <summary>
    ''' cModN is 2^N itself; cMod30 = 1,073,741,824 is the modulus GetStrictRandomByte uses to keep
    ''' its running value below 2^30.
    ''' </summary>
    Public Const cMod30 As Integer = &H40000000
    Public Const cMod29 As Integer = &H20000000  '536870912
    Public Const cMod28 As Integer = &H10000000
    Public Const cMod26 As Integer = &H4000000
    Public Const cMod24 As Integer = &H1000000
    Public Const cMod16 As Integer = &H10000
    Public Const cMod8 As Integer = &H100
    Public Const c1024 As Integer = &H400
    Public Const c512 As Integer = &H200
    Public Const c256 As Integer = &H100
    ''' <summary>
    ''' Low-nibble and high-nibble byte masks: &amp;H0F keeps bits 0-3 and &amp;HF0 keeps bits 4-7.
    ''' </summary>
    Public Const c00001111 As Byte = &HF
    Public Const c11110000 As Byte = &HF0

    Public Const cPaoOut_Preview As Integer = 0
    Public Const cPaoOut_Report As Integer = 1
    Public Const cPaoOut_Pdf As Integer = 2
    Public Const cPaoOut_SVG As Integer = 3
    Public Const cPaoOut_SVGZ As Integer = 4

    'メール システム定数
    Public Const cMailDlyComment As String = "&!"

#Region " 変換用文字群定義 "

    ''' <summary>
    ''' 半角英数記号判別テーブル
    ''' </summary>
    ''' <remarks></remarks>
    Private Const cIn記号 As String = "!-/:-@¥[-`{-~"

#End Region

#Region " Unix時間用 初期値 "

    ''' <summary>
    ''' Unix元期
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly UnixEpoch As DateTime

#End Region

    Private pvHardCopyFormWk As Form

    Public Const cOSVer_XP As Integer = 20501
    Public Const cOSVer_7 As Integer = 20601
    Public Const cOSVer_Vista As Integer = 20600

#Region " <DLL宣言> "

    ''' <summary>
    ''' A Declare with String parameters marshals them as ANSI by default, which matches the "A"
    ''' entry point named in the alias.
    ''' </summary>
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" ( _
      ByVal hWnd As Integer, _
      ByVal lpOperation As String, _
      ByVal lpFile As String, _
      ByVal lpParameters As String, _
      ByVal lpDirectory As String, _
      ByVal nShowCmd As Integer) As Integer
    Public Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As Integer, ByRef lpdwProcessId As Integer) As Integer

    ''' <summary>
    ''' The kernel Sleep blocks the calling thread without pumping window messages; AtSleep exists
    ''' to wait while keeping the UI responsive.
    ''' </summary>
    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    ''' <summary>
    ''' GetTickCount counts milliseconds since boot; held in a signed Integer it turns negative
    ''' after about 24.9 days and wraps after about 49.7 days.
    ''' </summary>
    Public Declare Function GetTickCount Lib "kernel32" () As Integer

    Public Declare Function fCreateShellLink Lib "vb6stkit.DLL" (ByVal lpstrFolderName As String, ByVal lpstrLinkName As String, ByVal lpstrLinkPath As String, ByVal lpstrLinkArgs As String, ByVal fPrivate As Integer, ByVal sParent As String) As Integer

    ''' <summary>
    ''' lpReturnedString must be a buffer already filled to at least nSize characters, because the
    ''' API writes into it and cannot grow it.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" ( _
            ByVal lpApplicationName As String, _
            ByVal lpKeyName As String, _
            ByVal lpDefault As String, _
            ByVal lpReturnedString As String, _
            ByVal nSize As Integer, _
            ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" ( _
           ByVal lpApplicationName As String, _
           ByVal lpKeyName As String, _
           ByVal lpString As String, _
           ByVal lpFileName As String) As Integer

#End Region

#Region "レジストリーキーの設定・習得"


#End Region

#Region "プログラム実行"


#End Region

#Region  "アプリケーションの実行"

#End Region

#Region " 暗号処理ツール "
#End Region

#Region " 汎用 "

    ''' <summary>
    ''' Starts fileName with the "runas" verb and reports True once the process has launched, or has
    ''' exited when waitExit is set; False means Windows refused the start, for example when the
    ''' user declines the elevation prompt.
    ''' </summary>
    Public Function atRunElevated(fileName As String,
        arguments As String,
        parentForm As Form,
        waitExit As Boolean,
        Optional p管理者権限 As Boolean = True) As Boolean

        ' A missing file throws before any ProcessStartInfo is built, so callers see
        ' FileNotFoundException rather than a False result.
        If Not File.Exists(fileName) Then
            Throw New FileNotFoundException()
        End If

        Dim p As ProcessStartInfo = New ProcessStartInfo()
        ' The runas verb only takes effect through the shell, so passing False for p管理者権限 starts
        ' the program without elevation, whatever Verb holds.
        p.UseShellExecute = p管理者権限
        p.FileName = fileName
        p.Verb = "runas"
        p.Arguments = arguments

        ' With a parent form, Windows shows its own error dialog owned by that window when the
        ' start fails.
        If parentForm IsNot Nothing Then
            p.ErrorDialog = True
            p.ErrorDialogParentHandle = parentForm.Handle
        End If

        Try
            Dim proc As Process = Process.Start(p)
            ' WaitForExit blocks the calling thread, so with waitExit set on the UI thread the
            ' form stops responding until the child ends.
            If waitExit Then
                proc.WaitForExit()
            End If
            Return True
        Catch e As System.ComponentModel.Win32Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' sleepは処理が中断します．vbごとスリープします．
    ''' </summary>
    ''' <param name="pMillisecond"></param>
    ''' <remarks></remarks>
    Public Sub AtSleep(pMillisecond As Integer)
        '=========================================
        'function     ：Sleep
        'description  : プログラムを一時停止する
        'parameter    : mSec - 停止するミリ秒
        'return       :
        '
        Const clWaite As Integer = 10

        ' Waits in 10 ms slices, calling Application.DoEvents after each one so the form keeps
        ' painting and handling input; for 25 ms the loop runs at 0, 10 and 20, about 30 ms in
        ' all, and zero or negative input returns at once.
        Dim mSecWk_Int As Integer

        Dim mSec_Int As Integer
        mSec_Int = pMillisecond
        'クリアー

        mSecWk_Int = 0

        While mSecWk_Int < mSec_Int
            Thread.Sleep(clWaite)
            mSecWk_Int = mSecWk_Int + clWaite
            Application.DoEvents()
        End While


    End Sub


    ''' <summary>
    ''' 文字列を指定された長さ(sjis)でカットする
    ''' </summary>
    ''' <param name="OStr">元の文字列</param>
    ''' <param name="ByteLength">最大サイズ(バイト単位)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function atCutString(OStr As String,
                            ByteLength As Integer,
                            Optional ByRef Dstr As String = Nothing) As String
        ' Cuts OStr to at most ByteLength Shift_JIS bytes, and steps back one byte when the cut
        ' would land after the first byte of a two-byte character.
        Dim Obyte() As Byte
        Dim j, iLeng, at_ByteLength, mbb As Integer
        Dim retWk As String = ""

        ' In VB an empty string equals Nothing, so both Nothing and "" return "" here.
        If OStr = Nothing Then                      'Null の場合 Empthyを返す
            Return ""
        End If

        'sjis変換設定

        Obyte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(OStr)

        ' Text that already fits comes back unchanged; Dstr is cleared only when the caller passed
        ' a non-Nothing string.
        iLeng = Obyte.Length
        If iLeng <= ByteLength Then
            If Dstr IsNot Nothing Then
                Dstr = ""  'カットしなかった場合は空白を返す．
            End If

            Return OStr
        End If

        '文字位置
        mbb = 0
        ' Walks the kept bytes, setting mbb to 1 on a Shift_JIS lead byte (129-159 or 224-252) and
        ' back to 0 on the trail byte that follows, so after the loop mbb = 1 means the last kept
        ' byte starts a character. For "aあ" (61 82 A0) with ByteLength 2, byte 82 is a lead byte,
        ' so only "a" is kept.
        For j = 0 To ByteLength - 1
            If mbb = 0 And _
            ((Obyte(j) >= 129 And Obyte(j) <= 159) _
                    Or (Obyte(j) >= 224 And Obyte(j) <= 252)) Then
                mbb = 1 'マルチバイト（2 byte）文字の１byte当たり
            ElseIf mbb = 1 Then
                mbb = 0 'マルチバイト（2 byte）文字の
            End If
        Next j

        ' Dropping that orphaned lead byte keeps GetString from decoding half a character.
        If mbb = 1 Then  '2 byte接頭文字の場合
            'カット位置 の1 文字前の2バイト文字で区切る．
            at_ByteLength = ByteLength - 1
        Else
            at_ByteLength = ByteLength
        End If

        'Sjisにencodingして返す
        retWk = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(Obyte, 0, at_ByteLength)


        ' Dstr is filled with atStrLeftIsDell(OStr, retWk); SetText relies on this to get the
        ' trailing text it re-attaches after the ellipsis.
        If Dstr IsNot Nothing Then
            Dstr = atStrLeftIsDell(OStr, retWk)
        End If

        Return retWk

    End Function

    ''' <summary>
    ''' SQL文のテキストカットを行う安全なカットを行う．
    ''' 途中のカットの排除と、$Memo$(pgより変数名あり)へ置き換えを行う．
    ''' </summary>
    ''' <param name="OStr">元の文字列</param>
    ''' <param name="ByteLength">カット長</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function atCutStringSQL(OStr As String,
                            ByteLength As Integer, Optional pMySQLFg As Boolean = False) As String


        ' Below cSQLmemoSize (9999) the text is cut to ByteLength before escaping; at or above it
        ' the whole text is escaped uncut, since that length is treated as the memo size.
        If ByteLength < cSQLmemoSize Then
            Return atEscape変換SQL(atCutString(OStr, ByteLength), pMySQLFg)    '$がある場合memo型を形成できない
        Else
            'テキスト長がmemo上限を超える場合、カット処理は行わない。
            Return atEscape変換SQL(OStr, pMySQLFg)
        End If

    End Function

    ''' <summary>
    ''' SJisベースの文字列の長さを返す
    ''' </summary>
    ''' <param name="OStr">対象文字列</param>
    ''' <returns>Integer SJisの長さ</returns>
    Public Function atGetLengthSJis(OStr As String) As Integer
        Dim Obyte() As Byte

        'sjis変換設定
        Obyte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(OStr)

        ' Counts encoded bytes, so a full-width character counts 2; "aあ" gives 3.
        Return Obyte.Length

    End Function

    ''' <summary>
    '''  チェックサム
    ''' </summary>
    ''' <param name="pStr">Ascii化可能な文字列</param>
    ''' <param name="pMod">除算する数値 1,000,000以下</param>
    ''' <returns></returns>
    Public Function GetCheckdigit(pStr As String, Optional pMod As Long = 100000) As Long


        Dim i_Long As Long
        ' The input is trimmed first, so whitespace-only text also yields 0.
        Dim mWk = pStr.Trim

        If mWk = "" Then
            Return 0
        End If
        Dim Obyte() As Byte
        Obyte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(mWk)

        i_Long = 0
        Dim i_i As Integer = 0
        For i_i = 0 To Obyte.Length - 1

            ' Adds every Shift_JIS byte as an unsigned value, so "AB" sums to 65 + 66 = 131.
            i_Long = i_Long + CLng(Obyte(i_i))

        Next

        ' The sum is reduced by pMod; with the default 100000, 131 stays 131.
        Return i_Long Mod pMod

    End Function
    ''' <summary>
    '''  全てのuserにより可能
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCheckSumAppPath(Optional pMod As Long = 100000 _
                                      ) As Long

        Dim i_Long As Long
        Dim Obyte() As Byte
        Dim mWk As String
        ' Uses the same byte sum as GetCheckdigit over computer name plus executable path, so the
        ' value changes when the program is moved or run on another machine.
        mWk = SystemInformation.ComputerName.Trim _
            & Application.ExecutablePath.Trim

        'sjis変換設定
        Obyte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(mWk)

        i_Long = 0
        Dim i_i As Integer = 0
        For i_i = 0 To Obyte.Length - 1

            i_Long = i_Long + CLng(Obyte(i_i))

        Next

        ' Result is in the range 0 to pMod - 1.
        Return i_Long Mod pMod

    End Function

    ''' <summary>
    ''' 完全ランダムな文字列を取得する
    ''' </summary>
    ''' <param name="pLen">文字列長さ32bit相当</param>
    ''' <param name="pNumberFG">数字を含む</param>
    ''' <param name="pSmallFG">小文字英字を含む</param>
    ''' <param name="pLargeFG">大文字英字を含む</param>
    ''' <returns></returns>
    Public Function GetStrictRandomStr(pLen As Integer,
                             Optional pNumberFG As Boolean = True,
                             Optional pSmallFG As Boolean = False,
                             Optional pLargeFG As Boolean = False,
                            Optional pUnderFG As Boolean = False,
                            Optional pMachineAdd As Boolean = True,
                            Optional pBase64FG As Boolean = False) _
                                As String
        ' Returns pLen characters drawn only from the requested classes; each enabled class among
        ' digits, lower case, upper case and underscore is then forced to appear at least once.
        Dim strByte(pLen - 1) As Byte
        Dim i_n, i_wk, i_cntr As Integer
        Dim OByte(), OByte_Wk As Byte
        Dim Ostr As String

        OByte = {}
        i_cntr = 0
        i_n = 0
        Ostr = ""

        ' Only the digit and letter flags count here: asking for underscore or Base64 characters
        ' alone returns "".
        If Not pNumberFG And
            Not pSmallFG And
            Not pLargeFG Then
            Return ""
        End If

        ' Draws random bytes in batches of 1000 and keeps only those already inside an allowed
        ' ASCII range, so no value is mapped or biased; most bytes are discarded.
        OByte = GetStrictRandomByte(1000, pMachineAdd)
        i_n = 0
        i_cntr = 0

        Do
            ' A new batch is fetched once all 1000 bytes have been examined.
            If i_n >= 1000 Then
                OByte = GetStrictRandomByte(1000, pMachineAdd)
                i_n = 0
            End If

            ' The accepted ranges (digits 30-39, lower 61-7A, upper 41-5A, "_" 5F, "+" 2B and "/"
            ' 2F) do not overlap, so each byte advances i_cntr at most once.
            If pNumberFG AndAlso
                (OByte(i_n) >= &H30 And OByte(i_n) <= &H39) Then

                strByte(i_cntr) = OByte(i_n)
                Ostr = Ostr & Chr(OByte(i_n))
                i_cntr += 1
            End If

            If pSmallFG AndAlso
               (OByte(i_n) >= &H61 And OByte(i_n) <= &H7A) Then
                strByte(i_cntr) = OByte(i_n)
                Ostr = Ostr & Chr(OByte(i_n))
                i_cntr += 1
            End If

            If pLargeFG AndAlso
              (OByte(i_n) >= &H41 And OByte(i_n) <= &H5A) Then
                strByte(i_cntr) = OByte(i_n)
                Ostr = Ostr & Chr(OByte(i_n))
                i_cntr += 1
            End If

            If pUnderFG AndAlso
              OByte(i_n) = &H5F Then
                strByte(i_cntr) = OByte(i_n)
                Ostr = Ostr & Chr(OByte(i_n))
                i_cntr += 1
            End If

            If pBase64FG = True AndAlso (OByte(i_n) = &H2B Or OByte(i_n) = &H2F) Then
                strByte(i_cntr) = OByte(i_n)
                Ostr = Ostr & Chr(OByte(i_n))
                i_cntr += 1
            End If

            i_n += 1

        Loop Until i_cntr >= pLen

        ' Ostr_Idx records positions already overwritten as "n," so that two forced classes do not
        ' land on the same character.
        Dim Ostr_Idx As String = ""     'インデックス番号
        i_wk = 0
        OByte_Wk = 0
        If pNumberFG Then
            Do
                '数字は一番以上に
                i_wk = Rand_Next(0, pLen - 1)
                If Ostr_Idx.IndexOf(i_wk.ToString & ",") >= 0 Then
                    Continue Do
                End If
                Ostr_Idx &= i_wk.ToString & ","
                ' The character at that position is replaced with a fresh random digit, which
                ' guarantees at least one digit.
                OByte_Wk = Rand_Next(&H30, &H39)
                strByte(i_wk) = OByte_Wk
                Exit Do
            Loop

        End If

        If pSmallFG Then
            Do
                '英小文字は一つ以上に
                i_wk = Rand_Next(0, pLen - 1)
                If Ostr_Idx.IndexOf(i_wk.ToString & ",") >= 0 Then
                    Continue Do
                End If
                Ostr_Idx &= i_wk.ToString & ","
                OByte_Wk = Rand_Next(&H61, &H7A)
                strByte(i_wk) = OByte_Wk

                Exit Do
            Loop

        End If

        If pLargeFG Then
            Do
                '英大文字は一つ以上に
                i_wk = Rand_Next(0, pLen - 1)
                If Ostr_Idx.IndexOf(i_wk.ToString & ",") >= 0 Then
                    Continue Do
                End If
                Ostr_Idx &= i_wk.ToString & ","
                OByte_Wk = Rand_Next(&H41, &H5A)
                strByte(i_wk) = OByte_Wk
                Exit Do
            Loop

        End If

        If pUnderFG Then
            Do
                'アンダーバーは一つ以上に
                i_wk = Rand_Next(0, pLen - 1)
                If Ostr_Idx.IndexOf(i_wk.ToString & ",") >= 0 Then
                    Continue Do
                End If
                Ostr_Idx &= i_wk.ToString & ","
                strByte(i_wk) = &H5F
                Exit Do
            Loop

        End If

        ' The result is rebuilt from strByte; every byte there is ASCII, so UTF-8 decoding gives
        ' one character per byte.
        Ostr = System.Text.Encoding.UTF8.GetString(strByte)
        If pBase64FG Then
            ' For Base64-style output, 0, 1 or 2 "=" characters are placed at the end after
            ' atStrRightDell on that count, imitating Base64 padding.
            Dim i_base64_idx As Integer = Rand_Next(0, 2)
            Dim Ostr_base64 As String
            Ostr_base64 = ""
            For i_i As Integer = 0 To i_base64_idx - 1
                Ostr_base64 &= "="
            Next
            Ostr = atStrRightDell(Ostr, i_base64_idx) & Ostr_base64
        End If
        Return Ostr


    End Function

    ''' <summary>
    ''' 本当のランダムな値つくりだす(笑)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetStrictRandomByte(pLen As Integer,
                                        Optional pMachineAdd As Boolean = False) _
                                        As Byte()
        '本当のランダムな配列を取得する

        Dim i_i As Integer = 0
        ' Fills pLen bytes from the cryptographic generator; without pMachineAdd they are returned
        ' as drawn.
        Dim MByte(pLen - 1) As Byte

        Using ObjRn As New System.Security.Cryptography.RNGCryptoServiceProvider()
            ObjRn.GetBytes(MByte)
        End Using


        If Not pMachineAdd Then
            Return MByte
        End If


        ' Seeds a running value from the tick count, masked to non-negative and reduced below
        ' 2^30.
        Dim rnd As Integer = (Environment.TickCount And Integer.MaxValue) Mod cMod30
        Dim m_len As Integer = MByte.Length

        For i_i = 0 To m_len - 1

            ' Mixes each byte with the running value; since rnd < 2^30, rnd + rnd>>3 + 255 stays
            ' below about 1.21 billion and cannot overflow Integer.
            rnd = MByte(i_i) + (rnd >> 3) + rnd
            ' The low 8 bits replace the byte, and rnd is then reduced below 2^30 again for the
            ' next step.
            MByte(i_i) = rnd Mod 256
            rnd = rnd Mod cMod30
        Next
        Return MByte

    End Function

    ''' <summary>
    ''' Returns an integer from pMin to pMax inclusive; for example (&amp;H30, &amp;H39) gives
    ''' irange 10 and a result from 48 to 57.
    ''' </summary>
    Public Function Rand_Next(pMin As Integer, pMax As Integer) As Integer

        ' When pMax is exactly pMin - 1, irange is 0 and the Mod below throws
        ' DivideByZeroException.
        Dim irange As Integer = pMax - pMin + 1

        Dim rValue As Integer
        Dim b(3) As Byte
        Dim i As Long

        Using ObjRn As New System.Security.Cryptography.RNGCryptoServiceProvider()
            ObjRn.GetBytes(b)
        End Using

        i = 0
        ' The four random bytes form an unsigned 32-bit value from 0 to 4,294,967,295, held in a
        ' Long so it never goes negative.
        i = b(0)
        i = i * 256 + b(1)
        i = i * 256 + b(2)
        i = i * 256 + b(3)

        ' Reversed bounds are allowed: the range length is made positive, and the offset is still
        ' added to pMin.
        If irange < 0 Then
            irange = irange * -1
        End If

        rValue = i Mod (irange)

        Return rValue + pMin
    End Function

    ''' <summary>
    ''' Writes pSrcStr into a late-bound control (it needs Width, Font.Size, Text and Refresh) and
    ''' shortens the middle with dots when the Shift_JIS length exceeds an estimate of what the
    ''' width can show.
    ''' </summary>
    Public Sub SetText(ByRef pObj As Object, pSrcStr As String)
        pSrcStr = pSrcStr.Trim

        'オブジェクトに表示可能な日本語文字列の長さは、
        'オブジェクト幅 / (フォント size x 0.8 ) 
        '
        'を目安にする
        '

        Dim cStack As Single = 0

        ' Width is in pixels and Font.Size in points; the per-size factors below are empirical
        ' ratios for MS UI Gothic.
        Dim mCustmLength_int As Integer = pObj.Width
        Dim mDspltSize_single As Single = pObj.Font.Size

        '10.5pt (MS UI Gothic)
        '0.71=70.5
        '0.72=71.5
        '0.73=72.5
        '0.74=73.5
        '0.75=74.5
        ' 0.753=75.5
        ' 0.770=76.5

        ' 9.5pt (MS UI Gothic)
        ' 0.75=71.5
        '


        ' 8.5pt (MS UI Gothic)
        '0.775=65.5


        If mDspltSize_single < 8.5 Then
            '8pt         
            cStack = 0.775
        ElseIf mDspltSize_single >= 8.5 And mDspltSize_single < 9.5 Then
            '9pt
            cStack = 0.75
        ElseIf mDspltSize_single >= 9.5 And mDspltSize_single < 10.5 Then '10.5-4でおさめるよう下げ　9.5になる
            '10pt
            cStack = 0.75
        ElseIf mDspltSize_single >= 10.5 And mDspltSize_single < 11.5 Then
            'パラメータに変更
            cStack = 0.74
        ElseIf mDspltSize_single >= 11.5 Then
            '12pt以上
            cStack = 0.71       '-2にしかならないので-3にする
        End If

        ' Estimated byte capacity = width / (factor × size), rounded by the implicit
        ' Double-to-Integer conversion; width 200 at 9 pt gives 200 / 6.75 = 29.6, stored as 30.
        Dim mMaxLength_int As Integer = mCustmLength_int / _
                                        CDbl(cStack * mDspltSize_single)
        ' Adds a correction computed by at端数調整 from a tenth of the estimate, minus one.
        mMaxLength_int = mMaxLength_int +
                        CInt(at端数調整(mMaxLength_int / 10, 0, "0") - 1)

        Dim iByteLength As Integer = atGetLengthSJis(pSrcStr)
        ' Text within the estimate is shown whole.
        If iByteLength <= mMaxLength_int Then
            'サイズにおさまる 
            pObj.Text = pSrcStr
        Else
            '半減させてcut
            Dim iByteLength_half As Integer = mMaxLength_int / 3
            Dim after As String = ""
            ' With capacity M and half = M / 3, the source is cut to its length minus 2 × half;
            ' the remainder comes back in after, and that remainder becomes the visible tail.
            Dim cut_text As String = atCutString(pSrcStr, _
                                                 iByteLength - (iByteLength_half * 2), after)
            Dim set_text As String
            ' The head keeps up to half - 3 bytes of the cut text, followed by seven dots;
            ' Math.Max stops a negative budget for very narrow controls.
            set_text = atCutString(cut_text, Math.Max(0, iByteLength_half - 3)) & "......."
            ' Head plus dots are trimmed so that, with the tail appended, the total stays within M
            ' whenever the tail itself fits.
            set_text = atCutString(set_text, Math.Max(0, mMaxLength_int - atGetLengthSJis(after))) & after
            pObj.Text = set_text
        End If
        ' Refresh repaints immediately instead of waiting for the next paint message.
        pObj.Refresh()
        '
    End Sub

    ''' <summary>
    ''' 文字コード変換
    ''' </summary>
    ''' <param name="pSrc">変換元文字列</param>
    ''' <param name="pDstEncode">変換結果文字コード</param>
    ''' <param name="pSrcEncode">変換元文字コード</param>
    ''' <returns></returns>
    Public Function AtEncodeString(pSrc As String,
                                    pDstEncode As Integer,
                                    Optional pSrcEncode As Integer = cEnc_UTF8
                                    ) As String

        Dim SrcByte() As Byte = {}
        Dim OStr As String = ""


        ' Equal codes return the input untouched, with no byte round trip.
        If pDstEncode = pSrcEncode Then
            'エンコード指定が同じ場合　エンコード変更は行わない
            Return pSrc
        End If

        ' The string is encoded with the source code page and the bytes are decoded with the
        ' destination code page, so the bytes are reinterpreted rather than the characters
        ' re-encoded; UTF-8 "あ" (E3 81 82) read as Shift_JIS yields different characters.
        If pSrcEncode = cEnc_UTF8 Then
            SrcByte = Encoding.UTF8.GetBytes(pSrc)
        Else
            SrcByte = Encoding.GetEncoding(pSrcEncode).GetBytes(pSrc)
        End If

        If pDstEncode = cEnc_UTF8 Then
            OStr = Encoding.UTF8.GetString(SrcByte)
        Else
            OStr = Encoding.GetEncoding(pDstEncode).GetString(SrcByte)
        End If

        Return OStr

    End Function

    ''' <summary>
    ''' DBNULL チェック
    ''' </summary>
    ''' <param name="pObj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function atNull補正(pObj As Object) As Object
        ' Nothing and DBNull.Value both take this branch.
        If pObj Is Nothing OrElse _
            IsDBNull(pObj) Then
            '
            If TypeOf pObj Is Byte Then
                Return 0
            ElseIf TypeOf pObj Is Int16 Then
                Return 0
            ElseIf TypeOf pObj Is Int32 Then
                Return 0
            ElseIf TypeOf pObj Is Int64 Then
                Return 0
            ElseIf TypeOf pObj Is Decimal Then
                Return 0
            ElseIf TypeOf pObj Is Single Then
                Return 0
            ElseIf TypeOf pObj Is Double Then
                Return 0
            ElseIf TypeOf pObj Is DateTime Then
                Return 0
            ElseIf TypeOf pObj Is String Then
                Return ""
            ElseIf TypeOf pObj Is Boolean Then
                Return False '                   'Falseは　0とみなされる
            Else
                Return ""
            End If

        Else
            ' Any other value, including 0 or "", is returned as the same object.
            Return pObj
        End If


    End Function

    ''' <summary>
    ''' String to Integer
    ''' </summary>
    ''' <param name="pStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function atCInt(pStr As String) As Integer

        Try

            pStr = pStr.Trim

            If IsNothing(pStr) Then
                Return 0
            ElseIf pStr.Trim = "" Then
                Return 0
            End If

            ' Only the leading numeric part extracted by at前数字のみ取り出し reaches CInt.
            pStr = at前数字のみ取り出し(pStr)
            Return CInt(pStr)

        Catch ex As Exception
            ' Every failure, including a value beyond the Integer range (OverflowException),
            ' becomes 0, so 0 cannot tell a failed conversion from a real zero.
            Return 0
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Any Object to Integer
    ''' </summary>
    ''' <param name="pObj">任　意のオブジェクト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function atCInt(pObj As Object) As Integer
        Dim pStr As String = ""
        Try

            ' The Object overload takes DBNull, numbers and other types through ToString; String
            ' arguments bind to the String overload above.
            If IsNothing(pObj) Then
                Return 0
            ElseIf pObj.ToString = "" Then
                Return 0
            End If

            ' For a DBNull value ToString gives "", which already returned 0 above.
            pStr = pObj.ToString

            pStr = at前数字のみ取り出し(pStr)
            Return CInt(pStr)

        Catch ex As Exception
            Return 0
        Finally


        End Try
    End Function

    ''' <summary>
    ''' String To Decimal
    ''' </summary>
    ''' <param name="pStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function atCDec(pStr As String) As Decimal
        Try

            pStr = pStr.Trim

            If IsNothing(pStr) Then
                ' Nothing for a Decimal is 0D, so empty input and failures return 0 just as atCInt
                ' does.
                Return Nothing
            ElseIf pStr = "" Then
                Return Nothing
            End If

            pStr = at前数字のみ取り出し(pStr)
            Return CDec(pStr)

        Catch ex As Exception
            Return Nothing
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Any Object To Decimal
    ''' </summary>
    ''' <param name="pObj">任意のオブジェクト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function atCDec(pObj As Object) As Decimal
        Dim pStr As String = ""
        Try

            If IsNothing(pObj) Then
                Return Nothing
            ElseIf pObj.ToString = "" Then
                Return Nothing
            End If

            pStr = pObj.ToString

            pStr = at前数字のみ取り出し(pStr)
            Return CDec(pStr)

        Catch ex As Exception
            Return Nothing
        Finally

        End Try
    End Function

    ''' <summary>
    ''' 本日の日付を YYYYMMDD の整数で返す
    ''' </summary>
    ''' <returns>Integer 例) 2015/02/23 → 20150223</returns>
    ''' <remarks></remarks>
    Public Function atGetNowYYYYMMDD() As Integer
        ' 書式文字列を使わないので、カルチャ(和暦など)に左右されない。
        Dim dt As DateTime = DateTime.Today
        ' 2015-02-23 gives 2015 × 10000 + 2 × 100 + 23 = 20150223; the largest value, 99991231,
        ' fits easily in Integer.
        Return dt.Year * 10000 + dt.Month * 100 + dt.Day
    End Function

    ''' <summary>
    ''' 現在日時を「yyyy/MM/dd HH:mm:ss」の文字列で返す（ログ・エクセルの日付欄・使用日時の記録用）
    ''' 19文字。文字列のまま並べても日時順になる。
    ''' </summary>
    ''' <returns>String 例) 2015/02/23 09:05:07</returns>
    Public Function atGetNow日時文字列() As String
        ' 和暦カルチャでも西暦で出すため InvariantCulture で書式化する。
        Return DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' 現在日時を「yyMMddHHmmss」の12桁の数字で返す（更新日時 text(12) の記録・ロット番号用）
    ''' </summary>
    ''' <returns>String 例) 2015/02/23 09:05:07 → 150223090507</returns>
    Public Function atGetNowYYMMDDHHMMSS() As String
        ' Only two year digits are kept, so strings from different centuries do not sort by time.
        Return DateTime.Now.ToString("yyMMddHHmmss", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' YYYYMMDD の整数を日付に変換する。日付として正しくなければ False
    ''' </summary>
    Private Function atYYYYMMDDToDate(ByVal pYMD As Integer, ByRef pDate As DateTime) As Boolean
        ' 20150230 splits into y = 2015, m = 2, d = 30 by integer division and Mod.
        Dim y As Integer = pYMD \ 10000
        Dim m As Integer = (pYMD \ 100) Mod 100
        Dim d As Integer = pYMD Mod 100
        ' Uses Or, not OrElse, so all tests are evaluated; negative input fails because y is below
        ' 1.
        If y < 1 Or y > 9999 Or m < 1 Or m > 12 Or d < 1 Then Return False
        ' Rejects days past month end; in the example DaysInMonth(2015, 2) is 28, so 30 returns
        ' False and pDate is left unchanged.
        If d > DateTime.DaysInMonth(y, m) Then Return False
        pDate = New DateTime(y, m, d)
        Return True
    End Function

    ''' <summary>
    ''' YYYYMMDD の整数を日付の文字列にする
    ''' p桁揃FG = True : 「2015/02/03」  False : 「2015/2/3」
    ''' 日付として正しくない数値は ""。
    ''' </summary>
    Public Function at日付文字列(ByVal pYMD As Integer, Optional ByVal p桁揃FG As Boolean = True) As String
        Dim dt As DateTime
        If Not atYYYYMMDDToDate(pYMD, dt) Then Return ""
        If p桁揃FG Then
            ' The invariant culture fixes "/" as the separator and the Gregorian calendar; with
            ' False, 20150203 becomes "2015/2/3".
            Return dt.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
        Else
            Return dt.ToString("yyyy/M/d", System.Globalization.CultureInfo.InvariantCulture)
        End If
    End Function

    ''' <summary>
    ''' YYYYMMDD の整数を日付にして pAdd で加算し、YYYYMMDD の整数に戻す。正しくない日付や範囲外は 0。
    ''' </summary>
    Private Function _日付加算(ByVal pYMD As Integer, ByVal pAdd As Func(Of DateTime, DateTime)) As Integer
        Dim dt As DateTime
        If Not atYYYYMMDDToDate(pYMD, dt) Then Return 0
        Try
            ' The lambda does the actual AddDays, AddMonths or AddYears, so all three public
            ' adders share validation and packing.
            dt = pAdd(dt)
        Catch ex As ArgumentOutOfRangeException
            ' A result outside years 1-9999 throws ArgumentOutOfRangeException and is reported as
            ' 0, the same value as an invalid input date.
            Return 0
        End Try
        Return dt.Year * 10000 + dt.Month * 100 + dt.Day
    End Function

    ''' <summary>
    ''' YYYYMMDD の整数に日数を加算する（マイナスは減算）。日付として正しくない数値は 0 を返す。
    ''' 例) (20150228, 1) → 20150301
    ''' </summary>
    Public Function at日付加算日(ByVal pYMD As Integer, ByVal pAdd As Integer) As Integer
        ' Negative pAdd subtracts: (20150301, -1) gives 20150228.
        Return _日付加算(pYMD, Function(d) d.AddDays(pAdd))
    End Function

    ''' <summary>
    ''' YYYYMMDD の整数に月数を加算する。月末を超える日は月末になる。
    ''' 例) (20150131, 1) → 20150228
    ''' </summary>
    Public Function at日付加算月(ByVal pYMD As Integer, ByVal pAdd As Integer) As Integer
        Return _日付加算(pYMD, Function(d) d.AddMonths(pAdd))
    End Function

    ''' <summary>
    ''' YYYYMMDD の整数に年数を加算する。2/29 は平年では 2/28 になる。
    ''' 例) (20160229, 1) → 20170228
    ''' </summary>
    Public Function at日付加算年(ByVal pYMD As Integer, ByVal pAdd As Integer) As Integer
        Return _日付加算(pYMD, Function(d) d.AddYears(pAdd))
    End Function

    ''' <summary>
    ''' 日付の文字列を YYYYMMDD の整数にする
    ''' 「2015/2/3」「2015-02-03」「2015.02.03」「2015年2月3日」「20150203」（後ろに時刻があっても可）を受け付ける。
    ''' 日付として読めなければ 0。
    ''' </summary>
    Public Function at日付文字数値化(ByVal pSrc As String) As Integer
        If pSrc Is Nothing Then Return 0
        ' 全角の数字・区切りは半角にして読む（StrConv は日本語ロケール以外で例外になるため使わない）
        Dim wk As String = ""
        ' Full-width digits are shifted by code point (U+FF10 "０" maps to "0") and the full-width
        ' slash, hyphen and full stop become ASCII, so later regexes see only half-width
        ' characters.
        For Each c As Char In pSrc
            If c >= "０"c And c <= "９"c Then
                wk &= ChrW(AscW(c) - AscW("０"c) + AscW("0"c))
            ElseIf c = "／"c Then
                wk &= "/"
            ElseIf c = "－"c Then
                wk &= "-"
            ElseIf c = "．"c Then
                wk &= "."
            Else
                wk &= c
            End If
        Next
        wk = wk.Trim
        Dim y, m, d As Integer
        Dim mt As System.Text.RegularExpressions.Match

        ' 区切り付き（年は4桁）
        mt = System.Text.RegularExpressions.Regex.Match(wk, "^(\d{4})\s*[/\-\.年]\s*(\d{1,2})\s*[/\-\.月]\s*(\d{1,2})\s*日?(?:$|[\sT])")
        ' The first pattern needs a 4-digit year, 1-2 digit month and day, any of / - . 年 月 as
        ' separators with optional spaces and 日, and then end of text, whitespace or "T";
        ' "2015年2月3日" and "2015-02-03T10:00" both match.
        If mt.Success Then
            y = CInt(mt.Groups(1).Value)
            m = CInt(mt.Groups(2).Value)
            d = CInt(mt.Groups(3).Value)
        Else
            ' 区切り無し 8桁
            mt = System.Text.RegularExpressions.Regex.Match(wk, "^(\d{4})(\d{2})(\d{2})(?:$|\s)")
            ' The 8-digit form must be followed by end of text or whitespace, so "20150203T10" is
            ' rejected, unlike the separated form.
            If Not mt.Success Then Return 0
            y = CInt(mt.Groups(1).Value)
            m = CInt(mt.Groups(2).Value)
            d = CInt(mt.Groups(3).Value)
        End If

        Dim dt As DateTime
        ' Values that match the pattern but are not real dates, such as "2015/02/30" or month 13,
        ' return 0.
        If Not atYYYYMMDDToDate(y * 10000 + m * 100 + d, dt) Then Return 0
        Return y * 10000 + m * 100 + d
    End Function

    ''' <summary>
    ''' 休日パターン（ビット）を曜日ごとのチェックに展開する
    ''' ビット: 日=1, 月=2, 火=4, 水=8, 木=16, 金=32, 土=64, 祝祭日=128 （例: 129 = 日曜と祝祭日）
    ''' </summary>
    Public Sub at曜日パターン展開(ByVal pPattern As Integer, ByRef p日 As Boolean, ByRef p月 As Boolean, ByRef p火 As Boolean, ByRef p水 As Boolean, _
                                 ByRef p木 As Boolean, ByRef p金 As Boolean, ByRef p土 As Boolean, ByRef p祝 As Boolean)
        ' Bits above 128 are ignored; 129 sets only p日 and p祝.
        p日 = (pPattern And Is休日日曜日) <> 0
        p月 = (pPattern And Is休日月曜日) <> 0
        p火 = (pPattern And Is休日火曜日) <> 0
        p水 = (pPattern And Is休日水曜日) <> 0
        p木 = (pPattern And Is休日木曜日) <> 0
        p金 = (pPattern And Is休日金曜日) <> 0
        p土 = (pPattern And Is休日土曜日) <> 0
        p祝 = (pPattern And Is休日祝祭日) <> 0
    End Sub

    ''' <summary>
    ''' 曜日ごとのチェックから休日パターン（ビット）を作成する。at曜日パターン展開 の逆。
    ''' </summary>
    Public Sub at曜日パターン作成(ByRef pPattern As Integer, ByVal p日 As Boolean, ByVal p月 As Boolean, ByVal p火 As Boolean, ByVal p水 As Boolean, _
                                 ByVal p木 As Boolean, ByVal p金 As Boolean, ByVal p土 As Boolean, ByVal p祝 As Boolean)
        ' Starting from 0 makes the result depend only on the flags; Sunday and Saturday give 1 Or
        ' 64 = 65.
        pPattern = 0
        If p日 Then pPattern = pPattern Or Is休日日曜日
        If p月 Then pPattern = pPattern Or Is休日月曜日
        If p火 Then pPattern = pPattern Or Is休日火曜日
        If p水 Then pPattern = pPattern Or Is休日水曜日
        If p木 Then pPattern = pPattern Or Is休日木曜日
        If p金 Then pPattern = pPattern Or Is休日金曜日
        If p土 Then pPattern = pPattern Or Is休日土曜日
        If p祝 Then pPattern = pPattern Or Is休日祝祭日
    End Sub


#End Region

End Class
