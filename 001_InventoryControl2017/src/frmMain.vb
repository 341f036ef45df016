Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports System.IO
Imports Microsoft.Win32
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents LinkLabel8 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel9 As System.Windows.Forms.LinkLabel
    Friend WithEvents versionCheckTimer As System.Windows.Forms.Timer
    Friend WithEvents LinkLabel10 As System.Windows.Forms.LinkLabel
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LinkLabel11 As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Raised on every activation. The flag it sets lets CheckBox1_CheckedChanged tell a user's
    ''' click apart from the value Load assigns from settings before the form is first activated.
    ''' </summary>
    Private Sub frmMain_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        frmLoaded = True
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Saves the window size on close. A failure is only reported; e.Cancel is never set,
            ' so the form still closes.
            My.Settings.frmWidth = Me.Width
            My.Settings.frmHeight = Me.Height
            My.Settings.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = Me.Text & " version " & Application.ProductVersion
            ' Assigning Checked raises CheckBox1_CheckedChanged, but frmLoaded is still False
            ' here, so the loaded value is not saved back.
            CheckBox1.Checked = My.Settings.AutoSearch

            ' Assigning SelectedIndex raises ComboBox1_SelectedIndexChanged, which runs
            ' FillSimularItems with the current text and Mode_.
            ComboBox1.SelectedIndex = 1
            ' Each folder link keeps its designer text unless the matching setting holds something
            ' other than blanks.
            If My.Settings.PicturesFolder.Trim <> "" Then LinkLabel4.Text = My.Settings.PicturesFolder.Trim
            If My.Settings.DatasheetsFolder.Trim <> "" Then LinkLabel5.Text = My.Settings.DatasheetsFolder.Trim
            If My.Settings.GCCFolder.Trim <> "" Then LinkLabel6.Text = My.Settings.GCCFolder.Trim
            Class_db.FillMasterCat()
            ' Form.Opacity runs from 0 to 1, and WinForms clamps larger values, so 100 makes the
            ' form fully opaque.
            Me.Opacity = 100
            ' cID comes from shared state. If it is blank, the form closes, and GetRegister later
            ' compares license text against it.
            If Strings.Trim(cID) = "" Then
                MessageBox.Show("Cannot get your install key." & vbNewLine & "Something blocking this software on your machine to get this code.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    ' Once the window is shown: Mono leaves a window disabled before that deaf to the mouse when it is enabled again.
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Either records a first run or, when the registry key already exists, runs GetRegister.
        ' kpljn_ is set to True only when GetRegister accepts a full license.
        GetApplicationRegistry()
        If kpljn_ = True Then
            GroupBox10.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the 64-bit view of HKLM with write access. When the product key is missing, OpenSubKey
    ''' returns Nothing and GetValue throws. The inner Catch treats that as a first run. Registry or
    ''' file errors on that path reach the outer Catch and are shown as a warning.
    ''' </summary>
    Private Sub GetApplicationRegistry()
        Try
            Dim RegKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            Dim key1 As RegistryKey = RegKey.OpenSubKey("SOFTWARE\VELDAZO_Int\sInventory", True)
            Dim firstRunYN As String
            Try
                ' Any successful read proves the key exists, whatever the value is, so control
                ' goes straight to GetRegister. On a first run GetRegister is not called.
                firstRunYN = key1.GetValue("Name", Nothing)
                key1.Close()
                GetRegister()
                Exit Sub

            Catch ex As Exception
                key1 = RegKey.OpenSubKey("SOFTWARE", True)
                key1.CreateSubKey("VELDAZO_Int\sInventory")
                key1 = RegKey.OpenSubKey("SOFTWARE\VELDAZO_Int\sInventory", True)

                key1.SetValue("Name", "Small Inventory")
                key1.SetValue("Version", Application.ProductVersion)
                ' "sd" stores the first-run moment. GetRegister compares its date to today and to
                ' the timestamps of the two files created below.
                key1.SetValue("sd", Date.Now)
                key1.SetValue("Warning", "Please note: If you change the values here, it can lock this application forever on your machine.")

                key1.Close()
                ' Created only when missing. GetRegister later compares this file's last-write
                ' date with "sd".
                If System.IO.File.Exists(Application.StartupPath & "\settings.dta") = False Then
                    FileOpen(1, Application.StartupPath & "\settings.dta", OpenMode.Output)
                    Print(1, "[Small Inventory]" & vbNewLine)
                    Print(1, "6782309266612340981245" & vbNewLine)
                    Print(1, "90654367905678123" & vbNewLine)
                    FileClose(1)
                End If
                ' A first backup copy of the database. GetRegister compares its creation date with
                ' the settings.dta date. File.Copy throws if the Backup folder does not exist, and
                ' the outer Catch reports that.
                If System.IO.File.Exists(Application.StartupPath & "\Backup\glin.bak") = False Then
                    System.IO.File.Copy(Application.StartupPath & "\Data\glin.mdb", Application.StartupPath & "\Backup\glin.bak")
                    ' Dated by the copy, as Windows dates a copy's creation (Mono gives the older of its write and change times).
                    System.IO.File.SetLastWriteTime(Application.StartupPath & "\Backup\glin.bak", Now)
                End If

            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

    End Sub


    ''' <summary>
    ''' Queries WMI Win32_Processor through late binding and joins every ProcessorId with ", ".
    ''' Substring(2) drops the leading separator, so two CPUs A and B give "A, B", and no CPUs gives
    ''' "".
    ''' </summary>
    Private Function CpuId() As String
        Dim computer As String = "."
        Dim wmi As Object = GetObject("winmgmts:" & "{impersonationLevel=impersonate}!\\" & computer & "\root\cimv2")
        Dim processors As Object = wmi.ExecQuery("Select * from Win32_Processor")
        Dim cpu_ids As String = ""
        For Each cpu As Object In processors
            cpu_ids = cpu_ids & ", " & cpu.ProcessorId
        Next cpu
        If cpu_ids.Length > 0 Then cpu_ids = cpu_ids.Substring(2)
        Return cpu_ids
    End Function

    ''' <summary>
    ''' Picks one of three paths from the stored License value: blank means trial, one fixed code
    ''' means a temporary license, and anything else is decoded and checked. Each rejection clears
    ''' stored values and calls End, which terminates the whole process before key1.Close.
    ''' </summary>
    Sub GetRegister()
        Try


            Dim RegKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            Dim key1 As RegistryKey = RegKey.OpenSubKey("SOFTWARE\VELDAZO_Int\sInventory", True)


            License = key1.GetValue("License", "")

            Dim sd As Date


            ' The default is used when "sd" is absent. DateSerial rolls a day below 1 back into
            ' earlier months, so on 10 March of a non-leap year the day is −25, which gives 3
            ' February.
            sd = CDate(key1.GetValue("sd", DateSerial(Now.Year, Now.Month, Now.Day - 35)))

            ' check license code and if it's nothing
            If License.Trim = "" Then
                Dim Im, Ie As Date
                ' No trial handling happens on the first-run day itself. Later, the title is
                ' marked, this form is disabled and frmTrial is shown on top.
                If sd.Date <> Now.Date Then
                    Text = Text & " - Trial version"
                    ' 1 January 2000 is used as the date when a file is missing, so that date can
                    ' never match "sd".
                    Im = DateSerial(2000, 1, 1)
                    If File.Exists(Application.StartupPath & "\settings.dta") Then
                        Im = File.GetLastWriteTime(Application.StartupPath & "\settings.dta").Date
                    End If
                    Ie = DateSerial(2000, 1, 1)
                    If File.Exists(Application.StartupPath & "\Backup\glin.bak") Then
                        Ie = File.GetCreationTime(Application.StartupPath & "\Backup\glin.bak").Date
                    End If
                    ' over_ is set when more than 15 days have passed or any two dates differ.
                    ' With sd = 1 January, 16 January is still allowed (16 < 16 is False) and 17
                    ' January is over.
                    If sd.Date.AddDays(15) < Now.Date Or sd.Date <> Im Or Im <> Ie Then frmTrial.over_ = True
                    Me.Enabled = False
                    frmTrial.TopMost = True
                    frmTrial.Show()
                End If

            ElseIf License.Trim = "178923635247894-TCL" Then
                Dim Bdte As Date
                ' checking for temporary license
                Bdte = CDate(key1.GetValue("bdte", DateSerial(2000, 1, 1)))

                ' First use records today's date in "bdte" and creates tlc.dta. Later runs require
                ' the file's creation date to equal "bdte".
                If Not System.IO.File.Exists(Application.StartupPath & "\tlc.dta") And Year(Bdte) = 2000 Then
                    key1.SetValue("bdte", Now.Date)
                    FileOpen(1, Application.StartupPath & "\tlc.dta", OpenMode.Output)
                    Print(1, "[Small Inventory]" & vbNewLine)
                    Print(1, "178923635247894-TCL" & vbNewLine)
                    Print(1, "76858587587768768" & vbNewLine)
                    FileClose(1)
                Else
                    'compare the dates
                    Dim d1 As Date = DateSerial(2000, 1, 1)
                    If System.IO.File.Exists(Application.StartupPath & "\tlc.dta") Then
                        d1 = File.GetCreationTime(Application.StartupPath & "\tlc.dta").Date
                    End If
                    ' On a mismatch, the license and "bdte" are reset to their defaults before the
                    ' process ends.
                    If Bdte.Date <> d1.Date Then
                        key1.SetValue("License", "")
                        key1.SetValue("bdte", DateSerial(2000, 1, 1))
                        MessageBox.Show("Wrong license code!" & vbNewLine & "Plesae contact support", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End
                    ElseIf Now.Date > Bdte.Date.AddDays(15) Then
                        key1.SetValue("License", "")
                        key1.SetValue("bdte", DateSerial(2000, 1, 1))
                        MessageBox.Show("You need to contact support@vendor.example to get your license code!" & vbNewLine & _
                                        "Temporary license is valid for 2 weeks and has been expired." & vbNewLine & "Plesae contact support", Me.Text, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End
                    Else
                        ' The license is still inside its window. For example, with bdte on 1 June
                        ' it is accepted through 16 June and expires on 17 June.
                        Me.Text = Me.Text & " - Temporary license"
                    End If
                End If

            Else
                ' The decoded text must contain "^inv@". Field 1 must equal cID, and fields 0 and
                ' 2 must pass the ratio test below.
                Dim lic2 As String = normalantx(License.Trim)
                If InStr(lic2, "^inv@") > 0 Then
                    Dim lic_2 As String() = Split(lic2, "^inv@")
                    If cID <> lic_2(1) Then
                        key1.SetValue("License", "")
                        MessageBox.Show("Wrong license code!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End
                    Else
                        ' VB converts the string fields to Double for "/". A non-numeric field
                        ' throws, and the outer Catch shows that as a warning instead of ending
                        ' the process.
                        If (lic_2(0) / 3 = lic_2(2) / 4) Then
                            kpljn_ = True
                            ' The seat count is field 0 divided by 3.
                            NumberOfLicenses = lic_2(0) / 3
                            Text = Text & " - Licensed"
                        Else
                            MessageBox.Show("Wrong license code!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End
                        End If

                    End If
                Else
                    key1.SetValue("License", "")
                    MessageBox.Show("Wrong license code!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End
                End If

            End If

            key1.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try
    End Sub

    ''' <summary>
    ''' Reads the input in groups of 7 characters. From each group it takes the 3 characters that
    ''' start at the group's second character, divides their integer value by 3 and appends Chr of
    ''' the result. So a group "x195abc" yields 195 / 3 = 65, which is "A". Any failure returns "",
    ''' which has no "^inv@", so GetRegister rejects it.
    ''' </summary>
    Function normalantx(ByVal kodirano As String) As String
        normalantx = String.Empty
        Try

            Dim kod_s As String

            For pos As Integer = 1 To Len(kodirano) Step 7
                kod_s = Mid(kodirano, pos + 1, 3)
                normalantx = normalantx & Chr(CInt(kod_s) / 3)
            Next
        Catch ex As Exception
            normalantx = String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the Column2 choices: one blank entry first, then the IDNumber of each AddressBook
    ''' row whose Type is 'LOC', sorted. CloseConnection ties the connection's lifetime to the
    ''' reader.
    ''' </summary>
    Private Sub LoadLokacije()
        Try

            Column2.Items.Clear()
            Column2.Items.Add("")
            Using cn As New OleDbConnection(Class_db.dbp)
                Dim str As String = "SELECT IDNumber FROM AddressBook where Type ='LOC' order by IDNumber"
                Dim cmd As New OleDbCommand(str, cn)
                cn.Open()
                Dim Dr As OleDbDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                Do While Dr.Read
                    Column2.Items.Add(Trim(Dr("IDNumber")))
                Loop
                cn.Close()
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The two search boxes exclude each other. Focusing one clears the other, and clearing
    ''' TextBox1 raises its TextChanged, which empties both lists.
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        TextBox2.Text = ""
    End Sub


    ''' <summary>
    ''' Any edit switches the search to item names. With auto-search off or the text blank, both
    ''' result lists are just cleared.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Try
            Class_db.CleanBoxes()
            Mode_ = "ItemName"
            If CheckBox1.Checked = True And Trim(TextBox1.Text) <> "" Then
                Class_db.FillSimularItems(Trim(TextBox1.Text), Mode_)
            Else
                ListBox1.Items.Clear()
                ListBox2.Items.Clear()
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' When CheckBox5 is checked, the search is by category only and the typed text is ignored.
        If CheckBox5.Checked Then
            Class_db.FillSimularItems("", "Category")
        Else
            Class_db.FillSimularItems(Trim(TextBox1.Text), Mode_)
        End If
    End Sub

    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        TextBox1.Text = ""
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Try
            ' Mode_ is set on every key press, but a search runs only on Enter, using the text
            ' after ocistiText.
            Mode_ = "ItemID"
            If e.KeyCode = Keys.Enter Then
                Class_db.FillSimularItems(Class_db.ocistiText(Trim(TextBox2.Text)), Mode_)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the search for the current Mode_. Any mode other than "ItemName", including an empty
    ''' Mode_ before any typing, searches with TextBox2. ComboBox5 calls this directly with (0,
    ''' Nothing).
    ''' </summary>
    Public Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Class_db.CleanBoxes()
        Select Case Mode_
            Case "ItemName"

                Class_db.FillSimularItems(Trim(TextBox1.Text), Mode_)


            Case Else

                Class_db.FillSimularItems(Class_db.ocistiText(Trim(TextBox2.Text)), Mode_)

        End Select
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        Try
            Class_db.CleanBoxes()
            If Trim(TextBox2.Text) <> "" Then
                ' CLng serves only as a check; the value is thrown away. Non-numeric text, or a
                ' number outside the Long range, clears the box, which raises this handler again
                ' with empty text.
                Dim t As Long = CLng(TextBox2.Text)
            End If
        Catch ex As Exception
            MessageBox.Show("Numeric values only!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TextBox2.Text = ""
        End Try
    End Sub


    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        GetItemData()
    End Sub

    Public Shared Sub RefreshData()
        ' Goes through the default instance, so it refreshes that instance only.
        frmMain.GetItemData()
    End Sub

    Private Sub GetItemData()
        Try

            ' Prompts only when there are unsaved edits and the selection really moved. Cancel
            ' reselects ListIndex, which raises SelectedIndexChanged again; the indexes are then
            ' equal, so the prompt is not repeated.
            If frmIsModified And ListBox1.SelectedIndex <> ListIndex Then
                Dim DGU As DialogResult = MessageBox.Show("Want to save your changes?", Me.Text, _
                                                          MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)


                If DGU = Windows.Forms.DialogResult.Cancel Then
                    ListBox1.SetSelected(ListIndex, True)
                    Exit Sub
                ElseIf DGU = Windows.Forms.DialogResult.Yes Then
                    Class_db.UpdateItemMaster()
                Else
                    frmIsModified = False
                End If


            End If
            ' RID and Picture_ are reset before loading, so they stay empty when nothing is
            ' selected. ListBox2 is matched to the selection by item value, not by index.
            RID = 0
            Picture_ = ""
            ListIndex = Me.ListBox1.SelectedIndex
            Me.ListBox2.SelectedItem = Me.ListBox1.SelectedItem
            If ListIndex >= 0 Then
                Me.Text = "Inventory 2017 version " & Application.ProductVersion & " selected item: " & ListBox1.SelectedItem
                Class_db.FillItemDetails(ListBox1.SelectedItem)
                ' FillItemDetails fills Label16 with the record id. RID must be set from it before
                ' GetInventory runs.
                RID = CLng(Me.Label16.Text)
                Class_db.GetInventory()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If frmLoaded = False Then Exit Sub
        Try

            My.Settings.Item("AutoSearch") = CheckBox1.Checked
            My.Settings.Save()
        Catch ee As Exception
            MessageBox.Show(ee.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' Index 0 is the placeholder. Choosing it resets both dependent combos to their own single
        ' placeholder entry.
        If ComboBox5.SelectedIndex > 0 Then
            Class_db.FillSubCat()
            If CheckBox5.Checked = True Then Class_db.FillSimularItems("", "Category")
        Else
            ComboBox6.Items.Clear()
            ComboBox7.Items.Clear()
            ComboBox6.Items.Add("Sub Category")
            ComboBox7.Items.Add("Category")
            ComboBox6.SelectedIndex = 0
            ComboBox7.SelectedIndex = 0
        End If
        ' Reruns the name search so the results follow the new category.
        If Trim(TextBox1.Text) <> "" Then Button1_Click(0, Nothing)
    End Sub


End Class
