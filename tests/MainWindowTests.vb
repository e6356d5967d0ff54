Imports System.IO

''' <summary>
''' The main window: starting with a sizing file, sizing from its inputs, the Specify Meter screen
''' and the .vta file.
''' </summary>
<Collection("Program")>
Public Class MainWindowTests

    ''' <summary>
    ''' A new main window with a water application typed in: a 4" ANSI pipe, 50, 100 and 150 gal/min
    ''' at 50 psi-A, 70 F, 62.3 lb/ft^3 and 1 cP.
    ''' </summary>
    Private Function WaterApplicationWindow() As frmApplication
        ' Fresh globals, so values from earlier tests do not reach the new window.
        InitializeGlobals()
        Dim fmApplication As New frmApplication
        fmApplication.txtApplicationName.Text = "Cooling water"
        fmApplication.txtPipeOD.Text = "4"""
        fmApplication.txtPipeInsideDiameter.Text = "3.826"
        For iCondition As Integer = 0 To 2
            ' Columns 0 to 4 of a condition are flow, pressure, temperature, density and
            ' viscosity. Flow is 50, 100 and 150 for the three conditions; the rest are the same
            ' for all of them.
            Dim dblValues() As Double = {50 * (iCondition + 1), 50, 70, 62.3, 1}
            For iQuantity As Integer = 0 To 4
                fmApplication.txtConditionValue(iCondition, iQuantity).Text = CStr(dblValues(iQuantity))
            Next
        Next
        Return fmApplication
    End Function

    <Fact>
    Public Sub StartWithFileFillsWindowAndSizedList()
        ' The file is only written and read back by this test.
        Dim sFile As String = Path.GetTempFileName()
        ' The calculation copies the typed boxes into the globals that StoreApplicationData writes
        ' to the file.
        WaterApplicationWindow().UpdateCalculatedData()
        StoreApplicationData(sFile)
        InitializeGlobals()
        Dim fmStarted As New frmApplication
        ' What CheckStartup does with the file named on the command line.
        LoadApplicationData(sFile)
        ' The form is filled from the loaded globals first; sizing afterwards rebuilds the sized
        ' list.
        fmStarted.UpdateFormWithApp()
        fmStarted.UpdateCalculatedData()
        Assert.Equal("Cooling water", fmStarted.txtApplicationName.Text)
        ' Row 2, column 0 is the third condition's flow, 50 × 3 = 150, and its unit is expected as
        ' gal.
        Assert.Equal("150", fmStarted.txtConditionValue(2, 0).Text)
        Assert.Equal("gal", fmStarted.cboConditionUnit(2, 0).Text)
        ' One row for each Inline size, plus one for the insertion meter, which is last.
        Assert.Equal(dsgDataSetMeters.Tables("Inline").Rows.Count + 1, fmStarted.lvSizedMeters.Items.Count)
        Assert.Equal("4""", fmStarted.lvSizedMeters.Items(fmStarted.lvSizedMeters.Items.Count - 1).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub SizingSizesEveryInlineSizeAndTheInsertionMeter()
        WaterApplicationWindow().UpdateCalculatedData()
        Dim drSizes As DataRowCollection = dsgDataSetMeters.Tables("Inline").Rows
        ' The maximum condition is the third one, with a flow of 150.
        Assert.Equal(150, cApplication.cProcessCondMax.FlowRateValue)
        ' The list counts from 1. Item iSize + 1 is Inline row iSize, and the last item is the
        ' insertion meter.
        Assert.Equal(drSizes.Count + 1, colSizedMeters.Count)
        For iSize As Integer = 0 To drSizes.Count - 1
            Dim cInline As clsSizedMeters = colSizedMeters(iSize + 1)
            Assert.Equal(CStr(drSizes(iSize)("name")), cInline.cMeterM22.MeterSizeName)
            Assert.True(cInline.MeterMaximumFlow > cInline.MeterMinimumFlow)
        Next
        Dim cInsertion As clsSizedMeters = colSizedMeters(colSizedMeters.Count)
        Assert.Equal("MODEL_M23", cInsertion.MeterType)
        Assert.Equal("4""", cInsertion.cMeterM23.MeterSizeName)
        ' The insertion meter is sized on the pipe's own inside diameter.
        Assert.Equal(3.826, cInsertion.cMeterM23.MeterInsideDiameter)
        Assert.True(cInsertion.NominalVelocity > 0)
    End Sub

    <Fact>
    Public Sub DinPipeNamesTheInsertionMeterByItsNumber()
        Dim fmApplication As frmApplication = WaterApplicationWindow()
        ' With DIN Pipe chosen, the number typed in the OD box becomes DIN_Number, and the
        ' insertion meter is named "DN 100" from it.
        fmApplication.cboPipeType.SelectedItem = "DIN Pipe"
        fmApplication.txtPipeOD.Text = "100"
        fmApplication.UpdateCalculatedData()
        Assert.Equal(100, cApplication.cPipeData.DIN_Number)
        Assert.Equal("DN 100", colSizedMeters(colSizedMeters.Count).cMeterM23.MeterSizeName)
    End Sub

    <Fact>
    Public Sub BadInputSizesNothing()
        Dim fmApplication As frmApplication = WaterApplicationWindow()
        fmApplication.txtConditionValue(1, 0).Text = "a lot"
        ' The list collects the titles of the dialogs that appear; each is answered OK.
        Dim colSeen As List(Of String) = AnswerNextDialog("OK")
        fmApplication.UpdateCalculatedData()
        Assert.Equal({"Input Error"}, colSeen)
        ' No meter is sized and the name never reaches cApplication. The bad flow value stops the
        ' calculation before any global is updated.
        Assert.Equal(0, colSizedMeters.Count)
        Assert.Equal("", cApplication.ApplicationName)
    End Sub

    ''' <summary>
    ''' Chooses row iRow of the sized list and clicks Specify Meter; aUser acts on the Specify Meter
    ''' screen while it is shown.
    ''' </summary>
    Private Sub SpecifyMeter(ByVal fmApplication As frmApplication, ByVal iRow As Integer, ByVal aUser As Action(Of frmSpecifyMeter))
        ' The action is queued before the click, because the click shows the Specify Meter screen.
        OnNextDialog(aUser)
        fmApplication.lvSizedMeters.Items(iRow).Selected = True
        fmApplication.btnSpecifyMeter.PerformClick()
    End Sub

    <Fact>
    Public Sub SpecifyMeterAddsTheChosenMeterAfterThoseSpecified()
        Dim fmApplication As frmApplication = WaterApplicationWindow()
        Dim sStatus As String = ""
        Dim bPrevious As Boolean
        ' One meter is already specified, so a newly chosen meter becomes the second of two.
        colSpecifiedMeters.Add(New clsSpecifiedMeter With {.ParentNumber = "DVE", .MeterSizeName = "4""", .InsideDiameter = 3.826, .InsidiameterUnit = "in"})
        fmApplication.UpdateCalculatedData()
        fmApplication.Show()
        ' "2 of 2" and an enabled Previous button show the row-4 meter was put after the existing
        ' one.
        SpecifyMeter(fmApplication, 4, Sub(fmSpecify)
                                           sStatus = fmSpecify.StatusBar1.Panels(0).Text
                                           bPrevious = fmSpecify.btnPrevious.Enabled
                                           ' The first meter is deleted, so the next one added is the second again.
                                           fmSpecify.btnPrevious.PerformClick()
                                           fmSpecify.btnDelete.PerformClick()
                                           fmSpecify.Close()
                                       End Sub)
        ' The first meter has been deleted, so the row-5 meter becomes the second again.
        SpecifyMeter(fmApplication, 5, Sub(fmSpecify) fmSpecify.Close())
        Assert.Equal("2 of 2", sStatus)
        Assert.True(bPrevious)
        ' After the delete, item 1 is the row-4 DVH meter and item 2 is the row-5 meter.
        Dim cMeter As clsSpecifiedMeter = colSpecifiedMeters(1)
        Assert.Equal("DVH", cMeter.ParentNumber)
        Assert.Equal(CStr(dsgDataSetMeters.Tables("Inline").Rows(4)("name")), cMeter.MeterSizeName)
        Assert.Equal(CStr(dsgDataSetMeters.Tables("Inline").Rows(5)("name")), CType(colSpecifiedMeters(2), clsSpecifiedMeter).MeterSizeName)
    End Sub

    <Fact>
    Public Sub StoreThenLoadFromDatabaseShowsTheLoadedApplication()
        Dim fmApplication As frmApplication = WaterApplicationWindow()
        ' The loop below stops after 5 seconds even if the button never becomes enabled.
        Dim dtEnd As Date = Now.AddSeconds(5)
        UseTemporaryApplicationsDatabase()
        fmApplication.Show()
        ' Timer1 enables the store button for the typed-in changes.
        While Not fmApplication.btnDatabaseStore.Enabled And Now < dtEnd
            ' Lets the form's timer tick run, since the store button is only enabled from there.
            Application.DoEvents()
        End While
        ' With the name box empty the store asks for the name, and the box then shows it.
        fmApplication.txtApplicationName.Text = ""
        ' The name prompt is a plain Form: the action fills its first TextBox and presses its
        ' accept button.
        OnNextDialog(Of Form)(Sub(frm)
                                  frm.Controls.OfType(Of TextBox).First.Text = "Cooling water"
                                  frm.AcceptButton.PerformClick()
                              End Sub)
        ' The question that follows the name prompt is answered No.
        AnswerNextDialog("No")
        fmApplication.btnDatabaseStore.PerformClick()
        Assert.Equal("Cooling water", fmApplication.txtApplicationName.Text)
        ' A store clears the flag for unsaved changes.
        Assert.False(bApplicationChangesMade)

        ' A new change and a new sizing, so there is unsaved work at the time of the load.
        fmApplication.txtApplicationName.Text = "Changed"
        fmApplication.UpdateCalculatedData()
        SpecifyMeter(fmApplication, 0, Sub(fmSpecify)
                                           ' Both answers are queued before the click: No to the
                                           ' question, then Open in the open dialog.
                                           AnswerNextDialog("No")
                                           AnswerNextDialog("Open")
                                           fmSpecify.btnDatabaseLoad.PerformClick()
                                       End Sub)
        Assert.Equal("Cooling water", fmApplication.txtApplicationName.Text)
        ' The load clears the specified meters, rebuilds the sized list for the loaded pipe and
        ' clears the flag for unsaved changes.
        Assert.Equal(0, colSpecifiedMeters.Count)
        Assert.Equal(dsgDataSetMeters.Tables("Inline").Rows.Count + 1, fmApplication.lvSizedMeters.Items.Count)
        Assert.False(bApplicationChangesMade)
    End Sub

    <Fact>
    Public Sub SaveThenLoadGivesBackApplicationAndSpecifiedMeters()
        Dim sFile As String = Path.GetTempFileName()
        InitializeGlobals()
        cApplication.ApplicationName = "Steam header"
        cApplication.ApplicationFluidType = "Other Gas"
        cApplication.cPipeData.ApplicationPipeType = "DIN Pipe"
        cApplication.cPipeData.DIN_Number = 100
        cApplication.cProcessCondMax.FlowRateValue = 1234.5
        cApplication.cProcessCondMax.FlowRateUnit = "kg"
        cApplication.cProcessCondMax.FlowRateType = FlowRateTypes.MASSFLOW
        cCustomer.CompanyName = "Acme"
        ' A size name with quotes and slashes checks that such text survives the trip through the
        ' file.
        Dim cInline As New clsSpecifiedMeter With {.ParentNumber = "DVH", .MeterSizeName = "2"" / DN 50 / JIS 50", .InsideDiameter = 1.939, .SerialNumber = "S-1"}
        Dim dsAccessories As DataSet = cInline.SelectedAccessories
        dsAccessories.Tables("Accessories").Rows.Add("2", "A3", "Mounting kit")
        cInline.SelectedAccessories = dsAccessories
        colSpecifiedMeters.Add(cInline)
        ' The second meter has no accessories and is marked do-not-print.
        colSpecifiedMeters.Add(New clsSpecifiedMeter With {.ParentNumber = "DVE", .PrintInfo = True})
        StoreApplicationData(sFile)

        InitializeGlobals()
        LoadApplicationData(sFile)
        Assert.Equal("Steam header", cApplication.ApplicationName)
        Assert.Equal("Other Gas", cApplication.ApplicationFluidType)
        Assert.Equal(100, cApplication.cPipeData.DIN_Number)
        Assert.Equal(1234.5, cApplication.cProcessCondMax.FlowRateValue)
        Assert.Equal(FlowRateTypes.MASSFLOW, cApplication.cProcessCondMax.FlowRateType)
        Assert.Equal("Acme", cCustomer.CompanyName)
        Assert.Equal(2, colSpecifiedMeters.Count)
        Dim cLoaded As clsSpecifiedMeter = colSpecifiedMeters(1)
        Assert.Equal("2"" / DN 50 / JIS 50", cLoaded.MeterSizeName)
        Assert.Equal(1.939, cLoaded.InsideDiameter)
        Assert.Equal("S-1", cLoaded.SerialNumber)
        ' The accessory comes back with its order code in the OrderCode column.
        Assert.Equal("A3", cLoaded.SelectedAccessories.Tables("Accessories").Rows(0)("OrderCode"))
        Assert.Equal(1, cLoaded.SelectedAccessories.Tables("Accessories").Rows.Count)
        ' A meter without accessories comes back with an empty accessories table.
        Assert.Equal(0, colSpecifiedMeters(2).SelectedAccessories.Tables("Accessories").Rows.Count)
        Assert.True(colSpecifiedMeters(2).PrintInfo)
    End Sub
End Class
