Imports System.Drawing.Printing

''' <summary>
''' Prints the sizing: on each page the header (cDefaults.PrintHeader), then the customer, the
''' application with its conditions and each specified meter that is not marked do-not-print.
''' </summary>
Public Class frmPrint
    Inherits System.Windows.Forms.Form

    Friend WithEvents docApplication As New System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As New System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As New System.Windows.Forms.PrintPreviewDialog
    ''' <summary>
    ''' The lines below the header, in print order; PrintPage goes on from iNextLine on page iPage.
    ''' </summary>
    Friend colPrintLines As New List(Of String)
    Private iNextLine As Integer
    Private iPage As Integer
    Private rctMargins As RectangleF
    Private fntPrint As New Font("Arial", 10)
    Private fntHeader As New Font("Arial", 12, FontStyle.Bold)

    Public Sub New()
        docApplication.DocumentName = "Sizing"
        PrintDialog1.Document = docApplication
        PrintPreviewDialog1.Document = docApplication
        PrintPreviewDialog1.Size = New Size(800, 700)
    End Sub

    ''' <summary>
    ''' Prepares docApplication with the lines for the customer, the application and the meters of
    ''' colMeters.
    ''' </summary>
    Public Sub PrintCustomerData(ByRef colMeters As Collection)
        colPrintLines.Clear()
        colPrintLines.Add("Customer: " & cCustomer.CompanyName & "   Contact: " & cCustomer.Contact)
        colPrintLines.Add("Application: " & cApplication.ApplicationName & "   Fluid: " & cApplication.ApplicationFluid & " (" & cApplication.ApplicationFluidType & ")")
        With cApplication.cPipeData
            colPrintLines.Add("Pipe: " & .ApplicationPipeType & " " & .ApplicationPipeOD & "   Inside diameter: " & .PipeInsideDiameter & " " & .ApplicationPipeUnits)
        End With
        colPrintLines.Add("Conditions: flow, pressure, temperature, density, viscosity")
        AddCondition("Minimum", cApplication.cProcessCondMin)
        AddCondition("Nominal", cApplication.cProcessCondNom)
        AddCondition("Maximum", cApplication.cProcessCondMax)
        For Each cMeter As clsSpecifiedMeter In colMeters
            ' PrintInfo holds the "do not print" box of the Specify Meter screen.
            If Not cMeter.PrintInfo Then AddMeter(cMeter)
        Next
    End Sub

    Public Sub PrintPreviewCustomerData(ByRef colMeters As Collection)
        PrintCustomerData(colMeters)
    End Sub

    Private Sub AddCondition(ByVal sName As String, ByVal cCondition As clsProcessCondition)
        With cCondition
            colPrintLines.Add("   " & sName & ": " & .FlowRateValue & " " & .FlowRateUnit & "/" & .FlowRateTime & ", " & .PressureValue & " " & .PressureUnit & ", " & _
                .TemperatureValue & " " & .TemperatureUnit & ", " & .DensityValue & " " & .DensityUnit & ", " & .ViscosityValue & " " & .ViscosityUnit)
        End With
    End Sub

    ''' <summary>
    ''' Adds the lines of one meter: model code, size, its sizing (sized again as the Specify Meter
    ''' screen's ResizeMeter does, so in the current display units), warnings, serial number and notes.
    ''' </summary>
    Private Sub AddMeter(ByVal cMeter As clsSpecifiedMeter)
        Dim cSized As New clsSizedMeters(If(cMeter.ParentNumber = InlineModel, "MODEL_M22", "MODEL_M23"))
        Dim cModel As clsModelM22 = If(cSized.cMeterM22, cSized.cMeterM23)
        Dim sFlowFormat As String = cDefaults.VolumeDisplayDigitsFormat

        ' A flow in a unit of the mass table takes the mass format.
        If dsgDataSetUnits.Tables("mass").Select("abbrv = '" & cApplication.cProcessCondMin.FlowRateUnit & "'").Length > 0 Then sFlowFormat = cDefaults.MassDisplayDigitsFormat
        cModel.MeterSizeName = cMeter.MeterSizeName
        cModel.MeterInsideDiameter = cMeter.InsideDiameter
        cModel.MeterInsideDiameterUnit = cMeter.InsidiameterUnit
        SizeMeter(cSized)

        colPrintLines.Add("")
        colPrintLines.Add("Tag: " & cMeter.TagNumber & "   Model code: " & ModelCode(cMeter))
        With cSized
            colPrintLines.Add("Size: " & cMeter.MeterSizeName & "   Usable meter: " & .ApplicationWarning)
            colPrintLines.Add("Meter minimum flow: " & Format(.MeterMinimumFlow, sFlowFormat) & " " & .MeterMinimumFlowUnit & "   " & .MinFlowWarning)
            colPrintLines.Add("Meter maximum flow: " & Format(.MeterMaximumFlow, sFlowFormat) & " " & .MeterMaximumFlowUnit & "   " & .MaxFlowWarning)
            colPrintLines.Add("Pressure drop: " & Format(.PressureDrop, cDefaults.PressureDisplayDigitsFormat) & " " & .PressureDropUnits & "   " & .PressureDropWarning)
            colPrintLines.Add("Minimum Reynolds: " & Format(.MinimumReynolds, cDefaults.UnitlessDisplayDigitsFormat) & "   " & .MinReyWarning)
            colPrintLines.Add("Maximum Reynolds: " & Format(.MaximumReynolds, cDefaults.UnitlessDisplayDigitsFormat) & "   " & .MaxReyWarning)
            colPrintLines.Add("Minimum velocity: " & Format(.MinimumVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .MinimumVelocityUnit & "   " & .MinVelocityWarning)
            colPrintLines.Add("Nominal velocity: " & Format(.NominalVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .NominalVelocityUnit & "   " & .NomVelocityWarning)
            colPrintLines.Add("Maximum velocity: " & Format(.MaximumVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .MaximumVelocityUnit & "   " & .MaxVelocityWarning)
        End With
        colPrintLines.Add("Warnings: " & cMeter.SpecifiedMeterWarnings)
        colPrintLines.Add("Serial number: " & cMeter.SerialNumber)
        ' Each line of the notes is an entry of its own, so that a page can break between them.
        colPrintLines.AddRange(("Notes: " & cMeter.SpecialNotes).Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.None))
    End Sub

    ''' <summary>
    ''' The model code from the stored fields, in the order of frmSpecifyMeter.UpdateModelCode.
    ''' </summary>
    Private Function ModelCode(ByVal cMeter As clsSpecifiedMeter) As String
        With cMeter
            If .ParentNumber = InlineModel Then
                Return .ParentNumber & "-" & .ProcessFluid & .ProbeLength_MeterSize & .ProcessConnection_Flange & _
                    If(Trim(.ConnectionMaterial) = "st.st. 1.4404 / 316 L", "S", "X") & _
                    .ElectronicsMounting & .InputPower & .OutputSignal & .ProcessTemperature & .PressureTransducer
            End If
            ' A two-character process connection code is printed without its first character.
            Return .ParentNumber & "-" & .ProcessFluid & .ProbeLength_MeterSize & .ElectronicsMounting & .InputPower & .OutputSignal & _
                .ProcessTemperature & .PressureTransducer & If(.ProcessConnection_Flange.Length = 2, .ProcessConnection_Flange.Substring(1), .ProcessConnection_Flange)
        End With
    End Function

    Private Sub docApplication_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles docApplication.BeginPrint
        iNextLine = 0
        iPage = 0
    End Sub

    ''' <summary>
    ''' Draws the header and as many lines as fit on the page. With a page range chosen in the print
    ''' dialog, the pages before it are laid out without drawing and printing stops after its last.
    ''' </summary>
    Private Sub docApplication_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles docApplication.PrintPage
        Dim bSkipPage As Boolean
        Dim sngTop, sngHeight As Single
        Dim iFirstLine As Integer
        Dim sngScale As Single = 1

        ' The lines are laid out in points on the printer and in hundredths of an inch (those of MarginBounds)
        ' in the preview: Mono places text in the page's own unit whatever PageUnit says; .NET honours either.
        If Not docApplication.PrintController.IsPreview Then
            e.Graphics.PageUnit = GraphicsUnit.Point
            sngScale = 0.72F
        End If
        rctMargins = New RectangleF(e.MarginBounds.X * sngScale, e.MarginBounds.Y * sngScale, e.MarginBounds.Width * sngScale, e.MarginBounds.Height * sngScale)

        With docApplication.PrinterSettings
            Do
                iPage += 1
                bSkipPage = .PrintRange = PrintRange.SomePages And iPage < .FromPage
                sngTop = rctMargins.Top
                If cDefaults.PrintHeader <> "" Then
                    If Not bSkipPage Then DrawText(e, cDefaults.PrintHeader, fntHeader, sngTop)
                    sngTop += TextHeight(e, cDefaults.PrintHeader, fntHeader) + fntPrint.GetHeight(e.Graphics)
                End If
                iFirstLine = iNextLine
                Do While iNextLine < colPrintLines.Count
                    sngHeight = TextHeight(e, colPrintLines(iNextLine), fntPrint)
                    ' A line taller than the page goes on a page of its own, cut at the bottom.
                    If sngTop + sngHeight > rctMargins.Bottom And iNextLine > iFirstLine Then Exit Do
                    If Not bSkipPage Then DrawText(e, colPrintLines(iNextLine), fntPrint, sngTop)
                    sngTop += sngHeight
                    iNextLine += 1
                Loop
            Loop While bSkipPage And iNextLine < colPrintLines.Count
            e.HasMorePages = iNextLine < colPrintLines.Count And Not (.PrintRange = PrintRange.SomePages And iPage >= .ToPage)
        End With
    End Sub

    ''' <summary>
    ''' The height of sText wrapped to the margins, in whole lines of fntText or as measured if more
    ''' (on Mono's printer pages the lines are drawn farther apart than the font's line height).
    ''' </summary>
    Private Function TextHeight(ByVal e As PrintPageEventArgs, ByVal sText As String, ByVal fntText As Font) As Single
        Dim iCharacters, iLines As Integer
        Dim sngMeasured As Single = e.Graphics.MeasureString(sText, fntText, New SizeF(rctMargins.Width, 100000), StringFormat.GenericDefault, iCharacters, iLines).Height
        Return Math.Max(Math.Max(1, iLines) * fntText.GetHeight(e.Graphics), sngMeasured)
    End Function

    ''' <summary>
    ''' Draws sText wrapped to the margins, from sngTop down.
    ''' </summary>
    Private Sub DrawText(ByVal e As PrintPageEventArgs, ByVal sText As String, ByVal fntText As Font, ByVal sngTop As Single)
        e.Graphics.DrawString(sText, fntText, Brushes.Black, New RectangleF(rctMargins.Left, sngTop, rctMargins.Width, rctMargins.Bottom - sngTop))
    End Sub
End Class
