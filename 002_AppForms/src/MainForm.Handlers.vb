' Runs SQL templates and a barcode import panel on the main form. RefreshFileList fills
' SelectorCombo with template names, and ReloadDefinitions loads the chosen one into
' AppGlobals.PathSettings. LoadRows then shows its InputDefinitions seven at a time, in rows named
' by index, from _pageOffset. SaveRows writes the typed values back into DefaultValue whenever the
' page changes or a run starts, and ExecuteAndShowResult turns every definition into InputData
' before ExecuteWithInputs fills ResultGrid or writes the .xls or .csv. SetMode swaps the template
' screen for one of five tab panels, and ShowPanel routes the run buttons by the panel shown.
' Panel 1 handles barcode capture, with per-work-type settings kept in AppIni sections "ex01" plus
' the work-type code.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows definitions pt_IdxTop to pt_IdxTop+6 in rows 0-6. With 10 definitions and pt_IdxTop 7,
    ''' rows 0-2 show definitions 7-9 and rows 3-6 stay hidden.
    ''' </summary>
    Private Sub LoadRows(ByVal pt_IdxTop As Integer)
        '
        Dim i, n As Integer
        '
        For n = 0 To 6
            GetItemLabel(n).Visible = False
            GetItemTextBox(n).Visible = False
            GetItemComboBox(n).Visible = False
            GetItemNoteBox(n).Visible = False
        Next
        '
        If (AppGlobals.PathSettings.InputDefinitions Is Nothing) = True Then Exit Sub
        '
        i = 0
        ' Row n always shows definition pt_IdxTop+n; i merely mirrors n.
        For n = 0 To 6
            i = n
            ' Stops at the first row whose definition index would pass the last definition.
            If pt_IdxTop + i > AppGlobals.PathSettings.InputDefinitions.Length - 1 Then Exit For
            '
            GetItemLabel(i).Visible = True
            GetItemTextBox(i).Visible = True
            ' This is only a default: the reference button's visibility is decided again below
            ' from SelectSql.
            GetItemComboBox(i).Visible = True
            GetItemNoteBox(i).Visible = True
            '
            GetItemLabel(i).Text = AppGlobals.PathSettings.InputDefinitions(pt_IdxTop + i).Title
            ' The mask is set before the text so the stored value is fitted into the new mask
            ' rather than the previous row's.
            GetItemTextBox(i).Mask = AppGlobals.PathSettings.InputDefinitions(pt_IdxTop + i).Mask
            ' DefaultValue holds what SaveRows last wrote back, so values typed on a page reappear
            ' after scrolling away and back.
            GetItemTextBox(i).Text = AppGlobals.PathSettings.InputDefinitions(pt_IdxTop + i).DefaultValue
            ' The reference button shows only for definitions with a non-blank list SQL;
            ' OnLookupClick handles the button.
            If AppGlobals.PathSettings.InputDefinitions(pt_IdxTop + i).SelectSql.Trim() <> "" Then
                GetItemComboBox(i).Visible = True
            Else
                GetItemComboBox(i).Visible = False
            End If
            GetItemNoteBox(i).Text = AppGlobals.PathSettings.InputDefinitions(pt_IdxTop + i).ItemDescription
            ' A non-blank EmptyInvalid prefixes the caption with "* ".
            If AppGlobals.PathSettings.InputDefinitions(pt_IdxTop + i).EmptyInvalid.Trim() <> "" Then
                ' The caption was just reset from Title, so repeated paging never stacks the "* "
                ' prefix.
                GetItemLabel(i).Text = "* " + GetItemLabel(i).Text
            End If
        Next
        '
    End Sub

    ''' <summary>
    ''' Copies the seven visible boxes back into DefaultValue of the definitions from _pageOffset
    ''' on. It must run before _pageOffset changes and before a run, because ExecuteAndShowResult
    ''' reads DefaultValue, not the boxes.
    ''' </summary>
    Private Sub SaveRows()
        Dim i As Integer
        '
        If AppGlobals.PathSettings.InputDefinitions Is Nothing = True Then Exit Sub
        '
        i = 0
        ' Stops at seven rows or at the last definition, whichever comes first: with 10
        ' definitions and _pageOffset 7, only i = 0 to 2 are written.
        While (_pageOffset + i < AppGlobals.PathSettings.InputDefinitions.Length) And (i < 7)
            ' The box's Text goes back as read, with its current mask format; masking and trimming
            ' for the SQL happen only at run time.
            AppGlobals.PathSettings.InputDefinitions(_pageOffset + i).DefaultValue = GetItemTextBox(i).Text
            i += 1
        End While
    End Sub

    ''' <summary>
    ''' Rebuilds the template list from the template folder, keeping the current choice.
    ''' </summary>
    Private Sub OnReloadClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArchiveMenuItem.Click
        RefreshFileList()
    End Sub

    ''' <summary>
    ''' Hands the currently loaded SQL path to at関連付け起動.
    ''' </summary>
    Private Sub OnHomepageClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeventeenthMenuItem.Click
        ClsAtFileIO.at関連付け起動(AppGlobals.PathSettings.LoadedSqlPath)
    End Sub
    ''' <summary>
    ''' The dialog starts in the template folder; afterwards the list is rebuilt, so the combo shows
    ''' whatever the folder now holds.
    ''' </summary>
    Private Sub OnBrowseSqlClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        Dim str_Filename As String
        '
        str_Filename = _fileSelector.SelectFileDialog(AppGlobals.PathSettings.SqlTemplateFolder, "ファイル(*.sql;*.txt)|*.sql;*.txt|すべてのファイル(*.*)|*.*", _
                              "雛型ＳＱＬ文参照", True)
        '
        RefreshFileList()
        '
    End Sub
    ''' <summary>
    ''' Both menu items open the same dialog, starting in the output folder and offering csv and XLS
    ''' filters.
    ''' </summary>
    Private Sub OnBrowseCsvFolderClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SixthMenuItem.Click, SeventhMenuItem.Click
        Dim str_Filename As String
        '
        str_Filename = _fileSelector.SelectFileDialog(AppGlobals.PathSettings.OutFolder, "ファイル(*.csv;*.XLS)|*.csv;*.XLS|すべてのファイル(*.*)|*.*", _
                              "XLS,CSV 出力フォルダ参照", True)
        '
    End Sub

    ''' <summary>
    ''' The analysis form is modeless and owned by this form, so it stays above it and closes with
    ''' it.
    ''' </summary>
    Private Sub OnOpenHistoryClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FourthMenuItem.Click
        Dim obj As DbAnalysisForm
        obj = New DbAnalysisForm
        obj.Owner = Me
        '
        obj.Show()
        '
    End Sub

    ''' <summary>
    ''' The main form is hidden while the modal SELECT INTO form is open, and shown again once it
    ''' returns.
    ''' </summary>
    Private Sub OnOpenSettingsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BulkExtractMenuItem.Click
        Dim obj As SelectIntoForm

        Me.Hide()
        obj = New SelectIntoForm
        obj.ShowDialog()

        Me.Show()

        ' ShowDialog does not dispose the form, so it is closed and disposed explicitly.
        obj.Close()
        obj.Dispose()
    End Sub
    '
    Private Sub OnOpenFolderClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThirdMenuItem.Click
        Dim cFile_name As String
        ' The path is the template folder plus the chosen template name; with no choice it ends in
        ' a bare "\".
        cFile_name = AppGlobals.PathSettings.SqlTemplateFolder + "\" + Me.SelectorCombo.Text.Trim()
        ClsAtFileIO.at関連付け起動(cFile_name)
    End Sub
    Private Sub OnOpenOutputFileClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EighteenthMenuItem.Click
        Dim cXlsPath As String
        cXlsPath = AppGlobals.PathSettings.OutFile
        ' Nothing happens until an output file exists, for example before the first .xls or .csv
        ' run.
        If System.IO.File.Exists(cXlsPath) = True Then
            ClsAtFileIO.at関連付け起動(cXlsPath)
        End If
    End Sub
    '
    Private Sub OnOpenAgentClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SixteenthMenuItem.Click
        '
        Me.Hide()
        ' Same pattern as the SELECT INTO form: hide, run the modal form, dispose, then show
        ' again.
        Dim obj As AgentForm
        obj = New AgentForm
        obj.ShowDialog()
        obj.Dispose()

        Me.Show()
        '
    End Sub
    '
    Private Sub OnOpenDataMaintenanceClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NineteenthMenuItem.Click
        '
        Me.Hide()
        Dim maintForm As SqlMaintenanceForm
        maintForm = New SqlMaintenanceForm
        ' Passes the ten connections 0-9, the same DB numbers that the table-edit menu items use.
        For i As Integer = 0 To 9
            maintForm.Connections(i) = AppGlobals.PathSettings.GetConnection(i)
        Next
        maintForm.TitleText = "データメンテナンス"
        ' The encrypt option follows the global admin flag.
        maintForm.ShowEncryptOption = AppGlobals.SqlMaintenanceAdmin
        maintForm.TempFolder = AppGlobals.PathSettings.BaseWorkFolder
        maintForm.SafetyCheckEnabled = True
        maintForm.SafetyCheckStartIndex = 5
        Dim iRet As Integer
        iRet = maintForm.ShowDialog()
        maintForm.Dispose()

        Me.Show()
        '
    End Sub
    '
    '■[menu] [ 新規ユーザー追加 ]
    '
    Private Sub OnOpenRecordViewerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FifteenthMenuItem.Click
        '
        Dim obj1 As MasterEditForm
        ' DB 8 is the connection that OnMainFormLoad also uses for the session cache.
        Dim iDB番号0 As Integer = 8
        ' The DB is opened before its connection is handed to the form, which edits starting from
        ' an empty code.
        AppGlobals.PathSettings.OpenDb(iDB番号0, 1, False)
        obj1 = New MasterEditForm
        obj1.CurrentCode = ""
        obj1.DbConnection = AppGlobals.PathSettings.GetConnection(iDB番号0)
        obj1.ShowDialog()
        obj1.Dispose()
    End Sub
    '
    '■[menu] [ Advanced  ]
    '
    Private Sub OnOpenAdminClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMenuItem.Click
        ' Opens the settings form. When EnvironmentText is non-blank, a password must be entered
        ' first.
        Dim frm As SettingsForm
        Dim s_Passwd_Input As String
        s_Passwd_Input = ""
        '
        If AppGlobals.EnvironmentText.Trim() <> "" Then
            ' The password dialog is modal; its results are read through pRt and pPWD after it
            ' returns.
            Dim pwdForm As Frm_パスワード = New Frm_パスワード
            pwdForm.ShowDialog()
            pwdForm.Dispose()
            ' A pRt of zero or less means the dialog was left without a password.
            If pwdForm.pRt <= 0 Then Return

            ' Both sides are trimmed and upper-cased, so " abc" matches a stored "ABC".
            s_Passwd_Input = pwdForm.pPWD.Trim().ToUpper()
            If s_Passwd_Input <> AppGlobals.EnvironmentText.Trim().ToUpper() Then
                MessageBox.Show("パスワードが違います！", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
        End If
        '
        frm = New SettingsForm
        ' The settings form is reached only when no password is set, or after the entered one
        ' matched.
        frm.ShowDialog()
        frm.Dispose()

        '
    End Sub

    Private Sub OnRunCheckClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstMenuItem.Click
        ' _importContext is the TablePrinter built in OnMainFormLoad.
        _importContext.RunOptionsDialog()
    End Sub

    ''' <summary>
    ''' Opens the PDF manual for the user-only edition, which sits beside the executable.
    ''' </summary>
    Private Sub OnOpenManualUseonlyClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickGuideMenuItem.Click
        Dim s_opn_file_path As String = ""
        ' Any exception from the launch is shown with the attempted path; the path starts as "" so
        ' the message always has a value.
        Try
            '
            If ImportHelpers.EnableFlag Then
                ' Whichever way EnableFlag is set, the path is Fsql_Manual_Useonly.pdf in the
                ' startup folder.
                s_opn_file_path = Application.StartupPath + "\Fsql_Manual_Useonly.pdf"
            Else
                'マニュアルは、オープンの時のままにする。
                '何故ならマニュアルをアップデートすると 、ドンドン古くなつてしまう
                s_opn_file_path = Application.StartupPath + "\Fsql_Manual_Useonly.pdf"

            End If
            ClsAtFileIO.at関連付け起動(s_opn_file_path)

        Catch ex As Exception
            '
            MessageBox.Show("表示するファイルがありません。" + vbCrLf + _
                                                    vbCrLf + _
                                                    "File=" + s_opn_file_path, "", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
    ''' <summary>
    ''' Opens Fsql_Manual_Free.pdf from the startup folder; on failure the message names only the
    ''' file, not its folder.
    ''' </summary>
    Private Sub OnOpenManualFreeClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickGuideFreeMenuItem.Click
        Dim s_opn_file_path As String = ""

        Try
            s_opn_file_path = Application.StartupPath + "\Fsql_Manual_Free.pdf"
            ClsAtFileIO.at関連付け起動(s_opn_file_path)

        Catch ex As Exception
            '
            MessageBox.Show("表示するファイルがありません。" + vbCrLf + _
                            vbCrLf + _
                            "File=Fsql_Manual_Free.pdf", "", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
    '
    Private Sub OnOpenManualClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwentySecondMenuItem.Click
        ' Same pattern for Fsql_Manual.pdf.
        Dim s_opn_file_path As String = ""

        '
        Try
            'マニュアルは、オープンの時のままにする。
            s_opn_file_path = Application.StartupPath + "\Fsql_Manual.pdf"
            ClsAtFileIO.at関連付け起動(s_opn_file_path)

        Catch ex As Exception
            MessageBox.Show("表示するファイルがありません。" + vbCrLf + _
                                                    vbCrLf + _
                                                    "File=Fsql_Manual.pdf", "", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
    ''' <summary>
    ''' Same pattern for the DB connection guide Fsql_ConnectDB.pdf.
    ''' </summary>
    Private Sub OnOpenConnectDbGuideClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DbConnectGuideMenuItem.Click

        Dim s_opn_file_path As String = ""
        Try
            'マニュアルは、オープンの時のままにする。
            s_opn_file_path = Application.StartupPath + "\Fsql_ConnectDB.pdf"
            ClsAtFileIO.at関連付け起動(s_opn_file_path)

        Catch ex As Exception
            MessageBox.Show("表示するファイルがありません。" + vbCrLf + _
                                                    vbCrLf + _
                                                    "File=Fsql_ConnectDB.pdf", "", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    '
    '■[menu] [ キー登録 ]
    '
    Private Sub OnRegisterKeyClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThirteenthMenuItem.Click
        Dim flg As Boolean
        ' The registration screen returns True only when a key was registered; otherwise the two
        ' globals below keep their values.
        flg = Mod_Releasekey3.Releasekey3_解除キー登録画面表示("解除キーを登録して下さい。", "")
        If flg = True Then
            ' InputTrimMode 3 makes ExecuteAndShowResult trim input values at both ends from then
            ' on.
            AppGlobals.XlsFixLine = 2
            AppGlobals.InputTrimMode = 3
        End If
    End Sub
    Private Sub OnExportAndOpenClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenuItem.Click
        Dim sData As String
        Dim s_Path As String

        ' The full settings dump is written as shift_jis into the log folder under
        ' _exportFileName.
        sData = AppGlobals.PathSettings.BuildFullDump()
        s_Path = AppGlobals.PathSettings.LogFolder + "\" + _exportFileName
        ' The previous file at that path goes to ArchiveFile before the new dump is written.
        _fileSelector.ArchiveFile(s_Path, 20)

        _fileSelector.WriteLog(s_Path, sData, True, False, "shift_jis")
        Try
            ' Launch failures are ignored; the dump is still on disk.
            ClsAtFileIO.at関連付け起動(s_Path)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub OnOpenPathClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportMenuItem.Click
        Dim s_file_path As String
        ' Opens the execution log; any launch failure is ignored.
        s_file_path = AppGlobals.PathSettings.ExeLogPath
        Try
            ClsAtFileIO.at関連付け起動(s_file_path)

        Catch ex As Exception
        End Try
    End Sub
    Private Sub OnOpenIndexHelpClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomePageMenuItem.Click
        ' Each help handler here passes its topic name to HelpWindow.ShowHelp, with Nothing as the
        ' second argument.
        Call AppGlobals.HelpWindow.ShowHelp("index_fsql", Nothing)
    End Sub
    Private Sub OnOpenQaHelpClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QaMenuItem.Click
        Call AppGlobals.HelpWindow.ShowHelp("qa", Nothing)
    End Sub

    Private Sub OnOpenHistoryHelpClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistoryMenuItem.Click
        Call AppGlobals.HelpWindow.ShowHelp("history", Nothing)
    End Sub

    Private Sub OnOpenManualUseonlyHelpClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseOnlyManualMenuItem.Click
        Call AppGlobals.HelpWindow.ShowHelp("Fsql_Manual_Useonly", Nothing)
    End Sub

    Private Sub OnOpenManualFreeHelpClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreeManualMenuItem.Click
        Call AppGlobals.HelpWindow.ShowHelp("Fsql_Manual_Free", Nothing)
    End Sub

    Private Sub OnOpenManualHelpClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebManualMenuItem.Click
        Call AppGlobals.HelpWindow.ShowHelp("Fsql_Manual", Nothing)
    End Sub

    Private Sub OnOpenConnectDbHelpClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebConnectDbMenuItem.Click
        Call AppGlobals.HelpWindow.ShowHelp("Fsql_ConnectDB", Nothing)
    End Sub

    Private Sub OnOpenSampleHelpClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SampleMainMenuItem.Click
        Call AppGlobals.HelpWindow.ShowHelp("sample_main", Nothing)
    End Sub
    ''' <summary>
    ''' Page 1 shows the result in the grid; see ShowPanel for how the page is routed.
    ''' </summary>
    Private Sub OnShowPage1Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FourthButton.Click, ExportMenuItem.Click
        Call ShowPanel(1, True)
    End Sub

    ''' <summary>
    ''' Runs the .xls output, or, when the grid has already been narrowed, exports the rows shown
    ''' instead.
    ''' </summary>
    Private Sub OnNavigateClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThirdButton.Click, ImportMenuItem.Click
        Dim iRet, iRet2 As Integer
        ' A filter count of 0 means the grid shows everything, so the template is run again with
        ' page 2 (.xls); any other count exports the grid as shown.
        iRet = FrmAtGuridFilterB.絞込回数取得(ResultGrid)
        iRet2 = 0
        If iRet = 0 Then
            iRet2 = ShowPanel(2, True)
        Else
            iRet2 = ApplyGridFilterResult()
        End If
    End Sub
    '
    Private Sub OnShowPage4Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstButton2.Click, FourteenthMenuItem.Click
        ' Page 4 runs the template without an output file (ExecuteAndShowResult passes "") and
        ' does not swap in the grid.
        Call ShowPanel(4, True)
    End Sub

    ''' <summary>
    ''' Routes a run by the panel on screen: the visible tab control wins, in the order shown, and
    ''' only with no panel shown (mode 0) is the template actually run. pageNo selects the output: 1
    ''' grid, 2 .xls, 3 .csv.
    ''' </summary>
    Private Function ShowPanel(ByRef pageNo As Integer, ByVal showGrid As Boolean) As Integer
        Dim iRet As Integer = 0
        ' SetMode keeps at most one of these panels visible, so at most one branch can apply.
        If MainTabControl.Visible Then
            iRet = HandlePageOne(pageNo)
        ElseIf SecondTabControl.Visible Then
            iRet = GetFixedCount(pageNo)
        ElseIf ThirdTabControl.Visible Then
            iRet = HandlePageThree(pageNo)
        ElseIf FourthTabControl.Visible Then
            iRet = HandlePageFour(pageNo)
        ElseIf FifthTabControl.Visible Then
            iRet = HandlePageFive(pageNo)
        Else
            ' The trim mode comes from the global InputTrimMode, which key registration sets to 3.
            iRet = ExecuteAndShowResult(pageNo, showGrid, AppGlobals.InputTrimMode)
        End If
        Return iRet
    End Function

    ''' <summary>
    ''' Builds InputData for every definition, not only the seven shown, then runs the template. It
    ''' locks the form during the run and reports the elapsed time or the error. Returns
    ''' ExecuteWithInputs' result, positive on success.
    ''' </summary>
    Private Function ExecuteAndShowResult(ByRef pageNo As Integer, ByVal showGrid As Boolean, Optional ByVal trimMode As Integer = 2) As Integer
        Dim iRet As Integer = 0
        Dim sErr As String
        Dim sOutFile As String = ""
        sErr = ""
        ' SaveRows comes first so the page on screen reaches DefaultValue, which the loop below
        ' reads for every definition.
        SaveRows()
        Dim startTick, i, j As Integer
        If AppGlobals.PathSettings.InputDefinitions IsNot Nothing Then
            ' A single hidden masked box is reused for every definition, so each pass must set the
            ' mask, the text and the format afresh.
            For i = 0 To AppGlobals.PathSettings.InputDefinitions.Length - 1
                ' EighthEntryBox serves only as a scratch masked box that applies each
                ' definition's mask. With QuoteMethod "V", literals are dropped from the read
                ' text: mask "000-0000" with 1234567 yields "1234567" rather than "123-4567".
                EighthEntryBox.Mask = AppGlobals.PathSettings.InputDefinitions(i).Mask
                ' The text is set after the mask so it is fitted into this definition's mask.
                EighthEntryBox.Text = AppGlobals.PathSettings.InputDefinitions(i).DefaultValue
                ' QuoteMethod is compared upper-cased, so "v" behaves like "V".
                If AppGlobals.PathSettings.InputDefinitions(i).QuoteMethod.ToUpper() = "V" Then
                    EighthEntryBox.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
                Else
                    EighthEntryBox.TextMaskFormat = MaskFormat.IncludeLiterals
                End If
                ' Example with "  12 ": mode 3 gives "12", mode 2 "  12", mode 1 "12 ", and any
                ' other mode leaves it unchanged.
                Select Case trimMode
                    Case 3
                        EighthEntryBox.Text = EighthEntryBox.Text.Trim()
                    Case 2
                        EighthEntryBox.Text = EighthEntryBox.Text.TrimEnd()
                    Case 1
                        EighthEntryBox.Text = EighthEntryBox.Text.TrimStart()
                    Case Else
                        EighthEntryBox.Text = EighthEntryBox.Text
                End Select
                ' ModeCode is compared as is, so only upper-case "S" and "N" are escaped or
                ' converted. "S" doubles single quotes, "N" goes through ToSqlNumber, and anything
                ' else is passed raw.
                Select Case AppGlobals.PathSettings.InputDefinitions(i).ModeCode
                    Case "S"
                        AppGlobals.PathSettings.InputDefinitions(i).InputData = EscapeSqlString(EighthEntryBox.Text, False)
                    Case "N"
                        AppGlobals.PathSettings.InputDefinitions(i).InputData = _settingsStore.ToSqlNumber(EighthEntryBox.Text)
                    Case Else
                        AppGlobals.PathSettings.InputDefinitions(i).InputData = EighthEntryBox.Text
                End Select
            Next
            ' Every definition's title and final InputData go to CurrentSession.Find under the
            ' template's base name; iRet is overwritten by the run below.
            For j = 0 To AppGlobals.PathSettings.InputDefinitions.Length - 1
                iRet = AppGlobals.CurrentSession.Find(AppGlobals.PathSettings.FileBaseName, AppGlobals.PathSettings.InputDefinitions(j).Title, AppGlobals.PathSettings.InputDefinitions(j).InputData, "", 0)
            Next
        End If
        ' From here until SetControlsEnabled(True), the menus, the template choice, the rows and
        ' the run buttons are locked.
        SetControlsEnabled(False)
        ' OnMainFormLoad uses this name to reselect the template.
        AppGlobals.ExeSqlTextFile = SelectorCombo.Text.Trim()
        ' Example: with OutFolder "Out" and FileBaseName "list", page 2 writes Out\list.xls and
        ' page 3 Out\list.csv; other pages get "".
        If pageNo = 2 Then
            sOutFile = AppGlobals.PathSettings.OutFolder + "\" + AppGlobals.PathSettings.FileBaseName + ".xls"
        ElseIf pageNo = 3 Then
            sOutFile = AppGlobals.PathSettings.OutFolder + "\" + AppGlobals.PathSettings.FileBaseName + ".csv"
        Else
            sOutFile = ""
        End If
        ' Masking off the sign bit keeps the tick count non-negative once Environment.TickCount
        ' has turned negative after about 24.9 days of uptime.
        startTick = Environment.TickCount And Integer.MaxValue
        ' SeventhLabel is passed as the status label; its text gets the elapsed time appended on
        ' success.
        iRet = AppGlobals.PathSettings.ExecuteWithInputs(showGrid, pageNo, ResultGrid, sOutFile, SeventhLabel, sErr)
        ' Example: a 350 ms run appends "   処理時間= 350ms" to the status text.
        If iRet > 0 Then
            SeventhLabel.Text &= "   処理時間= " & CStr((Environment.TickCount And Integer.MaxValue) - startTick) & "ms"
            ' The grid replaces the description only for page 1 runs with showGrid; file outputs
            ' leave the screen as it was.
            If showGrid And pageNo = 1 Then
                NoteBox.Visible = False
                ResultGrid.Visible = True
            End If
            MessageBox.Show("成功しました。", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("エラーが発生しました。" + vbCrLf + vbCrLf + "Err=" + sErr, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Try
                ' On failure the execution log is opened next to the error message, and launch
                ' errors are ignored.
                ClsAtFileIO.at関連付け起動(AppGlobals.PathSettings.ExeLogPath)
            Catch ex As Exception
            End Try
        End If
        ' Reached on both outcomes, so the form is unlocked after success and after a reported
        ' error alike.
        SetControlsEnabled(True)
        Return iRet
    End Function

    ''' <summary>
    ''' Doubles every single quote and doubles backslashes only when escapeBackslash is True, then
    ''' passes the result through ReplaceText with "OR " and "or_". Example: it's becomes it''s. An
    ''' empty text gives "".
    ''' </summary>
    Private Function EscapeSqlString(ByVal text As String, Optional ByVal escapeBackslash As Boolean = False) As String
        Dim sChar As String
        Dim i As Integer
        Dim sResult As String = ""
        sResult = ""
        For i = 0 To text.Length - 1
            sChar = text.Substring(i, 1)
            ' Works one character at a time; characters other than the quote and the backslash are
            ' copied unchanged.
            Select Case sChar
                Case "'"
                    sResult += "''"
                ' ExecuteAndShowResult calls this with False, so backslashes reach the SQL
                ' unchanged.
                Case "\"
                    If escapeBackslash Then
                        sResult += "\\"
                    Else
                        sResult += "\"
                    End If
                Case Else
                    sResult += sChar
            End Select
        Next
        sResult = _settingsStore.ReplaceText(sResult, "OR ", "or_")
        Return sResult
    End Function

    ''' <summary>
    ''' Opens MainForm2 on DB dbNo in file-source mode, with the DB's connection string as the
    ''' source path. The DB is closed again once the form returns.
    ''' </summary>
    Private Sub EditDbTable(ByVal dbNo As Integer, ByVal hideMenus As Boolean)
        ' With a blank connection string, OpenDb is skipped and the check below decides from the
        ' DB's current state.
        If AppGlobals.PathSettings.GetConnectionString(dbNo).Trim() <> "" Then
            AppGlobals.PathSettings.OpenDb(dbNo, 0, False)
        End If
        ' A DB that is still not open ends here with a message; no form is shown.
        If Not AppGlobals.PathSettings.IsDbOpen(dbNo) Then
            MessageBox.Show("データベースは、クローズ中です。" + vbCrLf + vbCrLf + "注）対象ＤＢ番号は、未使用です。", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Dim frm As MainForm2 = New MainForm2
        frm._hideFileAndEditMenus = hideMenus
        frm._isFileSourceMode = True
        ' The connection string is passed as the file-source path.
        frm._fileSourcePath = AppGlobals.PathSettings.GetConnectionString(dbNo)
        frm._projectFilePath = "ＤＢテーブル 編集"
        frm._outputFolderSetting = AppGlobals.PathSettings.OutFolder
        frm.ShowDialog()
        ' The DB is closed before the form is disposed, whatever state it was in beforehand.
        AppGlobals.PathSettings.CloseDb(dbNo)
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Menu items map to DB numbers 0-9; numbers 0-5 pass True for _hideFileAndEditMenus and 6-9
    ''' pass False.
    ''' </summary>
    Private Sub OnEditDb0Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        EditDbTable(0, True)
    End Sub
    Private Sub OnEditDb1Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateMenuItem.Click
        EditDbTable(1, True)
    End Sub
    Private Sub OnEditDb2Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogMenuItem.Click
        EditDbTable(2, True)
    End Sub
    Private Sub OnEditDb3Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LanguageMenuItem.Click
        EditDbTable(3, True)
    End Sub
    Private Sub OnEditDb4Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThemeMenuItem.Click
        EditDbTable(4, True)
    End Sub
    Private Sub OnEditDb5Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontMenuItem.Click
        EditDbTable(5, True)
    End Sub
    Private Sub OnEditDb6Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomMenuItem.Click
        EditDbTable(6, False)
    End Sub
    Private Sub OnEditDb7Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterMenuItem.Click
        EditDbTable(7, False)
    End Sub
    Private Sub OnEditDb8Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SortMenuItem.Click
        EditDbTable(8, False)
    End Sub
    Private Sub OnEditDb9Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupMenuItem.Click
        EditDbTable(9, False)
    End Sub

    ''' <summary>
    ''' Back to the template screen: the current template is reloaded with messages on, and the
    ''' status text is cleared.
    ''' </summary>
    Private Sub OnResetClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EleventhMenuItem.Click, SecondButton.Click
        SetMode(0)
        ' Reloading returns to the first page and resets every row to the template's defaults.
        ReloadDefinitions(True)
        SeventhLabel.Text = ""
    End Sub

    ''' <summary>
    ''' Switches between the template screen (mode 0) and panels 1-5. Leaving or re-entering mode 1
    ''' saves the barcode settings first. A mode above 5 leaves every panel hidden, with the
    ''' template menus and scroll bar off.
    ''' </summary>
    Private Sub SetMode(ByVal mode As Integer)
        ' The check reads the old mode, because _currentMode is updated only at the end.
        If _currentMode = 1 Then
            SaveSettings(_environmentCode)
        End If
        NoteBox.Text = ""
        SeventhLabel.Text = ""
        ' All panels are hidden first, so at most one is shown afterwards.
        MainTabControl.Visible = False
        SecondTabControl.Visible = False
        ThirdTabControl.Visible = False
        FourthTabControl.Visible = False
        FifthTabControl.Visible = False
        ' Mode 0 brings back the template menus and the row scroll bar; every panel mode hides
        ' both.
        If mode = 0 Then
            _currentIndex = 0
            SetMenuVisible(True)
            ScrollBar.Visible = True
        Else
            _currentIndex = 100
            SetMenuVisible(False)
            ScrollBar.Visible = False
            ' _currentIndex is set to 100 for every panel mode.
            Select Case mode
                Case 1
                    MainTabControl.Visible = True
                    ' Panel 1 always opens on 本番.
                    SecondRadioButton.Checked = True
                    ' Called directly because setting Checked raises CheckedChanged only when the
                    ' value changes.
                    ApplyEnvironmentColors()
                Case 2
                    SecondTabControl.Visible = True
                Case 3
                    ThirdTabControl.Visible = True
                Case 4
                    FourthTabControl.Visible = True
                Case 5
                    FifthTabControl.Visible = True
            End Select
        End If
        ' The new mode is stored before RefreshLayout, which places the result area by which panel
        ' is visible.
        _currentMode = mode
        ' RefreshLayout reads the panels' Visible flags set above.
        RefreshLayout()
    End Sub

    ''' <summary>
    ''' Panel 1 is the barcode import panel.
    ''' </summary>
    Private Sub OnModeOneClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EighthMenuItem.Click
        SetMode(1)
    End Sub

    ''' <summary>
    ''' Panel 1 runs nothing; ShowPanel returns 1 for it.
    ''' </summary>
    Private Function HandlePageOne(ByRef pageNo As Integer) As Integer
        Return 1
    End Function

    ''' <summary>
    ''' Reads the barcode panel for work type envCode from section "ex01" plus the code; for
    ''' example, code "2" reads section "ex012". Missing keys fall back to the defaults given here.
    ''' </summary>
    Private Sub LoadSettings(ByVal envCode As String)
        envCode = Trim(envCode)
        ' The DB number that the barcode writer connects to defaults to 8.
        _connectionNo = CInt(AppGlobals.AppIni.Read("ex01" + envCode, "KenDB番号", CStr(8)))
        ' The default work-type name includes the code, for example "作業種別 2".
        TwelfthTextBox.Text = AppGlobals.AppIni.Read("ex01" + envCode, "ex01_作業種別名", "作業種別 " + envCode)
        FifteenthTextBox.Text = AppGlobals.AppIni.Read("ex01" + envCode, "ex01_追加条件名1", "追加条件1")
        FourteenthTextBox.Text = AppGlobals.AppIni.Read("ex01" + envCode, "ex01_追加条件名2", "追加条件2")
        ThirteenthTextBox.Text = AppGlobals.AppIni.Read("ex01" + envCode, "ex01_追加条件名3", "追加条件3")
        EleventhTextBox.Text = AppGlobals.AppIni.Read("ex01" + envCode, "ex01_抽出条件1", "")
        TenthTextBox.Text = AppGlobals.AppIni.Read("ex01" + envCode, "ex01_抽出条件2", "")
        NinthTextBox.Text = AppGlobals.AppIni.Read("ex01" + envCode, "ex01_抽出条件3", "")
        ' Each condition value box shows only when its condition name is non-blank.
        EleventhTextBox.Visible = True
        TenthTextBox.Visible = True
        NinthTextBox.Visible = True
        If FifteenthTextBox.Text.Trim() = "" Then
            EleventhTextBox.Visible = False
        End If
        If FourteenthTextBox.Text.Trim() = "" Then
            TenthTextBox.Visible = False
        End If
        If ThirteenthTextBox.Text.Trim() = "" Then
            NinthTextBox.Visible = False
        End If
        ' A blank stored list is replaced with the same default, so the box never ends up empty.
        ThirdTextBox.Text = AppGlobals.AppIni.Read("ex01" + envCode, "ProofListItem", "LotNo,TickCount,作業種別,確認区分,BarCode01,BarCode02,BarCode03,BarCode04,CheckFG_01,CheckFG_02,CheckFG_03,CheckFG_04,CheckFG_確認")
        If ThirdTextBox.Text.Trim() = "" Then
            ThirdTextBox.Text = "LotNo,TickCount,作業種別,確認区分,BarCode01,BarCode02,BarCode03,BarCode04,CheckFG_01,CheckFG_02,CheckFG_03,CheckFG_04,CheckFG_確認"
        End If
        FourthTextBox.Text = AppGlobals.AppIni.Read("ex01" + envCode, "更新SQL", "")
        EighthTextBox.Text = AppGlobals.AppIni.Read("ex01" + envCode, "バッチSQL", "")
        ' The number of barcode fields per record defaults to "1".
        SecondComboBox.Text = AppGlobals.AppIni.Read("ex01" + envCode, "BarCode入力項目数", "1")
        ' _columnStart is how many barcode boxes are shown and filled before a record is saved.
        _columnStart = _settingsStore.ToInt(SecondComboBox.Text)
        ClearBarcodeInputs()
    End Sub

    ''' <summary>
    ''' Writes the same twelve keys that LoadSettings reads, under the same section, trimmed; a
    ''' stored blank ProofListItem reloads as the default list.
    ''' </summary>
    Private Sub SaveSettings(ByVal envCode As String)
        Dim iRet As Integer = 0
        envCode = Trim(envCode)
        ' The KenDB番号 key holds the DB number (_connectionNo) that the barcode writer connects to.
        iRet = AppGlobals.AppIni.Write("ex01" + envCode, "KenDB番号", CStr(_connectionNo), "")
        iRet = AppGlobals.AppIni.Write("ex01" + envCode, "ex01_作業種別名", TwelfthTextBox.Text.Trim(), "")
        iRet = AppGlobals.AppIni.Write("ex01" + envCode, "ex01_追加条件名1", FifteenthTextBox.Text.Trim(), "")
        iRet = AppGlobals.AppIni.Write("ex01" + envCode, "ex01_追加条件名2", FourteenthTextBox.Text.Trim(), "")
        iRet = AppGlobals.AppIni.Write("ex01" + envCode, "ex01_追加条件名3", ThirteenthTextBox.Text.Trim(), "")
        iRet = AppGlobals.AppIni.Write("ex01" + envCode, "ex01_抽出条件1", EleventhTextBox.Text.Trim(), "")
        iRet = AppGlobals.AppIni.Write("ex01" + envCode, "ex01_抽出条件2", TenthTextBox.Text.Trim(), "")
        iRet = AppGlobals.AppIni.Write("ex01" + envCode, "ex01_抽出条件3", NinthTextBox.Text.Trim(), "")
        iRet = AppGlobals.AppIni.Write("ex01" + envCode, "ProofListItem", ThirdTextBox.Text.Trim(), "")
        iRet = AppGlobals.AppIni.Write("ex01" + envCode, "更新SQL", FourthTextBox.Text.Trim(), "")
        iRet = AppGlobals.AppIni.Write("ex01" + envCode, "バッチSQL", EighthTextBox.Text.Trim(), "")
        iRet = AppGlobals.AppIni.Write("ex01" + envCode, "BarCode入力項目数", SecondComboBox.Text.Trim(), "")
    End Sub

    ''' <summary>
    ''' Switching work type saves the boxes under the old code, then loads the new one.
    ''' </summary>
    Private Sub OnSettingKeyChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThirdComboBox.SelectedIndexChanged
        Dim sCode As String = ThirdComboBox.Text.Trim()
        ' Reselecting the same code does nothing, so unsaved edits stay in the boxes.
        If _environmentCode <> sCode Then
            ' This must happen before _environmentCode changes, or the old boxes would be written
            ' into the new code's section.
            SaveSettings(_environmentCode)
            _environmentCode = sCode
            LoadSettings(_environmentCode)
        End If
    End Sub

    Private Sub ApplyEnvironmentColors()
        ' Nothing is applied while the designer builds the form (the barcode boxes are not on their
        ' page yet); it checks 本番, the default.
        If GetBarcodeTextBox(1) Is Nothing Then
            Return
        End If
        Dim cColor As Color
        ' 本番 is the second radio button and 確認 the first; the selected one is drawn bold at 11 pt.
        If SecondRadioButton.Checked Then
            _environmentName = "本番"
            cColor = _settingsStore.ProductionColor
            SecondRadioButton.Font = New Font(FontFamily.GenericSansSerif, 11.0F, FontStyle.Bold)
            FirstRadioButton.Font = New Font(FontFamily.GenericSansSerif, 11.0F, FontStyle.Regular)
        Else
            _environmentName = "確認"
            cColor = _settingsStore.CheckColor
            SecondRadioButton.Font = New Font(FontFamily.GenericSansSerif, 11.0F, FontStyle.Regular)
            FirstRadioButton.Font = New Font(FontFamily.GenericSansSerif, 11.0F, FontStyle.Bold)
        End If
        ' All four barcode boxes take the environment's colour, whether shown or not.
        For i As Integer = 1 To 4
            GetBarcodeTextBox(i).BackColor = cColor
        Next
    End Sub

    ''' <summary>
    ''' One switch raises CheckedChanged on both buttons; both calls end in the same state.
    ''' </summary>
    Private Sub OnEnvironmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstRadioButton.CheckedChanged, SecondRadioButton.CheckedChanged
        Call ApplyEnvironmentColors()
    End Sub

    ''' <summary>
    ''' Finds barcode box index (1-4) by name on panel 1's first tab page. Index 2 gives
    ''' "txtex01_BarCode02".
    ''' </summary>
    Private Function GetBarcodeTextBox(ByVal index As Integer) As TextBox
        Dim sName As String = "txtex01_BarCode0" + index.ToString()
        ' An absent name makes the ControlCollection indexer return Nothing, which the colour
        ' routine checks for.
        Return DirectCast(MainTabControl.TabPages(0).Controls(sName), TextBox)
    End Function

    ''' <summary>
    ''' Empties and hides all four barcode boxes and their stored values, and restarts at field 1.
    ''' </summary>
    Private Sub ClearBarcodeInputs()
        ' _colIndex restarts at 1.
        _colIndex = 1
        For i As Integer = 1 To 4
            GetBarcodeTextBox(i).Text = ""
            _barCodes(i - 1) = ""
            GetBarcodeTextBox(i).Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Shows the first count boxes: count 2 shows boxes 1-2, 0 shows none, and 4 or more shows all
    ''' four.
    ''' </summary>
    Private Sub ShowBarcodeInputs(ByVal count As Integer)
        For i As Integer = 1 To 4
            If i <= count Then
                GetBarcodeTextBox(i).Visible = True
            Else
                GetBarcodeTextBox(i).Visible = False
            End If
        Next
    End Sub

    Private Sub HideBarcodeInputs()
        For i As Integer = 1 To 4
            GetBarcodeTextBox(i).Visible = False
        Next
    End Sub

    ''' <summary>
    ''' After a Yes, drops and recreates the barcode table through BarCodeWriter, then reports the
    ''' table name and any error text.
    ''' </summary>
    Private Sub OnResetTableClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TableInitButton.Click
        Dim iRet As Integer
        Dim sErr As String = ""
        Dim sTable As String = ""
        iRet = MessageBox.Show("バーコード読込用のテーブルを" + vbCrLf + "初期化しますか？", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If iRet <> DialogResult.Yes Then
            Return
        End If
        ' All DBs are opened first so the writer can take connection _connectionNo.
        AppGlobals.PathSettings.OpenAllDbs(True)
        ' A writer left by a running import is reused; otherwise one is built on _connectionNo.
        If _barCodeWriter Is Nothing Then
            _barCodeWriter = New BarCodeWriter(AppGlobals.PathSettings.GetConnection(_connectionNo))
        End If
        sTable = _barCodeWriter._tabName
        ' DrpDatabase comes before ExtDatabase, so the table is recreated empty.
        sErr = _barCodeWriter.DrpDatabase()
        sErr = _barCodeWriter.ExtDatabase()
        If sErr.Trim() <> "" Then
            MessageBox.Show("バーコード読込テーブルの作成に失敗しました。" + vbCrLf + vbCrLf + "テーブル名=" + sTable + vbCrLf + "Error     =" + sErr, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If _barCodeWriter IsNot Nothing Then
                _barCodeWriter = Nothing
                Return
            End If
        Else
            ' The writer is released after success too, so the next import builds a fresh one.
            If _barCodeWriter IsNot Nothing Then
                _barCodeWriter = Nothing
            End If
            MessageBox.Show("テーブル初期化  完了" + vbCrLf + vbCrLf + "テーブル名=" + sTable, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Starts or stops barcode capture; the button's own text, including its trailing space,
    ''' carries the state.
    ''' </summary>
    Private Sub OnToggleImportClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondButton2.Click
        ' The comparison includes the trailing space, so the text set here must keep it exactly.
        If SecondButton2.Text = "取込開始 " Then
            SecondButton2.Text = "取込終了 "
            ClearBarcodeInputs()
            _columnStart = _settingsStore.ToInt(SecondComboBox.Text)
            ShowBarcodeInputs(_columnStart)
            FirstTextBox.Focus()
            ' The stamp is the current time as yyyyMMdd_HHmmss, shown in two places.
            _importStamp = DateTime.Now.ToString("yyyyMMdd_HHmmss")
            ThirdLabel2.Text = _importStamp
            SecondTextBox.Text = _importStamp
            ' The field count is validated only after the boxes and the stamp have been set up.
            If _columnStart <= 0 Then
                MessageBox.Show("入力項目数を指定して下さい。" + vbCrLf + vbCrLf + "場所=環境設定(1) タブ", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            _importedCount = 0
            SecondLabel2.Text = ""
            ' The environment radio buttons are locked while capturing, so the box colours cannot
            ' change mid-import.
            SecondRadioButton.Enabled = False
            FirstRadioButton.Enabled = False
            AppGlobals.PathSettings.OpenAllDbs(True)
            ' A new writer on connection _connectionNo is built for every start.
            _barCodeWriter = New BarCodeWriter(AppGlobals.PathSettings.GetConnection(_connectionNo))
            ' _batchParams is filled from the 更新SQL box's lines only when that box is non-blank;
            ' otherwise the previous value is kept.
            If FourthTextBox.Text.Trim() <> "" Then
                _batchParams = AppGlobals.PathSettings.SplitSqlLines(FourthTextBox.Text)
            End If
        Else
            SecondButton2.Text = "取込開始 "
            HideBarcodeInputs()
            SecondRadioButton.Enabled = True
            FirstRadioButton.Enabled = True
            ' Stopping closes all DBs and drops the writer.
            AppGlobals.PathSettings.CloseAllDbs()
            _barCodeWriter = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Empties the boxes and the stored values like ClearBarcodeInputs but keeps the shown boxes
    ''' visible.
    ''' </summary>
    Private Sub OnClearBarcodesClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FifthButton2.Click
        _colIndex = 1
        For i As Integer = 1 To 4
            GetBarcodeTextBox(i).Text = ""
            _barCodes(i - 1) = ""
        Next
        FirstTextBox.Focus()
    End Sub

    ''' <summary>
    ''' Handles KeyUp on the four barcode boxes. Enter moves to the next shown box; on the last
    ''' shown box it saves the record and starts a new one.
    ''' </summary>
    Private Sub OnBarcodeKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FirstTextBox.KeyUp, SeventhTextBox.KeyUp, SixthTextBox.KeyUp, FifthTextBox.KeyUp
        Dim iRet As Integer = 0
        If e.KeyCode = Keys.Return Then
            Dim iNo As Integer
            Dim sName As String = DirectCast(sender, TextBox).Name
            Dim sPrefix As String = "txtex01_BarCode0"
            ' The box number is the name's suffix after "txtex01_BarCode0", so every handled box
            ' must follow that name pattern. Example: "txtex01_BarCode02" gives 2.
            iNo = CInt(sName.Substring(sPrefix.Length, sName.Length - sPrefix.Length))
            ' With _columnStart 3, Enter in box 2 moves to box 3, and Enter in box 3 saves.
            If iNo < _columnStart Then
                GetBarcodeTextBox(iNo + 1).Focus()
            Else
                ' Saving runs before clearing, so the record is built from the filled boxes.
                iRet = SaveBarCodeRecord()
                ' Clearing hides every box, so the shown ones are made visible again right after.
                ClearBarcodeInputs()
                ShowBarcodeInputs(_columnStart)
                FirstTextBox.Focus()
            End If
        End If
    End Sub

    '----------------------------------------------------------------------------------
    '   入力行（0～6）: タイトル / 入力 / 参照ボタン / 項目説明
    '----------------------------------------------------------------------------------
    Private Function GetItemLabel(ByVal index As Integer) As Label
        ' Row controls are direct children of the form, found by name plus index 0-6; an absent
        ' name gives Nothing.
        Return DirectCast(Me.Controls("lblタイトル" + index.ToString()), Label)
    End Function

    Private Function GetItemTextBox(ByVal index As Integer) As MaskedTextBox
        ' Each row's input is a MaskedTextBox named "msk入力項目" plus the index.
        Return DirectCast(Me.Controls("msk入力項目" + index.ToString()), MaskedTextBox)
    End Function

    ''' <summary>
    ''' Returns the row's 参照 button, named "btn参照" plus the index, the same pattern OnLookupClick
    ''' parses.
    ''' </summary>
    Private Function GetItemComboBox(ByVal index As Integer) As Button
        Return DirectCast(Me.Controls("btn参照" + index.ToString()), Button)
    End Function

    ''' <summary>
    ''' Each row's description box is named "txt項目説明" plus the index.
    ''' </summary>
    Private Function GetItemNoteBox(ByVal index As Integer) As TextBox
        Return DirectCast(Me.Controls("txt項目説明" + index.ToString()), TextBox)
    End Function

    '----------------------------------------------------------------------------------
    '   画面の初期表示: 雛型一覧、印刷用 TablePrinter、入力履歴（DB 8 の ST901）
    '----------------------------------------------------------------------------------
    Private Sub OnMainFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim odbc As New ClsAtODBC()
        ' One TablePrinter serves printing and the options dialog; it is also stored as the
        ' settings' ExecutionState.
        _importContext = New TablePrinter(PrintDocument, PrintPreviewDialog)
        AppGlobals.PathSettings.ExecutionState = _importContext
        ' The session cache is created only when DB 8 has a connection string and opens; otherwise
        ' CurrentSession is not set here.
        If AppGlobals.PathSettings.GetConnectionString(8).Trim() <> "" Then
            If odbc.Open(AppGlobals.DbConnection, AppGlobals.PathSettings.GetConnectionString(8), Nothing) > 0 Then
                AppGlobals.CurrentSession = New PagedLookupCache(AppGlobals.DbConnection)
            End If
        End If
        ' The barcode panel's settings of the current work type, so leaving the panel saves them back
        ' rather than empty boxes.
        LoadSettings(_environmentCode)
        ' Mode 0 starts on the template screen with no panel shown.
        SetMode(0)
        RefreshFileList()
        ' The last template is reselected only if it is still among the listed files.
        If AppGlobals.ExeSqlTextFile.Trim() <> "" AndAlso SelectorCombo.Items.Contains(AppGlobals.ExeSqlTextFile.Trim()) Then
            SelectorCombo.Text = AppGlobals.ExeSqlTextFile.Trim()
            ' Reloaded without messages, so a missing or faulty template at startup shows no
            ' dialog.
            ReloadDefinitions(False)
        Else
            ' With no template to reselect, LoadRows shows whatever definitions are loaded, or no
            ' rows at all.
            LoadRows(0)
        End If
    End Sub

    ''' <summary>
    ''' The print jobs' TablePrinter is built on the form's PrintDocument, which leaves drawing the
    ''' pages to the form: each page is handed to it.
    ''' </summary>
    Private Sub OnPrintDocumentPrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument.PrintPage
        _importContext.PrintPage(e, "")
    End Sub

    ''' <summary>
    ''' Lists the *.sql and *.txt templates of the template folder in SelectorCombo, keeping the
    ''' selected name when it is still there.
    ''' </summary>
    Public Sub RefreshFileList()
        ' The choice is saved before Items.Clear and restored after the list is rebuilt.
        Dim sCurrent As String = SelectorCombo.Text
        SelectorCombo.Items.Clear()
        ' The folder is joined with "\"; Directory.* needs the platform's separator.
        Dim sFolder As String = AppGlobals.PathSettings.SqlTemplateFolder.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        If System.IO.Directory.Exists(sFolder) Then
            Dim files As New List(Of String)
            For Each sPath As String In System.IO.Directory.GetFiles(sFolder)
                ' The extension is lower-cased, so ".SQL" and ".Txt" files are listed too.
                Select Case System.IO.Path.GetExtension(sPath).ToLower()
                    Case ".sql", ".txt"
                        files.Add(System.IO.Path.GetFileName(sPath))
                End Select
            Next
            ' Ordinal order sorts by character code: "B.sql" comes before "a.sql".
            files.Sort(StringComparer.Ordinal)
            SelectorCombo.Items.AddRange(files.ToArray())
        End If
        ' The text is put back even if that file is no longer listed.
        SelectorCombo.Text = sCurrent
    End Sub

    ''' <summary>
    ''' Loads the template chosen in SelectorCombo: its statements, its --# input rows (first page)
    ''' and its --$ description. With showMessages, a missing choice or a parse error is reported.
    ''' </summary>
    Private Sub ReloadDefinitions(ByVal showMessages As Boolean)
        Dim sName As String = SelectorCombo.Text.Trim()
        ' Back to the first page before the new template replaces the definitions (the scroll
        ' handler saves the rows shown into the definitions still loaded).
        ScrollBar.Value = 0
        _pageOffset = 0
        ' With no choice, only the rows are refreshed from the definitions already loaded.
        If sName = "" Then
            If showMessages Then
                MessageBox.Show("SQL文ファイルを選択して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            LoadRows(0)
            Return
        End If
        ' If loading the file fails, the rows show whatever definitions are still loaded.
        If AppGlobals.PathSettings.LoadSqlFile(AppGlobals.PathSettings.SqlTemplateFolder + "\" + sName) < 0 Then
            LoadRows(0)
            Return
        End If
        ' Statements are parsed before the input macros.
        AppGlobals.PathSettings.ParseSqlStatements()
        Dim iErr As Integer = AppGlobals.PathSettings.ParseInputMacros()
        ' Parse errors are only reported; loading continues with the definitions that were parsed.
        If iErr > 0 And showMessages Then
            MessageBox.Show("入力定義に誤りがあります。" + vbCrLf + vbCrLf + AppGlobals.PathSettings.BuildInputDump(True), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        AppGlobals.ExeSqlTextFile = sName
        ' The template's description replaces the grid until the next page 1 run.
        NoteBox.Text = AppGlobals.PathSettings.DescriptionText
        NoteBox.Visible = True
        ResultGrid.Visible = False
        Dim iCount As Integer = 0
        If AppGlobals.PathSettings.InputDefinitions IsNot Nothing Then iCount = AppGlobals.PathSettings.InputDefinitions.Length
        ScrollBar.Minimum = 0
        ScrollBar.LargeChange = 7
        ' With LargeChange 7, the scroll bar reaches at most Maximum - 6: 10 definitions give
        ' Maximum 9, so the last page starts at 3 and shows definitions 3-9. Seven or fewer
        ' definitions keep it at 0.
        ScrollBar.Maximum = Math.Max(iCount - 1, 0)
        LoadRows(0)
    End Sub

    ''' <summary>
    ''' The scroll bar pages the input rows: the typed values are kept before the next page shows.
    ''' </summary>
    Private Sub OnScrollRows(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollBar.ValueChanged
        ' SaveRows must use the old _pageOffset, so it runs before the new value is taken.
        SaveRows()
        _pageOffset = ScrollBar.Value
        LoadRows(_pageOffset)
    End Sub

    ''' <summary>
    ''' Template-screen menus show only on the template screen. 汎用テーブル編集, メンテナンス用SQL実行
    ''' and SQL文テキスト参照, which the designer starts hidden, show only when the simple menu is off.
    ''' </summary>
    Private Sub SetMenuVisible(ByVal visible As Boolean)
        ' These menus belong to the template screen and follow SetMode: visible in mode 0, hidden
        ' on the panels.
        For Each item As ToolStripItem In New ToolStripItem() {OpenMenuItem, ExportMenuItem, FourteenthMenuItem, ImportMenuItem, SettingsMenuItem, _
                TwentiethMenuItem, TwentyFirstMenuItem, SaveMenuItem, SecondMenuItem, BackupMenuItem, TwelfthMenuItem, RestoreMenuItem}
            item.Visible = visible
        Next
        ' These three follow only SimpleMenu, not the mode.
        For Each item As ToolStripItem In New ToolStripItem() {FifteenthMenuItem, NineteenthMenuItem, ThirdMenuItem}
            item.Visible = Not AppGlobals.SimpleMenu
        Next
    End Sub

    ''' <summary>
    ''' Locks the menus, the template choice, the input rows and the run buttons while a template
    ''' runs.
    ''' </summary>
    Private Sub SetControlsEnabled(ByVal enabled As Boolean)
        MainMenu.Enabled = enabled
        SelectorCombo.Enabled = enabled
        ' The run buttons and the scroll bar are locked too, so the page cannot change during a
        ' run.
        For Each ctl As Control In New Control() {FirstButton, SecondButton, ThirdButton, FourthButton, TwelfthButton, ThirteenthButton, FirstButton2, ScrollBar}
            ctl.Enabled = enabled
        Next
        For i As Integer = 0 To 6
            GetItemTextBox(i).Enabled = enabled
            GetItemComboBox(i).Enabled = enabled
        Next
        ' Shows the wait cursor while the form is locked.
        Me.Cursor = If(enabled, Cursors.Default, Cursors.WaitCursor)
        ' DoEvents lets the locked state and the cursor paint before the run blocks the UI thread.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Places the result area (grid and description share it) between the last input row and the
    ''' buttons, and the item notes up to the scroll bar. The panel of the current mode, at its
    ''' designed height, covers the template area from the template choice down, and the result
    ''' area moves below it; in mode 0 the rows show again.
    ''' </summary>
    Private Sub RefreshLayout()
        ' The result area runs from 4 px below the header to 4 px above the highest of the three
        ' button rows.
        Dim iTop As Integer = HeaderLabel.Bottom + 4
        Dim iBottom As Integer = Math.Min(Math.Min(FourthButton.Top, FirstButton2.Top), TwelfthButton.Top) - 4
        ' Example: header bottom 100 and the highest button top 500 give top 104 and height 392;
        ' the height never goes below 40.
        Dim area As New Rectangle(0, iTop, Me.ClientSize.Width, Math.Max(iBottom - iTop, 40))
        ResultGrid.Bounds = area
        NoteBox.Bounds = area
        For i As Integer = 0 To 6
            ' Each note box stretches to 2 px short of the scroll bar, and is at least 40 px wide.
            GetItemNoteBox(i).Width = Math.Max(ScrollBar.Left - GetItemNoteBox(i).Left - 2, 40)
        Next
        For Each tab As TabControl In New TabControl() {MainTabControl, SecondTabControl, ThirdTabControl, FourthTabControl, FifthTabControl}
            If tab.Visible Then
                ' Only the location and width are set, so the panel keeps its designed height; its
                ' top lines up with SelectorCombo.
                tab.SetBounds(0, SelectorCombo.Top, Me.ClientSize.Width, 0, BoundsSpecified.Location Or BoundsSpecified.Width)
                tab.BringToFront()
                ' With a panel shown, the result area starts 4 px below it and keeps the same 40
                ' px minimum height.
                ResultGrid.Bounds = New Rectangle(0, tab.Bottom + 4, Me.ClientSize.Width, Math.Max(iBottom - tab.Bottom - 4, 40))
                NoteBox.Bounds = ResultGrid.Bounds
            End If
        Next
    End Sub

    ''' <summary>
    ''' Extension panels 03-05 are labelled 未使用: like panel 1, running on them does nothing.
    ''' </summary>
    Private Function HandlePageThree(ByRef pageNo As Integer) As Integer
        Return 1
    End Function

    Private Function HandlePageFour(ByRef pageNo As Integer) As Integer
        Return 1
    End Function

    Private Function HandlePageFive(ByRef pageNo As Integer) As Integer
        Return 1
    End Function

    ''' <summary>
    ''' The grid has been narrowed on screen (the filter count is above 0): the Excel output takes
    ''' the rows shown, not a new run of the template. Out\<template>.xls is written and opened.
    ''' Returns the rows written, or -1.
    ''' </summary>
    Private Function ApplyGridFilterResult() As Integer
        Dim sOutFile As String = AppGlobals.PathSettings.OutFolder + "\" + AppGlobals.PathSettings.FileBaseName + ".xls"
        Dim gridTool As New ClsAtODBC_Grid
        Dim iRet As Integer = gridTool.DGVToXls(ResultGrid, sOutFile, SeventhLabel, True, True, True)
        ' OutFile is updated only when the export returns 0 or more, so OnOpenOutputFileClick
        ' opens it; a launch failure is ignored.
        If iRet >= 0 Then
            AppGlobals.PathSettings.OutFile = sOutFile
            Try
                ClsAtFileIO.at関連付け起動(sOutFile)
            Catch ex As Exception
            End Try
        End If
        Return iRet
    End Function

    ''' <summary>
    ''' The message shown beside the slot: whether the table is cleared before the Excel is read.
    ''' </summary>
    Private Function GetCreateFlagText(ByVal createFlag As String) As String
        ' Only "1", after trimming, means the table is cleared first; any other value gives an
        ' empty text.
        If createFlag.Trim() = "1" Then
            Return "読込前にテーブルクリア"
        End If
        Return ""
    End Function

    '----------------------------------------------------------------------------------
    '   ボタン・メニュー
    '----------------------------------------------------------------------------------
    Private Sub OnLoadSqlClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThirteenthButton.Click, OpenMenuItem.Click
        ' Reloads with messages, so a missing choice or a faulty template is reported.
        ReloadDefinitions(True)
    End Sub

    Private Sub OnShownGridToExcelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwentiethMenuItem.Click
        ' Exports the grid as shown, whatever the filter count.
        Call ApplyGridFilterResult()
    End Sub

    ''' <summary>
    ''' 「表示印刷」: the rows shown in the grid go to the print preview of the print jobs' TablePrinter.
    ''' </summary>
    Private Sub OnPrintShownGridClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwelfthButton.Click, TwentyFirstMenuItem.Click
        ' Old data is reset before the grid is loaded, so the preview holds only the current rows.
        _importContext.ResetData("", "")
        _importContext.LoadData(ResultGrid)
        ' The preview is titled with the template's base name; its pages are drawn through
        ' OnPrintDocumentPrintPage.
        _importContext.PreviewReport(AppGlobals.PathSettings.FileBaseName)
    End Sub

    Private Sub OnPrintScreenClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveMenuItem.Click
        Dim screenPrinter As New ClsAtCom
        ' Prints a hard copy of this form, then reports completion in the status label.
        screenPrinter.AtFormHardCopy(Me)
        SeventhLabel.Text = "画面印刷が終了しました。"
    End Sub

    Private Sub OnFitColumnsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondMenuItem.Click
        ' AllCells measures every cell, header included, so large grids take longer.
        ResultGrid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
    End Sub

    ''' <summary>
    ''' 画面切替: the description (--$ lines) or the template text as read show in the description box;
    ''' データ表示 brings the grid back.
    ''' </summary>
    Private Sub OnShowDescriptionClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupMenuItem.Click, TwelfthMenuItem.Click
        ' Both menu items share this handler, and the sender tells them apart.
        If sender Is TwelfthMenuItem Then
            NoteBox.Text = AppGlobals.PathSettings.OriginalLoadText
        Else
            NoteBox.Text = AppGlobals.PathSettings.DescriptionText
        End If
        ResultGrid.Visible = False
        NoteBox.Visible = True
        ' The box and the grid share the same bounds (see RefreshLayout), so the one shown is
        ' brought to the front.
        NoteBox.BringToFront()
    End Sub

    Private Sub OnShowDataClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreMenuItem.Click
        NoteBox.Visible = False
        ResultGrid.Visible = True
        ' The grid's rows stay as they were; only the stacking order and visibility change.
        ResultGrid.BringToFront()
    End Sub

    Private Sub OnCsvOutputClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsMenuItem.Click
        ' Page 3 writes the template's .csv into the output folder.
        Call ShowPanel(3, True)
    End Sub

    Private Sub OnExitClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstButton.Click, PrintMenuItem.Click
        ' The exit button and its menu item close the form.
        Me.Close()
    End Sub

    Private Sub OnCompareCsvClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FifthMenuItem.Click
        ' The compare form opens with no folder, table, keyword or definition table preset and
        ' with the sheet key off.
        With New CompareForm
            .mSheetKey = False
            .mFM_Folder = ""
            .mFM_TableName = ""
            .mFM_KeyWord = ""
            .mFM_DefTable = ""
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub OnCsvUnescapeClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CsvUnescapeMenuItem.Click
        ' Using disposes the form once its modal display returns.
        Using frm As New CsvEscapeForm
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' 「参」 of an input row: a --# macro with list column C/DATE opens the calendar, otherwise its
    ''' list SQL is shown on its DB and the chosen row's value column (and description column) is
    ''' taken.
    ''' </summary>
    Private Sub OnLookupClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EleventhButton.Click, TenthButton.Click, NinthButton.Click, EighthButton.Click, SeventhButton.Click, SixthButton.Click, FifthButton.Click
        Dim sName As String = DirectCast(sender, Button).Name
        ' The row number is the button name's suffix: "btn参照3" gives row 3, the definition at
        ' _pageOffset + 3.
        Dim iRow As Integer = CInt(sName.Substring("btn参照".Length))
        Dim defs() As SqlMacroRunner.InputDefinition = AppGlobals.PathSettings.InputDefinitions
        ' Rows past the last definition, or no definitions at all, do nothing.
        If defs Is Nothing OrElse _pageOffset + iRow > defs.Length - 1 Then Return
        Dim def As SqlMacroRunner.InputDefinition = defs(_pageOffset + iRow)
        If def.ListDbNo = SqlMacroRunner.CalendarListDbNo Then
            Dim cal As New CalendarForm
            ' Only the digits of the row's text are kept; exactly eight of them preset the
            ' calendar's DefaultDate as an integer.
            Dim sDigits As String = New String(GetItemTextBox(iRow).Text.Where(Function(c) Char.IsDigit(c)).ToArray())
            If sDigits.Length = 8 Then cal.DefaultDate = CInt(sDigits)
            cal.ShowDialog()
            ' Only a SelectedDate above 1000 is written back, as its plain digits, into the row.
            If cal.SelectedDate > 1000 Then
                GetItemTextBox(iRow).Text = cal.SelectedDate.ToString()
            End If
            cal.Dispose()
            Return
        End If
        ' Without a list SQL there is nothing to show.
        If def.SelectSql Is Nothing OrElse def.SelectSql.Trim() = "" Then Return
        Dim Prm() As Object
        ' Prm starts as an empty array; the picker fills it with the chosen row's values.
        ReDim Prm(-1)
        AppGlobals.PathSettings.OpenDb(def.ListDbNo, 1, False)
        Dim picker As New Frm一覧選択ODBC
        ' The list runs on the definition's own DB, opened just before the call and closed right
        ' after.
        Dim Ret As Integer = picker.表示選択(AppGlobals.PathSettings.GetConnection(def.ListDbNo), def.SelectSql, Prm, "", -1, 1, def.Title, 400, 300)
        AppGlobals.PathSettings.CloseDb(def.ListDbNo)
        picker.Dispose()
        ' Only a positive result with values counts as a choice; otherwise the row keeps its text.
        If Ret > 0 AndAlso Prm IsNot Nothing Then
            ' Column numbers outside the returned values are skipped, so a wrong ColumnNo leaves
            ' the row as it was.
            If def.ColumnNo >= 0 And def.ColumnNo < Prm.Length Then GetItemTextBox(iRow).Text = CStr(Prm(def.ColumnNo))
            ' The description column, when in range, replaces the row's note text.
            If def.DescriptionColumnNo >= 0 And def.DescriptionColumnNo < Prm.Length Then GetItemNoteBox(iRow).Text = CStr(Prm(def.DescriptionColumnNo))
        End If
    End Sub


End Class
