''' <summary>
''' Saving and opening a sizing file (.vta).
''' </summary>
Module modApplicationFile
    Public Sub StoreApplicationData(ByVal sFileName As String)
    End Sub
    Public Sub LoadApplicationData(ByVal sFileName As String)
    End Sub
End Module
