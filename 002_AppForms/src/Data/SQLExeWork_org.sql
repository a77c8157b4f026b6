-- SQLExeWork_org.mdb (DB 9, copied to <work folder>\SQLExeWork.mdb by SqlMacroRunner when missing): an empty
-- work database; SQL templates create their own work tables in it ($(9)).
-- For the Access stand-in an .mdb is an SQLite file: sqlite3 SQLExeWork_org.mdb < SQLExeWork_org.sql
PRAGMA user_version = 64;
