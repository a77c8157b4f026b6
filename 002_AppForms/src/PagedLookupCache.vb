' Keeps a history of entered values in the base store's table, one row per entry keyed by purpose,
' input item ID and a key name, each stamped with a save time and a category number. Every save
' path normalizes its input and goes through the record overload of sSetInpText, which fills the
' key name, timestamp and category before SaveRow. Lookups build a newest-first SQL query, pass it
' to a Frm一覧選択ODBC selection call, and load the row whose keys come back. Pruning reads one
' category at a time and deletes rows past a keep count within each purpose and item group, so the
' category written at save time decides how many rows survive. mSaveJoken1 is the shared default
' keep count, and mSaveJoken2 and mSaveJoken3 are carried into every selection call.
Partial Public Class PagedLookupCache
    Inherits KeyValueStore

    ''' <summary>
    ''' This is the same text as the item ID that the single-key Find writes, although Find passes
    ''' the literal "000" rather than this constant.
    ''' </summary>
    Public Const DefaultCode As String = "000"
    ''' <summary>
    ''' These sizes double as 区分 values: CheckAllPageSizes prunes category N to N rows per purpose
    ''' and item, so a row saved with vEnd = 50 keeps its newest 50 siblings.
    ''' </summary>
    Public Const SmallPageSize As Integer = 25
    Public Const MediumPageSize As Integer = 50
    Public Const LargePageSize As Integer = 100
    Public Const XLargePageSize As Integer = 200

#Region "保存件数制限 構成体"
    ''' <summary>
    ''' Default keep count for pruning when no count is given, and the value CheckCount returns for
    ''' category 0; it is read and written through PageSize.
    ''' </summary>
    Private mSaveJoken1 As Integer = 25
    ''' <summary>
    ''' mSaveJoken2 and mSaveJoken3 are passed unchanged to both selection calls in sGetInpText;
    ''' only the four-argument Lookup changes them, and the new values stay in effect for later
    ''' lookups on this instance.
    ''' </summary>
    Private mSaveJoken2 As Integer = 300
    Private mSaveJoken3 As Integer = 500

    ''' <summary>
    ''' Used for line-break and separator handling of bulk input, for cutting key names at 250
    ''' characters and for the save timestamp string.
    ''' </summary>
    Private gDmDM As ClsAtCom = New ClsAtCom()
    Private gCL As ClsAtODBC = New ClsAtODBC()
    Public Property PageSize() As Integer
        Get
            Return mSaveJoken1
        End Get
        Set(ByVal value As Integer)
            mSaveJoken1 = value
        End Set
    End Property
#End Region


#Region "コンストラクター"
    ''' <summary>
    ''' Each constructor forwards its connection or connection string, plus the optional database
    ''' kind, to KeyValueStore and adds no setup of its own.
    ''' </summary>
    Public Sub New(ByRef vCn As System.Data.Odbc.OdbcConnection)
        MyBase.New(vCn)
    End Sub

    Public Sub New(ByRef vCn As System.Data.Odbc.OdbcConnection _
                   , ByVal vDBkind As String)

        MyBase.New(vCn, vDBkind)
    End Sub

    Public Sub New(ByVal vCnstr As String)
        MyBase.New(vCnstr)

    End Sub

    Public Sub New(ByVal vCnstr As String _
                   , ByVal vDBkind As String)

        MyBase.New(vCnstr, vDBkind)
    End Sub
#End Region


#Region "公開:キー/値の完全一致"
    ''' <summary>
    ''' The two counts are stored in the instance before the lookup runs, so they also govern every
    ''' later Lookup call that does not set them again.
    ''' </summary>
    Public Function Lookup( _
                     ByVal vShiyou As String _
                     , ByVal vInpID As String _
                     , ByVal vSaveKeta1 As Integer _
                     , ByVal vSaveKeta2 As Integer _
                     ) As String

        mSaveJoken2 = vSaveKeta1
        mSaveJoken3 = vSaveKeta2
        Lookup = sGetInpText(vShiyou, vInpID, False, False)
    End Function
#End Region

#Region "キー指定して値を取得する(0/0のとき）"
    ''' <summary>
    ''' This overload looks up by purpose only, so the candidate list spans every input item ID
    ''' under vShiyou; with isNeMsg set, a non-blank memo is appended after "~!".
    ''' </summary>
    Public Function Lookup( _
                     ByVal vShiyou As String _
                     , Optional ByVal isItemOnly As Boolean = False _
                     , Optional ByVal isNeMsg As Boolean = False _
                     ) As String

        Lookup = sGetInpText(vShiyou, isItemOnly, isNeMsg)
    End Function

    Public Function Lookup( _
                     ByVal vShiyou As String _
                     , ByVal vInpID As String _
                     , Optional ByVal isItemOnly As Boolean = False _
                     , Optional ByVal isNeMsg As Boolean = False _
                     ) As String

        Lookup = sGetInpText(vShiyou, vInpID, isItemOnly, isNeMsg)
    End Function

    ''' <summary>
    ''' Returns -1 when the selection yields no row, otherwise the LoadByKeys result, with the
    ''' loaded row left in vOut; isKeyOnly switches to the alternative search call.
    ''' </summary>
    Public Function Lookup( _
                     ByVal vShiyou As String _
                     , ByVal vInpID As String _
                     , ByRef vOut As KeyValueStore.KeyValueRecord _
                     , Optional ByVal isKeyOnly As Boolean = False _
                     ) As Integer

        Lookup = sGetInpText(vShiyou, vInpID, vOut, isKeyOnly)
    End Function

    Public Function Lookup( _
                     ByVal vShiyou As String _
                     , ByRef vOut As KeyValueStore.KeyValueRecord _
                     , Optional ByVal isKeyOnly As Boolean = False _
                     ) As Integer

        Lookup = sGetInpText(vShiyou, vOut, isKeyOnly)
    End Function
#End Region

#Region "キー/値を一括登録する"
    ''' <summary>
    ''' Despite its name, this method saves rows: it splits vValue into words and stores each word
    ''' as its own row under vShiyou and vInpID, returning how many words were saved or a negative
    ''' code.
    ''' </summary>
    Public Function LookupWithLimit( _
                        ByVal vShiyou As String _
                        , ByVal vInpID As String _
                        , ByVal vValue As String _
                        , Optional ByVal vEnd As Integer = 100 _
                        ) As Integer

        LookupWithLimit = sSetInpTextHenkou(vShiyou, vInpID, vValue, vEnd)
    End Function
