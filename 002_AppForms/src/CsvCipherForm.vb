' Takes a file path, typed or dropped onto the text box, and a password, then encrypts or decrypts
' the file's text and writes the result beside the original. Load centres the form and selects
' decryption by default. The Run button calls f実行, which checks the inputs, reads the file as
' Shift_JIS, passes the text to TextCipher's EncryptLines or DecryptLines depending on the radio
' button, and writes the output under a new name.
Imports System.IO

Public Class CsvCipherForm
    Public WindowTitle As String = ""
    Public _initialFilePath As String = ""
    Public _modeIndex As Integer = 0
    Protected _note As String = ""
    Const c処理名 = "CsvBcode"
    Dim d As New ClsAtCom    '画面座標
    Dim p暗号化 As New ClsAtODBC
    Dim c暗号 As New TextCipher
    Dim f As New FileManager


    '---------------------------------------------------------------------------------------------------
    '   フォームロード
    '---------------------------------------------------------------------------------------------------
    Private Sub CsvCipherForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim x, y As Integer

        'コントロールを中央へ
        x = SystemInformation.WorkingArea.Width     'デスクトップの幅
        y = SystemInformation.WorkingArea.Height    'デスクトップの高さ
        With Me
            ' Centres within the desktop working area: with a 1920-pixel-wide area and a
            ' 600-pixel-wide form, x is (1920 - 600) / 2 = 660.
            .Location = New System.Drawing.Point(d.atCInt((x - Me.Width) / 2), d.atCInt((y - Me.Height) / 2)) '画面中央にする

            'フォーム初期設定
            If (WindowTitle <> "") Then Me.Text = WindowTitle Else Me.Text = "CSV 暗号化 復号化   "
            Me.KeyPreview = True      'キープレビュー許可

            'キー初期化
            FileNameTextBox.Text = _initialFilePath
            PasswordTextBox.Text = ""
            StatusBarLabel.Text = ""

            DecryptRadio.Checked = True
        End With

    End Sub

    Private Sub RunButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunButton.Click
        Dim ret As Integer
        ret = f実行()
    End Sub

    Private Sub FileNameTextBox_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FileNameTextBox.DragDrop
        '先頭のファイル名のみ使う
        FileNameTextBox.Text = e.Data.GetData(DataFormats.FileDrop)(0)
    End Sub

    Private Sub FileNameTextBox_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FileNameTextBox.DragEnter
        'ドラッグ中の効果を設定
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy Else e.Effect = DragDropEffects.None
    End Sub


    ''' <summary>
    ''' Returns 1 after writing the output; when the file name or password is blank it shows an
    ''' error and exits with the Integer default of 0.
    ''' </summary>
    Private Function f実行() As Integer
        Dim scFileName As String = FileNameTextBox.Text.Trim
        Dim scFileCip As String = ""
        Dim PassWord As String = PasswordTextBox.Text.Trim
        Dim cipMoje As String = ""
        Dim decString As String = ""

        ' The same value and flag are passed unchanged to whichever cipher call runs.
        Dim リテラルの整数値 As Integer = 5003
        Dim flag As Boolean = False

        Dim フォルダ名 As String

        Dim ファイル名 As String
        Dim ファイル拡張子 As String


        'チェック
        If scFileName = "" Then
            MessageBox.Show("ファイルを指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If
        If PassWord = "" Then
            MessageBox.Show("パスワードを入力して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        フォルダ名 = Path.GetDirectoryName(Path.GetFullPath(scFileName))

        ファイル名 = Path.GetFileNameWithoutExtension(scFileName)
        ファイル拡張子 = Path.GetExtension(scFileName)


        '暗号化
        StatusBarLabel.Text = "変換中。。 しばらくお待ちください。"
        ' Refresh forces the label to paint before the read and conversion block the UI thread.
        StatusBarLabel.Refresh()

        scFileCip = f.ReadSjisText(scFileName, "shift_jis")

        Dim wFileName As String

        If (DecryptRadio.Checked) Then
            decString = c暗号.DecryptLines(scFileCip, PassWord, リテラルの整数値, flag)
            ' The suffix goes before the extension, so C:\w\data.csv becomes
            ' C:\w\data_Decoding.csv, or data_Cipher.csv when encrypting.
            wFileName = フォルダ名 + "\" + ファイル名 + "_Decoding" + ファイル拡張子
        Else
            decString = c暗号.EncryptLines(scFileCip, PassWord, リテラルの整数値, flag)
            wFileName = フォルダ名 + "\" + ファイル名 + "_Cipher" + ファイル拡張子
        End If

        ' ArchiveFile is given the output path and 10 before the new text is written to that path.
        f.ArchiveFile(wFileName, 10)
        f.WriteLogWithRetry(wFileName, decString, True, "shift_jis")

        StatusBarLabel.Text = ""

        MessageBox.Show("変換終了" + vbCrLf + vbCrLf + vbCrLf + "出力ファイル名=" + wFileName, "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Return 1
    End Function

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click
        Me.Close() 'フォームを終了する:
    End Sub


End Class
