<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextDialog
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
        Me.TextBox = New System.Windows.Forms.TextBox
        Me.ListBox = New System.Windows.Forms.ListBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'TextBox
        '
        Me.TextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox.Location = New System.Drawing.Point(3, 3)
        Me.TextBox.Multiline = True
        Me.TextBox.Name = "txt内容"
        Me.TextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox.Size = New System.Drawing.Size(378, 220)
        Me.TextBox.TabIndex = 0
        Me.TextBox.WordWrap = False
        '
        'ListBox
        '
        Me.ListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox.HorizontalScrollbar = True
        Me.ListBox.IntegralHeight = False
        Me.ListBox.Location = New System.Drawing.Point(3, 3)
        Me.ListBox.Name = "lst内容"
        Me.ListBox.Size = New System.Drawing.Size(378, 220)
        Me.ListBox.TabIndex = 1
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(200, 230)
        Me.OkButton.Name = "btnOK"
        Me.OkButton.Size = New System.Drawing.Size(88, 26)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "ＯＫ"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(293, 230)
        Me.CloseButton.Name = "btnキャンセル"
        Me.CloseButton.Size = New System.Drawing.Size(88, 26)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "キャンセル"
        '
        'TextDialog
        '
        Me.ClientSize = New System.Drawing.Size(384, 261)
        Me.Controls.Add(Me.TextBox)
        Me.Controls.Add(Me.ListBox)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CloseButton)
        Me.KeyPreview = True
        Me.Name = "TextDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "テキスト表示"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ListBox As System.Windows.Forms.ListBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