#End Region

#Region "キー/値を新規登録する（単キー専用）"
    ''' <summary>
    ''' Stores vInpID as the row's name under the fixed item ID "000", with no memo and category
    ''' vEnd.
    ''' </summary>
    Public Function Find( _
                        ByVal vShiyou As String _
                        , ByVal vInpID As String _
                        , Optional ByVal vEnd As Integer = 0 _
                        ) As Integer
        Return sSetInpText(vShiyou, "000", vInpID, "", vEnd)

    End Function

    Public Function Find( _
                        ByVal vShiyou As String _
                        , ByVal vInpIDkey As String _
                        , ByVal vInpID As String _
                        , Optional ByVal vMemo As String = "" _
                        , Optional ByVal vEnd As Integer = 0 _
                        ) As Integer
        Return sSetInpText(vShiyou, vInpIDkey, vInpID, vMemo, vEnd)

    End Function

    ''' <summary>
    ''' vDm is passed ByRef, so after the call the caller's record holds the Category, KeyName and
    ''' UsedAt that were saved with it.
    ''' </summary>
    Public Function Find( _
                            ByRef vDm As KeyValueStore.KeyValueRecord _
                            , Optional ByVal vEnd As Integer = 0 _
                            ) As Integer

        Find = sSetInpText(vDm, vEnd)
    End Function

    ''' <summary>
    ''' Unlike Find, this keeps vInpID both as item ID and as name and puts vValue in Reserved2,
    ''' which is the field ReadValue returns; vShiyou is not trimmed on this path.
    ''' </summary>
    Public Function RegisterEntry( _
                        ByVal vShiyou As String _
                        , ByVal vInpID As String _
                        , ByVal vValue As String _
                        , Optional ByVal vMemo As String = "" _
                        , Optional ByVal vEnd As Integer = 0 _
                        ) As Integer
        ' Every text field is set to "" instead of being left Nothing, because later code calls
        ' Trim on Name and Reserved1.
        Dim aWork As KeyValueRecord = Nothing
        aWork.Purpose = vShiyou
        aWork.InputItemId = vInpID
        aWork.KeyName = ""
        aWork.Name = vInpID
        aWork.UsedAt = ""
        aWork.Reserved1 = vMemo
        aWork.Reserved2 = vValue
        aWork.Reserved3 = ""
        aWork.Reserved4 = ""
        aWork.Reserved5 = ""
        aWork.Reserved6 = ""
        aWork.Reserved7 = ""
        aWork.Reserved8 = ""
        aWork.Reserved9 = ""
        aWork.Reserved10 = ""
        aWork.Reserved11 = ""
        aWork.Reserved12 = ""
        aWork.Reserved13 = ""
        aWork.Reserved14 = ""
        aWork.Reserved15 = ""
        aWork.Reserved16 = ""
        aWork.Reserved17 = ""
        aWork.Reserved18 = ""
        aWork.Reserved19 = ""
        aWork.Category = 0
        RegisterEntry = sSetInpText(aWork, vEnd)
    End Function
