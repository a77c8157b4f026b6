Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography

''' <summary>
''' 圧縮暗号化ファイル (.Fgz): a file compressed with GZip and encrypted with a password, and the
''' reverse. CsvExportImport uses one instance for the "SP暗号" CSV export and import.
''' Layout: "FGZ1", a flag byte (1 = the payload is GZip), 16 bytes of salt, 16 bytes of IV, the
''' AES-256-CBC ciphertext, then an HMAC-SHA256 (32 bytes) over everything before it. The AES and
''' HMAC keys come from the password and the salt through Rfc2898DeriveBytes, so a wrong password
''' fails the HMAC check and nothing is written.
''' </summary>
Public Class FileCipher

    ''' <summary>
    ''' The first four bytes mark the format. Open rejects any input whose first bytes differ,
    ''' before deriving keys.
    ''' </summary>
    Private Shared ReadOnly Magic() As Byte = {AscW("F"c), AscW("G"c), AscW("Z"c), AscW("1"c)}
    Private Const SaltSize As Integer = 16
    Private Const IvSize As Integer = 16
    Private Const MacSize As Integer = 32
    ''' <summary>
    ''' 4 magic + 1 flag + 16 salt + 16 IV = 37, the offset where the ciphertext starts.
    ''' </summary>
    Private Const HeaderSize As Integer = 4 + 1 + SaltSize + IvSize
    ''' <summary>
    ''' Seal and Open both use this count. Changing it makes files sealed earlier fail the HMAC
    ''' check.
    ''' </summary>
    Private Const Iterations As Integer = 10000

    ''' <summary>エラー: 入力ファイルが無い、または出力先に書けない</summary>
    Public Const ErrorFile As Integer = -1
    ''' <summary>エラー: パスワードが違う、または圧縮暗号化ファイルでない・壊れている</summary>
    Public Const ErrorPassword As Integer = -2
    ''' <summary>エラー: 出力ファイルが既に有り、上書きしない指定</summary>
    Public Const ErrorExists As Integer = -3

    ''' <summary>
    ''' Set once by the constructor and used only when compressing. Decompression needs no level.
    ''' </summary>
    Private ReadOnly _level As CompressionLevel

    ''' <summary></summary>
    ''' <param name="level">圧縮の程度 0=無圧縮 1=速度優先 2以上=圧縮率優先</param>
    Public Sub New(ByVal level As Integer)
        ' For example, -1 or 0 gives NoCompression, 1 gives Fastest and 5 gives Optimal.
        Select Case level
            Case Is <= 0 : _level = CompressionLevel.NoCompression
            Case 1 : _level = CompressionLevel.Fastest
            Case Else : _level = CompressionLevel.Optimal
        End Select
    End Sub

    ''' <summary>
    ''' ファイルを 圧縮暗号化 / 復号解凍 する
    ''' </summary>
    ''' <param name="srcPath">(in)入力ファイル名</param>
    ''' <param name="destPath">(in)出力ファイル名</param>
    ''' <param name="password">(in)パスワード</param>
    ''' <param name="encrypt">(in)True=圧縮暗号化 False=復号解凍</param>
    ''' <param name="msg">(out)エラーメッセージ</param>
    ''' <param name="lbl">(in)状況表示ラベル(Nothing=表示無)</param>
    ''' <param name="compress">(in)暗号化の時 True=GZip圧縮する (復号の時はファイルの記録に従う)</param>
    ''' <param name="overwrite">(in)True=出力ファイルが有れば上書き False=エラー</param>
    ''' <returns>0以上=出力バイト数  負=エラー(ErrorFile / ErrorPassword / ErrorExists)</returns>
    Public Function ConvertFile(ByVal srcPath As String, ByVal destPath As String, ByVal password As String, _
                                ByVal encrypt As Boolean, ByRef msg As Object, ByVal lbl As Label, _
                                ByVal compress As Boolean, ByVal overwrite As Boolean) As Integer
        ' An absent password is treated as the empty string, so key derivation always gets bytes.
        If password Is Nothing Then password = ""
        Try
            If Not File.Exists(srcPath) Then
                msg = "入力ファイルがありません。" & vbCrLf & srcPath
                Return ErrorFile
            End If
            ' Checked before anything is read, so an existing output file is left untouched when
            ' overwrite is False.
            If File.Exists(destPath) AndAlso Not overwrite Then
                msg = "出力ファイルが既にあります。" & vbCrLf & destPath
                Return ErrorExists
            End If
            ShowStatus(lbl, If(encrypt, "圧縮暗号化中 ", "復号解凍中 ") & Path.GetFileName(srcPath))

            Dim output() As Byte
            If encrypt Then
                ' The whole file is processed in memory. The output is written only after Seal or
                ' Open succeeds, so a failed decryption writes nothing.
                output = Seal(File.ReadAllBytes(srcPath), password, compress)
            Else
                output = Open(File.ReadAllBytes(srcPath), password)
                If output Is Nothing Then
                    msg = "パスワードが違うか、圧縮暗号化ファイルではありません。" & vbCrLf & srcPath
                    ShowStatus(lbl, "")
                    Return ErrorPassword
                End If
            End If
            File.WriteAllBytes(destPath, output)
            ShowStatus(lbl, "")
            Return output.Length
        Catch ex As Exception
            msg = If(encrypt, "圧縮暗号化に失敗しました。", "復号解凍に失敗しました。") & vbCrLf & srcPath & vbCrLf & ex.Message
            ShowStatus(lbl, "")
            Return ErrorFile
        End Try
    End Function

    Private Function Seal(ByVal data() As Byte, ByVal password As String, ByVal compress As Boolean) As Byte()
        Dim payload() As Byte = data
        If compress Then
            Using ms As New MemoryStream()
                ' leaveOpen keeps ms usable after gz is disposed. Disposing gz first flushes the
                ' GZip trailer, so ToArray sees the complete stream.
                Using gz As New GZipStream(ms, _level, True)
                    gz.Write(data, 0, data.Length)
                End Using
                payload = ms.ToArray()
            End Using
        End If

        Dim salt(SaltSize - 1) As Byte
        Dim iv(IvSize - 1) As Byte
        ' A fresh salt and IV on each call make two seals of the same file with the same password
        ' differ.
        Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            rng.GetBytes(salt)
            rng.GetBytes(iv)
        End Using
        Dim aesKey() As Byte = Nothing, macKey() As Byte = Nothing
        DeriveKeys(password, salt, aesKey, macKey)

        Using ms As New MemoryStream()
            ms.Write(Magic, 0, Magic.Length)
            ' Open reads this flag, so decompression follows the file rather than the caller's
            ' compress argument.
            ms.WriteByte(If(compress, CByte(1), CByte(0)))
            ms.Write(salt, 0, salt.Length)
            ms.Write(iv, 0, iv.Length)
            Using aes As Aes = Aes.Create()
                aes.Key = aesKey
                aes.IV = iv
                Using enc As ICryptoTransform = aes.CreateEncryptor()
                    ' With the default PKCS7 padding the ciphertext is a whole number of 16-byte
                    ' blocks. For example, a 100-byte payload gives 112 bytes.
                    Dim cipherText() As Byte = enc.TransformFinalBlock(payload, 0, payload.Length)
                    ms.Write(cipherText, 0, cipherText.Length)
                End Using
            End Using
            Using mac As New HMACSHA256(macKey)
                ' GetBuffer can be longer than the data written. ms.Length limits the HMAC to the
                ' header plus the ciphertext.
                Dim tag() As Byte = mac.ComputeHash(ms.GetBuffer(), 0, CInt(ms.Length))
                ms.Write(tag, 0, tag.Length)
            End Using
            Return ms.ToArray()
        End Using
    End Function

    ''' <returns>the original bytes, or Nothing when the password or the file is wrong</returns>
    Private Function Open(ByVal sealed() As Byte, ByVal password As String) As Byte()
        ' 37 header + 32 tag + 16 for at least one cipher block means anything under 85 bytes is
        ' rejected.
        If sealed.Length < HeaderSize + MacSize + 16 Then Return Nothing
        For i As Integer = 0 To Magic.Length - 1
            If sealed(i) <> Magic(i) Then Return Nothing
        Next
        ' Any value other than 1 is read as uncompressed.
        Dim compressed As Boolean = (sealed(4) = 1)
        Dim salt(SaltSize - 1) As Byte
        Dim iv(IvSize - 1) As Byte
        Buffer.BlockCopy(sealed, 5, salt, 0, SaltSize)
        Buffer.BlockCopy(sealed, 5 + SaltSize, iv, 0, IvSize)
        Dim aesKey() As Byte = Nothing, macKey() As Byte = Nothing
        DeriveKeys(password, salt, aesKey, macKey)

        Dim bodyLength As Integer = sealed.Length - MacSize
        Dim tag() As Byte
        Using mac As New HMACSHA256(macKey)
            tag = mac.ComputeHash(sealed, 0, bodyLength)
        End Using
        ' Differences are OR-ed over all 32 bytes instead of stopping at the first mismatch, so
        ' the loop runs the same length wherever the tags differ.
        Dim diff As Integer = 0
        For i As Integer = 0 To MacSize - 1
            diff = diff Or (tag(i) Xor sealed(bodyLength + i))
        Next
        ' A wrong password derives a different MAC key and fails here, before any decryption is
        ' tried.
        If diff <> 0 Then Return Nothing

        Dim payload() As Byte
        Using aes As Aes = Aes.Create()
            aes.Key = aesKey
            aes.IV = iv
            Using dec As ICryptoTransform = aes.CreateDecryptor()
                ' For example, a 149-byte file has bodyLength 117 and 80 bytes of ciphertext
                ' starting at offset 37.
                payload = dec.TransformFinalBlock(sealed, HeaderSize, bodyLength - HeaderSize)
            End Using
        End Using
        If Not compressed Then Return payload
        Using src As New MemoryStream(payload), gz As New GZipStream(src, CompressionMode.Decompress), dst As New MemoryStream()
            gz.CopyTo(dst)
            Return dst.ToArray()
        End Using
    End Function

    Private Shared Sub DeriveKeys(ByVal password As String, ByVal salt() As Byte, ByRef aesKey() As Byte, ByRef macKey() As Byte)
        Using kdf As New Rfc2898DeriveBytes(System.Text.Encoding.UTF8.GetBytes(password), salt, Iterations)
            ' Successive GetBytes calls continue one derived stream: the first 32 bytes become the
            ' AES-256 key and the next 32 the HMAC key. Seal and Open both call this method, so
            ' the order stays the same.
            aesKey = kdf.GetBytes(32)
            macKey = kdf.GetBytes(32)
        End Using
    End Sub

    Private Shared Sub ShowStatus(ByVal lbl As Label, ByVal text As String)
        If lbl Is Nothing Then Return
        lbl.Text = text
        ' Refresh repaints at once, because the conversion runs on the UI thread without yielding.
        lbl.Refresh()
    End Sub

End Class
