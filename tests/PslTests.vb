Imports Production_and_Shipping_labels.Biblioteka

''' <summary>
''' PSL's jobs. Each test starts this runner again as PSL is started by Inventory's label link, with
''' the argument Inventory's own encryptedString makes, and the child runs the job on PSL's window.
''' </summary>
Public Class PslTests
    ''' <summary>
    ''' PSL's main form in the child process; every job works on it through this field, so Child
    ''' sets it before invoking one.
    ''' </summary>
    Shared psl As Production_and_Shipping_labels.frmMain
    Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "psl")

    Public Sub TestBarcodes()
        InPsl(NameOf(Barcodes))
    End Sub

    Public Sub TestBarcodeTurnSizeSelectDeleteDrag()
        InPsl(NameOf(BarcodeTurnSizeSelectDeleteDrag))
    End Sub

    Public Sub TestImages()
        InPsl(NameOf(Images))
    End Sub

    Public Sub TestTexts()
        InPsl(NameOf(Texts))
    End Sub

    Public Sub TestLayoutUnitsAndResize()
        InPsl(NameOf(LayoutUnitsAndResize))
    End Sub

    Public Sub TestSaveOpenNewExit()
        InPsl(NameOf(SaveOpenNewExit))
    End Sub

    Public Sub TestPrintToPdfPrinter()
        InPsl(NameOf(PrintToPdfPrinter))
    End Sub

    Private Sub InPsl(job As String)
        Directory.CreateDirectory(Dir)
        Dim start As String = Path.Combine(Dir, "start.psl")
        File.WriteAllText(start, "")
        LabelTests.SameMinute()
        Dim id As String
        Using inventory As New Inventory_Control_2017.frmMain
            ' Made by the Inventory form's own method from the current time, as the label link
            ' does, after SameMinute has kept the minute from rolling over.
            id = inventory.encryptedString(Format(Now, "ddhhYYYYmm"))
        End Using
        ' Starts this same runner under mono with one argument, the identifier and the file joined
        ' by "^.^"; Main sees "^.^" and calls Child instead of running tests, and PSL_JOB names
        ' the job method.
        Dim si As New ProcessStartInfo("mono", """" & Path.Combine(Folder, "InventoryTests.exe") & """ """ & id & "^.^" & start & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        si.EnvironmentVariables("PSL_JOB") = job
        Using p = Process.Start(si)
            ' After two minutes the child is killed and the check fails; the child's standard
            ' output, where Child writes any exception, goes into the message.
            If Not p.WaitForExit(120000) Then p.Kill()
            Check(p.HasExited AndAlso p.ExitCode = 0, job & ": " & p.StandardOutput.ReadToEnd())
        End Using
    End Sub

    ''' <summary>In the child: shows PSL's window as its start does, then runs the job on it.</summary>
    Public Shared Function Child() As Integer
        Try
            Application.SetCompatibleTextRenderingDefault(False) ' as PSL's start (My.Application) does
            Harness.Reset()
            psl = Production_and_Shipping_labels.My.MyProject.Forms.frmMain
            psl.Show()
            WaitFor(Function() Form.ActiveForm Is psl, "the PSL window")
            Pump(500)
            ' GetMethod finds only public methods, which class Subs without a modifier are, and
            ' Invoke with Nothing needs them Shared; an exception inside arrives wrapped, hence
            ' InnerException below.
            GetType(PslTests).GetMethod(Environment.GetEnvironmentVariable("PSL_JOB")).Invoke(Nothing, Nothing)
            ' Any message box a job leaves fails it, so a job that expects one clears Messages
            ' afterwards.
            Check(Messages.Count = 0, "no message box")
            Return 0
        Catch ex As Exception
            Console.WriteLine(If(ex.InnerException, ex).ToString())
            Return 1
        Finally
            CloseAll()
        End Try
    End Function

    Shared Sub Barcodes()
        Dim pb = AddBarcode()
        ' A new barcode takes Text1's text as Code 128 at 220 x 60.
        Check(LabelTests.Read(pb.BackgroundImage) = "CODE-128:IA123-56T711" AndAlso pb.Size = New Size(220, 60), "barcode of Text1: " & LabelTests.Read(pb.BackgroundImage))
        psl.Text1.Text = "AB'12'C"
        psl.bcType.SelectedIndex = 4
        ' With Code 39 (index 4) the apostrophes are left out of the encoded text, while Tag keeps
        ' the text as typed.
        Check(LabelTests.Read(pb.BackgroundImage) = "CODE-39:AB12C" AndAlso CStr(pb.Tag) = "AB'12'C", "Code 39 of AB12C")
        ' Pixel-equal to a fresh Barcode encoding AB12C with ZamijenaZaText set to "ABC", at the
        ' same 220 x 60.
        Check(Same(pb.BackgroundImage, New Barcode With {.ZamijenaZaText = "ABC"}.Encode(bc_Tip.CODE39, "AB12C", Color.Black, Color.White, 220, 60)), "prints ABC")
        Raise(psl.humRead, "Click", EventArgs.Empty)
        Check(Same(pb.BackgroundImage, New Barcode With {.HumanReadable = False}.Encode(bc_Tip.CODE39, "AB12C", Color.Black, Color.White, 220, 60)), "no text")
        PickColor(psl.Button8, Color.Red)
        PickColor(psl.Button7, Color.Yellow)
        Dim bmp As New Bitmap(pb.BackgroundImage)
        ' Yellow is expected at the corner pixel and red somewhere along row 5.
        Check(bmp.GetPixel(0, 0).ToArgb() = Color.Yellow.ToArgb() AndAlso Enumerable.Range(0, bmp.Width).Any(Function(x) bmp.GetPixel(x, 5).ToArgb() = Color.Red.ToArgb()), "colours")
        ' The OK answer is set up before choosing set C (index 3), which cannot encode the letters
        ' of AB12C; the message is then cleared so Child's final check passes.
        Reply("OK")
        psl.bcType.SelectedIndex = 3
        Check(Messages.Count = 1 AndAlso Messages(0).Contains("set C"), "Code 128 C of AB12C shows the error")
        Messages.Clear()
    End Sub

    Shared Sub BarcodeTurnSizeSelectDeleteDrag()
        Dim first = AddBarcode()
        psl.TrackBar1.Value = 1
        Raise(psl.TrackBar1, "Scroll", EventArgs.Empty)
        ' TrackBar1 at 1 is a quarter turn: 220 x 60 becomes 60 x 220 for box and image alike, and
        ' the code still reads.
        Check(first.Size = New Size(60, 220) AndAlso first.BackgroundImage.Size = first.Size AndAlso LabelTests.Read(first.BackgroundImage).EndsWith("IA123-56T711"), "quarter turn")
        psl.PBs_MouseClick(first, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        ' The right click sets the turn to 2, back at 220 x 60; this picture, mirrored in place,
        ' is what CheckBox1 should produce.
        Dim turned As Image = first.BackgroundImage
        Check(first.Size = New Size(220, 60) AndAlso psl.TrackBar1.Value = 2, "right click turns")
        Raise(psl.CheckBox1, "Click", EventArgs.Empty)
        turned.RotateFlip(RotateFlipType.RotateNoneFlipX)
        Check(Same(first.BackgroundImage, turned), "mirror")
        psl.TrackBar4.Value = 15
        Raise(psl.TrackBar4, "Scroll", EventArgs.Empty)
        psl.TrackBar3.Value = 15
        Raise(psl.TrackBar3, "Scroll", EventArgs.Empty)
        ' Each bar moved from 10 to 15 is expected to add 5 pixels, 220 + 5 = 225 and 60 + 5 = 65,
        ' with TrackBar4 back at 10 after TrackBar3's scroll.
        Check(first.Width = 225 AndAlso first.Height = 65 AndAlso psl.TrackBar4.Value = 10, "width and height bars: " & first.Size.ToString())
        Dim second = AddBarcode()
        ' These edits go to the new barcode; the left click then loads the first one's settings
        ' back into the controls.
        psl.bcType.SelectedIndex = 4
        psl.Text1.Text = "OTHER"
        psl.PBs_MouseClick(first, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Check(psl.Text1.Text = "IA123-56T711" AndAlso psl.bcType.SelectedIndex = 0 AndAlso psl.CheckBox1.Checked AndAlso psl.TrackBar1.Value = 2, "its settings back")
        Drag(AddressOf psl.PBs_MouseDown, AddressOf psl.PBs_MouseMove, first)
        psl.Button5.PerformClick()
        ' Button5 deletes the barcode just clicked and dragged; the second keeps its own text
        ' OTHER.
        Check(first.IsDisposed AndAlso psl.LabelLayout.Controls.Count = 1 AndAlso LabelTests.Read(second.BackgroundImage) = "CODE-39:OTHER", "delete")
        ' A third barcode gets a new turn and size; selecting the second and editing its text must
        ' keep the second's own 225 x 65.
        AddBarcode()
        psl.TrackBar1.Value = 1
        Raise(psl.TrackBar1, "Scroll", EventArgs.Empty)
        psl.TrackBar4.Value = 5
        Raise(psl.TrackBar4, "Scroll", EventArgs.Empty)
        psl.PBs_MouseClick(second, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        psl.Text1.Text = "OTHER2"
        Check(second.Size = New Size(225, 65) AndAlso LabelTests.Read(second.BackgroundImage) = "CODE-39:OTHER2", "edited with its own turn and size: " & second.Size.ToString())
    End Sub

    Shared Sub Images()
        Raise(psl.PictureBox2, "Click", EventArgs.Empty)
        Dim pc = psl.LabelLayout.Controls.OfType(Of PictureBox).Single()
        Check(pc.Name = "pc0" AndAlso pc.Size = New Size(200, 200) AndAlso pc.Image IsNot Nothing, "default picture")
        Dim file As String = HalfRed(Path.Combine(Dir, "half.bmp"))
        ChoosePath(file)
        psl.Button14.PerformClick()
        Check(CStr(pc.Tag) = file AndAlso pc.Image.Size = New Size(40, 20), "loaded picture")
        psl.Button1.PerformClick()
        ' The picture is red on its left half; a clockwise turn puts red on top, so (5, 5) is red.
        ' The right click turns again to 40 x 20 with red on the right, so (5, 5) is blue, and the
        ' mirror brings red back left.
        Check(pc.Image.Size = New Size(20, 40) AndAlso Pixel(pc.Image, 5, 5) = Color.Red.ToArgb(), "rotate CW")
        psl.Pic_MouseClick(pc, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        Check(pc.Image.Size = New Size(40, 20) AndAlso Pixel(pc.Image, 5, 5) = Color.Blue.ToArgb(), "right click turns")
        psl.Button3.PerformClick()
        Check(Pixel(pc.Image, 5, 5) = Color.Red.ToArgb(), "mirror")
        psl.TrackBar2.Value = 13
        Raise(psl.TrackBar2, "Scroll", EventArgs.Empty)
        ' 13 on the size bar gives 203 x 203, three more than the default 200.
        Check(pc.Size = New Size(203, 203), "size bar")
        Drag(AddressOf psl.Pic_MouseDown, AddressOf psl.Pic_MouseMove, pc)
        psl.Button6.PerformClick()
        Check(psl.LabelLayout.Controls.Count = 0, "delete")
    End Sub

    Shared Sub Texts()
        psl.cLabelText.Text = "Hello"
        psl.Button9.PerformClick()
        Dim lb = psl.LabelLayout.Controls.OfType(Of Label).Single()
        Dim shot As New Bitmap(lb.Width, lb.Height)
        lb.DrawToBitmap(shot, New Rectangle(Point.Empty, lb.Size))
        ' The label is drawn to a bitmap and its middle row must hold a dark pixel, so the text is
        ' painted, not only set.
        Check(lb.Text = "Hello" AndAlso Enumerable.Range(0, lb.Width).Any(Function(x) shot.GetPixel(x, lb.Height \ 2).GetBrightness() < 0.5), "text added and shown")
        psl.cLabelText.Text = "World"
        psl.Button10.PerformClick()
        PickColor(psl.Button2, Color.Yellow)
        PickColor(psl.Button11, Color.Blue)
        psl.FontDialog1.Font = New Font(FontFamily.GenericSerif, 20)
        ' FontDialog1.Font is set before Button12 opens the dialog, so OK hands back the 20-point
        ' serif font.
        OnDialog(Sub(f) Click(f, "OK"))
        psl.Button12.PerformClick()
        Check(lb.Text = "World" AndAlso lb.BackColor.ToArgb() = Color.Yellow.ToArgb() AndAlso lb.ForeColor.ToArgb() = Color.Blue.ToArgb() AndAlso lb.Font.Size = 20, "update, colours and font")
        Drag(AddressOf psl.Lab_MouseDown, AddressOf psl.Lab_MouseMove, lb)
        psl.Button13.PerformClick()
        Check(psl.LabelLayout.Controls.Count = 0, "delete")
    End Sub

    Shared Sub LayoutUnitsAndResize()
        Dim dpi As Single = psl.CreateGraphics().DpiX
        Check(psl.gbW.Text = Format(4, "0.000") AndAlso psl.LabelLayout.Width = CInt(4 * dpi), "4 x 6 inch")
        psl.ComboBox1.SelectedIndex = 1
        ' In millimetres (index 1) the 4 x 6 inch layout reads 101.6 and 152.4, at 25.4 mm per
        ' inch.
        Check(psl.gbW.Text = Format(101.6, "0.000") AndAlso psl.gbH.Text = Format(152.4, "0.000"), "in mm: " & psl.gbW.Text)
        psl.gbW.Text = "50" : psl.gbH.Text = "30"
        psl.Button4.PerformClick()
        ' At 96 DPI, 50 mm is 50 * 96 / 25.4 = 188.98, rounded to 189 pixels, and 30 mm gives 113.
        Check(psl.LabelLayout.Size = New Size(CInt(50 * dpi / 25.4), CInt(30 * dpi / 25.4)), "resized to 50 x 30 mm")
    End Sub

    Shared Sub SaveOpenNewExit()
        Dim file As String = Path.Combine(Dir, "saved.psl")
        ' Earlier output is removed so the wait for the saved picture can only be met by this
        ' save.
        IO.File.Delete(file)
        If Directory.Exists(Path.Combine(Dir, "saved_Images")) Then Directory.Delete(Path.Combine(Dir, "saved_Images"), True)
        Dim first = AddBarcode()
        psl.bcType.SelectedIndex = 4
        psl.Text1.Text = "IA12"
        psl.TrackBar1.Value = 1
        Raise(psl.TrackBar1, "Scroll", EventArgs.Empty)
        psl.TrackBar4.Value = 15
        Raise(psl.TrackBar4, "Scroll", EventArgs.Empty)
        ' A set position, so location is part of what Layout compares after reopening.
        first.Location = New Point(30, 40)
        AddBarcode()
        psl.TrackBar1.Value = 0
        Raise(psl.TrackBar1, "Scroll", EventArgs.Empty)
        psl.TrackBar4.Value = 5
        Raise(psl.TrackBar4, "Scroll", EventArgs.Empty)
        psl.Text1.Text = "AB'12'C"
        psl.Button9.PerformClick()
        Raise(psl.PictureBox2, "Click", EventArgs.Empty)
        ChoosePath(HalfRed(Path.Combine(Dir, "half.bmp")))
        psl.Button14.PerformClick()
        Dim before = Layout()
        ChoosePath(file)
        psl.SaveToolStripMenuItem1.PerformClick()
        Check(psl.LabelLayout.Controls.Count = 0, "layout cleared")
        Dim image As String = Path.Combine(Dir, "saved_Images", "pc3.jpg")
        ' The picture is expected as pc3.jpg in a folder named after the project file plus
        ' "_Images"; no .tmp file may remain there, so the write has finished.
        WaitFor(Function() IO.File.Exists(image) AndAlso Directory.GetFiles(Path.GetDirectoryName(image), "*.tmp").Length = 0, "the saved picture")
        ChoosePath(file)
        psl.LoadProject.PerformClick()
        ' Sorted by name; the check expects the first barcode, text IA12, at index 0.
        Dim barcodes = psl.LabelLayout.Controls.OfType(Of PictureBox).Where(Function(c) c.Name.StartsWith("pb")).OrderBy(Function(c) c.Name).ToList()
        Check(Layout() = before, "read back as saved: " & Layout() & " <> " & before)
        Check(LabelTests.Read(barcodes(0).BackgroundImage) = "CODE-39:IA12" AndAlso LabelTests.Read(barcodes(1).BackgroundImage) = "CODE-39:AB12C", "each barcode with its own text")
        Check(Pixel(psl.LabelLayout.Controls.OfType(Of PictureBox).Single(Function(c) c.Name = "pc3").Image, 5, 5) = Color.Red.ToArgb(), "the saved picture")
        ChoosePath(Nothing)
        psl.LoadProject.PerformClick()
        Check(Layout() = before, "a cancelled Open keeps the layout")
        psl.NewToolStripMenuItem.PerformClick()
        Check(psl.LabelLayout.Controls.Count = 0, "new")
        psl.ExitToolStripMenuItem.PerformClick()
        WaitFor(Function() Not psl.Visible, "PSL closed")
    End Sub

    Shared Sub PrintToPdfPrinter()
        AddBarcode()
        ' Files already in the folder are recorded so that only a file the print adds counts as
        ' its output.
        Dim pdfs As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Directory.CreateDirectory(pdfs)
        Dim old = Directory.GetFiles(pdfs)
        Dim printers As String = ""
        OnDialog(Sub(f)
                     ' The dialog's first ComboBox lists the printers; they are kept for the
                     ' message before "PDF" is chosen and OK clicked.
                     printers = String.Join(",", Find(Of ComboBox)(f, Function(c) True).Items.Cast(Of Object))
                     Find(Of ComboBox)(f, Function(c) True).SelectedItem = "PDF"
                     Click(f, "OK")
                 End Sub)
        psl.PrintToolStripMenuItem.PerformClick()
        Check(printers.Split(","c).Contains("PDF"), "printers: " & printers)
        Dim pdf As String = ""
        WaitFor(Function()
                    pdf = Directory.GetFiles(pdfs).Except(old).FirstOrDefault()
                    Return pdf IsNot Nothing
                End Function, "the PDF", 60)
        Pump(2000)
        Dim png As String = Path.Combine(Dir, "page")
        ' Renders the page at 300 DPI into page.png; -singlefile leaves the page number out of the
        ' name.
        Process.Start("pdftoppm", "-r 300 -png -singlefile """ & pdf & """ """ & png & """").WaitForExit()
        Check(LabelTests.Read(Image.FromFile(png & ".png")) = "CODE-128:IA123-56T711", "the layout on the page")
        Using info = Process.Start(New ProcessStartInfo("pdfinfo", """" & pdf & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim page As String = info.StandardOutput.ReadToEnd()
            ' 4 x 6 inches at 72 points per inch is 288 x 432 points.
            Check(page.Contains(" 288 x 432 pts"), "a page of the label's 4 x 6 inches: " & page)
        End Using
        psl.NewToolStripMenuItem.PerformClick()
        Pump()
        ' xwininfo lists the X windows under the layout's handle, so New must leave none behind,
        ' not only an empty Controls collection.
        Using x = Process.Start(New ProcessStartInfo("xwininfo", "-children -id " & psl.LabelLayout.Handle.ToString()) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim windows As String = x.StandardOutput.ReadToEnd()
            Check(windows.Contains(" 0 children"), "New after a print leaves no item's window on the layout: " & windows)
        End Using
    End Sub

    ''' <summary>Each item's name, place, size, text and settings.</summary>
    Shared Function Layout() As String
        ' Each control gives one string of name, bounds, text, the Tag for barcodes and
        ' AccessibleDescription; sorting makes the result independent of control order, so two
        ' layouts compare as strings.
        Return String.Join("|", psl.LabelLayout.Controls.Cast(Of Control).Select(Function(c) c.Name & c.Bounds.ToString() & c.Text & If(c.Name.StartsWith("pb"), c.Tag, "") & c.AccessibleDescription).OrderBy(Function(t) t))
    End Function

    Shared Function AddBarcode() As PictureBox
        Raise(psl.PictureBox1, "Click", EventArgs.Empty)
        ' Relies on the new barcode being first in LabelLayout.Controls.
        Return CType(psl.LabelLayout.Controls(0), PictureBox)
    End Function

    Shared Sub PickColor(button As Button, c As Color)
        ' Set before the click so the dialog's OK hands this colour to the button's handler.
        psl.ColorDialog1.Color = c
        OnDialog(Sub(f)
                     Click(f, "OK")
                     f.Tag = Nothing ' the dialog shows the same window next time
                 End Sub)
        button.PerformClick()
    End Sub

    Shared Sub Drag(down As Action(Of Object, MouseEventArgs), move As Action(Of Object, MouseEventArgs), c As Control)
        Dim was As Point = c.Location
        down(c, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        ' Pressed at (5, 5) and moved to (25, 15), the control should move by the same 20 x 10.
        move(c, New MouseEventArgs(MouseButtons.Left, 0, 25, 15, 0))
        Check(c.Location = was + New Size(20, 10), "dragged")
    End Sub

    Shared Function HalfRed(file As String) As String
        Using bmp As New Bitmap(40, 20), g = Graphics.FromImage(bmp)
            g.Clear(Color.Blue)
            ' Red on the left 20 x 20, blue on the right, so a turn or mirror shows at pixel (5,
            ' 5).
            g.FillRectangle(Brushes.Red, 0, 0, 20, 20)
            bmp.Save(file, Imaging.ImageFormat.Bmp)
        End Using
        Return file
    End Function

    Shared Function Pixel(img As Image, x As Integer, y As Integer) As Integer
        Return New Bitmap(img).GetPixel(x, y).ToArgb()
    End Function

    Shared Function Same(a As Image, b As Image) As Boolean
        Dim x As New Bitmap(a), y As New Bitmap(b)
        ' One index walks every pixel: x = i Mod width, y = i \ width, so at width 220, i = 221 is
        ' (1, 1).
        Return x.Size = y.Size AndAlso Enumerable.Range(0, x.Width * x.Height).All(Function(i) x.GetPixel(i Mod x.Width, i \ x.Width) = y.GetPixel(i Mod x.Width, i \ x.Width))
    End Function
End Class
