' Records barcode scans into table ApBar_001 and runs the SQL that follows a scan. It also manages
' seven saved work slots that load a spreadsheet sheet into a table and run each slot's SQL.
' SaveBarCodeRecord fills _barCodes, _queryCount and the record, and ExecuteReadSql later hands
' those values to the statements as $(…) placeholders. Lot buttons list, print, check and delete
' rows of ApBar_001 by LotNo, keyed on SecondTextBox and the work type _environmentCode. The slot
' side keeps _slots in memory, reads and writes them in section "ex02Ex02_作業環境" of
' AppGlobals.AppIni, and uses _currentSlotNo to pick the slot shown. Grid output goes to
' ResultGrid, and FirstComboBox chooses screen, print, spreadsheet or CSV output for the barcode
' runs.
Imports System.Data.Odbc
Imports System.IO

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Read only into CheckFG_03 of each saved record; no method here assigns it.
    ''' </summary>
    Private _rowIndex As Integer


    '----------------------------------------------------------------------------------
    '   BarCode データをテーブルに登録
    '----------------------------------------------------------------------------------
    Private Function SaveBarCodeRecord() As Integer
        ' Returns Insert's code, or ExecuteReadSql's code when post-read SQL is set.
        Dim Cd As Integer = 0
        ' The normalized machine name goes into the record's CNAME column, so each row shows which
        ' PC scanned it.
        Dim pcName As String
        pcName = _settingsStore.NormalizeText(System.Windows.Forms.SystemInformation.ComputerName)

        ' Refresh repaints the label at once, because the whole method runs on the UI thread
        ' without returning to the message loop; without it only the final text would ever show.
        SeventhLabel.Text = " " + "BarCode 記録開始"
        SeventhLabel.Refresh()

        ' The count goes up before the insert, whatever Insert returns.
        _importedCount = _importedCount + 1
        ' The running count is shown before the insert, so a failed insert still shows as counted.
        SecondLabel2.Text = "件数= " + _importedCount.ToString
        SecondLabel2.Refresh()

        '   記録準備
        _barCodeWriter.ClearData(_currentRecord)
        '   ＳＱＬ文（テーブル記録）生成
        _queryCount = System.Environment.TickCount And Integer.MaxValue  '' VBにおける現在の連続実行ティック数を取得
        Dim i As Integer
        ' Barcode boxes 1 to 4 are copied, trimmed, into _barCodes(0) to _barCodes(3); the array
        ' keeps these values after the method ends, for ExecuteReadSql's placeholders.
        For i = 1 To 4
            _barCodes(i - 1) = GetBarcodeTextBox(i).Text.Trim
        Next
        ' LotNo is the same _importStamp that ExecuteReadSql passes as $(LotNo), so post-read SQL
        ' can select the rows of the current lot.
        _currentRecord.LotNo = _importStamp
        _currentRecord.TickCount = _queryCount
        _currentRecord.作業種別 = _environmentCode
        _currentRecord.確認区分 = _environmentName
        _currentRecord.CNAME = pcName
        _currentRecord.BarCode01 = _barCodes(0)
        _currentRecord.BarCode02 = _barCodes(1)
        _currentRecord.BarCode03 = _barCodes(2)
        _currentRecord.BarCode04 = _barCodes(3)
        ' Only four barcode inputs exist, so BarCode05 and every ApBar_001_Yxx column are written
        ' as empty strings rather than left unset.
        _currentRecord.BarCode05 = ""
        ' The four CheckFG columns and CheckFG_確認 take the form's counters as they stand at the
        ' moment of this scan.
        _currentRecord.CheckFG_01 = _barcodeIndex
        _currentRecord.CheckFG_02 = _pageIndex
        _currentRecord.CheckFG_03 = _rowIndex
        _currentRecord.CheckFG_04 = _batchSize
        _currentRecord.CheckFG_確認 = _maxDepth
        _currentRecord.相手方情報 = ""
        _currentRecord.ApBar_001_Y01 = ""
        _currentRecord.ApBar_001_Y02 = ""
        _currentRecord.ApBar_001_Y03 = ""
        _currentRecord.ApBar_001_Y04 = ""
        _currentRecord.ApBar_001_Y05 = ""
        _currentRecord.ApBar_001_Y06 = ""
        _currentRecord.ApBar_001_Y07 = ""
        _currentRecord.ApBar_001_Y08 = ""
        _currentRecord.ApBar_001_Y09 = ""
        _currentRecord.ApBar_001_Y10 = ""

        '' テーブル記録
        Cd = _barCodeWriter.Insert(_currentRecord)

        '   バーコード読込後に実行するＳＱＬ処理があれば実行する
        If FourthTextBox.Text.Trim <> "" Then
            ' Whether statements run depends on FourthTextBox having text, but the statements
            ' themselves come from _batchParams; Cd is then replaced by their result.
            SeventhLabel.Text = " " + "BarCode 更新処理開始"
            SeventhLabel.Refresh()
            Cd = ExecuteReadSql(_batchParams)
        End If

        '   表示処理
        SeventhLabel.Text = _barCodes(0)
        ' The first barcode is left in the status label as the visible sign that the scan was
        ' handled.
        SeventhLabel.Refresh()

        ' The beep sounds after every call, whatever Insert or the post-read SQL returned.
        System.Media.SystemSounds.Beep.Play()
        Return Cd

    End Function

    '----------------------------------------------------------------------------------
    '   機能      :   ロット一覧表示処理
    '   返り値Msg :   
    '   機能説明  :   
    '   備考      :   
    '----------------------------------------------------------------------------------
    Private Sub LoadWorkLots(ByVal sender As Object, ByVal e As System.EventArgs) Handles FourthButton2.Click
        ' Builds a list of the distinct lots of the current work type, newest LotNo first, and
        ' lets the user pick one into SecondTextBox.
        Dim Sql As String
        Dim Prm() As Object

        '   ＳＱＬ文（レイアウト）生成
        Sql = "select DISTINCT LotNo,作業種別,確認区分 from ApBar_001 " +
              "Where 作業種別 = '" + Me._environmentCode.Trim.Replace("'", "''") + "' " +
              " order by LotNo desc;"

        ' Prm starts empty; 表示選択 fills it with the chosen row, and Prm(0) is read back as the lot
        ' number.
        ReDim Prm(-1)

        '   ロット一覧表示
        Dim Ret As Integer
        ' The connection is opened only for the dialog and closed straight after it returns.
        AppGlobals.PathSettings.OpenDb(Me._connectionNo, 1, False)
        Dim SelectForm As New Frm一覧選択ODBC
        Ret = SelectForm.表示選択(AppGlobals.PathSettings.GetConnection(Me._connectionNo), Sql, Prm, "", -1, 1, "", 400, 300)
        AppGlobals.PathSettings.CloseDb(Me._connectionNo)
        ' Only a positive result means a row was chosen; otherwise SecondTextBox keeps its text.
        If Ret > 0 Then
            ' SecondTextBox is the lot key that PrintProofList and DeleteLot read.
            SecondTextBox.Text = Prm(0)
        End If

        SelectForm.Dispose()

    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   キャンセル処理
    '   返り値Msg :   
    '   機能説明  :   
    '   備考      :   
    '----------------------------------------------------------------------------------
    Private Sub OpenLotSearchDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles TenthButton2.Click
        Dim Sql As String
        Dim LotNo As String

        LotNo = ""
        Sql = ""

        Dim Frm As BarcodeCheckForm
        ' The match is exact, trailing space included; any other caption means reading is still
        ' running, and the dialog is refused.
        If SecondButton2.Text <> "取込開始 " Then
            System.Windows.Forms.MessageBox.Show("バーコード読込処理を終了して下さい。", _
                                                "", _
                                                System.Windows.Forms.MessageBoxButtons.OK, _
                                                System.Windows.Forms.MessageBoxIcon.Error)
            Return
        End If

        Frm = New BarcodeCheckForm
        ' The check dialog gets the production lot, work type, check type, connection number and
        ' ThirdTextBox text through its fields.
        Frm._productionLotNo = ThirdLabel2.Text
        Frm._workType = Me._environmentCode
        Frm._checkType = Me._environmentName
        Frm._connectionIndex = Me._connectionNo
        Frm._selectedLot = ThirdTextBox.Text

        Frm.ShowDialog()
        Frm.Dispose()

        ' Results: -1 deletes the chosen lot and checks SecondRadioButton; -2 deletes it and
        ' checks FirstRadioButton; 0 and any other value change nothing.
        Select Case Frm._selectedResult
            Case -1

                LotNo = Frm._selectedLotNo

                ' The lot number is trimmed and its quotes doubled before it is put into the
                ' DELETE.
                Sql = "Delete from ApBar_001 " +
                      "Where LotNo= '" + LotNo.Trim().Replace("'", "''") + "'"
                AppGlobals.PathSettings.OpenDb(Me._connectionNo, 1, False)
                ' Nothing is passed for the message, so no error text from this delete reaches the
                ' user.
                _dbConnector.SQLExe(AppGlobals.PathSettings.GetConnection(Me._connectionNo), Sql, Nothing)

                SecondRadioButton.Checked = True
                Return

            Case -2                     '' 再読込
                LotNo = Frm._selectedLotNo

                Sql = "Delete from ApBar_001 " +
                      "Where LotNo= '" + LotNo.Trim().Replace("'", "''") + "'"
                AppGlobals.PathSettings.OpenDb(Me._connectionNo, 1, False)
                _dbConnector.SQLExe(AppGlobals.PathSettings.GetConnection(Me._connectionNo), Sql, Nothing)

                FirstRadioButton.Checked = True
                Return

            Case 0

                Return

        End Select

    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   読込データー一覧表示処理
    '   返り値Msg :   
    '   機能説明  :   
    '   備考      :   
    '----------------------------------------------------------------------------------
    Private Sub PrintProofList(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThirdButton2.Click
        ' Lists the rows of the lot in SecondTextBox for the current work type, in scan order,
        ' sent to the output chosen in FirstComboBox.
        Dim Sql() As String
        Dim key As String
        Dim Mode As Integer
        Dim file As String
        Dim Cd As Integer
        Dim ZMsg As String

        Dim DtOrderBy() As SqlMacroRunner.SystemVariable

        '   検索対象項目＜＝キー入力
        ReDim Sql(0)
        key = SecondTextBox.Text.Trim
        Mode = 0
        file = ""
        Cd = 0
        ZMsg = ""
        Sql(0) = ""

        '   ＳＱＬ文（一覧、グリッドビュー）生成
        Sql(0) = Sql(0) & "$(" & Me._connectionNo.ToString & ")select " & ThirdTextBox.Text & " "
        Sql(0) = Sql(0) & " from ApBar_001 "
        Sql(0) = Sql(0) & " where LotNo    = '" + key.Trim.Replace("'", "''") + "' "
        Sql(0) = Sql(0) & "   and 作業種別 = '" + Me._environmentCode.Trim.Replace("'", "''") + "' "
        ' Ordering by TickCount gives the order in which SaveBarCodeRecord stored the scans.
        Sql(0) = Sql(0) & " order by TickCount "


        '   データモード
        '       1：一覧
        '       2：エクセル表示
        '       3：CVS表示
        Select Case FirstComboBox.Text.Trim
            ' Output modes: 画面 gives 1 (grid), 印刷 gives 4, エクセル gives 2 and CSV gives 3, each with
            ' a file in OutFolder; any other text falls back to the grid.
            Case "画面"
                Mode = 1
                file = ""

            Case "印刷"
                Mode = 4
                file = ""

            Case "エクセル"
                Mode = 2
                file = AppGlobals.PathSettings.OutFolder + "\BarCode_ProofList.Xls"

            Case "CSV"
                Mode = 3
                file = AppGlobals.PathSettings.OutFolder + "\BarCode_ProofList.csv"

            Case Else
                Mode = 1
                file = ""

        End Select


        ''     パラメータ
        ReDim DtOrderBy(-1)
        ''     開始、ログ
        Cd = AppGlobals.PathSettings.OpenDb(Me._connectionNo, 1, False)

        Dim st As Integer
        ' The start time is masked in the same way as the record's TickCount; the elapsed
        ' milliseconds are the masked end value minus this.
        st = System.Environment.TickCount And Integer.MaxValue
        ''     主処理
        Cd = AppGlobals.PathSettings.ExecuteStatements(Sql, DtOrderBy, Mode, ResultGrid, file, "BarCode ProofList", SeventhLabel, ZMsg)

        ''     終了
        If Cd < 0 Then
            ' A negative Cd means ExecuteStatements failed, and ZMsg carries its text.
            System.Windows.Forms.MessageBox.Show("<< エラー >>" + vbNewLine + vbNewLine + ZMsg, _
                                                "", _
                                                System.Windows.Forms.MessageBoxButtons.OK, _
                                                System.Windows.Forms.MessageBoxIcon.Error)
        Else
            SeventhLabel.Text = SeventhLabel.Text + "   処理時間= " + CStr((System.Environment.TickCount And Integer.MaxValue) - st) + "ms"
            ' Only grid mode swaps NoteBox for ResultGrid; file and print modes leave the screen
            ' as it is.
            If Mode = 1 Then
                NoteBox.Visible = False
                ResultGrid.Visible = True
            End If

        End If

    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   ロット削除処理
    '   返り値Msg :   
    '   機能説明  :   
    '   備考      :   
    '----------------------------------------------------------------------------------
    Private Sub DeleteLot(ByVal sender As Object, ByVal e As System.EventArgs) Handles NinthButton2.Click
        Dim key As String
        Dim ms As Integer
        Dim Sql As String
        Dim Cd As Integer
        Dim ZMsg As String

        key = SecondTextBox.Text.Trim
        Sql = ""
        ZMsg = ""
        ' Button2, which is No, is the default, so pressing Enter does not delete.
        ms = System.Windows.Forms.MessageBox.Show("下記の作業ロットを削除しますか ？" + vbNewLine + vbNewLine + "ロット番号= " + key, "", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2)
        ' Any answer other than Yes, including closing the box, ends the method with nothing
        ' deleted.
        If ms <> System.Windows.Forms.DialogResult.Yes Then Return

        Sql = ""

        Sql += "Delete from ApBar_001 "
        ' Every row of the lot is removed, whatever its work type.
        Sql = Sql + " Where  LotNo    = '" + key.Trim.Replace("'", "''") + "'; "

        AppGlobals.PathSettings.OpenDb(Me._connectionNo, 1, False)
        ' Success is judged by ZMsg being blank; the value returned in Cd is not looked at.
        Cd = _dbConnector.SQLExe(AppGlobals.PathSettings.GetConnection(Me._connectionNo), Sql, ZMsg)

        ''     終了
        If ZMsg.Trim = "" Then
            System.Windows.Forms.MessageBox.Show("削除成功", _
                                                 "", _
                                                 System.Windows.Forms.MessageBoxButtons.OK, _
                                                 System.Windows.Forms.MessageBoxIcon.Information, _
                                                 System.Windows.Forms.MessageBoxDefaultButton.Button2)
        Else
            System.Windows.Forms.MessageBox.Show("削除失敗" + vbNewLine + vbNewLine + "Msg=" + ZMsg, _
                                                "", _
                                                System.Windows.Forms.MessageBoxButtons.OK, _
                                                System.Windows.Forms.MessageBoxIcon.Error, _
                                                System.Windows.Forms.MessageBoxDefaultButton.Button2)
        End If

    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   読込後処理（（引数、条件、優先順、ソート、タイトル名））
    '   返り値    :   Cd        > 0:成功、0:該当データ無し、< 0:エラー
    '   返り値Msg :   
    '   機能説明  :   DM00、数量、予備）
    '   備考      :   
    '----------------------------------------------------------------------------------
    Private Sub RunPostReadSql(ByVal sender As Object, ByVal e As System.EventArgs) Handles EighthButton2.Click
        ' Runs the SQL named in EighthTextBox with the three condition boxes as $(ex01_001) to
        ' $(ex01_003), after handing those boxes to CurrentSession.
        Dim Cd As Integer

        ' Without SQL text only the error message shows; the beep at the end sounds either way.
        If EighthTextBox.Text.Trim.ToString <> "" Then

            SeventhLabel.Text = " " + "BarCode 読取後、後処理開始"
            SeventhLabel.Refresh()


            '   項目別処理指示
            Cd = AppGlobals.CurrentSession.Find("ex01", "ex01_001" + _environmentCode.Trim, EleventhTextBox.Text.Trim, "", 0)
            ' Keys are "ex01_00n" plus the trimmed work type, the same keys LoadExtraCondition
            ' reads back through Lookup; slots 1 to 3 map to EleventhTextBox, TenthTextBox and
            ' NinthTextBox.
            Cd = AppGlobals.CurrentSession.Find("ex01", "ex01_002" + _environmentCode.Trim, TenthTextBox.Text.Trim, "", 0)
            Cd = AppGlobals.CurrentSession.Find("ex01", "ex01_003" + _environmentCode.Trim, NinthTextBox.Text.Trim, "", 0)

            ''     データ取得
            Cd = ExecuteReadSql(EighthTextBox.Text)

        Else
            System.Windows.Forms.MessageBox.Show("読取後処理用 ＳＱＬ文が指定されていません。", _
                                   "", _
                                   System.Windows.Forms.MessageBoxButtons.OK, _
                                   System.Windows.Forms.MessageBoxIcon.Error)
        End If
        ' The beep confirms the end of the run, even after the error message.
        System.Media.SystemSounds.Beep.Play()
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   読込後処理  $Sqlを評価した結果をGridViewに表示 
    '   返り値Msg :   
    '   機能説明  :   読込後処理、条件指定無し
    '   備考      :   
    '----------------------------------------------------------------------------------
    Private Function ExecuteReadSql(ByVal sqlText As String) As Integer

        ' Turns the text into a statement array through SplitSqlLines and returns whatever the
        ' array overload returns.
        Dim Sql() As String

        Sql = AppGlobals.PathSettings.SplitSqlLines(sqlText)
        ExecuteReadSql = ExecuteReadSql(Sql)

    End Function

    '----------------------------------------------------------------------------------
    '   機能      :   読込後処理  $Sqlを評価した結果をGridViewに表示 
    '   返り値    :   > 0:成功、0:該当データ無し、< 0:エラー
    '   返り値Msg :   
    '   機能説明  :   「データグリッドビュー」に転送
    '   備考      :   
    '----------------------------------------------------------------------------------
    Private Function ExecuteReadSql(ByVal Sql() As String) As Integer
        ' Runs the statements with the form's placeholders and shows the result in the chosen
        ' output; returns ExecuteStatements' code, negative on error.
        Dim rdt As Integer
        Dim ismode As Integer
        Dim isfile As String
        Dim Cd As Integer
        Dim ZMsg As String

        Dim st As Integer
        Dim Prm() As SqlMacroRunner.SystemVariable

        '   パラメータ
        ReDim Prm(-1)
        ismode = 0
        isfile = ""
        Cd = 0
        ZMsg = ""

        ' データモード取得
        Select Case FirstComboBox.Text.Trim
            ' Same mode choice as PrintProofList, but the files are named BarCode_Read.
            Case "画面"
                ismode = 1
                isfile = ""

            Case "印刷"
                ismode = 4
                isfile = ""

            Case "エクセル"
                ismode = 2
                isfile = AppGlobals.PathSettings.OutFolder + "\BarCode_Read.Xls"

            Case "CSV"
                ismode = 3
                isfile = AppGlobals.PathSettings.OutFolder + "\BarCode_Read.csv"

            Case Else
                ismode = 1
                isfile = ""
        End Select


        ' 読込後SQL 用のパラメータ
        rdt = AppGlobals.PathSettings.AddSystemVariables(Prm, 0)
        ' AddSystemVariables fills Prm from index 0 and its result is used as the first free
        ' index; ReDim Preserve adds nine entries, rdt to rdt+8. For example, rdt = 5 gives bounds
        ' 0 to 13, with the form's values at 5 to 13.
        ReDim Preserve Prm(rdt + 8)
        ' $(TickCount) and $(BarCode01-04) carry the values left by the most recent
        ' SaveBarCodeRecord call. When this runs from EighthButton2, they describe the last saved
        ' scan.
        Prm(rdt + 0).Name = "$(LotNo)"
        Prm(rdt + 0).Value = _importStamp
        Prm(rdt + 1).Name = "$(TickCount)"
        Prm(rdt + 1).Value = CStr(Me._queryCount)
        Prm(rdt + 2).Name = "$(BarCode01)"
        Prm(rdt + 2).Value = _barCodes(0)
        Prm(rdt + 3).Name = "$(BarCode02)"
        Prm(rdt + 3).Value = _barCodes(1)
        Prm(rdt + 4).Name = "$(BarCode03)"
        Prm(rdt + 4).Value = _barCodes(2)
        Prm(rdt + 5).Name = "$(BarCode04)"
        Prm(rdt + 5).Value = _barCodes(3)
        Prm(rdt + 6).Name = "$(ex01_001)"
        ' The ex01 values come from the text boxes as they are now, not from what was stored
        ' through CurrentSession.
        Prm(rdt + 6).Value = EleventhTextBox.Text.Trim
        Prm(rdt + 7).Name = "$(ex01_002)"
        Prm(rdt + 7).Value = TenthTextBox.Text.Trim
        Prm(rdt + 8).Name = "$(ex01_003)"
        Prm(rdt + 8).Value = NinthTextBox.Text.Trim

        ' Timing covers only ExecuteStatements, not building the parameters.
        st = System.Environment.TickCount And Integer.MaxValue

        ' 読込後処理  $Sqlをデータグリッドビューに表示
        Cd = AppGlobals.PathSettings.ExecuteStatements(Sql, Prm, ismode, ResultGrid, isfile, "BarCode Read", SeventhLabel, ZMsg)


        ' 終了、ログ
        If Cd < 0 Then
            ' On error the grid is not made visible, so any earlier result stays hidden or shown
            ' as it was.
            System.Windows.Forms.MessageBox.Show("<< エラー >>" + vbNewLine + vbNewLine + ZMsg, _
                                                "", _
                                                System.Windows.Forms.MessageBoxButtons.OK, _
                                                System.Windows.Forms.MessageBoxIcon.Error)
        Else
            ' 処理時間表示
            SeventhLabel.Text = SeventhLabel.Text + "   処理時間= " + CStr((System.Environment.TickCount And Integer.MaxValue) - st) + "ms"
            ' As in PrintProofList, only grid mode changes which panel is visible.
            If ismode = 1 Then
                NoteBox.Visible = False
                ResultGrid.Visible = True
            End If
        End If


        Return Cd

    End Function

    '----------------------------------------------------------------------------------
    '   機能      ：抽出条件ファイル内容参照ボタンクリック（マウス）
    '   備考      ：
    '----------------------------------------------------------------------------------
    Private Sub BrowseSqlFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles SixthButton2.Click, SeventhButton2.Click
        ' Picks a SQL template file and puts its path into FourthTextBox or EighthTextBox,
        ' depending on which button was clicked.
        Dim btn As Button
        Dim ofdFile As OpenFileDialog
        Dim ofdDir As OpenFileDialog
        Dim fileName As String = ""

        ' The sender tells the two buttons apart, since one handler serves both.
        btn = CType(sender, Button)

        '   フォーム内ファイル名入力
        ofdFile = New OpenFileDialog()
        ofdFile.FileName = fileName
        ofdFile.InitialDirectory = AppGlobals.PathSettings.SqlTemplateFolder
        ofdFile.Filter = "ファイル(*.csv;*.txt)|*.csv;*.txt|すべてのファイル(*.*)|*.*"
        ofdFile.FilterIndex = 1
        ofdFile.Title = " "

        '   フォーム外ファイル名入力
        ofdDir = New OpenFileDialog()
        ' Only this dialog is shown; it opens in SqlTemplateFolder with "all files" preselected by
        ' FilterIndex 2.
        ofdDir.Title = "雛型ＳＱＬ文参照"
        ofdDir.InitialDirectory = AppGlobals.PathSettings.SqlTemplateFolder
        ofdDir.FileName = ""
        ofdDir.Filter = "ファイル(*.csv;*.txt)|*.csv;*.txt|すべてのファイル(*.*)|*.*"
        ofdDir.FilterIndex = 2
        ofdDir.RestoreDirectory = True
        ofdDir.Multiselect = True
        ofdDir.ShowHelp = True
        ofdDir.ShowReadOnly = True
        ofdDir.ReadOnlyChecked = True

        ' With Multiselect on, FileName holds only the first chosen file, and only that path is
        ' used.
        If ofdDir.ShowDialog() = DialogResult.OK Then
            ' Routing goes by the control's Name string; any name other than this one writes to
            ' EighthTextBox.
            If btn.Name = "btnex01_read実行SQL参照" Then
                FourthTextBox.Text = ofdDir.FileName
            Else
                EighthTextBox.Text = ofdDir.FileName
            End If
        End If

        ofdDir.Dispose()
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      ：対象ファイル指定（ドラッグ終了）
    '   備考      ：
    '----------------------------------------------------------------------------------
    Private Sub DropTextFilePath(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FourthTextBox.DragDrop, EighthTextBox.DragDrop
        Dim tbox As TextBox

        '   イベントハンドラー処理
        tbox = CType(sender, System.Windows.Forms.TextBox)

        ' Only the first of the dropped paths is kept, and the box gets the path, not the file's
        ' contents.
        tbox.Text() = e.Data.GetData(DataFormats.FileDrop)(0)
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      ：対象ファイル指定（ドラッグ中）
    '   備考      ：
    '----------------------------------------------------------------------------------
    Private Sub AllowFileDragEnterText(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FourthTextBox.DragEnter, EighthTextBox.DragEnter

        ' Copy is set only when files are dragged; for other data the effect stays None, so the
        ' drop is refused and DragDrop is not raised.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            e.Effect = DragDropEffects.Copy

        End If

    End Sub

    '----------------------------------------------------------------------------------
    '   機能      ：抽出条件検索 > 
    '   備考      ：
    '----------------------------------------------------------------------------------
    Private Sub OnSlotTextKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NinthTextBox.KeyDown, TenthTextBox.KeyDown, EleventhTextBox.KeyDown
        Dim itemNo As Integer
        ' The End key fetches the stored condition for the box.
        If e.KeyCode = Keys.End Then
            ' The item number is the part of the Name after "txtex01_抽出条件"; for example a box
            ' named txtex01_抽出条件2 gives 2. A suffix that is not a number makes CInt throw.
            itemNo = CInt(CType(sender, TextBox).Name.Substring("txtex01_抽出条件".Length, CType(sender, TextBox).Name.Length - "txtex01_抽出条件".Length))
            LoadExtraCondition(itemNo)
        End If
    End Sub

    Private Sub OnSlotTextClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NinthTextBox.MouseDoubleClick, TenthTextBox.MouseDoubleClick, EleventhTextBox.MouseDoubleClick
        Dim itemNo As Integer
        ' Double-click does the same as the End key.
        itemNo = CInt(CType(sender, TextBox).Name.Substring("txtex01_抽出条件".Length, CType(sender, TextBox).Name.Length - "txtex01_抽出条件".Length))
        LoadExtraCondition(itemNo)
    End Sub

    Private Sub LoadExtraCondition(ByVal ItemNo As Integer)
        Dim ParameterName As String
        Dim MyValue As String

        ' For example, item 2 with work type A1 gives the key ex01_002A1.
        ParameterName = "ex01_00" + ItemNo.ToString + _environmentCode.Trim
        MyValue = AppGlobals.CurrentSession.Lookup("ex01", ParameterName, False, False)
        ' A blank stored value leaves the box as it is, so typed text is not wiped.
        If MyValue.Trim <> "" Then
            ' Item numbers 1, 2 and 3 map to the Eleventh, Tenth and Ninth boxes; any other number
            ' does nothing.
            Select Case ItemNo
                Case 1
                    EleventhTextBox.Text = MyValue
                Case 2
                    TenthTextBox.Text = MyValue
                Case 3
                    NinthTextBox.Text = MyValue

            End Select
        End If
    End Sub

    Private Sub InitializeWorkScreen(ByVal sender As Object, ByVal e As System.EventArgs) Handles NinthMenuItem.Click

        '   テーブル名設定
        SetMode(2)

        '   表示初期化
        ClearSlotDisplay()
        ' ClearSettingsDisplay also blanks all seven _slots through ResetAllSlots, so it has to
        ' run before LoadAllSlots refills them.
        ClearSettingsDisplay()

        '   編集対象データ選択
        _currentSlotNo = CInt(Val(AppGlobals.AppIni.Read("ex02Ex02_作業環境", "Now作業番号", "1")))
        ' The stored work number must be 1 to 7, since the lookups below index _slots with it
        ' minus 1.
        LoadAllSlots()
        _slotCount = 0

        '   初期表示
        JobNumberCombo.Text = CStr(_currentSlotNo)
        ' The lookup panel shows the chosen slot's name, file and labels; the condition values
        ' start empty.
        JobNameBox.Text = _slots(_currentSlotNo - 1).WorkName
        CreateFlagMessageLabel.Text = GetCreateFlagText(_slots(_currentSlotNo - 1).CreateFlag)
        ExcelFileNameBox.Text = _slots(_currentSlotNo - 1).ExcelFileName
        SheetNameBox.Text = _slots(_currentSlotNo - 1).SheetName
        Where01Label.Text = _slots(_currentSlotNo - 1).Where01
        Where02Label.Text = _slots(_currentSlotNo - 1).Where02
        Where03Label.Text = _slots(_currentSlotNo - 1).Where03
        Where01Box.Text = ""
        Where02Box.Text = ""
        Where03Box.Text = ""

    End Sub
    '----------------------------------------------------------------------------------
    '   機能      :   レコード選択
    '   引数      :   ByRef cid As Integer          :   対象データインデックス
    '   返り値    :   >0:成功、< 0:エラー
    '   機能説明  :
    '   備考      :   
    '----------------------------------------------------------------------------------
    Private Function GetFixedCount(ByRef cid As Integer) As Integer
        ' Returns 1 whatever cid holds; cid is neither read nor changed.
        GetFixedCount = 1

    End Function

    '----------------------------------------------------------------------------------
    '   機能      :   表示初期化（上段）
    '     
    '----------------------------------------------------------------------------------
    Private Sub ClearSlotDisplay()

        JobNumberCombo.Text = ""
        JobNameBox.Text = ""
        CreateFlagMessageLabel.Text = ""
        ' ImportExcelFile looks for this exact text to tell that no file has been given yet.
        ExcelFileNameBox.Text = "ここに、エクセルをドラッグドロップして下さい。"
        SheetNameBox.Text = ""
        Where01Label.Text = ""
        Where02Label.Text = ""
        Where03Label.Text = ""
        Where01Box.Text = ""
        Where02Box.Text = ""
        Where03Box.Text = ""
        ' The work-number list is refilled with 1 to 7 each time the panel is cleared.
        FillSlotCombo(JobNumberCombo)
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   表示初期化（上段）
    '     
    '----------------------------------------------------------------------------------
    Private Sub ClearSettingsDisplay()

        EnvJobNumberCombo.Text = ""
        EnvJobNameBox.Text = ""
        EnvDbNumberCombo.Text = ""
        EnvTableNameBox.Text = ""
        ' Checked matches the CreateFG default "1" used by ResetSlot and LoadSlot.
        EnvCreateFlagCheck.Checked = True
        EnvCreateTableBox.Text = ""
        EnvAfterReadSqlBox.Text = ""
        EnvSqlReserveABox.Text = ""
        EnvSqlReserveBBox.Text = ""
        EnvSqlReserveCBox.Text = ""
        EnvButtonReserveABox.Text = ""
        EnvButtonReserveBBox.Text = ""
        EnvButtonReserveCBox.Text = ""
        EnvWhereLabel01Box.Text = ""
        EnvWhereLabel02Box.Text = ""
        EnvWhereLabel03Box.Text = ""
        FillSlotCombo(EnvJobNumberCombo)
        ' Clearing the settings panel also resets the in-memory slots, not just the controls.
        ResetAllSlots()
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   項目配列初期化
    '     
    '----------------------------------------------------------------------------------
    Private Sub ResetAllSlots()
        Dim ia As Integer = 0    ' Array index

        '   項目配列に初期値設定
        For ia = 1 To 7
            ' Slots 1 to 7 map to _slots(0) to _slots(6), so _slots must hold at least seven
            ' entries.
            ResetSlot(_slots(ia - 1))
        Next
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   項目初期化
    '     
    '----------------------------------------------------------------------------------
    Private Sub ResetSlot(ByRef ec As SheetStep)
        ' ByRef hands over the array element itself, so these assignments land in _slots.
        ec.WorkName = ""       ' 作業名
        ec.DbNo = ""       ' DB番号
        ec.TableName = ""       ' テーブル名
        ' CreateFlag defaults to "1", the same default LoadSlot uses when the key is missing.
        ec.CreateFlag = "1"      '　初期項目作成
        ec.CreateTableSql = ""       '　初期項目SQL文
        ec.PostReadSql = ""       '　読込後SQL文
        ec.SqlSpareA = ""       '　　 　（予備Ａ）
        ec.SqlSpareB = ""       '　  　（予備Ｂ）
        ec.SqlSpareC = ""       '　  　（予備Ｃ）
        ec.ButtonSpareA = ""
        ec.ButtonSpareB = ""
        ec.ButtonSpareC = ""
        ec.Where01 = ""       ' 抽出項目（WHERE01）
        ec.Where02 = ""       ' 抽出項目（WHERE02）
        ec.Where03 = ""       ' 抽出項目（WHERE03）
        ec.ExcelFileName = ""       '   読込対象ファイル名（エクセル）
        ec.SheetName = ""       '   （シート名）
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   コンボボックス初期化
    '     
    '----------------------------------------------------------------------------------
    Private Sub FillSlotCombo(ByRef ck As System.Windows.Forms.ComboBox)
        Dim ia As Integer = 0    ' Array index

        ' Items are the strings "1" to "7"; the handlers turn the selected text back into a number
        ' with Val.
        ck.Items.Clear()
        For ia = 1 To 7
            ck.Items.Add(ia.ToString)
        Next
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   全作業設定読込
    '     
    '----------------------------------------------------------------------------------
    Private Sub LoadAllSlots()
        Dim ia As Integer = 0    ' Array index

        For ia = 1 To 7
            ' Each slot is read from the settings file in turn, replacing whatever _slots held.
            LoadSlot(ia)
        Next
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   インデックス項目取得
    '     
    '----------------------------------------------------------------------------------
    Private Sub LoadSlot(ByVal ia As Integer)
        Dim ib As String = ""

        ' The padded number is the key suffix shared with SaveSlot, so both read and write the
        ' same keys.
        ib = CStr(_settingsStore.PadNumber(ia, "0"))

        ' A missing key gives an empty string, except CreateFG, which gives "1".
        _slots(ia - 1).WorkName = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "作業番号名" + ib, "")
        _slots(ia - 1).DbNo = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "DB番号" + ib, "")
        _slots(ia - 1).TableName = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "TableName" + ib, "")
        _slots(ia - 1).CreateFlag = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "CreateFG" + ib, "1")
        _slots(ia - 1).CreateTableSql = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "CreateTable" + ib, "")
        _slots(ia - 1).PostReadSql = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "読込後SQL" + ib, "")
        _slots(ia - 1).SqlSpareA = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "SQL_YobiA" + ib, "")
        _slots(ia - 1).SqlSpareB = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "SQL_YobiB" + ib, "")
        _slots(ia - 1).SqlSpareC = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "SQL_YobiC" + ib, "")
        _slots(ia - 1).ButtonSpareA = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "Btn_YobiA" + ib, "")
        _slots(ia - 1).ButtonSpareB = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "Btn_YobiB" + ib, "")
        _slots(ia - 1).ButtonSpareC = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "Btn_YobiC" + ib, "")
        _slots(ia - 1).Where01 = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "lblWhere01" + ib, "")
        _slots(ia - 1).Where02 = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "lblWhere02" + ib, "")
        _slots(ia - 1).Where03 = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "lblWhere03" + ib, "")
        _slots(ia - 1).ExcelFileName = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "InXLSFileName" + ib, "")
        _slots(ia - 1).SheetName = AppGlobals.AppIni.Read("ex02Ex02_作業環境", "XLSSheet" + ib, "")

    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   全作業設定保存
    '     
    '----------------------------------------------------------------------------------
    Private Sub SaveAllSlots()
        Dim ia As Integer = 0    ' Array index

        '   項目配列に初期データ設定
        For ia = 1 To 7
            ' All seven slots are written on every save, not only the one that changed.
            SaveSlot(ia)

        Next
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   インデックス項目保存
    '     
    '----------------------------------------------------------------------------------
    Private Sub SaveSlot(ByVal ia As Integer)
        Dim Cd As Integer = 0
        Dim ib As String = ""

        ib = _settingsStore.PadNumber(ia, "0")

        ' Values are trimmed on write, so leading and trailing spaces and line ends of stored SQL
        ' are not kept; each call's Cd is overwritten and not checked.
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "作業番号名" + ib, _slots(ia - 1).WorkName.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "DB番号" + ib, _slots(ia - 1).DbNo.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "TableName" + ib, _slots(ia - 1).TableName.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "CreateFG" + ib, _slots(ia - 1).CreateFlag.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "CreateTable" + ib, _slots(ia - 1).CreateTableSql.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "読込後SQL" + ib, _slots(ia - 1).PostReadSql.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "SQL_YobiA" + ib, _slots(ia - 1).SqlSpareA.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "SQL_YobiB" + ib, _slots(ia - 1).SqlSpareB.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "SQL_YobiC" + ib, _slots(ia - 1).SqlSpareC.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "Btn_YobiA" + ib, _slots(ia - 1).ButtonSpareA.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "Btn_YobiB" + ib, _slots(ia - 1).ButtonSpareB.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "Btn_YobiC" + ib, _slots(ia - 1).ButtonSpareC.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "lblWhere01" + ib, _slots(ia - 1).Where01.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "lblWhere02" + ib, _slots(ia - 1).Where02.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "lblWhere03" + ib, _slots(ia - 1).Where03.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "InXLSFileName" + ib, _slots(ia - 1).ExcelFileName.Trim, "")
        Cd = AppGlobals.AppIni.Write("ex02Ex02_作業環境", "XLSSheet" + ib, _slots(ia - 1).SheetName.Trim, "")

    End Sub


    '----------------------------------------------------------------------------------
    '   機能      :   対象作業変更処理
    '     
    '----------------------------------------------------------------------------------
    Private Sub SlotSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles JobNumberCombo.SelectedIndexChanged
        ' The combo holds only 1 to 7, so a selected item gives a valid slot number.
        _currentSlotNo = CInt(Val(JobNumberCombo.Text))
        JobNameBox.Text = _slots(_currentSlotNo - 1).WorkName
        CreateFlagMessageLabel.Text = GetCreateFlagText(_slots(_currentSlotNo - 1).CreateFlag)
        ExcelFileNameBox.Text = _slots(_currentSlotNo - 1).ExcelFileName
        SheetNameBox.Text = _slots(_currentSlotNo - 1).SheetName
        Where01Label.Text = _slots(_currentSlotNo - 1).Where01
        Where02Label.Text = _slots(_currentSlotNo - 1).Where02
        Where03Label.Text = _slots(_currentSlotNo - 1).Where03
        Where01Box.Text = ""
        Where02Box.Text = ""
        ' Condition values are cleared on every slot change so values meant for one slot do not
        ' run with another.
        Where03Box.Text = ""
        ' A blank ButtonSpareA leaves the button with its default caption.
        If _slots(_currentSlotNo - 1).ButtonSpareA.Trim = "" Then
            AfterReadReserveAButton.Text = "．読込後処理  予備A"
        Else
            AfterReadReserveAButton.Text = _slots(_currentSlotNo - 1).ButtonSpareA.Trim
        End If
        ' A condition box is shown only when the slot gives it a label; the same rule holds for
        ' the second and third boxes below.
        If Where01Label.Text.Trim = "" Then
            Where01Box.Visible = False
        Else
            Where01Box.Visible = True
        End If
        If Where02Label.Text.Trim = "" Then
            Where02Box.Visible = False
        Else
            Where02Box.Visible = True
        End If
        If Where03Label.Text.Trim = "" Then
            Where03Box.Visible = False
        Else
            Where03Box.Visible = True
        End If
    End Sub


    '----------------------------------------------------------------------------------
    '   機能      :   対象ファイル指定（ドラッグ終了）
    '     
    '----------------------------------------------------------------------------------
    Private Sub DropFileOnTextBox(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ExcelFileNameBox.DragDrop
        Dim tbox As System.Windows.Forms.TextBox
        Dim sf As String
        Dim cd As Integer

        '   イベントハンドラー処理
        tbox = CType(sender, System.Windows.Forms.TextBox)

        ' Only the first dropped path is used, and the file is not checked or opened here.
        sf = e.Data.GetData(DataFormats.FileDrop)(0)

        cd = 0
        tbox.Text() = sf
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   対象ファイル指定（ドラッグ中）
    '     
    '----------------------------------------------------------------------------------
    Private Sub AllowExcelDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ExcelFileNameBox.DragEnter

        ' Same rule as for the SQL boxes: only file drops get the Copy effect.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            e.Effect = DragDropEffects.Copy

        End If

    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   対象ファイル参照
    '     
    '----------------------------------------------------------------------------------
    Private Sub BrowseExcelFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExcelFileLookupButton.Click
        Dim w_files As String
        Dim Kdir As String = ""


        '' 初期パス作成
        If ExcelFileNameBox.Text.Trim = "" Then
            Kdir = "c:\"

        Else
            Kdir = System.IO.Path.GetDirectoryName(Me.ExcelFileNameBox.Text)

        End If

        '' ファイル確認
        w_files = Me._fileSelector.SelectFileDialog(Kdir, "ファイル(*.csv;*.Xls)|*.csv;*.xls|すべてのファイル(*.*)|*.*", "", True)
        ' A blank result means the dialog was cancelled, and the box keeps its path.
        If w_files.Trim = "" Then
            Return

        End If
        '' XLS選択設定
        ExcelFileNameBox.Text = w_files
    End Sub


    '----------------------------------------------------------------------------------
    '   機能      :     エクセルシート選択（マウス）
    '     
    '----------------------------------------------------------------------------------
    Private Sub ImportExcelOnClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SheetLookupButton.Click

        ' The three sheet-pick handlers call ImportExcelFile and ignore its return code.
        Dim W_Cd As Integer

        '' XLSシートSELECT処理
        W_Cd = ImportExcelFile()

    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   エクセルシート選択（キーにエンドキーを押す）
    '     
    '----------------------------------------------------------------------------------
    Private Sub ImportExcelOnKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SheetNameBox.KeyDown
        Dim W_Cd As Integer

        '' XLSシートSELECT処理
        If e.KeyCode = Keys.End Then
            ' Only the End key starts the sheet pick; other keys type as usual.
            W_Cd = ImportExcelFile()
        End If

    End Sub
    '----------------------------------------------------------------------------------
    '   機能      :   エクセルシート選択（ダブルクリック）
    '     
    '----------------------------------------------------------------------------------
    Private Sub ImportExcelOnMouse(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SheetNameBox.MouseDoubleClick
        Dim W_Cd As Integer

        '' XLSシートSELECT処理
        W_Cd = ImportExcelFile()

    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   エクセルシート選択
    '     
    '----------------------------------------------------------------------------------
    Private Function ImportExcelFile() As Integer
        ' Lists the tables (sheets) of the file in ExcelFileNameBox and puts the chosen one into
        ' SheetNameBox; returns 2 on a choice, 0 on cancel or missing input, and -1 when the
        ' connection fails.
        Dim dlg As TableSelectDialog
        Dim Cd As Integer = 0
        Dim connStr As String
        Dim conn As OdbcConnection

        dlg = New TableSelectDialog


        '' 前提チェック
        conn = Nothing

        ' Both a blank box and the drop hint text count as no file, each with its own message.
        If ExcelFileNameBox.Text.Trim = "" Then
            System.Windows.Forms.MessageBox.Show("エクセルファイル名を指定して下さい。", _
                                                "", _
                                                System.Windows.Forms.MessageBoxButtons.OK, _
                                                System.Windows.Forms.MessageBoxIcon.Error)
            Return 0

        End If

        '' データソース文字列作成
        If ExcelFileNameBox.Text.Trim = "ここに、エクセルをドラッグドロップして下さい。" Then
            System.Windows.Forms.MessageBox.Show("読み込むエクセルファイルを指定して下さい。", _
                                                "", _
                                                System.Windows.Forms.MessageBoxButtons.OK, _
                                                System.Windows.Forms.MessageBoxIcon.Error)
            Return 0

        End If

        Dim Dts() As ClsAtODBC.atODBCSchemaTableType = {}
        ' The connection string is built from the trimmed file path in the box.
        connStr = _dbConnector.Excel接続文字列作成(ExcelFileNameBox.Text.Trim)
        '' 接続を閉じる
        _dbConnector.Close(conn, Nothing)

        '' 接続
        If _dbConnector.Open(conn, connStr, Nothing) < 1 Then

            ' Open results below 1 count as failure; -1 is returned without a message.
            Return -1
        End If

        ''  シート一覧取得
        Cd = _dbConnector.GetTableList(conn, Dts, "", Nothing, True)

        '' フォーム表示設定
        dlg.ListText = _dbConnector.JoinTableNames(Dts, 2, ",", False)
        ' The dialog shows the comma-joined names in single-select mode at 500 by 350.
        dlg.SelectMode = 1
        dlg.DialogHeight = 350
        dlg.DialogWidth = 500
        dlg.ShowDialog()

        ' 戻値があれば、戻り値をEditに戻す
        If dlg.Result = 1 Or dlg.Result = 2 Then
            ' Results 1 and 2 both count as a choice, and the first selected value becomes the
            ' sheet name.
            SheetNameBox.Text = dlg.SelectedValues(0)

            '' シート名の末尾に$を付加
            If _settingsStore.RightText(SheetNameBox.Text, 1) <> "$" Then
                SheetNameBox.Text += "$"

            End If

            '' 接続を閉じる
            _dbConnector.Close(conn, Nothing)
            dlg.Dispose()

            ' Both exits close the connection and dispose the dialog before returning.
            Return 2

        End If

        '' 接続を閉じる
        _dbConnector.Close(conn, Nothing)

        '' 選択画面を破棄
        dlg.Dispose()

        Return 0

    End Function

    '----------------------------------------------------------------------------------
    '   機能      :   環境登録  作業番号選択（登録済みの設定を表示）
    '----------------------------------------------------------------------------------
    Private Sub EnvSlotSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnvJobNumberCombo.SelectedIndexChanged
        ' Val gives 0 for text that is not a number, which the range test below rejects.
        Dim ia As Integer = CInt(Val(EnvJobNumberCombo.Text))

        ' Only the seven slots are shown; any other text leaves the fields as they are.
        If ia < 1 Or ia > 7 Then Return
        EnvJobNameBox.Text = _slots(ia - 1).WorkName
        EnvDbNumberCombo.Text = _slots(ia - 1).DbNo
        EnvTableNameBox.Text = _slots(ia - 1).TableName
        ' The box is ticked only when the trimmed flag is exactly "1"; any other value leaves it
        ' clear.
        EnvCreateFlagCheck.Checked = (_slots(ia - 1).CreateFlag.Trim = "1")
        EnvCreateTableBox.Text = _slots(ia - 1).CreateTableSql
        EnvAfterReadSqlBox.Text = _slots(ia - 1).PostReadSql
        EnvSqlReserveABox.Text = _slots(ia - 1).SqlSpareA
        EnvSqlReserveBBox.Text = _slots(ia - 1).SqlSpareB
        EnvSqlReserveCBox.Text = _slots(ia - 1).SqlSpareC
        EnvButtonReserveABox.Text = _slots(ia - 1).ButtonSpareA
        EnvButtonReserveBBox.Text = _slots(ia - 1).ButtonSpareB
        EnvButtonReserveCBox.Text = _slots(ia - 1).ButtonSpareC
        EnvWhereLabel01Box.Text = _slots(ia - 1).Where01
        EnvWhereLabel02Box.Text = _slots(ia - 1).Where02
        EnvWhereLabel03Box.Text = _slots(ia - 1).Where03
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   設定 登録（環境登録タブの内容を作業番号に登録し、全作業設定を保存）
    '----------------------------------------------------------------------------------
    Private Sub RegisterSlot(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnvRegisterButton.Click
        ' The slot number comes from the settings combo, which is separate from the slot shown on
        ' the processing tab.
        Dim ia As Integer = CInt(Val(EnvJobNumberCombo.Text))

        If ia < 1 Or ia > 7 Then
            MessageBox.Show("作業番号を指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' Text is stored untrimmed in memory; SaveSlot trims it when writing.
        _slots(ia - 1).WorkName = EnvJobNameBox.Text
        _slots(ia - 1).DbNo = EnvDbNumberCombo.Text
        _slots(ia - 1).TableName = EnvTableNameBox.Text
        ' The check box is stored as "1" or "0", the values EnvSlotSelectionChanged and
        ' ReadExcelIntoTable test.
        _slots(ia - 1).CreateFlag = If(EnvCreateFlagCheck.Checked, "1", "0")
        _slots(ia - 1).CreateTableSql = EnvCreateTableBox.Text
        _slots(ia - 1).PostReadSql = EnvAfterReadSqlBox.Text
        _slots(ia - 1).SqlSpareA = EnvSqlReserveABox.Text
        _slots(ia - 1).SqlSpareB = EnvSqlReserveBBox.Text
        _slots(ia - 1).SqlSpareC = EnvSqlReserveCBox.Text
        _slots(ia - 1).ButtonSpareA = EnvButtonReserveABox.Text
        _slots(ia - 1).ButtonSpareB = EnvButtonReserveBBox.Text
        _slots(ia - 1).ButtonSpareC = EnvButtonReserveCBox.Text
        _slots(ia - 1).Where01 = EnvWhereLabel01Box.Text
        _slots(ia - 1).Where02 = EnvWhereLabel02Box.Text
        _slots(ia - 1).Where03 = EnvWhereLabel03Box.Text
        ' Saving writes all seven slots, so edits held in memory for other slots are written too.
        SaveAllSlots()
        ' The processing tab shows the slot again when it is the one registered.
        If ia = _currentSlotNo Then SlotSelectionChanged(sender, e)
        ' The status line confirms which work number was registered.
        SeventhLabel.Text = "設定 登録  作業番号=" & ia.ToString
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   構文自動作成（読込後SQL の雛型を作成）
    '----------------------------------------------------------------------------------
    Private Sub BuildAfterReadScript(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoSyntaxButton.Click
        Dim script As String = ""

        ' Both the database number and the table name are needed to build the script.
        If EnvDbNumberCombo.Text.Trim = "" Or EnvTableNameBox.Text.Trim = "" Then
            MessageBox.Show("DB番号とテーブル名を指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' The script is built through the ByRef argument; it replaces whatever the box held and is
        ' saved only when RegisterSlot runs.
        ExcelImportScripts.BuildExcelLoadScript(ImportHelpers.ParseDbNumber(EnvDbNumberCombo.Text), EnvTableNameBox.Text, script)
        EnvAfterReadSqlBox.Text = script
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   ③エクセル読込（作業番号のテーブルにシートを読み込む）
    '----------------------------------------------------------------------------------
    Private Sub ReadExcelIntoTable(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExcelReadButton.Click
        ' Cd starts at 0, so when neither the delete nor the CREATE runs, the import still goes
        ' ahead.
        Dim Cd As Integer = 0
        Dim ZMsg As Object = ""
        Dim conn As OdbcConnection
        ' The database number and table come from the saved slot, not from the settings tab's
        ' boxes.
        Dim dbNo As Integer = ImportHelpers.ParseDbNumber(_slots(_currentSlotNo - 1).DbNo)
        Dim sTable As String = _slots(_currentSlotNo - 1).TableName.Trim

        ' Blank fields or the drop hint text stop the import before any connection is opened.
        If ExcelFileNameBox.Text.Trim = "" Or ExcelFileNameBox.Text.Trim = DropHintText Or SheetNameBox.Text.Trim = "" Or sTable = "" Then
            MessageBox.Show("エクセルファイル、シート名と、作業番号のテーブル名を指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' The connection opened here is closed after the import on both outcomes.
        AppGlobals.PathSettings.OpenDb(dbNo, 1, False)
        conn = AppGlobals.PathSettings.GetConnection(dbNo)
        ' An existing table is emptied when the slot says so (CreateFG "1"). A missing one is made by
        ' the slot's CREATE TABLE, or else by XlsToDB from the sheet's first row.
        If _dbConnector.IsSelectable(conn, sTable) Then
            If _slots(_currentSlotNo - 1).CreateFlag.Trim = "1" Then Cd = _dbConnector.SQLExe(conn, "Delete From " & sTable, ZMsg)
        ElseIf _slots(_currentSlotNo - 1).CreateTableSql.Trim <> "" Then
            Cd = _dbConnector.SQLExe(conn, _slots(_currentSlotNo - 1).CreateTableSql, ZMsg)
        End If
        ' The import runs only when the delete or CREATE did not fail; for example, an existing
        ' table with CreateFG "0" keeps Cd at 0 and the new rows are added to the old ones.
        If Cd >= 0 Then
            ' A non-negative result is shown below as the row count (件数).
            Cd = _dbConnector.XlsToDB(conn, sTable, ExcelFileNameBox.Text.Trim, SheetNameBox.Text.Trim, 8, True, 4, False, ZMsg, SeventhLabel)
        End If
        AppGlobals.PathSettings.CloseDb(dbNo)
        ' On failure the file and sheet are not saved to the slot.
        If Cd < 0 Then
            MessageBox.Show("エクセル読込  失敗" & vbCrLf & vbCrLf & CStr(ZMsg), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' The file and sheet read are kept with the slot, and shown again when it is chosen.
        _slots(_currentSlotNo - 1).ExcelFileName = ExcelFileNameBox.Text.Trim
        _slots(_currentSlotNo - 1).SheetName = SheetNameBox.Text.Trim
        ' Saving here also writes any other slot edits held in memory.
        SaveAllSlots()
        SeventhLabel.Text = "エクセル読込  終了  テーブル=" & sTable & "  件数=" & Cd.ToString
    End Sub

    '----------------------------------------------------------------------------------
    '   機能      :   ④読込後 処理 / 読込後処理 予備A（作業番号の SQL を実行し、結果を表示）
    '----------------------------------------------------------------------------------
    Private Sub RunAfterReadSql(ByVal sender As Object, ByVal e As System.EventArgs) Handles AfterReadButton.Click, AfterReadReserveAButton.Click
        ' Runs either the slot's post-read SQL or its spare SQL A, with the three condition boxes
        ' as parameters, and shows the result in the grid.
        Dim Prm() As SqlMacroRunner.SystemVariable
        Dim Sql() As String
        Dim sqlText As String
        Dim ZMsg As String = ""
        Dim Cd As Integer

        ' The clicked button decides which of the slot's SQL texts is run.
        If sender Is AfterReadReserveAButton Then
            sqlText = _slots(_currentSlotNo - 1).SqlSpareA
        Else
            sqlText = _slots(_currentSlotNo - 1).PostReadSql
        End If
        If sqlText.Trim = "" Then
            MessageBox.Show("読込後処理用 ＳＱＬ文が指定されていません。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' The three conditions are $(ex02_001) to $(ex02_003) of the SQL, as $(ex01_00n) are on the
        ' barcode panel.
        ReDim Prm(2)
        ' The placeholder names are constants; the values are the trimmed condition boxes, empty
        ' when a box is hidden.
        Prm(0).Name = Ex02Placeholder1
        Prm(0).Value = Where01Box.Text.Trim
        Prm(1).Name = Ex02Placeholder2
        Prm(1).Value = Where02Box.Text.Trim
        Prm(2).Name = Ex02Placeholder3
        Prm(2).Value = Where03Box.Text.Trim
        ' Comments are cut and the statements split at ";", as in a template file. A line comment
        ' ends only at CRLF, and the settings file gives line ends back as LF.
        sqlText = Replace(Replace(sqlText, vbCrLf, vbLf), vbLf, vbCrLf)
        ' Each ";" ends a statement, so SQL ending in ";" gives an empty last element.
        Sql = Split(New ClsAtCom().AtSQL_CommentCut(sqlText), ";")
        ' Output is always the grid, whatever FirstComboBox says, and the slot's work name is used
        ' as the title.
        Cd = AppGlobals.PathSettings.ExecuteStatements(Sql, Prm, 1, ResultGrid, "", _slots(_currentSlotNo - 1).WorkName, SeventhLabel, ZMsg)
        If Cd < 0 Then
            MessageBox.Show("<< エラー >>" + vbNewLine + vbNewLine + ZMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' On success the grid replaces NoteBox, as in grid mode of ExecuteReadSql.
            NoteBox.Visible = False
            ResultGrid.Visible = True
        End If
    End Sub

End Class
