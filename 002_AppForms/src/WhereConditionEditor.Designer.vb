<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WhereConditionEditor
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
        Me.NumberLabel = New System.Windows.Forms.Label
        Me.FieldLabel = New System.Windows.Forms.Label
        Me.FieldCombo = New System.Windows.Forms.ComboBox
        Me.OperatorLabel = New System.Windows.Forms.Label
        Me.OperatorCombo = New System.Windows.Forms.ComboBox
        Me.ValueLabel = New System.Windows.Forms.Label
        Me.ValueBox = New System.Windows.Forms.TextBox
        Me.InputCheck = New System.Windows.Forms.CheckBox
        Me.ParamNameLabel = New System.Windows.Forms.Label
        Me.ParamNameBox = New System.Windows.Forms.TextBox
        Me.ParamTypeLabel = New System.Windows.Forms.Label
        Me.ParamTypeBox = New System.Windows.Forms.TextBox
        Me.NoteLabel = New System.Windows.Forms.Label
        Me.OkButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'NumberLabel
        '
        Me.NumberLabel.Location = New System.Drawing.Point(12, 12)
        Me.NumberLabel.Name = "lbl条件番号"
        Me.NumberLabel.Size = New System.Drawing.Size(300, 16)
        Me.NumberLabel.TabIndex = 0
        Me.NumberLabel.Text = "抽出条件"
        '
        'FieldLabel
        '
        Me.FieldLabel.Location = New System.Drawing.Point(12, 40)
        Me.FieldLabel.Name = "lbl項目"
        Me.FieldLabel.Size = New System.Drawing.Size(90, 16)
        Me.FieldLabel.TabIndex = 1
        Me.FieldLabel.Text = "項目"
        '
        'FieldCombo
        '
        Me.FieldCombo.Location = New System.Drawing.Point(108, 37)
        Me.FieldCombo.Name = "cmb項目"
        Me.FieldCombo.Size = New System.Drawing.Size(300, 20)
        Me.FieldCombo.TabIndex = 2
        Me.FieldCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'OperatorLabel
        '
        Me.OperatorLabel.Location = New System.Drawing.Point(12, 68)
        Me.OperatorLabel.Name = "lbl演算子"
        Me.OperatorLabel.Size = New System.Drawing.Size(90, 16)
        Me.OperatorLabel.TabIndex = 3
        Me.OperatorLabel.Text = "演算子"
        '
        'OperatorCombo
        '
        Me.OperatorCombo.Location = New System.Drawing.Point(108, 65)
        Me.OperatorCombo.Name = "cmb演算子"
        Me.OperatorCombo.Size = New System.Drawing.Size(100, 20)
        Me.OperatorCombo.TabIndex = 4
        Me.OperatorCombo.Items.AddRange(New Object() {"=", "<>", ">", ">=", "<", "<=", "LIKE", "IN"})
        '
        'ValueLabel
        '
        Me.ValueLabel.Location = New System.Drawing.Point(12, 96)
        Me.ValueLabel.Name = "lbl値"
        Me.ValueLabel.Size = New System.Drawing.Size(90, 16)
        Me.ValueLabel.TabIndex = 5
        Me.ValueLabel.Text = "値"
        '
        'ValueBox
        '
        Me.ValueBox.Location = New System.Drawing.Point(108, 93)
        Me.ValueBox.Name = "txt値"
        Me.ValueBox.Size = New System.Drawing.Size(300, 19)
        Me.ValueBox.TabIndex = 6
        '
        'InputCheck
        '
        Me.InputCheck.Location = New System.Drawing.Point(108, 120)
        Me.InputCheck.Name = "chk実行時入力"
        Me.InputCheck.Size = New System.Drawing.Size(200, 20)
        Me.InputCheck.TabIndex = 7
        Me.InputCheck.Text = "実行時に入力する"
        '
        'ParamNameLabel
        '
        Me.ParamNameLabel.Location = New System.Drawing.Point(12, 148)
        Me.ParamNameLabel.Name = "lbl入力項目名"
        Me.ParamNameLabel.Size = New System.Drawing.Size(90, 16)
        Me.ParamNameLabel.TabIndex = 8
        Me.ParamNameLabel.Text = "入力項目名"
        '
        'ParamNameBox
        '
        Me.ParamNameBox.Location = New System.Drawing.Point(108, 145)
        Me.ParamNameBox.Name = "txt入力項目名"
        Me.ParamNameBox.Size = New System.Drawing.Size(300, 19)
        Me.ParamNameBox.TabIndex = 9
        '
        'ParamTypeLabel
        '
        Me.ParamTypeLabel.Location = New System.Drawing.Point(12, 174)
        Me.ParamTypeLabel.Name = "lbl説明"
        Me.ParamTypeLabel.Size = New System.Drawing.Size(90, 16)
        Me.ParamTypeLabel.TabIndex = 10
        Me.ParamTypeLabel.Text = "説明"
        '
        'ParamTypeBox
        '
        Me.ParamTypeBox.Location = New System.Drawing.Point(108, 171)
        Me.ParamTypeBox.Name = "txt説明"
        Me.ParamTypeBox.Size = New System.Drawing.Size(300, 19)
        Me.ParamTypeBox.TabIndex = 11
        '
        'NoteLabel
        '
        Me.NoteLabel.Location = New System.Drawing.Point(12, 198)
        Me.NoteLabel.Name = "lbl注意"
        Me.NoteLabel.Size = New System.Drawing.Size(400, 16)
        Me.NoteLabel.TabIndex = 12
        Me.NoteLabel.Text = ""
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(228, 218)
        Me.OkButton.Name = "btn確定"
        Me.OkButton.Size = New System.Drawing.Size(88, 26)
        Me.OkButton.TabIndex = 13
        Me.OkButton.Text = "確定"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(320, 218)
        Me.CloseButton.Name = "btnキャンセル"
        Me.CloseButton.Size = New System.Drawing.Size(88, 26)
        Me.CloseButton.TabIndex = 14
        Me.CloseButton.Text = "キャンセル"
        '
        'WhereConditionEditor
        '
        Me.ClientSize = New System.Drawing.Size(424, 250)
        Me.Controls.Add(Me.NumberLabel)
        Me.Controls.Add(Me.FieldLabel)
        Me.Controls.Add(Me.FieldCombo)
        Me.Controls.Add(Me.OperatorLabel)
        Me.Controls.Add(Me.OperatorCombo)
        Me.Controls.Add(Me.ValueLabel)
        Me.Controls.Add(Me.ValueBox)
        Me.Controls.Add(Me.InputCheck)
        Me.Controls.Add(Me.ParamNameLabel)
        Me.Controls.Add(Me.ParamNameBox)
        Me.Controls.Add(Me.ParamTypeLabel)
        Me.Controls.Add(Me.ParamTypeBox)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CloseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WhereConditionEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "抽出条件作成"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NumberLabel As System.Windows.Forms.Label
    Friend WithEvents FieldLabel As System.Windows.Forms.Label
    Friend WithEvents FieldCombo As System.Windows.Forms.ComboBox
    Friend WithEvents OperatorLabel As System.Windows.Forms.Label
    Friend WithEvents OperatorCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents ValueBox As System.Windows.Forms.TextBox
    Friend WithEvents InputCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ParamNameLabel As System.Windows.Forms.Label
    Friend WithEvents ParamNameBox As System.Windows.Forms.TextBox
    Friend WithEvents ParamTypeLabel As System.Windows.Forms.Label
    Friend WithEvents ParamTypeBox As System.Windows.Forms.TextBox
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
