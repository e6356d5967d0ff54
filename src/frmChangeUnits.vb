''' <summary>
''' The units sizing results are shown in (flow, velocity, pressure drop), kept in cDefaults and used
''' by the next sizing. The lists come from the unit tables of dsgDataSetUnits.
''' </summary>
Public Class frmChangeUnits
    Inherits System.Windows.Forms.Form

    ' The first flow choice: the application's own flow unit (cDefaults.FlowDisplayUnit "").
    Private Const ApplicationFlowUnitStr As String = "(application's unit)"
    Friend WithEvents cboFlowUnit As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(110, 12), .Width = 160}
    Friend WithEvents cboVelocityUnit As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(110, 42), .Width = 160}
    Friend WithEvents cboPressureDropUnit As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(110, 72), .Width = 160}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(114, 108), .DialogResult = DialogResult.OK}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Location = New Point(195, 108), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        SetupDialog(Me, "Change Units", New Size(284, 144), {cboFlowUnit, cboVelocityUnit, cboPressureDropUnit, btnOK, btnCancel}, btnOK, btnCancel, "Flow", "Velocity", "Pressure drop")

        cboFlowUnit.Items.Add(ApplicationFlowUnitStr)
        For Each sQuantity As String In {"volume", "mass"}
            For Each rowUnit As DataRow In dsgDataSetUnits.Tables(sQuantity).Rows
                For Each rowTime As DataRow In dsgDataSetUnits.Tables("time").Rows
                    cboFlowUnit.Items.Add(rowUnit("abbrv") & "/" & rowTime("abbrv"))
                Next
            Next
        Next
        For Each rowUnit As DataRow In dsgDataSetUnits.Tables("velocity").Rows
            cboVelocityUnit.Items.Add(rowUnit("abbrv"))
        Next
        ' A pressure drop is a difference: the units without -A or -G.
        For Each rowUnit As DataRow In dsgDataSetUnits.Tables("pressure").Rows
            If InStr(rowUnit("abbrv"), "-") = 0 Then cboPressureDropUnit.Items.Add(rowUnit("abbrv"))
        Next
        cboFlowUnit.SelectedItem = If(cDefaults.FlowDisplayUnit = "", ApplicationFlowUnitStr, cDefaults.FlowDisplayUnit)
        cboVelocityUnit.SelectedItem = cDefaults.VelocityDisplayUnit
        cboPressureDropUnit.SelectedItem = cDefaults.PressureDropDisplayUnit
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        cDefaults.FlowDisplayUnit = If(cboFlowUnit.SelectedIndex = 0, "", cboFlowUnit.Text)
        cDefaults.VelocityDisplayUnit = cboVelocityUnit.Text
        cDefaults.PressureDropDisplayUnit = cboPressureDropUnit.Text
    End Sub
End Class
