<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SettingsForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form still releases its window handle and child
        ' controls even if disposing the component container throws.
        Try
            ' When disposing is False this is a finalizer call, and other managed objects may
            ' already be finalized, so the container is only disposed on an explicit Dispose call.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This always runs, on both the explicit and the finalizer path, so the Form's own
            ' cleanup is never skipped.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses attach to these controls. Assigning a new
    ''' object to one of these fields moves those handlers to it, and assigning Nothing detaches
    ''' them. They are Friend, so code elsewhere in the assembly can also read or change them.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPg動さ設定 As System.Windows.Forms.TabPage
    Friend WithEvents TabPg環境参照1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPgその他1 As System.Windows.Forms.TabPage
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents lblStatusBar As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtAppPssWard As System.Windows.Forms.TextBox
    Friend WithEvents btn動作設定_登録 As System.Windows.Forms.Button
    Friend WithEvents lbl接続文字列0 As System.Windows.Forms.Label
    Friend WithEvents LblCnStrTitle0 As System.Windows.Forms.Label
    Friend WithEvents lbl接続文字列7 As System.Windows.Forms.Label
    Friend WithEvents LblCnStrTitle7 As System.Windows.Forms.Label
    Friend WithEvents lbl接続文字列6 As System.Windows.Forms.Label
    Friend WithEvents LblCnStrTitle6 As System.Windows.Forms.Label
    Friend WithEvents lbl接続文字列5 As System.Windows.Forms.Label
    Friend WithEvents LblCnStrTitle5 As System.Windows.Forms.Label
    Friend WithEvents lbl接続文字列4 As System.Windows.Forms.Label
    Friend WithEvents LblCnStrTitle4 As System.Windows.Forms.Label
    Friend WithEvents lbl接続文字列3 As System.Windows.Forms.Label
    Friend WithEvents LblCnStrTitle3 As System.Windows.Forms.Label
    Friend WithEvents lbl接続文字列2 As System.Windows.Forms.Label
    Friend WithEvents LblCnStrTitle2 As System.Windows.Forms.Label
    Friend WithEvents lbl接続文字列1 As System.Windows.Forms.Label
    Friend WithEvents LblCnStrTitle1 As System.Windows.Forms.Label
    Friend WithEvents btn画面印刷 As System.Windows.Forms.Button
    Friend WithEvents TabPg環境参照2 As System.Windows.Forms.TabPage
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtインストール先 As System.Windows.Forms.TextBox
    Friend WithEvents txtExe作成日 As System.Windows.Forms.TextBox
    Friend WithEvents txtExeVer As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtExe名 As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents chkWorkMdbDellFG As System.Windows.Forms.CheckBox
    Friend WithEvents chkAccDBFG As System.Windows.Forms.CheckBox
    Friend WithEvents lbl接続文字列9 As System.Windows.Forms.Label
    Friend WithEvents LblCnStrTitle9 As System.Windows.Forms.Label
    Friend WithEvents lbl接続文字列8 As System.Windows.Forms.Label
    Friend WithEvents LblCnStrTitle8 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtComWorkFolder As System.Windows.Forms.TextBox
    Friend WithEvents btn参照 As System.Windows.Forms.Button
    Friend WithEvents btn初期状態に戻す As System.Windows.Forms.Button
    Friend WithEvents ChkDBUpDateMenueFG As System.Windows.Forms.CheckBox
    Friend WithEvents lblDBUpDateMenueFG As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents chkOutFolderDllFG As System.Windows.Forms.CheckBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtSQLHinaFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtWorKFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtIniFileFullPathName As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txtBarCode対応 As System.Windows.Forms.TextBox
    Friend WithEvents chk簡易メニューFG As System.Windows.Forms.CheckBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TabPgDB設定2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPg環境参照3 As System.Windows.Forms.TabPage
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtNetwork As System.Windows.Forms.TextBox
    Friend WithEvents txtUserDomainName As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtAvailableVirtualMemory As System.Windows.Forms.TextBox
    Friend WithEvents AvailablePhysicalMemory As System.Windows.Forms.Label
    Friend WithEvents txtAvailablePhysicalMemory As System.Windows.Forms.TextBox
    Friend WithEvents lblあああ As System.Windows.Forms.Label
    Friend WithEvents txtTotalVirtualMemory As System.Windows.Forms.TextBox
    Friend WithEvents TotalPhysicalMemory As System.Windows.Forms.Label
    Friend WithEvents txtTotalPhysicalMemory As System.Windows.Forms.TextBox
    Friend WithEvents txtOSFullName As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtOSPlatform As System.Windows.Forms.TextBox
    Friend WithEvents txtOSVersion As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtComputerName As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtMachineFrameWork As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtBuildFrameWork As System.Windows.Forms.TextBox
    Friend WithEvents TabPgDB接続設定 As System.Windows.Forms.TabPage
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnDB接続設定7 As System.Windows.Forms.Button
    Friend WithEvents btnDB接続設定6 As System.Windows.Forms.Button
    Friend WithEvents btnDB接続設定5 As System.Windows.Forms.Button
    Friend WithEvents btnDB接続設定4 As System.Windows.Forms.Button
    Friend WithEvents btnDB接続設定3 As System.Windows.Forms.Button
    Friend WithEvents btnDB接続設定2 As System.Windows.Forms.Button
    Friend WithEvents btnDB接続設定1 As System.Windows.Forms.Button
    Friend WithEvents btnDB接続設定0 As System.Windows.Forms.Button
    Friend WithEvents btnアクセスを最適化する As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Cmb抽出DB番号 As System.Windows.Forms.ComboBox
    Friend WithEvents GrB休日パタン As System.Windows.Forms.GroupBox
    Friend WithEvents ChkWeek祝 As System.Windows.Forms.CheckBox
    Friend WithEvents optionCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents optionCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents optionCheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents optionCheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents optionCheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents optionCheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents optionCheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents firstActionButton As System.Windows.Forms.Button
    Friend WithEvents secondActionButton As System.Windows.Forms.Button
    Friend WithEvents thirdActionButton As System.Windows.Forms.Button
    Friend WithEvents optionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents itemLabel1 As System.Windows.Forms.Label
    Friend WithEvents itemTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents itemLabel2 As System.Windows.Forms.Label
    Friend WithEvents itemTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents itemLabel3 As System.Windows.Forms.Label
    Friend WithEvents itemTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents itemLabel4 As System.Windows.Forms.Label
    Friend WithEvents itemTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents itemLabel5 As System.Windows.Forms.Label
    Friend WithEvents itemTextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents itemLabel6 As System.Windows.Forms.Label
    Friend WithEvents itemTextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents itemLabel7 As System.Windows.Forms.Label
    Friend WithEvents itemTextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents itemLabel8 As System.Windows.Forms.Label
    Friend WithEvents itemTextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents itemLabel9 As System.Windows.Forms.Label
    Friend WithEvents itemTextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents itemLabel10 As System.Windows.Forms.Label
    Friend WithEvents itemTextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents reloadButton As System.Windows.Forms.Button
    Friend WithEvents itemLabel11 As System.Windows.Forms.Label
    Friend WithEvents itemTextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents itemLabel12 As System.Windows.Forms.Label
    Friend WithEvents itemTextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents itemLabel13 As System.Windows.Forms.Label
    Friend WithEvents itemLabel14 As System.Windows.Forms.Label
    Friend WithEvents itemLabel15 As System.Windows.Forms.Label
    Friend WithEvents secondReloadButton As System.Windows.Forms.Button
    Friend WithEvents thirdReloadButton As System.Windows.Forms.Button
    Friend WithEvents fourthActionButton As System.Windows.Forms.Button
    Friend WithEvents valueTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents valueTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents valueLabel1 As System.Windows.Forms.Label
    Friend WithEvents valueTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents valueLabel2 As System.Windows.Forms.Label
    Friend WithEvents valueLabel3 As System.Windows.Forms.Label
    Friend WithEvents valueTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents valueLabel4 As System.Windows.Forms.Label
    Friend WithEvents valueTextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents valueLabel5 As System.Windows.Forms.Label
    Friend WithEvents modeComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents valueLabel6 As System.Windows.Forms.Label
    Friend WithEvents modeComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents fifthActionButton As System.Windows.Forms.Button
    Friend WithEvents sixthActionButton As System.Windows.Forms.Button
    Friend WithEvents seventhActionButton As System.Windows.Forms.Button
    Friend WithEvents valueLabel7 As System.Windows.Forms.Label
    Friend WithEvents valueTextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents valueLabel8 As System.Windows.Forms.Label
    Friend WithEvents valueTextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents valueLabel9 As System.Windows.Forms.Label
    Friend WithEvents valueTextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents modeComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents valueTextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents eighthActionButton As System.Windows.Forms.Button
    Friend WithEvents valueLabel10 As System.Windows.Forms.Label
    Friend WithEvents dropTargetTextBox As System.Windows.Forms.TextBox
    Friend WithEvents valueLabel11 As System.Windows.Forms.Label
    Friend WithEvents mainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents aboutMenuItem As System.Windows.Forms.ToolStripMenuItem

    '変数 ----------------------------------------------------------
    '表示中のフォーム名
    Private frmID As String = My.Application.Info.AssemblyName

    '共通保存用インスタンス等の初期化
    Private _screenPrinter As New ClsAtCom
    ''' <summary>
    ''' Both helpers are created by field initializers, which run before the constructor body. They
    ''' therefore exist before InitializeComponent and before any control event can fire. Each form
    ''' instance gets its own pair.
    ''' </summary>
    Private _fileMover As New FileManager

    '処理区分定数 ------------------------------------------------------------
    Private Const syoriTp3動作環境設定の初期画面設定 = 0
    ''' <summary>
    ''' The button codes run from 0 to 6 and are all distinct. The initial-screen code above also
    ''' uses 0, so a code on its own cannot tell screen setup apart from a save. Keep the two groups
    ''' apart when passing them around, and give any new button code an unused value.
    ''' </summary>
    Private Const syoriTpBt保存 = 0
    Private Const syoriTpBt環境定数保存 = 1
    Private Const syoriTpBt参照 = 2
    Private Const syoriTpBtキャンセル = 3
    Private Const syoriTpBt初期状態に戻す = 4
    Private Const syoriTpBt画面印刷 = 5
    Private Const syoriTpBt汎用テーブル編集 = 6

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because until then every
    ''' WithEvents field is Nothing. Code added to the constructor belongs after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
