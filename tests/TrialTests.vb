''' <summary>Trial, licence and install key (frmMain.GetApplicationRegistry and GetRegister, frmTrial).</summary>
Public Class TrialTests
    Private ReadOnly key As String = "SOFTWARE\VELDAZO_Int\sInventory"

    ' The first run's own key and files, as if that run was the given number of days ago.
    Private Sub FirstRunDaysAgo(days As Integer, Optional backupToo As Boolean = True)
        StartInventory()
        CloseAll()
        Dim k As RegistryKey = Registry.LocalMachine.OpenSubKey(key, True)
        k.SetValue("sd", CDate(k.GetValue("sd")).AddDays(-days))
        k.Close()
        For Each f As String In If(backupToo, {"settings.dta", "Backup/glin.bak"}, {"settings.dta"})
            File.SetLastWriteTime(Path.Combine(Folder, f), File.GetLastWriteTime(Path.Combine(Folder, f)).AddDays(-days))
        Next
    End Sub

    Private Function Value(name As String) As Object
        Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(key)
            Return k.GetValue(name)
        End Using
    End Function

    ' OK on the program's message box (titled as the main window, which is shown too, and smaller), after
    ' the time a user takes to read it (Mono writes the registry a few seconds after a change).
    Private Sub AnswerMessage()
        Dim windows As String() = {}
        WaitFor(Function()
                    windows = ShownWindows("^Inventory 2017 version")
                    Return windows.Length = 2
                End Function, "the message box over the window", 30)
        Threading.Thread.Sleep(4000)
        ClickFirstButton(windows.OrderBy(Function(w) Size(w).Height).First(), 1)
    End Sub

    Private Sub Ends(p As Process, what As String)
        Dim ended As Boolean = p.WaitForExit(15000)
        If Not ended Then p.Kill() ' no window left for the next test
        Check(ended, what & " ends the program")
    End Sub

    Public Sub TestLaterTrialDayShowsKeyAndContinues()
        ' The database is older than the first run, as an installed one is.
        File.SetLastWriteTime(Path.Combine(Folder, "Data/glin.mdb"), Now.AddDays(-3))
        Dim firstKey As String = StartInventory().cID
        Check(CStr(Value("Warning")).StartsWith("Please note"), "the first run writes the warning")
        Check(Not Application.OpenForms.OfType(Of Inventory_Control_2017.frmTrial).Any(), "no trial form on the first day")
        CloseAll()
        FirstRunDaysAgo(1)
        Dim main = StartInventory()
        Dim form = Opened(Of Inventory_Control_2017.frmTrial)()
        Check(main.Text.EndsWith(" - Trial version") AndAlso Not main.Enabled AndAlso form.TopMost, "trial form over the disabled window: " & main.Text)
        Check(form.TextBox1.Text = firstKey AndAlso firstKey.Length = 16, "the same install key on every start: " & form.TextBox1.Text)
        CloseAll()
        ' Started as the program starts (Application.Run), the window takes the mouse after Continue.
        Using p As Process = RunInventory()
            Dim trial As String = WaitWindow("Registration"), window As String = WaitWindow("^Inventory 2017 version")
            ClickAt(trial, 420, 363, 132) ' Continue
            ClickAt(window, 140, 10) ' the Settings tab
            ClickAt(window, 70, 158) ' its register link
            WaitWindow("Registration", trial)
            p.Kill()
        End Using
    End Sub

    Public Sub TestTrialOverKeepsFormAndClosingEnds()
        For Each datesAgree As Boolean In {True, False}
            Reset()
            If datesAgree Then FirstRunDaysAgo(16) Else FirstRunDaysAgo(1, backupToo:=False)
            Using p As Process = RunInventory()
                Dim form As String = WaitWindow("Registration")
                ClickAt(form, 420, 363, 132)
                Threading.Thread.Sleep(1000)
                Check(Not p.HasExited AndAlso ShownWindows("Registration").SequenceEqual({form}), "Continue keeps the form when the trial is over")
                ClickClose(form)
                Ends(p, "closing the trial form")
            End Using
        Next
    End Sub

    Public Sub TestWrongLicenceCodeIsClearedAndEnds()
        FirstRunDaysAgo(1)
        Using p As Process = RunInventory()
            Dim form As String = WaitWindow("Registration")
            ClickAt(form, 420, 250, 98)
            Xdotool("type --window " & form & " 123456789")
            ClickAt(form, 420, 145, 132)
            AnswerMessage()
            Ends(p, "a wrong licence code")
        End Using
        Check(CStr(Value("License")) = "", "the wrong code is cleared")
    End Sub

    Public Sub TestTemporaryLicenceMismatchedOrExpiredEnds()
        For Each expired As Boolean In {False, True}
            Reset()
            FirstRunDaysAgo(20)
            Dim k As RegistryKey = Registry.LocalMachine.OpenSubKey(key, True)
            k.SetValue("License", "178923635247894-TCL")
            k.SetValue("bdte", Today.AddDays(-20))
            k.Close()
            If expired Then
                File.WriteAllText(Path.Combine(Folder, "tlc.dta"), "")
                File.SetLastWriteTime(Path.Combine(Folder, "tlc.dta"), Today.AddDays(-20))
            End If
            Using p As Process = RunInventory()
                AnswerMessage()
                Ends(p, If(expired, "an expired", "a mismatched") & " temporary licence")
            End Using
            Check(CStr(Value("License")) = "" AndAlso Year(CDate(Value("bdte"))) = 2000, "the temporary licence is cleared")
        Next
    End Sub
End Class
