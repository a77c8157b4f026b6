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
                ' Only the container is released here; none of the control fields below is set
                ' back to Nothing, so after Dispose they still hold their objects and code must
                ' not rely on them being Nothing to detect disposal.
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
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Declaration order in this list has no effect on layout or tab order. The tab pages are
    ''' scattered through it, with PluginsTab, CacheTab, LoggingTab and ExtrasTab further down, so
    ''' adding or moving a field here changes nothing on screen.
    ''' </summary>
    Friend WithEvents GeneralTab As System.Windows.Forms.TabPage
    Friend WithEvents AdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents NetworkTab As System.Windows.Forms.TabPage
    ''' <summary>
    ''' ApplyButton and BtnSave are separate Button fields, so a Handles clause on one never fires
    ''' for the other. Behaviour meant for both must list both in the Handles clause or call a
    ''' shared method.
    ''' </summary>
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents OwnerLabel As System.Windows.Forms.Label
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents ModifiedLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents AuthorLabel As System.Windows.Forms.Label
    Friend WithEvents LicenseLabel As System.Windows.Forms.Label
    Friend WithEvents HostLabel As System.Windows.Forms.Label
    Friend WithEvents PortLabel As System.Windows.Forms.Label
    Friend WithEvents UserLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents TimeoutLabel As System.Windows.Forms.Label
    Friend WithEvents RetriesLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A Button raises Click both for a real click and when PerformClick is called, including the
    ''' Enter or Esc key when it is the form's AcceptButton or CancelButton, so its handler can run
    ''' without any mouse input.
    ''' </summary>
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents PluginsTab As System.Windows.Forms.TabPage
    Friend WithEvents PluginNameLabel As System.Windows.Forms.Label
    Friend WithEvents PluginVersionLabel As System.Windows.Forms.Label
    Friend WithEvents PluginAuthorLabel As System.Windows.Forms.Label
    Friend WithEvents PluginNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PluginVersionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PluginAuthorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PluginDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents PluginDescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PluginPathLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A CheckBox raises CheckedChanged whenever Checked changes, including when code sets it.
    ''' Handlers attached through these fields therefore also run while values are being loaded into
    ''' the form, not only on user clicks.
    ''' </summary>
    Friend WithEvents EnablePluginCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AutoLoadCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ThemeLabel As System.Windows.Forms.Label
    Friend WithEvents FontLabel As System.Windows.Forms.Label
    Friend WithEvents ColorLabel As System.Windows.Forms.Label
    Friend WithEvents SizeHintLabel As System.Windows.Forms.Label
    Friend WithEvents OpacityLabel As System.Windows.Forms.Label
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents ShowHiddenCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LogLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents EnableLoggingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ProxyLabel As System.Windows.Forms.Label
    Friend WithEvents ProxyHostLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Port, size, age and similar entries are plain TextBox fields, so their Text can be any
    ''' string, including empty. Whatever reads them must parse and range-check the value; for
    ''' example, "abc" or "70000" must be handled rather than assumed to be a valid port.
    ''' </summary>
    Friend WithEvents ProxyHostTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProxyPortLabel As System.Windows.Forms.Label
    Friend WithEvents ProxyPortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProxyUserLabel As System.Windows.Forms.Label
    Friend WithEvents ProxyUserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProxyPasswordLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Whether typed text is hidden here depends on this TextBox's PasswordChar or
    ''' UseSystemPasswordChar property, not on its type or field name.
    ''' </summary>
    Friend WithEvents ProxyPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UseProxyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ProxyNoteLabel As System.Windows.Forms.Label
    Friend WithEvents CacheTab As System.Windows.Forms.TabPage
    Friend WithEvents LoggingTab As System.Windows.Forms.TabPage
    Friend WithEvents CacheSizeLabel As System.Windows.Forms.Label
    Friend WithEvents CacheAgeLabel As System.Windows.Forms.Label
    Friend WithEvents CacheLocationLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Cache size and age come in as text like the proxy port above, so an empty box or a
    ''' non-number is possible and must be checked before use.
    ''' </summary>
    Friend WithEvents CacheSizeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CacheAgeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CacheLocationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CacheNoteLabel As System.Windows.Forms.Label
    Friend WithEvents CacheFolderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CacheFolderLabel As System.Windows.Forms.Label
    Friend WithEvents LogFileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LogFileLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The log level is free text rather than a pick from a ComboBox, so any value a user can type
    ''' reaches the code that reads it, including mixed case, spaces or an empty string.
    ''' </summary>
    Friend WithEvents LogLevelTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LogLevelLabel As System.Windows.Forms.Label
    Friend WithEvents LogFormatTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LogRotateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LogRotateLabel As System.Windows.Forms.Label
    Friend WithEvents LogSinkTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LogSourceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LogSourceLabel As System.Windows.Forms.Label
    Friend WithEvents LogTagTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LogTagLabel As System.Windows.Forms.Label
    Friend WithEvents LogFilterTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LogFilterLabel As System.Windows.Forms.Label
    Friend WithEvents LogEncodingTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExtrasTab As System.Windows.Forms.TabPage
    Friend WithEvents ExtraLabelOne As System.Windows.Forms.Label
    Friend WithEvents ExtraLabelTwo As System.Windows.Forms.Label
    Friend WithEvents ExtraLabelThree As System.Windows.Forms.Label
    Friend WithEvents ExtraLabelFour As System.Windows.Forms.Label
    Friend WithEvents ExtraLabelFive As System.Windows.Forms.Label
    Friend WithEvents ExtraLabelSix As System.Windows.Forms.Label
    Friend WithEvents ExtraLabelSeven As System.Windows.Forms.Label
    Friend WithEvents ExtraLabelEight As System.Windows.Forms.Label
    Friend WithEvents ExtraLabelNine As System.Windows.Forms.Label
    ''' <summary>
    ''' RunButton through ClearButton are independent buttons. UndoButton and RedoButton hold no
    ''' shared state in the shown code, and any undo history they act on has to be kept by their
    ''' handlers.
    ''' </summary>
    Friend WithEvents RunButton As System.Windows.Forms.Button
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents ImportButton As System.Windows.Forms.Button
    Friend WithEvents TestButton As System.Windows.Forms.Button
    Friend WithEvents BtnConnectDb2 As System.Windows.Forms.Button
    Friend WithEvents UndoButton As System.Windows.Forms.Button
    Friend WithEvents RedoButton As System.Windows.Forms.Button
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents ProfileLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A ComboBox raises SelectedIndexChanged when code sets SelectedIndex or clears Items, as well
    ''' as on user choice. SelectedIndex is -1 when nothing is selected, so handlers must accept -1
    ''' before indexing into any list.
    ''' </summary>
    Friend WithEvents ProfileComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ProfileGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ProfileDefaultCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The numbered option check boxes are seven separate variables, not an array. Code that treats
    ''' them as a group must name each field or find them by Name in a Controls collection, and
    ''' adding an eighth means updating every such place.
    ''' </summary>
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
    ''' <summary>
    ''' itemLabel1 to itemLabel12 are declared beside itemTextBox1 to itemTextBox12. itemLabel13 to
    ''' itemLabel15 have no text box field with the same number, so code pairing them by number must
    ''' stop at 12.
    ''' </summary>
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
    ''' <summary>
    ''' The value fields do not pair by number: there are eleven valueLabel fields and nine
    ''' valueTextBox fields, declared in mixed order. A label's number cannot be assumed to name the
    ''' text box beside it.
    ''' </summary>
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
    ''' <summary>
    ''' The three mode combo boxes follow the same SelectedIndex rules as ProfileComboBox, including
    ''' -1 for no selection.
    ''' </summary>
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
    ''' <summary>
    ''' A TextBox raises DragEnter and DragDrop only when its AllowDrop property is True. Handlers
    ''' declared through this field stay silent otherwise.
    ''' </summary>
    Friend WithEvents dropTargetTextBox As System.Windows.Forms.TextBox
    Friend WithEvents valueLabel11 As System.Windows.Forms.Label
    ''' <summary>
    ''' The MenuStrip and its items are separate fields. A Handles clause on aboutMenuItem.Click
    ''' follows whichever object is currently assigned to aboutMenuItem, not the item's position in
    ''' the strip.
    ''' </summary>
    Friend WithEvents mainMenu As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' A ToolStripMenuItem raises Click when chosen by mouse, by keyboard or through its shortcut
    ''' key, and when PerformClick is called.
    ''' </summary>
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
    ''' <summary>
    ''' These are Const values, so each use is replaced by the literal at compile time. Because they
    ''' are Private, changing one only affects code inside this class, and any stored or logged
    ''' number keeps its old meaning.
    ''' </summary>
    Private Const syoriTpBt環境定数保存 = 1
    Private Const syoriTpBt参照 = 2
    Private Const syoriTpBtキャンセル = 3
    Private Const syoriTpBt初期状態に戻す = 4
    Private Const syoriTpBt画面印刷 = 5
    ''' <summary>
    ''' 6 is the highest button code in use, so the next free value for a new button is 7. Reusing 0
    ''' to 6 would make two buttons indistinguishable wherever the code alone is checked.
    ''' </summary>
    Private Const syoriTpBt汎用テーブル編集 = 6

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because until then every
    ''' WithEvents field is Nothing. Code added to the constructor belongs after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
