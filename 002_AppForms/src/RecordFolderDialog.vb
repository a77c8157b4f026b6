''' <summary>
''' 情報画面。呼出元の出力先設定（mCnstr）と CSV・XLS 出力先フォルダ（mFolder）を表示します。
''' </summary>
Public Class RecordFolderDialog

    Public mCnstr As String = ""    '出力先設定
    Public mFolder As String = ""   'CSV・XLS 出力先フォルダ

    ''' <summary>
    ''' Both fields are read only here, so the caller must set mCnstr and mFolder before showing the
    ''' dialog.
    ''' </summary>
    Private Sub RecordFolderDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SettingBox.Text = mCnstr
        FolderBox.Text = mFolder
        ' Text that is only spaces counts as blank and leaves the button disabled.
        OpenFolderButton.Enabled = (mFolder.Trim <> "")
    End Sub

    Private Sub OpenFolderButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenFolderButton.Click
        ' Load checks only for blank text, so a folder that does not exist is caught here and
        ' named in the message.
        If Not System.IO.Directory.Exists(mFolder) Then
            MessageBox.Show("フォルダがありません。" & vbCrLf & vbCrLf & mFolder, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ClsAtFileIO.at関連付け起動(mFolder)
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
End Class
