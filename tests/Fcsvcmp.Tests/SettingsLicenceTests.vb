''' <summary>
''' The settings screen FrmCSV設定ODBC opened from CompareForm, and the licence check Sub Main runs.
''' </summary>
Public Class SettingsLicenceTests

    ''' <summary>
    ''' Each test instance gets a new uniquely named folder, so files written by different tests
    ''' never collide.
    ''' </summary>
    Private ReadOnly _Dir As String = NewTempDir()

    <Fact>
    Public Sub 設定は表示され保存され次の比較で使われる()
        ' The third field has a comma inside quotes. Split on every comma, the data line has four
        ' pieces, so the screen reports 4 columns. With the CSV type switched on, the quoted field
        ' stays whole, which gives the 3 columns checked below.
        Dim p = WriteCsv(_Dir, "a.csv", "コード,品名,備考", "1,りんご,""青森産, 赤""")
        Try
            Using f As New CompareForm With {.SQLText = p}
                f.Show()
                ' Loading the left file first gives the settings screen the row and column counts
                ' it shows.
                f.btn読込L.PerformClick()
                Dim Shown As String = ""
                Dim Offset As Drawing.Size
                Dim s = OpenSettings(f, Sub(x)
                                            ' How far the screen is from the middle of the working area (it is centred through atCInt).
                                            Offset = New Drawing.Size(x.Left - (SystemInformation.WorkingArea.Width - x.Width) \ 2, x.Top - (SystemInformation.WorkingArea.Height - x.Height) \ 2)
                                            ' These values are read before any edit, so the
                                            ' assertion sees what the screen opened with.
                                            Shown = x.txt閾値.Text & "|" & x.chkCSVType.Checked & "|" & x.lbl左行数.Text & "|" & x.lbl左列数.Text
                                            x.txt閾値.Text = "80"
                                            x.chkCSVType.Checked = True
                                            x.btn設定保存.PerformClick()
                                        End Sub)
                ' The screen opened with threshold 70, CSV type off, 1 row and 4 columns.
                Assert.Equal("70|False|1|4", Shown)
                ' Halving an odd difference with integer division can leave the screen one pixel
                ' off the exact middle, so one pixel is allowed on each axis.
                Assert.True(Math.Abs(Offset.Width) <= 1 AndAlso Math.Abs(Offset.Height) <= 1, Offset.ToString())
            End Using
            ' A new form has to read the saved settings back, which shows they persisted beyond
            ' the first form.
            Using f As New CompareForm With {.SQLText = p}
                f.Show()
                f.btn読込L.PerformClick()
                ' The screen's 80 is held as the fraction 0.8, compared to three decimal places.
                Assert.Equal(0.8, f.CSVGDV.閾値, 3)
                Assert.Equal("青森産, 赤", f.dgvL(2, 0).Value)
                Assert.Equal(3, f.dgvL.ColumnCount)
            End Using
        Finally
            ' The other tests expect the default settings.
            Dim g As New ClsCSV比較ODBC(New DataGridView, New DataGridView) With {.閾値 = 0.7, .CSVType = 0}
            ' This fresh object's settings, with threshold 0.7 and CSV type 0, are written over
            ' the ones saved above.
            g.初期設定書込()
        End Try
    End Sub

    <Fact>
    Public Sub 区切文字タブは保存され次の起動でタブのファイルを列に分ける()
        ' Neither line contains a comma, so only a tab separator can produce the two columns
        ' asserted below.
        Dim p = WriteCsv(_Dir, "a.tsv", "コード" & vbTab & "品名", "1" & vbTab & "りんご")
        Try
            Using f As New CompareForm
                f.Show()
                OpenSettings(f, Sub(s)
                                    s.Cmb区切文字.SelectedIndex = 1
                                    s.btn設定保存.PerformClick()
                                End Sub)
            End Using
            ' A second form reads the saved settings anew and must pick up the tab separator.
            Using f As New CompareForm With {.SQLText = p}
                f.Show()
                f.btn読込L.PerformClick()
                Assert.Equal(2, f.dgvL.ColumnCount)
                Assert.Equal("りんご", f.dgvL(1, 0).Value)
            End Using
        Finally
            Dim g As New ClsCSV比較ODBC(New DataGridView, New DataGridView) With {.区切文字 = ","}
            g.初期設定書込()
        End Try
    End Sub

    <Fact>
    Public Sub 比較最大列数を増やすとその列数のファイルをすぐ比較できる()
        ' The row holds 550 numbered fields, used as both the header and the only data line.
        Dim Row = String.Join(",", Enumerable.Range(0, 550))
        Dim p = WriteCsv(_Dir, "w.csv", Row, Row)
        Try
            ' Both sides load the same file, so the comparison can only report zero differences.
            Using f As New CompareForm With {.SQLText = p, .CSVExt = p}
                f.Show()
                OpenSettings(f, Sub(s)
                                    ' 600 is above the file's 550 columns, and the comparison runs
                                    ' without reopening CompareForm.
                                    s.txt比較最大列数.Text = "600"
                                    s.btn設定保存.PerformClick()
                                End Sub)
                f.btn読込L.PerformClick()
                f.btn読込R.PerformClick()
                f.btn比較.PerformClick()
                Assert.Equal("部分一致=0  左のみ=0  右のみ=0  左行数=1  右行数=1", f.lbl結果.Text)
                Assert.Equal(700, New ClsCSV比較ODBC(New DataGridView, New DataGridView, 700).比較最大列数) ' a given maximum beats the saved one
            End Using
        Finally
            Dim g As New ClsCSV比較ODBC(New DataGridView, New DataGridView) With {.比較最大列数 = 500}
            g.初期設定書込()
        End Try
    End Sub

    <Fact>
    Public Sub 起動時のライセンス確認は未登録を示し解除キー画面は断れば再表示しない()
        Dim Dialogs As Integer = 0
        ' This starts True, so the assertion fails if the dialog callback never ran.
        Dim HiddenShown As Boolean = True
        Dim Cancel = Sub(r As FrmReleasekey3)
                         Dialogs += 1
                         ' This is True only when p青い鳥 is non-empty and some control on the dialog
                         ' shows it within its text.
                         HiddenShown = r.p青い鳥 <> "" AndAlso AllControls(r).Any(Function(c) c.Text.Contains(r.p青い鳥))
                         r.btnキャンセル.PerformClick()
                     End Sub
        ' The answer is registered before the call, because ライセンス確認 shows the dialog modally and
        ' only the timer can close it.
        OnForm(Of FrmReleasekey3)(Cancel)
        ModCSV比較_Main.ライセンス確認()
        Assert.Equal(1, Dialogs)
        Assert.False(HiddenShown)
        Assert.Equal(Mod_Releasekey3.cReleasekey3_認証_超過, ModCSV比較_Main.gAuthLevel)
        Assert.NotNull(ModCSV比較_Main.gAtReg)

        ' Dialogs stays at 1, so after a refusal the dialog does not come up a second time.
        ModCSV比較_Main.ライセンス確認()
        Assert.Equal(1, Dialogs)

        Using f As New CompareForm
            f.Show()
            Dim Auth As String = ""
            OpenSettings(f, Sub(s)
                                Auth = s.Txt認証.Text
                                s.btnキャンセル.PerformClick()
                            End Sub)
            Assert.Equal("未定-9", Auth)
        End Using

        ' A made-up key is refused and the state stays as it was.
        OnForm(Of FrmReleasekey3)(Sub(r)
                                      r.txt氏名.Text = "山田 太郎"
                                      r.txt解除.Text = "0123-4567-89AB"
                                      ' The message box raised by the refused key has to be
                                      ' answered from here, since the click blocks inside that
                                      ' box's modal loop.
                                      AnswerMessageBox(DialogResult.OK)
                                      r.btn登録.PerformClick()
                                  End Sub)
        ' No timer is waiting to answer a dialog, so this call can only return if it shows none.
        ' It returns False.
        Assert.False(Releasekey3_解除キー登録画面表示("", ""))
        ModCSV比較_Main.ライセンス確認()
        ' After the refused key, the level is still the one set by the cancelled first check.
        Assert.Equal(Mod_Releasekey3.cReleasekey3_認証_超過, ModCSV比較_Main.gAuthLevel)
    End Sub

End Class
