''' <summary>
''' エクセル DB取込。取込先のＤＢ番号（更新できる 6, 7, M, W）を選び、そのＤＢへの取込画面（OdbcImportForm）を開きます。
''' </summary>
Public Class AgentForm

    Private Sub AgentForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaults to the last item, which OpenImportButton_Click maps to database 9 (W) through
        ' SelectedIndex + 6.
        DbCombo.SelectedIndex = DbCombo.Items.Count - 1     'W
    End Sub

    Private Sub OpenImportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenImportButton.Click
        ' Items 0 to 3 give 6 to 9. With nothing selected the index is -1, and dbNo becomes 5.
        Dim dbNo As Integer = DbCombo.SelectedIndex + 6      '6, 7, 8(M), 9(W)
        ' A blank connection string skips OpenDb, so IsDbOpen alone decides whether the import can
        ' go on.
        If AppGlobals.PathSettings.GetConnectionString(dbNo).Trim <> "" Then
            AppGlobals.PathSettings.OpenDb(dbNo, 0, False)
        End If
        If Not AppGlobals.PathSettings.IsDbOpen(dbNo) Then
            MessageBox.Show(DbCombo.Text & "番 データベースは、クローズ中です。" & vbCrLf & vbCrLf & "注）対象ＤＢ番号は、未使用です。", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Using frm As New OdbcImportForm
            frm._connection = AppGlobals.PathSettings.GetConnection(dbNo)
            frm.ShowDialog(Me)
        End Using
        ' Each click opens the database and closes it again once the import dialog returns.
        AppGlobals.PathSettings.CloseDb(dbNo)
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
End Class
