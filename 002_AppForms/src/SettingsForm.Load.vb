' Fills the settings form when it loads, using values from AppGlobals, the path settings, the
' executable, the machine and the runtime. Most of these values are shown as display text.
' PopulateFormFields runs on the Load event. It centers the form, copies stored flags and modes
' into check boxes and combo boxes, formats ten connection strings through _screenPrinter, and
' lists folders, ini paths, the authentication status and system data. AppGlobals.IsKeyValid
' decides whether the key-related controls are visible. When ImportHelpers.EnableFlag is set, the
' final block disables editing controls and overwrites several check boxes, so it must run after
' the loads it overrides.
Partial Public Class SettingsForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared here with WithEvents, and filled with the help window's folder during Load.
    ''' </summary>
    Friend WithEvents DropTargetTextBox2 As System.Windows.Forms.TextBox

    Private Sub PopulateFormFields(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With System.Windows.Forms.SystemInformation.WorkingArea
            Dim wx As Integer = .Width
            Dim wy As Integer = .Height
            ' Only the working area's size is used, not its offset. Point takes Integers, so the
            ' Double result of "/" is converted with VB rounding. For example, a width of 1920 and
            ' a form width of 801 give 1119 / 2 = 559.5, which becomes 560.
            Me.Location = New System.Drawing.Point((wx - Me.Width) / 2, (wy - Me.Height) / 2)
        End With

        Me.KeyPreview = True
        '上記設定をしないと、KeyDownイベントが発生しない
        Me.NameTextBox.Text = AppGlobals.EnvironmentText
        Me.EnablePluginCheckBox.Checked = AppGlobals.DeleteWorkMdb
        Me.AutoLoadCheckBox.Checked = AppGlobals.AccessDbFlag
        If Not AppGlobals.IsKeyValid Then
            Me.ShowHiddenCheckBox.Visible = False
            Me.LogLabel.Visible = False
        Else
            Me.ShowHiddenCheckBox.Visible = True
            Me.LogLabel.Visible = True
        End If
        ' The check box is always disabled, and its Checked state mirrors IsKeyValid. Users see it
        ' as a read-only indicator, and only while the key is valid.
        Me.ShowHiddenCheckBox.Enabled = False
        Me.ShowHiddenCheckBox.Checked = AppGlobals.IsKeyValid
        Me.EnableLoggingCheckBox.Checked = AppGlobals.DeleteOutFolderDll
        Me.UseProxyCheckBox.Checked = AppGlobals.SimpleMenu
        Me.ModeComboBox1.Text = AppGlobals.XlsFixLine.ToString
        Me.ModeComboBox2.Text = AppGlobals.InputTrimMode.ToString
        Dim builder As ClsAtCom = _screenPrinter
        Dim pattern As Integer = AppGlobals.HolidayPattern
        ' The same _screenPrinter object receives the pattern and eight Checked values. If the
        ' method declares these parameters ByRef, VB writes the results back into the properties
        ' after the call returns.
        builder.at曜日パターン展開(pattern, Me.OptionCheckBox7.Checked, Me.OptionCheckBox6.Checked, Me.OptionCheckBox5.Checked, Me.OptionCheckBox4.Checked, Me.OptionCheckBox3.Checked, Me.OptionCheckBox2.Checked, Me.OptionCheckBox1.Checked, Me.ProfileDefaultCheckBox.Checked)
        Me.ModeComboBox3.Text = "M"
        ' Connection-string slots 0 to 9 each go through the same formatter into one label.
        ' UpdateCaptionColors runs only after all ten labels are set.
        Me.NameLabel.Text = _screenPrinter.AtSQL_接続文字列表示整形(AppGlobals.PathSettings.GetConnectionString(0))
        Me.TimeoutLabel.Text = _screenPrinter.AtSQL_接続文字列表示整形(AppGlobals.PathSettings.GetConnectionString(1))
        Me.UserLabel.Text = _screenPrinter.AtSQL_接続文字列表示整形(AppGlobals.PathSettings.GetConnectionString(2))
        Me.HostLabel.Text = _screenPrinter.AtSQL_接続文字列表示整形(AppGlobals.PathSettings.GetConnectionString(3))
        Me.AuthorLabel.Text = _screenPrinter.AtSQL_接続文字列表示整形(AppGlobals.PathSettings.GetConnectionString(4))
        Me.ModifiedLabel.Text = _screenPrinter.AtSQL_接続文字列表示整形(AppGlobals.PathSettings.GetConnectionString(5))
        Me.OwnerLabel.Text = _screenPrinter.AtSQL_接続文字列表示整形(AppGlobals.PathSettings.GetConnectionString(6))
        Me.SizeLabel.Text = _screenPrinter.AtSQL_接続文字列表示整形(AppGlobals.PathSettings.GetConnectionString(7))
        Me.ColorLabel.Text = _screenPrinter.AtSQL_接続文字列表示整形(AppGlobals.PathSettings.GetConnectionString(8))
        Me.ThemeLabel.Text = _screenPrinter.AtSQL_接続文字列表示整形(AppGlobals.PathSettings.GetConnectionString(9))
        UpdateCaptionColors()
        ' Environment slots 0 to 9 fill ItemTextBox10 down to ItemTextBox1, in reverse numbering.
        ' If a slot returns Nothing, Trim raises an exception and the rest of Load is skipped.
        Me.ItemTextBox10.Text = AppGlobals.PathSettings.GetEnvironmentValue(0).Trim
        Me.ItemTextBox9.Text = AppGlobals.PathSettings.GetEnvironmentValue(1).Trim
        Me.ItemTextBox8.Text = AppGlobals.PathSettings.GetEnvironmentValue(2).Trim
        Me.ItemTextBox7.Text = AppGlobals.PathSettings.GetEnvironmentValue(3).Trim
        Me.ItemTextBox6.Text = AppGlobals.PathSettings.GetEnvironmentValue(4).Trim
        Me.ItemTextBox5.Text = AppGlobals.PathSettings.GetEnvironmentValue(5).Trim
        Me.ItemTextBox4.Text = AppGlobals.PathSettings.GetEnvironmentValue(6).Trim
        Me.ItemTextBox3.Text = AppGlobals.PathSettings.GetEnvironmentValue(7).Trim
        Me.ItemTextBox2.Text = AppGlobals.PathSettings.GetEnvironmentValue(8).Trim
        Me.ItemTextBox1.Text = AppGlobals.PathSettings.GetEnvironmentValue(9).Trim
        Dim ver As System.Version = My.Application.Info.Version
        Dim buildTime As System.DateTime = IO.File.GetLastWriteTime(Application.ExecutablePath)
        Dim folder As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
        Dim fileName As String = IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
        Dim extension As String = IO.Path.GetExtension(Application.ExecutablePath)
        Me.PluginDescriptionTextBox.Text = fileName & extension
        Me.PluginAuthorTextBox.Text = ver.Major & ". " & ver.Minor & ". " & ver.Build & ". " & ver.Revision
        ' The executable's last write time, formatted with the current culture's default date
        ' pattern.
        Me.PluginVersionTextBox.Text = buildTime.ToString
        Me.PluginNameTextBox.Text = System.Windows.Forms.Application.StartupPath
        Me.DropTargetTextBox.Text = AppGlobals.PathSettings.ComWorkFolder
        Me.DropTargetTextBox2.Text = AppGlobals.HelpWindow.HelpFolder
        Me.ProxyHostTextBox.Text = AppGlobals.PathSettings.SqlTemplateFolder
        Me.ItemTextBox12.Text = AppGlobals.PathSettings.OutFolder
        Me.ProxyPortTextBox.Text = AppGlobals.PathSettings.BaseWorkFolder
        ' ComWorkFolder is also shown in DropTargetTextBox, and OutFolder appears in two boxes as
        ' well.
        Me.ValueTextBox8.Text = AppGlobals.PathSettings.ComWorkFolder
        Me.ItemTextBox11.Text = AppGlobals.PathSettings.LogFolder
        Me.ProxyUserTextBox.Text = AppGlobals.MainIni.IniFileFullPathName
        Me.ValueTextBox7.Text = AppGlobals.CommonIni.IniFileFullPathName
        Me.ValueTextBox6.Text = AppGlobals.AppIni.IniFileFullPathName
        Me.ProxyPasswordTextBox.Text = AppGlobals.PathSettings.OutFolder
        If AppGlobals.HasCommandLineDb Then
            Me.ValueTextBox4.Text = "True"
        Else
            Me.ValueTextBox4.Text = "False"
        End If
        Me.ValueTextBox5.Text = AppGlobals.EditionName
        Dim status As Integer = ImportHelpers.ErrorCodeNone
        ' The value tested here is ImportHelpers.ErrorCodeNone, compared against the
        ' Mod_Releasekey3 constants. A value that matches none of them is shown as its number in
        ' brackets, for example "不定(7)".
        Select Case status
            Case Mod_Releasekey3.cReleasekey3_認証_成功
                Me.ValueTextBox9.Text = "認証成功"
            Case Mod_Releasekey3.cReleasekey3_認証_試用
                Me.ValueTextBox9.Text = "試用期間"
            Case Mod_Releasekey3.cReleasekey3_認証_失敗
                Me.ValueTextBox9.Text = "認証失敗"
            Case Mod_Releasekey3.cReleasekey3_認証_相違
                Me.ValueTextBox9.Text = "相違"
            Case Mod_Releasekey3.cReleasekey3_認証_未録
                Me.ValueTextBox9.Text = "未登録"
            Case Mod_Releasekey3.cReleasekey3_認証_超過
                Me.ValueTextBox9.Text = "期間超過"
            Case Else
                Me.ValueTextBox9.Text = "不定(" & ImportHelpers.ErrorCodeNone & ")"
        End Select
        Me.CacheSizeTextBox.Text = System.Windows.Forms.SystemInformation.UserName
        Me.CacheLocationTextBox.Text = System.Windows.Forms.SystemInformation.UserDomainName
        Me.LogTagTextBox.Text = System.Windows.Forms.SystemInformation.ComputerName
        ' SystemInformation.Network is a Boolean, so the box shows "True" or "False".
        Me.CacheAgeTextBox.Text = System.Windows.Forms.SystemInformation.Network
        Me.LogEncodingTextBox.Text = System.Reflection.Assembly.GetExecutingAssembly().ImageRuntimeVersion
        Me.LogFilterTextBox.Text = System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion()
        Me.LogSinkTextBox.Text = My.Computer.Info.OSPlatform
        Me.LogSourceTextBox.Text = My.Computer.Info.OSVersion
        Me.LogRotateTextBox.Text = My.Computer.Info.OSFullName

        ' The memory figures are byte counts. "#,##0" adds group separators, so 8589934592 appears
        ' as "8,589,934,592" under a comma-grouping culture.
        Me.LogFormatTextBox.Text = Format(My.Computer.Info.TotalPhysicalMemory, "#,##0")
        Me.LogLevelTextBox.Text = Format(My.Computer.Info.TotalVirtualMemory, "#,##0")
        Me.LogFileTextBox.Text = Format(My.Computer.Info.AvailablePhysicalMemory, "#,##0")
        Me.CacheFolderTextBox.Text = Format(My.Computer.Info.AvailableVirtualMemory, "#,##0")

        ' The reset and run buttons follow the same IsKeyValid rule as the indicator check box
        ' above.
        If AppGlobals.IsKeyValid Then
            Me.ResetButton.Visible = True
            Me.RunButton.Visible = True
        Else
            Me.ResetButton.Visible = False
            Me.RunButton.Visible = False
        End If
        ' Any exception from the version call is caught and shown as "E", so a failure here does
        ' not stop the rest of Load.
        Try

            Me.ValueTextBox3.Text = Mod_Releasekey3.Releasekey3_Version()
        Catch ex As System.Exception
            Me.ValueTextBox3.Text = "E"

        End Try
        Try
            Me.ValueTextBox2.Text = "2.0.0.1"
            ' The integer literal is implicitly converted to its decimal text.
            Me.ValueTextBox1.Text = 20150213

        Catch ex As System.Exception
            Me.ValueTextBox2.Text = "E"
            Me.ValueTextBox1.Text = "E"
        End Try

        ' This block must stay last. It disables the editing controls and forces four check boxes
        ' to fixed values, replacing what was loaded from AppGlobals earlier. If it ran earlier,
        ' those later loads would overwrite the forced values.
        If ImportHelpers.EnableFlag Then
            Me.EnablePluginCheckBox.Enabled = False
            Me.EnableLoggingCheckBox.Enabled = False
            Me.AutoLoadCheckBox.Enabled = False
            Me.UseProxyCheckBox.Enabled = False


            Me.UndoButton.Enabled = False
            Me.BtnConnectDb2.Enabled = False
            Me.TestButton.Enabled = False
            Me.ImportButton.Enabled = False

            Me.ExportButton.Enabled = False
            Me.ThirdReloadButton.Enabled = False
            Me.SecondReloadButton.Enabled = False


            Me.ProfileGroupBox.Enabled = False
            Me.OptionsGroupBox.Enabled = False
            Me.ModeComboBox1.Enabled = False
            Me.ModeComboBox2.Enabled = False

            Me.EnablePluginCheckBox.Checked = True
            Me.EnableLoggingCheckBox.Checked = True
            Me.AutoLoadCheckBox.Checked = False
            Me.UseProxyCheckBox.Checked = True
        End If


    End Sub
    ''' <summary>
    ''' The body is empty, so closing is never cancelled and nothing is saved here.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As System.Object, ByVal e As Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


    End Sub

End Class
