''' <summary>
''' テキスト表示・一覧表示・文字入力の汎用画面（My.Forms.TextDialog）。
''' ShowText は表示のみ、DisplayListBox は行の一覧、InputText は文字の編集です。
''' 戻り値は ＯＫ が 1、キャンセル・閉じるが 0。
''' </summary>
Public Class TextDialog

    ''' <summary>
    ''' All three entry points share this value. Prepare sets it to 0 before each showing, so
    ''' closing by the close box or Escape reports 0.
    ''' </summary>
    Private _result As Integer = 0

    ''' <summary>テキストを表示します（読み取り専用）。</summary>
    Public Sub ShowText(ByVal pText As String, ByVal pTitle As String, ByVal pWidth As Integer, ByVal pHeight As Integer)
        Prepare(pTitle, "テキスト表示", pWidth, pHeight, False)
        TextBox.ReadOnly = True
        TextBox.Text = pText
        ' ShowText returns nothing, so the button used to close it does not matter.
        TextBox.Select(0, 0)
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' 改行区切りのテキストを一行ずつ一覧で表示します。
    ''' 戻り値は ＯＫ のとき選択行番号 + 1（未選択は 1）、キャンセルは 0。pMode, pMultiLine は InputText と同じ形の引数で、一覧では使いません。
    ''' </summary>
    Public Function DisplayListBox(ByVal pText As String, ByVal pMode As Integer, ByVal pMultiLine As Boolean, ByVal pTitle As String, ByVal pWidth As Integer, ByVal pHeight As Integer) As Integer
        Prepare(pTitle, "一覧表示", pWidth, pHeight, True)
        ListBox.Items.Clear()
        ' Unlike TableSelectDialog, blank lines are kept, so item positions match source lines.
        ' For example, "a", an empty line and "b" give three items, and choosing "b" returns 3.
        Dim lines() As String = Split(Replace(pText, vbCrLf, vbLf), vbLf)
        For Each l As String In lines
            ListBox.Items.Add(l)
        Next
        Me.ShowDialog()
        If _result = 1 Then
            ' With nothing selected, SelectedIndex is -1, Max makes it 0 and the result is 1, the
            ' same as choosing the first line.
            Return Math.Max(ListBox.SelectedIndex, 0) + 1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' pText を編集させます。ＯＫ なら pText に入力値を戻して 1、キャンセルは pText をそのままにして 0。
    ''' pMultiLine が True なら複数行の入力。pMode は呼出元の区分で、表示は変わりません。
    ''' </summary>
    Public Function InputText(ByRef pText As String, ByVal pMode As Integer, ByVal pMultiLine As Boolean, ByVal pTitle As String, ByVal pWidth As Integer, ByVal pHeight As Integer) As Integer
        Prepare(pTitle, "文字入力", pWidth, pHeight, False)
        TextBox.ReadOnly = False
        ' Prepare always sizes the box with Multiline set to True, and the wanted mode is set only
        ' afterwards.
        TextBox.Multiline = pMultiLine
        TextBox.Text = pText
        Me.ShowDialog()
        If _result = 1 Then
            ' pText is ByRef, so the caller's variable changes only on ＯＫ; a cancelled edit leaves
            ' it as it was.
            pText = TextBox.Text
            Return 1
        End If
        Return 0
    End Function

    Private Sub Prepare(ByVal pTitle As String, ByVal defTitle As String, ByVal pWidth As Integer, ByVal pHeight As Integer, ByVal isList As Boolean)
        _result = 0
        ' A blank or space-only title gives the default title of the mode.
        Me.Text = If(pTitle.Trim = "", defTitle, pTitle)
        If pWidth > 0 Then Me.Width = pWidth
        If pHeight > 0 Then Me.Height = pHeight
        TextBox.Multiline = True
        TextBox.Visible = Not isList
        ListBox.Visible = isList
        Dim cs As System.Drawing.Size = Me.ClientSize
        ' The layout follows the client size after the width and height are set: a 3-pixel margin
        ' and 38 pixels left for the buttons. For example, a 400×300 client area gives a 394×262
        ' box, ＯＫ at (216, 269) and 閉じる at (309, 269).
        TextBox.SetBounds(3, 3, cs.Width - 6, cs.Height - 38)
        ListBox.SetBounds(3, 3, cs.Width - 6, cs.Height - 38)
        OkButton.Location = New System.Drawing.Point(cs.Width - 184, cs.Height - 31)
        CloseButton.Location = New System.Drawing.Point(cs.Width - 91, cs.Height - 31)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        _result = 1
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        _result = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' A double-click on a line accepts it as ＯＫ does, and DisplayListBox then returns that line's
    ''' number plus 1.
    ''' </summary>
    Private Sub ListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox.DoubleClick
        _result = 1
        Me.Close()
    End Sub

    Private Sub TextDialog_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            _result = 0
            Me.Close()
        End If
    End Sub
End Class
