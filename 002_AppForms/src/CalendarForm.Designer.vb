<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalendarForm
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
        Me.FirstMonthGrid = New System.Windows.Forms.DataGridView()
        Me.Grid1MondayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid1TuesdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid1WednesdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid1ThursdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid1FridayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid1SaturdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid1SundayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SecondMonthGrid = New System.Windows.Forms.DataGridView()
        Me.Grid2MondayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid2TuesdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid2WednesdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid2ThursdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid2FridayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid2SaturdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid2SundayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ThirdMonthGrid = New System.Windows.Forms.DataGridView()
        Me.Grid3MondayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid3TuesdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid3WednesdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid3ThursdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid3FridayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid3SaturdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grid3SundayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FirstMonthLabel = New System.Windows.Forms.Label()
        Me.PreviousButton = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.SecondMonthLabel = New System.Windows.Forms.Label()
        Me.ThirdMonthLabel = New System.Windows.Forms.Label()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.SelectedDateBox = New System.Windows.Forms.MaskedTextBox()
        CType(Me.FirstMonthGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecondMonthGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThirdMonthGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FirstMonthGrid
        '
        Me.FirstMonthGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FirstMonthGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Grid1MondayColumn, Me.Grid1TuesdayColumn, Me.Grid1WednesdayColumn, Me.Grid1ThursdayColumn, Me.Grid1FridayColumn, Me.Grid1SaturdayColumn, Me.Grid1SundayColumn})
        Me.FirstMonthGrid.Location = New System.Drawing.Point(4, 32)
        Me.FirstMonthGrid.Name = "DGVMonthCalendar01"
        Me.FirstMonthGrid.RowTemplate.Height = 21
        Me.FirstMonthGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FirstMonthGrid.Size = New System.Drawing.Size(143, 147)
        Me.FirstMonthGrid.TabIndex = 0
        '
        'Grid1MondayColumn
        '
        Me.Grid1MondayColumn.HeaderText = "月"
        Me.Grid1MondayColumn.Name = "Column1"
        '
        'Grid1TuesdayColumn
        '
        Me.Grid1TuesdayColumn.HeaderText = "火"
        Me.Grid1TuesdayColumn.Name = "Column2"
        '
        'Grid1WednesdayColumn
        '
        Me.Grid1WednesdayColumn.HeaderText = "水"
        Me.Grid1WednesdayColumn.Name = "Column3"
        '
        'Grid1ThursdayColumn
        '
        Me.Grid1ThursdayColumn.HeaderText = "木"
        Me.Grid1ThursdayColumn.Name = "Column4"
        '
        'Grid1FridayColumn
        '
        Me.Grid1FridayColumn.HeaderText = "金"
        Me.Grid1FridayColumn.Name = "Column5"
        '
        'Grid1SaturdayColumn
        '
        Me.Grid1SaturdayColumn.HeaderText = "土"
        Me.Grid1SaturdayColumn.Name = "Column6"
        '
        'Grid1SundayColumn
        '
        Me.Grid1SundayColumn.HeaderText = "日"
        Me.Grid1SundayColumn.Name = "Column7"
        '
        'SecondMonthGrid
        '
        Me.SecondMonthGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SecondMonthGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Grid2MondayColumn, Me.Grid2TuesdayColumn, Me.Grid2WednesdayColumn, Me.Grid2ThursdayColumn, Me.Grid2FridayColumn, Me.Grid2SaturdayColumn, Me.Grid2SundayColumn})
        Me.SecondMonthGrid.Location = New System.Drawing.Point(148, 32)
        Me.SecondMonthGrid.Name = "DGVMonthCalendar02"
        Me.SecondMonthGrid.RowTemplate.Height = 21
        Me.SecondMonthGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SecondMonthGrid.Size = New System.Drawing.Size(143, 147)
        Me.SecondMonthGrid.TabIndex = 1
        '
        'Grid2MondayColumn
        '
        Me.Grid2MondayColumn.HeaderText = "月"
        Me.Grid2MondayColumn.Name = "DataGridViewTextBoxColumn1"
        '
        'Grid2TuesdayColumn
        '
        Me.Grid2TuesdayColumn.HeaderText = "火"
        Me.Grid2TuesdayColumn.Name = "DataGridViewTextBoxColumn2"
        '
        'Grid2WednesdayColumn
        '
        Me.Grid2WednesdayColumn.HeaderText = "水"
        Me.Grid2WednesdayColumn.Name = "DataGridViewTextBoxColumn3"
        '
        'Grid2ThursdayColumn
        '
        Me.Grid2ThursdayColumn.HeaderText = "木"
        Me.Grid2ThursdayColumn.Name = "DataGridViewTextBoxColumn4"
        '
        'Grid2FridayColumn
        '
        Me.Grid2FridayColumn.HeaderText = "金"
        Me.Grid2FridayColumn.Name = "DataGridViewTextBoxColumn5"
        '
        'Grid2SaturdayColumn
        '
        Me.Grid2SaturdayColumn.HeaderText = "土"
        Me.Grid2SaturdayColumn.Name = "DataGridViewTextBoxColumn6"
        '
        'Grid2SundayColumn
        '
        Me.Grid2SundayColumn.HeaderText = "日"
        Me.Grid2SundayColumn.Name = "DataGridViewTextBoxColumn7"
        '
        'ThirdMonthGrid
        '
        Me.ThirdMonthGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ThirdMonthGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Grid3MondayColumn, Me.Grid3TuesdayColumn, Me.Grid3WednesdayColumn, Me.Grid3ThursdayColumn, Me.Grid3FridayColumn, Me.Grid3SaturdayColumn, Me.Grid3SundayColumn})
        Me.ThirdMonthGrid.Location = New System.Drawing.Point(292, 32)
        Me.ThirdMonthGrid.Name = "DGVMonthCalendar03"
        Me.ThirdMonthGrid.RowTemplate.Height = 21
        Me.ThirdMonthGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.ThirdMonthGrid.Size = New System.Drawing.Size(143, 147)
        Me.ThirdMonthGrid.TabIndex = 2
        '
        'Grid3MondayColumn
        '
        Me.Grid3MondayColumn.HeaderText = "月"
        Me.Grid3MondayColumn.Name = "DataGridViewTextBoxColumn8"
        '
        'Grid3TuesdayColumn
        '
        Me.Grid3TuesdayColumn.HeaderText = "火"
        Me.Grid3TuesdayColumn.Name = "DataGridViewTextBoxColumn9"
        '
        'Grid3WednesdayColumn
        '
        Me.Grid3WednesdayColumn.HeaderText = "水"
        Me.Grid3WednesdayColumn.Name = "DataGridViewTextBoxColumn10"
        '
        'Grid3ThursdayColumn
        '
        Me.Grid3ThursdayColumn.HeaderText = "木"
        Me.Grid3ThursdayColumn.Name = "DataGridViewTextBoxColumn11"
        '
        'Grid3FridayColumn
        '
        Me.Grid3FridayColumn.HeaderText = "金"
        Me.Grid3FridayColumn.Name = "DataGridViewTextBoxColumn12"
        '
        'Grid3SaturdayColumn
        '
        Me.Grid3SaturdayColumn.HeaderText = "土"
        Me.Grid3SaturdayColumn.Name = "DataGridViewTextBoxColumn13"
        '
        'Grid3SundayColumn
        '
        Me.Grid3SundayColumn.HeaderText = "日"
        Me.Grid3SundayColumn.Name = "DataGridViewTextBoxColumn14"
        '
        'FirstMonthLabel
        '
        Me.FirstMonthLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FirstMonthLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FirstMonthLabel.Location = New System.Drawing.Point(56, 8)
        Me.FirstMonthLabel.Name = "lbl月度01"
        Me.FirstMonthLabel.Size = New System.Drawing.Size(92, 24)
        Me.FirstMonthLabel.TabIndex = 3
        Me.FirstMonthLabel.Text = "Label1"
        Me.FirstMonthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PreviousButton
        '
        Me.PreviousButton.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviousButton.Location = New System.Drawing.Point(4, 8)
        Me.PreviousButton.Name = "btn過去"
        Me.PreviousButton.Size = New System.Drawing.Size(52, 24)
        Me.PreviousButton.TabIndex = 4
        Me.PreviousButton.TabStop = False
        Me.PreviousButton.Text = "＜"
        Me.PreviousButton.UseVisualStyleBackColor = True
        '
        'NextButton
        '
        Me.NextButton.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NextButton.Location = New System.Drawing.Point(384, 8)
        Me.NextButton.Name = "btn未来"
        Me.NextButton.Size = New System.Drawing.Size(52, 24)
        Me.NextButton.TabIndex = 5
        Me.NextButton.TabStop = False
        Me.NextButton.Text = "＞"
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'SecondMonthLabel
        '
        Me.SecondMonthLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SecondMonthLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SecondMonthLabel.Location = New System.Drawing.Point(148, 8)
        Me.SecondMonthLabel.Name = "lbl月度02"
        Me.SecondMonthLabel.Size = New System.Drawing.Size(144, 24)
        Me.SecondMonthLabel.TabIndex = 6
        Me.SecondMonthLabel.Text = "Label1"
        Me.SecondMonthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ThirdMonthLabel
        '
        Me.ThirdMonthLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ThirdMonthLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ThirdMonthLabel.Location = New System.Drawing.Point(292, 8)
        Me.ThirdMonthLabel.Name = "lbl月度03"
        Me.ThirdMonthLabel.Size = New System.Drawing.Size(92, 24)
        Me.ThirdMonthLabel.TabIndex = 7
        Me.ThirdMonthLabel.Text = "Label1"
        Me.ThirdMonthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnキャンセル
        '
        Me.btnキャンセル.CausesValidation = False
        Me.btnキャンセル.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnキャンセル.Location = New System.Drawing.Point(352, 180)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(84, 24)
        Me.btnキャンセル.TabIndex = 9
        Me.btnキャンセル.TabStop = False
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OkButton.Location = New System.Drawing.Point(148, 180)
        Me.OkButton.Name = "btn決定"
        Me.OkButton.Size = New System.Drawing.Size(200, 24)
        Me.OkButton.TabIndex = 8
        Me.OkButton.TabStop = False
        Me.OkButton.Text = "決定"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'SelectedDateBox
        '
        Me.SelectedDateBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SelectedDateBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.SelectedDateBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SelectedDateBox.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.SelectedDateBox.Location = New System.Drawing.Point(36, 180)
        Me.SelectedDateBox.Mask = "9990/90/90"
        Me.SelectedDateBox.Name = "Msk選択日付"
        Me.SelectedDateBox.Size = New System.Drawing.Size(88, 22)
        Me.SelectedDateBox.TabIndex = 11
        Me.SelectedDateBox.TabStop = False
        Me.SelectedDateBox.Text = "12345678"
        '
        'CalendarForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(441, 207)
        Me.Controls.Add(Me.SelectedDateBox)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.ThirdMonthLabel)
        Me.Controls.Add(Me.SecondMonthLabel)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.PreviousButton)
        Me.Controls.Add(Me.FirstMonthLabel)
        Me.Controls.Add(Me.ThirdMonthGrid)
        Me.Controls.Add(Me.SecondMonthGrid)
        Me.Controls.Add(Me.FirstMonthGrid)
        Me.Name = "FrmMonthCalendar3M"
        Me.Text = "3Month Calendar"
        CType(Me.FirstMonthGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecondMonthGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThirdMonthGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FirstMonthGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Grid1MondayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid1TuesdayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid1WednesdayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid1ThursdayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid1FridayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid1SaturdayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid1SundayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SecondMonthGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Grid2MondayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid2TuesdayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid2WednesdayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid2ThursdayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid2FridayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid2SaturdayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid2SundayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ThirdMonthGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Grid3MondayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid3TuesdayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid3WednesdayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid3ThursdayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid3FridayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid3SaturdayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Grid3SundayColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FirstMonthLabel As System.Windows.Forms.Label
    Friend WithEvents PreviousButton As System.Windows.Forms.Button
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents SecondMonthLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdMonthLabel As System.Windows.Forms.Label
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents SelectedDateBox As System.Windows.Forms.MaskedTextBox
End Class
