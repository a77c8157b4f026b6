' Declares the DAO COM interfaces the program calls. Each is matched by GUID and TypeIdentifier to
' the real interop type, so a live DAO engine object can be cast to it. From DaoEngine, callers
' reach databases in two ways: through OpenDatabase and CreateDatabase, or through the
' default-member chain of Workspaces, a DaoWorkspace's Databases and a DaoDatabase's TableDefs.
' Only some members are declared, and the gap methods keep each declared member at its true vtable
' slot, so the member order must not change.
Imports App.Forms
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Namespace Global.DaoInterop

<ComImport(), TypeIdentifier(), Guid("00000021-0000-0010-8000-00AA006D2EA4"), DefaultMember("Workspaces")> _
Public Interface DaoEngine
    Inherits DaoBase

    ''' <summary>
    ''' Reserves eight vtable slots after the inherited ones. Workspaces is called by slot position,
    ''' so changing a gap count would call a different COM method.
    ''' </summary>
    <SpecialName()> _
    Sub _VtblGap1_8()

    <DispId(0)> _
    ReadOnly Property Workspaces() As <MarshalAs(UnmanagedType.Interface)> DaoWorkspaces

    <SpecialName()> _
    Sub _VtblGap2_2()

    ''' <summary>
    ''' Optional Object arguments travel as VARIANTs. When a caller omits one, Visual Basic passes
    ''' Missing.Value, and DAO treats the argument as not supplied.
    ''' </summary>
    <DispId(1610809354)> _
    Sub CompactDatabase(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal p0 As String, <[In](), MarshalAs(UnmanagedType.BStr)> ByVal p1 As String, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal p2 As Object, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal p3 As Object, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal p4 As Object)

    <SpecialName()> _
    Sub _VtblGap3_3()

    <DispId(1610809358)> _
    Function OpenDatabase(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal p0 As String, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal p1 As Object, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal p2 As Object, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal p3 As Object) As <MarshalAs(UnmanagedType.Interface)> DaoDatabase

    <DispId(1610809359)> _
    Function CreateDatabase(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal p0 As String, <[In](), MarshalAs(UnmanagedType.BStr)> ByVal p1 As String, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal p2 As Object) As <MarshalAs(UnmanagedType.Interface)> DaoDatabase
End Interface

<ComImport(), DefaultMember("TableDefs"), TypeIdentifier(), Guid("00000071-0000-0010-8000-00AA006D2EA4")> _
Public Interface DaoDatabase
    Inherits DaoBase

    <SpecialName()> _
    Sub _VtblGap1_8()

    <DispId(1610809351)> _
    ReadOnly Property Version() As <MarshalAs(UnmanagedType.BStr)> String

    <SpecialName()> _
    Sub _VtblGap2_1()

    <DispId(0)> _
    ReadOnly Property TableDefs() As <MarshalAs(UnmanagedType.Interface)> DaoTableDefs

    <SpecialName()> _
    Sub _VtblGap3_4()

    <DispId(1610809358)> _
    Sub Close()
End Interface

<ComImport(), TypeIdentifier(), Guid("0000004B-0000-0010-8000-00AA006D2EA4")> _
Public Interface DaoTableDefs
    Inherits DaoCollectionBase

    <SpecialName()> _
    Sub _VtblGap1_5()

    ''' <summary>
    ''' The index is marshaled as a VARIANT, so the same Item accepts either a position number or a
    ''' name string.
    ''' </summary>
    <DispId(0)> _
    Default ReadOnly Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal p0 As Object) As <MarshalAs(UnmanagedType.Interface)> DaoTableDef
End Interface

<ComImport(), TypeIdentifier(), Guid("0000003B-0000-0010-8000-00AA006D2EA4")> _
Public Interface DaoWorkspaces
    Inherits DaoCollectionBase

    <SpecialName()> _
    Sub _VtblGap1_5()

    <DispId(0)> _
    Default ReadOnly Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal p0 As Object) As <MarshalAs(UnmanagedType.Interface)> DaoWorkspace
End Interface

<ComImport(), TypeIdentifier(), Guid("00000073-0000-0010-8000-00AA006D2EA4")> _
Public Interface DaoDatabases
    Inherits DaoCollectionBase2

    <SpecialName()> _
    Sub _VtblGap1_3()

    <DispId(0)> _
    Default ReadOnly Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal p0 As Object) As <MarshalAs(UnmanagedType.Interface)> DaoDatabase
End Interface

<ComImport(), DefaultMember("Databases"), TypeIdentifier(), Guid("00000039-0000-0010-8000-00AA006D2EA4")> _
Public Interface DaoWorkspace
    Inherits DaoBase

    <SpecialName()> _
    Sub _VtblGap1_8()

    <DispId(0)> _
    ReadOnly Property Databases() As <MarshalAs(UnmanagedType.Interface)> DaoDatabases
End Interface

End Namespace
