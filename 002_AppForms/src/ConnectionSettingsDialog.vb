''' <summary>
''' 接続文字列の設定画面。履歴（mSetArry と、その設定要素 mSetSERVArry）から選んで接続するか、
''' OdbcConnectionForm で新しく設定します。
''' 閉じた後 mRetFG：0 = 何もしない、1 = mOpenCnString（設定要素 mSetSERV）で接続、
''' 98 = 履歴を削除した（mSetArry・mSetSERVArry が新しい履歴。mOpenCnString があれば接続も）。
''' </summary>
Public Class ConnectionSettingsDialog

    Public mFromON As Boolean = False               'True: 選んだ接続を呼出元で開く（「接続」「新規設定」を使える）
    Public mSetArry As String() = New String() {}   '接続文字列の履歴
    Public mSetSERV As String = ""                  '接続に使う設定要素（OdbcConnectionForm.EncodedSettings の形）
    Public mSetSERVArry As String() = New String() {}   '履歴ごとの設定要素
    Public msetCnName As String = ""                '現在の接続文字列（一覧で選んでおく）

    Public mRetFG As Integer = 0
    Public mOpenCnString As String = ""

    ''' <summary>
    ''' Set by a deletion. Finish and FormClosing then report 98, so the caller takes back the
    ''' shortened history.
    ''' </summary>
    Private _edited As Boolean = False
    Private _com As New ClsAtCom

    Private Sub ConnectionSettingsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset on every load, so a reused instance does not hand back the result of an earlier
        ' showing.
        mRetFG = 0
        mOpenCnString = ""
        _edited = False
        If mSetArry Is Nothing Then mSetArry = New String() {}
        If mSetSERVArry Is Nothing Then mSetSERVArry = New String() {}
        OpenButton.Enabled = mFromON
        NewButton.Enabled = mFromON
        FillList()
        ' Every match overwrites SelectedIndex, so the last entry equal to msetCnName ends up
        ' selected.
        For i As Integer = 0 To mSetArry.Length - 1
            If mSetArry(i) = msetCnName Then HistoryList.SelectedIndex = i
        Next
    End Sub

    Private Sub FillList()
        HistoryList.Items.Clear()
        For i As Integer = 0 To mSetArry.Length - 1
            ' The list shows formatted text, but its indexes stay aligned with mSetArry, so
            ' SelectedIndex indexes the raw arrays directly.
            HistoryList.Items.Add(_com.AtSQL_接続文字列表示整形(mSetArry(i)))
        Next
    End Sub

    Private Sub Finish(ByVal pCnString As String, ByVal pServ As String)
        mOpenCnString = pCnString
        mSetSERV = pServ
        ' Once an entry has been deleted, choosing a connection reports 98 rather than 1. The
        ' caller must then both store the new history and open mOpenCnString.
        mRetFG = If(_edited, 98, 1)
        Me.Close()
    End Sub

    Private Sub OpenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        Dim i As Integer = HistoryList.SelectedIndex
        If i < 0 Then Exit Sub
        ' mSetSERVArry may be shorter than mSetArry. An entry missing there gives an empty
        ' settings string.
        Finish(mSetArry(i), If(i < mSetSERVArry.Length, mSetSERVArry(i), ""))
    End Sub

    Private Sub HistoryList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles HistoryList.DoubleClick
        ' Double-click opens only when the dialog was shown with mFromON, the same rule that
        ' enables OpenButton.
        If mFromON Then OpenButton_Click(sender, e)
    End Sub

    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        Using frm As New OdbcConnectionForm
            ' The current settings seed the form, so the new setting starts from the last one
            ' used.
            frm.EncodedSettings = mSetSERV
            frm.ShowDialog(Me)
            ' 99 clears the settings and 0 is cancel; the others return a connection string.
            If frm.ResultCode <> OdbcConnectionForm.ResultNone AndAlso frm.ResultCode <> OdbcConnectionForm.ResultClearSettings _
               AndAlso frm.ConnectionString.Trim <> "" Then
                Finish(frm.ConnectionString, frm.EncodedSettings)
            End If
        End Using
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        Dim i As Integer = HistoryList.SelectedIndex
        If i < 0 Then Exit Sub
        Dim a As New List(Of String)(mSetArry)
        a.RemoveAt(i)
        mSetArry = a.ToArray
        ' The settings list loses an element only when it has one at that index. For example, with
        ' lengths 3 and 2, deleting index 2 shortens only mSetArry, leaving both at 2.
        If i < mSetSERVArry.Length Then
            Dim b As New List(Of String)(mSetSERVArry)
            b.RemoveAt(i)
            mSetSERVArry = b.ToArray
        End If
        _edited = True
        FillList()
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub ConnectionSettingsDialog_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing without a connection still hands back an edited history.
        If mRetFG = 0 AndAlso _edited Then mRetFG = 98
    End Sub
End Class
