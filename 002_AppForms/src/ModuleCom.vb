Imports System.Guid
Imports System.Type
Imports System.Activator

''' <summary>
''' Version and BuildDate are plain values, while the remaining constants hold fixed prefixes, keys,
''' sizes and encoded strings.
''' </summary>
Public Module ProductInfo

    Public Const Version As String = "2.0.0.1"   'Hsql/Fsql のバージョン

    Public Const BuildDate As Integer = 20150213

    Private Const SqlSavePrefix As String = "SQ^000^"   'SQL保存の時の先頭に付与
    Private Const SqlSaveKey As String = "ApEx"      'SQL保存の時に　暗号化キー

    'SQL履歴の数
    Public Const DefaultSize As Integer = 30

    ' 追加情報
    Private Const VariantPrefixLength As Integer = 7    'Variant型の時の先頭に付与
    Private Const CodeBlankWidth As Integer = 3    'コード空白部分

    'ビルド毎に衛生確認ファイル名変更
    Private Const BuildCheckFileName As String = "7QWXsIqeqec="
    'SQL加除名変更
    Public Const EncodedSalt As String = "g4uBaq0Wf2ol"
    'SQL雛形衛生確認ファイル名変更
    Public Const EncodedSecret As String = "eL8X7Lb4CDs5MH1KlMz7DhcG5U=="
End Module


