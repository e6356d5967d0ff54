Imports System.Data.OleDb

''' <summary>
''' The customer record of the Customer table (applications database): index, company name and a
''' contact line. Saving writes the record and makes it the current customer cCustomer.
''' </summary>
Public Class frmCustomer
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtCustomerIndex As New TextBox With {.ReadOnly = True, .TabStop = False, .Location = New Point(100, 12), .Width = 80}
    Friend WithEvents txtCompanyName As New TextBox With {.Location = New Point(100, 42), .Width = 270}
    Friend WithEvents txtContact As New TextBox With {.Location = New Point(100, 72), .Width = 270}
    Friend WithEvents btnSave As New Button With {.Text = "&Save", .Location = New Point(214, 108)}
    Friend WithEvents btnClose As New Button With {.Text = "&Close", .Location = New Point(295, 108), .DialogResult = DialogResult.Cancel}

    ''' <summary>
    ''' "" opens empty, "0" opens for a new customer (nextCustomer gives it its index), any other
    ''' index opens that customer's record, or cCustomer's data where the table has no such record.
    ''' </summary>
    Public Sub New(ByVal sCustomerIndex As String)
        Dim oCompanyName As Object

        SetupDialog(Me, "Customer Information", New Size(384, 144), {txtCustomerIndex, txtCompanyName, txtContact, btnSave, btnClose}, btnSave, btnClose, "Customer No.", "Company", "Contact")

        txtCustomerIndex.Text = sCustomerIndex
        If Val(sCustomerIndex) = 0 Then Return
        oCompanyName = RunCustomerSql("SELECT CompanyName FROM Customer WHERE CustomerIndex = ?", CInt(sCustomerIndex))
        If oCompanyName IsNot Nothing Then
            txtCompanyName.Text = oCompanyName.ToString
            txtContact.Text = RunCustomerSql("SELECT Contact FROM Customer WHERE CustomerIndex = ?", CInt(sCustomerIndex)).ToString
        ElseIf sCustomerIndex = cCustomer.CustomerIndex Then
            txtCompanyName.Text = cCustomer.CompanyName
            txtContact.Text = cCustomer.Contact
        End If
    End Sub

    ''' <summary>
    ''' Moves the form to a new, empty customer with the next free index.
    ''' </summary>
    Public Sub nextCustomer()
        txtCustomerIndex.Text = NextFreeIndex().ToString
        txtCompanyName.Clear()
        txtContact.Clear()
    End Sub

    Private Function NextFreeIndex() As Integer
        Dim oMaximum As Object = RunCustomerSql("SELECT MAX(CustomerIndex) FROM Customer")
        If oMaximum Is Nothing OrElse IsDBNull(oMaximum) Then Return 1
        Return CInt(oMaximum) + 1
    End Function

    ''' <summary>
    ''' Runs one statement on the applications database with its "?" values in order, and returns
    ''' the first column of the first row (Nothing when there is no row).
    ''' </summary>
    Private Function RunCustomerSql(ByVal sSql As String, ByVal ParamArray oValues() As Object) As Object
        Dim con As New OleDbConnection(sApplicationsConnectionString)
        Try
            Return NewCommand(con, sSql, oValues).ExecuteScalar()
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes the record (a new one when its index is not in the table yet) and makes it cCustomer.
    ''' A customer without a company name is not saved.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim iCustomerIndex As Integer

        If Trim(txtCompanyName.Text) = "" Then
            MsgBox("Please enter the company name.", MsgBoxStyle.Exclamation, "Customer Information")
            Return
        End If
        If Val(txtCustomerIndex.Text) = 0 Then txtCustomerIndex.Text = NextFreeIndex().ToString
        iCustomerIndex = CInt(txtCustomerIndex.Text)
        If CInt(RunCustomerSql("SELECT COUNT(*) FROM Customer WHERE CustomerIndex = ?", iCustomerIndex)) = 0 Then
            RunCustomerSql("INSERT INTO Customer (CompanyName, Contact, CustomerIndex) VALUES (?, ?, ?)", txtCompanyName.Text, txtContact.Text, iCustomerIndex)
        Else
            RunCustomerSql("UPDATE Customer SET CompanyName = ?, Contact = ? WHERE CustomerIndex = ?", txtCompanyName.Text, txtContact.Text, iCustomerIndex)
        End If
        cCustomer.CustomerIndex = iCustomerIndex.ToString
        cCustomer.CompanyName = txtCompanyName.Text
        cCustomer.Contact = txtContact.Text
        DialogResult = DialogResult.OK
    End Sub
End Class
