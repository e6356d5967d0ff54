''' <summary>
''' Edits the header lines printed at the top of each page (cDefaults.PrintHeader), kept for the
''' session.
''' </summary>
Public Class frmPrintPreferences
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' AcceptsReturn lets Enter start a new header line instead of pressing the form's accept
    ''' button.
    ''' </summary>
    Friend WithEvents txtPrintHeader As New TextBox With {.Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical, .Location = New Point(12, 36), .Size = New Size(360, 94)}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(216, 140), .DialogResult = DialogResult.OK}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Location = New Point(297, 140), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        SetupDialog(Me, "Print Header", New Size(384, 176), {txtPrintHeader, btnOK, btnCancel}, btnOK, btnCancel, "Lines printed at the top of each page:")
        ' Only btnOK_Click writes the header back, so Cancel leaves cDefaults.PrintHeader
        ' unchanged.
        txtPrintHeader.Text = cDefaults.PrintHeader
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Line breaks are kept as typed; frmPrint skips the header entirely when this text is
        ' empty.
        cDefaults.PrintHeader = txtPrintHeader.Text
    End Sub
End Class