Partial Public Class TextCipher

    Public Const BuildStamp As String = "1.0.0.0,   2014/11/15"

    Private _seedText1 As String = "dfwefeFrewfsdsfRhlsred[fpweGr3DH423dfc546ksd0rffweGdKsfeerrwe545efw343FDTYERT43wer234"
    Private _seedText2 As String = "1G2dter5FASDfe4rGfiHudfdclGFDvbtrioe@wrerfYYYddJsgjw3w8R3wdhwCxHj45dsNaf23rHUtgget"
    Private _seedText3 As String = "klrewirJ3438Pr8fnv4FGDSFGFDFeoreu4RVEEsdUisdfusewfsdf"

    ''' <summary>
    ''' Used when a caller omits the key argument, and again by ToKeyBytes whenever the key passed
    ''' in is Nothing or empty.
    ''' </summary>
    Private Const DefaultKey As String = "5Wg7nu6KhvJKi2erb1mjAsxdf6tdGWYgbn34fj84yt8im34rtbnmopqaD"
    Private _seedText4 As String = "ky67pnmSADq4y9aDSFdfptyjguydfsdsfdsadsarewrDSFWEW3YwkEWKeqt765fdSAguyotr"
    ''' <summary>
    ''' Holds the helper whose split-at-"~!" calls let DecryptCore separate the Base64 body from an
    ''' optional checksum suffix.
    ''' </summary>
    Protected _textHelper As New ClsAtCom

    ''' <summary>
    ''' Gives one deterministic offset per line for EncryptLines and DecryptLines, so both sides
    ''' must start from the same seed and walk the lines in the same order.
    ''' </summary>
    Public Class KeySeed
        Private Const Multiplier As Long = 716451
        Private _value As Long = 0

        Public Sub New(ByVal seed As Integer)
            ' Integer times Long is computed as Long, so any Integer seed fits. For seed 0, _value
            ' is 716451, and the first NextValue returns 716451 Mod 256 = 163. A negative seed
            ' leaves _value negative, because Mod keeps the sign.
            Me._value = seed * Multiplier + Multiplier
            Me._value = Me._value Mod 10000000
        End Sub

        ''' <summary>
        ''' The key offset for the next line (0 to 255), then one step on with the constructor's
        ''' formula. The same seed always gives the same sequence, one value per line.
        ''' </summary>
        Public Function NextValue() As Integer
            Dim result As Integer = CInt(Me._value Mod 256)
            ' Handles a negative _value from a negative seed, whose remainder Mod 256 falls
            ' between -255 and -1.
            If result < 0 Then result += 256
            Me._value = (Me._value * Multiplier + Multiplier) Mod 10000000
            Return result
        End Function
    End Class

    ''' <summary>
    ''' Created on the first RandomLetters call and reused afterwards, so all later noise prefixes
    ''' come from one generator.
    ''' </summary>
    Private _random As System.Random = Nothing

    ''' <summary>
    ''' Puts 3 to 14 random lowercase letters and "~!" in front of the text. The same text therefore
    ''' encrypts differently on each call. It uses offset 0 and no checksum.
    ''' </summary>
    Public Function EncryptWithNoise(ByVal text As String, Optional ByVal key As String = DefaultKey) As String
        Dim keyBytes As Byte() = GetKeyBytes(key)
        Return EncryptCore(RandomLetters(3, 15) & "~!" & text, keyBytes, 0, False)
    End Function

    Public Function DecryptWithNoise(ByVal text As String, Optional ByVal key As String = DefaultKey) As String
        Dim keyBytes As Byte() = GetKeyBytes(key)
        ' The random prefix never contains "~", so the first "~!" is always the one added here,
        ' even when the plain text holds its own "~!". If no "~!" is found, the result is an empty
        ' string.
        Return GetAfterSeparator(DecryptCore(text, keyBytes), "~!")
    End Function

    Public Function Encrypt(ByVal text As String, Optional ByVal key As String = DefaultKey) As String
        Dim keyBytes As Byte() = GetKeyBytes(key)
        Return EncryptCore(text, keyBytes, 0, False)
    End Function

    ''' <summary>
    ''' Decrypts with offset 0. DecryptCore still accepts a "~!checksum" suffix here, but its
    ''' validity result is not returned to the caller.
    ''' </summary>
    Public Function Decrypt(ByVal text As String, Optional ByVal key As String = DefaultKey) As String
        Dim keyBytes As Byte() = GetKeyBytes(key)
        Return DecryptCore(text, keyBytes)
    End Function

    '雛形スタート 2008.05.07''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function EncryptWithKeyBytes(ByVal text As String, ByVal keyBytes() As Byte, Optional ByVal offset As Integer = 0, Optional ByVal withChecksum As Boolean = False) As String
        ' Uses the key bytes exactly as given, so zero bytes are not replaced the way ToKeyBytes
        ' replaces them. An empty array throws on the first byte of a non-empty text.
        Return EncryptCore(text, keyBytes, offset, withChecksum)
    End Function

    Public Function DecryptWithKeyBytes(ByVal text As String, ByVal keyBytes() As Byte, Optional ByVal offset As Integer = 0, Optional ByRef isValid As Boolean = True) As String
        Return DecryptCore(text, keyBytes, offset, isValid)
    End Function

    ''' <summary>
    ''' Lets a caller prepare key bytes once, with zeros replaced and an empty key defaulted, and
    ''' then pass them to the *WithKeyBytes methods.
    ''' </summary>
    Public Function GetKeyBytes(ByVal key As String) As Byte()
        Return ToKeyBytes(key)
    End Function
    '雛形終わり 2008.05.07'''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Public Function EncryptLines(ByVal text As String, ByVal key As String, Optional ByVal seed As Integer = 0, Optional ByVal withChecksum As Boolean = False) As String
        Dim i As Integer
        Dim seedGenerator As KeySeed
        Dim builder As System.Text.StringBuilder
        Dim lines() As String
        Dim keyBytes() As Byte = GetKeyBytes(key)

        seedGenerator = New KeySeed(seed)
        builder = New System.Text.StringBuilder
        Dim line As String = ""
        i = 0
        builder.Length = 0
        '前後空白
        text = text.Trim
        Do While _textHelper.atStrLeft(text, 2) = vbCrLf
            text = _textHelper.atStrLeftIsDell(text, vbCrLf)
        Loop
        Do While _textHelper.atStrRight(text, 2) = vbCrLf
            text = _textHelper.atStrRightIsDell(text, vbCrLf)
        Loop

        ' Only full CRLF pairs split lines. A bare LF stays inside its line and is encrypted with
        ' it.
        lines = Split(text, vbCrLf)
        For i = 0 To lines.Length - 1
            line = EncryptCore(lines(i), keyBytes, seedGenerator.NextValue(), withChecksum) & vbCrLf
            builder.Append(line)
        Next
        Return builder.ToString
    End Function

    Public Function DecryptLines(ByVal text As String, ByVal key As String, Optional ByVal seed As Integer = 0, Optional ByRef isValid As Boolean = True) As String
        Dim i As Integer
        Dim seedGenerator As KeySeed
        Dim builder As System.Text.StringBuilder
        Dim lines() As String
        Dim keyBytes() As Byte = GetKeyBytes(key)
        seedGenerator = New KeySeed(seed)
        builder = New System.Text.StringBuilder
        Dim line As String = ""
        i = 0
        builder.Length = 0
        '前後空白
        text = text.Trim
        Do While _textHelper.atStrLeft(text, 2) = vbCrLf
            text = _textHelper.atStrLeftIsDell(text, vbCrLf)
        Loop
        Do While _textHelper.atStrRight(text, 2) = vbCrLf
            text = _textHelper.atStrRightIsDell(text, vbCrLf)
        Loop
        lines = Split(text, vbCrLf)
        For i = 0 To lines.Length - 1
            ' Each line is decrypted with the offset its position received during encryption.
            ' Lines must not be reordered, dropped or added before the last one.
            line = DecryptCore(lines(i), keyBytes, seedGenerator.NextValue(), isValid) & vbCrLf
            builder.Append(line)
        Next
        Return builder.ToString

    End Function

    ''' <summary>
    ''' With RijndaelManaged defaults (256-bit key, 128-bit block, CBC, PKCS7 padding),
    ''' DeriveKeyAndIv yields a 32-byte key and a 16-byte IV. The UTF-8 bytes are encrypted and
    ''' returned as Base64.
    ''' </summary>
    Public Function EncryptAes(ByVal plainText As String, ByVal password As String) As String
        Dim encrypted() As Byte
        Dim transform As System.Security.Cryptography.ICryptoTransform
        Dim iv() As Byte, key() As Byte

        Dim rijndael As New System.Security.Cryptography.RijndaelManaged

        ' Empty arrays that DeriveKeyAndIv replaces through its ByRef parameters.
        ReDim key(-1)
        ReDim iv(-1)
        DeriveKeyAndIv(password, rijndael.KeySize, key, rijndael.BlockSize, iv)

        rijndael.Key = key
        rijndael.IV = iv

        Dim source As Byte() = System.Text.Encoding.UTF8.GetBytes(plainText)

        transform = rijndael.CreateEncryptor()
        encrypted = transform.TransformFinalBlock(source, 0, source.Length)
        transform.Dispose()

        Return System.Convert.ToBase64String(encrypted)
    End Function

    ''' <summary>
    ''' No IV is stored with the ciphertext. Decryption works because the same password derives the
    ''' same key and IV that EncryptAes used.
    ''' </summary>
    Public Function DecryptAes(ByVal cipherText As String, ByVal password As String) As String
        Dim decrypted() As Byte
        Dim transform As System.Security.Cryptography.ICryptoTransform
        Dim iv() As Byte, key() As Byte

        Dim rijndael As New System.Security.Cryptography.RijndaelManaged

        ReDim key(-1)
        ReDim iv(-1)
        DeriveKeyAndIv(password, rijndael.KeySize, key, rijndael.BlockSize, iv)

        rijndael.Key = key
        rijndael.IV = iv

        ' Throws FormatException if the text is not valid Base64. A wrong password normally
        ' surfaces as a padding error from TransformFinalBlock.
        Dim source As Byte() = System.Convert.FromBase64String(cipherText)

        transform = rijndael.CreateDecryptor()
        decrypted = transform.TransformFinalBlock(source, 0, source.Length)
        transform.Dispose()

        Return System.Text.Encoding.UTF8.GetString(decrypted)
    End Function

    ''' <summary>
    ''' Reverses EncryptCore. It splits off an optional hex checksum after "~!", Base64-decodes the
    ''' body and subtracts offset plus the cycling key byte from each byte. It then sums the
    ''' recovered bytes and sets isValid, and decodes the result as Shift-JIS (code page 932).
    ''' </summary>
    Private Function DecryptCore(ByVal text As String, ByVal keyBytes() As Byte, Optional ByVal offset As Integer = 0, Optional ByRef isValid As Boolean = True) As String
        Dim keyIndex As Integer
        Dim checksumText As String

        Dim checksum As Integer = 0

        checksumText = ""

        checksumText = _textHelper.atStrSpritRight(text, "~!")
        text = _textHelper.atStrSpritLeft(text, "~!")

        Dim data() As Byte = System.Convert.FromBase64String(text)

        checksum = 0
        keyIndex = 0

        Dim i As Integer = 0
        Dim value As Integer
        Dim expected As Integer
        For i = 0 To data.Length - 1
            ' Offset can be up to 255, so value can fall as low as -510, and the loop adds 256
            ' until it is non-negative. For example, stored 172 with offset 163 and key byte 200
            ' gives -191, then 65.
            value = data(i) - offset - keyBytes(keyIndex)
            Do Until value >= 0
                value += 256
            Loop
            data(i) = CByte(value)

            keyIndex += 1
            ' The key repeats from its first byte when it is shorter than the data.
            If keyIndex > keyBytes.Length - 1 Then keyIndex = 0
            ' The sum covers the decrypted bytes, matching EncryptCore, which sums the plain bytes
            ' before shifting them. It wraps at 65535 as that method does.
            checksum += data(i)
            Do Until checksum < 65535
                checksum -= 65535
            Loop
        Next
        ' A text without a checksum part always counts as valid.
        If checksumText.Trim = "" Then
            isValid = True
        Else
            ' The checksum is read as hexadecimal, matching Hex() in EncryptCore. A non-hex suffix
            ' throws here.
            expected = System.Convert.ToInt32(checksumText.Trim, 16)
            If expected = checksum Then
                isValid = True
            Else
                isValid = False
            End If
        End If

        Return System.Text.Encoding.GetEncoding(932).GetString(data)
    End Function

    ''' <summary>
    ''' The inverse of DecryptCore: Shift-JIS bytes, each plus offset plus the key byte (mod 256),
    ''' Base64, and with withChecksum the suffix "~!" and the hex sum of the plain bytes.
    ''' </summary>
    Private Function EncryptCore(ByVal text As String, ByVal keyBytes() As Byte, Optional ByVal offset As Integer = 0, Optional ByVal withChecksum As Boolean = False) As String
        Dim keyIndex As Integer = 0
        Dim checksum As Integer = 0
        Dim value As Integer
        ' Nothing is encrypted as the empty string, which yields an empty Base64 result.
        If text Is Nothing Then text = ""
        Dim data() As Byte = System.Text.Encoding.GetEncoding(932).GetBytes(text)

        For i As Integer = 0 To data.Length - 1
            ' Summing before the bytes are shifted lets DecryptCore compare against its sum of the
            ' recovered bytes. Subtracting 65535 keeps the total between 0 and 65534.
            checksum += data(i)
            Do Until checksum < 65535
                checksum -= 65535
            Loop
            value = (data(i) + offset + keyBytes(keyIndex)) Mod 256
            ' Covers a negative offset, for which Mod 256 can return a negative value.
            If value < 0 Then value += 256
            data(i) = CByte(value)

            keyIndex += 1
            If keyIndex > keyBytes.Length - 1 Then keyIndex = 0
        Next

        Dim result As String = System.Convert.ToBase64String(data)
        ' Hex gives uppercase digits without leading zeros, for example "~!1F4" for a sum of 500.
        If withChecksum Then result &= "~!" & Hex(checksum)
        Return result
    End Function

    ''' <summary>
    ''' Turns the key into Shift-JIS bytes and uses DefaultKey when the key is Nothing or empty.
    ''' </summary>
    Private Function ToKeyBytes(ByVal key As String) As Byte()
        Dim i As Integer
        If String.IsNullOrEmpty(key) Then key = DefaultKey
        Dim bytes() As Byte = System.Text.Encoding.GetEncoding(932).GetBytes(key)
        For i = 0 To bytes.Length - 1
            If bytes(i) = 0 Then
                ' A zero key byte would leave its data bytes shifted only by the offset, so each
                ' zero is replaced with 3.
                bytes(i) = 3
            End If
        Next

        Return bytes
    End Function

#Disable Warning BC40000
    ''' <summary>
    ''' Derives both values from one PBKDF2 stream with a fixed salt and 1000 iterations. The key is
    ''' drawn first and the IV next, and swapping the two calls would change both results.
    ''' </summary>
    Private Sub DeriveKeyAndIv(ByVal password As String, ByVal keySize As Integer, ByRef key() As Byte, ByVal blockSize As Integer, ByRef iv() As Byte)
        Dim deriveBytes As System.Security.Cryptography.Rfc2898DeriveBytes
        Dim salt() As Byte = System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        deriveBytes = New System.Security.Cryptography.Rfc2898DeriveBytes(password, salt)

        'イテレーション(反復回数)を指定
        deriveBytes.IterationCount = 1000
        key = deriveBytes.GetBytes(keySize \ 8)

        iv = deriveBytes.GetBytes(blockSize \ 8)
    End Sub
#Enable Warning BC40000

    Private Function RandomLetters(ByVal minLength As Integer, ByVal maxLength As Integer) As String
        Dim result As String = ""

        If IsNothing(_random) Then _random = New System.Random

        ' Random.Next excludes its upper bound, so the length is between 3 and 14.
        Dim length As Integer = _random.Next(minLength, maxLength)

        Dim i As Integer
        Dim count As Integer
        count = length
        For i = 1 To count
            ' Next(97, 122) yields character codes 97 to 121, that is "a" through "y".
            result = result & Chr(_random.Next(97, 122))

        Next

        Return result
    End Function

    Private Function GetAfterSeparator(ByVal text As String, ByVal separator As String) As String
        ' The search compares uppercased copies, which makes letter matches case-insensitive. The
        ' returned text keeps its original case.
        Dim position As Integer = text.ToUpper.IndexOf(separator.ToUpper)
        If position < 0 Then Return ""
        ' Calls the class's own two-argument Mid below, which takes a 0-based start. This start
        ' points just past the separator.
        Return Mid(text, position + separator.Length)
    End Function

    ''' <summary>
    ''' Returns the rest of the text from a 0-based start. A negative start returns the whole text,
    ''' and a start past the end returns an empty string.
    ''' </summary>
    Private Function Mid(ByVal text As String, ByVal start As Integer) As String
        If start < 0 Then Return text
        If text.Length < start Then Return ""
        Return text.Substring(start, text.Length - start)
    End Function

End Class

Module AccessDatabaseHelper

    ''' <summary>
    ''' Creates a COM object from its CLSID late-bound, casts it to DaoInterop.AdoxCatalog and
    ''' creates the database file from a Jet connection string. It returns 1 on success. On any
    ''' exception it shows a message box and returns -1.
    ''' </summary>
    Public Function CreateMdb(ByVal path As String, ByVal password As String) As Integer
        Dim result As Integer
        Dim engine As DaoInterop.AdoxCatalog
        Dim connectionString As String = BuildConnectionString(path, password)

        Try
            Dim classId As Guid = New Guid("00000602-0000-0010-8000-00AA006D2EA4")
            engine = CType(CreateInstance(GetTypeFromCLSID(classId)), DaoInterop.AdoxCatalog)
            engine.Create(connectionString)
            result = 1
        Catch ex As Exception
            MsgBox("MDBの作成に失敗しました。 on atMDB作成" & vbCrLf & ex.Message)
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' The password is added only when it is non-empty after trimming. For example, path "db.mdb"
    ''' with an empty password gives "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=db.mdb;".
    ''' </summary>
    Private Function BuildConnectionString(ByVal path As String, ByVal password As String) As String

        Dim result As String = "Provider=Microsoft.Jet.OLEDB.4.0;"

        password = password.Trim
        If password <> "" Then
            result = result & "Jet OLEDB:Database Password=" & password & ";"
        End If

        result = result & "Data Source=" & path.Trim & ";"

        Return result

    End Function

    ''' <summary>
    ''' Keeps numbered copies name_001 to name_N beside the file. Values of generations outside 1 to
    ''' 999 do nothing.
    ''' </summary>
    Private Sub RotateBackups(ByVal path As String, ByVal generations As Integer)
        Dim i As Integer
        Dim targetPath As String
        Dim sourcePath As String = ""
        targetPath = ""
        i = 0
        If generations > 999 Or generations < 1 Then Return
        Dim extension As String
        Dim name As String
        Dim folder As String = IO.Path.GetDirectoryName(path)
        name = IO.Path.GetFileNameWithoutExtension(path)
        extension = IO.Path.GetExtension(path)
        ' Deletes every copy numbered from generations up to generations+20 (capped at 999). With
        ' 3 generations these are _023 down to _003, which frees _003 before the shift.
        For i = Math.Min(generations + 20, 999) To generations Step -1
            targetPath = folder & "\" & name & "_" & FormatGeneration(i) & extension

            If IO.File.Exists(targetPath) Then
                IO.File.Delete(targetPath)
            End If

        Next

        ' Shifting from the highest number down never renames onto an existing copy. With 3
        ' generations, _002 becomes _003 and then _001 becomes _002.
        For i = generations - 1 To 1 Step -1
            sourcePath = folder & "\" & name & "_" & FormatGeneration(i) & extension
            targetPath = folder & "\" & name & "_" & FormatGeneration(i + 1) & extension
            If IO.File.Exists(sourcePath) Then
                Rename(sourcePath, targetPath)
            End If

        Next

        ' The original file itself is moved to _001, so the given path no longer exists when the
        ' method returns.
        sourcePath = path
        targetPath = folder & "\" & name & "_" & FormatGeneration(1) & extension
        If IO.File.Exists(sourcePath) Then
            IO.File.Move(sourcePath, targetPath)
        End If
    End Sub

    Private Function FormatGeneration(ByVal number As Integer) As String

        ' Str puts a leading space before positive numbers, which Trim removes, and the result is
        ' padded to three digits, so 7 becomes "007".
        Return Right("000" & Trim(Str(number)), 3)

    End Function

End Module
