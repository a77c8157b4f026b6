' Lets the user pick a row from the master table named by MasterEditForm.MasterTableName, and
' looks up or checks single rows in it. The PickMasterItem overloads build a query filtered by
' 使用目的 and pass it to ShowMasterDialog. That method shows Frm一覧選択ODBC modally, copies the chosen
' values back through ByRef arguments and returns 1 or -1 to say whether anything was picked.
' LookupName and IsPkExists query the same table by purpose and code, and ApplyReplacements
' rewrites a string through a list of pairs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Module MasterDataHelper

    Public Placeholder As String = ""
    ''' <summary>
    ''' Shared by every ApplyReplacements call for its atReplaceLS routine.
    ''' </summary>
    Private m_SqlBuilder As New ClsAtCom
    Private m_DbAccess As New ClsAtODBC
    Private m_DataHelper As New ClsAtODBC_Grid
    Private m_ConfigReader As New ClsAtDGVCSVCom

    ''' <summary>
    ''' para2 is passed into ShowMasterDialog's dValues slot, so it receives the fourth selected
    ''' value (AnsArr(3)). The third value lands in the local dFields and is dropped. With fewer
    ''' than four values, para2 keeps what the caller passed in.
    ''' </summary>
    Public Function PickMasterItem(ByRef cn As OdbcConnection, ByVal siyouMokuteki As String, ByRef cdata As String, ByRef para1 As String, ByRef para2 As String, Optional ByVal IsVisibleX As Boolean = False) As Integer

        Dim SqlText As String = ""   'SQL
        Dim dFields As String = ""   '未使用項目名セット領域

        SqlText = ""
        SqlText = SqlText & "select pCode as コード, 名称, 説明,ST902_Y01  "
        SqlText = SqlText & "  from " & My.Forms.MasterEditForm.MasterTableName & " "
        ' Doubling single quotes keeps the purpose text inside the literal; for example, O'X
        ' becomes O''X.
        SqlText = SqlText & " where 使用目的= '" & siyouMokuteki.Trim.Replace("'", "''") & "' "
        ' Rows whose 表示順 is X are hidden unless IsVisibleX is True; the sort order is the same
        ' either way.
        If IsVisibleX = False Then
            SqlText = SqlText & "   and 表示順 <> 'X' "
            SqlText = SqlText & " order by 使用目的,表示順,pCode "
        Else
            SqlText = SqlText & " order by 使用目的,表示順,pCode "
        End If

        Return ShowMasterDialog(cn, SqlText, cdata, para1, dFields, para2, "", "")

    End Function

    Public Function PickMasterItem(ByRef cn As OdbcConnection, ByVal siyouMokuteki As String, ByRef cdata As String, ByRef para1 As String, Optional ByVal IsVisibleX As Boolean = False) As Integer

        Dim SqlText As String = ""   'SQL

        SqlText = ""
        SqlText = SqlText & "select pCode as コード, 名称, 説明 "
        SqlText = SqlText & "  from " & My.Forms.MasterEditForm.MasterTableName & " "
        SqlText = SqlText & " where 使用目的= '" & siyouMokuteki.Trim.Replace("'", "''") & "' "
        If IsVisibleX = False Then
            SqlText = SqlText & "   and 表示順 <> 'X' "
            SqlText = SqlText & " order by 使用目的,表示順,pCode "
        Else
            SqlText = SqlText & " order by 使用目的,表示順,pCode "
        End If

        Return ShowMasterDialog(cn, SqlText, cdata, para1, "", "", "", "")

    End Function

    ''' <summary>
    ''' Runs the given SQL in Frm一覧選択ODBC. Returns 1 when the form reports a selection (pRt
    ''' &gt; 0) and -1 otherwise. The optional outputs are written only when the selection carries
    ''' that many values; otherwise they keep the caller's values.
    ''' </summary>
    Public Function ShowMasterDialog(ByRef cn As OdbcConnection, ByVal mJSQLText As String, ByRef cdata As String, ByRef para1 As String, _
                          Optional ByRef dFields As String = "", Optional ByRef dValues As String = "", _
                          Optional ByRef kubun As String = "", Optional ByRef para2 As String = "") As Integer

        'ユーザー設定ファイルの検索幅をセット
        Dim dMAXWIDTH As Integer = CInt(AppGlobals.Registry.AtRegistryRead(My.Application.Info.AssemblyName, "汎用微小", "Width", 500))
        ' Both sizes are written back unchanged after the dialog closes, on either path. The form
        ' itself is sized with fixed values below.
        Dim dMAXHEIGHT As Integer = CInt(AppGlobals.Registry.AtRegistryRead(My.Application.Info.AssemblyName, "汎用微小", "Height", 700))

        'ユーザー設定ファイルの変数初期化
        Dim oSize As Integer = 0

        '結果初期化
        cdata = ""
        ' Cleared first so that a cancelled dialog leaves the two required outputs empty.
        para1 = ""

        'フォーム生成
        Dim frm As New Frm一覧選択ODBC
        frm.me_caption = "汎用マスタ  一覧選択"
        frm.wkCn = cn
        frm.SQL = mJSQLText
        ' (no counterpart in Frm一覧選択ODBC: frm.grdHeader = 1)

        frm.Me_Width = 500
        frm.Me_Height = 700

        '画面表示
        frm.ShowDialog()

        'コード選択された場合
        If frm.pRt > 0 Then

            '選択結果をセット
            cdata = CType(frm.AnsArr(0), String)
            ' These two reads have no length check, so a selection must carry at least two values.
            para1 = CType(frm.AnsArr(1), String)

            ' Each guard writes an output only when that index exists. With four values, for
            ' example, dFields and dValues are set while kubun and para2 keep their inputs.
            If frm.AnsArr.Length > 2 Then
                dFields = CType(frm.AnsArr(2), String)
            End If

            If frm.AnsArr.Length > 3 Then
                dValues = CType(frm.AnsArr(3), String)
            End If

            If frm.AnsArr.Length > 4 Then
                kubun = CType(frm.AnsArr(4), String)
            End If

            If frm.AnsArr.Length > 5 Then
                para2 = CType(frm.AnsArr(5), String)
            End If


            'ユーザー設定ファイルの変数初期化(デフォルトは画面初期表示サイズになる)
            oSize = AppGlobals.Registry.AtRegistrySet(My.Application.Info.AssemblyName, "汎用微小", "Width", dMAXWIDTH)
            oSize = AppGlobals.Registry.AtRegistrySet(My.Application.Info.AssemblyName, "汎用微小", "Height", dMAXHEIGHT)

            'インスタンスの破棄
            frm.Dispose()

            ' The form is disposed on both paths before returning, because ShowDialog does not
            ' dispose it.
            Return 1
        End If

        'ユーザー設定ファイルの変数初期化(デフォルトは画面初期表示サイズになる)
        oSize = AppGlobals.Registry.AtRegistrySet(My.Application.Info.AssemblyName, "汎用微小", "Width", dMAXWIDTH)
        oSize = AppGlobals.Registry.AtRegistrySet(My.Application.Info.AssemblyName, "汎用微小", "Height", dMAXHEIGHT)

        'インスタンスの破棄
        frm.Dispose()

        Return -1

    End Function

    ''' <summary>
    ''' Delegates to StatusTableAccess.GetValueByColumn for column reTuName (名称 by default). CStr
    ''' turns a Nothing result into an empty string.
    ''' </summary>
    Public Function LookupName(ByRef cn As OdbcConnection, ByVal siyouMokuteki As String, ByRef cdata As String, Optional ByVal reTuName As String = "名称") As String

        'データセット
        Dim hMd As New StatusTableAccess(cn)

        '戻す値
        LookupName = CStr(hMd.GetValueByColumn(reTuName, siyouMokuteki, cdata, Nothing))

        hMd = Nothing

    End Function

    ''' <summary>
    ''' gcds holds pairs written as "a,b;c,d". Each pair's first and second items go to atReplaceLS
    ''' in order, and each pair works on the result of the pair before it. A whitespace-only gcds
    ''' returns the input unchanged.
    ''' </summary>
    Public Function ApplyReplacements(ByVal siyouMokuteki As String, Optional ByVal gcds As String = "") As String

        'コードセット
        If gcds.Trim = "" Then Return siyouMokuteki

        'ハッシュテーブル設定
        Dim tKs() As String = Split(gcds, ";")

        Dim lp As Integer = 0

        Dim gkvar() As String

        For lp = 0 To tKs.Length - 1
            'コードペアーを取得
            gkvar = Split(tKs(lp), ",")
            ' Entries with fewer than two items, such as the empty one after a trailing semicolon,
            ' are skipped; items beyond the second are ignored.
            If gkvar.Length >= 2 Then
                siyouMokuteki = m_SqlBuilder.atReplaceLS(siyouMokuteki, gkvar(0), gkvar(1))
            End If
        Next

        Return siyouMokuteki

    End Function
    ''' <summary>
    ''' 微小テーブルの存在確認
    ''' </summary>
    ''' <param name="dCODE"></param>
    ''' <param name="cn"></param>
    ''' <param name="siyouMokuteki"></param>
    ''' <returns>Integer</returns>
    Public Function IsPkExists(ByRef cn As OdbcConnection, ByVal siyouMokuteki As String, ByRef dCODE As String) As Integer

        ' Returns the matching row count, 0 when there is none, or -1 after a message box when the
        ' query fails.
        Dim buff As Integer = 0   'データ雛形

        Dim cmd As OdbcCommand = cn.CreateCommand() ' コマンド

        Dim SqlText As String = ""

        SqlText = ""
        SqlText = SqlText & "select count(*) as r件数 from " & My.Forms.MasterEditForm.MasterTableName & " "
        SqlText = SqlText & " where 使用目的= ? "
        SqlText = SqlText & "   and pCode = ? "

        Try
            ' SQL文を変数にセット
            cmd.CommandText = SqlText
            ' ODBC binds ? markers by position, not by name, so these two AddWithValue calls must
            ' stay in the same order as the markers.
            cmd.Parameters.AddWithValue("@使用目的", siyouMokuteki.Trim)
            cmd.Parameters.AddWithValue("@pCode", dCODE.Trim)

            buff = CInt(cmd.ExecuteScalar())

            If cmd IsNot Nothing Then
                cmd.Dispose() '後片付け
            End If

            If buff = 0 Then
                Return 0 '該当データ無し
            End If

            If IsDBNull(buff) Then
                Return 0 '該当データ無し
            End If

            Return buff


        Catch oExcept As Exception

            'エラー時の出力は事象によって異なります。

            MsgBox("存在確認失敗 on  微小テーブルIsExistPk" & vbCrLf & SqlText & vbCrLf & oExcept.Message)

            If cmd IsNot Nothing Then
                cmd.Dispose() '後片付け
            End If

            Return -1

        End Try

    End Function

End Module
