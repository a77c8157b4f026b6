<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SqlEditorDialog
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
        Me.ContentBox = New System.Windows.Forms.TextBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.RunButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ContentBox
        '
        Me.ContentBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContentBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ContentBox.Location = New System.Drawing.Point(3, 3)
        Me.ContentBox.MaxLength = 0
        Me.ContentBox.Multiline = True
        Me.ContentBox.Name = "txt内容"
        Me.ContentBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ContentBox.Size = New System.Drawing.Size(378, 220)
        Me.ContentBox.TabIndex = 0
        Me.ContentBox.WordWrap = False
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(107, 230)
        Me.OkButton.Name = "btn確定"
        Me.OkButton.Size = New System.Drawing.Size(88, 26)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "確定"
        '
        'RunButton
        '
        Me.RunButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RunButton.Location = New System.Drawing.Point(200, 230)
        Me.RunButton.Name = "btn確定実行"
        Me.RunButton.Size = New System.Drawing.Size(88, 26)
        Me.RunButton.TabIndex = 2
        Me.RunButton.Text = "確定・実行"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(293, 230)
        Me.CloseButton.Name = "btn閉じる"
        Me.CloseButton.Size = New System.Drawing.Size(88, 26)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "閉じる"
        '
        'SqlEditorDialog
        '
        Me.ClientSize = New System.Drawing.Size(384, 261)
        Me.Controls.Add(Me.ContentBox)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.RunButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Name = "SqlEditorDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SQL"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContentBox As System.Windows.Forms.TextBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents RunButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
