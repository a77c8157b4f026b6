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

    ''' <summary>
    ''' The CSV import (OdbcImportForm) after the CSV export (ExportForm2) with the defaults of both screens: the export writes Shift_JIS and the import reads
    ''' Encoding.Default, which is Shift_JIS only under the ja_JP.SJIS locale that run.sh sets, as on a Japanese
    ''' Windows.
    ''' </summary>
    <Fact>
    Public Sub 日本語の表を既定のままCSVにExportし別の表にInportすると同じ行になる()
        AppGlobals.MainIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_initial.xml"))
        File.WriteAllBytes(Path.Combine(_Dir, "csv.mdb"), {}) ' the Access driver opens only an existing file
        Using cn As New Data.Odbc.OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & Path.Combine(_Dir, "csv.mdb") & ";")
            cn.Open()
            For Each Stmt In {"create table 商品 (コード integer, 品名 varchar(20))", "create table 商品2 (コード integer, 品名 varchar(20))",
                             "insert into 商品 values (1, 'りんご')", "insert into 商品 values (2, 'みかん 愛媛')", "insert into 商品 values (3, 'ぶどう')"}
                Exec(cn, Stmt)
            Next
            Dim Csv As String
            Using x As New ExportForm2 With {._connection = cn, ._sqlText = "select * from 商品 order by コード", ._outFileName = Path.Combine(_Dir, "商品.csv")}
                x.Show()
                Application.DoEvents()
                x.OutputButton.PerformClick()
                Csv = x.OutFileTextBox.Text
            End Using
            Using m As New OdbcImportForm With {._connection = cn, ._lastDirectory = "select * from 商品2"}
                m.Show()
                Application.DoEvents()
                m.TxtInFileName.Text = Csv
                AnswerMessageBox(DialogResult.Yes)
                m.LoadButton.PerformClick()
            End Using
            Assert.Equal({"1|りんご", "2|みかん 愛媛", "3|ぶどう"}, ReadRows(cn, "select コード, 品名 from 商品2 order by コード"))
        End Using
    End Sub

    <Fact>
    Public Sub Inportは前ゼロ欄の桁数まで項目を0で埋める()
        AppGlobals.MainIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_initial.xml"))
        File.WriteAllBytes(Path.Combine(_Dir, "pad.mdb"), {})
        Using cn As New Data.Odbc.OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & Path.Combine(_Dir, "pad.mdb") & ";")
            cn.Open()
            Exec(cn, "create table 伝票 (番号 varchar(10), 品名 varchar(20))")
            File.WriteAllText(Path.Combine(_Dir, "伝票.csv"), "番号,品名" & vbCrLf & "7,りんご" & vbCrLf, Sjis)
            Using m As New OdbcImportForm With {._connection = cn, ._lastDirectory = "select * from 伝票"}
                m.Show()
                Application.DoEvents()
                m.TxtInFileName.Text = Path.Combine(_Dir, "伝票.csv")
                m.Dgv(2, 0).Value = "3" ' 前ゼロ of 番号
                AnswerMessageBox(DialogResult.Yes)
                m.LoadButton.PerformClick()
            End Using
            Assert.Equal({"007|りんご"}, ReadRows(cn, "select * from 伝票"))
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

    ''' <summary>
    ''' 連続Inport on the form as MainForm2 opens it, after 「Inport」 saved its smaller size under the same
    ''' registry key: two CSV files of the read folder fill their tables, text columns quoted, and 「Log 表示」 shows
    ''' the result list in the editor window.
    ''' </summary>
    <Fact>
    Public Sub 連続InportはフォルダのCSVを各テーブルに読み込みLog表示で結果一覧を出す()
        AppGlobals.MainIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_initial.xml"))
        File.WriteAllBytes(Path.Combine(_Dir, "continuous_import.mdb"), {})
        File.WriteAllText(Path.Combine(_Dir, "商品.csv"), "コード,品名,数量" & vbCrLf & "K1,かき,4" & vbCrLf & "K2,なし,2" & vbCrLf, Sjis)
        File.WriteAllText(Path.Combine(_Dir, "仕入.csv"), "コード,名称" & vbCrLf & "S1,りんご箱" & vbCrLf, Sjis)
        Using cn As New Data.Odbc.OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & Path.Combine(_Dir, "continuous_import.mdb") & ";")
            cn.Open()
            For Each Stmt In {"create table 商品 (コード varchar(10), 品名 varchar(20), 数量 integer)", "create table 仕入 (コード varchar(10), 名称 varchar(20))"}
                Exec(cn, Stmt)
            Next
            Dim Log As String = ""
            Using f As New ContinuousImportForm With {._currentFolder = "インスポート", ._odbcConnection = cn}
                AppGlobals.Registry.AtRegistrySet(f._appName, "InPort", "FmHeight", "300")
                f.Show()
                Application.DoEvents()
                Assert.True(f.btn読込.Bottom <= f.ClientSize.Height, "the buttons show")
                f._txtInFileName.Text = _Dir
                f._txtTableName.Text = "商品" & vbLf & "仕入" ' typed lines end with LF under Mono
                AnswerMessageBox(DialogResult.Yes, Sub(t) AnswerMessageBox(DialogResult.OK)) ' 「作業 正常終了！」
                f.btn読込.PerformClick()
                OnForm(Of SqlEditorDialog)(Sub(d)
                                               Log = d.ContentBox.Text
                                               d.Close()
                                           End Sub)
                f.btnLog表示.PerformClick()
                AnswerMessageBox(DialogResult.Yes)
                f.Close()
            End Using
            Assert.Equal({"K1|かき|4", "K2|なし|2"}, ReadRows(cn, "select * from 商品 order by コード"))
            Assert.Equal({"S1|りんご箱"}, ReadRows(cn, "select * from 仕入"))
            Assert.Contains("成功  件数=2", Log)
            Assert.Contains("成功  件数=1", Log)
        End Using
    End Sub

    <Fact>
    Public Sub 連続InportはSP暗号のCSVも一覧の各テーブルに読み込む()
        AppGlobals.MainIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_initial.xml"))
        File.WriteAllBytes(Path.Combine(_Dir, "encrypted_import.mdb"), {})
        For Each Csv In {({"商品", "コード,品名" & vbCrLf & "K1,かき" & vbCrLf}), ({"仕入", "コード,名称" & vbCrLf & "S1,りんご箱" & vbCrLf})}
            File.WriteAllText(Path.Combine(_Dir, "plain.csv"), Csv(1), Sjis)
            Assert.True(New FileCipher(2).ConvertFile(Path.Combine(_Dir, "plain.csv"), Path.Combine(_Dir, Csv(0) & ".Fgz"), "pw", True, "", Nothing, True, True) >= 0)
        Next
        Using cn As New Data.Odbc.OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & Path.Combine(_Dir, "encrypted_import.mdb") & ";")
            cn.Open()
            Exec(cn, "create table 商品 (コード varchar(10), 品名 varchar(20))")
            Exec(cn, "create table 仕入 (コード varchar(10), 名称 varchar(20))")
            Using f As New ContinuousImportForm With {._currentFolder = "インスポート", ._odbcConnection = cn}
                f.Show()
                Application.DoEvents()
                f._txtInFileName.Text = _Dir
                f._txtTableName.Text = "商品" & vbLf & "仕入"
                f.Cmb暗号化.SelectedIndex = 2
                f._txtPassWord.Text = "pw"
                AnswerMessageBox(DialogResult.Yes, Sub(t) AnswerMessageBox(DialogResult.OK)) ' 「作業 正常終了！」
                f.btn読込.PerformClick()
                AnswerMessageBox(DialogResult.Yes)
                f.Close()
            End Using
            Assert.Equal({"K1|かき"}, ReadRows(cn, "select * from 商品"))
            Assert.Equal({"S1|りんご箱"}, ReadRows(cn, "select * from 仕入"))
        End Using
    End Sub

    ''' <summary>
    ''' 連続エクスポート as MainForm2 opens it: a list typed on two lines (LF under Mono) gives one CSV per line in the output folder.
    ''' </summary>
    <Fact>
    Public Sub 連続Exportは一覧の各行を出力フォルダのCSVに書く()
        AppGlobals.MainIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_initial.xml"))
        File.WriteAllBytes(Path.Combine(_Dir, "continuous_export.mdb"), {})
        Using cn As New Data.Odbc.OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & Path.Combine(_Dir, "continuous_export.mdb") & ";")
            cn.Open()
            Exec(cn, "create table 商品 (コード integer, 品名 varchar(20))")
            Exec(cn, "insert into 商品 values (1, 'りんご')")
            Using f As New ExportForm With {._formTitle = "連続エクスポート", ._odbcConnection = cn, ._outputFolder = _Dir}
                f.Show()
                Application.DoEvents()
                f.CsvRadioButton.Checked = True
                ' 参照 with the output box empty opens the file dialog (cancelled here); 出力先 opens the output folder.
                f.OutputFileTextBox.Text = ""
                OnForm(Function(d) d IsNot f, Sub(d) d.DialogResult = DialogResult.Cancel)
                f.BrowseButton.PerformClick()
                f.OutputFileTextBox.Text = _Dir
                Dim From = OpenLogLength()
                f.OutputFolderButton.PerformClick()
                Assert.Contains(_Dir, OpenedSince(From, _Dir))
                ' A SELECT line is run as a whole, commas and all, into the file named after its table.
                f.SqlTextBox.Text = "商品" & vbLf & "商品,商品2" & vbLf & "select コード * 10, 品名 from 商品"
                AnswerMessageBox(DialogResult.OK, Sub(t) If Not t.Contains("終了") Then AnswerMessageBox(DialogResult.OK)) ' 「作業 正常終了！」
                f.ExportButton.PerformClick()
            End Using
        End Using
        Assert.Contains("10", File.ReadAllText(Path.Combine(_Dir, "商品.csv"), Sjis))
        Assert.Contains("りんご", File.ReadAllText(Path.Combine(_Dir, "商品.csv"), Sjis))
        Assert.Contains("りんご", File.ReadAllText(Path.Combine(_Dir, "商品2.csv"), Sjis))
    End Sub

    ''' <summary>
    ''' 印刷設定 as TablePrinter opens it: Down and Return in the paper-size box, as the window system hands them to
    ''' Mono's ComboBox, then OK; the next TablePrinter (MainForm's Load builds one) starts on that paper.
    ''' </summary>
    <Fact>
    Public Sub 印刷設定でキーで選んだ用紙サイズが保存され次のTablePrinterが起動する()
        OnForm(Of PrintSettingsForm)(
            Sub(s)
                For Each Msg In {({&H100, Keys.Down}), ({&H101, Keys.Down}), ({&H100, Keys.Return}), ({&H102, 13}), ({&H101, Keys.Return})}
                    SendWindowMessage(s.PaperSizeComboBox, Msg(0), Msg(1), 0)
                Next
                Assert.Equal("A3", s.PaperSizeComboBox.Text)
                AnswerMessageBox(DialogResult.Yes) ' 「閉じますか?」
                s.OkButton.PerformClick()
            End Sub)
        Call New TablePrinter().RunOptionsDialog()
        Assert.Equal("A3", New TablePrinter().PaperName)
    End Sub

End Class
