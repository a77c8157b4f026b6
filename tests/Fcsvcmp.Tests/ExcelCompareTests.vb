Imports System.Data.Odbc
Imports System.Drawing

''' <summary>
''' Excel compare through the Access/Excel ODBC stand-in (stubs/odbc); the workbooks are made through the same driver.
''' </summary>
Public Class ExcelCompareTests

    Private ReadOnly _Dir As String = NewTempDir()

    ''' <summary>
    ''' Each sheet spec is a name followed by |-separated code,name rows, and each sheet becomes a
    ''' two-column table named with a trailing $.
    ''' </summary>
    Private Function Book(pName As String, ParamArray pSheets As String()) As String
        Dim p = Path.Combine(_Dir, pName)
        Using cn As New OdbcConnection("Driver={Microsoft Excel Driver (*.xls)};DBQ=" & p & ";")
            cn.Open()
            For Each sheet In pSheets
                Dim Rows = sheet.Split("|"c)
                Using cmd As New OdbcCommand("CREATE TABLE [" & Rows(0) & "$] (コード integer, 品名 varchar(20))", cn)
                    cmd.ExecuteNonQuery()
                    For Each r In Rows.Skip(1)
                        ' The insert is reused for each row, and its parameters are cleared so
                        ' each row binds exactly two values.
                        cmd.CommandText = "INSERT INTO [" & Rows(0) & "$] VALUES (?, ?)"
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@c", CInt(r.Split(","c)(0)))
                        cmd.Parameters.AddWithValue("@n", r.Split(","c)(1))
                        cmd.ExecuteNonQuery()
                    Next
                End Using
            Next
        End Using
        Return p
    End Function

    <Fact>
    Public Sub エクセル同士を比較し複数シートは選択画面で選ぶ()
        Dim L = Book("left.xlsx", "売上|1,りんご|2,みかん|3,ぶどう")
        Dim R = Book("right.xls", "旧|9,なし", "売上2|1,りんご|2,いよかん|3,ぶどう")
        Dim Offered As String = ""
        ' The picker is answered once its Load has filled the list.
        OnForm(Function(x) TypeOf x Is Frm一覧選択CSVODBC AndAlso DirectCast(x, Frm一覧選択CSVODBC).dgv.RowCount > 1,
               Sub(x)
                   Dim p = DirectCast(x, Frm一覧選択CSVODBC)
                   Offered = String.Join(",", p.dgv.Rows.Cast(Of DataGridViewRow).Select(Function(row) row.Cells(0).Value))
                   ' Picking index 1 chooses 売上2$ over 旧$.
                   p.dgv.CurrentCell = p.dgv(0, 1)
                   p.btn確定.PerformClick()
               End Sub)
        Using f As New CompareForm With {.AutoStart = True, .SQLText = L, .CSVExt = R}
            f.Show()
            Pump()
            Assert.Equal("旧$,売上2$", Offered)
            ' The left book has one sheet, so 売上$ is used without a choice.
            Assert.Equal("売上$", f.lblSheetL.Text)
            Assert.Equal("売上2$", f.lblSheetR.Text)
            Assert.Equal("品名", f.dgvL.Columns(1).HeaderText)
            ' One of two cells differs: below the 70% threshold, so the rows count as one-sided.
            Assert.Equal("部分一致=0  左のみ=1  右のみ=1  左行数=3  右行数=3", f.lbl結果.Text)
            ' In the right-only row only the differing 品名 cell is pink, and the row that matches
            ' fully stays uncoloured.
            Assert.Equal(Color.Pink, f.dgvR(1, 1).Style.BackColor)
            Assert.Equal(Color.Empty, f.dgvR(1, 2).Style.BackColor)
        End Using
    End Sub

End Class
