' Converts between Gregorian dates, integer yyyyMMdd keys and Japanese era (和暦) text, and decides
' whether a day is off under one of three holiday sets: base, company and other. Construction
' loads holiday days and era rows from one of three sources into Shared arrays: Shift_JIS CSV
' files, an Access database over ODBC, or an ODBC connection that is already open. Each holiday
' set holds one bit per day of each month, kept in separate holiday and alternate (working-day)
' tables, and the era table is sorted by start date. Holiday checks combine those bits with a
' weekday mask for each set. Counting and shifting walk one day at a time through those checks.
' Formatting looks up the era for a key, and parsing splits text by style before turning an era
' code and year back into a key.
Partial Public Class CalendarConverter

    '祝祭日レコード
    Private Structure HolidayRecord
        ''' <summary>
        ''' Date key in yyyyMMdd form, taken from the Holiday column.
        ''' </summary>
        Dim HolidayDate As Integer
        Dim HolidayName As String
        ''' <summary>
        ''' Letters that choose holiday sets: empty, J or D mean base, C means company and O means
        ''' other. ReadHolidayRows uppercases the value before testing it.
        ''' </summary>
        Dim CountryCode As String
        ''' <summary>
        ''' After trimming and uppercasing, W stores the day as an alternate (working) bit; any
        ''' other value stores a holiday bit.
        ''' </summary>
        Dim WorkFlag As String
    End Structure

    '和暦データ
    Private Structure EraEntry
        Dim EraNumber As Integer
        ''' <summary>
        ''' One-letter era code such as H, compared trimmed and uppercased when parsing and
        ''' formatting.
        ''' </summary>
        Dim HeaderChar As String
        Dim EraName As String
        ''' <summary>
        ''' First day of the era as yyyyMMdd; its year part (StartDateKey / 10000) counts as year 1
        ''' of the era.
        ''' </summary>
        Dim StartDateKey As Integer

        ''' <summary>
        ''' Fills all four fields in one call; Initialize uses it to build the built-in era table.
        ''' </summary>
        Public Sub Assign(ByVal number As Integer, ByVal header As String, ByVal name As String, ByVal startKey As Integer)
            EraNumber = number
            HeaderChar = header
            EraName = name
            StartDateKey = startKey
        End Sub

    End Structure

    Public Const VersionText As String = "1.0.0.0,   2014/11/15"

    '日付フォーマット
    Public Const ParseStyleCompact As Integer = 0
    ''' <summary>
    ''' FormatWarekiText (output) and ParseEraKey (input) share these style numbers: 0 is compact, 1
    ''' dotted and 2 slashed; 5 and 6 are kanji with the era name, and 7 is kanji without it.
    ''' </summary>
    Public Const ParseStyleDotted As Integer = 1
    Public Const ParseStyleSlashed As Integer = 2
    Public Const FormatStyleKanjiShort As Integer = 5
    Public Const FormatStyleKanjiWide As Integer = 6
    Public Const FormatStyleKanjiNumeric As Integer = 7
    ''' <summary>
    ''' 99 matches no splitter in ParseEraKey, so by default text goes to the free-format
    ''' parser.
    ''' </summary>
    Public Const DefaultParseStyle As Integer = 99
    ''' <summary>
    ''' Styles 20 and 21 print only month and day, zero-padded or space-padded. Style 25 prints era,
    ''' year and month.
    ''' </summary>
    Public Const FormatStyleSlashShort As Integer = 20
    Public Const FormatStyleSlashWide As Integer = 21
    Public Const FormatStyleKanjiYearMonth As Integer = 25

    '祝日対象（祝日ファイル番号）
    Public Const SourceKindBase As Integer = 0
    ''' <summary>
    ''' Source kinds index the first dimension of holidayBits, alternateBits and sourceMasks, so
    ''' only 0 to 2 are valid there.
    ''' </summary>
    Public Const SourceKindCompany As Integer = 1
    Public Const SourceKindOther As Integer = 2

    '曜日ビット
    Public Const WeekdayFlagSunday As Integer = &H1
    ''' <summary>
    ''' Weekday flags match WeekdayOf through bit 1 &lt;&lt; (weekday - 1), so Sunday (1) is &amp;H1
    ''' and Saturday (7) is &amp;H40.
    ''' </summary>
    Public Const WeekdayFlagMonday As Integer = &H2
    Public Const WeekdayFlagTuesday As Integer = &H4
    Public Const WeekdayFlagWednesday As Integer = &H8
    Public Const WeekdayFlagThursday As Integer = &H10
    Public Const WeekdayFlagFriday As Integer = &H20
    Public Const WeekdayFlagSaturday As Integer = &H40
    ''' <summary>
    ''' AlternateFlag is not a weekday. When it is set in a set's mask, CheckHoliday and
    ''' CheckAlternate consult the day tables loaded from files or the database.
    ''' </summary>
    Public Const AlternateFlag As Integer = &H80

    ''' <summary>
    ''' Same values as the SourceKind constants.
    ''' </summary>
    Public Const ScopeBase As Integer = 0
    Public Const ScopeCompany As Integer = 1
    Public Const ScopeOther As Integer = 2

    ''' <summary>
    ''' Number of holiday sets; sizes the first dimension of both day tables.
    ''' </summary>
    Private Const HolidaySetCount As Integer = 3

    ''' <summary>
    ''' Keys outside this range make the holiday checks and CountDays return 0 without reaching the
    ''' tables.
    ''' </summary>
    Private Const MinDateKey As Integer = 18000101
    Private Const MaxDateKey As Integer = 23000101
    '193＝1+64+128
    Private Const DefaultHolidayMask As Integer = 193

    ''' <summary>
    ''' Selects the source read by Initialize. LoadModeNone loads no days, which leaves only the
    ''' weekday masks and the built-in eras.
    ''' </summary>
    Private Const LoadModeNone As Integer = 0
    Private Const LoadModeMdb As Integer = 1
    Private Const LoadModeCsv As Integer = 2
    Private Const LoadModeConnection As Integer = 3

    'テーブル名（祝祭日）
    Private Const DefaultHolidayTable As String = "sys0806"
    'テーブル名（和暦）
    Private Const DefaultEraTable As String = "sys0807"

    ''' <summary>
    ''' Upper bound on era rows taken from the era CSV or the era table.
    ''' </summary>
    Private maxEraCount As Integer = 10

    '祝祭日フォルダ
    Private dataFolder As String = System.Windows.Forms.Application.StartupPath
    ''' <summary>
    ''' ReadHolidayFile and GetDataFilePath join these names to dataFolder with a backslash.
    ''' </summary>
    Private baseFileName As String = "HolidayCalendar_Base.csv"
    Private companyFileName As String = "HolidayCalendar_Company.csv"
    Private otherFileName As String = "HolidayCalendar_Other.csv"

    '西暦～和暦コンバートファイル
    Private warekiFileName As String = "warekiCnv.csv"

    ''' <summary>
    ''' Printed by styles 5, 6 and 25 when the era name is blank.
    ''' </summary>
    Private defaultEraName As String = "平成"
    ''' <summary>
    ''' Era code that ParseFreeFormatDate assumes when no era matches, and that SplitKanjiShortDate
    ''' always uses.
    ''' </summary>
    Private defaultEraCode As String = "H"

    'カレンダー開始日
    Private Shared calendarStart As Integer = 0
    'カレンダー終了日
    Private Shared calendarEnd As Integer = 0
    '祝祭日設定（祝日ビットチェック用データ）
    Private Shared holidayBits(,) As Integer = Nothing
    '祝祭日設定（振替休日等設定）
    Private Shared alternateBits(,) As Integer = Nothing
    '祝祭日ビットデータ
    Private Shared sourceMasks() As Integer = New Integer() {DefaultHolidayMask, DefaultHolidayMask, DefaultHolidayMask}
    '和暦データ
    Private Shared eras() As EraEntry = New EraEntry() {}

    ''' <summary>
    ''' Loads from the CSV files in folder, or in the startup folder when folder is blank. The
    ''' default mask 129 is Sunday plus AlternateFlag, so Saturdays are working days unless a file
    ''' lists them. As with the other constructors, the load happens only if no instance has loaded
    ''' yet in this process.
    ''' </summary>
    Public Sub New(Optional ByVal holidayMask As Integer = 129, Optional ByVal startKey As Integer = 20000101, Optional ByVal endKey As Integer = 20291231, Optional ByVal folder As String = "")

        Initialize(holidayMask, startKey, endKey, LoadModeCsv, folder, Nothing, DefaultHolidayTable, DefaultEraTable)

    End Sub

    ''' <summary>
    ''' Reads the holiday and era tables from the Access database file at databasePath through the
    ''' ODBC Access driver.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, Optional ByVal holidayMask As Integer = DefaultHolidayMask, Optional ByVal startKey As Integer = 20000101, Optional ByVal endKey As Integer = 20291231, Optional ByVal holidayTable As String = DefaultHolidayTable, Optional ByVal eraTable As String = DefaultEraTable)

        Initialize(holidayMask, startKey, endKey, LoadModeMdb, databasePath, Nothing, holidayTable, eraTable)

    End Sub

    ''' <summary>
    ''' Reads the same tables through a connection the caller has already opened; the connection is
    ''' used as given and is not closed here.
    ''' </summary>
    Public Sub New(ByRef connection As System.Data.Odbc.OdbcConnection, Optional ByVal holidayMask As Integer = DefaultHolidayMask, Optional ByVal startKey As Integer = 20000101, Optional ByVal endKey As Integer = 20291231, Optional ByVal holidayTable As String = DefaultHolidayTable, Optional ByVal eraTable As String = DefaultEraTable)

        Initialize(holidayMask, startKey, endKey, LoadModeConnection, "", connection, holidayTable, eraTable)

    End Sub

    ''' <summary>
    ''' Returns 1 when CheckHoliday judges the key a day off for the set, otherwise 0.
    ''' </summary>
    Public Function IsHoliday(ByVal dateKey As Integer, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        Return CheckHoliday(dateKey, sourceKind)

    End Function

    ''' <summary>
    ''' Considers only the weekday mask and ignores the loaded day tables.
    ''' </summary>
    Public Function IsWeekdayHoliday(ByVal dateKey As Integer, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        Return CheckWeekday(dateKey, sourceKind)

    End Function

    ''' <summary>
    ''' Reads only the loaded day tables, and only when the set's mask has AlternateFlag.
    ''' </summary>
    Public Function GetHolidayStatus(ByVal dateKey As Integer, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        Return CheckAlternate(dateKey, sourceKind)

    End Function

    ''' <summary>
    ''' Counts working days between the two keys; kind decides whether the end points are counted
    ''' (see CountDays).
    ''' </summary>
    Public Function CountHolidaysBetween(ByVal startKey As Integer, ByVal endKey As Integer, Optional ByVal kind As Integer = 2, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        Return CountDays(startKey, endKey, kind, sourceKind)

    End Function

    ''' <summary>
    ''' The result is a yyyyMMdd key, and each day is judged against the base set.
    ''' </summary>
    Public Function ShiftByBusinessDays(ByVal dateKey As Integer, ByVal dayCount As Integer, Optional ByVal kind As Integer = 0) As Integer

        Return ShiftDays(dateKey, dayCount, kind)

    End Function

    ''' <summary>
    ''' Masks are Shared, so a change applies to every instance. Kinds outside 0 to 2 are ignored.
    ''' </summary>
    Public Sub SetSourceMask(ByVal mask As Integer, Optional ByVal sourceKind As Integer = SourceKindBase)

        If sourceKind < SourceKindBase = True Or sourceKind > SourceKindOther = True Then
            Exit Sub
        End If
        sourceMasks(sourceKind) = mask

    End Sub

    ''' <summary>
    ''' A kind outside 0 to 2 gives 0 rather than an error.
    ''' </summary>
    Public Function GetSourceMask(Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        If sourceKind < SourceKindBase = True Or sourceKind > SourceKindOther = True Then
            Return 0
        End If
        Return sourceMasks(sourceKind)

    End Function

    ''' <summary>
    ''' Dates before 1800 map to 0.
    ''' </summary>
    Public Function DateToKey(ByVal value As Date) As Integer

        Return ToDateKey(value)

    End Function

    ''' <summary>
    ''' A key below MinDateKey, or one that is not a real date, gives DateTime.MinValue.
    ''' </summary>
    Public Function KeyToDate(ByVal dateKey As Integer) As Date

        Return FromDateKey(dateKey)

    End Function

    ''' <summary>
    ''' Any kind other than company or other maps to the base file, so the result always names a
    ''' file.
    ''' </summary>
    Public Function GetDataFilePath(Optional ByVal sourceKind As Integer = SourceKindBase) As String

        Select Case sourceKind
            Case SourceKindCompany
                Return dataFolder & "\" & companyFileName
            Case SourceKindOther
                Return dataFolder & "\" & otherFileName
            Case Else
                Return dataFolder & "\" & baseFileName
        End Select

    End Function

    Public Function GetWarekiFilePath() As String

        Return dataFolder & "\" & warekiFileName

    End Function

    '日付から和暦を求める
    Public Function FormatDate(ByVal value As Date) As String

        ' Uses the dotted style, so 2014-05-31 gives H.26/05/31.
        Return FormatDateKey(ToDateKey(value), ParseStyleDotted)

    End Function

    ''' <summary>
    ''' Text that does not parse yields key 0, which FromDateKey turns into DateTime.MinValue.
    ''' </summary>
    Public Function ParseToDate(ByVal text As String, Optional ByVal style As Integer = DefaultParseStyle) As Date

        Return FromDateKey(ParseEraKey(text, style))

    End Function

    ''' <summary>
    ''' Dates before 1800 become key 0, which CheckHoliday reports as 0.
    ''' </summary>
    Public Function IsHolidayOn(ByVal value As Date, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        Return CheckHoliday(ToDateKey(value), sourceKind)

    End Function

    Public Function CountHolidaysBetweenDates(ByVal startDate As Date, ByVal endDate As Date, Optional ByVal kind As Integer = 2, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        Return CountDays(ToDateKey(startDate), ToDateKey(endDate), kind, sourceKind)

    End Function

    ''' <summary>
    ''' Returns a yyyyMMdd key, not a Date.
    ''' </summary>
    Public Function ShiftDateByBusinessDays(ByVal value As Date, ByVal dayCount As Integer, Optional ByVal kind As Integer = 0) As Integer

        Return ShiftDays(ToDateKey(value), dayCount, kind)

    End Function

    Public Function FormatKey(ByVal dateKey As Integer, Optional ByVal style As Integer = ParseStyleDotted) As String

        Return FormatDateKey(dateKey, style)

    End Function

    ''' <summary>
    ''' Returns the yyyyMMdd key, or 0 when the text does not parse.
    ''' </summary>
    Public Function ParseEraDate(ByVal text As String, Optional ByVal style As Integer = DefaultParseStyle) As Integer

        Return ParseEraKey(text, style)

    End Function

    Public Function IsHolidayString(ByVal text As String, Optional ByVal style As Integer = DefaultParseStyle, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        Return CheckHoliday(ParseEraKey(text, style), sourceKind)

    End Function

    ''' <summary>
    ''' Both texts are parsed with the same style. A failed parse gives 0, which CountDays treats as
    ''' out of range, so the count is 0.
    ''' </summary>
    Public Function CountHolidaysBetweenStrings(ByVal startText As String, ByVal endText As String, Optional ByVal style As Integer = DefaultParseStyle, Optional ByVal kind As Integer = 2, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        Return CountDays(ParseEraKey(startText, style), ParseEraKey(endText, style), kind, sourceKind)

    End Function

    Public Function ShiftEraStringByDays(ByVal text As String, ByVal dayCount As Integer, Optional ByVal style As Integer = DefaultParseStyle, Optional ByVal kind As Integer = 0) As Integer

        Return ShiftDays(ParseEraKey(text, style), dayCount, kind)

    End Function

    '  loadMode:0=読込なし
    '           1=DB名（パス）とテーブル
    '           2=フォルダとファイル名
    '           3=接続済DB
    Private Sub Initialize(ByVal holidayMask As Integer, ByVal startKey As Integer, ByVal endKey As Integer, Optional ByVal loadMode As Integer = LoadModeCsv, Optional ByVal source As String = "", Optional ByRef connection As System.Data.Odbc.OdbcConnection = Nothing, Optional ByVal holidayTable As String = DefaultHolidayTable, Optional ByVal eraTable As String = DefaultEraTable)

        Dim result As Integer = 0
        source = source.Trim
        ' holidayBits is Shared, so only the first instance in the process loads. Later instances
        ' skip the whole block, keep the shared tables and keep their own default dataFolder.
        If holidayBits Is Nothing = True Then
            '追加フォルダ指定
            If source = "" = False And loadMode = LoadModeCsv Then
                ' A non-empty folder replaces dataFolder for the instance that loads from files.
                dataFolder = source
            End If
            ' A mask of 0 or less keeps the current base mask. The company and other masks are not
            ' set here.
            If holidayMask > 0 Then
                '既定祝祭日指定
                sourceMasks(SourceKindBase) = holidayMask
            End If
            'カレンダー開始日
            calendarStart = startKey
            'カレンダー終了日
            calendarEnd = endKey
            ' The swap lets callers pass the range in either order.
            Dim swapValue As Integer
            If calendarStart > calendarEnd = True Then
                swapValue = calendarStart
                calendarStart = calendarEnd
                calendarEnd = swapValue
            End If
            '対象月数
            Dim monthCount As Integer = MonthIndex(calendarStart, calendarEnd)
            ' One column per month counted from calendarStart. For 20000101 to 20291231 MonthIndex
            ' gives 359, so indices 0 to 360 are allocated. SetDayBit and GetDayBit index by
            ' MonthIndex(calendarStart, key).
            ReDim holidayBits(HolidaySetCount - 1, monthCount + 1)
            ReDim alternateBits(HolidaySetCount - 1, monthCount + 1)
            Dim setIndex As Integer = SourceKindBase
            Dim i As Integer
            Dim fileIndex As Integer
            Do
                For i = 0 To monthCount
                    holidayBits(setIndex, i) = 0
                    alternateBits(setIndex, i) = 0
                Next i
                setIndex += 1
            Loop While setIndex <= SourceKindOther

            ' A missing file leaves its set with no day bits, so checks on that set rest on the
            ' weekday mask alone.
            Select Case loadMode
                Case LoadModeNone
                Case LoadModeMdb
                    result = ReadHolidayDatabase(calendarStart, calendarEnd, source, holidayTable, eraTable)
                Case LoadModeCsv
                    ' Reads the base, company and other files in turn, each into its own set.
                    fileIndex = SourceKindBase
                    Do
                        result = ReadHolidayFile(fileIndex)
                        fileIndex += 1
                    Loop While fileIndex <= SourceKindOther
                    '和暦ファイル
                    result = ReadWarekiFile()
                Case LoadModeConnection
                    result = ReadFromConnection(connection, calendarStart, calendarEnd, holidayTable, eraTable)
            End Select
            ' The built-in eras apply when no source supplied an era row, which includes an era
            ' file with only a header and an empty era table.
            If eras.Length < 1 = True Then
                ReDim eras(5 - 1)
                eras(0).Assign(1, "M", "明治", 18680910)
                eras(1).Assign(2, "T", "大正", 19120730)
                eras(2).Assign(3, "S", "昭和", 19261225)
                eras(3).Assign(4, "H", "平成", 19890108)
                eras(4).Assign(5, "R", "令和", 20190501)
            End If
        End If

    End Sub

    '戻り値＝0以外は祝日または指定日
    Private Function CheckHoliday(ByVal dateKey As Integer, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        '範囲外Exit
        If dateKey < MinDateKey = True Or dateKey > MaxDateKey = True Then
            Return 0
        End If
        '振替休日か？（祝日）
        If (sourceMasks(sourceKind) And AlternateFlag) > 0 Then
            ' With AlternateFlag set, a loaded holiday bit wins first. A loaded alternate
            ' (working) bit comes next and forces 0 even on a masked weekday. Only unlisted days
            ' reach the weekday test.
            If GetDayBit(dateKey, True, sourceKind) > 0 Then
                Return 1
            End If
            If GetDayBit(dateKey, False, sourceKind) > 0 Then
                Return 0
            End If
        End If
        ' Example: 20140531 is a Saturday, so WeekdayOf gives 7 and weekdayBit is 1 << 6 = 64.
        ' With mask 193 the day is off; with 129 it is not.
        Dim dayOfWeek As Integer = WeekdayOf(dateKey)
        Dim weekdayBit As Integer = 1 << (dayOfWeek - 1)
        If (sourceMasks(sourceKind) And weekdayBit) > 0 Then
            Return 1
        End If
        Return 0

    End Function

    '戻り値＝0以外は曜日による休日
    Private Function CheckWeekday(ByVal dateKey As Integer, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        If dateKey < MinDateKey = True Or dateKey > MaxDateKey = True Then
            Return 0
        End If
        Dim dayOfWeek As Integer = WeekdayOf(dateKey)
        Dim weekdayBit As Integer = 1 << (dayOfWeek - 1)
        If (sourceMasks(sourceKind) And weekdayBit) > 0 Then
            Return 1
        End If
        Return 0

    End Function

    '戻り値 3=祝日, 1=振替可能日, 0=それ以外
    Private Function CheckAlternate(ByVal dateKey As Integer, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        If dateKey < MinDateKey = True Or dateKey > MaxDateKey = True Then
            Return 0
        End If
        ' Same test order as CheckHoliday, so a day present in both tables reports 3.
        If (sourceMasks(sourceKind) And AlternateFlag) > 0 Then
            If GetDayBit(dateKey, True, sourceKind) > 0 Then
                Return 3
            End If
            If GetDayBit(dateKey, False, sourceKind) > 0 Then
                Return 1
            End If
        End If
        Return 0

    End Function

    '開始日から終了日までの祝日以外の日数
    Private Function CountDays(ByVal startKey As Integer, ByVal endKey As Integer, Optional ByVal kind As Integer = 2, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        ' current holds a yyyyMMdd key as text and is compared through CDbl.
        Dim current As String
        Dim count As Integer
        Dim sign As Integer
        sign = +1
        count = 0
        ' If either end is out of range, the result is 0 whatever the other end is.
        If startKey < MinDateKey = True Or startKey > MaxDateKey = True Then
            Return 0
        End If
        If endKey < MinDateKey = True Or endKey > MaxDateKey = True Then
            Return 0
        End If
        '開始/終了が逆なら戻り値が-になります
        If startKey > endKey Then
            ' Swapping lets the loop always run forwards; sign restores the direction in the
            ' result. After a swap, endKey is the later date.
            sign = -1
            current = CStr(startKey)
            startKey = endKey
            endKey = CInt(current)
        End If
        count = 0
        current = CStr(startKey)
        Do While (CDbl(current) <= endKey)
            ' kind chooses which end points count: 2 counts both, 1 counts only the end, and any
            ' other value counts neither. Monday 20140526 to Friday 20140530 with no listed
            ' holidays gives 5, 4 and 3. When start equals end the first branch applies, so kind 1
            ' gives 0 there.
            If CDbl(current) = startKey Then
                If kind = 2 Then
                    If CheckHoliday(CInt(current), sourceKind) = 0 Then
                        count += 1
                    End If
                End If
            ElseIf CDbl(current) = endKey Then
                If kind = 2 Or kind = 1 Then
                    If CheckHoliday(CInt(current), sourceKind) = 0 Then
                        count += 1
                    End If
                End If
            ElseIf CheckHoliday(CInt(current), sourceKind) = 0 Then
                count += 1
            End If
            ' Steps through AddDaysToKey, so month and year boundaries follow the real calendar.
            current = CStr(AddDaysToKey(CInt(current), 1))
        Loop
        Return count * sign

    End Function

    '祝日以外の日数で加算（減算）した日付
    Private Function ShiftDays(ByVal dateKey As Integer, ByVal dayCount As Integer, Optional ByVal kind As Integer = 0) As Integer

        Dim current As Integer = dateKey
        Dim counted As Integer
        Dim target As Integer = Math.Abs(dayCount)
        counted = 0
        Dim stepValue As Integer = 0
        ' A dayCount of 0 returns the key unchanged even when it is a day off. Otherwise the start
        ' day itself is never counted.
        If dayCount > 0 Then
            stepValue = 1
        ElseIf dayCount < 0 Then
            stepValue = -1
        Else
            Return dateKey
        End If
        counted = 0
        ' Example with mask 193: from Friday 20140530 with dayCount 1, Saturday and Sunday are
        ' skipped and 20140602 is returned. With -1 from Monday 20140602, the result is 20140530.
        Do While (counted < target)
            current = AddDaysToKey(current, stepValue)
            If CheckHoliday(current, SourceKindBase) = 0 Then
                counted += 1
            End If
        Loop
        Return current

    End Function

    '　戻り値　0=対象外日付
    Private Function SetDayBit(ByVal dateKey As Integer, Optional ByVal isHoliday As Boolean = True, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        ' Keys outside the loaded calendar range are dropped and report 0, so the loaders count
        ' only days actually stored.
        If dateKey < calendarStart = True Or dateKey > calendarEnd = True Then
            Return 0
        End If
        Dim dayValue As Integer
        ' The column comes from the month offset and the bit from the day. With calendarStart
        ' 20000101, key 20140531 lands in column 172 at bit 1 << 30.
        Dim monthPosition As Integer = MonthIndex(calendarStart, dateKey)
        dayValue = dateKey Mod 100
        If isHoliday = True Then
            '祝日（TRUE）
            holidayBits(sourceKind, monthPosition) = SetBit(holidayBits(sourceKind, monthPosition), dayValue)
        Else
            '振替可能日（FALSE）
            alternateBits(sourceKind, monthPosition) = SetBit(alternateBits(sourceKind, monthPosition), dayValue)
        End If
        Return 1

    End Function

    Private Function GetDayBit(ByVal dateKey As Integer, Optional ByVal isHoliday As Boolean = True, Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        ' Outside the loaded range no day is listed, so the checks fall back to the weekday masks.
        If dateKey < calendarStart = True Or dateKey > calendarEnd = True Then
            Return 0
        End If
        Dim dayValue As Integer
        Dim monthPosition As Integer = MonthIndex(calendarStart, dateKey)
        dayValue = dateKey Mod 100
        ' Returns the masked bit value rather than 1; callers only compare it with 0.
        If isHoliday = True Then
            '祝日（TRUE）
            Return TestBit(holidayBits(sourceKind, monthPosition), dayValue)
        End If
        '振替可能日（FALSE）
        Return TestBit(alternateBits(sourceKind, monthPosition), dayValue)

    End Function

    Private Function SetBit(ByVal bits As Integer, ByVal position As Integer) As Integer

        Dim mask As Integer = BitOf(position)
        Return bits Or mask

    End Function

    Private Function TestBit(ByVal bits As Integer, ByVal position As Integer) As Integer

        Dim mask As Integer = BitOf(position)
        Return bits And mask

    End Function

    Private Function BitOf(ByVal position As Integer) As Integer

        ' Day 1 maps to bit 0 and day 31 to bit 30, so a whole month fits in a positive Integer.
        Return 1 << (position - 1)

    End Function

    '2つの日付の月数の差
    Private Function MonthIndex(ByVal startKey As Integer, ByVal endKey As Integer) As Integer

        Dim endMonth As Integer
        Dim endYear As Integer
        Dim endMonthKey As Integer
        Dim startMonth As Integer
        Dim startYear As Integer
        Dim startMonthKey As Integer
        Dim result As Integer
        Dim swapValue As Integer
        Dim sign As Integer = 1
        result = 0
        ' CInt rounds, but dividing by 100 leaves a remainder of at most .31 for a day and .12 for
        ' a month, so the result equals truncation. 20140531 gives 201405, and then 2014.
        startMonthKey = CInt(startKey / 100)
        endMonthKey = CInt(endKey / 100)
        If startMonthKey = endMonthKey = True Then
            Return 0
        End If
        ' Start and end are sorted before the difference is taken; the result is negative when
        ' start is the later key.
        If startMonthKey > endMonthKey = True Then
            sign = -1
            swapValue = startMonthKey
            startMonthKey = endMonthKey
            endMonthKey = swapValue
        End If
        startMonth = startMonthKey Mod 100
        endMonth = endMonthKey Mod 100
        startYear = CInt(startMonthKey / 100)
        endYear = CInt(endMonthKey / 100)
        ' Borrows a year when the end month is smaller: 200011 to 200102 becomes 11 to 14 within
        ' 2000, which gives 3.
        If startMonth > endMonth Then
            endYear -= 1
            endMonth += 12
        End If
        result = ((endYear - startYear) * 12 + (endMonth - startMonth)) * sign
        Return result

    End Function

    Private Function ToDateKey(ByVal value As Date) As Integer

        Try
            If value < #1/1/1800# = True Then
                Return 0
            End If
            ' Val reads the yyyyMMdd text, so 2014-05-31 gives 20140531. Any exception yields 0.
            ToDateKey = CInt(Val(value.ToString("yyyyMMdd")))
        Catch ex As Exception
            ToDateKey = 0
            Exit Function
        End Try

    End Function

    Private Function FromDateKey(ByVal dateKey As Integer) As Date

        Try
            If dateKey < MinDateKey = True Then
                Return DateTime.MinValue
            End If
            ' 20140531 is formatted as 2014/05/31 for DateTime.Parse. A key such as 20140231 is
            ' not a real date, fails to parse and gives MinValue.
            FromDateKey = DateTime.Parse(Format(dateKey, "0000/00/00"))
        Catch ex As Exception
            Return DateTime.MinValue
        End Try

    End Function

    '祝祭日ファイルの読み込み
    Private Function ReadHolidayFile(Optional ByVal sourceKind As Integer = SourceKindBase) As Integer

        Dim status As Integer
        Dim result As Integer
        Dim text As String
        Dim count As Integer
        Dim fields() As String
        Dim path As String = ""
        text = ""
        ReDim fields(-1)
        count = 0
        Dim lines() As String
        Dim flagText As String
        Dim dateKey As Integer = 0
        Dim isHoliday As Boolean = True
        flagText = ""
        result = 0
        ' A kind outside 0 to 2 leaves path empty. File.Exists reports an empty path as missing,
        ' so the call returns 0.
        Select Case sourceKind
            Case SourceKindBase
                path = dataFolder & "\" & baseFileName
            Case SourceKindCompany
                path = dataFolder & "\" & companyFileName
            Case SourceKindOther
                path = dataFolder & "\" & otherFileName
        End Select
        'ファイルは実際にあるか確認する
        If System.IO.File.Exists(path) = True Then
        Else
            Return 0
        End If
        Try
            ' Reads the whole file as Shift_JIS. A read failure is shown in a message box and
            ' returns -1.
            Using reader As System.IO.StreamReader = New System.IO.StreamReader(path, System.Text.Encoding.GetEncoding("Shift_JIS"))
                text = reader.ReadToEnd
                reader.Close()
            End Using
        Catch ex As Exception
            MsgBox("ファイルの読み込みに失敗しました。 on   _HolidayFileRead" & vbCrLf & path & vbCrLf & ex.Message)
            status = -1
            Return status
        End Try
        ' Lines are split only on CR LF.
        lines = Split(text, vbCrLf)
        count = 0
        '1行目は項目名
        Dim lineIndex As Integer
        ' Index 0 is the header row and is skipped. Blank lines are ignored after trimming.
        For lineIndex = 1 To lines.Length - 1
            lines(lineIndex) = lines(lineIndex).Trim
            If lines(lineIndex) = "" = False Then
                fields = Split(lines(lineIndex), ",")
                If fields.Length >= 1 Then
                    ' Val reads leading digits, so a non-numeric first field gives 0, which
                    ' SetDayBit rejects as out of range.
                    dateKey = CInt(Val(fields(0)))
                    isHoliday = True
                    If fields.Length >= 2 = True Then
                        '祝日か振替可能日か
                        flagText = fields(1).ToUpper.Trim
                        ' A second field of 2 or W marks a working (alternate) day. A value of 1
                        ' or H, any other text, or no second field marks a holiday.
                        Select Case flagText
                            Case "1", "H"
                                isHoliday = True
                            Case "2", "W"
                                isHoliday = False
                            Case Else
                                isHoliday = True
                        End Select
                    End If
                    result = SetDayBit(dateKey, isHoliday, sourceKind)
                    If result > 0 = True Then
                        count += 1
                    End If
                End If
            End If
        Next lineIndex
        ' Number of rows stored inside the calendar range.
        Return count

    End Function

    '和暦ファイルの読み込み
    Private Function ReadWarekiFile() As Integer

        Dim status As Integer
        Dim text As String
        Dim count As Integer
        Dim fields() As String
        Dim path As String = ""
        text = ""
        ReDim fields(-1)
        count = 0
        Dim lines() As String
        path = dataFolder & "\" & warekiFileName
        'ファイルは実際にあるか確認する
        If System.IO.File.Exists(path) = True Then
        Else
            Return 0
        End If
        ' The file may hold at most maxEraCount data rows. The table is replaced only when the
        ' file exists and can be read; otherwise the current one stays.
        Try
            Using reader As System.IO.StreamReader = New System.IO.StreamReader(path, System.Text.Encoding.GetEncoding("Shift_JIS"))
                text = reader.ReadToEnd
                reader.Close()
            End Using
            ReDim eras(maxEraCount - 1)
        Catch ex As Exception
            MsgBox("ファイルの読み込みに失敗しました。 on   _HolidayFileRead" & vbCrLf & path & vbCrLf & ex.Message)
            status = -1
            Return status
        End Try
        lines = Split(text, vbCrLf)
        count = 0
        '1行目は項目名
        Dim lineIndex As Integer
        ' Rows are kept in file order. FormatWarekiText keeps the last era whose start is not
        ' after the date, so the file must list start dates in ascending order.
        For lineIndex = 1 To lines.Length - 1
            If lines(lineIndex) = "" = False Then
                fields = Split(lines(lineIndex), ",")
                ' Missing trailing fields stay cleared: a row holding only 4,H leaves the era name
                ' blank and the start at 0.
                ClearEraEntry(eras(count))
                '(番号,ヘッダ,和暦,開始日付)
                If fields.Length >= 1 Then
                    eras(count).EraNumber = CInt(Val(fields(0)))
                End If
                If fields.Length >= 2 Then
                    eras(count).HeaderChar = fields(1)
                End If
                If fields.Length >= 3 Then
                    eras(count).EraName = fields(2)
                End If
                If fields.Length >= 4 Then
                    eras(count).StartDateKey = CInt(Val(fields(3)))
                End If
                count += 1
            End If
        Next lineIndex
        ' Shrinks the table to the rows read. With no data rows it becomes empty, and Initialize
        ' then installs the built-in eras.
        If count < eras.Length = True Then
            ReDim Preserve eras(count - 1)
        End If
        Return count

    End Function

    Protected Function FormatDateKey(ByVal dateKey As Integer, Optional ByVal style As Integer = ParseStyleDotted) As String

        ' Passes throwaway values for the ByRef outputs of FormatWarekiText and returns only the
        ' text.
        Return FormatWarekiText(dateKey, style, "", "", 0, 0, 0)

    End Function

    'dateKey=処理日付
    'style=フォーマットの種類
    'eraCode=戻り値:元号コード
    'eraName=戻り値:元号
    'eraYear=戻り値:年
    'monthNumber=戻り値:月
    'dayNumber=戻り値:日
    Protected Function FormatWarekiText(ByVal dateKey As Integer, ByVal style As Integer, Optional ByRef eraCode As String = "", Optional ByRef eraName As String = "", Optional ByRef eraYear As Integer = 0, Optional ByRef monthNumber As Integer = 0, Optional ByRef dayNumber As Integer = 0) As String

        ' Keys below 18000101, including 0, give an empty string.
        If dateKey < MinDateKey = True Then
            Return ""
        End If
        Dim eraIndex As Integer
        Dim i As Integer
        Dim isBlank As Integer = 0
        Dim lookupKey As Integer
        Dim baseYear As Integer
        Dim westernYear As Integer
        Dim parsedDay As Integer
        Dim parsedMonth As Integer
        Dim dayText As String
        Dim monthText As String
        Dim yearText As String
        Dim parsedYear As Integer
        ' A full yyyyMMdd key is split by division: 20140531 gives 2014, 5 and 31.
        If dateKey > 999999 = True Then
            parsedYear = CInt(Int(dateKey / 10000))
            parsedMonth = CInt(Int(dateKey / 100)) Mod 100
            parsedDay = dateKey Mod 100
        ElseIf dateKey = 0 = True Then
            parsedYear = 0
            parsedMonth = 0
            parsedDay = 0
            isBlank = 1
        Else
            parsedYear = CInt(Int(dateKey / 100))
            parsedMonth = CInt(Int(dateKey / 100)) Mod 100
            parsedDay = dateKey Mod 100
            If parsedYear > 30 Then
                parsedYear += 1900
            Else
                parsedYear += 2000
            End If
        End If
        ' With month 0 the lookup uses 1 January, or 9 January for 1989. A bare 1989 therefore
        ' falls in 平成, which starts on 19890108, rather than in 昭和.
        lookupKey = parsedYear * 10000
        If parsedMonth = 0 = True Then
            If parsedYear = 1989 = True Then
                lookupKey += 109
            Else
                lookupKey += 101
            End If
        Else
            lookupKey += (parsedMonth * 100) + parsedDay
        End If
        eraIndex = -1
        '現在の元号
        For i = 0 To eras.Length - 1
            If lookupKey >= eras(i).StartDateKey = True Then
                eraIndex = i
            End If
        Next i
        westernYear = parsedYear
        monthNumber = parsedMonth
        dayNumber = parsedDay
        ' A date before every era start falls back to 平成, counted from 1989.
        If eraIndex < 0 And isBlank = 0 Then
            baseYear = 1989
            eraYear = (westernYear - baseYear) + 1
            eraName = "平成"
            eraCode = "H"
        ElseIf isBlank = 1 = True Then
            eraName = "    "
            eraCode = " "
            eraYear = 0
        Else
            ' The era year counts from the calendar year of the era's start; for example 2014 -
            ' 1989 + 1 = 26.
            baseYear = CInt(Int(eras(eraIndex).StartDateKey / 10000))
            eraYear = (westernYear - baseYear) + 1
            eraName = Trim(eras(eraIndex).EraName)
            eraCode = UCase(Trim(eras(eraIndex).HeaderChar))
        End If
        ' The kanji styles print zero parts as blanks rather than 0.
        If eraYear = 0 Then
            yearText = ""
        Else
            yearText = Trim(CStr(Val(eraYear)))
        End If
        If monthNumber = 0 Then
            monthText = ""
        Else
            monthText = Trim(CStr(Val(monthNumber)))
        End If
        If dayNumber = 0 Then
            dayText = ""
        Else
            dayText = Trim(CStr(Val(dayNumber)))
        End If
        ' Right(..., 2) keeps only the last two characters, so era years must stay below 100;
        ' ValidateDateParts enforces this on input. For 20140531 the styles give: 0 H260531, 5
        ' 平成 26年 5月31日, 6 平成 26年  5月 31日, 7 26年 5月31日, 20 05/31, 21 " 5/31", 25 平成 26年
        ' 5月.
        Select Case style
            Case ParseStyleCompact
                Return eraCode & "" & Right("   " & Trim(Format(eraYear, "00")), 2) & "" & Right("   " & Trim(Format(monthNumber, "00")), 2) & "" & Right("   " & Trim(Format(dayNumber, "00")), 2) & ""
            Case ParseStyleDotted
                Return eraCode & "." & Right("   " & Trim(Str(eraYear)), 2) & "/" & Right("00" & Trim(Str(monthNumber)), 2) & "/" & Right("00" & Trim(Str(dayNumber)), 2) & ""
            Case ParseStyleSlashed
                Return eraCode & "" & Right("   " & Trim(Str(eraYear)), 2) & "/" & Right("   " & Trim(Str(monthNumber)), 2) & "/" & Right("   " & Trim(Str(dayNumber)), 2) & ""
            Case FormatStyleKanjiShort
                If Trim(eraName) = "" = True Then
                    eraName = defaultEraName
                End If
                Return eraName & " " & Right("   " & yearText, 2) & "年" & Right("   " & monthText, 2) & "月" & Right("   " & dayText, 2) & "日"
            Case FormatStyleKanjiWide
                If Trim(eraName) = "" = True Then
                    eraName = defaultEraName
                End If
                Return eraName & " " & Right("    " & yearText, 2) & "年" & Right("    " & monthText, 3) & "月" & Right("    " & dayText, 3) & "日"
            Case FormatStyleKanjiNumeric
                Return Right("   " & yearText, 2) & "年" & Right("   " & monthText, 2) & "月" & Right("   " & dayText, 2) & "日"
            Case FormatStyleSlashShort
                Return Right("00" & Trim(Str(monthNumber)), 2) & "/" & Right("00" & Trim(Str(dayNumber)), 2) & ""
            Case FormatStyleSlashWide
                Return Right("  " & Trim(Str(monthNumber)), 2) & "/" & Right("  " & Trim(Str(dayNumber)), 2) & ""
            Case FormatStyleKanjiYearMonth
                If Trim(eraName) = "" = True Then
                    eraName = defaultEraName
                End If
                Return eraName & " " & Right("   " & yearText, 2) & "年" & Right("   " & monthText, 2) & "月"
            Case Else
                Return eraCode & "" & Right("00" & Trim(Str(eraYear)), 2) & "" & Right("00" & Trim(Str(monthNumber)), 2) & "" & Right("00" & Trim(Str(dayNumber)), 2) & ""
        End Select

    End Function

    '自由形式の和暦文字列を元号・年・月・日に分割する
    Protected Sub ParseFreeFormatDate(ByVal text As String, ByRef eraCode As String, ByRef yearText As String, ByRef monthText As String, ByRef dayText As String)

        Dim parts(4) As String
        Dim ch As String
        Dim i As Integer
        Dim partIndex As Integer
        Dim firstDigit As Integer = -1
        text = text.Trim
        eraCode = ""
        yearText = ""
        monthText = ""
        dayText = ""
        parts(0) = ""
        parts(1) = ""
        parts(2) = ""
        parts(3) = ""
        Dim prefix As String
        ' Everything before the first digit is the era prefix. Text with no digit leaves every
        ' output empty, so ParseEraKey returns 0.
        For i = 1 To Len(text)
            ch = Mid(text, i, 1)
            If ch >= "0" And ch <= "9" Then
                firstDigit = i
                Exit For
            End If
        Next i
        If firstDigit < 1 Then
            Exit Sub
        End If
        '元号部分
        prefix = UCase(Mid(text, 1, firstDigit - 1))
        ' Eras are tried in table order, checking the name before the code for each one. The first
        ' era whose name or code appears in the prefix wins. The prefix is uppercased, so h and H
        ' both match.
        For i = 0 To eras.Length - 1
            If prefix.IndexOf(Trim(eras(i).EraName)) >= 0 = True Then
                eraCode = UCase(Trim(eras(i).HeaderChar))
                Exit For
            End If
            If prefix.IndexOf(UCase(Trim(eras(i).HeaderChar))) >= 0 = True Then
                eraCode = UCase(Trim(eras(i).HeaderChar))
                Exit For
            End If
        Next i
        If eraCode = "" = True Then
            eraCode = defaultEraCode
        End If
        partIndex = 0
        ' Digits and spaces build the current part, and any other character starts the next part.
        ' 平成26年5月31日 and H26.5.31 both give 26, 5 and 31.
        For i = firstDigit To Len(text)
            ch = Mid(text, i, 1)
            Select Case ch
                Case " "
                    parts(partIndex) &= ch
                Case "0" To "9"
                    parts(partIndex) &= ch
                Case Else
                    partIndex += 1
            End Select
        Next i
        parts(0) = Trim(parts(0))
        parts(1) = Trim(parts(1))
        parts(2) = Trim(parts(2))
        parts(3) = Trim(parts(3))
        ' A single run of digits right after a one-character prefix is read as compact YYMMDD, so
        ' H260531 gives 26, 05 and 31.
        If parts(1) = "" And firstDigit = 2 Then
            '区切りなしの年月日
            yearText = SafeSubstring(parts(0), 0, 2)
            monthText = SafeSubstring(parts(0), 2, 2)
            dayText = SafeSubstring(parts(0), 4, 2)
            ValidateDateParts(eraCode, yearText, monthText, dayText)
            Exit Sub
        End If
        ' Only the first three parts are used. A year with no month or day leaves those empty, and
        ' ValidateDateParts accepts that.
        yearText = parts(0)
        monthText = parts(1)
        dayText = parts(2)
        ValidateDateParts(eraCode, yearText, monthText, dayText)

    End Sub

    Protected Sub ValidateDateParts(ByRef eraCode As String, ByRef yearText As String, ByRef monthText As String, ByRef dayText As String)

        Dim valid As Boolean = True
        ' The year must be 1 to 99. Month and day may be empty, but otherwise must be 1 to 12 and
        ' 1 to 31; the day is not checked against the month. Any failure clears all four outputs,
        ' so ParseEraKey returns 0.
        If Val(yearText) < 1 Or Val(yearText) > 99 Then
            valid = False
        End If
        If Not monthText = "" And (Val(monthText) < 1 Or Val(monthText) > 12) Then
            valid = False
        End If
        If Not dayText = "" And (Val(dayText) < 1 Or Val(dayText) > 31) Then
            valid = False
        End If
        If valid = False Then
            eraCode = ""
            yearText = ""
            monthText = ""
            dayText = ""
        End If

    End Sub

    '例 H260531
    Protected Sub SplitCompactDate(ByVal text As String, ByRef eraCode As String, ByRef yearText As String, ByRef monthText As String, ByRef dayText As String)

        ' Fixed positions: the code is at index 0, followed by two characters each for year, month
        ' and day. SafeSubstring turns missing characters into empty parts, so H2605 gives an
        ' empty day.
        eraCode = UCase(SafeSubstring(text, 0, 1))
        yearText = SafeSubstring(text, 1, 2)
        monthText = SafeSubstring(text, 3, 2)
        dayText = SafeSubstring(text, 5, 2)

    End Sub

    '例 H.26/05/31
    Protected Sub SplitDottedDate(ByVal text As String, ByRef eraCode As String, ByRef yearText As String, ByRef monthText As String, ByRef dayText As String)

        Dim parts(4) As String
        parts(0) = ""
        parts(1) = ""
        parts(2) = ""
        parts(3) = ""
        Dim ch As String
        Dim i As Integer
        Dim partIndex As Integer
        Dim separator As String = "/"
        Dim header As String = UCase(Left(text, 1))
        partIndex = 0
        ' Starts at the second character, so the header and any dot after it are skipped.
        ' Characters other than digits and slashes are ignored, so H.26/05/31 and H26/05/31 both
        ' give H, 26, 05 and 31.
        For i = 2 To Len(text)
            ch = Mid(text, i, 1)
            Select Case ch
                Case separator
                    partIndex += 1
                Case "0" To "9"
                    parts(partIndex) = parts(partIndex) & ch
            End Select
        Next i
        eraCode = header
        yearText = parts(0)
        monthText = parts(1)
        dayText = parts(2)

    End Sub

    '例 平成26年5月31日
    Protected Sub SplitKanjiDate(ByVal text As String, ByRef eraCode As String, ByRef yearText As String, ByRef monthText As String, ByRef dayText As String)

        text = text.Trim
        Dim yearPos As Integer = text.IndexOf("年")
        Dim dayPos As Integer
        Dim monthPos As Integer = text.IndexOf("月")
        dayPos = text.IndexOf("日")
        ' The first two characters are taken as the era name, so 平成26年5月31日 gives 平成, 26, 5 and
        ' 31.
        eraCode = text.Substring(0, 2)
        yearText = text.Substring(2, yearPos - 2)
        ' Without 月 the month is empty and the day keeps the caller's value, which ParseEraKey
        ' sets to empty. Without 日 only the day is empty.
        If monthPos >= 0 Then
            monthText = text.Substring(yearPos + 1, monthPos - (yearPos + 1))
            If dayPos >= 0 Then
                dayText = text.Substring(monthPos + 1, dayPos - (monthPos + 1))
            Else
                dayText = ""
            End If
        Else
            monthText = ""
        End If
        Dim i As Integer
        ' Maps the era name to its code. An unknown name stays as two characters, which
        ' ParseEraKey does not recognize, so it returns 0.
        For i = 0 To eras.Length - 1
            If eraCode = Trim(eras(i).EraName) Then
                eraCode = UCase(Trim(eras(i).HeaderChar))
            End If
        Next i

    End Sub

    '例 26年5月31日
    Protected Sub SplitKanjiShortDate(ByVal text As String, ByRef eraCode As String, ByRef yearText As String, ByRef monthText As String, ByRef dayText As String)

        text = text.Trim
        Dim yearPos As Integer = text.IndexOf("年")
        Dim dayPos As Integer
        Dim monthPos As Integer = text.IndexOf("月")
        dayPos = text.IndexOf("日")
        ' The year is everything before 年, and the era is always the default code.
        yearText = text.Substring(0, yearPos)
        If monthPos >= 0 Then
            monthText = text.Substring(yearPos + 1, monthPos - (yearPos + 1))
            If dayPos >= 0 Then
                dayText = text.Substring(monthPos + 1, dayPos - (monthPos + 1))
            Else
                dayText = ""
            End If
        Else
            monthText = ""
        End If
        eraCode = defaultEraCode

    End Sub

    '和暦文字列から西暦の日付（yyyyMMdd）を求める
    Protected Function ParseEraKey(ByVal text As String, Optional ByVal style As Integer = DefaultParseStyle) As Integer

        Dim i As Integer
        Dim result As Integer
        Dim eraCode As String = ""
        Dim dayText As String
        Dim yearText As String = ""
        Dim monthText As String = ""
        dayText = ""
        result = 0
        ' Styles without a splitter, including DefaultParseStyle and the output-only styles
        ' 20, 21 and 25, go to the free-format parser.
        Select Case style
            Case ParseStyleCompact
                SplitCompactDate(text, eraCode, yearText, monthText, dayText)
            Case ParseStyleDotted, ParseStyleSlashed
                SplitDottedDate(text, eraCode, yearText, monthText, dayText)
            Case FormatStyleKanjiShort, FormatStyleKanjiWide
                SplitKanjiDate(text, eraCode, yearText, monthText, dayText)
            Case FormatStyleKanjiNumeric
                SplitKanjiShortDate(text, eraCode, yearText, monthText, dayText)
            Case Else
                ParseFreeFormatDate(text, eraCode, yearText, monthText, dayText)
        End Select
        ' An empty era code or year means the text did not parse.
        If eraCode.Trim = "" Or yearText.Trim = "" Then
            Return 0
        End If
        Dim baseYear As Integer
        Dim eraIndex As Integer = -1
        ' When several eras share a code, the last one wins.
        For i = 0 To eras.Length - 1
            If eraCode = UCase(Trim(eras(i).HeaderChar)) = True Then
                eraIndex = i
            End If
        Next i
        ' With no table entry, the codes H, S, T and M fall back to fixed base years; any other
        ' code gives 0.
        If eraIndex = -1 Then
            Select Case eraCode
                Case "H"
                    result = (1989 + CInt(Val(yearText)) - 1) * 10000 + CInt(Val(monthText)) * 100 + CInt(Val(dayText))
                Case "S"
                    result = (1926 + CInt(Val(yearText)) - 1) * 10000 + CInt(Val(monthText)) * 100 + CInt(Val(dayText))
                Case "T"
                    result = (1912 + CInt(Val(yearText)) - 1) * 10000 + CInt(Val(monthText)) * 100 + CInt(Val(dayText))
                Case "M"
                    result = (1868 + CInt(Val(yearText)) - 1) * 10000 + CInt(Val(monthText)) * 100 + CInt(Val(dayText))
                Case Else
                    result = 0
                    Return result
            End Select
        Else
            ' Example: R, 1, 5, 1 with the built-in table gives (2019 + 1 - 1) * 10000 + 5 * 100 +
            ' 1 = 20190501. Val turns an empty month or day into 0, so H26 alone gives 20140000.
            ' The sum is not checked against the calendar.
            baseYear = CInt(Int(eras(eraIndex).StartDateKey / 10000))
            result = (baseYear + CInt(Val(yearText)) - 1) * 10000 + CInt(Val(monthText)) * 100 + CInt(Val(dayText))
        End If
        Return result

    End Function

    Private Function SafeSubstring(ByVal text As String, ByVal startIndex As Integer, ByVal length As Integer) As String

        ' Clamps instead of throwing. A start past the end gives empty text, and a length running
        ' past the end is shortened, so ("2605", 2, 4) gives 05.
        If startIndex < 0 Then
            startIndex = 0
        End If
        If length < 0 Then
            length = 0
        End If
        If text.Length < startIndex = True Then
            Return ""
        End If
        If text.Length < (startIndex + length) = True Then
            length = text.Length - startIndex
        End If
        Return text.Substring(startIndex, length)

    End Function

    'MDBファイルから祝祭日・和暦データを読み込む
    Private Function ReadHolidayDatabase(ByVal startKey As Integer, ByVal endKey As Integer, ByVal databasePath As String, Optional ByVal holidayTable As String = DefaultHolidayTable, Optional ByVal eraTable As String = DefaultEraTable) As Integer

        Dim status As Integer
        Dim result As Integer
        Dim connection As System.Data.Odbc.OdbcConnection = Nothing
        ' Builds the ODBC Access driver connection string with the trimmed path as DBQ.
        Dim connectionString As String = "Driver={Microsoft Access Driver (*.mdb)};DBQ=" & databasePath.Trim & ";"
        result = 0
        Try
            connection = New System.Data.Odbc.OdbcConnection(connectionString)
            connection.ConnectionString = connectionString
            connection.Open()
        Catch ex As Exception
            ' On an open failure, the connection is disposed, a message is shown and -1 is
            ' returned.
            If connection Is Nothing = False Then
                Call connection.Dispose()
            End If
            MsgBox("DBのオープンに失敗しました。on _HolidayDBReadMDB" & vbCrLf & connectionString & vbCrLf & ex.Message)
            status = -1
            Return status
        End Try
        ' Reads through the shared helper, then closes and disposes the connection it opened. 1 is
        ' returned whatever the read reported.
        result = ReadFromConnection(connection, startKey, endKey, holidayTable, eraTable)
        If connection IsNot Nothing AndAlso connection.State <> ConnectionState.Closed Then
            Call connection.Close()
        End If
        If connection Is Nothing = False Then
            Call connection.Dispose()
        End If
        Return 1

    End Function

    '接続済DBから祝祭日・和暦データを読み込む
    Private Function ReadFromConnection(ByRef connection As System.Data.Odbc.OdbcConnection, ByVal startKey As Integer, ByVal endKey As Integer,
                          Optional ByVal holidayTable As String = DefaultHolidayTable, Optional ByVal eraTable As String = DefaultEraTable) As Integer

        Dim result As Integer = 0
        Dim sql As String = ""
        ' Holiday rows are limited to the calendar range, so SetDayBit receives only keys it can
        ' store. The range values are written into the SQL as numbers.
        sql += "select * from " & holidayTable.Trim & " "
        sql += " where Holiday >= " & startKey & " "
        sql += "   and Holiday <= " & endKey & " "
        result = ReadHolidayRows(connection, sql)
        ' Ordering by StartDate gives the ascending era order that the last-match search in
        ' FormatWarekiText relies on.
        sql = "select * from " & eraTable.Trim & " order by StartDate"
        result = ReadEraRows(connection, sql)

        ' Returns 1 regardless of the two read results.
        Return 1

    End Function

    Private Function ReadHolidayRows(ByRef connection As System.Data.Odbc.OdbcConnection, ByVal sql As String) As Integer

        Dim status As Integer
        Dim count As Integer = 0
        Dim result As Integer
        Dim record As HolidayRecord
        record = Nothing
        Dim isHoliday As Boolean = False
        result = 0
        Try
            Using command As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand(sql, connection)
                Dim reader As System.Data.Odbc.OdbcDataReader = command.ExecuteReader
                ' An empty result leaves the day tables untouched and returns 0.
                If reader.HasRows = False = True Then
                    Call reader.Close()
                    If command Is Nothing = False Then
                        Call command.Dispose()
                    End If
                    Return 0
                End If
                count = 0
                ' SetHolidayRecord clears and refills the record for each row, so a null column
                ' never carries a value over from the previous row.
                Do While (reader.Read)
                    Call SetHolidayRecord(reader, record)
                    record.CountryCode = record.CountryCode.Trim.ToUpper
                    record.WorkFlag = record.WorkFlag.Trim.ToUpper
                    isHoliday = True
                    If record.WorkFlag = "W" = True Then
                        isHoliday = False
                    End If
                    ' One row can feed several sets: a Country of JC stores the day in both base
                    ' and company. An empty code also means base.
                    If record.CountryCode = "" = True Or record.CountryCode.IndexOf("J") >= 0 = True Or record.CountryCode.IndexOf("D") >= 0 = True Then
                        result = SetDayBit(record.HolidayDate, isHoliday, SourceKindBase)
                    End If
                    If record.CountryCode.IndexOf("C") >= 0 = True Then
                        result = SetDayBit(record.HolidayDate, isHoliday, SourceKindCompany)
                    End If
                    If record.CountryCode.IndexOf("O") >= 0 = True Then
                        result = SetDayBit(record.HolidayDate, isHoliday, SourceKindOther)
                    End If
                Loop
                Call reader.Close()
                If command Is Nothing = False Then
                    Call command.Dispose()
                End If
            End Using
            status = count
        Catch ex As Exception
            ' A failure while reading is shown and returns -1; days stored before it remain.
            MsgBox("データを構造体配列に読み込むのに失敗しました。 on _HolidayDBReadMDB_祝祭日" & vbCrLf & sql & vbCrLf & ex.Message)
            status = -1
        End Try
        Return status

    End Function

    Private Sub ClearHolidayRecord(ByRef record As HolidayRecord)

        record.HolidayDate = 0
        record.HolidayName = ""
        record.CountryCode = ""
        record.WorkFlag = ""

    End Sub

    Private Sub SetHolidayRecord(ByRef reader As System.Data.Odbc.OdbcDataReader, ByRef record As HolidayRecord)

        '構造体クリア
        ClearHolidayRecord(record)
        ' A column name the reader lacks raises IndexOutOfRangeException, which is error 9, and
        ' Resume Next continues with the next statement. Any other error is shown in a message
        ' box.
        On Error GoTo ErrorHandler
        ' Null columns map to 0 or empty text, the same values ClearHolidayRecord sets.
        If IsDBNull(reader("Holiday")) = True Then
            record.HolidayDate = 0
        Else
            record.HolidayDate = CInt(reader("Holiday"))
        End If
        If IsDBNull(reader("HdName")) = True Then
            record.HolidayName = ""
        Else
            record.HolidayName = CStr(reader("HdName"))
        End If
        If IsDBNull(reader("Country")) = True Then
            record.CountryCode = ""
        Else
            record.CountryCode = CStr(reader("Country"))
        End If
        If IsDBNull(reader("HWFG")) = True Then
            record.WorkFlag = ""
            Exit Sub
        End If
        record.WorkFlag = CStr(reader("HWFG"))
        Exit Sub
ErrorHandler:
        If Err.Number = 9 = True Then
            Resume Next
        End If
        MsgBox("構造体セットエラー on _SetData エラー番号=" & Err.Number & "：" & Err.ToString)

    End Sub

    Private Function ReadEraRows(ByRef connection As System.Data.Odbc.OdbcConnection, ByVal sql As String) As Integer

        Dim status As Integer
        Dim count As Integer = 0
        Dim result As Integer
        result = 0
        Try
            Using command As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand(sql, connection)
                Dim reader As System.Data.Odbc.OdbcDataReader = command.ExecuteReader
                If reader.HasRows = False = True Then
                    Call reader.Close()
                    If command Is Nothing = False Then
                        Call command.Dispose()
                    End If
                    Return 0
                End If
                ' The era table is replaced only when rows exist. With no rows, the earlier table
                ' or the built-in one stays.
                ReDim eras(maxEraCount - 1)
                count = 0
                Do While (reader.Read)
                    Call SetEraEntry(reader, eras(count))
                    count += 1
                    ' Rows after maxEraCount are ignored.
                    If count >= eras.Length = True Then
                        Exit Do
                    End If
                Loop
                ' Trims unused slots so that loops over eras see only the rows read.
                If count < eras.Length = True Then
                    ReDim Preserve eras(count - 1)
                End If
                Call reader.Close()
                If command Is Nothing = False Then
                    Call command.Dispose()
                End If
            End Using
            status = count
        Catch ex As Exception
            MsgBox("データを構造体配列に読み込むのに失敗しました。 on _HolidayDBReadMDB_西暦和暦変換" & vbCrLf & sql & vbCrLf & ex.Message)
            status = -1
        End Try
        Return status

    End Function

    Private Sub ClearEraEntry(ByRef entry As EraEntry)

        '構造体クリア
        entry.EraNumber = 0
        entry.HeaderChar = ""
        entry.EraName = ""
        entry.StartDateKey = 0

    End Sub

    Private Sub SetEraEntry(ByRef reader As System.Data.Odbc.OdbcDataReader, ByRef entry As EraEntry)

        Call ClearEraEntry(entry)
        ' Follows the same pattern as SetHolidayRecord, for the columns 番号, HeaderCh, Wareki and
        ' StartDate.
        On Error GoTo ErrorHandler
        If IsDBNull(reader("番号")) = True Then
            entry.EraNumber = 0
        Else
            entry.EraNumber = CInt(reader("番号"))
        End If
        If IsDBNull(reader("HeaderCh")) = True Then
            entry.HeaderChar = ""
        Else
            entry.HeaderChar = CStr(reader("HeaderCh"))
        End If
        If IsDBNull(reader("Wareki")) = True Then
            entry.EraName = ""
        Else
            entry.EraName = CStr(reader("Wareki"))
        End If
        If IsDBNull(reader("StartDate")) = True Then
            entry.StartDateKey = 0
            Exit Sub
        End If
        entry.StartDateKey = CInt(reader("StartDate"))
        Exit Sub
ErrorHandler:
        If Err.Number = 9 = True Then
            Resume Next
        End If
        MsgBox("構造体セットエラー on _SetData_atT002 エラー番号=" & Err.Number & "：" & Err.ToString)

    End Sub

    '曜日　戻り値=日=1 月=2 火=3 水=4 木=5 金=6 土=7
    Private Function WeekdayOf(ByVal dateKey As Integer) As Integer

        ' Parses the formatted key, so the key must be a real date. Weekday with Sunday first
        ' gives 1 to 7, which CheckHoliday turns into a mask bit.
        Dim target As Date = Date.Parse(DateKeyText(dateKey))
        Return Weekday(target, FirstDayOfWeek.Sunday)

    End Function

    ' 20140531 gives "2014/05/31", the text FromDateKey parses.
    Private Function DateKeyText(ByVal dateKey As Integer) As String

        Return Format(dateKey, "0000/00/00")

    End Function

    Private Function AddDaysToKey(ByVal dateKey As Integer, ByVal dayCount As Integer) As Integer

        ' Converts through Date so that month and year ends roll over: 20140531 plus 1 gives
        ' 20140601, and 20141231 plus 1 gives 20150101.
        Dim target As Date = Date.Parse(DateKeyText(dateKey))
        target = target.AddDays(dayCount)
        Return CInt(Val(target.ToString("yyyyMMdd")))

    End Function

End Class
