Imports System.Data.Odbc

''' <summary>
''' Fsql's dialogs (new ones and those joined to 001's forms): the rules their callers rely on, run
''' through the real forms under Xvfb.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' Searches every nested control that AllControls yields, by Name. First throws when no control
    ''' has that name.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(f As Control, pName As String) As T
        Return AllControls(f).OfType(Of T)().First(Function(c) c.Name = pName)
    End Function

    <Fact>
    Public Sub 文字入力はＯＫで入力値と1を返しキャンセルは元の値と0を返す()
        Using d As New TextDialog
            ' Passed into InputText, which writes the entered text into it on OK.
            Dim Text = "りんご"
            OnForm(Of TextDialog)(Sub(f)
                                      f.TextBox.Text = "みかん"
                                      f.OkButton.PerformClick()
                                  End Sub)
            ' OK returns 1 and stores "みかん" in Text.
            Assert.Equal(1, d.InputText(Text, 1, True, "", 600, 300))
            Assert.Equal("みかん", Text)

            OnForm(Of TextDialog)(Sub(f)
                                      f.TextBox.Text = "ぶどう"
                                      f.CloseButton.PerformClick()
                                  End Sub)
            ' Closing returns 0 and leaves Text as "みかん", not "ぶどう".
            Assert.Equal(0, d.InputText(Text, 1, True, "", 600, 300))
            Assert.Equal("みかん", Text)
        End Using
    End Sub

    <Fact>
    Public Sub 一覧表示はＯＫで選んだ行の番号を1から返す()
        Using d As New TextDialog
            OnForm(Of TextDialog)(Sub(f)
                                      ' The index is zero-based, so the third line is chosen and
                                      ' reported as 3.
                                      f.ListBox.SelectedIndex = 2
                                      f.OkButton.PerformClick()
                                  End Sub)
            Assert.Equal(3, d.DisplayListBox("Cr -> {'CR}" & vbCrLf & "Lf -> {'LF}" & vbCrLf & ", -> {'CM}", 1, True, "", 600, 300))
        End Using
    End Sub

    <Fact>
    Public Sub テーブル選択は確定で1と選んだ行の名前と種別を返し定義のみは2キャンセルは0()
        ' Shows a dialog listing 商品 and 売上, selects the second row, clicks the named button, and
        ' returns the closed dialog for the caller to dispose.
        Dim Pick = Function(pButton As String) As TableSelectDialog
                       Dim d As New TableSelectDialog With {.ListText = "商品,TABLE" & vbCrLf & "売上,VIEW" & vbCrLf, .SelectMode = 1, .DialogWidth = 350, .DialogHeight = 500}
                       OnForm(Of TableSelectDialog)(Sub(f)
                                                        ' Column 0 of row 1 selects the 売上 line.
                                                        f.ListGrid.CurrentCell = f.ListGrid(0, 1)
                                                        Find(Of Button)(f, pButton).PerformClick()
                                                    End Sub)
                       d.ShowDialog()
                       Return d
                   End Function
        Using d = Pick("btn確定")
            Assert.Equal(1, d.Result)
            ' Confirming returns both the name and the type of the selected row.
            Assert.Equal({"売上", "VIEW"}, d.SelectedValues)
        End Using
        Using d = Pick("btn定義のみ")
            Assert.Equal(2, d.Result)
            Assert.Equal("売上", d.SelectedValues(0))
        End Using
        Using d = Pick("btnキャンセル")
            Assert.Equal(0, d.Result)
            ' Cancel leaves SelectedValues empty.
            Assert.Empty(d.SelectedValues)
        End Using
    End Sub

    <Fact>
    Public Sub SQL編集は確定実行で9と編集後の文を返し閉じるは0で文を変えない()
        Using d As New SqlEditorDialog With {.rtpx内容 = "select * from 商品"}
            OnForm(Of SqlEditorDialog)(Sub(f)
                                           f.ContentBox.Text = "select * from 売上"
                                           f.RunButton.PerformClick()
                                       End Sub)
            d.ShowDialog()
            ' Run returns 9 and hands back the edited text.
            Assert.Equal(9, d.mCloseFG)
            Assert.Equal("select * from 売上", d.rtpx内容)
        End Using
        Using d As New SqlEditorDialog With {.rtpx内容 = "select * from 商品"}
            OnForm(Of SqlEditorDialog)(Sub(f)
                                           f.ContentBox.Text = "delete from 商品"
                                           f.CloseButton.PerformClick()
                                       End Sub)
            d.ShowDialog()
            ' Close returns 0. rtpx内容 keeps the original statement even though the box was edited.
            Assert.Equal(0, d.mCloseFG)
            Assert.Equal("select * from 商品", d.rtpx内容)
        End Using
    End Sub

    <Fact>
    Public Sub 抽出条件は確定で条件文を作り数値項目は引用符なしキャンセルは条件を変えない()
        ' TYPE_GROUP 1 marks a text column and 0 a numeric one. That difference decides whether
        ' the value gets quotes.
        Dim Cols = {New ClsAtODBC.atODBCSchemaColumnType With {.COLUMN_NAME = "品名", .TYPE_GROUP = 1},
                    New ClsAtODBC.atODBCSchemaColumnType With {.COLUMN_NAME = "単価", .TYPE_GROUP = 0}}
        Using d As New WhereConditionEditor With {.ConditionNumber = 2, .ColumnInfos = Cols}
            OnForm(Of WhereConditionEditor)(Sub(f)
                                                ' Index 1 is 単価, the numeric column.
                                                f.FieldCombo.SelectedIndex = 1
                                                f.OperatorCombo.Text = ">="
                                                f.ValueBox.Text = "100"
                                                f.OkButton.PerformClick()
                                            End Sub)
            d.ShowDialog()
            Assert.Equal(1, d.Result)
            ' The numeric value 100 goes into the clause without quotes.
            Assert.Equal("単価 >= 100", d.Filter.InClause)

            ' The same dialog is shown again: picking 品名 and then closing must not touch the
            ' stored condition.
            OnForm(Of WhereConditionEditor)(Sub(f)
                                                f.FieldCombo.SelectedIndex = 0
                                                f.CloseButton.PerformClick()
                                            End Sub)
            d.ShowDialog()
            Assert.Equal(0, d.Result)
            ' The field is still 単価 from the confirmed condition.
            Assert.Equal("単価", d.Filter.FieldName)

            OnForm(Of WhereConditionEditor)(Sub(f)
                                                f.FieldCombo.SelectedIndex = 0
                                                f.OperatorCombo.Text = "="
                                                f.ValueBox.Text = "O'Brien"
                                                f.OkButton.PerformClick()
                                            End Sub)
            d.ShowDialog()
            ' The text value is quoted, and its apostrophe is doubled.
            Assert.Equal("品名 = 'O''Brien'", d.Filter.InClause)
        End Using
    End Sub

    <Fact>
    Public Sub 接続設定は履歴から選ぶと1で削除した後は98と残りの履歴を返す()
        ' A fresh dialog each time, with three history entries and a matching array of server
        ' entries.
        Dim NewDlg = Function() New ConnectionSettingsDialog With {.mFromON = True,
                                                              .mSetArry = {"DSN=A;", "DSN=B;", "DSN=C;"},
                                                              .mSetSERVArry = {"7^|A", "7^|B", "7^|C"}}
        Using d = NewDlg()
            OnForm(Of ConnectionSettingsDialog)(Sub(f)
                                                    ' Index 1 picks the B entry.
                                                    f.HistoryList.SelectedIndex = 1
                                                    f.OpenButton.PerformClick()
                                                End Sub)
            d.ShowDialog()
            ' Picking from the history returns 1 along with both matching strings.
            Assert.Equal(1, d.mRetFG)
            Assert.Equal("DSN=B;", d.mOpenCnString)
            Assert.Equal("7^|B", d.mSetSERV)
        End Using
        Using d = NewDlg()
            OnForm(Of ConnectionSettingsDialog)(Sub(f)
                                                    f.HistoryList.SelectedIndex = 0
                                                    f.DeleteButton.PerformClick()
                                                    ' After deleting A, index 1 of the remaining B and C
                                                    ' is C.
                                                    f.HistoryList.SelectedIndex = 1
                                                    f.OpenButton.PerformClick()
                                                End Sub)
            d.ShowDialog()
            ' Returns 98 after a delete, and both arrays shrink together.
            Assert.Equal(98, d.mRetFG)
            Assert.Equal({"DSN=B;", "DSN=C;"}, d.mSetArry)
            Assert.Equal({"7^|B", "7^|C"}, d.mSetSERVArry)
            Assert.Equal("DSN=C;", d.mOpenCnString)
        End Using
    End Sub

    <Fact>
    Public Sub 画面の処理の例外は例外ダイアログで続けると画面を閉じない()
        ' Close sends WM_CLOSE through the window procedure, as a click of the user does, so the exception of
        ' FormClosing goes to Application.ThreadException (one from PerformClick on the test's timer would not).
        AddHandler Application.ThreadException, AddressOf ModCSV比較_Main.例外ダイアログ表示
        ' Finally removes the handler, so later tests do not get this exception dialog.
        Try
            Using f As New Form
                Dim Thrown = False, Survived = False
                ' Throws only on the first close. Thrown lets the second Close go through.
                AddHandler f.FormClosing, Sub()
                                              If Thrown Then Exit Sub
                                              Thrown = True
                                              Throw New ArgumentException("パスの形式が無効です。")
                                          End Sub
                ' The exception dialog is answered with its Ignore button, which continues the
                ' program.
                OnForm(Of ThreadExceptionDialog)(Sub(d) AllControls(d).OfType(Of Button)().First(Function(b) b.DialogResult = DialogResult.Ignore).PerformClick())
                ' The first Close raises the exception, and the form must still be visible after
                ' it. The second Close ends ShowDialog.
                OnForm(Function(x) x Is f, Sub(x)
                                               x.Close()
                                               Survived = x.Visible
                                               x.Close()
                                           End Sub)
                f.ShowDialog()
                Assert.True(Thrown)
                Assert.True(Survived, "the form closed on the exception")
            End Using
        Finally
            RemoveHandler Application.ThreadException, AddressOf ModCSV比較_Main.例外ダイアログ表示
        End Try
    End Sub

    <Fact>
    Public Sub マスタ一覧選択は選んだ行のコードと名称を返し1キャンセルはマイナス1()
        Dim Dir = NewTempDir()
        Dim Db As New ClsAtODBC
        Dim Cn As OdbcConnection = Nothing
        ' The list form's filter screen reads this global, so it is set first.
        ModCSV比較_Main.gAtReg = AppGlobals.Registry
        File.WriteAllBytes(Path.Combine(Dir, "m.mdb"), {}) ' the Access driver opens only an existing file
        ' Open returns 1 when the database opens.
        Assert.Equal(1, Db.Open(Cn, Db.Access接続文字列作成(Path.Combine(Dir, "m.mdb")), ""))
        ' Finally closes the connection even when an assertion fails.
        Try
            Db.SQLExe(Cn, "create table ST902 (pCode varchar(10), 名称 varchar(20))", "")
            Db.SQLExe(Cn, "insert into ST902 values ('A1', 'りんご')", "")
            Db.SQLExe(Cn, "insert into ST902 values ('B2', 'みかん')", "")
            Dim Code = "", Name = ""

            ' The form pumps events while it loads, so the pick waits until the rows are in the grid.
            OnForm(Function(f) TypeOf f Is Frm一覧選択ODBC AndAlso Find(Of DataGridView)(f, "dgv").RowCount >= 2,
                   Sub(f)
                       Dim g = Find(Of DataGridView)(f, "dgv")
                       ' Row 1 of the sorted query is B2.
                       g.CurrentCell = g(0, 1)
                       Find(Of Button)(f, "btn確定").PerformClick()
                   End Sub)
            ' Confirming returns 1 and fills Code and Name from the selected row.
            Assert.Equal(1, MasterDataHelper.ShowMasterDialog(Cn, "select pCode, 名称 from ST902 order by pCode", Code, Name))
            Assert.Equal("B2", Code)
            Assert.Equal("みかん", Name)

            OnForm(Function(f) TypeOf f Is Frm一覧選択ODBC AndAlso Find(Of DataGridView)(f, "dgv").RowCount >= 2,
                   Sub(f) Find(Of Button)(f, "btn中止").PerformClick())
            ' 中止 returns -1 and clears Code to "".
            Assert.Equal(-1, MasterDataHelper.ShowMasterDialog(Cn, "select pCode, 名称 from ST902", Code, Name))
            Assert.Equal("", Code)

            ' With no rows the filter lists no values: its OK asks for one.
            Dim Asked As New List(Of String)
            ' The query finds no row, so the handler waits only for the columns.
            OnForm(Function(f) TypeOf f Is Frm一覧選択ODBC AndAlso Find(Of DataGridView)(f, "dgv").ColumnCount >= 2,
                   Sub(f)
                       ' In 残す mode, OK with no value raises a message box that is recorded in
                       ' Asked. Cancel then closes the filter.
                       OnForm(Of FrmAtGuridFilterB)(Sub(g)
                                                        g.ComSel.Text = "残す"
                                                        AnswerMessageBox(DialogResult.OK, AddressOf Asked.Add)
                                                        g.btnOK.PerformClick()
                                                        g.btnCancel.PerformClick()
                                                    End Sub)
                       ' The right-click on the first header opens the filter dialog handled
                       ' above.
                       RightClickHeader(Find(Of DataGridView)(f, "dgv"), 0)
                       Find(Of Button)(f, "btn中止").PerformClick()
                   End Sub)
            ' The return value is not checked here. Only the box raised inside the filter matters.
            MasterDataHelper.ShowMasterDialog(Cn, "select pCode, 名称 from ST902 where pCode = 'C3'", Code, Name)
            ' Single also checks that exactly one message box appeared.
            Assert.Contains("絞り込み文言を選択して下さい。", Asked.Single())
        Finally
            Db.Close(Cn, "")
        End Try
    End Sub

End Class
