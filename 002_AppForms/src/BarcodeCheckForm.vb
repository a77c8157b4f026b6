' Compares two barcode-reading runs stored in ApBar_001, one with 確認区分 本番 and one with 確認区分 確認,
' and reports reads that appear in only one of them. The caller fills the Friend input fields
' before showing the form, and Load puts the caller's lot in its own box and the newest lot of the
' other side in the other box. Running the check compares row counts, then 消込 marks matching rows
' in each lot with CheckFG_確認 = 7. Rows still unmarked are exported to an .xls in the output
' folder and opened. The back and re-import buttons leave the caller's answer in _selectedResult
' and _selectedLotNo before closing, and every query uses the connection at _connectionIndex after
' OpenDb.
Option Explicit On
Imports System.Data.Odbc

Public Class BarcodeCheckForm
#Region " 宣言部 "
    ''' <summary>
    ''' Result codes left in _selectedResult for the caller: 0 when backing out, -1 to re-read the
    ''' 本番 lot and -2 to re-read the 確認 lot. チェック実行 also returns the two negative codes to say which
    ''' side has more unmatched rows.
    ''' </summary>
    Friend Const ChoiceCancel As Integer = 0
    Friend Const ChoiceProduction As Integer = -1
    Friend Const ChoiceConfirmation As Integer = -2

    ''' <summary>
    ''' Inputs set by the caller before Show: the lot it comes from, the 作業種別 filter, the side it
    ''' was called from (本番, or anything else, which is treated as 確認), and the index passed to
    ''' OpenDb and GetConnection.
    ''' </summary>
    Friend _productionLotNo As String = ""
    Friend _workType As String = "1"
    Friend _checkType As String = "本番"
    Friend _connectionIndex As Integer = 8
    Friend _selectedLot As String = ""
    ''' <summary>
    ''' Outputs read by the caller after the form closes. The buttons set them before Close, so they
    ''' stay set even when the user answers No to the closing prompt and the form stays open.
    ''' </summary>
    Friend _selectedResult As Integer = 0
    Friend _selectedLotNo As String = ""

    ''' <summary>
    ''' Values of CheckFG_確認: 消込 resets a lot to 0 and writes 7 on each row that has a counterpart.
    ''' Any value other than 7 counts as unmatched.
    ''' </summary>
    Private Const CheckFG_未チェック As Integer = 0
    Private Const CheckFG_消込 As Integer = 7

#End Region
#Region " 変数宣言 "
    Dim O1_Lno As String = ""
    Dim O2_Lno As String = ""
    Dim O1_SagyosyubetuTxt As String = ""
    Dim O1_KakuninKubunShimeiTxt As String = ""

    Dim cFREC As New SettingsStore
    Dim _odbc As New ClsAtODBC
#End Region

#Region " Form 開始時 ★1 "

    Private Sub FomCarCode読込_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        cFREC.gridInit(Me, 1)
        cFREC.formInit(Me, "BarCode チェック", False, "")

        Me.KeyPreview = True

        ProductionLotNoTextBox.Text = ""
        ConfirmationLotNoTextBox.Text = ""
        ResultTextBox.Text = ""
        StatusBarLabel.Text = ""

        ' The other box is filled from the opposite 確認区分, so a call from 本番 looks up the newest 確認
        ' lot, and the reverse.
        If _checkType.Trim = "本番" Then
            O1_KakuninKubunShimeiTxt = "確認"
        Else
            O1_KakuninKubunShimeiTxt = "本番"
        End If
        O1_Lno = _productionLotNo
        O1_SagyosyubetuTxt = _checkType

        AppGlobals.PathSettings.OpenDb(_connectionIndex, 1, False)

        ' getLotNo returns "" if the connection is not open or the read fails, which leaves the
        ' other box empty.
        O2_Lno = Me.getLotNo(AppGlobals.PathSettings.GetConnection(_connectionIndex), _workType, O1_KakuninKubunShimeiTxt)

        ' The side the caller came from gets the 変更状態 colour and a bold title and holds
        ' _productionLotNo. The other side is shown in the 確定状態 style.
        If _checkType.Trim = "本番" Then
            TitleLabel.Text = "バーコードを、２度読みして確認する  (本番から呼出)"
            ProductionTitleLabel.BackColor = cFREC.COLOR_変更状態
            ConfirmationTitleLabel.BackColor = cFREC.COLOR_確定状態
            ProductionTitleLabel.Font = New Font(FontFamily.GenericSansSerif, 11, FontStyle.Bold)
            ConfirmationTitleLabel.Font = New Font(FontFamily.GenericSansSerif, 11, FontStyle.Regular)
            ProductionLotNoTextBox.Text = _productionLotNo
            ConfirmationLotNoTextBox.Text = O2_Lno
        Else
            TitleLabel.Text = "バーコードを、２度読みして確認する  (確認から呼出)"
            ProductionTitleLabel.BackColor = cFREC.COLOR_確定状態
            ConfirmationTitleLabel.BackColor = cFREC.COLOR_変更状態
            ProductionTitleLabel.Font = New Font(FontFamily.GenericSansSerif, 11, FontStyle.Regular)
            ConfirmationTitleLabel.Font = New Font(FontFamily.GenericSansSerif, 11, FontStyle.Bold)
            ProductionLotNoTextBox.Text = O2_Lno
            ConfirmationLotNoTextBox.Text = _productionLotNo
        End If

    End Sub

