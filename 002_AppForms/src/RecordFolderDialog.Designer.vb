<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecordFolderDialog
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
        Me.SettingLabel = New System.Windows.Forms.Label
        Me.SettingBox = New System.Windows.Forms.TextBox
        Me.FolderLabel = New System.Windows.Forms.Label
        Me.FolderBox = New System.Windows.Forms.TextBox
        Me.OpenFolderButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'SettingLabel
        '
        Me.SettingLabel.Location = New System.Drawing.Point(12, 15)
        Me.SettingLabel.Name = "lbl出力設定"
        Me.SettingLabel.Size = New System.Drawing.Size(150, 16)
        Me.SettingLabel.TabIndex = 0
        Me.SettingLabel.Text = "出力先設定"
        '
        'SettingBox
        '
        Me.SettingBox.Location = New System.Drawing.Point(12, 33)
        Me.SettingBox.Name = "txt出力設定"
        Me.SettingBox.Size = New System.Drawing.Size(460, 19)
        Me.SettingBox.TabIndex = 1
        Me.SettingBox.ReadOnly = True
        '
        'FolderLabel
        '
        Me.FolderLabel.Location = New System.Drawing.Point(12, 62)
        Me.FolderLabel.Name = "lblフォルダ"
        Me.FolderLabel.Size = New System.Drawing.Size(200, 16)
        Me.FolderLabel.TabIndex = 2
        Me.FolderLabel.Text = "CSV・XLS 出力先フォルダ"
        '
        'FolderBox
        '
        Me.FolderBox.Location = New System.Drawing.Point(12, 80)
        Me.FolderBox.Name = "txtフォルダ"
        Me.FolderBox.Size = New System.Drawing.Size(460, 19)
        Me.FolderBox.TabIndex = 3
        Me.FolderBox.ReadOnly = True
        '
        'OpenFolderButton
        '
        Me.OpenFolderButton.Location = New System.Drawing.Point(260, 112)
        Me.OpenFolderButton.Name = "btnフォルダを開く"
        Me.OpenFolderButton.Size = New System.Drawing.Size(104, 26)
        Me.OpenFolderButton.TabIndex = 4
        Me.OpenFolderButton.Text = "フォルダを開く"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(368, 112)
        Me.CloseButton.Name = "btn閉じる"
        Me.CloseButton.Size = New System.Drawing.Size(104, 26)
        Me.CloseButton.TabIndex = 5
        Me.CloseButton.Text = "閉じる"
        '
        'RecordFolderDialog
        '
        Me.ClientSize = New System.Drawing.Size(484, 150)
        Me.Controls.Add(Me.SettingLabel)
        Me.Controls.Add(Me.SettingBox)
        Me.Controls.Add(Me.FolderLabel)
        Me.Controls.Add(Me.FolderBox)
        Me.Controls.Add(Me.OpenFolderButton)
        Me.Controls.Add(Me.CloseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RecordFolderDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "情報"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SettingLabel As System.Windows.Forms.Label
    Friend WithEvents SettingBox As System.Windows.Forms.TextBox
    Friend WithEvents FolderLabel As System.Windows.Forms.Label
    Friend WithEvents FolderBox As System.Windows.Forms.TextBox
    Friend WithEvents OpenFolderButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
