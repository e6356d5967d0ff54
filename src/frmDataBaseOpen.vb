Public Class frmDataBaseOpen
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGrid1 As New System.Windows.Forms.DataGrid
    Friend WithEvents btnOpen As New System.Windows.Forms.Button
    Friend dsAppOpenOnly As New dsAppOpenOnlyDataSet
    Friend dsDataSetCustomer As New dsCustomerDataSet
End Class

Public Class dsAppOpenOnlyDataSet
    Inherits DataSet
    Public ReadOnly Property Application As DataTable
        Get
            Return Nothing
        End Get
    End Property
End Class

Public Class dsCustomerDataSet
    Inherits DataSet
    Public ReadOnly Property Customer As DataTable
        Get
            Return Nothing
        End Get
    End Property
End Class
