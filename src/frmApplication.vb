''' <summary>
''' The main window: the application's data, the sized meters, and the way to the Specify Meter screen.
''' </summary>
Public Class frmApplication
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This button and toolbar button 6 are enabled together by Timer1_Tick.
    ''' </summary>
    Friend WithEvents btnDatabaseStore As New System.Windows.Forms.Button
    Friend WithEvents ToolBar1 As New System.Windows.Forms.ToolBar
    Friend WithEvents Timer1 As New System.Windows.Forms.Timer
    Friend WithEvents btnSize As New System.Windows.Forms.Button
    Friend WithEvents btnSpecifyMeter As New System.Windows.Forms.Button
    ''' <summary>
    ''' Row i of this list shows item i + 1 of colSizedMeters, since the ListView counts from 0 and
    ''' the Collection from 1; g_SelectedMeter holds the 1-based number.
    ''' </summary>
    Friend WithEvents lvSizedMeters As New System.Windows.Forms.ListView
    Friend txtApplicationName, txtFluidName, txtPipeOD, txtPipeInsideDiameter As TextBox
    Friend cboFluidType, cboPipeType, cboPipeUnits As ComboBox
    ' One row per condition (0 minimum, 1 nominal, 2 maximum), one column per quantity of
    ' sQuantities; each quantity is the pair of properties sQuantity & "Value" / "Unit".
    Friend txtConditionValue(2, 4) As TextBox
    ''' <summary>
    ''' Indexed like txtConditionValue: the unit list beside each value box.
    ''' </summary>
    Friend cboConditionUnit(2, 4) As ComboBox
    ''' <summary>
    ''' The time part of each condition's flow rate, e.g. the min of gal/min, one per condition row.
    ''' </summary>
    Friend cboFlowTime(2) As ComboBox
    ''' <summary>
    ''' Each name joined with "Value" or "Unit" must be a property of clsProcessCondition, because
    ''' CallByName looks it up at run time; a renamed property fails only when the form fills or
    ''' reads its boxes. The order also fixes the column order shared with sUnitTables and iLeft.
    ''' </summary>
    Private ReadOnly sQuantities() As String = {"FlowRate", "Pressure", "Temperature", "Density", "Viscosity"}
    ' The boxes that must hold a number, each with its Tag naming it for the user.
    Private ReadOnly colNumberBoxes As New List(Of TextBox)

    Public Sub New()
        Dim sConditions() As String = {"minimum", "nominal", "maximum"}
        ' The unit tables of each quantity column; the flow column joins the volume and mass
        ' tables, so its list shows all volume units before all mass units.
        Dim sUnitTables()() As String = {New String() {"volume", "mass"}, New String() {"pressure"}, New String() {"temperature"}, New String() {"density"}, New String() {"viscosity"}}
        ' Left edge of each quantity column; each unit list sits 65 pixels right of its 60-pixel
        ' value box.
        Dim iLeft() As Integer = {95, 320, 465, 610, 755}
        Dim iCondition, iQuantity As Integer

        Text = ProductLineStr & " Vortex Meter Sizing"
        ClientSize = New Size(910, 590)
        ToolBar1.Appearance = ToolBarAppearance.Flat
        ToolBar1.TextAlign = ToolBarTextAlign.Right
        ' With the separators between them, the buttons get indices Size 0, Specify Meter 2, Units
        ' 4 and Store to Database 6; adding or moving a button here shifts the index that
        ' Timer1_Tick uses.
        AddToolBarButton("Size", "Size")
        AddToolBarButton("", "")
        AddToolBarButton("Specify Meter", "SpecifyMeter")
        AddToolBarButton("", "")
        AddToolBarButton("Units", "Units")
        AddToolBarButton("", "")
        AddToolBarButton("Store to Database", "DatabaseStore")
        AddToolBarButton("", "")
        AddToolBarButton("New Customer", "NewCustomer")
        Controls.Add(ToolBar1)

        AddLabel("Application:", 10, 40, 80)
        txtApplicationName = AddInput(New TextBox, 95, 40, 200)
        AddLabel("Fluid type:", 310, 40, 70)
        cboFluidType = AddComboBox(385, 40, 120, "Water", "Liquid", "Other Liquid", "Other Gas", "Liquified Gas")
        AddLabel("Fluid:", 520, 40, 45)
        txtFluidName = AddInput(New TextBox, 570, 40, 150)
        AddLabel("Pipe type:", 10, 70, 80)
        cboPipeType = AddComboBox(95, 70, 100, "ANSI Pipe", "DIN Pipe", "JIS Pipe", "Other")
        AddLabel("Outside diameter / DN:", 210, 70, 140)
        txtPipeOD = AddInput(New TextBox, 355, 70, 60)
        AddLabel("Inside diameter:", 430, 70, 100)
        txtPipeInsideDiameter = AddNumberBox(535, 70, "pipe inside diameter")
        cboPipeUnits = AddComboBox(610, 70, 60, UnitList("length"))

        For iQuantity = 0 To 4
            ' Choose counts from 1, hence iQuantity + 1.
            AddLabel(Choose(iQuantity + 1, "Flow", "Pressure", "Temperature", "Density", "Viscosity"), iLeft(iQuantity), 105, 130)
        Next
        For iCondition = 0 To 2
            ' Rows are 27 pixels apart: minimum at 125, nominal at 152, maximum at 179.
            AddLabel(StrConv(sConditions(iCondition), VbStrConv.ProperCase) & ":", 10, 125 + 27 * iCondition, 80)
            For iQuantity = 0 To 4
                ' The Tag becomes the input error text: row 0, column 0 gives "minimum flowrate",
                ' so the message reads "Please enter the minimum flowrate as a number." Boxes join
                ' colNumberBoxes row by row after the inside diameter box, which is the order they
                ' are checked in.
                txtConditionValue(iCondition, iQuantity) = AddNumberBox(iLeft(iQuantity), 125 + 27 * iCondition, sConditions(iCondition) & " " & LCase(sQuantities(iQuantity)))
                cboConditionUnit(iCondition, iQuantity) = AddComboBox(iLeft(iQuantity) + 65, 125 + 27 * iCondition, 70, UnitList(sUnitTables(iQuantity)))
            Next
            ' The flow time list fits between the flow unit list (160 to 230) and the pressure
            ' column at 320.
            cboFlowTime(iCondition) = AddComboBox(235, 125 + 27 * iCondition, 75, UnitList("time"))
        Next

        btnSize.SetBounds(10, 215, 100, 25)
        btnSize.Text = "Size"
        btnSpecifyMeter.SetBounds(120, 215, 120, 25)
        btnSpecifyMeter.Text = "Specify Meter"
        btnDatabaseStore.SetBounds(250, 215, 140, 25)
        btnDatabaseStore.Text = "Store to Database"
        lvSizedMeters.SetBounds(10, 250, 890, 330)
        lvSizedMeters.View = View.Details
        lvSizedMeters.FullRowSelect = True
        lvSizedMeters.MultiSelect = False
        lvSizedMeters.HideSelection = False
        Dim sColumns() As String = {"Meter", "Size", "Minimum Flow", "Maximum Flow", "Pressure Drop", "Min Velocity", "Nom Velocity", "Max Velocity", "Usable Meter"}
        Dim iWidths() As Integer = {50, 160, 100, 115, 85, 90, 90, 90, 80}
        For iColumn As Integer = 0 To 8
            lvSizedMeters.Columns.Add(sColumns(iColumn), iWidths(iColumn))
        Next
        Controls.AddRange(New Control() {btnSize, btnSpecifyMeter, btnDatabaseStore, lvSizedMeters})

        ' Filling the controls raises TextChanged on each, which sets bApplicationChangesMade; the
        ' next statement clears it so a freshly opened window counts as unchanged.
        UpdateFormWithApp()
        bApplicationChangesMade = False
        ' Timer1_Tick runs every 250 ms, so the store controls follow bApplicationChangesMade
        ' within about a quarter second.
        Timer1.Interval = 250
        Timer1.Enabled = True
    End Sub

    Private Sub AddToolBarButton(ByVal sText As String, ByVal sTag As String)
        Dim tbButton As New ToolBarButton(sText)
        tbButton.Tag = sTag
        ' A button without a job is a separator.
        If sTag = "" Then tbButton.Style = ToolBarButtonStyle.Separator
        ToolBar1.Buttons.Add(tbButton)
    End Sub

    Private Sub AddLabel(ByVal sText As String, ByVal iLeft As Integer, ByVal iTop As Integer, ByVal iWidth As Integer)
        Dim lblLabel As New Label
        lblLabel.Text = sText
        ' Lowered 3 pixels so the text lines up with the 21-pixel-high input beside it.
        lblLabel.SetBounds(iLeft, iTop + 3, iWidth, 18)
        Controls.Add(lblLabel)
    End Sub

    ''' <summary>
    ''' Places an input control; any change to it counts as a change of the application.
    ''' </summary>
    Private Function AddInput(Of T As Control)(ByVal ctlInput As T, ByVal iLeft As Integer, ByVal iTop As Integer, ByVal iWidth As Integer) As T
        ctlInput.SetBounds(iLeft, iTop, iWidth, 21)
        ' Every input shares this handler; a combo box raises TextChanged when its selection
        ' changes its text, so choosing a unit counts as a change too.
        AddHandler ctlInput.TextChanged, AddressOf Input_TextChanged
        Controls.Add(ctlInput)
        Return ctlInput
    End Function

    Private Function AddNumberBox(ByVal iLeft As Integer, ByVal iTop As Integer, ByVal sName As String) As TextBox
        Dim txtBox As TextBox = AddInput(New TextBox, iLeft, iTop, 60)
        txtBox.Tag = sName
        ' Only boxes made here are checked as numbers by TakeFormIntoApp; txtPipeOD is made with
        ' AddInput and checked apart because it may hold text.
        colNumberBoxes.Add(txtBox)
        Return txtBox
    End Function

    Private Function AddComboBox(ByVal iLeft As Integer, ByVal iTop As Integer, ByVal iWidth As Integer, ByVal ParamArray sItems() As String) As ComboBox
        Dim cboBox As ComboBox = AddInput(New ComboBox, iLeft, iTop, iWidth)
        ' A drop-down list accepts only listed items, so Text is a listed unit, or empty when
        ' nothing is selected.
        cboBox.DropDownStyle = ComboBoxStyle.DropDownList
        cboBox.Items.AddRange(sItems)
        Return cboBox
    End Function

    ''' <summary>
    ''' The abbreviations of the units in the named tables of dsgDataSetUnits.
    ''' </summary>
    Private Function UnitList(ByVal ParamArray sTables() As String) As String()
        Dim colUnits As New List(Of String)
        For Each sTable As String In sTables
            For Each drUnit As DataRow In dsgDataSetUnits.Tables(sTable).Rows
                ' The list follows the row order of each table, tables in the order given.
                colUnits.Add(CStr(drUnit("abbrv")))
            Next
        Next
        Return colUnits.ToArray
    End Function

    Private Sub SelectItem(ByVal cboBox As ComboBox, ByVal sItem As String)
        ' FindStringExact ignores case and returns -1 when no item matches, which clears the
        ' selection, so a stored unit missing from the lists shows as an empty box.
        cboBox.SelectedIndex = cboBox.FindStringExact(sItem)
    End Sub

    ''' <summary>
    ''' Shows cApplication in the controls.
    ''' </summary>
    Public Sub UpdateFormWithApp()
        Dim iQuantity As Integer
        Dim cCondition As clsProcessCondition
        txtApplicationName.Text = cApplication.ApplicationName
        SelectItem(cboFluidType, cApplication.ApplicationFluidType)
        txtFluidName.Text = cApplication.ApplicationFluid
        With cApplication.cPipeData
            SelectItem(cboPipeType, .ApplicationPipeType)
            ' One box serves both pipe kinds: a DIN pipe shows its DN number, any other type its
            ' outside diameter text.
            txtPipeOD.Text = If(.ApplicationPipeType = "DIN Pipe", CStr(.DIN_Number), .ApplicationPipeOD)
            txtPipeInsideDiameter.Text = CStr(.PipeInsideDiameter)
            SelectItem(cboPipeUnits, .ApplicationPipeUnits)
        End With
        For iCondition As Integer = 0 To 2
            ' ProcessConditions gives minimum, nominal, maximum, matching rows 0 to 2.
            cCondition = cApplication.ProcessConditions()(iCondition)
            For iQuantity = 0 To 4
                ' For column 1 this reads cCondition.PressureValue and cCondition.PressureUnit; a
                ' value of 0 shows as "0".
                txtConditionValue(iCondition, iQuantity).Text = CStr(CallByName(cCondition, sQuantities(iQuantity) & "Value", CallType.Get))
                SelectItem(cboConditionUnit(iCondition, iQuantity), CStr(CallByName(cCondition, sQuantities(iQuantity) & "Unit", CallType.Get)))
            Next
            SelectItem(cboFlowTime(iCondition), cCondition.FlowRateTime)
        Next
    End Sub

    ''' <summary>
    ''' Takes the controls into cApplication; an empty or non-numeric input is said to the user and
    ''' nothing is taken.
    ''' </summary>
    Private Function TakeFormIntoApp() As Boolean
        Dim sMissing As String = ""
        Dim iQuantity As Integer
        Dim cCondition As clsProcessCondition
        For Each txtBox As TextBox In colNumberBoxes
            ' Only the first failure is kept, in colNumberBoxes order, so the user is told of one
            ' field at a time.
            If sMissing = "" And Not IsNumeric(txtBox.Text) Then sMissing = "the " & CStr(txtBox.Tag) & " as a number"
        Next
        ' A DIN pipe needs a numeric DN because it is stored with CInt; other types keep the box
        ' as text.
        If sMissing = "" And cboPipeType.Text = "DIN Pipe" And Not IsNumeric(txtPipeOD.Text) Then sMissing = "the DN number"
        ' The Other pipe type may leave the box empty, since its insertion meter is named by
        ' inside diameter.
        If sMissing = "" And cboPipeType.Text <> "Other" And Trim(txtPipeOD.Text) = "" Then sMissing = "the pipe outside diameter"
        If sMissing <> "" Then
            MsgBox("Please enter " & sMissing & ".", MsgBoxStyle.Exclamation, "Input Error")
            Return False
        End If

        cApplication.ApplicationName = txtApplicationName.Text
        cApplication.ApplicationFluidType = cboFluidType.Text
        cApplication.ApplicationFluid = txtFluidName.Text
        With cApplication.cPipeData
            .ApplicationPipeType = cboPipeType.Text
            ' Only the field matching the pipe type is written; the other keeps its earlier value,
            ' mirroring how UpdateFormWithApp fills the box.
            If .ApplicationPipeType = "DIN Pipe" Then .DIN_Number = CInt(txtPipeOD.Text) Else .ApplicationPipeOD = txtPipeOD.Text
            .PipeInsideDiameter = CDbl(txtPipeInsideDiameter.Text)
            .ApplicationPipeUnits = cboPipeUnits.Text
        End With
        For iCondition As Integer = 0 To 2
            cCondition = cApplication.ProcessConditions()(iCondition)
            For iQuantity = 0 To 4
                ' CallType.Let sets the named property, e.g. FlowRateValue and FlowRateUnit for
                ' column 0.
                CallByName(cCondition, sQuantities(iQuantity) & "Value", CallType.Let, CDbl(txtConditionValue(iCondition, iQuantity).Text))
                CallByName(cCondition, sQuantities(iQuantity) & "Unit", CallType.Let, cboConditionUnit(iCondition, iQuantity).Text)
            Next
            cCondition.FlowRateTime = cboFlowTime(iCondition).Text
        Next
        Return True
    End Function

    ''' <summary>
    ''' Takes the controls into cApplication, sizes every in-line size and the insertion meter for
    ''' the pipe into colSizedMeters and lists them.
    ''' </summary>
    Public Sub UpdateCalculatedData()
        Dim cMeters As clsSizedMeters
        If Not TakeFormIntoApp() Then Exit Sub
        ' A new Collection replaces the previous results, so an earlier sizing never mixes with
        ' this one.
        colSizedMeters = New Collection
        ' One entry per row of the Inline table, then the insertion meter last: with 8 rows the
        ' collection holds 9 meters and the insertion meter is item 9.
        For Each drSize As DataRow In dsgDataSetMeters.Tables("Inline").Rows
            cMeters = New clsSizedMeters("MODEL_M22")
            cMeters.cMeterM22.MeterSizeName = CStr(drSize("name"))
            cMeters.cMeterM22.MeterInsideDiameter = CDbl(drSize("InsideDia"))
            ' The Inline table's InsideDia is taken in inches.
            cMeters.cMeterM22.MeterInsideDiameterUnit = "in"
            SizeMeter(cMeters)
            colSizedMeters.Add(cMeters)
        Next
        ' The insertion meter takes the pipe's bore, named as the Specify Meter screen names it.
        cMeters = New clsSizedMeters("MODEL_M23")
        With cApplication.cPipeData
            cMeters.cMeterM23.MeterInsideDiameter = .PipeInsideDiameter
            cMeters.cMeterM23.MeterInsideDiameterUnit = .ApplicationPipeUnits
            Select Case .ApplicationPipeType
                Case "DIN Pipe"
                    cMeters.cMeterM23.MeterSizeName = "DN " & .DIN_Number
                Case "Other"
                    ' E.g. an inside diameter of 4.026 in the unit in is named "4.026 in".
                    cMeters.cMeterM23.MeterSizeName = .PipeInsideDiameter & " " & .ApplicationPipeUnits
                Case Else
                    cMeters.cMeterM23.MeterSizeName = .ApplicationPipeOD
            End Select
        End With
        SizeMeter(cMeters)
        colSizedMeters.Add(cMeters)

        ' Row numbers change with each sizing, so the earlier choice is dropped and SpecifyMeter
        ' asks for a new one; clearing the list leaves this 0 because the selection handler
        ' ignores an empty selection.
        g_SelectedMeter = 0
        lvSizedMeters.Items.Clear()
        For Each cMeters In colSizedMeters
            With cMeters
                ' The binary If takes cMeterM22 unless it is Nothing, else cMeterM23. Figures use
                ' the display formats in cDefaults, and the last column holds the meter's warning
                ' text.
                lvSizedMeters.Items.Add(New ListViewItem(New String() {If(.MeterType = "MODEL_M22", InlineModel, InsertionModel), If(.cMeterM22, .cMeterM23).MeterSizeName, _
                    Format(.MeterMinimumFlow, cDefaults.VolumeDisplayDigitsFormat) & " " & .MeterMinimumFlowUnit, Format(.MeterMaximumFlow, cDefaults.VolumeDisplayDigitsFormat) & " " & .MeterMaximumFlowUnit, _
                    Format(.PressureDrop, cDefaults.PressureDisplayDigitsFormat) & " " & .PressureDropUnits, Format(.MinimumVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .MinimumVelocityUnit, _
                    Format(.NominalVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .NominalVelocityUnit, Format(.MaximumVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .MaximumVelocityUnit, .ApplicationWarning}))
            End With
        Next
    End Sub

    ''' <summary>
    ''' Lets the user choose the units of the sizing results, then sizes again in them.
    ''' </summary>
    Public Sub UpdateUserUnits()
        Dim fmChangeUnits As New frmChangeUnits
        ' frmChangeUnits writes cDefaults only on OK; after Cancel the sizing below runs again in
        ' the same units.
        fmChangeUnits.ShowDialog()
        fmChangeUnits.Dispose()
        ' Sizing again also takes the controls into cApplication, so invalid input stops it with
        ' the usual message.
        UpdateCalculatedData()
    End Sub

    ''' <summary>
    ''' Opens the Specify Meter screen for the chosen sized meter, after the meters already
    ''' specified; after a database load there it shows and sizes the loaded application.
    ''' </summary>
    Private Sub SpecifyMeter()
        Dim fmSpecifyMeter As frmSpecifyMeter
        Dim cSizedMeter As clsSizedMeters
        Dim cMeter As clsSpecifiedMeter
        ' g_SelectedMeter is 1-based and stays 0 after a sizing until a row is chosen.
        If g_SelectedMeter < 1 Or g_SelectedMeter > colSizedMeters.Count Then
            MsgBox("Please size the application and choose a meter in the list.", MsgBoxStyle.Information, "Specify Meter")
            Exit Sub
        End If
        cSizedMeter = colSizedMeters(g_SelectedMeter)
        fmSpecifyMeter = New frmSpecifyMeter(Me)
        With fmSpecifyMeter
            .GetModelM22Information()
            .GetModelM23Information()
            .UpdateM22ComboBoxes()
            .UpdateM23ComboBoxes()
            ' A meter read from a file keeps only its selected accessories.
            For Each cMeter In colSpecifiedMeters
                .RemoveAvailableAccessories(cMeter)
            Next
            ' The new meter takes the sized meter's type and bore first, since SetupSpecifiedMeter
            ' sizes it.
            cMeter = New clsSpecifiedMeter
            ' ParentNumber takes the model name, in-line or insertion, from the sized meter's
            ' type.
            cMeter.ParentNumber = If(cSizedMeter.MeterType = "MODEL_M22", InlineModel, InsertionModel)
            cMeter.InsideDiameter = If(cSizedMeter.cMeterM22, cSizedMeter.cMeterM23).MeterInsideDiameter
            cMeter.InsidiameterUnit = If(cSizedMeter.cMeterM22, cSizedMeter.cMeterM23).MeterInsideDiameterUnit
            .SetupSpecifiedMeter(cMeter)
            .CopySelectedMeterData(cSizedMeter)
            ' Only an in-line meter is matched to a size by its name here; an insertion meter gets
            ' only its text boxes filled.
            If cSizedMeter.MeterType = "MODEL_M22" Then
                .UpdateM22TextBoxes()
                .SetupMeterSize(cSizedMeter.cMeterM22.MeterSizeName)
            Else
                .UpdateM23TextBoxes()
            End If
            .SetupMeterAccessories(cSizedMeter.MeterType)
            .AddToCollection()
            ' Modal: the steps below run after the Specify Meter screen closes.
            .ShowDialog(Me)
            ' The database load there leaves colSpecifiedMeters Nothing.
            If colSpecifiedMeters Is Nothing Then colSpecifiedMeters = New Collection
            ' The load button's own DialogResult property, not the form's result, tells whether a
            ' database load happened there; the loaded cApplication is then shown and sized, and
            ' the flag reset because filling the controls set it.
            If .btnDatabaseLoad.DialogResult = DialogResult.OK Then
                UpdateFormWithApp()
                UpdateCalculatedData()
                bApplicationChangesMade = False
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Stores the application to the database through the Specify Meter screen's own store, with
    ''' its prompts for a name and a customer; the box then shows the name the store took.
    ''' </summary>
    Private Sub StoreToDatabase()
        Dim fmSpecifyMeter As frmSpecifyMeter
        Dim bChangesLeft As Boolean
        ' The store works on cApplication, so the controls are taken in first; invalid input stops
        ' the store.
        If Not TakeFormIntoApp() Then Exit Sub
        fmSpecifyMeter = New frmSpecifyMeter(Me)
        ' PerformClick runs the menu item's Click handler without showing the form, which serves
        ' here only for its store routine.
        fmSpecifyMeter.mnuStoreToDatabase.PerformClick()
        fmSpecifyMeter.Dispose()
        ' Setting the name box raises TextChanged and would mark the application changed; the flag
        ' the store left is saved before and restored after.
        bChangesLeft = bApplicationChangesMade
        txtApplicationName.Text = cApplication.ApplicationName
        bApplicationChangesMade = bChangesLeft
    End Sub

    Private Sub Input_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        bApplicationChangesMade = True
    End Sub

    Private Sub lvSizedMeters_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvSizedMeters.SelectedIndexChanged
        ' Converts the 0-based row to the Collection's 1-based item; an empty selection keeps the
        ' earlier value.
        If lvSizedMeters.SelectedIndices.Count > 0 Then g_SelectedMeter = lvSizedMeters.SelectedIndices(0) + 1
    End Sub

    Private Sub btnSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSize.Click
        UpdateCalculatedData()
    End Sub

    Private Sub btnSpecifyMeter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSpecifyMeter.Click
        SpecifyMeter()
    End Sub

    Private Sub btnDatabaseStore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDatabaseStore.Click
        StoreToDatabase()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case CStr(e.Button.Tag)
            Case "Size"
                UpdateCalculatedData()
            Case "SpecifyMeter"
                SpecifyMeter()
            Case "Units"
                UpdateUserUnits()
            Case "DatabaseStore"
                StoreToDatabase()
            Case "NewCustomer"
                ShowCustomerInformation(0)
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the two store controls enabled exactly while the application has unstored changes.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        btnDatabaseStore.Enabled = bApplicationChangesMade
        ' Index 6 is Store to Database, counted with the separators added in New.
        ToolBar1.Buttons(6).Enabled = bApplicationChangesMade
    End Sub
End Class
