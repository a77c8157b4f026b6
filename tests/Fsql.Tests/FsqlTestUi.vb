Imports System.Data.Odbc

''' <summary>
''' What the Fsql tests share: statements and rows through ODBC, and the paths the desktop stand-in was asked to
''' open.
''' </summary>
Friend Module FsqlTestUi

    Sub Exec(cn As OdbcConnection, sql As String, ParamArray values As Object())
        Using cmd As New OdbcCommand(sql, cn)
            For Each v In values
                cmd.Parameters.AddWithValue("@p", v)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Each row of pSQL on the open cn, as the text of its fields joined by pSeparator (NULL as "").</summary>
    Function ReadRows(cn As OdbcConnection, pSQL As String, Optional pSeparator As String = "|") As String()
        Dim Rows As New List(Of String)
        Using cmd As New OdbcCommand(pSQL, cn), rd = cmd.ExecuteReader()
            While rd.Read()
                Rows.Add(String.Join(pSeparator, Enumerable.Range(0, rd.FieldCount).Select(Function(i) rd.GetValue(i).ToString())))
            End While
        End Using
        Return Rows.ToArray()
    End Function

    ''' <summary>The rows of pSQL on slot pDb of the program's own connection strings.</summary>
    Function QueryDb(pDb As Integer, pSQL As String, Optional pSeparator As String = "|") As String()
        Using cn As New OdbcConnection(AppGlobals.PathSettings.GetConnectionString(pDb))
            cn.Open()
            Return ReadRows(cn, pSQL, pSeparator)
        End Using
    End Function

    ''' <summary>The rows of g (the new row left out), the cells of each as shown, joined by ",".</summary>
    Function GridRows(g As DataGridView) As String()
        Return g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.FormattedValue)))).ToArray()
    End Function

    Function OpenLogLength() As Long
        Dim Log = Environment.GetEnvironmentVariable("STUB_OPEN_FILE")
        Return If(String.IsNullOrEmpty(Log) OrElse Not File.Exists(Log), 0, New FileInfo(Log).Length)
    End Function

    ''' <summary>
    ''' The text that the desktop stand-in (stubs/desktop: xdg-open, Notepad) writes to STUB_OPEN_FILE, which run.sh
    ''' sets, from pFrom on: the paths the program asked to open. Waits up to 5 s for every pExpected, as the stand-in
    ''' runs as its own process for each path.
    ''' </summary>
    Function OpenedSince(pFrom As Long, ParamArray pExpected As String()) As String
        Dim Log = Environment.GetEnvironmentVariable("STUB_OPEN_FILE")
        Assert.False(String.IsNullOrEmpty(Log), "run.sh sets STUB_OPEN_FILE")
        Dim Seen As String = ""
        For i = 1 To 100
            If File.Exists(Log) Then Seen = Text.Encoding.UTF8.GetString(File.ReadAllBytes(Log).Skip(CInt(pFrom)).ToArray())
            If pExpected.All(Function(e) Seen.Contains(e)) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Return Seen
    End Function

    ''' <summary>The message pMsg handed to pControl as the window system hands it.</summary>
    Sub SendWindowMessage(pControl As Control, pMsg As Integer, pWParam As Integer, pLParam As Integer)
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(pControl, {Message.Create(pControl.Handle, pMsg, New IntPtr(pWParam), New IntPtr(pLParam))})
    End Sub

    ''' <summary>The right button pressed on the header of column pColumn of pGrid.</summary>
    Sub RightClickHeader(pGrid As DataGridView, pColumn As Integer)
        Dim rc = pGrid.GetCellDisplayRectangle(pColumn, -1, False)
        SendWindowMessage(pGrid, &H204, 2, (rc.Y + 5) << 16 Or (rc.X + 5))
    End Sub

End Module
