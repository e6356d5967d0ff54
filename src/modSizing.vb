''' <summary>
''' Sizing of one meter for the application cApplication, and the checks of a specified meter.
''' </summary>
Module modSizing
    Public Sub MinimumFlow(ByRef cMeters As clsSizedMeters)
    End Sub
    Public Sub MaximumFlow(ByRef cMeters As clsSizedMeters)
    End Sub
    Public Sub DeltaPressure(ByRef cMeters As clsSizedMeters)
    End Sub
    Public Sub ReynoldsMin(ByRef cMeters As clsSizedMeters)
    End Sub
    Public Sub ReynoldsMax(ByRef cMeters As clsSizedMeters)
    End Sub
    Public Sub VelocityMin(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition)
    End Sub
    Public Sub VelocityNom(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition)
    End Sub
    Public Sub VelocityMax(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition)
    End Sub
    Public Sub ApplicationGoodness(ByRef cMeters As clsSizedMeters)
    End Sub
    Public Function TestProcessConnection(ByRef cMeter As clsSpecifiedMeter, ByRef sMessage As String) As Boolean
    End Function
    Public Function ValidateAll(ByRef cMeter As clsSpecifiedMeter) As String
    End Function
End Module
