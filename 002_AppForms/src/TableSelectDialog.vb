''' <summary>
''' テーブル（シート）一覧から一つを選ぶ画面。ListText は一行一件の CSV（名前,種別…）。
''' 「確定」は Result 1、「定義のみ」は Result 2、キャンセル・閉じるは 0。
''' SelectedValues は選んだ行の各列の文字列。
''' </summary>
Public Class TableSelectDialog

    Public ListText As String = ""      '一覧（一行一件、カンマ区切り）
    Public ListFile As String = ""      '「一覧出力」の出力先ファイル
    ''' <summary>
    ''' Any value other than 1 lets the grid select several rows, but ReturnRow still reads only
    ''' CurrentRow.
    ''' </summary>
    Public SelectMode As Integer = 1    '1: 一件選択、それ以外: 複数行を選べる（返すのは現在行）
    Public DialogWidth As Integer = 0
    Public DialogHeight As Integer = 0

    Public Result As Integer = 0
    ''' <summary>
    ''' It is cleared again at Load and stays empty when the dialog closes without a row chosen.
    ''' </summary>
    Public SelectedValues() As String = {}

    Private Sub TableSelectDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Result = 0
        SelectedValues = New String() {}
        If DialogWidth > 0 Then Me.Width = DialogWidth
        If DialogHeight > 0 Then Me.Height = DialogHeight
        ListGrid.MultiSelect = (SelectMode <> 1)
        ' The 一覧出力 button is usable only when an output file is given.
        ListFileButton.Enabled = (ListFile.Trim <> "")

        ListGrid.Columns.Clear()
        ListGrid.Rows.Clear()
        ' CRLF is turned into LF first, so text with either line ending splits into the same
        ' lines; blank lines are skipped below.
        Dim lines() As String = Split(Replace(ListText, vbCrLf, vbLf), vbLf)
        For Each l As String In lines
            If l.Trim = "" Then Continue For
            ' The split is a plain split on commas with no quoting, so a value that holds a comma
            ' spreads over two columns.
            Dim cells() As String = Split(l, ",")
            ' Columns grow to fit the widest line. For example, "A,T" and then "B,T,x" give the
            ' three columns 名前, 種別 and 項目3. The first row's third cell stays empty, and ReturnRow
            ' turns it into "".
            Do While ListGrid.Columns.Count < cells.Length
                Dim n As Integer = ListGrid.Columns.Count
                ListGrid.Columns.Add("col" & n, If(n = 0, "名前", If(n = 1, "種別", "項目" & (n + 1))))
            Loop
            ListGrid.Rows.Add(cells)
        Next
        ListGrid.AutoResizeColumns()
    End Sub

    Private Sub ReturnRow(ByVal pResult As Integer)
        ' With no current row (an empty list), nothing changes and the dialog stays open.
        If ListGrid.CurrentRow Is Nothing Then Exit Sub
        Dim r As DataGridViewRow = ListGrid.CurrentRow
        ' The array has one entry per grid column, so SelectedValues always has the column count
        ' as its length, whatever the chosen line held.
        Dim vals(ListGrid.Columns.Count - 1) As String
        For i As Integer = 0 To ListGrid.Columns.Count - 1
            vals(i) = If(r.Cells(i).Value Is Nothing, "", CStr(r.Cells(i).Value))
        Next
        SelectedValues = vals
        Result = pResult
        Me.Close()
    End Sub

    Private Sub SelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectButton.Click
        ReturnRow(1)
    End Sub

    Private Sub DefinitionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefinitionButton.Click
        ReturnRow(2)
    End Sub

    Private Sub ListGrid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles ListGrid.CellDoubleClick
        ' RowIndex -1 is the header row, so a double-click on a column title does not choose a
        ' row.
        If e.RowIndex < 0 Then Exit Sub
        ReturnRow(1)
    End Sub

    Private Sub ListGrid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ListGrid.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            ReturnRow(1)
        End If
    End Sub

    ''' <summary>一覧を ListFile に書き出して開きます。</summary>
    Private Sub ListFileButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListFileButton.Click
        ' The file is written in Shift_JIS and overwritten if it exists. Only the opening below is
        ' guarded; a failed write throws from here.
        System.IO.File.WriteAllText(ListFile, ListText, System.Text.Encoding.GetEncoding("shift_jis"))
        Try
            ' Any exception while opening the file with its associated program is shown as a
            ' message naming the written file.
            ClsAtFileIO.at関連付け起動(ListFile)
        Catch ex As Exception
            MessageBox.Show("一覧を出力しました。" & vbCrLf & ListFile, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Result = 0
        Me.Close()
    End Sub

    Private Sub TableSelectDialog_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Result = 0
            Me.Close()
        End If
    End Sub
End Class
