''' <summary>Checking for updates and updating, against the update server stand-in reached as the web proxy.</summary>
Public Class UpdateTests
    ''' <summary>
    ''' Scratch folder for both tests. Each test deletes it in its Finally block.
    ''' </summary>
    Private ReadOnly Work As String = Path.Combine(Folder, "updtests")

    ''' <summary>Starts stubs/update-server on a free port, serving the folder given (its own when Nothing).</summary>
    Private Function Serve(folder As String, ByRef proxy As String) As Diagnostics.Process
        Dim server As String = Path.GetFullPath(Path.Combine(Harness.Folder, "../../../../stubs/update-server/server.py"))
        ' Port argument 0 lets the system pick a free port. -u turns off output buffering, so the
        ' port line arrives at once. When folder is Nothing, the server serves its own folder.
        Dim p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("python3", "-u """ & server & """ 0 """ & If(folder, Path.GetDirectoryName(server)) & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        ' ReadLine blocks until the server prints its port, the first line of its output. The
        ' proxy address is returned through the ByRef argument.
        proxy = "http://127.0.0.1:" & p.StandardOutput.ReadLine()
        Return p
    End Function

    Public Sub TestCheckAsksOrSaysUpToDateOrCannotConnect()
        Dim page As String = Path.Combine(Work, "inv/inv_Current_Version.html")
        Directory.CreateDirectory(Path.GetDirectoryName(page))
        Dim proxy As String = Nothing
        Dim server = Serve(Work, proxy)
        ' Routes the program's web requests through the local server until the Finally block
        ' clears the variable.
        Environment.SetEnvironmentVariable("http_proxy", proxy)
        Try
            Dim main = StartInventory()
            File.WriteAllText(page, "<html>" & vbCrLf & "<body>" & vbCrLf & "World version: 1.0.1.0" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Reply("No") : ClickOn(main.LinkLabel9)
            WaitFor(Function() Messages.Count = 1, "the update question")
            Check(Messages(0).EndsWith(": The new version is available. Do you want to update your software now?"), "newer version offered")
            Pump()
            ' Answering No downloads nothing and leaves the exe unrenamed.
            Check(Not File.Exists(Path.Combine(Folder, "inv.update")) AndAlso Not File.Exists(Path.Combine(Folder, "Inventory Control 2017.old")), "No leaves the program as it is")

            File.WriteAllText(page, "World version: 1.0.0.0" & vbCrLf)
            Reply("OK") : ClickOn(main.LinkLabel9)
            WaitFor(Function() Messages.Count = 2, "the answer")
            Check(Messages(1).EndsWith(": Your version is up to date."), "same version")

            ' A two-part version number still compares as newer than 1.0.0.0.
            File.WriteAllText(page, "World version: 10.0" & vbCrLf)
            Reply("No") : ClickOn(main.LinkLabel9)
            WaitFor(Function() Messages.Count = 3, "the answer")
            Check(Messages(2).EndsWith(": The new version is available. Do you want to update your software now?"), "10.0 is newer than 1.0.0.0")

            ' Waiting for the server to exit makes sure the next check meets a closed port and
            ' fails to connect.
            server.Kill()
            server.WaitForExit()
            Reply("OK") : ClickOn(main.LinkLabel9)
            WaitFor(Function() Messages.Count = 4, "the answer")
            Check(Messages(3).Contains(": Failed to connect server."), "no server")
        Finally
            If Not server.HasExited Then server.Kill()
            Environment.SetEnvironmentVariable("http_proxy", Nothing)
            Directory.Delete(Work, True)
        End Try
    End Sub

    ''' <summary>The update renames the program's exe and calls Application.Restart, which would end this
    ''' runner and start it again: so it runs out of process, from a copy of the program's folder.</summary>
    Public Sub TestUpdateReplacesProgramAndRestarts()
        For Each d As String In {"Data", "Backup"}
            Directory.CreateDirectory(Path.Combine(Work, d))
        Next
        ' Top-level files plus the database are copied, keeping their paths relative to Folder
        ' (Substring drops Folder and its separator). Data and Backup are created first because
        ' File.Copy does not create folders.
        For Each f As String In Directory.GetFiles(Folder).Append(Path.Combine(Folder, "Data/glin.mdb"))
            File.Copy(f, Path.Combine(Work, f.Substring(Folder.Length + 1)), True)
        Next
        Dim exe As String = Path.Combine(Work, "Inventory Control 2017.exe")
        ' Kept to prove later that the .old file is the untouched original.
        Dim original As Byte() = File.ReadAllBytes(exe)
        Dim proxy As String = Nothing
        ' Nothing serves the stub's own folder, which holds Download/inv.update.
        Dim server = Serve(Nothing, proxy)
        ' The download comes over HTTPS: Mono trusts the server's certificate authority while it lies in the user's trust store.
        Dim authority As String = server.StandardOutput.ReadLine()
        ' CreateDirectory creates the trust folder if needed and returns it. The copied authority
        ' file is deleted in Finally.
        Dim trusted As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".config/.mono/new-certs/Trust")).FullName, Path.GetFileName(authority))
        File.Copy(authority, trusted, True)
        Dim program = RunInventory(Work, proxy)
        Try
            Dim main As String = WaitWindow("^Inventory 2017 version")
            Pump(1000)
            ClickAt(main, 140, 10) ' the Settings tab
            Pump(1000)
            ClickAt(main, 50, 210) ' Check for updates
            ClickFirstButton(WaitWindow("^Inventory 2017 version", main), 2)
            ClickFirstButton(WaitWindow("^1\.0\.0\.0$"), 1)
            ' The program exits by itself to restart after renaming its exe and placing the
            ' download.
            WaitFor(Function() program.HasExited, "the program to end for its restart")
            Dim update As Byte() = File.ReadAllBytes(Path.Combine(Folder, "../../../../stubs/update-server/Download/inv.update"))
            Check(File.ReadAllBytes(Path.Combine(Work, "Inventory Control 2017.old")).SequenceEqual(original) AndAlso
                  File.ReadAllBytes(exe).SequenceEqual(update) AndAlso Not File.Exists(Path.Combine(Work, "inv.update")), "exe renamed to .old and the download put in its place")
            server.Kill()
            server.WaitForExit()
            ' The server's error stream is its request log. It is read to the end only after the
            ' server has exited.
            Dim log As String = server.StandardError.ReadToEnd()
            Check(log.Contains("CONNECT www.bridalia.com:443") AndAlso log.Contains("GET /Download/inv.update"), "downloaded over HTTPS: " & log)
            ' The restarted program shows its main window again.
            WaitWindow("^Inventory 2017 version")
        Finally
            ' The restarted program is not the process started above, so it is found by its
            ' command line holding the exe path. Processes whose /proc entry cannot be read are
            ' skipped.
            For Each p As Diagnostics.Process In Diagnostics.Process.GetProcesses()
                Try
                    If File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(exe) Then p.Kill()
                Catch ex As IOException
                End Try
            Next
            If Not server.HasExited Then server.Kill()
            File.Delete(trusted)
            Directory.Delete(Work, True)
        End Try
    End Sub
End Class
