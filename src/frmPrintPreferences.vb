Public Class frmPrintPreferences
    Inherits System.Windows.Forms.Form
End Class
