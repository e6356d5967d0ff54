''' <summary>
''' The databases: the shipped meters data through the project's given SQL, and storing and
''' loading applications in a temporary applications database.
''' </summary>
<Collection("Program")>
Public Class DatabaseTests
    Implements IDisposable

    ''' <summary>
    ''' Saved when the test object is built, so Dispose can put the connection string back after
    ''' UseTemporaryApplicationsDatabase changes it. xUnit builds a new instance for every test and
    ''' disposes it afterwards, so each test restores its own value.
    ''' </summary>
    Private ReadOnly sSavedConnectionString As String = sApplicationsConnectionString
    ''' <summary>
    ''' One adapter is shared by every store and load step in a test. It is built through NewOleDb,
    ''' so it is the OleDbDataAdapter of the program's own assembly, whose Fill closes a connection
    ''' again if it was closed before the fill.
    ''' </summary>
    Private ReadOnly da As Object = NewOleDb("OleDbDataAdapter")

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Later tests in the "Program" collection then open the original applications database
        ' again.
        sApplicationsConnectionString = sSavedConnectionString
    End Sub

    ''' <summary>
    ''' The program's own OleDb stand-in type (System.Data's type of the same name makes the plain
    ''' name ambiguous here).
    ''' </summary>
    Private Shared Function NewOleDb(ByVal sType As String, ParamArray oArgs() As Object) As Object
        ' The type is looked up by full name in the assembly that holds clsCustomer, and oArgs go
        ' to the constructor that matches them. A name not found there gives Nothing, and
        ' CreateInstance then throws.
        Return Activator.CreateInstance(GetType(clsCustomer).Assembly.GetType("System.Data.OleDb." & sType), oArgs)
    End Function

    ''' <summary>
    ''' A new temporary applications database and fresh globals; returns a connection to it.
    ''' </summary>
    Private Function UseTemporaryApplications() As Object
        ' The database switch must come before the connection is built, because the connection
        ' takes sApplicationsConnectionString as it is at that moment. The connection is not
        ' opened here; the first command opens it.
        UseTemporaryApplicationsDatabase()
        InitializeGlobals()
        Return NewOleDb("OleDbConnection", sApplicationsConnectionString)
    End Function

    ''' <summary>
    ''' The store steps of frmSpecifyMeter.StoreToDatabase, in its order.
    ''' </summary>
    Private Sub StoreApplication(ByVal con As Object)
        ' Every step gets the same connection and the same adapter. Changing this order makes the
        ' test stop matching what the form stores.
        UpdateApplicationTable(con, da)
        UpdatePipeTable(con, da)
        UpdateProcessParametersFlowRate(con, da)
        UpdateProcessParametersTemperature(con, da)
        UpdateProcessParametersPressure(con, da)
        UpdateOtherGasParameters(con, da)
        SaveSpecifiedMeters(con, da)
        SaveSpecifiedAccessories(con, da)
    End Sub

    ''' <summary>
    ''' SQLite returns COUNT(*) as a 64-bit integer. That is why this returns Long and why the
    ''' expected counts are written 1L, 2L and so on.
    ''' </summary>
    Private Function CountRows(ByVal con As Object, ByVal sTable As String) As Long
        Return NewOleDb("OleDbCommand", "SELECT COUNT(*) FROM " & sTable, con).ExecuteScalar()
    End Function

    <Fact>
    Public Sub GivenSqlLoadsShippedAccessoriesAndM22Features()
        ' This test reads the shipped meters database, not a temporary one.
        InitializeGlobals()
        Dim con As Object = NewOleDb("OleDbConnection", sMetersConnectionString)
        Dim ds As New DataSet
        ' The Access-style filter goes through unchanged. The bare Index in ORDER BY is quoted
        ' before SQLite sees it, and the order codes are expected in that Index order.
        GetSpecifiedTableData(con, da, "Accessories", "WHERE (ItemNumber = 4 Or ItemNumber = 7) ORDER BY Index ASC", "Accessories", ds)
        Assert.Equal({"A1", "A2", "A3", "A4", "B1", "B2"}, From drRow As DataRow In ds.Tables("Accessories").Rows Select CStr(drRow("ordercode")))
        ' Every opening of the form fills its tables again: the rows are replaced, not doubled.
        GetSpecifiedTableData(con, da, "m22_featurelist", "WHERE featurenumber = 4", "Size", ds)
        ' Filling "Size" a second time must still leave 15 rows, not 30.
        GetSpecifiedTableData(con, da, "m22_featurelist", "WHERE featurenumber = 4", "Size", ds)
        Assert.Equal(15, ds.Tables("Size").Rows.Count)
        ' The Inline sizes table held by the globals has the same 15 rows.
        Assert.Equal(15, dsgDataSetMeters.Tables("Inline").Rows.Count)
    End Sub

    <Fact>
    Public Sub StoreThenLoadGivesBackApplicationPipeConditionsAndOtherGas()
        Dim con As Object = UseTemporaryApplications()
        cApplication.ApplicationName = "Digester"
        cApplication.ApplicationFluidType = "Other Gas"
        cApplication.ApplicationFluid = "Biogas"
        With cApplication.cPipeData
            .ApplicationPipeType = "DIN Pipe"
            .ApplicationPipeOD = "DN 100"
            .DIN_Number = 2
            .PipeInsideDiameter = 107.1
            .ApplicationPipeUnits = "mm"
        End With
        Dim iCondition As Integer
        ' iCondition counts from 1. The third condition therefore gets 300 Nm^3/hr, 3 bar-G, 60 C,
        ' 4.5 kg/m^3 and 0.03.
        For Each cCondition As clsProcessCondition In cApplication.ProcessConditions()
            iCondition += 1
            cCondition.FlowRateValue = 100 * iCondition
            cCondition.FlowRateUnit = "Nm^3"
            cCondition.FlowRateTime = "hr"
            cCondition.FlowRateType = FlowRateTypes.NORMAL
            cCondition.PressureValue = iCondition
            cCondition.PressureUnit = "bar-G"
            cCondition.TemperatureValue = 20 * iCondition
            cCondition.TemperatureUnit = "C"
            cCondition.DensityValue = 1.5 * iCondition
            cCondition.DensityUnit = "kg/m^3"
            cCondition.ViscosityValue = 0.01 * iCondition
        Next
        StoreApplication(con)

        ' The globals are reset before loading, so every value asserted below has to come from the
        ' database.
        InitializeGlobals()
        SetupOtherGasProperties(con, da, "Biogas")
        ' 3.0 is 1.5 × 2, the density stored for the second condition.
        Assert.Equal(3.0, cApplication.cProcessCondNom.DensityValue)
        Assert.Equal("kg/m^3", cApplication.cProcessCondNom.DensityUnit)
        ' Row 0 is the only application in the fresh database, and loading it sets
        ' ApplicationIndex for the pipe and condition reads.
        cApplication.GetApplicationInformation(con, da, 0)
        Assert.Equal({"Digester", "Other Gas", "Biogas"}, {cApplication.ApplicationName, cApplication.ApplicationFluidType, cApplication.ApplicationFluid})
        cApplication.cPipeData.GetApplicationPipeInformation(con, da, cApplication.ApplicationIndex)
        With cApplication.cPipeData
            Assert.Equal({"DIN Pipe", "DN 100", "2", "107.1", "mm"}, {.ApplicationPipeType, .ApplicationPipeOD, CStr(.DIN_Number), CStr(.PipeInsideDiameter), .ApplicationPipeUnits})
        End With
        ' Argument 3 reads the third stored condition. ViscosityUnit was never set before the
        ' store, yet it is expected back as cP.
        cApplication.cProcessCondMax.GetApplicationProcessParameters(con, da, cApplication.ApplicationIndex, 3)
        With cApplication.cProcessCondMax
            Assert.Equal(FlowRateTypes.NORMAL, .FlowRateType)
            Assert.Equal({"300", "Nm^3", "hr", "3", "bar-G", "60", "C", "4.5", "0.03", "cP"}, {CStr(.FlowRateValue), .FlowRateUnit, .FlowRateTime, CStr(.PressureValue), .PressureUnit, CStr(.TemperatureValue), .TemperatureUnit, CStr(.DensityValue), CStr(.ViscosityValue), .ViscosityUnit})
        End With
    End Sub

    <Fact>
    Public Sub SecondStoreKeepsOneCopyOfMetersAndAccessories()
        Dim con As Object = UseTemporaryApplications()
        cApplication.ApplicationName = "Line 4"
        ' One DVH meter with a single accessory row; the DVE meter added below has none.
        Dim cMeter As New clsSpecifiedMeter With {.ParentNumber = "DVH", .TagNumber = "FT-1"}
        Dim dsSelected As DataSet = cMeter.SelectedAccessories
        dsSelected.Tables("Accessories").Rows.Add("2", "A3", "Flow computer")
        cMeter.SelectedAccessories = dsSelected
        colSpecifiedMeters.Add(cMeter)
        colSpecifiedMeters.Add(New clsSpecifiedMeter With {.ParentNumber = "DVE"})

        StoreApplication(con)
        Dim iApplicationIndex As Integer = cApplication.ApplicationIndex
        ' The same application is stored a second time without any change.
        StoreApplication(con)

        Assert.Equal(iApplicationIndex, cApplication.ApplicationIndex)
        ' One application, two meters, one accessory and three flow-rate rows (one for each
        ' process condition). The second store must have replaced or updated rows rather than
        ' added more.
        Assert.Equal({1L, 2L, 1L, 3L}, {CountRows(con, "Application"), CountRows(con, "SpecifiedMeters"), CountRows(con, "SpecifiedAccessories"), CountRows(con, "AppFlowRate")})
    End Sub

    <Fact>
    Public Sub CustomerOfStoredApplicationComesBackAndNoneWithout()
        Dim con As Object = UseTemporaryApplications()
        ' The "?" placeholders are filled by position. The names passed to AddWithValue are not
        ' used; only the order of the calls counts.
        Dim cmdInsert As Object = NewOleDb("OleDbCommand", "INSERT INTO Customer (CompanyName, Contact) VALUES (?, ?)", con)
        cmdInsert.Parameters.AddWithValue("CompanyName", "Acme")
        cmdInsert.Parameters.AddWithValue("Contact", "Ann")
        ' This is the first customer in a fresh database, which is why its index is later expected
        ' as "1".
        cmdInsert.ExecuteNonQuery()

        ' The customer is chosen in the dialog as StoreToDatabase does; Cancel chooses none.
        Dim foo As New frmDataBaseOpen
        ' Binds the grid to the customer table, as StoreToDatabase does before showing the dialog.
        foo.DataGrid1.DataSource = foo.dsDataSetCustomer.Customer
        AnswerNextDialog("Cancel")
        foo.ShowDialog()
        ' The choice is checked through btnOpen.DialogResult, not through the value ShowDialog
        ' returns.
        Assert.NotEqual(DialogResult.OK, foo.btnOpen.DialogResult)
        AnswerNextDialog("Open")
        foo.ShowDialog()
        Assert.Equal(DialogResult.OK, foo.btnOpen.DialogResult)
        ' The grid's current row is turned into a customer index and read into cCustomer, so the
        ' first store links that customer to the application.
        cCustomer.ReadCustomerInformation(con, da, cCustomer.GetCustomerIndex(con, da, foo.DataGrid1.CurrentRowIndex))
        cApplication.ApplicationName = "With customer"
        StoreApplication(con)
        ' Resetting the globals clears the customer, so the second application is stored with
        ' none.
        InitializeGlobals()
        cApplication.ApplicationName = "Without customer"
        StoreApplication(con)

        InitializeGlobals()
        ' A new open dialog lists both stored applications.
        Assert.Equal(2, New frmDataBaseOpen().dsAppOpenOnly.Application.Rows.Count)
        cApplication.GetApplicationInformation(con, da, 0)
        ' The CustomerIndex loaded with the application is the key used to read the customer back.
        cCustomer.ReadCustomerInformation(con, da, CInt(cCustomer.CustomerIndex))
        Assert.Equal({"With customer", "1", "Acme", "Ann"}, {cApplication.ApplicationName, cCustomer.CustomerIndex, cCustomer.CompanyName, cCustomer.Contact})
        cApplication.GetApplicationInformation(con, da, 1)
        ' Without a customer, CustomerIndex comes back empty and CompanyName comes back as a
        ' single space.
        Assert.Equal({"Without customer", "", " "}, {cApplication.ApplicationName, cCustomer.CustomerIndex, cCustomer.CompanyName})
    End Sub
End Class
