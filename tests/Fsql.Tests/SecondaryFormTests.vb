Imports System.Text

''' <summary>
''' Rules of Fsql's secondary forms that their callers rely on, run through the real forms under Xvfb.
''' </summary>
Public Class SecondaryFormTests

    Private Shared ReadOnly Sjis As Encoding = Encoding.GetEncoding("shift_jis")
    Private ReadOnly _Dir As String = NewTempDir()

    <Fact>
    Public Sub CSV暗号化したファイルは同じパスワードの復号化で元に戻る()
        Dim Src = Path.Combine(_Dir, "一覧.csv")
        Dim Text = "コード,名称" & vbCrLf & "1,りんご" & vbCrLf & "2,""みかん, 愛媛""" & vbCrLf
        File.WriteAllText(Src, Text, Sjis)

        Using f As New CsvCipherForm
            f.Show()
            Application.DoEvents()
            f.FileNameTextBox.Text = Src
            f.PasswordTextBox.Text = "pass1"
            f.EncryptRadio.Checked = True
            AnswerMessageBox(DialogResult.OK)
            f.RunButton.PerformClick()

            Dim Cip = Path.Combine(_Dir, "一覧_Cipher.csv")
            Dim CipText = File.ReadAllText(Cip, Sjis)
            Assert.DoesNotContain("りんご", CipText)
            Assert.NotEqual(Text, CipText)

            f.FileNameTextBox.Text = Cip
            f.DecryptRadio.Checked = True
            AnswerMessageBox(DialogResult.OK)
            f.RunButton.PerformClick()

            Assert.Equal(Text, File.ReadAllText(Path.Combine(_Dir, "一覧_Cipher_Decoding.csv"), Sjis))
        End Using
    End Sub

    <Fact>
    Public Sub 連続InportのFileList作成は読込フォルダのCSV名を一覧にする()
        For Each n In {"受注.csv", "得意先.CSV", "メモ.txt", "商品.XLS"}
            File.WriteAllText(Path.Combine(_Dir, n), "a" & vbCrLf, Sjis)
        Next

        Dim f As New ContinuousImportForm
        f.Show()
        Application.DoEvents()
        f._txtInFileName.Text = _Dir
        f.RdBCSV.Checked = True
        f.btnFileList作成.PerformClick()
        Assert.Equal("受注" & vbCrLf & "得意先" & vbCrLf, f._txtTableName.Text)

        f.RdBXLS.Checked = True
        f.btnFileList作成.PerformClick()
        Assert.Equal("商品" & vbCrLf, f._txtTableName.Text)

        AnswerMessageBox(DialogResult.Yes)
        f.Close()
    End Sub

End Class
