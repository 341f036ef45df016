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
        Dim main As Inventory_Control_2017.frmMain = Inventory_Control_2017.My.MyProject.Forms.frmMain
        main.Show()
        WaitFor(Function() main.frmLoaded, "the Inventory window")
        Pump()
        Return main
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

    ''' <summary>Answers the next (Mono) open or save file dialog: types the path as the file name and confirms.</summary>
    Public Sub ChooseFile(fileName As String)
        OnDialog(Sub(f)
                     Pump(1000) ' as a user would: confirming while Mono still makes thumbnails deadlocks
                     Find(Of ComboBox)(f, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                     Click(f, If(Find(Of Button)(f, Function(b) b.Text = "Save") Is Nothing, "Open", "Save"))
                 End Sub)
    End Sub
End Module
