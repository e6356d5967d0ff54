''' <summary>
''' An in-line (DVH) meter size: its name and bore.
''' </summary>
Public Class clsModelM22
    Public Property MeterSizeName As String = ""
    Public Property MeterInsideDiameter As Double
    Public Property MeterInsideDiameterUnit As String = "in"
End Class

''' <summary>
''' An insertion (DVE) meter: it takes the name and bore of the pipe it is inserted in.
''' </summary>
Public Class clsModelM23
    Inherits clsModelM22
End Class
