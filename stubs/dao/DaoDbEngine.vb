' Stand-in for DAO's DBEngine coclass ("DAO.DBEngine.36" / ACE "DAO.DBEngine.120") and the Database
' object it returns, as AccessDbTools calls them (CreateDatabase, OpenDatabase, CompactDatabase,
' Database.Version/Close), and for ADOX's Catalog.Create (AccessDatabaseHelper.CreateMdb).
' There is no Jet/ACE here: an Access database is an SQLite file reached through the Access ODBC
' stand-in (stubs/odbc, "Driver={Microsoft Access Driver (*.mdb)};DBQ=..."). Creating makes an empty
' file and opens it through that driver; compacting copies it with SQLite's VACUUM INTO. The file format asked for
' (dbVersion40 / dbVersion120) is kept in SQLite's user_version, and OpenDatabase reports it back as
' "4.0" / "12.0". SQLite has no database password, so a password (";pwd=..." after the locale, or a
' "MS Access;PWD=...;" argument) is accepted and not applied.
Imports System.Data.Odbc
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.DaoInterop

    ''' <summary>DAO DBEngine stand-in (see the top of this file).</summary>
    Public Class DaoDbEngine

        ''' <summary>DAO: CompactDatabase(SrcName, DstName, DstLocale, Options, SrcLocale-or-password).</summary>
        Public Sub CompactDatabase(ByVal src As String, ByVal dest As String, Optional ByVal locale As Object = Nothing, _
                                   Optional ByVal options As Object = Nothing, Optional ByVal password As Object = Nothing)
            src = DaoFiles.LocalPath(src)
            dest = DaoFiles.LocalPath(dest)
            If Not File.Exists(src) Then Throw New FileNotFoundException("データベース '" & src & "' が見つかりません。", src)
            If File.Exists(dest) Then Throw New IOException("データベース '" & dest & "' は既に存在します。")
            Dim version As Integer
            Using cn As OdbcConnection = DaoFiles.Connect(src)
                version = DaoFiles.ReadVersion(cn)
                Using cmd As New OdbcCommand("VACUUM INTO ?", cn)
                    cmd.Parameters.AddWithValue("@dest", dest)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            If options IsNot Nothing AndAlso Not TypeOf options Is System.Reflection.Missing Then version = CInt(options)
            Using cn As OdbcConnection = DaoFiles.Connect(dest)
                DaoFiles.WriteVersion(cn, version)
            End Using
        End Sub

        ''' <summary>DAO: CreateDatabase(Name, Locale, Options). Fails when the file exists.</summary>
        Public Function CreateDatabase(ByVal name As String, ByVal locale As String, Optional ByVal options As Object = Nothing) As DaoDatabase
            name = DaoFiles.LocalPath(name)
            If File.Exists(name) Then Throw New IOException("データベース '" & name & "' は既に存在します。")
            File.WriteAllBytes(name, New Byte() {}) ' the Access driver opens only an existing file; SQLite takes an empty one
            Dim cn As OdbcConnection = DaoFiles.Connect(name)
            Dim version As Integer = 0
            If options IsNot Nothing AndAlso Not TypeOf options Is System.Reflection.Missing Then version = CInt(options) And (DatabaseFlags.dbVersion40 Or DatabaseFlags.dbVersion120)
            If version = 0 Then version = DaoFiles.VersionOfExtension(name)
            DaoFiles.WriteVersion(cn, version)
            Return New DaoDatabaseStandIn(cn, name)
        End Function

        ''' <summary>DAO: OpenDatabase(Name, Exclusive, ReadOnly, Connect).</summary>
        Public Function OpenDatabase(ByVal name As String, Optional ByVal exclusive As Object = Nothing, _
                                     Optional ByVal [readOnly] As Object = Nothing, Optional ByVal connect As Object = Nothing) As DaoDatabase
            name = DaoFiles.LocalPath(name)
            If Not File.Exists(name) Then Throw New FileNotFoundException("データベース '" & name & "' が見つかりません。", name)
            Return New DaoDatabaseStandIn(DaoFiles.Connect(name), name)
        End Function

    End Class

    ''' <summary>DAO Database stand-in: an open ODBC connection to the SQLite file.</summary>
    Public Class DaoDatabaseStandIn
        Implements DaoDatabase

        Private _cn As OdbcConnection
        Private ReadOnly _path As String

        Public Sub New(ByVal cn As OdbcConnection, ByVal path As String)
            _cn = cn
            _path = path
        End Sub

        ''' <summary>The database's version: "4.0" (Jet 4 .mdb) or "12.0" (ACE .accdb).</summary>
        Public ReadOnly Property Version As String Implements DaoDatabase.Version
            Get
                Select Case DaoFiles.ReadVersion(_cn)
                    Case DatabaseFlags.dbVersion120 : Return "12.0"
                    Case DatabaseFlags.dbVersion40 : Return "4.0"
                    Case Else : Return If(DaoFiles.VersionOfExtension(_path) = DatabaseFlags.dbVersion40, "4.0", "12.0")
                End Select
            End Get
        End Property

        Public ReadOnly Property TableDefs As DaoTableDefs Implements DaoDatabase.TableDefs
            Get
                Throw New NotSupportedException("TableDefs: not part of the DAO stand-in")
            End Get
        End Property

        Public Sub Close() Implements DaoDatabase.Close
            If _cn IsNot Nothing Then _cn.Close()
            _cn = Nothing
        End Sub

        Private Sub _VtblGap1_8() Implements DaoDatabase._VtblGap1_8
        End Sub
        Private Sub _VtblGap2_1() Implements DaoDatabase._VtblGap2_1
        End Sub
        Private Sub _VtblGap3_4() Implements DaoDatabase._VtblGap3_4
        End Sub
    End Class

    ''' <summary>ADOX Catalog stand-in: Create("Provider=...;Data Source=path;") makes a new database file.</summary>
    <ProgId("ADOX.Catalog"), ComVisible(True)> _
    Public Class AdoxCatalogStandIn
        Implements AdoxCatalog

        Public Function Create(ByVal connectString As String) As Object Implements AdoxCatalog.Create
            Dim path As String = ""
            For Each part As String In connectString.Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq > 0 AndAlso part.Substring(0, eq).Trim().ToUpperInvariant() = "DATA SOURCE" Then path = part.Substring(eq + 1).Trim()
            Next
            If path = "" Then Throw New ArgumentException("Data Source がありません。")
            Dim db As DaoDatabase = New DaoDbEngine().CreateDatabase(path, "", DaoFiles.VersionOfExtension(DaoFiles.LocalPath(path)))
            db.Close()
            Return connectString
        End Function

        Private Sub _VtblGap1_5() Implements AdoxCatalog._VtblGap1_5
        End Sub
    End Class

    ''' <summary>The file side shared by the DAO and ADOX stand-ins.</summary>
    Friend Module DaoFiles

        ''' <summary>Windows paths ("C:\d\db.mdb" joined with "\") as the local file system spells them.</summary>
        Function LocalPath(ByVal p As String) As String
            If Path.DirectorySeparatorChar = "\"c Then Return p
            Return p.Replace("\"c, Path.DirectorySeparatorChar)
        End Function

        Function VersionOfExtension(ByVal p As String) As Integer
            Return If(Path.GetExtension(p).ToUpperInvariant() = ".MDB", DatabaseFlags.dbVersion40, DatabaseFlags.dbVersion120)
        End Function

        Function Connect(ByVal p As String) As OdbcConnection
            Dim driver As String = If(Path.GetExtension(p).ToUpperInvariant() = ".MDB", _
                                      "Microsoft Access Driver (*.mdb)", "Microsoft Access Driver (*.mdb, *.accdb)")
            Dim cn As New OdbcConnection("Driver={" & driver & "};DBQ=" & p & ";")
            cn.Open()
            Return cn
        End Function

        Function ReadVersion(ByVal cn As OdbcConnection) As Integer
            Using cmd As New OdbcCommand("PRAGMA user_version", cn)
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Function

        Sub WriteVersion(ByVal cn As OdbcConnection, ByVal version As Integer)
            ' PRAGMA takes no parameters; version is one of the DatabaseFlags integers.
            Using cmd As New OdbcCommand("PRAGMA user_version = " & CStr(version), cn)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

    End Module

End Namespace
