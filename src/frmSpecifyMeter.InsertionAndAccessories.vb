' Turns the M23 option choices and the accessory lists of the meter specification form into order
' codes. Each option handler finds the chosen description in its table of dsDataSetM23Features,
' writes that row's order code into the paired text box, then calls UpdateModelCode. The input
' power and output signal handlers set each other: input power code L pins output signal code 2,
' and output code 2 forces input power back to L. The accessory buttons load both accessory data
' sets from cCurrentlySpecifiedMeter, move or edit rows, store copies back on the meter, rebind
' both grids and flag unsaved changes. ResizeMeter and CopySelectedMeterData copy sizing results
' from the M22 or M23 part of a clsSizedMeters into the specified meter.
Imports System.Data
Imports System.Data.OleDb
Imports System.Math

Partial Public Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' DataView.Find searches on the sort key, so the view is sorted by description before Find.
    ''' The combo text must match a description in the table, because the row index Find returns is
    ''' used as it stands.
    ''' </summary>
    Private Sub cboM23ProbeLength_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProbeLength.SelectedIndexChanged
        Dim dvModelDescriptions As New DataView
        Dim iFoundRow As Integer
        dvModelDescriptions.Table = dsDataSetM23Features.Tables("ProbeLength")
        dvModelDescriptions.Sort = "description ASC"
        iFoundRow = dvModelDescriptions.Find(cboM23ProbeLength.Text)
        txtM23ProbeLength.Text = dvModelDescriptions(iFoundRow).Item("ordercode")

        ' Changing the probe length refreshes the process connection choices from the
        ' ProcessConnection table before the model code is rebuilt.
        UpdateProcessControlsCombo(dsDataSetM23Features, cboM23ProcessConnection, "ProcessConnection")
        dvModelDescriptions.Dispose()
        UpdateModelCode()
    End Sub

    Private Sub cboM23ElectronicsMounting_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ElectronicsMounting.SelectedIndexChanged
        Dim dvModelDescriptions As New DataView
        Dim iFoundRow As Integer
        dvModelDescriptions.Table = dsDataSetM23Features.Tables("ElectronicsMounting")
        dvModelDescriptions.Sort = "description ASC"
        iFoundRow = dvModelDescriptions.Find(cboM23ElectronicsMounting.Text)
        txtM23ElectronicsMounting.Text = dvModelDescriptions(iFoundRow).Item("ordercode")
        dvModelDescriptions.Dispose()
        UpdateModelCode()

    End Sub

    Private Sub cboM23DisplayOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23DisplayOption.SelectedIndexChanged
        Dim dvModelDescriptions As New DataView
        Dim iFoundRow As Integer
        dvModelDescriptions.Table = dsDataSetM23Features.Tables("DisplayOption")
        dvModelDescriptions.Sort = "description ASC"
        iFoundRow = dvModelDescriptions.Find(cboM23DisplayOption.Text)
        txtM23DisplayOption.Text = dvModelDescriptions(iFoundRow).Item("ordercode")
        dvModelDescriptions.Dispose()
        UpdateModelCode()

    End Sub

    Private Sub cboM23InputPower_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23InputPower.SelectedIndexChanged
        Dim dvModelDescriptions As New DataView
        Dim iFoundRow As Integer
        Dim tmpInputPower As String
        ' Holds the previous order code, because the lookup below overwrites the text box before
        ' the branch test.
        tmpInputPower = txtM23InputPower.Text
        dvModelDescriptions.Table = dsDataSetM23Features.Tables("InputPower")
        dvModelDescriptions.Sort = "description ASC"
        iFoundRow = dvModelDescriptions.Find(cboM23InputPower.Text)
        txtM23InputPower.Text = dvModelDescriptions(iFoundRow).Item("ordercode")
        ' The output signal list is refreshed only when the new description contains "loop",
        ' matched without regard to case because of CompareMethod.Text, or when the previous code
        ' was L. Any other switch leaves the output signal choices unchanged.
        If InStr(cboM23InputPower.Text, "loop", CompareMethod.Text) > 0 Then
            UpdateOutputSignalCombo(dsDataSetM23Features, cboM23OutputSignal, txtM23OutputSignal, "OutputSignal", txtM23ProcessFluid.Text, txtM23InputPower.Text)
        ElseIf tmpInputPower = "L" Then
            UpdateOutputSignalCombo(dsDataSetM23Features, cboM23OutputSignal, txtM23OutputSignal, "OutputSignal", txtM23ProcessFluid.Text, txtM23InputPower.Text)
        End If
        dvModelDescriptions.Dispose()
        UpdateModelCode()

    End Sub

    Private Sub cboM23OutputSignal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23OutputSignal.SelectedIndexChanged
        Dim dvModelDescriptions As New DataView
        Dim iFoundRow As Integer
        dvModelDescriptions.Table = dsDataSetM23Features.Tables("OutputSignal")
        ' With input power L the output code is always 2. For process fluid V only the text box is
        ' set. Otherwise the combo text is also reset to row 2's description, which may raise this
        ' handler again; that second pass takes the same branch and writes the same values.
        If txtM23InputPower.Text = "L" Then
            dvModelDescriptions.Sort = "OrderCode ASC"
            If txtM23ProcessFluid.Text = "V" Then
                txtM23OutputSignal.Text = "2"
            Else
                iFoundRow = dvModelDescriptions.Find("2")
                txtM23OutputSignal.Text = dvModelDescriptions(iFoundRow).Item("ordercode")
                cboM23OutputSignal.Text = dvModelDescriptions(iFoundRow).Item("description")
            End If
        Else
            dvModelDescriptions.Sort = "description ASC"
            ' For fluid V the view is re-sorted by OrderCode, and just these two descriptions are
            ' mapped, to codes M and H.
            If txtM23ProcessFluid.Text = "V" Then
                dvModelDescriptions.Sort = "OrderCode ASC"
                If cboM23OutputSignal.Text = "One analog output (4-20 mA), one pulse, MODBUS" Then
                    iFoundRow = dvModelDescriptions.Find("M")
                ElseIf cboM23OutputSignal.Text = "One analog output (4-20 mA), one pulse, HART" Then
                    iFoundRow = dvModelDescriptions.Find("H")
                Else
                    iFoundRow = -1
                End If
            Else
                ' For other fluids the description sort set on the line above stays in force, so
                ' the combo text is matched directly.
                iFoundRow = dvModelDescriptions.Find(cboM23OutputSignal.Text)
            End If
            txtM23OutputSignal.Text = dvModelDescriptions(iFoundRow).Item("ordercode")
        End If
        ' Runs after every branch, so any path that ends with code 2 forces input power to L. The
        ' combo is set from the description of the L row in the InputPower table, and the text box
        ' is then set to L explicitly.
        If txtM23OutputSignal.Text = "2" Then
            dvModelDescriptions.Table = dsDataSetM23Features.Tables("InputPower")
            dvModelDescriptions.Sort = "OrderCode ASC"
            iFoundRow = dvModelDescriptions.Find("L")
            cboM23InputPower.Text = dvModelDescriptions(iFoundRow).Item("description")
            txtM23InputPower.Text = "L"
        End If

        dvModelDescriptions.Dispose()
        UpdateModelCode()

    End Sub

    Private Sub cboM23ProcessTemperature_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProcessTemperature.SelectedIndexChanged
        Dim dvModelDescriptions As New DataView
        Dim iFoundRow As Integer
        dvModelDescriptions.Table = dsDataSetM23Features.Tables("ProcessTemperature")
        dvModelDescriptions.Sort = "description ASC"
        iFoundRow = dvModelDescriptions.Find(cboM23ProcessTemperature.Text)
        txtM23ProcessTemperature.Text = dvModelDescriptions(iFoundRow).Item("ordercode")
        dvModelDescriptions.Dispose()
        UpdateModelCode()

    End Sub

    Private Sub cboM23PressureTransducer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23PressureTransducer.SelectedIndexChanged
        Dim dvModelDescriptions As New DataView
        Dim iFoundRow As Integer
        dvModelDescriptions.Table = dsDataSetM23Features.Tables("PressureTransducer")
        dvModelDescriptions.Sort = "description ASC"
        ' "Special" skips the table lookup and writes code X directly. Trim ignores stray spaces
        ' around the text.
        If Trim(cboM23PressureTransducer.Text) = "Special" Then
            txtM23PressureTransducer.Text = "X"
            UpdateModelCode()
            Exit Sub
        ElseIf (txtM23ProcessFluid.Text = "P" Or txtM23ProcessFluid.Text = "M") Then
            ' For fluids P and M, the maximum process pressure in psi-A sets a minimum item: below
            ' 30 gives item 1, below 100 item 2, below 300 item 3, below 500 item 4, and anything
            ' else item 5. A rung applies only if the current index is at or below its item, so a
            ' higher range the user picked is kept. Example: at 80 psi-A with item 1 selected,
            ' rung one fails because 80 is not below 30, and rung two passes (80 < 100, index 1 ≤
            ' 2), giving item 2. With item 4 selected, rungs two and three fail on the index, and
            ' rung four keeps item 4.
            If ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 30 And cboM23PressureTransducer.SelectedIndex <= 1 Then
                ' Setting Text raises this handler again. The rerun lands on the same item, so the
                ' text does not change and the recursion stops.
                cboM23PressureTransducer.Text = cboM23PressureTransducer.Items(1)
            ElseIf ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 100 And cboM23PressureTransducer.SelectedIndex <= 2 Then
                cboM23PressureTransducer.Text = cboM23PressureTransducer.Items(2)
            ElseIf ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 300 And cboM23PressureTransducer.SelectedIndex <= 3 Then
                cboM23PressureTransducer.Text = cboM23PressureTransducer.Items(3)
            ElseIf ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 500 And cboM23PressureTransducer.SelectedIndex <= 4 Then
                cboM23PressureTransducer.Text = cboM23PressureTransducer.Items(4)
            Else
                cboM23PressureTransducer.Text = cboM23PressureTransducer.Items(5)
            End If
        ElseIf txtM23ProcessFluid.Text = "X" Then
            ' For fluid X every choice except "No Pressure Sensor" becomes item 6. All fluids
            ' other than P, M and X get item 0.
            If Trim(cboM23PressureTransducer.Text) <> "No Pressure Sensor" Then cboM23PressureTransducer.Text = cboM23PressureTransducer.Items(6)
        Else : cboM23PressureTransducer.Text = cboM23PressureTransducer.Items(0)
        End If
        ' The lookup runs on the text after the adjustments above, so the order code matches the
        ' adjusted item.
        iFoundRow = dvModelDescriptions.Find(cboM23PressureTransducer.Text)
        txtM23PressureTransducer.Text = dvModelDescriptions(iFoundRow).Item("ordercode")
        dvModelDescriptions.Dispose()
        UpdateModelCode()
    End Sub

    Private Sub cboM23ProcessConnection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProcessConnection.SelectedIndexChanged
        Dim dvModelDescriptions As New DataView
        Dim iFoundRow As Integer
        dvModelDescriptions.Table = dsDataSetM23Features.Tables("ProcessConnection")
        dvModelDescriptions.Sort = "description ASC"
        iFoundRow = dvModelDescriptions.Find(cboM23ProcessConnection.Text)
        txtM23ProcessConnection.Text = dvModelDescriptions(iFoundRow).Item("ordercode")
        dvModelDescriptions.Dispose()
        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' Disposes the form's accessory data sets and drops the form's reference to the meter object
    ''' when the form closes.
    ''' </summary>
    Private Sub frmSpecifyMeter_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        dsMeterAccessories.Dispose()
        dsSelectedAccessories.Dispose()
        cCurrentlySpecifiedMeter = Nothing
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim drNewAccessoryRow As DataRow
        ' Tests the form's current available data set before it is reloaded from the meter, so an
        ' empty list ends the click with nothing changed.
        If dsAvailableAccessories.Tables("Accessories").Rows.Count <= 0 Then
            Exit Sub
        End If

        ' The meter object owns both lists. Each click starts from its stored copies, not from
        ' whatever the grids are showing.
        dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories
        dsAvailableAccessories = cCurrentlySpecifiedMeter.AvailableAccessories

        drNewAccessoryRow = dsSelectedAccessories.Tables(0).NewRow
        drNewAccessoryRow.Item("Qty") = "1"
        ' The available grid's CurrentRowIndex is used directly as the row index into table 0, so
        ' grid row order must match table row order.
        drNewAccessoryRow.Item("OrderCode") = _
            CStr(cCurrentlySpecifiedMeter.AvailableAccessories.Tables(0).Rows(dgAvailableAccessories.CurrentRowIndex).Item("ordercode"))

        ' A V only meter (ProcessFluid V_METER) takes only A1 or A2, and any other takes only A3 or
        ' A4. A rejected row was never added, so both lists stay as they were.
        If (CStr(drNewAccessoryRow.Item("OrderCode")) = "A3" And cCurrentlySpecifiedMeter.ProcessFluid = V_METER) Or _
            (CStr(drNewAccessoryRow.Item("OrderCode")) = "A4" And cCurrentlySpecifiedMeter.ProcessFluid = V_METER) Then
            MessageBox.Show("Please select order code A1 or A2 for a V only meter.", "Available Accessories")
            Exit Sub
        ElseIf (CStr(drNewAccessoryRow.Item("OrderCode")) = "A1" And cCurrentlySpecifiedMeter.ProcessFluid <> V_METER) Or _
            (CStr(drNewAccessoryRow.Item("OrderCode")) = "A2" And cCurrentlySpecifiedMeter.ProcessFluid <> V_METER) Then
            MessageBox.Show("Please select order code A3 or A4 for a VT, VTP, or Energy meter.", "Available Accessories")
            Exit Sub
        End If

        ' The description is copied only after the order code has passed the meter type check.
        drNewAccessoryRow.Item("description") = _
        CStr(cCurrentlySpecifiedMeter.AvailableAccessories.Tables(0).Rows(dgAvailableAccessories.CurrentRowIndex).Item("description"))
        dsSelectedAccessories.Tables(0).Rows.Add(drNewAccessoryRow)
        ' AcceptChanges commits the added row, so the copy stored on the meter has no pending row
        ' states.
        dsSelectedAccessories.AcceptChanges()


        ' Delete followed by AcceptChanges removes the row itself. The rows after it move up one
        ' index and stay aligned with the rebound grid.
        dsAvailableAccessories.Tables(0).Rows(dgAvailableAccessories.CurrentRowIndex).Delete()
        dsAvailableAccessories.AcceptChanges()

        ' The meter keeps independent copies while the grids bind to the form's data sets. The
        ' next click reloads from these copies.
        cCurrentlySpecifiedMeter.AvailableAccessories = dsAvailableAccessories.Copy
        cCurrentlySpecifiedMeter.SelectedAccessories = dsSelectedAccessories.Copy
        dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
        dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables("Accessories")

        UpdateModelCode()
        ' Flags unsaved changes and enables all three store commands: the button, toolbar button 6
        ' and the menu item.
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub btnIncrement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIncrement.Click
        Dim iSelectedQty As Integer
        Dim iSelectedRow As Integer
        dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories
        dsAvailableAccessories = cCurrentlySpecifiedMeter.AvailableAccessories

        ' Acts only when the grid has a current row and the selected table is not empty.
        If dgSelectedAccessories.CurrentRowIndex >= 0 And dsSelectedAccessories.Tables(0).Rows.Count > 0 Then
            ' Qty is stored as a string and converted on assignment. For example "3" is read as 3
            ' and written back as "4".
            iSelectedQty = dsSelectedAccessories.Tables(0).Rows(dgSelectedAccessories.CurrentRowIndex).Item("qty")
            iSelectedQty = iSelectedQty + 1
            dsSelectedAccessories.Tables(0).Rows(dgSelectedAccessories.CurrentRowIndex).Item("qty") = CStr(iSelectedQty)
            iSelectedRow = dgSelectedAccessories.CurrentRowIndex

            ' Only the selected list changed, so only it is copied back. Rebinding moves the grid
            ' position, so the saved row index is restored after focusing the grid.
            cCurrentlySpecifiedMeter.SelectedAccessories = dsSelectedAccessories.Copy
            dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
            dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables("Accessories")
            dgSelectedAccessories.Focus()
            dgSelectedAccessories.CurrentRowIndex = iSelectedRow


            bApplicationChangesMade = True
            btnDatabaseStore.Enabled = True
            ToolBar1.Buttons(6).Enabled = True
            mnuStoreToDatabase.Enabled = True
        End If

    End Sub

    Private Sub btnDecrement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDecrement.Click
        Dim iSelectedQty As Integer
        Dim iSelectedRow As Integer
        dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories
        dsAvailableAccessories = cCurrentlySpecifiedMeter.AvailableAccessories
        If dgSelectedAccessories.CurrentRowIndex >= 0 And dsSelectedAccessories.Tables(0).Rows.Count > 0 Then
            iSelectedQty = dsSelectedAccessories.Tables(0).Rows(dgSelectedAccessories.CurrentRowIndex).Item("qty")
            ' Quantity never goes below 1. A row at qty 1 stays at 1 and can be taken out only
            ' with the remove buttons.
            If iSelectedQty > 1 Then iSelectedQty = iSelectedQty - 1
            dsSelectedAccessories.Tables(0).Rows(dgSelectedAccessories.CurrentRowIndex).Item("qty") = CStr(iSelectedQty)
            iSelectedRow = dgSelectedAccessories.CurrentRowIndex

            cCurrentlySpecifiedMeter.SelectedAccessories = dsSelectedAccessories.Copy
            dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
            dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables("Accessories")
            dgSelectedAccessories.Focus()
            dgSelectedAccessories.CurrentRowIndex = iSelectedRow

            bApplicationChangesMade = True
            btnDatabaseStore.Enabled = True
            ToolBar1.Buttons(6).Enabled = True
            mnuStoreToDatabase.Enabled = True
        End If

    End Sub

    Private Sub btnRemoveItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveItem.Click
        Dim drNewAccessoryRow As DataRow
        ' Checks the form's data set before the reload. The same check is repeated below on the
        ' meter's copy.
        If dsSelectedAccessories.Tables(0).Rows.Count = 0 Then Exit Sub

        dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories
        dsAvailableAccessories = cCurrentlySpecifiedMeter.AvailableAccessories
        'Create a new row in the Available Accessories DataSet

        If dsSelectedAccessories.Tables(0).Rows.Count = 0 Then Exit Sub

        drNewAccessoryRow = dsAvailableAccessories.Tables(0).NewRow
        ' Moves the order code and description of the selected grid's current row back to the
        ' available list. The same index is deleted below.
        drNewAccessoryRow.Item("ordercode") = CStr(dsSelectedAccessories.Tables(0).Rows(dgSelectedAccessories.CurrentRowIndex).Item("ordercode"))
        drNewAccessoryRow.Item("description") = CStr(dsSelectedAccessories.Tables(0).Rows(dgSelectedAccessories.CurrentRowIndex).Item("description"))
        dsAvailableAccessories.Tables(0).Rows.Add(drNewAccessoryRow)
        dsAvailableAccessories.AcceptChanges()

        ' Removing the row from the selected list means the order code can be added again later.
        dsSelectedAccessories.Tables(0).Rows.Item(dgSelectedAccessories.CurrentRowIndex).Delete()
        dsSelectedAccessories.AcceptChanges()

        cCurrentlySpecifiedMeter.SelectedAccessories = dsSelectedAccessories.Copy
        cCurrentlySpecifiedMeter.AvailableAccessories = dsAvailableAccessories.Copy
        dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
        dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables("Accessories")

        UpdateModelCode()

        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click
        Dim drNewAccessoryRow As DataRow


        dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories
        dsAvailableAccessories = cCurrentlySpecifiedMeter.AvailableAccessories
        'Create a new row in the Available Accessories DataSet


        While dsSelectedAccessories.Tables(0).Rows.Count > 0
            drNewAccessoryRow = dsAvailableAccessories.Tables(0).NewRow
            ' Every pass moves row 0. Because each deleted row is committed, the next row moves up
            ' to index 0, and the loop ends once the selected table is empty. If the list is
            ' already empty, the click only rebinds the grids and flags changes.
            dgSelectedAccessories.CurrentRowIndex = 0
            drNewAccessoryRow.Item("ordercode") = CStr(dsSelectedAccessories.Tables(0).Rows(dgSelectedAccessories.CurrentRowIndex).Item("ordercode"))
            drNewAccessoryRow.Item("description") = CStr(dsSelectedAccessories.Tables(0).Rows(dgSelectedAccessories.CurrentRowIndex).Item("description"))
            dsAvailableAccessories.Tables(0).Rows.Add(drNewAccessoryRow)
            dsAvailableAccessories.AcceptChanges()

            dsSelectedAccessories.Tables(0).Rows.Item(dgSelectedAccessories.CurrentRowIndex).Delete()
            dsSelectedAccessories.AcceptChanges()
            ' A fresh row is created on each pass, because a DataRow can belong to a table only
            ' once.
            drNewAccessoryRow = Nothing
        End While

        cCurrentlySpecifiedMeter.SelectedAccessories = dsSelectedAccessories.Copy
        cCurrentlySpecifiedMeter.AvailableAccessories = dsAvailableAccessories.Copy
        dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
        dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables("Accessories")

        UpdateModelCode()

        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    ''' <summary>
    ''' Sizes the passed meters again and refreshes the selected meter grid. The inside diameter and
    ''' its unit are then taken from the M22 part when MeterType is "MODEL_M22", and from the M23
    ''' part for any other type.
    ''' </summary>
    Private Sub ResizeMeter(ByRef cMeters As clsSizedMeters)
        SizeMeter(cMeters)
        FillSelectedMeterDataGrid(dgvSelectedMeter, cMeters)
        If cMeters.MeterType = "MODEL_M22" Then
            cCurrentlySpecifiedMeter.InsideDiameter = cMeters.cMeterM22.MeterInsideDiameter
            cCurrentlySpecifiedMeter.InsidiameterUnit = cMeters.cMeterM22.MeterInsideDiameterUnit
        Else
            cCurrentlySpecifiedMeter.InsideDiameter = cMeters.cMeterM23.MeterInsideDiameter
            cCurrentlySpecifiedMeter.InsidiameterUnit = cMeters.cMeterM23.MeterInsideDiameterUnit
        End If

    End Sub


    ''' <summary>
    ''' Copies the sizing result into the specified meter. MODEL_M22 sets parent number DVH and
    ''' takes its size name and inside diameter from the M22 part. Every other meter type sets DVE
    ''' and uses the M23 part. The selected meter grid is refreshed last.
    ''' </summary>
    Public Sub CopySelectedMeterData(ByRef cSelectedMeter As clsSizedMeters)
        If cSelectedMeter.MeterType = "MODEL_M22" Then
            cCurrentlySpecifiedMeter.ParentNumber = "DVH"
            cCurrentlySpecifiedMeter.MeterSizeName = cSelectedMeter.cMeterM22.MeterSizeName
            cCurrentlySpecifiedMeter.InsideDiameter = cSelectedMeter.cMeterM22.MeterInsideDiameter
            cCurrentlySpecifiedMeter.InsidiameterUnit = cSelectedMeter.cMeterM22.MeterInsideDiameterUnit
        Else
            cCurrentlySpecifiedMeter.ParentNumber = "DVE"
            cCurrentlySpecifiedMeter.MeterSizeName = cSelectedMeter.cMeterM23.MeterSizeName
            cCurrentlySpecifiedMeter.InsideDiameter = cSelectedMeter.cMeterM23.MeterInsideDiameter
            cCurrentlySpecifiedMeter.InsidiameterUnit = cSelectedMeter.cMeterM23.MeterInsideDiameterUnit
        End If
        FillSelectedMeterDataGrid(dgvSelectedMeter, cSelectedMeter)
    End Sub


End Class
