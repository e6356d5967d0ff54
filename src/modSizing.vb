''' <summary>
''' Sizing of one meter for the application cApplication, and the checks of a specified meter.
''' </summary>
Module modSizing
    ''' <summary>
    ''' The Reynolds number below which a vortex meter is not sized (CalcVelocityFromRe's comment).
    ''' </summary>
    Private Const MinimumReynoldsNumber As Double = 10000

    ''' <summary>
    ''' The meter's bore (cMeterM22 for MODEL_M22, else cMeterM23) as pipe data for the fluid
    ''' calculations.
    ''' </summary>
    Private Function MeterBore(ByRef cMeters As clsSizedMeters) As clsPipeData
        Dim cMeter As clsModelM22 = cMeters.cMeterM23
        If cMeters.MeterType = "MODEL_M22" Then cMeter = cMeters.cMeterM22
        Return New clsPipeData With {.PipeInsideDiameter = cMeter.MeterInsideDiameter, .ApplicationPipeUnits = cMeter.MeterInsideDiameterUnit}
    End Function

    ''' <summary>
    ''' The unit sizing flows come out in: cDefaults.FlowDisplayUnit, or the application's own
    ''' flow unit when that is "".
    ''' </summary>
    Private Function FlowUnit() As String
        If cDefaults.FlowDisplayUnit <> "" Then Return cDefaults.FlowDisplayUnit
        Return cApplication.cProcessCondMin.FlowRateUnit & "/" & cApplication.cProcessCondMin.FlowRateTime
    End Function

    ''' <summary>
    ''' The fluid types CheckVelocity gives the liquid limits; every other type is a gas.
    ''' </summary>
    Private Function IsLiquid() As Boolean
        Return cApplication.ApplicationFluidType = "Liquid" Or cApplication.ApplicationFluidType = "Water" Or _
            cApplication.ApplicationFluidType = "Other Liquid"
    End Function

    ''' <summary>
    ''' The flow in FlowUnit at dblVelocity (ft/sec) through the meter's bore, at the pressure,
    ''' temperature and density of ProcessConditions.
    ''' </summary>
    Private Function FlowAtVelocity(ByRef cMeters As clsSizedMeters, ByVal dblVelocity As Double, ByRef ProcessConditions As clsProcessCondition) As Double
        Dim cBore As clsPipeData = MeterBore(cMeters)
        ' Only for the bore area (ft^2) it writes into cBore.
        FluidCalculation_Velocity(cBore, ProcessConditions)
        Return ConvertFlow(dblVelocity * cBore.PipeAreaValue, "ft^3/sec", FlowUnit(), ProcessConditions)
    End Function

    ''' <summary>
    ''' The least flow: the velocity is the highest of the Re 10,000 velocity and CheckVelocity's
    ''' low limit (liquids 1 ft/sec, gases rho v^2 of 25 with the minimum condition's density).
    ''' </summary>
    Public Sub MinimumFlow(ByRef cMeters As clsSizedMeters)
        Dim cCondition As clsProcessCondition = cApplication.cProcessCondMin
        Dim dblVelocity As Double = CalcVelocityFromRe(MinimumReynoldsNumber, ConvertPipeID_To("in", MeterBore(cMeters)), cCondition)
        If IsLiquid() Then
            dblVelocity = Math.Max(dblVelocity, 1.0)
        Else
            dblVelocity = Math.Max(dblVelocity, Math.Sqrt(25.0 / ConvertDensityTo("lb/ft^3", cCondition)))
        End If
        ' The first step of a sizing (SizeMeter's order): a re-sized meter starts suitable again.
        cMeters.ApplicationSuitability = True
        cMeters.MeterMinimumFlow = FlowAtVelocity(cMeters, dblVelocity, cCondition)
        cMeters.MeterMinimumFlowUnit = FlowUnit()
        cMeters.MinFlowWarning = ""
        If ConvertFlowRateTo(FlowUnit(), cCondition, cApplication) < cMeters.MeterMinimumFlow Then
            cMeters.MinFlowWarning = "Flow Below Meter Minimum"
            cMeters.ApplicationSuitability = False
        End If
    End Sub

    ''' <summary>
    ''' The greatest flow: the high velocity limit of CheckVelocity for the fluid and the bore.
    ''' </summary>
    Public Sub MaximumFlow(ByRef cMeters As clsSizedMeters)
        Dim cCondition As clsProcessCondition = cApplication.cProcessCondMax
        Dim dblBore As Double = ConvertPipeID_To("in", MeterBore(cMeters))
        Dim dblVelocity As Double = 300.0
        If IsLiquid() Then
            dblVelocity = 30.0
        ElseIf dblBore <= 0.547 Then
            dblVelocity = 175.0
        ElseIf dblBore <= 0.958 Then
            dblVelocity = 250.0
        End If
        cMeters.MeterMaximumFlow = FlowAtVelocity(cMeters, dblVelocity, cCondition)
        cMeters.MeterMaximumFlowUnit = FlowUnit()
        cMeters.MaxFlowWarning = ""
        If ConvertFlowRateTo(FlowUnit(), cCondition, cApplication) > cMeters.MeterMaximumFlow Then
            cMeters.MaxFlowWarning = "Flow Above Meter Maximum"
            cMeters.ApplicationSuitability = False
        End If
    End Sub

    ''' <summary>
    ''' The pressure drop at the maximum condition from the relation vortex meter manuals publish:
    ''' dP [psi] = 0.00024 * density [lb/ft^3] * velocity^2 [ft/sec]. The code gives no limit for
    ''' it, so it has no warning.
    ''' </summary>
    Public Sub DeltaPressure(ByRef cMeters As clsSizedMeters)
        Dim cBore As clsPipeData = MeterBore(cMeters)
        Dim dblDrop As Double
        FluidCalculation_Velocity(cBore, cApplication.cProcessCondMax)
        dblDrop = 0.00024 * ConvertDensityTo("lb/ft^3", cApplication.cProcessCondMax) * ConvertVelocityTo("ft/sec", cBore) ^ 2
        ' A difference: converting 0 too takes away the offset of a gauge unit.
        cMeters.PressureDrop = ConvertUnit("pressure", dblDrop, "psi", cDefaults.PressureDropDisplayUnit) - ConvertUnit("pressure", 0, "psi", cDefaults.PressureDropDisplayUnit)
        cMeters.PressureDropUnits = cDefaults.PressureDropDisplayUnit
        cMeters.PressureDropWarning = ""
    End Sub

    ''' <summary>
    ''' The Reynolds number in the meter's bore at ProcessConditions; iRating is 1 at or above
    ''' the 10,000 limit and 0 below it, where the warning is set.
    ''' </summary>
    Private Function BoreReynolds(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition, ByRef iRating As Integer, ByRef sWarning As String) As Double
        Dim cBore As clsPipeData = MeterBore(cMeters)
        Dim dblReynolds As Double
        FluidCalculation_Velocity(cBore, ProcessConditions)
        dblReynolds = CalculateReynoldsNumber(cBore, ProcessConditions)
        iRating = 1
        sWarning = ""
        If dblReynolds < MinimumReynoldsNumber Then
            iRating = 0
            sWarning = "Reynolds Low"
            cMeters.ApplicationSuitability = False
        End If
        Return dblReynolds
    End Function
    Public Sub ReynoldsMin(ByRef cMeters As clsSizedMeters)
        cMeters.MinimumReynolds = BoreReynolds(cMeters, cApplication.cProcessCondMin, cMeters.MinReyRating, cMeters.MinReyWarning)
    End Sub
    Public Sub ReynoldsMax(ByRef cMeters As clsSizedMeters)
        cMeters.MaximumReynolds = BoreReynolds(cMeters, cApplication.cProcessCondMax, cMeters.MaxReyRating, cMeters.MaxReyWarning)
    End Sub

    ''' <summary>
    ''' The velocity in the meter's bore at ProcessConditions in cDefaults.VelocityDisplayUnit, with
    ''' the warning CheckVelocity returns.
    ''' </summary>
    Private Function BoreVelocity(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition, ByRef sWarning As String) As Double
        Dim cBore As clsPipeData = MeterBore(cMeters)
        FluidCalculation_Velocity(cBore, ProcessConditions)
        sWarning = CheckVelocity(cBore, cMeters)
        Return ConvertVelocityTo(cDefaults.VelocityDisplayUnit, cBore)
    End Function
    Public Sub VelocityMin(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition)
        cMeters.MinimumVelocity = BoreVelocity(cMeters, ProcessConditions, cMeters.MinVelocityWarning)
        cMeters.MinimumVelocityUnit = cDefaults.VelocityDisplayUnit
    End Sub
    Public Sub VelocityNom(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition)
        cMeters.NominalVelocity = BoreVelocity(cMeters, ProcessConditions, cMeters.NomVelocityWarning)
        cMeters.NominalVelocityUnit = cDefaults.VelocityDisplayUnit
    End Sub
    Public Sub VelocityMax(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition)
        cMeters.MaximumVelocity = BoreVelocity(cMeters, ProcessConditions, cMeters.MaxVelocityWarning)
        cMeters.MaximumVelocityUnit = cDefaults.VelocityDisplayUnit
    End Sub

    ''' <summary>
    ''' The grid's "Usable Meter" row ("Yes"/"No") and AppWarning (True when not usable) from
    ''' ApplicationSuitability.
    ''' </summary>
    Public Sub ApplicationGoodness(ByRef cMeters As clsSizedMeters)
        cMeters.AppWarning = Not cMeters.ApplicationSuitability
        cMeters.ApplicationWarning = IIf(cMeters.ApplicationSuitability, "Yes", "No")
    End Sub

    ''' <summary>
    ''' Sizes one meter for cApplication: every figure and warning.
    ''' </summary>
    Public Sub SizeMeter(ByRef cMeters As clsSizedMeters)
        MinimumFlow(cMeters)
        MaximumFlow(cMeters)
        DeltaPressure(cMeters)
        ReynoldsMin(cMeters)
        ReynoldsMax(cMeters)
        VelocityMin(cMeters, cApplication.cProcessCondMin)
        VelocityNom(cMeters, cApplication.cProcessCondNom)
        VelocityMax(cMeters, cApplication.cProcessCondMax)
        ApplicationGoodness(cMeters)
    End Sub

    ''' <summary>
    ''' The pressure rating of a process connection code in sUnit (gauge): flanges of A105 steel at
    ''' ambient temperature (ANSI 150/300/600 285/740/1480 psi-G, PN in bar-G, JIS B2220 10K/16K/20K
    ''' 14/27/34 bar-G); 0 for a thread (NPT) or an unknown code, which are not tested.
    ''' </summary>
    Private Function ConnectionRating(ByRef cMeter As clsSpecifiedMeter, ByRef sUnit As String) As Double
        Dim sCode As String = cMeter.ProcessConnection_Flange
        ' Insertion connections PA...P1 go by their class; UpdateModelCode may have shortened the
        ' code to its last character.
        If cMeter.ParentNumber <> InlineModel Then
            Select Case Right(sCode, 1)
                Case "B", "I", "N", "Y" : sCode = ANSI_150
                Case "D", "K", "P", "Z" : sCode = ANSI_300
                Case "F", "R", "1" : sCode = ANSI_600
                Case "C", "J", "O", "U" : sCode = DN_PN16
                Case "E", "L", "Q", "V" : sCode = DN_PN40
                Case "G", "S", "W" : sCode = DN_PN64
                Case Else : Return 0
            End Select
        End If
        ' In-line flanges are stored as their class or as their one-character ordercode
        ' (SetupMeterFlange; "0" is taken as 150 there too).
        sUnit = "bar-G"
        Select Case sCode
            Case ANSI_150, "1", "0" : sUnit = "psi-G" : Return 285
            Case ANSI_300, "2" : sUnit = "psi-G" : Return 740
            Case ANSI_600, "3" : sUnit = "psi-G" : Return 1480
            Case DN_PN16 : Return 16
            Case DN_PN40, "5" : Return 40
            Case DN_PN64, "6" : Return 64
            Case DN_PN100, "7" : Return 100
            Case JIS_10K_J1, "J" : Return 14
            Case JIS_16K_K, "K" : Return 27
            Case JIS_20K_J2, "L" : Return 34
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' The warning line when the maximum process pressure is above the rating of the meter's
    ''' process connection, else "".
    ''' </summary>
    Private Function ProcessConnectionWarning(ByRef cMeter As clsSpecifiedMeter) As String
        Dim sUnit As String = ""
        Dim dblRating As Double = ConnectionRating(cMeter, sUnit)
        If dblRating = 0 Then Return ""
        Dim dblPressure As Double = ConvertPressureTo(sUnit, cApplication.cProcessCondMax)
        If dblPressure <= dblRating Then Return ""
        Return "Maximum pressure " & Format(dblPressure, cDefaults.PressureDisplayDigitsFormat) & " " & sUnit & _
            " is above the process connection rating of " & dblRating & " " & sUnit
    End Function

    ''' <summary>
    ''' Tests the meter's process connection against the maximum process pressure; when the
    ''' pressure is above its rating, sMessage says so, the user is told and the result is False.
    ''' </summary>
    Public Function TestProcessConnection(ByRef cMeter As clsSpecifiedMeter, ByRef sMessage As String) As Boolean
        sMessage = ProcessConnectionWarning(cMeter)
        If sMessage = "" Then Return True
        MsgBox(sMessage, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Process Connection")
        Return False
    End Function

    ''' <summary>
    ''' The warnings of a specified meter, one line each (no message boxes: it runs on every model
    ''' code change): process connection rating, pressure sensor band below the maximum pressure
    ''' (the bands of the pressure-transducer handlers) and process temperature option below the
    ''' maximum temperature; "" when none applies.
    ''' </summary>
    Public Function ValidateAll(ByRef cMeter As clsSpecifiedMeter) As String
        Dim colLines As New List(Of String)
        Dim dblLimit As Double
        Dim dblValue As Double
        colLines.Add(ProcessConnectionWarning(cMeter))
        ' Sensor ordercodes 1 to 4 reach 30, 100, 300 and 500 psi-A; 5 takes everything above 500.
        Select Case Right(cMeter.PressureTransducer, 1)
            Case "1" : dblLimit = 30
            Case "2" : dblLimit = 100
            Case "3" : dblLimit = 300
            Case "4" : dblLimit = 500
            Case Else : dblLimit = 0
        End Select
        dblValue = ConvertPressureTo("psi-A", cApplication.cProcessCondMax)
        If dblLimit > 0 And dblValue >= dblLimit Then colLines.Add("Maximum pressure " & Format(dblValue, cDefaults.PressureDisplayDigitsFormat) & _
            " psi-A is above the pressure sensor range of " & dblLimit & " psi-A")
        ' Process temperature ordercode 1 is standard up to 500 F, 2 high temperature up to 750 F.
        Select Case cMeter.ProcessTemperature
            Case "1" : dblLimit = 500
            Case "2" : dblLimit = 750
            Case Else : dblLimit = 0
        End Select
        With cApplication.cProcessCondMax
            dblValue = ConvertUnit("temperature", .TemperatureValue, .TemperatureUnit, "F")
        End With
        If dblLimit > 0 And dblValue > dblLimit Then colLines.Add("Maximum temperature " & Format(dblValue, "0.0") & _
            " F is above the process temperature option's " & dblLimit & " F")
        colLines.RemoveAll(Function(sLine) sLine = "")
        Return String.Join(vbCrLf, colLines)
    End Function
End Module
