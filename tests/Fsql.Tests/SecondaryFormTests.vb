Imports System.Text

''' <summary>
''' Rules of Fsql's secondary forms that their callers rely on, run through the real forms under Xvfb.
''' </summary>
Public Class SecondaryFormTests

    Private Shared ReadOnly Sjis As Encoding = Encoding.GetEncoding("shift_jis")
    Private ReadOnly _Dir As String = NewDir()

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
            AnswerMessageBox()
            f.RunButton.PerformClick()

            Dim Cip = Path.Combine(_Dir, "一覧_Cipher.csv")
            Dim CipText = File.ReadAllText(Cip, Sjis)
            Assert.DoesNotContain("りんご", CipText)
            Assert.NotEqual(Text, CipText)

            f.FileNameTextBox.Text = Cip
            f.DecryptRadio.Checked = True
            AnswerMessageBox()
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

    ''' <summary>Answers the next message box (from a timer that ticks inside its modal loop).</summary>
    Private Shared Sub AnswerMessageBox(Optional pAnswer As DialogResult = DialogResult.OK)
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick,
            Sub()
                Dim m = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm")
                If m Is Nothing Then Exit Sub
                tm.Stop()
                tm.Dispose()
                Dim b = AllControls(m).OfType(Of Button)().FirstOrDefault(Function(x) x.DialogResult = pAnswer)
                If b IsNot Nothing Then b.PerformClick() Else m.DialogResult = pAnswer
            End Sub
        tm.Start()
    End Sub

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Private Shared Function NewDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "fsql_sec_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

End Class
