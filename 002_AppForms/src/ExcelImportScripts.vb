''' <summary>
''' Builds SQL script text for working with a table loaded from Excel, and shows the results of SQL
''' text in a DataGridView. The module-level helper objects are created once and shared by every
''' call. ShowSqlResults uses dbAccess to turn the SQL into an array of statements, then passes them
''' one by one to dataHelper until one writes to the grid. BuildExcelLoadScript depends on no module
''' state and only assembles strings.
''' </summary>
Module ExcelImportScripts

    ''' <summary>
    ''' Starts as a zero-length array rather than Nothing, so code that reads its Length sees 0
    ''' instead of failing.
    ''' </summary>
    Private columns() As ClsAtODBC.atODBCSchemaColumnType = New ClsAtODBC.atODBCSchemaColumnType() {}
    Private sqlBuilder As New ClsAtCom
    Private dbAccess As New ClsAtODBC
    Private dataHelper As New ClsAtODBC_Grid
    Private configReader As New ClsAtDGVCSVCom

    ''' <summary>
    ''' Sends each statement in order and stops at the first one WriteToDGV accepts with a
    ''' non-negative result. Returns that statement's 1-based position, or 0 when every statement
    ''' fails or the array is empty. For example, if statement 0 returns -1 and statement 1 returns
    ''' 5, the result is 2.
    ''' </summary>
    Private Function ShowSqlResults(ByRef connection As System.Data.Odbc.OdbcConnection _
                            , ByVal sqlText As String _
                            , ByRef grid As System.Windows.Forms.DataGridView _
                            , ByVal partCount As Integer _
                            , Optional ByVal pageSize As Integer = 10 _
                           ) As Integer

        Dim result As Integer '***DataGridView 表示後の行数を返す。
        Dim count As Integer
        Dim statements() As String
        count = partCount
        ' A partCount of 0 or below falls back to 10, so BuildPagedSelects never gets a
        ' non-positive count.
        If count < 1 Then count = 10

        statements = dbAccess.BuildPagedSelects(sqlText, count)

        For index As Integer = 0 To statements.Length - 1
            result = dataHelper.WriteToDGV(connection, statements(index), grid, True, Nothing, Nothing, pageSize, True) '*** DataGridView まで遷移

            If result >= 0 Then
                'データグリッドビューを自動調整
                If grid.RowCount <= 1000 Then
                    grid.SuspendLayout()                           '処理速度向上のため、レイアウト計算を一時停止する。
                    grid.AutoResizeColumns()
                    grid.ResumeLayout()                            '再びレイアウト計算を実行
                End If

                '再描画
                grid.Refresh()
                ' Returning here means the statements after the first successful one are never
                ' sent.
                Return index + 1
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Places the finished text in script and always returns 1. dbNumber becomes a "$(n)" prefix,
    ''' which the sample text ties to database number n. tableName is trimmed, so dbNumber 9 with "
    ''' Sales " gives "$(9)Select * from Sales;".
    ''' </summary>
    Public Function BuildExcelLoadScript(ByVal dbNumber As Integer, ByVal tableName As String, ByRef script As String) As Integer
        Dim header As String
        Dim prefix As String
        Dim sample As String
        prefix = "$(" + dbNumber.ToString + ")"
        header = ""
        sample = ""
        '読込んだエクセルデータを表示する例を表示する
        header = ""
        header += "-- 読込んだエクセルデータを表示する例です。" + vbCrLf
        header += "-- 目的に応じて、カスタマイズして下さい。" + vbCrLf
        header += "-- " + vbCrLf
        ' This is the only line without a leading "--", so it is the script's one active
        ' statement.
        header += prefix + "Select * from " + tableName.Trim + ";" + vbCrLf
        header += vbCrLf

        ' The sample uses fixed names under $(9) and $(8). Each of its lines starts with "--", so
        ' it runs nothing as written. Removing one "-- " from a line activates its statement,
        ' while explanatory "-- --" lines stay comments.
        sample = vbCrLf + vbCrLf
        sample += "-- --  *************************************************************" + vbCrLf
        sample += "-- --  【サンプル】エクセル読込後の処理を行う" + vbCrLf
        sample += "-- --  *************************************************************" + vbCrLf
        sample += "-- --" + vbCrLf
        sample += "-- --  読込んだエクセルと、顧客マスタを表結合して、顧客コードから顧客名を表示した場合、" + vbCrLf
        sample += "-- --  該当する顧客コードがマスタにない場合は、顧客名が空（ヌル）になっている。" + vbCrLf
        sample += "-- --" + vbCrLf
        sample += "-- -- 【テーブル構成】" + vbCrLf
        sample += "-- --  エクセルを読み込むテーブル   ：$(9)TestXLS取込01" + vbCrLf
        sample += "-- --  比較する顧客マスタ           ：$(8)Customers" + vbCrLf
        sample += "-- --  表結合の結果を書出すテーブル ：$(9)tpTestXLS取込01" + vbCrLf
        sample += "-- --" + vbCrLf
        sample += "-- --" + vbCrLf
        sample += "-- -- 【関連するファイル】" + vbCrLf
        sample += "-- --  読込むエクセルファイル ：zzz01_TestXLS取込01.xls" + vbCrLf
        sample += "-- --  テーブルを作成するSQL文：zzz01_TestXLS取込01_CreateTable.txt" + vbCrLf
        sample += "-- --  読込後に実行するSQL文  ：zzz01_TestXLS取込01_読込後処理.txt" + vbCrLf
        sample += "-- --" + vbCrLf
        sample += "-- --  =============================================================" + vbCrLf
        sample += "-- $(9)DROP Table tpTestXLS取込01;                              -- まず、９番DB上の結合結果を書き出すテーブルを削除" + vbCrLf
        sample += "-- -- 表結合の結果を、９番ＤＢの tpTestXLS取込01 テーブル に" + vbCrLf
        sample += "-- -- ２つのテーブル（tpTestXLS取込01 と $(8).Customers） の結合結果を 書き出す。" + vbCrLf
        sample += "-- $(9)Select" + vbCrLf
        sample += "-- TestXLS取込01.SlipNo          as 伝票番号,            -- 曖昧さを避ける為、項目名は、" + vbCrLf
        sample += "-- TestXLS取込01.CustomerID      as 顧客コード,          -- テーブル名.項目名 と、テーブル名を明示します。" + vbCrLf
        sample += "-- Customers.CustomerName   as 顧客名,                   -- 8番DBの顧客マスタを参照しています。" + vbCrLf
        sample += "-- TestXLS取込01.ProductID       as 商品コード,          -- 列名を日本語表示にする例" + vbCrLf
        sample += "-- TestXLS取込01.ProductName     as 商品名,              --    『as』で別名を定義します。" + vbCrLf

        sample += "-- TestXLS取込01.SalesDay        as 売上日," + vbCrLf


        sample += "-- round(TestXLS取込01.pNumber,0)   as 数量,             -- Round 小数点以下を表示しない" + vbCrLf
        sample += "-- round(TestXLS取込01.UnitPrice,0) as 単価," + vbCrLf
        sample += "-- round(TestXLS取込01.Price,0)     as 金額" + vbCrLf
        sample += "-- into tpTestXLS取込01" + vbCrLf
        sample += "-- from $(9).TestXLS取込01                                -- 9番ＤＢ上の エクセルを読み込んだ テーブル" + vbCrLf
        sample += "-- LEFT OUTER JOIN $(8).Customers                         --LEFT OUTER JOIN で表結合する。 From に指定されたテーブルを中心にして、結合する。結合できるレコードが存在しない場合は、空白(Null)で表示される。" + vbCrLf
        sample += "-- on ( TestXLS取込01.CustomerID = Customers.CustomerID ) -- 結合条件。" + vbCrLf
        sample += "-- order by TestXLS取込01.SlipNo;" + vbCrLf
        sample += "-- -- ９番ＤＢに抽出した結合結果を 結果を表示する。" + vbCrLf
        sample += "-- -- 対応する顧客コードがマスタにない場合、顧客名は、空白になっている。" + vbCrLf
        sample += "-- -- ヌルになっているので、比較する場合は、（where 顧客名 IS  NULL）" + vbCrLf
        sample += "-- $(9)Select * from tpTestXLS取込01 order by 伝票番号 ;" + vbCrLf
        sample += "-- -- $(9)Select * from tpTestXLS取込01" + vbCrLf
        sample += "-- --  where 顧客名 IS  NULL                       -- 結合出来なかったものだけ表示する場合、このWhere句を有効にする。" + vbCrLf
        sample += "-- --  order by 伝票番号 ;" + vbCrLf
        sample += "-- $(Status)  作業終了。  ;                      -- 画面下のステータスバーに、メッセージを表示。" + vbCrLf

        sample += "-- -- where 顧客名 IS  NULL          -- 顧客名が Null のものだけ表示" + vbCrLf
        sample += "-- -- where 顧客名 IS Not  NULL      -- 顧客名が Null でないものだけ表示" + vbCrLf

        ' The header comes first, so the active Select sits at the top of the script, above the
        ' commented sample.
        script = header + sample

        Return 1
    End Function

End Module
