<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MasterEditForm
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
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.MainMenu = New System.Windows.Forms.MenuStrip
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyRowMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InsertRowMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OverwriteRowMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteRowMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InsertBlankRowMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AppendBlankRowMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PlaceholderMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CodeCheckMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnキャンセル = New System.Windows.Forms.Button
        Me.MainGrid = New System.Windows.Forms.DataGridView
        Me.DataTypeCheckMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TableLabel = New System.Windows.Forms.Label
        Me.UsagePurposeTextBox = New System.Windows.Forms.TextBox
        Me.UsagePurposeLabel = New System.Windows.Forms.Label
        Me.SaveButton = New System.Windows.Forms.Button
        Me.LoadButton = New System.Windows.Forms.Button
        Me.MainMenu.SuspendLayout()
        CType(Me.MainGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusLabel
        '
        Me.StatusLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.Blue
        Me.StatusLabel.Location = New System.Drawing.Point(4, 440)
        Me.StatusLabel.Name = "lblStatusBar"
        Me.StatusLabel.Size = New System.Drawing.Size(592, 21)
        Me.StatusLabel.TabIndex = 2045
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MainMenu
        '
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveMenuItem, Me.LoadMenuItem, Me.EditMenuItem, Me.PlaceholderMenuItem, Me.CodeCheckMenuItem})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MenuStrip"
        Me.MainMenu.Size = New System.Drawing.Size(886, 26)
        Me.MainMenu.TabIndex = 2046
        Me.MainMenu.Text = "MenuStrip1"
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = "ToolStripMenu保存"
        Me.SaveMenuItem.Size = New System.Drawing.Size(44, 22)
        Me.SaveMenuItem.Text = "保存"
        '
        'LoadMenuItem
        '
        Me.LoadMenuItem.Name = "ToolStripMenu読込"
        Me.LoadMenuItem.Size = New System.Drawing.Size(44, 22)
        Me.LoadMenuItem.Text = "読込"
        '
        'EditMenuItem
        '
        Me.EditMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyRowMenuItem, Me.InsertRowMenuItem, Me.OverwriteRowMenuItem, Me.DeleteRowMenuItem, Me.InsertBlankRowMenuItem, Me.AppendBlankRowMenuItem})
        Me.EditMenuItem.Name = "ToolStripMenu編集"
        Me.EditMenuItem.Size = New System.Drawing.Size(44, 22)
        Me.EditMenuItem.Text = "編集"
        '
        'CopyRowMenuItem
        '
        Me.CopyRowMenuItem.Name = "ToolStripMenu行コピー"
        Me.CopyRowMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.CopyRowMenuItem.Text = "行コピー"
        '
        'InsertRowMenuItem
        '
        Me.InsertRowMenuItem.Name = "ToolStripMenu行挿入"
        Me.InsertRowMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.InsertRowMenuItem.Text = "行挿入"
        '
        'OverwriteRowMenuItem
        '
        Me.OverwriteRowMenuItem.Name = "ToolStripMenu行上書"
        Me.OverwriteRowMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.OverwriteRowMenuItem.Text = "行上書"
        '
        'DeleteRowMenuItem
        '
        Me.DeleteRowMenuItem.Name = "ToolStripMenu行削除"
        Me.DeleteRowMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.DeleteRowMenuItem.Text = "行削除"
        '
        'InsertBlankRowMenuItem
        '
        Me.InsertBlankRowMenuItem.Name = "ToolStripMenu空行挿入"
        Me.InsertBlankRowMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.InsertBlankRowMenuItem.Text = "空行挿入"
        '
        'AppendBlankRowMenuItem
        '
        Me.AppendBlankRowMenuItem.Name = "ToolStripMenu末尾空行挿入"
        Me.AppendBlankRowMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.AppendBlankRowMenuItem.Text = "末尾空行挿入"
        '
        'PlaceholderMenuItem
        '
        Me.PlaceholderMenuItem.ForeColor = System.Drawing.Color.Silver
        Me.PlaceholderMenuItem.Name = "ToolStripMenuItem1"
        Me.PlaceholderMenuItem.Size = New System.Drawing.Size(68, 22)
        Me.PlaceholderMenuItem.Text = " .        . "
        '
        'CodeCheckMenuItem
        '
        Me.CodeCheckMenuItem.ForeColor = System.Drawing.Color.Gray
        Me.CodeCheckMenuItem.Name = "ToolStripMenuCodeチェック"
        Me.CodeCheckMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.CodeCheckMenuItem.Text = "ToolStripMenuItem1"
        '
        'btnキャンセル
        '
        Me.btnキャンセル.CausesValidation = False
        Me.btnキャンセル.Location = New System.Drawing.Point(796, 440)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(84, 24)
        Me.btnキャンセル.TabIndex = 2049
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'MainGrid
        '
        Me.MainGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MainGrid.Location = New System.Drawing.Point(312, 176)
        Me.MainGrid.Name = "dgv_main"
        Me.MainGrid.RowTemplate.Height = 21
        Me.MainGrid.Size = New System.Drawing.Size(267, 147)
        Me.MainGrid.TabIndex = 2052
        '
        'DataTypeCheckMenuItem
        '
        Me.DataTypeCheckMenuItem.Name = "ToolStripMenuデータ型判定"
        Me.DataTypeCheckMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DataTypeCheckMenuItem.Text = "データ型判定"
        '
        'TableLabel
        '
        Me.TableLabel.AutoSize = True
        Me.TableLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TableLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TableLabel.Location = New System.Drawing.Point(4, 36)
        Me.TableLabel.Name = "Label2"
        Me.TableLabel.Size = New System.Drawing.Size(77, 12)
        Me.TableLabel.TabIndex = 2054
        Me.TableLabel.Text = "テーブル選択"
        '
        'UsagePurposeTextBox
        '
        Me.UsagePurposeTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UsagePurposeTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UsagePurposeTextBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.UsagePurposeTextBox.Location = New System.Drawing.Point(84, 32)
        Me.UsagePurposeTextBox.Name = "txt使用目的"
        Me.UsagePurposeTextBox.Size = New System.Drawing.Size(84, 22)
        Me.UsagePurposeTextBox.TabIndex = 2053
        Me.UsagePurposeTextBox.Text = "123"
        '
        'UsagePurposeLabel
        '
        Me.UsagePurposeLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UsagePurposeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UsagePurposeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UsagePurposeLabel.Location = New System.Drawing.Point(176, 32)
        Me.UsagePurposeLabel.Name = "lbl使用目的"
        Me.UsagePurposeLabel.Size = New System.Drawing.Size(648, 20)
        Me.UsagePurposeLabel.TabIndex = 2055
        Me.UsagePurposeLabel.Text = "テーブル選択"
        Me.UsagePurposeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SaveButton
        '
        Me.SaveButton.CausesValidation = False
        Me.SaveButton.Location = New System.Drawing.Point(624, 440)
        Me.SaveButton.Name = "btn保存"
        Me.SaveButton.Size = New System.Drawing.Size(84, 24)
        Me.SaveButton.TabIndex = 2056
        Me.SaveButton.Text = "保存"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'LoadButton
        '
        Me.LoadButton.CausesValidation = False
        Me.LoadButton.Location = New System.Drawing.Point(712, 440)
        Me.LoadButton.Name = "btn読込"
        Me.LoadButton.Size = New System.Drawing.Size(84, 24)
        Me.LoadButton.TabIndex = 2057
        Me.LoadButton.Text = "読込"
        Me.LoadButton.UseVisualStyleBackColor = True
        '
        'MasterEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(886, 464)
        Me.Controls.Add(Me.LoadButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.UsagePurposeLabel)
        Me.Controls.Add(Me.TableLabel)
        Me.Controls.Add(Me.UsagePurposeTextBox)
        Me.Controls.Add(Me.MainGrid)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.MainMenu)
        Me.MainMenuStrip = Me.MainMenu
        Me.Name = "Frm汎用微小テーブル編集ST902"
        Me.Text = "Form1"
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        CType(Me.MainGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents MainGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyRowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertRowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OverwriteRowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteRowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertBlankRowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AppendBlankRowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataTypeCheckMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLabel As System.Windows.Forms.Label
    Friend WithEvents UsagePurposeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UsagePurposeLabel As System.Windows.Forms.Label
    Friend WithEvents CodeCheckMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlaceholderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents LoadButton As System.Windows.Forms.Button

End Class
