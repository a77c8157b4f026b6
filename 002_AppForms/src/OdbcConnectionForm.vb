' Windows form that lets the user describe one ODBC connection on one of five tabs (DSN, SQL
' Server, Access, MySQL and a free-form other), preview it, test it and hand the result back to
' the caller. The caller sets DbNumber and EncodedSettings before showing the form. The load
' handler then resets every tab and refills one tab from the '^|'-separated fields in
' EncodedSettings. Each tab has a rebuild routine, run on Validated of its inputs and again by its
' register button, that fills the 'label::string' preview in ConnectionStringBox and rewrites
' EncodedSettings. A register button then derives ConnectionString, sets ResultCode and closes,
' and the SQL Server and MySQL driver choices are read from and saved to the CnStringODBC section
' of AppGlobals.MainIni.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.Odbc

Partial Public Class OdbcConnectionForm

    ''' <summary>
    ''' Values left in ResultCode for the caller: ResultNone stays when the form closes without a
    ''' register button, each register button sets its own code, and ResultClearSettings (99) comes
    ''' from the clear-settings button. These differ from the type codes written at the head of
    ''' EncodedSettings (DSN 7, SQL Server 2, Access 1, MySQL 5, other 78).
    ''' </summary>
    Public Const ResultNone As Integer = 0
    Public Const ResultSqlServer As Integer = 1
    Public Const ResultAccess As Integer = 2
    Public Const ResultOther As Integer = 3
    Public Const ResultReserved4 As Integer = 4
    Public Const ResultMySql As Integer = 5
    Public Const ResultReserved6 As Integer = 6
    Public Const ResultDsn As Integer = 7
    Public Const ResultReserved9 As Integer = 9
    Public Const ResultClearSettings As Integer = 99

    Public IsLoaded As Boolean = False

    ''' <summary>
    ''' HelpUrl is handed to Fhi.SetHelpFolder at the end of load, and the Fk_st_ names below are
    ''' the keys the help labels pass to Fhi.ShowHelp.
    ''' </summary>
    Private Fhi As New HelpIndex("")
    Public HelpUrl As String = "http://www.db-help.example/db_connect"
    Public PageName As String = ""
    Private Fk_st_frmName As String = "outline"
    Private Fk_st_SubScr_DSN As String = "ConnectDB_DSN"
    Private Fk_st_SubScr_SQL As String = "ConnectDB_SQLServer"
    Private Fk_st_SubScr_Access As String = "ConnectDB_Access"
    Private Fk_st_SubScr_MySQL As String = "ConnectDB_MySQL"
    Private Fk_st_SubScr_FireBird As String = "ConnectDB_Oracle"
    Private Fk_st_SubScr_Other As String = "ConnectDB_Other"
    Private Fk_st_SubScr_Edit As String = "ConnectDB_Edit"

    ''' <summary>
    ''' Results read by the caller after closing. DbNumber and EncodedSettings are also inputs read
    ''' by the load handler, so they must be set before the form is shown. EncodedSettings is
    ''' rewritten by each tab's rebuild routine and set to empty when that tab's key field is blank.
    ''' </summary>
    Public ResultCode As Integer = 0
    Public DbNumber As Integer = 0
    Public ConnectionString As String = ""
    Public EncodedSettings As String = ""
    ''' <summary>
    ''' Defaults that PF_SEL_DB_CLEAR and the MySQL clear button put in MySqlPortBox and
    ''' MySqlOptionBox, plus the driver used when the ini holds none.
    ''' </summary>
    Private Const CONST_ST_Port = "3306"
    Private Const CONST_ST_OPTION = "131072"
    Private Const CONST_ST_MySQL_PROVIDER = "Driver={mySQL ODBC 5.1 Driver}"

    '-------------------------------------
    Private Cl As New ClsAtCom
    Private P_Q_D As New ClsAtODBC
    '-------------------------------------


    Private Sub ConnectionString_API_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load order matters: every tab is cleared first, then EncodedSettings refills one tab,
        ' and help is set up last.
        Dim i_WinWidth As Integer
        Dim i_WinHeight As Integer

        i_WinWidth = SystemInformation.WorkingArea.Width
        i_WinHeight = SystemInformation.WorkingArea.Height

        Dim st_ARR() As String = {}

        ' Centres the form in the working area: a 1920x1040 area and an 800x600 form give (560,
        ' 220). The / yields a Double, which Option Strict Off converts to Integer with banker's
        ' rounding, so 282.5 becomes 282.
        Me.Location = New System.Drawing.Point((i_WinWidth - Me.Width) / 2, (i_WinHeight - Me.Height) / 2)
        ' KeyPreview lets the KeyDown and KeyPress handlers below see Enter before the focused
        ' control does.
        Me.KeyPreview = True

        ' Reset so that closing without a register button reports ResultNone.
        ResultCode = ResultNone

        Call PF_SEL_DB_CLEAR()
        'タブを設定タブの最初に戻す
        SettingsTabs.SelectedIndex = 0

        DbNumberLabel.Text = "DB番号  " & DbNumber & "  接続設定"

        ' st_ARR is read by position in the order the rebuild routines write it: index 0 is the
        ' type code and the rest are that tab's fields.
        st_ARR = Cl.at項目分解(EncodedSettings, "^|")

        ' A blank EncodedSettings leaves every tab as PF_SEL_DB_CLEAR set it.
        If Not (EncodedSettings.Trim = "") Then
            Select Case Cl.atCInt(st_ARR(0))
                ' DSN layout is '7^|label^|dsn^|user^|password'. Each field is guarded by the
                ' array length, so a shorter string fills only the fields present.
                Case 7 'DSN

                    If st_ARR.Length > 1 Then
                        DsnLabelBox.Text = st_ARR(1)
                    End If
                    If st_ARR.Length > 2 Then
                        DsnNameBox.Text = st_ARR(2)
                    End If
                    If st_ARR.Length > 3 Then
                        DsnUserIdBox.Text = st_ARR(3)
                    End If
                    If st_ARR.Length > 4 Then
                        DsnPasswordBox.Text = st_ARR(4)
                    End If

                    SettingsTabs.SelectedIndex = 0

                ' SQL Server layout follows SQL確認. Index 6 holds a fixed marker and is skipped, 7
                ' is the driver text and 8 the TCP flag. The flag is compared in upper case, so
                ' 'True' from Boolean.ToString checks the box, and a missing or other value clears
                ' it.
                Case 2 'SQL Server


                    If st_ARR.Length > 1 Then
                        SqlServerLabelBox.Text = st_ARR(1)
                    End If
                    If st_ARR.Length > 2 Then
                        SqlServerServerNameBox.Text = st_ARR(2)
                    End If
                    If st_ARR.Length > 3 Then
                        SqlServerDatabaseNameBox.Text = st_ARR(3)
                    End If
                    If st_ARR.Length > 4 Then
                        SqlServerUserIdBox.Text = st_ARR(4)
                    End If
                    If st_ARR.Length > 5 Then
                        SqlServerPasswordBox.Text = st_ARR(5)
                    End If
                    If st_ARR.Length > 7 Then
                        SqlServerProviderComboBox.Text = st_ARR(7)
                    End If
                    If st_ARR.Length > 8 Then
                        If st_ARR(8).ToUpper() = "TRUE" Then
                            SqlServerTcpCheckBox.Checked = True
                        Else
                            SqlServerTcpCheckBox.Checked = False
                        End If
                    Else
                        SqlServerTcpCheckBox.Checked = False
                    End If
                    SettingsTabs.SelectedIndex = 1

                ' The Access case reads indices 1 to 4 with no length check, so it needs all five
                ' fields that DRIVE_DSN_Match writes.
                Case 1 'Access

                    AccessLabelBox.Text = st_ARR(1)
                    AccessProviderComboBox.Text = st_ARR(2)
                    AccessFileNameBox.Text = st_ARR(3)
                    AccessPasswordBox.Text = st_ARR(4)

                    SettingsTabs.SelectedIndex = 2
                ' MySQL layout follows MySQL確認: 6 driver, 7 port, 8 option, 9 character set.
                ' Missing trailing fields keep what PF_SEL_DB_CLEAR set, such as the port and
                ' option constants.
                Case 5 'MySQL

                    If st_ARR.Length > 1 Then
                        MySqlLabelBox.Text = st_ARR(1)
                    End If
                    If st_ARR.Length > 2 Then
                        MySqlServerNameBox.Text = st_ARR(2)
                    End If
                    If st_ARR.Length > 3 Then
                        MySqlDatabaseNameBox.Text = st_ARR(3)
                    End If
                    If st_ARR.Length > 4 Then
                        MySqlUserIdBox.Text = st_ARR(4)
                    End If
                    If st_ARR.Length > 5 Then
                        MySqlPasswordBox.Text = st_ARR(5)
                    End If
                    If st_ARR.Length > 6 Then
                        MySqlDriverComboBox.Text = st_ARR(6)
                    End If
                    If st_ARR.Length > 7 Then
                        MySqlPortBox.Text = st_ARR(7)
                    End If
                    If st_ARR.Length > 8 Then
                        MySqlOptionBox.Text = st_ARR(8)
                    End If
                    If st_ARR.Length > 9 Then
                        MySqlCharacterSetComboBox.Text = st_ARR(9)
                    End If

                    SettingsTabs.SelectedIndex = 3

                ' The other case reads indices 1 to 3 unguarded. Index 3 is the header flag text
                ' that Folder_Match writes with Boolean.ToString.
                Case 78 'その他

                    OtherLabelBox.Text = st_ARR(1)
                    OtherConnectionStringBox.Text = st_ARR(2)
                    OtherHeaderCheckBox.Checked = Cl.at真偽(st_ARR(3))

                    SettingsTabs.SelectedIndex = 4

                Case Else
                    SettingsTabs.SelectedIndex = 0
            End Select
        End If
        SettingsTabs.SelectedIndex = 0

        Fhi.Online = CStr(True)

        Call Fhi.SetHelpFolder(HelpUrl)

    End Sub
    Private Sub ConnectionString_API_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The register buttons and the clear-settings button also pass through this confirmation.
        ' Answering No keeps the form open, and any ResultCode and ConnectionString already set
        ' keep their values.
        If MessageBox.Show("閉じますか?", "確認", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
            e.Cancel = True
        End If

        ' The SQL Server driver combo is saved on every close attempt, whether or not the close
        ' was refused, to the key PF_SEL_DB_CLEAR reads back.
        Call AppGlobals.MainIni.WriteCmb("CnStringODBC", "SQLServerDriver", SqlServerProviderComboBox, "")

    End Sub
    Private Sub ConnectionString_API_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Enter acts like Tab: focus moves to the next tab-stop control, entering nested
        ' containers and wrapping at the ends. Only Shift alone reverses the direction. Controls
        ' whose Name is one of the two listed keep Enter for themselves.
        If e.KeyCode = Keys.Enter Then
            Dim boFore As Boolean
            Dim st_name As String = ActiveControl.Name()
            Select Case st_name
                Case "txtAccessFileName"
                Case "txtその他接続文字列"
                Case Else
                    boFore = Not (e.Modifiers = Keys.Shift)
                    SelectNextControl(ActiveControl, boFore, True, True, True)
                    e.Handled = True
            End Select
        End If
    End Sub
    Private Sub ConnectionString_API_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Swallows the carriage-return character that follows the same Enter, so the focused
        ' control does not receive it. The two listed names are again let through.
        If e.KeyChar() = ControlChars.Cr Then
            Dim st_name As String = ActiveControl.Name()
            Select Case st_name
                Case "txtAccessFileName"
                Case "txtその他接続文字列"
                Case Else
                    e.Handled = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Resets every tab to its empty state and is run at load before EncodedSettings is applied.
    ''' Each driver combo is refilled from the ini first and falls back to a built-in default when
    ''' the saved text is blank, so that step does not leave it blank.
    ''' </summary>
    Private Sub PF_SEL_DB_CLEAR()
        '---------------------------------------------------
        'DSN 検索条件
        DsnLabelBox.Text = ""
        DsnNameBox.Text = ""
        DsnUserIdBox.Text = ""
        DsnPasswordBox.Text = ""
        '---------------------------------------------------
        'SQL Server 検索条件
        SqlServerLabelBox.Text = ""
        Call AppGlobals.MainIni.ReadCmb("CnStringODBC", "SQLServerDriver", SqlServerProviderComboBox)
        If SqlServerProviderComboBox.Text.Trim = "" Then
            SqlServerProviderComboBox.Text = "Driver={SQL Server}"
        End If
        Call Cl.atCmb_項目追加最後(SqlServerProviderComboBox, "Driver={SQL Server}", False)
        SqlServerServerNameBox.Text = ""
        SqlServerDatabaseNameBox.Text = ""
        SqlServerUserIdBox.Text = ""
        SqlServerPasswordBox.Text = ""
        SqlServerTcpCheckBox.Checked = False
        '---------------------------------------------------
        'Access 検索条件
        AccessLabelBox.Text = ""
        AccessProviderComboBox.Text = ""
        AccessFileNameBox.Text = ""
        AccessPasswordBox.Text = ""
        '---------------------------------------------------
        'MySQL 検索条件
        MySqlLabelBox.Text = ""
        Call AppGlobals.MainIni.ReadCmb("CnStringODBC", "MySQL", MySqlDriverComboBox)
        If MySqlDriverComboBox.Text.Trim = "" Then
            MySqlDriverComboBox.Text = CONST_ST_MySQL_PROVIDER
        End If
        Call Cl.atCmb_項目追加最後(MySqlDriverComboBox, CONST_ST_MySQL_PROVIDER, False)
        MySqlServerNameBox.Text = ""
        MySqlDatabaseNameBox.Text = ""
        MySqlUserIdBox.Text = ""
        MySqlPasswordBox.Text = ""
        MySqlPortBox.Text = CONST_ST_Port
        MySqlOptionBox.Text = CONST_ST_OPTION

        '---------------------------------------------------
        'その他DB 入力項目

        OtherLabelBox.Text = ""
        OtherConnectionStringBox.Text = ""
        ' The header check starts on, and the other-tab clear button resets it the same way.
        OtherHeaderCheckBox.Checked = True
        ' OtherFileLabel holds the last dropped path. Clearing it stops Folder_Match from
        ' rebuilding the string from an earlier file.
        OtherFileLabel.Text = ""

        ConnectionStringBox.Text = ""

    End Sub

    Private Sub Tab設定_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SettingsTabs.SelectedIndexChanged
        ' Switching tabs empties the preview, so a test or register right after the switch does
        ' not use another tab's string. The preview is rebuilt when a field on the new tab is
        ' validated or its register button is pressed.
        ConnectionStringBox.Text = ""
        Select Case SettingsTabs.SelectedIndex
            Case ResultNone
            Case ResultSqlServer
            Case ResultAccess
            Case ResultOther
        End Select
    End Sub

    ''' <summary>
    ''' Turns the preview text 'label::string' into ConnectionString. The label side goes through
    ''' Cl.AtSQL_接続ラベル取出 and then Cl.AtSQL_接続ラベル調整, the string side goes through Cl.AtSQL_接続文字列取出,
    ''' and the two are joined again with '::'. Each register button calls it right after its tab's
    ''' rebuild routine.
    ''' </summary>
    Private Function PF_DSN_SQL_CREATE(ByVal st_CnStr As String) As String
        Dim st_name As String = Cl.AtSQL_接続ラベル調整(Cl.AtSQL_接続ラベル取出(st_CnStr))
        Dim st_Svr As String = Cl.AtSQL_接続文字列取出(st_CnStr)
        PF_DSN_SQL_CREATE = st_name & "::" & st_Svr

    End Function

    Private Sub chkDSN_SQL_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DsnNameBox.Validated, DsnPasswordBox.Validated, DsnUserIdBox.Validated, DsnLabelBox.Validated
        If SettingsTabs.SelectedTab IsNot DsnTab Then Exit Sub ' closing validates every tab (Mono): only the shown one rebuilds
        DSN_SQL()
    End Sub

    Private Sub DSN_SQL()
        ' The string is built before the name check but used only when a DSN name is present. With
        ' DSN 'SalesDsn', user 'u1' and label 'sales', EncodedSettings becomes '7', the adjusted
        ' label, 'SalesDsn', 'u1' and the password, joined by '^|'.
        Dim st_CnStr As String = P_Q_D.DSN接続文字列作成(DsnNameBox.Text.Trim, DsnUserIdBox.Text.Trim, DsnPasswordBox.Text.Trim)
        If DsnNameBox.Text.Trim <> "" Then

            DsnLabelBox.Text = Cl.AtSQL_接続ラベル調整(DsnLabelBox.Text.Trim)
            ConnectionStringBox.Text = DsnLabelBox.Text.Trim & "::" & st_CnStr

            EncodedSettings = CStr(7) & "^|" & DsnLabelBox.Text & "^|" & DsnNameBox.Text _
                     & "^|" & DsnUserIdBox.Text & "^|" & DsnPasswordBox.Text
        Else
            ' A blank DSN name clears the label, the preview and EncodedSettings, so registering
            ' then passes an empty preview to PF_DSN_SQL_CREATE.
            DsnLabelBox.Text = ""
            ConnectionStringBox.Text = ""
            EncodedSettings = ""
        End If

    End Sub

    Private Sub txt接続文字列_CreateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DsnRegisterButton.Click
        ' Rebuilds here so ConnectionString comes from the current fields whether or not a
        ' Validated event ran.
        Call DSN_SQL()
        ConnectionString = PF_DSN_SQL_CREATE(ConnectionStringBox.Text)
        ' If FormClosing refuses the close, the form stays open with these values already set.
        ResultCode = ResultDsn
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears only the DSN inputs. The preview and EncodedSettings keep their last values until a
    ''' DSN field is validated again, and Button2 makes No the default answer.
    ''' </summary>
    Private Sub btn画面クリアDSN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DsnClearButton.Click
        Dim RtnVal As DialogResult
        RtnVal = MessageBox.Show("画面をクリアしますか ？", "画面クリア", MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If RtnVal <> DialogResult.Yes Then Exit Sub
        '---------------------------------------------------
        'DSN 検索条件
        DsnLabelBox.Text = ""
        DsnNameBox.Text = ""
        DsnUserIdBox.Text = ""
        DsnPasswordBox.Text = ""
    End Sub

    ''' <summary>
    ''' The driver combo and the TCP checkbox are not in this list, so changing only them takes
    ''' effect at the next validation of a listed box or at register.
    ''' </summary>
    Private Sub chkSQL確認_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SqlServerUserIdBox.Validated, SqlServerServerNameBox.Validated, SqlServerDatabaseNameBox.Validated, SqlServerPasswordBox.Validated, SqlServerLabelBox.Validated
        If SettingsTabs.SelectedTab IsNot SqlServerTab Then Exit Sub
        SQL確認()
    End Sub

    Private Sub SQL確認()
        ' The driver argument is whatever Cl.atCmb_項目追加 returns for the combo. The database name,
        ' not the server, decides whether anything is stored.
        Dim st_CnStr As String = P_Q_D.SQLServer接続文字列作成(Cl.atCmb_項目追加(SqlServerProviderComboBox), SqlServerDatabaseNameBox.Text.Trim, SqlServerServerNameBox.Text.Trim, SqlServerUserIdBox.Text.Trim, SqlServerPasswordBox.Text.Trim, SqlServerTcpCheckBox.Checked)
        If SqlServerDatabaseNameBox.Text.Trim <> "" Then

            SqlServerLabelBox.Text = Cl.AtSQL_接続ラベル調整(SqlServerLabelBox.Text.Trim)
            ConnectionStringBox.Text = SqlServerLabelBox.Text.Trim & "::" & st_CnStr

            ' Example with label 'main', server 'srv', database 'db1', user 'u1' and TCP off:
            ' '2^|main^|srv^|db1^|u1^|', then the password, '^|chkSQLNT認証^|', the driver text such
            ' as 'Driver={SQL Server}', and '^|False'.
            EncodedSettings = CStr(2) & "^|" & SqlServerLabelBox.Text & "^|" & SqlServerServerNameBox.Text _
                     & "^|" & SqlServerDatabaseNameBox.Text & "^|" & SqlServerUserIdBox.Text & "^|" & SqlServerPasswordBox.Text _
                     & "^|" & "chkSQLNT認証" & "^|" & SqlServerProviderComboBox.Text _
                     & "^|" & SqlServerTcpCheckBox.Checked.ToString()
        Else
            SqlServerLabelBox.Text = ""
            ConnectionStringBox.Text = ""
            EncodedSettings = ""

        End If
    End Sub

    Private Sub txt接続文字列_SQL_CreateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SqlServerRegisterButton.Click
        Call SQL確認()
        ConnectionString = PF_DSN_SQL_CREATE(ConnectionStringBox.Text)
        ResultCode = ResultSqlServer
        ' Saves the driver combo on register. The closing handler makes the same save again.
        Call AppGlobals.MainIni.WriteCmb("CnStringODBC", "SQLServerDriver", SqlServerProviderComboBox, "")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the SQL Server part of PF_SEL_DB_CLEAR, including the ini driver and its default.
    ''' The preview and EncodedSettings are left as they were.
    ''' </summary>
    Private Sub btn画面クリアSQL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SqlServerClearButton.Click
        Dim RtnVal As DialogResult
        RtnVal = MessageBox.Show("画面をクリアしますか ？", "画面クリア", MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If RtnVal <> DialogResult.Yes Then Exit Sub
        '---------------------------------------------------
        'SQL Server 検索条件
        SqlServerLabelBox.Text = ""
        Call AppGlobals.MainIni.ReadCmb("CnStringODBC", "SQLServerDriver", SqlServerProviderComboBox)
        If SqlServerProviderComboBox.Text.Trim = "" Then
            SqlServerProviderComboBox.Text = "Driver={SQL Server}"
        End If
        Call Cl.atCmb_項目追加最後(SqlServerProviderComboBox, "Driver={SQL Server}", False)
        SqlServerServerNameBox.Text = ""
        SqlServerDatabaseNameBox.Text = ""
        SqlServerUserIdBox.Text = ""
        SqlServerPasswordBox.Text = ""
        SqlServerTcpCheckBox.Checked = False

    End Sub

    ''' <summary>
    ''' Without setting Effect the drop is refused, so only file drops reach the DragDrop handler.
    ''' </summary>
    Private Sub Del_UnNeed_Str(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles AccessFileNameBox.DragEnter
        'ドラッグされたデータ形式を調べ、ファイルのときはコピーとする
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    'ドロップされたとき
    Private Sub Del_UnNeed_Str_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles AccessFileNameBox.DragDrop
        Dim ctlFrom As TextBox = CType(sender, TextBox)
        Dim st_ext As String

        ' Only the first of the dropped files is used. The sender is the file box, the only
        ' control wired to this handler.
        ctlFrom.Text = CType(CType(e.Data.GetData(DataFormats.FileDrop), Object)(0), String)

        st_ext = System.IO.Path.GetExtension(AccessFileNameBox.Text.Trim).ToUpper
        ' The match ignores case through ToUpper. '.accdb' picks the driver that accepts both
        ' formats, and every other extension, '.mdb' included, picks the .mdb-only driver;
        ' 'D:\db\stock.ACCDB' gives 'Driver={Microsoft Access Driver (*.mdb, *.accdb)};'.
        Select Case st_ext
            Case ".ACCDB"
                AccessProviderComboBox.Text = "Driver={Microsoft Access Driver (*.mdb, *.accdb)};"
            Case Else
                AccessProviderComboBox.Text = "Driver={Microsoft Access Driver (*.mdb)};"
        End Select
        ' The rebuild runs now because setting Text from code does not raise Validated.
        Call DRIVE_DSN_Match()

    End Sub

    ' preview update after entry and before leave
    Private Sub chkAccess_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccessFileNameBox.Validated, AccessPasswordBox.Validated, AccessProviderComboBox.Validated, AccessLabelBox.Validated
        ' As on the other tabs, only the Access tab that is shown rebuilds.
        If SettingsTabs.SelectedTab IsNot AccessTab Then Exit Sub
        Call DRIVE_DSN_Match()
    End Sub

    ''' <summary>
    ''' Rebuilds the Access preview and EncodedSettings from the Access tab, like DSN_SQL and
    ''' SQL確認: "1^|label^|driver^|file^|password", the order the load code reads back. The driver
    ''' text is the combo's ("Driver={Microsoft Access Driver (*.mdb)};"), then DBQ= and PWD=.
    ''' Without a file name the preview and EncodedSettings are cleared.
    ''' </summary>
    Private Sub DRIVE_DSN_Match()
        ' No driver chosen (file typed, not dropped): the one the drop would pick for the extension.
        If AccessProviderComboBox.Text.Trim = "" AndAlso AccessFileNameBox.Text.Trim <> "" Then
            If System.IO.Path.GetExtension(AccessFileNameBox.Text.Trim).ToUpper = ".ACCDB" Then
                AccessProviderComboBox.Text = "Driver={Microsoft Access Driver (*.mdb, *.accdb)};"
            Else
                AccessProviderComboBox.Text = "Driver={Microsoft Access Driver (*.mdb)};"
            End If
        End If
        Dim st_Drv As String = AccessProviderComboBox.Text.Trim
        ' A driver typed without the closing ';' gets one, so 'Driver={X}' becomes 'Driver={X};'
        ' before DBQ= is appended. An empty driver adds nothing.
        If st_Drv <> "" AndAlso Not st_Drv.EndsWith(";") Then st_Drv &= ";"
        Dim st_CnStr As String = st_Drv & "DBQ=" & AccessFileNameBox.Text.Trim & ";"
        ' File 'C:\a.mdb' with the .mdb driver and no password gives 'Driver={Microsoft Access
        ' Driver (*.mdb)};DBQ=C:\a.mdb;'.
        If AccessPasswordBox.Text.Trim <> "" Then
            st_CnStr &= "PWD=" & AccessPasswordBox.Text.Trim & ";"
        End If

        If AccessFileNameBox.Text.Trim <> "" Then

            AccessLabelBox.Text = Cl.AtSQL_接続ラベル調整(AccessLabelBox.Text.Trim)
            ConnectionStringBox.Text = AccessLabelBox.Text.Trim & "::" & st_CnStr

            ' The combo text is stored untrimmed and without the ';' added to st_Drv, so a reload
            ' shows the driver exactly as entered.
            EncodedSettings = CStr(1) & "^|" & AccessLabelBox.Text & "^|" & AccessProviderComboBox.Text _
                     & "^|" & AccessFileNameBox.Text & "^|" & AccessPasswordBox.Text
        Else
            AccessLabelBox.Text = ""
            ConnectionStringBox.Text = ""
            EncodedSettings = ""
        End If

    End Sub

    'Aceess
    Private Sub txt接続文字列_Access_CreateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccessRegisterButton.Click
        ' Same order as the other register buttons: rebuild, derive ConnectionString, set
        ' ResultCode, close.
        Call DRIVE_DSN_Match()
        ConnectionString = PF_DSN_SQL_CREATE(ConnectionStringBox.Text)
        ResultCode = ResultAccess
        Me.Close()
    End Sub

    ' 「参照」: an .mdb/.accdb chosen with the file dialog, then the driver for its extension, as the drop does.
    Private Sub btnAccess参照_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccessBrowseButton.Click
        ' An empty return leaves every Access field unchanged.
        Dim st_File As String = New FileManager().SelectFileDialog(AppGlobals.PathSettings.BaseWorkFolder, "Access(*.mdb;*.accdb)|*.mdb;*.accdb|すべてのファイル(*.*)|*.*", "Access 参照", False)
        If st_File = "" Then Exit Sub
        AccessFileNameBox.Text = st_File
        ' The driver is blanked so that DRIVE_DSN_Match picks it from the new file's extension
        ' instead of keeping the previous choice.
        AccessProviderComboBox.Text = ""
        Call DRIVE_DSN_Match()
    End Sub

    ''' <summary>
    ''' Unlike the SQL Server and MySQL clear buttons, this also empties the driver. The next
    ''' rebuild refills it from the file extension.
    ''' </summary>
    Private Sub btn画面クリアAccess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccessClearButton.Click
        Dim RtnVal As DialogResult
        RtnVal = MessageBox.Show("画面をクリアしますか ？", "画面クリア", MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If RtnVal <> DialogResult.Yes Then Exit Sub
        AccessLabelBox.Text = ""
        AccessProviderComboBox.Text = ""
        AccessFileNameBox.Text = ""
        AccessPasswordBox.Text = ""
    End Sub

    ''' <summary>
    ''' Every MySQL input, the driver and character-set combos included, triggers the rebuild, but
    ''' only while the MySQL tab is shown.
    ''' </summary>
    Private Sub Chk確認_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MySqlUserIdBox.Validated, MySqlDriverComboBox.Validated, MySqlServerNameBox.Validated, MySqlCharacterSetComboBox.Validated, MySqlPortBox.Validated, MySqlOptionBox.Validated, MySqlDatabaseNameBox.Validated, MySqlPasswordBox.Validated, MySqlLabelBox.Validated
        If SettingsTabs.SelectedTab IsNot MySqlTab Then Exit Sub
        MySQL確認()
    End Sub

    Private Sub MySQL確認()
        ' The argument order differs from the SQL Server builder: server, database, user,
        ' password, driver, option, port, character set.
        Dim st_CnStr As String = P_Q_D.MySQL接続文字列作成(MySqlServerNameBox.Text.Trim, MySqlDatabaseNameBox.Text.Trim, MySqlUserIdBox.Text.Trim, MySqlPasswordBox.Text.Trim, _
                                           Cl.atCmb_項目追加(MySqlDriverComboBox), MySqlOptionBox.Text.Trim, MySqlPortBox.Text.Trim, MySqlCharacterSetComboBox.Text.Trim)
        ' As with SQL Server, a blank database name clears the label, the preview and
        ' EncodedSettings.
        If MySqlDatabaseNameBox.Text.Trim <> "" Then

            MySqlLabelBox.Text = Cl.AtSQL_接続ラベル調整(MySqlLabelBox.Text.Trim)
            ConnectionStringBox.Text = MySqlLabelBox.Text.Trim & "::" & st_CnStr

            ' The field order matches the load handler's MySQL case. With the defaults untouched,
            ' indices 7 and 8 hold the CONST_ST_Port and CONST_ST_OPTION text.
            EncodedSettings = CStr(5) & "^|" & MySqlLabelBox.Text & "^|" & MySqlServerNameBox.Text _
                     & "^|" & MySqlDatabaseNameBox.Text & "^|" & MySqlUserIdBox.Text & "^|" & MySqlPasswordBox.Text _
                     & "^|" & MySqlDriverComboBox.Text & "^|" & MySqlPortBox.Text & "^|" & MySqlOptionBox.Text _
                     & "^|" & MySqlCharacterSetComboBox.Text.Trim
        Else
            MySqlLabelBox.Text = ""
            ConnectionStringBox.Text = ""
            EncodedSettings = ""

        End If

    End Sub

    Private Sub txt接続文字列_MySQL_CreateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MySqlRegisterButton.Click
        Call MySQL確認()
        ConnectionString = PF_DSN_SQL_CREATE(ConnectionStringBox.Text)
        ResultCode = ResultMySql
        ' The MySQL driver is saved only here, to the key that the MySQL parts of PF_SEL_DB_CLEAR
        ' and the clear button read.
        Call AppGlobals.MainIni.WriteCmb("CnStringODBC", "MySQL", MySqlDriverComboBox, "")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the MySQL defaults, including the port and option constants. The preview and
    ''' EncodedSettings stay as they were until the next rebuild.
    ''' </summary>
    Private Sub btn画面クリアMySQL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MySqlClearButton.Click
        Dim RtnVal As DialogResult
        RtnVal = MessageBox.Show("画面をクリアしますか ？", "画面クリア", MessageBoxButtons.YesNo,
                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If RtnVal <> DialogResult.Yes Then Exit Sub
        MySqlLabelBox.Text = ""
        Call AppGlobals.MainIni.ReadCmb("CnStringODBC", "MySQL", MySqlDriverComboBox)
        If MySqlDriverComboBox.Text.Trim = "" Then
            MySqlDriverComboBox.Text = CONST_ST_MySQL_PROVIDER
        End If
        Call Cl.atCmb_項目追加最後(MySqlDriverComboBox, CONST_ST_MySQL_PROVIDER, False)
        MySqlServerNameBox.Text = ""
        MySqlDatabaseNameBox.Text = ""
        MySqlUserIdBox.Text = ""
        MySqlPasswordBox.Text = ""
        MySqlPortBox.Text = CONST_ST_Port
        MySqlOptionBox.Text = CONST_ST_OPTION
    End Sub


    ''' <summary>
    ''' Accepts file drops on the other-connection box with a copy effect and refuses other data.
    ''' </summary>
    Private Sub Del_UnNeed_その他ファイル_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles OtherConnectionStringBox.DragEnter
        'ドラッグされたデータ形式を調べ、ファイルのときはコピーとする
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub Del_UnNeed_その他ファイル(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles OtherConnectionStringBox.DragDrop
        ' The dropped path goes to OtherFileLabel, not into the box. Folder_Match builds from it
        ' only when the box already holds some text, because a blank box clears everything.
        OtherFileLabel.Text = CType(CType(e.Data.GetData(DataFormats.FileDrop), Object)(0), String)
        'path変更
        Call Folder_Match()
    End Sub

    'その他
    Private Sub lblその他ファイル_checkChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OtherConnectionStringBox.Validated, OtherLabelBox.Validated
        If SettingsTabs.SelectedTab IsNot OtherTab Then Exit Sub
        Call Folder_Match()
    End Sub

    Private Sub Folder_Match()
        ' The file type comes from the path in OtherFileLabel, not from the box text: .XLSX and
        ' .XLS go through Excel接続文字列作成, .CSV and .TXT through Text接続文字列作成, and anything else keeps the typed
        ' string. While that label holds such a path, every validation rebuilds the string and
        ' overwrites edits made in the box.
        Dim st_ext As String = System.IO.Path.GetExtension(OtherFileLabel.Text.Trim).ToUpper()
        Dim strFileValue As String = ""

        ' The label is adjusted on every call, even when the string is blank and the rest is
        ' cleared.
        OtherLabelBox.Text = Cl.AtSQL_接続ラベル調整(OtherLabelBox.Text.Trim)
        If OtherConnectionStringBox.Text.Trim <> "" Then

            ' With OtherFileLabel 'C:\in\data.csv', the string comes from Text接続文字列作成 whatever was
            ' typed. With no file label the extension is empty, so the typed text is kept,
            ' trimmed.
            Select Case st_ext
                Case ".XLSX"
                    strFileValue = P_Q_D.Excel接続文字列作成(OtherFileLabel.Text.Trim)
                Case ".XLS"
                    strFileValue = P_Q_D.Excel接続文字列作成(OtherFileLabel.Text.Trim)
                Case ".CSV"
                    strFileValue = P_Q_D.Text接続文字列作成(OtherFileLabel.Text.Trim)
                Case ".TXT"
                    strFileValue = P_Q_D.Text接続文字列作成(OtherFileLabel.Text.Trim)
                Case Else
                    strFileValue = OtherConnectionStringBox.Text.Trim
            End Select

            ' Writing the result back means a rebuilt file string replaces the typed one, so the
            ' box shows what is stored.
            OtherConnectionStringBox.Text = strFileValue
            ConnectionStringBox.Text = OtherLabelBox.Text.Trim & "::" & strFileValue

            ' The header flag is stored as "True" or "False" and read back at load through Cl.at真偽.
            EncodedSettings = CStr(78) & "^|" & OtherLabelBox.Text & "^|" & OtherConnectionStringBox.Text _
                     & "^|" & OtherHeaderCheckBox.Checked.ToString()

        Else
            OtherConnectionStringBox.Text = ""
            ConnectionStringBox.Text = ""
            EncodedSettings = ""
        End If

    End Sub
    '-------------------------------------------------------------------------
    'その他

    Private Sub txt接続文字列_Other_CreateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OtherRegisterButton.Click
        ' ResultOther goes to the caller, while EncodedSettings starts with 78.
        Call Folder_Match()
        ConnectionString = PF_DSN_SQL_CREATE(ConnectionStringBox.Text)
        ResultCode = ResultOther
        Me.Close()
    End Sub

    Private Sub btn画面クリアOther_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OtherClearButton.Click
        Dim RtnVal As DialogResult
        RtnVal = MessageBox.Show("画面をクリアしますか ？", "画面クリア", MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If RtnVal <> DialogResult.Yes Then Exit Sub
        '---------------------------------------------------
        'その他DB条件

        OtherLabelBox.Text = ""
        ' Also empties OtherFileLabel below, which returns Folder_Match to using the typed string.
        OtherConnectionStringBox.Text = ""
        OtherHeaderCheckBox.Checked = True
        OtherFileLabel.Text = ""

    End Sub

    'すべてに適用
    Private Sub btn接続テスト_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestConnectionButton.Click
        ' Tests the preview as it stands, so the preview must have been rebuilt on the current
        ' tab. After a tab switch it is empty until a field there is validated.
        Call Sub_DbConnect_Test(ConnectionStringBox.Text)
    End Sub

    Private Sub Sub_DbConnect_Test(ByVal str As String)
        Dim rtn As Integer
        Dim con As OdbcConnection
        ' Only the part that Cl.AtSQL_接続文字列取出 returns from the preview reaches P_Q_D.Open, and the
        ' failure message shows that same part.
        Dim st_CnStr As String = Cl.AtSQL_接続文字列取出(str)
        con = New OdbcConnection
        rtn = 0
        rtn = P_Q_D.Open(con, st_CnStr, Nothing)
        ' A positive return from Open means success. Zero or negative is reported together with the
        ' string that was tried.
        If rtn > 0 Then
            MessageBox.Show("接続テスト に、成功しました。", "ＤＢ接続テスト", MessageBoxButtons.OK, MessageBoxIcon.Information)
            'ｺﾈｸｼｮﾝ切断
            con.Dispose()     'オブジェクトの解放
            con.Close()           'ｺﾈｸｼｮﾝ切断
        Else
            MessageBox.Show("接続テスト に、失敗しました。" & vbCrLf & vbCrLf & vbCrLf & "接続文字列=" & st_CnStr, "ＤＢ接続テスト", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    'クリア
    Private Sub btn設定クリア_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearSettingsButton.Click
        Dim RtnValue As DialogResult
        RtnValue = MessageBox.Show("DBの接続設定をクリアしますか ？", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If RtnValue <> DialogResult.Yes Then Exit Sub           ' - - - - - - - >>  抜け
        ' Code 99 is returned with ConnectionString and EncodedSettings both emptied. The closing
        ' confirmation can still keep the form open.
        ResultCode = ResultClearSettings
        ConnectionString = ""
        EncodedSettings = ""
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelMainButton.Click
        ' Closes without touching the results, so ResultCode stays ResultNone unless an earlier
        ' register already set it and its close was refused.
        Me.Close()
    End Sub

    Private Sub Help_API(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllHelpLabel.Click
        Dim rtnVal As Integer = 0
        ' Each help label passes its own Fk_st_ key to Fhi.ShowHelp, and the returned value is
        ' kept in rtnVal without being checked.
        rtnVal = Fhi.ShowHelp(Fk_st_frmName, Nothing)
    End Sub
    Private Sub LblHelpSql_Server(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SqlServerHelpLabel.Click
        Dim rtnVal As Integer = 0
        rtnVal = Fhi.ShowHelp(Fk_st_SubScr_SQL, Nothing)
    End Sub
    Private Sub LblHelp_Access_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AccessHelpLabel.Click
        Dim rtnVal As Integer = 0
        rtnVal = Fhi.ShowHelp(Fk_st_SubScr_Access, Nothing)
    End Sub
    Private Sub LblHelpDSN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DsnHelpLabel.Click
        Dim rtnVal As Integer = 0
        rtnVal = Fhi.ShowHelp(Fk_st_SubScr_DSN, Nothing)
    End Sub
    Private Sub LblHelpMySQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MySqlHelpLabel.Click
        Dim rtnVal As Integer = 0
        rtnVal = Fhi.ShowHelp(Fk_st_SubScr_MySQL, Nothing)
    End Sub
    Private Sub LblHelpOther(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OtherHelpLabel.Click
        Dim rtnVal As Integer = 0
        rtnVal = Fhi.ShowHelp(Fk_st_SubScr_Other, Nothing)

    End Sub


End Class
