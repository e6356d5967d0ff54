' Handlers on the meter-specification form turn user input into codes stored on
' cCurrentlySpecifiedMeter. The inputs are the M22 electronics-mounting text box and the M22 and
' M23 process-connection combo boxes. While typing, the cable-length box accepts only certain
' keys. When it loses focus, it limits the value to 17.0 and rewrites it as a mounting code with
' the length in parentheses. It also raises the unsaved-changes flag and enables the store
' controls. The flange handlers map the chosen entry to a connection code and pass the meter to
' TestProcessConnection, then refresh the flange setup or reload the description from the M23
' feature table.
Imports System.Data.OleDb

Partial Public Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form

#Region "M22 Electronics Mounting"

    Private Sub txtM22ElectronicsMountingM22_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtM22ElectronicsMountingM22.LostFocus
        Dim dblVal As Double
        Dim sCableLength As String

        ' An empty box exits here, before UpdateForm, so no mounting code is stored.
        If txtM22ElectronicsMountingM22.Text.Length = 0 Then
            txtM22ElectronicsMountingM22.Text = ""
            Exit Sub
        End If

        'Typically the lost focus event deals with formatting and data validation. Try to convert the value to a double
        Try
            ' The implicit conversion throws on any non-numeric text, which sends control to the
            ' Catch block. This includes an already built code such as "R(12)" left by an earlier
            ' pass.
            dblVal = txtM22ElectronicsMountingM22.Text
            'Test length

            If dblVal > 17.0 Then
                dblVal = 17.0
                txtM22ElectronicsMountingM22.Text = Format(dblVal, cDefaults.LengthDisplayDigitsFormat)
                MsgBox("The remote cable length cannot be above 17.0 meters." & vbCr & "The value has been placed at the maximum of 17.0 meters.", vbCritical + vbOKOnly, "Cable Length Error")
            End If

            ' The length is kept aside here because the same text box is about to be overwritten
            ' with the prefix and then the full code.
            sCableLength = txtM22ElectronicsMountingM22.Text
            ' Only this exact trimmed mounting text selects the "R" prefix; any other text,
            ' including an empty one, gives "3".
            If Trim(cboM22ElectronicsMounting.Text) = "remote incl. LCD Display IP 65 / Nema 4" Then
                txtM22ElectronicsMountingM22.Text = "R"
            Else
                txtM22ElectronicsMountingM22.Text = "3"
            End If

            ' CInt rounds the length to a whole number, so "12.6" with the remote LCD mounting
            ' becomes "R(13)". A length that rounds to 0 prints no digits with "##", leaving
            ' "3()".
            txtM22ElectronicsMountingM22.Text = txtM22ElectronicsMountingM22.Text & "(" & Format(CInt(sCableLength), "##") & ")"

            cCurrentlySpecifiedMeter.ElectronicsMounting = txtM22ElectronicsMountingM22.Text

            ' Raises the unsaved-changes flag and enables all three store routes: the button,
            ' toolbar button at index 6 and the menu item.
            bApplicationChangesMade = True
            btnDatabaseStore.Enabled = True
            ToolBar1.Buttons.Item(6).Enabled = True
            mnuStoreToDatabase.Enabled = True

            ' Focus moves on to input power only when the conversion succeeded; on the Catch path
            ' it is left to the user.
            txtM22InputPower.Focus()

        Catch
            ' Text starting with "3", "L" or "R" is taken as an already built code and kept as it
            ' stands. Anything else is cleared after the message. UpdateForm still runs after
            ' either branch.
            If Strings.Left(txtM22ElectronicsMountingM22.Text, 1) = "3" Or Strings.Left(txtM22ElectronicsMountingM22.Text, 1) = "L" Or Strings.Left(txtM22ElectronicsMountingM22.Text, 1) = "R" Then

            Else
                MsgBox("Value entered was not in the correct format." & vbCr & "Check the format.", vbCritical + vbOKOnly, "Cable Length Value Error")
                txtM22ElectronicsMountingM22.Text = ""
            End If
        End Try


        'Update the form for any other changes
        UpdateForm(cCurrentlySpecifiedMeter)

    End Sub

    Private Sub txtM22ElectronicsMountingM22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtM22ElectronicsMountingM22.KeyPress
        ' Digits, comma, period and backspace (Chr(8)) pass through; every other key is swallowed
        ' by setting Handled. Pasted text is not checked here, so the LostFocus conversion still
        ' has to catch non-numeric input.
        If Not Char.IsDigit(e.KeyChar) And e.KeyChar.ToString <> "," And e.KeyChar.ToString <> "." And e.KeyChar.ToString <> Chr(8) Then
            e.Handled = True
        End If
    End Sub

    Private Sub mnuStoreToDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuStoreToDatabase.Click
        StoreToDatabase()
    End Sub

#End Region

