''' <summary>
''' Converts process flow and pipe data into velocity and Reynolds number, and checks velocity
''' against limits for liquids and for other fluids. FluidCalculation_Velocity writes area and
''' velocity onto the pipe object. CheckVelocity and CalculateReynoldsNumber read that velocity back
''' through ConvertVelocityTo, so FluidCalculation_Velocity must run first. Fluid type and the
''' minimum-condition density come from the global cApplication.
''' </summary>
Module modFluidCalculations
    Public Function FluidCalculation_Velocity(ByRef PipeData As clsPipeData, ByRef ProcessConditions As clsProcessCondition) As Double
        Dim Q As Double
        Q = ConvertFlowRateTo("ft^3/sec", ProcessConditions, cApplication)
        ' The area comes from the inside diameter in feet. For example, a 1 ft bore gives about
        ' 0.785 ft², so 1.57 ft³/sec yields 2 ft/sec. A zero diameter makes the Double division
        ' return Infinity or NaN rather than throw.
        PipeData.PipeAreaValue = 3.141592502593994 * (ConvertPipeID_To("ft", PipeData) / 2.0F) ^ 2
        PipeData.PipeAreaUnits = "ft^2"
        PipeData.PipeVelocityValue = Q / PipeData.PipeAreaValue
        PipeData.PipeVelocityUnit = "ft/sec"

        Return PipeData.PipeVelocityValue
    End Function
    Public Function CalcVelocityFromRe(ByVal dblCalcRe As Double, _
                                              ByVal dblInsideDiameter As Double, _
                                              ByRef ProcessConditions As clsProcessCondition) As Double

        Dim dblViscosity As Double
        Dim dblDensity As Double
        Dim dblCalcVel As Double

        dblViscosity = ConvertViscosityTo("cP", ProcessConditions)
        dblDensity = ConvertDensityTo("lb/ft^3", ProcessConditions)
        ' Solves the CalculateReynoldsNumber expression for velocity, so dblInsideDiameter is
        ' taken in inches and the result is in ft/sec.
        dblCalcVel = (dblCalcRe * 0.008063616) * dblViscosity / (dblInsideDiameter * dblDensity)
        Return dblCalcVel
    End Function

    Public Function CheckVelocity(ByRef SensorHead As clsPipeData, ByRef cMeters As clsSizedMeters) As String
        Dim Velocity As Double
        Dim Pr As Double
        Dim ErrMessage As String = ""
        Velocity = ConvertVelocityTo("ft/sec", SensorHead)
        ' Only these three strings count as liquids, and any other fluid type takes the second
        ' branch.
        If cApplication.ApplicationFluidType = "Liquid" Or cApplication.ApplicationFluidType = "Water" Or _
        cApplication.ApplicationFluidType = "Other Liquid" Then
            If Velocity > 30 Then
                ErrMessage = "Velocity High"
                cMeters.ApplicationSuitability = False
            ElseIf Velocity < 1 Then
                ErrMessage = "Velocity Low"
                cMeters.ApplicationSuitability = False
            End If
        Else

            ' And binds tighter than Or, so each diameter limit pairs with its own speed. For
            ' example, a 0.5 in bore fails above 175 ft/sec, while any bore fails above 300.
            If Velocity > 300 Or _
                         ConvertPipeID_To("in", SensorHead) <= 1.51 And Velocity > 300 Or _
                        ConvertPipeID_To("in", SensorHead) <= 0.958 And Velocity > 250 Or _
                        ConvertPipeID_To("in", SensorHead) <= 0.743 And Velocity > 250 Or _
                        ConvertPipeID_To("in", SensorHead) <= 0.547 And Velocity > 175 Then
                ErrMessage = "Velocity High"
                cMeters.ApplicationSuitability = False
            Else
                ' Velocity squared times the density at minimum process conditions. For example,
                ' 10 ft/sec at 0.2 lb/ft³ gives 20, which is below 25, so it is flagged low.
                Pr = Velocity ^ 2.0 * ConvertDensityTo("lb/ft^3", cApplication.cProcessCondMin)
                If Pr < 25.0 Then
                    ErrMessage = "Velocity Low"
                    cMeters.ApplicationSuitability = False
                End If
            End If
        End If
        ' An empty string means the velocity passed. ApplicationSuitability is only ever cleared
        ' here and never set back to True.
        Return ErrMessage
    End Function
    'Equation Re = (4*Density*Q)/(Pi*Viscosity*Di) where Q - is the volume flow rate of the process fluid 
    '                                                     Di - is the pipe inside diameter
    'Described in DE Sensor Manual part # D14647 Rev K dated 11/1/2011 pg 24, 3-16 equation 1 
    Public Function CalculateReynoldsNumber(ByRef PipeData As clsPipeData, ByRef ProcessConditions As clsProcessCondition) As Double
        Dim ReynoldsNumber As Double
        ReynoldsNumber = (ConvertVelocityTo("ft/sec", PipeData) * ConvertPipeID_To("in", PipeData) * ConvertDensityTo("lb/ft^3", ProcessConditions)) / (0.0080636616 * ConvertViscosityTo("cp", ProcessConditions))
        Return ReynoldsNumber
    End Function
End Module
