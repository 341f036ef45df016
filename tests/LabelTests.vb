Imports Production_and_Shipping_labels.Biblioteka

''' <summary>Inventory's label job (link, dialogs, PSL's start) and the barcodes PSL draws.</summary>
Public Class LabelTests
    ''' <summary>
    ''' Title that WaitForPsl counts windows by; Windows anchors it at the end, so it must match
    ''' PSL's title exactly.
    ''' </summary>
    Const PslTitle As String = "PSL Creator Pro (Production & Shipping Labels) 1.0.0.0"

    Public Sub TestNewLabelStartsPslAndRemoveClearsIt()
        Dim main = SelectedItem()
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "labels")).FullName
        Dim file As String = Path.Combine(dir, "IA123-56T711.psl")
        ' Deleted first so the existence check below proves this click created the file.
        IO.File.Delete(file)
        ' The answers are set up before the click; with No, then Yes, the link goes on to make a
        ' new label in the folder chosen next, as the checks below show.
        Reply("No") : Reply("Yes")
        ChoosePath(dir)
        OnDialog(Sub(f) Click(f, "OK")) ' the file name offered is the item's name
        ClickLink(main.LinkLabel10)
        Check(IO.File.Exists(file), "new label file")
        Check(CStr(Sql("select LabelPath from ItemMaster")(0)(0)) = file, "label path on the item")
        WaitForPsl(file)
        Reply("Yes") : Reply("OK")
        ClickLink(main.LinkLabel11)
        Check(CStr(Sql("select LabelPath from ItemMaster")(0)(0)) = "" AndAlso main.LabelPath = "", "reference removed")
        ' A hand-written label file; the second No, Yes round must leave it byte for byte as
        ' written and still record its path on the item.
        Dim label As String = "[Layout]" & vbCrLf & "0" & vbCrLf & Format(4, "0.000") & vbCrLf & Format(6, "0.000") & vbCrLf
        IO.File.WriteAllText(file, label)
        Reply("No") : Reply("Yes")
        ChoosePath(dir)
        OnDialog(Sub(f) Click(f, "OK"))
        ClickLink(main.LinkLabel10)
        Check(IO.File.ReadAllText(file) = label AndAlso CStr(Sql("select LabelPath from ItemMaster")(0)(0)) = file, "a label file of that name is kept and chosen")
        WaitForPsl(file)
    End Sub

    Public Sub TestChosenLabelFileStartsPslEachTime()
        Dim main = StartInventory()
        Reply("OK")
        ClickLink(main.LinkLabel10)
        Check(Messages.Last().EndsWith("Nothing selected"), "no item")
        SelectedItem()
        Dim file As String = Path.Combine(Path.GetTempPath(), "chosen.psl")
        IO.File.WriteAllText(file, "")
        ' A single Yes leads to choosing an existing file, so ChoosePath gets the file itself, not
        ' a folder.
        Reply("Yes") : ChoosePath(file)
        ClickLink(main.LinkLabel10)
        Check(CStr(Sql("select LabelPath from ItemMaster")(0)(0)) = file, "chosen label on the item")
        WaitForPsl(file)
        ClickLink(main.LinkLabel10)
        WaitForPsl(file)
        ' Two messages in all: the "Nothing selected" notice and the one Yes question; the
        ' repeated click adds none.
        Check(Messages.Count = 2, "no question once the item has a label")
    End Sub

    Public Sub TestPslStartedAloneEnds()
        Using p = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Folder, "Production and Shipping labels.exe") & """") With {.UseShellExecute = False})
            Check(p.WaitForExit(30000), "PSL ended")
        End Using
    End Sub

    Public Sub TestBarcodesReadBackBarByBar()
        ' Each tuple is type, text, the symbology zbarimg should report, the bar count along the
        ' top row and the width in pixels; the height is 60 in every case.
        For Each c In {Tuple.Create(bc_Tip.CODE128, "IA123-56T711", "CODE-128", 46, 300), Tuple.Create(bc_Tip.CODE128, "12345678", "CODE-128", 22, 300),
                       Tuple.Create(bc_Tip.CODE128A, "AB" & vbTab & "C-12", "CODE-128", 31, 300), Tuple.Create(bc_Tip.CODE128B, "Ab-z9", "CODE-128", 25, 300),
                       Tuple.Create(bc_Tip.CODE128C, "123456", "CODE-128", 19, 300), Tuple.Create(bc_Tip.CODE39, "AB-12", "CODE-39", 35, 300),
                       Tuple.Create(bc_Tip.CODE39, "HP22-ZN-0042", "CODE-39", 70, 220)} ' narrower wide bars at PSL's default width
            Dim img = New Barcode().Encode(c.Item1, c.Item2, Color.Black, Color.White, c.Item5, 60)
            Check(Read(img) = c.Item3 & ":" & c.Item2 AndAlso Bars(img) = c.Item4, c.Item1.ToString() & " " & c.Item2 & ": " & Read(img) & ", bars " & Bars(img))
        Next
    End Sub

    Public Sub TestUnencodableTextRaises()
        ' Lower case for set A and Code 39, a non-ASCII letter for set B, and for set C a letter
        ' and an odd digit count, since set C encodes digits in pairs.
        For Each c In {Tuple.Create(bc_Tip.CODE128A, "ab"), Tuple.Create(bc_Tip.CODE128B, "é"), Tuple.Create(bc_Tip.CODE128C, "12A4"),
                       Tuple.Create(bc_Tip.CODE128C, "123"), Tuple.Create(bc_Tip.CODE39, "ab"), Tuple.Create(bc_Tip.CODE39, New String("A"c, 30))}
            Dim raised As Boolean = False
            Try
                Call New Barcode().Encode(c.Item1, c.Item2, Color.Black, Color.White, 300, 60)
            Catch ex As ArgumentException
                raised = True
            End Try
            Check(raised, c.Item1.ToString() & " " & c.Item2 & " raises") ' the last one does not fit in the width
        Next
    End Sub

    Private Function SelectedItem() As Inventory_Control_2017.frmMain
        ' Adds the item only when the table is empty, so each Sql(...)(0)(0) in these tests reads
        ' this one item.
        If Sql("select RID from ItemMaster").Count = 0 Then Sql("insert into ItemMaster (OwnerID,ItemID,Item) values (1,'1001','IA123-56T711')")
        Dim main = StartInventory()
        main.TextBox1.Text = "IA"
        main.Button1.PerformClick()
        main.ListBox1.SelectedIndex = 0
        Return main
    End Function

    Private Shared Sub ClickLink(link As LinkLabel)
        ' Keeps the click off a minute's end, since the link starts PSL with an identifier tied to
        ' the minute.
        SameMinute()
        Raise(link, "LinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
    End Sub

    ''' <summary>Waits for the PSL process started with the file, showing its window and no error box; then ends it.</summary>
    Private Shared Sub WaitForPsl(file As String)
        ' Declared outside the lambda so the ids from the last poll remain for the checks after
        ' the wait.
        Dim pids As New List(Of Integer)
        WaitFor(Function()
                    ' Index 6 of "/proc/1234/cmdline" is the entry's first character, so only
                    ' numbered process folders stay. cmdline ends each argument with NUL, so the
                    ' tests match an argument ending in "Shipping labels.exe" and one ending in
                    ' "^.^" plus the file; Split("/") gives "", "proc", "1234", "cmdline", so
                    ' element 2 is the id.
                    pids = Directory.GetDirectories("/proc").Select(Function(d) d & "/cmdline").Where(Function(c) Char.IsDigit(c(6)) AndAlso IO.File.Exists(c)).
                        Where(Function(c) IO.File.ReadAllText(c).Contains("Shipping labels.exe" & vbNullChar) AndAlso IO.File.ReadAllText(c).Contains("^.^" & file & vbNullChar)).
                        Select(Function(c) CInt(c.Split("/"c)(2))).ToList()
                    Return pids.Count = 1 AndAlso Windows(PslTitle) = 1
                End Function, "the PSL window", 30)
        ' A further 1.5 seconds, so an error box or an exit soon after the window appears fails
        ' the next check.
        Pump(1500)
        Check(Windows(PslTitle) = 1 AndAlso Not Process.GetProcessById(pids(0)).HasExited, "PSL stays open without an error box")
        Process.GetProcessById(pids(0)).Kill()
        WaitFor(Function() Windows(PslTitle) = 0, "PSL ended")
    End Sub

    ''' <summary>PSL checks the identifier against the minute it starts in: keeps a start off a minute's end.</summary>
    Friend Shared Sub SameMinute()
        ' At second 55 it sleeps 61 - 55 = 6 seconds and wakes at second 1 of the next minute; at
        ' second 50 or earlier it goes on at once.
        If Now.Second > 50 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
    End Sub

    Friend Shared Function Windows(title As String) As Integer
        ' Parentheses are escaped to match literally and "$" requires the title to end there.
        Return ShownWindows(title.Replace("(", "\(").Replace(")", "\)") & "$").Length
    End Function

    ''' <summary>What a standard reader (zbarimg) reads from the picture: "SYMBOLOGY:text".</summary>
    Friend Shared Function Read(img As Image) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "barcode.png")
        Dim framed As New Bitmap(img.Width + 2, img.Height + 2) ' as a selected box shows it
        Using g = Graphics.FromImage(framed)
            g.DrawImage(img, 1, 1, img.Width, img.Height)
            ' A rectangle from 0, 0 with width img.Width + 1 reaches the last column and row, so
            ' the one-pixel frame lies on all four edges.
            g.DrawRectangle(Pens.Black, 0, 0, img.Width + 1, img.Height + 1)
        End Using
        framed.Save(file, Imaging.ImageFormat.Png)
        Using p = Process.Start(New ProcessStartInfo("zbarimg", "-q """ & file & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return p.StandardOutput.ReadToEnd().TrimEnd()
        End Using
    End Function

    ''' <summary>The bars across the first row of the picture.</summary>
    Friend Shared Function Bars(img As Image) As Integer
        Dim bmp As New Bitmap(img), n As Integer = 0, dark As Boolean = False
        For x As Integer = 0 To bmp.Width - 1
            ' Only a light-to-dark change counts, so a wide bar counts once; a row light, dark,
            ' dark, light, dark gives 2.
            If bmp.GetPixel(x, 0).GetBrightness() < 0.5 AndAlso Not dark Then n += 1
            dark = bmp.GetPixel(x, 0).GetBrightness() < 0.5
        Next
        Return n
    End Function
End Class
