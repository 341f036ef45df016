Imports System.Data.OleDb
''' <summary>
''' Supplier picker: lists the suppliers (AddressBook, Type 'SUP'), opens frmAddressBook to add or
''' edit one, and hands the chosen one to frmMain.
''' </summary>
Public Class frmSupply

    Private Sub frmSupply_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillVendors()
    End Sub

    Private Sub frmSupply_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        frmMain.Enabled = True
    End Sub

    Public Sub FillVendors()
        Try
            DataGridView1.Rows.Clear()
            Using OleDbConn As New OleDbConnection(Class_db.dbp())
                Dim oleDbCmd As New OleDbCommand("SELECT IDNumber, FullName FROM AddressBook where Type='SUP' order by FullName", OleDbConn)
                OleDbConn.Open()
                Dim dbr As OleDbDataReader = oleDbCmd.ExecuteReader(CommandBehavior.CloseConnection)
                While dbr.Read()
                    DataGridView1.Rows.Add(Trim(dbr("IDNumber")), Trim(dbr("FullName")))
                End While
                OleDbConn.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub OpenAddressBook(supplierNumber As Integer)
        frmAddressBook.SupplierNumber = supplierNumber
        Me.Enabled = False
        frmAddressBook.Show()
        frmAddressBook.BringToFront()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        OpenAddressBook(0)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        OpenAddressBook(CInt(DataGridView1.CurrentRow.Cells(0).Value))
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            If DataGridView1.CurrentRow Is Nothing Then Exit Sub
            Dim vendorID As String = DataGridView1.CurrentRow.Cells(0).Value
            Dim vendorName As String = DataGridView1.CurrentRow.Cells(1).Value
            If frmMain.FromInventoryFrm Then
                frmMain.DataGridView1.Rows(frmMain.Row_).Cells(4).Value = vendorName
                frmMain.DataGridView1.Rows(frmMain.Row_).Cells(7).Value = vendorID
            Else
                Using OleDbConn As New OleDbConnection(Class_db.dbp())
                    Dim oleDbCmd As New OleDbCommand("update ItemMaster set VendorIDNumber=?, VendorFullName=? where RID=?", OleDbConn)
                    oleDbCmd.Parameters.AddWithValue("@VendorIDNumber", vendorID)
                    oleDbCmd.Parameters.AddWithValue("@VendorFullName", vendorName)
                    oleDbCmd.Parameters.AddWithValue("@RID", frmMain.RID)
                    OleDbConn.Open()
                    oleDbCmd.ExecuteNonQuery()
                    OleDbConn.Close()
                End Using
                frmMain.RefreshData()
            End If
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
