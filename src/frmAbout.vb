Public Class frmAbout
    Inherits System.Windows.Forms.Form
End Class
