''' <summary>
''' Unit conversions between the units the program offers; the units and their factors are the
''' tables of dsgDataSetUnits.
''' </summary>
Module modUnitConversions
    ''' <summary>
    ''' Fills dsgDataSetUnits from the units file that ships with the program.
    ''' </summary>
    Public Sub LoadUnitTables()
        ' Clearing first keeps a second call from doubling the rows.
        dsgDataSetUnits.Clear()
        dsgDataSetUnits.ReadXml(IO.Path.Combine(Application.StartupPath, "Data", "Units.xml"))
    End Sub

    ''' <summary>
    ''' The row of sUnit (any letter case, so "cP" and "cp" alike) in table sTable; Nothing when
    ''' the unit is not there and bRequired is False.
    ''' </summary>
    Private Function UnitRow(ByVal sTable As String, ByVal sUnit As String, Optional ByVal bRequired As Boolean = True) As DataRow
        For Each drUnit As DataRow In dsgDataSetUnits.Tables(sTable).Rows
            If String.Compare(CStr(drUnit("abbrv")), Trim(sUnit), True) = 0 Then Return drUnit
        Next
        If bRequired Then Throw New ArgumentException("Unknown " & sTable & " unit: " & sUnit)
        Return Nothing
    End Function

    ''' <summary>
    ''' A number of a unit row; 0 where the row has none (offsets, reference conditions).
    ''' </summary>
    Private Function UnitValue(ByVal drUnit As DataRow, ByVal sColumn As String) As Double
        If Not drUnit.Table.Columns.Contains(sColumn) OrElse IsDBNull(drUnit(sColumn)) Then Return 0
        Return Double.Parse(CStr(drUnit(sColumn)), Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Converts dblValue from sFromUnit to sToUnit of table sTable through the table's base unit
    ''' (value * factor + offset); pressures and temperatures carry offsets.
    ''' </summary>
    Public Function ConvertUnit(ByVal sTable As String, ByVal dblValue As Double, ByVal sFromUnit As String, ByVal sToUnit As String) As Double
        Dim drFrom As DataRow = UnitRow(sTable, sFromUnit)
        Dim drTo As DataRow = UnitRow(sTable, sToUnit)
        Return (dblValue * UnitValue(drFrom, "factor") + UnitValue(drFrom, "offset") - UnitValue(drTo, "offset")) / UnitValue(drTo, "factor")
    End Function

    ''' <summary>
    ''' The actual volume (m^3) per second of one composite flow unit ("gal/min", "kg/hr",
    ''' "SCF/min") at the pressure, temperature and density of ProcessConditions.
    ''' </summary>
    Private Function ActualVolumePerSecond(ByVal sFlowUnit As String, ByRef ProcessConditions As clsProcessCondition) As Double
        Dim iSlash As Integer = InStrRev(sFlowUnit, "/")
        Dim dblSeconds As Double = UnitValue(UnitRow("time", Mid(sFlowUnit, iSlash + 1)), "factor")
        Dim drUnit As DataRow = UnitRow("mass", Left(sFlowUnit, iSlash - 1), False)
        ' A mass unit: kg through the condition's density.
        If drUnit IsNot Nothing Then Return UnitValue(drUnit, "factor") / ConvertDensityTo("kg/m^3", ProcessConditions) / dblSeconds
        drUnit = UnitRow("volume", Left(sFlowUnit, iSlash - 1))
        If UnitValue(drUnit, "refpressure") = 0 Then Return UnitValue(drUnit, "factor") / dblSeconds
        ' A standard or normal volume (SCF: 14.696 psi-A, 60 F; Nm^3: 101.325 kPa-A, 0 C; Units.xml
        ' holds them) is taken to the condition's pressure and temperature as an ideal gas.
        Return UnitValue(drUnit, "factor") * UnitValue(drUnit, "refpressure") / ConvertPressureTo("kPa-A", ProcessConditions) _
            * ConvertUnit("temperature", ProcessConditions.TemperatureValue, ProcessConditions.TemperatureUnit, "K") / UnitValue(drUnit, "reftemperature") / dblSeconds
    End Function

    ''' <summary>
    ''' Converts a flow of dblValue sFromUnit to sToUnit (composite units) at the pressure,
    ''' temperature and density of ProcessConditions.
    ''' </summary>
    Public Function ConvertFlow(ByVal dblValue As Double, ByVal sFromUnit As String, ByVal sToUnit As String, ByRef ProcessConditions As clsProcessCondition) As Double
        Return dblValue * ActualVolumePerSecond(sFromUnit, ProcessConditions) / ActualVolumePerSecond(sToUnit, ProcessConditions)
    End Function

    Public Function ConvertFlowRateTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition, ByRef Application As clsApplicationInfo) As Double
        With ProcessConditions
            Return ConvertFlow(.FlowRateValue, .FlowRateUnit & "/" & .FlowRateTime, sUnit, ProcessConditions)
        End With
    End Function
    Public Function ConvertPipeID_To(ByVal sUnit As String, ByRef PipeData As clsPipeData) As Double
        Return ConvertUnit("length", PipeData.PipeInsideDiameter, PipeData.ApplicationPipeUnits, sUnit)
    End Function
    Public Function ConvertVelocityTo(ByVal sUnit As String, ByRef PipeData As clsPipeData) As Double
        Return ConvertUnit("velocity", PipeData.PipeVelocityValue, PipeData.PipeVelocityUnit, sUnit)
    End Function
    Public Function ConvertViscosityTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition) As Double
        Return ConvertUnit("viscosity", ProcessConditions.ViscosityValue, ProcessConditions.ViscosityUnit, sUnit)
    End Function
    Public Function ConvertDensityTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition) As Double
        Return ConvertUnit("density", ProcessConditions.DensityValue, ProcessConditions.DensityUnit, sUnit)
    End Function
    Public Function ConvertPressureTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition) As Double
        Return ConvertUnit("pressure", ProcessConditions.PressureValue, ProcessConditions.PressureUnit, sUnit)
    End Function
End Module
