' Stand-in for Excel's automation server, CreateObject("Excel.Application"), with only the members
' ExcelExporter calls: Application.Version/DisplayAlerts/Visible/Workbooks/ActiveWindow.FreezePanes/Quit,
' Workbooks.Open, Workbook.Worksheets/SaveAs/Close, Worksheet.Activate/UsedRange/Columns/Rows/Cells/Range,
' Range.Rows/Columns/Count/AutoFit/Insert/Value/Font/Borders/Select/Activate.
' There is no Excel here: a workbook is an SQLite file reached through the Excel ODBC stand-in
' (stubs/odbc), each sheet a table whose column names are row 1 and whose rows are rows 2 and on.
' Open reads every sheet into a grid of cells, the calls change the grid, and SaveAs writes the grid
' back the same way (row 1 becomes the column names). Fonts, borders, column widths and frozen panes
' have no place in that file: they are kept on the objects and not saved.
Imports System.Data.Odbc
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.StandIn.Excel

    <ProgId("Excel.Application"), ComVisible(True)> _
    Public Class ExcelApplication
        Public Property DisplayAlerts As Boolean = True
        Public Property Visible As Boolean = False
        ''' <summary>
        ''' This stub always reports "16.0", whereas Excel reports its installed version.
        ''' </summary>
        Public ReadOnly Property Version As String = "16.0"
        Public ReadOnly Property Workbooks As New Global.StandIn.Excel.Workbooks()
        Public ReadOnly Property ActiveWindow As New Window()

        Public Sub Quit()
            For Each wb As Workbook In Workbooks.Opened.ToArray()
                wb.Close()
            Next
        End Sub
    End Class

    Public Class Window
        Public Property FreezePanes As Boolean
    End Class

    Public Class Workbooks
        Friend ReadOnly Opened As New List(Of Workbook)

        Public Function Open(ByVal fileName As String) As Workbook
            Dim wb As New Workbook(Me, Workbook.LocalPath(fileName))
            Opened.Add(wb)
            Return wb
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _owner As Workbooks
        Public ReadOnly Property FullName As String
        Public ReadOnly Property Worksheets As New Sheets()

        Friend Sub New(ByVal owner As Workbooks, ByVal path As String)
            _owner = owner
            FullName = path
            If Not File.Exists(path) Then Throw New FileNotFoundException("'" & path & "' が見つかりません。", path)
            Using cn As OdbcConnection = Connect(path)
                Dim names As New List(Of String)
                Using cmd As New OdbcCommand("SELECT name FROM sqlite_master WHERE type = 'table' ORDER BY rowid", cn)
                    Using rd As OdbcDataReader = cmd.ExecuteReader()
                        While rd.Read()
                            names.Add(rd.GetString(0))
                        End While
                    End Using
                End Using
                For Each table As String In names
                    Dim ws As New Worksheet(table)
                    Using cmd As New OdbcCommand("SELECT * FROM " & Quote(table), cn)
                        Using rd As OdbcDataReader = cmd.ExecuteReader()
                            Dim header As New List(Of Object)
                            For c As Integer = 0 To rd.FieldCount - 1
                                header.Add(rd.GetName(c))
                            Next
                            ws.Grid.Add(header)
                            While rd.Read()
                                Dim row As New List(Of Object)
                                For c As Integer = 0 To rd.FieldCount - 1
                                    row.Add(If(rd.IsDBNull(c), Nothing, rd.GetValue(c)))
                                Next
                                ws.Grid.Add(row)
                            End While
                        End Using
                    End Using
                    Worksheets.Items.Add(ws)
                Next
            End Using
        End Sub

        ''' <summary>Writes every sheet to fileName (format codes such as 56 are accepted and do not matter here).</summary>
        Public Sub SaveAs(ByVal fileName As String, Optional ByVal fileFormat As Object = Nothing)
            ' FullName stays the path the workbook was opened from, whereas Excel's SaveAs makes
            ' the workbook refer to the new file.
            Dim path As String = LocalPath(fileName)
            Using cn As OdbcConnection = Connect(path)
                For Each ws As Worksheet In Worksheets.Items
                    ws.WriteTo(cn)
                Next
            End Using
        End Sub

        Public Sub Close(Optional ByVal saveChanges As Object = Nothing)
            ' This stub ignores saveChanges and writes nothing, unlike Excel, where Close(True)
            ' saves the workbook.
            _owner.Opened.Remove(Me)
        End Sub

        Friend Shared Function LocalPath(ByVal p As String) As String
            If Path.DirectorySeparatorChar = "\"c Then Return p
            Return p.Replace("\"c, Path.DirectorySeparatorChar)
        End Function

        Friend Shared Function Connect(ByVal p As String) As OdbcConnection
            Dim driver As String = If(Path.GetExtension(p).ToUpperInvariant() = ".XLS", _
                                      "Microsoft Excel Driver (*.xls)", "Microsoft Excel Driver (*.xls, *.xlsx, *.xlsm, *.xlsb)")
            Dim cn As New OdbcConnection("Driver={" & driver & "};DBQ=" & p & ";")
            cn.Open()
            Return cn
        End Function

        Friend Shared Function Quote(ByVal name As String) As String
            Return """" & name.Replace("""", """""") & """"
        End Function
    End Class

    Public Class Sheets
        Friend ReadOnly Items As New List(Of Worksheet)

        ''' <summary>Worksheets(1) is the first sheet; a name picks the sheet of that name.</summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As Worksheet
            Get
                If TypeOf index Is String Then
                    Return Items.First(Function(w) w.Name = CStr(index))
                End If
                Return Items(CInt(index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly _table As String
        Friend ReadOnly Grid As New List(Of List(Of Object))
        Private ReadOnly _formats As New Dictionary(Of String, Range)

        Friend Sub New(ByVal table As String)
            _table = table
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return If(_table.EndsWith("$"), _table.Substring(0, _table.Length - 1), _table)
            End Get
        End Property

        ''' <summary>
        ''' This stub does nothing, whereas Excel makes this sheet the active one.
        ''' </summary>
        Public Sub Activate()
        End Sub

        Friend ReadOnly Property ColumnCount As Integer
            Get
                Return If(Grid.Count = 0, 0, Grid.Max(Function(r) r.Count))
            End Get
        End Property

        Public ReadOnly Property UsedRange As Range
            Get
                Return New Range(Me, 1, 1, Grid.Count, ColumnCount)
            End Get
        End Property

        Public Function Cells(ByVal row As Integer, ByVal column As Integer) As Range
            Return New Range(Me, row, column, row, column)
        End Function

        Public Function Rows(ByVal row As Integer) As Range
            Return New Range(Me, row, 1, row, Math.Max(ColumnCount, 1))
        End Function

        ''' <summary>Columns("A:X"): whole columns.</summary>
        Public Function Columns(ByVal address As String) As Range
            Dim parts() As String = address.Split(":"c)
            Return New Range(Me, 1, ColumnNumber(parts(0)), Math.Max(Grid.Count, 1), ColumnNumber(parts(parts.Length - 1)))
        End Function

        ''' <summary>Range("A2") or Range("A2:AB10"); the same address gives the same object, so formats stay on it.</summary>
        Public Function Range(ByVal address As String) As Range
            Dim key As String = address.ToUpperInvariant()
            Dim r As Range = Nothing
            If _formats.TryGetValue(key, r) Then Return r
            Dim parts() As String = key.Split(":"c)
            Dim r1, c1, r2, c2 As Integer
            ParseCell(parts(0), r1, c1)
            ParseCell(parts(parts.Length - 1), r2, c2)
            r = New Range(Me, r1, c1, r2, c2)
            _formats(key) = r
            Return r
        End Function

        Friend Function GetCell(ByVal row As Integer, ByVal column As Integer) As Object
            If row > Grid.Count OrElse column > Grid(row - 1).Count Then Return Nothing
            Return Grid(row - 1)(column - 1)
        End Function

        Friend Sub SetCell(ByVal row As Integer, ByVal column As Integer, ByVal value As Object)
            While Grid.Count < row
                Grid.Add(New List(Of Object))
            End While
            Dim line As List(Of Object) = Grid(row - 1)
            While line.Count < column
                line.Add(Nothing)
            End While
            line(column - 1) = value
        End Sub

        Friend Sub InsertRow(ByVal row As Integer)
            Grid.Insert(Math.Min(row - 1, Grid.Count), New List(Of Object))
        End Sub

        ''' <summary>Replaces the sheet's table: row 1 gives the column names (blank or repeated ones become F1, F2, … as Excel's driver names them).</summary>
        Friend Sub WriteTo(ByVal cn As OdbcConnection)
            Dim n As Integer = Math.Max(ColumnCount, 1)
            Dim names As New List(Of String)
            For c As Integer = 1 To n
                Dim v As Object = GetCell(1, c)
                Dim nm As String = If(v Is Nothing, "", CStr(v).Trim())
                If nm.StartsWith("'") Then nm = nm.Substring(1)
                If nm = "" OrElse names.Contains(nm) Then nm = "F" & c.ToString()
                names.Add(nm)
            Next
            Using cmd As New OdbcCommand("DROP TABLE IF EXISTS " & Workbook.Quote(_table), cn)
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As New OdbcCommand("CREATE TABLE " & Workbook.Quote(_table) & " (" & String.Join(", ", names.Select(Function(x) Workbook.Quote(x))) & ")", cn)
                cmd.ExecuteNonQuery()
            End Using
            Dim marks As String = String.Join(", ", Enumerable.Repeat("?", n))
            For r As Integer = 2 To Grid.Count
                Using cmd As New OdbcCommand("INSERT INTO " & Workbook.Quote(_table) & " VALUES (" & marks & ")", cn)
                    For c As Integer = 1 To n
                        Dim v As Object = GetCell(r, c)
                        If TypeOf v Is String AndAlso CStr(v).StartsWith("'") Then v = CStr(v).Substring(1)
                        cmd.Parameters.AddWithValue("@p" & c.ToString(), If(v, DBNull.Value))
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Sub

        Friend Shared Function ColumnNumber(ByVal letters As String) As Integer
            Dim n As Integer = 0
            For Each ch As Char In letters.ToUpperInvariant()
                If ch >= "A"c AndAlso ch <= "Z"c Then n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return n
        End Function

        Private Shared Sub ParseCell(ByVal cell As String, ByRef row As Integer, ByRef column As Integer)
            Dim i As Integer = 0
            While i < cell.Length AndAlso Char.IsLetter(cell(i))
                i += 1
            End While
            column = ColumnNumber(cell.Substring(0, i))
            row = CInt(cell.Substring(i))
        End Sub
    End Class

    Public Class Range
        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _row1, _col1, _row2, _col2 As Integer
        Private ReadOnly _borders As New Dictionary(Of Integer, Border)
        Public ReadOnly Property Font As New Global.StandIn.Excel.Font()

        Friend Sub New(ByVal sheet As Worksheet, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
            _sheet = sheet
            _row1 = row1 : _col1 = col1 : _row2 = row2 : _col2 = col2
        End Sub

        Public ReadOnly Property Rows As Range
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(_sheet, _row1, _col1, _row2, _col2) With {.CountColumns = True}
            End Get
        End Property

        Private Property CountColumns As Boolean

        Public ReadOnly Property Count As Integer
            Get
                If _row2 < _row1 OrElse _col2 < _col1 Then Return 0
                Return If(CountColumns, _col2 - _col1 + 1, _row2 - _row1 + 1)
            End Get
        End Property

        ''' <summary>The top-left cell's value.</summary>
        Public Property Value As Object
            Get
                ' For a range of several cells, this stub gives only the top-left value, unlike
                ' Excel, which returns a two-dimensional array.
                Return _sheet.GetCell(_row1, _col1)
            End Get
            Set(ByVal v As Object)
                For r As Integer = _row1 To _row2
                    For c As Integer = _col1 To _col2
                        _sheet.SetCell(r, c, v)
                    Next
                Next
            End Set
        End Property

        Public Function Borders(ByVal index As Integer) As Border
            Dim b As Border = Nothing
            If Not _borders.TryGetValue(index, b) Then
                b = New Border()
                _borders(index) = b
            End If
            Return b
        End Function

        ''' <summary>Inserts rows above this range, shifting the rows below down.</summary>
        Public Sub Insert()
            ' This stub inserts one whole grid row per row of the range, whatever its columns.
            ' Excel shifts only the range's own cells unless the range spans entire rows.
            For i As Integer = _row1 To _row2
                _sheet.InsertRow(_row1)
            Next
        End Sub

        ''' <summary>
        ''' This stub does nothing, whereas Excel resizes the columns or rows to fit their contents.
        ''' </summary>
        Public Sub AutoFit()
        End Sub

        Public Sub [Select]()
        End Sub

        Public Sub Activate()
        End Sub
    End Class

    Public Class Font
        Public Property Size As Object = 11
        Public Property Bold As Object = False
    End Class

    Public Class Border
        Public Property LineStyle As Object
        Public Property Weight As Object
    End Class

End Namespace
