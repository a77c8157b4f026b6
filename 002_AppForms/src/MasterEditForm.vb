' Edits, in a grid, the rows of one 使用目的 group of the master table MasterTableName, and writes
' them back only after a set of checks passes. Frm_Load fills in defaults, inserts the SYSTEM_CODE
' row, and reads the rows of CurrentCode. The grid's headers, the visible extra columns, the code
' checks and the column settings all come from option fields that M_D.LoadByKey returns for that
' purpose. The SYSTEM_CODE group lists the purposes themselves. Drilling in from it (データ編集) or
' picking from a list (リムーブ選択) switches CurrentCode and reads again. Saving passes a delete of the
' whole purpose and the grid to EdDb.DGVToDB. After a successful save, the form closes.
Imports System.Data.Odbc
Imports System.Text.RegularExpressions

Partial Public Class MasterEditForm

    Public SettingsKey As String = "" '呼び出し元プログラム名
    Public DbConnection As OdbcConnection = Nothing '呼び出し元のDB接続情報
    ''' <summary>
    ''' The 使用目的 whose rows are shown and saved. If it is empty at load it becomes SYSTEM_CODE.
    ''' Every saved row gets this value, upper-cased, in column 0.
    ''' </summary>
    Public CurrentCode As String = ""
    ''' <summary>
    ''' Table name concatenated into every SQL statement here. If it is empty at load it becomes
    ''' DEFAULT_TABLE, and ActiveTableName is copied from it.
    ''' </summary>
    Public MasterTableName As String = "ST902"

    Public FormWidth As Integer = 800 '起動時のフォームサイズ
    Public FormHeight As Integer = 500 '起動時のフォームサイズ
    ''' <summary>
    ''' Passed to EdDb.WriteToDGV on every read.
    ''' </summary>
    Public PageSize As Integer = 10

    ''' <summary>
    ''' Frm_Load resets this to 0. It becomes 1 only after DGVToDB succeeds, so that closing the
    ''' form just before skips the confirmation prompt.
    ''' </summary>
    Public IsSaved As Integer = 0 '1のとき保存済み
    Private Const DEFAULT_TABLE As String = "ST902"
    ''' <summary>
    ''' Purpose code of the list of purposes. 新規追加 inserts its row, and the double-click value
    ''' picker leaves its rows out.
    ''' </summary>
    Private Const SYSTEM_CODE As String = "ST999"
    Public ActiveTableName As String = "ST902"
    Public AppName As String = My.Application.Info.AssemblyName

    Private Const 定数_汎用マスタ_テーブル = "_汎用微小マスタ"

#Region "変数"
    Private m_Items() As ClsAtODBC.atODBCSchemaTableType

    ''' <summary>
    ''' Row clipboard for copy, insert and overwrite. Each read resets it to length 1. With a
    ''' 15-column grid, insert and overwrite therefore do nothing until a row has been copied.
    ''' </summary>
    Private gBuff() As Object = {}
    ''' <summary>
    ''' Grid column indexes. At save, column 0 is overwritten with CurrentCode. Column 1 is the
    ''' code, which is checked for emptiness, character type and length. Column 2 is the name, which
    ''' must not be empty. Columns 5 to 13 are the extra columns that Option05 names. Column 14 is
    ''' stamped with the time and hidden.
    ''' </summary>
    Private Const C0_行NO = 0
    Private Const C1_名称_CODE = 1
    Private Const C2_CODE_名称 = 2
    Private Const C3_ST901の直接入力 = 3
    Private Const C4_CODE1桁目 = 4
    Private Const C5_1 = 5
    Private Const C6_2 = 6
    Private Const C7_3 = 7
    Private Const C8_4 = 8
    Private Const C9_5 = 9
    Private Const C10_6 = 10
    Private Const C11_7 = 11
    Private Const C12_8 = 12
    Private Const C13_9 = 13
    Private Const C14_TagString = 14


    ''' <summary>
    ''' Created in Frm_Load over DbConnection before the first read. データ読み込み needs it for LoadByKey.
    ''' </summary>
    Private M_D As StatusTableAccess

    ''' <summary>
    ''' Required code length taken from the first part of Option04. The length check runs only when
    ''' this is above 0, so -1 or 0 means no check.
    ''' </summary>
    Private idx桁数 As Integer = -1
    ''' <summary>
    ''' Character type taken from the second part of Option04. 1 allows digits only, 2 allows A-Z
    ''' and 0-9; any other value means no check.
    ''' </summary>
    Private idx文字種 As Integer = -1
    ''' <summary>
    ''' Option06 of the current purpose. At save it is passed to DGCSV_DGV_列設定チェック, and a result
    ''' below 1 blocks the save.
    ''' </summary>
    Private mTagString As String = ""

    ''' <summary>
    ''' Column settings parsed from Option07. Each read empties it and rebuilds it. The double-click
    ''' picker also reads it to skip columns marked read-only.
    ''' </summary>
    Private sp() As ClsAtDGVCSVCom.DGCSV_列設定Type = {}

    ''' <summary>
    ''' CurrentCode as the caller gave it, taken before the default is applied. It keys the saved
    ''' window position, so the key stays the same when CurrentCode changes later. With "" the key
    ''' is just "_汎用微小マスタ".
    ''' </summary>
    Private m_Table_Base As String = ""

    Dim _com As New ClsAtCom
    Dim gCk As New ClsAtDGVCSVCom
    Dim gDb As New ClsAtODBC
    Dim EdDb As New ClsAtODBC_Grid

#End Region

    ''' <summary>
    ''' The cancel button gets its handler here rather than through Handles. The header mouse-down
    ''' helper is given MainGrid and dgv_main_CellMouseDown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler btnキャンセル.Click, AddressOf CancelButton_Click
        ClsAtDGVCSVCom.DGCSV_DGV_見出しCellMouseDown(MainGrid, AddressOf dgv_main_CellMouseDown)
    End Sub

    Private Sub Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim r As Integer = 0

        ' Must be taken before the empty-code default below, so that the registry key matches the
        ' one Form_Closing uses.
        m_Table_Base = CurrentCode

        Dim fix_sql1 As String

        _com.atフォームタイトル表示(Me, SettingsKey, True, "")

        AppGlobals.Registry.AtRegistry画面表示位置読込_表示(Me, AppName, "_汎用微小マスタ" & m_Table_Base, FormWidth, FormHeight, 0, 0)

        IsSaved = 0

        MainGrid.Columns.Clear()


        ' CreateTable is called on every load, before any read uses M_D.
        M_D = New StatusTableAccess(DbConnection)
        M_D.CreateTable()

        If CurrentCode = "" Then
            CurrentCode = SYSTEM_CODE
        End If
        If MasterTableName = "" Then
            MasterTableName = DEFAULT_TABLE
        End If
        ActiveTableName = MasterTableName

        ' The label shows the 名称 of the system row whose pcode is the current code, with quotes
        ' doubled. For example, CurrentCode A'1 gives pcode= 'A''1'.
        fix_sql1 = "select 名称 from " + MasterTableName +
                " where 使用目的= '" + SYSTEM_CODE.Trim() + "' and pcode= '" + CurrentCode.Trim().Replace("'", "''") + "' "

        UsagePurposeTextBox.Text = ""
        UsagePurposeLabel.Text = ""
        UsagePurposeTextBox.Text = CurrentCode
        UsagePurposeLabel.Text = gDb.GetValue(DbConnection, fix_sql1, Nothing)

        ' Puts the system row in place before the first read. Its result is not used, since 新規追加
        ' always returns 1.
        r = 新規追加()

        ' A negative result comes from a blank code, a missing or closed connection, or a negative
        ' settings result. The message shows the code after ＳＱＬ=.
        r = データ読み込み(CurrentCode)
        If r < 0 Then
            MessageBox.Show("データベースの読みに失敗しました。" & vbCrLf + vbCrLf + vbCrLf + "ＳＱＬ=" + CurrentCode, "ＤＢ読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' An unsaved form asks first, and answering No keeps it open. The cancel button and a
        ' successful save both come through here. The window position is stored only when the
        ' close goes ahead.
        If IsSaved = 0 Then
            If MessageBox.Show("閉じますか?", "確認", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        AppGlobals.Registry.AtRegistry画面表示位置保存(Me, AppName, "_汎用微小マスタ" & m_Table_Base)

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' The result is not used, because データ保存 shows its own messages and closes the form on
        ' success.
        Dim r As Integer = データ保存()
    End Sub

    Private Sub btn読込_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadButton.Click
        データ編集()
    End Sub

    ' キャンセル: 閉じる (未保存なら Form_Closing が確認する)
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

#Region "画面リサイズ"
    '---------------------------------------------------------------------------
    'フォームサイズを変更する
    '
    '   機能：フォームサイズが変更されたらコントロール類のサイズも変える
    '
    '   引数:
    '   戻値: なし
    '
    '   備考:
    '---------------------------------------------------------------------------
    Private Sub Frm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' When the window is minimized the client area is empty, and the arithmetic below would
        ' give negative sizes.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        ' The menu height is also used as the height of the bottom bar.
        Dim h0 As Integer = MainMenu.Height 'ステータスバーの高さ、メニューバーの高さ

        Dim s1 As Size = Me.ClientSize

        ' The bottom bar is the status label followed by three 60-pixel buttons with 2-pixel gaps.
        ' With a client width of 800, the label is 608 wide, Save starts at 610, Load at 672 and
        ' Cancel at 734.
        StatusLabel.Top = s1.Height - h0 - 2
        StatusLabel.Left = 2
        StatusLabel.Width = s1.Width - 12 - 180

        StatusLabel.Height = 23

        SaveButton.Top = s1.Height - h0 - 2
        SaveButton.Left = StatusLabel.Width + 2
        SaveButton.Width = 60
        SaveButton.Height = 23
        LoadButton.Top = s1.Height - h0 - 2
        LoadButton.Left = StatusLabel.Width + 62 + 2
        LoadButton.Width = 60
        LoadButton.Height = 23
        btnキャンセル.Top = s1.Height - h0 - 2
        btnキャンセル.Left = StatusLabel.Width + 62 + 62 + 2
        btnキャンセル.Width = 60
        btnキャンセル.Height = 23

        UsagePurposeLabel.Width = s1.Width - 4 - UsagePurposeLabel.Left

        ' The grid sits under the menu and the purpose text box. With h0 = 24, a text box height
        ' of 23 and a client height of 500, the grid's top is 57 and its height is 500 - 50 - 6 -
        ' 31 = 413, which ends above the bar at 474.
        MainGrid.Top = h0 + (UsagePurposeTextBox.Height + 10)
        MainGrid.Left = 2
        MainGrid.Width = s1.Width - 4
        MainGrid.Height = s1.Height - (h0 * 2 + 2) - 2 - 2 - 2 - (UsagePurposeTextBox.Height + 8)


        MainGrid.ResumeLayout()
        MainGrid.Refresh()
        Refresh()
        Application.DoEvents()

    End Sub
#End Region

#Region "初期表示処理"

    Private Sub データ編集()

        Dim str1 As String = ""
        Dim ret As Integer
        Dim fix_sql As String

        Try
            ' Drilling in works only from the system list, where column 1 holds purpose codes.
            ' Errors before the read, such as having no current cell, are swallowed.
            If CurrentCode = SYSTEM_CODE Then
                ' Assigning a DBNull code cell to the string throws. The Catch then sees an empty
                ' str1 and shows no message. An empty new row gives Nothing, which the read
                ' rejects without a message.
                str1 = MainGrid(C1_名称_CODE, MainGrid.CurrentCell.RowIndex).Value
                ret = データ読み込み(str1)
                If ret >= 0 Then
                    '処理終了
                    fix_sql = "select 名称 from " + MasterTableName + " where 使用目的= '" + SYSTEM_CODE.Trim + "' and pcode= '" + str1.Trim.Replace("'", "''") + "' "

                    ' CurrentCode changes only after a non-negative read, so a later save deletes
                    ' and writes under the new purpose.
                    CurrentCode = str1
                    Me.UsagePurposeTextBox.Text = str1

                    UsagePurposeLabel.Text = gDb.GetValue(DbConnection, fix_sql, Nothing)
                ElseIf Trim(str1) <> "" Then
                    ' The read failed after putting str1's rows in the grid (e.g. an Option07 column
                    ' spec it cannot parse): CurrentCode's rows are read back, as in the Catch below.
                    データ読み込み(CurrentCode)
                    MessageBox.Show("データベースの読みに失敗しました。" & vbCrLf + vbCrLf + vbCrLf + "ＳＱＬ=" + str1, "ＤＢ読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

        Catch ex As Exception
            ' An error inside the read may leave str1's rows in the grid while CurrentCode stays: the
            ' rows of CurrentCode are read back, so a save cannot write str1's rows under it.
            If str1 <> "" Then
                データ読み込み(CurrentCode)
                MessageBox.Show("データベースの読みに失敗しました。" & vbCrLf + vbCrLf + ex.Message + vbCrLf + "ＳＱＬ=" + str1, "ＤＢ読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills MainGrid with the rows whose 使用目的 is s and sets up headers, extra columns, code checks
    ''' and column settings from that purpose's options. It returns -1 before touching the grid when
    ''' s is Nothing or blank, or when the connection is missing or Closed; connection states other
    ''' than Closed go on. Otherwise it returns the LoadByKey result, or the Option07 parse result
    ''' when Option07 is set.
    ''' </summary>
    Private Function データ読み込み(ByVal s As String) As Integer
        Dim UI As StatusTableAccess.StatusRecord
        Dim GR As Integer
        Dim mes As String
        Dim PCODE As String = ""

        mes = ""
        UI = New StatusTableAccess.StatusRecord

        'キー値読み込み
        Dim fixStr() As String = Nothing

        If s Is Nothing Then
            Return -1
        End If

        If (s.Trim = "") Then
            Return -1
        End If

        'キー値読み込み
        Dim fix_sql As String = "select * from " + MasterTableName +
            " where 使用目的= '" & s.Trim().Replace("'", "''") & "' order by 使用目的,pCode"

        If (DbConnection Is Nothing) OrElse (DbConnection.State = ConnectionState.Closed) Then
            Return -1
        End If
        If s.Trim() = "" Then
            Return -1
        End If

        ' The mask keeps the start tick non-negative, so the elapsed time shown at the end is a
        ' plain difference in milliseconds.
        Dim sw_s As Integer = Environment.TickCount And Integer.MaxValue
        StatusLabel.Text = "データ読み込み中。。。"
        StatusLabel.Refresh()

        ' Clears the copied row. Its new length of 1 blocks insert and overwrite until the next
        ' copy.
        ReDim gBuff(0)

        ' Removes the previous purpose's columns and headers before the grid is refilled.
        MainGrid.Columns.Clear()

        Dim recordMax As Integer = EdDb.WriteToDGV(DbConnection, fix_sql, MainGrid, True, Nothing, Nothing, PageSize, True)

        gCk.DGCSV_DGV_グリッドの初期設定(MainGrid)

        ' Both branches give PCODE = SYSTEM_CODE and mes = s, because s equals SYSTEM_CODE in the
        ' first one. For example, s = ST999 reads the settings of the purpose list itself.
        If s = SYSTEM_CODE Then
            PCODE = SYSTEM_CODE
            mes = SYSTEM_CODE
        Else
            PCODE = SYSTEM_CODE
            mes = s
        End If

        GR = M_D.LoadByKey(PCODE, mes, UI)

        ' idx桁数 and idx文字種 are cleared here and set only from Option04 below, so a purpose without
        ' Option04 (or without its type part), or GR <= 0, has no such check, whatever was read before.
        idx桁数 = -1
        idx文字種 = -1
        CodeCheckMenuItem.Text = ""
        ' Headers, extra columns and hiding column 14 apply only when LoadByKey returned more than
        ' 0. These lines index columns 1 to 14, so the grid needs at least 15 columns.
        If GR > 0 Then
            If UI.Option01.Trim <> "" Then
                MainGrid.Columns(1).HeaderText = UI.Option01
            End If
            If UI.Option02.Trim <> "" Then
                MainGrid.Columns(2).HeaderText = UI.Option02
            End If
            If UI.Option03.Trim <> "" Then
                MainGrid.Columns(3).HeaderText = UI.Option03
            End If
            If UI.Option04.Trim <> "" Then
                ' Option04 has the form length_type. Val turns text that is not numeric into 0.
                ' For example, "5_1" gives length 5, digits only; "6" gives length 6 and no type
                ' check; "x_2" gives no length check, alphanumerics only.
                fixStr = Split(UI.Option04.Trim, "_")
                If fixStr.Length >= 1 Then idx桁数 = CInt(Val(fixStr(0)))
                If fixStr.Length >= 2 Then idx文字種 = CInt(Val(fixStr(1)))
                CodeCheckMenuItem.Text = "桁数=" & idx桁数 & "  文字種=" & _com.CodeCk文字種言葉(idx文字種)
            End If
            If UI.Option05.Trim <> "" Then
                ' Option05 lists comma-separated headers for columns 5 to 13 in order. Columns
                ' with an entry are shown and the rest are hidden. For example, "色,サイズ" shows
                ' columns 5 and 6 and hides 7 to 13. An empty entry still shows its column, with
                ' an empty header.
                fixStr = Split(UI.Option05.Trim, ",")
                If fixStr.Length >= 1 Then
                    MainGrid.Columns(5).HeaderText = fixStr(0).Trim
                    MainGrid.Columns(5).Visible = True
                Else
                    MainGrid.Columns(5).Visible = False
                End If

                If fixStr.Length >= 2 Then
                    MainGrid.Columns(6).HeaderText = fixStr(1).Trim
                    MainGrid.Columns(6).Visible = True
                Else
                    MainGrid.Columns(6).Visible = False
                End If

                If fixStr.Length >= 3 Then
                    MainGrid.Columns(7).HeaderText = fixStr(2).Trim
                    MainGrid.Columns(7).Visible = True
                Else
                    MainGrid.Columns(7).Visible = False
                End If

                If fixStr.Length >= 4 Then
                    MainGrid.Columns(8).HeaderText = fixStr(3).Trim
                    MainGrid.Columns(8).Visible = True
                Else
                    MainGrid.Columns(8).Visible = False
                End If


                If fixStr.Length >= 5 Then
                    MainGrid.Columns(9).HeaderText = fixStr(4).Trim
                    MainGrid.Columns(9).Visible = True
                Else
                    MainGrid.Columns(9).Visible = False
                End If

                If fixStr.Length >= 6 Then
                    MainGrid.Columns(10).HeaderText = fixStr(5).Trim
                    MainGrid.Columns(10).Visible = True
                Else
                    MainGrid.Columns(10).Visible = False
                End If
                If fixStr.Length >= 7 Then
                    MainGrid.Columns(11).HeaderText = fixStr(6).Trim
                    MainGrid.Columns(11).Visible = True
                Else
                    MainGrid.Columns(11).Visible = False
                End If
                If fixStr.Length >= 8 Then
                    MainGrid.Columns(12).HeaderText = fixStr(7).Trim
                    MainGrid.Columns(12).Visible = True
                Else
                    MainGrid.Columns(12).Visible = False
                End If
                If fixStr.Length >= 9 Then
                    MainGrid.Columns(13).HeaderText = fixStr(8).Trim
                    MainGrid.Columns(13).Visible = True
                Else
                    MainGrid.Columns(13).Visible = False
                End If
            Else
                ' Without Option05 none of the extra columns are shown.
                MainGrid.Columns(5).Visible = False
                MainGrid.Columns(6).Visible = False
                MainGrid.Columns(7).Visible = False
                MainGrid.Columns(8).Visible = False
                MainGrid.Columns(9).Visible = False
                MainGrid.Columns(10).Visible = False
                MainGrid.Columns(11).Visible = False
                MainGrid.Columns(12).Visible = False
                MainGrid.Columns(13).Visible = False
            End If

            MainGrid.Columns(14).Visible = False

        End If

        ' Read whether or not LoadByKey succeeded, so an earlier purpose's value does not carry
        ' over.
        mTagString = UI.Option06.Trim()

        ReDim sp(-1)

        If UI.Option07.Trim() <> "" Then
            ' Placeholders in Option07 are replaced before it is parsed into sp. GR takes the
            ' parse result, so that result becomes the return value.
            GR = gCk.DGCSV_列設定追加(sp, MasterDataHelper.ApplyReplacements(UI.Option07.Trim(), MasterDataHelper.Placeholder))
        End If

        ' Applied even when sp is empty, which leaves whatever DGCSV_DGV_グリッドの初期設定 set.
        gCk.DGCSV_DGV_列設定適用(MainGrid, sp)

        ' Column 0 is hidden after the column settings are applied, so those settings cannot leave
        ' it visible.
        MainGrid.Columns(C0_行NO).Visible = False

        '終了処理
        StatusLabel.Text = ("読み込み終了 件数=" & recordMax & "      " & (Environment.TickCount And Integer.MaxValue) - sw_s)
        StatusLabel.Refresh()

        データ読み込み = GR

    End Function
#End Region

#Region "グリット初期セット"
    Private Sub DVG_Main_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MainGrid.CellEnter

        ' IME is turned off in columns 1 and 4, the columns that save upper-cases; every other
        ' column uses Hiragana input.
        Select Case e.ColumnIndex
            Case 1, 4
                MainGrid.ImeMode = ImeMode.Disable
            Case Else
                MainGrid.ImeMode = ImeMode.Hiragana
        End Select

    End Sub
#End Region

#Region "データグリッド"

    Private Sub dgv_main_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles MainGrid.CellMouseDown
        Dim filter As FrmAtGuridFilterB = New FrmAtGuridFilterB
        Dim ret As Integer

        ' The filter dialog is opened from every mouse-down on the grid. A result of 0 or more is
        ' shown as the row count after filtering; a negative result clears the status.
        ret = filter.画面表示(MainGrid, e, Nothing, "0 01", False, False)
        filter.Dispose()
        If ret >= 0 Then
            StatusLabel.Text = "絞り込み処理終了  件数=" & ret
        Else
            StatusLabel.Text = ""
        End If
        StatusLabel.Refresh()

    End Sub

    Private Sub dgv_main_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MainGrid.CellDoubleClick
        ' The result is not used; the picker sets the cell itself.
        Dim ret As Integer = データグリッド_CellDoubleClick(DbConnection, MainGrid, sp, e.RowIndex, e.ColumnIndex)
    End Sub

    ''' <summary>
    ''' Double-click on a cell: pick one of the values already stored in that column of the master
    ''' table (with how many rows hold it; the system rows left out) and put it in the cell. Only a
    ''' data cell of a visible column that is neither read-only in the grid nor in the column
    ''' settings (pSp) takes a value. Returns 1 when the cell was set, 0 when nothing was picked, -1 otherwise.
    ''' </summary>
    Private Function データグリッド_CellDoubleClick(ByVal pCn As OdbcConnection, ByVal pDGV As DataGridView, ByVal pSp() As ClsAtDGVCSVCom.DGCSV_列設定Type, ByVal pRow As Integer, ByVal pCol As Integer) As Integer

        ' Each guard returns -1 without opening the picker. The checks are: a header cell or an
        ' index out of range; no open connection; a hidden, read-only or unnamed column; or a
        ' column that sp marks read-only.
        If pRow < 0 OrElse pCol < 0 OrElse pCol >= pDGV.ColumnCount OrElse pRow >= pDGV.RowCount Then Return -1
        If pCn Is Nothing OrElse pCn.State <> ConnectionState.Open Then Return -1
        Dim col As DataGridViewColumn = pDGV.Columns(pCol)
        If Not col.Visible OrElse col.ReadOnly OrElse col.Name = "" Then Return -1
        If pSp IsNot Nothing AndAlso pSp.Any(Function(s) s.列番号 = pCol AndAlso s.読取専用) Then Return -1

        ' The column name is bracket-quoted with "]" doubled, so a column named a]b becomes
        ' [a]]b].
        Dim fld As String = "[" & col.Name.Replace("]", "]]") & "]"
        ' The picker hides its first column, so the value comes twice: hidden, then under the header.
        Dim sql As String = "select " & fld & " as [_値], " & fld & " as [" & col.HeaderText.Replace("]", "]]") & "], count(*) as 件数" &
            " from " & MasterTableName & " where 使用目的 <> '" & SYSTEM_CODE & "' and " & fld & " is not null" &
            " group by " & fld & " order by " & fld

        Dim ans() As Object = {}
        Dim picker As New Frm一覧選択ODBC
        ' ans(1) is the visible copy of the chosen value. It is written to the cell as a string
        ' even when the column is numeric.
        Dim n As Integer = picker.表示選択(pCn, sql, ans, "", -1, 1, col.HeaderText & "  入力済みの値", 400, 300)
        If n > 0 AndAlso ans.Length >= 2 Then
            pDGV.Item(pCol, pRow).Value = CStr(ans(1))
            Return 1
        End If
        Return 0

    End Function

    Private Sub dgv_main_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles MainGrid.CellMouseClick

        Dim FR As Integer = 0
        Dim ST As String = ""

        '右クリック中
        If e.ColumnIndex > -1 AndAlso e.RowIndex > -1 Then
            If e.Button = MouseButtons.Right Then

                ST = MainGrid.Item(e.ColumnIndex, e.RowIndex).Value

                FR = My.Forms.TextDialog.InputText(ST, 1, True, "", 600, 300)
                If FR > 0 Then
                    MainGrid.Item(e.ColumnIndex, e.RowIndex).Value = ST
                End If

            End If

        End If

    End Sub
#End Region

#Region "メニよういご"
    Private Sub コピー処理(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyRowMenuItem.Click
        Dim cc As Integer

        ' The buffer is sized to the current column count. Paste and overwrite accept it only
        ' while that count is unchanged. With no row or no current cell there is nothing to copy.
        If MainGrid.CurrentCell Is Nothing Then Exit Sub
        ' The buffer gets one slot per column, and every value of the current row is copied in
        ' column order.
        ReDim gBuff(MainGrid.ColumnCount - 1)
        Dim str1 As Integer = MainGrid.CurrentCell.RowIndex

        For cc = 0 To MainGrid.ColumnCount - 1

            gBuff(cc) = MainGrid(cc, str1).Value
        Next

    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowMenuItem.Click
        Dim cc As Integer
        Dim str1 As Integer

        If MainGrid.CurrentCell Is Nothing Then Exit Sub
        ' The buffer's length must match the current column count. For example, after a read the
        ' buffer has length 1, so nothing is pasted.
        If gBuff.Length = MainGrid.ColumnCount Then

            str1 = MainGrid.CurrentCell.RowIndex

            ' The new row takes the current row's index, which pushes the current row down, and is
            ' then filled from the buffer.
            MainGrid.Rows.Insert(str1)

            For cc = 0 To MainGrid.ColumnCount - 1

                MainGrid(cc, str1).Value = gBuff(cc)
            Next

        End If

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OverwriteRowMenuItem.Click
        Dim cc As Integer
        Dim str1 As Integer

        If MainGrid.CurrentCell Is Nothing Then Exit Sub
        ' Same length check as insert, but the current row's values are replaced in place.
        If gBuff.Length = MainGrid.ColumnCount Then

            str1 = MainGrid.CurrentCell.RowIndex

            For cc = 0 To MainGrid.ColumnCount - 1

                MainGrid(cc, str1).Value = gBuff(cc)
            Next

        End If

    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowMenuItem.Click
        If MainGrid.CurrentCell Is Nothing Then Exit Sub
        Dim str1 As Integer = MainGrid.CurrentCell.RowIndex

        ' Removes the row of the current cell, not every selected row.
        MainGrid.Rows.RemoveAt(str1)

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertBlankRowMenuItem.Click
        Dim str1 As Integer

        ' Inserts an empty row above the current one. Any error, such as having no current cell,
        ' is swallowed.
        Try
            str1 = MainGrid.CurrentCell.RowIndex
            MainGrid.Rows.Insert(str1)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppendBlankRowMenuItem.Click

        ' Appends an empty row at the end, whatever the current cell is.
        MainGrid.Rows.Add()

    End Sub

    Private Sub ToolStripMenu保存_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveMenuItem.Click

        Dim size As Integer
        ' The result is not used, because the save shows its own messages.
        size = データ保存()

    End Sub

    Private Sub ToolStripMenu読込_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadMenuItem.Click

        データ編集()

    End Sub

#End Region

#Region "データベースへ保存"

    ''' <summary>
    ''' Checks and saves the grid. The order is: commit the edit, normalize every row, require a
    ''' code, check character type and length, require a name, run the column-setting check, ask for
    ''' confirmation, then call DGVToDB. The first failure shows its message and returns -1. It
    ''' returns 0 when the user declines and 1 after saving, in which case the form has already
    ''' closed.
    ''' </summary>
    Private Function データ保存() As Integer

        Dim reg As Regex = New Regex("^[0-9]+$")
        Dim regAZ As Regex = New Regex("^[A-Z0-9]+$")

        Dim r As Integer
        Dim QR As DialogResult
        Dim mes As String = ""

        Dim buf As String = ""
        Dim strBackUpTableName As String = ""

        ' Clearing the current cell ends any open edit, so its value is in the grid before the
        ' checks.
        MainGrid.CurrentCell = Nothing '現在のセル確定

        '文字列変換
        Dim fix_sql_d As String = "Delete from " + MasterTableName + " where 使用目的= '" & CurrentCode.Trim().Replace("'", "''") + "'  ;"
        strBackUpTableName = MasterTableName

        r = 0

        For rr As Integer = 0 To MainGrid.Rows.Count - 1
            ' Every row is written under CurrentCode, including rows pasted from another purpose.
            MainGrid.Item(C0_行NO, rr).Value = CurrentCode.ToUpper.Trim
            buf = MainGrid.Item(C1_名称_CODE, rr).Value
            ' Empty cells give Nothing and are skipped here; the Trim below then turns them into
            ' "".
            If IsNothing(buf) = False Then
                MainGrid.Item(C1_名称_CODE, rr).Value = buf.ToUpper.Trim()
            End If

            buf = MainGrid.Item(C2_CODE_名称, rr).Value
            If IsNothing(buf) = False Then
                MainGrid.Item(C2_CODE_名称, rr).Value = buf.Trim()
            End If

            buf = MainGrid.Item(C3_ST901の直接入力, rr).Value
            If IsNothing(buf) = False Then
                MainGrid.Item(C3_ST901の直接入力, rr).Value = buf.Trim()
            End If
            buf = MainGrid.Item(C4_CODE1桁目, rr).Value
            If IsNothing(buf) = False Then
                MainGrid.Item(C4_CODE1桁目, rr).Value = buf.ToUpper.Trim()
            End If
        Next

        '-------------------------------------------------------------------------
        For rr As Integer = 0 To MainGrid.Rows.Count() - 1
            MainGrid.Item(C1_名称_CODE, rr).Value = Trim(MainGrid.Item(C1_名称_CODE, rr).Value)
            MainGrid.Item(C2_CODE_名称, rr).Value = Trim(MainGrid.Item(C2_CODE_名称, rr).Value)

            ' Each row's column 14 gets the current time before validation, so it is set even when
            ' a later check stops the save.
            MainGrid.Item(C14_TagString, rr).Value = _com.atGetNowYYMMDDHHMMSS()
            ' The row number in the message starts at 1. For example, an empty code in the third
            ' row shows 行数=3.
            If MainGrid.Item(C1_名称_CODE, rr).Value Is Nothing OrElse Trim(MainGrid.Item(C1_名称_CODE, rr).Value) = "" Then
                MessageBox.Show("コード欄が未入力です。 " + vbCrLf + vbCrLf + "行数=" + (rr + 1).ToString, "マスタ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
                r = -1
                Return r
            End If
        Next

        '-----------半角数字-------------------------------------------------------------
        If idx文字種 = 1 Then

            For rr As Integer = 0 To MainGrid.Rows.Count() - 1
                ' Full-width characters are narrowed before the match, so "１２３" becomes "123" and
                ' passes, while "12A" fails.
                MainGrid.Item(C1_名称_CODE, rr).Value = StrConv(Trim(MainGrid.Item(C1_名称_CODE, rr).Value), vbNarrow)

                If reg.IsMatch(MainGrid.Item(C1_名称_CODE, rr).Value) = False Then
                    MessageBox.Show("コードに数値以外が含まれています。 Code= " & MainGrid.Item(C1_名称_CODE, rr).Value & vbCrLf & "" & vbCrLf & "行数=" & (rr + 1), "編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    r = -1
                    Return r
                End If
            Next
        End If
        '-----------半角英数字-------------------------------------------------------------
        If idx文字種 = 2 Then

            For rr As Integer = 0 To MainGrid.Rows.Count() - 1
                ' Codes were upper-cased above, so "ａｂ１" becomes "ＡＢ１" and then "AB1", which
                ' passes.
                MainGrid.Item(C1_名称_CODE, rr).Value = StrConv(Trim(MainGrid.Item(C1_名称_CODE, rr).Value), vbNarrow)

                If regAZ.IsMatch(MainGrid.Item(C1_名称_CODE, rr).Value) = False Then
                    MessageBox.Show("コードに半角英数字以外が含まれています。 Code= " & MainGrid.Item(C1_名称_CODE, rr).Value & vbCrLf & "" & vbCrLf & "行数=" & (rr + 1), "編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    r = -1
                    Return r
                End If
            Next
        End If
        '---------桁数---------------------------------------------------------------
        If idx桁数 > 0 Then
            For rr As Integer = 0 To MainGrid.Rows.Count() - 1
                ' Counted after any narrowing. With 桁数 = 5, the code "1234" stops the save.
                If MainGrid.Item(C1_名称_CODE, rr).Value.Length <> idx桁数 Then
                    MessageBox.Show("コードの桁数が違います 桁数= " & idx桁数 & vbCrLf + vbCrLf + "行数=" + (rr + 1).ToString, "編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    r = -1
                    Return r
                End If
            Next
        End If
        '-------------------------------------------------------------------------
        For rr As Integer = 0 To MainGrid.Rows.Count() - 1
            MainGrid.Item(C2_CODE_名称, rr).Value = Trim(MainGrid.Item(C2_CODE_名称, rr).Value)
            ' The name check comes after all code checks, so a row with both problems reports the
            ' code first.
            If MainGrid.Item(C2_CODE_名称, rr).Value Is Nothing OrElse Trim(MainGrid.Item(C2_CODE_名称, rr).Value) = "" Then
                MessageBox.Show("名称欄が未入力です。 " + vbCrLf + vbCrLf + "行数=" + (rr + 1).ToString, "マスタ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
                r = -1
                Return r
            End If
        Next

        'とじコードチェック
        r = gCk.DGCSV_DGV_列設定チェック(MainGrid, mTagString)
        If r < 1 Then
            Return -1
        End If

        '-------------------------------------------------------------------------
        QR = MessageBox.Show("保存しますか？", "更新", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If QR = Windows.Forms.DialogResult.Yes Then
            '-------------------------------------------------------------------------
            r = EdDb.DGVToDB(DbConnection, strBackUpTableName, MainGrid, fix_sql_d, StatusLabel)
            If r >= 0 Then
                StatusLabel.Text = "追加成功"
                MainGrid.Columns.Clear()

                MsgBox("成功!")
                IsSaved = 1
                ' IsSaved is set before Close, so Form_Closing does not ask again but still saves
                ' the window position.
                Me.Close()      'チェックOK
                Return 1

            Else
                StatusLabel.Text = "追加失敗"
                Return -1
            End If
        End If

        ' Reached when the user declines. The grid keeps the normalized values and the time
        ' stamps.
        Return 0

    End Function

    ''' <summary>
    ''' Asks for confirmation, then deletes every row of the current purpose through SQLExe. It
    ''' returns -1 with a message on a negative result, 1 after clearing the grid's columns, and 0
    ''' when the user declines.
    ''' </summary>
    Private Function データ削除() As Integer
        Dim r As Integer
        Dim QR As DialogResult

        '文字列変換
        Dim fix_sql_d As String = "Delete from " + MasterTableName + " where 使用目的= '" & CurrentCode.Trim().Replace("'", "''") + "'  ;"

        QR = MessageBox.Show("実行しますか？", "更新", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If QR = Windows.Forms.DialogResult.Yes Then
            r = gDb.SQLExe(DbConnection, fix_sql_d, Nothing)
            If r < 0 Then
                StatusLabel.Text = "削除失敗"
                MessageBox.Show("削除に失敗しました。", "削除", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            Else
                StatusLabel.Text = "削除成功"
                MainGrid.Columns.Clear()
                MessageBox.Show("削除終了", "削除", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return 1
            End If
        End If

        Return 0

    End Function
#End Region

#Region "ユーザ選択"
    ''' <summary>
    ''' Double-clicking the purpose box opens the purpose picker.
    ''' </summary>
    Private Sub dgv_Main_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UsagePurposeTextBox.MouseDoubleClick

        リムーブ選択()

    End Sub

    Private Sub txtCodeTo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UsagePurposeTextBox.KeyDown

        Dim idx As Integer

        ' The End key in the purpose box opens the same picker.
        If e.KeyCode = Windows.Forms.Keys.End Then
            idx = リムーブ選択()
        End If

    End Sub

    ''' <summary>
    ''' Lists the system rows as code, name and description. When the user chooses one, it sets
    ''' CurrentCode and the label from the first two answer fields before reading, keeps them
    ''' whatever the read returns, and returns 1. Otherwise it returns -1. The dialog is disposed on
    ''' both paths.
    ''' </summary>
    Private Function リムーブ選択() As Integer

        Dim OpDialog As Frm一覧選択ODBC

        Dim KEY_CODE As String = ""
        Dim KEY_NAME As String = ""

        Dim idx As Integer = 0

        OpDialog = New Frm一覧選択ODBC

        Dim selectName As String
        selectName = "select pCode as コード, 名称, 説明 from " + MasterTableName + " where 使用目的= '" & SYSTEM_CODE.Trim() + "' order by 使用目的,pCode"

        OpDialog.me_caption = "汎用マスタ  一覧選択"
        OpDialog.wkCn = DbConnection
        OpDialog.SQL = selectName
        ' (no counterpart in Frm一覧選択ODBC: OpDialog.m_fIdx_CODE = 1)

        OpDialog.Me_Width = 500
        OpDialog.Me_Height = 300

        OpDialog.ShowDialog()

        If OpDialog.pRt > 0 Then
            CurrentCode = OpDialog.AnsArr(0)
            Me.UsagePurposeTextBox.Text = OpDialog.AnsArr(0)
            Me.UsagePurposeLabel.Text = OpDialog.AnsArr(1)

            OpDialog.Dispose()

            idx = データ読み込み(CurrentCode)
            Return 1
        End If

        OpDialog.Dispose()
        Return -1

    End Function
#End Region

#Region "初期データ登録"
    ''' <summary>
    ''' Inserts the purpose-list row, with SYSTEM_CODE as both 使用目的 and pCode, a fixed name and
    ''' description, and empty other fields. This runs on every load. Any exception from the insert
    ''' is swallowed, and the insert's result is not used.
    ''' </summary>
    Private Function 新規追加() As Integer

        Dim r As Integer = 0

        Dim buf As String = ""
        Dim buf_sql As String = "Insert Into  " + MasterTableName + " (使用目的,pCode,名称,説明,表示順,ST902_Y01,ST902_Y02,ST902_Y03,ST902_Y04,ST902_Y05,ST902_Y06,ST902_Y07,ST902_Y08,ST902_Y09)"

        buf_sql += " Values (  '" & SYSTEM_CODE.Trim + "','" & SYSTEM_CODE.Trim + "','システム管理テーブル','汎用テーブル管理用','','','','','','','','','','')  ;"

        Try
            r = gDb.SQLExe(DbConnection, buf_sql, buf)
        Catch ex As Exception

        End Try

        Return 1

    End Function
#End Region

End Class
