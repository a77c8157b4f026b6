<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TableSelectDialog
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListGrid = New System.Windows.Forms.DataGridView
        Me.SelectButton = New System.Windows.Forms.Button
        Me.DefinitionButton = New System.Windows.Forms.Button
        Me.ListFileButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        CType(Me.ListGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ListGrid
        '
        Me.ListGrid.AllowUserToAddRows = False
        Me.ListGrid.AllowUserToDeleteRows = False
        Me.ListGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListGrid.Location = New System.Drawing.Point(3, 3)
        Me.ListGrid.Name = "dgv一覧"
        Me.ListGrid.ReadOnly = True
        Me.ListGrid.RowHeadersVisible = False
        Me.ListGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ListGrid.Size = New System.Drawing.Size(328, 400)
        Me.ListGrid.TabIndex = 0
        '
        'SelectButton
        '
        Me.SelectButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SelectButton.Location = New System.Drawing.Point(3, 410)
        Me.SelectButton.Name = "btn確定"
        Me.SelectButton.Size = New System.Drawing.Size(78, 26)
        Me.SelectButton.TabIndex = 1
        Me.SelectButton.Text = "確定"
        '
        'DefinitionButton
        '
        Me.DefinitionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DefinitionButton.Location = New System.Drawing.Point(85, 410)
        Me.DefinitionButton.Name = "btn定義のみ"
        Me.DefinitionButton.Size = New System.Drawing.Size(78, 26)
        Me.DefinitionButton.TabIndex = 2
        Me.DefinitionButton.Text = "定義のみ"
        '
        'ListFileButton
        '
        Me.ListFileButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListFileButton.Location = New System.Drawing.Point(167, 410)
        Me.ListFileButton.Name = "btn一覧出力"
        Me.ListFileButton.Size = New System.Drawing.Size(78, 26)
        Me.ListFileButton.TabIndex = 3
        Me.ListFileButton.Text = "一覧出力"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(249, 410)
        Me.CloseButton.Name = "btnキャンセル"
        Me.CloseButton.Size = New System.Drawing.Size(78, 26)
        Me.CloseButton.TabIndex = 4
        Me.CloseButton.Text = "キャンセル"
        '
        'TableSelectDialog
        '
        Me.ClientSize = New System.Drawing.Size(334, 440)
        Me.Controls.Add(Me.ListGrid)
        Me.Controls.Add(Me.SelectButton)
        Me.Controls.Add(Me.DefinitionButton)
        Me.Controls.Add(Me.ListFileButton)
        Me.Controls.Add(Me.CloseButton)
        Me.KeyPreview = True
        Me.Name = "TableSelectDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "一覧選択画面"
        CType(Me.ListGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SelectButton As System.Windows.Forms.Button
    Friend WithEvents DefinitionButton As System.Windows.Forms.Button
    Friend WithEvents ListFileButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
