<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_パスワード
    Inherits System.Windows.Forms.Form

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.btn実行 = New System.Windows.Forms.Button()
        Me.txtAppPssWard = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Lbl説明1 = New System.Windows.Forms.Label()
        Me.Lbl説明2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnキャンセル
        '
        Me.btnキャンセル.Location = New System.Drawing.Point(216, 76)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(68, 20)
        Me.btnキャンセル.TabIndex = 2057
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'btn実行
        '
        Me.btn実行.Location = New System.Drawing.Point(8, 76)
        Me.btn実行.Name = "btn実行"
        Me.btn実行.Size = New System.Drawing.Size(208, 20)
        Me.btn実行.TabIndex = 2058
        Me.btn実行.Text = "ＯＫ"
        Me.btn実行.UseVisualStyleBackColor = True
        '
        'txtAppPssWard
        '
        Me.txtAppPssWard.AllowDrop = True
        Me.txtAppPssWard.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAppPssWard.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtAppPssWard.Location = New System.Drawing.Point(92, 48)
        Me.txtAppPssWard.Name = "txtAppPssWard"
        Me.txtAppPssWard.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAppPssWard.Size = New System.Drawing.Size(196, 20)
        Me.txtAppPssWard.TabIndex = 2055
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(8, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 2060
        Me.Label1.Text = "パスワード"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl説明1
        '
        Me.Lbl説明1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl説明1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl説明1.Location = New System.Drawing.Point(8, 0)
        Me.Lbl説明1.Name = "Lbl説明1"
        Me.Lbl説明1.Size = New System.Drawing.Size(280, 21)
        Me.Lbl説明1.TabIndex = 2061
        Me.Lbl説明1.Text = "パスワード"
        Me.Lbl説明1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl説明2
        '
        Me.Lbl説明2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl説明2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl説明2.Location = New System.Drawing.Point(8, 24)
        Me.Lbl説明2.Name = "Lbl説明2"
        Me.Lbl説明2.Size = New System.Drawing.Size(280, 21)
        Me.Lbl説明2.TabIndex = 2062
        Me.Lbl説明2.Text = "パスワード"
        Me.Lbl説明2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Frm_パスワード
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 101)
        Me.Controls.Add(Me.Lbl説明2)
        Me.Controls.Add(Me.Lbl説明1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.btn実行)
        Me.Controls.Add(Me.txtAppPssWard)
        Me.Name = "Frm_パスワード"
        Me.Text = "Form2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents btn実行 As System.Windows.Forms.Button
    Friend WithEvents txtAppPssWard As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Lbl説明1 As System.Windows.Forms.Label
    Friend WithEvents Lbl説明2 As System.Windows.Forms.Label
End Class
