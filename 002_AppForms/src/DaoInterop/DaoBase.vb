Imports System.Runtime.InteropServices

Namespace Global.DaoInterop

''' <summary>
''' Base interfaces of the embedded DAO types (dao360.vb). A COM interface declared in .NET does not
''' take its base interface's slots into its own vtable, so each derived interface reserves them in its
''' first _VtblGap placeholder (for example DaoEngine's _VtblGap1_8 holds _DAO.Properties and the seven
''' _DBEngine slots before Workspaces). These bases therefore declare no members.
''' </summary>
<ComImport(), TypeIdentifier(), Guid("0000000A-0000-0010-8000-00AA006D2EA4")> _
Public Interface DaoBase
End Interface

''' <summary>
''' DAO _DynaCollection: _Collection's Count, _NewEnum and Refresh plus Append and Delete (the 5 slots
''' of DaoTableDefs' and DaoWorkspaces' _VtblGap1_5).
''' </summary>
<ComImport(), TypeIdentifier(), Guid("000000A2-0000-0010-8000-00AA006D2EA4")> _
Public Interface DaoCollectionBase
End Interface

''' <summary>
''' DAO _Collection: Count, _NewEnum and Refresh (the 3 slots of DaoDatabases' _VtblGap1_3).
''' </summary>
<ComImport(), TypeIdentifier(), Guid("000000A0-0000-0010-8000-00AA006D2EA4")> _
Public Interface DaoCollectionBase2
End Interface

''' <summary>
''' DAO _TableDef, the item type of DaoTableDefs. None of its members are called.
''' </summary>
<ComImport(), TypeIdentifier(), Guid("00000049-0000-0010-8000-00AA006D2EA4")> _
Public Interface DaoTableDef
    Inherits DaoBase
End Interface

''' <summary>
''' ADOX _Catalog (coclass ADOX.Catalog, CLSID 00000602-0000-0010-8000-00AA006D2EA4), used by
''' AccessDatabaseHelper.CreateMdb. _VtblGap1_5 holds Tables, Procedures, Views, Groups and Users.
''' </summary>
<ComImport(), TypeIdentifier(), Guid("00000603-0000-0010-8000-00AA006D2EA4")> _
Public Interface AdoxCatalog

    <System.Runtime.CompilerServices.SpecialName()> _
    Sub _VtblGap1_5()

    ''' <summary>Creates the database the connection string names; returns the open connection.</summary>
    <DispId(6)> _
    Function Create(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal connectString As String) As <MarshalAs(UnmanagedType.Struct)> Object
End Interface

End Namespace
