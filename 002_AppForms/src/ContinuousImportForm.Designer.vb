<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContinuousImportForm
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer


    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._lblStatusBar = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RdBXLS = New System.Windows.Forms.RadioButton()
        Me.RdBCSV = New System.Windows.Forms.RadioButton()
        Me.GBoxCSV = New System.Windows.Forms.GroupBox()
        Me.Cmb暗号化 = New System.Windows.Forms.ComboBox()
        Me.chk後ろ空白削除 = New System.Windows.Forms.CheckBox()
        Me.chk日付文字整数化 = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me._lblPassWord = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RdBシングルダブルクォーテーションで囲む = New System.Windows.Forms.RadioButton()
        Me.RdBダブルダブルクォーテーションで囲む = New System.Windows.Forms.RadioButton()
        Me.RdB囲まない = New System.Windows.Forms.RadioButton()
        Me._txtPassWord = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me._cmbEscapeType = New System.Windows.Forms.ComboBox()
        Me.Cmb区切 = New System.Windows.Forms.ComboBox()
        Me.chkタイトル行あり = New System.Windows.Forms.CheckBox()
        Me.btn読込 = New System.Windows.Forms.Button()
        Me.btn参照 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me._txtInFileName = New System.Windows.Forms.TextBox()
        Me.btnキャンセル = New System.Windows.Forms.Button()
        Me.GBoxXLS = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me._cmbXLSVer = New System.Windows.Forms.ComboBox()
        Me.btnLog表示 = New System.Windows.Forms.Button()
        Me.Lbx結果 = New System.Windows.Forms.ListBox()
        Me.btnTableList作成 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me._txtTableName = New System.Windows.Forms.TextBox()
        Me.btnFileList作成 = New System.Windows.Forms.Button()
        Me.txtファイル区切 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkインポート前にテーブルを削除する = New System.Windows.Forms.CheckBox()
        Me.GBoxCSV.SuspendLayout()
        Me.GBoxXLS.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblStatusBar
        '
        Me._lblStatusBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblStatusBar.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblStatusBar.Location = New System.Drawing.Point(4, 568)
        Me._lblStatusBar.Name = "lblStatusBar"
        Me._lblStatusBar.Size = New System.Drawing.Size(520, 21)
        Me._lblStatusBar.TabIndex = 2053
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(492, 20)
        Me.Label1.TabIndex = 2061
        Me.Label1.Text = "CSV や エクセルから、DBにデータを連続して 読み込む。"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 20)
        Me.Label5.TabIndex = 2064
        Me.Label5.Text = "入力形式"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RdBXLS
        '
        Me.RdBXLS.AutoSize = True
        Me.RdBXLS.Location = New System.Drawing.Point(140, 32)
        Me.RdBXLS.Name = "RdBXLS"
        Me.RdBXLS.Size = New System.Drawing.Size(60, 16)
        Me.RdBXLS.TabIndex = 2063
        Me.RdBXLS.TabStop = True
        Me.RdBXLS.Text = "エクセル"
        Me.RdBXLS.UseVisualStyleBackColor = True
        '
        'RdBCSV
        '
        Me.RdBCSV.AutoSize = True
        Me.RdBCSV.Location = New System.Drawing.Point(88, 32)
        Me.RdBCSV.Name = "RdBCSV"
        Me.RdBCSV.Size = New System.Drawing.Size(46, 16)
        Me.RdBCSV.TabIndex = 2062
        Me.RdBCSV.TabStop = True
        Me.RdBCSV.Text = "CSV"
        Me.RdBCSV.UseVisualStyleBackColor = True
        '
        'GBoxCSV
        '
        Me.GBoxCSV.Controls.Add(Me.Cmb暗号化)
        Me.GBoxCSV.Controls.Add(Me.chk後ろ空白削除)
        Me.GBoxCSV.Controls.Add(Me.chk日付文字整数化)
        Me.GBoxCSV.Controls.Add(Me.Label8)
        Me.GBoxCSV.Controls.Add(Me._lblPassWord)
        Me.GBoxCSV.Controls.Add(Me.Label3)
        Me.GBoxCSV.Controls.Add(Me.RdBシングルダブルクォーテーションで囲む)
        Me.GBoxCSV.Controls.Add(Me.RdBダブルダブルクォーテーションで囲む)
        Me.GBoxCSV.Controls.Add(Me.RdB囲まない)
        Me.GBoxCSV.Controls.Add(Me._txtPassWord)
        Me.GBoxCSV.Controls.Add(Me.Label2)
        Me.GBoxCSV.Controls.Add(Me.Label6)
        Me.GBoxCSV.Controls.Add(Me._cmbEscapeType)
        Me.GBoxCSV.Controls.Add(Me.Cmb区切)
        Me.GBoxCSV.Location = New System.Drawing.Point(8, 100)
        Me.GBoxCSV.Name = "GBoxCSV"
        Me.GBoxCSV.Size = New System.Drawing.Size(512, 152)
        Me.GBoxCSV.TabIndex = 2065
        Me.GBoxCSV.TabStop = False
        Me.GBoxCSV.Text = "CSV"
        '
        'Cmb暗号化
        '
        Me.Cmb暗号化.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb暗号化.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmb暗号化.FormattingEnabled = True
        Me.Cmb暗号化.Items.AddRange(New Object() {"しない", "旧方式", "SP暗号"})
        Me.Cmb暗号化.Location = New System.Drawing.Point(384, 16)
        Me.Cmb暗号化.Name = "Cmb暗号化"
        Me.Cmb暗号化.Size = New System.Drawing.Size(80, 23)
        Me.Cmb暗号化.TabIndex = 2079
        '
        'chk後ろ空白削除
        '
        Me.chk後ろ空白削除.AutoSize = True
        Me.chk後ろ空白削除.Location = New System.Drawing.Point(76, 128)
        Me.chk後ろ空白削除.Name = "chk後ろ空白削除"
        Me.chk後ろ空白削除.Size = New System.Drawing.Size(93, 16)
        Me.chk後ろ空白削除.TabIndex = 2070
        Me.chk後ろ空白削除.Text = "後ろ空白削除"
        Me.chk後ろ空白削除.UseVisualStyleBackColor = True
        '
        'chk日付文字整数化
        '
        Me.chk日付文字整数化.AutoSize = True
        Me.chk日付文字整数化.Location = New System.Drawing.Point(76, 108)
        Me.chk日付文字整数化.Name = "chk日付文字整数化"
        Me.chk日付文字整数化.Size = New System.Drawing.Size(177, 16)
        Me.chk日付文字整数化.TabIndex = 2069
        Me.chk日付文字整数化.Text = "日付文字を整数化して取り込む"
        Me.chk日付文字整数化.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(332, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 20)
        Me.Label8.TabIndex = 2060
        Me.Label8.Text = "暗号化"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPassWord
        '
        Me._lblPassWord.Location = New System.Drawing.Point(352, 40)
        Me._lblPassWord.Name = "lblPassWord"
        Me._lblPassWord.Size = New System.Drawing.Size(24, 21)
        Me._lblPassWord.TabIndex = 2059
        Me._lblPassWord.Text = "PW"
        Me._lblPassWord.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 30)
        Me.Label3.TabIndex = 2058
        Me.Label3.Text = "文字項目"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RdBシングルダブルクォーテーションで囲む
        '
        Me.RdBシングルダブルクォーテーションで囲む.AutoSize = True
        Me.RdBシングルダブルクォーテーションで囲む.Location = New System.Drawing.Point(76, 88)
        Me.RdBシングルダブルクォーテーションで囲む.Name = "RdBシングルダブルクォーテーションで囲む"
        Me.RdBシングルダブルクォーテーションで囲む.Size = New System.Drawing.Size(229, 16)
        Me.RdBシングルダブルクォーテーションで囲む.TabIndex = 2057
        Me.RdBシングルダブルクォーテーションで囲む.TabStop = True
        Me.RdBシングルダブルクォーテーションで囲む.Text = "シングルダブルクォーテーションで囲まれている"
        Me.RdBシングルダブルクォーテーションで囲む.UseVisualStyleBackColor = True
        '
        'RdBダブルダブルクォーテーションで囲む
        '
        Me.RdBダブルダブルクォーテーションで囲む.AutoSize = True
        Me.RdBダブルダブルクォーテーションで囲む.Location = New System.Drawing.Point(76, 68)
        Me.RdBダブルダブルクォーテーションで囲む.Name = "RdBダブルダブルクォーテーションで囲む"
        Me.RdBダブルダブルクォーテーションで囲む.Size = New System.Drawing.Size(219, 16)
        Me.RdBダブルダブルクォーテーションで囲む.TabIndex = 2056
        Me.RdBダブルダブルクォーテーションで囲む.TabStop = True
        Me.RdBダブルダブルクォーテーションで囲む.Text = "ダブルダブルクォーテーションで囲まれている"
        Me.RdBダブルダブルクォーテーションで囲む.UseVisualStyleBackColor = True
        '
        'RdB囲まない
        '
        Me.RdB囲まない.AutoSize = True
        Me.RdB囲まない.Location = New System.Drawing.Point(76, 48)
        Me.RdB囲まない.Name = "RdB囲まない"
        Me.RdB囲まない.Size = New System.Drawing.Size(64, 16)
        Me.RdB囲まない.TabIndex = 2055
        Me.RdB囲まない.TabStop = True
        Me.RdB囲まない.Text = "囲まない"
        Me.RdB囲まない.UseVisualStyleBackColor = True
        '
        'txtPassWord
        '
        Me._txtPassWord.AllowDrop = True
        Me._txtPassWord.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtPassWord.Location = New System.Drawing.Point(384, 40)
        Me._txtPassWord.Name = "txtPassWord"
        Me._txtPassWord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me._txtPassWord.Size = New System.Drawing.Size(124, 22)
        Me._txtPassWord.TabIndex = 2053
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(160, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 22)
        Me.Label2.TabIndex = 2051
        Me.Label2.Text = "エンコード方式"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 20)
        Me.Label6.TabIndex = 2050
        Me.Label6.Text = "区切り文字"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbEscapeType
        '
        Me._cmbEscapeType.AutoCompleteCustomSource.AddRange(New String() {"なし", "標準", "旧VB6", ""})
        Me._cmbEscapeType.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._cmbEscapeType.FormattingEnabled = True
        Me._cmbEscapeType.Items.AddRange(New Object() {"なし", "標準", "旧VB6", "Sumai", "EscapeSQL"})
        Me._cmbEscapeType.Location = New System.Drawing.Point(244, 16)
        Me._cmbEscapeType.Name = "cmbEscapeType"
        Me._cmbEscapeType.Size = New System.Drawing.Size(80, 23)
        Me._cmbEscapeType.TabIndex = 2049
        Me._cmbEscapeType.Text = "旧VB6"
        '
        'Cmb区切
        '
        Me.Cmb区切.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Cmb区切.FormattingEnabled = True
        Me.Cmb区切.Items.AddRange(New Object() {"カンマ", "タブ"})
        Me.Cmb区切.Location = New System.Drawing.Point(76, 16)
        Me.Cmb区切.Name = "Cmb区切"
        Me.Cmb区切.Size = New System.Drawing.Size(80, 23)
        Me.Cmb区切.TabIndex = 2048
        Me.Cmb区切.Text = "カンマ"
        '
        'chkタイトル行あり
        '
        Me.chkタイトル行あり.AutoSize = True
        Me.chkタイトル行あり.Location = New System.Drawing.Point(84, 300)
        Me.chkタイトル行あり.Name = "chkタイトル行あり"
        Me.chkタイトル行あり.Size = New System.Drawing.Size(117, 16)
        Me.chkタイトル行あり.TabIndex = 2068
        Me.chkタイトル行あり.Text = "一行目はタイトル行"
        Me.chkタイトル行あり.UseVisualStyleBackColor = True
        '
        'btn読込
        '
        Me.btn読込.Location = New System.Drawing.Point(4, 540)
        Me.btn読込.Name = "btn読込"
        Me.btn読込.Size = New System.Drawing.Size(280, 24)
        Me.btn読込.TabIndex = 2074
        Me.btn読込.Text = "読込"
        Me.btn読込.UseVisualStyleBackColor = True
        '
        'btn参照
        '
        Me.btn参照.Location = New System.Drawing.Point(488, 56)
        Me.btn参照.Name = "btn参照"
        Me.btn参照.Size = New System.Drawing.Size(32, 40)
        Me.btn参照.TabIndex = 2073
        Me.btn参照.Text = "参照"
        Me.btn参照.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(32, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 20)
        Me.Label9.TabIndex = 2072
        Me.Label9.Text = "入力先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInFileName
        '
        Me._txtInFileName.AllowDrop = True
        Me._txtInFileName.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtInFileName.Location = New System.Drawing.Point(88, 56)
        Me._txtInFileName.Multiline = True
        Me._txtInFileName.Name = "txtInFileName"
        Me._txtInFileName.Size = New System.Drawing.Size(396, 40)
        Me._txtInFileName.TabIndex = 2071
        Me._txtInFileName.UseWaitCursor = True
        '
        'btnキャンセル
        '
        Me.btnキャンセル.Location = New System.Drawing.Point(388, 540)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(136, 24)
        Me.btnキャンセル.TabIndex = 2070
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'GBoxXLS
        '
        Me.GBoxXLS.Controls.Add(Me.Label14)
        Me.GBoxXLS.Controls.Add(Me._cmbXLSVer)
        Me.GBoxXLS.Location = New System.Drawing.Point(8, 252)
        Me.GBoxXLS.Name = "GBoxXLS"
        Me.GBoxXLS.Size = New System.Drawing.Size(512, 44)
        Me.GBoxXLS.TabIndex = 2076
        Me.GBoxXLS.TabStop = False
        Me.GBoxXLS.Text = "エクセル  "
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(4, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 20)
        Me.Label14.TabIndex = 2050
        Me.Label14.Text = "XLS Ver "
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbXLSVer
        '
        Me._cmbXLSVer.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._cmbXLSVer.FormattingEnabled = True
        Me._cmbXLSVer.Items.AddRange(New Object() {"Excel 5.0", "Excel 8.0"})
        Me._cmbXLSVer.Location = New System.Drawing.Point(76, 16)
        Me._cmbXLSVer.Name = "cmbXLSVer"
        Me._cmbXLSVer.Size = New System.Drawing.Size(100, 23)
        Me._cmbXLSVer.TabIndex = 2048
        Me._cmbXLSVer.Text = "Excel 8.0"
        '
        'btnLog表示
        '
        Me.btnLog表示.Location = New System.Drawing.Point(288, 540)
        Me.btnLog表示.Name = "btnLog表示"
        Me.btnLog表示.Size = New System.Drawing.Size(100, 24)
        Me.btnLog表示.TabIndex = 2081
        Me.btnLog表示.Text = "Log  表示"
        Me.btnLog表示.UseVisualStyleBackColor = True
        '
        'Lbx結果
        '
        Me.Lbx結果.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Lbx結果.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbx結果.FormattingEnabled = True
        Me.Lbx結果.HorizontalScrollbar = True
        Me.Lbx結果.ItemHeight = 12
        Me.Lbx結果.Location = New System.Drawing.Point(80, 460)
        Me.Lbx結果.Name = "Lbx結果"
        Me.Lbx結果.Size = New System.Drawing.Size(440, 76)
        Me.Lbx結果.TabIndex = 2080
        '
        'btnTableList作成
        '
        Me.btnTableList作成.Location = New System.Drawing.Point(216, 320)
        Me.btnTableList作成.Name = "btnTableList作成"
        Me.btnTableList作成.Size = New System.Drawing.Size(108, 20)
        Me.btnTableList作成.TabIndex = 2079
        Me.btnTableList作成.Text = "Table List 作成"
        Me.btnTableList作成.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(-4, 352)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 20)
        Me.Label4.TabIndex = 2078
        Me.Label4.Text = "Table List"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTableName
        '
        Me._txtTableName.AllowDrop = True
        Me._txtTableName.BackColor = System.Drawing.SystemColors.Window
        Me._txtTableName.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._txtTableName.Location = New System.Drawing.Point(80, 344)
        Me._txtTableName.Multiline = True
        Me._txtTableName.Name = "txtTableName"
        Me._txtTableName.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me._txtTableName.Size = New System.Drawing.Size(440, 112)
        Me._txtTableName.TabIndex = 2077
        Me._txtTableName.WordWrap = False
        '
        'btnFileList作成
        '
        Me.btnFileList作成.Location = New System.Drawing.Point(328, 320)
        Me.btnFileList作成.Name = "btnFileList作成"
        Me.btnFileList作成.Size = New System.Drawing.Size(108, 20)
        Me.btnFileList作成.TabIndex = 2082
        Me.btnFileList作成.Text = "File List 作成"
        Me.btnFileList作成.UseVisualStyleBackColor = True
        '
        'txtファイル区切
        '
        Me.txtファイル区切.AllowDrop = True
        Me.txtファイル区切.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtファイル区切.Location = New System.Drawing.Point(488, 320)
        Me.txtファイル区切.Name = "txtファイル区切"
        Me.txtファイル区切.Size = New System.Drawing.Size(32, 22)
        Me.txtファイル区切.TabIndex = 2083
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(444, 324)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 20)
        Me.Label7.TabIndex = 2084
        Me.Label7.Text = "区切"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkインポート前にテーブルを削除する
        '
        Me.chkインポート前にテーブルを削除する.AutoSize = True
        Me.chkインポート前にテーブルを削除する.Location = New System.Drawing.Point(220, 300)
        Me.chkインポート前にテーブルを削除する.Name = "chkインポート前にテーブルを削除する"
        Me.chkインポート前にテーブルを削除する.Size = New System.Drawing.Size(181, 16)
        Me.chkインポート前にテーブルを削除する.TabIndex = 2085
        Me.chkインポート前にテーブルを削除する.Text = "インポート前にテーブルを削除する"
        Me.chkインポート前にテーブルを削除する.UseVisualStyleBackColor = True
        '
        'Frm連続InportODBC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 597)
        Me.Controls.Add(Me.chkインポート前にテーブルを削除する)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtファイル区切)
        Me.Controls.Add(Me.btnFileList作成)
        Me.Controls.Add(Me.btnLog表示)
        Me.Controls.Add(Me.Lbx結果)
        Me.Controls.Add(Me.btnTableList作成)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me._txtTableName)
        Me.Controls.Add(Me.GBoxXLS)
        Me.Controls.Add(Me.btn読込)
        Me.Controls.Add(Me.btn参照)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me._txtInFileName)
        Me.Controls.Add(Me.btnキャンセル)
        Me.Controls.Add(Me.chkタイトル行あり)
        Me.Controls.Add(Me.GBoxCSV)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.RdBXLS)
        Me.Controls.Add(Me.RdBCSV)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me._lblStatusBar)
        Me.Name = "Frm連続InportODBC"
        Me.Text = "連続Inport"
        Me.GBoxCSV.ResumeLayout(False)
        Me.GBoxCSV.PerformLayout()
        Me.GBoxXLS.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents _lblStatusBar As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RdBXLS As System.Windows.Forms.RadioButton
    Friend WithEvents RdBCSV As System.Windows.Forms.RadioButton
    Friend WithEvents GBoxCSV As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents _lblPassWord As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RdBシングルダブルクォーテーションで囲む As System.Windows.Forms.RadioButton
    Friend WithEvents RdBダブルダブルクォーテーションで囲む As System.Windows.Forms.RadioButton
    Friend WithEvents RdB囲まない As System.Windows.Forms.RadioButton
    Friend WithEvents _txtPassWord As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents _cmbEscapeType As System.Windows.Forms.ComboBox
    Friend WithEvents Cmb区切 As System.Windows.Forms.ComboBox
    Friend WithEvents chk後ろ空白削除 As System.Windows.Forms.CheckBox
    Friend WithEvents chk日付文字整数化 As System.Windows.Forms.CheckBox
    Friend WithEvents chkタイトル行あり As System.Windows.Forms.CheckBox
    Friend WithEvents btn読込 As System.Windows.Forms.Button
    Friend WithEvents btn参照 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents _txtInFileName As System.Windows.Forms.TextBox
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
    Friend WithEvents GBoxXLS As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents _cmbXLSVer As System.Windows.Forms.ComboBox
    Friend WithEvents btnLog表示 As System.Windows.Forms.Button
    Friend WithEvents Lbx結果 As System.Windows.Forms.ListBox
    Friend WithEvents btnTableList作成 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents _txtTableName As System.Windows.Forms.TextBox
    Friend WithEvents btnFileList作成 As System.Windows.Forms.Button
    Friend WithEvents txtファイル区切 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkインポート前にテーブルを削除する As System.Windows.Forms.CheckBox
    Friend WithEvents Cmb暗号化 As System.Windows.Forms.ComboBox
End Class