#End Region

#Region "キーを指定して値を取得する"
    ''' <summary>
    ''' Returns "" when no row matches; otherwise it returns the Reserved2 value that RegisterEntry
    ''' wrote.
    ''' </summary>
    Public Function ReadValue( _
                           ByVal vShiyou As String _
                           , ByVal vInpID As String _
                          ) As String
        Dim iRec As KeyValueRecord = Nothing
        Dim iCnt As Integer = 0

        ReadValue = ""
        ' vInpID is passed as both item ID and key, matching RegisterEntry, which saves vInpID as
        ' the name from which the key name is derived.
        iCnt = sStGetInpTextAll(vShiyou, vInpID, vInpID, iRec)
        If (iCnt < 1) Then
            Exit Function
        End If
        ReadValue = iRec.Reserved2
    End Function
#End Region

#Region "区分別に件数を整理する"
    ''' <summary>
    ''' Runs five pruning passes in a fixed order: categories 0, 25, 50, 100 and 200 are cut to 25,
    ''' 25, 50, 100 and 200 rows per group. It stops at the first pass that returns a negative code
    ''' and returns that code; other category values are never pruned here.
    ''' </summary>
    Public Function CheckAllPageSizes( _
                     Optional ByRef vLabel As Label = Nothing _
                     ) As Integer

        Dim iCnt As Integer = 0
        ' Category 0 is given SmallPageSize explicitly, so changing PageSize does not alter this
        ' pass.
        iCnt = sSetKubunKeta(vLabel, SmallPageSize, 0)
        If (iCnt < 0) Then
            CheckAllPageSizes = iCnt
            Exit Function
        End If
        iCnt = sSetKubunKeta(vLabel, SmallPageSize, SmallPageSize)
        If (iCnt < 0) Then
            CheckAllPageSizes = iCnt
            Exit Function
        End If
        iCnt = sSetKubunKeta(vLabel, MediumPageSize, MediumPageSize)
        If (iCnt < 0) Then
            CheckAllPageSizes = iCnt
            Exit Function
        End If
        iCnt = sSetKubunKeta(vLabel, LargePageSize, LargePageSize)
        If (iCnt < 0) Then
            CheckAllPageSizes = iCnt
            Exit Function
        End If
        iCnt = sSetKubunKeta(vLabel, XLargePageSize, XLargePageSize)
        If (iCnt < 0) Then
            CheckAllPageSizes = iCnt
            Exit Function
        End If

        CheckAllPageSizes = 1
    End Function

    ''' <summary>
    ''' A vCntKeta below 1 means mSaveJoken1 (PageSize) is used as the keep count.
    ''' </summary>
    Public Function CheckPage( _
                        Optional ByRef vLabel As Label = Nothing _
                        , Optional ByVal vCntKeta As Integer = 0 _
                        , Optional ByVal vKubun As Integer = 0 _
                        ) As Integer

        CheckPage = sSetKubunKeta(vLabel, vCntKeta, vKubun)
    End Function
#End Region

