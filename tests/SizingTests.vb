''' <summary>
''' The fluid calculations fed through the unit conversions, the conversions themselves, and the
''' sizing and specified-meter checks of modSizing.
''' </summary>
<Collection("Program")>
Public Class SizingTests
    ''' <summary>
    ''' Passes when dblActual lies within 0.2 percent of dblExpected either way; for 11.459 the band
    ''' is about 11.436 to 11.482, so four or five significant figures suffice, and an expected zero
    ''' allows only zero.
    ''' </summary>
    Private Shared Sub Near(ByVal dblExpected As Double, ByVal dblActual As Double)
        Assert.InRange(dblActual, dblExpected - Math.Abs(dblExpected) * 0.002, dblExpected + Math.Abs(dblExpected) * 0.002)
    End Sub

    ''' <summary>
    ''' A fresh application: flows min/nom/max in sFlowUnit ("gal/min"), density in kg/m^3,
    ''' viscosity in cP, 100 psi-G and 60 F at every condition.
    ''' </summary>
    Private Shared Sub SetApplication(ByVal sFluidType As String, ByVal sFlowUnit As String, ByVal dblFlows() As Double, ByVal dblDensity As Double, ByVal dblViscosity As Double)
        ' The reset comes before every assignment below, so a call after them would discard the
        ' fluid type and conditions just set.
        InitializeGlobals()
        cApplication.ApplicationFluidType = sFluidType
        ' The three conditions are taken by position and paired with dblFlows(0) to dblFlows(2),
        ' so callers pass three flows in minimum, nominal, maximum order.
        Dim cConditions() As clsProcessCondition = cApplication.ProcessConditions()
        For i As Integer = 0 To 2
            With cConditions(i)
                .FlowRateValue = dblFlows(i)
                ' The flow unit is split at its slash, so "kg/hr" becomes unit "kg" and time "hr",
                ' and "SCF/min" becomes "SCF" and "min".
                .FlowRateUnit = Split(sFlowUnit, "/")(0)
                .FlowRateTime = Split(sFlowUnit, "/")(1)
                .DensityValue = dblDensity
                .DensityUnit = "kg/m^3"
                .ViscosityValue = dblViscosity
                .PressureValue = 100
                .PressureUnit = "psi-G"
                .TemperatureValue = 60
            End With
        Next
    End Sub

    ''' <summary>
    ''' A meter of sModel with the given bore, sized.
    ''' </summary>
    Private Shared Function Sized(ByVal sModel As String, ByVal dblBore As Double, ByVal sBoreUnit As String) As clsSizedMeters
        Dim cMeters As New clsSizedMeters(sModel)
        ' If takes cMeterM22 when it is set and otherwise cMeterM23, so the same bore settings
        ' serve both the in-line and the insertion model.
        Dim cMeter As clsModelM22 = If(cMeters.cMeterM22, cMeters.cMeterM23)
        cMeter.MeterInsideDiameter = dblBore
        cMeter.MeterInsideDiameterUnit = sBoreUnit
        ' Sizing runs only once the bore and its unit are in place; the tests then read the flows,
        ' velocities, Reynolds numbers and warnings from the returned object.
        SizeMeter(cMeters)
        Return cMeters
    End Function

    <Fact>
    Public Sub VelocityOf448GalPerMinIn101mmBore()
        SetApplication("Water", "gal/min", {448.831, 448.831, 448.831}, 999.552, 1)
        Dim cPipe As New clsPipeData With {.PipeInsideDiameter = 101.6, .ApplicationPipeUnits = "mm"}
        ' 448.831 gal/min is 1 ft^3/s, and a 101.6 mm bore is 4 in with an area of pi·(4/12)^2/4 ≈
        ' 0.0873 ft^2, so the velocity is 1/0.0873 ≈ 11.459 ft/sec; the call also stores that area
        ' in cPipe.
        Near(11.459, FluidCalculation_Velocity(cPipe, cApplication.cProcessCondMin))
        Near(0.0873, cPipe.PipeAreaValue)
    End Sub

    <Fact>
    Public Sub ReynoldsAndVelocityFromReynolds()
        SetApplication("Water", "gal/min", {1, 1, 1}, 999.552, 1)
        ' SetApplication sets only the viscosity value, so the unit is given here for the Reynolds
        ' calculation.
        cApplication.cProcessCondMin.ViscosityUnit = "cp"
        Dim cPipe As New clsPipeData With {.PipeInsideDiameter = 50.8, .ApplicationPipeUnits = "mm", .PipeVelocityValue = 1.524, .PipeVelocityUnit = "m/sec"}
        ' 5 ft/sec (1.524 m/sec) in a 0.0508 m bore at 999.552 kg/m^3 and 0.001 Pa·s gives
        ' 999.552·1.524·0.0508/0.001 ≈ 77384.
        Near(77384, CalculateReynoldsNumber(cPipe, cApplication.cProcessCondMin))
        ' The inverse: Re 10000 in a 2 in bore gives 10000·0.001/(999.552·0.0508) ≈ 0.1969 m/sec,
        ' which is 0.6461 ft/sec.
        Near(0.6461, CalcVelocityFromRe(10000, 2, cApplication.cProcessCondMin))
    End Sub

    ''' <summary>
    ''' CheckVelocity's liquid and gas limits, for a bore in mm at a velocity in ft/sec (given in
    ''' m/sec); the gas low test takes the minimum condition's density (0.075 lb/ft^3), not the
    ''' maximum's.
    ''' </summary>
    <Theory>
    <InlineData("Water", 50.8, 0.9, "Velocity Low")>
    <InlineData("Water", 50.8, 10, "")>
    <InlineData("Water", 50.8, 31, "Velocity High")>
    <InlineData("Other Gas", 50.8, 18, "Velocity Low")>
    <InlineData("Other Gas", 50.8, 20, "")>
    <InlineData("Other Gas", 50.8, 290, "")>
    <InlineData("Other Gas", 50.8, 310, "Velocity High")>
    <InlineData("Other Gas", 22.86, 240, "")>
    <InlineData("Other Gas", 22.86, 260, "Velocity High")>
    <InlineData("Other Gas", 12.7, 180, "Velocity High")>
    Public Sub CheckVelocityLimits(ByVal sFluidType As String, ByVal dblBoreMm As Double, ByVal dblFeetPerSecond As Double, ByVal sExpected As String)
        ' 1.2014 kg/m^3 is the 0.075 lb/ft^3 of the summary; for gas the low limit follows density
        ' times velocity squared, so 0.075·18^2 ≈ 24.3 fails while 0.075·20^2 = 30 passes.
        SetApplication(sFluidType, "gal/min", {1, 1, 1}, 1.2014, 0.018)
        ' Only the maximum condition's density is raised; if the gas low test read this one, 18
        ' ft/sec would pass.
        cApplication.cProcessCondMax.DensityValue = 50
        Dim cMeters As New clsSizedMeters("MODEL_M22")
        ' The velocity goes in as m/sec, ft/sec times 0.3048; the gas high limit falls with the
        ' bore, passing 290 at 50.8 mm but failing 260 at 22.86 mm.
        Assert.Equal(sExpected, CheckVelocity(New clsPipeData With {.PipeInsideDiameter = dblBoreMm, .ApplicationPipeUnits = "mm", .PipeVelocityValue = dblFeetPerSecond * 0.3048, .PipeVelocityUnit = "m/sec"}, cMeters))
        ' CheckVelocity also sets the meters' suitability, True in the cases where it returns no
        ' warning.
        Assert.Equal(sExpected = "", cMeters.ApplicationSuitability)
    End Sub

    <Fact>
    Public Sub MassAndStandardFlowsAndGaugePressure()
        SetApplication("Other Gas", "kg/hr", {1000, 1, 1}, 999.552, 1)
        LoadUnitTables()
        ' LoadUnitTables fills dsgDataSetUnits before the conversions; its mass table holds four
        ' rows.
        Assert.Equal(4, dsgDataSetUnits.Tables("mass").Rows.Count)
        ' 1000 kg/hr over 999.552 kg/m^3 is 1.000448 m^3/hr, about 264.29 gal/hr or 4.4048
        ' gal/min; in lb/hr it is 1000·2.20462.
        Near(4.4048, ConvertFlowRateTo("gal/min", cApplication.cProcessCondMin, cApplication))
        Near(2204.62, ConvertFlowRateTo("lb/hr", cApplication.cProcessCondMin, cApplication))
        With cApplication.cProcessCondMin
            ' Only the unit changes while the time stays "hr", so the same value now reads 1000
            ' SCF/hr.
            .FlowRateUnit = "SCF"
            ' At 100 psi-G (114.696 psi-A) and 60 F the actual volume is 1000·14.696/114.696 ≈
            ' 128.13 ft^3/hr.
            Near(128.13, ConvertFlowRateTo("ft^3/hr", cApplication.cProcessCondMin, cApplication))
            ' 1000 SCF is 28.317 m^3; moving from 60 F (288.71 K) to 0 C gives
            ' 28.317·273.15/288.71 ≈ 26.79 Nm^3/hr.
            Near(26.79, ConvertFlowRateTo("Nm^3/hr", cApplication.cProcessCondMin, cApplication))
            ' 100 psi-G plus 14.696 gives 114.696 psi-A, which times 6.89476 is 790.79 kPa-A; 100
            ' psi times 0.0689476 gives 6.8948 bar-G.
            Near(114.696, ConvertPressureTo("psi-A", cApplication.cProcessCondMin))
            Near(790.79, ConvertPressureTo("kPa-A", cApplication.cProcessCondMin))
            Near(6.8948, ConvertPressureTo("bar-G", cApplication.cProcessCondMin))
        End With
    End Sub

    <Fact>
    Public Sub SizedInlineMeter()
        SetApplication("Water", "gal/min", {20, 100, 200}, 999.552, 1)
        ' The pressure drop comes back in this display unit, as the check on PressureDropUnits
        ' shows.
        cDefaults.PressureDropDisplayUnit = "kPa"
        ' 49.2506 mm is 1.939 in, an area of about 0.020506 ft^2.
        Dim cMeters As clsSizedMeters = Sized("MODEL_M22", 49.2506, "mm")
        With cMeters
            ' The limits are 1 and 30 ft/sec across that area: 0.020506·448.831 ≈ 9.2038 gal/min,
            ' and thirty times that is 276.11.
            Near(9.2038, .MeterMinimumFlow)
            Near(276.11, .MeterMaximumFlow)
            Assert.Equal("gal/min", .MeterMaximumFlowUnit)
            Near(48.757, .PressureDrop)
            Assert.Equal("kPa", .PressureDropUnits)
            ' 20 gal/min runs at 2.173 ft/sec (0.6623 m/sec), and 999.552·0.6623·0.04925/0.001 ≈
            ' 32606; the 200 gal/min maximum is ten times both.
            Near(32606, .MinimumReynolds)
            Near(326057, .MaximumReynolds)
            Near(2.173, .MinimumVelocity)
            Near(10.865, .NominalVelocity)
            Near(21.73, .MaximumVelocity)
            Assert.Equal("ft/sec", .MaximumVelocityUnit)
            Assert.Equal("", .MinFlowWarning & .MaxFlowWarning & .MinReyWarning & .MaxReyWarning & .MinVelocityWarning & .NomVelocityWarning & .MaxVelocityWarning)
            ' With every warning empty, ApplicationWarning is "Yes" and AppWarning False;
            ' FlowOutsideTheRange shows the reverse.
            Assert.Equal("Yes", .ApplicationWarning)
            Assert.False(.AppWarning)
        End With
    End Sub

    <Fact>
    Public Sub InsertionMeterInPipeBoreShownInDisplayUnit()
        SetApplication("Water", "m^3/hr", {50, 300, 600}, 999.552, 1)
        ' The application flows are in m^3/hr, but the meter's limits come back in this display
        ' unit.
        cDefaults.FlowDisplayUnit = "gal/min"
        ' A 7.625 in bore has about 0.3171 ft^2, so 1 and 30 ft/sec give 142.33 and 4269.9
        ' gal/min, and the 600 m^3/hr maximum (2641.7 gal/min) runs at 18.56 ft/sec.
        Dim cMeters As clsSizedMeters = Sized("MODEL_M23", 7.625, "in")
        Near(142.33, cMeters.MeterMinimumFlow)
        Near(4269.9, cMeters.MeterMaximumFlow)
        Assert.Equal("gal/min", cMeters.MeterMinimumFlowUnit)
        Near(18.56, cMeters.MaximumVelocity)
        Assert.Equal("Yes", cMeters.ApplicationWarning)
    End Sub

    <Fact>
    Public Sub GasMinimumSetByDensityTimesVelocitySquared()
        ' 9.544 kg/m^3 is about 0.5958 lb/ft^3; at 100 psi-G and 60 F each SCF is 0.12813 actual
        ' ft^3, so 100 SCF/min is 12.81 ft^3/min, or 10.414 ft/sec in 0.020506 ft^2.
        SetApplication("Other Gas", "SCF/min", {100, 500, 2000}, 9.544, 0.018)
        Dim cMeters As clsSizedMeters = Sized("MODEL_M22", 1.939, "in")
        ' 62.2 SCF/min is where density times velocity squared reaches 25: about 6.48 ft/sec, or
        ' 7.97 actual ft^3/min; the 2880.75 SCF/min maximum is 300 ft/sec.
        Near(62.2, cMeters.MeterMinimumFlow)
        Near(2880.75, cMeters.MeterMaximumFlow)
        Near(10.414, cMeters.MinimumVelocity)
        Assert.Equal("Yes", cMeters.ApplicationWarning)
    End Sub

    <Fact>
    Public Sub FlowOutsideTheRange()
        ' 5 gal/min lies under the 9.2038 minimum (0.54 ft/sec) and 300 over the 276.11 maximum
        ' (32.6 ft/sec), so both ends warn on flow and velocity.
        SetApplication("Water", "gal/min", {5, 100, 300}, 999.552, 1)
        Dim cMeters As clsSizedMeters = Sized("MODEL_M22", 1.939, "in")
        Assert.NotEqual("", cMeters.MinFlowWarning)
        Assert.NotEqual("", cMeters.MaxFlowWarning)
        Assert.Equal("Velocity Low", cMeters.MinVelocityWarning)
        Assert.Equal("Velocity High", cMeters.MaxVelocityWarning)
        Assert.Equal("No", cMeters.ApplicationWarning)
        Assert.True(cMeters.AppWarning)
    End Sub

    <Fact>
    Public Sub ReynoldsBelowTheLimit()
        ' Ten times the viscosity divides each Reynolds number by ten, so only the minimum,
        ' 3260.6, falls low; the maximum, 32606, still passes.
        SetApplication("Liquid", "gal/min", {20, 100, 200}, 999.552, 10)
        Dim cMeters As clsSizedMeters = Sized("MODEL_M22", 1.939, "in")
        Near(3260.6, cMeters.MinimumReynolds)
        Assert.Equal("Reynolds Low", cMeters.MinReyWarning)
        ' A rating of 0 goes with a warning and 1 with none.
        Assert.Equal(0, cMeters.MinReyRating)
        Assert.Equal("", cMeters.MaxReyWarning)
        Assert.Equal(1, cMeters.MaxReyRating)
        Assert.Equal("No", cMeters.ApplicationWarning)
    End Sub

    <Fact>
    Public Sub FlangeOverItsRating()
        SetApplication("Water", "gal/min", {20, 100, 200}, 999.552, 1)
        ' 800 psi-G at the maximum condition exceeds the 740 psi-G allowed for this flange choice.
        cApplication.cProcessCondMax.PressureValue = 800
        Dim cMeter As New clsSpecifiedMeter With {.ParentNumber = "DVH", .ProcessConnection_Flange = "2"}
        Dim sMessage As String = ""
        ' The check shows a modal message, so the answer is armed before the call, which would
        ' otherwise block.
        Dim colTitles As List(Of String) = AnswerNextDialog("OK")
        Assert.False(TestProcessConnection(cMeter, sMessage))
        Assert.Equal({"Process Connection"}, colTitles)
        Assert.Contains("740 psi-G", sMessage)
        ' ValidateAll returns the same text the check put in sMessage.
        Assert.Equal(sMessage, ValidateAll(cMeter))
        cMeter.ProcessConnection_Flange = "600"
        ' Passing shows no message, so none is answered and sMessage comes back empty.
        Assert.True(TestProcessConnection(cMeter, sMessage))
        Assert.Equal("", sMessage)
        cApplication.cProcessCondMax.PressureValue = 300
        cMeter.ParentNumber = "DVE"
        cMeter.ProcessConnection_Flange = "B"
        ' For the DVE with flange "B", 300 psi-G exceeds 285 psi-G.
        Assert.Contains("285 psi-G", ValidateAll(cMeter))
        cMeter.ProcessConnection_Flange = "PA"
        Assert.Equal("", ValidateAll(cMeter))
    End Sub

    <Fact>
    Public Sub PressureSensorBandAndTemperatureOption()
        SetApplication("Water", "gal/min", {20, 100, 200}, 999.552, 1)
        With cApplication.cProcessCondMax
            ' 827.37 kPa-A is 120 psi-A, over the 100 psi-A band of sensor "2"; 320 C is 608.0 F,
            ' over temperature option "1".
            .PressureValue = 827.37
            .PressureUnit = "kPa-A"
            .TemperatureValue = 320
            .TemperatureUnit = "C"
        End With
        Dim cMeter As New clsSpecifiedMeter With {.ParentNumber = "DVH", .PressureTransducer = "2", .ProcessTemperature = "1"}
        ' Here the two messages come back joined by vbCrLf, the pressure message first.
        Dim sLines() As String = Split(ValidateAll(cMeter), vbCrLf)
        Assert.Equal(2, sLines.Length)
        Assert.Contains("100 psi-A", sLines(0))
        Assert.Contains("608.0 F", sLines(1))
        cMeter.PressureTransducer = "3"
        cMeter.ProcessTemperature = "2"
        ' Sensor "3" and temperature option "2" clear both messages.
        Assert.Equal("", ValidateAll(cMeter))
    End Sub
End Class
