''' <summary>
''' Holds ready-made SQL text templates for database, table, index and record operations on SQL
''' Server, Access and Oracle. Each constant starts with a "--" line naming the operation and joins
''' its lines with Chr(13) &amp; Chr(10). Names to fill in are marked &lt;$DataBase&gt;,
''' &lt;$TableID&gt;, &lt;$OldTableID&gt; and &lt;$NewTableID&gt;, while column lists, sizes and
''' conditions stay as markers such as nnn, fld,,,, and ????. Nothing in this module replaces those
''' markers, and some templates put their optional statements in commented-out lines.
''' </summary>
Module SqlTemplates

	'***** 雛形 開始 2009.01.08[Start]
	'マクロコメントテーブル

	'データベース作成（SQL Server）
	Public Const CreateDatabaseSql As String = "-- データベース作成（SQL Server）" & Chr(13) & Chr(10) & _
										"Create Database <$DataBase>  " & Chr(13) & Chr(10) & _
										" ON primary ( NAME=<$DataBase>, FILENAME = 'c:\MSSQL7\DATA\<$DataBase>.MDF')"
	' データベース アタッチ（SQL Server）移植
	Public Const AttachDatabaseSql As String = "-- データベース アタッチ（SQL Server）移植" & Chr(13) & Chr(10) & _
										"Create Database <$DataBase>  " & Chr(13) & Chr(10) & _
										" ON primary ( FILENAME = 'c:\MSSQL7\DATA\<$DataBase>.MDF')" & Chr(13) & Chr(10) & _
										" LOG ON     ( FILENAME = 'c:\MSSQL7\DATA\<$DataBase>_log.LDF')" & Chr(13) & Chr(10) & _
										" for attach "
	'データベース デタッチ（SQL Server）切り離し
	Public Const DetachDatabaseSql As String = "-- データベース デタッチ（SQL Server）切り離し" & Chr(13) & Chr(10) & _
										"sp_detach_db <$DataBase>  ;"
	'データベース削除
	Public Const DropDatabaseSql As String = "-- データベース削除" & Chr(13) & Chr(10) & _
										" DROP Database <$DataBase>;"
	'パスワードの設定(SQL Server)  パスワードが指定されていない場合は、NULL
	Public Const SetPasswordSql As String = "-- パスワードの設定(SQL Server)  パスワードが指定されていない場合は、NULL" & Chr(13) & Chr(10) & _
										"-- 例：execute sp_password Null,'TestPwd','sa'" & Chr(13) & Chr(10) & _
										"execute sp_password '現在のパスワード','変更後の新しいパスワード','ログイン名';"
	'テーブルの削除
	Public Const DropTableSql As String = "-- テーブルの削除" & Chr(13) & Chr(10) & _
										" DROP Table <$TableID>;"

	'テーブルの作成（Access）フィールドサイズを設定
	Public Const CreateAccessTableSql As String = "-- -------------------------------------------" & Chr(13) & Chr(10) & _
										"-- Access Table Create " & Chr(13) & Chr(10) & _
										"-- -------------------------------------------" & Chr(13) & Chr(10) & _
										"-- DROP Table <$TableID>;                 -- テーブル削除の場合" & Chr(13) & Chr(10) & _
										"Create TABLE <$TableID> (" & Chr(13) & Chr(10) & _
										"    strfld255    text(nnn)    NULL,  -- 255文字以内の  可変文字列 " & Chr(13) & Chr(10) & _
										"    strfld1000   memo         NULL,  -- 255文字を超える可変文字列 " & Chr(13) & Chr(10) & _
										"    lngfld       long         NULL,  -- 整数 " & Chr(13) & Chr(10) & _
										"    CONSTRAINT <$TableID>Pindex PRIMARY KEY (fld,,,,)  " & Chr(13) & Chr(10) & _
										"    );" & Chr( 13 ) & Chr( 10 ) & Chr( 13 ) & Chr( 10 ) & Chr( 13 ) & Chr( 10 ) & _
										"-- Create INDEX <$TableID>_fld     ON <$TableID> (fld,,,,);"

	'テーブルの作成（SQL Server）
	Public Const CreateSqlServerTableSql As String = "-- -------------------------------------------" & Chr(13) & Chr(10) & _
										"-- SQL Server Table Create " & Chr(13) & Chr(10) & _
										"-- -------------------------------------------" & Chr(13) & Chr(10) & _
										"-- DROP Table dbo.<$TableID>;                 -- テーブル削除の場合" & Chr(13) & Chr(10) & _
										"Create TABLE dbo.<$TableID> (                 -- 「dbo.」 テーブルの所有者をdbo とする為" & Chr(13) & Chr(10) & _
										"    strfld8000    varchar(nnn)    NULL,   -- 可変文字列 8000文字以内" & Chr(13) & Chr(10) & _
										"    lngfld        int             NULL,   -- 整数" & Chr(13) & Chr(10) & _
										"    PRIMARY KEY (fld1,,,,)  " & Chr(13) & Chr(10) & _
										"    );" & Chr( 13 ) & Chr( 10 ) & Chr( 13 ) & Chr( 10 ) & Chr( 13 ) & Chr( 10 ) & _
										"-- Create INDEX <$TableID>_fld  ON <$TableID> (fld,,,,);"

	'テーブルの作成（Oracle）
	Public Const CreateOracleTableSql As String = "-- -------------------------------------------" & Chr(13) & Chr(10) & _
										"-- Oracle Table Create " & Chr(13) & Chr(10) & _
										"-- -------------------------------------------" & Chr(13) & Chr(10) & _
										"-- DROP Table <$TableID>;                 -- テーブル削除の場合" & Chr(13) & Chr(10) & _
										"Create TABLE <$TableID> (" & Chr(13) & Chr(10) & _
										"    strfld        VARCHAR2(nnn)   NULL,  -- 可変文字列 " & Chr(13) & Chr(10) & _
										"    numberfld     NUMBER(n)       NULL,  -- 整数       " & Chr(13) & Chr(10) & _
										"    PRIMARY KEY (fld,,,,)" & Chr(13) & Chr(10) & _
										"    )" & Chr(13) & Chr(10) & _
										"    PCTFREE 20 PCTUSED 60 INITRANS 2 MAXTRANS 255                                     -- 必要なら変更 " & Chr(13) & Chr(10) & _
										"    STORAGE ( INITIAL {20K??} NEXT {2K??} MINEXTENTS 1 MAXEXTENTS 121 PCTINCREASE 0); --テーブルサイズ、増分等を指定してください " & Chr(13) & Chr(10) & Chr(13) & Chr( 10 ) & _
										"--  例： (INITIAL 10K NEXT 5K  or  (INITIAL 10M NEXT 5M  etc" & Chr(13) & Chr(10) & _
										"-- Create INDEX <$TableID>_fld  ON <$TableID> (fld,,,,);"


	' インデックスの作成
	Public Const CreateIndexSql As String = "-- インデックスの作成 " & Chr(13) & Chr(10) & _
										" Create INDEX <$TableID>_fld  ON <$TableID> (fld,,,,);"

	' インデックスの削除
	Public Const DropIndexSql As String = "-- インデックスの削除 " & Chr(13) & Chr(10) & _
										" Drop INDEX <$TableID>.<$TableID>_fld;"

	'レコードの削除
	Public Const DeleteRecordsSql As String = "-- レコードの削除" & Chr(13) & Chr(10) & _
										"Delete from <$TableID> Where ???? ;"

	' 全レコードの削除（テーブルのクリア）
	Public Const TruncateTableSql As String = "-- 全レコードの削除（テーブルのクリア）" & Chr(13) & Chr(10) & _
										"TRUNCATE TABLE <$TableID> ;"

	'レコードの更新
	Public Const UpdateRecordSql As String = "-- レコードの更新 " & Chr(13) & Chr(10) & _
										" Update  <$TableID> " & Chr(13) & Chr(10) & _
										" set フィールド名1 = ????,フィールド名2= ??? " & Chr(13) & Chr(10) & _
										" where ??????  ;"

	'レコードの挿入
	Public Const InsertRecordSql As String = "-- レコードの挿入 " & Chr(13) & Chr(10) & _
										" Insert Into  <$TableID> " & Chr(13) & Chr(10) & _
										"             (フィールド名1,フィールド名2,,) " & Chr(13) & Chr(10) & _
										"       Values (値1,値2,,,)  ;"

	'テーブル名の変更
	Public Const RenameTableSql As String = "-- テーブル名変更 " & Chr(13) & Chr(10) & _
											" sp_rename  <$OldTableID>  , <$NewTableID>; "

'***** 雛形 終了 2009.01.08[End]

End Module
