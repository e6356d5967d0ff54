Imports System.Data.OleDb

''' <summary>
''' The application being sized: its name, its fluid, its pipe and its minimum, nominal and maximum
''' process conditions.
''' </summary>
Public Class clsApplicationInfo
    Public cPipeData As New clsPipeData
    Public cProcessCondMin As New clsProcessCondition
    Public cProcessCondNom As New clsProcessCondition
    Public cProcessCondMax As New clsProcessCondition

    Public Property ApplicationName As String = ""
    ' Water, Liquid, Other Liquid, Other Gas or Liquified Gas; CheckVelocity treats every type that
    ' is not a liquid as a gas.
    Public Property ApplicationFluidType As String = "Water"
    Public Property ApplicationFluid As String = "Water"
    ' 0 until the application is stored to the database.
    Public Property ApplicationIndex As Integer

    ''' <summary>
    ''' The minimum, nominal and maximum conditions, in that order (condition numbers 1, 2, 3).
    ''' </summary>
    Friend Function ProcessConditions() As clsProcessCondition()
        Return {cProcessCondMin, cProcessCondNom, cProcessCondMax}
    End Function

    ''' <summary>
    ''' Reads the application in row iRow of the Application table, in the order frmDataBaseOpen
    ''' lists it, and the customer it is associated with.
    ''' </summary>
    Public Sub GetApplicationInformation(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter, ByVal iRow As Integer)
        Dim drRow As DataRow = ReadTable(con, da, "SELECT * FROM Application ORDER BY ApplicationIndex").Rows(iRow)
        ApplicationIndex = drRow("ApplicationIndex")
        ApplicationName = drRow("ApplicationName")
        ApplicationFluidType = drRow("ApplicationFluidType")
        ApplicationFluid = drRow("ApplicationFluid")
        cCustomer.CustomerIndex = drRow("CustomerIndex").ToString
        cCustomer.CompanyName = drRow("CompanyName")
    End Sub
End Class

''' <summary>
''' The pipe of the application, or the bore of a meter being sized. Area and velocity are written
''' back by FluidCalculation_Velocity.
''' </summary>
Public Class clsPipeData
    Public Property ApplicationPipeType As String = "ANSI Pipe"
    Public Property ApplicationPipeOD As String = ""
    Public Property DIN_Number As Integer
    Public Property PipeInsideDiameter As Double
    Public Property ApplicationPipeUnits As String = "in"
    Public Property PipeAreaValue As Double
    Public Property PipeAreaUnits As String = "ft^2"
    Public Property PipeVelocityValue As Double
    Public Property PipeVelocityUnit As String = "ft/sec"

    Public Sub GetApplicationPipeInformation(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter, ByVal iApplicationIndex As Integer)
        Dim drRow As DataRow = ReadTable(con, da, "SELECT * FROM AppPipe WHERE ApplicationIndex = ?", iApplicationIndex).Rows(0)
        ApplicationPipeType = drRow("ApplicationPipeType")
        ApplicationPipeOD = drRow("ApplicationPipeOD")
        DIN_Number = drRow("DIN_Number")
        PipeInsideDiameter = drRow("PipeInsideDiameter")
        ApplicationPipeUnits = drRow("ApplicationPipeUnits")
    End Sub
End Class

''' <summary>
''' One process condition (minimum, nominal or maximum): the flow rate, pressure, temperature,
''' density and viscosity, each with its unit. The flow rate is FlowRateValue FlowRateUnit per
''' FlowRateTime, e.g. 100 gal/min.
''' </summary>
Public Class clsProcessCondition
    Public Property FlowRateValue As Double
    Public Property FlowRateUnit As String = "gal"
    Public Property FlowRateTime As String = "min"
    Friend Property FlowRateType As FlowRateTypes = FlowRateTypes.VOLUMETRIC
    Public Property PressureValue As Double
    Public Property PressureUnit As String = "psi-A"
    Public Property TemperatureValue As Double
    Public Property TemperatureUnit As String = "F"
    Public Property DensityValue As Double
    Public Property DensityUnit As String = "lb/ft^3"
    Public Property ViscosityValue As Double
    Public Property ViscosityUnit As String = "cP"

    ''' <summary>
    ''' Reads condition iCondition (1 minimum, 2 nominal, 3 maximum) of a stored application.
    ''' </summary>
    Public Sub GetApplicationProcessParameters(ByRef con As OleDbConnection, ByRef da As OleDbDataAdapter, ByVal iApplicationIndex As Integer, ByVal iCondition As Integer)
        Dim drRow As DataRow = ReadTable(con, da, "SELECT * FROM AppFlowRate JOIN AppTemperature USING (ApplicationIndex, Condition) JOIN AppPressure USING (ApplicationIndex, Condition) WHERE ApplicationIndex = ? AND Condition = ?", iApplicationIndex, iCondition).Rows(0)
        FlowRateValue = drRow("FlowRateValue")
        FlowRateUnit = drRow("FlowRateUnit")
        FlowRateTime = drRow("FlowRateTime")
        FlowRateType = CInt(drRow("FlowRateType"))
        PressureValue = drRow("PressureValue")
        PressureUnit = drRow("PressureUnit")
        TemperatureValue = drRow("TemperatureValue")
        TemperatureUnit = drRow("TemperatureUnit")
        SetDensityViscosity(Me, drRow)
    End Sub
End Class
