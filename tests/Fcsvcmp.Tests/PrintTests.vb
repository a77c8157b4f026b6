''' <summary>
''' Screen print from CompareForm and from the settings screen, to the default printer (the stand-in CUPS queue
''' that run.sh sets up, writing each job to STUB_PRINTER_FILE).
''' </summary>
Public Class PrintTests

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
