''' <summary>
''' CSV比較の開始モジュール。ライセンス確認の後、比較画面を開きます。
''' </summary>
Public Module ModCSV比較_Main

    ''' <summary>
    ''' Releasekey3_OK() の認証結果（cReleasekey3_認証_*）。設定画面が表示します。
    ''' </summary>
    Public gAuthLevel As Integer = Mod_Releasekey3.cReleasekey3_認証_失敗

    ''' <summary>
    ''' 画面位置などを HKEY_CURRENT_USER\Software\At\Reg 以下に保存します。
    ''' </summary>
    Public gAtReg As ClsAtRegistry

    ''' <summary>
    ''' Passed as the company name when gAtReg is created.
    ''' </summary>
    Public Const cAtCompany As String = "At"

    Public Sub Main()

        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        ' Attached before any form runs, so exceptions raised on the UI thread reach the dialog
        ' instead of ending the program.
        AddHandler Application.ThreadException, AddressOf 例外ダイアログ表示

        ライセンス確認()

        ' Runs only after ライセンス確認 returns, whatever level it found.
        Application.Run(New CompareForm)

    End Sub

    ''' <summary>
    ''' 画面の処理で起きた例外を Windows と同じく例外ダイアログで知らせ、「Abort」の時だけ終了します（Mono はこの処理が
    ''' ないと例外を出力して画面を閉じます。Application.Exit だけでは入れ子のモーダル ループが終わらないため End で終えます）。
    ''' </summary>
    Public Sub 例外ダイアログ表示(sender As Object, e As System.Threading.ThreadExceptionEventArgs)
        Using dlg As New ThreadExceptionDialog(e.Exception)
            If dlg.ShowDialog() = DialogResult.Abort Then
                Application.Exit()
                End
            End If
        End Using
    End Sub

    ''' <summary>
    ''' ライセンスを確認し gAuthLevel と gAtReg を用意します。未登録で、登録画面をまだ
    ''' 断っていなければ解除キー登録画面を表示します。
    ''' </summary>
    Public Sub ライセンス確認()
        Dim AppName As String = My.Application.Info.AssemblyName

        ' Prepares the key data before Releasekey3_OK reads it; the same pair runs again after
        ' registration so the newly entered key is checked.
        Releasekey3_new(AppName, "", "", "", AppName)
        gAuthLevel = Releasekey3_OK()

        ' Trial level or better skips the screen; if registration returns False, gAuthLevel keeps
        ' the first result.
        If gAuthLevel < cReleasekey3_認証_試用 AndAlso Releasekey3_認証画面過去表示() <> "1" Then
            If Releasekey3_解除キー登録画面表示("解除キーが登録されていません。", "氏名と解除キーを入力して下さい。") Then
                Releasekey3_new(AppName, "", "", "", AppName)
                gAuthLevel = Releasekey3_OK()
            End If
        End If

        ' Created after the check in every case, so gAtReg is Nothing until ライセンス確認 finishes.
        gAtReg = New ClsAtRegistry(cAtCompany, "")
    End Sub

End Module
