Public Class frmChangeUnits
    Inherits System.Windows.Forms.Form
End Class
