Imports System.IO

''' <summary>
''' CSV比較の主画面。左右のファイルを読み込み、ClsCSV比較ODBC で比較します。
''' Fsql からも AutoStart と左右のファイル名を設定して開かれます。
''' </summary>
Public Class CompareForm

    'Fsql から設定される項目
    Public AutoStart As Boolean = False     '表示時に左右を読み込み比較する
    ''' <summary>
    ''' Read only by the Load handler, so it must be set before the form is shown; an empty value
    ''' leaves txtFileL as it was.
    ''' </summary>
    Public SQLText As String = ""           '左ファイル名
    Public CSVExt As String = ""            '右ファイル名
    Public ExePath As String = ""
    Public ExeName As String = ""
    Public mSheetKey As Boolean = False
    Public mFM_Folder As String = ""
    Public mFM_TableName As String = ""
    Public mFM_KeyWord As String = ""
    Public mFM_DefTable As String = ""

    ''' <summary>
    ''' Created in Load with both grids, so it is Nothing until Load has run; the public ファイル読込 and
    ''' 比較実行 and every button handler depend on it.
    ''' </summary>
    Public CSVGDV As ClsCSV比較ODBC
    ''' <summary>
    ''' Indexed by cDGVL/cDGVR; ファイル読込 passes the entry to CSV読込表示 and writes the result back only
    ''' on success, so a failed read keeps the earlier sheet name.
    ''' </summary>
    Public シート名() As String = {"", ""}

    Private Sub CompareForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Ver = My.Application.Info.Version
        Me.Text = "CSV比較  Ver " & Ver.Major & "." & Ver.Minor & "." & Ver.Build & "." & Ver.Revision
        CSVGDV = New ClsCSV比較ODBC(dgvL, dgvR)
        ClsAtDGVCSVCom.DGCSV_DGV_見出しCellMouseDown(dgvL, AddressOf dgv_CellMouseDown)
        ClsAtDGVCSVCom.DGCSV_DGV_見出しCellMouseDown(dgvR, AddressOf dgv_CellMouseDown)
        lblStatusBar.Text = ""
        lbl結果.Text = ""
        lblSheetL.Text = ""
        lblSheetR.Text = ""
        ' Only non-empty values overwrite the boxes, so names supplied by Fsql win over whatever
        ' the boxes already hold.
        If SQLText <> "" Then txtFileL.Text = SQLText
        If CSVExt <> "" Then txtFileR.Text = CSVExt
    End Sub

    Private Sub CompareForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Auto-start needs both boxes non-blank after trimming; otherwise the form opens idle.
        If AutoStart AndAlso txtFileL.Text.Trim <> "" AndAlso txtFileR.Text.Trim <> "" Then
            ' AndAlso short-circuits: if the left read returns -1 the right file is not read and
            ' no comparison runs; comparison starts only when both reads return 0 or more.
            If ファイル読込(ClsCSV比較ODBC.cDGVL) >= 0 AndAlso ファイル読込(ClsCSV比較ODBC.cDGVR) >= 0 Then
                比較実行()
            End If
        End If
    End Sub

    ''' <summary>
    ''' 左(0)または右(1)のファイルを読み込みます。戻り値は CSV読込表示 の値（エラー時 -1）。
    ''' </summary>
    Public Function ファイル読込(ByVal pDGVNo As Integer) As Integer
        ' Any number other than cDGVR selects the left text box and label.
        Dim txt As TextBox = If(pDGVNo = ClsCSV比較ODBC.cDGVR, txtFileR, txtFileL)
        Dim lbl As Label = If(pDGVNo = ClsCSV比較ODBC.cDGVR, lblSheetR, lblSheetL)
        Dim Sheet As String = シート名(pDGVNo)
        Dim rt As Integer = CSVGDV.CSV読込表示(pDGVNo, txt.Text.Trim, lblStatusBar, Sheet)
        ' On a negative result the sheet label and シート名 are left untouched.
        If rt >= 0 Then
            シート名(pDGVNo) = Sheet
            lbl.Text = Sheet
            ' Column widths are adjusted only when the comparer's ColAutoSizeFg is on; otherwise
            ' the widths are left as they are.
            If CSVGDV.ColAutoSizeFg Then CSVGDV.列幅自動調整()
        End If
        Return rt
    End Function

    ''' <summary>
    ''' 左右のグリッドを比較し、件数を表示します。
    ''' </summary>
    Public Function 比較実行() As Integer
        ' Counts start at zero and are filled by グリッド比較 through its arguments.
        Dim 部分一致数, 左のみ数, 右のみ数, 左行数, 右行数 As Integer
        Dim rt As Integer = CSVGDV.グリッド比較(部分一致数, 左のみ数, 右のみ数, 左行数, 右行数, lblStatusBar)
        ' A negative return means the comparison stopped, and no counts are shown.
        If rt >= 0 Then
            lbl結果.Text = "部分一致=" & 部分一致数 & "  左のみ=" & 左のみ数 & "  右のみ=" & 右のみ数 & "  左行数=" & 左行数 & "  右行数=" & 右行数
        Else
            lbl結果.Text = "比較を中止しました。"
        End If
        Return rt
    End Function

    Private Sub btn読込L_Click(sender As Object, e As EventArgs) Handles btn読込L.Click
        ファイル読込(ClsCSV比較ODBC.cDGVL)
    End Sub

    Private Sub btn読込R_Click(sender As Object, e As EventArgs) Handles btn読込R.Click
        ファイル読込(ClsCSV比較ODBC.cDGVR)
    End Sub

    ''' <summary>
    ''' One handler for both browse buttons; the sender chooses which box receives the chosen name.
    ''' </summary>
    Private Sub btn参照_Click(sender As Object, e As EventArgs) Handles btn参照L.Click, btn参照R.Click
        Dim txt As TextBox = If(sender Is btn参照R, txtFileR, txtFileL)
        Using dlg As New OpenFileDialog
            dlg.Filter = "CSV・エクセル (*.csv;*.txt;*.tsv;*.xls;*.xlsx)|*.csv;*.txt;*.tsv;*.xls;*.xlsx|すべてのファイル (*.*)|*.*"
            ' GetFullPath resolves a relative name against the current directory, so "data\a.csv"
            ' opens the dialog in the data folder under it.
            If txt.Text.Trim <> "" Then dlg.InitialDirectory = Path.GetDirectoryName(Path.GetFullPath(txt.Text.Trim))
            If dlg.ShowDialog(Me) = DialogResult.OK Then txt.Text = dlg.FileName
        End Using
    End Sub

    Private Sub ファイル_DragEnter(sender As Object, e As DragEventArgs) Handles txtFileL.DragEnter, txtFileR.DragEnter, dgvL.DragEnter, dgvR.DragEnter
        ' Without a file list Effect stays None and the drop is refused.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' ファイル名欄か左右のグリッドに落としたファイルを、その側に読み込みます。
    ''' </summary>
    Private Sub ファイル_DragDrop(sender As Object, e As DragEventArgs) Handles txtFileL.DragDrop, txtFileR.DragDrop, dgvL.DragDrop, dgvR.DragDrop
        Dim Files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        ' Only the first dropped file is used.
        If Files Is Nothing OrElse Files.Length = 0 Then Exit Sub
        ' Either control on the right side means the right grid; all other senders mean the left.
        Dim No As Integer = If(sender Is txtFileR OrElse sender Is dgvR, ClsCSV比較ODBC.cDGVR, ClsCSV比較ODBC.cDGVL)
        If No = ClsCSV比較ODBC.cDGVR Then txtFileR.Text = Files(0) Else txtFileL.Text = Files(0)
        ファイル読込(No)
    End Sub

    Private Sub btn比較_Click(sender As Object, e As EventArgs) Handles btn比較.Click
        比較実行()
    End Sub

    Private Sub btn次検索_Click(sender As Object, e As EventArgs) Handles btn次検索.Click
        CSVGDV.次検索()
    End Sub

    Private Sub btn中止_Click(sender As Object, e As EventArgs) Handles btn中止.Click
        CSVGDV.作業中止 = False
    End Sub

    Private Sub btn列幅調整_Click(sender As Object, e As EventArgs) Handles btn列幅調整.Click
        CSVGDV.列幅自動調整()
    End Sub

    Private Sub btn設定_Click(sender As Object, e As EventArgs) Handles btn設定.Click
        Using f As New FrmCSV設定ODBC
            f.CSVGDV = CSVGDV
            f.左シート名 = シート名(ClsCSV比較ODBC.cDGVL)
            f.右シート名 = シート名(ClsCSV比較ODBC.cDGVR)
            f.pWorkFolder = Path.GetDirectoryName(Application.ExecutablePath)
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btn画面印刷_Click(sender As Object, e As EventArgs) Handles btn画面印刷.Click
        FrmCSV設定ODBC.画面ハードコピー(Me)
        lblStatusBar.Text = "画面印刷が終了しました。"
    End Sub

    Private Sub SplitContainer1_SizeChanged(sender As Object, e As EventArgs) Handles SplitContainer1.SizeChanged
        '左右のグリッドを同じ幅にする
        If SplitContainer1.Width > 2 Then SplitContainer1.SplitterDistance = SplitContainer1.Width \ 2
    End Sub

    Private Sub dgvL_Scroll(sender As Object, e As ScrollEventArgs) Handles dgvL.Scroll
        ' Passes the number of the grid that scrolled so CSVGDV knows which side moved.
        CSVGDV.HScroll(ClsCSV比較ODBC.cDGVL)
    End Sub

    Private Sub dgvR_Scroll(sender As Object, e As ScrollEventArgs) Handles dgvR.Scroll
        CSVGDV.HScroll(ClsCSV比較ODBC.cDGVR)
    End Sub

    '--------------------------------------------------------------------
    ' グリッドの右クリックメニュー（対象は右クリックしたグリッドとセル）
    '--------------------------------------------------------------------
    Friend _MenuDGVNo As Integer = ClsCSV比較ODBC.cDGVL
    ''' <summary>
    ''' Set only by dgv_CellMouseDown on a right click and read by the menu handlers below, so a
    ''' menu action applies to the last right-clicked cell.
    ''' </summary>
    Friend _MenuRow As Integer = 0
    Friend _MenuCol As Integer = 0

    Private Sub dgv_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvL.CellMouseDown, dgvR.CellMouseDown
        ' Left clicks do not move the menu target.
        If e.Button <> MouseButtons.Right Then Exit Sub
        _MenuDGVNo = If(sender Is dgvR, ClsCSV比較ODBC.cDGVR, ClsCSV比較ODBC.cDGVL)
        ' Header rows and columns report -1; clamping makes a right click on column 3's header
        ' target row 0, column 3.
        _MenuRow = Math.Max(e.RowIndex, 0)
        _MenuCol = Math.Max(e.ColumnIndex, 0)
    End Sub

    ''' <summary>
    ''' One handler serves both menu items; the sender chooses between the scattered and the plain
    ''' duplicate search.
    ''' </summary>
    Private Sub mnu重複行調査_Click(sender As Object, e As EventArgs) Handles mnu重複行調査.Click, mnu離散重複行調査.Click
        Dim 重複件数, 全行数 As Integer
        Dim rt As Integer
        If sender Is mnu離散重複行調査 Then
            rt = CSVGDV.離散重複行調査(_MenuDGVNo, 重複件数, 全行数, lblStatusBar)
        Else
            rt = CSVGDV.重複行調査(_MenuDGVNo, 重複件数, 全行数, lblStatusBar)
        End If
        ' On failure the result label keeps its previous text.
        If rt >= 0 Then lbl結果.Text = "重複行=" & 重複件数 & "  全行数=" & 全行数
    End Sub

    Private Sub mnu列比較対象外_Click(sender As Object, e As EventArgs) Handles mnu列比較対象外.Click
        ' Only the column index is passed, not the grid number.
        CSVGDV.列比較FG_ColSet(False, _MenuCol)
    End Sub

    Private Sub mnu列比較全対象_Click(sender As Object, e As EventArgs) Handles mnu列比較全対象.Click
        ' Undoes every earlier exclusion at once.
        CSVGDV.列比較FG_AllSet(True)
    End Sub

    Private Sub mnu比較開始行_Click(sender As Object, e As EventArgs) Handles mnu比較開始行.Click
        CSVGDV.比較行開始位置_Set(_MenuDGVNo, _MenuRow)
    End Sub

    Private Sub mnuCSVコピー_Click(sender As Object, e As EventArgs) Handles mnuCSVコピー.Click
        Dim strCSV As String = CSVGDV.GetLineToCSV(_MenuDGVNo, _MenuRow)
        ' Clipboard.SetText rejects an empty string, so the copy is skipped then; the status bar
        ' is still overwritten, clearing it.
        If strCSV <> "" Then Clipboard.SetText(strCSV)
        lblStatusBar.Text = strCSV
    End Sub

End Class
