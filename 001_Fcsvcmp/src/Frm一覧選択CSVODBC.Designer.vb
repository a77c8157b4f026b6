<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm一覧選択CSVODBC
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.btn中止 = New System.Windows.Forms.Button()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.lblStatusBar = New System.Windows.Forms.Label()
        Me.btn確定 = New System.Windows.Forms.Button()
        Me.btn絞込 = New System.Windows.Forms.Button()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn中止
        '
        Me.btn中止.Location = New System.Drawing.Point(469, 264)
        Me.btn中止.Name = "btn中止"
        Me.btn中止.Size = New System.Drawing.Size(152, 25)
        Me.btn中止.TabIndex = 2045
        Me.btn中止.TabStop = False
        Me.btn中止.Text = "キャンセル"
        Me.btn中止.UseVisualStyleBackColor = True
        '
        'dgv
        '
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv.Location = New System.Drawing.Point(0, 0)
        Me.dgv.MultiSelect = False
        Me.dgv.Name = "dgv"
        Me.dgv.RowTemplate.Height = 21
        Me.dgv.Size = New System.Drawing.Size(623, 246)
        Me.dgv.TabIndex = 2046
        '
        'lblStatusBar
        '
        Me.lblStatusBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatusBar.Location = New System.Drawing.Point(12, 312)
        Me.lblStatusBar.Name = "lblStatusBar"
        Me.lblStatusBar.Size = New System.Drawing.Size(623, 16)
        Me.lblStatusBar.TabIndex = 2047
        Me.lblStatusBar.Text = "ddddddd"
        '
        'btn確定
        '
        Me.btn確定.Location = New System.Drawing.Point(12, 272)
        Me.btn確定.Name = "btn確定"
        Me.btn確定.Size = New System.Drawing.Size(152, 25)
        Me.btn確定.TabIndex = 2048
        Me.btn確定.TabStop = False
        Me.btn確定.Text = "確定"
        Me.btn確定.UseVisualStyleBackColor = True
        '
        'btn絞込
        '
        Me.btn絞込.Location = New System.Drawing.Point(184, 264)
        Me.btn絞込.Name = "btn絞込"
        Me.btn絞込.Size = New System.Drawing.Size(152, 25)
        Me.btn絞込.TabIndex = 2049
        Me.btn絞込.TabStop = False
        Me.btn絞込.UseVisualStyleBackColor = True
        '
        'Frm一覧選択CSV雛形
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 337)
        Me.Controls.Add(Me.btn絞込)
        Me.Controls.Add(Me.btn確定)
        Me.Controls.Add(Me.lblStatusBar)
        Me.Controls.Add(Me.dgv)
        Me.Controls.Add(Me.btn中止)
        Me.Name = "Frm一覧選択CSV雛形"
        Me.Text = "一覧選択画面"
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn中止 As System.Windows.Forms.Button
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents lblStatusBar As System.Windows.Forms.Label
    Friend WithEvents btn確定 As System.Windows.Forms.Button
    Friend WithEvents btn絞込 As System.Windows.Forms.Button
End Class
