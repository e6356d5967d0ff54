Public Class frmPrint
    Inherits System.Windows.Forms.Form

    Friend WithEvents docApplication As New System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As New System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As New System.Windows.Forms.PrintPreviewDialog

    Public Sub PrintCustomerData(ByRef colMeters As Collection)
    End Sub
    Public Sub PrintPreviewCustomerData(ByRef colMeters As Collection)
    End Sub
End Class
