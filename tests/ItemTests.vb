Imports Inventory_Control_2017

''' <summary>Items on the first tab: search, details, new and changed items, categories, settings.</summary>
Public Class ItemTests

    ''' <summary>
    ''' The category tree has Tools over Hand and Power, Hand over Hammers and Saws, and Garden
    ''' alone. SubOf names the parent, and CatTree marks the level. The items cover the cases the
    ''' tests need: a name with both quote kinds ('' is SQL's escaped apostrophe), an obsolete item
    ''' (-1), non-ASCII letters, a gap at ID 000042 for the ID search, and prices and a vendor for
    ''' the details.
    ''' </summary>
    Private Sub Seed()
        Sql("insert into Categories (OwnerID,Category,SubOf,CatTree) values (2,'Tools','','M'),(2,'Garden','','M')," &
            "(2,'Hand','Tools','S'),(2,'Power','Tools','S'),(2,'Hammers','Hand','C'),(2,'Saws','Hand','C')")
        Sql("insert into ItemMaster (OwnerID,ItemID,Item,Description,MasterCategory,SubCategory,Category,UOM,Barcode,LowLevel," &
            "SalesUnitPrice,PurchaseUnitPrice,VendorIDNumber,VendorFullName,Obsolete) values " &
            "(2,'000001','Claw hammer','Steel','Tools','Hand','Hammers','EA','123',2,12.5,7.25,'17','Acme',0)," &
            "(2,'000002','Hand saw','','Tools','Hand','Saws','EA','',0,0,0,'0','',0)," &
            "(2,'000003','Drill','','Tools','Power','','EA','',0,0,0,'0','',0)," &
            "(2,'000042','O''Neil 5"" hose','','Garden','','','M','',0,0,0,'0','',0)," &
            "(2,'000005','Old hammer','','Tools','Hand','Hammers','EA','',0,0,0,'0','',-1)," &
            "(2,'000006','Čekić','','Tools','Hand','Hammers','EA','',0,0,0,'0','',0)")
    End Sub

    ''' <summary>
    ''' Joining with "|" lets one string comparison check both the items and their order. Any
    ''' control that is neither a ListBox nor a ComboBox fails the cast.
    ''' </summary>
    Private Shared Function List(c As ListControl) As String
        Dim items As IList = If(TypeOf c Is ListBox, CType(c, ListBox).Items, CType(c, ComboBox).Items)
        Return String.Join("|", items.Cast(Of Object))
    End Function

    ''' <summary>
    ''' IndexOf gives -1 for text that is not listed, which clears the selection instead of failing.
    ''' The pump lets the dependent boxes and the list refill.
    ''' </summary>
    Private Shared Sub Choose(c As ComboBox, text As String)
        c.SelectedIndex = c.Items.IndexOf(text)
        Pump(100)
    End Sub

    Public Sub TestSearchByName()
        Seed()
        ' Twelve bolts with IDs 000101 to 000112 (100 + i in the "000000" format), used to test
        ' how many rows the search shows.
        For i As Integer = 1 To 12
            Sql("insert into ItemMaster (OwnerID,ItemID,Item) values (2,?,?)", Format(100 + i, "000000"), "Bolt M" & i)
        Next
        Dim main = StartInventory()
        ' With auto search on, setting the text searches at once. "HAMMER" must match
        ' case-insensitively and leave out the obsolete Old hammer, filling both lists.
        main.CheckBox1.Checked = True
        main.TextBox1.Text = "HAMMER"
        Check(List(main.ListBox1) = "Claw hammer" AndAlso List(main.ListBox2) = "Claw hammer", "auto search: " & List(main.ListBox1))
        Check(main.Instruction.Text = "Number of records: 1", main.Instruction.Text)
        ' Both an apostrophe and a double quote in the search text must match literally.
        main.TextBox1.Text = "o'neil 5"""
        Check(List(main.ListBox1) = "O'Neil 5"" hose", "quotes: " & List(main.ListBox1))
        ' Upper-case Č and Ć must match the lower-case name, so case is ignored beyond ASCII too.
        main.TextBox1.Text = "ČEKIĆ"
        Check(List(main.ListBox1) = "Čekić", "case of any letter: " & List(main.ListBox1))
        main.CheckBox1.Checked = False
        main.TextBox1.Text = "bolt"
        Check(main.ListBox1.Items.Count = 0, "no search without auto search")
        main.Button1.PerformClick()
        Check(main.ListBox1.Items.Count = 12, "Search button, 100 rows: " & main.ListBox1.Items.Count)
        ' Index 0 of ComboBox1 must cap the list at 10 rows, and index 3 must show all 12.
        main.ComboBox1.SelectedIndex = 0
        Check(main.ListBox1.Items.Count = 10 AndAlso main.Instruction.Text = "Number of records: 10", "10 rows: " & main.ListBox1.Items.Count)
        main.ComboBox1.SelectedIndex = 3
        Check(main.ListBox1.Items.Count = 12, "all rows: " & main.ListBox1.Items.Count)
        ' "h" matches Claw hammer, Hand saw and the hose. Old hammer has an h but is obsolete.
        main.TextBox1.Text = "h"
        main.Button1.PerformClick()
        Check(List(main.ListBox1) = "Claw hammer|Hand saw|O'Neil 5"" hose", "h: " & List(main.ListBox1))
        ' Choosing Tools must fill the sub-category box under its "Sub Category" heading and drop
        ' the Garden hose from the list.
        Choose(main.ComboBox5, "Tools")
        Check(List(main.ComboBox6) = "Sub Category|Hand|Power", "sub filter: " & List(main.ComboBox6))
        Check(List(main.ListBox1) = "Claw hammer|Hand saw", "master filter: " & List(main.ListBox1))
        Choose(main.ComboBox6, "Hand")
        Check(List(main.ComboBox7) = "Category|Hammers|Saws", "category filter: " & List(main.ComboBox7))
        Choose(main.ComboBox7, "Saws")
        Check(List(main.ListBox1) = "Hand saw", "category filter: " & List(main.ListBox1))
        ' Going back to the "Master Category" heading lifts the filter. With CheckBox4 on, a
        ' search must list only the obsolete items.
        Choose(main.ComboBox5, "Master Category")
        main.CheckBox4.Checked = True
        main.Button1.PerformClick()
        Check(List(main.ListBox1) = "Old hammer", "obsolete: " & List(main.ListBox1))
        Check(Messages.Count = 0, "no message box")
    End Sub

    Public Sub TestBrowseByCategory()
        Seed()
        Dim main = StartInventory()
        ' Raising Click runs the checkbox's own OnClick as a user's click does, so Checked flips
        ' and the program's handlers run.
        Raise(main.CheckBox5, "Click", EventArgs.Empty)
        Check(main.CheckBox5.Checked AndAlso Not main.TextBox1.Enabled, "browse by category turns the text search off")
        Choose(main.ComboBox5, "Tools")
        ' No search text is needed: the master category alone lists its four current items in this
        ' order.
        Check(List(main.ListBox1) = "Čekić|Claw hammer|Drill|Hand saw", "Tools: " & List(main.ListBox1))
        Choose(main.ComboBox6, "Power")
        Check(List(main.ListBox1) = "Drill" AndAlso main.Instruction.Text = "Number of records: 1", "Power: " & List(main.ListBox1))
    End Sub

    Public Sub TestSearchById()
        Seed()
        Dim main = StartInventory()
        main.TextBox2.Focus()
        main.TextBox2.Text = "42"
        ' Enter runs the ID search. "42" finds 000042, so leading zeros need not be typed.
        Raise(main.TextBox2, "KeyDown", New KeyEventArgs(Keys.Enter))
        Check(List(main.ListBox1) = "O'Neil 5"" hose", "42: " & List(main.ListBox1))
        ' The reply is queued first because the text change itself raises "Numeric values only!"
        ' and clears the box.
        Reply("OK")
        main.TextBox2.Text = "4x"
        Check(Messages.Last().EndsWith(": Numeric values only!") AndAlso main.TextBox2.Text = "", "letters refused")
    End Sub

    Public Sub TestItemDetails()
        Seed()
        ' Two stock rows for item 000001, 5 at A1 and 7 at B2, must add up to 12 in both total
        ' labels.
        Sql("insert into Inventory (OwnerID,BusinessUnit,Location,ItemID,Item,Quantity,VendorIDNumber) values " &
            "(2,'00001','A1','000001','Claw hammer',5,'17'),(2,'00001','B2','000001','Claw hammer',7,'17')")
        Dim main = StartInventory()
        main.CheckBox1.Checked = True
        main.TextBox1.Text = "a"
        main.ListBox1.SelectedItem = "Claw hammer"
        ' RID 1 because Claw hammer is the first row Seed inserts.
        Check(main.RID = 1 AndAlso main.TextBox3.Text = "000001" AndAlso main.TextBox4.Text = "Claw hammer", "editor: " & main.TextBox4.Text)
        Check(main.ComboBox2.Text = "Tools" AndAlso main.ComboBox3.Text = "Hand" AndAlso main.ComboBox4.Text = "Hammers", "categories")
        Check(main.TextBox5.Text = "Steel" AndAlso main.TextBox6.Text = "123" AndAlso main.TextBox10.Text = "Acme" AndAlso
              CDec(main.TextBox11.Text) = 12.5D AndAlso CDec(main.TextBox8.Text) = 7.25D AndAlso main.TextBox12.Text = "2", "fields")
        Check(main.Label33.Text = "Claw hammer" AndAlso main.Label34.Text = "000001" AndAlso main.Label35.Text = "Steel" AndAlso
              main.Label39.Text = "Acme" AndAlso main.Label40.Text = "EA" AndAlso CDec(main.Label41.Text) = 12.5D, "inventory labels")
        Check(main.Label36.Text = "Tools - Hand - Hammers", "category path: " & main.Label36.Text)
        Check(main.Label38.Text = "12" AndAlso main.Label46.Text = "12", "total quantity: " & main.Label46.Text)
        Check(main.DataGridView1.RowCount = 3 AndAlso CStr(main.DataGridView1.Rows(1).Cells(1).Value) = "B2", "stock grid")
        ' Choosing on the inventory tab's list must also load the editor and select the same item
        ' in ListBox1. Hand saw has no stock, so its total is 0.
        main.TabControl1.SelectedIndex = 1
        main.ListBox2.SelectedItem = "Hand saw"
        Check(main.TextBox4.Text = "Hand saw" AndAlso main.Label36.Text = "Tools - Hand - Saws" AndAlso main.Label46.Text = "0", "chosen on the inventory tab")
        Check(main.ListBox1.SelectedItem = "Hand saw" AndAlso Messages.Count = 0, "lists agree, no message")
    End Sub

    ''' <summary>
    ''' Button4 starts a new item and Button3 saves it. The answer is queued for the message the
    ''' save shows.
    ''' </summary>
    Private Shared Sub NewItem(main As frmMain, name As String, price As String, answer As String)
        main.Button4.PerformClick()
        main.TextBox4.Text = name
        main.TextBox5.Text = "new " & name
        main.ComboBox2.Text = "Tools"
        main.TextBox11.Text = price
        Reply(answer)
        main.Button3.PerformClick()
    End Sub

    ''' <summary>
    ''' Only the Tools category exists. IDs must be given in order (000001, then 000002), and UOM
    ''' must default to EA, since NewItem never sets it.
    ''' </summary>
    Public Sub TestNewItem()
        Sql("insert into Categories (OwnerID,Category,SubOf,CatTree) values (2,'Tools','','M')")
        Dim main = StartInventory()
        NewItem(main, "Hammer", "12.5", "OK")
        Check(main.TextBox4.ReadOnly AndAlso main.TextBox3.Text = "000001" AndAlso main.TextBox4.Text = "Hammer", "shown: " & main.TextBox3.Text)
        Check(CDec(main.TextBox11.Text) = 12.5D AndAlso main.ComboBox2.Text = "Tools", "sales price shown: " & main.TextBox11.Text)
        NewItem(main, "Saw", "3", "OK")
        Dim rows = Sql("select ItemID, Item, Description, MasterCategory, UOM, SalesUnitPrice from ItemMaster order by RID")
        Check(rows.Count = 2 AndAlso CStr(rows(1)(0)) = "000002" AndAlso CStr(rows(1)(2)) = "new Saw" AndAlso CStr(rows(1)(3)) = "Tools", "saved")
        Check(CDec(rows(0)(5)) = 12.5D AndAlso CDec(rows(1)(5)) = 3D AndAlso CStr(rows(0)(4)) = "EA", "sales price saved: " & rows(0)(5).ToString())
        ' "HAMMER" differs from Hammer only in case and must be refused, so the row count stays 2.
        NewItem(main, "HAMMER", "1", "OK")
        Check(Messages.Last().EndsWith(": Item already exists!") AndAlso Sql("select RID from ItemMaster").Count = 2, "duplicate refused")
    End Sub

    Public Sub TestChangeItem()
        Seed()
        Dim main = StartInventory()
        main.CheckBox1.Checked = True
        main.TextBox1.Text = "saw"
        ' Only Hand saw (RID 2) matches "saw", so index 0 is that row.
        main.ListBox1.SelectedIndex = 0
        main.ComboBox3.Text = "Power"
        main.ComboBox4.Text = ""
        main.TextBox5.Text = "Fine cut"
        main.TextBox6.Text = "999"
        main.TextBox7.Text = "PC"
        main.TextBox11.Text = "9.75"
        main.TextBox12.Text = "4"
        main.CheckBox2.Checked = True
        Reply("OK")
        main.Button3.PerformClick()
        Dim row = Sql("select SubCategory, Category, Description, Barcode, UOM, SalesUnitPrice, LowLevel, Sales, Obsolete from ItemMaster where RID=2")(0)
        ' Category is emptied, and the checked CheckBox2 is stored in Sales as -1, the value True
        ' takes as a number.
        Check(String.Join("|", row) = "Power||Fine cut|999|PC|9.75|4|-1|0", "saved: " & String.Join("|", row))
        Check(Messages.Last().EndsWith(": Successfully updated."), "message")
        ' Once marked obsolete, the item drops out of the rerun "saw" search, so the list must
        ' come back empty and the form cleared.
        main.CheckBox3.Checked = True
        Reply("OK")
        main.Button3.PerformClick()
        Check(CLng(Sql("select Obsolete from ItemMaster where RID=2")(0)(0)) = -1, "obsolete saved")
        Check(main.RID = 0 AndAlso main.TextBox4.Text = "" AndAlso main.ListBox1.Items.Count = 0, "form cleared, search rerun: " & List(main.ListBox1))
    End Sub

    Public Sub TestUnsavedChangesAsk()
        Seed()
        Dim main = StartInventory()
        main.CheckBox1.Checked = True
        main.TextBox1.Text = "a"
        main.ListBox1.SelectedItem = "Claw hammer"
        ' Each round edits the description and raises a KeyDown to mark the form changed, then
        ' picks the other item. Cancel stays on Claw hammer. Yes saves "Yes" into Claw hammer and
        ' moves to Hand saw; OK answers its success message. No drops the "No" edit on Hand saw
        ' and moves back to Claw hammer.
        For Each answer As String In {"Cancel", "Yes", "No"}
            main.TextBox5.Text = answer
            Raise(main.TextBox5, "KeyDown", New KeyEventArgs(Keys.A))
            Reply(answer)
            If answer = "Yes" Then Reply("OK")
            main.ListBox1.SelectedItem = If(main.TextBox4.Text = "Claw hammer", "Hand saw", "Claw hammer")
            Dim shown As String = If(answer = "Yes", "Hand saw", "Claw hammer")
            Check(Messages.Any(Function(m) m.EndsWith(": Want to save your changes?")), answer & ": asked")
            Check(main.TextBox4.Text = shown AndAlso main.ListBox1.SelectedItem = shown, answer & ": shows " & main.TextBox4.Text)
            Messages.Clear()
        Next
        Dim saved = Sql("select Item, Description from ItemMaster where RID in (1,2) order by RID")
        ' Only the Yes round saved, so Hand saw keeps its empty description.
        Check(CStr(saved(0)(1)) = "Yes" AndAlso CStr(saved(1)(1)) = "", "only Yes saved: " & CStr(saved(0)(1)) & "/" & CStr(saved(1)(1)))
        Check(main.TextBox4.Text = "Claw hammer" AndAlso Not main.frmIsModified, "No shows the chosen item")
    End Sub

    Public Sub TestNewCategories()
        Seed()
        Dim main = StartInventory()
        Choose(main.ComboBox2, "Tools")
        Check(List(main.ComboBox3) = "Hand|Power", "sub list: " & List(main.ComboBox3))
        Choose(main.ComboBox3, "Hand")
        Check(List(main.ComboBox4) = "Hammers|Saws", "category list: " & List(main.ComboBox4))
        ' A new name is offered for creation when focus leaves the box, so focus moves on and the
        ' pump lets that run. Pond becomes a master and Pumps goes under it.
        main.ComboBox2.Focus()
        main.ComboBox2.Text = "Pond"
        Reply("Yes") : Reply("OK")
        main.TextBox5.Focus()
        Pump()
        main.ComboBox3.Focus()
        main.ComboBox3.Text = "Pumps"
        Reply("Yes") : Reply("OK")
        main.ComboBox4.Focus()
        Pump()
        main.ComboBox4.Text = "Filters"
        Reply("No")
        main.TextBox5.Focus()
        Pump()
        ' RID > 6 skips Seed's six categories. Filters is refused, so five messages in all: two
        ' questions with their two confirmations, then one refused question.
        Dim cats = Sql("select Category, SubOf, CatTree from Categories where RID > 6 order by RID")
        Check(cats.Count = 2 AndAlso String.Join("|", cats(0)) = "Pond||M" AndAlso String.Join("|", cats(1)) = "Pumps|Pond|S", "created: " & cats.Count)
        Check(main.ComboBox4.Text = "" AndAlso Messages.Count = 5, "No clears the box: " & String.Join(" | ", Messages))
    End Sub

    ''' <summary>
    ''' Close saves the settings and Reload reads them back, so both the stored values and the
    ''' restarted form are checked.
    ''' </summary>
    Public Sub TestSettingsKept()
        Dim main = StartInventory()
        main.CheckBox1.Checked = True
        main.Width = 900
        main.Close()
        Pump()
        Inventory_Control_2017.My.MySettings.Default.Reload()
        Check(Inventory_Control_2017.My.MySettings.Default.AutoSearch AndAlso Inventory_Control_2017.My.MySettings.Default.frmWidth = 900, "saved: " & Inventory_Control_2017.My.MySettings.Default.frmWidth)
        main = StartInventory()
        Check(main.CheckBox1.Checked, "auto search remembered")
    End Sub
End Class