#End Region

#Region " Form 閉じるボタン ★1 "

    Private Sub FormCloseing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Answering No cancels the close; Yes hides the form and lets the close go on.
        If MessageBox.Show("閉じますか?", "確認", MessageBoxButtons.YesNo) = DialogResult.No Then
            e.Cancel = True
        Else
            Me.Hide()
        End If

    End Sub
#End Region

#Region " 本番ボタン押下 ★1 "

    Private Sub btnLot参照_本番_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductionLotBrowseButton.Click

        Dim n As Integer
        Dim Values() As Object = {}
        ' Lists the distinct 本番 lots of the current work type, newest first. SqlText doubles
        ' quotes so the work type cannot end the literal.
        Dim strSQL As String = "select DISTINCT LotNo,作業種別,確認区分 from ApBar_001 Where 作業種別 = '" & SqlText(_workType.Trim) & "' " & " and 確認区分='本番' " & " order by LotNo desc;"

        AppGlobals.PathSettings.OpenDb(_connectionIndex, 1, False)
        Dim SelectBox As New Frm一覧選択ODBC
        n = SelectBox.表示選択(AppGlobals.PathSettings.GetConnection(_connectionIndex), strSQL, Values, "", -1, 1, "", 400, 300)

        ' A positive return from 表示選択 means a row was picked, and the first value handed back in
        ' Values (LotNo, the first selected column) goes into the box.
        If n > 0 Then
            ProductionLotNoTextBox.Text = CStr(Values(0))
        End If
        SelectBox.Dispose()

    End Sub
#End Region

#Region " 確認ボタン押下 ★1 "

    Private Sub btnLot参照_確認_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfirmationLotBrowseButton.Click

        Dim n As Integer
        Dim Values() As Object = {}
        Dim strSQL As String = "select DISTINCT LotNo,作業種別,確認区分 from ApBar_001 Where 作業種別 = '" & SqlText(_workType.Trim) & "' " & " and 確認区分='確認' " & " order by LotNo desc;"

        AppGlobals.PathSettings.OpenDb(_connectionIndex, 1, False)
        Dim SelectBox As New Frm一覧選択ODBC
        n = SelectBox.表示選択(AppGlobals.PathSettings.GetConnection(_connectionIndex), strSQL, Values, "", -1, 1, "", 400, 300)


        ' The connection is closed here after the pick. チェック実行 and the other browse button call
        ' OpenDb again before using it.
        AppGlobals.PathSettings.CloseDb(_connectionIndex)
        If n > 0 Then
            ConfirmationLotNoTextBox.Text = CStr(Values(0))
        End If
        SelectBox.Dispose()

    End Sub
#End Region

    ''' <summary>
    ''' Opens the connection and runs the check. Its return code is not used here, and the status
    ''' bar is cleared once the check finishes.
    ''' </summary>
    Private Sub btnチェック実行_Click(sender As Object, e As EventArgs) Handles RunCheckButton.Click
        AppGlobals.PathSettings.OpenDb(_connectionIndex, 1, False)
        Me.チェック実行(AppGlobals.PathSettings.GetConnection(_connectionIndex))
        StatusBarLabel.Text = ""
    End Sub


