''' <summary>
''' Edits the header lines printed at the top of each page (cDefaults.PrintHeader), kept for the
''' session.
''' </summary>
Public Class frmPrintPreferences
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtPrintHeader As New TextBox With {.Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical, .Location = New Point(12, 30), .Size = New Size(360, 100)}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(216, 140), .DialogResult = DialogResult.OK}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Location = New Point(297, 140), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Print Header"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(384, 176)
        Controls.Add(New Label With {.Text = "Lines printed at the top of each page:", .Location = New Point(12, 9), .AutoSize = True})
        Controls.AddRange({txtPrintHeader, btnOK, btnCancel})
        CancelButton = btnCancel
        txtPrintHeader.Text = cDefaults.PrintHeader
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        cDefaults.PrintHeader = txtPrintHeader.Text
    End Sub
End Class
