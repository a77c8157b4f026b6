Imports App.Forms
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Namespace Global.DaoInterop

    ''' <summary>
    ''' Single-bit values, so they can be combined with Or.
    ''' </summary>
    <TypeIdentifier("4ac9e1da-5bad-4ac7-86e3-24f4cdceca28", "Microsoft.Office.Interop.Access.Dao.DatabaseTypeEnum"), _
     Guid("57CD4321-2AEC-3A3A-B673-E9542ED0C9A3")> _
    Public Enum DatabaseFlags As Integer

        Flag1 = 1

        Flag2 = 2

        Flag4 = 4

        Flag8 = 8

        Flag16 = 16

        Flag32 = 32

        Flag64 = 64

        Flag128 = 128

        Flag256 = 256

        ''' <summary>DAO DatabaseTypeEnum: Jet 4.0 (.mdb), the same bit as Flag64.</summary>
        dbVersion40 = 64

        ''' <summary>DAO DatabaseTypeEnum: ACE 12.0 (.accdb), the same bit as Flag128.</summary>
        dbVersion120 = 128

    End Enum

End Namespace
