''' <summary>
''' Unit conversions between the units the program offers; the units and their factors are the
''' tables of dsgDataSetUnits.
''' </summary>
Module modUnitConversions
    ''' <summary>
    ''' Fills dsgDataSetUnits from the units file that ships with the program.
    ''' </summary>
    Public Sub LoadUnitTables()
    End Sub
    Public Function ConvertFlowRateTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition, ByRef Application As clsApplicationInfo) As Double
    End Function
    Public Function ConvertPipeID_To(ByVal sUnit As String, ByRef PipeData As clsPipeData) As Double
    End Function
    Public Function ConvertVelocityTo(ByVal sUnit As String, ByRef PipeData As clsPipeData) As Double
    End Function
    Public Function ConvertViscosityTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition) As Double
    End Function
    Public Function ConvertDensityTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition) As Double
    End Function
    Public Function ConvertPressureTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition) As Double
    End Function
End Module