#Region "Remote Electronics Mounting"

    Private Sub cboM22Flange_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22Flange.SelectionChangeCommitted
        Dim iIndex As Integer
        Dim sMessage As String

        ' SelectedIndex is zero-based and -1 with no selection. Adding 1 makes the cases one-based
        ' and lets the test below skip an empty selection.
        iIndex = cboM22Flange.SelectedIndex
        iIndex += 1
        'Testing to see if Required database is present for the selected item.
        If iIndex > 0 Then
            sMessage = ""
            ' The codes depend on the order of the combo's items, so reordering the list changes
            ' what is stored. Case 10 exits before testing and keeps the previous flange code. An
            ' index above 10 assigns nothing but still runs the test and the setup.
            Select Case iIndex
                Case 1      'ANSI 150# ASTM A105 Steel
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "150"
                Case 2      'ANSI 300# ASTM A105 Steel
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "300"
                Case 3      'ANSI 600# ASTM A105 Steel
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "600"
                Case 4      'DIN PN 40 A105 Steel
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "40"
                Case 5      'DIN PN 64 A105 Steel
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "64"
                Case 6      'DIN PN 100 A105 Steel
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "100"
                Case 7      'JIS 10K
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "J10"
                Case 8      'JIS 16K
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "J16"
                Case 9      'JIS 20K
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "J20"
                Case 10     'Other ... Not available at this time (Not in database)
                    Exit Sub
            End Select

            ' sMessage goes in empty, and this handler does not read it afterwards.
            TestProcessConnection(cCurrentlySpecifiedMeter, sMessage)
            SetupMeterFlange()
        End If
    End Sub

    Private Sub cboM23ProcessConnection_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProcessConnection.SelectionChangeCommitted
        Dim lFoundPCUnit As Integer
        Dim dv As DataView
        Dim sMessage As String
        Dim descrip As String

        ' Every entry is mapped, the NPT threads as well as the flanges; with no entry chosen
        ' (SelectedIndex -1) nothing on the meter changes.
        lFoundPCUnit = cboM23ProcessConnection.SelectedIndex + 1

        If lFoundPCUnit > 0 Then
            sMessage = ""
            descrip = cboM23ProcessConnection.Text
            ' Matching is on the exact combo text, including case and spacing. Text that matches
            ' no case leaves the previous ProcessConnection_Flange value, which is then tested and
            ' looked up as it stands.
            Select Case descrip

                Case "2"" NPT Male thread Compression Fitting"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PA"
                Case "2"" 150# Flange Compression Fitting"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PB"
                Case "DN 50 PN 16 Flange Compression Fitting"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PC"
                Case "2"" 300# Flange Compression Fitting"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PD"
                Case "DN 50 PN 40 Flange Compression Fitting"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PE"
                Case "2"" 600# Flange Compression Fitting"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PF"
                Case "DN 50 PN 64 Flange Compression Fitting"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PG"


                Case "2"" NPT Male Thread Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PH"
                Case "2"" 150# Flange Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PI"
                Case "DN 50 PN 16 Flange Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PJ"
                Case "2"" 300# Flange Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PK"
                Case "DN 50 PN 40 Flange Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PL"


                Case "2"" NPT Male Thread Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PM"
                Case "2"" 150# Flange Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PN"
                Case "DN 50 PN 16 Flange Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PO"
                Case "2"" 300# Flange Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PP"
                Case "DN 50 PN 40 Flange Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PQ"
                Case "2"" 600# Flange  Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PR"
                Case "DN 50 PN 64 Flange Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PS"


                Case "2"" NPT (Only Ext. length) Male Thread Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PT"
                Case "DN 50 PN 16 (Only Ext. length) Flange Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PU"
                Case "DN 50 PN 40 (Only Ext. length) Flange Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PV"
                Case "DN 50 PN 64 (Only Ext. length) Flange Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PW"
                Case "2"" 150# (Only Ext. length) Flange Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PY"
                Case "2"" 300# (Only Ext. length) Flange Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "PZ"
                Case "2"" 600# (Only Ext. length) Flange Retractor Packing Gland"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "P1"
            End Select

            TestProcessConnection(cCurrentlySpecifiedMeter, sMessage)
            ' A fresh view over M23_featurelist, sorted by ordercode, is needed because
            ' DataView.Find searches on the sort key.
            dv = New DataView
            dv.Table = dsgDataSetMeters.Tables("M23_featurelist")
            dv.Sort = "ordercode ASC"
            ' Find returns the row index of the matching ordercode, or -1 when no row carries the
            ' code now on the meter.
            lFoundPCUnit = dv.Find(cCurrentlySpecifiedMeter.ProcessConnection_Flange)
            ' The description from the table replaces the combo text, so the box shows the table's
            ' wording for the stored code rather than the text that was selected.
            cboM23ProcessConnection.Text = dv.Item(lFoundPCUnit).Item("description")
        End If
    End Sub

    Private Sub mnuChangeUnits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChangeUnits.Click
        ' ShowDialog is modal, so this handler returns only after the units dialog has been
        ' closed.
        Dim fmChangeUnitsForm As New frmChangeUnits
        fmChangeUnitsForm.ShowDialog()
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub mnuOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
        ' The unit refresh is delegated to the application form's UpdateUserUnits; this form does
        ' no unit handling itself here.
        fmApplicationForm.UpdateUserUnits()
    End Sub


#End Region

End Class
