''' <summary>
''' A settings dialog that shows the options held by a ClsCSV比較ODBC object, lets the user edit them,
''' and writes them back when saving. On Load the form is centred, its caption gets the version
''' number, and 画面データ表示 fills the controls from CSVGDV and from environment details. The save button
''' runs 画面データを戻す to copy the control values into CSVGDV and then calls its 初期設定書込. Cancel only
''' closes the form, so CSVGDV keeps its values. The print button captures the form's screen area
''' through a shared field and prints it.
''' </summary>
Public Class FrmCSV設定ODBC

    ''' <summary>
    ''' Must be assigned before the form is shown, because Load reads it through 画面データ表示 with no
    ''' Nothing check.
    ''' </summary>
    Public CSVGDV As ClsCSV比較ODBC
    Public 左シート名 As String = ""
    Public 右シート名 As String = ""
    Public pWorkFolder As String = ""
    ''' <summary>
    ''' These are indexes into Cmb区切文字.Items, so they depend on comma being item 0 and tab being
    ''' item 1.
    ''' </summary>
    Private Const cCmb区切文字_カンマ = 0
    Private Const cCmb区切文字_タブ = 1

    Private _AtCom As ClsAtCom = New ClsAtCom

    ' ファイルタイプ
    Public Const cCSVTypeダブル = 1
    ''' <summary>
    ''' Saving writes this value whenever chkCSVType is checked, while loading treats any nonzero
    ''' CSVType as checked, so a stored 1 is saved back as 3.
    ''' </summary>
    Public Const cCSVTypeSumai = 3

    Private Sub FrmCSV設定_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim MainFormTop As Integer = 0

        Dim Width = SystemInformation.WorkingArea.Width
        Dim Height = SystemInformation.WorkingArea.Height

        ' Centres the form in the working area, for example (1920 - 800) / 2 = 560. atCInt
        ' converts the Double produced by "/" into an Integer.
        Me.Location = New Point( _
            Me._AtCom.atCInt(((Width - Me.Width) / 2)), _
            Me._AtCom.atCInt(((Height - Me.Height) / 2)))

        '---------------------------------------------------------------------------------------------
        Dim Ver = My.Application.Info.Version
        Me.Text = "CSV設定  Ver " & Ver.Major & ". " & _
                                    Ver.Minor & ". " & _
                                    Ver.Build & ". " & _
                                    Ver.Revision

        Me.lbl左シート名.Text = ""
        Me.lbl右シート名.Text = ""

        Me.Lbl会社名.Text = "Miroza"
        Me.lblHomePage.Text = "http://www.sample-tools.example"
        Me.lblMail.Text = "support@sample-tools.example"

        lblStatusBar.Text = ""


        '==============================================================
        ' 画面にデータを表示
        '
        Call 画面データ表示()
        '--------------------------------------------------------------
    End Sub

    Private Sub FrmCSV設定_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub 画面データ表示()

        ' The threshold is stored as a fraction and shown as a percentage, so 0.85 is shown as
        ' "85". Str adds a leading space before positive numbers, which is why Trim is applied.
        Me.txt閾値.Text = Str(Me.CSVGDV.閾値 * 100).Trim

        Me.chkCSVHeaderFG.Checked = Me.CSVGDV.CSVHeaderFG

        ' ファイルタイプ
        If Me.CSVGDV.CSVType = 0 Then
            Me.chkCSVType.Checked = False
        Else
            Me.chkCSVType.Checked = True
        End If

        ' A value of 1 shows unchecked. Any other value shows checked, and saving then writes 2.
        If Me.CSVGDV.CSV読込方法 = 1 Then
            ' 低速読込
            Me.chkCSV読込方法.Checked = False
        Else
            ' 高速読込
            Me.chkCSV読込方法.Checked = True
        End If

        Me.chkColAutoSizeFg.Checked = Me.CSVGDV.ColAutoSizeFg

        Me.txtSearchRowMax.Text = Str(Me.CSVGDV.SearchRowMax).Trim
        Me.txt比較最大列数.Text = Str(Me.CSVGDV.比較最大列数).Trim

        Me.txtNextLineMax.Text = Str(Me.CSVGDV.NextLineMax).Trim

        '----------------------------------------------------------------------------------------------------
        'GBx情報
        '
        Me.lbl左行数.Text = Str(Me.CSVGDV.Rows(0)).Trim
        Me.lbl右行数.Text = Str(Me.CSVGDV.Rows(1)).Trim

        Me.lbl左列数.Text = Str(Me.CSVGDV.Cols(0)).Trim
        Me.lbl右列数.Text = Str(Me.CSVGDV.Cols(1)).Trim

        Me.lbl左シート名.Text = Me.左シート名
        Me.lbl右シート名.Text = Me.右シート名

        Me.lbl比較開始行左.Text = Str(CSVGDV.比較開始行取得(0)).Trim
        Me.lbl比較開始行右.Text = Str(CSVGDV.比較開始行取得(1)).Trim

        ' Only a tab selects the tab item; any other delimiter is shown as comma.
        If Me.CSVGDV.区切文字 = vbTab Then
            Me.Cmb区切文字.Text = Me.Cmb区切文字.GetItemText(Me.Cmb区切文字.Items(cCmb区切文字_タブ))
        Else
            Me.Cmb区切文字.Text = Me.Cmb区切文字.GetItemText(Me.Cmb区切文字.Items(cCmb区切文字_カンマ))
        End If

        '----------------------------------------------------------------------------------------------------
        ' 環境
        '
        Me.TxtExecutablePath.Text = Application.ExecutablePath

        '-------------------------------------------------------------------------------------
        ' Version , 作成日
        '
        Dim Ver = My.Application.Info.Version
        Me.TxtVersion.Text = " " & Ver.Major & "." & _
                                   Ver.Minor & "." & _
                                   Ver.Build & "." & _
                                   Ver.Revision
        Dim dt As Date = System.IO.File.GetLastWriteTime(Application.ExecutablePath)
        Me.Txt作成日.Text = dt.ToString()

        Me.TxtPlatform.Text = My.Computer.Info.OSPlatform
        Me.TxtOSVersion.Text = My.Computer.Info.OSVersion
        Me.TxtOSFullName.Text = My.Computer.Info.OSFullName

        '-------------------------------------------------------------
        Me.txtComputerName.Text = SystemInformation.ComputerName
        Me.txtNetwork.Text = SystemInformation.Network


        Me.txtBuildFrameWork.Text = System.Reflection.Assembly.GetExecutingAssembly().ImageRuntimeVersion() '2.0.50215 v3.5
        Me.TxtMachineFrameWork.Text = System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion() ' v4.0.30319

        Me.TxtWorkFolder.Text = pWorkFolder

        ' Any unrecognised level is shown as 未定 followed by its numeric value.
        Select Case ModCSV比較_Main.gAuthLevel
            Case Mod_Releasekey3.cReleasekey3_認証_成功

                Me.Txt認証.Text = "認証成子"

            Case Mod_Releasekey3.cReleasekey3_認証_組込

                Me.Txt認証.Text = "組込"

            Case Mod_Releasekey3.cReleasekey3_認証_試用

                Me.Txt認証.Text = "試用期間"

            Case Else
                Me.Txt認証.Text = "未定" & ModCSV比較_Main.gAuthLevel
        End Select

    End Sub

    Private Sub 画面データを戻す()

        ' This is the reverse of the percentage display, so "85" becomes 0.85. Val reads only the
        ' leading number, so text such as "abc" gives 0.
        Me.CSVGDV.閾値 = Val(Me.txt閾値.Text) / 100
        Me.CSVGDV.CSVHeaderFG = Me.chkCSVHeaderFG.Checked

        ' ファイルタイプ
        If Me.chkCSVType.Checked = False Then
            Me.CSVGDV.CSVType = 0
        Else
            Me.CSVGDV.CSVType = cCSVTypeSumai
        End If

        If Me.chkCSV読込方法.Checked = False Then
            Me.CSVGDV.CSV読込方法 = 1
        Else
            Me.CSVGDV.CSV読込方法 = 2
        End If

        Me.CSVGDV.ColAutoSizeFg = Me.chkColAutoSizeFg.Checked

        Me.CSVGDV.SearchRowMax = Me._AtCom.atCInt(Me.txtSearchRowMax.Text)
        Me.CSVGDV.比較最大列数 = Me._AtCom.atCInt(Me.txt比較最大列数.Text)

        Me.CSVGDV.NextLineMax = Me._AtCom.atCInt(Me.txtNextLineMax.Text)

        ' Compares the displayed text with the literal "タブ", so it depends on the combo box item
        ' having exactly that text.
        If Me.Cmb区切文字.Text = "タブ" Then
            Me.CSVGDV.区切文字 = vbTab
        Else
            Me.CSVGDV.区切文字 = ","
        End If

    End Sub

    Private Sub btn設定保存_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn設定保存.Click

        ' Values must be copied into CSVGDV before 初期設定書込 so that the edited settings are the ones
        ' written.
        Call 画面データを戻す()

        Me.CSVGDV.初期設定書込()

        Me.Close()

    End Sub

    Private Sub btnキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click

        Me.Close()

    End Sub

    Private Sub Btn画面印刷_Click(sender As Object, e As EventArgs) Handles Btn画面印刷.Click

        画面ハードコピー(Me)
        lblStatusBar.Text = "画面印刷が終了しました。"

    End Sub
    '
    ' 画面ハードコピー
    '
    Protected Friend Shared Sub 画面ハードコピー(ByVal 印刷画面Form As Form)

        ' The form to capture is passed to the PrintPage handler through the shared
        ' pvHardCopyFormWk, because the handler's signature cannot carry it.
        Dim PrintDoc As New Printing.PrintDocument()

        AddHandler PrintDoc.PrintPage, AddressOf printDoc_PrintPage

        ' StandardPrintController prints without showing the progress dialog, so that dialog
        ' cannot appear over the form while it is being captured.
        PrintDoc.PrintController = New Printing.StandardPrintController()

        pvHardCopyFormWk = Nothing
        pvHardCopyFormWk = 印刷画面Form

        PrintDoc.DefaultPageSettings.Landscape = True

        Try
            ' Print raises PrintPage, which reads pvHardCopyFormWk, so the field must be set
            ' before this call and is cleared only afterwards.
            PrintDoc.Print()
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation, "Printエラー")
        End Try

        PrintDoc.Dispose()
        pvHardCopyFormWk = Nothing
    End Sub
    Private Shared pvHardCopyFormWk As Form
    '
    '-------------------------------------------------------------------------------------------------
    Private Shared Sub printDoc_PrintPage(sender As Object, e As Printing.PrintPageEventArgs)

        Dim cap As Bitmap = New Bitmap(pvHardCopyFormWk.Width, pvHardCopyFormWk.Height)
        Dim g As Graphics = Graphics.FromImage(cap)
        ' Copies the screen pixels at the form's Location and size, so anything currently drawn
        ' over that rectangle is also captured.
        g.CopyFromScreen(pvHardCopyFormWk.Location, New Point(0, 0), cap.Size)
        ' The capture is scaled to fit the page margins, and the page is landscape.
        e.Graphics.DrawImage(cap, e.MarginBounds)

        ' Each hard copy is always exactly one page.
        e.HasMorePages = False

        g.Dispose()
        cap.Dispose()

    End Sub

End Class
