Imports System.Drawing

''' <summary>
''' Fcsvcmp's jobs through CompareForm, the form Sub Main runs, on CSV files made for the purpose.
''' </summary>
Public Class CompareFormTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own directory from
    ''' NewTempDir.
    ''' </summary>
    Private ReadOnly _Dir As String = NewTempDir()
    ''' <summary>
    ''' This is the highlight colour for a differing cell in a partly matching row.
    ''' </summary>
    Private Shared ReadOnly Yellow As Color = ColorTranslator.FromHtml("#FFFF9F")

    Private Function Left() As String
        ' Compared with Right, row 1 is identical and its quoted field holds a comma, row 2
        ' differs only in 備考, ぶどう is only on the left and なし only on the right.
        Return WriteCsv(_Dir, "左.csv", "コード,品名,備考", "1,りんご,""青森産, 赤""", "2,みかん,愛媛", "3,ぶどう,山梨", "4,もも,岡山")
    End Function

    Private Function Right() As String
        Return WriteCsv(_Dir, "右.csv", "コード,品名,備考", "1,りんご,""青森産, 赤""", "2,みかん,静岡", "4,もも,岡山", "5,なし,鳥取")
    End Function

    Private Function ShowCompare(pLeft As String, pRight As String, Optional pAutoStart As Boolean = True) As CompareForm
        ' SQLText and CSVExt carry the left and right paths, and with AutoStart on the files are
        ' loaded and compared once the form is shown.
        Dim f As New CompareForm With {.AutoStart = pAutoStart, .SQLText = pLeft, .CSVExt = pRight}
        f.Show()
        ' Pump lets the queued load and compare run before the caller asserts.
        Pump()
        Return f
    End Function

    <Fact>
    Public Sub 二つのCSVを比較し片側のみ部分一致完全一致を色と件数で示す()
        Using f = ShowCompare(Left(), Right())
            ' Row 2 is the partial match, ぶどう is left only and なし is right only, and both files
            ' have four data rows under their header.
            Assert.Equal("部分一致=1  左のみ=1  右のみ=1  左行数=4  右行数=4", f.lbl結果.Text)
            Assert.Equal(Color.Empty, f.dgvL(0, 0).Style.BackColor)
            ' Only the differing 備考 cell of the partial row is yellow, and its matching 品名 cell
            ' stays uncoloured.
            Assert.Equal(Yellow, f.dgvL(2, 1).Style.BackColor)
            Assert.Equal(Yellow, f.dgvR(2, 1).Style.BackColor)
            Assert.Equal(Color.Empty, f.dgvL(1, 1).Style.BackColor)
            ' One-sided rows are pink, at left index 2 for ぶどう and right index 3 for なし.
            Assert.Equal(Color.Pink, f.dgvL(1, 2).Style.BackColor)
            Assert.Equal(Color.Pink, f.dgvR(1, 3).Style.BackColor)
            ' The quoted field is split at its comma with the quote kept, so the cell holds "青森産.
            Assert.Equal("""青森産", f.dgvL(2, 0).Value)
        End Using
    End Sub

    <Fact>
    Public Sub 無いファイルは読込まずそう示す()
        Using f = ShowCompare(Path.Combine(_Dir, "無い.csv"), Right(), False)
            Dim Said As String = Nothing
            ' The answer is set up before the load, so the box the load raises is closed and its
            ' text is caught.
            AnswerMessageBox(DialogResult.OK, Sub(t) Said = t)
            ' A missing file returns -1 and builds no columns.
            Assert.Equal(-1, f.ファイル読込(ClsCSV比較ODBC.cDGVL))
            Assert.Contains("指定されたファイルが、存在しません。", Said)
            Assert.Equal(0, f.dgvL.ColumnCount)
        End Using
    End Sub

    ''' <summary>
    ''' The row drawn at the top of the grid.
    ''' </summary>
    Private Shared Function 先頭行(g As DataGridView) As Integer
        ' The hit test is just below the column headers, inside the first drawn row.
        Return g.HitTest(1, g.ColumnHeadersHeight + 1).RowIndex
    End Function

    <Fact>
    Public Sub 次検索は次の相違行へ移り無ければそう示す()
        Dim L = Enumerable.Range(1, 80).Select(Function(i) i & ",品" & i).ToArray()
        Dim R = L.ToArray()
        ' Only index 59 differs, in row 60 of 80.
        R(59) = "60,変更"
        Using f = ShowCompare(WriteCsv(_Dir, "L.csv", L), WriteCsv(_Dir, "R.csv", R))
            ' Low enough that the row above the difference can be the first row shown.
            f.Height = 400
            f.btn次検索.PerformClick()
            ' After the jump, index 57, two rows above the difference, is the first row drawn on
            ' both grids.
            Assert.Equal(57, 先頭行(f.dgvL))
            Assert.Equal(57, 先頭行(f.dgvR))
            Dim Said As String = Nothing
            AnswerMessageBox(DialogResult.OK, Sub(t) Said = t)
            ' No difference follows index 59, so the second search shows the not-found message.
            f.btn次検索.PerformClick()
            Assert.Contains("相違点は、見つかりませんでした。", Said)
            ' Scrolling one grid brings the other along.
            f.dgvL.CurrentCell = f.dgvL(0, 0)
            Assert.Equal(0, 先頭行(f.dgvR))
        End Using
    End Sub

    <Fact>
    Public Sub 横のスクロールに他方が付いて来てその後に列の少ないファイルも読み込める()
        ' Each file has 5 lines of 30 columns, with values named by row and column number.
        Dim Wide = Function(pName As String) WriteCsv(_Dir, pName, Enumerable.Range(1, 5).Select(Function(r) String.Join(",", Enumerable.Range(1, 30).Select(Function(c) r & "_" & c))).ToArray())
        Using f = ShowCompare(Wide("L.csv"), Wide("R.csv"))
            Dim 先頭列 = Function(g As DataGridView) g.HitTest(g.RowHeadersWidth + 1, g.ColumnHeadersHeight + 1).ColumnIndex
            f.dgvL.CurrentCell = f.dgvL(20, 0)
            Assert.NotEqual(0, 先頭列(f.dgvL))
            ' The right grid's first drawn column follows the left one after a sideways scroll.
            Assert.Equal(先頭列(f.dgvL), 先頭列(f.dgvR))
            ' Loads pPath on the left and returns the message the load showed, if any.
            Dim LoadLeft = Function(pPath As String) As String
                               f.txtFileL.Text = pPath
                               Dim Said As String = Nothing
                               AnswerMessageBox(DialogResult.OK, Sub(t) Said = t)
                               f.ファイル読込(ClsCSV比較ODBC.cDGVL)
                               Pump()
                               Dim Failure = Said
                               ' The blank box uses up the answer the load left pending, so it
                               ' cannot close a later box.
                               If Said Is Nothing Then MessageBox.Show("") ' takes the answer the load did not need
                               Return Failure
                           End Function
            Dim Narrow = WriteCsv(_Dir, "N.csv", "a,b,c,d,e", "1,2,3,4,5")
            Assert.Null(LoadLeft(Narrow))
            ' Loading a file with fewer columns succeeds with no message and leaves the grid at
            ' column 0.
            Assert.Equal(0, 先頭列(f.dgvL))

            ' A header-only wide file scrolled sideways by its scroll bar (a press on the bar's right track).
            f.txtFileL.Text = WriteCsv(_Dir, "H.csv", String.Join(",", Enumerable.Range(1, 30).Select(Function(c) "h" & c)))
            f.ファイル読込(ClsCSV比較ODBC.cDGVL)
            Dim Bar = f.dgvL.Controls.OfType(Of HScrollBar)().First()
            PressMouse(Bar, MouseButtons.Left, New Point(Bar.Width - 30, 5))
            ' A press on the bar's right track scrolls even though the grid has no data rows.
            Assert.NotEqual(0, Bar.Value)
            Assert.Null(LoadLeft(Narrow))
            Assert.Equal(0, 先頭列(f.dgvL))
            f.btn比較.PerformClick()
            ' The first line is the header, so the narrow file has 1 data row and the wide right
            ' file has 4, and none of them match.
            Assert.StartsWith("部分一致=0  左のみ=1  右のみ=4", f.lbl結果.Text)
        End Using
    End Sub

    <Fact>
    Public Sub 中止ボタンは確認の後で比較を止める()
        Dim L = Enumerable.Range(1, 400).Select(Function(i) i & ",左" & i).ToArray()
        ' Every right row differs, so the 400-row compare runs long enough to be stopped.
        Dim R = Enumerable.Range(1, 400).Select(Function(i) i & ",右" & (i * 7)).ToArray()
        Using f = ShowCompare(WriteCsv(_Dir, "L.csv", L), WriteCsv(_Dir, "R.csv", R), False)
            f.btn読込L.PerformClick()
            f.btn読込R.PerformClick()
            Dim Asked As String = Nothing
            AddHandler f.lblStatusBar.TextChanged,
                Sub()
                    ' Asked is set to "" first, so later status changes do not click stop again.
                    If Asked Is Nothing AndAlso f.lblStatusBar.Text.Contains("比較実行中") Then
                        Asked = ""
                        f.btn中止.PerformClick()
                        AnswerMessageBox(DialogResult.Yes, Sub(t) Asked = t)
                    End If
                End Sub
            f.btn比較.PerformClick()
            Assert.Contains("中止しますか", Asked)
            Assert.Equal("比較を中止しました。", f.lbl結果.Text)
        End Using
    End Sub

    <Fact>
    Public Sub 重複行は隣接と離散で数える()
        ' The two 1 rows are next to each other, and the second 2 row comes two rows after the
        ' first.
        Dim p = WriteCsv(_Dir, "重複.csv", "コード,品名", "1,りんご", "1,りんご", "2,みかん", "3,ぶどう", "2,みかん")
        Using f = ShowCompare(p, p, False)
            f.btn読込L.PerformClick()
            ' This sets the grid a right-click on the left grid would choose.
            f._MenuDGVNo = ClsCSV比較ODBC.cDGVL
            f.mnu重複行調査.PerformClick()
            ' The adjacent check finds only the repeat at index 1 and marks it pink.
            Assert.Equal("重複行=1  全行数=4", f.lbl結果.Text)
            Assert.Equal(Color.Pink, f.dgvL(0, 1).Style.BackColor)
            f.mnu離散重複行調査.PerformClick()
            ' The non-adjacent check also finds the 2 row at index 4, which brings the count to 2.
            Assert.Equal("重複行=2  全行数=4", f.lbl結果.Text)
            Assert.Equal(Color.Pink, f.dgvL(0, 4).Style.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub 比較対象外の列と開始行と行のCSVコピー()
        Using f = ShowCompare(Left(), Right())
            ' The right button pressed and let go on the header of 備考, as the window system hands it to the grid.
            Dim rc = f.dgvL.GetCellDisplayRectangle(2, -1, False)
            PressMouse(f.dgvL, MouseButtons.Right, New Point(rc.X + 5, rc.Y + 5))
            Assert.Equal(2, f._MenuCol)
            ' The rows keep their file order, so the header press picked the column without
            ' sorting.
            Assert.Equal({"1", "2", "3", "4"}, f.dgvL.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
            f.mnu列比較対象外.PerformClick()
            Assert.Equal(Color.Wheat, f.dgvL.Columns(2).HeaderCell.Style.BackColor)
            f.btn比較.PerformClick()
            ' Without 備考, row 2 matches fully, so there is no partial match and its 備考 cell is not
            ' yellow.
            Assert.StartsWith("部分一致=0  左のみ=1  右のみ=1", f.lbl結果.Text)
            Assert.Equal(Color.Empty, f.dgvL(2, 1).Style.BackColor)

            f.mnu列比較全対象.PerformClick()
            f._MenuDGVNo = ClsCSV比較ODBC.cDGVL : f._MenuRow = 2
            f.mnu比較開始行.PerformClick()
            f._MenuDGVNo = ClsCSV比較ODBC.cDGVR
            ' _MenuRow is still 2, so the right grid gets the same start row.
            f.mnu比較開始行.PerformClick()
            f.btn比較.PerformClick()
            Assert.StartsWith("部分一致=0  左のみ=1  右のみ=1", f.lbl結果.Text)
            ' The left row header at index 1, above start row 2, is marked wheat.
            Assert.Equal(Color.Wheat, f.dgvL.Rows(1).HeaderCell.Style.BackColor)

            f._MenuDGVNo = ClsCSV比較ODBC.cDGVR : f._MenuRow = 1
            f.mnuCSVコピー.PerformClick()
            ' The copied row is shown in the status bar with a trailing comma.
            Assert.Equal("2,みかん,静岡,", f.lblStatusBar.Text)
            ' The row number of the row count (a row below the last one) copies nothing.
            f._MenuRow = f.dgvR.RowCount
            f.mnuCSVコピー.PerformClick()
            Assert.Equal("", f.lblStatusBar.Text)
            ' The copy past the last row leaves the clipboard holding the earlier row.
            Assert.Equal("2,みかん,静岡,", Clipboard.GetText())
        End Using
    End Sub

End Class
