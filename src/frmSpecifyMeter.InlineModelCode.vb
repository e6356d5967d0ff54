' Keeps a meter's model code in step with two sets of combo boxes, one for parent number DVH (the
' M22 group) and one for DVE (the M23 group). Most combo handlers look up the chosen description
' in a DataView sorted on a feature table. They copy that row's ordercode into a matching text
' box, refill any combos that depend on it, and finish with UpdateModelCode. UpdateModelCode
' collects and validates the current meter, then joins the text boxes into txtModelCode. The two
' parent-number handlers switch which group box is shown. When the user confirms, they also
' replace cCurrentlySpecifiedMeter with a new meter, rebind the accessory grids, size the meter,
' and append it to colSpecifiedMeters. Shared form state (cCurrentlySpecifiedMeter,
' colSpecifiedMeters, iMeterIndex, bUserClick and the feature data sets) ties all handlers
' together.
Partial Public Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refills cboBox with the description column of sTableName, ordered by the code column. When
    ''' the probe length code is "CL" or "C", only rows whose code is below 38 are listed; otherwise
    ''' every row is listed. The first entry is then selected.
    ''' </summary>
    Private Sub UpdateProcessControlsCombo(ByRef dsDataSet As DataSet, ByRef cboBox As ComboBox, ByVal sTableName As String)

        Dim dataView As DataView
        Dim dataViewIndex As Integer
        Dim rowCount As Integer

        dataView = New DataView
        dataView.Table = dsDataSet.Tables(sTableName)
        rowCount = dsDataSet.Tables(sTableName).Rows.Count

        dataView.Sort = "code ASC"
        cboBox.Items.Clear()

        ' The loop stops at the first row whose code reaches 38, which works because the view is
        ' sorted ascending by code. With codes 10, 20, 38, 40 only the first two descriptions are
        ' added.
        If txtM23ProbeLength.Text = "CL" Or txtM23ProbeLength.Text = "C" Then
            ' rowCount is reused as a row cursor here, so the row total read above is discarded on
            ' this path.
            rowCount = 0
            Do While CInt(dataView.Item(rowCount).Item("code")) < 38
                cboBox.Items.Add(CStr(dataView.Item(rowCount).Item("description")))
                rowCount = rowCount + 1
            Loop
        Else
            For dataViewIndex = 0 To (rowCount - 1)
                cboBox.Items.Add(CStr(dataView.Item(dataViewIndex).Item("description")))
            Next dataViewIndex
        End If

        ' Setting Text to the first item selects it, so at least one item must have been added, or
        ' Items(0) throws.
        cboBox.Text = cboBox.Items(0)
        dataView.Dispose()

    End Sub


    ''' <summary>
    ''' Fills the M22 pressure combo. Fluid codes V, T, E and VTEP get only the row with the lowest
    ''' code; any other fluid code gets every row in code order.
    ''' </summary>
    Private Sub UpdateM22ProcessPressure(ByRef dsDataSet As DataSet, ByRef cboBox As ComboBox, ByVal sTableName As String)

        Dim dataView As DataView
        Dim dataViewIndex As Integer
        Dim rowCount As Integer

        dataView = New DataView
        dataView.Table = dsDataSet.Tables(sTableName)
        rowCount = dsDataSet.Tables(sTableName).Rows.Count

        dataView.Sort = "code ASC"
        cboBox.Items.Clear()

        If txtM22ProcessFluid.Text = "V" Or _
            txtM22ProcessFluid.Text = "T" Or _
            txtM22ProcessFluid.Text = "E" Or _
            txtM22ProcessFluid.Text = "VTEP" Then

            ' Item(0) is the first row of the code-sorted view, not the first row of the table.
            cboBox.Items.Add(CStr(dataView.Item(0).Item("description")))
        Else

            For dataViewIndex = 0 To (rowCount - 1)
                cboBox.Items.Add(CStr(dataView.Item(dataViewIndex).Item("description")))
            Next dataViewIndex
        End If

        cboBox.Text = cboBox.Items(0)
        dataView.Dispose()

    End Sub

    ''' <summary>
    ''' Fills an M22 output-signal combo. For fluid code V it adds two fixed strings instead of
    ''' table rows; cboM22OutputSignal_SelectedIndexChanged maps exactly these strings to ordercodes
    ''' M and H. Every other fluid lists all rows in code order.
    ''' </summary>
    Private Sub UpdateM22OutputSignal(ByRef dsDataSet As DataSet, ByRef cboBox As ComboBox, ByVal sTableName As String)

        Dim dataView As DataView
        Dim dataViewIndex As Integer
        Dim rowCount As Integer

        dataView = New DataView
        dataView.Table = dsDataSet.Tables(sTableName)
        rowCount = dsDataSet.Tables(sTableName).Rows.Count

        dataView.Sort = "code ASC"
        cboBox.Items.Clear()

        If txtM22ProcessFluid.Text = "V" Then
            cboBox.Items.Add("One analog output (4-20 mA), one pulse, HART")
            cboBox.Items.Add("One analog output (4-20 mA), one pulse, MODBUS")
        Else
            For dataViewIndex = 0 To (rowCount - 1)
                cboBox.Items.Add(CStr(dataView.Item(dataViewIndex).Item("description")))
            Next dataViewIndex
        End If

        cboBox.Text = cboBox.Items(0)
        dataView.Dispose()

    End Sub

    ''' <summary>
    ''' Index 0 keeps the current meter as DVH and shows the M22 group. Any other index asks whether
    ''' to start a new DVE meter.
    ''' </summary>
    Private Sub cboM22ParentModelNumber_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22ParentModelNumber.SelectedIndexChanged

        Dim cMeters As clsSizedMeters
        Dim result As MsgBoxResult
        Dim sPipeType As String

        If cboM22ParentModelNumber.SelectedIndex = 0 Then
            txtM22ParentModelNumber.Text = "DVH"
            cCurrentlySpecifiedMeter.ParentNumber = "DVH"

            gbModelM22.Visible = True
            gbModelM23.Visible = False

        Else
            ' On Yes a new meter replaces the current one and is appended to the collection; the
            ' meter being edited before stays in colSpecifiedMeters as it was.
            result = MsgBox("WARNING: You are changing the type of meter." & vbCr & vbCr & "Do you want to create a NEW meter?", MsgBoxStyle.YesNo, "Changing Meter Type")

            If result = MsgBoxResult.Yes Then

                cCurrentlySpecifiedMeter = New clsSpecifiedMeter

                txtM22ParentModelNumber.Text = "DVE"
                cCurrentlySpecifiedMeter.ParentNumber = "DVE"

                ' DataSet.Copy gives separate copies, so neither the grid nor the meter's
                ' AvailableAccessories can change the dsInsertionAccessories template or each
                ' other.
                dsAvailableAccessories = dsInsertionAccessories.Copy

                dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories

                dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
                dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables(0)

                cCurrentlySpecifiedMeter.AvailableAccessories = dsAvailableAccessories.Copy

                gbModelM22.Visible = False
                gbModelM23.Visible = True

                cMeters = New clsSizedMeters("MODEL_M23")
                sPipeType = cApplication.cPipeData.ApplicationPipeType

                ' The size name depends on the pipe standard. ANSI and JIS use the
                ' outside-diameter name, and DIN gets a "DN " prefix. "Other" uses the inside
                ' diameter and units, so 4.026 and "in" gives "4.026 in". Any other pipe type
                ' leaves these sizing fields unassigned here.
                If sPipeType = "ANSI Pipe" Then
                    cMeters.cMeterM23.MeterSizeName = cApplication.cPipeData.ApplicationPipeOD
                    cMeters.cMeterM23.MeterInsideDiameter = cApplication.cPipeData.PipeInsideDiameter
                    cMeters.cMeterM23.MeterInsideDiameterUnit = cApplication.cPipeData.ApplicationPipeUnits
                ElseIf sPipeType = "DIN Pipe" Then
                    cMeters.cMeterM23.MeterSizeName = "DN " & cApplication.cPipeData.DIN_Number
                    cMeters.cMeterM23.MeterInsideDiameter = cApplication.cPipeData.PipeInsideDiameter
                    cMeters.cMeterM23.MeterInsideDiameterUnit = cApplication.cPipeData.ApplicationPipeUnits


                ElseIf sPipeType = "JIS Pipe" Then
                    cMeters.cMeterM23.MeterSizeName = cApplication.cPipeData.ApplicationPipeOD

                    cMeters.cMeterM23.MeterInsideDiameter = cApplication.cPipeData.PipeInsideDiameter
                    cMeters.cMeterM23.MeterInsideDiameterUnit = cApplication.cPipeData.ApplicationPipeUnits

                ElseIf sPipeType = "Other" Then
                    cMeters.cMeterM23.MeterSizeName = cApplication.cPipeData.PipeInsideDiameter & " " & cApplication.cPipeData.ApplicationPipeUnits
                    cMeters.cMeterM23.MeterInsideDiameter = cApplication.cPipeData.PipeInsideDiameter
                    cMeters.cMeterM23.MeterInsideDiameterUnit = cApplication.cPipeData.ApplicationPipeUnits

                End If

                ' cMeters is fully filled above before it is handed on. UpdateModelCode reads the
                ' txtM23 boxes, so it runs after UpdateM23TextBoxes.
                CopySelectedMeterData(cMeters)

                ResizeMeter(cMeters)
                UpdateM23TextBoxes()
                UpdateModelCode()
                txtSerialNumber.Clear()
                txtSpecialNotes.Clear()
                cCurrentlySpecifiedMeter.SerialNumber = ""
                cCurrentlySpecifiedMeter.SpecialNotes = ""

                ' iMeterIndex is the 1-based position of the new meter. With 2 meters stored it
                ' becomes 3, the Add makes Count 3, and the status bar shows "3 of 3". Next is
                ' disabled because the new meter is last.
                iMeterIndex = colSpecifiedMeters.Count + 1
                colSpecifiedMeters.Add(cCurrentlySpecifiedMeter, , , )

                If iMeterIndex > 1 Then
                    btnPrevious.Enabled = True
                    btnNext.Enabled = False
                Else
                    btnPrevious.Enabled = False
                    btnNext.Enabled = False
                End If

            Else
                ' Resetting the combo to its first item re-enters this handler through the index-0
                ' branch, which restores DVH and the M22 group.
                cboM22ParentModelNumber.Text = cboM22ParentModelNumber.Items(0)
            End If
        End If

        ' Runs on every path, including a refused change, so the status text always matches
        ' iMeterIndex and the collection size.
        StatusBar1.Panels(0).Text = iMeterIndex & " of " & colSpecifiedMeters.Count
        cMeters = Nothing

    End Sub

    ''' <summary>
    ''' The combo text must exactly match a description, because Find searches the sort key. The
    ''' fluid ordercode is written first because both refills below read txtM22ProcessFluid.
    ''' </summary>
    Private Sub cboM22ProcessFluid_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22ProcessFluid.SelectedIndexChanged
        Dim dv As DataView = New DataView
        Dim dataViewIndex As Int32
        dv.Table = dsDataSetM22Features.Tables("ProcessFluid")
        dv.Sort = "description ASC"
        dataViewIndex = dv.Find(cboM22ProcessFluid.Text)
        txtM22ProcessFluid.Text = dv.Item(dataViewIndex).Item("ordercode")

        ' Output signal and pressure choices depend on the fluid code, so both combos are rebuilt
        ' whenever the fluid changes.
        UpdateOutputSignalCombo(dsDataSetM22Features, cboM22OutputSignal, txtM22OutputSignal, "OutputSignal", txtM22ProcessFluid.Text, txtM22InputPower.Text)
        UpdateM22ProcessPressure(dsDataSetM22Features, cboM22PressureTransducer, "PressureTransducer")

        dv.Dispose()
        UpdateModelCode()
    End Sub

    Private Sub cboM22Flange_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22Flange.SelectedIndexChanged
        Dim dv As DataView = New DataView
        Dim dataViewIndex As Int32
        dv.Table = dsDataSetM22Features.Tables("Flange")
        dv.Sort = "description ASC"
        dataViewIndex = dv.Find(cboM22Flange.Text)
        txtM22Flange.Text = dv.Item(dataViewIndex).Item("ordercode")
        dv.Dispose()
        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' UpdateMaterialSize refreshes both the size and material order codes before the model code is
    ''' rebuilt.
    ''' </summary>
    Private Sub cboM22Material_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22Material.SelectedIndexChanged
        Call UpdateMaterialSize()
        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' Sizing is recomputed only while bUserClick is set. Clearing the flag first means any
    ''' selection change raised during resizing skips this block until the flag is set again.
    ''' </summary>
    Private Sub cboM22Size_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22Size.SelectedIndexChanged

        Dim tempMeter As clsSizedMeters
        If bUserClick Then
            bUserClick = False
            tempMeter = New clsSizedMeters("MODEL_M22")

            'deal with a new meter size
            FindM22MeterSize(tempMeter)
            ' The size row found by FindM22MeterSize is copied into the meter and then applied by
            ' ResizeMeter, in that order.
            CopySelectedMeterData(tempMeter)
            ResizeMeter(tempMeter)
        End If

        ' These steps run even without the flag, so the size code and flange list follow the new
        ' size in every case.
        Call UpdateMaterialSize()
        Call UpdateProcessConnection()
        tempMeter = Nothing
        UpdateModelCode()

    End Sub

    ''' <summary>
    ''' Looks up the current cboM22Size text in the Inline meters table by name. It fills the size
    ''' name and inside diameter, with the unit fixed to inches.
    ''' </summary>
    Private Sub FindM22MeterSize(ByRef cmeters As clsSizedMeters)
        Dim dv As DataView = New DataView
        Dim dataViewIndex As Int32

        dv.Table = dsgDataSetMeters.Tables("Inline")
        dv.Sort = "name ASC"
        dataViewIndex = dv.Find(cboM22Size.Text)

        cmeters.cMeterM22.MeterSizeName = dv.Item(dataViewIndex).Item("name")
        cmeters.cMeterM22.MeterInsideDiameter = dv.Item(dataViewIndex).Item("InsideDia")
        cmeters.cMeterM22.MeterInsideDiameterUnit = "in"

        dv.Dispose()

    End Sub

    ''' <summary>
    ''' Rebuilds the flange combo from every Flange row in code order and selects the first one, so
    ''' a size change resets the flange choice.
    ''' </summary>
    Private Sub UpdateProcessConnection()

        Dim dataView As DataView
        Dim dataViewIndex As Integer
        Dim rowCount As Integer

        dataView = New DataView
        dataView.Table = dsDataSetM22Features.Tables("Flange")
        rowCount = dsDataSetM22Features.Tables("Flange").Rows.Count

        dataView.Sort = "code ASC"
        cboM22Flange.Items.Clear()

        For dataViewIndex = 0 To (rowCount - 1)
            cboM22Flange.Items.Add(CStr(dataView.Item(dataViewIndex).Item("description")))
        Next dataViewIndex

        cboM22Flange.Text = cboM22Flange.Items(0)
        dataView.Dispose()

    End Sub

    ''' <summary>
    ''' Copies the size and material ordercodes into their text boxes, reusing one DataView for both
    ''' tables.
    ''' </summary>
    Private Sub UpdateMaterialSize()
        Dim dv As DataView = New DataView
        Dim iRow As Int32

        dv.Table = dsDataSetM22Features.Tables("Size")
        ' If the size text is not found, the empty Catch leaves txtM22MeterSize unchanged instead
        ' of stopping the material update below.
        Try
            dv.Sort = "description ASC"
            iRow = dv.Find(cboM22Size.Text)
            txtM22MeterSize.Text = dv.Item(iRow).Item("ordercode")
        Catch

        End Try

        ' Sort is set again after switching tables, because Find searches the current sort column.
        dv.Table = dsDataSetM22Features.Tables("Material")
        dv.Sort = "description ASC"
        iRow = dv.Find(cboM22Material.Text)

        ' Find returns -1 for an unmatched material, which leaves the previous material code in
        ' place.
        If iRow >= 0 Then
            txtM22Material.Text = dv.Item(iRow).Item("ordercode")
        End If
        dv.Dispose()

    End Sub

    Private Sub cboM22ElectronicsMounting_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22ElectronicsMounting.SelectedIndexChanged
        Call VerifyDalvetoDisplayCode()
        UpdateModelCode()

    End Sub

    ''' <summary>
    ''' Copies the ordercode of the selected electronics-mounting description into
    ''' txtM22ElectronicsMountingM22; it makes no other check.
    ''' </summary>
    Private Sub VerifyDalvetoDisplayCode()
        Dim dv As DataView = New DataView
        dv.Table = dsDataSetM22Features.Tables("ElectronicsMounting")
        dv.Sort = "description ASC"
        Dim iIndex As Int32 = dv.Find(cboM22ElectronicsMounting.Text)
        txtM22ElectronicsMountingM22.Text = dv.Item(iIndex).Item("ordercode")
        dv.Dispose()
    End Sub

    Private Sub cboM22DisplayOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22DisplayOption.SelectedIndexChanged
        UpdateModelCode()
    End Sub

    Private Sub cboM22InputPower_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22InputPower.SelectedIndexChanged
        Dim dv As DataView = New DataView
        Dim iIndex As Int32
        ' The old code is saved before it is overwritten, so the rule below can tell when power is
        ' moving away from "L".
        Dim sPreviousInputPower As String = txtM22InputPower.Text

        dv.Table = dsDataSetM22Features.Tables("InputPower")
        dv.Sort = "description ASC"
        iIndex = dv.Find(cboM22InputPower.Text)

        txtM22InputPower.Text = dv.Item(iIndex).Item("ordercode")

        ' InStr with CompareMethod.Text ignores case and returns 0 when absent, so any description
        ' containing "loop" rebuilds the output list. Leaving previous code "L" also rebuilds it.
        ' Switching between two powers that are neither, e.g. from a non-loop power to another
        ' non-loop one, keeps the current output list.
        If InStr(cboM22InputPower.Text, "loop", CompareMethod.Text) > 0 Then
            UpdateOutputSignalCombo(dsDataSetM22Features, cboM22OutputSignal, txtM22OutputSignal, "OutputSignal", txtM22ProcessFluid.Text, txtM22InputPower.Text)
        ElseIf sPreviousInputPower = "L" Then

            'only change the output signal if the user changed it to anything there is only one choice of out put signal
            UpdateOutputSignalCombo(dsDataSetM22Features, cboM22OutputSignal, txtM22OutputSignal, "OutputSignal", txtM22ProcessFluid.Text, txtM22InputPower.Text)

        End If

        dv.Dispose()

        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' Maps the output selection to an ordercode under the input-power rules, then ties output code
    ''' 2 to input power L in the other direction.
    ''' </summary>
    Private Sub cboM22OutputSignal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22OutputSignal.SelectedIndexChanged
        Dim dv As DataView = New DataView
        Dim iIndex As Int32
        dv.Table = dsDataSetM22Features.Tables("OutputSignal")

        ' With input power L the output code is forced to 2. For fluid V only the text box is set.
        ' Other fluids also move the combo to the row whose ordercode is 2.
        If txtM22InputPower.Text = "L" Then

            ' Sorting on ordercode lets Find search by code instead of by description.
            dv.Sort = "OrderCode ASC"

            If txtM22ProcessFluid.Text = "V" Then
                txtM22OutputSignal.Text = "2"
            Else
                iIndex = dv.Find("2")
                txtM22OutputSignal.Text = dv.Item(iIndex).Item("ordercode")
                cboM22OutputSignal.Text = dv.Item(iIndex).Item("description")
            End If
        Else
            If txtM22ProcessFluid.Text = "V" Then
                dv.Sort = "OrderCode ASC"

                ' These literals are the two fixed entries that UpdateM22OutputSignal adds for
                ' fluid V; they are not table descriptions, so they are matched to ordercodes M
                ' and H.
                If cboM22OutputSignal.Text = "One analog output (4-20 mA), one pulse, MODBUS" Then

                    iIndex = dv.Find("M")
                ElseIf cboM22OutputSignal.Text = "One analog output (4-20 mA), one pulse, HART" Then

                    iIndex = dv.Find("H")
                Else
                    iIndex = -1
                End If

            Else
                dv.Sort = "description ASC"
                iIndex = dv.Find(cboM22OutputSignal.Text)
            End If

            txtM22OutputSignal.Text = dv.Item(iIndex).Item("ordercode")

        End If

        ' Output code 2 pulls input power to L, setting both the combo description and the code,
        ' so the two selections stay paired.
        If txtM22OutputSignal.Text = "2" Then
            dv.Table = dsDataSetM22Features.Tables("InputPower")
            dv.Sort = "OrderCode ASC"
            iIndex = dv.Find("L")
            cboM22InputPower.Text = dv.Item(iIndex).Item("description")
            txtM22InputPower.Text = "L"

        End If
        dv.Dispose()
        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' Copies the ordercode of the selected process-temperature description into its text box.
    ''' </summary>
    Private Sub cboM22ProcessTemperature_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22ProcessTemperature.SelectedIndexChanged
        Dim dv As DataView = New DataView
        Dim iRow As Int32

        dv.Table = dsDataSetM22Features.Tables("ProcessTemperature")
        dv.Sort = "description ASC"
        iRow = dv.Find(cboM22ProcessTemperature.Text)
        txtM22ProcessTemperature.Text = dv.Item(iRow).Item("ordercode")
        dv.Dispose()

        UpdateModelCode()
    End Sub

    Private Sub cboM22PressureTransducer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22PressureTransducer.SelectedIndexChanged
        Dim dv As DataView = New DataView
        Dim iRow As Int32
        dv.Table = dsDataSetM22Features.Tables("PressureTransducer")
        dv.Sort = "description ASC"

        ' "Special" gets code X directly and returns before any table lookup or range adjustment.
        If Trim(cboM22PressureTransducer.Text) = "Special" Then
            txtM22PressureTransducer.Text = "X"
            UpdateModelCode()
            Exit Sub
        End If

        ' For fluid P or M the item follows the application's maximum process pressure in psi-A.
        ' The limits 30, 100, 300 and 500 select items 1 to 4, and anything higher selects item 5.
        ' A chosen item above the matching range is kept. Example: at 120 psi-A with index 1
        ' chosen, the first two tests fail and 120 < 300 with 1 <= 3 selects item 3. With index 4
        ' chosen, the third test fails on 4 <= 3 and item 4 is kept.
        If txtM22ProcessFluid.Text = "P" Or txtM22ProcessFluid.Text = "M" Then
            If ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 30 And (cboM22PressureTransducer.SelectedIndex <= 1) Then
                cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(1)
            ElseIf ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 100 And (cboM22PressureTransducer.SelectedIndex <= 2) Then
                cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(2)
            ElseIf ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 300 And (cboM22PressureTransducer.SelectedIndex <= 3) Then
                cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(3)
            ElseIf ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 500 And (cboM22PressureTransducer.SelectedIndex <= 4) Then
                cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(4)
            Else
                cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(5)
            End If
        ElseIf txtM22ProcessFluid.Text = "X" Then

            If Trim(cboM22PressureTransducer.Text) <> "No Pressure Sensor" Then
                cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(6)
            End If

        Else
            cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(0)
        End If

        ' The final combo text is looked up by description to obtain the ordercode.
        iRow = dv.Find(cboM22PressureTransducer.Text)
        txtM22PressureTransducer.Text = dv.Item(iRow).Item("ordercode")
        dv.Dispose()

        UpdateModelCode()
    End Sub

    'this routine gets the order codes and updates the txtModelCode.text to display the current model code
    Sub UpdateModelCode()

        ' Validation runs only when CollectSpecifiedMeterData returns True, and its warnings are
        ' stored on the meter as well as shown. The model code below is rebuilt either way.
        If CollectSpecifiedMeterData(cCurrentlySpecifiedMeter) Then
            cCurrentlySpecifiedMeter.SpecifiedMeterWarnings = ValidateAll(cCurrentlySpecifiedMeter)
            txtSpecifiedMeterWarnings.Text = cCurrentlySpecifiedMeter.SpecifiedMeterWarnings
        End If

        txtModelCode.Clear()

        ' DVH codes are "DVH-" followed by the codes joined with no separators in this fixed
        ' order.
        If cCurrentlySpecifiedMeter.ParentNumber = "DVH" Then


            txtModelCode.Text = txtModelCode.Text & txtM22ParentModelNumber.Text & "-"
            txtModelCode.Text = txtModelCode.Text & txtM22ProcessFluid.Text
            txtModelCode.Text = txtModelCode.Text & txtM22MeterSize.Text
            txtModelCode.Text = txtModelCode.Text & txtM22Flange.Text
            ' The material letter comes from the combo text, not txtM22Material. Only the exact
            ' trimmed text "st.st. 1.4404 / 316 L" gives S; anything else gives X.
            If Trim(cboM22Material.Text) = "st.st. 1.4404 / 316 L" Then          'Material
                txtModelCode.Text = txtModelCode.Text & "S"
            Else
                txtModelCode.Text = txtModelCode.Text & "X"
            End If
            txtModelCode.Text = txtModelCode.Text & txtM22ElectronicsMountingM22.Text
            txtModelCode.Text = txtModelCode.Text & txtM22InputPower.Text
            txtModelCode.Text = txtModelCode.Text & txtM22OutputSignal.Text
            txtModelCode.Text = txtModelCode.Text & txtM22ProcessTemperature.Text
            txtModelCode.Text = txtModelCode.Text & txtM22PressureTransducer.Text

        Else
            ' DVE codes use the M23 boxes and have no size, flange or material segment.
            txtModelCode.Text = txtModelCode.Text & txtM23ParentModelNumber.Text & "-"
            txtModelCode.Text = txtModelCode.Text & txtM23ProcessFluid.Text
            txtModelCode.Text = txtModelCode.Text & txtM23ProbeLength.Text
            txtModelCode.Text = txtModelCode.Text & txtM23ElectronicsMounting.Text
            txtModelCode.Text = txtModelCode.Text & txtM23InputPower.Text
            txtModelCode.Text = txtModelCode.Text & txtM23OutputSignal.Text
            txtModelCode.Text = txtModelCode.Text & txtM23ProcessTemperature.Text
            txtModelCode.Text = txtModelCode.Text & txtM23PressureTransducer.Text

            'look how many characters the process connection code has.
            'if it has two then strip out the first character

            If txtM23ProcessConnection.Text <> "" And txtM23ProcessConnection.Text.Length = 2 Then
                ' A two-character connection code is cut to its last character in the text box
                ' itself, so "A3" becomes "3". Later calls find one character and leave it alone.
                txtM23ProcessConnection.Text = txtM23ProcessConnection.Text.Substring(1)
            End If
            txtModelCode.Text = txtModelCode.Text & txtM23ProcessConnection.Text
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the M22 parent handler. Index 0 asks whether to start a new DVH meter, and any
    ''' other index simply marks the current meter DVE and shows the M23 group.
    ''' </summary>
    Private Sub cboM23ParentModelNumber_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM23ParentModelNumber.SelectedIndexChanged

        Dim result As MsgBoxResult
        Dim cMeters As clsSizedMeters

        If cboM23ParentModelNumber.SelectedIndex = 0 Then

            result = MsgBox("WARNING: You are changing the type of meter." & vbCr & vbCr & "Do you want to create a NEW meter?", MsgBoxStyle.YesNo, "Changing Meter Type")

            If result = MsgBoxResult.Yes Then

                cCurrentlySpecifiedMeter = New clsSpecifiedMeter

                txtM22ParentModelNumber.Text = "DVH"
                cCurrentlySpecifiedMeter.ParentNumber = "DVH"

                ' The DVH meter draws its accessories from dsMeterAccessories, while the DVE path
                ' uses dsInsertionAccessories.
                dsAvailableAccessories = dsMeterAccessories.Copy

                dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories

                dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
                dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables(0)

                cCurrentlySpecifiedMeter.AvailableAccessories = dsAvailableAccessories.Copy

                gbModelM22.Visible = True
                gbModelM23.Visible = False


                Call UpdateM22TextBoxes()

                ' FindM22MeterSize reads whatever cboM22Size shows after UpdateM22TextBoxes has
                ' run, and sizes the new meter from it.
                cMeters = New clsSizedMeters("MODEL_M22")

                'deal with a new meter size
                FindM22MeterSize(cMeters)
                CopySelectedMeterData(cMeters)
                ResizeMeter(cMeters)

                Call UpdateModelCode()
                txtSerialNumber.Clear()
                txtSpecialNotes.Clear()

                cCurrentlySpecifiedMeter.SerialNumber = ""
                cCurrentlySpecifiedMeter.SpecialNotes = ""

                iMeterIndex = colSpecifiedMeters.Count + 1
                colSpecifiedMeters.Add(cCurrentlySpecifiedMeter, , , )

                If iMeterIndex > 1 Then
                    btnPrevious.Enabled = True
                    btnNext.Enabled = False
                Else
                    btnPrevious.Enabled = False
                    btnNext.Enabled = False
                End If

            Else
                ' Refusing restores item 1, which re-enters this handler through the Else branch
                ' and keeps the meter DVE.
                cboM23ParentModelNumber.Text = cboM23ParentModelNumber.Items(1)
            End If

        Else
            txtM23ParentModelNumber.Text = "DVE"
            cCurrentlySpecifiedMeter.ParentNumber = "DVE"

            gbModelM22.Visible = False
            gbModelM23.Visible = True
        End If

        StatusBar1.Panels(0).Text = iMeterIndex & " of " & colSpecifiedMeters.Count
        cMeters = Nothing

    End Sub

    ''' <summary>
    ''' Same pattern as the M22 fluid handler, using the M23 feature tables. The fluid code is
    ''' stored before the output signal and pressure combos are rebuilt from it and the current
    ''' input power.
    ''' </summary>
    Private Sub cboM23ProcessFluid_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM23ProcessFluid.SelectedIndexChanged
        Dim dv As DataView = New DataView
        Dim dataViewIndex As Int32

        dv.Table = dsDataSetM23Features.Tables("ProcessFluid")
        dv.Sort = "description ASC"
        dataViewIndex = dv.Find(cboM23ProcessFluid.Text)
        txtM23ProcessFluid.Text = dv.Item(dataViewIndex).Item("ordercode")

        UpdateOutputSignalCombo(dsDataSetM23Features, cboM23OutputSignal, txtM23OutputSignal, "OutputSignal", txtM23ProcessFluid.Text, txtM23InputPower.Text)
        UpdatePressureTransducerCombo(dsDataSetM23Features, cboM23PressureTransducer, "PressureTransducer")

        dv.Dispose()
        UpdateModelCode()

    End Sub

End Class
