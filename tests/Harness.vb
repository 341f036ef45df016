Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>
''' Starts the programs as a user would and answers their message boxes and dialogs: each answer
''' is queued before the action and given to the next modal window that opens.
''' </summary>
Public Module Harness
    Public ReadOnly Folder As String = Application.StartupPath
    Public Messages As New List(Of String)
    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private WithEvents Ticker As New Timer With {.Interval = 100}

    Public Sub Reset()
        Messages.Clear()
        answers.Clear()
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\VELDAZO_Int\sInventory", False)
        For Each f As String In {"settings.dta", "tlc.dta", "Backup/glin.bak", "Data/glin.mdb"}
            File.Delete(Path.Combine(Folder, f))
        Next
        Directory.CreateDirectory(Path.Combine(Folder, "Backup"))
        Using cn As New SqliteConnection("Data Source=" & Path.Combine(Folder, "Data/glin.mdb"))
            cn.Open()
            Using cmd As New SqliteCommand(File.ReadAllText(Path.Combine(Folder, "Data/glin.sql")), cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Mono's Reset resets only the values already loaded, so read one first (loads all of them).
        Dim loaded As Boolean = Inventory_Control_2017.My.MySettings.Default.AutoSearch
        Inventory_Control_2017.My.MySettings.Default.Reset()
        Ticker.Start()
    End Sub

    ''' <summary>Runs SQL on the test database, to set up data or read back what the program wrote.</summary>
    Public Function Sql(text As String, ParamArray values() As Object) As List(Of Object())
        Dim rows As New List(Of Object())
        Using cn As New SqliteConnection("Data Source=" & Path.Combine(Folder, "Data/glin.mdb"))
            cn.Open()
            Using cmd As New SqliteCommand(text, cn)
                For Each v As Object In values
                    cmd.Parameters.Add(New SqliteParameter With {.Value = v})
                Next
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        Dim row(r.FieldCount - 1) As Object
                        r.GetValues(row)
                        rows.Add(row)
                    End While
                End Using
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>The answer to the next message box: the text of the button to click.</summary>
    Public Sub Reply(button As String)
        answers.Enqueue(Sub(f) Click(f, button))
    End Sub

    ''' <summary>The answer to the next dialog, given as what to do with its window.</summary>
    Public Sub OnDialog(handler As Action(Of Form))
        answers.Enqueue(handler)
    End Sub

    Public Sub Click(container As Control, text As String)
        Dim b As Button = Find(Of Button)(container, Function(x) x.Text.Replace("&", "") = text)
        If b Is Nothing Then Throw New Exception("No button " & text & " on " & container.Text)
        b.PerformClick()
    End Sub

    Public Function Find(Of T As Control)(container As Control, test As Func(Of T, Boolean)) As T
        For Each c As Control In container.Controls
            If TypeOf c Is T AndAlso test(CType(c, T)) Then Return CType(c, T)
            Dim inner As T = Find(Of T)(c, test)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Private Function MessageText(box As Form) As String
        Dim field As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return box.Text & ": " & CStr(field.GetValue(box))
    End Function

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal OrElse Not f.Visible OrElse f.Tag Is Ticker Then Continue For
            f.Tag = Ticker
            Dim isMessage As Boolean = f.GetType().Name = "MessageBoxForm"
            If isMessage Then Messages.Add(MessageText(f))
            If answers.Count > 0 Then
                answers.Dequeue()(f)
            Else
                Messages.Add("UNANSWERED " & f.Text)
                f.DialogResult = DialogResult.Cancel
                If isMessage Then Click(f, Find(Of Button)(f, Function(b) True).Text.Replace("&", ""))
            End If
            Exit For
        Next
    End Sub

    ''' <summary>Lets the program run until the condition holds, or fails after the timeout.</summary>
    Public Sub WaitFor(condition As Func(Of Boolean), what As String, Optional seconds As Integer = 10)
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Not condition()
            If Now > deadline Then Throw New Exception("Timed out waiting for " & what & ". Messages: " & String.Join(" | ", Messages))
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Public Sub Pump(Optional milliseconds As Integer = 300)
        Dim deadline As Date = Now.AddMilliseconds(milliseconds)
        While Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Starts Inventory's main form as the program does and waits until it is active.</summary>
    Public Function StartInventory() As Inventory_Control_2017.frmMain
        Ticker.Start()
        Dim main As Inventory_Control_2017.frmMain = Inventory_Control_2017.My.MyProject.Forms.frmMain
        main.Show()
        main.Activate() ' as Application.Run does after showing it
        WaitFor(Function() main.frmLoaded, "the Inventory window")
        Pump()
        Return main
    End Function

    ''' <summary>The program's open form of the given type, once it has opened.</summary>
    Public Function Opened(Of T As Form)() As T
        WaitFor(Function() Application.OpenForms.OfType(Of T).Any(), GetType(T).Name)
        Pump()
        Return Application.OpenForms.OfType(Of T).First()
    End Function

    Public Sub CloseAll()
        Ticker.Stop()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Application.DoEvents()
    End Sub

    Public Sub Check(condition As Boolean, what As String)
        If Not condition Then Throw New Exception(what & ". Messages: " & String.Join(" | ", Messages))
    End Sub

    ''' <summary>Raises a control's event as the user's action does, e.g. Raise(link, "LinkClicked", args).</summary>
    Public Sub Raise(c As Control, eventName As String, e As EventArgs)
        c.GetType().GetMethod("On" & eventName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub
End Module

''' <summary>Runs Inventory as its own process, for the jobs that end the program, and drives it with xdotool.</summary>
Public Module Outside
    Public Function RunInventory(Optional from As String = Nothing, Optional proxy As String = Nothing) As Process
        from = If(from, Folder)
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(from, "Inventory Control 2017.exe") & """") With {.UseShellExecute = False, .WorkingDirectory = from}
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        If proxy IsNot Nothing Then start.EnvironmentVariables("http_proxy") = proxy
        Return Process.Start(start)
    End Function

    ''' <summary>Clicks a point given in the window's design size; Mono scales forms to its font.</summary>
    Public Sub ClickAt(window As String, designWidth As Integer, x As Integer, y As Integer)
        Dim width As Integer = Size(window).Width
        ClickAt(window, CInt(x * width / designWidth), CInt(y * width / designWidth))
    End Sub

    ''' <summary>Clicks the first button of another program's message box, as a user does: OK, or Yes
    ''' beside No. Mono lays the buttons out in a row at the bottom, around the middle.</summary>
    Public Sub ClickFirstButton(box As String, buttons As Integer)
        Dim s As Drawing.Size = Size(box)
        ClickAt(box, s.Width \ 2 - (buttons - 1) * 45, s.Height - 22)
    End Sub

    ''' <summary>Closes another program's window with the close button on its title bar (openbox's).</summary>
    Public Sub ClickClose(window As String)
        ClickAt(window, Size(window).Width - 12, -9)
    End Sub

    ' Mouse clicks reach another program's window whichever window has the keyboard.
    Public Sub ClickAt(window As String, x As Integer, y As Integer)
        Xdotool(String.Format("mousemove --window {0} {1} {2} click 1", window, x, y))
        Threading.Thread.Sleep(300)
    End Sub

    Public Function Size(window As String) As Drawing.Size
        Dim shell As String() = Xdotool("getwindowgeometry --shell " & window).Split(CChar(vbLf))
        Return New Drawing.Size(CInt(shell.First(Function(l) l.StartsWith("WIDTH=")).Substring(6)), CInt(shell.First(Function(l) l.StartsWith("HEIGHT=")).Substring(7)))
    End Function
End Module

''' <summary>Helpers for clicks that have no button, Mono's file and folder dialogs, and windows of other programs.</summary>
Public Module MoreHarness
    ''' <summary>Clicks a label, link or picture as the mouse does: LinkClicked on a link, Click on the rest.</summary>
    Public Sub ClickOn(target As Control)
        Dim link As LinkLabel = TryCast(target, LinkLabel)
        Dim e As EventArgs = If(link Is Nothing, EventArgs.Empty, New LinkLabelLinkClickedEventArgs(link.Links(0)))
        target.GetType().GetMethod(If(link Is Nothing, "OnClick", "OnLinkClicked"), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>Answers Mono's next file or folder dialog as a user would: types the path as the file
    ''' name, or walks the folder tree down to it, then clicks Open, Save or OK; Nothing clicks Cancel.</summary>
    Public Sub ChoosePath(path As String)
        OnDialog(Sub(f)
                     ' A dialog component shows the same window each time: let the next showing be answered too.
                     AddHandler f.VisibleChanged, Sub() If Not f.Visible Then f.Tag = Nothing
                     Dim tree As TreeView = Find(Of TreeView)(f, Function(t) True)
                     If path Is Nothing Then
                         Click(f, "Cancel")
                     ElseIf tree Is Nothing Then
                         ' As a user would, wait until the dialog has drawn its picture thumbnails (a click before
                         ' that hangs Mono), and go to a folder that exists (Open fails in one that is gone).
                         Pump(500)
                         ClickOn(Find(Of Control)(f, Function(c) c.Text = "Personal"))
                         Pump(500)
                         Find(Of ComboBox)(f, Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                         Find(Of Button)(f, Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                     Else
                         Dim want As String = path.TrimEnd("/"c) & "/"
                         Dim node As TreeNode = tree.Nodes(0)
                         node.Expand()
                         node = node.Nodes.Cast(Of TreeNode).First(Function(n) CStr(n.Tag) = "MyComputer://")
                         Do
                             node.Expand()
                             node = node.Nodes.Cast(Of TreeNode).First(Function(n) want.StartsWith(CStr(n.Tag).TrimEnd("/"c) & "/"))
                         Loop Until CStr(node.Tag).TrimEnd("/"c) & "/" = want
                         tree.SelectedNode = node
                         Click(f, "OK")
                     End If
                 End Sub)
    End Sub

    ''' <summary>Runs xdotool on the test display and returns what it prints.</summary>
    Public Function Xdotool(args As String) As String
        Using p As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim text As String = p.StandardOutput.ReadToEnd()
            p.StandardError.ReadToEnd() ' X errors about windows that closed meanwhile
            p.WaitForExit()
            Return text
        End Using
    End Function

    ''' <summary>The ids of the shown windows whose title matches the pattern.</summary>
    Public Function ShownWindows(pattern As String) As String()
        Return Xdotool("search --onlyvisible --name """ & pattern & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Waits for a shown window whose title matches the pattern (other than the one given) and returns its id.</summary>
    Public Function WaitWindow(pattern As String, Optional except As String = "") As String
        Dim found As String = Nothing
        WaitFor(Function()
                    found = ShownWindows(pattern).FirstOrDefault(Function(w) w <> except)
                    Return found IsNot Nothing
                End Function, "a window " & pattern, 30)
        Threading.Thread.Sleep(500)
        Return found
    End Function
End Module
