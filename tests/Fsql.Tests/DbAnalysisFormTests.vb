Imports System.Data.Odbc

''' <summary>
''' DbAnalysisForm (DB解析 SQL文作成) on DB 8 (M), pointed at an Access stand-in database (stubs/odbc).
''' </summary>
Public Class DbAnalysisFormTests

    ''' <summary>
    ''' DB 8 is an Access stand-in database holding 商品 (りんご, みかん).
    ''' </summary>
    Private Shared Sub SetUpDb8()
        ' A separate folder for each call, so tests that call SetUpDb8 do not share a database.
        Dim dir = Path.Combine(Path.GetTempPath(), "fsql_dba_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' The connection string is built by hand here, not with ClsAtODBC's builder.
        Dim cs = "Driver={Microsoft Access Driver (*.mdb)};DBQ=" & Path.Combine(dir, "master.mdb") & ";"
        File.WriteAllBytes(Path.Combine(dir, "master.mdb"), {}) ' the Access driver opens only an existing file
        ' The fixture connection is closed before the form runs, so the form reads the data
        ' through its own connection.
        Using cn As New OdbcConnection(cs)
            cn.Open()
            For Each q In {"CREATE TABLE 商品 (コード INTEGER PRIMARY KEY, 品名 VARCHAR(20))",
                             "INSERT INTO 商品 VALUES (1, 'りんご')", "INSERT INTO 商品 VALUES (2, 'みかん')"}
                Using cmd As New OdbcCommand(q, cn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' SqlMacroRunner copies the Master/Work databases shipped beside the program; where a run has
        ' none, empty stand-in databases take their place.
        For Each org In {"SQLExeMaster_org.mdb", "SQLExeWork_org.mdb"}
            Dim p = Path.Combine(Application.StartupPath, org)
            ' Written only when absent, so existing files next to the program are never
            ' overwritten.
            If Not File.Exists(p) Then File.WriteAllBytes(p, {})
        Next
        ' A new SqlMacroRunner each call, so slot 8 from an earlier test does not carry over.
        AppGlobals.PathSettings = New SqlMacroRunner
        ' The form's "M" choice resolves to this slot 8.
        AppGlobals.PathSettings.SetConnectionString(8, cs)
    End Sub

    <Fact>
    Public Sub DB8のテーブル一覧から選んだテーブルの列とデータを表示する()
        SetUpDb8()
        Using f As New DbAnalysisForm
            f.Show()
            ' "M" selects DB 8, which SetUpDb8 just pointed at the fresh database.
            f.DbNumberComboBox.Text = "M"
            Dim listed As String = Nothing
            ' The table list dialog is modal: pick 商品 while it is shown.
            OnForm(Of TableSelectDialog)(
                Sub(d)
                    ' The list text is captured while the dialog is still shown, before the pick
                    ' closes it.
                    listed = d.ListText
                    ' The row is found by the text of its first cell, not by position.
                    d.ListGrid.CurrentCell = d.ListGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "商品").Cells(0)
                    d.SelectButton.PerformClick()
                End Sub)
            ' The click opens the modal table list. The handler registered above must exist before
            ' this call, or the dialog would block.
            f.TableListButton.PerformClick()

            ' The list holds one "name,type" line per table.
            Assert.Contains("商品,TABLE", listed)
            Assert.Equal("商品", f.TableNameTextBox.Text)
            Dim cols = f.ColumnGridView.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToList()
            Assert.Equal({"コード", "品名"}, cols.Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
            ' "○" in the fifth column marks the primary key column コード.
            Assert.Equal("○", CStr(cols(0).Cells(4).Value))
            Dim data = f.DataGridView.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToList()
            Assert.Equal({"りんご", "みかん"}, data.Select(Function(r) CStr(r.Cells(1).Value)).ToArray())
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub データ参照の列見出しを右クリックすると絞り込み画面が開き選んだ値の行だけが残る()
        SetUpDb8()
        Using f As New DbAnalysisForm
            f.Show()
            f.DbNumberComboBox.Text = "M"
            OnForm(Of TableSelectDialog)(
                Sub(d)
                    d.ListGrid.CurrentCell = d.ListGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "商品").Cells(0)
                    d.SelectButton.PerformClick()
                End Sub)
            f.TableListButton.PerformClick()
            ModCSV比較_Main.gAtReg = AppGlobals.Registry   ' as Sub Main sets it for 001's filter screen
            Dim Values As String() = Nothing
            ' Collects the values the filter lists in its first column, then keeps みかん.
            OnForm(Of FrmAtGuridFilterB)(
                Sub(g)
                    Values = g.FilterGuridView.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
                    g.FilterGuridView.CurrentCell = g.FilterGuridView.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "みかん").Cells(0)
                    g.btnOK.PerformClick()
                End Sub)
            ' The right-click on the 品名 header is what opens the filter dialog.
            RightClickHeader(f.DataGridView, 1) ' 品名

            ' The values come back sorted, with みかん before りんご.
            Assert.Equal({"みかん", "りんご"}, Values)
            ' Filtered-out rows are hidden, not removed, so only visible rows are counted.
            Assert.Equal({"みかん"}, f.DataGridView.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible AndAlso Not r.IsNewRow).
                                     Select(Function(r) CStr(r.Cells(1).Value)).ToArray())
            ' The status bar reports the count of rows left after filtering.
            Assert.Equal("絞り込み処理終了  件数=1", f.StatusBarLabel.Text)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub 空のセルがある列でも絞り込みの消すと残すは選んだ値で行を分ける()
        SetUpDb8()
        Using cn As New OdbcConnection(AppGlobals.PathSettings.GetConnectionString(8))
            cn.Open()
            ' Row 3 has a NULL name, so the filter must place an empty cell on one side or the
            ' other.
            Exec(cn, "INSERT INTO 商品 VALUES (3, NULL)")
        End Using
        Using f As New DbAnalysisForm
            f.Show()
            f.DbNumberComboBox.Text = "M"
            OnForm(Of TableSelectDialog)(Sub(d)
                                             d.ListGrid.CurrentCell = d.ListGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "商品").Cells(0)
                                             d.SelectButton.PerformClick()
                                         End Sub)
            f.TableListButton.PerformClick()
            ModCSV比較_Main.gAtReg = AppGlobals.Registry
            ' A lambda, so each call reads the grid's current visibility.
            Dim Visible = Function() f.DataGridView.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible AndAlso Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
            ' Each pick is "mode|value|expected visible codes". Removing りんご leaves 2 and 3, so
            ' the NULL row survives. Keeping みかん leaves 2.
            For Each Pick In {"消す|りんご|2,3", "残す|みかん|2"}
                Dim p = Pick.Split("|"c)
                OnForm(Of FrmAtGuridFilterB)(Sub(g)
                                                 ' The mode is chosen by the combo box text, before
                                                 ' the value is picked.
                                                 g.ComSel.Text = p(0)
                                                 g.FilterGuridView.CurrentCell = g.FilterGuridView.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = p(1)).Cells(0)
                                                 g.btnOK.PerformClick()
                                             End Sub)
                RightClickHeader(f.DataGridView, 1) ' 品名
                Assert.Equal(p(2), String.Join(",", Visible()))
            Next
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SQL文実行はSELECTの行と件数を一覧に出しUPDATEを断り表の行は残る()
        SetUpDb8()
        Using f As New DbAnalysisForm
            f.Show()
            f.DbNumberComboBox.Text = "M"
            ' Done and Refused receive the text of the completion box and of the refusal box.
            Dim Done As String = "", Refused As String = ""
            Dim Listed As String() = Nothing
            ' Kept so the test can check after return that the form was disposed.
            Dim Runner As SqlMaintenanceForm = Nothing
            OnForm(Of SqlMaintenanceForm)(
                Sub(r)
                    Runner = r
                    r.FileNameTextBox.Text = "select.sql"
                    r.SqlTextBox.Text = "select コード, 品名 from 商品 order by コード"
                    ' The completion box is answered OK and its text kept in Done.
                    AnswerMessageBox(DialogResult.OK, Sub(t) Done = t)
                    r.ExecuteButton.PerformClick()
                    ' The list is captured before the second statement adds more lines.
                    Listed = r.ResultListBox.Items.Cast(Of Object)().Select(Function(i) CStr(i)).ToArray()
                    r.SqlTextBox.Text = "update 商品 set 品名 = 'x' where コード = 1"
                    ' The refusal box's text goes to Refused. The nested answer covers the box
                    ' that follows it.
                    AnswerMessageBox(DialogResult.OK, Sub(t)
                                                          Refused = t
                                                          AnswerMessageBox(DialogResult.OK) ' 「失敗」
                                                      End Sub)
                    r.ExecuteButton.PerformClick()
                    ' Registered before Close, so the closing question is answered Yes while Close
                    ' runs.
                    AnswerMessageBox(DialogResult.Yes)
                    r.Close()
                End Sub)
            ' The menu item opens SqlMaintenanceForm, and the handler above drives it while it is
            ' shown.
            f.RunSqlMenuItem.PerformClick()
            Assert.True(Runner.IsDisposed) ' left undisposed it owned the closing question's message box, and its finaliser at exit ended the process
            ' SkipWhile drops any lines before the header, leaving the header and both data rows.
            Assert.Equal({"コード,品名", "1,りんご", "2,みかん"}, Listed.SkipWhile(Function(l) l <> "コード,品名").Take(3).ToArray())
            ' The final line reports success with the 2 selected rows.
            Assert.Equal("SQL文連続実行完了  成功  件数=2", Listed.Last())
            Assert.Contains("件数=2", Done)
            Assert.Contains("SELECT文以外は実行できません。", Refused)
            ' Row 1 still reads りんご, so the refused UPDATE changed nothing.
            Using cmd As New OdbcCommand("SELECT 品名 FROM 商品 WHERE コード = 1", AppGlobals.PathSettings.GetConnection(8))
                Assert.Equal("りんご", CStr(cmd.ExecuteScalar()))
            End Using
            f.Close()
        End Using
    End Sub

End Class
