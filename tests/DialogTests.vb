''' <summary>
''' The dialogs of the Specify Meter screen: printing, customer records and display units.
''' </summary>
<Collection("Program")>
Public Class DialogTests

    ''' <summary>
    ''' Starts the program's state with the water application and a new applications database.
    ''' </summary>
    Private Sub StartProgram()
        ' The water application is set up first, then the database is switched, so stores in these
        ' tests never touch the real applications file.
        UseWaterApplication()
        UseTemporaryApplicationsDatabase()
    End Sub

    Private Function NewMeter(ByVal sParent As String, ByVal sFluid As String, ByVal sSize As String, ByVal sConnection As String, ByVal bDoNotPrint As Boolean) As clsSpecifiedMeter
        ' PrintInfo receives bDoNotPrint, so True marks a meter that must be left out of the
        ' printout. The serial is built from the fluid so each meter's serial can be found in the
        ' printed text.
        Dim cMeter As New clsSpecifiedMeter With {.ParentNumber = sParent, .ProcessFluid = sFluid, .ProbeLength_MeterSize = sSize, .ProcessConnection_Flange = sConnection,
            .ElectronicsMounting = "L", .InputPower = "D", .OutputSignal = "H", .ProcessTemperature = "1", .PressureTransducer = "2", .PrintInfo = bDoNotPrint,
            .MeterSizeName = "4""", .InsideDiameter = 3.826, .InsidiameterUnit = "in", .SerialNumber = "SN-" & sFluid}
        Return cMeter
    End Function

    <Fact>
    Public Sub PrintedPagesHoldTheModelCodesButNotADoNotPrintMeter()
        StartProgram()
        colSpecifiedMeters.Add(NewMeter("DVH", "V", "08", "1", False))
        colSpecifiedMeters.Add(NewMeter("DVE", "T", "S", "PB", False))
        ' The third meter is the do-not-print one; its model starts DVH-M and its serial is SN-M.
        colSpecifiedMeters.Add(NewMeter("DVH", "M", "08", "1", True))
        cDefaults.PrintHeader = "Sizing for the pump house"
        Using frmPrintSizing As New frmPrint
            ' PreviewPrintController draws the pages into images instead of sending them to a
            ' printer, so Print needs no printer. GetPreviewPageInfo afterwards returns the pages
            ' drawn.
            Dim ctlPreview As New System.Drawing.Printing.PreviewPrintController
            ' The print lines are built before Print is called; colPrintLines is the text the
            ' asserts search.
            frmPrintSizing.PrintCustomerData(colSpecifiedMeters)
            frmPrintSizing.docApplication.PrintController = ctlPreview
            frmPrintSizing.docApplication.Print()

            Dim sPrinted As String = String.Join(vbLf, frmPrintSizing.colPrintLines)
            Assert.Contains("DVH-V081SLDH12", sPrinted)
            Assert.Contains("DVE-TSLDH12B", sPrinted)
            Assert.Contains("SN-T", sPrinted)
            ' Neither the model code nor the serial of the do-not-print meter may appear.
            Assert.DoesNotContain("DVH-M", sPrinted)
            Assert.DoesNotContain("SN-M", sPrinted)
            Assert.NotEmpty(ctlPreview.GetPreviewPageInfo())
        End Using
    End Sub

    ''' <summary>
    ''' A printer whose pages are in points, as Mono's printer pages are: each page is a bitmap of 72
    ''' dots an inch, larger than the page, so that what is drawn past the page can be seen.
    ''' </summary>
    Private Class PointPagesController
        Inherits System.Drawing.Printing.PrintController
        ''' <summary>
        ''' One bitmap per page, in the order the pages were printed.
        ''' </summary>
        Public colPages As New List(Of System.Drawing.Bitmap)
        Public Overrides Function OnStartPage(ByVal document As System.Drawing.Printing.PrintDocument, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As System.Drawing.Graphics
            ' PageBounds is in hundredths of an inch, but the bitmap is set to 72 dots an inch. A
            ' page 850 hundredths wide (8.5 in) therefore covers only 612 of the bitmap's 850
            ' dots, about 72%, and ink past the page's edge lands in the rest.
            colPages.Add(New System.Drawing.Bitmap(e.PageBounds.Width, e.PageBounds.Height))
            colPages.Last.SetResolution(72, 72)
            ' Everything drawn for this page goes onto its bitmap.
            Return System.Drawing.Graphics.FromImage(colPages.Last)
        End Function
    End Class

    ''' <summary>
    ''' Every line of a note longer than a page is printed, and nothing past the page. The note's
    ''' lines are rules of underscores: each one drawn is a row of ink wider than any word.
    ''' </summary>
    <Fact>
    Public Sub PagesOfAPrinterInPointsHoldEveryNoteLineAndNothingPastThePage()
        StartProgram()
        For Each sFluid As String In {"V", "T", "M"}
            colSpecifiedMeters.Add(NewMeter("DVH", sFluid, "08", "1", False))
        Next
        ' 70 lines of 40 underscores joined with CRLF, on the third meter (the list counts from
        ' 1). The note is longer than one page, so its lines must run on to further pages.
        colSpecifiedMeters(3).SpecialNotes = String.Join(vbCrLf, Enumerable.Repeat(New String("_"c, 40), 70))
        Using frmPrintSizing As New frmPrint
            Dim ctlPrinter As New PointPagesController
            Dim iOutside, iRules, iRun As Integer
            Dim bRule, bRuleAbove As Boolean
            frmPrintSizing.PrintCustomerData(colSpecifiedMeters)
            frmPrintSizing.docApplication.PrintController = ctlPrinter
            frmPrintSizing.docApplication.Print()
            For Each bmpPage As System.Drawing.Bitmap In ctlPrinter.colPages
                For y As Integer = 0 To bmpPage.Height - 1
                    bRule = False
                    iRun = 0
                    For x As Integer = 0 To bmpPage.Width - 1
                        ' 0.72 of the bitmap's width or height is the page's edge at 72 dots an
                        ' inch. Any pixel with ink past that edge is counted as outside the page.
                        If (x > bmpPage.Width * 0.72 Or y > bmpPage.Height * 0.72) AndAlso bmpPage.GetPixel(x, y).A > 0 Then iOutside += 1
                        ' Counts consecutive inked pixels along the row; a transparent pixel
                        ' starts the count again.
                        iRun = If(bmpPage.GetPixel(x, y).A > 0, iRun + 1, 0)
                        ' A run of 100 dots is wider than any word, so only an underscore rule
                        ' reaches it.
                        If iRun >= 100 Then bRule = True
                    Next
                    ' A rule is several pixel rows tall, so only its top row is counted: a rule
                    ' row whose row above was not a rule.
                    If bRule And Not bRuleAbove Then iRules += 1
                    bRuleAbove = bRule
                Next
            Next
            Assert.Equal(0, iOutside)
            ' 70 means each note line was drawn exactly once, with none lost at the page breaks.
            Assert.Equal(70, iRules)
        End Using
    End Sub

    <Fact>
    Public Sub ANewCustomerGetsTheNextFreeIndexAndIsSaved()
        StartProgram()
        Dim fmApplication As New frmApplication
        For Each sCompany As String In {"Acme Pumps", "Beta Mills"}
            ' The action runs on the next frmCustomer that is shown: it types a company and a
            ' contact, then clicks Save.
            OnNextDialog(Of frmCustomer)(Sub(frm)
                                             frm.txtCompanyName.Text = sCompany
                                             frm.txtContact.Text = "Ann Smith"
                                             frm.btnSave.PerformClick()
                                         End Sub)
            ' The main window's New Customer button.
            Raise(fmApplication.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(fmApplication.ToolBar1.Buttons(8)))
        Next
        fmApplication.Dispose()
        ' After two saves cCustomer holds the second customer. The first one's index is expected
        ' to be one less, since indexes are handed out in turn.
        Dim iFirst As Integer = CInt(cCustomer.CustomerIndex) - 1
        Assert.Equal("Beta Mills", cCustomer.CompanyName)
        ' A frmCustomer built with an index string shows that stored record.
        Using frm As New frmCustomer(iFirst.ToString)
            Assert.Equal("Acme Pumps", frm.txtCompanyName.Text)
            Assert.Equal("Ann Smith", frm.txtContact.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptyCompanyNameIsNotSaved()
        StartProgram()
        Using frm As New frmCustomer("0")
            ' nextCustomer puts the next free index in the box. It is kept so the test can show
            ' later that saving used nothing up.
            frm.nextCustomer()
            Dim sIndex As String = frm.txtCustomerIndex.Text
            frm.Show()
            ' The only dialog expected is the one titled Customer Information, and it is answered
            ' OK.
            Dim colSeen As List(Of String) = AnswerNextDialog("OK")
            frm.btnSave.PerformClick()
            Assert.Equal({"Customer Information"}, colSeen)
            ' Nothing reached cCustomer, so its index stays empty.
            Assert.Equal("", cCustomer.CustomerIndex)
            frm.nextCustomer()
            ' The next free index is unchanged, so no customer row was written.
            Assert.Equal(sIndex, frm.txtCustomerIndex.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AChangedUnitChangesTheNextSizingsUnits()
        StartProgram()
        ' This sized meter is built before the units change, yet the calculations below must still
        ' use the new units.
        Dim cSized As New clsSizedMeters("MODEL_M22")
        OnNextDialog(Of frmChangeUnits)(Sub(frm)
                                            frm.cboFlowUnit.SelectedItem = "m^3/hr"
                                            frm.cboVelocityUnit.SelectedItem = "m/sec"
                                            frm.cboPressureDropUnit.SelectedItem = "bar"
                                            frm.btnOK.PerformClick()
                                        End Sub)
        ' The queued action chooses the three units and clicks OK while ShowDialog shows the form.
        Assert.Equal(DialogResult.OK, New frmChangeUnits().ShowDialog())

        cSized.cMeterM22.MeterSizeName = "4"""
        cSized.cMeterM22.MeterInsideDiameter = 3.826
        ' Each calculation takes its display unit at the time it runs, so all three follow the
        ' units just chosen.
        MinimumFlow(cSized)
        DeltaPressure(cSized)
        VelocityNom(cSized, cApplication.cProcessCondNom)
        Assert.Equal("m^3/hr", cSized.MeterMinimumFlowUnit)
        Assert.Equal("bar", cSized.PressureDropUnits)
        Assert.Equal("m/sec", cSized.NominalVelocityUnit)
    End Sub
End Class
