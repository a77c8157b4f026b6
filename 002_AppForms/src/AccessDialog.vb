''' <summary>
''' Access 関連の道具（AccessDbTools）：最適化、パスワード付き新規作成、バージョン確認。
''' </summary>
Public Class AccessDialog

    Private Sub FileBox_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles FileBox.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub FileBox_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles FileBox.DragDrop
        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        ' Dropping only fills the box with the first file; nothing runs until a button is pressed.
        If files IsNot Nothing AndAlso files.Length > 0 Then FileBox.Text = files(0)
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Using ofd As New OpenFileDialog
            ofd.Filter = "Access(*.mdb;*.accdb)|*.mdb;*.accdb|すべてのファイル(*.*)|*.*"
            ' Allows a name that does not exist yet, which CreateButton needs.
            ofd.CheckFileExists = False
            If ofd.ShowDialog(Me) = DialogResult.OK Then FileBox.Text = ofd.FileName
        End Using
    End Sub

    ''' <summary>
    ''' Shows the error but still returns the blank value; each caller stops when it gets "".
    ''' </summary>
    Private Function FileName() As String
        If FileBox.Text.Trim = "" Then
            MessageBox.Show("Access ファイル名を指定して下さい。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Return FileBox.Text.Trim
    End Function

    Private Sub CompactButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompactButton.Click
        Dim fn As String = FileName()
        If fn = "" Then Exit Sub
        ' Receives the failure message from CompactDatabaseFile and is converted with CStr only on
        ' failure.
        Dim msg As Object = ""
        ' Only a result of 1 counts as success; any other value shows the message.
        If AccessDbTools.CompactDatabaseFile(fn, PasswordBox.Text, 3, msg) = 1 Then
            StatusLabel.Text = "最適化しました。  " & fn
        Else
            StatusLabel.Text = "最適化できませんでした。  " & CStr(msg)
        End If
    End Sub

    Private Sub CreateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateButton.Click
        Dim fn As String = FileName()
        If fn = "" Then Exit Sub
        ' An existing file is refused, so creation never overwrites.
        If System.IO.File.Exists(fn) Then
            MessageBox.Show("同じ名前のファイルがあります。" & vbCrLf & vbCrLf & fn, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If AccessDbTools.EncryptDatabaseCopy(fn, PasswordBox.Text) = 1 Then
            StatusLabel.Text = "作成しました。  " & fn
        Else
            StatusLabel.Text = "作成できませんでした。"
        End If
    End Sub

    Private Sub VersionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionButton.Click
        Dim fn As String = FileName()
        If fn = "" Then Exit Sub
        Dim ln As String = ""
        ' ln is filled along with the version; an empty version string is treated as failure.
        Dim ver As String = AccessDbTools.GetDatabaseVersion(fn, PasswordBox.Text, ln)
        If ver = "" Then
            StatusLabel.Text = "バージョンを取得できませんでした。"
        Else
            StatusLabel.Text = "バージョン = " & ver & "  " & ln
        End If
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
End Class