#Region "区分の桁数を返す"
    Public Function CheckCount( _
                        Optional ByVal vKubun As Integer = 0 _
                        , Optional ByVal vInitRead As Boolean = False _
                        ) As Integer

        CheckCount = sGetKubunCountKeta(vKubun, vInitRead)
    End Function
#End Region


#Region "検索文字列作成"
    ''' <summary>
    ''' Each of the ten slots is trimmed and followed by "$", so the result always holds ten
    ''' separators; for example, JoinKeys("A", " B ") gives "A$B" followed by nine more "$". An
    ''' argument passed explicitly as Nothing fails on Trim.
    ''' </summary>
    Public Function JoinKeys( _
                      ByVal pVal1 As String _
                      , Optional ByVal pVal2 As String = "" _
                      , Optional ByVal pVal3 As String = "" _
                      , Optional ByVal pVal4 As String = "" _
                      , Optional ByVal pVal5 As String = "" _
                      , Optional ByVal pVal6 As String = "" _
                      , Optional ByVal pVal7 As String = "" _
                      , Optional ByVal pVal8 As String = "" _
                      , Optional ByVal pVal9 As String = "" _
                      , Optional ByVal pVal10 As String = "" _
                      ) As String

        Dim iRec(19) As String
        iRec(0) = pVal1.Trim
        iRec(1) = "$"
        iRec(2) = pVal2.Trim
        iRec(3) = "$"
        iRec(4) = pVal3.Trim
        iRec(5) = "$"
        iRec(6) = pVal4.Trim
        iRec(7) = "$"
        iRec(8) = pVal5.Trim
        iRec(9) = "$"
        iRec(10) = pVal6.Trim
        iRec(11) = "$"
        iRec(12) = pVal7.Trim
        iRec(13) = "$"
        iRec(14) = pVal8.Trim
        iRec(15) = "$"
        iRec(16) = pVal9.Trim
        iRec(17) = "$"
        iRec(18) = pVal10.Trim
        iRec(19) = "$"
        JoinKeys = String.Concat(iRec)
    End Function
#End Region

#Region "一括更新処理"
    ''' <summary>
    ''' Saves each word as a row and counts them; on the first save that returns a negative code, it
    ''' returns that code, and rows saved before that point remain.
    ''' </summary>
    Private Function sSetInpTextHenkou( _
                    ByVal vShiyou As String _
                    , ByVal vKey As String _
                    , ByVal vInpID_aft As String _
                    , Optional ByVal vEnd As Integer = 100 _
                    ) As Integer
        Dim aWork() As String
        Dim lPtr As Integer = 0
        Dim lRet As Integer = 0
        sSetInpTextHenkou = 0

        vInpID_aft = gDmDM.atReplaceCRLF(vInpID_aft)
        vInpID_aft = gDmDM.atReplaceLS(vInpID_aft, ",", " ")
        vInpID_aft = gDmDM.atReplaceLS(vInpID_aft, "、", " ")
        ' The text is split on single spaces, so runs of spaces yield empty pieces; "A  B" gives
        ' "A", "" and "B", and the blank piece is skipped, giving a count of 2.
        aWork = Split(vInpID_aft, " ")
        sSetInpTextHenkou = 0
        For lPtr = 0 To aWork.Length - 1
            If (aWork(lPtr).Trim <> "") Then
                ' This reaches the five-argument overload: the memo becomes the text of the
                ' Boolean vEnd = 0 ("True" or "False") and the category is fixed at 25, the same
                ' value the 25-row pruning pass targets.
                lRet = sSetInpText(vShiyou, vKey, aWork(lPtr).Trim, CStr(vEnd = 0), 25)
                If (lRet < 0) Then
                    sSetInpTextHenkou = lRet
                    Exit Function
                End If
                sSetInpTextHenkou += 1
            End If
        Next
        Exit Function
    End Function
#End Region

#Region "単キーのキー/値を新規登録する"
    ''' <summary>
    ''' Trims the purpose, item ID and name but keeps the memo as given, then hands the record to
    ''' the record overload to be stamped and saved.
    ''' </summary>
    Private Function sSetInpText( _
                          ByVal vShiyou As String _
                          , ByVal vInpID As String _
                          , ByVal vValue As String _
                          , Optional ByVal vMemo As String = "" _
                          , Optional ByVal vEnd As Integer = 25 _
                          ) As Integer
        Dim aRec As KeyValueStore.KeyValueRecord = Nothing
        sSetInpText = 0
        aRec.Purpose = vShiyou.Trim
        aRec.InputItemId = vInpID.Trim
        aRec.KeyName = ""
        aRec.Name = vValue.Trim
        aRec.UsedAt = ""
        aRec.Reserved1 = vMemo
        aRec.Reserved2 = ""
        aRec.Reserved3 = ""
        aRec.Reserved4 = ""
        aRec.Reserved5 = ""
        aRec.Reserved6 = ""
        aRec.Reserved7 = ""
        aRec.Reserved8 = ""
        aRec.Reserved9 = ""
        aRec.Reserved10 = ""
        aRec.Reserved11 = ""
        aRec.Reserved12 = ""
        aRec.Reserved13 = ""
        aRec.Reserved14 = ""
        aRec.Reserved15 = ""
        aRec.Reserved16 = ""
        aRec.Reserved17 = ""
        aRec.Reserved18 = ""
        aRec.Reserved19 = ""
        aRec.Category = 0
        sSetInpText = sSetInpText(aRec, vEnd)
    End Function

    ''' <summary>
    ''' Every save in this class passes through here. The record is modified in place, so ByRef
    ''' callers see the stamped fields.
    ''' </summary>
    Private Function sSetInpText( _
                        ByRef vDm As KeyValueStore.KeyValueRecord _
                        , Optional ByVal vEnd As Integer = 0 _
                        ) As Integer
        sSetInpText = 0

        ' A blank name is not saved and is still reported as 1, so callers counting results treat
        ' it like a success.
        If (vDm.Name.Trim = "") Then
            sSetInpText = 1
            Exit Function
        End If

        vDm.Category = vEnd
        ' The key name is a 250-character cut of the trimmed name, while Name itself is stored as
        ' it arrived here.
        vDm.KeyName = gDmDM.atCutString(vDm.Name.Trim, 250, Nothing)
        vDm.UsedAt = gDmDM.atGetNow日時文字列()

        sSetInpText = SaveRow(vDm)
        Exit Function
    End Function
#End Region


#Region "キー/値を１件取得"
    ''' <summary>
    ''' Returns "" when the lookup count is 0 or less. When isNeMsg is off, or the memo is blank,
    ''' only the name is returned.
    ''' </summary>
    Private Function sGetInpText( _
                        ByVal vShiyou As String _
                        , ByVal vInpID As String _
                        , Optional ByVal isItemOnly As Boolean = False _
                        , Optional ByVal isNeMsg As Boolean = False _
                        ) As String
        Dim iCnt As Integer = 0
        Dim iRec As KeyValueRecord = Nothing
        iCnt = sGetInpText(vShiyou, vInpID, iRec, isItemOnly)
        If (iCnt > 0) Then
            If (Not isNeMsg) Then
                Return iRec.Name
            End If
            If (iRec.Reserved1.Trim = "") Then
                Return iRec.Name
            End If
            ' For example, name "ABC" with memo "note" returns "ABC~!note".
            Return iRec.Name & "~!" & iRec.Reserved1
        End If
        Return ""
    End Function

    Private Function sGetInpText( _
            ByVal vShiyou As String _
            , Optional ByVal isItemOnly As Boolean = False _
            , Optional ByVal isNeMsg As Boolean = False _
            ) As String
        Dim iCnt As Integer = 0
        Dim iRec As KeyValueRecord = Nothing
        iCnt = sGetInpText(vShiyou, iRec, isItemOnly)
        If (iCnt > 0) Then
            If (Not isNeMsg) Then
                Return iRec.Name
            End If
            If (iRec.Reserved1.Trim = "") Then
                Return iRec.Name
            End If
            Return iRec.Name & "~!" & iRec.Reserved1
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Resets vOut, lists key names for the purpose and item newest first, lets the selection call
    ''' fill sqlVal, and loads the full row whose keys match the first returned value.
    ''' </summary>
    Private Function sGetInpText( _
                        ByVal vShiyou As String _
                        , ByVal vInpID As String _
                        , ByRef vOut As KeyValueStore.KeyValueRecord _
                        , Optional ByVal isItemOnly As Boolean = False _
                        ) As Integer
        Dim sqlCnt As Integer = 0
        Dim rs As Frm一覧選択ODBC = New Frm一覧選択ODBC()
        Dim sqlVal() As Object = New Object() {}
        Dim sqlstr As String = ""
        sGetInpText = 0

        vShiyou = vShiyou.Trim
        vInpID = vInpID.Trim
        ResetRecord(vOut)
        sqlstr = ""
        sqlstr = sqlstr & "select Key名称 from " & Table & " "
        ' Single quotes are doubled because the values are spliced straight into the SQL text.
        sqlstr = sqlstr & " where 使用目的 ='" & vShiyou.Replace("'", "''") & "' "
        sqlstr = sqlstr & "   and 入力項目ID ='" & vInpID.Replace("'", "''") & "' "
        ' Newest first, so the most recently saved entry heads the list.
        sqlstr = sqlstr & " order by 使用日時 desc "
        ' Both selection calls receive the same SQL, output array and the two stored counts;
        ' isItemOnly only chooses which call is used.
        If (Not isItemOnly) Then
            sqlCnt = rs.表示選択(WriteConnection, sqlstr, sqlVal, "", -1, 1, "", mSaveJoken2, mSaveJoken3)
        Else
            sqlCnt = rs.表示選択含む検索(WriteConnection, sqlstr, sqlVal, 1, 1, "", mSaveJoken2, mSaveJoken3)
        End If
        ' The selection object is disposed on both the empty path and the success path before the
        ' result is used.
        If (sqlCnt < 1) Then
            rs.Dispose()
            Return -1
        End If
        rs.Dispose()
        sGetInpText = LoadByKeys(vShiyou, vInpID, CStr(sqlVal(0)), vOut)
    End Function

    Private Function sGetInpText( _
                        ByVal vShiyou As String _
                        , ByRef vOut As KeyValueStore.KeyValueRecord _
                        , Optional ByVal isItemOnly As Boolean = False _
                        ) As Integer
        Dim sqlCnt As Integer = 0
        Dim rs As Frm一覧選択ODBC = New Frm一覧選択ODBC()
        Dim sqlVal() As Object = New Object() {}
        Dim sqlstr As String = ""
        sGetInpText = 0

        vShiyou = vShiyou.Trim
        ResetRecord(vOut)
        sqlstr = ""
        ' Without an item ID to filter on, both the item ID and the key name are selected, and
        ' they come back as sqlVal(0) and sqlVal(1) for LoadByKeys.
        sqlstr = sqlstr & "select 入力項目ID,Key名称 from " & Table & " "
        sqlstr = sqlstr & " where 使用目的 ='" & vShiyou.Replace("'", "''") & "' "
        sqlstr = sqlstr & " order by 使用日時 desc "
        If (Not isItemOnly) Then
            sqlCnt = rs.表示選択(WriteConnection, sqlstr, sqlVal, "", -1, 1, "", mSaveJoken2, mSaveJoken3)
        Else
            sqlCnt = rs.表示選択含む検索(WriteConnection, sqlstr, sqlVal, 1, 1, "", mSaveJoken2, mSaveJoken3)
        End If
        If (sqlCnt < 1) Then
            rs.Dispose()
            Return -1
        End If
        rs.Dispose()
        sGetInpText = LoadByKeys(vShiyou, CStr(sqlVal(0)), CStr(sqlVal(1)), vOut)
    End Function

    'Key毎/値ALLを取得する。
    Private Function sStGetInpTextAll( _
                        ByVal vShiyou As String _
                        , ByVal vInpID As String _
                        , ByVal vKey As String _
                        , ByRef vOut As KeyValueStore.KeyValueRecord _
                        ) As Integer
        Dim lkeyName As String = gDmDM.atCutString(vKey, 250, Nothing)
        ' The result is the LoadByKeys count for the exact purpose, item and key, and ReadValue
        ' treats anything below 1 as not found.
        sStGetInpTextAll = 0

        '該当レコードを取得する
        Return LoadByKeys(vShiyou, vInpID, vKey, vOut)
    End Function
#End Region


#Region "区分の指定で件数を整理する"
    ''' <summary>
    ''' Deletes rows of one category beyond the keep count within each purpose and item group,
    ''' optionally showing progress on vLabel; returns 1 on success or -1 if any exception occurs.
    ''' </summary>
    Private Function sSetKubunKeta( _
                        Optional ByRef vLabel As Label = Nothing _
                        , Optional ByVal vCntKeta As Integer = 0 _
                        , Optional ByVal vKubun As Integer = 0 _
                        ) As Integer
        Dim iDm As KeyValueRecord = Nothing
        ResetRecord(iDm)
        Dim lJokenKeta As Integer = 0
        Dim lsql As String
        Dim lCnt As Integer = 0
        Dim lCntKubun As Integer = 0
        Dim lCntErr As Integer = 0

        lJokenKeta = 0
        ' A keep count below 1 falls back to mSaveJoken1 (PageSize).
        If (vCntKeta < 1) Then
            lJokenKeta = mSaveJoken1
        Else
            lJokenKeta = vCntKeta
        End If
        '' sql作成
        lsql = ""
        lsql = lsql & "select * from " & Table & " "
        lsql = lsql & " where 区分 = " & vKubun.ToString & " "
        ' This ordering puts each purpose and item group together with its newest row first, which
        ' the running count below depends on.
        lsql = lsql & " order by 使用目的,入力項目ID,使用日時 desc "

        lCnt = OpenReader(lsql)
        Try
            lCntErr = 0
            lCntKubun = 0
            ' lCntErr counts every row read so far, while lCntKubun counts rows within the current
            ' group.
            Do While ReadNext() = 1
                lCntErr += 1
                lCntKubun += 1
                If (Not vLabel Is Nothing) Then
                    vLabel.Text = "_件数整理  " _
                        & lCntKubun.ToString _
                        & "/" & lCntErr.ToString _
                        & ":" & Current.Purpose _
                        & "：" & Current.InputItemId
                    vLabel.Refresh()
                    ' DoEvents runs only once per 1000 rows and only when a label is given, so the
                    ' form can repaint during long passes.
                    If ((lCntErr Mod 1000) = 0) Then
                        System.Windows.Forms.Application.DoEvents()
                    End If
                End If
                ' When the purpose or item ID changes from the previous row, the counter restarts
                ' at 1; iDm starts as a reset record, so the first row normally starts a group.
                If ((Current.Purpose <> iDm.Purpose) _
                    Or (Current.InputItemId <> iDm.InputItemId)) Then
                    lCntKubun = 1
                End If
                ' With a keep count of 25 and a group of 30 rows, rows 26 to 30 (the five oldest)
                ' are deleted as they are read.
                If (lCntKubun > lJokenKeta) Then
                    DeleteLoaded()
                End If
                iDm = Current
            Loop
            lCnt = CloseReader()
            If (Not vLabel Is Nothing) Then
                vLabel.Text = ""
            End If
            sSetKubunKeta = 1
        Catch ex As Exception
            ' The reader is closed in this branch too, and the error text is left on the label
            ' instead of being cleared.
            If (Not vLabel Is Nothing) Then
                vLabel.Text = "Err on _件数整理  " & ex.Message
            End If
            lCnt = CloseReader()
            sSetKubunKeta = -1
        End Try
        Return sSetKubunKeta
    End Function
#End Region

#Region "区分の件数（保存する件数）"
    ''' <summary>
    ''' The keep count sSetKubunKeta applies to one 区分: the 区分 value itself, or PageSize for 区分 0
    ''' (the CheckAllPageSizes rule). With vInitRead the category is taken as not yet set, so PageSize
    ''' is returned.
    ''' </summary>
    Private Function sGetKubunCountKeta( _
                        Optional ByVal vKubun As Integer = 0 _
                        , Optional ByVal vInitRead As Boolean = False _
                        ) As Integer
        ' For example, CheckCount(100) returns 100, while CheckCount(0) and CheckCount(100, True)
        ' both return mSaveJoken1, which is 25 unless PageSize was changed.
        If vInitRead OrElse vKubun < 1 Then Return mSaveJoken1
        Return vKubun
    End Function
#End Region

End Class
