' A Windows Forms editor for one supplier record in the AddressBook table, shown as a grid with
' field labels in column 0 and values in column 1. Load builds 25 labelled rows in a fixed order.
' When SupplierNumber is above zero, FillSupplierData copies the stored record into those rows by
' position. CellEndEdit checks each value by row and marks bad ones red, and Button2 refuses to
' save while any cell is red, then writes the rows back with UPDATE or, for a new supplier, INSERT
' using NextID. The grid row order, the column name strings and the type string must stay aligned
' index for index.
Imports System.Data.OleDb
Public Class frmAddressBook
    Public frmMode As String = "Supplier"
    ''' <summary>
    ''' Zero means a new supplier; a positive value selects the record with this IDNumber and Type
    ''' 'SUP', both for loading and for the UPDATE at save, so it must be set before Load runs.
    ''' </summary>
    Public SupplierNumber As Integer = 0

    ''' <summary>
    ''' Runs on every way out, including after a save and the Button1 close, so frmSupply is always
    ''' enabled and brought to the front again.
    ''' </summary>
    Private Sub frmAddressBook_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        frmSupply.Enabled = True
        frmSupply.TopMost = True
    End Sub

    Private Sub frmAddressBook_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            With DataGridView1
                ' Row order is the index contract: row i matches arr(i) in FillSupplierData,
                ' arr(i+5) and art(i+5) in Button2_Click, and the row numbers in CellEndEdit's
                ' Select Case, so adding a row means editing all of them.
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Full Name"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Description"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Address 1"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Address 2"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "City"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Province"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Postal code"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Country"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Phone"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Fax"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Email"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Web site"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Tax 1 Name"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Tax 1 number"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Tax 1 Rate"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Tax 2 Name"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Tax 2 number"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Tax 2 Rate"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Tax 3 Name"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Tax 3 number"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Tax 3 Rate"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Tax 4 Name"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Tax 4 number"
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Tax 4 Rate"

                ' Row 24 is the last, giving 25 rows, the same count as the names in
                ' FillSupplierData's column list.
                .Rows.Add()
                .Rows(.RowCount - 1).Cells(0).Value = "Default payment days"

                ' A new supplier keeps every value cell empty.
                If SupplierNumber > 0 Then
                    FillSupplierData()
                End If
                .Focus()

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub FillSupplierData()
        Try
            With DataGridView1
                ' 25 names in grid row order, so arr(i) is the column shown in row i.
                Dim cols As String = "FullName,Description,Address1,Address2,City,Province,Postal,Country,Phone,Fax,Email,WWW,Tax_1_Name,Tax_1_Number,Tax_1_Rate,Tax_2_Name,Tax_2_Number,Tax_2_Rate,Tax_3_Name,Tax_3_Number,Tax_3_Rate,Tax_4_Name,Tax_4_Number,Tax_4_Rate,DefaultPaymentDays"
                Dim arr() As String = Split(cols, ",")
                Using OleDbConn As New OleDbConnection(Class_db.dbp())
                    ' SupplierNumber is quoted, so it is compared with IDNumber as text.
                    Dim sql As String = "SELECT * FROM AddressBook where Type='SUP' and IDNumber = '" & SupplierNumber & "'"
                    Dim oleDbCmd As New OleDbCommand(sql, OleDbConn)
                    OleDbConn.Open()
                    Dim dbr As OleDbDataReader = oleDbCmd.ExecuteReader(CommandBehavior.CloseConnection)
                    ' Only the first matching row is used because Exit While stops after it; with
                    ' no match the value cells stay empty.
                    While dbr.Read()
                        For i As Integer = 0 To .RowCount - 1
                            ' The loop runs over every grid row, so the grid must not hold more
                            ' rows than arr has names.
                            .Rows(i).Cells(1).Value = Trim(dbr(arr(i)))
                        Next
                        Exit While
                    End While
                    OleDbConn.Close()
                End Using
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        ' After the full name row is edited, GetSupplierName shows any similar existing supplier
        ' name in Label2 as a hint; this check uses CurrentRow rather than e.RowIndex.
        If DataGridView1.CurrentRow.Index = 0 Then
            GetSupplierName(DataGridView1.CurrentRow.Cells(1).Value)
        End If
        Try
            With DataGridView1
                ' Outcome of the check: 0 passes, 1 is too long, 2 is not a decimal.
                Dim x As Integer = 0
                Select Case e.RowIndex
                    ' Name, address lines, city, province, country, email and web site allow at
                    ' most 50 characters.
                    Case 0, 2, 3, 4, 5, 7, 10, 11 'max length 50
                        If Len(Class_db.ocistiText(.Rows(e.RowIndex).Cells(1).Value)) > 50 Then
                            x = 1
                        Else
                            Exit Select
                        End If
                    Case 1  'max length 100
                        If Len(Class_db.ocistiText(.Rows(e.RowIndex).Cells(1).Value)) > 100 Then
                            x = 1
                        Else
                            Exit Select
                        End If
                    ' Postal code and the four tax name rows allow at most 10 characters.
                    Case 6, 12, 15, 18, 21
                        If Len(Class_db.ocistiText(.Rows(e.RowIndex).Cells(1).Value)) > 10 Then
                            x = 1
                        Else
                            Exit Select
                        End If
                    ' Phone, fax and the four tax number rows allow at most 30 characters.
                    Case 8, 9, 13, 16, 19, 22
                        If Len(Class_db.ocistiText(.Rows(e.RowIndex).Cells(1).Value)) > 30 Then
                            x = 1
                        Else
                            Exit Select
                        End If
                    ' The four tax rates and default payment days must convert to Decimal; the
                    ' implicit conversion throws for text such as "abc", which sets x to 2.
                    Case 14, 17, 20, 23, 24
                        Dim veri As Decimal
                        Try
                            veri = .Rows(e.RowIndex).Cells(1).Value
                        Catch ex As Exception
                            x = 2
                        End Try
                End Select
                ' Red text is the only record that a cell failed, and Button2_Click reads it to
                ' block saving.
                Select Case x
                    Case 1
                        MessageBox.Show("ERROR: Too long entry ...", frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .Rows(e.RowIndex).Cells(1).Style.ForeColor = Color.Red
                    Case 2
                        MessageBox.Show("ERROR: Decimal value expected!", frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .Rows(e.RowIndex).Cells(1).Style.ForeColor = Color.Red
                End Select
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub DataGridView1_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        ' Editing a cell returns it to black, and CellEndEdit marks it again if the new value
        ' fails.
        DataGridView1.Rows(e.RowIndex).Cells(1).Style.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Keeps the label column out of reach: a selection landing in column 0 moves to column 1 of
    ''' the same row.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.CurrentCell.ColumnIndex = 0 Then
            DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1)
        End If
    End Sub

    ''' <summary>
    ''' Closes without saving; FormClosing then restores frmSupply.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            With DataGridView1
                ' Row 0 holds the full name, which must be non-empty after trimming.
                If .Rows(0).Cells(1).Value = Nothing Or Trim(.Rows(0).Cells(1).Value) = "" Then
                    MessageBox.Show("ERROR: Cannot save!" & vbNewLine & "Full name cannot be empty string!", frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
                ' Any value left red by CellEndEdit stops the save.
                For i As Integer = 0 To .RowCount - 1 ' check for errors
                    If .Rows(i).Cells(1).Style.ForeColor = Color.Red Then
                        MessageBox.Show("ERROR: Cannot save!" & vbNewLine & "Please fix errors and try again", frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                Next
                ' 30 columns: five set by the code first, then the 25 grid fields, so grid row i
                ' maps to index i+5. colt marks each column A for text or N for numeric, which
                ' decides the parameter type and the default for an empty cell.
                Dim cols As String = "Type,OwnerID,IDNumber,ParentID,ChildID,FullName,Description,Address1,Address2,City,Province,Postal,Country,Phone,Fax,Email,WWW,Tax_1_Name,Tax_1_Number,Tax_1_Rate,Tax_2_Name,Tax_2_Number,Tax_2_Rate,Tax_3_Name,Tax_3_Number,Tax_3_Rate,Tax_4_Name,Tax_4_Number,Tax_4_Rate,DefaultPaymentDays"
                Dim colt As String = "A,N,A,A,A,A,A,A,A,A,A,A,A,A,A,A,A,A,A,N,A,A,N,A,A,N,A,A,N,N"
                Dim arr() As String = Split(cols, ",")
                Dim art() As String = Split(colt, ",")
                ' Values for the first five columns of an INSERT: Type 'SUP', OwnerID 2, IDNumber
                ' from NextID as quoted text, and empty ParentID and ChildID. NextID is called
                ' even when an UPDATE follows.
                Dim gen_cols_val As String = "'SUP',2,'" & NextID() & "','',''"
                Dim gen_cols As String = ""
                ' Values in the order of the ? placeholders; OleDb binds parameters by position,
                ' not by name.
                Dim pars As New List(Of Object)
                For i As Integer = 0 To .RowCount - 1
                    ' A filled cell becomes a ? in both the VALUES list and the SET list. For
                    ' example, row 14 (Tax 1 Rate) maps to index 19, which is N, so "7.5" is added
                    ' as Decimal 7.5.
                    If .Rows(i).Cells(1).Value <> Nothing And Trim(.Rows(i).Cells(1).Value) <> "" Then
                        If art(i + 5) = "A" Then
                            gen_cols_val += ",?"
                            gen_cols += arr(i + 5) & "=?,"
                            pars.Add(CStr(.Rows(i).Cells(1).Value))
                        Else
                            gen_cols_val += ",?"
                            gen_cols += arr(i + 5) & "=?,"
                            pars.Add(CDec(.Rows(i).Cells(1).Value))
                        End If
                    Else
                        If art(i + 5) = "A" Then
                            gen_cols_val += ",''"
                            gen_cols += arr(i + 5) & "='',"
                        Else
                            gen_cols_val += ",0"
                            gen_cols += arr(i + 5) & "=0,"
                        End If
                    End If
                Next
                ' Removes the trailing comma; every row adds one SET entry, so the string is never
                ' empty here.
                gen_cols = Strings.Left(gen_cols, Len(gen_cols) - 1)
                Using OleDbConn As New OleDbConnection(Class_db.dbp())
                    Dim sql As String = "INSERT INTO AddressBook (" & cols & ") values (" & gen_cols_val & ")"
                    ' A positive SupplierNumber switches to an UPDATE. The same pars still fit,
                    ' because the SET list and the VALUES list have their placeholders in the same
                    ' order.
                    If SupplierNumber > 0 Then
                        sql = "Update AddressBook set " & gen_cols & " where Type='SUP' and IDNumber='" & SupplierNumber & "'"
                    End If
                    Dim oleDbCmd As New OleDbCommand(sql, OleDbConn)
                    For p As Integer = 0 To pars.Count - 1
                        ' The names are only labels; the position in pars is what matches each ?.
                        oleDbCmd.Parameters.AddWithValue("@p" & p, pars(p))
                    Next
                    OleDbConn.Open()
                    oleDbCmd.ExecuteNonQuery()
                    OleDbConn.Close()
                End Using
            End With
            ' The list in frmSupply is refreshed only after a successful write; on any exception
            ' the form stays open with the message.
            frmSupply.FillVendors()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the first supplier whose FullName contains the typed text, with % on both sides of the
    ''' LIKE pattern, and shows it in Label2. Label2 is cleared first, so an old hint disappears
    ''' when nothing matches.
    ''' </summary>
    Function GetSupplierName(ByVal TypedText As String) As String
        Dim Result As String = ""
        Label2.Text = ""
        Try
            Using OleDbConn As New OleDbConnection(Class_db.dbp())
                Dim sql As String = "SELECT top 1 (FullName) FROM AddressBook where Type='SUP' and FullName like ?"
                Dim oleDbCmd As New OleDbCommand(sql, OleDbConn)
                oleDbCmd.Parameters.AddWithValue("@TypedText", "%" & TypedText & "%")
                OleDbConn.Open()
                Dim dbr As OleDbDataReader = oleDbCmd.ExecuteReader(CommandBehavior.CloseConnection)
                While dbr.Read()
                    Label2.Text = "Similar exist: " & Trim(dbr("FullName"))
                    Exit While
                End While
                OleDbConn.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Sorts supplier IDNumbers in descending order and takes the first plus one. Multiplying by 1
    ''' makes the sort numeric, so "10" ranks above "9". For example, a highest value of 41 gives
    ''' 42, and no suppliers gives 1. If an exception occurs before the check at the end of the Try
    ''' block, the function returns 0.
    ''' </summary>
    Function NextID() As Integer
        Dim Result As Integer = 0
        Try
            Using OleDbConn As New OleDbConnection(Class_db.dbp())
                Dim sql As String = "SELECT IDNumber FROM AddressBook where Type='SUP' order by IDNumber*1 desc"
                Dim oleDbCmd As New OleDbCommand(sql, OleDbConn)
                OleDbConn.Open()
                Dim dbr As OleDbDataReader = oleDbCmd.ExecuteReader(CommandBehavior.CloseConnection)
                While dbr.Read()
                    Result = CInt(dbr("IDNumber")) + 1
                    Exit While
                End While
                OleDbConn.Close()
            End Using
            If Result = 0 Then Result = 1
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return Result
    End Function
End Class
