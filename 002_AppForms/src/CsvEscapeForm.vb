' Undoes CSV escaping: the chosen file is renamed to a "_old" copy, read line by line, and
' rewritten under its original name with the {'CR}, {'LF} and {'CM} tokens replaced by the values
' in three text boxes. Loading the form puts in defaults that map the tokens back to a real
' carriage return, line feed and comma. Dragging a file onto the path box fills it in, and
' ConvertButton_Click does the rest in one pass.
Imports System.IO
Imports System.Text

Public Class CsvEscapeForm

#Region "メソッド、変数"

    Private formHelper As New ClsAtCom

    ''' <summary>
    ''' Tokens searched for in every line; ConvertButton_Click pairs them by index with the
    ''' replacement values.
    ''' </summary>
    Private Const str_CR移行 As String = "{'CR}"
    Private Const str_LF移行 As String = "{'LF}"
    Private Const str_CM移行 As String = "{'CM}"
#End Region

#Region "定数"
    ''' <summary>
    ''' Keywords that, typed into the CR or LF box in any letter case, stand for the real control
    ''' character rather than literal text.
    ''' </summary>
    Private Const str_CR As String = "CR"
    Private Const str_LF As String = "LF"
#End Region

#Region "コンストラクタ"
    Sub New()

        ' この呼び出しは、デザイナで必要です。
        InitializeComponent()

    End Sub
#End Region

#Region "フォーム・ロード"
    Private Sub Frm_CsvEscape_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        formHelper.atフォーム画面表示(Me, 1)

        Me.StatusBarLabel.Text = ""

        Me.CrTextBox.Text = str_CR
        Me.LfTextBox.Text = str_LF
        Me.CommaTextBox.Text = ","

    End Sub

#End Region

#Region "フォーム・終了時"
    Private Sub Frm_CsvEscape_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub
#End Region

#Region "特殊文字変換状況"
    ''' <summary>
    ''' The dialog text is fixed and lists the tokens only; it ignores what the replacement boxes
    ''' hold.
    ''' </summary>
    Private Sub ConversionStatusButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConversionStatusButton.Click
        Dim cr_str As String = "CSV出力時に、" & vbCrLf & _
        "問題を起こしそうな特殊な文字は、" & vbCrLf & _
        "別の文字に置換して出力しています。" & vbCrLf & vbCrLf & _
        "置換状況" & vbCrLf & vbCrLf & _
        "Cr   -> " & "{'CR}" & "  ( キャリッジリターン )" & vbCrLf & _
        "Lf   -> " & "{'LF}" & "  ( フォーム フィード )" & vbCrLf & _
        ",    -> " & "{'CM}" & "  ( カンマ Comma )"
        MessageBox.Show(cr_str, "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
    End Sub
#End Region

#Region "CSVファイル"
    Private Sub CsvFileTextBox_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CsvFileTextBox.DragDrop
        ' Only the first dropped path is kept; any others are ignored.
        CType(sender, System.Windows.Forms.TextBox).Text = CType((e.Data.GetData(DataFormats.FileDrop)), Object)(0)
    End Sub

    Private Sub CsvFileTextBox_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CsvFileTextBox.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Without the Copy effect the drop is refused and DragDrop never fires.
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
#End Region

#Region "変換実行"
    Private Sub ConvertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConvertButton.Click


        Dim str_CsvFolder As String = CsvFileTextBox.Text.Trim

        Dim str_NewCSVファイル As String = ""

        ' Sizes both arrays and the replace loop, so tokens and replacements must stay in the same
        ' index order.
        Const max_cnt As Integer = 3

        Dim flg As Integer = 0

        Dim ary_str_BeforChange As String() = New String(max_cnt - 1) {}
        Dim ary_str_Replace変換 As String() = New String(max_cnt - 1) {}

        If str_CsvFolder = "" Then
            MessageBox.Show("CSVファイルを指定して下さい。", "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
            Exit Sub
        End If

        Dim str_Dir As String
        Dim str_Fname As String
        Dim str_ExtName As String

        formHelper.atStatusBar("変換開始", Me.StatusBarLabel)

        str_Dir = Path.GetDirectoryName(Path.GetFullPath(str_CsvFolder))
        str_Fname = Path.GetFileNameWithoutExtension(str_CsvFolder)
        str_ExtName = Path.GetExtension(str_CsvFolder)

        ' For example "C:\work\data.csv" becomes "C:\work\data_old.csv".
        str_NewCSVファイル = str_Dir & "\" & str_Fname & "_" & "old" & str_ExtName

        ' File.Move fails if the target exists, so an old copy is removed first; a failed delete
        ' is swallowed and the Move below reports it.
        If File.Exists(str_NewCSVファイル) Then
            Try
                File.Delete(str_NewCSVファイル)
            Catch ex As Exception
            End Try
        End If

        Try
            ' Frees the original path for the writer; if the move fails nothing is written.
            File.Move(str_CsvFolder, str_NewCSVファイル)   'ファイル移動
        Catch ex As Exception
            MessageBox.Show("ファイル名の変更に失敗しました。" & vbCrLf & vbCrLf & "File=" & str_CsvFolder, "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
            Exit Sub
        End Try


        ary_str_BeforChange(0) = str_CR移行
        ary_str_BeforChange(1) = str_LF移行
        ary_str_BeforChange(2) = str_CM移行

        '置き換え後文字列
        If Me.CrTextBox.Text.ToUpper = str_CR.ToUpper Then
            ary_str_Replace変換(0) = vbCr
        Else
            ary_str_Replace変換(0) = Me.CrTextBox.Text.Trim
        End If
        If Me.LfTextBox.Text.ToUpper = str_LF.ToUpper Then
            ary_str_Replace変換(1) = vbLf
        Else
            ary_str_Replace変換(1) = Me.LfTextBox.Text.Trim
        End If
        ' The comma box has no keyword; if it is empty, {'CM} tokens are simply removed.
        ary_str_Replace変換(2) = Me.CommaTextBox.Text.Trim

        ' Reads the renamed copy with the system default encoding and overwrites the original path
        ' as Shift_JIS.
        Using sr_新 As StreamReader = New StreamReader(str_NewCSVファイル, System.Text.Encoding.Default)
            Using sw_元 As StreamWriter = New StreamWriter(str_CsvFolder, False, Encoding.GetEncoding("shift_jis"))
                Dim cntr As Integer = 0

                While sr_新.Peek() >= 0
                    cntr += 1
                    formHelper.atStatusBar(cntr & ": 変換中。。", Me.StatusBarLabel)

                    ' ReadLine drops the line's own terminator and WriteLine adds
                    ' Environment.NewLine, so a CR or LF restored inside a line splits that line
                    ' in the output.
                    Dim str_Send As String = sr_新.ReadLine()

                    For i As Integer = 0 To max_cnt - 1
                        ' The replacements run in order CR, LF, comma, so a CR replacement that
                        ' contains "{'LF}" is replaced again in the next step.
                        str_Send = str_Send.Replace(ary_str_BeforChange(i), ary_str_Replace変換(i))
                    Next
                    sw_元.WriteLine(str_Send)
                End While
                sw_元.Close()

                sr_新.Close()

            End Using
        End Using

        formHelper.atStatusBar("終了", Me.StatusBarLabel)
        MessageBox.Show("終了しました。", "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)

    End Sub

#End Region

#Region "終了"
    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Me.Close()
    End Sub
#End Region

End Class
