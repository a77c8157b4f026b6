' Stand-in for Windows Script Host's "WScript.Shell" COM object, only CreateShortcut and the
' WshShortcut members FileManager.MakeShortcut sets (TargetPath, Description, IconLocation,
' WorkingDirectory, WindowStyle, Arguments, Save). There is no .lnk format here: Save writes the
' shortcut at the asked path as a freedesktop.org desktop entry (a text file) holding the same values.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.StandIn.WScript

    <ProgId("WScript.Shell"), ComVisible(True)> _
    Public Class WshShell

        Public Function CreateShortcut(ByVal pathLink As String) As WshShortcut
            Return New WshShortcut(pathLink)
        End Function

    End Class

    Public Class WshShortcut

        Public ReadOnly Property FullName As String
        Public Property TargetPath As String = ""
        Public Property Description As String = ""
        Public Property IconLocation As String = ""
        Public Property WorkingDirectory As String = ""
        Public Property WindowStyle As Integer = 1
        Public Property Arguments As String = ""

        Public Sub New(ByVal pathLink As String)
            FullName = pathLink
        End Sub

        Public Sub Save()
            Dim p As String = FullName
            If Path.DirectorySeparatorChar <> "\"c Then p = p.Replace("\"c, Path.DirectorySeparatorChar)
            Dim lines As New List(Of String)
            lines.Add("[Desktop Entry]")
            lines.Add("Type=Application")
            lines.Add("Name=" & Path.GetFileNameWithoutExtension(p))
            lines.Add("Comment=" & Description)
            lines.Add("Exec=" & Quote(TargetPath) & If(Arguments.Trim() = "", "", " " & Arguments))
            lines.Add("Path=" & WorkingDirectory)
            lines.Add("Icon=" & IconLocation)
            lines.Add("X-WindowStyle=" & WindowStyle.ToString())
            ' A Windows desktop folder always exists; a fresh Linux home may have none.
            Directory.CreateDirectory(Path.GetDirectoryName(p))
            File.WriteAllLines(p, lines.ToArray(), New System.Text.UTF8Encoding(False))
        End Sub

        Private Shared Function Quote(ByVal s As String) As String
            If s.Contains(" ") Then Return """" & s & """"
            Return s
        End Function

    End Class

End Namespace
