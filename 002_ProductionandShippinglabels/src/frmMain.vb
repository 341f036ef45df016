' Lays out and prints a label page whose barcodes, images and text labels are movable child
' controls of LabelLayout. Objects made here are named with a pb, pc or lb prefix plus a shared
' running number, are kept in their own type list and in GlobalListOfObjects, and become the
' current object that the editor controls act on once clicked. Barcodes are rendered by bbc
' through CreateLabel from the editor fields, and their settings are kept in AccessibleDescription
' so selection and loading can restore them. Projects go to a line-based text file with a sibling
' _Images folder, LoadFromFile reads them back, and printing captures LabelLayout to a bitmap on a
' page of the label's size. The form stays open only when started with a command line that passes
' the check in frmMain_Load and names a project to load.
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Printing

Public Class frmMain
    ''' <summary>
    ''' Set by Activated. Until then CreateLabel returns at once, so nothing is rendered while the
    ''' form is still starting up.
    ''' </summary>
    Private FormIsLoaded As Boolean = False
    ''' <summary>
    ''' One encoder shared by every barcode. CreateLabel sets its text, alignment and human-readable
    ''' flag right before each Encode, and the rotation handlers set its flip.
    ''' </summary>
    Dim bbc As New Biblioteka.Barcode


    ''' <summary>
    ''' Symbology for the next render, picked from bcType's index 0 to 4 by
    ''' bcType_SelectedIndexChanged or by LoadFromFile.
    ''' </summary>
    Dim Type As Biblioteka.bc_Tip = Biblioteka.bc_Tip.CODE128

    ''' <summary>
    ''' Quarter turns of the current barcode, 0 to 3. AutoSize_ and ShowBarcodeSize swap the box
    ''' sides when it is 1 or 3.
    ''' </summary>
    Dim RotatePosition As Integer = 0

    ''' <summary>
    ''' Barcode size in pixels, derived in CreateLabel from bcWidth and bcHeight. Because these are
    ''' Integer, the converted value is rounded: 2.292 in at 96 DPI gives 220.03, stored as 220.
    ''' </summary>
    Dim W As Integer = 0
    Dim H As Integer = 0

    ''' <summary>
    ''' Graphics made from the form during construction only so the DPI can be read into x and y.
    ''' frmMain_Load disposes it, and the two numbers already read stay valid.
    ''' </summary>
    Dim myGraphics As Graphics = Me.CreateGraphics
    Dim x As Single = myGraphics.DpiX
    Dim y As Single = myGraphics.DpiY

    ''' <summary>
    ''' 1 when sizes are shown in inches and 25.4 for millimetres, so x / To_mm_coeficient is pixels
    ''' per displayed unit. For example, 96 / 25.4 is about 3.78 px per mm.
    ''' </summary>
    Dim To_mm_coeficient As Decimal = 1.0
    Dim LabelWinPixels As Decimal = 0
    Dim LabelHinPixels As Decimal = 0


    ''' <summary>
    ''' Pointer position inside the control when the button went down. The drag handlers of all
    ''' three object kinds share it.
    ''' </summary>
    Dim MD As Point

    Dim ListOfBarcodes As New List(Of PictureBox)
    Dim currentBarcode As PictureBox = Nothing

    Dim ListOfPictures As New List(Of PictureBox)
    Dim currentPicture As PictureBox = Nothing

    Dim ListOfLabela As New List(Of Label)
    Dim currentLab As Label = Nothing

    ''' <summary>
    ''' Every placed object in creation order. Saving and the print-time z-order changes walk this
    ''' list, so an object missing from it is neither saved nor reordered.
    ''' </summary>
    Dim GlobalListOfObjects As New List(Of Object)
    ''' <summary>
    ''' Running number appended to the pb, pc and lb names, so names stay unique across kinds.
    ''' LoadFromFile raises it past the largest loaded number, and CleanAll resets it to 0.
    ''' </summary>
    Dim GlobalNextID As Integer = 0

    ''' <summary>
    ''' While True, CreateLabel does nothing. It is set while the editors are filled from a stored
    ''' barcode, so their change handlers don't render with half-restored settings.
    ''' </summary>
    Dim PauzaKreiranja As Boolean = False

    ''' <summary>
    ''' While True, which is during LoadFromFile, CreateLabel keeps the barcode's
    ''' AccessibleDescription as loaded instead of rebuilding it from the editors.
    ''' </summary>
    Dim OverWriteDescription As Boolean = False

    ''' <summary>
    ''' Project path taken from the command line in frmMain_Load and opened by
    ''' StartUpLoadProjectDelay_Tick.
    ''' </summary>
    Dim PSL_File2open As String = ""
    ''' <summary>
    ''' Snapshot of LabelLayout that the PrintPage handler draws. It is created and disposed within
    ''' a single print.
    ''' </summary>
    Dim BMP As Bitmap
    ''' <summary>
    ''' Marks the form ready for CreateLabel. It also fires on every later reactivation, which only
    ''' sets the same value again.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        FormIsLoaded = True
    End Sub
    ''' <summary>
    ''' Reads the input in 7-character groups and turns characters 2 to 4 of each group into one
    ''' character: that number divided by 3 and passed to Chr. For example, the digits 195 give 195
    ''' / 3 = 65.
    ''' </summary>
    Function normalantx(ByVal kodirano As String) As String
        Dim normalno As String = String.Empty

        Try
            For i = 1 To Len(kodirano) Step 7
                Dim deso As String = Mid(kodirano, i + 1, 3)
                normalno += Chr(CInt(deso) / 3)
            Next
        Catch ex As Exception
            ' A group that isn't numeric lands here, so the whole result becomes empty and then
            ' fails the comparison in frmMain_Load.
            normalno = String.Empty
        End Try

        Return normalno
    End Function
    ''' <summary>
    ''' Sizes the layout to 4 × 6 inches at the screen DPI, fills the size fields and default
    ''' selections, and then checks the command line. The form stays open only if the command line
    ''' has two parts split by ^.^, where the first decodes to the current time in the pattern shown
    ''' and the second names a project. Any other command line closes it.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " " & Me.ProductVersion
        ' x and y were already read from this Graphics by the field initializers, so it is no
        ' longer needed.
        myGraphics.Dispose()
        Me.Top = 10
        Me.Left = 10
        ' 4 × 6 inches in pixels, for example 384 × 576 at 96 DPI.
        LabelLayout.Width = CType(4 * x, Integer)
        LabelLayout.Height = CType(6 * y, Integer)

        LabelWinPixels = 4 * x
        LabelHinPixels = 6 * y

        displayLayout()
        currentBarcode = Nothing
        ComboBox1.SelectedIndex = 0
        bcType.SelectedIndex = 0

        ' Command is the text after the program name. Without the ^.^ separator the form closes.
        If (InStr(Command.Trim(), "^.^") > 0) Then
            Try
                Dim KOMANDA() As String = Split(Command.Trim(), "^.^")

                Dim ValidationID As String = Trim(KOMANDA(0))
                ' The decoded first part must match the current time, formatted with this pattern
                ' at the moment of the check. Otherwise the form closes before it shows.
                If (normalantx(ValidationID) <> Format(Now, "ddhhYYYYmm")) Then Me.Close() : Exit Sub

                Dim to_load As String = Trim(KOMANDA(1))
                PSL_File2open = to_load

                ' Loading waits for the timer because CreateLabel renders nothing until Activated
                ' has set FormIsLoaded, and Activated follows Load.
                StartUpLoadProjectDelay.Enabled = True

            Catch ex As Exception
                ' A missing second part, which is an index out of range, or any other failure also
                ' closes the form.
                Me.Close()
            End Try
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the four size fields from pixels into the chosen unit, where index 1 is mm and
    ''' anything else is inches. The barcode fields are reset to the default 220 × 60 px box, for
    ''' example 2.292 × 0.625 in or 58.208 × 15.875 mm at 96 DPI, replacing whatever was typed
    ''' there.
    ''' </summary>
    Private Sub displayLayout()
        If ComboBox1.SelectedIndex = 1 Then
            To_mm_coeficient = 25.4
        Else
            To_mm_coeficient = 1
        End If
        gbW.Text = Format(LabelLayout.Width / (x / To_mm_coeficient), "0.000")
        gbH.Text = Format(LabelLayout.Height / (y / To_mm_coeficient), "0.000")
        bcWidth.Text = Format(220 / (x / To_mm_coeficient), "0.000")
        bcHeight.Text = Format(60 / (y / To_mm_coeficient), "0.000")
    End Sub

    Private Sub StartUpLoadProjectDelay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartUpLoadProjectDelay.Tick
        ' Disabled first so the project is loaded only once. CleanAll then empties the layout
        ' before the file is read.
        StartUpLoadProjectDelay.Enabled = False
        Try
            CleanAll()
            LoadFromFile(PSL_File2open)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a new barcode at the layout's top-left corner. It is made current before CreateLabel,
    ''' so the encoder renders into it with the editors' present settings and writes its
    ''' AccessibleDescription, which is empty until then. If CreateLabel exits early, before
    ''' Activated or while paused, the box stays blank and unsized.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        RemoveBordersFromBarcodes()

        Dim tempPB As New PictureBox
        ' Takes the next number and then advances it, so the next object of any kind gets a
        ' different name, for example pb0 and then pc1.
        Dim ID As Integer = GlobalNextID : GlobalNextID += 1
        tempPB.Name = "pb" & ID

        tempPB.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        tempPB.BackColor = Color.Transparent
        tempPB.AccessibleDescription = ""
        currentBarcode = tempPB

        CreateLabel()

        tempPB.Left = 0
        tempPB.Top = 0

        AddHandler tempPB.MouseDown, AddressOf PBs_MouseDown
        AddHandler tempPB.MouseMove, AddressOf PBs_MouseMove
        AddHandler tempPB.MouseClick, AddressOf PBs_MouseClick


        ' Setting Parent puts the box into LabelLayout.Controls, where the border and cleanup
        ' routines find it by its name prefix.
        tempPB.Parent = Me.LabelLayout
        tempPB.BringToFront()

        ListOfBarcodes.Add(tempPB)
        GlobalListOfObjects.Add(tempPB)
    End Sub

  
    ''' <summary>
    ''' Selects a barcode and copies its stored settings back into the editors, so later edits
    ''' re-render this barcode. A right click then adds a quarter turn.
    ''' </summary>
    Sub PBs_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        RemoveBordersFromBarcodes()
        currentBarcode = CType(sender, PictureBox)
        currentBarcode.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        ' Stops Text1's and bcType's change handlers from re-rendering while the controls are filled in.
        PauzaKreiranja = True
        ' Tag holds the text as typed, apostrophes included, so CreateLabel can split it again.
        Text1.Text = CStr(sender.tag)
        Try
            ' Field order is human-readable flag, bcType index, mirror flag, rotation 0 to 3,
            ' Button8 colour, Button7 colour, as CreateLabel writes it.
            Dim dijelovi() As String = Split(currentBarcode.AccessibleDescription, "^|^")

            humRead.Checked = dijelovi(0)
            ' bcType's change handler still runs and sets Type. Only its CreateLabel call is
            ' blocked by the pause.
            bcType.SelectedIndex = dijelovi(1)
            CheckBox1.Checked = dijelovi(2)
            TrackBar1.Value = dijelovi(3)
            Button8.BackColor = System.Drawing.ColorTranslator.FromHtml(dijelovi(4))
            Button7.BackColor = System.Drawing.ColorTranslator.FromHtml(dijelovi(5))
            ' Its rotation and mirror (PauzaKreiranja keeps this from rendering), then its size.
            TrackBar1_Scroll(0, Nothing)
            ShowBarcodeSize(currentBarcode.Width, currentBarcode.Height)

        Catch ex As Exception

        End Try

        ' Sits outside the Try, so a description that fails to split or parse never leaves
        ' rendering paused.
        PauzaKreiranja = False

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Cycles 0, 1, 2, 3 and back to 0. TrackBar1_Scroll has just set RotatePosition to
            ' this barcode's rotation, so a barcode at 3 goes back to 0.
            RotatePosition += 1
            If RotatePosition > 3 Then RotatePosition = 0
            TrackBar1.Value = RotatePosition
            Dim t As Integer = TrackBar1.Value
            If CheckBox1.Checked = True Then t += 4
            ' Same turn-and-mirror mapping as in TrackBar1_Scroll.
            If t = 7 Then t = 5 Else If t = 5 Then t = 7
            bbc.FlipirajSve = CType(t, RotateFlipType)
            CreateLabel()
        End If

    End Sub
    ''' <summary>
    ''' Remembers where inside the box the drag started.
    ''' </summary>
    Sub PBs_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        MD = e.Location

    End Sub
    ''' <summary>
    ''' Moves the box by how far the pointer moved from the grab point. Since the box follows the
    ''' pointer, e.Location comes back to MD after each move. For example, grabbed at (10,5) and
    ''' seen at (14,5), the box moves 4 px right.
    ''' </summary>
    Sub PBs_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim moved As PictureBox = CType(sender, PictureBox)
            moved.Left += (e.Location.X - MD.X)
            moved.Top += (e.Location.Y - MD.Y)
        End If
    End Sub

    ''' <summary>
    ''' Clears the selection frame of every barcode on the layout, found by the pb prefix. Labels
    ''' and pictures keep their frames.
    ''' </summary>
    Private Sub RemoveBordersFromBarcodes()
        For Each c As Object In Me.LabelLayout.Controls
            If c.Name.StartsWith("pb") Then
                c.BorderStyle = Windows.Forms.BorderStyle.None
                c.Refresh()
            End If
        Next
    End Sub

    Private Sub Text1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        ' Renders on each keystroke unless the text is empty or only an apostrophe.
        If (Trim(Text1.Text) <> "") And (Trim(Text1.Text) <> "'") Then CreateLabel()
    End Sub

    ''' <summary>
    ''' Renders the current barcode from the editors in four steps: size fields to pixels, text
    ''' split into encoded and shown parts, bbc.Encode into the box's background image, and the box
    ''' resized to match. It keeps the raw text in Tag and the settings in AccessibleDescription. It
    ''' returns without effect before Activated, while paused, or with no current barcode, and it
    ''' shows errors instead of throwing them.
    ''' </summary>
    Private Sub CreateLabel()
        If Not FormIsLoaded Then Exit Sub
        If PauzaKreiranja Then Exit Sub


        If IsNothing(currentBarcode) Then Exit Sub

        Try
            bbc.UPC_ = "183UC239AGV3H89K02M00NK"
            bbc.Alignment = Biblioteka.AlignmentPositions.bcBOTTOM

            ' Converts the displayed size back to pixels, as inches × DPI or mm × DPI / 25.4. For
            ' example, 58.208 mm at 96 DPI gives 220 px.
            W = CDec(bcWidth.Text) * (x / To_mm_coeficient)
            H = CDec(bcHeight.Text) * (y / To_mm_coeficient)
            bbc.HumanReadable = (humRead.Checked)

            Dim Text4display As String = ""

            Dim Text2Encode As String = ""
            Dim ToDisplay As String = Text1.Text.Trim()

            ' istina flips at each apostrophe. Characters between a pair are encoded but left out
            ' of the human-readable text, and the apostrophes themselves are dropped. For example,
            ' AB'12'C encodes AB12C and shows ABC, and an unclosed apostrophe hides everything
            ' after it.
            Dim istina As Boolean = False
            For i = 1 To ToDisplay.Length
                If Mid(ToDisplay, i, 1) = "'" And istina = False Then
                    istina = True
                ElseIf Mid(ToDisplay, i, 1) = "'" And istina = True Then
                    istina = False
                End If

                If Mid(ToDisplay, i, 1) <> "'" Then
                    If istina = False Then
                        Text4display &= Mid(ToDisplay, i, 1)
                        Text2Encode &= Mid(ToDisplay, i, 1)
                    Else
                        Text2Encode &= Mid(ToDisplay, i, 1)
                    End If

                End If
            Next

            ' The shown text goes to the encoder separately from the data passed to Encode next.
            bbc.ZamijenaZaText = Text4display
            currentBarcode.BackgroundImage = bbc.Encode(Type, Text2Encode, Button8.BackColor, Button7.BackColor, W, H)
            currentBarcode.Tag = ToDisplay
            ' Rebuilt on each render unless a load is restoring the stored one. PBs_MouseClick and
            ' LoadFromFile split it on ^|^ in this same order.
            If Not OverWriteDescription Then currentBarcode.AccessibleDescription = humRead.Checked & "^|^" & bcType.SelectedIndex & "^|^" & CheckBox1.Checked & "^|^" & TrackBar1.Value & "^|^" & System.Drawing.ColorTranslator.ToHtml(Button8.BackColor) & "^|^" & System.Drawing.ColorTranslator.ToHtml(Button7.BackColor)

            ' Must follow the render, because W and H were just computed and RotatePosition
            ' decides which of them is the box width.
            AutoSize_()


        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Scroll fires only for user moves, not when code sets Value, so restoring a barcode's
    ''' rotation calls this handler directly.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        RotatePosition = TrackBar1.Value
        Dim t As Integer = TrackBar1.Value
        If CheckBox1.Checked = True Then t += 4
        ' Maps the turn count and mirror flag to a RotateFlipType value. Mirrored values are 4
        ' plus the turns, with 5 and 7 swapped. For example, one turn mirrored gives 5, sent as 7
        ' (Rotate270FlipX), and three turns mirrored gives 7, sent as 5 (Rotate90FlipX).
        If t = 7 Then t = 5 Else If t = 5 Then t = 7
        bbc.FlipirajSve = CType(t, RotateFlipType)
        CreateLabel()
    End Sub

    ''' <summary>
    ''' Sizes the box to the rendered barcode and swaps width and height for one or three quarter
    ''' turns. For example, 220 × 60 px at rotation 1 makes a 60 × 220 box.
    ''' </summary>
    Private Sub AutoSize_()
        Select Case RotatePosition
            Case 1
                currentBarcode.Height = W
                currentBarcode.Width = H
            Case 3
                currentBarcode.Height = W
                currentBarcode.Width = H

            Case Else
                currentBarcode.Width = W
                currentBarcode.Height = H
        End Select
    End Sub

    ''' <summary>
    ''' Puts a barcode box's size into bcWidth and bcHeight in the chosen unit. AutoSize_ swapped the
    ''' box's sides for odd quarter turns, so RotatePosition must already be the barcode's own.
    ''' </summary>
    Private Sub ShowBarcodeSize(ByVal boxWidth As Integer, ByVal boxHeight As Integer)
        ' For example, rotation 1 and a 60 × 220 px box at 96 DPI in inches give width 220 / 96 =
        ' 2.292 and height 60 / 96 = 0.625.
        bcWidth.Text = Format(If(RotatePosition Mod 2 = 1, boxHeight, boxWidth) / (x / To_mm_coeficient), "0.000")
        bcHeight.Text = Format(If(RotatePosition Mod 2 = 1, boxWidth, boxHeight) / (y / To_mm_coeficient), "0.000")
    End Sub

    ''' <summary>
    ''' Applies the typed page size to LabelLayout. For mm it relies on displayLayout having set
    ''' To_mm_coeficient to 25.4: 100 mm at 96 DPI gives 377.95, rounded to 378 px.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If ComboBox1.SelectedIndex = 0 Then
            LabelLayout.Width = CType(CDec(gbW.Text) * (x), Integer)
            LabelLayout.Height = CType(CDec(gbH.Text) * (y), Integer)

        Else
            LabelLayout.Width = CType(CDec(gbW.Text) * (x / To_mm_coeficient), Integer)
            LabelLayout.Height = CType(CDec(gbH.Text) * (y / To_mm_coeficient), Integer)
        End If
    End Sub

   
    ''' <summary>
    ''' Bound to Click, not CheckedChanged, so code that sets Checked while restoring a barcode
    ''' triggers no render and no rotation change.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        RotatePosition = TrackBar1.Value
        Dim t As Integer = TrackBar1.Value
        If CheckBox1.Checked = True Then t += 4
        If t = 7 Then t = 5 Else If t = 5 Then t = 7
        bbc.FlipirajSve = CType(t, RotateFlipType)
        CreateLabel()
    End Sub
   
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Switching units rewrites the page and barcode size fields. The barcode fields go back to
        ' the 220 × 60 px default, not to the current barcode's size.
        displayLayout()
    End Sub

    Private Sub bcType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bcType.SelectedIndexChanged
        ' Maps list positions 0 to 4 to symbologies, and any other index keeps the previous Type.
        ' Type is set even while paused, and only the render is skipped.
        Select Case bcType.SelectedIndex
            Case 0
                Me.Type = Biblioteka.bc_Tip.CODE128
            Case 1
                Me.Type = Biblioteka.bc_Tip.CODE128A
            Case 2
                Me.Type = Biblioteka.bc_Tip.CODE128B

            Case 3
                Me.Type = Biblioteka.bc_Tip.CODE128C

            Case 4
                Me.Type = Biblioteka.bc_Tip.CODE39

        End Select
        CreateLabel()
    End Sub

    ''' <summary>
    ''' Adds a 200 × 200 px image box at the top-left showing the built-in default picture. Tag
    ''' records the source, default_pic here or a file path after Button14, and saving writes it
    ''' out.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        RemoveBordersFromImages()

        Dim tempPB As New PictureBox
        Dim ID As Integer = GlobalNextID : GlobalNextID += 1
        tempPB.Name = "pc" & ID

        tempPB.Image = My.Resources.default_pic

        tempPB.SizeMode = PictureBoxSizeMode.Zoom
        currentPicture = tempPB
        tempPB.Height = 200
        tempPB.Width = 200
        tempPB.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        tempPB.BackColor = Color.Transparent
        tempPB.Tag = "default_pic"

        tempPB.Left = 0
        tempPB.Top = 0
        AddHandler tempPB.MouseDown, AddressOf Pic_MouseDown
        AddHandler tempPB.MouseMove, AddressOf Pic_MouseMove
        AddHandler tempPB.MouseClick, AddressOf Pic_MouseClick

        tempPB.Parent = Me.LabelLayout
        tempPB.BringToFront()
        ListOfPictures.Add(tempPB)
        GlobalListOfObjects.Add(tempPB)
    End Sub

    Sub Pic_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        RemoveBordersFromImages()
        currentPicture = CType(sender, PictureBox)
        currentPicture.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        ' A right click turns the selected picture a quarter turn, the same as Button1.
        If e.Button = Windows.Forms.MouseButtons.Right Then RotateImage()
    End Sub
    Private Sub RotateImage()
        Try
            ' Replaces the image with what RotateFlipped returns for a quarter turn. The box keeps
            ' its size, and Zoom refits the turned image inside it.
            currentPicture.Image = RotateFlipped(currentPicture.Image, RotateFlipType.Rotate90FlipNone)
            currentPicture.Refresh()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub
    Sub Pic_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        MD = e.Location
    End Sub

    ''' <summary>
    ''' Same drag scheme as the barcode handlers, sharing MD.
    ''' </summary>
    Sub Pic_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim moved As PictureBox = CType(sender, PictureBox)
            moved.Left += (e.Location.X - MD.X)
            moved.Top += (e.Location.Y - MD.Y)
        End If
    End Sub

    ''' <summary>
    ''' Clears the frames of pictures only, found by the pc prefix.
    ''' </summary>
    Private Sub RemoveBordersFromImages()
        For Each c As Object In Me.LabelLayout.Controls
            If c.Name.StartsWith("pc") Then
                c.BorderStyle = Windows.Forms.BorderStyle.None
                c.Refresh()
            End If
        Next

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If IsNothing(currentPicture) Then Exit Sub
        RotateImage()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If IsNothing(currentPicture) Then Exit Sub
        ' Mirrors the current picture left to right.
        currentPicture.Image = RotateFlipped(currentPicture.Image, RotateFlipType.RotateNoneFlipX)
        currentPicture.Refresh()
    End Sub

    ''' <summary>
    ''' Works as a spring. The offset from the middle value 10 grows or shrinks both sides of the
    ''' current picture by that many pixels, then the slider snaps back to 10. For example, moving
    ''' to 13 adds 3 px and moving to 7 removes 3 px.
    ''' </summary>
    Private Sub TrackBar2_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar2.Scroll
        Try
            Dim count As Double = TrackBar2.Value - 10
            If Not IsNothing(currentPicture) Then
                currentPicture.Height += count
                currentPicture.Width += count
            End If
            TrackBar2.Value = 10
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same spring scheme for barcode height, in display units: the offset / 100 in inches or / 10
    ''' in mm. For example, value 12 adds 0.02 in or 0.2 mm and then re-renders.
    ''' </summary>
    Private Sub TrackBar3_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar3.Scroll
        Try
            Dim count As Double = TrackBar3.Value - 10
            If Not IsNothing(currentBarcode) Then
                If ComboBox1.SelectedIndex = 0 Then
                    bcHeight.Text = CDbl(bcHeight.Text) + (count / 100)
                Else
                    bcHeight.Text = CDbl(bcHeight.Text) + (count / 10)
                End If
                CreateLabel()
            End If
            TrackBar3.Value = 10
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same as TrackBar3_Scroll, but for barcode width.
    ''' </summary>
    Private Sub TrackBar4_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar4.Scroll
        Try
            Dim count As Double = TrackBar4.Value - 10
            If Not IsNothing(currentBarcode) Then
                If ComboBox1.SelectedIndex = 0 Then
                    bcWidth.Text = CDbl(bcWidth.Text) + (count / 100)
                Else
                    bcWidth.Text = CDbl(bcWidth.Text) + (count / 10)
                End If
                CreateLabel()
            End If
            TrackBar4.Value = 10
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub bcWidth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bcWidth.TextChanged
        ' Keeps the width field at 2.2 or more in whichever unit is shown. The reassignment raises
        ' this event once more, and that second pass changes nothing.
        If CType(bcWidth.Text, Double) < 2.2 Then
            bcWidth.Text = CType(2.2, String)
        End If
    End Sub

    Private Sub bcHeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bcHeight.TextChanged
        ' Floor of 0.075 for the height field, by the same scheme as bcWidth_TextChanged.
        If CType(bcHeight.Text, Double) < 0.075 Then
            bcHeight.Text = CType(0.075, String)
        End If
    End Sub

    ''' <summary>
    ''' Bound to Click, so setting Checked in code renders nothing.
    ''' </summary>
    Private Sub humRead_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles humRead.Click
        CreateLabel()
    End Sub

    ''' <summary>
    ''' Deletes the current barcode. It is removed from ListOfBarcodes, disposed (which takes it off
    ''' LabelLayout), then dropped from GlobalListOfObjects by name. Each search stops at its first
    ''' match, since names are unique.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            If Not IsNothing(currentBarcode) Then
                For i = 0 To ListOfBarcodes.Count - 1
                    If ListOfBarcodes(i).Name = currentBarcode.Name Then
                        ListOfBarcodes.RemoveAt(i)
                        currentBarcode.Dispose()
                        Exit For
                    End If
                Next i

                For i = 0 To GlobalListOfObjects.Count - 1
                    If GlobalListOfObjects(i).Name = currentBarcode.Name Then
                        GlobalListOfObjects.RemoveAt(i)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Picture counterpart of Button5_Click.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            If Not IsNothing(currentPicture) Then
                For i = 0 To ListOfPictures.Count - 1
                    If ListOfPictures(i).Name = currentPicture.Name Then
                        ListOfPictures.RemoveAt(i)
                        currentPicture.Dispose()
                        Exit For
                    End If
                Next i

                For i = 0 To GlobalListOfObjects.Count - 1
                    If GlobalListOfObjects(i).Name = currentPicture.Name Then
                        GlobalListOfObjects.RemoveAt(i)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Picks the colour passed second to Encode, which is stored last in the description, and
    ''' re-renders. Cancel leaves it unchanged.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            If ColorDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                Button7.BackColor = ColorDialog1.Color
                CreateLabel()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the colour passed first to Encode, which is stored fifth in the description, and
    ''' re-renders.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Try
            If ColorDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                Button8.BackColor = ColorDialog1.Color
                CreateLabel()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a text label showing cLabelText at the top-left and applies the colour buttons to it
    ''' through Button10_Click. With AutoSize on, its size follows its text rather than the 150 ×
    ''' 150 set above.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try
            RemoveBordersFromLabels()

            Dim tempLab As New Label
            Dim ID As Integer = GlobalNextID : GlobalNextID += 1
            tempLab.Name = "lb" & ID
            currentLab = tempLab
            tempLab.Height = 150
            tempLab.Width = 150
            tempLab.BackColor = Color.Transparent
            tempLab.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            tempLab.Text = cLabelText.Text
            tempLab.AutoSize = True
            tempLab.Left = 0
            tempLab.Top = 0

            AddHandler tempLab.MouseDown, AddressOf Lab_MouseDown
            AddHandler tempLab.MouseMove, AddressOf Lab_MouseMove
            AddHandler tempLab.MouseClick, AddressOf Lab_MouseClick

            tempLab.Parent = Me.LabelLayout
            tempLab.BringToFront()

            ListOfLabela.Add(tempLab)
            GlobalListOfObjects.Add(tempLab)
            Button10_Click(0, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Selects a label and copies its text and colours into the editors, so Button10 and the colour
    ''' buttons act on it.
    ''' </summary>
    Sub Lab_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        RemoveBordersFromLabels()
        currentLab = CType(sender, Label)

        currentLab.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        cLabelText.Text = currentLab.Text
        Button2.BackColor = currentLab.BackColor
        Button11.BackColor = currentLab.ForeColor

        If e.Button = Windows.Forms.MouseButtons.Right Then

        End If
    End Sub

    ''' <summary>
    ''' Clears the frames of labels only, found by the lb prefix.
    ''' </summary>
    Private Sub RemoveBordersFromLabels()
        For Each c As Object In Me.LabelLayout.Controls
            If c.Name.StartsWith("lb") Then
                c.BorderStyle = Windows.Forms.BorderStyle.None
                c.Refresh()
            End If
        Next
    End Sub

    Sub Lab_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        MD = e.Location
    End Sub

    Sub Lab_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim moved As Label = CType(sender, Label)
            moved.Left += (e.Location.X - MD.X)
            moved.Top += (e.Location.Y - MD.Y)
        End If
    End Sub

    ''' <summary>
    ''' Pushes the text and both colour buttons into the current label: Button2 sets its back colour
    ''' and Button11 its text colour.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If currentLab Is Nothing Then Exit Sub
        currentLab.Text = cLabelText.Text
        currentLab.BackColor = Button2.BackColor
        currentLab.ForeColor = Button11.BackColor
        currentLab.Refresh()
    End Sub

    ''' <summary>
    ''' Prints the layout as one bitmap. Selection frames and the layout border are removed first so
    ''' they aren't captured. The z-order is flipped for the capture and restored afterwards, and
    ''' the page is sized to the label.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Try
            RemoveBordersFromImages()
            RemoveBordersFromBarcodes()
            RemoveBordersFromLabels()
            LabelLayout.BorderStyle = Windows.Forms.BorderStyle.None

            ' DrawToBitmap paints child controls in the reverse of their z-order, so the order is
            ' flipped first to make the capture stack them as they appear on screen.
            reverseZ_Index()

            BMP = New Bitmap(LabelLayout.Width, LabelLayout.Height, Imaging.PixelFormat.Format32bppArgb)
            LabelLayout.DrawToBitmap(BMP, New Rectangle(0, 0, LabelLayout.Width, LabelLayout.Height))

            Dim pd As New Drawing.Printing.PrintDocument
            Dim pdialog As New PrintDialog

            AddHandler pd.PrintPage, Sub(ByVal s As Object, ByVal args As Drawing.Printing.PrintPageEventArgs)
                                         ' Draws the captured bitmap at the page origin as the
                                         ' only page.
                                         args.Graphics.DrawImage(BMP, 0, 0)
                                         args.HasMorePages = False
                                     End Sub

            If (pdialog.ShowDialog() <> Windows.Forms.DialogResult.Cancel) Then
                pd.PrinterSettings.PrinterName = pdialog.PrinterSettings.PrinterName
                Dim printRectX As Decimal = 0.0
                Dim printRectY As Decimal = 0.0

                If ComboBox1.SelectedIndex = 0 Then
                    ' PaperSize takes hundredths of an inch: 4 in gives 400, and 101.6 mm × 100 /
                    ' 25.4 also gives 400.
                    printRectX = CDec(gbW.Text) * 100
                    printRectY = CDec(gbH.Text) * 100

                Else
                    printRectX = CDec(gbW.Text) * (100 / CSng(To_mm_coeficient))
                    printRectY = CDec(gbH.Text) * (100 / To_mm_coeficient)
                End If

                Dim customPaperSize As New PaperSize("Custom", Convert.ToInt32(printRectX), Convert.ToInt32(printRectY))
                customPaperSize.PaperName = PaperKind.Custom

                pd.DefaultPageSettings.PaperSize = customPaperSize
                pd.PrinterSettings.Copies = pdialog.PrinterSettings.Copies

                pd.Print()
            End If
            pd.Dispose() : BMP.Dispose()
            ' Brings the objects forward again in creation order, so the last created is on top
            ' once more.
            returnZ_Index()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' Sits outside the Try, so the layout frame comes back even after a failure.
        LabelLayout.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub
    ''' <summary>
    ''' Sends each object to the back in creation order, leaving the first created in front and the
    ''' last created at the back.
    ''' </summary>
    Private Sub reverseZ_Index()
        For i = 0 To GlobalListOfObjects.Count - 1
            Dim temp = GlobalListOfObjects(i)
            temp.SendToBack()

        Next
    End Sub
    ''' <summary>
    ''' Ends with the last created object in front.
    ''' </summary>
    Private Sub returnZ_Index()
        For i = 0 To GlobalListOfObjects.Count - 1
            Dim temp = GlobalListOfObjects(i)
            temp.BringToFront()
        Next
    End Sub

    ''' <summary>
    ''' Chooses the current label's back colour and applies it at once.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            If ColorDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                Button2.BackColor = ColorDialog1.Color
                Button10_Click(0, Nothing)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the current label's text colour and applies it at once.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Try
            If ColorDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                Button11.BackColor = ColorDialog1.Color
                Button10_Click(0, Nothing)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the current label's font. Cancel leaves it unchanged.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Try
            If currentLab Is Nothing Then Exit Sub
            If FontDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel Then currentLab.Font = FontDialog1.Font
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the current label from both lists by reference and disposes it.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Try
            If IsNothing(currentLab) Then Exit Sub
            ListOfLabela.Remove(currentLab)
            GlobalListOfObjects.Remove(currentLab)
            currentLab.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Loads an image file into the current picture. Tag keeps the path, which saving writes as the
    ''' picture's text line.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Try
            If (currentPicture Is Nothing) Then Exit Sub
            If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                Dim s As String = OpenFileDialog1.FileName
                currentPicture.Image = Image.FromFile(s)
                currentPicture.Tag = s
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Image folder of the last save, used by UnlockFilesDelay_Tick after the save handler has
    ''' returned.
    ''' </summary>
    Dim FullPathIME As String = ""
    ''' <summary>
    ''' Writes the project as plain lines: [Layout], the unit index, and the width and height text.
    ''' Then, for each object in creation order, it writes a [name] line, the text or Tag, the font,
    ''' barcode description or image path, then top, left, height, width, and back and fore colours
    ''' in HTML form. Pictures are saved as name.tmp in &lt;name&gt;_Images beside the file.
    ''' </summary>
    Private Sub SaveToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem1.Click
        Try
            If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                Dim fn As String = SaveFileDialog1.FileName
                Dim FileName As String = System.IO.Path.GetFileNameWithoutExtension(SaveFileDialog1.FileName)
                Dim inDirectory As String = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName)

                ' An existing folder keeps its files except leftover .tmp files from an earlier
                ' save, which are deleted. A failure to delete them is ignored.
                If (System.IO.Directory.Exists(inDirectory & "\" & FileName & "_Images\") = False) Then
                    System.IO.Directory.CreateDirectory(inDirectory & "\" & FileName & "_Images\")
                Else
                    Try
                        Kill(inDirectory & "\" & FileName & "_Images\*.tmp")
                    Catch ex As Exception

                    End Try
                End If


                FullPathIME = inDirectory & "\" & FileName & "_Images\"
                ' File number 1 is shared with LoadFromFile. The FileClose(1) after the Try closes
                ' it on both success and failure.
                FileOpen(1, fn, OpenMode.Output)
                Print(1, "[Layout]" & vbCrLf)
                Print(1, ComboBox1.SelectedIndex & vbCrLf)

                Print(1, gbW.Text & vbCrLf)
                Print(1, gbH.Text & vbCrLf)


                For i = 0 To GlobalListOfObjects.Count - 1
                    Dim temp = GlobalListOfObjects(i)

                    Print(1, "[" & temp.name & "]" & vbCrLf)

                    ' Labels store their text, barcodes the raw text with apostrophes from Tag,
                    ' and pictures their source path or default_pic.
                    If temp.name.ToString().StartsWith("lb") Then
                        Print(1, temp.text & vbCrLf)
                    Else
                        Print(1, temp.tag & vbCrLf)
                    End If

                    If temp.name.ToString().StartsWith("lb") Then
                        Print(1, fontToString(temp.font) & vbCrLf)
                    ElseIf temp.name.ToString().StartsWith("pb") Then
                        Print(1, temp.AccessibleDescription & vbCrLf)
                    Else
                        ' This .jpg path is where the picture will be once UnlockFilesDelay_Tick
                        ' has copied the .tmp file.
                        Print(1, inDirectory & "\" & FileName & "_Images\" & temp.name & ".jpg" & vbCrLf)

                        SavePictureBox2File(temp, inDirectory & "\" & FileName & "_Images\")
                    End If

                    Print(1, temp.top & vbCrLf)
                    Print(1, temp.left & vbCrLf)
                    Print(1, temp.height & vbCrLf)
                    Print(1, temp.width & vbCrLf)
                    Print(1, System.Drawing.ColorTranslator.ToHtml(temp.backcolor) & vbCrLf)
                    Print(1, System.Drawing.ColorTranslator.ToHtml(temp.forecolor) & vbCrLf)

                Next

                ' The layout is empty after a successful save.
                CleanAll()

                ' The .tmp to .jpg conversion runs from the timer after this handler returns.
                UnlockFilesDelay.Enabled = True

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Disposes every child of LabelLayout and resets all lists, selections and the ID counter, so
    ''' new names start again from 0. The editor fields and bbc settings keep their values.
    ''' </summary>
    Private Sub CleanAll()
        Try


            ' Runs backwards because disposing a child removes it from Controls. Going forwards,
            ' disposing index 0 would shift the old index 1 down, and the loop would skip it.
            For i = Me.LabelLayout.Controls.Count - 1 To 0 Step -1
                Me.LabelLayout.Controls(i).Dispose()
            Next

            ListOfBarcodes.Clear()
            currentBarcode = Nothing
            ListOfPictures.Clear()
            currentPicture = Nothing
            ListOfLabela.Clear()
            currentLab = Nothing
            GlobalListOfObjects.Clear()
            GlobalNextID = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub SavePictureBox2File(ByVal img As PictureBox, ByVal Folder_ As String)
        Try
            ' Saves the image as <name>.tmp in the folder. A box without an image writes nothing,
            ' and its .jpg path in the project then has no file.
            If Not img.Image Is Nothing Then img.Image.Save(Path.Combine(Folder_.Replace("\"c, Path.DirectorySeparatorChar), img.Name & ".tmp"))
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub LoadProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadProject.Click
        Try


            If OpenFileDialog2.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ' Clears the layout before loading, so loaded names and numbers don't clash with
                ' objects already there.
                CleanAll()
                Dim fn As String = OpenFileDialog2.FileName

                LoadFromFile(fn)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the format written by SaveToolStripMenuItem1_Click. Each [name] line starts a section
    ''' read with a fixed number of LineInput calls. Any other line met by the loop is skipped,
    ''' which is how the two colour lines after each picture and barcode are passed over. Objects
    ''' are added in file order, each brought to the front. An error stops the load at that point,
    ''' shows a message and keeps what was already added.
    ''' </summary>
    Private Sub LoadFromFile(ByVal FileName_ As String)

        Try
            FileOpen(1, FileName_, OpenMode.Input)
            Do While Not EOF(1)
                Dim fileLine As String = LineInput(1)

                If fileLine.StartsWith("[") Then
                    'read tag 
                    Dim tagse As String = Replace(Replace(fileLine, "[", ""), "]", "")

                    If tagse.StartsWith("Layout") Then
                        ' The unit is set first because its change handler rewrites gbW and gbH
                        ' from the current layout and sets To_mm_coeficient. The saved sizes must
                        ' therefore be written after it and then applied by Button4_Click.
                        ComboBox1.SelectedIndex = LineInput(1)
                        gbW.Text = LineInput(1)
                        gbH.Text = LineInput(1)

                        Me.Button4_Click(0, Nothing)

                    ElseIf tagse.StartsWith("pc") Then
                        Dim txt, PictureSource As String
                        ' The saved Tag line is read to keep the line count right. Tag is then set
                        ' to the image path instead.
                        txt = LineInput(1)
                        PictureSource = LineInput(1)

                        RemoveBordersFromImages()

                        Dim tempPictureBox As New PictureBox()
                        tempPictureBox.Name = tagse
                        ' A missing image file makes Image.FromFile throw, which ends the load
                        ' here.
                        tempPictureBox.Image = Image.FromFile(PictureSource.Replace("\"c, Path.DirectorySeparatorChar))
                        tempPictureBox.SizeMode = PictureBoxSizeMode.Zoom
                        currentPicture = tempPictureBox

                        currentPicture.Tag = PictureSource
                        currentPicture.Top = CInt(LineInput(1))
                        currentPicture.Left = CInt(LineInput(1))
                        currentPicture.Height = CInt(LineInput(1))
                        currentPicture.Width = CInt(LineInput(1))
                        tempPictureBox.BorderStyle = Windows.Forms.BorderStyle.FixedSingle

                        AddHandler tempPictureBox.MouseDown, AddressOf Pic_MouseDown
                        AddHandler tempPictureBox.MouseMove, AddressOf Pic_MouseMove
                        AddHandler tempPictureBox.MouseClick, AddressOf Pic_MouseClick


                        tempPictureBox.Parent = Me.LabelLayout
                        tempPictureBox.BringToFront()
                        ListOfPictures.Add(tempPictureBox)
                        GlobalListOfObjects.Add(tempPictureBox)

                        ' Takes the number after the two-letter prefix: pc12 gives 12, so the next
                        ' new object is numbered at least 13.
                        Dim PictureNo As Integer = CType(Strings.Right(tagse, Len(tagse) - 2), Integer)

                        If PictureNo >= GlobalNextID Then GlobalNextID = PictureNo + 1

                    ElseIf tagse.StartsWith("lb") Then
                        RemoveBordersFromLabels()

                        Dim tempL As New Label()
                        tempL.Name = tagse
                        tempL.Text = LineInput(1)
                        tempL.AutoSize = True
                        ' The font line is in FontConverter's text form, as written by
                        ' fontToString.
                        Dim f As Font = stringToFont(LineInput(1))

                        tempL.Font = f
                        tempL.Top = CInt(LineInput(1))
                        tempL.Left = CInt(LineInput(1))
                        tempL.Height = CInt(LineInput(1))
                        tempL.Width = CInt(LineInput(1))
                        tempL.BackColor = ColorTranslator.FromHtml(LineInput(1))
                        tempL.ForeColor = ColorTranslator.FromHtml(LineInput(1))
                        tempL.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                        currentLab = tempL

                        AddHandler tempL.MouseDown, AddressOf Lab_MouseDown
                        AddHandler tempL.MouseMove, AddressOf Lab_MouseMove
                        AddHandler tempL.MouseClick, AddressOf Lab_MouseClick


                        tempL.Parent = Me.LabelLayout
                        tempL.BringToFront()
                        ListOfLabela.Add(tempL)
                        GlobalListOfObjects.Add(tempL)

                        Dim lbNo As Integer = CType(Strings.Right(tagse, Len(tagse) - 2), Integer)

                        If lbNo >= GlobalNextID Then GlobalNextID = lbNo + 1

                    ElseIf tagse.StartsWith("pb") Then

                        RemoveBordersFromBarcodes()

                        Dim tempPB As New PictureBox
                        tempPB.Name = tagse

                        tempPB.BorderStyle = Windows.Forms.BorderStyle.FixedSingle

                        ' Keeps the loaded description through the CreateLabel calls below. It is
                        ' reset only after the whole load.
                        OverWriteDescription = True

                        bbc.UPC_ = "183UC239AGV3H89K02M00NK"
                        bbc.Alignment = Biblioteka.AlignmentPositions.bcBOTTOM

                        ' Paused while Text1 and the editors are filled, because currentBarcode
                        ' still points at the previous box and their change handlers would render
                        ' into it.
                        PauzaKreiranja = True
                        Text1.Text = Trim(LineInput(1))
                        tempPB.AccessibleDescription = LineInput(1)

                        Dim dijelovi() As String = Split(tempPB.AccessibleDescription, "^|^")

                        ' The editors take the stored settings in the same field order as
                        ' PBs_MouseClick.
                        humRead.Checked = dijelovi(0)
                        bcType.SelectedIndex = dijelovi(1)
                        CheckBox1.Checked = dijelovi(2)
                        TrackBar1.Value = dijelovi(3)
                        Button8.BackColor = System.Drawing.ColorTranslator.FromHtml(dijelovi(4))
                        Button7.BackColor = System.Drawing.ColorTranslator.FromHtml(dijelovi(5))

                        W = CDec(bcWidth.Text) * (x / To_mm_coeficient) * 3
                        H = CDec(bcHeight.Text) * (y / To_mm_coeficient)
                        bbc.HumanReadable = dijelovi(0)

                        ' Type is set here too, since bcType's handler doesn't fire when the index
                        ' is unchanged.
                        Dim tip As String = dijelovi(1)

                        Select Case tip
                            Case 0
                                Me.Type = Biblioteka.bc_Tip.CODE128
                            Case 1
                                Me.Type = Biblioteka.bc_Tip.CODE128A
                            Case 2
                                Me.Type = Biblioteka.bc_Tip.CODE128B

                            Case 3
                                Me.Type = Biblioteka.bc_Tip.CODE128C

                            Case 4
                                Me.Type = Biblioteka.bc_Tip.CODE39
                        End Select

                        AddHandler tempPB.MouseDown, AddressOf PBs_MouseDown
                        AddHandler tempPB.MouseMove, AddressOf PBs_MouseMove
                        AddHandler tempPB.MouseClick, AddressOf PBs_MouseClick


                        tempPB.Parent = Me.LabelLayout
                        tempPB.BringToFront()
                        ListOfBarcodes.Add(tempPB)
                        GlobalListOfObjects.Add(tempPB)

                        Dim BarcodeNo As Integer = CType(Strings.Right(tagse, Len(tagse) - 2), Integer)

                        If BarcodeNo >= GlobalNextID Then GlobalNextID = BarcodeNo + 1

                        ' Only now does the new box become current and rendering resume, so
                        ' CreateLabel writes into it.
                        currentBarcode = tempPB
                        PauzaKreiranja = False
                        CreateLabel()

                        ' Position first, then the saved box height and width, in the order they
                        ' were written.
                        tempPB.Top = CInt(LineInput(1))
                        tempPB.Left = CInt(LineInput(1))

                        H = CInt(LineInput(1))
                        W = CInt(LineInput(1))


                        CheckBox1.Checked = dijelovi(2)
                        TrackBar1.Value = dijelovi(3)

                        ' RotatePosition must hold this barcode's turn count before
                        ' ShowBarcodeSize and AutoSize_ read it, because setting TrackBar1.Value
                        ' in code raised no Scroll.
                        RotatePosition = TrackBar1.Value
                        Dim t As Integer = TrackBar1.Value
                        If CheckBox1.Checked = True Then t += 4
                        If t = 7 Then t = 5 Else If t = 5 Then t = 7
                        bbc.FlipirajSve = CType(t, RotateFlipType)
                        ' The saved box size.
                        ShowBarcodeSize(W, H)

                        currentBarcode = tempPB
                        ' This second render uses the saved size and rotation, replacing the first
                        ' one, which used the size fields and flip left from before.
                        CreateLabel()
                    End If
                End If
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        FileClose(1)
        ' Reset after the file is closed, so later renders rebuild descriptions from the editors
        ' again.
        OverWriteDescription = False
    End Sub

    ''' <summary>
    ''' Turns a font into FontConverter's text form, which stringToFont reads back with the same
    ''' converter.
    ''' </summary>
    Private Function fontToString(ByVal labelFont As Font) As Object
        Dim c = TypeDescriptor.GetConverter(GetType(Font))
        Dim str As String = c.ConvertToString(labelFont)
        Return str
    End Function

    ''' <summary>
    ''' A string the converter can't parse throws, which ends LoadFromFile at that label.
    ''' </summary>
    Private Function stringToFont(ByVal str As String) As Font
        Dim c = TypeDescriptor.GetConverter(GetType(Font))
        Dim resultFont As Font = c.ConvertFromString(str)
        Return resultFont
    End Function

    ''' <summary>
    ''' Runs once after a save. It deletes the old .jpg files, copies every remaining file in the
    ''' folder to its name with a .jpg extension (pc3.tmp becomes pc3.jpg), and deletes each .tmp
    ''' file once its copy stands. A failed copy is shown and keeps its .tmp file; neither it nor a
    ''' locked old .jpg stops the rest.
    ''' </summary>
    Private Sub UnlockFilesDelay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnlockFilesDelay.Tick
        ' Disabled first so the conversion runs once per save.
        UnlockFilesDelay.Enabled = False
       


        Try
            Kill(FullPathIME & "\*.jpg")
        Catch ex As Exception

        End Try

        Dim files() As String = System.IO.Directory.GetFiles(FullPathIME & "\")


        Dim tempFile, tempFileName As String
        For Each tempFile In files

            tempFileName = System.IO.Path.GetFileNameWithoutExtension(tempFile)
            Try
                FileCopy(tempFile, FullPathIME + "\" + tempFileName + ".jpg")
                ' A .tmp goes only once its copy stands, so a picture whose copy failed is kept.
                If tempFile.EndsWith(".tmp") Then Kill(tempFile)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try



        Next
    End Sub

    ''' <summary>
    ''' Empties the layout. The editor fields and the page size stay as they are.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NewToolStripMenuItem.Click
        CleanAll()
    End Sub
End Class
