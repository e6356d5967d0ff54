''' <summary>
''' The Specify Meter screen, set up the way the main window sets it up for a sized meter.
''' </summary>
<Collection("Program")>
Public Class SpecifyMeterTests

    ''' <summary>
    ''' Opens the screen for a 4" in-line (MODEL_M22) or insertion (MODEL_M23) meter on a 4" ANSI
    ''' pipe with a maximum pressure of 120 psi-A.
    ''' </summary>
    Private Function OpenSpecifyMeter(ByVal sMeterType As String) As frmSpecifyMeter
        ' The form reads the shared application state, so that state is reset to the water
        ' application before the form is built.
        UseWaterApplication()
        Dim cSized As New clsSizedMeters(sMeterType)
        ' The new meter needs its bore before SetupSpecifiedMeter, which sizes it.
        Dim cMeter As New clsSpecifiedMeter With {.InsideDiameter = 3.826, .InsidiameterUnit = "in"}
        ' Both models' data and both sets of combo boxes are loaded before the meter is set up, so
        ' either meter type can be shown.
        Dim f As New frmSpecifyMeter(New frmApplication)
        f.GetModelM22Information()
        f.GetModelM23Information()
        f.UpdateM22ComboBoxes()
        f.UpdateM23ComboBoxes()
        f.SetupSpecifiedMeter(cMeter)
        ' The sized meter gets a size name and bore for the 4 in pipe before CopySelectedMeterData
        ' copies it to the screen; the in-line name carries DN and JIS sizes, the insertion name
        ' only inches.
        If sMeterType = "MODEL_M22" Then
            cSized.cMeterM22.MeterSizeName = "4"" / DN 100 / JIS 100"
            cSized.cMeterM22.MeterInsideDiameter = 3.826
            cSized.cMeterM22.MeterInsideDiameterUnit = "in"
            f.CopySelectedMeterData(cSized)
            ' UpdateM22TextBoxes selects the first size, so the meter's size follows it.
            f.UpdateM22TextBoxes()
            f.SetupMeterSize(cSized.cMeterM22.MeterSizeName)
        Else
            cSized.cMeterM23.MeterSizeName = "4"""
            cSized.cMeterM23.MeterInsideDiameter = 4.026
            cSized.cMeterM23.MeterInsideDiameterUnit = "in"
            f.CopySelectedMeterData(cSized)
            ' The insertion branch makes no SetupMeterSize call; its 4.026 in bore is the pipe's
            ' own.
            f.UpdateM23TextBoxes()
        End If
        f.SetupMeterAccessories(sMeterType)
        ' AddToCollection puts the meter into colSpecifiedMeters as its first entry, the one
        ' Meter(1) reads.
        f.AddToCollection()
        f.Show()
        ' DoEvents lets the shown form handle its pending messages before the test acts on it.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' colSpecifiedMeters counts from 1: after opening, the meter is Meter(1) and the count is 1;
    ''' each entry is cast to clsSpecifiedMeter.
    ''' </summary>
    Private Function Meter(ByVal iIndex As Integer) As clsSpecifiedMeter
        Return CType(colSpecifiedMeters(iIndex), clsSpecifiedMeter)
    End Function

    <Fact>
    Public Sub InlineModelCodeFollowsTheChoices()
        Using f = OpenSpecifyMeter("MODEL_M22")
            ' Row 0, column 1 of the selected-meter grid shows the meter type.
            Assert.Equal("In-line", f.dgvSelectedMeter.Rows(0).Cells(1).Value)
            Assert.Equal("DVH-V401SLDH10", f.txtModelCode.Text)
            f.cboM22ProcessFluid.Text = "Volumetric flow, temperature and pressure"
            f.cboM22PressureTransducer.SelectedIndex = 1
            Assert.Equal("Pressure sensor up to 300 psi-A", f.cboM22PressureTransducer.Text)
            f.cboM22InputPower.Text = "2-wire loop powered"
            ' The fluid, sensor and power choices change the model code checked above; it is
            ' rebuilt after each choice.
            Assert.Equal("DVH-P401SLL213", f.txtModelCode.Text)
        End Using
    End Sub

    <Fact>
    Public Sub InsertionModelCodeShortensTheConnectionCode()
        Using f = OpenSpecifyMeter("MODEL_M23")
            ' The full list of 26 connections narrows to 12 once the compact probe length is
            ' chosen.
            Assert.Equal(26, f.cboM23ProcessConnection.Items.Count)
            f.cboM23ProbeLength.Text = "Compact length"
            Assert.Equal(12, f.cboM23ProcessConnection.Items.Count)
            f.cboM23ProcessConnection.SelectedIndex = 1
            ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, which
            ' WinForms raises only for a user's choice, so it is raised through Raise.
            Raise(f.cboM23ProcessConnection, "OnSelectionChangeCommitted", EventArgs.Empty)
            Assert.Equal("2"" 150# Flange Compression Fitting", f.cboM23ProcessConnection.Text)
            Assert.Equal("DVE-VCLDH10B", f.txtModelCode.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SizeChangeResizesTheMeter()
        Using f = OpenSpecifyMeter("MODEL_M22")
            ' The user's click on the list is raised first, then the size is chosen.
            Raise(f.cboM22Size, "OnClick", EventArgs.Empty)
            f.cboM22Size.Text = "2"" / DN 50 / JIS 50"
            ' The new size shows in row 1 of the grid, and the meter takes that size's 1.939 in
            ' bore, compared to three decimal places.
            Assert.Equal("2"" / DN 50 / JIS 50", f.dgvSelectedMeter.Rows(1).Cells(1).Value)
            Assert.Equal(1.939, Meter(1).InsideDiameter, 3)
            Assert.Equal("DVH-V201SLDH10", f.txtModelCode.Text)
            Assert.True(f.btnDatabaseStore.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TypeSwitchAddsAMeter()
        Using f = OpenSpecifyMeter("MODEL_M22")
            ' The type change asks for confirmation in a modal box; the answer is armed first, and
            ' the returned list gets the box's title once it is clicked.
            Dim seen = AnswerNextDialog("Yes")
            f.cboM22ParentModelNumber.SelectedIndex = 1
            Assert.Equal("Changing Meter Type", seen(0))
            ' Answering Yes keeps the DVH as meter 1 and adds the DVE as meter 2, shown as 2 of 2
            ' with Previous enabled.
            Assert.Equal("DVH", Meter(1).ParentNumber)
            Assert.Equal("DVE", Meter(2).ParentNumber)
            Assert.Equal("DVE-VSLDH10A", f.txtModelCode.Text)
            Assert.Equal("Insertion", f.dgvSelectedMeter.Rows(0).Cells(1).Value)
            Assert.Equal("2 of 2", f.StatusBar1.Panels(0).Text)
            Assert.True(f.btnPrevious.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AccessoriesAddChangeAndRemove()
        Using f = OpenSpecifyMeter("MODEL_M22")
            f.TabControl1.SelectedTab = f.tpAccessories
            Application.DoEvents()
            ' With no selected accessory the quantity steps do nothing.
            f.btnIncrement.PerformClick()
            f.btnDecrement.PerformClick()
            Assert.Equal(0, Meter(1).SelectedAccessories.Tables(0).Rows.Count)
            ' Row 2 of the available accessories is refused with an Available Accessories message,
            ' and nothing is added.
            f.dgAvailableAccessories.CurrentRowIndex = 2
            Dim seen = AnswerNextDialog("OK")
            f.btnAdd.PerformClick()
            Assert.Equal("Available Accessories", seen(0))
            Assert.Equal(0, Meter(1).SelectedAccessories.Tables(0).Rows.Count)
            f.dgAvailableAccessories.CurrentRowIndex = 0
            ' Row 0 goes in with quantity 1; one increment makes 2, and two decrements stop at 1.
            f.btnAdd.PerformClick()
            f.btnIncrement.PerformClick()
            Assert.Equal("2", Meter(1).SelectedAccessories.Tables(0).Rows(0)("Qty"))
            f.btnDecrement.PerformClick()
            f.btnDecrement.PerformClick()
            Assert.Equal("1", Meter(1).SelectedAccessories.Tables(0).Rows(0)("Qty"))
            f.dgAvailableAccessories.CurrentRowIndex = 0
            ' An added accessory leaves the available list, so row 0 is now A2; after two adds,
            ' two of the four remain available.
            f.btnAdd.PerformClick()
            Assert.Equal("A2", Meter(1).SelectedAccessories.Tables(0).Rows(1)("OrderCode"))
            Assert.Equal(2, Meter(1).AvailableAccessories.Tables(0).Rows.Count)
            f.dgSelectedAccessories.CurrentRowIndex = 0
            ' Removing selected row 0 leaves A2 first; Remove All then empties the selected list
            ' and returns all four.
            f.btnRemoveItem.PerformClick()
            Assert.Equal("A2", Meter(1).SelectedAccessories.Tables(0).Rows(0)("OrderCode"))
            f.btnRemoveAll.PerformClick()
            f.btnIncrement.PerformClick()
            f.btnDecrement.PerformClick()
            Assert.Equal(0, Meter(1).SelectedAccessories.Tables(0).Rows.Count)
            Assert.Equal(4, Meter(1).AvailableAccessories.Tables(0).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PreviousNextAndDelete()
        ' No Using block here: deleting the last meter closes and disposes the form, as the final
        ' assertion checks.
        Dim f = OpenSpecifyMeter("MODEL_M22")
        AnswerNextDialog("Yes")
        f.cboM22ParentModelNumber.SelectedIndex = 1
        AnswerNextDialog("Yes")
        f.cboM23ParentModelNumber.SelectedIndex = 0
        ' Two type switches leave three meters: DVH, DVE, DVH.
        Assert.Equal("3 of 3", f.StatusBar1.Panels(0).Text)
        ' One step back shows the DVE; the next step reaches meter 1, where Previous is disabled.
        f.btnPrevious.PerformClick()
        Assert.Equal("DVE-VSLDH10A", f.txtModelCode.Text)
        f.btnPrevious.PerformClick()
        Assert.Equal("1 of 3", f.StatusBar1.Panels(0).Text)
        Assert.False(f.btnPrevious.Enabled)
        f.btnNext.PerformClick()
        ' Deleting meter 2 moves the third meter up, so the DVH is now 2 of 2 and Next is
        ' disabled.
        f.btnDelete.PerformClick()
        Assert.Equal("2 of 2", f.StatusBar1.Panels(0).Text)
        Assert.Equal("DVH", Meter(2).ParentNumber)
        Assert.False(f.btnNext.Enabled)
        f.btnDelete.PerformClick()
        ' Two more deletes empty colSpecifiedMeters.
        f.btnDelete.PerformClick()
        Assert.Equal(0, colSpecifiedMeters.Count)
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub RemoteCableLengthIsClamped()
        Using f = OpenSpecifyMeter("MODEL_M22")
            f.cboM22ElectronicsMounting.Text = "remote incl. LCD Display IP 65 / Nema 4"
            ' Entering the cable length box shows a Remote Cable Length prompt, answered by the
            ' armed OK.
            Dim seenPrompt = AnswerNextDialog("OK")
            Raise(f.txtM22ElectronicsMountingM22, "OnEnter", EventArgs.Empty)
            Assert.Equal("Remote Cable Length", seenPrompt(0))
            f.txtM22ElectronicsMountingM22.Text = "20"
            Dim seen = AnswerNextDialog("OK")
            ' Leaving the box holding 20 shows Cable Length Error and puts 17 into the code as
            ' R(17).
            Raise(f.txtM22ElectronicsMountingM22, "OnLostFocus", EventArgs.Empty)
            Assert.Equal("Cable Length Error", seen(0))
            Assert.Equal("DVH-V401SR(17)DH10", f.txtModelCode.Text)
            ' Remote meters shown again after a local meter of their type keep their mounting.
            AnswerNextDialog("Yes")
            ' Meter 2, a DVE, is made remote with a cable length of 12; two more switches then add
            ' meter 3 (DVH) and meter 4 (DVE).
            f.cboM22ParentModelNumber.SelectedIndex = 1
            f.cboM23ElectronicsMounting.Text = "remote incl. LCD Display IP 65 / Nema 4"
            f.txtM23ElectronicsMounting.Text = "12"
            Raise(f.txtM23ElectronicsMounting, "OnLostFocus", EventArgs.Empty)
            AnswerNextDialog("Yes")
            f.cboM23ParentModelNumber.SelectedIndex = 0
            AnswerNextDialog("Yes")
            f.cboM22ParentModelNumber.SelectedIndex = 1
            f.btnPrevious.PerformClick()
            f.btnPrevious.PerformClick()
            ' Back at meter 2 the code still shows the remote 12, and meter 1 still holds R(17).
            Assert.Equal("DVE-VS12DH10A", f.txtModelCode.Text)
            Assert.Equal("12", Meter(2).ElectronicsMounting)
            f.btnPrevious.PerformClick()
            Assert.Equal("DVH-V401SR(17)DH10", f.txtModelCode.Text)
            Assert.Equal("R(17)", Meter(1).ElectronicsMounting)
            ' A local DVE shown or added after a remote DVE stays local.
            f.btnNext.PerformClick()
            f.btnNext.PerformClick()
            f.btnNext.PerformClick()
            ' Meter 4, added after the remote DVE, is local, with mounting "L".
            Assert.Equal("DVE-VSLDH10A", f.txtModelCode.Text)
            Assert.Equal("L", Meter(4).ElectronicsMounting)
            f.btnPrevious.PerformClick()
            f.btnPrevious.PerformClick()
            AnswerNextDialog("Yes")
            ' From meter 2, two switches add meter 5 (DVH) and meter 6 (DVE), which is also local.
            f.cboM23ParentModelNumber.SelectedIndex = 0
            AnswerNextDialog("Yes")
            f.cboM22ParentModelNumber.SelectedIndex = 1
            Assert.Equal("L", Meter(6).ElectronicsMounting)
        End Using
    End Sub

    <Fact>
    Public Sub NotesAreKeptAndCutCopyPasteActOnThem()
        Using f = OpenSpecifyMeter("MODEL_M22")
            f.TabControl1.SelectedTab = f.tpNotes
            Application.DoEvents()
            ' Focusing the serial number box enables copy and paste.
            f.txtSerialNumber.Focus()
            Application.DoEvents()
            Assert.True(f.mnuCopy.Enabled And f.tbPaste.Enabled)
            f.txtSerialNumber.Text = "SN 42"
            f.txtSerialNumber.SelectAll()
            ' The selected serial number is copied; moving focus to the notes box then stores it
            ' in the meter.
            f.mnuCopy.PerformClick()
            f.txtSpecialNotes.Focus()
            Application.DoEvents()
            Assert.Equal("SN 42", Meter(1).SerialNumber)
            ' The toolbar takes no focus, so the notes box keeps it and the paste goes into that
            ' box.
            f.ToolBar1.Focus()
            Application.DoEvents()
            Assert.True(f.txtSpecialNotes.Focused And f.tbPaste.Enabled)
            ' The paste button is raised through the toolbar's ButtonClick, as a click on it does.
            Raise(f.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(f.tbPaste))
            Assert.Equal("SN 42", f.txtSpecialNotes.Text)
            f.txtSpecialNotes.SelectAll()
            ' Cut on the selected text empties the notes box.
            f.mnuCut.PerformClick()
            Assert.Equal("", f.txtSpecialNotes.Text)
            ' One click raised on cbDoNotPrintMeter leaves PrintInfo True.
            Raise(f.cbDoNotPrintMeter, "OnClick", EventArgs.Empty)
            Assert.True(Meter(1).PrintInfo)
        End Using
    End Sub

    <Fact>
    Public Sub WarningsTabShowsTheMeterChecks()
        Using f = OpenSpecifyMeter("MODEL_M22")
            ' The maximum temperature is raised to 600 F; temperature option 1 accepts it and
            ' option 0 warns.
            cApplication.cProcessCondMax.TemperatureValue = 600
            f.cboM22ProcessTemperature.SelectedIndex = 1
            Assert.Equal("", f.txtSpecifiedMeterWarnings.Text)
            f.cboM22ProcessTemperature.SelectedIndex = 0
            Assert.Contains("600.0 F is above the process temperature", f.txtSpecifiedMeterWarnings.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TypeSwitchAnsweredNoKeepsTheMeter()
        Using f = OpenSpecifyMeter("MODEL_M22")
            ' Answering No puts the parent number back to index 0, adds no meter and keeps the
            ' model code.
            AnswerNextDialog("No")
            f.cboM22ParentModelNumber.SelectedIndex = 1
            Assert.Equal(0, f.cboM22ParentModelNumber.SelectedIndex)
            Assert.Equal(1, colSpecifiedMeters.Count)
            Assert.Equal("DVH-V401SLDH10", f.txtModelCode.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OtherFluidsTakeOnlyA3OrA4()
        Using f = OpenSpecifyMeter("MODEL_M22")
            ' With this fluid the first available accessory is refused with a dialog, and the
            ' fourth, A4, is added.
            f.cboM22ProcessFluid.Text = "Volumetric flow and temperature"
            f.TabControl1.SelectedTab = f.tpAccessories
            Application.DoEvents()
            f.dgAvailableAccessories.CurrentRowIndex = 0
            AnswerNextDialog("OK")
            ' Only this first add shows a dialog, so only one answer is armed.
            f.btnAdd.PerformClick()
            f.dgAvailableAccessories.CurrentRowIndex = 3
            f.btnAdd.PerformClick()
            Assert.Equal("A4", Meter(1).SelectedAccessories.Tables(0).Rows(0)("OrderCode"))
        End Using
    End Sub

    <Fact>
    Public Sub SpecialFluidTakesTheSpecialSensor()
        Using f = OpenSpecifyMeter("MODEL_M22")
            f.cboM22ProcessFluid.Text = "Special fluid (X)"
            ' The special fluid sets the sensor code to 0; the index-2 sensor gives 6, and
            ' choosing Special gives the code checked below.
            Assert.Equal("0", f.txtM22PressureTransducer.Text)
            f.cboM22PressureTransducer.SelectedIndex = 2
            Assert.Equal("6", f.txtM22PressureTransducer.Text)
            f.cboM22PressureTransducer.Text = "Special"
            Assert.Equal("DVH-X401SLDH1X", f.txtModelCode.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LoopOutputForcesLoopPower()
        Using f = OpenSpecifyMeter("MODEL_M22")
            ' Two output signals are listed at first; the MODBUS one gives code M.
            Assert.Equal(2, f.cboM22OutputSignal.Items.Count)
            f.cboM22OutputSignal.Text = "One analog output (4-20 mA), one pulse, MODBUS"
            Assert.Equal("M", f.txtM22OutputSignal.Text)
            f.cboM22ProcessFluid.Text = "Volumetric flow and temperature"
            ' With this fluid, choosing the loop output sets input power to 2-wire loop powered.
            f.cboM22OutputSignal.Text = "Loop 4-20 mA, HART"
            Assert.Equal("2-wire loop powered", f.cboM22InputPower.Text)
            Assert.Equal("DVH-T401SLL210", f.txtModelCode.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CableLengthInWrongFormatIsCleared()
        Using f = OpenSpecifyMeter("MODEL_M22")
            ' A value that is not a number is rejected with Cable Length Value Error, and the box
            ' is cleared.
            f.txtM22ElectronicsMountingM22.Text = "x"
            Dim seen = AnswerNextDialog("OK")
            Raise(f.txtM22ElectronicsMountingM22, "OnLostFocus", EventArgs.Empty)
            Assert.Equal("Cable Length Value Error", seen(0))
            Assert.Equal("", f.txtM22ElectronicsMountingM22.Text)
        End Using
    End Sub
End Class
