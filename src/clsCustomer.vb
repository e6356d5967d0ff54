Imports System.Data.OleDb

''' <summary>
''' The customer an application belongs to. CustomerIndex is "" while no customer is associated.
''' </summary>
Public Class clsCustomer
    Public Property CustomerIndex As String = ""
    Public Property CompanyName As String = ""
    Public Property Contact As String = ""

    Public Sub ReadCustomerInformation(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter, ByVal iCustomerIndex As Integer)
        Dim drRow As DataRow = ReadTable(con, da, "SELECT * FROM Customer WHERE CustomerIndex = ?", iCustomerIndex).Rows(0)
        CustomerIndex = CStr(iCustomerIndex)
        CompanyName = drRow("CompanyName").ToString
        Contact = drRow("Contact").ToString
    End Sub

    ''' <summary>
    ''' Returns the index of the customer in row iRow of the Customer table, as frmDataBaseOpen lists it.
    ''' </summary>
    Public Function GetCustomerIndex(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter, ByVal iRow As Integer) As Integer
        Return ReadTable(con, da, "SELECT * FROM Customer ORDER BY CustomerIndex").Rows(iRow)("CustomerIndex")
    End Function
End Class
