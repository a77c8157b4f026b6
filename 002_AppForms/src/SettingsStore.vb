''' <summary>
''' The small screen helper that MainForm (ex01 barcode and ex02 work-slot tabs) and BarcodeCheckForm
''' create with no argument: state colours, form and grid set-up, and a few text helpers. The text
''' helpers hand over to ClsAtCom (Fcsvcmp). It is not the registry store: that one is ClsAtRegistry.
''' </summary>
Public Class SettingsStore

    Private _textHelper As New ClsAtCom

    ''' <summary>Background of the barcode boxes while the 確認 (check) side is reading.</summary>
    Public ReadOnly CheckColor As Color = Color.LightCyan
    ''' <summary>Background of the barcode boxes while the 本番 (production) side is reading.</summary>
    Public ReadOnly ProductionColor As Color = Color.MistyRose
    ''' <summary>Title colour of the side being worked on (changing).</summary>
    Public ReadOnly COLOR_変更状態 As Color = Color.Yellow
    ''' <summary>Title colour of the other side (settled).</summary>
    Public ReadOnly COLOR_確定状態 As Color = Color.LightGray

    ''' <summary>
    ''' Sets up a form: the title when one is given, maximised when maximize is True, and the icon
    ''' from iconFile when that file exists.
    ''' </summary>
    Public Sub formInit(ByVal form As Form, ByVal title As String, ByVal maximize As Boolean, ByVal iconFile As String)
        If title IsNot Nothing AndAlso title.Trim <> "" Then form.Text = title
        If maximize Then form.WindowState = FormWindowState.Maximized
        If iconFile IsNot Nothing AndAlso iconFile.Trim <> "" AndAlso IO.File.Exists(iconFile) Then
            form.Icon = New Icon(iconFile)
        End If
    End Sub

    ''' <summary>
    ''' Sets up every DataGridView on the form (nested ones too) as a list: no new-row line, no
    ''' deleting by key, whole rows selected. Style 1 also makes the grids read-only.
    ''' </summary>
    Public Sub gridInit(ByVal form As Form, ByVal style As Integer)
        GridInitControls(form.Controls, style)
    End Sub

    Private Sub GridInitControls(ByVal controls As Control.ControlCollection, ByVal style As Integer)
        For Each c As Control In controls
            Dim grid As DataGridView = TryCast(c, DataGridView)
            If grid IsNot Nothing Then
                grid.AllowUserToAddRows = False
                grid.AllowUserToDeleteRows = False
                grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                If style = 1 Then grid.ReadOnly = True
            End If
            If c.HasChildren Then GridInitControls(c.Controls, style)
        Next
    End Sub

    ''' <summary>A machine name reduced to the characters safe in names (ClsAtCom.atマシン名加工).</summary>
    Public Function NormalizeText(ByVal text As String) As String
        Return _textHelper.atマシン名加工(text)
    End Function

    ''' <summary>The number formatted with the pattern, for example (7, "00") gives "07" and (7, "0") gives "7".</summary>
    Public Function PadNumber(ByVal number As Integer, ByVal pattern As String) As String
        Return number.ToString(pattern)
    End Function

    ''' <summary>Replaces every search text, ignoring case (ClsAtCom.atReplaceLS).</summary>
    Public Function ReplaceText(ByVal text As String, ByVal search As String, ByVal replacement As String) As String
        Return _textHelper.atReplaceLS(text, search, replacement)
    End Function

    ''' <summary>The last n characters (ClsAtCom.atStrRight).</summary>
    Public Function RightText(ByVal text As String, ByVal n As Integer) As String
        Return _textHelper.atStrRight(text, n)
    End Function

    ''' <summary>The leading number of the text, 0 when there is none (ClsAtCom.atCInt).</summary>
    Public Function ToInt(ByVal text As String) As Integer
        Return _textHelper.atCInt(text)
    End Function

    ''' <summary>Only the characters of a number (digits, "-", ".", ","), for SQL (ClsAtCom.atSQLInj_number).</summary>
    Public Function ToSqlNumber(ByVal text As String) As String
        Return _textHelper.atSQLInj_number(text)
    End Function

End Class
