''' <summary>
''' SQL 文・ログの表示と編集の画面（表示だけのときは Show、編集は ShowDialog）。
''' 閉じた後 rtpx内容 に編集後の文、mCloseFG に 「確定」1、「確定・実行」9、「閉じる」0 が入ります。
''' </summary>
Public Class SqlEditorDialog

    ''' <summary>
    ''' Both Load and FormClosing read this key, and both skip the registry when it is blank or only
    ''' spaces, so the window position is then neither restored nor saved.
    ''' </summary>
    Public SettingsKey As String = ""   '画面位置の保存キー（空なら保存しない）
    Public ApptitleC1 As String = ""    '画面タイトル
    Public rtpx内容 As String = ""      '表示・編集する文
    ''' <summary>
    ''' ApWidth and ApHeight are applied at Load only when above 0; 0 keeps the designer size.
    ''' </summary>
    Public ApWidth As Integer = 0
    Public ApHeight As Integer = 0
    Public mCloseFG As Integer = 0

    ''' <summary>テキストを表示します（モードレス）。</summary>
    Public Sub ShowText(ByVal pText As String, ByVal pTitle As String, ByVal pWidth As Integer, ByVal pHeight As Integer)
        rtpx内容 = pText
        ApptitleC1 = pTitle
        ApWidth = pWidth
        ApHeight = pHeight
        Me.Show()
    End Sub

    Private Sub SqlEditorDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Closing with the window's own close box does not go through CloseWith, so this reset
        ' makes such a close report 0 even on an instance that returned 1 or 9 before.
        mCloseFG = 0
        If ApptitleC1.Trim <> "" Then Me.Text = ApptitleC1
        If ApWidth > 0 Then Me.Width = ApWidth
        If ApHeight > 0 Then Me.Height = ApHeight
        If SettingsKey.Trim <> "" Then
            ' This runs after ApWidth and ApHeight are applied, so the Me.Width and Me.Height
            ' passed here are the sizes already set.
            AppGlobals.Registry.AtRegistry画面表示位置読込_表示(Me, My.Application.Info.AssemblyName, SettingsKey, Me.Width, Me.Height, 0, 0)
        End If
        ContentBox.Text = rtpx内容
        ' This puts the caret at the start with nothing selected.
        ContentBox.Select(0, 0)
    End Sub

    Private Sub SqlEditorDialog_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If SettingsKey.Trim <> "" Then
            AppGlobals.Registry.AtRegistry画面表示位置保存(Me, My.Application.Info.AssemblyName, SettingsKey)
        End If
    End Sub

    Private Sub CloseWith(ByVal pCode As Integer)
        ' Only 1 (確定) and 9 (確定・実行) copy the edited text back; with 0, rtpx内容 keeps the text it
        ' was given.
        If pCode <> 0 Then rtpx内容 = ContentBox.Text
        mCloseFG = pCode
        Me.Close()
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        CloseWith(1)
    End Sub

    Private Sub RunButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunButton.Click
        CloseWith(9)
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        CloseWith(0)
    End Sub
End Class
