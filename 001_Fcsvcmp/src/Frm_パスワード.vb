Public Class Frm_パスワード

    Public p説明1 As String = ""    '1行目の説明
    Public p説明2 As String = "パスワードを入力して下さい。"    '説明
    Public pPWD As String = ""  'パスワード


    ''' <summary>
    ''' 1 for OK or Enter; 0 for Cancel or Escape (character 27). Closing the window any other way leaves the
    ''' value unchanged.
    ''' </summary>
    Public pRt As Integer = 0

    Dim _AtCom As New ClsAtCom


    Private Sub Frmパスワード_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        _AtCom.atフォーム画面表示(Me, 1)

        Me.Text = "パスワード入力"

        Lbl説明1.Text = p説明1
        Lbl説明2.Text = p説明2

        txtAppPssWard.Text = ""

    End Sub

    Private Sub btnキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click

        pRt = 0
        Me.Close()

    End Sub

    Private Sub btn実行_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn実行.Click

        pPWD = txtAppPssWard.Text.Trim
        pRt = 1
        Me.Close()

    End Sub

    Private Sub txtAppPssWard_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAppPssWard.KeyPress
        ' Marking the key handled keeps it out of the box. Enter then stores the trimmed text exactly
        ' as OK does; Escape backs out as Cancel does.
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
            pPWD = txtAppPssWard.Text.Trim
            pRt = 1
            Me.Close()
        ElseIf e.KeyChar = Chr(27) Then
            e.Handled = True
            pRt = 0
            Me.Close()
        End If
    End Sub
End Class
