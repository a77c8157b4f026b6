<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AgentForm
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
        Me.DbLabel = New System.Windows.Forms.Label
        Me.DbCombo = New System.Windows.Forms.ComboBox
        Me.OpenImportButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'DbLabel
        '
        Me.DbLabel.Location = New System.Drawing.Point(12, 18)
        Me.DbLabel.Name = "lbl取込先DB"
        Me.DbLabel.Size = New System.Drawing.Size(110, 16)
        Me.DbLabel.TabIndex = 0
        Me.DbLabel.Text = "取込先ＤＢ番号"
        '
        'DbCombo
        '
        Me.DbCombo.Location = New System.Drawing.Point(128, 15)
        Me.DbCombo.Name = "cmb取込先DB"
        Me.DbCombo.Size = New System.Drawing.Size(60, 20)
        Me.DbCombo.TabIndex = 1
        Me.DbCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DbCombo.Items.AddRange(New Object() {"6", "7", "M", "W"})
        '
        'OpenImportButton
        '
        Me.OpenImportButton.Location = New System.Drawing.Point(12, 70)
        Me.OpenImportButton.Name = "btn取込画面"
        Me.OpenImportButton.Size = New System.Drawing.Size(144, 28)
        Me.OpenImportButton.TabIndex = 2
        Me.OpenImportButton.Text = "取込画面を開く"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(168, 70)
        Me.CloseButton.Name = "btn閉じる"
        Me.CloseButton.Size = New System.Drawing.Size(144, 28)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "閉じる"
        '
        'AgentForm
        '
        Me.ClientSize = New System.Drawing.Size(324, 120)
        Me.Controls.Add(Me.DbLabel)
        Me.Controls.Add(Me.DbCombo)
        Me.Controls.Add(Me.OpenImportButton)
        Me.Controls.Add(Me.CloseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AgentForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "エクセル DB取込"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DbLabel As System.Windows.Forms.Label
    Friend WithEvents DbCombo As System.Windows.Forms.ComboBox
    Friend WithEvents OpenImportButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
