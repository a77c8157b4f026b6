Imports System.Data.Odbc

''' <summary>
''' The full menu's tools, opened as a user opens them from MainForm's 設定 編集 menu: 汎用テーブル編集
''' (MasterEditForm on ST902 of DB 8) and メンテナンス用SQL実行 (SqlMaintenanceForm).
''' Both are full-edition menus: each test begins behind the licence check (the full-edition state set here).
''' </summary>
Public Class MaintenanceToolsTests

    Private ReadOnly _Dir As String = Path.Combine(Path.GetTempPath(), "fsql_tools_" & Guid.NewGuid().ToString("N"))
    Private Const AccessDriver As String = "Driver={Microsoft Access Driver (*.mdb)};DBQ="

    ''' <summary>
    ''' As Sub Main leaves it for the full edition with the simple menu off: the work folder, DB 8 and DB 9 on copies
    ''' of the shipped databases, opened.
    ''' </summary>
    Private Sub SetUpFullEdition()
        Directory.CreateDirectory(_Dir)
        AppGlobals.PathSettings = New SqlMacroRunner()
        AppGlobals.AppIni = New ClsAtINIFileIO(Path.Combine(_Dir, "Fsql_iniApp.xml"))
        AppGlobals.PathSettings.ComWorkFolder = _Dir
        For Each Db In {8, 9}
            Dim Mdb = Path.Combine(_Dir, "db" & Db & ".mdb")
            File.Copy(Path.Combine(Application.StartupPath, If(Db = 8, "SQLExeMaster_org.mdb", "SQLExeWork_org.mdb")), Mdb)
            AppGlobals.PathSettings.SetConnectionString(Db, AccessDriver & Mdb & ";")
            AppGlobals.PathSettings.OpenDb(Db, 0, False)
        Next
        ImportHelpers.EnableFlag = False
        AppGlobals.IsKeyValid = True
        AppGlobals.SimpleMenu = False
    End Sub

    Private Shared Function GridRows(pGrid As DataGridView, ParamArray pCols As Integer()) As String()
        Return pGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join(",", pCols.Select(Function(c) CStr(r.Cells(c).Value)))).ToArray()
    End Function

    ''' <summary>Drops pFile onto pBox as the desktop does (the box's DragDrop handler runs).</summary>
    Private Shared Sub Drop(pBox As Control, pFile As String)
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(pBox, {New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {pFile}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
    End Sub

    Private Sub OnMainMenu(pItem As Func(Of MainForm, ToolStripMenuItem))
        Using f As New MainForm
            f.Show()
            Pump()
            pItem(f).PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub 汎用テーブル編集は使用目的の一覧から行を読み桁数と文字種を守って保存しキャンセルで閉じる()
        SetUpFullEdition()
        ' A purpose 地域 (code AREA): three-digit numeric codes (ST902_Y04 "3_1" of its row under ST999), two rows.
        Using cn As New OdbcConnection(AppGlobals.PathSettings.GetConnectionString(8)), cmd As New OdbcCommand("", cn)
            cn.Open()
            For Each v In {"ST999,AREA,地域,3_1", "AREA,001,札幌,", "AREA,002,仙台,"}
                Dim a = v.Split(","c)
                cmd.CommandText = "INSERT INTO ST902 (使用目的, pCode, 名称, ST902_Y04) VALUES ('" & a(0) & "','" & a(1) & "','" & a(2) & "','" & a(3) & "')"
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim Purposes As String() = {}, Rows As String() = {}, Refused As New List(Of String), Saved As String = "", CancelAsked As String = ""
        ' Once its Load has read the rows (its Resize pumps messages while Load runs).
        OnForm(Function(f) TypeOf f Is MasterEditForm AndAlso CType(f, MasterEditForm).StatusLabel.Text.StartsWith("読み込み終了"),
            Sub(f)
                Dim m = CType(f, MasterEditForm)
                Purposes = GridRows(m.MainGrid, 1, 2)   ' the list of purposes
                m.MainGrid.CurrentCell = m.MainGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = "AREA").Cells(1)
                m.LoadButton.PerformClick()             ' 読込 → the rows of AREA
                Rows = GridRows(m.MainGrid, 1, 2)
                m.AppendBlankRowMenuItem.PerformClick() ' 末尾空行挿入
                Dim NewRow = m.MainGrid.Rows.Cast(Of DataGridViewRow)().Last(Function(r) Not r.IsNewRow)
                NewRow.Cells(2).Value = "東京"
                For Each Code In {"03", "0A3"}          ' the code's rules refuse a short and a non-numeric code
                    NewRow.Cells(1).Value = Code
                    AnswerMessageBox(DialogResult.OK, AddressOf Refused.Add)
                    m.SaveButton.PerformClick()
                Next
                NewRow.Cells(1).Value = "003"
                AnswerMessageBox(DialogResult.Yes, Sub(t) AnswerMessageBox(DialogResult.OK, Sub(t2) Saved = t2))   ' 保存しますか？ → 成功!
                m.SaveButton.PerformClick()
            End Sub)
        OnMainMenu(Function(f) f.FifteenthMenuItem)
        Assert.Contains("AREA,地域", Purposes)
        Assert.Equal({"001,札幌", "002,仙台"}, Rows)
        Assert.Contains("コードの桁数が違います", Refused(0))
        Assert.Contains("コードに数値以外が含まれています。", Refused(1))
        Assert.Contains("成功!", Saved)
        Assert.Equal({"001,札幌", "002,仙台", "003,東京"}, QueryDb(8, "SELECT pCode, 名称 FROM ST902 WHERE 使用目的 = 'AREA' ORDER BY pCode", ","))
        ' キャンセル asks before closing.
        OnForm(Of MasterEditForm)(Sub(m)
                                      AnswerMessageBox(DialogResult.Yes, Sub(t) CancelAsked = t)
                                      m.btnキャンセル.PerformClick()
                                  End Sub)
        OnMainMenu(Function(f) f.FifteenthMenuItem)
        Assert.Contains("閉じますか?", CancelAsked)
    End Sub

    <Fact>
    Public Sub メンテナンス用SQLは暗号化した台本をDB8と9で実行し5番から危険な文を断りログを開く()
        SetUpFullEdition()
        AppGlobals.SqlMaintenanceAdmin = True   ' shows 暗号化モード
        Dim Script = Path.Combine(_Dir, "保守.sql")
        File.WriteAllText(Script, "$(8) CREATE TABLE 保守 (コード varchar(10), 名称 varchar(20));" & vbCrLf &
                                  "$(8) INSERT INTO 保守 VALUES ('1', 'りんご');" & vbCrLf &
                                  "$(9) CREATE TABLE 作業 (a varchar(5));" & vbCrLf, Text.Encoding.GetEncoding("shift_jis"))
        Dim Encrypted = Path.Combine(_Dir, "保守.txB")
        Dim Msgs As New List(Of String), Decrypted As String = "", LogFrom As Long = 0
        OnForm(Of SqlMaintenanceForm)(
            Sub(q)
                ' With 暗号化モード the dropped script is read as it is, and F2 writes it encrypted beside it.
                q.EncryptModeCheckBox.Checked = True
                Drop(q.FileNameTextBox, Script)
                AnswerMessageBox(DialogResult.OK, AddressOf Msgs.Add)
                q.ExecuteButton.PerformClick()
                ' The encrypted script dropped is decrypted line by line, and F2 runs each statement on its DB.
                q.EncryptModeCheckBox.Checked = False
                Drop(q.FileNameTextBox, Encrypted)
                Decrypted = q.SqlTextBox.Text
                AnswerMessageBox(DialogResult.OK, AddressOf Msgs.Add)
                q.ExecuteButton.PerformClick()
                ' From DB 5 up an update command that is not the statement's head is refused before it runs.
                q.SqlTextBox.Text = "$(9) DELETE FROM 作業 DROP TABLE 作業;"
                AnswerMessageBox(DialogResult.OK, Sub(t)
                                                      Msgs.Add(t)
                                                      AnswerMessageBox(DialogResult.OK, AddressOf Msgs.Add)
                                                  End Sub)
                q.ExecuteButton.PerformClick()
                ' The result list is saved to Log.txt in the temporary folder and opened.
                LogFrom = If(File.Exists(Environment.GetEnvironmentVariable("STUB_OPEN_FILE")), New FileInfo(Environment.GetEnvironmentVariable("STUB_OPEN_FILE")).Length, 0)
                q.LogFileButton.PerformClick()
                ' ｷｬﾝｾﾙ closes after asking.
                AnswerMessageBox(DialogResult.Yes, AddressOf Msgs.Add)
                q.F8Button.PerformClick()
            End Sub)
        OnMainMenu(Function(f) f.NineteenthMenuItem)
        Assert.Contains("暗号化ファイル 作成成功", Msgs(0))
        Assert.DoesNotContain("CREATE", File.ReadAllText(Encrypted))
        Assert.Equal(File.ReadAllText(Script, Text.Encoding.GetEncoding("shift_jis")).TrimEnd(), Decrypted.TrimEnd())
        Assert.Contains("件数=3", Msgs(1))
        Assert.Equal({"1,りんご"}, QueryDb(8, "SELECT コード, 名称 FROM 保守", ","))
        Assert.Empty(QueryDb(9, "SELECT a FROM 作業", ","))
        Assert.Contains("危険なＳＱＬ文の為、処理を中断します。", Msgs(2))
        Assert.Contains("失敗", Msgs(3))
        Assert.Contains("閉じますか?", Msgs(4))
        Dim Log = AppGlobals.PathSettings.BaseWorkFolder & "\Log.txt"
        Assert.Contains("失敗：危険なＳＱＬ文 =DELETE FROM 作業 DROP TABLE 作業", File.ReadAllText(Log, Text.Encoding.GetEncoding("shift_jis")))
        Threading.Thread.Sleep(1500)   ' the desktop stand-in runs as its own process
        Assert.Contains(Log.Replace("\", "/") & vbLf, Text.Encoding.UTF8.GetString(File.ReadAllBytes(Environment.GetEnvironmentVariable("STUB_OPEN_FILE")).Skip(CInt(LogFrom)).ToArray()))
    End Sub

    ''' <summary>
    ''' 汎用テーブル編集 on ST902 of DB 8 with pRows ("使用目的,pCode,名称,ST902_Y04,ST902_Y07") added: pAction runs once the
    ''' purpose list is read, with the row of purpose pDrillIn (if any) read in by 読込; the form is closed after it if
    ''' still open.
    ''' </summary>
    Private Sub InMasterEditor(pRows As String(), pDrillIn As String, pAction As Action(Of MasterEditForm))
        SetUpFullEdition()
        ModCSV比較_Main.gAtReg = AppGlobals.Registry   ' as Sub Main sets it for 001's list screen
        Using cn As New OdbcConnection(AppGlobals.PathSettings.GetConnectionString(8))
            cn.Open()
            For Each v In pRows
                Exec(cn, "INSERT INTO ST902 (使用目的, pCode, 名称, ST902_Y04, ST902_Y07) VALUES (?, ?, ?, ?, ?)", v.Split(","c))
            Next
        End Using
        OnForm(Function(f) TypeOf f Is MasterEditForm AndAlso CType(f, MasterEditForm).StatusLabel.Text.StartsWith("読み込み終了"),
            Sub(f)
                Dim m = CType(f, MasterEditForm)
                If pDrillIn <> "" Then
                    m.MainGrid.CurrentCell = m.MainGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = pDrillIn).Cells(1)
                    m.LoadButton.PerformClick()
                End If
                pAction(m)
                If m.Visible Then AnswerMessageBox(DialogResult.Yes) : m.Close()
            End Sub)
        OnMainMenu(Function(f) f.FifteenthMenuItem)
    End Sub

    <Fact>
    Public Sub 汎用テーブル編集は選び直した使用目的に前の目的の桁数と文字種を当てない()
        Dim First = ""
        ' AREA: three-digit numeric codes; MEMO: no rule.
        InMasterEditor({"ST999,AREA,地域,3_1,", "ST999,MEMO,メモ,,", "AREA,001,札幌,,"}, "AREA",
            Sub(m)
                ' The purpose box's End key lists the purposes: MEMO is chosen.
                OnForm(Function(x) x.GetType().Name = "Frm一覧選択ODBC" AndAlso AllControls(x).OfType(Of DataGridView)().First().RowCount > 2,
                       Sub(x)
                           Dim g = AllControls(x).OfType(Of DataGridView)().First()
                           g.CurrentCell = g.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "MEMO").Cells(1)
                           AllControls(x).OfType(Of Button)().First(Function(b) b.Name = "btn確定").PerformClick()
                       End Sub)
                GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m.UsagePurposeTextBox, {New KeyEventArgs(Keys.End)})
                m.AppendBlankRowMenuItem.PerformClick()
                m.MainGrid(1, 0).Value = "M1"
                m.MainGrid(2, 0).Value = "一行目"
                AnswerMessageBox(DialogResult.Yes, Sub(t)
                                                       First = t
                                                       If t.Contains("保存しますか") Then AnswerMessageBox(DialogResult.OK)   ' 成功!
                                                   End Sub)
                m.SaveButton.PerformClick()
            End Sub)
        Assert.Contains("保存しますか", First)
        Assert.Equal({"M1,一行目"}, QueryDb(8, "SELECT pCode, 名称 FROM ST902 WHERE 使用目的 = 'MEMO'", ","))
    End Sub

    <Fact>
    Public Sub 汎用テーブル編集は一覧に足したばかりの使用目的を読めないと知らせ一覧に戻る()
        Dim Msg = "", Rows As String() = {}, Code = ""
        InMasterEditor({"ST999,AREA,地域,,"}, "",
            Sub(m)
                m.AppendBlankRowMenuItem.PerformClick()   ' a new purpose, not saved yet, has no row under ST999
                Dim NewRow = m.MainGrid.Rows(m.MainGrid.RowCount - 1)
                NewRow.Cells(1).Value = "NEW"
                NewRow.Cells(2).Value = "新規"
                m.MainGrid.CurrentCell = NewRow.Cells(1)
                Dim Done = False   ' where no box comes, none is waited for after 読込
                OnForm(Function(b) Not Done AndAlso b.GetType().Name = "MessageBoxForm",
                       Sub(b)
                           Msg = CStr(b.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(b))
                           AllControls(b).OfType(Of Button)().First().PerformClick()
                       End Sub)
                m.LoadButton.PerformClick()
                Done = True
                Rows = GridRows(m.MainGrid, 1)
                Code = m.UsagePurposeTextBox.Text
            End Sub)
        Assert.Contains("データベースの読みに失敗しました。", Msg)
        Assert.Contains("AREA", Rows)
        Assert.Equal("ST999", Code)
    End Sub

    <Fact>
    Public Sub 汎用テーブル編集は列設定を読めない使用目的からは一覧に戻る()
        Dim Rows As String() = {}
        ' AREA's column spec (ST902_Y07) names a column by its header instead of its number.
        InMasterEditor({"ST999,AREA,地域,,名称", "AREA,001,札幌,,"}, "",
            Sub(m)
                m.MainGrid.CurrentCell = m.MainGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = "AREA").Cells(1)
                Dim Done = False
                OnForm(Function(b) Not Done AndAlso b.GetType().Name = "MessageBoxForm", Sub(b) AllControls(b).OfType(Of Button)().First().PerformClick())
                m.LoadButton.PerformClick()
                Done = True
                Rows = GridRows(m.MainGrid, 0, 1)
            End Sub)
        Assert.Contains("ST999,AREA", Rows)
    End Sub

    <Fact>
    Public Sub 汎用テーブル編集は行が無くなった後の行コピー挿入上書き削除で落ちない()
        Dim Errors As New List(Of String)
        InMasterEditor({"ST999,AREA,地域,,", "AREA,001,札幌,,"}, "AREA",
            Sub(m)
                m.CopyRowMenuItem.PerformClick()
                m.DeleteRowMenuItem.PerformClick()   ' the last row: no current cell is left
                For Each Item In {m.CopyRowMenuItem, m.InsertRowMenuItem, m.OverwriteRowMenuItem, m.DeleteRowMenuItem}
                    Try
                        Item.PerformClick()
                    Catch ex As Exception
                        Errors.Add(Item.Text & ": " & ex.GetType().Name)
                    End Try
                Next
            End Sub)
        Assert.Empty(Errors)
    End Sub

End Class
