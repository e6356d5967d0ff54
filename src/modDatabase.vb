Imports System.Data.OleDb

''' <summary>
''' Reading and storing through the meters and applications databases.
''' </summary>
Module modDatabase
    ' The meters and applications databases beside the executable; a test may point them elsewhere.
    Public sMetersConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & System.IO.Path.Combine(Application.StartupPath, "Data", "Meters.db")
    Public sApplicationsConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & System.IO.Path.Combine(Application.StartupPath, "Data", "Applications.db")

    ''' <summary>
    ''' Fills dsgDataSetMeters (Inline, M23_featurelist) from the meters database.
    ''' </summary>
    Public Sub LoadMeterTables()
        Dim con As New OleDbConnection(sMetersConnectionString)
        Dim da As New OleDbDataAdapter
        GetSpecifiedTableData(con, da, "Inline", "", "Inline", dsgDataSetMeters)
        GetSpecifiedTableData(con, da, "m23_featurelist", "", "M23_featurelist", dsgDataSetMeters)
    End Sub

    ''' <summary>
    ''' Replaces the rows of table sDataSetTableName of dsDataSet with "SELECT * FROM sTable sWhere".
    ''' </summary>
    Public Sub GetSpecifiedTableData(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter, ByVal sTable As String, ByVal sWhere As String, ByVal sDataSetTableName As String, ByRef dsDataSet As DataSet)
        If dsDataSet.Tables.Contains(sDataSetTableName) Then dsDataSet.Tables(sDataSetTableName).Clear()
        da.SelectCommand = New OleDbCommand("SELECT * FROM " & sTable & " " & sWhere, con)
        da.Fill(dsDataSet, sDataSetTableName)
    End Sub
    Public Sub UpdateApplicationTable(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
    End Sub
    Public Sub UpdatePipeTable(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
    End Sub
    Public Sub UpdateProcessParametersFlowRate(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
    End Sub
    Public Sub UpdateProcessParametersTemperature(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
    End Sub
    Public Sub UpdateProcessParametersPressure(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
    End Sub
    Public Sub UpdateOtherGasParameters(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
    End Sub
    Public Sub UpdateOtherLiquidParameters(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
    End Sub
    Public Sub UpdateLiquifiedGasParameters(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
    End Sub
    Public Sub SaveSpecifiedMeters(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
    End Sub
    Public Sub SaveSpecifiedAccessories(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
    End Sub
    Public Sub SetupOtherGasProperties(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter, ByVal sFluid As String)
    End Sub
    Public Sub SetupOtherLiquidProperties(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter, ByVal sFluid As String)
    End Sub
End Module
