''' <summary>
''' The plain layout the small dialogs share.
''' </summary>
Module modDialogs
    ''' <summary>
    ''' Makes frmDialog a fixed dialog titled sTitle holding ctlControls, with the labels sLabels one
    ''' under the other down the left side, and its OK and Cancel buttons.
    ''' </summary>
    Public Sub SetupDialog(ByVal frmDialog As Form, ByVal sTitle As String, ByVal szClient As Size, ByVal ctlControls() As Control, ByVal btnAccept As Button, ByVal btnCancel As Button, ByVal ParamArray sLabels() As String)
        frmDialog.Text = sTitle
        frmDialog.FormBorderStyle = FormBorderStyle.FixedDialog
        frmDialog.StartPosition = FormStartPosition.CenterParent
        frmDialog.ClientSize = szClient
        For iLabel As Integer = 0 To sLabels.Length - 1
            frmDialog.Controls.Add(New Label With {.Text = sLabels(iLabel), .Location = New Point(12, 15 + 30 * iLabel), .AutoSize = True})
        Next
        frmDialog.Controls.AddRange(ctlControls)
        frmDialog.AcceptButton = btnAccept
        frmDialog.CancelButton = btnCancel
    End Sub
End Module
