<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAtGuridFilterB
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
        Me.Seltext = New System.Windows.Forms.TextBox()
        Me.ComSel = New System.Windows.Forms.ComboBox()
        Me.txtFCount = New System.Windows.Forms.TextBox()
        Me.btnAllClear = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtセル名 = New System.Windows.Forms.Label()
        Me.FilterGuridView = New System.Windows.Forms.DataGridView()
        Me.値 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.名称 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.件数 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn件数一覧出力 = New System.Windows.Forms.Button()
        Me.chk名称列表示 = New System.Windows.Forms.CheckBox()
        Me.btn件数一覧出力_項目のみ = New System.Windows.Forms.Button()
        CType(Me.FilterGuridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Seltext
        '
        Me.Seltext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Seltext.Location = New System.Drawing.Point(8, 373)
        Me.Seltext.MaximumSize = New System.Drawing.Size(1000, 19)
        Me.Seltext.Name = "Seltext"
        Me.Seltext.Size = New System.Drawing.Size(275, 19)
        Me.Seltext.TabIndex = 29
        Me.Seltext.TabStop = False
        '
        'ComSel
        '
        Me.ComSel.FormattingEnabled = True
        Me.ComSel.Items.AddRange(New Object() {"残す", "消す", "どれかを含む", "すべてを含む", "以上検索", "以下検索"})
        Me.ComSel.Location = New System.Drawing.Point(152, 32)
        Me.ComSel.Name = "ComSel"
        Me.ComSel.Size = New System.Drawing.Size(128, 20)
        Me.ComSel.TabIndex = 28
        '
        'txtFCount
        '
        Me.txtFCount.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtFCount.Location = New System.Drawing.Point(180, 8)
        Me.txtFCount.Name = "txtFCount"
        Me.txtFCount.ReadOnly = True
        Me.txtFCount.Size = New System.Drawing.Size(101, 19)
        Me.txtFCount.TabIndex = 22
        Me.txtFCount.TabStop = False
        Me.txtFCount.Text = "12345"
        Me.txtFCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnAllClear
        '
        Me.btnAllClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllClear.Location = New System.Drawing.Point(148, 56)
        Me.btnAllClear.Name = "btnAllClear"
        Me.btnAllClear.Size = New System.Drawing.Size(132, 24)
        Me.btnAllClear.TabIndex = 26
        Me.btnAllClear.TabStop = False
        Me.btnAllClear.Text = "全て戻す"
        Me.btnAllClear.UseVisualStyleBackColor = True
        '
        'btnPrev
        '
        Me.btnPrev.Location = New System.Drawing.Point(8, 56)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(132, 24)
        Me.btnPrev.TabIndex = 25
        Me.btnPrev.TabStop = False
        Me.btnPrev.Text = "前に戻す"
        Me.btnPrev.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(148, 348)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(132, 24)
        Me.btnCancel.TabIndex = 24
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(8, 348)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(132, 24)
        Me.btnOK.TabIndex = 23
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtセル名
        '
        Me.txtセル名.AutoSize = True
        Me.txtセル名.Location = New System.Drawing.Point(12, 8)
        Me.txtセル名.MinimumSize = New System.Drawing.Size(120, 14)
        Me.txtセル名.Name = "txtセル名"
        Me.txtセル名.Size = New System.Drawing.Size(120, 14)
        Me.txtセル名.TabIndex = 21
        '
        'FilterGuridView
        '
        Me.FilterGuridView.AllowUserToAddRows = False
        Me.FilterGuridView.AllowUserToDeleteRows = False
        Me.FilterGuridView.AllowUserToResizeColumns = False
        Me.FilterGuridView.AllowUserToResizeRows = False
        Me.FilterGuridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterGuridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FilterGuridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.値, Me.名称, Me.件数})
        Me.FilterGuridView.Location = New System.Drawing.Point(8, 84)
        Me.FilterGuridView.Name = "FilterGuridView"
        Me.FilterGuridView.ReadOnly = True
        Me.FilterGuridView.RowHeadersVisible = False
        Me.FilterGuridView.RowTemplate.Height = 21
        Me.FilterGuridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FilterGuridView.Size = New System.Drawing.Size(271, 261)
        Me.FilterGuridView.TabIndex = 27
        '
        '値
        '
        Me.値.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.値.FillWeight = 873.1472!
        Me.値.HeaderText = "絞込値"
        Me.値.Name = "値"
        Me.値.ReadOnly = True
        Me.値.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        '名称
        '
        Me.名称.HeaderText = "名称"
        Me.名称.Name = "名称"
        Me.名称.ReadOnly = True
        '
        '件数
        '
        Me.件数.HeaderText = "数"
        Me.件数.Name = "件数"
        Me.件数.ReadOnly = True
        Me.件数.Width = 36
        '
        'btn件数一覧出力
        '
        Me.btn件数一覧出力.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn件数一覧出力.Location = New System.Drawing.Point(28, 32)
        Me.btn件数一覧出力.Margin = New System.Windows.Forms.Padding(0)
        Me.btn件数一覧出力.Name = "btn件数一覧出力"
        Me.btn件数一覧出力.Size = New System.Drawing.Size(20, 16)
        Me.btn件数一覧出力.TabIndex = 30
        Me.btn件数一覧出力.TabStop = False
        Me.btn件数一覧出力.Text = "A"
        Me.btn件数一覧出力.UseVisualStyleBackColor = True
        '
        'chk名称列表示
        '
        Me.chk名称列表示.AutoSize = True
        Me.chk名称列表示.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk名称列表示.Location = New System.Drawing.Point(64, 36)
        Me.chk名称列表示.Name = "chk名称列表示"
        Me.chk名称列表示.Size = New System.Drawing.Size(79, 15)
        Me.chk名称列表示.TabIndex = 31
        Me.chk名称列表示.Text = "名称列表示"
        Me.chk名称列表示.UseVisualStyleBackColor = True
        '
        'btn件数一覧出力_項目のみ
        '
        Me.btn件数一覧出力_項目のみ.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn件数一覧出力_項目のみ.Location = New System.Drawing.Point(8, 32)
        Me.btn件数一覧出力_項目のみ.Margin = New System.Windows.Forms.Padding(0)
        Me.btn件数一覧出力_項目のみ.Name = "btn件数一覧出力_項目のみ"
        Me.btn件数一覧出力_項目のみ.Size = New System.Drawing.Size(20, 16)
        Me.btn件数一覧出力_項目のみ.TabIndex = 32
        Me.btn件数一覧出力_項目のみ.TabStop = False
        Me.btn件数一覧出力_項目のみ.Text = "V"
        Me.btn件数一覧出力_項目のみ.UseVisualStyleBackColor = True
        '
        'FrmAtGuridFilterB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(285, 395)
        Me.Controls.Add(Me.btn件数一覧出力_項目のみ)
        Me.Controls.Add(Me.chk名称列表示)
        Me.Controls.Add(Me.btn件数一覧出力)
        Me.Controls.Add(Me.Seltext)
        Me.Controls.Add(Me.ComSel)
        Me.Controls.Add(Me.txtFCount)
        Me.Controls.Add(Me.btnAllClear)
        Me.Controls.Add(Me.btnPrev)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtセル名)
        Me.Controls.Add(Me.FilterGuridView)
        Me.Name = "FrmAtGuridFilterB"
        Me.Text = "絞り込み"
        CType(Me.FilterGuridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Seltext As System.Windows.Forms.TextBox
    Friend WithEvents ComSel As System.Windows.Forms.ComboBox
    Friend WithEvents txtFCount As System.Windows.Forms.TextBox
    Friend WithEvents btnAllClear As System.Windows.Forms.Button
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtセル名 As System.Windows.Forms.Label
    Friend WithEvents FilterGuridView As System.Windows.Forms.DataGridView
    Friend WithEvents btn件数一覧出力 As System.Windows.Forms.Button
    Friend WithEvents 値 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 名称 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 件数 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chk名称列表示 As System.Windows.Forms.CheckBox
    Friend WithEvents btn件数一覧出力_項目のみ As System.Windows.Forms.Button
End Class
