<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConnectionSettingsDialog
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
        Me.HistoryLabel = New System.Windows.Forms.Label
        Me.HistoryList = New System.Windows.Forms.ListBox
        Me.OpenButton = New System.Windows.Forms.Button
        Me.NewButton = New System.Windows.Forms.Button
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'HistoryLabel
        '
        Me.HistoryLabel.Location = New System.Drawing.Point(12, 10)
        Me.HistoryLabel.Name = "lbl履歴"
        Me.HistoryLabel.Size = New System.Drawing.Size(300, 16)
        Me.HistoryLabel.TabIndex = 0
        Me.HistoryLabel.Text = "接続先の履歴（新しい順）"
        '
        'HistoryList
        '
        Me.HistoryList.Location = New System.Drawing.Point(12, 28)
        Me.HistoryList.Name = "lst履歴"
        Me.HistoryList.Size = New System.Drawing.Size(560, 220)
        Me.HistoryList.TabIndex = 1
        Me.HistoryList.HorizontalScrollbar = True
        Me.HistoryList.IntegralHeight = False
        '
        'OpenButton
        '
        Me.OpenButton.Location = New System.Drawing.Point(12, 260)
        Me.OpenButton.Name = "btn接続"
        Me.OpenButton.Size = New System.Drawing.Size(100, 28)
        Me.OpenButton.TabIndex = 2
        Me.OpenButton.Text = "接続"
        '
        'NewButton
        '
        Me.NewButton.Location = New System.Drawing.Point(118, 260)
        Me.NewButton.Name = "btn新規設定"
        Me.NewButton.Size = New System.Drawing.Size(100, 28)
        Me.NewButton.TabIndex = 3
        Me.NewButton.Text = "新規設定"
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(224, 260)
        Me.DeleteButton.Name = "btn削除"
        Me.DeleteButton.Size = New System.Drawing.Size(100, 28)
        Me.DeleteButton.TabIndex = 4
        Me.DeleteButton.Text = "削除"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(472, 260)
        Me.CloseButton.Name = "btnキャンセル"
        Me.CloseButton.Size = New System.Drawing.Size(100, 28)
        Me.CloseButton.TabIndex = 5
        Me.CloseButton.Text = "キャンセル"
        '
        'ConnectionSettingsDialog
        '
        Me.ClientSize = New System.Drawing.Size(584, 300)
        Me.Controls.Add(Me.HistoryLabel)
        Me.Controls.Add(Me.HistoryList)
        Me.Controls.Add(Me.OpenButton)
        Me.Controls.Add(Me.NewButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.CloseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConnectionSettingsDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "接続文字列設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HistoryLabel As System.Windows.Forms.Label
    Friend WithEvents HistoryList As System.Windows.Forms.ListBox
    Friend WithEvents OpenButton As System.Windows.Forms.Button
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
