''' <summary>
''' Screen print from CompareForm and from the settings screen, to the default printer (the stand-in CUPS queue
''' that run.sh sets up, writing each job to STUB_PRINTER_FILE).
''' </summary>
Public Class PrintTests

    Private Shared Sub AssertPrinted(pPrint As Action)
        Dim Out = Environment.GetEnvironmentVariable("STUB_PRINTER_FILE")
        Assert.False(String.IsNullOrEmpty(Out), "run.sh sets STUB_PRINTER_FILE")
        File.Delete(Out)
        pPrint()
        Dim Until = Now.AddSeconds(20)
        Do Until File.Exists(Out) AndAlso New FileInfo(Out).Length > 0 OrElse Now > Until
            Threading.Thread.Sleep(200)
        Loop
        Assert.True(File.Exists(Out) AndAlso New FileInfo(Out).Length > 0, "no print job reached the printer")
    End Sub

    <Fact>
    Public Sub 画面印刷は比較画面と設定画面から既定のプリンタに出る()
        Using f As New CompareForm
            f.Show()
            Pump()
            AssertPrinted(Sub() f.btn画面印刷.PerformClick())
            Assert.Equal("画面印刷が終了しました。", f.lblStatusBar.Text)
            Dim Status As String = ""
            AssertPrinted(Sub() OpenSettings(f, Sub(s)
                                                    s.Btn画面印刷.PerformClick()
                                                    Status = s.lblStatusBar.Text
                                                    s.btnキャンセル.PerformClick()
                                                End Sub))
            Assert.Equal("画面印刷が終了しました。", Status)
        End Using
    End Sub

End Class
