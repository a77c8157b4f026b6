''' <summary>
''' ClsAtCom の SQL 文・接続文字列・日付・文字埋めの関数（Fsql がそのまま呼ぶ規則）。
''' </summary>
Public Class ClsAtComTests

    Private ReadOnly c As New ClsAtCom

    <Fact>
    Public Sub SQL文は区切りで分割し文字列とコメントの中の区切りでは分けない()
        Dim arr() As String = Nothing
        Dim n As Integer
        ' Semicolons inside the quoted string, after the line comment and inside the block comment
        ' do not split, and the blank piece before the last separator and the comment-only tail
        ' after it are dropped, so n is 2 and the second statement loses its leading line break.
        c.AtSQL_分割("update a set x=';';" & vbCrLf & "-- 注;" & vbCrLf & "delete from b;" & vbCrLf & "  ;/* 終; */", ";", arr, n)
        Assert.Equal(2, n)
        Assert.Equal({"update a set x=';'", "-- 注;" & vbCrLf & "delete from b"}, arr)
    End Sub

    <Fact>
    Public Sub SQL文の種別はコメントと文字列を除いた先頭の命令で決まる()
        Assert.Equal(ClsAtCom.cSQL文種別Select, c.AtSQL_SQL文種別("-- 注" & vbCrLf & "select * from t"))
        ' A leading select with an into clause is typed as into, not Select, and the $(8)
        ' placeholder does not hinder the check.
        Assert.Equal(ClsAtCom.cSQL文種別into, c.AtSQL_SQL文種別("select * into $(8).w from t"))
        ' The quoted 'select' does not change the type, and the keyword is matched without regard
        ' to case.
        Assert.Equal(ClsAtCom.cSQL文種別DELETE, c.AtSQL_SQL文種別("Delete from t where a='select'"))
        ' Text that is only a comment gives the invalid type, while the unknown leading word on
        ' the next line gives other.
        Assert.Equal(ClsAtCom.cSQL文種別無効, c.AtSQL_SQL文種別(" /* 空 */ "))
        Assert.Equal(ClsAtCom.cSQL文種別other, c.AtSQL_SQL文種別("$(MESSAGE) 完了"))
    End Sub

    <Fact>
    Public Sub 先頭以外の更新命令と複文と入力値の危険な単語を見つける()
        Dim kind As Integer
        Dim head, useWhere, inner, multi As Boolean
        Dim why As String = ""
        ' The flags come back in the order head, useWhere, inner, multi, and 'drop' inside a
        ' string literal raises none of them.
        Assert.Equal(0, c.AtSQL_SQL文検査("select * from t where a='drop'", kind, head, useWhere, inner, multi, why))
        Assert.Equal({True, True, False, False}, {head, useWhere, inner, multi})
        Assert.Equal(1, c.AtSQL_SQL文検査("delete from t", kind, head, useWhere, inner, multi, why))
        Assert.Equal({False, False}, {inner, multi})
        ' The drop after the semicolon makes both the inner and the multi flags true.
        Assert.Equal(1, c.AtSQL_SQL文検査("select * from t; drop table t", kind, head, useWhere, inner, multi, why))
        Assert.Equal({True, True}, {inner, multi})

        Dim word As String = ""
        Assert.True(c.AtSQL_危険単語検査("1 or 1=1 --", word))
        Assert.Equal("--", word)
        ' The letters of drop inside a path are not taken as a dangerous word.
        Assert.False(c.AtSQL_危険単語検査("C:\Dropbox\売上", word))
    End Sub

    <Fact>
    Public Sub Select文を句に分け件数用のWhere句と読込用のSQL文とテーブル名を作る()
        Dim s As String = "", f As String = "", w As String = ""
        ' The subquery's from and where and the quoted 'where' do not end the outer clauses, and
        ' order by is left out of the where text.
        c.AtSQL_Select文分解("select a, (select max(b) from u where u.k=t.k) from T where x='where' and y=1 order by a", s, f, w)
        Assert.Equal({"a, (select max(b) from u where u.k=t.k)", "T", "x='where' and y=1"}, {s, f, w})
        ' A leading and is replaced by where, and empty input gives empty output.
        Assert.Equal("where y=1", c.AtSQL_Where句作成(" and y=1"))
        Assert.Equal("", c.AtSQL_Where句作成(""))
        Assert.Equal("select * from T where k='1'", c.AtSQL_Select文補完("k='1'", "T"))
        ' The line comment, the line breaks and the trailing semicolon collapse into one line with
        ' single spaces.
        Assert.Equal("select a, b from T", c.AtSQL_一行化("select a," & vbCrLf & "  b -- 注" & vbCrLf & "from T;"))
        ' The schema prefix is dropped and the brackets are kept.
        Assert.Equal("[売上 明細]", c.AtSQL_テーブル名取出("select * from dbo.[売上 明細] where x=1", "ACCESS"))
        Assert.Equal("売上明細", c.AtSQL_ファイル名作成("select * from ""売上:明細"""))

        Dim table As String = ""
        Assert.Equal(1, c.AtSQL_Select文判定("select * from 売上 order by a", table))
        Assert.Equal("売上", table)
        Assert.Equal(0, c.AtSQL_Select文判定("update 売上 set a=1", table))
    End Sub

    <Fact>
    Public Sub キーと値の並びからキーの値を取り出す()
        ' Braces keep the semicolon inside the password value, and spaces around the key are
        ' trimmed. Keys match without regard to case, and a missing key gives an empty string.
        Dim s As String = "Driver={Microsoft Access Driver (*.mdb)};DBQ=C:\a b\x.mdb; pwd = {p;w} ;"
        Assert.Equal("C:\a b\x.mdb", c.atGetKeyValue(s, "dbq", "=", ";"))
        Assert.Equal("p;w", c.atGetKeyValue(s, "PWD", "=", ";"))
        Assert.Equal("", c.atGetKeyValue(s, "UID", "=", ";"))
    End Sub

    <Fact>
    Public Sub ラベル付き接続文字列をラベルと接続文字列に分けDB区分を判定する()
        Dim s As String = "本番::Driver={SQL Server};Server=s;PWD=x"
        Assert.Equal("本番", c.AtSQL_接続ラベル取出(s))
        Assert.Equal("Driver={SQL Server};Server=s;PWD=x", c.AtSQL_接続文字列取出(s))
        ' SQL text with a :: cast comes back whole.
        Assert.Equal("select a::int from t", c.AtSQL_接続文字列取出("select a::int from t"))
        ' The text is trimmed and its half-width colon becomes a full-width one.
        Assert.Equal("DB：本番", c.AtSQL_接続ラベル調整(" DB:本番 "))
        Assert.Equal(ClsAtCom.cDBtype_SQLServer, c.AtSQL_DB区分取得(s))
        Assert.Equal(ClsAtCom.cDBtype_Access, c.AtSQL_DB区分取得("Driver={Microsoft Access Driver (*.mdb)};DBQ=a.mdb"))
        Assert.Equal(ClsAtCom.cDBtype_DSN, c.AtSQL_DB区分取得("DSN=x;UID=u"))
    End Sub

    <Fact>
    Public Sub 接続文字列はパスワードを伏せて表示する()
        ' Any password is shown as four asterisks, and a braced value holding a semicolon is
        ' masked whole.
        Assert.Equal("DSN=A;UID=sa;PWD=****;", c.AtSQL_接続文字列表示整形("DSN=A;UID=sa;PWD=abc;"))
        Assert.Equal("Driver={x};Password=****", c.AtSQL_接続文字列表示整形("Driver={x};Password={a;b}"))
    End Sub

    <Fact>
    Public Sub 置換は大文字小文字を区別せず置換後の文字を探さず空の検索では元のまま()
        ' Each inserted _Test holds the search text again, so the scan must resume after the
        ' inserted text.
        Assert.Equal("_Test_Test", c.atReplaceLS("testTEST", "Test", "_Test"))
        ' The call runs on a task, so an endless loop fails the test after 5 s instead of hanging
        ' it.
        Dim Work = Task.Run(Function() c.atReplaceLS("ab", "", "X"))
        Assert.True(Work.Wait(5000), "an empty search string never ends")
        Assert.Equal("ab", Work.Result)
    End Sub

    <Fact>
    Public Sub 数字は幅に右寄せで埋め長いものは切らず書式で文字にする()
        Assert.Equal("  7", c.atPadleft("7", 3, " "c))
        ' The value is longer than the width of 3, so it comes back uncut.
        Assert.Equal("12345", c.atPadleft("12345", 3, " "c))
        Assert.Equal("07", c.AtIntToStrFormat(7, "00"))
    End Sub

    <Fact>
    Public Sub 日付は文字と数値を変換し日月年を加算しSQLの値にする()
        ' Full-width digits and 年月日 are read, while February 30 on the next line gives 0.
        Assert.Equal(20150203, c.at日付文字数値化("２０１５年２月３日"))
        Assert.Equal(0, c.at日付文字数値化("2015/02/30"))
        Assert.Equal("2015/02/03", c.at日付文字列(20150203, True))
        Assert.Equal("2015/2/3", c.at日付文字列(20150203, False))
        Assert.Equal(20150301, c.at日付加算日(20150228, 1))
        ' Adding one month to January 31 clamps to February 28, and adding one year to a leap day
        ' also lands on February 28.
        Assert.Equal(20150228, c.at日付加算月(20150131, 1))
        Assert.Equal(20170228, c.at日付加算年(20160229, 1))
        ' The hour is padded to two digits, seconds are added and the value is quoted, while "0"
        ' gives Null.
        Assert.Equal("'2015/02/03 09:05:00'", c.AtSQL_日付値("20150203 9:05"))
        Assert.Equal("Null", c.AtSQL_日付値("0"))
        Assert.Matches("^\d{4}/\d{2}/\d{2} \d{2}:\d{2}:\d{2}$", c.atGetNow日時文字列())
        Assert.Matches("^\d{12}$", c.atGetNowYYMMDDHHMMSS())
    End Sub

    <Fact>
    Public Sub 休日パターンのビットと曜日のチェックを相互に変換する()
        Dim d(7) As Boolean
        ' 129 is 1 + 128, so bit 0 sets d(0) and bit 7 sets d(7).
        c.at曜日パターン展開(129, d(0), d(1), d(2), d(3), d(4), d(5), d(6), d(7))
        Assert.Equal({True, False, False, False, False, False, False, True}, d)
        Dim p As Integer
        ' True in places 0, 6 and 7 gives 1 + 64 + 128 = 193.
        c.at曜日パターン作成(p, True, False, False, False, False, False, True, True)
        Assert.Equal(193, p)
    End Sub

End Class
