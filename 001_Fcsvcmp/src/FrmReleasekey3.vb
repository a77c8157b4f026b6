''' <summary>
''' 解除キー登録画面。氏名と解除キーを受け取るだけで、確認は Mod_Releasekey3 が行います。
''' </summary>
Public Class FrmReleasekey3

    '引数
    Public AppName As String = ""
    ''' <summary>
    ''' Display-only inputs copied into labels at Load, so they must be set before the form is
    ''' shown.
    ''' </summary>
    Public インストール日 As String = ""
    Public OKMessage As String = ""
    Public Msg01 As String = ""
    Public Msg02 As String = ""
    Public 登録者名 As String = ""
    ''' <summary>
    ''' 呼出し側が渡しますが、画面には表示しません。
    ''' </summary>
    Public p青い鳥 As String = ""

    '戻り値
    Public 氏名 As String = ""
    ''' <summary>
    ''' Filled, trimmed, only when 登録 is pressed; after a cancel it keeps its previous value.
    ''' </summary>
    Public 解除 As String = ""
    ''' <summary>
    ''' 1=登録 0=キャンセル
    ''' </summary>
    Public pRt As Integer = 0

    Private _AtCom As New ClsAtCom

    Private Sub FrmReleasekey3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _AtCom.atフォーム画面表示(Me, 2)
        Me.Text = "解除キー登録  " & AppName
        lblOKMessage.Text = OKMessage
        lblインストール日.Text = インストール日
        lbl登録者名.Text = 登録者名
        lblMsg01.Text = Msg01
        lblMsg02.Text = Msg02
        ' The input boxes start empty on every show.
        txt氏名.Text = ""
        txt解除.Text = ""
    End Sub

    Private Sub btn登録_Click(sender As Object, e As EventArgs) Handles btn登録.Click
        氏名 = txt氏名.Text.Trim
        解除 = txt解除.Text.Trim
        ' Set before Close so the caller can read it after ShowDialog returns; closing by the
        ' title bar leaves it 0, the same as cancelling.
        pRt = 1
        Me.Close()
    End Sub

    Private Sub btnキャンセル_Click(sender As Object, e As EventArgs) Handles btnキャンセル.Click
        pRt = 0
        Me.Close()
    End Sub

End Class
