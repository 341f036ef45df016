Imports Inventory_Control_2017

''' <summary>Stock per location, locations and suppliers (frmMain tabs 1 and 4, frmSupply, frmAddressBook).</summary>
Public Class StockTests

    ' A stored supplier as frmAddressBook's Apply leaves it: every column set.
    Private Sub AddSupplier(id As String, name As String)
        ' The two ? placeholders take id and then name, in that order. Every tax rate is 0 and
        ' DefaultPaymentDays is 30, which is the value row 24 of frmAddressBook shows when one of
        ' these suppliers is edited.
        Sql("insert into AddressBook (Type,OwnerID,IDNumber,ParentID,ChildID,FullName,Description,Address1,Address2,City,Province,Postal,Country,Phone,Fax,Email,WWW," &
            "Tax_1_Name,Tax_1_Number,Tax_1_Rate,Tax_2_Name,Tax_2_Number,Tax_2_Rate,Tax_3_Name,Tax_3_Number,Tax_3_Rate,Tax_4_Name,Tax_4_Number,Tax_4_Rate,DefaultPaymentDays)" &
            " values ('SUP',2,?,'','',?,'','','','','','','','','','','','','',0,'','',0,'','',0,'','',0,30)", id, name)
    End Sub

    ' Finds the item by name on the items tab and chooses it, as a user does, then opens a tab.
    Private Function Choose(item As String, tab As Integer) As frmMain
        ' Each call starts a fresh main window. The search must match at least one item, because
        ' setting SelectedIndex to 0 on an empty ListBox throws.
        Dim main = StartInventory()
        main.TextBox1.Text = item
        main.Button1.PerformClick()
        main.ListBox1.SelectedIndex = 0
        ' In these tests tab 1 is the stock grid and tab 0 holds the item's vendor button. Pump
        ' lets the tab change and selection handlers fill the controls before the caller reads
        ' them.
        main.TabControl1.SelectedIndex = tab
        Pump()
        Return main
    End Function

    ' A click on a grid cell's button, as the grid raises it for the mouse.
    Private Sub ClickCell(grid As DataGridView, row As Integer, col As Integer)
        ' DataGridViewCellEventArgs takes the column first and the row second. Only the event is
        ' raised, so no mouse position or cell focus is involved.
        Raise(grid, "CellContentClick", New DataGridViewCellEventArgs(col, row))
        Pump()
    End Sub

    ' Types a value into a cell and leaves it, as a user does.
    Private Sub Type(grid As DataGridView, row As Integer, col As Integer, text As String)
        ' The cell is made current before BeginEdit(True), so EditingControl exists and its text
        ' is replaced rather than appended to. EndEdit commits the value, which runs the grid's
        ' validation handlers, including any that show a message.
        grid.CurrentCell = grid.Rows(row).Cells(col)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.EndEdit()
        Pump(100)
    End Sub

    Private Function Cells(row As DataGridViewRow) As String
        ' Only the first 8 columns are joined, which leaves out the save button (8) and the delete
        ' button (9). A cell with no value gives an empty string, so an empty location and
        ' quantity show as "||".
        Return String.Join("|", row.Cells.Cast(Of DataGridViewCell).Take(8).Select(Function(c) CStr(c.Value)))
    End Function

    Public Sub TestLocationsListAddAndRefuseExisting()
        ' The location is stored directly with ParentID 'HEAD', the parent the location tab reads
        ' and writes.
        Sql("insert into AddressBook (Type,OwnerID,IDNumber,ParentID,ChildID) values ('LOC',2,'A1','HEAD','')")
        Dim main = StartInventory()
        main.TabControl1.SelectedTab = main.TabPage4
        Pump()
        Check(main.DataGridView2.RowCount = 1 AndAlso CStr(main.DataGridView2.Rows(0).Cells(1).Value) = "A1", "the grid lists A1")
        main.TextBox14.Text = "B2"
        main.Button5.PerformClick()
        Check(main.DataGridView2.RowCount = 2 AndAlso CStr(main.DataGridView2.Rows(1).Cells(1).Value) = "B2", "B2 added to the grid")
        main.TextBox14.Text = "C3"
        ' Enter in the code box adds a location the same way Button5 does.
        Raise(main.TextBox14, "KeyDown", New KeyEventArgs(Keys.Enter))
        Check(main.DataGridView2.RowCount = 3, "Enter adds C3")
        ' "a1" differs from the stored "A1" only in case and is still refused, so the duplicate
        ' check ignores case. The message quotes the code as typed.
        main.TextBox14.Text = "a1"
        ' The answer is queued before the click because the message box is modal and waits for it.
        Reply("OK")
        main.Button5.PerformClick()
        Check(Messages.Contains(main.Text & ": Location a1 already exists"), "an existing code is refused")
        Check(Sql("select IDNumber from AddressBook where Type='LOC' and ParentID='HEAD' order by IDNumber").Select(Function(r) CStr(r(0))).SequenceEqual({"A1", "B2", "C3"}), "stored locations")
        main.TabControl1.SelectedTab = main.TabPage2
        Pump()
        ' The stock grid's location choices are reloaded on the tab switch: an empty first entry,
        ' then each code in order.
        Check(main.Column2.Items.Cast(Of String).SequenceEqual({"", "A1", "B2", "C3"}), "the stock grid's location column")
    End Sub

    Public Sub TestStockAddChangeDeleteAndTotal()
        Sql("insert into AddressBook (Type,OwnerID,IDNumber,ParentID,ChildID) values ('LOC',2,'A1','HEAD',''),('LOC',2,'B2','HEAD','')")
        ' Item prices and vendor that the stock entry row is expected to copy: sales 3.5, purchase
        ' 2.25, vendor id 7.
        Sql("insert into ItemMaster (OwnerID,ChildID,ItemID,Item,UOM,LowLevel,SalesUnitPrice,PurchaseUnitPrice,VendorIDNumber,VendorFullName) values (2,'00001','000042','Bolt','EA',0,3.5,2.25,'7','Acme')")
        Dim main = Choose("Bolt", 1)
        Dim g = main.DataGridView1
        ' With no stock yet, the grid holds one entry row filled from the item. Its columns run:
        ' business unit, location, quantity, sales price, vendor name, purchase price, low level,
        ' vendor id.
        Check(g.RowCount = 1 AndAlso Cells(g.Rows(0)) = "00001|||3.5|Acme|2.25|0|7", "entry row: " & Cells(g.Rows(0)))
        ' Values are set straight into the cells and then saved with the column 8 button.
        g.Rows(0).Cells(1).Value = "B2"
        g.Rows(0).Cells(2).Value = "2"
        ClickCell(g, 0, 8)
        ' After the first save a new entry row sits at index 1.
        g.Rows(1).Cells(1).Value = "A1"
        g.Rows(1).Cells(2).Value = "5"
        ClickCell(g, 1, 8)
        Check(Sql("select count(*) from Inventory")(0)(0) = 2, "two stock rows")
        Dim row = Sql("select OwnerID,BusinessUnit,Location,ItemID,Item,UOM,Quantity,LowLevelQty,PurchaseUnitPrice,VendorIDNumber,VendorFullName,SalesUnitPrice from Inventory where Location='A1'")(0)
        Check(String.Join("|", row) = "2|00001|A1|000042|Bolt|EA|5|0|2.25|7|Acme|3.5", "stored row: " & String.Join("|", row))
        ' After saving, the grid is reloaded sorted by location, so A1 (saved second) comes first,
        ' B2 second, and the fresh entry row is third.
        Check(g.RowCount = 3 AndAlso CStr(g.Rows(0).Cells(1).Value) = "A1" AndAlso CStr(g.Rows(2).Cells(0).Value) = "00001", "grid by location and a new entry row")
        ' Both labels show the sum over locations: 5 + 2 = 7.
        Check(main.Label38.Text = "7" AndAlso main.Label46.Text = "7", "total " & main.Label38.Text)
        g.Rows(0).Cells(2).Value = "4"
        ClickCell(g, 0, 8)
        ' Saving an existing location's row updates it in place, so there are still two rows. The
        ' total becomes 4 + 2 = 6.
        Check(Sql("select Location,Quantity from Inventory order by Location").Select(Function(r) r(0) & "=" & r(1)).SequenceEqual({"A1=4", "B2=2"}), "A1 changed in place")
        Check(main.Label38.Text = "6" AndAlso main.Label46.Text = "6", "total after change " & main.Label38.Text)
        Reply("No")
        ' Column 9 is the delete button. It asks first, naming the item, the location and the
        ' vendor.
        ClickCell(g, 0, 9)
        Check(Messages.Last() = main.Text & ": Want to delete Bolt from A1 Vendor: Acme?", "asks")
        Check(Sql("select count(*) from Inventory")(0)(0) = 2, "No keeps the row")
        Reply("Yes")
        ClickCell(g, 0, 9)
        Check(Sql("select Location from Inventory").Select(Function(r) CStr(r(0))).SequenceEqual({"B2"}), "Yes deletes A1")
        ' One stock row plus the entry row is left, and the total is just B2's 2.
        Check(g.RowCount = 2 AndAlso main.Label38.Text = "2" AndAlso main.Label46.Text = "2", "total after delete " & main.Label38.Text)
    End Sub

    Public Sub TestStockRefusesEmptyFieldsAndTakesVendorFromGrid()
        Sql("insert into AddressBook (Type,OwnerID,IDNumber,ParentID,ChildID) values ('LOC',2,'A1','HEAD','')")
        AddSupplier("4", "Zeta Supply")
        ' The columns that a new item gets from Class_db.InsertNewItem: no vendor, no purchase price.
        Sql("insert into ItemMaster (OwnerID,ChildID,MasterCategory,SubCategory,Category,ItemID,Item,Description,UOM,Barcode,LowLevel,Sales,SalesUnitPrice) values (2,'00001','','','','000001','Nut','','EA','',0,0,0)")
        Dim main = Choose("Nut", 1)
        Dim g = main.DataGridView1
        ' An item without a vendor shows "Select" in the vendor column, the cell that opens
        ' frmSupply.
        Check(CStr(g.Rows(0).Cells(4).Value) = "Select", "no vendor yet: " & Cells(g.Rows(0)))
        ' Saving checks the fields in this order. After each refusal the loop fills in the field
        ' just refused, so the next click reaches the next check. After the Vendor refusal the
        ' Else branch sets the quantity again, which changes nothing.
        For Each t In {"Location", "Quantity", "Vendor"}
            Reply("OK")
            ClickCell(g, 0, 8)
            Check(Messages.Last() = main.Text & ": " & t & " cannot be empty!", t & " refused")
            If t = "Location" Then g.Rows(0).Cells(1).Value = "A1" Else g.Rows(0).Cells(2).Value = "3"
        Next
        Check(Sql("select count(*) from Inventory")(0)(0) = 0, "nothing stored")
        ' The vendor cell opens frmSupply, which lists the one stored supplier. Button3 takes that
        ' supplier and closes the form.
        ClickCell(g, 0, 4)
        Dim supply = Opened(Of frmSupply)()
        Check(Not main.Enabled AndAlso supply.DataGridView1.RowCount = 1, "frmSupply over a disabled main window")
        supply.Button3.PerformClick()
        Pump()
        Check(supply.IsDisposed AndAlso main.Enabled, "frmSupply closed, main window back")
        ' The chosen supplier's name and id (4) fill the row. With no purchase price on the item,
        ' the price column shows 0.0000.
        Check(Cells(g.Rows(0)) = "00001|A1|3|0|Zeta Supply|0.0000|0|4", "vendor in the row: " & Cells(g.Rows(0)))
        ClickCell(g, 0, 8)
        Dim row = Sql("select Location,Quantity,PurchaseUnitPrice,VendorIDNumber,VendorFullName from Inventory")
        Check(row.Count = 1 AndAlso String.Join("|", row(0)) = "A1|3|0|4|Zeta Supply", "stored: " & String.Join(" | ", row.Select(Function(r) String.Join("|", r))))
        Check(main.Label38.Text = "3", "total " & main.Label38.Text)
    End Sub

    Public Sub TestNewSupplierChosenForItem()
        Sql("insert into ItemMaster (OwnerID,ChildID,ItemID,Item,UOM,LowLevel,SalesUnitPrice) values (2,'00001','000001','Nut','EA',0,0)")
        ' Tab 0 is where Button2 opens frmSupply for the item's vendor. No supplier is stored yet,
        ' so its list is empty.
        Dim main = Choose("Nut", 0)
        main.Button2.PerformClick()
        Dim supply = Opened(Of frmSupply)()
        Check(Not main.Enabled AndAlso supply.DataGridView1.RowCount = 0, "frmSupply over a disabled main window")
        ' frmSupply's Button1 opens a blank frmAddressBook. Its grid has one row per field, with
        ' the value in column 1.
        supply.Button1.PerformClick()
        Dim book = Opened(Of frmAddressBook)()
        Check(Not supply.Enabled AndAlso book.DataGridView1.RowCount = 25, "frmAddressBook over a disabled frmSupply")
        ' Rows 0, 8 and 14 map to FullName, Phone and Tax_1_Rate, as the stored row checked below
        ' shows.
        Type(book.DataGridView1, 0, 1, "Acme Tools")
        Type(book.DataGridView1, 8, 1, "555-0100")
        Type(book.DataGridView1, 14, 1, "13")
        book.Button2.PerformClick()
        Pump()
        Dim row = Sql("select IDNumber,FullName,Phone,Tax_1_Rate,Email from AddressBook where Type='SUP'")
        ' With no supplier stored, the first IDNumber is 1. Fields left untouched, such as Email,
        ' are stored as empty strings.
        Check(row.Count = 1 AndAlso String.Join("|", row(0)) = "1|Acme Tools|555-0100|13|", "stored: " & String.Join(" | ", row.Select(Function(r) String.Join("|", r))))
        Check(book.IsDisposed AndAlso supply.Enabled AndAlso supply.DataGridView1.RowCount = 1, "frmSupply back with the new supplier")
        supply.Button3.PerformClick()
        Pump()
        Check(supply.IsDisposed AndAlso main.Enabled, "frmSupply closed, main window back")
        ' Button3 writes the chosen supplier's id and name into ItemMaster and into the item's
        ' text boxes.
        Check(String.Join("|", Sql("select VendorIDNumber,VendorFullName from ItemMaster")(0)) = "1|Acme Tools", "the item's vendor is saved")
        Check(main.TextBox9.Text = "1" AndAlso main.TextBox10.Text = "Acme Tools" AndAlso main.Label39.Text = "Acme Tools", "shown: " & main.TextBox9.Text & " " & main.TextBox10.Text)
        Check(Messages.Count = 0, "no message box")
    End Sub

    Public Sub TestAddressBookChecksEditAndNextNumber()
        AddSupplier("9", "Nine Ltd")
        AddSupplier("10", "Ten Corp")
        Sql("insert into ItemMaster (OwnerID,ChildID,ItemID,Item,UOM,LowLevel,SalesUnitPrice) values (2,'00001','000001','Nut','EA',0,0)")
        Dim main = Choose("Nut", 0)
        main.Button2.PerformClick()
        Dim supply = Opened(Of frmSupply)()
        ' Row 1 of frmSupply's list is the second stored supplier, "10". Button2 opens it for
        ' editing.
        supply.DataGridView1.CurrentCell = supply.DataGridView1.Rows(1).Cells(0)
        supply.Button2.PerformClick()
        Dim book = Opened(Of frmAddressBook)()
        Dim g = book.DataGridView1
        Check(CStr(g.Rows(0).Cells(1).Value) = "Ten Corp" AndAlso CStr(g.Rows(24).Cells(1).Value) = "30", "Edit loads the chosen supplier")
        Reply("OK")
        ' Each refused entry shows one message box, so a reply is queued before each Type. Row 17
        ' is Tax_2_Rate.
        Type(g, 0, 1, New String("x"c, 51))
        Reply("OK")
        Type(g, 17, 1, "abc")
        Check(Messages.SequenceEqual({main.Text & ": ERROR: Too long entry ...", main.Text & ": ERROR: Decimal value expected!"}), "both refused")
        ' Refused cells stay red, and Apply refuses to save while any cell is red.
        Check(g.Rows(0).Cells(1).Style.ForeColor = Color.Red AndAlso g.Rows(17).Cells(1).Style.ForeColor = Color.Red, "red")
        Reply("OK")
        book.Button2.PerformClick()
        Check(Messages.Last().EndsWith("Please fix errors and try again"), "Apply blocked")
        ' "nine" matches the stored "Nine Ltd" despite the case difference, and the hint only
        ' informs without blocking the entry.
        Type(g, 0, 1, "nine")
        Check(book.Label2.Text = "Similar exist: Nine Ltd", "similar name: " & book.Label2.Text)
        Type(g, 0, 1, "Ten Corp Ltd")
        Type(g, 17, 1, "7.5")
        book.Button2.PerformClick()
        Pump()
        Check(book.IsDisposed, "saved and closed. " & String.Join(" | ", Messages))
        ' Editing updates the chosen row in place and keeps its IDNumber 10. The other supplier is
        ' unchanged.
        Check(Sql("select IDNumber,FullName,Tax_2_Rate,DefaultPaymentDays from AddressBook order by RID").Select(Function(r) String.Join("|", r)).SequenceEqual({"9|Nine Ltd|0|30", "10|Ten Corp Ltd|7.5|30"}), "only the chosen one changed")
        supply.Button1.PerformClick()
        book = Opened(Of frmAddressBook)()
        Reply("OK")
        book.Button2.PerformClick()
        ' A new, untouched entry has an empty name, and Apply refuses it.
        Check(Messages.Last().EndsWith("Full name cannot be empty string!"), "empty name refused")
        Type(book.DataGridView1, 0, 1, "Eleven")
        book.Button2.PerformClick()
        Pump()
        ' The stored numbers are "9" and "10". As text, "9" sorts higher, and one more would give
        ' 10, which is taken. Getting 11 shows the largest number is found numerically.
        Check(Sql("select IDNumber from AddressBook where FullName='Eleven'")(0)(0) = "11", "the next number after 10 is 11")
    End Sub
End Class
