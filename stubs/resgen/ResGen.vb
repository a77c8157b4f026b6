' Stands in for Visual Studio's resgen of a form's .resx (Mono here has no resgen, and the .NET SDK
' build cannot put a System.Drawing.Icon into a .resources without the System.Resources.Extensions
' reader). It writes a classic .resources file whose entries are Icons read from .ico files:
'   mono ResGen.exe <out.resources> <name>=<file.ico> [<name>=<file.ico> ...]
' The form's ComponentResourceManager reads it back with the run-time's own ResourceReader.
Imports System.Drawing
Imports System.Resources

Module ResGen
    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: ResGen.exe <out.resources> <name>=<file.ico> ...")
            Return 2
        End If
        Using w As New ResourceWriter(args(0))
            For i As Integer = 1 To args.Length - 1
                Dim p As Integer = args(i).LastIndexOf("="c)
                Using fs As New IO.FileStream(args(i).Substring(p + 1), IO.FileMode.Open, IO.FileAccess.Read)
                    w.AddResource(args(i).Substring(0, p), New Icon(fs))
                End Using
            Next
        End Using
        Return 0
    End Function
End Module
