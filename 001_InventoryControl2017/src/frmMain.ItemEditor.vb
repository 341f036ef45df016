' Edits one inventory item on the main form. It keeps a three-level category chain in ComboBox2,
' ComboBox3 and ComboBox4, attaches a picture, datasheet or GCC file to the item, and saves the
' item through Class_db. The fields below are state shared with Class_db and the rest of the form.
' RID is the loaded record: a value above 0 means an existing item, so Button3 updates it and
' edits set frmIsModified. For an attachment, the chosen file is copied into a folder named in
' My.Settings, only its bare file name goes into Picture_, Datasheet_ or GCC_, and
' Class_db.SaveDoc is called straight away. Picking a row in ListBox2 resets RID and Picture_
' before Class_db loads that row's details, so the order of those calls matters.
Imports System.IO


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Becomes True only when a combo box or one of the item text boxes is clicked or typed into
    ''' while RID &gt; 0. A tab change resets it to False.
    ''' </summary>
    Public frmIsModified As Boolean
    ''' <summary>
    ''' Bare file name with no folder. LinkLabel1_LinkClicked sets it to the chosen picture and
    ''' ListBox2_SelectedIndexChanged clears it.
    ''' </summary>
    Public Picture_ As String
    ''' <summary>
    ''' Datasheet and GCC file names are stored bare too. At open time they are joined to the folder
    ''' setting current at that moment, so changing a folder does not move any file.
    ''' </summary>
    Public Datasheet_ As String
    Public GCC_ As String
    ''' <summary>
    ''' Id of the loaded record, where 0 means none. Every ListBox2 selection sets it back to 0
    ''' first.
    ''' </summary>
    Public RID As Long
    ''' <summary>
    ''' Index of the last ListBox2 selection. It is -1 when the selection is cleared, and then no
    ''' details are loaded.
    ''' </summary>
    Dim ListIndex As Integer
    ''' <summary>
    ''' Set by Button4. Button3 inserts a new item only when this is True and RID is not above 0.
    ''' </summary>
    Public NewEntry As Boolean
    Public FromInventoryFrm As Boolean

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents Instruction As System.Windows.Forms.TextBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents CheckBox5 As CheckBox

    ''' <summary>
    ''' Index 0 counts as "no choice". Any other index refills the category list through Class_db
    ''' and can also refresh the similar-items list.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If Me.ComboBox6.SelectedIndex > 0 Then
            Class_db.FillCat()
            If CheckBox5.Checked Then
                Call Class_db.FillSimularItems("", "Category")
            End If
        Else
            ' With no choice made, ComboBox7 is cut down to its single "Category" placeholder and
            ' that entry is selected.
            ComboBox7.Items.Clear()
            ComboBox7.Items.Add("Category")
            ComboBox7.SelectedIndex = 0
        End If
        ' Whenever TextBox1 holds text, the Button1 click handler runs again so its result follows
        ' the new ComboBox6 choice.
        If Trim(TextBox1.Text) <> "" Then Button1_Click(0, Nothing)
    End Sub

    ''' <summary>
    ''' If TextBox1 has text, the Button1 handler runs again. Otherwise the similar-items list is
    ''' refilled by category, but only while CheckBox5 is checked.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        If Trim(TextBox1.Text) <> "" Then
            Button1_Click(0, Nothing)
        Else
            If CheckBox5.Checked Then
                Call Class_db.FillSimularItems("", "Category")
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click counts as an edit only when an existing record is loaded. While a new item is being
    ''' entered (RID = 0) the flag stays False.
    ''' </summary>
    Private Sub ComboBox_Click(sender As Object, e As EventArgs) Handles ComboBox4.Click, ComboBox3.Click, ComboBox2.Click
        If RID > 0 Then
            frmIsModified = True
        End If
    End Sub

    Private Sub ComboBox_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox4.KeyDown, ComboBox3.KeyDown, ComboBox2.KeyDown
        If RID > 0 Then
            frmIsModified = True
        End If
    End Sub

    ''' <summary>
    ''' Checks a category level when focus leaves its box. Each box maps to a level code and a
    ''' parent: ComboBox2 gives "M" with no parent, ComboBox3 gives "S" with ComboBox2's text as
    ''' parent, ComboBox4 gives "C" with ComboBox3's text as parent. For example, leaving ComboBox3
    ''' with "Resistors" while ComboBox2 holds "Passive" calls CatFound("Resistors", "S",
    ''' "Passive"). If that is not found, the user is asked: No blanks the box and Yes creates the
    ''' category.
    ''' </summary>
    Private Sub ComboBox_LostFocus(sender As Object, e As EventArgs) Handles ComboBox4.LostFocus, ComboBox3.LostFocus, ComboBox2.LostFocus
        Dim S As Object
        Dim CT As String
        Dim S1 As String
        Dim D1 As DialogResult
        Dim CBX As ComboBox

        Try
            CBX = sender
            S1 = ""
            ' A blank box skips every check, so leaving an empty box never creates anything.
            If CBX.Text.Trim <> "" Then
                CT = ""
                S = sender.name
                If S = "ComboBox2" Then
                    CT = "M"
                ElseIf S = "ComboBox3" Then
                    CT = "S"
                    S1 = ComboBox2.Text.Trim
                ElseIf S = "ComboBox4" Then
                    CT = "C"
                    S1 = ComboBox3.Text.Trim
                End If
                ' Without a main category the lower levels have no parent, so both are cleared and
                ' no lookup runs. This happens even when the box being left is ComboBox3 or
                ' ComboBox4.
                If ComboBox2.Text.Trim = "" Then
                    ComboBox3.Text = ""
                    ComboBox4.Text = ""
                    Exit Sub
                End If
                ' Only ComboBox4 can reach this test with a blank ComboBox3, because a blank
                ' ComboBox3 has already been sent away by the blank-text check above.
                If ComboBox3.Text.Trim = "" And CBX IsNot ComboBox2 Then
                    ComboBox4.Text = ""
                    Exit Sub
                End If
                If Not Class_db.CatFound(CBX.Text.Trim, CT, S1) Then
                    D1 = MessageBox.Show("This is new category. Do you want to create it?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If D1 = Windows.Forms.DialogResult.No Then
                        CBX.Text = ""
                    ElseIf D1 = Windows.Forms.DialogResult.Yes Then
                        Class_db.CreateCat(CBX.Text.Trim, CT, S1)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' A new main category refills the subcategory list, and the subcategory handler below then
    ''' refills the category list, so the chain follows the top level.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        Class_db.FillItemSubCat()
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        Class_db.FillItemCat()
    End Sub

    ''' <summary>
    ''' Attaches a picture in this order: an item must be selected, the pictures folder must be set,
    ''' the file name must be short enough, any clash with an existing file is resolved, and then
    ''' the file is copied, shown and saved to the database.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim D1 As DialogResult
        Try
            ' Val gives 0 for "0", for blank text and for text that does not start with a number,
            ' so each of those means no item is selected.
            If Val(Label16.Text) = 0 Then
                MessageBox.Show("You need to select an item before loading the picture!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The first use prompts for a folder once. Cancelling that dialog ends the attach
            ' before any file dialog opens.
            If My.Settings.PicturesFolder.Trim = "" Then
                MessageBox.Show("Please select a folder to download pictures.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    My.Settings.PicturesFolder = FolderBrowserDialog1.SelectedPath
                    My.Settings.Save()
                    If My.Settings.PicturesFolder.Trim <> "" Then LinkLabel4.Text = My.Settings.PicturesFolder.Trim
                Else
                    Exit Sub
                End If
            End If
            OpenFileDialog1.Filter = "JPEG files (*.jpg)|*.jpg|GIF files (*.gif)|*.gif|All files (*.*)|*.*"
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' SafeFileName is the name without its folder. A 51-character name is refused and
                ' a 50-character name is accepted.
                If Len(OpenFileDialog1.SafeFileName) > 50 Then
                    MessageBox.Show("File name too long!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' For a name that is already there, Yes overwrites it, No jumps to RENAMED and
                ' uses the file already in the folder without copying, and Cancel stops.
                If FileIO.FileSystem.FileExists(My.Settings.PicturesFolder.Trim & "\" & OpenFileDialog1.SafeFileName) Then
                    D1 = MessageBox.Show("File " & OpenFileDialog1.SafeFileName & " already exists. Do you want to replace it?" & vbNewLine & "Click 'NO' to use existing file." & vbNewLine & "You can use same picture for more items." & vbNewLine & "If you want to rename file: When you are prompted to select a file, use mouse-right click and choose menu item 'Rename'. Rename file and select it again and click to OPEN button.", Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    If D1 = Windows.Forms.DialogResult.No Then GoTo RENAMED
                    If D1 = Windows.Forms.DialogResult.Cancel Then Exit Sub
                End If
                FileCopy(OpenFileDialog1.FileName, My.Settings.PicturesFolder.Trim & "\" & OpenFileDialog1.SafeFileName)
RENAMED:
                ' The path is built with "\" and each one is then turned into the platform's
                ' directory separator before loading.
                PictureBox1.Image = Image.FromFile((My.Settings.PicturesFolder.Trim & "\" & OpenFileDialog1.SafeFileName).Replace("\"c, IO.Path.DirectorySeparatorChar))
                Picture_ = OpenFileDialog1.SafeFileName
                ' Saves the picture name right away, with no need to click Update.
                Class_db.SaveDoc("Picture")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user change the pictures folder, starting the dialog at the path shown on the link.
    ''' Cancelling leaves the setting as it was.
    ''' </summary>
    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        Try
            FolderBrowserDialog1.SelectedPath = LinkLabel4.Text
            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                My.Settings.PicturesFolder = FolderBrowserDialog1.SelectedPath
                My.Settings.Save()
                LinkLabel4.Text = My.Settings.PicturesFolder.Trim
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the pictures folder, for the datasheets folder.
    ''' </summary>
    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Try
            FolderBrowserDialog1.SelectedPath = LinkLabel5.Text
            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                My.Settings.DatasheetsFolder = FolderBrowserDialog1.SelectedPath
                My.Settings.Save()
                LinkLabel5.Text = My.Settings.DatasheetsFolder.Trim
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow again, for the GCC folder.
    ''' </summary>
    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        Try
            FolderBrowserDialog1.SelectedPath = LinkLabel6.Text
            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                My.Settings.GCCFolder = FolderBrowserDialog1.SelectedPath
                My.Settings.Save()
                LinkLabel6.Text = My.Settings.GCCFolder.Trim
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Hover text in the Instruction box explains each control. These handlers only change that
    ''' text.
    ''' </summary>
    Private Sub LinkLabel1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.MouseEnter
        Instruction.Text = "Click to select a picture for selected item." & vbNewLine & "Note: you need to select an item before. The picture will be automatically saved without clicking to Update button"
    End Sub

    Private Sub CheckBox3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.MouseEnter
        Instruction.Text = "When checkedn, this Item change the status to obsolete and will not be accessible anymore. Note: To remove Obsolete status from current item, click to show Obsolete items and uncheck it."
    End Sub

    ''' <summary>
    ''' Saves the item. First it enforces the chain: a blank main category clears both lower levels,
    ''' and a blank subcategory clears the category.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            If ComboBox2.Text.Trim = "" Then
                ComboBox3.Text = ""
                ComboBox4.Text = ""
            End If
            If ComboBox3.Text.Trim = "" Then
                ComboBox4.Text = ""
            End If
            ' An existing record is updated even if NewEntry is also True, because RID is checked
            ' before NewEntry.
            If RID > 0 Then
                Class_db.UpdateItemMaster()
                Exit Sub
            End If
            If NewEntry Then
                Call Class_db.InsertNewItem()
                Exit Sub
            End If
            ' Reached only when no record is loaded and no new entry has been started.
            MessageBox.Show("Nothing selected", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' A caption starting "Browse -" means no datasheet is attached, so the attach flow in
    ''' Label17_Click runs. Any other caption opens the stored file with its shell-associated
    ''' program.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        If LinkLabel2.Text.StartsWith("Browse -") Then
            Call Label17_Click(0, Nothing)
        Else
            Try
                ' Any failure to open, such as a missing file or no associated program, only shows
                ' a message.
                Process.Start(My.Settings.DatasheetsFolder.Trim & "\" & Datasheet_)
            Catch ex As Exception
                MessageBox.Show("File probably not found! See detail below:" & vbNewLine & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub LinkLabel2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel2.MouseEnter
        Instruction.Text = "Click to select datasheet for selected item." & vbNewLine & "Note: you need to select an item before. The datasheet will be automatically saved without clicking to Update button"
    End Sub

    ''' <summary>
    ''' Same rule as the datasheet link, applied to the GCC file through Label18_Click.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        If LinkLabel3.Text.StartsWith("Browse -") Then
            Call Label18_Click(0, Nothing)
        Else
            Try
                Process.Start(My.Settings.GCCFolder.Trim & "\" & GCC_)
            Catch ex As Exception
                MessageBox.Show("File probably not found! See detail below:" & vbNewLine & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub LinkLabel3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel3.MouseEnter
        Instruction.Text = "Click to select General Conformity Certificat for selected item." & vbNewLine & "Note: you need to select an item before. The GCC will be automatically saved without clicking to Update button"
    End Sub

    ''' <summary>
    ''' The viewer is handed the same Image object that this PictureBox shows.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        frmImageViewer.PictureBox1.Image = PictureBox1.Image
        frmImageViewer.Show()
    End Sub

    ''' <summary>
    ''' One handler covers every item text box, so typing in any of them flags the loaded record as
    ''' modified.
    ''' </summary>
    Private Sub TextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown, TextBox6.KeyDown, TextBox5.KeyDown, TextBox4.KeyDown, TextBox11.KeyDown, TextBox10.KeyDown, TextBox9.KeyDown, TextBox8.KeyDown, TextBox12.KeyDown
        If RID > 0 Then
            frmIsModified = True
        End If
    End Sub

    ''' <summary>
    ''' Attaches a datasheet with the same steps and the same Yes/No/Cancel handling for an existing
    ''' name as the picture flow. Here the file name is shown on LinkLabel2 and saved with
    ''' SaveDoc("Datasheet").
    ''' </summary>
    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        Dim D1 As DialogResult
        Try
            If Val(Label16.Text) = 0 Then
                MessageBox.Show("You need to select an item before!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If My.Settings.DatasheetsFolder.Trim = "" Then
                MessageBox.Show("Please select a folder to download Datasheets.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    My.Settings.DatasheetsFolder = FolderBrowserDialog1.SelectedPath
                    My.Settings.Save()
                    If My.Settings.DatasheetsFolder.Trim <> "" Then LinkLabel5.Text = My.Settings.DatasheetsFolder.Trim
                Else
                    Exit Sub
                End If
            End If
            OpenFileDialog1.Filter = "PDF files (*.pdf)|*.pdf|All files (*.*)|*.*"
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Len(OpenFileDialog1.SafeFileName) > 50 Then
                    MessageBox.Show("File name too long!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                If FileIO.FileSystem.FileExists(My.Settings.DatasheetsFolder.Trim & "\" & OpenFileDialog1.SafeFileName) Then
                    D1 = MessageBox.Show("File " & OpenFileDialog1.SafeFileName & " already exists. Do you want to replace it?" & vbNewLine & "Click 'NO' to use existing file or 'Cancel' to cancel. You can use the same datasheet for more items." & vbNewLine & "If you want to rename file: When you are prompted to select a file, use mouse-right click and choose menu item 'Rename'. Rename file and select it again and click to OPEN button.", Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    If D1 = Windows.Forms.DialogResult.No Then GoTo RENAMED
                    If D1 = Windows.Forms.DialogResult.Cancel Then Exit Sub
                End If
                ' Copied only when the name is new or Yes was chosen. No skips to RENAMED and
                ' keeps the file already in the folder.
                FileCopy(OpenFileDialog1.FileName, My.Settings.DatasheetsFolder.Trim & "\" & OpenFileDialog1.SafeFileName)
RENAMED:
                LinkLabel2.Text = OpenFileDialog1.SafeFileName
                Datasheet_ = OpenFileDialog1.SafeFileName
                Class_db.SaveDoc("Datasheet")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Attaches a GCC file the same way as a datasheet, but uses the GCC folder, LinkLabel3 and
    ''' SaveDoc("GCC").
    ''' </summary>
    Private Sub Label18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.Click
        Dim D1 As DialogResult
        Try
            If Val(Label16.Text) = 0 Then
                MessageBox.Show("You need to select an item before!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If My.Settings.GCCFolder.Trim = "" Then
                MessageBox.Show("Please select a folder to download GCC.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    My.Settings.GCCFolder = FolderBrowserDialog1.SelectedPath
                    My.Settings.Save()
                    If My.Settings.GCCFolder.Trim <> "" Then LinkLabel6.Text = My.Settings.GCCFolder.Trim
                Else
                    Exit Sub
                End If
            End If
            OpenFileDialog1.Filter = "PDF files (*.pdf)|*.pdf|All files (*.*)|*.*"
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Len(OpenFileDialog1.SafeFileName) > 50 Then
                    MessageBox.Show("File name too long!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                If FileIO.FileSystem.FileExists(My.Settings.GCCFolder.Trim & "\" & OpenFileDialog1.SafeFileName) Then
                    D1 = MessageBox.Show("File " & OpenFileDialog1.SafeFileName & " already exists. Do you want to replace it?" & vbNewLine & "Click 'NO' to use existing file or 'Cancel' to cancel. You can use the same GCC file for more items." & vbNewLine & "If you want to rename file: When you are prompted to select a file, use mouse-right click and choose menu item 'Rename'. Rename file and select it again and click to OPEN button.", Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    If D1 = Windows.Forms.DialogResult.No Then GoTo RENAMED
                    If D1 = Windows.Forms.DialogResult.Cancel Then Exit Sub
                End If
                ' This copy is skipped when the user picked No to reuse the existing file of that
                ' name.
                FileCopy(OpenFileDialog1.FileName, My.Settings.GCCFolder.Trim & "\" & OpenFileDialog1.SafeFileName)
RENAMED:
                LinkLabel3.Text = OpenFileDialog1.SafeFileName
                GCC_ = OpenFileDialog1.SafeFileName
                Class_db.SaveDoc("GCC")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless a record is loaded. This form is disabled while frmSupply is open
    ''' modelessly and stays disabled until something re-enables it.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If RID <> 0 Then
            FromInventoryFrm = False
            Me.Enabled = False
            frmSupply.Show()
        End If
    End Sub

    Private Sub Button2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.MouseEnter
        Instruction.Text = "Select, view or change the vendor/supplier"
    End Sub

    ''' <summary>
    ''' Starts a new item: clears the boxes, unchecks CheckBox4, marks NewEntry and unlocks TextBox4
    ''' so its value can be typed.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Call Class_db.CleanBoxes()
        CheckBox4.Checked = False
        NewEntry = True
        TextBox4.ReadOnly = False
        TextBox4.Focus()
    End Sub

    ''' <summary>
    ''' A blank box is set to "0" when focus leaves it, so it never stays empty.
    ''' </summary>
    Private Sub TextBox12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.LostFocus
        Try
            If TextBox12.Text.Trim = "" Then TextBox12.Text = "0"
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Setting the text to "0.0000" raises TextChanged again, but the text is no longer blank, so
    ''' it does not loop.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        Try
            If TextBox11.Text.Trim = "" Then TextBox11.Text = "0.0000"
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Single and double quotes are blocked as they are typed. The key is replaced before the
    ''' warning is shown, so those characters never enter TextBox4.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If e.KeyChar = "'" Or e.KeyChar = """" Then
            e.KeyChar = ""
            MessageBox.Show("Please do not use this character in this box!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' RID and Picture_ are cleared before anything loads, so a failed or empty load cannot leave
    ''' the previous item's id or picture behind. ListBox1 is kept on the same item.
    ''' </summary>
    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        RID = 0 ' reset id, drop old parameters
        Picture_ = ""
        ListIndex = ListBox2.SelectedIndex
        ListBox1.SelectedItem = ListBox2.SelectedItem
        ' When the selection is cleared, SelectedIndex is -1, so only the reset above happens and
        ' the title keeps its old text.
        If ListIndex >= 0 Then
            Me.Text = "Inventory 2017 version " & Application.ProductVersion & " selected item: " & ListBox2.SelectedItem
            Call Class_db.FillItemDetails(ListBox2.SelectedItem)
            Class_db.GetInventory()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        frmIsModified = False
        ' Any tab change clears the modified flag. Selecting the second tab also widens the form
        ' to at least 984 pixels, and wider forms are left as they are.
        If TabControl1.SelectedIndex = 1 And Me.Width < 984 Then Me.Width = 984
    End Sub


End Class
