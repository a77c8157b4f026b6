''' <summary>
''' Drives the real forms under Xvfb: answers the modal dialogs they open, and writes the CSV files the
''' jobs read.
''' </summary>
Friend Module TestUi

    ''' <summary>
    ''' Runs pAction once on the first visible open form that pMatch accepts, from a timer that keeps
    ''' ticking inside the modal loop of ShowDialog or MessageBox.
    ''' </summary>
    Sub OnForm(pMatch As Func(Of Form, Boolean), pAction As Action(Of Form))
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick,
            Sub()
                Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso pMatch(x))
                If f Is Nothing Then Exit Sub
                tm.Stop()
                tm.Dispose()
                pAction(f)
            End Sub
        tm.Start()
    End Sub

    Sub OnForm(Of T As Form)(pAction As Action(Of T))
        OnForm(Function(f) TypeOf f Is T, Sub(f) pAction(DirectCast(f, T)))
    End Sub

    ''' <summary>
    ''' Answers the next message box with the button giving pAnswer and hands its text to pText.
    ''' </summary>
    Sub AnswerMessageBox(pAnswer As DialogResult, Optional pText As Action(Of String) = Nothing)
        OnForm(Function(f) f.GetType().Name = "MessageBoxForm",
               Sub(f)
                   If pText IsNot Nothing Then pText(String.Join(" ", AllControls(f).Select(Function(c) c.Text)) & " " & MessageBoxText(f))
                   Dim btn = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = pAnswer)
                   If btn IsNot Nothing Then btn.PerformClick() Else f.DialogResult = pAnswer
               End Sub)
    End Sub

    Private Function MessageBoxText(f As Form) As String
        Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(fld Is Nothing, "", CStr(fld.GetValue(f)))
    End Function

    Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>
    ''' Opens the settings screen from CompareForm's button and runs pAction on it while it is shown.
    ''' </summary>
    Function OpenSettings(f As CompareForm, pAction As Action(Of FrmCSV設定ODBC)) As FrmCSV設定ODBC
        Dim Seen As FrmCSV設定ODBC = Nothing
        OnForm(Of FrmCSV設定ODBC)(Sub(s)
                                      Seen = s
                                      pAction(s)
                                  End Sub)
        f.btn設定.PerformClick()
        Return Seen
    End Function

    ''' <summary>
    ''' Runs pPrint and waits until a print job has reached the stand-in printer's file (STUB_PRINTER_FILE, set by run.sh).
    ''' </summary>
    Sub AssertPrinted(pPrint As Action)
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

    ''' <summary>
    ''' Presses and lets go pButton (Left or Right) at pAt on pControl, as the window system hands it to the control.
    ''' </summary>
    Sub PressMouse(pControl As Control, pButton As MouseButtons, pAt As Drawing.Point)
        Dim Down = If(pButton = MouseButtons.Left, &H201, &H204)
        For Each Msg In {Down, Down + 1}
            GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(pControl, {Message.Create(pControl.Handle, Msg, New IntPtr(If(Msg = Down, If(pButton = MouseButtons.Left, 1, 2), 0)), New IntPtr(pAt.Y << 16 Or pAt.X))})
        Next
    End Sub

    Sub Pump(Optional pTimes As Integer = 5)
        For i = 1 To pTimes
            Application.DoEvents()
        Next
    End Sub

    Function WriteCsv(pDir As String, pName As String, ParamArray pLines As String()) As String
        Dim p = Path.Combine(pDir, pName)
        File.WriteAllText(p, String.Join(vbCrLf, pLines) & vbCrLf, System.Text.Encoding.Default)
        Return p
    End Function

    Function NewTempDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "fcsvcmp_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

End Module
