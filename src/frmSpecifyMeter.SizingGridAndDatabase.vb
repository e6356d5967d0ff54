' Supports the specify-meter form. It fills the selected-meter summary grid from a sized meter. It
' copies the model-specific input boxes into a specified meter after checking required fields. It
' rearranges the form's controls on load. It loads an application from the database and stores the
' current one back to it, and it steps back through the specified meters. The handlers share
' form-level state: cApplication, cCustomer, colSpecifiedMeters, iMeterIndex,
' cCurrentlySpecifiedMeter and bApplicationChangesMade. Loading a new application sets
' colSpecifiedMeters to Nothing, so saving and navigation must tolerate an empty or missing
' collection.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Public Class frmSpecifyMeter
	Inherits System.Windows.Forms.Form
	'****************************************************************************************************
	'Fills selectedMeter datagrid with sized meters data
	Public Sub FillSelectedMeterDataGrid(ByRef dgvSelectedMeter As DataGridView, ByRef cMeter As clsSizedMeters)
		' this highlights the data within the grid seperating permenent from current data
		Dim myDataView As New DataView
		' The style is applied only to the first two rows (meter type and size) after all rows are
		' added, giving them the control background and centred text.
		Dim gridCellStyle As New DataGridViewCellStyle
		gridCellStyle.BackColor = SystemColors.Control
		gridCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

		' Receives the DataView.Find result, where -1 means the flow unit abbreviation is not in
		' the mass table and the volume digit format is used.
		Dim iIndex As Integer
		' Each array has four cells: 0 is the row label, 1 the value, 2 the warning, and 3 is
		' never set. Meter type and usable meter leave cell 2 empty.
		Dim meterTypeRow(3), sizeRow(3), usableMeterRow(3), minFlowRow(3), maxFlowRow(3), pressureDropRow(3), minReynoldsRow(3), maxReynoldsRow(3), minVelRow(3), nomVelRow(3), maxVelRow(3) As String
		meterTypeRow(0) = "Meter Type"
		sizeRow(0) = "Size"
		usableMeterRow(0) = "Usable Meter"
		minFlowRow(0) = "Meter Minimum Flow"
		maxFlowRow(0) = "Meter Maximum Flow"
		' Pressure drop is labelled with the maximum condition's flow. For example, value 100,
		' unit "kg" and time "h" give "Pressure Drop @ 100 kg/h".
		pressureDropRow(0) = "Pressure Drop @ " & cApplication.cProcessCondMax.FlowRateValue & " " & cApplication.cProcessCondMax.FlowRateUnit & "/" & cApplication.cProcessCondMax.FlowRateTime
		minReynoldsRow(0) = "Minimum Reynolds"
		maxReynoldsRow(0) = "Maximum Reynolds"
		' Each velocity label names the process condition (min, nom or max) whose flow rate it was
		' computed at.
		minVelRow(0) = "Min Velocity @ " & cApplication.cProcessCondMin.FlowRateValue & " " & cApplication.cProcessCondMin.FlowRateUnit & "/" & cApplication.cProcessCondMin.FlowRateTime
		nomVelRow(0) = "Nom Velocity @ " & cApplication.cProcessCondNom.FlowRateValue & " " & cApplication.cProcessCondNom.FlowRateUnit & "/" & cApplication.cProcessCondNom.FlowRateTime
		maxVelRow(0) = "Max Velocity @ " & cApplication.cProcessCondMax.FlowRateValue & " " & cApplication.cProcessCondMax.FlowRateUnit & "/" & cApplication.cProcessCondMax.FlowRateTime
		With cMeter
			' Any type other than "MODEL_M22" is shown as insertion, and its size is read from
			' cMeterM23.
			If .MeterType = "MODEL_M22" Then
				meterTypeRow(1) = "In-line"
				sizeRow(1) = .cMeterM22.MeterSizeName
			Else
				meterTypeRow(1) = "Insertion"
				sizeRow(1) = .cMeterM23.MeterSizeName
			End If
			usableMeterRow(1) = .ApplicationWarning

			' Find only works on a sorted view, so the mass table is sorted by abbreviation before
			' the minimum condition's flow unit is looked up. A hit means a mass unit and the mass
			' digit format.
			myDataView.Table = dsgDataSetUnits.Tables("mass")
			myDataView.Sort = "abbrv ASC"
			iIndex = myDataView.Find(cApplication.cProcessCondMin.FlowRateUnit)
			If iIndex = -1 Then
				minFlowRow(1) = Format(.MeterMinimumFlow, cDefaults.VolumeDisplayDigitsFormat) & " " & .MeterMinimumFlowUnit
			Else
				minFlowRow(1) = Format(.MeterMinimumFlow, cDefaults.MassDisplayDigitsFormat) & " " & .MeterMinimumFlowUnit
			End If

			' The maximum flow format is also chosen from the minimum condition's flow unit, so
			' both flow rows always use the same format.
			myDataView.Table = dsgDataSetUnits.Tables("mass")
			myDataView.Sort = "abbrv ASC"
			iIndex = myDataView.Find(cApplication.cProcessCondMin.FlowRateUnit)
			If iIndex = -1 Then
				maxFlowRow(1) = Format(.MeterMaximumFlow, cDefaults.VolumeDisplayDigitsFormat) & " " & .MeterMaximumFlowUnit
			Else
				maxFlowRow(1) = Format(.MeterMaximumFlow, cDefaults.MassDisplayDigitsFormat) & " " & .MeterMaximumFlowUnit
			End If


			pressureDropRow(1) = Format(.PressureDrop, cDefaults.PressureDisplayDigitsFormat) & " " & .PressureDropUnits
			minReynoldsRow(1) = Format(.MinimumReynolds, cDefaults.UnitlessDisplayDigitsFormat)
			maxReynoldsRow(1) = Format(.MaximumReynolds, cDefaults.UnitlessDisplayDigitsFormat)
			minVelRow(1) = Format(.MinimumVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .MinimumVelocityUnit
			nomVelRow(1) = Format(.NominalVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .NominalVelocityUnit
			maxVelRow(1) = Format(.MaximumVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .MaximumVelocityUnit

			' Only the size row carries text in the third column, so it acts as the heading for
			' the warnings listed under it.
			sizeRow(2) = "Warnings                                                              "
			minFlowRow(2) = .MinFlowWarning
			maxFlowRow(2) = .MaxFlowWarning
			pressureDropRow(2) = .PressureDropWarning
			minReynoldsRow(2) = .MinReyWarning
			maxReynoldsRow(2) = .MaxReyWarning
			minVelRow(2) = .MinVelocityWarning
			nomVelRow(2) = .NomVelocityWarning
			maxVelRow(2) = .MaxVelocityWarning

		End With
		With dgvSelectedMeter
			' Clearing first makes repeated calls replace the grid contents. The add order fixes
			' rows 0 and 1 as meter type and size, which the styling below depends on.
			.Rows.Clear()
			.RowHeadersVisible = False
			.Rows.Add(meterTypeRow)
			.Rows.Add(sizeRow)
			.Rows.Add(usableMeterRow)
			.Rows.Add(minFlowRow)
			.Rows.Add(maxFlowRow)
			.Rows.Add(pressureDropRow)
			.Rows.Add(minReynoldsRow)
			.Rows.Add(maxReynoldsRow)
			.Rows.Add(minVelRow)
			.Rows.Add(nomVelRow)
			.Rows.Add(maxVelRow)
		End With


		' Rows are indexed by add order, so reordering the Rows.Add calls would shift this
		' highlighting onto other rows.
		dgvSelectedMeter.Rows(0).DefaultCellStyle = gridCellStyle
		dgvSelectedMeter.Rows(1).DefaultCellStyle = gridCellStyle
	End Sub

	'****************************************************************************************************
    Private Function CollectSpecifiedMeterData(ByRef cSpecifiedMeter As clsSpecifiedMeter) As Boolean
        'collects all of the Specified Meter information
        Dim bCollected As Boolean = False
        ' True when any required box for the selected model is empty.
        Dim bDataMissing As Boolean


        ' The model is chosen from the ParentNumber already held by the passed object, not from
        ' the form. "DVH" uses the M22 boxes and every other value uses the M23 boxes.
        If cSpecifiedMeter.ParentNumber = "DVH" Then
            '******** M22(In-Line Style) Specified Meter
            ' insure that critical data is present
            bDataMissing = (txtM22ParentModelNumber.Text = "" _
            Or txtM22ProcessFluid.Text = "" _
            Or txtM22MeterSize.Text = "" _
            Or txtM22Flange.Text = "" _
            Or txtM22ElectronicsMountingM22.Text = "" _
            Or txtM22InputPower.Text = "" _
            Or txtM22OutputSignal.Text = "" _
            Or txtM22ProcessTemperature.Text = "" _
            Or txtM22PressureTransducer.Text = "")
            ' bDataMissing is True when any required field is blank. In that case the
            ' function returns False and leaves cSpecifiedMeter unchanged. Tag number, material
            ' and display option may be blank.
            If bDataMissing Then Return bCollected
            ' Set only after the required-field check passes, so a False result always means
            ' nothing was copied.
            bCollected = True
            With cSpecifiedMeter
                .TagNumber = txtM22TagNumber.Text
                .ParentNumber = txtM22ParentModelNumber.Text
                .ProcessFluid = txtM22ProcessFluid.Text
                .ProbeLength_MeterSize = txtM22MeterSize.Text
                .MeterMaterial = txtM22Material.Text
                .ProcessConnection_Flange = txtM22Flange.Text
                ' Connection material comes from the combo box, while MeterMaterial comes from the
                ' text box above it.
                .ConnectionMaterial = cboM22Material.Text
                .ElectronicsMounting = txtM22ElectronicsMountingM22.Text
                .DisplayOptions = txtM22DisplayOption.Text
                .InputPower = txtM22InputPower.Text
                .OutputSignal = txtM22OutputSignal.Text
                .ProcessTemperature = txtM22ProcessTemperature.Text
                .PressureTransducer = txtM22PressureTransducer.Text
                ' PrintInfo takes the checkbox's Checked state directly.
                If cbDoNotPrintMeter.Checked = True Then .PrintInfo = True Else .PrintInfo = False
            End With
        Else
            '******** M23 Style Specified Meter
            bDataMissing = (txtM23ParentModelNumber.Text = "" _
            Or txtM23ProcessFluid.Text = "" _
            Or txtM23ProbeLength.Text = "" _
            Or txtM23ElectronicsMounting.Text = "" _
            Or txtM23InputPower.Text = "" _
            Or txtM23OutputSignal.Text = "" _
            Or txtM23ProcessTemperature.Text = "" _
            Or txtM23ProcessConnection.Text = "" _
            Or txtM23PressureTransducer.Text = "")
            ' Same early return as M22. Tag number and display option are optional here. M23 has
            ' no meter material box, so MeterMaterial keeps its previous value.
            If bDataMissing Then Return bCollected
            bCollected = True
            With cSpecifiedMeter
                .TagNumber = txtM23TagNumber.Text
                .ParentNumber = txtM23ParentModelNumber.Text
                .ProcessFluid = txtM23ProcessFluid.Text
                .ProbeLength_MeterSize = txtM23ProbeLength.Text 'to be M23 equiv to M22 meter size (i.e. the insertion length)
                .ElectronicsMounting = txtM23ElectronicsMounting.Text
                .DisplayOptions = txtM23DisplayOption.Text
                .InputPower = txtM23InputPower.Text
                .OutputSignal = txtM23OutputSignal.Text
                .ProcessTemperature = txtM23ProcessTemperature.Text
                .PressureTransducer = txtM23PressureTransducer.Text
                .ProcessConnection_Flange = txtM23ProcessConnection.Text
                ' M23 always gets this fixed connection material, whatever the form shows.
                .ConnectionMaterial = "st.st. 1.4404 / 316 L"
                If cbDoNotPrintMeter.Checked = True Then .PrintInfo = True Else .PrintInfo = False
            End With
        End If
        ' Reached only when all required fields were present, so the warnings text is copied only
        ' with a complete record.
        cSpecifiedMeter.SpecifiedMeterWarnings = txtSpecifiedMeterWarnings.Text

        Return bCollected
    End Function

    ''' <summary>
    ''' Sets navigation state and warnings, then applies labels, icons and the repositioning of M22
    ''' and M23 rows that the designer layout does not have.
    ''' </summary>
    Private Sub frmSpecifyMeter_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Shows the position as, for example, "2 of 3".
        StatusBar1.Panels(0).Text = iMeterIndex & " of " & colSpecifiedMeters.Count
        ' With fewer than two meters both buttons are off. Otherwise any index above 1 enables
        ' only Previous, so index 2 of 3 and index 3 of 3 both leave Next disabled, and index 1
        ' enables only Next.
        If colSpecifiedMeters.Count < 2 Then
            btnPrevious.Enabled = False
            btnNext.Enabled = False
        Else
            If iMeterIndex > 1 Then
                btnPrevious.Enabled = True
                btnNext.Enabled = False
            Else
                btnPrevious.Enabled = False
                btnNext.Enabled = True
            End If
        End If
        ' Warnings are recomputed by ValidateAll on every load and overwrite any warnings already
        ' stored on the meter.
        cCurrentlySpecifiedMeter.SpecifiedMeterWarnings = ValidateAll(cCurrentlySpecifiedMeter)
        txtSpecifiedMeterWarnings.Text = cCurrentlySpecifiedMeter.SpecifiedMeterWarnings

        bUserClick = False
        Dim iconFilePath As String
        Dim mpsIcon As Bitmap

        Me.Text = "Specify Dalvetos  Vortex Meter"
        gbModelM22.Text = "Dalvetos Model DVH"
        gbModelM23.Text = "Dalvetos Model DVE"
        mnuSizingHelp.Text = "Dalvetos Sizing Help..."
        ' Both icon files must exist in the Icons folder beside the executable, or loading the
        ' form throws. Path.Combine puts the platform's separator in (New Bitmap fails on a
        ' backslash path under Mono).
        iconFilePath = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Icons", "SpecifyMeter.ico")
        Icon = New System.Drawing.Icon(iconFilePath)
        iconFilePath = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Icons", "MeterSmall.ico")
        mpsIcon = New Bitmap(iconFilePath)
        ' Replaces the image at position 20 by appending the new bitmap at the end of the list.
        ' RemoveAt throws if the list holds 20 or fewer images.
        ImageList1.Images.RemoveAt(20)
        ImageList1.Images.Add(mpsIcon)

        ' Each M23 row moves up into the slot of the row above it, starting at the bottom. Every
        ' statement reads a Top that has not been overwritten yet, so reversing the order would
        ' copy positions already moved. This frees the display option row, which is then hidden.
        lblM23ProcessConnection.Top = lblM23PressureTransducer.Top
        txtM23ProcessConnection.Top = txtM23PressureTransducer.Top
        cboM23ProcessConnection.Top = cboM23PressureTransducer.Top

        lblM23PressureTransducer.Top = lblM23ProcessTemperature.Top
        txtM23PressureTransducer.Top = txtM23ProcessTemperature.Top
        cboM23PressureTransducer.Top = cboM23ProcessTemperature.Top

        lblM23ProcessTemperature.Top = lblM23OutputSignal.Top
        txtM23ProcessTemperature.Top = txtM23OutputSignal.Top
        cboM23ProcessTemperature.Top = cboM23OutputSignal.Top

        lblM23OutputSignal.Top = lblM23InputPower.Top
        txtM23OutputSignal.Top = txtM23InputPower.Top
        cboM23OutputSignal.Top = cboM23InputPower.Top

        lblM23InputPower.Top = lblM23DisplayOption.Top
        txtM23InputPower.Top = txtM23DisplayOption.Top
        cboM23InputPower.Top = cboM23DisplayOption.Top

        lblM23DisplayOption.Visible = False
        txtM23DisplayOption.Visible = False
        cboM23DisplayOption.Visible = False

        ' Electronics mounting is skipped by Tab but stays writable: a remote cable length is typed
        ' into it (a read-only box took no length).
        txtM23ElectronicsMounting.TabStop = False
        ' The M22 display option box is hidden here and again further down, after its position has
        ' been reused.
        txtM22DisplayOption.Visible = False

        lblM22MaterialSize.Text = "Flow Body:"
        lblM22Flange.Text = "Process Connection:"
        cboM22Size.Width = cboM22Flange.Width
        ' Saves the display option label's original Top before the label is moved, so the
        ' electronics mounting label can take that slot afterwards.
        Dim iTop As Integer
        iTop = lblM22DisplayOption.Top


        ' The display option label is reused as the flow body material label and moved to the
        ' electronics mounting row. The material controls take that row, and electronics mounting
        ' moves down to the old display option slot, swapping the two rows.
        lblM22DisplayOption.Top = lblM22ElectronicsMounting.Top

        lblM22DisplayOption.Text = "Material Flow Body"
        cboM22Material.Top = cboM22ElectronicsMounting.Top
        cboM22Material.Left = cboM22ElectronicsMounting.Left
        cboM22Material.Width = cboM22ElectronicsMounting.Width

        txtM22Material.Top = txtM22ElectronicsMountingM22.Top
        txtM22Material.Left = txtM22ElectronicsMountingM22.Left
        txtM22Material.Visible = True

        lblM22ElectronicsMounting.Top = iTop
        txtM22ElectronicsMountingM22.Top = txtM22DisplayOption.Top
        cboM22ElectronicsMounting.Top = cboM22DisplayOption.Top

        txtM22DisplayOption.Visible = False
        cboM22DisplayOption.Visible = False

        ' As on M23, M22 electronics mounting is removed from the tab order but takes the length.
        txtM22ElectronicsMountingM22.TabStop = False

    End Sub

    ''' <summary>
    ''' Writes the serial number into the current specified meter when the box loses focus, then
    ''' disables cut, copy and paste on toolbar buttons 11 to 13 and in the menu. The empty Catch
    ''' swallows any exception, in which case the buttons keep their state.
    ''' </summary>
    Private Sub txtSerialNumber_LostFocus(sender As Object, e As System.EventArgs) Handles txtSerialNumber.LostFocus
        'durring lostfocus/leave event the custom text is updated i.e. serial number text is passed to custom serial number    
        Try
            cCurrentlySpecifiedMeter.SerialNumber = txtSerialNumber.Text
            'remove the cut-copy-paste from toolber
            ToolBar1.Buttons(11).Enabled = False
            ToolBar1.Buttons(12).Enabled = False
            ToolBar1.Buttons(13).Enabled = False

            'also prohibit access to the same functionality from menu bar
            mnuCut.Enabled = False
            mnuCopy.Enabled = False
            mnuPaste.Enabled = False
        Catch

        End Try
    End Sub


    ''' <summary>
    ''' Same pattern as the serial number handler, storing the special notes text.
    ''' </summary>
    Private Sub txtSpecialNotes_LostFocus(sender As Object, e As System.EventArgs) Handles txtSpecialNotes.LostFocus
        'durring lostfocus/leave event the custom text is updated i.e. special notes text is passed to custom clsSpecifiedMeter.SpecialNotes      
        Try
            cCurrentlySpecifiedMeter.SpecialNotes = txtSpecialNotes.Text
            'remove the cut-copy-paste from toolber
            ToolBar1.Buttons(11).Enabled = False
            ToolBar1.Buttons(12).Enabled = False
            ToolBar1.Buttons(13).Enabled = False

            'also prohibit access to the same functionality from menu bar
            mnuCut.Enabled = False
            mnuCopy.Enabled = False
            mnuPaste.Enabled = False
        Catch

        End Try
    End Sub

    Private Sub btnCustomer_Click(sender As System.Object, e As System.EventArgs) Handles btnCustomer.Click
        Call ShowCustomerInformation(1)
    End Sub

    ''' <summary>
    ''' If there are unsaved changes, Yes saves first and No discards them. The form closes only
    ''' when a database application was actually loaded. Before closing, the specified meters are
    ''' dropped and the button's DialogResult is set to OK.
    ''' </summary>
    Private Sub btnDatabaseLoad_Click(sender As System.Object, e As System.EventArgs) Handles btnDatabaseLoad.Click
        Dim result As MsgBoxResult
        If bApplicationChangesMade = True Then
            result = MsgBox("The application has changes." & vbCr & "Save these changes to the database?", MsgBoxStyle.YesNo, "Save Changes")
            If result = MsgBoxResult.Yes Then StoreToDatabase()
        End If
        If LoadApplicationFromDatabase() = True Then
            'empty the current specified meters
            colSpecifiedMeters = Nothing
            btnDatabaseLoad.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows the database picker. The function returns True only when the picker's Open button
    ''' reports OK and a row is selected. That row index then drives loading of the application,
    ''' customer, pipe data, the three process conditions and any custom fluid properties. The
    ''' picker is disposed on both the True and False paths.
    ''' </summary>
    Private Function LoadApplicationFromDatabase() As Boolean
        Dim fmDataBaseOpen As New frmDataBaseOpen

        fmDataBaseOpen.DataGrid1.PreferredColumnWidth = 85
        fmDataBaseOpen.DataGrid1.DataSource = fmDataBaseOpen.dsAppOpenOnly.Application
        fmDataBaseOpen.DataGrid1.Tag = "ApplicationFind"

        fmDataBaseOpen.ShowDialog()
        LoadApplicationFromDatabase = False
        If fmDataBaseOpen.btnOpen.DialogResult = System.Windows.Forms.DialogResult.OK And fmDataBaseOpen.DataGrid1.CurrentRowIndex <> -1 Then

            LoadApplicationFromDatabase = True
            cApplication.GetApplicationInformation(OleDbConNewAppUpdate, OleDbDaApplication, fmDataBaseOpen.DataGrid1.CurrentRowIndex)
            ' A single-space company name means no customer. Index and name are then set to empty
            ' strings, which StoreToDatabase treats as no associated customer.
            If cCustomer.CompanyName <> " " Then
                cCustomer.ReadCustomerInformation(OleDbConNewApps, OleDbDaNewApps, CInt(cCustomer.CustomerIndex))
            Else
                cCustomer.CustomerIndex = ""
                cCustomer.CompanyName = ""
            End If

            cApplication.cPipeData.GetApplicationPipeInformation(OleDbConNewApps, OleDbDaNewApps, cApplication.ApplicationIndex)
            'Load Application Flow Rate Info
            cApplication.cProcessCondMin.GetApplicationProcessParameters(OleDbConNewApps, OleDbDaNewApps, cApplication.ApplicationIndex, 1)
            ' The last argument selects the condition record: 1 for minimum, 2 for nominal, 3 for
            ' maximum.
            cApplication.cProcessCondNom.GetApplicationProcessParameters(OleDbConNewApps, OleDbDaNewApps, cApplication.ApplicationIndex, 2)
            cApplication.cProcessCondMax.GetApplicationProcessParameters(OleDbConNewApps, OleDbDaNewApps, cApplication.ApplicationIndex, 3)


            ' Only the two custom fluid types load extra property records. Other fluid types need
            ' nothing more here.
            If cApplication.ApplicationFluidType = "Other Gas" Then
                SetupOtherGasProperties(OleDbConNewAppUpdate, OleDbDaOtherGas, cApplication.ApplicationFluid)
            ElseIf cApplication.ApplicationFluidType = "Other Liquid" Then
                SetupOtherLiquidProperties(OleDbConNewAppUpdate, OleDbDaOtherLiquids, cApplication.ApplicationFluid)
            End If

        End If
        fmDataBaseOpen.Dispose()

    End Function

    Private Sub btnDatabaseStore_Click(sender As System.Object, e As System.EventArgs) Handles btnDatabaseStore.Click
        StoreToDatabase()
    End Sub

    ''' <summary>
    ''' Saves in a fixed order. First it makes sure the application has a name, then optionally
    ''' associates a customer, then writes the application, pipe and process parameter tables (flow,
    ''' temperature and pressure). It then writes fluid-specific parameters, and specified meters
    ''' and accessories only when some exist. Finally it marks the state as saved.
    ''' </summary>
    Private Sub StoreToDatabase()
        Dim result As MsgBoxResult
        Dim fmDataBaseOpen As frmDataBaseOpen
        Dim iCustIndex As Integer

        If cApplication.ApplicationName = "" Then
            ' InputBox returns an empty string on Cancel, so cancelling or entering nothing aborts
            ' the whole save before any table is written.
            cApplication.ApplicationName = InputBox("Please Enter An Application Name", "Application Name")
            If cApplication.ApplicationName = "" Then
                MsgBox("Cannot save application data without an Application Name", MsgBoxStyle.Critical, "Input Error")
                Exit Sub
            End If
        End If

        If cCustomer.CustomerIndex = "" Then
            result = MsgBox("A customer is not associatied with this application." & vbCr & "Associate a customer?", MsgBoxStyle.YesNo, "Associate a customer")
            If result = MsgBoxResult.Yes Then
                fmDataBaseOpen = New frmDataBaseOpen
                fmDataBaseOpen.DataGrid1.DataSource = fmDataBaseOpen.dsDataSetCustomer.Customer
                fmDataBaseOpen.ShowDialog()
                If fmDataBaseOpen.btnOpen.DialogResult = System.Windows.Forms.DialogResult.OK Then
                    ' The customer index is looked up from the picker's selected row and then used
                    ' to read the full customer record.
                    iCustIndex = cCustomer.GetCustomerIndex(OleDbConNewApps, OleDbDaNewApps, fmDataBaseOpen.DataGrid1.CurrentRowIndex)
                    cCustomer.ReadCustomerInformation(OleDbConNewApps, OleDbDaNewApps, iCustIndex)
                End If
                fmDataBaseOpen.Dispose()
            End If
        End If

        'Update Application Table
        UpdateApplicationTable(OleDbConNewAppUpdate, OleDbDaApplication)


        'Update Application Pipe Table
        UpdatePipeTable(OleDbConNewAppUpdate, OleDbDaAppPipes)

        'Update AppProcessParams for flow information
        UpdateProcessParametersFlowRate(OleDbConNewAppUpdate, OleDbDaProcessParams)
        'Update processparams for Temperature information
        UpdateProcessParametersTemperature(OleDbConNewAppUpdate, OleDbDaProcessParams)
        'Update AppProcessParams for pressure information
        UpdateProcessParametersPressure(OleDbConNewAppUpdate, OleDbDaProcessParams)

        If cApplication.ApplicationFluidType = "Other Gas" Then
            UpdateOtherGasParameters(OleDbConNewAppUpdate, OleDbDaOtherGas)
        ElseIf cApplication.ApplicationFluidType = "Other Liquid" Then
            UpdateOtherLiquidParameters(OleDbConNewAppUpdate, OleDbDaOtherLiquids)
        ElseIf cApplication.ApplicationFluidType = "Liquified Gas" Then
            UpdateLiquifiedGasParameters(OleDbConNewAppUpdate, OleDbDaLiquifiedGas)
        End If

        ' Checked for Nothing first because loading an application clears the collection.
        If Not colSpecifiedMeters Is Nothing Then
            If colSpecifiedMeters.Count > 0 Then
                SaveSpecifiedMeters(OleDbConNewAppUpdate, OleDbDaSpecMeters)

                SaveSpecifiedAccessories(OleDbConNewAppUpdate, OleDbDaAccessories)
            End If
        End If

        ' Clears the change flag and disables every store entry point (button, toolbar button 6
        ' and menu item) until something re-enables them.
        bApplicationChangesMade = False
        btnDatabaseStore.Enabled = False
        'now featured in menu
        ToolBar1.Buttons(6).Enabled = False
        'Set the menu enabled property to false
        mnuStoreToDatabase.Enabled = False

    End Sub


    ''' <summary>
    ''' Moves to the previous meter, clamping at 1 and disabling Previous there. The For Each uses
    ''' cCurrentlySpecifiedMeter as its loop variable, so the loop leaves it on the item at the
    ''' 1-based position. For example, index 3 becomes 2: the counter starts at 1, the first item
    ''' does not match and the counter becomes 2, then the second item matches and the loop exits.
    ''' That meter is then shown, Next is enabled and the status bar is refreshed.
    ''' </summary>
    Private Sub btnPrevious_Click(sender As System.Object, e As System.EventArgs) Handles btnPrevious.Click
        Dim iRevCounter As Integer
        '   Previous specified meter record
        ' where IndexNumber = iMeterIndex
        iMeterIndex -= 1
        iRevCounter = 1
        If iMeterIndex <= 1 Then
            btnPrevious.Enabled = False
            iMeterIndex = 1
        End If
        For Each cCurrentlySpecifiedMeter In colSpecifiedMeters
            If iRevCounter = iMeterIndex Then
                Exit For
            Else
                iRevCounter += 1
            End If
        Next

        UpdateForm(cCurrentlySpecifiedMeter)
        btnNext.Enabled = True
        StatusBar1.Panels(0).Text = iMeterIndex & " of " & colSpecifiedMeters.Count
    End Sub


End Class
