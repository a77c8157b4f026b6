<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccessDialog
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
        Me.FileLabel = New System.Windows.Forms.Label
        Me.FileBox = New System.Windows.Forms.TextBox
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.PasswordLabel = New System.Windows.Forms.Label
        Me.PasswordBox = New System.Windows.Forms.TextBox
        Me.CompactButton = New System.Windows.Forms.Button
        Me.CreateButton = New System.Windows.Forms.Button
        Me.VersionButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'FileLabel
        '
        Me.FileLabel.Location = New System.Drawing.Point(12, 15)
        Me.FileLabel.Name = "lblファイル"
        Me.FileLabel.Size = New System.Drawing.Size(300, 16)
        Me.FileLabel.TabIndex = 0
        Me.FileLabel.Text = "Access ファイル（ドラッグドロップ可）"
        '
        'FileBox
        '
        Me.FileBox.Location = New System.Drawing.Point(12, 33)
        Me.FileBox.Name = "txtファイル"
        Me.FileBox.Size = New System.Drawing.Size(390, 19)
        Me.FileBox.TabIndex = 1
        Me.FileBox.AllowDrop = True
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(408, 31)
        Me.BrowseButton.Name = "btn参照"
        Me.BrowseButton.Size = New System.Drawing.Size(64, 23)
        Me.BrowseButton.TabIndex = 2
        Me.BrowseButton.Text = "参照"
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Location = New System.Drawing.Point(12, 64)
        Me.PasswordLabel.Name = "lblパスワード"
        Me.PasswordLabel.Size = New System.Drawing.Size(100, 16)
        Me.PasswordLabel.TabIndex = 3
        Me.PasswordLabel.Text = "パスワード"
        '
        'PasswordBox
        '
        Me.PasswordBox.Location = New System.Drawing.Point(12, 82)
        Me.PasswordBox.Name = "txtパスワード"
        Me.PasswordBox.Size = New System.Drawing.Size(200, 19)
        Me.PasswordBox.TabIndex = 4
        Me.PasswordBox.UseSystemPasswordChar = True
        '
        'CompactButton
        '
        Me.CompactButton.Location = New System.Drawing.Point(12, 118)
        Me.CompactButton.Name = "btn最適化"
        Me.CompactButton.Size = New System.Drawing.Size(110, 26)
        Me.CompactButton.TabIndex = 5
        Me.CompactButton.Text = "最適化"
        '
        'CreateButton
        '
        Me.CreateButton.Location = New System.Drawing.Point(128, 118)
        Me.CreateButton.Name = "btn新規作成"
        Me.CreateButton.Size = New System.Drawing.Size(110, 26)
        Me.CreateButton.TabIndex = 6
        Me.CreateButton.Text = "新規作成"
        '
        'VersionButton
        '
        Me.VersionButton.Location = New System.Drawing.Point(244, 118)
        Me.VersionButton.Name = "btnバージョン"
        Me.VersionButton.Size = New System.Drawing.Size(110, 26)
        Me.VersionButton.TabIndex = 7
        Me.VersionButton.Text = "バージョン確認"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(362, 118)
        Me.CloseButton.Name = "btn閉じる"
        Me.CloseButton.Size = New System.Drawing.Size(110, 26)
        Me.CloseButton.TabIndex = 8
        Me.CloseButton.Text = "閉じる"
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(12, 158)
        Me.StatusLabel.Name = "lblStatusBar"
        Me.StatusLabel.Size = New System.Drawing.Size(460, 20)
        Me.StatusLabel.TabIndex = 9
        Me.StatusLabel.Text = ""
        '
        'AccessDialog
        '
        Me.ClientSize = New System.Drawing.Size(484, 190)
        Me.Controls.Add(Me.FileLabel)
        Me.Controls.Add(Me.FileBox)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.PasswordBox)
        Me.Controls.Add(Me.CompactButton)
        Me.Controls.Add(Me.CreateButton)
        Me.Controls.Add(Me.VersionButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AccessDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Access 関連"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FileLabel As System.Windows.Forms.Label
    Friend WithEvents FileBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents CompactButton As System.Windows.Forms.Button
    Friend WithEvents CreateButton As System.Windows.Forms.Button
    Friend WithEvents VersionButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
End Class
