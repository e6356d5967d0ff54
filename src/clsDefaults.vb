''' <summary>
''' The program's display settings: the number formats that Format uses for each kind of figure.
''' </summary>
Public Class clsDefaults
    Public Property VolumeDisplayDigitsFormat As String = "#,##0.00"
    Public Property MassDisplayDigitsFormat As String = "#,##0.00"
    Public Property PressureDisplayDigitsFormat As String = "#,##0.000"
    Public Property UnitlessDisplayDigitsFormat As String = "#,##0"
    Public Property VelocityDisplayDigitsFormat As String = "#,##0.00"
    Public Property LengthDisplayDigitsFormat As String = "0.0"
    ' The units sizing results are shown in (frmChangeUnits); an empty flow unit means the
    ' application's own flow unit.
    Public Property FlowDisplayUnit As String = ""
    Public Property VelocityDisplayUnit As String = "ft/sec"
    Public Property PressureDropDisplayUnit As String = "psi"
    ' The header lines printed at the top of each page (frmPrintPreferences).
    Public Property PrintHeader As String = ""
End Class
