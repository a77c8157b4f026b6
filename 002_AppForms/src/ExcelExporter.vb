' Exports an ODBC query result to an Excel file and then reformats that file through a late-bound
' Excel instance. The connection-string ExportQueryToExcel opens a connection and hands it to the
' connection overload. That overload makes the path absolute, calls
' mFileManager.RotateFileHistory, has mDbAccess.SQLToXls write the rows and then calls
' WriteExcelFile. WriteExcelFile starts its own Excel and opens the first worksheet, then autofits
' the columns, optionally inserts a caption row, draws borders, freezes the header, saves and
' shuts Excel down. It and GetExcelVersion compare Excel process ids before and after CreateObject
' so that they kill only the instance they started, and failures surface as message boxes and a -1
' return.
Imports System.Windows.Forms

Partial Public Class ExcelExporter

    Public Const VersionInfo As String = "1.0.0.0,   2014/11/15"   'クラスのバージョン

    ''' <summary>
    ''' DrawBorder passes these values straight to Excel's Borders(...).LineStyle; WriteExcelFile
    ''' uses Solid for the outer frame and Dotted for the inner lines.
    ''' </summary>
    Private Enum LineStyle As Integer
        Solid = 1
        Dotted = -4118
        Dashed = -4115
        DashDot = 4
        DashDotDot = 5
        DoubleLine = -4119
        NoLine = -4142
        SlantDashDot = 13
    End Enum

    ''' <summary>
    ''' Passed to Borders(...).Weight; in WriteExcelFile, Thin goes with the solid lines and
    ''' Hairline with the dotted ones.
    ''' </summary>
    Private Enum BorderWeight As Integer
        Hairline = 1
        Thin = 2
        Medium = -4138
        Thick = 4
    End Enum

    ''' <summary>
    ''' Used as the index into a range's Borders collection, choosing which edge of the range
    ''' DrawBorder styles.
    ''' </summary>
    Private Enum BorderEdge As Integer
        DiagonalDown = 5
        DiagonalUp = 6
        EdgeBottom = 9
        EdgeLeft = 7
        EdgeRight = 10
        EdgeTop = 8
        InsideVertical = 12
        InsideHorizontal = 11
    End Enum

    ''' <summary>
    ''' Supplies RotateFileHistory, whose False result stops an export before any data is written.
    ''' </summary>
    Private mFileManager As New FileManager

    ''' <summary>
    ''' Supplies Open, Close and SQLToXls; the export methods treat an Open result below 1 or a
    ''' SQLToXls result below 0 as failure.
    ''' </summary>
    Private mDbAccess As New ClsAtODBC

    Private mProcessId As Integer = -1

    Private mExcelApp As Object = Nothing

    Private mWorkbook As Object = Nothing

    Private mSheet As Object = Nothing

    Private mVersion As String = ""

    ''' <summary>
    ''' Starts a throwaway Excel instance only to read its Version, then quits it and kills its
    ''' process; any exception, including CreateObject failing because Excel is not registered,
    ''' yields an empty string.
    ''' </summary>
    Public Function GetExcelVersion() As String
        Dim excelApp As Object     'アプリケーションオブジェクト
        Dim processId As Integer    '起動したExcelのプロセスID
        Dim beforeIds As New List(Of Integer)
        Dim version As String        'Excelのバージョン
        Dim processes() As Process

        processId = -1
        version = ""
        Try
            '起動前のプロセス取得
            processes = Process.GetProcessesByName("Excel")
            ' Ids of the Excel processes running before the start; any id missing from this list
            ' afterwards belongs to this call.
            For i = 0 To processes.Length - 1
                beforeIds.Add(processes(i).Id)
            Next
            excelApp = CreateObject("Excel.Application")
            '起動後のプロセス取得
            processes = Process.GetProcessesByName("Excel")
            For i = 0 To processes.Length - 1
                ' If more than one new Excel process appears, the last one listed is the one
                ' recorded and later killed.
                If beforeIds.Contains(processes(i).Id) = False Then
                    processId = processes(i).Id
                End If
            Next
            If excelApp Is Nothing = False Then
                version = excelApp.Version               'バージョンを返す
            End If
            If excelApp Is Nothing = False Then
                excelApp.Quit()
            End If
            ' Quit is followed by killing the process started here, so no hidden Excel stays
            ' behind; Excel processes that were running before are never touched.
            If processId >= 0 Then
                Process.GetProcessById(processId).Kill()      'プロセスがあった時だけKillする
                processId = -1
            End If
            Return version
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function ExportQueryToExcel(ByRef iConnString As String, ByVal iSql As String, ByVal iXlsFile As String, Optional ByVal iCaption As String = "", Optional ByVal iSubCaption As String = "", Optional ByVal iTitle As String = "", Optional ByVal iAuthor As String = "", Optional ByVal iDate As String = "", Optional ByVal iLabel As Windows.Forms.Label = Nothing, Optional ByVal iShowExcel As Boolean = False, Optional ByVal iFontSize As Integer = 14, Optional ByVal iFontBold As Boolean = True, Optional ByVal iFontColumn As Integer = 1, Optional ByVal iReserved As Integer = 1) As Integer
        ' The connection is created and closed in this method; the callee receives it already open
        ' and does not close it.
        Dim conn As New Odbc.OdbcConnection
        Dim result As Integer

        ' Any result below 1 from Open ends here with -1; Close runs only after Open succeeded,
        ' whatever the export returned.
        result = mDbAccess.Open(conn, iConnString, Nothing)
        If result < 1 Then
            Return -1
        End If
        result = ExportQueryToExcel(conn, iSql, iXlsFile, iCaption, iSubCaption, iTitle, iAuthor, iDate, iLabel, iShowExcel, iFontSize, iFontBold, iFontColumn, iReserved)
        mDbAccess.Close(conn, Nothing)
        Return result
    End Function

    ''' <summary>
    ''' Runs three export steps in order and stops with -1 at the first failure: rotate the file
    ''' history, write the query result to the file, then format the file in Excel.
    ''' </summary>
    Public Function ExportQueryToExcel(ByRef iConn As Odbc.OdbcConnection, ByVal iSql As String, ByVal iXlsFile As String, Optional ByVal iCaption As String = "", Optional ByVal iSubCaption As String = "", Optional ByVal iTitle As String = "", Optional ByVal iAuthor As String = "", Optional ByVal iDate As String = "", Optional ByVal iLabel As Windows.Forms.Label = Nothing, Optional ByVal iShowExcel As Boolean = False, Optional ByVal iFontSize As Integer = 14, Optional ByVal iFontBold As Boolean = True, Optional ByVal iFontColumn As Integer = 1, Optional ByVal iReserved As Integer = 1) As Integer
        Dim isRotated As Boolean = False
        Dim result As Integer = 0

        ' Made absolute once here, so rotation, SQLToXls and Excel all get the same full path
        ' rather than one resolved against the current directory.
        iXlsFile = System.IO.Path.GetFullPath(iXlsFile)
        isRotated = mFileManager.RotateFileHistory(iXlsFile, 10, True)
        ' A False rotation aborts before SQLToXls can write over the existing file.
        If isRotated = False Then Return -1

        Dim errorText As String = ""
        result = mDbAccess.SQLToXls(iConn, iSql, iXlsFile, errorText, Nothing)
        ' Only a negative SQLToXls result counts as failure; zero goes on to formatting.
        If result < 0 Then
            MessageBox.Show("エクセル出力失敗 On AtODBC_DBXls罫線表示" & vbCrLf & vbCrLf & "SQL=" & iSql & vbCrLf & "XlsFile=" & iXlsFile & vbCrLf & "Err=" & errorText, "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        result = WriteExcelFile(iXlsFile, iCaption, iSubCaption, iTitle, iAuthor, iDate, iLabel, iShowExcel, iFontSize, iFontBold, iFontColumn, iReserved)
        Return result
    End Function

    ''' <summary>
    ''' Returns the elapsed milliseconds between start and end as read from TickCount, or -1 on
    ''' failure; the missing-file path and the exception path both quit Excel and kill the process
    ''' it started.
    ''' </summary>
    Public Function WriteExcelFile(ByVal iXlsFile As String, Optional ByVal iCaption As String = "", Optional ByVal iSubCaption As String = "", Optional ByVal iTitle As String = "", Optional ByVal iAuthor As String = "", Optional ByVal iDate As String = "", Optional ByVal iLabel As Windows.Forms.Label = Nothing, Optional ByVal iShowExcel As Boolean = False, Optional ByVal iFontSize As Integer = 14, Optional ByVal iFontBold As Boolean = True, Optional ByVal iFontColumn As Integer = 1, Optional ByVal iReserved As Integer = 1) As Integer
        ' Masking with Integer.MaxValue clears the sign bit, so the stored tick is never negative,
        ' even after TickCount passes Integer.MaxValue.
        Dim startTick As Integer = (System.Environment.TickCount) And Integer.MaxValue
        Dim excelApp As Object = Nothing                 'アプリケーションオブジェクト
        Dim processId As Integer = -1                    '起動したExcelのプロセスID
        Dim beforeIds As New List(Of Integer)
        Dim version As String = ""                      'Excelのバージョン
        Dim processes() As Process
        Dim sheet As Object = Nothing
        Dim workbooks As Object = Nothing
        Dim workbook As Object = Nothing
        Dim worksheets As Object = Nothing
        Dim stage As Integer = 0
        Dim titleRows As Integer = 0
        Dim drawResult As Integer = 0
        Dim rowCount As Integer
        Dim colCount As Integer
        Dim columnRange As String
        Dim freezeAddress As String
        Dim excelVersion As Object

        ' A blank or whitespace-only caption means no title row is inserted; titleRows, which is 0
        ' or 1, shifts every later row index.
        If iCaption.Trim = "" Then
            titleRows = 0
        Else
            titleRows = 1
        End If

        '起動前のプロセス取得
        ShowStatus("AtModDBXls  起動前プロセス取得", iLabel)
        processes = Process.GetProcessesByName("Excel")
        For i = 0 To processes.Length - 1
            beforeIds.Add(processes(i).Id)
        Next

        ShowStatus("AtModDBXls  エクセル起動中", iLabel)
        Try
            excelApp = CreateObject("Excel.Application")
            If excelApp Is Nothing Then
                ShowStatus("", iLabel)
                Return -1
            End If
        Catch ex As Exception
            ShowStatus("", iLabel)
            Return -1
        End Try

        '起動後のプロセス取得
        ShowStatus("AtModDBXls  起動後プロセス取得", iLabel)
        processes = Process.GetProcessesByName("Excel")
        For i = 0 To processes.Length - 1
            If beforeIds.Contains(processes(i).Id) = False Then
                processId = processes(i).Id
            End If
        Next

        ' With alerts off, Excel shows no prompts, such as the overwrite question when SaveAs
        ' targets the file it opened, so the hidden instance cannot stall on a dialog.
        excelApp.DisplayAlerts = False
        excelApp.Visible = False
        version = excelApp.Version               'バージョンを返す

        'エクセルファイルのオープン
        ShowStatus("AtModDBXls  エクセルファイル オープン中(1)", iLabel)
        ' stage records the last step reached and appears in the error message, so a failure
        ' report shows whether opening (2), formatting (3), saving (10) or closing (11) threw.
        stage = 1
        If System.IO.File.Exists(iXlsFile) = False Then
            MessageBox.Show("Excel Open Error On AtModDBXls行固定 Ver=" & version & vbCrLf & "オープン対象のエクセルファイルが存在しません。" & vbCrLf & "File=" & iXlsFile & vbCrLf & vbCrLf, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Try
                If excelApp Is Nothing = False Then
                    excelApp.Quit()
                End If
                If processId >= 0 Then
                    Process.GetProcessById(processId).Kill()      'プロセスがあった時だけKillする
                    processId = -1
                End If
            Catch ex As Exception
            End Try
            ShowStatus("", iLabel)
            Return -1
        End If

        ShowStatus("AtModDBXls  エクセルファイル オブジェクト作成(2)", iLabel)
        Try
            stage = 2
            workbooks = excelApp.Workbooks
            workbook = workbooks.Open(iXlsFile)
            worksheets = workbook.Worksheets
            sheet = worksheets(1)
            sheet.Activate()

            ShowStatus("AtModDBXls  罫線描画(3)", iLabel)
            stage = 3
            rowCount = 0
            colCount = 0
            ' UsedRange is measured before any title row is inserted, so rowCount and colCount
            ' cover only the exported header and data.
            rowCount = sheet.UsedRange.Rows.Count
            colCount = sheet.UsedRange.Columns.Count
            ' ColumnsAddress(1, 6) gives "A:F", so every used column is autofitted before the
            ' title row exists, and a long caption therefore cannot widen column A.
            columnRange = ColumnsAddress(1, colCount)
            sheet.Columns(columnRange).AutoFit()

            If titleRows > 0 Then
                ' Inserting at row 1 moves the exported data down one row, which is why the later
                ' row indexes add titleRows.
                sheet.Rows(1).Insert              '書式行の追加

                '書式の書き込み
                sheet.Cells(1, 1).Value = iCaption
                sheet.Cells(1, 3).Value = iSubCaption

                ' With colCount 6 the title goes to D1, the author to E1 and the date to F1; with
                ' fewer than 5 columns none of the three is written, and the author needs at least
                ' 6 columns.
                If colCount - 2 > 2 Then
                    sheet.Cells(1, colCount - 2).Value = iTitle   'タイトル
                End If
                If colCount - 2 > 3 Then
                    sheet.Cells(1, colCount - 1).Value = iAuthor     '作成者
                End If
                If colCount - 2 > 2 Then
                    ' The leading apostrophe makes Excel keep the date as literal text instead of
                    ' converting it into a date value.
                    sheet.Cells(1, colCount).Value = "'" & iDate   '年月日
                End If
                ' Font size and bold apply only to the single cell in row 1 at column iFontColumn,
                ' not to the whole title row.
                sheet.Cells(1, iFontColumn).Font.Size = iFontSize       'フォント
                sheet.Cells(1, iFontColumn).Font.Bold = iFontBold       '太字
            End If
            ' DrawBorder takes start row, start column, end row and end column; with titleRows 1,
            ' rowCount 10 and colCount 4, each call covers A2:D11. The results are overwritten
            ' without being checked, so a failed edge shows its own message box and formatting
            ' continues.
            drawResult = DrawBorder(sheet, 1 + titleRows, 1, rowCount + titleRows, colCount, BorderEdge.EdgeTop, LineStyle.Solid, BorderWeight.Thin)
            drawResult = DrawBorder(sheet, 1 + titleRows, 1, rowCount + titleRows, colCount, BorderEdge.EdgeBottom, LineStyle.Solid, BorderWeight.Thin)
            drawResult = DrawBorder(sheet, 1 + titleRows, 1, rowCount + titleRows, colCount, BorderEdge.EdgeLeft, LineStyle.Solid, BorderWeight.Thin)
            drawResult = DrawBorder(sheet, 1 + titleRows, 1, rowCount + titleRows, colCount, BorderEdge.EdgeRight, LineStyle.Solid, BorderWeight.Thin)
            drawResult = DrawBorder(sheet, 1 + titleRows, 1, rowCount + titleRows, colCount, BorderEdge.InsideVertical, LineStyle.Dotted, BorderWeight.Hairline)
            drawResult = DrawBorder(sheet, 1 + titleRows, 1, rowCount + titleRows, colCount, BorderEdge.InsideHorizontal, LineStyle.Dotted, BorderWeight.Hairline)
            ' Drawn after InsideHorizontal so that the line under the header row (row 1 +
            ' titleRows) ends up solid; in the opposite order the dotted inner line would replace
            ' it.
            drawResult = DrawBorder(sheet, 1 + titleRows, 1, 1 + titleRows, colCount, BorderEdge.EdgeBottom, LineStyle.Solid, BorderWeight.Thin)
            ' The freeze cell is the first data row under the header, A3 with a title row and A2
            ' without, so every row above it stays visible while scrolling.
            freezeAddress = MakeAddress(2 + titleRows, 1)     'セル範囲の指定
            sheet.Activate()
            ' FreezePanes acts on the active window at the selected cell, so the sheet is
            ' activated and the cell is selected first.
            sheet.range(freezeAddress).Select()
            excelApp.ActiveWindow.FreezePanes = True
            sheet.Range(freezeAddress).Activate()       '見出しの固定

            ShowStatus("AtModDBXls  エクセル保存(10)", iLabel)
            stage = 10
            excelVersion = excelApp.Version
            ' The version is compared as text; only "12.0" and "14.0" save with the explicit file
            ' format 56, and every other version uses SaveAs's default format.
            If excelVersion = "12.0" OrElse excelVersion = "14.0" Then
                workbook.SaveAs(iXlsFile, 56)
            Else
                workbook.SaveAs(iXlsFile)
            End If

            '終了
            ShowStatus("AtModDBXls  エクセルプロセス 終了(11)", iLabel)
            stage = 11
            ' The workbook is closed before Quit, and then only processId, the process found new
            ' after CreateObject, is killed.
            workbook.Close()
            If excelApp Is Nothing = False Then
                excelApp.Quit()
            End If
            If processId >= 0 Then
                Process.GetProcessById(processId).Kill()      'プロセスがあった時だけKillする
                processId = -1
            End If

        Catch ex As Exception
            Try
                ' workbook is still Nothing if the failure came before Open returned; the
                ' resulting exception is swallowed so that cleanup still reaches Quit and Kill.
                workbook.Close()
            Catch ex2 As Exception
            End Try
            Try
                If excelApp Is Nothing = False Then
                    excelApp.Quit()
                End If
                If processId >= 0 Then
                    Process.GetProcessById(processId).Kill()      'プロセスがあった時だけKillする
                    processId = -1
                End If
            Catch ex2 As Exception

            End Try
            MessageBox.Show("Excel エクセル表示 Error On AtModDBXls行固定(罫線)  Ver=" & version & "Err=" & stage & vbCrLf & "XlsFileName=" & iXlsFile & vbCrLf & vbCrLf & "Err=" & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ShowStatus("", iLabel)
            Return -1
        End Try

        ' Opening for display happens only after the formatting instance has closed the workbook
        ' and been killed, and the saved file is then passed to ClsAtFileIO.at関連付け起動.
        If iShowExcel = True Then
            ShowStatus("AtModDBXls  エクセル表示(20)", iLabel)
            Try
                stage = 20
                ClsAtFileIO.at関連付け起動(iXlsFile)
            Catch ex As Exception
                MessageBox.Show("Excel エクセル表示 Error On AtModDBXls行固定(表示)  Ver=" & version & "Err=" & stage & vbCrLf & "XlsFileName=" & iXlsFile & vbCrLf & vbCrLf & "Err=" & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ShowStatus("", iLabel)
                Return -1
            End Try
        End If

        Dim endTick As Integer = (System.Environment.TickCount) And Integer.MaxValue
        ShowStatus("", iLabel)
        ' The difference of the two masked ticks, in milliseconds, is the success result rather
        ' than a fixed code.
        Return endTick - startTick
    End Function

    ''' <summary>
    ''' Styles one edge of a rectangle: as MakeAddress reads them, iXpos and iWidth are the first
    ''' and last rows and iYpos and iHeight the first and last columns. Returns 1 on success and -1
    ''' on a bad address or an Excel error, and either failure is shown in a message box.
    ''' </summary>
    Private Function DrawBorder(ByRef iFocus As Object, ByVal iXpos As Integer, ByVal iYpos As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal iPosition As Integer, ByVal iStyle As Integer, ByVal iWeight As Integer) As Integer
        Dim address As String
        Dim result As Integer

        address = MakeAddress(iXpos, iYpos, iWidth, iHeight)
        If address = "" Then Return -1

        Try
            iFocus.Range(address).Borders(iPosition).LineStyle = iStyle
            iFocus.Range(address).Borders(iPosition).Weight = iWeight
            result = 1
        Catch ex As Exception
            MessageBox.Show("Excel Error On AtModDBXls罫線表示.DrawLine  Ver=" & vbCrLf & "範囲=" & address & vbCrLf & vbCrLf & "Err=" & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            result = -1
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Builds a single-cell A1 address from a row (iXpos) and a column (iYpos), so (3, 1) gives
    ''' "A3"; an index below 1 shows a message box and returns "".
    ''' </summary>
    Private Function MakeAddress(ByVal iXpos As Integer, ByVal iYpos As Integer) As String
        Dim colText As String, rowText As String

        If iXpos < 1 Or iYpos < 1 Then
            MessageBox.Show("Excel  Error On ClsAtExcelLate.MakeXlsAddress" & vbCrLf & vbCrLf & "行か列の値が不正です。" & vbCrLf & "行/列=" & iXpos & "/" & iYpos, "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End If

        colText = ColumnLetters(iYpos).Trim
        rowText = iXpos.ToString
        Return colText & rowText
    End Function


    ''' <summary>
    ''' Builds "start:end" from start row, start column, end row and end column, so (2, 1, 11, 4)
    ''' gives "A2:D11"; the corners are used as given, not reordered.
    ''' </summary>
    Private Function MakeAddress(ByVal iXpos As Integer, ByVal iYpos As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer) As String
        Dim colText1 As String, rowText1 As String, colText2 As String, rowText2 As String

        If iXpos < 1 Or iYpos < 1 Or iWidth < 1 Or iHeight < 1 Then
            MessageBox.Show("Excel  Error On AtModDBXls罫線表示.MakeXlsAddress" & vbCrLf & vbCrLf & "行か列の値が不正です。" & vbCrLf & "行/列=" & iXpos & "/" & iYpos & ":" & iWidth & "/" & iHeight, "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End If

        colText1 = ColumnLetters(iYpos).Trim
        rowText1 = iXpos.ToString
        colText2 = ColumnLetters(iHeight).Trim
        rowText2 = iWidth.ToString
        Return colText1 & rowText1 & ":" & colText2 & rowText2
    End Function


    ''' <summary>
    ''' Whole columns from fromCol to toCol as Excel writes them: 1 and 24 give "A:X".
    ''' </summary>
    Private Function ColumnsAddress(ByVal fromCol As Integer, ByVal toCol As Integer) As String
        ' Each side goes through ColumnLetters, so a column outside 1..702 leaves that side empty.
        Return ColumnLetters(fromCol) & ":" & ColumnLetters(toCol)
    End Function

    ''' <summary>
    ''' Converts a 1-based column number in 1..702 (A to ZZ) into letters; any other number returns
    ''' "".
    ''' </summary>
    Private Function ColumnLetters(ByVal iCol As Integer) As String
        Dim lowText As String, highText As String
        Dim highIndex As Integer
        Dim lowIndex As Integer

        If iCol < 1 Or iCol > 702 Then
            Return ""
        End If
        ' highIndex is the leading letter (0 means none) and lowIndex the trailing letter, 1..26.
        ' Subtracting 1 first keeps multiples of 26 on Z: 26 gives 0 and 26, "Z"; 28 gives 1 and
        ' 2, "AB"; 702 gives 26 and 26, "ZZ".
        highIndex = Math.Floor((iCol - 1) / 26)
        lowIndex = iCol - highIndex * 26
        highText = ""
        lowText = ""
        If highIndex > 0 Then highText = Chr(highIndex + Asc("A") - 1)
        If lowIndex > 0 Then lowText = Chr(lowIndex + Asc("A") - 1)
        Return highText & lowText
    End Function


    ''' <summary>
    ''' Refresh repaints the label at once, so the progress text shows while the export keeps
    ''' running without returning to the message loop; a Nothing label makes this do nothing, and
    ''' callers pass "" to clear the label when they finish.
    ''' </summary>
    Private Sub ShowStatus(ByVal iText As String, ByRef iLab As Windows.Forms.Label)
        If iLab Is Nothing = False Then
            iLab.Text = iText
            iLab.Refresh()
        End If
    End Sub
End Class