#Region "チェック実行"
    ''' <summary>
    ''' Returns 0 when a lot box is empty and 1 when no unmatched rows remain. Returns -9 when the
    ''' Excel export fails, ChoiceConfirmation when the 本番 lot has more unmatched rows, and
    ''' ChoiceProduction otherwise, including a tie.
    ''' </summary>
    Private Function チェック実行(ByRef cn As System.Data.Odbc.OdbcConnection) As Integer

        Dim n As Integer
        Dim Path As String

        Dim sql As String = ""
        Dim sqlH As String
        Dim sqlK As String
        Dim CountH As Integer = 0
        Dim CountK As Integer = 0

        Dim Ret As String = ""
        Dim strLotNo As String = Me.ProductionLotNoTextBox.Text.Trim
        Dim strK_LotNo As String = Me.ConfirmationLotNoTextBox.Text.Trim

        If strLotNo = "" Then
            MessageBox.Show("本番側、ロット番号を指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Stop)

            Return 0
        End If

        If strK_LotNo = "" Then
            MessageBox.Show("確認側、ロット番号を指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Stop)

            Return 0
        End If

        Me.ResultTextBox.Text = ""
        Me.StatusBarLabel.Text = "確認消込処理   件数調査中。。"
        Me.StatusBarLabel.Refresh()

        sqlH = "Select count(*) as 件数 from ApBar_001 Where LotNo ='" & SqlText(strLotNo) & "'"
        sqlK = "Select count(*) as 件数 from ApBar_001 Where LotNo ='" & SqlText(strK_LotNo) & "'"

        CountH = CInt(_odbc.GetValue(cn, sqlH, Nothing))
        CountK = CInt(_odbc.GetValue(cn, sqlK, Nothing))

        ' A different row count is only reported. The matching below still runs, so the individual
        ' differing reads can still be listed.
        If CountH <> CountK Then
            Me.StatusBarLabel.Text = ""
            Me.ResultTextBox.Text = Me.ResultTextBox.Text & ("＜＜ エラー 件数不一致 ＞＞" & vbCrLf)
            Me.ResultTextBox.Text = Me.ResultTextBox.Text & ("  件数が一致していません。" & vbCrLf)
            Me.ResultTextBox.Text = Me.ResultTextBox.Text & ("  本番(１回目)= " & CountH & vbCrLf)
            Me.ResultTextBox.Text = Me.ResultTextBox.Text & ("  確認(２回目)= " & CountK & vbCrLf)


            MessageBox.Show(Me.ResultTextBox.Text, "", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If

        '消込処理
        n = 消込(cn, strLotNo, strK_LotNo)
        ' Both directions are needed. The first call resets the 確認 lot and marks its rows found in
        ' the 本番 lot; the second resets the 本番 lot and marks its rows found in the 確認 lot. Each
        ' reset touches only its target lot, so the first call's marks survive. Example: 本番
        ' {A,B,C} and 確認 {A,C,D} leave B unmarked in 本番 and D unmarked in 確認, giving counts of 1
        ' and 1 below.
        n = 消込(cn, strK_LotNo, strLotNo)

        Me.StatusBarLabel.Text = "確認消込処理   未消込件数 調査中。。"
        Me.StatusBarLabel.Refresh()

        sqlH = "Select count(*) as 件数 from ApBar_001 Where LotNo ='" & SqlText(strLotNo) & "' and CheckFG_確認 <> " & CheckFG_消込.ToString & " "
        sqlK = "Select count(*) as 件数 from ApBar_001 Where LotNo ='" & SqlText(strK_LotNo) & "' and CheckFG_確認 <> " & CheckFG_消込.ToString & " "
        ' 件数調査 HONBAN,KAKUNIN

        CountH = CInt(_odbc.GetValue(cn, sqlH, Nothing))
        CountK = CInt(_odbc.GetValue(cn, sqlK, Nothing))

        ' 件数に差がない場合
        If (CountH = 0) And (CountK = 0) Then
            ' Both counts at zero means every read in each run has a counterpart in the other run.
            Me.ResultTextBox.Text = " ＜＜ バーコード読込 調査  成功  ＞＞" & vbCrLf & vbCrLf & "読込は、不一致はありません。" & vbCrLf & "  成功です。"
            MessageBox.Show("バーコード  読込確認" & vbCrLf & vbCrLf & "本番読込と、確認読込に不一致はありませんでした。" & vbCrLf & vbCrLf & vbCrLf & " ＜＜     成功です。    ＞＞", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return 1

            ' 件数に差がある場合
        Else

            sql = ""

            ' Only unmarked rows of either lot are exported, grouped by 確認区分 and then in read
            ' order by TickCount, so the leftover reads of each run sit together.
            sql = sql & "select   LotNo, TickCount,作業種別,確認区分,BarCode01,BarCode02,BarCode03,BarCode04 from  ApBar_001 "
            sql = sql & " where CheckFG_確認 <> " & CheckFG_消込.ToString & " "
            sql = sql & "   and ( (LotNo ='" & SqlText(strLotNo) & "') or (LotNo ='" & SqlText(strK_LotNo) & "')) "
            sql = sql & "  order by 確認区分, TickCount "

            Path = AppGlobals.PathSettings.OutFolder & "\BarCode読取結果比較_相違データ.xls"

            n = _odbc.SQLToXls(cn, sql, Path, Ret, Nothing)


            If n > 0 Then
                ' Opens the export with its associated program. The path is wrapped in double
                ' quotes so a folder name with spaces stays one path.
                ClsAtFileIO.at関連付け起動("""" & Path & """")


                Me.ResultTextBox.Text = ""
                Me.ResultTextBox.Text = Me.ResultTextBox.Text & ("＜＜ バーコード読取エラー 件数不一致 ＞＞" & vbCrLf)
                Me.ResultTextBox.Text = Me.ResultTextBox.Text & ("  読取ミスがあります。。" & vbCrLf)
                Me.ResultTextBox.Text = Me.ResultTextBox.Text & ("  本番(１回目)読取ミス= " & CountK & vbCrLf)
                Me.ResultTextBox.Text = Me.ResultTextBox.Text & ("  確認(２回目)読取ミス= " & CountH & vbCrLf)

                MessageBox.Show("＜＜ エラー  バーコード読取結果  ＞＞" & vbCrLf & vbCrLf & "バーコードの読取ミスがあります。" & vbCrLf & vbCrLf & "本番読込 読込ミス件数＝" & CountK & vbCrLf & "確認読込 読込ミス件数＝" & CountH, "", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                MessageBox.Show("エクセル出力失敗" & vbCrLf & vbCrLf & vbCrLf & "sql=" & sql, "", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return -9
            End If

            ' Example: 2 unmatched in 本番 and 0 in 確認 returns ChoiceConfirmation (-2); 0 and 2, or
            ' 1 and 1, return ChoiceProduction (-1).
            If CountH > CountK Then
                Return ChoiceConfirmation
            Else
                Return ChoiceProduction
            End If

        End If

    End Function

#End Region
#Region "消込処理"
    ''' <summary>
    ''' Clears LotNoK's flags to 未チェック, then marks as 消込 each row of LotNoK whose four barcodes
    ''' equal those of some row of LotNoHON. Matching is by value only: one 本番 row marks every
    ''' identical row in the other lot, so a code read twice on one side and once on the other is
    ''' not left over. Returns 1 in every case, even after an exception.
    ''' </summary>
    Private Function 消込(ByRef cn As System.Data.Odbc.OdbcConnection, LotNoHON As String, LotNoK As String) As Integer


        Dim NaiyoHON As BarCodeWriter = Nothing
        Dim RowCount As Integer = 0
        Dim sql As String = ""
        Dim SqlUpdate As String = "Update  ApBar_001  set CheckFG_確認 = " & CheckFG_未チェック.ToString & "  Where LotNo ='" & SqlText(LotNoK) & "'"
        Dim i As Integer = 0
        Dim BarCode01 As String = ""
        Dim BarCode02 As String = ""
        Dim BarCode03 As String = ""
        Dim BarCode04 As String = ""

        NaiyoHON = New BarCodeWriter(cn)

        Me.StatusBarLabel.Text = "確認消込処理   フラグ欄クリア中。。"
        Me.StatusBarLabel.Refresh()

        ' The reset must come first so that marks from an earlier check of the same lot are not
        ' counted as matches now.
        _odbc.SQLExe(cn, SqlUpdate, Nothing)


        sql = "Select * from ApBar_001 Where LotNo ='" & SqlText(LotNoHON.Trim) & "' order by  TickCount"
        ' The 本番 rows are read one by one through BarCodeWriter in TickCount order. _SequenceNext
        ' returns 1 while a row is available.
        RowCount = NaiyoHON._Sequence(sql)
        NaiyoHON._Init()

        Try

            Do While NaiyoHON._SequenceNext() = 1

                Me.StatusBarLabel.Text = "確認消込処理   消込中。。" & i
                Me.StatusBarLabel.Refresh()

                BarCode01 = NaiyoHON.GR_Dat.BarCode01
                BarCode02 = NaiyoHON.GR_Dat.BarCode02
                BarCode03 = NaiyoHON.GR_Dat.BarCode03
                BarCode04 = NaiyoHON.GR_Dat.BarCode04

                sql = ""

                ' One UPDATE runs per source row, comparing the trimmed values of all four
                ' barcodes.
                sql = sql & "Update ApBar_001 "
                sql = sql & "   set CheckFG_確認 = " & CheckFG_消込.ToString & " "
                sql = sql & " where LotNo='" & SqlText(LotNoK) & "' "
                sql = sql & "   and BarCode01='" & SqlText(BarCode01.Trim) & "' "
                sql = sql & "   and BarCode02='" & SqlText(BarCode02.Trim) & "' "
                sql = sql & "   and BarCode03='" & SqlText(BarCode03.Trim) & "' "
                sql = sql & "   and BarCode04='" & SqlText(BarCode04.Trim) & "' "
                _odbc.SQLExe(cn, sql, Nothing)

            Loop
            NaiyoHON._SequenceClose()

            RowCount = NaiyoHON._Close()
        Catch ex As Exception
            ' Any exception during the loop rolls back through BarCodeWriter and closes it. The
            ' error itself is not shown.
            NaiyoHON._Rollback()
            RowCount = NaiyoHON._Close()
        End Try

        Me.StatusBarLabel.Text = "確認消込処理   消込  終了" & i
        Me.StatusBarLabel.Refresh()

        Return 1


    End Function

#End Region

    ''' <summary>
    ''' Doubles each single quote so a value embedded in a quoted SQL literal does not end the
    ''' literal early; for example, A'1 becomes A''1.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' The newest LotNo of ApBar_001 for the work type and 確認区分 (本番/確認), the one the ﾛｯﾄ参照
    ''' list shows first (order by LotNo desc). "" when there is none or the read fails.
    ''' </summary>
    Private Function getLotNo(ByVal cn As OdbcConnection, ByVal workType As String, ByVal kakuninKubun As String) As String
        If cn Is Nothing OrElse cn.State <> ConnectionState.Open Then Return ""
        Try
            ' ODBC binds ? placeholders by position, so the parameters must be added in this
            ' order. Their names are not matched.
            Using cmd As New OdbcCommand("select max(LotNo) from ApBar_001 where 作業種別 = ? and 確認区分 = ?", cn)
                cmd.Parameters.AddWithValue("@p0", workType.Trim)
                cmd.Parameters.AddWithValue("@p1", kakuninKubun.Trim)
                Dim v As Object = cmd.ExecuteScalar()
                ' max over no rows gives DBNull, which returns "" just like a failed read.
                If v Is Nothing OrElse IsDBNull(v) Then Return ""
                Return CStr(v).Trim
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Cancel: clears the lot and reports ChoiceCancel (0) to the caller.
    ''' </summary>
    Private Sub btn戻る_Click(sender As Object, e As EventArgs) Handles BackButton.Click
        _selectedLotNo = ""
        _selectedResult = ChoiceCancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hands back the confirmation box's lot with ChoiceConfirmation so the caller can re-read that
    ''' side.
    ''' </summary>
    Private Sub btn確認を取込なおす_Click(sender As Object, e As EventArgs) Handles ReimportConfirmationButton.Click
        _selectedLotNo = ConfirmationLotNoTextBox.Text.Trim
        _selectedResult = ChoiceConfirmation
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hands back the production box's lot with ChoiceProduction so the caller can re-read the 本番
    ''' side.
    ''' </summary>
    Private Sub btn本番を取込なおす_Click(sender As Object, e As EventArgs) Handles ReimportProductionButton.Click
        _selectedLotNo = ProductionLotNoTextBox.Text.Trim
        _selectedResult = ChoiceProduction
        Me.Close()
    End Sub

End Class
