Public Class Class_db
    ''' <summary>
    ''' Connection string shared by every query in this class. It is built once, the first time the
    ''' class is used, and points the Jet OLE DB 4.0 provider at Data\glin.mdb under the folder the
    ''' executable starts from. Moving the application folder therefore moves the database with it.
    ''' Each method opens its own short-lived connection from this string and disposes it through
    ''' Using, so no connection stays open between calls.
    ''' </summary>
    Private Shared dbProvider As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Application.StartupPath & "\Data\glin.mdb"

    ''' <summary>
    ''' Returns the shared connection string so that code outside this class can open connections to
    ''' the same database file.
    ''' </summary>
    Public Shared Function dbp() As String
        Return dbProvider
    End Function

    ''' <summary>
    ''' Reads the ComputerName environment variable, upper-cases it, keeps at most the first 10
    ''' characters and trims spaces. For example, "workstation-042" becomes "WORKSTATIO". If the
    ''' variable is missing, Environ yields an empty string and the result is empty.
    ''' </summary>
    Public Shared Function ComputerName() As String
        Return Trim(Mid(Environ("ComputerName").ToUpper(), 1, 10))
    End Function

    ''' <summary>
    ''' Doubles every single quote and every double quote in the text. For example, O'Brien "XL"
    ''' becomes O''Brien ""XL"". None of the queries in this class call it; they pass user text as
    ''' positional parameters instead.
    ''' </summary>
    Public Shared Function ocistiText(ByVal tekst As String) As String
        Dim ttt As String = ""
        ttt = Replace(tekst, "'", "''")
        ttt = Replace(ttt, """", """""")
        Return ttt
    End Function

    ''' <summary>
    ''' Fills both item lists on the main form with item names that match str, then shows the row
    ''' count. Mode "ItemName" does a contains-search on the name. Mode "Category" ignores str and
    ''' lists everything that passes the category filters. Any other mode treats str as a numeric
    ''' item id. Results follow the obsolete checkbox and the row limit chosen in ComboBox1. Errors,
    ''' including a non-numeric str in id mode, end in the catch and are shown as a message box.
    ''' </summary>
    Public Shared Sub FillSimularItems(str As String, mode As String)
        ' Returns early while the form is still loading, because handlers can fire before the
        ' controls and combo lists exist.
        If Not frmMain.frmLoaded Then Exit Sub
        Try
            With frmMain
                .ListBox1.Items.Clear()
                .ListBox2.Items.Clear()
                .Instruction.Text = ""
                Dim index As Integer = 0
                ' With a blank search text, only Category mode queries the database. Other modes
                ' leave the lists cleared and the record count label empty.
                If Trim(str) <> "" Or mode = "Category" Then
                    Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                        Dim TopR As String = ""
                        ' Index 0, 1 and 2 limit the result to 10, 100 or 1000 rows. Any other
                        ' index leaves TopR empty, so the query returns every matching row.
                        Select Case .ComboBox1.SelectedIndex
                            Case 0
                                TopR = " Top 10 "
                            Case 1
                                TopR = " Top 100 "
                            Case 2
                                TopR = " Top 1000 "
                        End Select
                        ' Index 0 in each filter combo is the placeholder entry added by
                        ' FillMasterCat, FillSubCat and FillCat, so only a real selection (index >
                        ' 0) adds a filter. Values are kept in a list because OLE DB matches "?"
                        ' markers by position, not by name.
                        Dim catFilter As String = ""
                        Dim catValues As New List(Of Object)
                        If .ComboBox5.SelectedIndex > 0 Then
                            catFilter = " and MasterCategory=? "
                            catValues.Add(.ComboBox5.SelectedItem)
                        End If
                        If .ComboBox6.SelectedIndex > 0 Then
                            catFilter &= " and SubCategory=? "
                            catValues.Add(.ComboBox6.SelectedItem)
                        End If
                        If .ComboBox7.SelectedIndex > 0 Then
                            catFilter &= " and Category=? "
                            catValues.Add(.ComboBox7.SelectedItem)
                        End If
                        Dim CommandString As String = ""
                        ' Yes/No fields in Jet store true as -1. So the checkbox picks either
                        ' obsolete items (-1) or active items (0); the two are never shown
                        ' together.
                        Dim obsoleteBit As Integer = 0
                        If .CheckBox4.Checked Then obsoleteBit = -1
                        Dim queryValues As New List(Of Object)
                        Select Case mode
                            Case "ItemName"
                                ' The name pattern must be added before the category values
                                ' because its "?" comes first in the SQL. For example, str "bolt"
                                ' with master "Hardware" selected gives the parameters "%bolt%",
                                ' then "Hardware".
                                CommandString = "SELECT " & TopR & " Item FROM ItemMaster where Item like ?" & catFilter & " and Obsolete=" & obsoleteBit & " order by Item"
                                queryValues.Add("%" & str & "%")
                                queryValues.AddRange(catValues)
                            Case "Category"
                                ' "1=1" gives the appended " and ..." category clauses something
                                ' to follow when no name condition is present.
                                CommandString = "SELECT " & TopR & " Item FROM ItemMaster where 1=1 " & catFilter & " and Obsolete=" & obsoleteBit & " order by Item"
                                queryValues.AddRange(catValues)
                            Case Else
                                ' ItemID*1 turns the stored id text into a number, so a search for
                                ' "42" matches an id stored as "000042". CType throws when str is
                                ' not a whole number, and the outer catch reports it.
                                CommandString = "SELECT " & TopR & " Item FROM ItemMaster where ItemID*1='" & CType(str, Long) & "' and Obsolete=" & obsoleteBit
                        End Select
                        Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                        For Each queryValue As Object In queryValues
                            TheCommand.Parameters.AddWithValue("?", queryValue)
                        Next
                        TheConnection.Open()
                        Dim reader As OleDb.OleDbDataReader
                        ' CloseConnection closes the connection when the reader closes. The
                        ' explicit Close and the end of the Using block then release it.
                        reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                        Do While reader.Read()
                            ' Both list boxes receive the same trimmed names in the same order, so
                            ' an index in one refers to the same item in the other.
                            .ListBox1.Items.Add(Trim(reader("Item")))
                            .ListBox2.Items.Add(Trim(reader("Item")))
                            index += 1
                        Loop
                        TheConnection.Close()
                    End Using
                    .Instruction.Text = "Number of records: " & index
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the item detail panel to an empty new-item state. It sets the unit default "EA", zero
    ''' prices in four-decimal form and a low level of "0". It blanks the category combos and the
    ''' document fields and sets "-" in the summary labels. It sets RID to 0, which marks that no
    ''' item row is loaded. The item name box becomes read-only, and the new-entry and
    ''' from-inventory flags are cleared.
    ''' </summary>
    Public Shared Sub CleanBoxes()
        With frmMain
            .NewEntry = False
            .TextBox3.Text = ""
            .TextBox4.Text = ""
            .TextBox5.Text = ""
            .TextBox6.Text = ""
            .TextBox7.Text = "EA"
            .TextBox8.Text = "0.0000"
            .TextBox9.Text = ""
            .TextBox10.Text = ""
            .TextBox11.Text = "0.0000"
            .TextBox12.Text = "0"
            .CheckBox2.Checked = False
            .CheckBox3.Checked = False
            .ComboBox2.Text = ""
            .ComboBox3.Text = ""
            .ComboBox4.Text = ""
            .Datasheet_ = ""
            .GCC_ = ""
            .Picture_ = ""
            .RID = 0
            .TextBox4.ReadOnly = True
            .Label16.Text = "-"
            .Label33.Text = "-"
            .Label34.Text = "-"
            .Label35.Text = "-"
            .Label36.Text = "-"
            .Label37.Text = "-"
            .Label38.Text = "-"
            .Label39.Text = "-"
            .Label40.Text = "-"
            .Label41.Text = "-"
            .Label44.Text = "0"
            .FromInventoryFrm = False
        End With
    End Sub

    ''' <summary>
    ''' Loads the item whose name equals str, among items that share the obsolete state chosen in
    ''' CheckBox4, into the detail boxes and the summary labels. CleanBoxes runs first, so any null
    ''' column keeps the default that CleanBoxes set. It also stores RID, the document file names
    ''' and LabelPath on the form for later updates by RID. A blank str leaves the panel cleared.
    ''' </summary>
    Public Shared Sub FillItemDetails(str As String)
        If Not frmMain.frmLoaded Then Exit Sub
        CleanBoxes()
        Try
            If Trim(str) <> "" Then
                With frmMain
                    Dim obsoleteBit As Integer = 0
                    If .CheckBox4.Checked Then obsoleteBit = -1
                    Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                        ' The name is passed as a parameter; only the obsolete flag (0 or -1) is
                        ' written into the SQL text.
                        Dim CommandString As String = "SELECT * FROM ItemMaster where Item=? and Obsolete=" & obsoleteBit
                        Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                        TheCommand.Parameters.AddWithValue("@Item", str)
                        TheConnection.Open()
                        Dim reader As OleDb.OleDbDataReader
                        reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                        Do While reader.Read()
                            ' The RID set here and again near the end of the loop is the key that
                            ' RemoveDoc, SaveDoc and UpdateItemMaster use in their where clauses.
                            .Label16.Text = reader("RID")
                            If Not IsDBNull(reader("ItemID")) Then
                                .TextBox3.Text = Trim(reader("ItemID"))
                                .Label34.Text = Trim(reader("ItemID"))
                            End If
                            If Not IsDBNull(reader("Item")) Then
                                .TextBox4.Text = Trim(reader("Item"))
                                .Label33.Text = Trim(reader("Item"))
                            End If
                            If Not IsDBNull(reader("Description")) Then
                                .TextBox5.Text = Trim(reader("Description"))
                                .Label35.Text = Trim(reader("Description"))
                            End If
                            If Not IsDBNull(reader("Barcode")) Then .TextBox6.Text = Trim(reader("Barcode"))
                            If Not IsDBNull(reader("UOM")) Then
                                .TextBox7.Text = Trim(reader("UOM"))
                                .Label40.Text = Trim(reader("UOM"))
                            End If
                            ' Label36 builds a category path from three columns: master, sub and
                            ' category. For example, "Tools", "Hand", "Wrench" gives "Tools - Hand
                            ' - Wrench". If MasterCategory is null while the others are set, the
                            ' text starts from CleanBoxes' "-" and becomes "- - Hand - Wrench".
                            If Not IsDBNull(reader("MasterCategory")) Then
                                .ComboBox2.Text = Trim(reader("MasterCategory"))
                                .Label36.Text = Trim(reader("MasterCategory"))
                            End If
                            If Not IsDBNull(reader("SubCategory")) Then
                                .ComboBox3.Text = Trim(reader("SubCategory"))
                                .Label36.Text &= " - " & Trim(reader("SubCategory"))
                            End If
                            If Not IsDBNull(reader("Category")) Then
                                .ComboBox4.Text = Trim(reader("Category"))
                                .Label36.Text &= " - " & Trim(reader("Category"))
                            End If
                            ' Prices are assigned without Trim. Label37 and Label41 fall back to
                            ' "0.0000" because GetInventory copies them into new grid rows.
                            If Not IsDBNull(reader("PurchaseUnitPrice")) Then
                                .TextBox8.Text = reader("PurchaseUnitPrice")
                                .Label37.Text = reader("PurchaseUnitPrice")
                            Else
                                .Label37.Text = "0.0000"
                            End If
                            ' A null vendor id shows as "0" in the edit box; Label44, set further
                            ' down, gets the same value for the inventory grid.
                            If Not IsDBNull(reader("VendorIDNumber")) Then
                                .TextBox9.Text = Trim(reader("VendorIDNumber"))
                            Else
                                .TextBox9.Text = "0"
                            End If
                            If Not IsDBNull(reader("VendorFullName")) Then
                                .TextBox10.Text = Trim(reader("VendorFullName"))
                                .Label39.Text = Trim(reader("VendorFullName"))
                            Else
                                .Label39.Text = ""
                            End If
                            If Not IsDBNull(reader("LowLevel")) Then
                                .TextBox12.Text = Trim(reader("LowLevel"))
                            Else
                                .TextBox12.Text = "0"
                            End If
                            ' Datasheet_ and GCC_ keep only non-null file names. When the column
                            ' is null, they stay as CleanBoxes left them, and the link labels show
                            ' a browse prompt instead.
                            If Not IsDBNull(reader("Datasheet")) Then
                                .LinkLabel2.Text = Trim(reader("Datasheet"))
                                .Datasheet_ = Trim(reader("Datasheet"))
                            Else
                                .LinkLabel2.Text = "Browse - Datasheet"
                            End If
                            If Not IsDBNull(reader("GCC")) Then
                                .LinkLabel3.Text = Trim(reader("GCC"))
                                .GCC_ = Trim(reader("GCC"))
                            Else
                                .LinkLabel3.Text = "Browse - General Conformity Certificate"
                            End If
                            ' The picture is loaded inside its own Try, so a missing or unreadable
                            ' image file only produces a message; the rest of the fields still
                            ' fill. The path is the configured pictures folder plus the stored
                            ' file name, with backslashes turned into the platform separator.
                            Try
                                If Not IsDBNull(reader("Picture")) Then
                                    .PictureBox1.Image = Image.FromFile((My.Settings.PicturesFolder.Trim() & "\" & reader("Picture")).Replace("\"c, IO.Path.DirectorySeparatorChar))
                                Else
                                    .PictureBox1.Image = Nothing
                                End If
                            Catch ex As Exception
                                MessageBox.Show(reader("Picture") & vbCrLf & "File Not Found!", frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try
                            ' Obsolete and Sales are cast straight to Boolean with no null check,
                            ' unlike the other columns.
                            .CheckBox3.Checked = CType(reader("Obsolete"), Boolean)
                            .CheckBox2.Checked = CType(reader("Sales"), Boolean)
                            If Not IsDBNull(reader("SalesUnitPrice")) Then
                                .TextBox11.Text = reader("SalesUnitPrice")
                                .Label41.Text = reader("SalesUnitPrice")
                            Else
                                .Label41.Text = "0.0000"
                            End If
                            If Not IsDBNull(reader("VendorIDNumber")) Then
                                .Label44.Text = reader("VendorIDNumber")
                            Else
                                .Label44.Text = "0"
                            End If
                            .RID = reader("RID")
                            ' A null LabelPath gives an empty string. RemoveLabel stores '' rather
                            ' than null, and that also comes back as an empty string.
                            If Not IsDBNull(reader("LabelPath")) Then
                                frmMain.LabelPath = Trim(reader("LabelPath"))
                            Else
                                frmMain.LabelPath = ""
                            End If
                            ' Only the first matching row is used, even if several items share the
                            ' same name.
                            Exit Do
                        Loop
                        TheConnection.Close()
                    End Using
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the master-category lists, both the filter combo (ComboBox5) and the item edit
    ''' combo (ComboBox2), from Categories rows with CatTree 'M'. It also resets the sub and
    ''' category filter combos to just their placeholders. A placeholder sits at index 0 of each
    ''' filter combo, which is why FillSimularItems ignores index 0. The edit combo gets no
    ''' placeholder.
    ''' </summary>
    Public Shared Sub FillMasterCat()
        Try
            With frmMain
                .ComboBox5.Items.Clear()
                .ComboBox6.Items.Clear()
                .ComboBox7.Items.Clear()
                .ComboBox2.Items.Clear()
                .ComboBox5.Items.Add("Master Category")
                .ComboBox6.Items.Add("Sub Category")
                .ComboBox7.Items.Add("Category")
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    ' DISTINCT keeps a category name from appearing twice in the list when several
                    ' rows carry it.
                    Dim CommandString As String = "SELECT distinct Category FROM Categories where CatTree='M' order by Category"
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    TheConnection.Open()
                    Dim reader As OleDb.OleDbDataReader
                    reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                    Do While reader.Read()
                        .ComboBox5.Items.Add(Trim(reader("Category")))
                        .ComboBox2.Items.Add(Trim(reader("Category")))
                    Loop
                    TheConnection.Close()
                End Using
                ' Selecting index 0 puts every filter back on its placeholder. ComboBox6 and
                ' ComboBox7 hold only placeholders until FillSubCat and FillCat fill them.
                .ComboBox5.SelectedIndex = 0
                .ComboBox6.SelectedIndex = 0
                .ComboBox7.SelectedIndex = 0
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the sub-category filter with CatTree 'S' rows whose SubOf equals the master chosen in
    ''' ComboBox5. The tree is linked by name: sub rows point to a master, and category rows point
    ''' to a sub. The category filter is reset to its placeholder because its old entries belonged
    ''' to the previous sub-category.
    ''' </summary>
    Public Shared Sub FillSubCat()
        Try
            With frmMain
                .ComboBox6.Items.Clear()
                .ComboBox7.Items.Clear()
                .ComboBox6.Items.Add("Sub Category")
                .ComboBox7.Items.Add("Category")
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    Dim CommandString As String = "SELECT distinct Category FROM Categories where CatTree='S' and SubOf=? order by Category"
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    ' Convert.ToString turns a missing selection into an empty string. With the
                    ' placeholder selected, the query looks for rows whose SubOf is the
                    ' placeholder text.
                    TheCommand.Parameters.AddWithValue("@SubOf", Convert.ToString(.ComboBox5.SelectedItem))
                    TheConnection.Open()
                    Dim reader As OleDb.OleDbDataReader
                    reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                    Do While reader.Read()
                        .ComboBox6.Items.Add(Trim(reader("Category")))
                    Loop
                    TheConnection.Close()
                End Using
                .ComboBox6.SelectedIndex = 0
                .ComboBox7.SelectedIndex = 0
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the lowest filter level with CatTree 'C' rows under the sub-category chosen in
    ''' ComboBox6, keeping the placeholder at index 0 and selecting it.
    ''' </summary>
    Public Shared Sub FillCat()
        Try
            With frmMain
                .ComboBox7.Items.Clear()
                .ComboBox7.Items.Add("Category")
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    Dim CommandString As String = "SELECT distinct Category FROM Categories where CatTree='C' and SubOf=? order by Category"
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    TheCommand.Parameters.AddWithValue("@SubOf", Convert.ToString(.ComboBox6.SelectedItem))
                    TheConnection.Open()
                    Dim reader As OleDb.OleDbDataReader
                    reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                    Do While reader.Read()
                        .ComboBox7.Items.Add(Trim(reader("Category")))
                    Loop
                    TheConnection.Close()
                End Using
                .ComboBox7.SelectedIndex = 0
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Edit-panel version of FillSubCat. It lists sub-categories of the master chosen in ComboBox2
    ''' into ComboBox3. It clears the items and text of ComboBox3 and ComboBox4, so no sub or
    ''' category from a previous master stays on screen. It adds no placeholder and does not select
    ''' an entry.
    ''' </summary>
    Public Shared Sub FillItemSubCat()
        Try
            With frmMain
                .ComboBox3.Items.Clear()
                .ComboBox4.Items.Clear()
                .ComboBox3.Text = ""
                .ComboBox4.Text = ""
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    Dim CommandString As String = "SELECT distinct Category FROM Categories where CatTree='S' and SubOf=? order by Category"
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    TheCommand.Parameters.AddWithValue("@SubOf", Convert.ToString(.ComboBox2.SelectedItem))
                    TheConnection.Open()
                    Dim reader As OleDb.OleDbDataReader
                    reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                    Do While reader.Read()
                        .ComboBox3.Items.Add(Trim(reader("Category")))
                    Loop
                    TheConnection.Close()
                End Using
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Edit-panel version of FillCat. It lists categories under the sub-category in ComboBox3 into
    ''' ComboBox4 and clears any text typed in ComboBox4.
    ''' </summary>
    Public Shared Sub FillItemCat()
        Try
            With frmMain
                .ComboBox4.Items.Clear()
                .ComboBox4.Text = ""
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    Dim CommandString As String = "SELECT distinct Category FROM Categories where CatTree='C' and SubOf=? order by Category"
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    TheCommand.Parameters.AddWithValue("@SubOf", Convert.ToString(.ComboBox3.SelectedItem))
                    TheConnection.Open()
                    Dim reader As OleDb.OleDbDataReader
                    reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                    Do While reader.Read()
                        .ComboBox4.Items.Add(Trim(reader("Category")))
                    Loop
                    TheConnection.Close()
                End Using
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Sets one document column (Picture, Datasheet or GCC) of the loaded item, found by
    ''' frmMain.RID, to null. Any other docType leaves the command text empty, so executing it
    ''' raises an error that the catch shows.
    ''' </summary>
    Public Shared Sub RemoveDoc(docType As String)
        Try
            With frmMain
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    Dim CommandString As String = ""
                    Select Case docType
                        Case "Picture"
                            CommandString = "update ItemMaster set Picture=null where RID=" & frmMain.RID
                        Case "Datasheet"
                            CommandString = "update ItemMaster set Datasheet=null where RID=" & frmMain.RID
                        Case "GCC"
                            CommandString = "update ItemMaster set GCC=null where RID=" & frmMain.RID
                    End Select
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    TheConnection.Open()
                    TheCommand.ExecuteNonQuery()
                    TheConnection.Close()
                    ' The picture box is cleared after every successful removal, whichever
                    ' document type was removed.
                    .PictureBox1.Image = Nothing
                    MessageBox.Show("Successfully removed.", frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Using
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the file name held on the form for the chosen document type (Picture_, Datasheet_ or
    ''' GCC_) into the item row at frmMain.RID. The caller must set that form field first; a Nothing
    ''' value is stored as an empty string. The parameter is added only when a known docType
    ''' produced command text.
    ''' </summary>
    Public Shared Sub SaveDoc(docType As String)
        Try
            With frmMain
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    Dim CommandString As String = ""
                    Dim docValue As String = ""
                    Select Case docType
                        Case "Picture"
                            CommandString = "update ItemMaster set Picture=? where RID=" & frmMain.RID
                            docValue = If(frmMain.Picture_, "")
                        Case "Datasheet"
                            CommandString = "update ItemMaster set Datasheet=? where RID=" & frmMain.RID
                            docValue = If(frmMain.Datasheet_, "")
                        Case "GCC"
                            CommandString = "update ItemMaster set GCC=? where RID=" & frmMain.RID
                            docValue = If(frmMain.GCC_, "")
                    End Select
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    If CommandString <> "" Then TheCommand.Parameters.AddWithValue("@Doc", docValue)
                    TheConnection.Open()
                    TheCommand.ExecuteNonQuery()
                    TheConnection.Close()
                End Using
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the edit panel back to the item row at frmMain.RID. Category names, description, unit
    ''' and barcode are passed as parameters in the same order as the "?" markers. Low level, sales
    ''' flag, sales price and obsolete flag are written into the SQL text. Blank numeric boxes are
    ''' first set to 0, so the Decimal conversions below have a value to parse.
    ''' </summary>
    Public Shared Sub UpdateItemMaster()
        Try
            With frmMain
                ' TextBox8 and TextBox9 are defaulted here but are not written by this update.
                If .TextBox8.Text.Trim() = "" Then .TextBox8.Text = 0
                If .TextBox9.Text.Trim() = "" Then .TextBox9.Text = 0
                If .TextBox12.Text.Trim() = "" Then .TextBox12.Text = 0
                If .TextBox11.Text.Trim() = "" Then .TextBox11.Text = 0
                Dim salesCheckBit As Integer = 0
                If .CheckBox2.Checked Then salesCheckBit = -1
                Dim obsoleteBit As Integer = 0
                If .CheckBox3.Checked Then obsoleteBit = -1
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    ' For example, low level "5", Sales checked, sales price "12.5" and not
                    ' obsolete produce ",LowLevel=5,Sales=-1,SalesUnitPrice=12.5,Obsolete=0 where
                    ' RID=" followed by the loaded RID.
                    Dim CommandString As String = "update ItemMaster set MasterCategory=?" _
                    & ",SubCategory=?" _
                    & ",Category=?" _
                    & ",Description=?" _
                    & ",UOM=?" _
                    & ",Barcode=?" _
                    & ",LowLevel=" _
                    & CType(.TextBox12.Text, Decimal) & ",Sales=" _
                    & salesCheckBit & ",SalesUnitPrice=" _
                    & CType(.TextBox11.Text, Decimal) & ",Obsolete=" _
                    & obsoleteBit & " where RID=" & frmMain.RID
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    ' The six parameters must stay in this order, since OLE DB binds them by
                    ' position to the six "?" markers above.
                    TheCommand.Parameters.AddWithValue("@MasterCategory", .ComboBox2.Text)
                    TheCommand.Parameters.AddWithValue("@SubCategory", .ComboBox3.Text)
                    TheCommand.Parameters.AddWithValue("@Category", .ComboBox4.Text)
                    TheCommand.Parameters.AddWithValue("@Description", .TextBox5.Text)
                    TheCommand.Parameters.AddWithValue("@UOM", .TextBox7.Text)
                    TheCommand.Parameters.AddWithValue("@Barcode", .TextBox6.Text)
                    TheConnection.Open()
                    TheCommand.ExecuteNonQuery()
                    TheConnection.Close()
                End Using
                ' Clearing frmIsModified marks the form's edits as saved.
                .frmIsModified = False
                ' An item just marked obsolete is cleared from the panel, and the form's
                ' Button1_Click handler is invoked. The success message still follows.
                If obsoleteBit = -1 Then
                    CleanBoxes()
                    .Button1_Click(0, Nothing)
                End If
            End With
            MessageBox.Show("Successfully updated.", frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when at least one ItemMaster row has exactly the trimmed name, whatever its
    ''' obsolete state. On a database error it shows the message and returns False.
    ''' </summary>
    Public Shared Function ItemExists(str As String) As Boolean
        Dim flag As Boolean = False
        Try
            Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                Dim CommandString As String = "SELECT ItemID FROM ItemMaster where Item=?"
                Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                TheCommand.Parameters.AddWithValue("@Item", Trim(str))
                TheConnection.Open()
                Dim reader As OleDb.OleDbDataReader
                reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                Do While reader.Read()
                    flag = True
                    Exit Do
                Loop
                TheConnection.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return flag
    End Function

    ''' <summary>
    ''' Finds the next item number. It sorts ItemID numerically, descending, so text ids with
    ''' leading zeros order by value, and adds 1 to the first row. For example, a highest id of
    ''' "000041" gives 42. An empty table gives 0, which becomes 1. If the query fails, the result
    ''' stays 0, and InsertNewItem uses that to skip the insert.
    ''' </summary>
    Public Shared Function NewID_Item() As Long
        Dim newID As Long = 0
        Try
            Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                Dim CommandString As String = "SELECT ItemID FROM ItemMaster order by ItemID*1 desc"
                Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                TheConnection.Open()
                Dim reader As OleDb.OleDbDataReader
                reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                Do While reader.Read()
                    newID = CType(reader("ItemID"), Long) + 1
                    Exit Do
                Loop
                TheConnection.Close()
                If newID = 0 Then newID += 1
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return newID
    End Function

    ''' <summary>
    ''' Creates a new item from the edit panel, then reloads it into the panel. It rejects a name
    ''' that already exists, sets blank numeric boxes to 0, gets the next id from NewID_Item,
    ''' inserts the row and shows the saved row through FillItemDetails.
    ''' </summary>
    Public Shared Sub InsertNewItem()
        Try
            With frmMain
                If ItemExists(.TextBox4.Text.Trim()) Then
                    MessageBox.Show("Item already exists!", frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                If .TextBox8.Text.Trim() = "" Then .TextBox8.Text = 0
                If .TextBox9.Text.Trim() = "" Then .TextBox9.Text = 0
                If .TextBox12.Text.Trim() = "" Then .TextBox12.Text = 0
                If .TextBox11.Text.Trim() = "" Then .TextBox11.Text = 0
                Dim salesCheckBit As Integer = 0
                If .CheckBox2.Checked Then salesCheckBit = -1
                Dim newID As Long = NewID_Item()
                If newID > 0 Then
                    ' The id is stored as zero-padded text. For example, 42 becomes "000042". Ids
                    ' above 999999 simply gain digits.
                    Dim IDString As String = Format(newID, "000000")
                    Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                        ' OwnerID 2 and ChildID '00001' are fixed values written into every new
                        ' item. Text fields go through seven "?" markers, while the id and the
                        ' numeric fields are written into the SQL text.
                        Dim CommandString As String = "insert into ItemMaster " _
                        & "(OwnerID,ChildID,MasterCategory,SubCategory,Category," _
                        & "ItemID,Item,Description,UOM,Barcode,LowLevel,Sales,SalesUnitPrice) " _
                        & "values (2,'00001',?,?,?,'" _
                        & IDString & "',?,?,?,?," _
                        & CType(.TextBox12.Text, Decimal) & "," & salesCheckBit & "," & CType(.TextBox11.Text, Decimal) & ")"
                        Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                        ' Parameter order must follow the marker order in the values list: master,
                        ' sub, category, item, description, unit, barcode.
                        TheCommand.Parameters.AddWithValue("@MasterCategory", .ComboBox2.Text.Trim())
                        TheCommand.Parameters.AddWithValue("@SubCategory", .ComboBox3.Text.Trim())
                        TheCommand.Parameters.AddWithValue("@Category", .ComboBox4.Text.Trim())
                        TheCommand.Parameters.AddWithValue("@Item", .TextBox4.Text.Trim())
                        TheCommand.Parameters.AddWithValue("@Description", .TextBox5.Text.Trim())
                        TheCommand.Parameters.AddWithValue("@UOM", .TextBox7.Text.Trim())
                        TheCommand.Parameters.AddWithValue("@Barcode", .TextBox6.Text.Trim())
                        TheConnection.Open()
                        TheCommand.ExecuteNonQuery()
                        TheConnection.Close()
                    End Using
                    .frmIsModified = False
                    ' The name is captured before CleanBoxes blanks TextBox4, because
                    ' FillItemDetails needs it to find the new row.
                    Dim thisItem As String = .TextBox4.Text.Trim()
                    CleanBoxes()
                    ' FillItemDetails begins with CleanBoxes, which sets RID back to 0. RID then
                    ' ends up as the value read from the inserted row, if that row is found.
                    .RID = newID
                    FillItemDetails(thisItem)
                    MessageBox.Show("Successfully created.", frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a Categories row exists with the given level ('M', 'S' or 'C'), name and
    ''' parent name. Nothing for the level or parent is matched as an empty string. When no row is
    ''' found, the edit combos below that level are emptied: a new master clears the sub and
    ''' category lists, and a new sub clears the category list.
    ''' </summary>
    Public Shared Function CatFound(str As String, catType As String, SubOf As String) As Boolean
        Dim flag As Boolean = False
        Try
            Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                Dim CommandString As String = "SELECT * FROM Categories where CatTree=? and Category=? and SubOf=?"
                Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                TheCommand.Parameters.AddWithValue("@CatTree", If(catType, ""))
                TheCommand.Parameters.AddWithValue("@Category", str.Trim())
                TheCommand.Parameters.AddWithValue("@SubOf", If(SubOf, ""))
                TheConnection.Open()
                Dim reader As OleDb.OleDbDataReader
                reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                Do While reader.Read()
                    flag = True
                    Exit Do
                Loop
                TheConnection.Close()
                If Not flag Then
                    Select Case catType
                        Case "M"
                            frmMain.ComboBox3.Items.Clear()
                            frmMain.ComboBox4.Items.Clear()
                        Case "S"
                            frmMain.ComboBox4.Items.Clear()
                    End Select
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return flag
    End Function

    ''' <summary>
    ''' Inserts one category row with fixed OwnerID 2, the trimmed name, the trimmed parent name and
    ''' the level letter. It does not check for an existing row; CatFound provides that check. A
    ''' Nothing SubOf makes Trim throw, and the catch reports it.
    ''' </summary>
    Public Shared Sub CreateCat(str As String, catType As String, SubOf As String)
        Try
            Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                Dim CommandString As String = "insert into Categories (OwnerID,Category,SubOf,CatTree) values (2,?,?,?)"
                Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                TheCommand.Parameters.AddWithValue("@Category", str.Trim())
                TheCommand.Parameters.AddWithValue("@SubOf", SubOf.Trim())
                TheCommand.Parameters.AddWithValue("@CatTree", If(catType, ""))
                TheConnection.Open()
                TheCommand.ExecuteNonQuery()
                TheConnection.Close()
            End Using

            MessageBox.Show("Successfully done.", frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the stock grid for the item whose numeric id is shown in Label34. It refreshes the
    ''' total first, then adds one row per Inventory record, ordered by location. It finishes with
    ''' one extra row prefilled from the item's defaults, ready for a new location. After
    ''' CleanBoxes, Label34 holds "-", so the Long conversion fails and the catch shows the error.
    ''' </summary>
    Public Shared Sub GetInventory()
        Try
            GetTotalQuantity()
            With frmMain
                .DataGridView1.Rows.Clear()
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    Dim CommandString As String = "SELECT * FROM Inventory where ItemID*1='" & CType(.Label34.Text, Long) & "' order by Location"
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    TheConnection.Open()
                    Dim reader As OleDb.OleDbDataReader
                    reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                    ' Column layout used by every grid method below: 0 business unit, 1 location,
                    ' 2 quantity, 3 sales price, 4 vendor name, 5 purchase price, 6 low-level
                    ' quantity, 7 vendor id.
                    Do While reader.Read
                        .DataGridView1.Rows.Add()
                        If Not IsDBNull(reader("BusinessUnit")) Then .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(0).Value = Trim(reader("BusinessUnit"))
                        If Not IsDBNull(reader("Location")) Then .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(1).Value = Trim(reader("Location"))
                        If Not IsDBNull(reader("Quantity")) Then .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(2).Value = Trim(reader("Quantity"))
                        If Not IsDBNull(reader("SalesUnitPrice")) Then
                            ' Prices are shown with four decimals. For example, 12.5 becomes
                            ' "12.5000".
                            .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(3).Value = Format(reader("SalesUnitPrice"), "0.0000")
                        Else
                            .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(3).Value = "0.0000"
                        End If
                        ' The vendor cell falls back to the item's vendor in Label39, and then to
                        ' "Select". An empty vendor name stored in the row also shows as "Select".
                        If Not IsDBNull(reader("VendorFullName")) Then
                            .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(4).Value = Trim(reader("VendorFullName"))
                            If Trim(reader("VendorFullName")) = "" Then
                                .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(4).Value = "Select"
                            End If
                        Else
                            If .Label39.Text.Trim() <> "" Then
                                .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(4).Value = .Label39.Text.Trim()
                            Else
                                .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(4).Value = "Select"
                            End If
                        End If
                        If Not IsDBNull(reader("PurchaseUnitPrice")) Then
                            .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(5).Value = Format(reader("PurchaseUnitPrice"), "0.0000")
                        Else
                            ' A null purchase price in the stock row is filled from the item's
                            ' purchase price in Label37.
                            .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(5).Value = .Label37.Text.Trim()
                        End If
                        If Not IsDBNull(reader("LowLevelQty")) Then
                            .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(6).Value = Trim(reader("LowLevelQty"))
                        Else
                            .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(6).Value = "0"
                        End If
                        If Not IsDBNull(reader("VendorIDNumber")) Then
                            .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(7).Value = Trim(reader("VendorIDNumber"))
                        Else
                            .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(7).Value = "0"
                        End If
                    Loop
                    TheConnection.Close()
                End Using
                ' The trailing row has no location or quantity. Business unit "00001" matches the
                ' fixed value that updateInventory writes and matches on.
                .DataGridView1.Rows.Add()
                If .Label39.Text.Trim() <> "" Then
                    .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(4).Value = .Label39.Text.Trim()
                Else
                    .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(4).Value = "Select"
                End If
                .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(5).Value = .Label37.Text.Trim()
                .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(6).Value = "0"
                .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(0).Value = "00001"
                .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(3).Value = .Label41.Text.Trim()
                .DataGridView1.Rows(.DataGridView1.RowCount - 1).Cells(7).Value = .Label44.Text.Trim()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the sum of Quantity over the Inventory rows of the item in Label34, both in Label38
    ''' and, copied, in Label46. If reading or converting the scalar fails, for example when the
    ''' item has no stock rows and the sum comes back null, the inner catch shows 0 instead.
    ''' </summary>
    Public Shared Sub GetTotalQuantity()
        Try
            With frmMain
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    Dim CommandString As String = "SELECT sum(Quantity) FROM Inventory where ItemID*1='" & CType(.Label34.Text, Long) & "'"
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    TheConnection.Open()
                    Try
                        .Label38.Text = TheCommand.ExecuteScalar
                    Catch ex As Exception
                        .Label38.Text = 0
                    End Try
                    TheConnection.Close()
                End Using
                .Label46.Text = .Label38.Text
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a stock row already exists for this item, fixed OwnerID 2 and business
    ''' unit '00001', with the location in grid column 1 and the vendor id in column 7. That
    ''' combination is the key that updateInventory and DeleteItemInLocation use to pick a single
    ''' row.
    ''' </summary>
    Public Shared Function ItemAlreadyInLocation(RowNumber As Integer) As Boolean
        Dim flag As Boolean = False
        Try
            With frmMain
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    Dim CommandString As String = "SELECT Item FROM Inventory where ItemID*1='" & CType(.Label34.Text, Long) & "' and OwnerID=2 and BusinessUnit='00001' and Location=?" _
                    & " and VendorIDNumber='" & CType(.DataGridView1.Rows(RowNumber).Cells(7).Value, Long) & "'"
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    TheCommand.Parameters.AddWithValue("@Location", Trim(.DataGridView1.Rows(RowNumber).Cells(1).Value))
                    TheConnection.Open()
                    Dim reader As OleDb.OleDbDataReader
                    reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                    Do While reader.Read()
                        flag = True
                        Exit Do
                    Loop
                    TheConnection.Close()
                End Using
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return flag
    End Function

    ''' <summary>
    ''' Saves one grid row to Inventory. It updates the row that matches the item, location and
    ''' vendor id when ItemAlreadyInLocation finds one, and otherwise inserts a new row. Numbers are
    ''' written into the SQL text, and names and the location go through positional parameters. The
    ''' form then refreshes its inventory view.
    ''' </summary>
    Public Shared Sub updateInventory(RowNumber As Integer)
        Try
            With frmMain
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    Dim CommandString As String = ""
                    Dim commandValues As New List(Of Object)
                    If ItemAlreadyInLocation(RowNumber) Then
                        ' The SET clause and the WHERE clause both take VendorIDNumber from column
                        ' 7, so the matched row keeps its vendor id; changing vendor in the grid
                        ' leads to the insert branch instead.
                        CommandString = "update Inventory set Quantity=" _
                        & CType(.DataGridView1.Rows(RowNumber).Cells(2).Value, Decimal) & ",SalesUnitPrice=" _
                        & CType(.DataGridView1.Rows(RowNumber).Cells(3).Value, Decimal) & ",VendorFullName=?" _
                        & ",PurchaseUnitPrice=" _
                        & CType(.DataGridView1.Rows(RowNumber).Cells(5).Value, Decimal) & ",LowLevelQty=" _
                        & CType(.DataGridView1.Rows(RowNumber).Cells(6).Value, Decimal) & ",VendorIDNumber=" _
                        & CType(.DataGridView1.Rows(RowNumber).Cells(7).Value, Long) & " where ItemID*1='" _
                        & CType(.Label34.Text, Long) & "' and OwnerID=2 and BusinessUnit='00001' and Location=?" _
                        & " and VendorIDNumber='" _
                        & CType(.DataGridView1.Rows(RowNumber).Cells(7).Value, Long) & "'"
                        ' The vendor name is added before the location because its "?" comes first
                        ' in the update text.
                        commandValues.Add(Trim(.DataGridView1.Rows(RowNumber).Cells(4).Value))
                        commandValues.Add(Trim(.DataGridView1.Rows(RowNumber).Cells(1).Value))
                    Else
                        ' An insert copies item id, name and unit from the summary labels, with
                        ' Company '' and LocationMaxQty 0. Its five parameters follow marker
                        ' order: location, item id, item name, unit, vendor name.
                        CommandString = "insert into Inventory (OwnerID,BusinessUnit,Location,Company,ItemID," _
                        & "Item,UOM,Quantity,LocationMaxQty,LowLevelQty,PurchaseUnitPrice,VendorIDNumber," _
                        & "VendorFullName,SalesUnitPrice) values (2,'00001',?,'',?,?,?," _
                        & CType(.DataGridView1.Rows(RowNumber).Cells(2).Value, Decimal) & ",0," _
                        & CType(.DataGridView1.Rows(RowNumber).Cells(6).Value, Decimal) & "," _
                        & CType(.DataGridView1.Rows(RowNumber).Cells(5).Value, Decimal) & "," _
                        & CType(.DataGridView1.Rows(RowNumber).Cells(7).Value, Long) & ",?," _
                        & CType(.DataGridView1.Rows(RowNumber).Cells(3).Value, Decimal) & ")"
                        commandValues.Add(Trim(.DataGridView1.Rows(RowNumber).Cells(1).Value))
                        commandValues.Add(Trim(.Label34.Text))
                        commandValues.Add(Trim(.Label33.Text))
                        commandValues.Add(Trim(.Label40.Text))
                        commandValues.Add(Trim(.DataGridView1.Rows(RowNumber).Cells(4).Value))
                    End If
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    For Each commandValue As Object In commandValues
                        TheCommand.Parameters.AddWithValue("?", commandValue)
                    Next
                    TheConnection.Open()
                    TheCommand.ExecuteNonQuery()
                    TheConnection.Close()
                End Using
                ' RefreshInventory runs after either branch, so the grid shows what was stored.
                frmMain.RefreshInventory()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation naming the item, location and vendor. On Yes, it deletes the stock row
    ''' with the same key used by ItemAlreadyInLocation. The inventory view is refreshed whether or
    ''' not the user confirmed.
    ''' </summary>
    Public Shared Sub DeleteItemInLocation(RowNumber As Integer)
        Try
            With frmMain
                Dim msg As DialogResult = MessageBox.Show("Want to delete " & Trim(.Label33.Text) _
                & " from " & Trim(.DataGridView1.Rows(RowNumber).Cells(1).Value) & " Vendor: " & Trim(.DataGridView1.Rows(RowNumber).Cells(4).Value) _
                & "?", frmMain.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If msg = DialogResult.Yes Then
                    Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                        Dim CommandString As String = "delete FROM Inventory where ItemID*1='" _
                        & CType(.Label34.Text, Long) & "' and OwnerID=2 and BusinessUnit='00001' and Location=?" _
                        & " and VendorIDNumber='" _
                        & CType(.DataGridView1.Rows(RowNumber).Cells(7).Value, Long) & "'"
                        Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                        TheCommand.Parameters.AddWithValue("@Location", Trim(.DataGridView1.Rows(RowNumber).Cells(1).Value))
                        TheConnection.Open()
                        TheCommand.ExecuteNonQuery()
                        TheConnection.Close()
                    End Using
                End If
            End With
            frmMain.RefreshInventory()
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the AddressBook holds a location entry (Type 'LOC') with this exact id.
    ''' Nothing is looked up as an empty string.
    ''' </summary>
    Public Shared Function LocationExists(loca_ As String) As Boolean
        Dim flag As Boolean = False
        Try
            Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                Dim CommandString As String = "SELECT * FROM AddressBook where Type='LOC' and IDNumber=?"
                Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                TheCommand.Parameters.AddWithValue("@IDNumber", If(loca_, ""))
                TheConnection.Open()
                Dim reader As OleDb.OleDbDataReader
                reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                Do While reader.Read()
                    flag = True
                    Exit Do
                Loop
                TheConnection.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return flag
    End Function

    ''' <summary>
    ''' Adds a location entry under ParentID 'HEAD' and returns True only after the insert runs
    ''' without error. It does not check for duplicates; LocationExists does that.
    ''' </summary>
    Public Shared Function SaveNewLocation(loca_ As String) As Boolean
        Dim flag As Boolean = False
        Try
            Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                Dim CommandString As String = "insert into AddressBook (Type,OwnerID,IDNumber,ParentID,ChildID) values ('LOC',2,?,'HEAD','')"
                Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                TheCommand.Parameters.AddWithValue("@IDNumber", If(loca_, ""))
                TheConnection.Open()
                TheCommand.ExecuteNonQuery()
                TheConnection.Close()
                flag = True
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return flag
    End Function

    ''' <summary>
    ''' Lists every location entry in the second grid, ordered by id, with RID in column 0 and the
    ''' trimmed id in column 1.
    ''' </summary>
    Public Shared Sub FillLocations()
        Try
            With frmMain.DataGridView2
                .Rows.Clear()
                Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                    Dim CommandString As String = "SELECT * FROM AddressBook where Type='LOC' order by IDNumber"
                    Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                    TheConnection.Open()
                    Dim reader As OleDb.OleDbDataReader
                    reader = TheCommand.ExecuteReader(CommandBehavior.CloseConnection)
                    Do While reader.Read
                        .Rows.Add()
                        .Rows(.RowCount - 1).Cells(0).Value = reader("RID")
                        .Rows(.RowCount - 1).Cells(1).Value = Trim(reader("IDNumber"))
                    Loop
                    TheConnection.Close()
                End Using
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Stores a label file path on every ItemMaster row whose name equals the trimmed str; rows are
    ''' matched by name, not by RID. It returns True once the update has run, even if no row
    ''' matched.
    ''' </summary>
    Public Shared Function UpdateLabel(str As String, FilePath As String) As Boolean
        Dim flag As Boolean = False
        Try
            Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                Dim CommandString As String = "update ItemMaster set LabelPath=? where Item=?"
                Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                TheCommand.Parameters.AddWithValue("@LabelPath", If(FilePath, ""))
                TheCommand.Parameters.AddWithValue("@Item", Trim(str))
                TheConnection.Open()
                TheCommand.ExecuteNonQuery()
                flag = True
                TheConnection.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return flag
    End Function

    ''' <summary>
    ''' Clears the label path by writing an empty string rather than null. FillItemDetails then
    ''' reads it back as an empty LabelPath. The True result only means the statement ran.
    ''' </summary>
    Public Shared Function RemoveLabel(str As String) As Boolean
        Dim flag As Boolean = False
        Try
            Using TheConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbProvider)
                Dim CommandString As String = "update ItemMaster set LabelPath='' where Item=?"
                Dim TheCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand(CommandString, TheConnection)
                TheCommand.Parameters.AddWithValue("@Item", Trim(str))
                TheConnection.Open()
                TheCommand.ExecuteNonQuery()
                flag = True
                TheConnection.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return flag
    End Function

End Class
