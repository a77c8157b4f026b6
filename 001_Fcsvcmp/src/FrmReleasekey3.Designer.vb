<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReleasekey3
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblOKMessage = New System.Windows.Forms.Label()
        Me.lblインストール日 = New System.Windows.Forms.Label()
        Me.lbl登録者名 = New System.Windows.Forms.Label()
        Me.lblMsg01 = New System.Windows.Forms.Label()
        Me.lblMsg02 = New System.Windows.Forms.Label()
        Me.Label氏名 = New System.Windows.Forms.Label()
        Me.Label解除 = New System.Windows.Forms.Label()
        Me.txt氏名 = New System.Windows.Forms.TextBox()
        Me.txt解除 = New System.Windows.Forms.TextBox()
        Me.btn登録 = New System.Windows.Forms.Button()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Dim y As Integer = 8
        For Each lbl As System.Windows.Forms.Label In New System.Windows.Forms.Label() {Me.lblOKMessage, Me.lblインストール日, Me.lbl登録者名, Me.lblMsg01, Me.lblMsg02}
            lbl.Location = New System.Drawing.Point(8, y)
            lbl.Size = New System.Drawing.Size(380, 18)
            y += 20
        Next
        Me.lblOKMessage.ForeColor = System.Drawing.Color.FromArgb(192, 64, 0)
        Me.Label氏名.Location = New System.Drawing.Point(8, 116)
        Me.Label氏名.Size = New System.Drawing.Size(70, 18)
        Me.Label氏名.Text = "氏名"
        Me.txt氏名.Location = New System.Drawing.Point(84, 112)
        Me.txt氏名.Name = "txt氏名"
        Me.txt氏名.Size = New System.Drawing.Size(300, 20)
        Me.Label解除.Location = New System.Drawing.Point(8, 142)
        Me.Label解除.Size = New System.Drawing.Size(70, 18)
        Me.Label解除.Text = "解除キー"
        Me.txt解除.Location = New System.Drawing.Point(84, 138)
        Me.txt解除.Name = "txt解除"
        Me.txt解除.Size = New System.Drawing.Size(300, 20)
        Me.btn登録.Location = New System.Drawing.Point(84, 170)
        Me.btn登録.Name = "btn登録"
        Me.btn登録.Size = New System.Drawing.Size(200, 24)
        Me.btn登録.Text = "登録"
        Me.btnキャンセル.Location = New System.Drawing.Point(290, 170)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(94, 24)
        Me.btnキャンセル.Text = "キャンセル"
        Me.AcceptButton = Me.btn登録
        Me.CancelButton = Me.btnキャンセル
        Me.ClientSize = New System.Drawing.Size(396, 204)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblOKMessage, Me.lblインストール日, Me.lbl登録者名, Me.lblMsg01, Me.lblMsg02, Me.Label氏名, Me.txt氏名, Me.Label解除, Me.txt解除, Me.btn登録, Me.btnキャンセル})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmReleasekey3"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblOKMessage As System.Windows.Forms.Label
    Friend WithEvents lblインストール日 As System.Windows.Forms.Label
    Friend WithEvents lbl登録者名 As System.Windows.Forms.Label
    Friend WithEvents lblMsg01 As System.Windows.Forms.Label
    Friend WithEvents lblMsg02 As System.Windows.Forms.Label
    Friend WithEvents Label氏名 As System.Windows.Forms.Label
    Friend WithEvents Label解除 As System.Windows.Forms.Label
    Friend WithEvents txt氏名 As System.Windows.Forms.TextBox
    Friend WithEvents txt解除 As System.Windows.Forms.TextBox
    Friend WithEvents btn登録 As System.Windows.Forms.Button
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
End Class
