<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompareForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.txtFileL = New System.Windows.Forms.TextBox()
        Me.txtFileR = New System.Windows.Forms.TextBox()
        Me.btn参照L = New System.Windows.Forms.Button()
        Me.btn参照R = New System.Windows.Forms.Button()
        Me.btn読込L = New System.Windows.Forms.Button()
        Me.btn読込R = New System.Windows.Forms.Button()
        Me.lblSheetL = New System.Windows.Forms.Label()
        Me.lblSheetR = New System.Windows.Forms.Label()
        Me.btn比較 = New System.Windows.Forms.Button()
        Me.btn次検索 = New System.Windows.Forms.Button()
        Me.btn中止 = New System.Windows.Forms.Button()
        Me.btn列幅調整 = New System.Windows.Forms.Button()
        Me.btn設定 = New System.Windows.Forms.Button()
        Me.btn画面印刷 = New System.Windows.Forms.Button()
        Me.lbl結果 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgvL = New System.Windows.Forms.DataGridView()
        Me.dgvR = New System.Windows.Forms.DataGridView()
        Me.lblStatusBar = New System.Windows.Forms.Label()
        Me.cmsGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu重複行調査 = New System.Windows.Forms.ToolStripMenuItem("重複行調査（前後の行）")
        Me.mnu離散重複行調査 = New System.Windows.Forms.ToolStripMenuItem("離散重複行調査（全行）")
        Me.mnu列比較対象外 = New System.Windows.Forms.ToolStripMenuItem("この列を比較対象外にする")
        Me.mnu列比較全対象 = New System.Windows.Forms.ToolStripMenuItem("全列を比較対象に戻す")
        Me.mnu比較開始行 = New System.Windows.Forms.ToolStripMenuItem("この行から比較する")
        Me.mnuCSVコピー = New System.Windows.Forms.ToolStripMenuItem("この行をCSVでコピー")
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop: 左右のファイル名、参照、読込、シート名と操作ボタン
        '
        Me.txtFileL.Name = "txtFileL" : Me.txtFileL.AllowDrop = True
        Me.txtFileL.Location = New System.Drawing.Point(4, 4) : Me.txtFileL.Size = New System.Drawing.Size(330, 20)
        Me.btn参照L.Name = "btn参照L" : Me.btn参照L.Text = "参照"
        Me.btn参照L.Location = New System.Drawing.Point(336, 3) : Me.btn参照L.Size = New System.Drawing.Size(50, 22)
        Me.btn読込L.Name = "btn読込L" : Me.btn読込L.Text = "左読込"
        Me.btn読込L.Location = New System.Drawing.Point(388, 3) : Me.btn読込L.Size = New System.Drawing.Size(60, 22)
        Me.lblSheetL.Name = "lblSheetL"
        Me.lblSheetL.Location = New System.Drawing.Point(4, 28) : Me.lblSheetL.Size = New System.Drawing.Size(440, 18)
        Me.txtFileR.Name = "txtFileR" : Me.txtFileR.AllowDrop = True
        Me.txtFileR.Location = New System.Drawing.Point(470, 4) : Me.txtFileR.Size = New System.Drawing.Size(330, 20)
        Me.btn参照R.Name = "btn参照R" : Me.btn参照R.Text = "参照"
        Me.btn参照R.Location = New System.Drawing.Point(802, 3) : Me.btn参照R.Size = New System.Drawing.Size(50, 22)
        Me.btn読込R.Name = "btn読込R" : Me.btn読込R.Text = "右読込"
        Me.btn読込R.Location = New System.Drawing.Point(854, 3) : Me.btn読込R.Size = New System.Drawing.Size(60, 22)
        Me.lblSheetR.Name = "lblSheetR"
        Me.lblSheetR.Location = New System.Drawing.Point(470, 28) : Me.lblSheetR.Size = New System.Drawing.Size(440, 18)
        Dim x As Integer = 4
        For Each btn As System.Windows.Forms.Button In New System.Windows.Forms.Button() {Me.btn比較, Me.btn次検索, Me.btn中止, Me.btn列幅調整, Me.btn設定, Me.btn画面印刷}
            btn.Location = New System.Drawing.Point(x, 48)
            btn.Size = New System.Drawing.Size(80, 24)
            x += 82
        Next
        Me.btn比較.Name = "btn比較" : Me.btn比較.Text = "比較"
        Me.btn次検索.Name = "btn次検索" : Me.btn次検索.Text = "次検索"
        Me.btn中止.Name = "btn中止" : Me.btn中止.Text = "中止"
        Me.btn列幅調整.Name = "btn列幅調整" : Me.btn列幅調整.Text = "列幅調整"
        Me.btn設定.Name = "btn設定" : Me.btn設定.Text = "設定"
        Me.btn画面印刷.Name = "btn画面印刷" : Me.btn画面印刷.Text = "画面印刷"
        Me.lbl結果.Name = "lbl結果"
        Me.lbl結果.Location = New System.Drawing.Point(x + 4, 52) : Me.lbl結果.Size = New System.Drawing.Size(420, 18)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Height = 76
        Me.pnlTop.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtFileL, Me.btn参照L, Me.btn読込L, Me.lblSheetL, Me.txtFileR, Me.btn参照R, Me.btn読込R, Me.lblSheetR, Me.btn比較, Me.btn次検索, Me.btn中止, Me.btn列幅調整, Me.btn設定, Me.btn画面印刷, Me.lbl結果})
        '
        '左右のグリッド
        '
        Me.cmsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu重複行調査, Me.mnu離散重複行調査, Me.mnu列比較対象外, Me.mnu列比較全対象, Me.mnu比較開始行, Me.mnuCSVコピー})
        For Each dgv As System.Windows.Forms.DataGridView In New System.Windows.Forms.DataGridView() {Me.dgvL, Me.dgvR}
            dgv.Dock = System.Windows.Forms.DockStyle.Fill
            dgv.AllowDrop = True
            dgv.AllowUserToAddRows = False
            dgv.ReadOnly = True
            dgv.ContextMenuStrip = Me.cmsGrid
        Next
        Me.dgvL.Name = "dgvL"
        Me.dgvR.Name = "dgvR"
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvL)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvR)
        Me.lblStatusBar.Name = "lblStatusBar"
        Me.lblStatusBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatusBar.Height = 20
        Me.lblStatusBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'CompareForm
        '
        Me.ClientSize = New System.Drawing.Size(920, 600)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.lblStatusBar)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "CompareForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents txtFileL As System.Windows.Forms.TextBox
    Friend WithEvents txtFileR As System.Windows.Forms.TextBox
    Friend WithEvents btn参照L As System.Windows.Forms.Button
    Friend WithEvents btn参照R As System.Windows.Forms.Button
    Friend WithEvents btn読込L As System.Windows.Forms.Button
    Friend WithEvents btn読込R As System.Windows.Forms.Button
    Friend WithEvents lblSheetL As System.Windows.Forms.Label
    Friend WithEvents lblSheetR As System.Windows.Forms.Label
    Friend WithEvents btn比較 As System.Windows.Forms.Button
    Friend WithEvents btn次検索 As System.Windows.Forms.Button
    Friend WithEvents btn中止 As System.Windows.Forms.Button
    Friend WithEvents btn列幅調整 As System.Windows.Forms.Button
    Friend WithEvents btn設定 As System.Windows.Forms.Button
    Friend WithEvents btn画面印刷 As System.Windows.Forms.Button
    Friend WithEvents lbl結果 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvL As System.Windows.Forms.DataGridView
    Friend WithEvents dgvR As System.Windows.Forms.DataGridView
    Friend WithEvents lblStatusBar As System.Windows.Forms.Label
    Friend WithEvents cmsGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnu重複行調査 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu離散重複行調査 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu列比較対象外 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu列比較全対象 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu比較開始行 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCSVコピー As System.Windows.Forms.ToolStripMenuItem
End Class
