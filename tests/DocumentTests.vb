''' <summary>Item pictures, datasheets and conformity certificates, and the folders they are kept in.</summary>
Public Class DocumentTests
    ''' <summary>
    ''' Start deletes this scratch folder and builds it again, so each test begins with the same
    ''' input files and no copies left over from an earlier run, which would otherwise set off the
    ''' "already exists" question.
    ''' </summary>
    Private ReadOnly Work As String = Path.Combine(Folder, "doctests")

    ''' <summary>
    ''' Path.Combine keeps the forward slashes in names such as "in/other/widget.jpg", so P gives
    ''' one path string under Work for both the files and the checks.
    ''' </summary>
    Private Function P(name As String) As String
        Return Path.Combine(Work, name)
    End Function

    ''' <summary>A JPEG and a PDF of the user's own in Work/in, two items, and Inventory started with both listed.</summary>
    Private Function Start() As Inventory_Control_2017.frmMain
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        ' CreateDirectory makes every missing parent, so "in/other" also creates "in".
        For Each d As String In {"in/other", "Pictures", "Datasheets", "GCC"}
            Directory.CreateDirectory(P(d))
        Next
        ' Two pictures share the name widget.jpg in different folders, to test the duplicate
        ' question, and their widths (40 and 80) tell which one is shown. The third name is 47 x's
        ' plus ".jpg", 51 characters, which the program refuses as too long.
        For Each picture As String In {"in/widget.jpg", "in/other/widget.jpg", "in/" & New String("x"c, 47) & ".jpg"}
            Using b As New Bitmap(If(picture.Contains("other"), 80, 40), 30)
                b.Save(P(picture), Imaging.ImageFormat.Jpeg)
            End Using
        Next
        ' A minimal one-page PDF, 200 by 100 points, is enough for a viewer to open it. The space
        ' in its name must survive the copy and the opening.
        File.WriteAllText(P("in/widget sheet.pdf"), "%PDF-1.4" & vbLf & "1 0 obj<</Type/Catalog/Pages 2 0 R>>endobj" & vbLf &
            "2 0 obj<</Type/Pages/Kids[3 0 R]/Count 1>>endobj" & vbLf & "3 0 obj<</Type/Page/Parent 2 0 R/MediaBox[0 0 200 100]>>endobj" & vbLf &
            "trailer<</Size 4/Root 1 0 R>>" & vbLf & "%%EOF" & vbLf)
        ' Both names contain "dget", so the search in Start lists both. The tests rely on Widget
        ' coming second, at index 1.
        Sql("insert into ItemMaster (ItemID, Item) values ('000001','Widget'), ('000002','Gadget')")
        Dim main = StartInventory()
        main.TextBox1.Text = "dget"
        main.Button1.PerformClick()
        Return main
    End Function

    ''' <summary>
    ''' Reads one column of Widget's row; the column name is pasted into the SQL, so only literal
    ''' names are passed. An unset column comes back as DBNull.
    ''' </summary>
    Private Function Stored(column As String) As Object
        Return Sql("select " & column & " from ItemMaster where Item='Widget'")(0)(0)
    End Function

    Public Sub TestFoldersAreChosenAndShownAfterRestart()
        Dim main = Start()
        ' Each ChoosePath is queued before its click and answers the folder dialog that the link
        ' opens.
        ChoosePath(P("Pictures")) : ClickOn(main.LinkLabel4)
        ChoosePath(P("Datasheets")) : ClickOn(main.LinkLabel5)
        ChoosePath(P("GCC")) : ClickOn(main.LinkLabel6)
        ' A cancelled dialog must keep GCC, which the restart check below confirms.
        ChoosePath(Nothing) : ClickOn(main.LinkLabel6)
        main.Close()
        ' Reload reads the stored settings again, so the restarted form shows what Close saved
        ' rather than values still held in memory.
        Inventory_Control_2017.My.MySettings.Default.Reload()
        main = StartInventory()
        Check(main.LinkLabel4.Text = P("Pictures") AndAlso main.LinkLabel5.Text = P("Datasheets") AndAlso main.LinkLabel6.Text = P("GCC"),
              "folders after a restart: " & main.LinkLabel4.Text & ", " & main.LinkLabel5.Text & ", " & main.LinkLabel6.Text)
    End Sub

    Public Sub TestPictureIsCopiedShownViewedAndRemoved()
        Dim main = Start()
        Reply("OK") : ClickOn(main.LinkLabel1)
        Check(Messages.Last().EndsWith(": You need to select an item before loading the picture!"), "no item selected")
        main.ListBox1.SelectedIndex = 1
        ' Queued answers go to modal windows in the order they open: the "select a folder" message
        ' comes first, then the folder dialog.
        Reply("OK") : ChoosePath(Nothing) : ClickOn(main.LinkLabel1)
        Check(Messages.Last().EndsWith("Please select a folder to download pictures.") AndAlso main.LinkLabel4.Text = "Select folder" AndAlso IsDBNull(Stored("Picture")), "a cancelled folder changes nothing")
        Reply("OK") : ChoosePath(P("Pictures")) : ChoosePath(P("in/widget.jpg")) : ClickOn(main.LinkLabel1)
        Check(main.LinkLabel4.Text = P("Pictures") AndAlso File.Exists(P("Pictures/widget.jpg")) AndAlso main.PictureBox1.Image IsNot Nothing AndAlso
              CStr(Stored("Picture")) = "widget.jpg", "picture copied, shown and stored")

        ' Here the file dialog opens before the question, since the folder is already set. No must
        ' keep the 40-wide picture, not the 80-wide one.
        ChoosePath(P("in/other/widget.jpg")) : Reply("No") : ClickOn(main.LinkLabel1)
        Check(Messages.Last().Contains("File widget.jpg already exists.") AndAlso main.PictureBox1.Image.Width = 40, "No keeps the picture there")
        ChoosePath(P("in/" & New String("x"c, 47) & ".jpg")) : Reply("OK") : ClickOn(main.LinkLabel1)
        Check(Messages.Last().EndsWith("File name too long!") AndAlso Directory.GetFiles(P("Pictures")).Length = 1, "a long name is refused")

        main.ListBox1.SelectedIndex = 0
        Check(main.PictureBox1.Image Is Nothing, "the other item has no picture")
        main.ListBox1.SelectedIndex = 1
        Check(main.PictureBox1.Image IsNot Nothing AndAlso main.PictureBox1.Image.Width = 40, "choosing the item again shows its picture")
        ' The viewer must show the very same Image object, compared by reference.
        ClickOn(main.PictureBox1)
        Dim viewer = Inventory_Control_2017.My.MyProject.Forms.frmImageViewer
        Check(viewer.Visible AndAlso viewer.PictureBox1.Image Is main.PictureBox1.Image, "the viewer shows the picture")

        Reply("Yes") : Reply("OK") : ClickOn(main.LinkLabel7)
        Check(Messages.Last().EndsWith("Successfully removed.") AndAlso IsDBNull(Stored("Picture")) AndAlso main.PictureBox1.Image Is Nothing, "reference removed")
    End Sub

    Public Sub TestDatasheetOpensInViewerAndMissingCertificateIsReported()
        Dim main = Start()
        main.ListBox1.SelectedIndex = 1
        Check(main.LinkLabel2.Text = "Browse - Datasheet", "no datasheet yet: " & main.LinkLabel2.Text)
        Reply("OK") : ChoosePath(P("Datasheets")) : ChoosePath(P("in/widget sheet.pdf")) : ClickOn(main.LinkLabel2)
        Check(main.LinkLabel2.Text = "widget sheet.pdf" AndAlso CStr(Stored("Datasheet")) = "widget sheet.pdf" AndAlso File.Exists(P("Datasheets/widget sheet.pdf")), "datasheet copied and stored")
        ' Opening the stored datasheet must show it in the desktop viewer titled with its full
        ' path. The window is killed so it does not stay open.
        ClickOn(main.LinkLabel2)
        Xdotool("windowkill " & WaitWindow("^Xpdf: " & P("Datasheets/widget sheet.pdf") & "$"))

        Reply("OK") : ChoosePath(P("GCC")) : ChoosePath(P("in/widget sheet.pdf")) : ClickOn(main.Label18)
        Check(main.LinkLabel3.Text = "widget sheet.pdf" AndAlso CStr(Stored("GCC")) = "widget sheet.pdf", "certificate stored")
        ' The database still names the certificate after its copy is deleted, so opening it must
        ' report the missing file.
        File.Delete(P("GCC/widget sheet.pdf"))
        Reply("OK") : ClickOn(main.LinkLabel3)
        Check(Messages.Last().Contains(": File probably not found!"), "a certificate that is gone")
    End Sub
End Class
