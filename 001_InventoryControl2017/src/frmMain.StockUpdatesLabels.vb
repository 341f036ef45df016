Imports System.Data.OleDb
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the index of the grid row whose vendor cell was clicked last. It is set just before
    ''' frmSupply opens from the grid.
    ''' </summary>
    Public Row_ As Integer
    ''' <summary>
    ''' A new browser is created on each version-check click and disposed in versionCheckTimer_Tick
    ''' once the page text has been read.
    ''' </summary>
    Dim Browser As WebBrowser
    ''' <summary>
    ''' Full path of the current item's label file, and blank means no label is linked. LinkLabel10
    ''' sets it only after Class_db.UpdateLabel reports success, and LinkLabel11 clears it only
    ''' after Class_db.RemoveLabel does.
    ''' </summary>
    Public LabelPath As String

    ''' <summary>
    ''' TextBox2 is emptied together with TextBox1 on every CheckBox5 click, and it is enabled only
    ''' while CheckBox5 is unchecked.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' LinkLabel10 refuses to open or link a label while this box is blank.
    ''' </summary>
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Grid columns are addressed by index: 1 is location, 2 quantity, 4 vendor, 8 the update
    ''' button and 9 the delete button. Cells 3 and 5 default to "0.0000" and cell 6 to "0".
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Holds the name for a new location. Button5 and the Enter key both read it trimmed.
    ''' </summary>
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox


#Region "FORM EVENTS"
    ''' <summary>
    ''' Header clicks arrive with RowIndex -1 and are ignored by the first test.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            If e.RowIndex >= 0 Then
                If e.ColumnIndex = 4 Then
                    ' True marks that frmSupply was opened from the grid, while Button2 opens the
                    ' same form with it False. Row_ records which row was clicked.
                    FromInventoryFrm = True
                    Row_ = e.RowIndex
                    Me.Enabled = False
                    frmSupply.Show()
                ElseIf e.ColumnIndex = 8 Then 'update record
                    ' Required cells are checked in column order, and the first blank one ends the
                    ' handler with a warning. A cell holding Nothing trims to "", so an untouched
                    ' cell counts as blank.
                    If Strings.Trim(DataGridView1.Rows(e.RowIndex).Cells(1).Value) = "" Then
                        MessageBox.Show("Location cannot be empty!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If Strings.Trim(DataGridView1.Rows(e.RowIndex).Cells(2).Value) = "" Then
                        MessageBox.Show("Quantity cannot be empty!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    ' Blank optional cells get their default written into the grid before the
                    ' vendor check runs. A row that then fails on an empty vendor keeps these
                    ' values: a blank cell 3 shows "0.0000" although nothing was saved.
                    If Strings.Trim(DataGridView1.Rows(e.RowIndex).Cells(3).Value) = "" Then
                        DataGridView1.Rows(e.RowIndex).Cells(3).Value = "0.0000"
                    End If
                    ' "Select" is treated like an empty vendor, so updateInventory is not called
                    ' while the cell shows that text.
                    If Strings.Trim(DataGridView1.Rows(e.RowIndex).Cells(4).Value) = "" Or Strings.Trim(DataGridView1.Rows(e.RowIndex).Cells(4).Value) = "Select" Then
                        MessageBox.Show("Vendor cannot be empty!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If Strings.Trim(DataGridView1.Rows(e.RowIndex).Cells(5).Value) = "" Then
                        DataGridView1.Rows(e.RowIndex).Cells(5).Value = "0.0000"
                    End If
                    If Strings.Trim(DataGridView1.Rows(e.RowIndex).Cells(6).Value) = "" Then
                        DataGridView1.Rows(e.RowIndex).Cells(6).Value = "0"
                    End If
                    ' Reached only after cells 1, 2 and 4 passed and cells 3, 5 and 6 hold at
                    ' least their defaults.
                    Class_db.updateInventory(e.RowIndex)
                ElseIf e.ColumnIndex = 9 Then
                    ' Deletion runs on the click, with no confirmation asked in this handler.
                    Class_db.DeleteItemInLocation(e.RowIndex)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    'reload data in Inventory form to refresh changes after adding/deleting/modifying item
    Public Shared Sub RefreshInventory()
        ' Repeats the item-loading steps of ListBox2_SelectedIndexChanged but leaves RID, Picture_
        ' and the title untouched. Because the method is Shared, it reaches the controls through
        ' the default frmMain instance.
        Class_db.FillItemDetails(frmMain.ListBox2.SelectedItem)
        Call Class_db.GetInventory()
    End Sub

    Private Sub TabPage2_Enter(sender As Object, e As EventArgs) Handles TabPage2.Enter
        ' Enter fires each time focus moves into the page, so locations reload on every visit.
        Call LoadLokacije()
    End Sub

    Private Sub TabPage4_Enter(sender As Object, e As EventArgs) Handles TabPage4.Enter
        ' The location list on this page follows the same reload-on-visit pattern.
        Call Class_db.FillLocations()
    End Sub

    Private Sub CheckBox2_Click(sender As Object, e As EventArgs) Handles CheckBox2.Click, CheckBox3.Click
        ' Same rule as the other edit handlers: only a saved record (RID > 0) can be flagged as
        ' modified.
        If RID > 0 Then
            frmIsModified = True
        End If
    End Sub

    Private Sub CheckBox5_Click(sender As Object, e As EventArgs) Handles CheckBox5.Click
        ' Both branches empty the two boxes, and only Enabled differs. While the box is checked,
        ' TextBox1 stays blank, so the ComboBox6 and ComboBox7 handlers take their
        ' FillSimularItems path instead of running Button1_Click again.
        If CheckBox5.Checked Then 'if active disable ship fields
            TextBox1.Text = ""
            TextBox2.Text = ""
            TextBox1.Enabled = False
            TextBox2.Enabled = False
        Else
            TextBox1.Text = ""
            TextBox2.Text = ""
            TextBox1.Enabled = True
            TextBox2.Enabled = True
        End If
    End Sub
    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        Dim msg_ As DialogResult
        ' Same item check as the picture, datasheet and certificate links, because Val gives 0
        ' when Label16 holds no number.
        If Val(Label16.Text) = 0 Then
            MessageBox.Show("You need to select an item before!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf PictureBox1.Image Is Nothing Then
            MessageBox.Show("No image for this item!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            msg_ = MessageBox.Show("Do you want to remove this reference?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If msg_ = Windows.Forms.DialogResult.Yes Then
                ' Counterpart of Class_db.SaveDoc("Picture") in LinkLabel1_LinkClicked.
                Class_db.RemoveDoc("Picture")
            End If
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Try
            ' A blank name is ignored without a message.
            If Strings.Trim(TextBox14.Text) <> "" Then
                If Class_db.LocationExists(Strings.Trim(TextBox14.Text)) Then
                    MessageBox.Show("Location " & Strings.Trim(TextBox14.Text) & " already exists", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    ' The list is reloaded only when the save reports success, so a failed insert
                    ' leaves the displayed list unchanged.
                    If Class_db.SaveNewLocation(Strings.Trim(TextBox14.Text)) Then
                        Call Class_db.FillLocations()
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub TextBox14_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox14.KeyDown
        ' Enter runs the same path as clicking Button5, with a dummy sender and no event args.
        If e.KeyCode = Keys.Enter Then Button5_Click(0, Nothing)
    End Sub

    Private Sub LinkLabel8_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        ' The form stays disabled behind frmTrial, which is forced on top. Turning it back on is
        ' left to code outside this handler.
        Me.Enabled = False
        frmTrial.Show()
        frmTrial.TopMost = True
    End Sub

    Private Sub LinkLabel9_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        Try
            ' Each click creates a fresh browser with no parent. It is never shown and serves only
            ' to fetch the page text.
            Browser = New System.Windows.Forms.WebBrowser
            ' Navigate returns before the page arrives, so the text is read later, when the timer
            ' ticks.
            Browser.Navigate("http://www.bridalia.com/inv/inv_Current_Version.html")
            Application.DoEvents()
            ' The timer interval, not a load event, decides when the page is read. A download
            ' slower than the interval therefore ends in the failure message.
            versionCheckTimer.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub versionCheckTimer_Tick(sender As Object, e As EventArgs) Handles versionCheckTimer.Tick
        ' The timer disables itself first, so the check runs once per click.
        versionCheckTimer.Enabled = False
        Try
            Dim currentVersion As String = ""
            Dim Found As Boolean = False
            ' An empty document, such as a page not yet loaded, leaves Found False and ends in the
            ' connection-failure message.
            If Browser.DocumentText <> "" Then
                Dim Lines_() As String = Split(Browser.DocumentText, vbNewLine)
                ' At most the first six lines (indexes 0 to 5) are scanned, and Math.Min keeps the
                ' loop inside shorter pages.
                For i As Integer = 0 To Math.Min(5, UBound(Lines_))
                    If Lines_(i).StartsWith("World version") Then
                        Dim partsV() As String = Split(Lines_(i), ":")
                        currentVersion = Trim(partsV(1))
                        Found = True
                        Exit For
                    End If
                Next i
            End If
            ' The browser is released before any dialog appears, whatever the outcome of the scan.
            Browser.Dispose()
            If Found = True Then
                ' Version compares part by part as numbers, so 1.10 counts as newer than 1.9. Text
                ' that Version cannot parse throws, and the Catch shows the error.
                If New Version(Application.ProductVersion) < New Version(currentVersion) Then
                    Dim MsgResult As DialogResult
                    MsgResult = MessageBox.Show("The new version is available. Do you want to update your software now?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If MsgResult = Windows.Forms.DialogResult.Yes Then
                        UpdateOnline()
                    End If
                Else
                    MessageBox.Show("Your version is up to date.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                ' Covers both a page with no version line and an empty page.
                MessageBox.Show("Failed to connect server. Please check your Internet connection/firewall and try again.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub


    Private Sub UpdateOnline()
        Try
            ' Rename fails when the target name already exists, so a leftover .old file from an
            ' earlier update is removed first.
            If System.IO.File.Exists(Application.StartupPath & "\" & "Inventory Control 2017" & ".old") Then
                System.IO.File.Delete(Application.StartupPath & "\" & "Inventory Control 2017" & ".old")
            End If
            ' If the download fails, the Catch shows the error before either rename, and the
            ' installed executable stays in place.
            My.Computer.Network.DownloadFile("https://www.bridalia.com/Download/inv.update", Application.StartupPath & "\inv.update")
            ' The running executable is renamed rather than deleted, which frees its name for the
            ' downloaded file.
            Rename(Application.StartupPath & "\" & "Inventory Control 2017" & ".exe", Application.StartupPath & "\" & "Inventory Control 2017" & ".old")
            Rename(Application.StartupPath & "\inv.update", Application.StartupPath & "\" & "Inventory Control 2017" & ".exe")
            MessageBox.Show("Application need to restart to take changes.", (Application.ProductVersion), MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Restart launches whatever file now holds the executable name.
            Application.Restart()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Encodes each character as a block: one random digit, the character code times three padded
    ''' to three digits, then random filler. For example, "A" (code 65) contributes its random
    ''' digit, then "195", then the filler. On Error Resume Next lets a failing step be skipped.
    ''' </summary>
    Function encryptedString(ByVal strIn As String) As String
        encryptedString = String.Empty
        On Error Resume Next
        Dim strChar As String, strTemp As String, i As Integer, strTempLenght As Integer, j As Integer
        For i = 1 To Len(strIn)
            strChar = Mid(strIn, i, 1)
            ' The filler is the last three characters of a random number's text, with any decimal
            ' point replaced by "8".
            strTemp = Replace(Strings.Right(Rnd(1), 3), ".", "8")
            strTempLenght = Len(strTemp)
            If strTempLenght < 3 Then
                For j = strTempLenght To 3
                    strTemp = strTemp & "0"
                Next j
            ElseIf strTempLenght > 3 Then
                strTemp = Mid(strTemp, 1, 3)
            End If
            ' The result grows by one block for each input character.
            encryptedString = encryptedString & Strings.Right(Rnd(1), 1) & Format((Asc(strChar) * 3), "000") & strTemp
        Next i
    End Function
    Private Sub LinkLabel10_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel10.LinkClicked
        Try
            ' A blank TextBox3 means no item is loaded.
            If TextBox3.Text.Trim = "" Then
                MessageBox.Show("Nothing selected", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' With a label already linked, the program starts at once, and the file's existence is
            ' not checked here.
            If Strings.Trim(LabelPath) <> "" Then
                ' The token is built fresh from the current time for every launch.
                Dim str As String = encryptedString(Format(Now, "ddhhYYYYmm"))
                ' The label program in the startup folder receives one argument: the token, the
                ' separator "^.^" and the label path.
                System.Diagnostics.Process.Start(IO.Path.Combine(Application.StartupPath, "Production and Shipping labels.exe"), str & "^.^" & Strings.Trim(LabelPath))
            Else
                Dim resultMsg As Integer
                resultMsg = MessageBox.Show("You don't have a label created for this item. Do you want to select an exiting file/label?", Me.Text, MessageBoxButtons.YesNo)
                'user clicked on No for ... "Do you want to select an existin file label" (MsgBox checking)
                If resultMsg = MsgBoxResult.No Then
                    ' Reached when the user answers No. DialogResult and MsgBoxResult share the
                    ' values 6 for Yes and 7 for No, so these comparisons hold.
                    resultMsg = MessageBox.Show("Do you want to create new label?", Me.Text, MessageBoxButtons.YesNo)
                    'user clicked on Yes to create a new label (MsgBox checking)
                    If resultMsg = MsgBoxResult.Yes Then
                        FolderBrowserDialog1.ShowDialog()
                        Dim FilePath As String = FolderBrowserDialog1.SelectedPath
                        If FilePath.Trim <> "" Then 'user did not cancel folderbrowseDialog
                            Dim FileName As String 'get file name from user
                            ' The suggested name is the item text from TextBox4, and ".psl" is
                            ' appended below. InputBox returns "" on cancel.
                            FileName = InputBox("Enter File name:", "New filename", Me.TextBox4.Text.Trim)
                            If FileName.Trim <> "" Then 'user did not cancel input box
                                Dim PathName As String = IO.Path.Combine(FilePath, FileName.Trim & ".psl")
                                ' Paths over 250 characters are refused before any file is
                                ' created.
                                If Len(PathName) <= 250 Then
                                    ' Append makes the file, and leaves a label file of that name as it is.
                                    FileOpen(1, PathName, OpenMode.Append)
                                    ' The file is closed at once, because only its existence is
                                    ' needed before the label program opens it.
                                    FileClose(1)
                                    ' The path is stored against the item text in TextBox4.
                                    ' LabelPath changes and the program starts only when that
                                    ' update succeeds.
                                    If Class_db.UpdateLabel(TextBox4.Text.Trim, PathName) Then
                                        LabelPath = PathName
                                        Dim str As String = encryptedString(Format(Now, "ddhhYYYYmm"))
                                        System.Diagnostics.Process.Start(IO.Path.Combine(Application.StartupPath, "Production and Shipping labels.exe"), str & "^.^" & PathName)
                                    End If
                                Else
                                    MessageBox.Show("Maximum of 250 characters is limit. Please copy the file in another directory or create share for the current folder", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If
                            End If 'file name is trimmed empty (canceled) 
                        End If 'file path is trimmed empty (canceled) 
                    End If 'creating a new label choice was yes 
                Else
                    ' Answering Yes to the first question leads here, straight to picking an
                    ' existing file.
                    If OpenFileDialog2.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    Dim filenameandpath As String
                    filenameandpath = OpenFileDialog2.FileName
                    ' Same 250-character limit as for new labels.
                    If Len(filenameandpath) <= 250 Then
                        If Class_db.UpdateLabel(TextBox4.Text.Trim, filenameandpath) Then
                            LabelPath = filenameandpath
                            Dim str As String = encryptedString(Format(Now, "ddhhYYYYmm"))
                            System.Diagnostics.Process.Start(IO.Path.Combine(Application.StartupPath, "Production and Shipping labels.exe"), str & "^.^" & LabelPath)
                        End If
                    Else
                        MessageBox.Show("Maximum of 250 characters is limit. Please copy the file in another directory or create share for the current folder", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub LinkLabel11_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel11.LinkClicked
        ' Both the stored path and the item text must be non-blank, otherwise the click does
        ' nothing.
        If Strings.Trim(LabelPath) <> "" And Strings.Trim(TextBox4.Text) <> "" Then
            Dim msgresult As Integer
            msgresult = MessageBox.Show("Do you want to remove referernce: " & LabelPath & "?", Me.Text, MessageBoxButtons.YesNo)
            If msgresult = MsgBoxResult.Yes Then
                ' Only the stored reference is removed, and this handler leaves the label file
                ' itself on disk.
                If Class_db.RemoveLabel(TextBox4.Text.Trim) Then
                    ' LabelPath is cleared only on success, so a failed removal keeps the link
                    ' active.
                    LabelPath = ""
                    MessageBox.Show("Reference removed.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If
    End Sub

#End Region


End Class
