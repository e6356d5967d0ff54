Public Class frmCustomer
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal sCustomerIndex As String)
    End Sub
    Public Sub nextCustomer()
    End Sub
End Class
