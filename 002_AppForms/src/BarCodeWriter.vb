' Reads and writes BarCodeRecord rows of one ODBC table, ApBar_001 unless another name is given,
' whose key is LotNo, TickCount, 作業種別 and CNAME. A sequence (_Sequence, then _SequenceNext for
' each row) or a key Read loads a row into GR_Dat and into the snapshot ME_u_BadRec, and only then
' do UpdateChanged and Delete act on it. Separately, ME_u_NewRec keeps the key record used by
' UpdateSQL, UpdateOrInsertSQL and DeleteSQL. Writes, lookups and counts share one command whose
' positional parameters _Prm adds in the order of the ? marks, cleared around each statement;
' _Start enlists that command in a transaction.
Option Explicit On

Imports System.Data.Odbc

Public Class BarCodeWriter
    Inherits System.Object

    '
    Public Const GC_TAB_CODE_MAX As Integer = 26
    Public Const GC_COMMA As String = "~!"

    '
    Public GR_Dat As BarCodeRecord

    '
    Protected Const ME_c_FLDs As String = "(LotNo,TickCount,作業種別,CNAME,確認区分,BarCode01,BarCode02,BarCode03,BarCode04,BarCode05,CheckFG_01,CheckFG_02,CheckFG_03,CheckFG_04,CheckFG_確認,相手方情報,ApBar_001_Y01,ApBar_001_Y02,ApBar_001_Y03,ApBar_001_Y04,ApBar_001_Y05,ApBar_001_Y06,ApBar_001_Y07,ApBar_001_Y08,ApBar_001_Y09,ApBar_001_Y10)"
    '
    Protected Const ME_c_Kakomi As String = """"
    Protected Const ME_c_KakomiSQL As String = "'"
    ''' <summary>
    ''' Separates the column entries of the INSERT value list and of the set lists built by
    ''' _InsertSQL and the two record-based _UpdateSQL overloads; _UpdateSQL() and _UpdateSQL2 write
    ''' a literal comma instead.
    ''' </summary>
    Protected Const ME_c_Comma As String = ","

    '
    Protected ME_cnPRIRELIA As System.Data.Odbc.OdbcConnection = Nothing           'DBへの接続
    '
    Protected ME_cmCMND As System.Data.Odbc.OdbcCommand = Nothing             'DBコマンドオブジェクト（読み込み用）
    ''' <summary>
    ''' Shared by all writes, lookups and counts, and enlisted in the transaction by _Start.
    ''' </summary>
    Protected ME_cmCMNDwt As System.Data.Odbc.OdbcCommand = Nothing           'DBコマンドオブジェクト（書き込み用）
    ''' <summary>
    ''' Reader of the sequence started by _drOpen. Only one sequence is open at a time, because
    ''' _drOpen closes any earlier reader first, and _drNext returns -1 once this is Nothing or
    ''' closed.
    ''' </summary>
    Protected ME_drList As System.Data.Odbc.OdbcDataReader = Nothing          '読み込み用データリーダーオブジェクト
    '
    Protected ME_trAct As System.Data.Odbc.OdbcTransaction = Nothing        'トランザクションオブジェクト
    '
    Protected ME_c_Sql As String = ""                                    '（読み込み用）
    '
    Protected ME_b_Disposed As Boolean = False
    ''' <summary>
    ''' Set by Tran_Start and cleared by commit or rollback. While it is set, _drOpen enlists each
    ''' new read command in ME_trAct, and Dispose commits the pending transaction.
    ''' </summary>
    Protected ME_b_WaitTran As Boolean = False                            'トランザクション処理中フラグ
    '
    Protected ME_c_Tab As String = "ApBar_001"                           'テーブル名の格納(初期値用)
    '
    Protected ME_b_Update As Boolean                                      'アップデート実行可能フラグ
    '
    Protected ME_i_FldsCnt As Integer = 1
    '
    Protected ME_i_fetchSize As Integer = 1

    '
    Protected ME_u_BadRec As BarCodeRecord = Nothing                   '読み込んだレコードの写し
    '
    Protected ME_u_NewRec As BarCodeRecord = Nothing

    '==============================================================================
    Private ME_fn_Com As New ClsAtCom

    '　DB接続はインスタンス化の前に済ませておく事。
    Public Sub New(ByRef App_ns__cn_PRIRELIA As System.Data.Odbc.OdbcConnection)
        '
        ME_cnPRIRELIA = App_ns__cn_PRIRELIA
        '
        Dim l_i_Ret As Integer = _InitObj()                'データ、書き込み用コマンドの初期化

    End Sub
    '
    Public Sub New(ByRef App_ns__cn_PRIRELIA As System.Data.Odbc.OdbcConnection, ByVal App_ns__s_tab As String)
        '
        If Not App_ns__s_tab.Trim = "" Then
            ' A blank or whitespace-only name keeps the default table. Otherwise the trimmed name
            ' is concatenated unquoted into the statements built here, while the column list
            ' ME_c_FLDs stays fixed, so the named table needs the same 26 columns.
            ME_c_Tab = App_ns__s_tab.Trim
        End If
        '
        ME_cnPRIRELIA = App_ns__cn_PRIRELIA
        '
        Dim l_i_Ret As Integer = _InitObj()

    End Sub
    '
    '引数によるDBオープンの実行
    Public Sub New(ByVal App_ns__c_Dir As String)
        '
        Dim l_i_Ret As Integer = 0
        ' The connection must be opened before _InitObj, because _CmdWtCreate binds the write
        ' command to ME_cnPRIRELIA as it stands at that moment. DBOpen receives the field ByRef, so
        ' the connection it creates is stored in ME_cnPRIRELIA.
        l_i_Ret = DBOpen(ME_cnPRIRELIA, App_ns__c_Dir)
        ' _InitObj runs whatever DBOpen returned; when the open failed, DBOpen has already shown
        ' its message box.
        l_i_Ret = _InitObj()
        '
    End Sub
    '
    '引数によるDBオープンの実行
    Public Sub New(ByVal App_ns__c_Dir As String, ByVal App_ns__c_Tab As String)
        '
        If Not App_ns__c_Tab.Trim = "" Then
            ' Same blank-name rule as the other constructor that takes a table name.
            ME_c_Tab = App_ns__c_Tab.Trim
        End If
        '
        Dim l_i_Ret As Integer = 0
        ' DBOpen fills ME_cnPRIRELIA through its ByRef argument, as in the single-argument
        ' overload, before _InitObj binds the write command to it.
        l_i_Ret = DBOpen(ME_cnPRIRELIA, App_ns__c_Dir)
        l_i_Ret = _InitObj()
        '
    End Sub

    '==============================================================================

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        '
        If Not Me.ME_b_Disposed Then

            ' An open transaction is committed, not rolled back, when the object is disposed;
            ' callers that want the work undone call _Rollback before disposing.
            If ME_b_WaitTran Then
                Try
                    Call Tran_End()
                Catch l_ex As Exception
                    ' Tran_End has no handler of its own, so a failed Commit surfaces here and is
                    ' only reported; disposal carries on and ME_b_WaitTran stays set.
                    MsgBox("コミットに失敗しました on Dispose Table=ApBar_001  " & vbCrLf & l_ex.ToString())
                End Try
            End If
            'Close ME_drList
            If (ME_drList Is Nothing) = False Then
                ' A sequence the caller left open is closed directly here rather than through
                ' _drClose, so GR_Dat and ME_u_BadRec keep their values.
                If ME_drList.IsClosed = False Then
                    ME_drList.Close()
                End If
            End If
            'Dispose read Command
            If (ME_cmCMND Is Nothing) = False Then
                ME_cmCMND.Dispose()
            End If
            'Dispose write Command
            If (ME_cmCMNDwt Is Nothing) = False Then
                ME_cmCMNDwt.Dispose()
            End If

        End If

        ' Set on every call, so a second Dispose finds the flag already true and skips the whole
        ' block.
        Me.ME_b_Disposed = True

    End Sub

    '操作テーブル名（Readシーケンス用）の取得
    Public Property _tabName() As String
        Get
            Return ME_c_Tab
        End Get
        Set(ByVal Value As String)
            ' Assigning a blank name is ignored and the current table stays; a non-blank name is
            ' trimmed before it is stored, as in the constructors.
            If Not Value.Trim = "" Then
                ME_c_Tab = Value.Trim
            End If
        End Set
    End Property

    Public Property _FetchSize() As Integer
        Get
            Return ME_i_fetchSize
        End Get
        Set(ByVal Value As Integer)
            ME_i_fetchSize = Value
        End Set
    End Property

    Public Property _FldsCnt() As Integer
        Get
            Return ME_i_FldsCnt
        End Get
        Set(ByVal Value As Integer)
            ME_i_FldsCnt = Value
        End Set
    End Property
    '
    Public Sub _Init()
        '
        _InitObj()
        '
    End Sub

    '戻り値：エラー：-1、取得レコード無し：0、取得OK：1
    Public Function _Sequence(ByRef App_ns__c_Sql As String) As Integer
        '
        Return Me._drOpen(App_ns__c_Sql)

    End Function

    '戻り値：エラー：-1、取得レコード無し：0、取得OK：1
    Public Function _SequenceNext() As Integer
        '
        Return Me._drNext()

    End Function
    '
    '戻り値：エラー：-1、クローズOK：1
    Public Function _SequenceClose() As Integer
        '
        Return Me._drClose()

    End Function

    '
    'トランザクションの開始
    Public Function _Start() As Integer
        '
        Return Me.Tran_Start()
        '
    End Function
    'トランザクションの終了
    Public Function _Close() As Integer
        '
        Return Me.Tran_End()
        '
    End Function
    'トランザクションの切り戻し
    Public Function _Rollback() As Integer
        '
        Return Me.Tran_Aboad()
        '
    End Function

    '件数取得
    Public Function _SelectCount(ByVal App_ns__c_FLD As String) As Integer
        '
        Return Me._DpSelectCount(App_ns__c_FLD)
        '
    End Function


    '==============================================================================================================
    '構造体を現在データに設定する。
    Public Sub _SetData(ByRef App_ns__r_Dat As BarCodeRecord)
        '
        Call _SetDataNull(ME_u_BadRec)
        ' Clearing the snapshot and the flag means UpdateChanged and Delete refuse to act on data
        ' placed here; a Read or _SequenceNext is needed first. To write such data, use Insert(),
        ' SaveData or Update with a record.
        ME_b_Update = False
        ' Copied field by field, so later edits to the caller's structure do not reach GR_Dat.
        Call _CopyData(App_ns__r_Dat, GR_Dat)
        '
    End Sub

    '読み込んだデータを現在データに戻す。
    Public Sub _ResetData()
        '
        Call _CopyData(ME_u_BadRec, GR_Dat)
        '
    End Sub

    '任意のSQLによる存在確認
    Public Function IsExistSQL(ByVal App_ns__c_Sql As String) As Integer
        '
        Return _DpCntSQL(App_ns__c_Sql)
        '
    End Function

    'キーによる存在確認
    Public Function IsExist(ByVal App_ns__x_KY1 As String, _
                            ByVal App_ns__x_KY2 As Integer, _
                            ByVal App_ns__x_KY3 As String, _
                            ByVal App_ns__x_KY4 As String) As Integer
        '
        Return _IsExist(App_ns__x_KY1, App_ns__x_KY2, App_ns__x_KY3, App_ns__x_KY4)
        '
    End Function

    'キーによる存在確認
    Public Function IsExistKey(ByVal App_ns__x_KY1 As String, _
                               ByVal App_ns__x_KY2 As Integer, _
                               ByVal App_ns__x_KY3 As String, _
                               ByVal App_ns__x_KY4 As String) As Integer
        '
        Return _IsExist(App_ns__x_KY1, App_ns__x_KY2, App_ns__x_KY3, App_ns__x_KY4)
        '
    End Function

    '挿入し、成功したら更新キーとして保持する。
    Public Function Insert(ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Dim l_i_rtn As Integer = _InsertSQL(App_ns__rs_Dat)
        ' _InsertSQL returns 1 on success and -1 on failure, so only a record that was actually
        ' stored becomes the key record.
        If l_i_rtn > 0 Then
            ' BarCodeRecord is a structure, so this stores a copy; the next UpdateSQL compares
            ' against these values and takes its where-clause key from them.
            ME_u_NewRec = App_ns__rs_Dat
        End If
        Return l_i_rtn
        '
    End Function

    ''' <summary>
    ''' Same insert, but ME_u_NewRec is left alone, so a later UpdateSQL still targets the earlier
    ''' key record.
    ''' </summary>
    Public Function InsertData(ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Return _InsertSQL(App_ns__rs_Dat)
        '
    End Function

    ''' <summary>
    ''' Inserts the current record GR_Dat; like InsertData, it leaves the key record ME_u_NewRec as
    ''' it was.
    ''' </summary>
    Public Function Insert() As Integer
        '
        Return _InsertSQL(GR_Dat)
        '
    End Function

    Public Function InsertData() As Integer
        '
        Return _InsertSQL(GR_Dat)
        '
    End Function

    ''' <summary>
    ''' Writes every column of the given record and matches the row on that same record's trimmed
    ''' key values, so the key itself cannot be changed this way. Returns the affected row count, 0
    ''' when no row has the key, or -1 after a message box.
    ''' </summary>
    Public Function Update(ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Return _UpdateSQL(App_ns__rs_Dat)
        '
    End Function

    '読み込んだデータから変更された項目のみアップデートする。
    Public Function UpdateChanged() As Integer
        '
        If Not ME_b_Update Then
            ' ME_b_Update is True only after Read by key or _SequenceNext has loaded a row, and
            ' the insert, update and delete methods clear it on success, so a second UpdateChanged
            ' needs a fresh read.
            MsgBox("読み込み動作の前に、アップデートをしようとしています。 ApBar_001.Update")
            Return -1
        End If
        '
        If GR_Dat.LotNo = ME_u_BadRec.LotNo AndAlso _
           GR_Dat.TickCount = ME_u_BadRec.TickCount AndAlso _
           GR_Dat.作業種別 = ME_u_BadRec.作業種別 AndAlso _
           GR_Dat.CNAME = ME_u_BadRec.CNAME AndAlso _
           GR_Dat.確認区分 = ME_u_BadRec.確認区分 AndAlso _
           GR_Dat.BarCode01 = ME_u_BadRec.BarCode01 AndAlso _
           GR_Dat.BarCode02 = ME_u_BadRec.BarCode02 AndAlso _
           GR_Dat.BarCode03 = ME_u_BadRec.BarCode03 AndAlso _
           GR_Dat.BarCode04 = ME_u_BadRec.BarCode04 AndAlso _
           GR_Dat.BarCode05 = ME_u_BadRec.BarCode05 AndAlso _
           GR_Dat.CheckFG_01 = ME_u_BadRec.CheckFG_01 AndAlso _
           GR_Dat.CheckFG_02 = ME_u_BadRec.CheckFG_02 AndAlso _
           GR_Dat.CheckFG_03 = ME_u_BadRec.CheckFG_03 AndAlso _
           GR_Dat.CheckFG_04 = ME_u_BadRec.CheckFG_04 AndAlso _
           GR_Dat.CheckFG_確認 = ME_u_BadRec.CheckFG_確認 AndAlso _
           GR_Dat.相手方情報 = ME_u_BadRec.相手方情報 AndAlso _
           GR_Dat.ApBar_001_Y01 = ME_u_BadRec.ApBar_001_Y01 AndAlso _
           GR_Dat.ApBar_001_Y02 = ME_u_BadRec.ApBar_001_Y02 AndAlso _
           GR_Dat.ApBar_001_Y03 = ME_u_BadRec.ApBar_001_Y03 AndAlso _
           GR_Dat.ApBar_001_Y04 = ME_u_BadRec.ApBar_001_Y04 AndAlso _
           GR_Dat.ApBar_001_Y05 = ME_u_BadRec.ApBar_001_Y05 AndAlso _
           GR_Dat.ApBar_001_Y06 = ME_u_BadRec.ApBar_001_Y06 AndAlso _
           GR_Dat.ApBar_001_Y07 = ME_u_BadRec.ApBar_001_Y07 AndAlso _
           GR_Dat.ApBar_001_Y08 = ME_u_BadRec.ApBar_001_Y08 AndAlso _
           GR_Dat.ApBar_001_Y09 = ME_u_BadRec.ApBar_001_Y09 AndAlso _
           GR_Dat.ApBar_001_Y10 = ME_u_BadRec.ApBar_001_Y10 Then
            ' Nothing changed since the read: 0 is returned and no statement runs. The fields
            ' compared here are the same 26 that _UpdateSQL2 tests, so reaching its call means at
            ' least one of them differs.
            Return 0
        End If
        '
        Return _UpdateSQL2()
        '
    End Function

    ''' <summary>
    ''' The parameterless Update is the change-only update of GR_Dat against the read snapshot, not
    ''' a full write of every column.
    ''' </summary>
    Public Function Update() As Integer
        '
        Return UpdateChanged()
        '
    End Function

    ''' <summary>
    ''' Checks whether the record's key exists, then inserts or fully updates it; returns 1 for an
    ''' insert, the row count for an update, or -1 when the check or the write fails.
    ''' </summary>
    Public Function UpdateOrInsert(ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Return _UpdateOrInsert(App_ns__rs_Dat)
        '
    End Function

    Public Function UpdateOrInsert(ByRef App_ns__rs_Dat() As BarCodeRecord) As Integer
        '
        Dim l_i_Idx As Integer
        Dim l_i_rtn As Integer
        '
        For l_i_Idx = 0 To App_ns__rs_Dat.Length - 1
            ' Records are written in array order through the same existence check as the
            ' single-record overload.
            l_i_rtn = _UpdateOrInsert(App_ns__rs_Dat(l_i_Idx))
            If l_i_rtn < 0 Then
                ' The first failure stops the loop; rows already written stay written unless a
                ' transaction started with _Start is rolled back. An empty array skips the loop
                ' and returns 0.
                Return -1
            End If
        Next
        '
        Return App_ns__rs_Dat.Length
        '
    End Function

    ''' <summary>
    ''' Saves GR_Dat by key: inserts when no row has GR_Dat's four key values, otherwise overwrites
    ''' every column of that row.
    ''' </summary>
    Public Function SaveData() As Integer
        '
        Return _UpdateOrInsert()
        '
    End Function

    Public Function UpdateOrInsert() As Integer
        '
        Return _UpdateOrInsert()
        '
    End Function

    '読み込んだレコードの削除
    Public Function Delete() As Integer
        '
        If Not ME_b_Update Then
            ' Refused when no row is loaded or the loaded row was already deleted, because a
            ' successful _DeleteSQL clears ME_b_Update.
            MsgBox("読込操作を行なっていないので、削除できません。" & vbCrLf & "又は、既に、削除済みです。")
            Return -1
        End If
        '
        Return _DeleteSQL()
        '
    End Function

    Public Function DeleteData() As Integer
        '
        Return Delete()
        '
    End Function

    '任意のSQL実行
    Public Function ExecSQL(ByVal App_ns__c_SQL As String) As Integer
        '
        Dim l_i_rtn As Integer
        Dim l_c_ErrMsg As String = ""
        '
        l_i_rtn = 0
        ' Runs the statement on the write command with whatever parameters it holds; the statement
        ' builders clear theirs after use, so plain SQL with its values written inline is expected
        ' here. The result is the affected row count or -1.
        l_i_rtn = _SQLExe(App_ns__c_SQL, l_c_ErrMsg)
        '
        If l_i_rtn < 0 Then
            ' Only this overload shows the failure text; the two-argument ExecSQL hands it back to
            ' the caller instead.
            MsgBox(l_c_ErrMsg)
        End If
        '
        Return l_i_rtn
        '
    End Function

    Public Function ExecSQL(ByVal App_ns__c_SQL As String, ByRef App_ns__c_ErrMsg As String) As Integer
        '
        Return _SQLExe(App_ns__c_SQL, App_ns__c_ErrMsg)
        '
    End Function

    'キーによるレコードの取得
    Public Function GetData(ByVal App_ns__x_KY1 As String, _
                            ByVal App_ns__x_KY2 As Integer, _
                            ByVal App_ns__x_KY3 As String, _
                            ByVal App_ns__x_KY4 As String, _
                            ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Dim l_i_rtn As Integer
        Dim l_c_SQL As String = ""
        '
        Call _ClearPrm()
        ' Selects by the four key columns. The three text keys go in as parameters after trimming
        ' and cutting to their column widths 20, 10 and 30, while TickCount is an Integer written
        ' inline.
        l_c_SQL = "select * from " & ME_c_Tab & " "
        ' This first _Prm call adds @p0 for LotNo; 作業種別 and CNAME then become @p1 and @p2,
        ' matching the left-to-right order of the ? marks, which ODBC binds by position.
        l_c_SQL = l_c_SQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY1.Trim, 20, False))
        ' TickCount is concatenated as a number, so it adds no parameter and does not shift the
        ' numbering of the ones after it.
        l_c_SQL = l_c_SQL & "   and TickCount = " & App_ns__x_KY2
        l_c_SQL = l_c_SQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY3.Trim, 10, False))
        l_c_SQL = l_c_SQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY4.Trim, 30, False))
        '
        l_i_rtn = _DpSelectSQL(l_c_SQL, App_ns__rs_Dat)
        ' _DpSelectSQL needs the parameters while it executes, so they are cleared only after it
        ' returns.
        Call _ClearPrm()
        '
        Return l_i_rtn
        '
    End Function

    ''' <summary>
    ''' Same lookup as GetData: it fills only the caller's structure and ME_u_NewRec, leaving
    ''' GR_Dat, ME_u_BadRec and ME_b_Update untouched.
    ''' </summary>
    Public Function Read(ByVal App_ns__x_KY1 As String, _
                         ByVal App_ns__x_KY2 As Integer, _
                         ByVal App_ns__x_KY3 As String, _
                         ByVal App_ns__x_KY4 As String, _
                         ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Return GetData(App_ns__x_KY1, App_ns__x_KY2, App_ns__x_KY3, App_ns__x_KY4, App_ns__rs_Dat)
        '
    End Function

    'キーによるレコードの読み込み（現在データと読み込みデータに設定する）
    Public Function Read(ByVal App_ns__x_KY1 As String, _
                         ByVal App_ns__x_KY2 As Integer, _
                         ByVal App_ns__x_KY3 As String, _
                         ByVal App_ns__x_KY4 As String) As Integer
        '
        Dim l_u_Dat As BarCodeRecord
        Dim l_i_rtn As Integer
        Dim l_c_SQL As String = ""
        '
        Call _ClearPrm()
        l_c_SQL = "select * from " & ME_c_Tab & " "
        l_c_SQL = l_c_SQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY1.Trim, 20, False))
        l_c_SQL = l_c_SQL & "   and TickCount = " & App_ns__x_KY2
        l_c_SQL = l_c_SQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY3.Trim, 10, False))
        l_c_SQL = l_c_SQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY4.Trim, 30, False))
        '
        l_u_Dat = Nothing
        ' l_u_Dat was reset to the default structure just before, so after a 0 or -1 it holds no
        ' data. On a hit, _DpSelectSQL also copies the row into ME_u_NewRec.
        l_i_rtn = _DpSelectSQL(l_c_SQL, l_u_Dat)
        Call _ClearPrm()
        '
        If l_i_rtn > 0 Then
            ' The found row becomes both the snapshot and the editable current record; ME_b_Update
            ' then lets UpdateChanged and Delete act on it, with ME_u_BadRec supplying the
            ' where-clause key.
            Call _CopyData(l_u_Dat, ME_u_BadRec)
            Call _CopyData(l_u_Dat, GR_Dat)
            ME_b_Update = True
        Else
            ' A miss or an error blanks both records and clears the flag, so a following
            ' UpdateChanged or Delete is refused instead of acting on an earlier row.
            Call _SetDataNull(GR_Dat)
            Call _SetDataNull(ME_u_BadRec)
            ME_b_Update = False
        End If
        '
        Return l_i_rtn
        '
    End Function

    ''' <summary>
    ''' Runs the caller's select through the write command and copies its first row into the
    ''' structure and into ME_u_NewRec; returns 1, 0 when there is no row, or -1.
    ''' </summary>
    Public Function GetDataSQL(ByVal App_ns__c_Sql As String, ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Return _DpSelectSQL(App_ns__c_Sql, App_ns__rs_Dat)
        '
    End Function

    ''指定レコードのアップデート(UPDATE 文)
    Public Function UpdateSQL(ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        If _KeyMissing(ME_u_NewRec) Then
            ' _KeyMissing is true while LotNo, 作業種別 or CNAME of ME_u_NewRec is Nothing, as in the
            ' default structure or after DeleteSQL. GetData, Read with a structure, GetDataSQL or
            ' Insert fill it, and blanked strings from _SetDataNull count as present.
            MessageBox.Show("アップデート前に、データをゲットして下さい。 on ApBar_001.UpdateSQL", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If
        '
        Dim l_i_rtn As Integer = _UpdateSQL(App_ns__rs_Dat, ME_u_NewRec)
        ' Only changed columns are set, and the row is found by the key in ME_u_NewRec, so key
        ' columns can be changed too. Example: after GetData of key L1/5/A/C and a new BarCode01,
        ' the statement is Update ApBar_001 Set BarCode01= ? where LotNo = ? and TickCount = 5 and
        ' 作業種別 = ? and CNAME = ?; with four parameters.
        If l_i_rtn > 0 Then
            ' After a write the new values become the key record, so the next UpdateSQL compares
            ' against what was just stored and finds the row by its new key. A result of 0, when
            ' nothing changed or no row matched, keeps the old key record.
            ME_u_NewRec = App_ns__rs_Dat
        End If
        Return l_i_rtn
        '
    End Function

    ''' <summary>
    ''' Existence is tested on the record's own key; when the key exists, the update is change-only
    ''' against ME_u_NewRec and matched by ME_u_NewRec's key, which must be set.
    ''' </summary>
    Public Function UpdateOrInsertSQL(ByVal App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Dim l_i_rtn As Integer = _UpdateOrInsert(App_ns__rs_Dat, ME_u_NewRec)
        ' An insert returns 1 and an update its row count, so either kind of success makes the
        ' record the new key record.
        If l_i_rtn > 0 Then
            ME_u_NewRec = App_ns__rs_Dat
        End If
        Return l_i_rtn
        '
    End Function

    '指定レコードの削除
    Public Function DeleteSQL(ByVal App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Dim l_i_rtn As Integer = _DeleteSQL(App_ns__rs_Dat)
        If l_i_rtn > 0 Then
            ' Resetting the key record makes _KeyMissing true, so UpdateSQL refuses until a new
            ' GetData or Insert sets it again.
            ME_u_NewRec = Nothing
        End If
        Return l_i_rtn
        '
    End Function

    '指定キーのレコードの削除
    Public Function DeleteSQL(ByVal App_ns__x_KY1 As String, _
                              ByVal App_ns__x_KY2 As Integer, _
                              ByVal App_ns__x_KY3 As String, _
                              ByVal App_ns__x_KY4 As String) As Integer
        '
        Dim l_i_rtn As Integer = _DeleteSQL(App_ns__x_KY1, App_ns__x_KY2, App_ns__x_KY3, App_ns__x_KY4)
        ' Deletes by explicit key values but still resets ME_u_NewRec on success, whether or not
        ' it held that key.
        If l_i_rtn > 0 Then
            ME_u_NewRec = Nothing
        End If
        Return l_i_rtn
        '
    End Function

    ''' <summary>
    ''' Returns the first column of the first row of the caller's SQL: Nothing when no row comes
    ''' back or the statement fails, and DBNull for a null value.
    ''' </summary>
    Public Function GetVal(ByVal App_ns__c_Sql As String) As Object
        '
        Return Me._GetValue(App_ns__c_Sql)
        '
    End Function

    ''' <summary>
    ''' The column text is concatenated into the select as given, and the keys are matched as in
    ''' GetData; the result follows the same rules as GetVal.
    ''' </summary>
    Public Function SelectValue(ByVal App_ns__c_FLD As String, _
                                ByVal App_ns__x_KY1 As String, _
                                ByVal App_ns__x_KY2 As Integer, _
                                ByVal App_ns__x_KY3 As String, _
                                ByVal App_ns__x_KY4 As String) As Object
        '
        Return _SelectSQL(App_ns__c_FLD, App_ns__x_KY1, App_ns__x_KY2, App_ns__x_KY3, App_ns__x_KY4)
        '
    End Function

    Public Function GetValue(ByVal App_ns__c_FLD As String, _
                             ByVal App_ns__x_KY1 As String, _
                             ByVal App_ns__x_KY2 As Integer, _
                             ByVal App_ns__x_KY3 As String, _
                             ByVal App_ns__x_KY4 As String) As Object
        '
        Return _SelectSQL(App_ns__c_FLD, App_ns__x_KY1, App_ns__x_KY2, App_ns__x_KY3, App_ns__x_KY4)
        '
    End Function

    '項目構造体の初期化
    Public Sub ClearData(ByRef App_ns__r_Dat As BarCodeRecord)
        '
        Call _SetDataNull(App_ns__r_Dat)
        '
    End Sub

    '項目構造体配列の初期化
    Public Sub ClearData(ByRef App_ns__r_Dat() As BarCodeRecord)
        '
        Dim l_i_Idx As Integer = 0
        '
        For l_i_Idx = 0 To App_ns__r_Dat.Length - 1
            ' Each element is reset in place to "" strings and 0 integers, so its key no longer
            ' counts as missing for _KeyMissing.
            Call _SetDataNull(App_ns__r_Dat(l_i_Idx))
        Next
        '
    End Sub

    '構造体に、テーブルの読込データを格納する。
    Public Sub _PrgMngGetData(ByRef App_ns__r_DrList As OdbcDataReader, ByRef App_ns__r_Dat As BarCodeRecord)
        '
        Call _GetData(App_ns__r_DrList, App_ns__r_Dat)
        '
    End Sub

    ''' <summary>
    ''' Fills an array with every row of the caller's select and returns the row count, 0, or -1;
    ''' _GetDataArr describes the array shape for each outcome.
    ''' </summary>
    Public Function GetDataArr(ByVal App_ns__s_Sql As String, _
                               ByRef App_ns__rs_Dat() As BarCodeRecord) As Integer
        '
        Return Me._GetDataArr(App_ns__s_Sql, App_ns__rs_Dat)
        '
    End Function

    ''' <summary>
    ''' Creates the table with the DDL that matches the connection's database type; an empty string
    ''' means success, otherwise the text describes the failure.
    ''' </summary>
    Public Function ExtDatabase() As String
        '
        Return _DpExtDatabase()
        '
    End Function

    ''' <summary>
    ''' Drops the table named by ME_c_Tab; an empty string means success, otherwise the failure text
    ''' from _SQLExe is returned.
    ''' </summary>
    Public Function DrpDatabase() As String
        '
        Return _DpDrpDatabase()
        '
    End Function


    '==============================================================================================================
    '項目構造体と書き込み用コマンドの初期化
    Protected Function _InitObj() As Integer
        '
        Call _SetDataNull(GR_Dat)
        ' Both records are blanked and the update flag cleared before the command is created, so a
        ' freshly constructed object has nothing to update or delete.
        Call _SetDataNull(ME_u_BadRec)
        ME_b_Update = False
        '
        Return _CmdWtCreate()
        '
    End Function

    '書き込み用コマンドの生成
    Protected Function _CmdWtCreate() As Integer
        '
        Try
            ' The command is created once per object; _Init calls this again but keeps the
            ' existing command and its transaction binding.
            If ME_cmCMNDwt Is Nothing Then
                ' The empty command text is replaced before each execution. The connection is
                ' bound here, which is why the constructors receive or open the connection before
                ' calling _InitObj.
                ME_cmCMNDwt = New System.Data.Odbc.OdbcCommand("", ME_cnPRIRELIA)
            End If
        Catch l_ex As Exception
            '
            If Not ME_cmCMNDwt Is Nothing Then
                ME_cmCMNDwt.Dispose()
            End If
            MsgBox("書き込み用コマンドの生成に失敗しました on _CmdWt生成  Table=ApBar_001  " & vbCrLf & l_ex.ToString())
            '
            Return -1
        End Try
        '
        Return 1
        '
    End Function

    'データリーダーのオープン
    Protected Function _drOpen(ByRef App_ns__c_Sql As String) As Integer
        '
        Dim l_i_Ret As Integer = 0
        '
        Try
            ' Closing first ends any earlier sequence and, through _drClose, blanks GR_Dat and
            ' ME_u_BadRec and clears ME_b_Update.
            l_i_Ret = _drClose()
            ' The caller's text goes through AtSQL_Select文補完 together with ME_c_Tab, and the
            ' resulting statement is kept in ME_c_Sql so the error message can show it.
            ME_c_Sql = ME_fn_Com.AtSQL_Select文補完(App_ns__c_Sql, ME_c_Tab)
            ' A separate read command is built for each sequence, so the open reader is not tied
            ' to the shared write command that updates, lookups and counts use.
            ME_cmCMND = New System.Data.Odbc.OdbcCommand(ME_c_Sql, ME_cnPRIRELIA)
            If ME_b_WaitTran Then
                ' A command run on a connection with a pending local transaction has to carry that
                ' transaction, so sequences opened between _Start and _Close are enlisted here.
                ME_cmCMND.Transaction = ME_trAct
            End If
            ' On success no row is loaded yet, and GR_Dat stays blank until the first
            ' _SequenceNext. Example: for three rows, _Sequence returns 1, _SequenceNext returns
            ' 1, 1, 1, then 0 and closes the reader, and a further call gives -1.
            ME_drList = ME_cmCMND.ExecuteReader()
        Catch l_ex As Exception
            '
            l_i_Ret = _drClose()
            MsgBox("データリーダーのオープンに失敗しました on_drOpen Table=ApBar_001  " & vbCrLf & ME_c_Sql & vbCrLf & l_ex.ToString())
            '
            Return -1
        End Try
        '
        If Not ME_drList.HasRows Then
            ' An empty result is closed at once and reported as 0, so a _SequenceNext afterwards
            ' returns -1.
            l_i_Ret = _drClose()
            Return 0
        End If
        '
        ME_b_Update = False
        '
        Return 1
        '
    End Function

    '次レコードの取得
    Protected Function _drNext() As Integer
        '
        Dim l_i_Ret As Integer = 0
        '
        If ME_drList Is Nothing OrElse ME_drList.IsClosed Then
            ' Also reached after the sequence has ended, because the end-of-rows branch below
            ' closes the reader.
            Return -1
        End If
        '
        Try
            If ME_drList.Read() Then
                ' The row goes into the snapshot first and is then copied to GR_Dat, so both start
                ' equal and UpdateChanged writes only the fields edited afterwards.
                Call _GetData(ME_drList, ME_u_BadRec)
                Call _CopyData(ME_u_BadRec, GR_Dat)
                ' Lets UpdateChanged and Delete act on this row, which they find by the key held
                ' in ME_u_BadRec.
                ME_b_Update = True
                Return 1
            End If
            '
            l_i_Ret = _drClose()
            ' End of rows: _drClose closes the reader and blanks both records, so GR_Dat no longer
            ' holds the last row.
            Return 0
            '
        Catch l_ex As Exception
            '
            l_i_Ret = _drClose()
            MsgBox("次レコードの取得に失敗しました on _drNext Table=ApBar_001  " & vbCrLf & l_ex.ToString())
            '
            Return -1
        End Try
        '
    End Function

    'データリーダーのクローズ
    Protected Function _drClose() As Integer
        '
        Try
            ' Returns 1 even when nothing was open, so it can be called without checking first.
            If Not ME_drList Is Nothing Then
                If Not ME_drList.IsClosed Then
                    ME_drList.Close()
                End If
            End If
            If Not ME_cmCMND Is Nothing Then
                ' The command is disposed but the field keeps its reference; _drOpen puts a new
                ' command there on the next sequence.
                ME_cmCMND.Dispose()
            End If
            '
            Call _SetDataNull(GR_Dat)
            ' Closing a sequence discards the loaded row on both paths, so UpdateChanged or Delete
            ' has to run before the sequence ends.
            Call _SetDataNull(ME_u_BadRec)
            ME_b_Update = False
            '
            Return 1
            '
        Catch l_ex As Exception
            '
            MsgBox("データリーダーのクローズに失敗しました。 on _drClose Table=ApBar_001  " & vbCrLf & l_ex.ToString())
            '
            Call _SetDataNull(GR_Dat)
            ' The records are blanked on the failure path too, so no earlier row can be updated
            ' after a failed close.
            Call _SetDataNull(ME_u_BadRec)
            ME_b_Update = False
            '
            Return -1
        End Try
        '
    End Function

    'トランザクションの開始とコネクション
    '戻り値：トランザクション実行中：0、トランザクション開始：1
    Protected Function Tran_Start() As Integer
        '
        If Me.ME_b_WaitTran Then Return 0               'すでにトランザクション中であった場合
        '
        Try
            ' When a transaction is already running, 0 is returned without a second
            ' BeginTransaction, so nested _Start calls share the outer transaction and the first
            ' _Close commits it.
            ME_trAct = ME_cnPRIRELIA.BeginTransaction()
            ' The write command is enlisted here. ME_cmCMND is given this transaction in _drOpen
            ' when a sequence starts.
            ME_cmCMNDwt.Transaction = ME_trAct
            ' Set only after both steps succeed; an exception in either returns -1 with the flag
            ' still False.
            Me.ME_b_WaitTran = True
            Return 1
        Catch l_ex As Exception
            Return -1
        End Try
        '
    End Function

    'トランザクションの正常終了（コミット）
    '戻り値：トランザクション実行中無し：0、コミット成功：1
    Protected Function Tran_End() As Integer
        '
        If Not Me.ME_b_WaitTran Then
            '
            Return 0
            '
        End If
        '
        ME_trAct.Commit() '
        '
        Me.ME_b_WaitTran = False
        '
        Return 1
        '
    End Function

    'トランザクションの異常終了（ロールバック）
    '戻り値：トランザクション実行中無し：0、ロールバック成功：1
    Protected Function Tran_Aboad() As Integer
        '
        If Not Me.ME_b_WaitTran Then
            '
            Return 0
            '
        End If
        '
        ME_trAct.Rollback() '
        '
        Me.ME_b_WaitTran = False
        '
        Return 1
        '
    End Function

    '件数取得
    Protected Function _DpSelectCount(ByVal App_ns__c_FLD As String) As Integer
        '
        Dim l_c_Sel As String = ""
        Dim l_x_Cnt As Object
        Dim l_c_SQL As String
        Dim l_c_From As String = ""
        Dim l_c_Where As String = ""
        '
        l_c_SQL = ""
        '
        Try
            ' Only the where part of the caller's select text is used; its select list and from
            ' clause are dropped, and the count runs against ME_c_Tab.
            ME_fn_Com.AtSQL_Select文分解(App_ns__c_FLD, l_c_Sel, l_c_From, l_c_Where)
            l_c_SQL = "Select count(*)  from " & ME_c_Tab & " " & ME_fn_Com.AtSQL_Where句作成(l_c_Where)
            '
            ME_cmCMNDwt.CommandText = l_c_SQL
            ' Runs on the shared write command, so between _Start and _Close the count sees the
            ' transaction's own uncommitted changes.
            l_x_Cnt = ME_cmCMNDwt.ExecuteScalar()
            '
            If l_x_Cnt = 0 Then
                Return 0
            End If
            If IsDBNull(l_x_Cnt) Then
                Return 0
            End If
            '
            Return CInt(l_x_Cnt)
            '
        Catch l_ex As Exception
            '
            MsgBox("データ件数の取得に失敗しました。 on  _SelectCount" & vbCrLf & l_c_SQL & vbCrLf & l_ex.ToString())
            '
            Return -1
        End Try
        '
    End Function


    '==============================================================================================================
    ''項目構造体の初期化、構造体の項目変数の全てに、ブランク、または、ゼロをセットする。
    Protected Sub _SetDataNull(ByRef App_ns__r_Dat As BarCodeRecord)
        '
        App_ns__r_Dat.LotNo = ""
        ' Puts "" in every string field and 0 in every integer field. Unlike the default
        ' structure, whose strings are Nothing, a blanked record does not count as missing a key
        ' for UpdateSQL.
        App_ns__r_Dat.TickCount = 0
        App_ns__r_Dat.作業種別 = ""
        App_ns__r_Dat.CNAME = ""
        App_ns__r_Dat.確認区分 = ""
        App_ns__r_Dat.BarCode01 = ""
        App_ns__r_Dat.BarCode02 = ""
        App_ns__r_Dat.BarCode03 = ""
        App_ns__r_Dat.BarCode04 = ""
        App_ns__r_Dat.BarCode05 = ""
        App_ns__r_Dat.CheckFG_01 = 0
        App_ns__r_Dat.CheckFG_02 = 0
        App_ns__r_Dat.CheckFG_03 = 0
        App_ns__r_Dat.CheckFG_04 = 0
        App_ns__r_Dat.CheckFG_確認 = 0
        App_ns__r_Dat.相手方情報 = ""
        App_ns__r_Dat.ApBar_001_Y01 = ""
        App_ns__r_Dat.ApBar_001_Y02 = ""
        App_ns__r_Dat.ApBar_001_Y03 = ""
        App_ns__r_Dat.ApBar_001_Y04 = ""
        App_ns__r_Dat.ApBar_001_Y05 = ""
        App_ns__r_Dat.ApBar_001_Y06 = ""
        App_ns__r_Dat.ApBar_001_Y07 = ""
        App_ns__r_Dat.ApBar_001_Y08 = ""
        App_ns__r_Dat.ApBar_001_Y09 = ""
        App_ns__r_Dat.ApBar_001_Y10 = ""
        '
    End Sub

    '構造体と構造体の代入
    Protected Sub _CopyData(ByRef App_ns__r_DataFrom As BarCodeRecord, ByRef App_ns__r_DataTo As BarCodeRecord)
        '
        App_ns__r_DataTo.LotNo = App_ns__r_DataFrom.LotNo
        ' Copies all 26 fields one by one; the target is passed ByRef, so class fields such as
        ' GR_Dat and ME_u_BadRec are changed in place.
        App_ns__r_DataTo.TickCount = App_ns__r_DataFrom.TickCount
        App_ns__r_DataTo.作業種別 = App_ns__r_DataFrom.作業種別
        App_ns__r_DataTo.CNAME = App_ns__r_DataFrom.CNAME
        App_ns__r_DataTo.確認区分 = App_ns__r_DataFrom.確認区分
        App_ns__r_DataTo.BarCode01 = App_ns__r_DataFrom.BarCode01
        App_ns__r_DataTo.BarCode02 = App_ns__r_DataFrom.BarCode02
        App_ns__r_DataTo.BarCode03 = App_ns__r_DataFrom.BarCode03
        App_ns__r_DataTo.BarCode04 = App_ns__r_DataFrom.BarCode04
        App_ns__r_DataTo.BarCode05 = App_ns__r_DataFrom.BarCode05
        App_ns__r_DataTo.CheckFG_01 = App_ns__r_DataFrom.CheckFG_01
        App_ns__r_DataTo.CheckFG_02 = App_ns__r_DataFrom.CheckFG_02
        App_ns__r_DataTo.CheckFG_03 = App_ns__r_DataFrom.CheckFG_03
        App_ns__r_DataTo.CheckFG_04 = App_ns__r_DataFrom.CheckFG_04
        App_ns__r_DataTo.CheckFG_確認 = App_ns__r_DataFrom.CheckFG_確認
        App_ns__r_DataTo.相手方情報 = App_ns__r_DataFrom.相手方情報
        App_ns__r_DataTo.ApBar_001_Y01 = App_ns__r_DataFrom.ApBar_001_Y01
        App_ns__r_DataTo.ApBar_001_Y02 = App_ns__r_DataFrom.ApBar_001_Y02
        App_ns__r_DataTo.ApBar_001_Y03 = App_ns__r_DataFrom.ApBar_001_Y03
        App_ns__r_DataTo.ApBar_001_Y04 = App_ns__r_DataFrom.ApBar_001_Y04
        App_ns__r_DataTo.ApBar_001_Y05 = App_ns__r_DataFrom.ApBar_001_Y05
        App_ns__r_DataTo.ApBar_001_Y06 = App_ns__r_DataFrom.ApBar_001_Y06
        App_ns__r_DataTo.ApBar_001_Y07 = App_ns__r_DataFrom.ApBar_001_Y07
        App_ns__r_DataTo.ApBar_001_Y08 = App_ns__r_DataFrom.ApBar_001_Y08
        App_ns__r_DataTo.ApBar_001_Y09 = App_ns__r_DataFrom.ApBar_001_Y09
        App_ns__r_DataTo.ApBar_001_Y10 = App_ns__r_DataFrom.ApBar_001_Y10
        '
    End Sub


    ''' <summary>
    ''' Loads the reader's current row into the structure by column name, turning database nulls
    ''' into "" or 0, so the order of the columns in the select does not matter.
    ''' </summary>
    Protected Sub _GetData(ByRef App_ns__r_DrList As OdbcDataReader, ByRef App_ns__r_Dat As BarCodeRecord)
        '
        '項目構造体の初期化
        Call Me._SetDataNull(App_ns__r_Dat)

        ' The record is cleared before the handler is installed, so any field not reached after an
        ' error stays blank or 0.
        On Error GoTo Exit_Sb

        If IsDBNull(App_ns__r_DrList("LotNo")) Then
            App_ns__r_Dat.LotNo = ""
        Else
            App_ns__r_Dat.LotNo = CStr(App_ns__r_DrList("LotNo"))
        End If
        If IsDBNull(App_ns__r_DrList("TickCount")) Then
            App_ns__r_Dat.TickCount = 0
        Else
            ' CInt converts whatever numeric type the driver returns for the integer columns.
            App_ns__r_Dat.TickCount = CInt(App_ns__r_DrList("TickCount"))
        End If
        If IsDBNull(App_ns__r_DrList("作業種別")) Then
            App_ns__r_Dat.作業種別 = ""
        Else
            App_ns__r_Dat.作業種別 = CStr(App_ns__r_DrList("作業種別"))
        End If
        If IsDBNull(App_ns__r_DrList("CNAME")) Then
            App_ns__r_Dat.CNAME = ""
        Else
            App_ns__r_Dat.CNAME = CStr(App_ns__r_DrList("CNAME"))
        End If
        If IsDBNull(App_ns__r_DrList("確認区分")) Then
            App_ns__r_Dat.確認区分 = ""
        Else
            App_ns__r_Dat.確認区分 = CStr(App_ns__r_DrList("確認区分"))
        End If
        If IsDBNull(App_ns__r_DrList("BarCode01")) Then
            App_ns__r_Dat.BarCode01 = ""
        Else
            App_ns__r_Dat.BarCode01 = CStr(App_ns__r_DrList("BarCode01"))
        End If
        If IsDBNull(App_ns__r_DrList("BarCode02")) Then
            App_ns__r_Dat.BarCode02 = ""
        Else
            App_ns__r_Dat.BarCode02 = CStr(App_ns__r_DrList("BarCode02"))
        End If
        If IsDBNull(App_ns__r_DrList("BarCode03")) Then
            App_ns__r_Dat.BarCode03 = ""
        Else
            App_ns__r_Dat.BarCode03 = CStr(App_ns__r_DrList("BarCode03"))
        End If
        If IsDBNull(App_ns__r_DrList("BarCode04")) Then
            App_ns__r_Dat.BarCode04 = ""
        Else
            App_ns__r_Dat.BarCode04 = CStr(App_ns__r_DrList("BarCode04"))
        End If
        If IsDBNull(App_ns__r_DrList("BarCode05")) Then
            App_ns__r_Dat.BarCode05 = ""
        Else
            App_ns__r_Dat.BarCode05 = CStr(App_ns__r_DrList("BarCode05"))
        End If
        If IsDBNull(App_ns__r_DrList("CheckFG_01")) Then
            App_ns__r_Dat.CheckFG_01 = 0
        Else
            App_ns__r_Dat.CheckFG_01 = CInt(App_ns__r_DrList("CheckFG_01"))
        End If
        If IsDBNull(App_ns__r_DrList("CheckFG_02")) Then
            App_ns__r_Dat.CheckFG_02 = 0
        Else
            App_ns__r_Dat.CheckFG_02 = CInt(App_ns__r_DrList("CheckFG_02"))
        End If
        If IsDBNull(App_ns__r_DrList("CheckFG_03")) Then
            App_ns__r_Dat.CheckFG_03 = 0
        Else
            App_ns__r_Dat.CheckFG_03 = CInt(App_ns__r_DrList("CheckFG_03"))
        End If
        If IsDBNull(App_ns__r_DrList("CheckFG_04")) Then
            App_ns__r_Dat.CheckFG_04 = 0
        Else
            App_ns__r_Dat.CheckFG_04 = CInt(App_ns__r_DrList("CheckFG_04"))
        End If
        If IsDBNull(App_ns__r_DrList("CheckFG_確認")) Then
            App_ns__r_Dat.CheckFG_確認 = 0
        Else
            App_ns__r_Dat.CheckFG_確認 = CInt(App_ns__r_DrList("CheckFG_確認"))
        End If
        If IsDBNull(App_ns__r_DrList("相手方情報")) Then
            App_ns__r_Dat.相手方情報 = ""
        Else
            App_ns__r_Dat.相手方情報 = CStr(App_ns__r_DrList("相手方情報"))
        End If
        If IsDBNull(App_ns__r_DrList("ApBar_001_Y01")) Then
            App_ns__r_Dat.ApBar_001_Y01 = ""
        Else
            App_ns__r_Dat.ApBar_001_Y01 = CStr(App_ns__r_DrList("ApBar_001_Y01"))
        End If
        If IsDBNull(App_ns__r_DrList("ApBar_001_Y02")) Then
            App_ns__r_Dat.ApBar_001_Y02 = ""
        Else
            App_ns__r_Dat.ApBar_001_Y02 = CStr(App_ns__r_DrList("ApBar_001_Y02"))
        End If
        If IsDBNull(App_ns__r_DrList("ApBar_001_Y03")) Then
            App_ns__r_Dat.ApBar_001_Y03 = ""
        Else
            App_ns__r_Dat.ApBar_001_Y03 = CStr(App_ns__r_DrList("ApBar_001_Y03"))
        End If
        If IsDBNull(App_ns__r_DrList("ApBar_001_Y04")) Then
            App_ns__r_Dat.ApBar_001_Y04 = ""
        Else
            App_ns__r_Dat.ApBar_001_Y04 = CStr(App_ns__r_DrList("ApBar_001_Y04"))
        End If
        If IsDBNull(App_ns__r_DrList("ApBar_001_Y05")) Then
            App_ns__r_Dat.ApBar_001_Y05 = ""
        Else
            App_ns__r_Dat.ApBar_001_Y05 = CStr(App_ns__r_DrList("ApBar_001_Y05"))
        End If
        If IsDBNull(App_ns__r_DrList("ApBar_001_Y06")) Then
            App_ns__r_Dat.ApBar_001_Y06 = ""
        Else
            App_ns__r_Dat.ApBar_001_Y06 = CStr(App_ns__r_DrList("ApBar_001_Y06"))
        End If
        If IsDBNull(App_ns__r_DrList("ApBar_001_Y07")) Then
            App_ns__r_Dat.ApBar_001_Y07 = ""
        Else
            App_ns__r_Dat.ApBar_001_Y07 = CStr(App_ns__r_DrList("ApBar_001_Y07"))
        End If
        If IsDBNull(App_ns__r_DrList("ApBar_001_Y08")) Then
            App_ns__r_Dat.ApBar_001_Y08 = ""
        Else
            App_ns__r_Dat.ApBar_001_Y08 = CStr(App_ns__r_DrList("ApBar_001_Y08"))
        End If
        If IsDBNull(App_ns__r_DrList("ApBar_001_Y09")) Then
            App_ns__r_Dat.ApBar_001_Y09 = ""
        Else
            App_ns__r_Dat.ApBar_001_Y09 = CStr(App_ns__r_DrList("ApBar_001_Y09"))
        End If
        If IsDBNull(App_ns__r_DrList("ApBar_001_Y10")) Then
            App_ns__r_Dat.ApBar_001_Y10 = ""
        Else
            App_ns__r_Dat.ApBar_001_Y10 = CStr(App_ns__r_DrList("ApBar_001_Y10"))
        End If
        '
        Exit Sub
Exit_Sb:
        ' Error 9 is passed over with Resume Next, so the field being read keeps its blank value
        ' and loading continues. Any other error shows a message and returns, leaving the
        ' remaining fields blank.
        If Err.Number = 9 Then
            'アレイ要素なし。
            Resume Next
        End If
        MsgBox("構造体セットエラー" & " on _SetData" & " エラー番号=" & Err.Number & "：" & Err.ToString)
        '
    End Sub


    ''' <summary>
    ''' Returns an array with at least one element: ReDim (0) leaves a single default record when
    ''' there are no rows, so callers check the return value, not the array length.
    ''' </summary>
    Protected Function _GetDataArr(ByVal App_ns__c_Sql As String, ByRef App_ns__rs_Dat() As BarCodeRecord) As Integer
        '
        Dim l_i_Idx As Integer = 0
        '
        ReDim App_ns__rs_Dat(0)
        '
        Dim l_ns_dr As System.Data.Odbc.OdbcDataReader = Nothing
        Try
            '
            ME_cmCMNDwt.CommandText = App_ns__c_Sql
            '
            l_ns_dr = ME_cmCMNDwt.ExecuteReader
            'Close DataReader
            If Not l_ns_dr.HasRows Then
                l_ns_dr.Close()
                ' No rows: the array keeps its single default element, whose strings are Nothing,
                ' and 0 is returned.
                Return 0
            End If
            '
            l_i_Idx = 0
            ' Each row grows the array by one with ReDim Preserve. For three rows the upper bound
            ' goes 0, 1, 2 and 3 is returned.
            While (l_ns_dr.Read())
                '
                '要素数を追加
                ReDim Preserve App_ns__rs_Dat(l_i_Idx)
                '
                Call Me._GetData(l_ns_dr, App_ns__rs_Dat(l_i_Idx)) 'データテーブルから、構造体へデータを写す
                '
                l_i_Idx += 1
                '
            End While
            'Close DataReader
            l_ns_dr.Close()
            '
            Return l_i_Idx

        Catch l_ex As Exception
            ' On failure the rows read so far stay in the array and -1 is returned.
            If l_ns_dr IsNot Nothing AndAlso Not l_ns_dr.IsClosed Then l_ns_dr.Close()
            '
            MsgBox("データを構造体配列に読み込むのに失敗しました。 on _GetArrSQL" & vbCrLf & _
                   App_ns__c_Sql & vbCrLf & _
                   l_ex.ToString())
            '
            Return -1
        End Try
        '
    End Function


    '存在確認（キー指定）
    Protected Function _IsExist(ByVal App_ns__x_KY1 As String, _
                                ByVal App_ns__x_KY2 As Integer, _
                                ByVal App_ns__x_KY3 As String, _
                                ByVal App_ns__x_KY4 As String) As Integer
        '
        Dim l_c_errSQL As String = ""                 '存在確認用SQL文
        Dim l_i_RowCnt As Integer = 0                 '読込対象数
        '
        Call _ClearPrm()
        ' Counts rows with the given key; the key values are trimmed and cut before binding, as in
        ' every key lookup of this class.
        l_c_errSQL = "select count(*) from " & ME_c_Tab & " "
        l_c_errSQL = l_c_errSQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY1.Trim, 20, False))
        l_c_errSQL = l_c_errSQL & "   and TickCount = " & App_ns__x_KY2
        l_c_errSQL = l_c_errSQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY3.Trim, 10, False))
        l_c_errSQL = l_c_errSQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY4.Trim, 30, False))
        l_c_errSQL = l_c_errSQL & ";"
        '
        Try
            '
            ME_cmCMNDwt.CommandText = l_c_errSQL
            '
            l_i_RowCnt = CInt(ME_cmCMNDwt.ExecuteScalar())
            'If NO Exist Record, then Exit Sub
            If (l_i_RowCnt < 1) Then
                ' Any count of one or more gives 1, so the result says only whether the key
                ' exists.
                Return 0
            End If
            '
            Return 1

        Catch l_ex As Exception
            '
            MsgBox("データの存在確認に失敗しました" & " on " & "ClsODBC_ApBar_001__IsExist" & vbCrLf & _
                   l_c_errSQL & vbCrLf & _
                   l_ex.ToString())
            '
            Return -1
        Finally
            ' Clears the parameters whether the count succeeded or failed.
            Call _ClearPrm()
        End Try
        '
    End Function


    '存在確認（任意SQL）
    Protected Function _DpCntSQL(ByVal App_ns__c_Sql As String) As Integer
        '
        Dim l_i_RowCnt As Integer = 0
        '
        Try
            ' Runs whatever SQL is given, and its first column must convert with CInt. A query
            ' that returns no row gives 0, since CInt of Nothing is 0, while a null value fails
            ' the conversion and gives -1.
            ME_cmCMNDwt.CommandText = App_ns__c_Sql
            '
            l_i_RowCnt = CInt(ME_cmCMNDwt.ExecuteScalar())
            'If NO Exist Record, then Exit Sub
            If (l_i_RowCnt < 1) Then
                Return 0
            End If
            '
            Return 1

        Catch l_ex As Exception
            '
            MsgBox("データの存在確認に失敗しました" & " on " & "ClsODBC_ApBar_001__IsExist" & vbCrLf & _
                   App_ns__c_Sql & vbCrLf & _
                   l_ex.ToString())
            '
            Return -1
        End Try
        '
    End Function


    'アップデート対象レコードが存在せず、挿入にて対応すべき判定としても戻り値を使う事もある。
    '存在確認
    Protected Function _IsExist(ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Dim l_c_errSQL As String = ""                 '存在確認用SQL文（エラー出力用）
        Dim l_i_RowCnt As Integer = 0                 '読込対象数
        '
        l_c_errSQL = ""
        Call _ClearPrm()
        l_c_errSQL = l_c_errSQL & "select count(*) " & " from " & ME_c_Tab & " "
        ' The key comes from the record being saved, so _UpdateOrInsert chooses between insert and
        ' update on the new key values, not on a row read earlier.
        l_c_errSQL = l_c_errSQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.LotNo.Trim, 20, False))
        l_c_errSQL = l_c_errSQL & "   and TickCount = " & App_ns__rs_Dat.TickCount
        l_c_errSQL = l_c_errSQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.作業種別.Trim, 10, False))
        l_c_errSQL = l_c_errSQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.CNAME.Trim, 30, False))
        l_c_errSQL = l_c_errSQL & ";"
        '
        Try
            '
            ME_cmCMNDwt.CommandText = l_c_errSQL
            '
            l_i_RowCnt = CInt(ME_cmCMNDwt.ExecuteScalar())
            'If NO Exist Record, then Exit Sub
            If (l_i_RowCnt < 1) Then
                Return 0
            End If
            '
            Return 1

        Catch l_ex As Exception
            '
            MsgBox("データの存在確認に失敗しました" & " on " & "ClsODBC_ApBar_001__IsExist" & vbCrLf & _
                   l_c_errSQL & vbCrLf & _
                   l_ex.ToString())
            '
            Return -1
        Finally
            Call _ClearPrm()
        End Try
        '
    End Function


    'アップデート対象レコードが存在せず、挿入にて対応すべき判定としても戻り値を使う事もある。
    '存在確認
    Protected Function _IsExist() As Integer
        '
        Dim l_c_errSQL As String = ""                 '存在確認用SQL文（エラー出力用）
        Dim l_i_RowCnt As Integer = 0                 '読込対象数
        '
        l_c_errSQL = ""
        Call _ClearPrm()
        l_c_errSQL = l_c_errSQL & "select count(*) " & " from " & ME_c_Tab & " "
        ' Tests GR_Dat's current key, which differs from the row it was read from if key fields
        ' were edited; SaveData then inserts a new row instead of updating the old one.
        l_c_errSQL = l_c_errSQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.LotNo.Trim, 20, False))
        l_c_errSQL = l_c_errSQL & "   and TickCount = " & GR_Dat.TickCount
        l_c_errSQL = l_c_errSQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.作業種別.Trim, 10, False))
        l_c_errSQL = l_c_errSQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.CNAME.Trim, 30, False))
        l_c_errSQL = l_c_errSQL & ";"
        '
        Try
            '
            ME_cmCMNDwt.CommandText = l_c_errSQL
            '
            l_i_RowCnt = CInt(ME_cmCMNDwt.ExecuteScalar())
            'If NO Exist Record, then Exit Sub
            If (l_i_RowCnt < 1) Then
                Return 0
            End If
            '
            Return 1

        Catch l_ex As Exception
            '
            MsgBox("データの存在確認に失敗しました" & " on " & "ClsODBC_ApBar_001__IsExist" & vbCrLf & _
                   l_c_errSQL & vbCrLf & _
                   l_ex.ToString())
            '
            Return -1
        Finally
            Call _ClearPrm()
        End Try
        '
    End Function

    '構造体のデータを挿入（INSERT 文）する。
    Protected Function _InsertSQL(ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Dim l_c_ErrSQL As String = ""                     'エラー用ＳＱＬ文
        Dim l_i_rtn As Integer = 0
        Dim l_c_ErrMsg As String = ""
        '
        l_c_ErrSQL = ""
        ' Values are appended in the column order of ME_c_FLDs, and the ? marks and the parameters
        ' added by _Prm follow that same order, so a new column goes into ME_c_FLDs, this list and
        ' both DDL scripts together.
        Call _ClearPrm()
        ' Stored text is cut to the column width but not trimmed; only the key values in the where
        ' clauses are trimmed.
        l_c_ErrSQL = l_c_ErrSQL & "Insert Into " & ME_c_Tab & " " & ME_c_FLDs & " Values ("
        'LotNo
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.LotNo, 20, False)) & ME_c_Comma
        'TickCount
        l_c_ErrSQL = l_c_ErrSQL & CStr(App_ns__rs_Dat.TickCount) & ME_c_Comma
        '作業種別
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.作業種別, 10, False)) & ME_c_Comma
        'CNAME
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.CNAME, 30, False)) & ME_c_Comma
        '確認区分
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.確認区分, 5, False)) & ME_c_Comma
        'BarCode01
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode01, 250, False)) & ME_c_Comma
        'BarCode02
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode02, 250, False)) & ME_c_Comma
        'BarCode03
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode03, 250, False)) & ME_c_Comma
        'BarCode04
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode04, 250, False)) & ME_c_Comma
        'BarCode05
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode05, 250, False)) & ME_c_Comma
        'CheckFG_01
        l_c_ErrSQL = l_c_ErrSQL & CStr(App_ns__rs_Dat.CheckFG_01) & ME_c_Comma
        'CheckFG_02
        l_c_ErrSQL = l_c_ErrSQL & CStr(App_ns__rs_Dat.CheckFG_02) & ME_c_Comma
        'CheckFG_03
        l_c_ErrSQL = l_c_ErrSQL & CStr(App_ns__rs_Dat.CheckFG_03) & ME_c_Comma
        'CheckFG_04
        l_c_ErrSQL = l_c_ErrSQL & CStr(App_ns__rs_Dat.CheckFG_04) & ME_c_Comma
        'CheckFG_確認
        l_c_ErrSQL = l_c_ErrSQL & CStr(App_ns__rs_Dat.CheckFG_確認) & ME_c_Comma
        '相手方情報
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.相手方情報, 250, False)) & ME_c_Comma
        'ApBar_001_Y01
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y01, 20, False)) & ME_c_Comma
        'ApBar_001_Y02
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y02, 20, False)) & ME_c_Comma
        'ApBar_001_Y03
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y03, 30, False)) & ME_c_Comma
        'ApBar_001_Y04
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y04, 50, False)) & ME_c_Comma
        'ApBar_001_Y05
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y05, 100, False)) & ME_c_Comma
        'ApBar_001_Y06
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y06, 100, False)) & ME_c_Comma
        'ApBar_001_Y07
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y07, 250, False)) & ME_c_Comma
        'ApBar_001_Y08
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y08, 250, False)) & ME_c_Comma
        'ApBar_001_Y09
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y09, 1000, False)) & ME_c_Comma
        'ApBar_001_Y10
        l_c_ErrSQL = l_c_ErrSQL & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y10, 1000, False))
        '
        l_c_ErrSQL = l_c_ErrSQL & ")" & ";"

        ' _SQLExe does not display its error; this method shows it and returns -1. On success 1 is
        ' returned, not the row count, and ME_b_Update is cleared, so a row loaded earlier can no
        ' longer be changed through UpdateChanged or Delete.
        l_i_rtn = _SQLExe(l_c_ErrSQL, l_c_ErrMsg)
        Call _ClearPrm()
        '
        If l_i_rtn < 0 Then
            MsgBox(l_c_ErrMsg)
            Return l_i_rtn
        End If
        '
        ME_b_Update = False
        '
        Return 1
        '
    End Function

    '
    'アップデート(UPDATE 文)を実行する。
    Protected Function _UpdateSQL(ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Dim l_c_SepaChar As String
        Dim l_i_rtn As Integer
        Dim l_c_ErrSQL As String = ""                     'エラー用ＳＱＬ文
        l_i_rtn = 0
        Dim l_c_ErrMsg As String = ""
        l_c_SepaChar = ""
        '
        l_c_ErrSQL = ""
        Call _ClearPrm()
        ' Sets every column, the four key columns included, to the record's values; the where
        ' clause takes the same record's key, so the key columns are rewritten with their own
        ' values.
        l_c_ErrSQL = l_c_ErrSQL & "Update " & ME_c_Tab & " Set "
        'LotNo
        l_c_ErrSQL = l_c_ErrSQL & "LotNo= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.LotNo, 20, False)) & ME_c_Comma
        'TickCount
        l_c_ErrSQL = l_c_ErrSQL & "TickCount= " & CStr(App_ns__rs_Dat.TickCount) & ME_c_Comma
        '作業種別
        l_c_ErrSQL = l_c_ErrSQL & "作業種別= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.作業種別, 10, False)) & ME_c_Comma
        'CNAME
        l_c_ErrSQL = l_c_ErrSQL & "CNAME= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.CNAME, 30, False)) & ME_c_Comma
        '確認区分
        l_c_ErrSQL = l_c_ErrSQL & "確認区分= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.確認区分, 5, False)) & ME_c_Comma
        'BarCode01
        l_c_ErrSQL = l_c_ErrSQL & "BarCode01= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode01, 250, False)) & ME_c_Comma
        'BarCode02
        l_c_ErrSQL = l_c_ErrSQL & "BarCode02= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode02, 250, False)) & ME_c_Comma
        'BarCode03
        l_c_ErrSQL = l_c_ErrSQL & "BarCode03= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode03, 250, False)) & ME_c_Comma
        'BarCode04
        l_c_ErrSQL = l_c_ErrSQL & "BarCode04= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode04, 250, False)) & ME_c_Comma
        'BarCode05
        l_c_ErrSQL = l_c_ErrSQL & "BarCode05= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode05, 250, False)) & ME_c_Comma
        'CheckFG_01
        l_c_ErrSQL = l_c_ErrSQL & "CheckFG_01= " & CStr(App_ns__rs_Dat.CheckFG_01) & ME_c_Comma
        'CheckFG_02
        l_c_ErrSQL = l_c_ErrSQL & "CheckFG_02= " & CStr(App_ns__rs_Dat.CheckFG_02) & ME_c_Comma
        'CheckFG_03
        l_c_ErrSQL = l_c_ErrSQL & "CheckFG_03= " & CStr(App_ns__rs_Dat.CheckFG_03) & ME_c_Comma
        'CheckFG_04
        l_c_ErrSQL = l_c_ErrSQL & "CheckFG_04= " & CStr(App_ns__rs_Dat.CheckFG_04) & ME_c_Comma
        'CheckFG_確認
        l_c_ErrSQL = l_c_ErrSQL & "CheckFG_確認= " & CStr(App_ns__rs_Dat.CheckFG_確認) & ME_c_Comma
        '相手方情報
        l_c_ErrSQL = l_c_ErrSQL & "相手方情報= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.相手方情報, 250, False)) & ME_c_Comma
        'ApBar_001_Y01
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y01= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y01, 20, False)) & ME_c_Comma
        'ApBar_001_Y02
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y02= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y02, 20, False)) & ME_c_Comma
        'ApBar_001_Y03
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y03= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y03, 30, False)) & ME_c_Comma
        'ApBar_001_Y04
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y04= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y04, 50, False)) & ME_c_Comma
        'ApBar_001_Y05
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y05= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y05, 100, False)) & ME_c_Comma
        'ApBar_001_Y06
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y06= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y06, 100, False)) & ME_c_Comma
        'ApBar_001_Y07
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y07= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y07, 250, False)) & ME_c_Comma
        'ApBar_001_Y08
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y08= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y08, 250, False)) & ME_c_Comma
        'ApBar_001_Y09
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y09= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y09, 1000, False)) & ME_c_Comma
        'ApBar_001_Y10
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y10= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y10, 1000, False))
        '
        l_c_ErrSQL = l_c_ErrSQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.LotNo.Trim, 20, False))
        ' TickCount and the five CheckFG columns go inline as integers. The 20 string columns of
        ' the set list take @p0 to @p19, so the three where keys become @p20, @p21 and @p22.
        l_c_ErrSQL = l_c_ErrSQL & "   and TickCount = " & App_ns__rs_Dat.TickCount
        l_c_ErrSQL = l_c_ErrSQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.作業種別.Trim, 10, False))
        l_c_ErrSQL = l_c_ErrSQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.CNAME.Trim, 30, False))
        l_c_ErrSQL = l_c_ErrSQL & ";"

        ' The result is the row count from ExecuteNonQuery, so 0 means no row had that key; that
        ' result still clears ME_b_Update.
        l_i_rtn = _SQLExe(l_c_ErrSQL, l_c_ErrMsg)
        Call _ClearPrm()
        '
        If l_i_rtn < 0 Then
            MsgBox(l_c_ErrMsg)
            Return l_i_rtn
        End If
        '
        ME_b_Update = False
        '
        Return l_i_rtn
        '
    End Function

    '変更された項目のみ、キー構造体のレコードをアップデートする。
    Protected Function _UpdateSQL(ByRef App_ns__rs_Dat As BarCodeRecord, ByRef App_ns__rs_KyDat As BarCodeRecord) As Integer
        '
        Dim l_c_ErrSQL As String                     'エラー用ＳＱＬ文
        Dim l_i_rtn As Integer
        Dim l_c_SetSQL As String
        ' Each changed field adds "column= ?," to the set list, while an unchanged one adds
        ' neither text nor parameter, which keeps the ? marks and the parameters aligned.
        Dim l_c_UD_SQL As String = "Update " & ME_c_Tab & " Set "
        l_c_SetSQL = ""
        l_i_rtn = 0
        Dim l_c_ErrMsg As String = ""
        l_c_ErrSQL = ""
        '
        l_c_SetSQL = ""
        Call _ClearPrm()
        'LotNo
        If App_ns__rs_Dat.LotNo <> App_ns__rs_KyDat.LotNo Then
            ' Key columns are compared as well, so a changed key is written while the where clause
            ' still uses the key record's old values.
            l_c_SetSQL = l_c_SetSQL & "LotNo= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.LotNo, 20, False)) & ME_c_Comma
        End If
        'TickCount
        If App_ns__rs_Dat.TickCount <> App_ns__rs_KyDat.TickCount Then
            l_c_SetSQL = l_c_SetSQL & "TickCount= " & CStr(App_ns__rs_Dat.TickCount) & ME_c_Comma
        End If
        '作業種別
        If App_ns__rs_Dat.作業種別 <> App_ns__rs_KyDat.作業種別 Then
            l_c_SetSQL = l_c_SetSQL & "作業種別= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.作業種別, 10, False)) & ME_c_Comma
        End If
        'CNAME
        If App_ns__rs_Dat.CNAME <> App_ns__rs_KyDat.CNAME Then
            l_c_SetSQL = l_c_SetSQL & "CNAME= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.CNAME, 30, False)) & ME_c_Comma
        End If
        '確認区分
        If App_ns__rs_Dat.確認区分 <> App_ns__rs_KyDat.確認区分 Then
            l_c_SetSQL = l_c_SetSQL & "確認区分= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.確認区分, 5, False)) & ME_c_Comma
        End If
        'BarCode01
        If App_ns__rs_Dat.BarCode01 <> App_ns__rs_KyDat.BarCode01 Then
            l_c_SetSQL = l_c_SetSQL & "BarCode01= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode01, 250, False)) & ME_c_Comma
        End If
        'BarCode02
        If App_ns__rs_Dat.BarCode02 <> App_ns__rs_KyDat.BarCode02 Then
            l_c_SetSQL = l_c_SetSQL & "BarCode02= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode02, 250, False)) & ME_c_Comma
        End If
        'BarCode03
        If App_ns__rs_Dat.BarCode03 <> App_ns__rs_KyDat.BarCode03 Then
            l_c_SetSQL = l_c_SetSQL & "BarCode03= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode03, 250, False)) & ME_c_Comma
        End If
        'BarCode04
        If App_ns__rs_Dat.BarCode04 <> App_ns__rs_KyDat.BarCode04 Then
            l_c_SetSQL = l_c_SetSQL & "BarCode04= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode04, 250, False)) & ME_c_Comma
        End If
        'BarCode05
        If App_ns__rs_Dat.BarCode05 <> App_ns__rs_KyDat.BarCode05 Then
            l_c_SetSQL = l_c_SetSQL & "BarCode05= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.BarCode05, 250, False)) & ME_c_Comma
        End If
        'CheckFG_01
        If App_ns__rs_Dat.CheckFG_01 <> App_ns__rs_KyDat.CheckFG_01 Then
            l_c_SetSQL = l_c_SetSQL & "CheckFG_01= " & CStr(App_ns__rs_Dat.CheckFG_01) & ME_c_Comma
        End If
        'CheckFG_02
        If App_ns__rs_Dat.CheckFG_02 <> App_ns__rs_KyDat.CheckFG_02 Then
            l_c_SetSQL = l_c_SetSQL & "CheckFG_02= " & CStr(App_ns__rs_Dat.CheckFG_02) & ME_c_Comma
        End If
        'CheckFG_03
        If App_ns__rs_Dat.CheckFG_03 <> App_ns__rs_KyDat.CheckFG_03 Then
            l_c_SetSQL = l_c_SetSQL & "CheckFG_03= " & CStr(App_ns__rs_Dat.CheckFG_03) & ME_c_Comma
        End If
        'CheckFG_04
        If App_ns__rs_Dat.CheckFG_04 <> App_ns__rs_KyDat.CheckFG_04 Then
            l_c_SetSQL = l_c_SetSQL & "CheckFG_04= " & CStr(App_ns__rs_Dat.CheckFG_04) & ME_c_Comma
        End If
        'CheckFG_確認
        If App_ns__rs_Dat.CheckFG_確認 <> App_ns__rs_KyDat.CheckFG_確認 Then
            l_c_SetSQL = l_c_SetSQL & "CheckFG_確認= " & CStr(App_ns__rs_Dat.CheckFG_確認) & ME_c_Comma
        End If
        '相手方情報
        If App_ns__rs_Dat.相手方情報 <> App_ns__rs_KyDat.相手方情報 Then
            l_c_SetSQL = l_c_SetSQL & "相手方情報= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.相手方情報, 250, False)) & ME_c_Comma
        End If
        'ApBar_001_Y01
        If App_ns__rs_Dat.ApBar_001_Y01 <> App_ns__rs_KyDat.ApBar_001_Y01 Then
            l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y01= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y01, 20, False)) & ME_c_Comma
        End If
        'ApBar_001_Y02
        If App_ns__rs_Dat.ApBar_001_Y02 <> App_ns__rs_KyDat.ApBar_001_Y02 Then
            l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y02= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y02, 20, False)) & ME_c_Comma
        End If
        'ApBar_001_Y03
        If App_ns__rs_Dat.ApBar_001_Y03 <> App_ns__rs_KyDat.ApBar_001_Y03 Then
            l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y03= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y03, 30, False)) & ME_c_Comma
        End If
        'ApBar_001_Y04
        If App_ns__rs_Dat.ApBar_001_Y04 <> App_ns__rs_KyDat.ApBar_001_Y04 Then
            l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y04= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y04, 50, False)) & ME_c_Comma
        End If
        'ApBar_001_Y05
        If App_ns__rs_Dat.ApBar_001_Y05 <> App_ns__rs_KyDat.ApBar_001_Y05 Then
            l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y05= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y05, 100, False)) & ME_c_Comma
        End If
        'ApBar_001_Y06
        If App_ns__rs_Dat.ApBar_001_Y06 <> App_ns__rs_KyDat.ApBar_001_Y06 Then
            l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y06= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y06, 100, False)) & ME_c_Comma
        End If
        'ApBar_001_Y07
        If App_ns__rs_Dat.ApBar_001_Y07 <> App_ns__rs_KyDat.ApBar_001_Y07 Then
            l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y07= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y07, 250, False)) & ME_c_Comma
        End If
        'ApBar_001_Y08
        If App_ns__rs_Dat.ApBar_001_Y08 <> App_ns__rs_KyDat.ApBar_001_Y08 Then
            l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y08= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y08, 250, False)) & ME_c_Comma
        End If
        'ApBar_001_Y09
        If App_ns__rs_Dat.ApBar_001_Y09 <> App_ns__rs_KyDat.ApBar_001_Y09 Then
            l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y09= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y09, 1000, False)) & ME_c_Comma
        End If
        'ApBar_001_Y10
        If App_ns__rs_Dat.ApBar_001_Y10 <> App_ns__rs_KyDat.ApBar_001_Y10 Then
            ' The last column is added without a separator; a comma left by an earlier field is
            ' dealt with by the atStrRightIsDell call below.
            l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y10= " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.ApBar_001_Y10, 1000, False))
        End If
        ' The set list and ME_c_Comma go through atStrRightIsDell before the empty check.
        l_c_SetSQL = ME_fn_Com.atStrRightIsDell(l_c_SetSQL, ME_c_Comma)
        'No fld's To Update
        If l_c_SetSQL = "" Then
            ' No field differs: the parameters are cleared and 0 is returned without running any
            ' statement, so ME_b_Update stays as it was.
            Call _ClearPrm()
            Return 0
        End If
        '
        l_c_SetSQL = l_c_UD_SQL & l_c_SetSQL

        ' The where keys are added as parameters after the set values, matching their position
        ' after the set list in the statement text.
        l_c_SetSQL = l_c_SetSQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_KyDat.LotNo.Trim, 20, False))
        l_c_SetSQL = l_c_SetSQL & "   and TickCount = " & App_ns__rs_KyDat.TickCount
        l_c_SetSQL = l_c_SetSQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_KyDat.作業種別.Trim, 10, False))
        l_c_SetSQL = l_c_SetSQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_KyDat.CNAME.Trim, 30, False))
        l_c_SetSQL = l_c_SetSQL & ";"

        l_i_rtn = _SQLExe(l_c_SetSQL, l_c_ErrMsg)
        Call _ClearPrm()
        '
        If l_i_rtn < 0 Then
            MsgBox(l_c_ErrMsg)
            Return l_i_rtn
        End If
        '
        ME_b_Update = False
        '
        Return l_i_rtn
        '
    End Function

    ''' <summary>
    ''' Full write of GR_Dat matched on GR_Dat's own key, with the same column order and widths as
    ''' the record overload; ME_u_BadRec plays no part.
    ''' </summary>
    Protected Function _UpdateSQL() As Integer
        '
        Dim l_c_SepaChar As String
        Dim l_i_rtn As Integer
        Dim l_c_ErrSQL As String = ""                     'エラー用ＳＱＬ文
        l_i_rtn = 0
        Dim l_c_ErrMsg As String = ""
        l_c_SepaChar = ""
        '
        l_c_ErrSQL = ""
        l_c_ErrSQL = l_c_ErrSQL & "Update " & ME_c_Tab & " Set "
        ' Parameters are cleared after the statement head is started; the head adds none, so the
        ' order of the ? marks is unaffected.
        Call _ClearPrm()
        'LotNo
        l_c_ErrSQL = l_c_ErrSQL & "LotNo= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.LotNo, 20, False)) & ","
        'TickCount
        l_c_ErrSQL = l_c_ErrSQL & "TickCount= " & GR_Dat.TickCount & ","
        '作業種別
        l_c_ErrSQL = l_c_ErrSQL & "作業種別= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.作業種別, 10, False)) & ","
        'CNAME
        l_c_ErrSQL = l_c_ErrSQL & "CNAME= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.CNAME, 30, False)) & ","
        '確認区分
        l_c_ErrSQL = l_c_ErrSQL & "確認区分= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.確認区分, 5, False)) & ","
        'BarCode01
        l_c_ErrSQL = l_c_ErrSQL & "BarCode01= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.BarCode01, 250, False)) & ","
        'BarCode02
        l_c_ErrSQL = l_c_ErrSQL & "BarCode02= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.BarCode02, 250, False)) & ","
        'BarCode03
        l_c_ErrSQL = l_c_ErrSQL & "BarCode03= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.BarCode03, 250, False)) & ","
        'BarCode04
        l_c_ErrSQL = l_c_ErrSQL & "BarCode04= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.BarCode04, 250, False)) & ","
        'BarCode05
        l_c_ErrSQL = l_c_ErrSQL & "BarCode05= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.BarCode05, 250, False)) & ","
        'CheckFG_01
        l_c_ErrSQL = l_c_ErrSQL & "CheckFG_01= " & GR_Dat.CheckFG_01 & ","
        'CheckFG_02
        l_c_ErrSQL = l_c_ErrSQL & "CheckFG_02= " & GR_Dat.CheckFG_02 & ","
        'CheckFG_03
        l_c_ErrSQL = l_c_ErrSQL & "CheckFG_03= " & GR_Dat.CheckFG_03 & ","
        'CheckFG_04
        l_c_ErrSQL = l_c_ErrSQL & "CheckFG_04= " & GR_Dat.CheckFG_04 & ","
        'CheckFG_確認
        l_c_ErrSQL = l_c_ErrSQL & "CheckFG_確認= " & GR_Dat.CheckFG_確認 & ","
        '相手方情報
        l_c_ErrSQL = l_c_ErrSQL & "相手方情報= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.相手方情報, 250, False)) & ","
        'ApBar_001_Y01
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y01= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y01, 20, False)) & ","
        'ApBar_001_Y02
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y02= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y02, 20, False)) & ","
        'ApBar_001_Y03
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y03= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y03, 30, False)) & ","
        'ApBar_001_Y04
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y04= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y04, 50, False)) & ","
        'ApBar_001_Y05
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y05= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y05, 100, False)) & ","
        'ApBar_001_Y06
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y06= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y06, 100, False)) & ","
        'ApBar_001_Y07
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y07= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y07, 250, False)) & ","
        'ApBar_001_Y08
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y08= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y08, 250, False)) & ","
        'ApBar_001_Y09
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y09= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y09, 1000, False)) & ","
        'ApBar_001_Y10
        l_c_ErrSQL = l_c_ErrSQL & "ApBar_001_Y10= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y10, 1000, False))
        '
        l_c_ErrSQL = l_c_ErrSQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.LotNo.Trim, 20, False))
        l_c_ErrSQL = l_c_ErrSQL & "   and TickCount = " & GR_Dat.TickCount
        l_c_ErrSQL = l_c_ErrSQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.作業種別.Trim, 10, False))
        l_c_ErrSQL = l_c_ErrSQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.CNAME.Trim, 30, False))
        l_c_ErrSQL = l_c_ErrSQL & ";"

        l_i_rtn = _SQLExe(l_c_ErrSQL, l_c_ErrMsg)
        Call _ClearPrm()
        '
        If l_i_rtn < 0 Then
            MsgBox(l_c_ErrMsg)
            Return l_i_rtn
        End If
        '
        ME_b_Update = False
        '
        Return l_i_rtn
        '
    End Function

    '読み込んだデータから変更された項目のみアップデートする。
    Protected Function _UpdateSQL2() As Integer
        '
        Dim l_c_LastChar As String
        Dim l_i_rtn As Integer
        Dim l_c_SetSQL As String
        Dim l_c_UD_SQL As String = "Update " & ME_c_Tab & " Set "
        l_c_SetSQL = ""
        l_i_rtn = 0
        Dim l_c_ErrMsg As String = ""
        l_c_LastChar = ""
        '
        l_c_SetSQL = ""
        Call _ClearPrm()
        'LotNo
        If GR_Dat.LotNo <> ME_u_BadRec.LotNo Then l_c_SetSQL = l_c_SetSQL & "LotNo= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.LotNo, 20, False)) & ","
        'TickCount
        If GR_Dat.TickCount <> ME_u_BadRec.TickCount Then l_c_SetSQL = l_c_SetSQL & "TickCount= " & GR_Dat.TickCount & ","
        '作業種別
        If GR_Dat.作業種別 <> ME_u_BadRec.作業種別 Then l_c_SetSQL = l_c_SetSQL & "作業種別= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.作業種別, 10, False)) & ","
        'CNAME
        If GR_Dat.CNAME <> ME_u_BadRec.CNAME Then l_c_SetSQL = l_c_SetSQL & "CNAME= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.CNAME, 30, False)) & ","
        '確認区分
        If GR_Dat.確認区分 <> ME_u_BadRec.確認区分 Then l_c_SetSQL = l_c_SetSQL & "確認区分= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.確認区分, 5, False)) & ","
        'BarCode01
        If GR_Dat.BarCode01 <> ME_u_BadRec.BarCode01 Then l_c_SetSQL = l_c_SetSQL & "BarCode01= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.BarCode01, 250, False)) & ","
        'BarCode02
        If GR_Dat.BarCode02 <> ME_u_BadRec.BarCode02 Then l_c_SetSQL = l_c_SetSQL & "BarCode02= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.BarCode02, 250, False)) & ","
        'BarCode03
        If GR_Dat.BarCode03 <> ME_u_BadRec.BarCode03 Then l_c_SetSQL = l_c_SetSQL & "BarCode03= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.BarCode03, 250, False)) & ","
        'BarCode04
        If GR_Dat.BarCode04 <> ME_u_BadRec.BarCode04 Then l_c_SetSQL = l_c_SetSQL & "BarCode04= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.BarCode04, 250, False)) & ","
        'BarCode05
        If GR_Dat.BarCode05 <> ME_u_BadRec.BarCode05 Then l_c_SetSQL = l_c_SetSQL & "BarCode05= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.BarCode05, 250, False)) & ","
        'CheckFG_01
        If GR_Dat.CheckFG_01 <> ME_u_BadRec.CheckFG_01 Then l_c_SetSQL = l_c_SetSQL & "CheckFG_01= " & GR_Dat.CheckFG_01 & ","
        'CheckFG_02
        If GR_Dat.CheckFG_02 <> ME_u_BadRec.CheckFG_02 Then l_c_SetSQL = l_c_SetSQL & "CheckFG_02= " & GR_Dat.CheckFG_02 & ","
        'CheckFG_03
        If GR_Dat.CheckFG_03 <> ME_u_BadRec.CheckFG_03 Then l_c_SetSQL = l_c_SetSQL & "CheckFG_03= " & GR_Dat.CheckFG_03 & ","
        'CheckFG_04
        If GR_Dat.CheckFG_04 <> ME_u_BadRec.CheckFG_04 Then l_c_SetSQL = l_c_SetSQL & "CheckFG_04= " & GR_Dat.CheckFG_04 & ","
        'CheckFG_確認
        If GR_Dat.CheckFG_確認 <> ME_u_BadRec.CheckFG_確認 Then l_c_SetSQL = l_c_SetSQL & "CheckFG_確認= " & GR_Dat.CheckFG_確認 & ","
        '相手方情報
        If GR_Dat.相手方情報 <> ME_u_BadRec.相手方情報 Then l_c_SetSQL = l_c_SetSQL & "相手方情報= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.相手方情報, 250, False)) & ","
        'ApBar_001_Y01
        If GR_Dat.ApBar_001_Y01 <> ME_u_BadRec.ApBar_001_Y01 Then l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y01= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y01, 20, False)) & ","
        'ApBar_001_Y02
        If GR_Dat.ApBar_001_Y02 <> ME_u_BadRec.ApBar_001_Y02 Then l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y02= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y02, 20, False)) & ","
        'ApBar_001_Y03
        If GR_Dat.ApBar_001_Y03 <> ME_u_BadRec.ApBar_001_Y03 Then l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y03= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y03, 30, False)) & ","
        'ApBar_001_Y04
        If GR_Dat.ApBar_001_Y04 <> ME_u_BadRec.ApBar_001_Y04 Then l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y04= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y04, 50, False)) & ","
        'ApBar_001_Y05
        If GR_Dat.ApBar_001_Y05 <> ME_u_BadRec.ApBar_001_Y05 Then l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y05= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y05, 100, False)) & ","
        'ApBar_001_Y06
        If GR_Dat.ApBar_001_Y06 <> ME_u_BadRec.ApBar_001_Y06 Then l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y06= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y06, 100, False)) & ","
        'ApBar_001_Y07
        If GR_Dat.ApBar_001_Y07 <> ME_u_BadRec.ApBar_001_Y07 Then l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y07= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y07, 250, False)) & ","
        'ApBar_001_Y08
        If GR_Dat.ApBar_001_Y08 <> ME_u_BadRec.ApBar_001_Y08 Then l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y08= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y08, 250, False)) & ","
        'ApBar_001_Y09
        If GR_Dat.ApBar_001_Y09 <> ME_u_BadRec.ApBar_001_Y09 Then l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y09= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y09, 1000, False)) & ","
        'ApBar_001_Y10
        If GR_Dat.ApBar_001_Y10 <> ME_u_BadRec.ApBar_001_Y10 Then l_c_SetSQL = l_c_SetSQL & "ApBar_001_Y10= " & _Prm(ME_fn_Com.atCutStringSQL(GR_Dat.ApBar_001_Y10, 1000, False))
        '末尾の","を取り除く
        l_c_SetSQL = l_c_SetSQL.Trim
        ' Through UpdateChanged at least one field differs, so the list is not empty here.
        ' Example: only BarCode01 and CheckFG_02 changed gives "BarCode01= ?,CheckFG_02= 1," and
        ' the cut below leaves "BarCode01= ?,CheckFG_02= 1".
        l_c_LastChar = l_c_SetSQL.Substring(l_c_SetSQL.Length - 1, 1)
        If l_c_LastChar = "," Then
            l_c_SetSQL = l_c_SetSQL.Substring(0, l_c_SetSQL.Length - 1)
        End If
        'Update すべきフィールド無し
        If l_c_SetSQL = "" Then
            Return 0
        End If
        '
        l_c_SetSQL = l_c_UD_SQL & l_c_SetSQL

        ' The row is found by the snapshot's key, not by GR_Dat's, so edited key fields are
        ' written into the row that was read.
        l_c_SetSQL = l_c_SetSQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(ME_u_BadRec.LotNo.Trim, 20, False))
        l_c_SetSQL = l_c_SetSQL & "   and TickCount = " & ME_u_BadRec.TickCount
        l_c_SetSQL = l_c_SetSQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(ME_u_BadRec.作業種別.Trim, 10, False))
        l_c_SetSQL = l_c_SetSQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(ME_u_BadRec.CNAME.Trim, 30, False))
        l_c_SetSQL = l_c_SetSQL & ";"

        l_i_rtn = _SQLExe(l_c_SetSQL, l_c_ErrMsg)
        Call _ClearPrm()
        '
        If l_i_rtn < 0 Then
            MsgBox(l_c_ErrMsg)
            Return l_i_rtn  'ExitFunction
        End If
        '
        ME_b_Update = False
        '
        Return l_i_rtn
        '
    End Function

    '
    '任意（別変数の）レコードの挿入（オーバーロード）
    '存在確認を行い、アップデートorインサート動作を自動実行する。
    Protected Function _UpdateOrInsert(ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Dim l_i_rtn As Integer = 0
        '
        l_i_rtn = _IsExist(App_ns__rs_Dat)
        '
        Select Case l_i_rtn
            ' _IsExist returned 0 because no row has this key, so the record is inserted and 1
            ' returned.
            Case 0
                Return _InsertSQL(App_ns__rs_Dat)
            Case 1
                ' The key exists, so every column is rewritten and the affected row count
                ' returned.
                Return _UpdateSQL(App_ns__rs_Dat)
            Case Else
                ' _IsExist failed and has already shown its message.
                Return -1
        End Select
        '
    End Function

    '
    'データ変数の任意（別変数の）レコードの挿入(オーバーロード)
    Protected Function _UpdateOrInsert(ByRef App_ns__rs_Dat As BarCodeRecord, ByRef App_ns__rs_KyDat As BarCodeRecord) As Integer
        '
        Dim l_i_rtn As Integer = 0
        '
        l_i_rtn = _IsExist(App_ns__rs_Dat)
        '
        Select Case l_i_rtn
            Case 0
                Return _InsertSQL(App_ns__rs_Dat)
            Case 1
                ' The existence test used the new record's key, but the change-only update is
                ' matched by the key record's key; if the two differ, the update goes to the key
                ' record's row, not to the row the test found.
                If _KeyMissing(App_ns__rs_KyDat) Then
                    MessageBox.Show("アップデート前に、データをゲットして下さい。 on ApBar_001.UpdateOrInsertSQL", "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Return -1
                End If
                Return _UpdateSQL(App_ns__rs_Dat, App_ns__rs_KyDat)
            Case Else
                Return -1
        End Select
        '
    End Function

    '
    'データ変数に指定されたデータで、１レコードを挿入する。（オーバーロード）
    Protected Function _UpdateOrInsert() As Integer
        '
        Dim l_i_rtn As Integer = 0
        '
        l_i_rtn = _IsExist()
        '
        Select Case l_i_rtn
            ' Existence is tested on GR_Dat's current key values.
            Case 0
                Return _InsertSQL(GR_Dat)
            Case 1
                Return _UpdateSQL(GR_Dat)
            Case Else
                Return -1
        End Select
        '
    End Function

    '読み込んだレコードの削除
    Protected Function _DeleteSQL() As Integer
        '
        Dim l_i_rtn As Integer
        Dim l_c_ErrSQL As String = ""
        l_i_rtn = 0
        Dim l_c_ErrMsg As String = ""
        '
        l_c_ErrSQL = ""
        Call _ClearPrm()
        ' Deletes the row the snapshot was read from; edits in GR_Dat, key edits included, play no
        ' part.
        l_c_ErrSQL = l_c_ErrSQL & "Delete from " & ME_c_Tab & " "
        l_c_ErrSQL = l_c_ErrSQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(ME_u_BadRec.LotNo.Trim, 20, False))
        l_c_ErrSQL = l_c_ErrSQL & "   and TickCount = " & ME_u_BadRec.TickCount
        l_c_ErrSQL = l_c_ErrSQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(ME_u_BadRec.作業種別.Trim, 10, False))
        l_c_ErrSQL = l_c_ErrSQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(ME_u_BadRec.CNAME.Trim, 30, False))
        l_c_ErrSQL = l_c_ErrSQL & ";"

        ' Returns the number of rows removed, 0 if the row was already gone, and clears
        ' ME_b_Update in both cases, so Delete cannot repeat without a new read.
        l_i_rtn = _SQLExe(l_c_ErrSQL, l_c_ErrMsg)
        Call _ClearPrm()
        '
        If l_i_rtn < 0 Then
            MsgBox(l_c_ErrMsg)
            Return l_i_rtn
        End If
        '
        ME_b_Update = False
        '
        Return l_i_rtn
        '
    End Function

    '
    'データ変数による指定レコードの削除
    Protected Function _DeleteSQL(ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Dim l_i_rtn As Integer
        Dim l_c_ErrSQL As String = ""
        l_i_rtn = 0
        Dim l_c_ErrMsg As String = ""
        '
        l_c_ErrSQL = ""
        Call _ClearPrm()
        ' Deletes by the given record's key; only its four key fields are read.
        l_c_ErrSQL = l_c_ErrSQL & "Delete from " & ME_c_Tab & " "
        l_c_ErrSQL = l_c_ErrSQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.LotNo.Trim, 20, False))
        l_c_ErrSQL = l_c_ErrSQL & "   and TickCount = " & App_ns__rs_Dat.TickCount
        l_c_ErrSQL = l_c_ErrSQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.作業種別.Trim, 10, False))
        l_c_ErrSQL = l_c_ErrSQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__rs_Dat.CNAME.Trim, 30, False))
        l_c_ErrSQL = l_c_ErrSQL & ";"

        l_i_rtn = _SQLExe(l_c_ErrSQL, l_c_ErrMsg)
        Call _ClearPrm()
        '
        If l_i_rtn < 0 Then
            MsgBox(l_c_ErrMsg)
            Return l_i_rtn
        End If
        '
        ME_b_Update = False
        '
        Return l_i_rtn
        '
    End Function

    '指定キーのレコードの削除
    Protected Function _DeleteSQL(ByVal App_ns__x_KY1 As String, _
                                  ByVal App_ns__x_KY2 As Integer, _
                                  ByVal App_ns__x_KY3 As String, _
                                  ByVal App_ns__x_KY4 As String) As Integer
        '
        Dim l_i_rtn As Integer
        Dim l_c_ErrSQL As String = ""
        l_i_rtn = 0
        Dim l_c_ErrMsg As String = ""
        '
        l_c_ErrSQL = ""
        Call _ClearPrm()
        l_c_ErrSQL = l_c_ErrSQL & "Delete from " & ME_c_Tab & " "
        l_c_ErrSQL = l_c_ErrSQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY1.Trim, 20, False))
        l_c_ErrSQL = l_c_ErrSQL & "   and TickCount = " & App_ns__x_KY2
        l_c_ErrSQL = l_c_ErrSQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY3.Trim, 10, False))
        l_c_ErrSQL = l_c_ErrSQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY4.Trim, 30, False))
        l_c_ErrSQL = l_c_ErrSQL & ";"

        l_i_rtn = _SQLExe(l_c_ErrSQL, l_c_ErrMsg)
        Call _ClearPrm()
        '
        If l_i_rtn < 0 Then
            MsgBox(l_c_ErrMsg)
            Return l_i_rtn
        End If
        '
        ME_b_Update = False
        '
        Return l_i_rtn
        '
    End Function

    '
    '指定キーのレコードから、指定項目の値を取得する。
    Protected Function _SelectSQL(ByVal App_ns__c_FLD As String, _
                                  ByVal App_ns__x_KY1 As String, _
                                  ByVal App_ns__x_KY2 As Integer, _
                                  ByVal App_ns__x_KY3 As String, _
                                  ByVal App_ns__x_KY4 As String) As Object
        '
        Dim l_x_SEL As Object
        Dim l_c_errSQL As String
        Dim l_x_RowCnt As Object
        Dim l_ee As Exception
        '
        Dim l_c_SQL() As String = {"select ", App_ns__c_FLD, " from ", ME_c_Tab, " "}
        '
        Call _ClearPrm()
        ' String.Concat joins select, the caller's column text, from and the table name; the
        ' column text goes in unchanged, so any select-list expression can be given.
        l_c_errSQL = String.Concat(l_c_SQL)
        l_c_errSQL = l_c_errSQL & " where LotNo = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY1.Trim, 20, False))
        l_c_errSQL = l_c_errSQL & "   and TickCount = " & App_ns__x_KY2
        l_c_errSQL = l_c_errSQL & "   and 作業種別 = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY3.Trim, 10, False))
        l_c_errSQL = l_c_errSQL & "   and CNAME = " & _Prm(ME_fn_Com.atCutStringSQL(App_ns__x_KY4.Trim, 30, False))

        Try
            ' The three text keys are parameters on the write command and TickCount is inline, as
            ' in GetData.
            ME_cmCMNDwt.CommandText = l_c_errSQL
            'Valueを取得
            l_x_RowCnt = ME_cmCMNDwt.ExecuteScalar()
            '
            l_x_SEL = l_x_RowCnt
        Catch l_ee
            ' A failure and a missing row both yield Nothing; only the message box tells them
            ' apart.
            MsgBox("_GetValue の実行に失敗しました。 on _GetValue" & vbCrLf & l_c_errSQL & vbCrLf & l_ee.ToString)
            l_x_SEL = Nothing
        Finally
            Call _ClearPrm()
        End Try
        '
        Return l_x_SEL
        '
    End Function


    ''' <summary>
    ''' Executes the caller's SQL as a scalar query on the write command, so it runs inside any
    ''' transaction started with _Start.
    ''' </summary>
    Protected Function _GetValue(ByVal App_ns__c_SQL As String) As Object
        '
        Dim l_x_Val As Object
        '
        Try
            '
            ME_cmCMNDwt.CommandText = App_ns__c_SQL
            'Valueを取得
            Dim l_x_RowCnt As Object = ME_cmCMNDwt.ExecuteScalar()
            '
            l_x_Val = l_x_RowCnt
            '
        Catch l_ee As Exception

            MsgBox("_GetValueSQL の実行に失敗しました。 on _GetValueSQL" & vbCrLf & App_ns__c_SQL & vbCrLf & l_ee.ToString)
            l_x_Val = Nothing
            '
        End Try
        '
        Return l_x_Val
        '
    End Function

    '任意のSQL実行
    Protected Function _SQLExe(ByVal App_ns__c_SQL As String, ByRef App_ns__c_ErrSQL As String) As Integer
        '
        Dim l_i_RowCnt As Integer = 0
        '
        App_ns__c_ErrSQL = ""
        '
        Try
            ' Shared executor for the insert, update, delete and DDL statements of this class. It
            ' shows no message itself but returns -1 and the failure text through the ByRef
            ' argument, leaving the display to its caller.
            ME_cmCMNDwt.CommandText = App_ns__c_SQL
            '
            l_i_RowCnt = ME_cmCMNDwt.ExecuteNonQuery()
            '
            Return l_i_RowCnt
            '
        Catch l_ex As Exception
            '
            App_ns__c_ErrSQL = "SQLの実行に失敗しました。 on _SQLExe" & vbCrLf & _
                               App_ns__c_SQL & vbCrLf & _
                               l_ex.ToString()
            '
            Return -1
        End Try
        '
    End Function

    '書き込み用コマンドに値をパラメータとして追加し、SQL内の位置指定子を返す。
    Private Function _Prm(ByVal App_ns__c_Val As String) As String
        '
        ME_cmCMNDwt.Parameters.AddWithValue("@p" & ME_cmCMNDwt.Parameters.Count, If(App_ns__c_Val, ""))
        ' Each value goes in as a named parameter, but ODBC binds by position, so the names only
        ' need to be unique and the order of _Prm calls has to match the order of the ? marks in
        ' the text. Nothing becomes "", so an unset string field is written as an empty string,
        ' not a database null. Example: the first call after _ClearPrm adds @p0, the next @p1.
        Return "?"
        '
    End Function

    'キー構造体のキー項目が未設定か判定する。
    Private Function _KeyMissing(ByRef App_ns__rs_KyDat As BarCodeRecord) As Boolean
        '
        Return IsNothing(App_ns__rs_KyDat.LotNo) OrElse IsNothing(App_ns__rs_KyDat.作業種別) OrElse IsNothing(App_ns__rs_KyDat.CNAME)
        '
    End Function

    '書き込み用コマンドのパラメータをクリアする。
    Private Sub _ClearPrm()
        '
        If Not ME_cmCMNDwt Is Nothing Then
            ' Called before each statement is built and again after it runs, so the parameters of
            ' one built statement do not carry over into the next one on the shared command.
            ME_cmCMNDwt.Parameters.Clear()
        End If
        '
    End Sub

    '
    Protected Function _DpSelectSQL(ByVal App_ns__c_Sql As String, ByRef App_ns__rs_Dat As BarCodeRecord) As Integer
        '
        Dim l_d_dr As System.Data.Odbc.OdbcDataReader = Nothing
        Try
            ' Executes with whatever parameters GetData or Read has just added; GetDataSQL adds
            ' none.
            ME_cmCMNDwt.CommandText = App_ns__c_Sql
            '
            l_d_dr = ME_cmCMNDwt.ExecuteReader()
            '
            If Not l_d_dr.HasRows Then
                l_d_dr.Close()
                ' No rows: neither the caller's structure nor ME_u_NewRec is touched.
                Return 0
            End If
            'データが存在する時にのみ、相手方にデータを移す。
            If l_d_dr.Read() Then
                ' Only the first row is used, even if the query matches several.
                Call Me._GetData(l_d_dr, App_ns__rs_Dat)            'データテーブルから、構造体へデータを写す
                ' The found row also becomes the key record for UpdateSQL and UpdateOrInsertSQL.
                Call _CopyData(App_ns__rs_Dat, ME_u_NewRec)         '更新キー用構造体へデータを写す
            Else
                Call _SetDataNull(App_ns__rs_Dat)                   'テーブル用構造体をCleare
                Call _SetDataNull(ME_u_NewRec)                      '更新キー用構造体をCleare
            End If
            'Close DataReader
            l_d_dr.Close()
            '
            Return 1

        Catch l_ex As Exception
            If l_d_dr IsNot Nothing AndAlso Not l_d_dr.IsClosed Then l_d_dr.Close()
            '
            MsgBox("_GetDataSQL の実行に失敗しました。 on _GetDataSQL" & vbCrLf & App_ns__c_Sql & vbCrLf & l_ex.ToString)
            '
            Return -1
        End Try
        '
    End Function

    'テーブルの作成
    Protected Function _DpExtDatabase() As String
        '
        Dim l_i_rtn As Integer
        Dim l_c_errSQL As String = ""
        '
        If ME_fn_Com.AtSQL_DB区分取得(Me.ME_cnPRIRELIA.ConnectionString) = ClsAtCom.cDBtype_Access Then
            ' An AtSQL_DB区分取得 result of 1 runs the Access DDL and 2 the SQL Server DDL. Any other value
            ' creates nothing.
            l_i_rtn = _SQLExe(_GetCreateTabAccess(), l_c_errSQL)
        ElseIf ME_fn_Com.AtSQL_DB区分取得(Me.ME_cnPRIRELIA.ConnectionString) = ClsAtCom.cDBtype_SQLServer Then
            l_i_rtn = _SQLExe(_GetCreateTabSQLServer(), l_c_errSQL)
        Else
            ' Neither type matched: nothing is executed and this text is returned as the error.
            Return "DB が、SQLServer でも Access でもない。"
        End If
        '
        If l_i_rtn < 0 Then
            Return l_c_errSQL
        End If
        '
        Return ""
        '
    End Function

    'テーブルの削除
    Protected Function _DpDrpDatabase() As String
        '
        Dim l_i_rtn As Integer
        Dim l_c_SQL As String
        Dim l_c_errSQL As String = ""
        '
        l_c_SQL = ""
        ' Drops whatever ME_c_Tab names, so after _tabName is changed this drops that table
        ' instead.
        l_c_SQL = "DROP Table " & ME_c_Tab & ";"
        l_i_rtn = _SQLExe(l_c_SQL, l_c_errSQL)
        If l_i_rtn < 0 Then
            Return l_c_errSQL
        End If
        '
        Return ""
        '
    End Function

    'Access 用テーブル作成SQL
    Protected Function _GetCreateTabAccess() As String
        '
        Dim l_c_SQL As String = ""
        '
        l_c_SQL = ""
        ' Access DDL: BarCode01 to 04, ApBar_001_Y09 and ApBar_001_Y10 are memo columns while
        ' BarCode05 is text(250); the primary key constraint is named from the table name plus
        ' Pindex.
        l_c_SQL = l_c_SQL & "CREATE TABLE " & ME_c_Tab & " ("
        l_c_SQL = l_c_SQL & "    LotNo           text(20)      Not Null,"
        l_c_SQL = l_c_SQL & "    TickCount       long          Not Null,"
        l_c_SQL = l_c_SQL & "    作業種別        text(10)      Not Null,"
        l_c_SQL = l_c_SQL & "    CNAME           text(30)      Not Null,"
        l_c_SQL = l_c_SQL & "    確認区分        text(5)           Null,"
        l_c_SQL = l_c_SQL & "    BarCode01       memo              Null,"
        l_c_SQL = l_c_SQL & "    BarCode02       memo              Null,"
        l_c_SQL = l_c_SQL & "    BarCode03       memo              Null,"
        l_c_SQL = l_c_SQL & "    BarCode04       memo              Null,"
        l_c_SQL = l_c_SQL & "    BarCode05       text(250)         Null,"
        l_c_SQL = l_c_SQL & "    CheckFG_01      long              Null,"
        l_c_SQL = l_c_SQL & "    CheckFG_02      long              Null,"
        l_c_SQL = l_c_SQL & "    CheckFG_03      long              Null,"
        l_c_SQL = l_c_SQL & "    CheckFG_04      long              Null,"
        l_c_SQL = l_c_SQL & "    CheckFG_確認    long              Null,"
        l_c_SQL = l_c_SQL & "    相手方情報      text(250)         Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y01   text(20)          Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y02   text(20)          Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y03   text(30)          Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y04   text(50)          Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y05   text(100)         Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y06   text(100)         Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y07   text(250)         Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y08   text(250)         Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y09   memo              Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y10   memo              Null,"
        ' These four key columns are the ones every key where clause of this class matches on.
        l_c_SQL = l_c_SQL & "CONSTRAINT  " & ME_c_Tab & "Pindex PRIMARY KEY (LotNo,TickCount,作業種別,CNAME)"
        l_c_SQL = l_c_SQL & ");"
        '
        Return l_c_SQL
        '
    End Function

    'SQLServer 用テーブル作成SQL
    Protected Function _GetCreateTabSQLServer() As String
        '
        Dim l_c_SQL As String = ""
        '
        l_c_SQL = ""
        ' Created in the dbo schema, while the other statements of this class use the bare table
        ' name.
        l_c_SQL = l_c_SQL & "CREATE TABLE dbo." & ME_c_Tab & " ("
        l_c_SQL = l_c_SQL & "    LotNo           varchar(20)             Not Null,"
        l_c_SQL = l_c_SQL & "    TickCount       int                     Not Null,"
        l_c_SQL = l_c_SQL & "    作業種別        varchar(10)             Not Null,"
        l_c_SQL = l_c_SQL & "    CNAME           varchar(30)             Not Null,"
        l_c_SQL = l_c_SQL & "    確認区分        varchar(5)                  Null,"
        l_c_SQL = l_c_SQL & "    BarCode01       varchar(250)                Null,"
        l_c_SQL = l_c_SQL & "    BarCode02       varchar(250)                Null,"
        l_c_SQL = l_c_SQL & "    BarCode03       varchar(250)                Null,"
        l_c_SQL = l_c_SQL & "    BarCode04       varchar(250)                Null,"
        l_c_SQL = l_c_SQL & "    BarCode05       varchar(250)                Null,"
        l_c_SQL = l_c_SQL & "    CheckFG_01      int                         Null,"
        l_c_SQL = l_c_SQL & "    CheckFG_02      int                         Null,"
        l_c_SQL = l_c_SQL & "    CheckFG_03      int                         Null,"
        l_c_SQL = l_c_SQL & "    CheckFG_04      int                         Null,"
        l_c_SQL = l_c_SQL & "    CheckFG_確認    int                         Null,"
        l_c_SQL = l_c_SQL & "    相手方情報      varchar(250)                Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y01   varchar(20)                 Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y02   varchar(20)                 Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y03   varchar(30)                 Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y04   varchar(50)                 Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y05   varchar(100)                Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y06   varchar(100)                Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y07   varchar(250)                Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y08   varchar(250)                Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y09   varchar(1000)               Null,"
        l_c_SQL = l_c_SQL & "    ApBar_001_Y10   varchar(1000)               Null,"
        ' The key columns match the Access version, so the four-column where clauses work on both
        ' databases.
        l_c_SQL = l_c_SQL & " PRIMARY KEY (LotNo, TickCount, 作業種別, CNAME)"
        l_c_SQL = l_c_SQL & ");"
        '
        Return l_c_SQL
        '
    End Function

    'ODBC接続のオープン
    Protected Function DBOpen(ByRef App_ns__cn_PRIRELIA As System.Data.Odbc.OdbcConnection, _
                              ByVal App_ns__c_Dir As String, _
                              Optional ByRef App_ns__c_Msg As String = Nothing) As Integer
        '
        App_ns__c_Dir = ME_fn_Com.AtSQL_接続文字列取出(App_ns__c_Dir)
        '
        If Not IsNothing(App_ns__c_Msg) Then
            ' Passing any message string, even an empty one, turns on quiet mode: the failure text
            ' is returned there instead of shown. The constructors pass none, so their failures
            ' appear as message boxes.
            App_ns__c_Msg = ""
        End If
        '
        Try
            'DBへの接続オブジェクト生成
            App_ns__cn_PRIRELIA = New System.Data.Odbc.OdbcConnection(App_ns__c_Dir)
            '
            App_ns__cn_PRIRELIA.ConnectionString = App_ns__c_Dir
            'DBへの接続・オープン
            App_ns__cn_PRIRELIA.Open()
            '
            Return 1

        Catch ex As Exception
            '
            If Not (App_ns__cn_PRIRELIA Is Nothing) Then
                App_ns__cn_PRIRELIA.Dispose()
            End If
            '
            If Not IsNothing(App_ns__c_Msg) Then
                ' The connection text passes through AtSQL_接続文字列表示整形 before it goes into the
                ' message.
                App_ns__c_Msg = "DBのオープンに失敗しました。on DBOpen" & vbCrLf & ME_fn_Com.AtSQL_接続文字列表示整形(App_ns__c_Dir) & vbCrLf & ex.Message
            Else
                MsgBox("DBのオープンに失敗しました。on DBOpen" & vbCrLf & ME_fn_Com.AtSQL_接続文字列表示整形(App_ns__c_Dir) & vbCrLf & ex.Message)
            End If
            '
            Return -1
            '
        End Try
        '
    End Function

    '項目の長さ
    Public MustInherit Class FieldLength
        ''' <summary>
        ''' Column widths matching the cut lengths passed to atCutStringSQL and the text sizes in
        ''' the SQL Server DDL; the integer columns are given 4.
        ''' </summary>
        Public Const LotNo As Integer = 20
        Public Const TickCount As Integer = 4
        Public Const 作業種別 As Integer = 10
        Public Const CNAME As Integer = 30
        Public Const 確認区分 As Integer = 5
        Public Const BarCode01 As Integer = 250
        Public Const BarCode02 As Integer = 250
        Public Const BarCode03 As Integer = 250
        Public Const BarCode04 As Integer = 250
        Public Const BarCode05 As Integer = 250
        Public Const CheckFG_01 As Integer = 4
        Public Const CheckFG_02 As Integer = 4
        Public Const CheckFG_03 As Integer = 4
        Public Const CheckFG_04 As Integer = 4
        Public Const CheckFG_確認 As Integer = 4
        Public Const 相手方情報 As Integer = 250
        Public Const ApBar_001_Y01 As Integer = 20
        Public Const ApBar_001_Y02 As Integer = 20
        Public Const ApBar_001_Y03 As Integer = 30
        Public Const ApBar_001_Y04 As Integer = 50
        Public Const ApBar_001_Y05 As Integer = 100
        Public Const ApBar_001_Y06 As Integer = 100
        Public Const ApBar_001_Y07 As Integer = 250
        Public Const ApBar_001_Y08 As Integer = 250
        Public Const ApBar_001_Y09 As Integer = 1000
        Public Const ApBar_001_Y10 As Integer = 1000

        ''' <summary>
        ''' Protected constructor on a MustInherit class: the constants are read through the class
        ''' name and no instance is made.
        ''' </summary>
        Protected Sub New()
        End Sub
    End Class

    'レコード構造体
    Public Structure BarCodeRecord
        ''' <summary>
        ''' Value type, so assignments such as ME_u_NewRec = record copy every field. A default
        ''' instance has Nothing in each string, which _KeyMissing treats as no key, while
        ''' _SetDataNull gives "" and 0.
        ''' </summary>
        Public LotNo As String
        ''' <summary>
        ''' TickCount is the only integer key column and is written into SQL as an inline number
        ''' rather than a parameter, both in the key where clauses and in the value lists.
        ''' </summary>
        Public TickCount As Integer
        Public 作業種別 As String
        Public CNAME As String
        Public 確認区分 As String
        Public BarCode01 As String
        Public BarCode02 As String
        Public BarCode03 As String
        Public BarCode04 As String
        Public BarCode05 As String
        Public CheckFG_01 As Integer
        Public CheckFG_02 As Integer
        Public CheckFG_03 As Integer
        Public CheckFG_04 As Integer
        Public CheckFG_確認 As Integer
        Public 相手方情報 As String
        Public ApBar_001_Y01 As String
        Public ApBar_001_Y02 As String
        Public ApBar_001_Y03 As String
        Public ApBar_001_Y04 As String
        Public ApBar_001_Y05 As String
        Public ApBar_001_Y06 As String
        Public ApBar_001_Y07 As String
        Public ApBar_001_Y08 As String
        Public ApBar_001_Y09 As String
        Public ApBar_001_Y10 As String
    End Structure

    '
End Class
