Imports System.Data.OleDb
Imports System.Linq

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

    ''' <summary>
    ''' A command of sSql on con with the values of its "?" placeholders, in order.
    ''' </summary>
    Friend Function NewCommand(ByVal con As OleDbConnection, ByVal sSql As String, ByVal oValues() As Object) As OleDbCommand
        NewCommand = New OleDbCommand(sSql, con)
        For Each oValue As Object In oValues
            NewCommand.Parameters.AddWithValue("?", oValue)
        Next
    End Function

    ''' <summary>
    ''' The rows of the query sSql with the values of its "?" placeholders.
    ''' </summary>
    Friend Function ReadTable(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter, ByVal sSql As String, ByVal ParamArray oValues() As Object) As DataTable
        Dim ds As New DataSet
        da.SelectCommand = NewCommand(con, sSql, oValues)
        da.Fill(ds, "Result")
        Return ds.Tables("Result")
    End Function

    ''' <summary>
    ''' Deletes the rows of sTable whose sKeyColumn is oKey, then adds a row (oKey, values of
    ''' sColumns) for each value array of oRows: storing again replaces, never doubles.
    ''' </summary>
    Private Sub ReplaceRows(ByVal con As OleDbConnection, ByVal sTable As String, ByVal sKeyColumn As String, ByVal oKey As Object, ByVal sColumns As String, ByVal oRows As IEnumerable(Of Object()))
        NewCommand(con, "DELETE FROM " & sTable & " WHERE " & sKeyColumn & " = ?", {oKey}).ExecuteNonQuery()
        For Each oRow As Object() In oRows
            NewCommand(con, "INSERT INTO " & sTable & " (" & sKeyColumn & ", " & sColumns & ") VALUES (?" & Replace(Space(oRow.Length), " ", ", ?") & ")", {oKey}.Concat(oRow).ToArray()).ExecuteNonQuery()
        Next
    End Sub

    ''' <summary>
    ''' One value array per condition: its number, then the values fnValues gives for it.
    ''' </summary>
    Private Function ConditionRows(ByVal fnValues As Func(Of clsProcessCondition, Object())) As IEnumerable(Of Object())
        Return From iCondition In {1, 2, 3} Select {CObj(iCondition)}.Concat(fnValues(cApplication.ProcessConditions()(iCondition - 1))).ToArray()
    End Function

    ''' <summary>
    ''' Adds the application, or updates it when it was stored before, and sets
    ''' cApplication.ApplicationIndex. Without a customer the company name is " ".
    ''' </summary>
    Public Sub UpdateApplicationTable(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
        If cApplication.ApplicationIndex = 0 Then
            cApplication.ApplicationIndex = CInt(NewCommand(con, "SELECT IFNULL(MAX(ApplicationIndex), 0) + 1 FROM Application", {}).ExecuteScalar())
        End If
        Dim oCustomerIndex As Object = DBNull.Value
        Dim sCompanyName As String = " "
        If cCustomer.CustomerIndex <> "" Then
            oCustomerIndex = CInt(cCustomer.CustomerIndex)
            sCompanyName = cCustomer.CompanyName
        End If
        ReplaceRows(con, "Application", "ApplicationIndex", cApplication.ApplicationIndex, "ApplicationName, ApplicationFluidType, ApplicationFluid, CustomerIndex, CompanyName", {New Object() {cApplication.ApplicationName, cApplication.ApplicationFluidType, cApplication.ApplicationFluid, oCustomerIndex, sCompanyName}})
    End Sub

    Public Sub UpdatePipeTable(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
        With cApplication.cPipeData
            ReplaceRows(con, "AppPipe", "ApplicationIndex", cApplication.ApplicationIndex, "ApplicationPipeType, ApplicationPipeOD, DIN_Number, PipeInsideDiameter, ApplicationPipeUnits", {New Object() {.ApplicationPipeType, .ApplicationPipeOD, .DIN_Number, .PipeInsideDiameter, .ApplicationPipeUnits}})
        End With
    End Sub

    ''' <summary>
    ''' Stores each condition's flow rate with the density and viscosity it is read with.
    ''' </summary>
    Public Sub UpdateProcessParametersFlowRate(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
        ReplaceRows(con, "AppFlowRate", "ApplicationIndex", cApplication.ApplicationIndex, "Condition, FlowRateValue, FlowRateUnit, FlowRateTime, FlowRateType, DensityValue, DensityUnit, ViscosityValue, ViscosityUnit",
                    ConditionRows(Function(c) New Object() {c.FlowRateValue, c.FlowRateUnit, c.FlowRateTime, CInt(c.FlowRateType), c.DensityValue, c.DensityUnit, c.ViscosityValue, c.ViscosityUnit}))
    End Sub

    Public Sub UpdateProcessParametersTemperature(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
        ReplaceRows(con, "AppTemperature", "ApplicationIndex", cApplication.ApplicationIndex, "Condition, TemperatureValue, TemperatureUnit", ConditionRows(Function(c) New Object() {c.TemperatureValue, c.TemperatureUnit}))
    End Sub

    Public Sub UpdateProcessParametersPressure(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
        ReplaceRows(con, "AppPressure", "ApplicationIndex", cApplication.ApplicationIndex, "Condition, PressureValue, PressureUnit", ConditionRows(Function(c) New Object() {c.PressureValue, c.PressureUnit}))
    End Sub

    ''' <summary>
    ''' Stores the density and viscosity of the application's named fluid at each condition in
    ''' sTable (OtherGas, OtherLiquid or LiquifiedGas).
    ''' </summary>
    Private Sub UpdateFluidParameters(ByVal con As OleDbConnection, ByVal sTable As String)
        ReplaceRows(con, sTable, "FluidName", cApplication.ApplicationFluid, "Condition, DensityValue, DensityUnit, ViscosityValue, ViscosityUnit", ConditionRows(Function(c) New Object() {c.DensityValue, c.DensityUnit, c.ViscosityValue, c.ViscosityUnit}))
    End Sub

    Public Sub UpdateOtherGasParameters(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
        UpdateFluidParameters(con, "OtherGas")
    End Sub

    Public Sub UpdateOtherLiquidParameters(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
        UpdateFluidParameters(con, "OtherLiquid")
    End Sub

    Public Sub UpdateLiquifiedGasParameters(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
        UpdateFluidParameters(con, "LiquifiedGas")
    End Sub

    ''' <summary>
    ''' Stores colSpecifiedMeters, numbered 1, 2, ... in collection order (MeterNumber).
    ''' </summary>
    Public Sub SaveSpecifiedMeters(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
        Dim colRows As New List(Of Object())
        For Each cMeter As clsSpecifiedMeter In colSpecifiedMeters
            With cMeter
                colRows.Add({colRows.Count + 1, .MeterIndex, .TagNumber, .ParentNumber, .ProcessFluid, .ElectronicsMounting, .DisplayOptions, .InputPower, .OutputSignal, .ProcessTemperature, .PressureTransducer, .ProcessConnection_Flange, .ConnectionMaterial, .ProbeLength_MeterSize, .MeterMaterial, .MeterSizeName, .InsideDiameter, .InsidiameterUnit, .ExtZeroScale, .ExtFullScale, .SpecifiedMeterWarnings, .SerialNumber, .SpecialNotes, .PrintInfo, .HasBeenPrinted})
            End With
        Next
        ReplaceRows(con, "SpecifiedMeters", "ApplicationIndex", cApplication.ApplicationIndex, "MeterNumber, MeterIndex, TagNumber, ParentNumber, ProcessFluid, ElectronicsMounting, DisplayOptions, InputPower, OutputSignal, ProcessTemperature, PressureTransducer, ProcessConnection_Flange, ConnectionMaterial, ProbeLength_MeterSize, MeterMaterial, MeterSizeName, InsideDiameter, InsidiameterUnit, ExtZeroScale, ExtFullScale, SpecifiedMeterWarnings, SerialNumber, SpecialNotes, PrintInfo, HasBeenPrinted", colRows)
    End Sub

    ''' <summary>
    ''' Stores the selected accessories of each specified meter under its MeterNumber.
    ''' </summary>
    Public Sub SaveSpecifiedAccessories(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter)
        Dim colRows As New List(Of Object())
        Dim iMeterNumber As Integer
        For Each cMeter As clsSpecifiedMeter In colSpecifiedMeters
            iMeterNumber += 1
            For Each drAccessory As DataRow In cMeter.SelectedAccessories.Tables("Accessories").Rows
                colRows.Add({iMeterNumber, drAccessory("Qty"), drAccessory("OrderCode"), drAccessory("Description")})
            Next
        Next
        ReplaceRows(con, "SpecifiedAccessories", "ApplicationIndex", cApplication.ApplicationIndex, "MeterNumber, Qty, OrderCode, Description", colRows)
    End Sub

    ''' <summary>
    ''' Puts the stored density and viscosity of drRow onto cCondition.
    ''' </summary>
    Friend Sub SetDensityViscosity(ByVal cCondition As clsProcessCondition, ByVal drRow As DataRow)
        cCondition.DensityValue = drRow("DensityValue")
        cCondition.DensityUnit = drRow("DensityUnit")
        cCondition.ViscosityValue = drRow("ViscosityValue")
        cCondition.ViscosityUnit = drRow("ViscosityUnit")
    End Sub

    ''' <summary>
    ''' Puts the stored density and viscosity of fluid sFluid in sTable onto the application's
    ''' conditions.
    ''' </summary>
    Private Sub SetupFluidProperties(ByVal con As OleDbConnection, ByVal da As OleDbDataAdapter, ByVal sTable As String, ByVal sFluid As String)
        For Each drRow As DataRow In ReadTable(con, da, "SELECT * FROM " & sTable & " WHERE FluidName = ?", sFluid).Rows
            SetDensityViscosity(cApplication.ProcessConditions()(CInt(drRow("Condition")) - 1), drRow)
        Next
    End Sub

    Public Sub SetupOtherGasProperties(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter, ByVal sFluid As String)
        SetupFluidProperties(con, da, "OtherGas", sFluid)
    End Sub

    Public Sub SetupOtherLiquidProperties(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter, ByVal sFluid As String)
        SetupFluidProperties(con, da, "OtherLiquid", sFluid)
    End Sub
End Module
