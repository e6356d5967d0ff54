Imports System.IO

''' <summary>
''' The databases: the shipped meters data through the project's given SQL, and storing and
''' loading applications.
''' </summary>
<Collection("Program")>
Public Class DatabaseTests

    ''' <summary>
    ''' The program's own OleDb stand-in type (System.Data's type of the same name makes the plain
    ''' name ambiguous here).
    ''' </summary>
    Private Function NewOleDb(ByVal sType As String, ParamArray oArgs() As Object) As Object
        Return Activator.CreateInstance(GetType(clsCustomer).Assembly.GetType("System.Data.OleDb." & sType), oArgs)
    End Function

    <Fact>
    Public Sub AccessoriesSqlOrdersByIndex()
        InitializeGlobals()
        Dim ds As New DataSet
        GetSpecifiedTableData(NewOleDb("OleDbConnection", sMetersConnectionString), NewOleDb("OleDbDataAdapter"), "Accessories", "WHERE (ItemNumber = 4 Or ItemNumber = 7) ORDER BY Index ASC", "Accessories", ds)
        Assert.Equal(6, ds.Tables("Accessories").Rows.Count)
        Assert.Equal(15, dsgDataSetMeters.Tables("Inline").Rows.Count)
    End Sub
End Class
