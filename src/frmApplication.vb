''' <summary>
''' The main window: the application's data, the sized meters, and the way to the Specify Meter screen.
''' </summary>
Public Class frmApplication
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnDatabaseStore As New System.Windows.Forms.Button
    Friend WithEvents ToolBar1 As New System.Windows.Forms.ToolBar
    Friend WithEvents Timer1 As New System.Windows.Forms.Timer

    Public Sub UpdateFormWithApp()
    End Sub
    Public Sub UpdateCalculatedData()
    End Sub
    Public Sub UpdateUserUnits()
    End Sub
End Class
