' Handles the system settings screen: saving general options, choosing work and help folders,
' editing the ten numbered database connection slots, and opening the calendar, maintenance and
' help tools. Most handlers read controls and write straight into the shared AppGlobals state,
' mainly AppGlobals.PathSettings, AppGlobals.Calendar and AppGlobals.HelpWindow. Nothing is
' persisted until AppGlobals.SaveSettings runs, which happens after a Yes in PromptSaveSettings or
' through ApplyConfig. Child forms are shown modally and disposed once their results have been
' read. Several handlers hide this form during the child dialog and show it again afterwards.
Option Explicit On
Imports System.Windows.Forms

Partial Public Class SettingsForm
    Inherits Form


    '印刷用のクラス変数群


    '-----------------------------------------------------------------------------------
    'キーイベント(システム設定：ＤＢ処理選択状態の画面再構築）
    '-----------------------------------------------------------------------------------
    Private Sub HandleSaveShortcut(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+Alt+S shows the ten connection strings unmasked in these labels, in slot order 0 to 9. The
        ' modifiers come from Control.ModifierKeys, which is the live keyboard state, and not from
        ' e.Modifiers.
        If e.KeyCode = Keys.S And (Control.ModifierKeys And Keys.Alt) = Keys.Alt And _
            (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            NameLabel.Text = AppGlobals.PathSettings.GetConnectionString(0)
            TimeoutLabel.Text = AppGlobals.PathSettings.GetConnectionString(1)
            UserLabel.Text = AppGlobals.PathSettings.GetConnectionString(2)
            HostLabel.Text = AppGlobals.PathSettings.GetConnectionString(3)
            AuthorLabel.Text = AppGlobals.PathSettings.GetConnectionString(4)
            ModifiedLabel.Text = AppGlobals.PathSettings.GetConnectionString(5)
            OwnerLabel.Text = AppGlobals.PathSettings.GetConnectionString(6)
            SizeLabel.Text = AppGlobals.PathSettings.GetConnectionString(7)
            ColorLabel.Text = AppGlobals.PathSettings.GetConnectionString(8)
            ThemeLabel.Text = AppGlobals.PathSettings.GetConnectionString(9)
        End If

    End Sub

    '-----------------------------------------------------------------------------------
    'ボタンクリックイベント(設定画面用)
    '-----------------------------------------------------------------------------------
    Private Sub SaveAndClose(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.Click
        ' The save prompt comes first, and the form then closes whether the user answered Yes or
        ' No.
        PromptSaveSettings()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Copies every general option on the form into AppGlobals and then calls SaveSettings, but
    ''' only when the user answers Yes; on No nothing is changed, not even in memory.
    ''' </summary>
    Private Sub PromptSaveSettings()
        Dim Ans As Integer

        ' MessageBox.Show returns a DialogResult, which is stored as an Integer here and compared
        ' with DialogResult.Yes below.
        Ans = MessageBox.Show("保存しますか ？", "", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question)

        If Ans = System.Windows.Forms.DialogResult.Yes Then
            ' The text-box values are trimmed here, so surrounding spaces typed by the user are
            ' never stored.
            AppGlobals.EnvironmentText = NameTextBox.Text.Trim
            AppGlobals.DeleteWorkMdb = EnablePluginCheckBox.Checked
            AppGlobals.AccessDbFlag = AutoLoadCheckBox.Checked

            '2012/09/13追加新規（データバックアップフォルダの追加）
            AppGlobals.PathSettings.ComWorkFolder = DropTargetTextBox.Text.Trim

            'V030000_iniファイル対応
            AppGlobals.HelpWindow.HelpFolder = DropTargetTextBox2.Text   'V030000_iniファイル対応

            'V020300追加
            AppGlobals.IsKeyValid = ShowHiddenCheckBox.Checked
            AppGlobals.DeleteOutFolderDll = EnableLoggingCheckBox.Checked

            'V030000_マニュアル改良と前回使用カレンダーも記憶する
            AppGlobals.SimpleMenu = UseProxyCheckBox.Checked
            'V030000_マニュアル改良と前回使用カレンダーも記憶する 終了

            'V030000_移行対応 バックアップファイル保存期間
            AppGlobals.XlsFixLine = CInt(Val(ModeComboBox1.Text))
            AppGlobals.InputTrimMode = CInt(Val(ModeComboBox2.Text))
            'V030000_移行対応 バックアップファイル保存期間 終了
            AppGlobals.SaveSettings()
        End If

    End Sub

    Private Sub ResetDefaultUrl(ByVal sender As Object, ByVal e As EventArgs) Handles eighthActionButton.Click
        ' Resets the help location to a fixed default and applies it to HelpWindow at once,
        ' without waiting for the save prompt.
        DropTargetTextBox2.Text = "http://www.fsql-manual.example/fsql"
        AppGlobals.HelpWindow.HelpFolder = DropTargetTextBox2.Text   'V030000_iniファイル対応
    End Sub

    'ＦＳＱＬヘルプファイル保存場所
    Private Sub OnUrlDrop(ByVal Sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DropTargetTextBox2.DragDrop
        ' The sender is cast back to the TextBox that raised the event, so this handler only works
        ' when it is attached to a TextBox.
        Dim txtTextBox1 As System.Windows.Forms.TextBox = CType(Sender, System.Windows.Forms.TextBox)
        ' Only the first dropped path is used; any other paths dropped together with it are
        ' ignored. The help folder takes effect immediately, before any save.
        txtTextBox1.Text = CStr(e.Data.GetData(DataFormats.FileDrop)(0))
        AppGlobals.HelpWindow.HelpFolder = txtTextBox1.Text.Trim   'V030000_iniファイル対応
    End Sub

    Private Sub OnUrlDragEnter(ByVal Sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DropTargetTextBox2.DragEnter
        ' The Copy effect is set only for file drops, so other kinds of data show the no-drop
        ' cursor and never reach OnUrlDrop.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub OpenUrlInBrowser(ByVal sender As Object, ByVal e As System.EventArgs) Handles fourthActionButton.Click
        Dim StartPos As String
        ' Opens the current log file with whatever program is associated with it, through
        ' ClsAtFileIO.
        StartPos = AppGlobals.Log.LogFileName
        ClsAtFileIO.at関連付け起動(StartPos)

    End Sub


    ''' <summary>
    ''' Lets the user pick the work folder, starting from the path already in the text box. Only the
    ''' text box changes; ComWorkFolder takes the value when PromptSaveSettings is answered Yes.
    ''' </summary>
    Private Sub BrowseFolder(ByVal sender As Object, ByVal e As EventArgs) Handles AddButton.Click
        Dim folderDlg As New FolderBrowserDialog
        'フォルダを選択するダイアログを表示する
        'ダイアログには「フォルダを指定してください。」と表示する
        folderDlg.Description = "フォルダを指定してください。"
        'ルートフォルダを指定する
        'デフォルトでDesktop
        folderDlg.RootFolder = Environment.SpecialFolder.Desktop
        '最初に選択するフォルダを指定する
        'RootFolder以下にあるフォルダである必要がある
        folderDlg.SelectedPath = DropTargetTextBox.Text
        '[新しいフォルダーの作成]ボタンを表示する(デフォルトでTrue)
        folderDlg.ShowNewFolderButton = True

        'ダイアログを表示する
        If folderDlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            'OKボタンがクリックされたとき、選択されたフォルダを表示する
            DropTargetTextBox.Text = folderDlg.SelectedPath
        End If
    End Sub

    Private Sub ResetPath(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveButton.Click
        ' Puts the base work folder back into the text box. It is not stored until the settings
        ' are saved.
        DropTargetTextBox.Text = AppGlobals.PathSettings.BaseWorkFolder
    End Sub



    Private Sub OnPathDrop(ByVal Sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DropTargetTextBox.DragDrop
        Dim txtTextBox1 As System.Windows.Forms.TextBox = CType(Sender, System.Windows.Forms.TextBox)
        ' Unlike the help-folder drop, this only fills the text box; the folder is applied later
        ' by PromptSaveSettings.
        txtTextBox1.Text = CStr(e.Data.GetData(DataFormats.FileDrop)(0))
    End Sub

    Private Sub OnPathDragEnter(ByVal Sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DropTargetTextBox.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub SaveIfPathValid(ByVal sender As Object, ByVal e As EventArgs) Handles seventhActionButton.Click
        Dim Err As Integer
        ' Only a positive result from PrepareWorkFolder leads to the save prompt; zero or a
        ' negative result ends the click without saving.
        Err = AppGlobals.PrepareWorkFolder(DropTargetTextBox.Text.Trim)
        If Err > 0 Then
            PromptSaveSettings()
        End If
    End Sub

    Private Sub PrintScreen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        '指定のコントロールを画面印刷する
        _screenPrinter.AtFormHardCopy(Me)
        ' The status text is set after the hard copy call returns, so it only appears once
        ' printing has been handed off.
        TitleLabel.Text = "画面印刷が終了しました。"
    End Sub


    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        'システム設定画面を終了する
        Me.Close()
    End Sub
    '-------------------------------------------------
    '　DB接続文字列サブルーチン 
    '  DB番号
    '-------------------------------------------------
    Private Sub EditSlot(ByVal No As Integer)
        ' The dialog is seeded with the slot number, the slot's current connection string and its
        ' stored description, so it opens showing the existing values.
        Dim frm2 As New OdbcConnectionForm
        frm2.DbNumber = No
        frm2.ConnectionString = AppGlobals.PathSettings.GetConnectionString(No)
        frm2.EncodedSettings = AppGlobals.PathSettings.GetDbDescription(No)
        frm2.ShowDialog()
        ' Result 0 leaves the slot untouched and 99 clears it. Any other result stores the edited
        ' values. The connection string ("label::…") and the dialog's field settings (kept as the
        ' slot's description, 入力画面情報) are always written as a pair, so they stay in step.
        Select Case frm2.ResultCode
            Case 0
            Case 99
                AppGlobals.PathSettings.SetConnectionString(No, "")
                AppGlobals.PathSettings.SetDbDescription(No, "")
            Case Else
                AppGlobals.PathSettings.SetConnectionString(No, frm2.ConnectionString)
                AppGlobals.PathSettings.SetDbDescription(No, frm2.EncodedSettings)
        End Select
        ' Dispose runs only after ResultCode and the edited values have been read from the dialog.
        frm2.Dispose()

    End Sub
    ''' <summary>
    ''' Each handler routes both a label click and a button click to the same slot. This one opens
    ''' slot 0, and the handlers below open slots 1 to 7 in turn.
    ''' </summary>
    Private Sub EditSlot0Click(ByVal sender As Object, ByVal e As EventArgs) Handles PathLabel.Click, RedoButton.Click
        EditSlot(0)
    End Sub
    Private Sub EditSlot1Click(ByVal sender As Object, ByVal e As EventArgs) Handles RetriesLabel.Click, UndoButton.Click
        EditSlot(1)
    End Sub
    Private Sub EditSlot2Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasswordLabel.Click, BtnConnectDb2.Click
        EditSlot(2)
    End Sub
    Private Sub EditSlot3Click(ByVal sender As Object, ByVal e As EventArgs) Handles PortLabel.Click, TestButton.Click
        EditSlot(3)
    End Sub
    Private Sub EditSlot4Click(ByVal sender As Object, ByVal e As EventArgs) Handles LicenseLabel.Click, ImportButton.Click
        EditSlot(4)
    End Sub
    Private Sub EditSlot5Click(ByVal sender As Object, ByVal e As EventArgs) Handles VersionLabel.Click, ExportButton.Click
        EditSlot(5)
    End Sub
    Private Sub EditSlot6Click(ByVal sender As Object, ByVal e As EventArgs) Handles DateLabel.Click, ResetButton.Click
        EditSlot(6)
    End Sub
    Private Sub EditSlot7Click(ByVal sender As Object, ByVal e As EventArgs) Handles TypeLabel.Click, RunButton.Click
        EditSlot(7)
    End Sub

    'V030000_新データベース追加
    Private Function GetCaptionLabel(ByVal seqNm As Integer) As System.Windows.Forms.Label
        ' The caption label is found by name ("LblCnStrTitle" plus the slot number) among the
        ' controls of tab page index 3. Renaming a label or moving it to another tab breaks this
        ' lookup.
        Return CType(MainTabs.TabPages(3).Controls("LblCnStrTitle" & seqNm.ToString()), System.Windows.Forms.Label)
    End Function
    'V030000_新データベース追加 終了

    'データソース連結タブシートｒの表示色を編集する
    Private Sub UpdateCaptionColors()
        ' Colours the ten slot captions. The empty-string test comes first, so an empty slot is
        ' gray whatever IsDbOpen would report. A filled slot is fuchsia when IsDbOpen is True and
        ' black otherwise.
        Dim loopCount As Integer

        'カラーセット（ＤＢ設定　タイトル）
        For loopCount = 0 To 9
            If AppGlobals.PathSettings.GetConnectionString(loopCount).Trim = "" Then
                GetCaptionLabel(loopCount).ForeColor = Color.Gray
                'データベース未定義（利用しているＤＢが１つもない場合
            ElseIf AppGlobals.PathSettings.IsDbOpen(loopCount) = True Then
                'データベースは、準備、またはオープン状態の場合擬似オープンされているパターン
                'でdataSetをNothing以外とする、または、dataAｄapterの状態が「Open」
                GetCaptionLabel(loopCount).ForeColor = Color.Fuchsia
            Else
                'データベースは、クローズ状態　基本色にして下さい。
                GetCaptionLabel(loopCount).ForeColor = Color.Black
            End If
        Next
    End Sub
    'V030000_マニュアル改良と前回使用カレンダーも記憶する カレンダーおよび、マニュアルの表示ボタンを追加
    Private Sub OpenDbNumber(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click

        Dim objdbR As Integer
        ' An empty or blank number is rejected before any parsing is done.
        If ProfileComboBox.Text.Trim = "" Then
            MessageBox.Show("DB番号を指定して下さい。", "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim DBno As Integer
        DBno = ImportHelpers.ParseDbNumber(ProfileComboBox.Text)
        ' Only DB numbers 6 to 9 are accepted. For example, "5" is rejected, and the message shows
        ' the parsed number.
        If DBno < 6 Or DBno > 9 Then
            MessageBox.Show("DB 番号が不正です。" & vbCrLf & vbCrLf + "DB番号=" + CStr(DBno), "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The parsed slot and TitleLabel are passed to ImportHelpers.OptimizeAccessDb, and its
        ' result code is not checked here.
        objdbR = ImportHelpers.OptimizeAccessDb(DBno, TitleLabel)
    End Sub
    'V030000_マニュアル改良と前回使用カレンダーも記憶する カレンダーおよび、マニュアルの表示ボタンを追加 終了


    'V030000_オープン中のDB名をbp_システム制御.vbから移動してirDB_Formへ、標準版としてコピー
    Private Sub OpenCalendarView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles thirdReloadButton.Click
        ' The settings form stays hidden while the slot is opened and the edit form runs. Both
        ' branches show it again.
        Me.Hide()
        Dim No As Integer
        No = ImportHelpers.ParseDbNumber(ModeComboBox3.Text)
        ' The slot is opened first, and IsDbOpen decides whether it can be handed to
        ' MasterEditForm.
        AppGlobals.PathSettings.OpenDb(No, 1, False)
        If AppGlobals.PathSettings.IsDbOpen(No) Then
            Dim frm2 As New MasterEditForm
            frm2.CurrentCode = ""
            ' The edit form receives this slot's live connection object from PathSettings.
            frm2.DbConnection = AppGlobals.PathSettings.GetConnection(No)
            frm2.ShowDialog()
            frm2.Dispose()
            Me.Show()
        Else
            MessageBox.Show(CStr(No) & "  ＤＢは、準備、又は、オープンされていません。", "エラーメッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Show()
        End If
    End Sub

    'V030000_オープン中のDB名をbp_システム制御.vbから移動してirDB_Formへ、標準版としてコピー 終了
    Private Sub OnNoOpClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModeComboBox3.SelectedIndexChanged
    End Sub

    'カレンダー・マニュアル
    Private Sub OpenMaintenance(sender As Object, e As EventArgs) Handles secondReloadButton.Click
        ' The settings form is hidden while the maintenance form is open and is shown again after
        ' it closes.
        Me.Hide()
        Dim CalendarName As New SqlMaintenanceForm
        Dim ix As Integer
        ' All ten slot connections are passed to the maintenance form, in slot order.
        For ix = 0 To 9
            'V030000_新データベース追加
            CalendarName.Connections(ix) = AppGlobals.PathSettings.GetConnection(ix)
            'V030000_新データベース追加 終了
        Next
        CalendarName.TitleText = "データメンテナンス"
        CalendarName.ShowEncryptOption = AppGlobals.SqlMaintenanceAdmin
        CalendarName.TempFolder = AppGlobals.PathSettings.BaseWorkFolder ' V021400
        CalendarName.SafetyCheckEnabled = True
        ' Safety checking is switched on, starting at connection index 5.
        CalendarName.SafetyCheckStartIndex = 5
        CalendarName.ShowDialog()
        CalendarName.Dispose()
        Me.Show()

    End Sub

    ''' <summary>
    ''' Builds AppGlobals.HolidayPattern from the eight check boxes, passed in the order 7 down to 1
    ''' and then ProfileDefaultCheckBox. It then saves the settings and finally pushes the new
    ''' pattern to the calendar with SetSourceMask.
    ''' </summary>
    Private Sub ApplyConfig(ByVal sender As Object, ByVal e As EventArgs) Handles firstActionButton.Click
        ',新規追加，復習，優先ランク最上位，優先ランク上位，優先ランク下位，優先ランク最下位,完了済み,EXCEL対情報公開")
        _screenPrinter.at曜日パターン作成(AppGlobals.HolidayPattern, OptionCheckBox7.Checked, OptionCheckBox6.Checked, OptionCheckBox5.Checked, OptionCheckBox4.Checked, OptionCheckBox3.Checked, OptionCheckBox2.Checked, OptionCheckBox1.Checked, ProfileDefaultCheckBox.Checked)
        AppGlobals.SaveSettings()
        'ヘッダー情報を再読込み（カレンダーのタイトルバーへクエリー文のセット）
        AppGlobals.Calendar.SetSourceMask(AppGlobals.HolidayPattern, 0)
    End Sub

    Private Sub OpenCalendarInNotepad(sender As Object, e As EventArgs) Handles secondActionButton.Click

        'データファイルがワークフォルダに存在していれば、警告を出力する。
        'V040100_iniファイル設定　CommonApp配下にデータベース格納で起動エラー対応
        'V040000_バックアップファイルとデータファイル保存処理の共通処理化
        If _fileMover.CanWriteFile(AppGlobals.Calendar.GetDataFilePath(0)) <> 0 Then
            MessageBox.Show("先に『 移動 』ボタンを押して、" & ControlChars.CrLf & "カレンダーファイルを、" & ControlChars.CrLf & "データフォルダに移動して下さい。" & ControlChars.CrLf & ControlChars.CrLf & "注意）移動が完了したら、再起動後に編集可能となります。", "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            'V040000_バックアップファイルとデータファイル保存処理の共通処理化
        Else
            ' The path is wrapped in double quotes (Chr(34)) so that paths containing spaces reach
            ' Notepad as a single argument.
            System.Diagnostics.Process.Start("notepad.exe", Chr(34) & AppGlobals.Calendar.GetDataFilePath(0) & Chr(34))
        End If
    End Sub

    Private Sub OpenSecondCalendarInNotepad(sender As Object, e As EventArgs) Handles thirdActionButton.Click

        'データファイルがワークフォルダに存在していれば、警告を出力する。
        'V040100_iniファイル設定　CommonApp配下にデータベース格納で起動エラー対応
        'V040000_バックアップファイルとデータファイル保存処理の共通処理化
        If _fileMover.CanWriteFile(AppGlobals.Calendar.GetWarekiFilePath()) <> 0 Then
            MessageBox.Show("先に『 移動 』ボタンを押して、" & ControlChars.CrLf & "カレンダーファイルを、" & ControlChars.CrLf & "データフォルダに移動して下さい。" & ControlChars.CrLf & ControlChars.CrLf & "注意）移動が完了したら、再起動後に編集可能となります。", "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            'V040000_バックアップファイルとデータファイル保存処理の共通処理化
        Else
            System.Diagnostics.Process.Start("notepad.exe", Chr(34) & AppGlobals.Calendar.GetWarekiFilePath() & Chr(34))
        End If
    End Sub

    Private Sub OpenDataFolder(sender As Object, e As EventArgs) Handles fifthActionButton.Click
        Dim defDir As String
        ' The folder of the first calendar data file is opened through its file association. It is
        ' quoted so that spaces in the path survive.
        defDir = System.IO.Path.GetDirectoryName(AppGlobals.Calendar.GetDataFilePath(0))
        ClsAtFileIO.at関連付け起動(Chr(34) & defDir & Chr(34))
    End Sub


    Private Sub MoveCalendarToWork(sender As Object, e As EventArgs) Handles sixthActionButton.Click
        'V040100_iniファイル設定　CommonApp配下にデータベース格納で起動エラー対応
        'V040000_バックアップファイルとデータファイル保存処理の共通処理化
        If _fileMover.CanWriteFile(AppGlobals.Calendar.GetDataFilePath(0)) = 0 Then
            'V040000_バックアップファイルとデータファイル保存処理の共通処理化
            MessageBox.Show("書込み可能なので、移動する必要がありません。", "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim retcd As Integer
        ' Copies the calendar files into the configured work folder. A positive result means files
        ' were copied, and any other result is reported as already moved.
        retcd = AppGlobals.CopyCalendarFiles(AppGlobals.PathSettings.ComWorkFolder)
        If retcd > 0 Then
            MessageBox.Show("ワークフォルダに移動完了です。" & ControlChars.CrLf & ControlChars.CrLf & "再起動後に、カレンダーファイルの編集が可能になります。", "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        Else
            MessageBox.Show("既に、ワークフォルダに移動済みです。", "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' The text boxes map to slots in reverse order: ItemTextBox10 goes to slot 0 and ItemTextBox1
    ''' goes to slot 9. This method only calls SetEnvironmentValue; AppGlobals.SaveSettings is not
    ''' called here.
    ''' </summary>
    Private Sub SaveDbNames()
        AppGlobals.PathSettings.SetEnvironmentValue(0, ItemTextBox10.Text.Trim)
        AppGlobals.PathSettings.SetEnvironmentValue(1, ItemTextBox9.Text.Trim)
        AppGlobals.PathSettings.SetEnvironmentValue(2, ItemTextBox8.Text.Trim)
        AppGlobals.PathSettings.SetEnvironmentValue(3, ItemTextBox7.Text.Trim)
        AppGlobals.PathSettings.SetEnvironmentValue(4, ItemTextBox6.Text.Trim)
        AppGlobals.PathSettings.SetEnvironmentValue(5, ItemTextBox5.Text.Trim)
        AppGlobals.PathSettings.SetEnvironmentValue(6, ItemTextBox4.Text.Trim)
        AppGlobals.PathSettings.SetEnvironmentValue(7, ItemTextBox3.Text.Trim)
        AppGlobals.PathSettings.SetEnvironmentValue(8, ItemTextBox2.Text.Trim)
        AppGlobals.PathSettings.SetEnvironmentValue(9, ItemTextBox1.Text.Trim)
    End Sub
    ''' <summary>
    ''' Stores the names and then always shows the completion message, since SaveDbNames returns no
    ''' status.
    ''' </summary>
    Private Sub SaveDbNamesAndNotify(sender As Object, e As EventArgs) Handles reloadButton.Click
        SaveDbNames()
        MessageBox.Show("保存  終了しました。", "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
    End Sub

    Private Sub OpenCalendarPanel(sender As Object, e As EventArgs) Handles valueLabel11.Click

        Dim objdbR As Integer
        ' Opens the "calendar" help topic. The return value is kept but not checked.
        objdbR = AppGlobals.HelpWindow.ShowHelp("calendar", Nothing)
    End Sub

    Private Sub OpenCalendarPanelFromMenu(sender As Object, e As EventArgs) Handles valueLabel11.DoubleClick

        Dim objdbR As Integer
        ' A double click opens the same "calendar" topic as a single click.
        objdbR = AppGlobals.HelpWindow.ShowHelp("calendar", Nothing)
    End Sub

    Private Sub OpenSelectedManual(sender As Object, e As EventArgs) Handles aboutMenuItem.Click
        Dim Idx As Integer
        ' The help topic depends on the current tab: tab index 2 opens "calendar", and every other
        ' tab opens "Fsql_Manual".
        Idx = MainTabs.SelectedIndex

        Dim objReturn As Integer
        If Idx = 2 Then
            objReturn = AppGlobals.HelpWindow.ShowHelp("calendar", Nothing)
        Else
            objReturn = AppGlobals.HelpWindow.ShowHelp("Fsql_Manual", Nothing)
        End If

    End Sub


End Class
