' Browses a collection of specified meters on the form and keeps the form's editing state in step
' with it. UpdateForm copies one clsSpecifiedMeter into either the M22 or the M23 group of
' controls, and GetComboData turns each stored order code into its display description. Next and
' Delete move a 1-based iMeterIndex over colSpecifiedMeters and reload the form from the meter at
' that position; AddToCollection and SetupSpecifiedMeter set the index when meters are added or
' first shown. Most control handlers only raise the shared bApplicationChangesMade flag and enable
' the store button, toolbar button and menu item together. Print, preview, save and clipboard
' commands reach the same routines from both the menu and the toolbar.
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic

Partial Public Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills every control from cSpecMeter. A ParentNumber of exactly "DVH" fills the M22 group;
    ''' any other value, including an empty one, fills the M23 group. Setting tag, serial or notes
    ''' text can raise their TextChanged handlers, which mark the form as changed. Setting a combo's
    ''' Text does not raise its Click handler.
    ''' </summary>
    Private Sub UpdateForm(ByRef cSpecMeter As clsSpecifiedMeter)
        Dim cSizedMeter As clsSizedMeters
        Dim cSizedMeterM23 As clsSizedMeters

        ' Only the M22 branch sets the parent text box to "DVH"; the M23 branch sets "DVE". So a
        ' meter with any other parent number is shown as "DVE".
        If cSpecMeter.ParentNumber = "DVH" Then
            txtM22ParentModelNumber.Clear()
            txtM22TagNumber.Text = cSpecMeter.TagNumber
            cbDoNotPrintMeter.Checked = cSpecMeter.PrintInfo

            'Set process fluid
            cboM22ProcessFluid.Text = GetComboData(dsDataSetM22Features, "ProcessFluid", cSpecMeter.ProcessFluid)
            ' Mid(...,1,2) passes only the first two characters to the size lookup, so "ABCD"
            ' looks up "AB". The M23 branch instead passes the whole value as a probe length.
            cboM22Size.Text = GetComboData(dsDataSetM22Features, "Size", Mid(cSpecMeter.ProbeLength_MeterSize, 1, 2))
            cboM22Material.Text = GetComboData(dsDataSetM22Features, "Material", cSpecMeter.MeterMaterial)
            cboM22Flange.Text = GetComboData(dsDataSetM22Features, "Flange", cSpecMeter.ProcessConnection_Flange)
            ' A remote code such as "R(12)" selects the entry of its first letter and is shown
            ' whole in the code box, so the meter keeps its cable length.
            If Strings.Left(cSpecMeter.ElectronicsMounting, 1) <> "L" And _
                Strings.Left(cSpecMeter.ElectronicsMounting, 1) <> "2" Then
                ' Any code whose first letter is not "L" or "2" is looked up by that letter alone;
                ' the text box keeps the full code.
                cboM22ElectronicsMounting.Text = GetComboData(dsDataSetM22Features, "ElectronicsMounting", Strings.Left(cSpecMeter.ElectronicsMounting, 1))
                txtM22ElectronicsMountingM22.Text = cSpecMeter.ElectronicsMounting
            Else
                cboM22ElectronicsMounting.Text = GetComboData(dsDataSetM22Features, "ElectronicsMounting", cSpecMeter.ElectronicsMounting)
            End If

            cboM22InputPower.Text = GetComboData(dsDataSetM22Features, "InputPower", cSpecMeter.InputPower)
            cboM22OutputSignal.Text = GetComboData(dsDataSetM22Features, "OutputSignal", cSpecMeter.OutputSignal)
            cboM22ProcessTemperature.Text = GetComboData(dsDataSetM22Features, "ProcessTemperature", cSpecMeter.ProcessTemperature)
            cboM22PressureTransducer.Text = GetComboData(dsDataSetM22Features, "PressureTransducer", cSpecMeter.PressureTransducer)

            'Force reselect meter size in top part of form
            gbModelM22.Visible = True
            gbModelM23.Visible = False
            ' A fresh sizing object carries only the size name, inside diameter and its unit into
            ' ResizeMeter, which redraws the upper part of the form for that model. The reference
            ' is dropped once ResizeMeter returns.
            cSizedMeter = New clsSizedMeters("MODEL_M22")
            cSizedMeter.cMeterM22.MeterSizeName = cSpecMeter.MeterSizeName
            cSizedMeter.cMeterM22.MeterInsideDiameter = cSpecMeter.InsideDiameter
            cSizedMeter.cMeterM22.MeterInsideDiameterUnit = cSpecMeter.InsidiameterUnit

            ResizeMeter(cSizedMeter)
            cSizedMeter = Nothing
            ' The combo needs at least one item here. The M23 branch reads index 1 and so needs at
            ' least two; with fewer, Items.Item throws.
            cboM22ParentModelNumber.Text = cboM22ParentModelNumber.Items.Item(0)
            txtM22ParentModelNumber.Text = "DVH"
        Else
            txtM23ParentModelNumber.Clear()
            txtM23TagNumber.Text = cSpecMeter.TagNumber
            cbDoNotPrintMeter.Checked = cSpecMeter.PrintInfo

            'Set process fluid
            cboM23ProcessFluid.Text = GetComboData(dsDataSetM23Features, "ProcessFluid", cSpecMeter.ProcessFluid)
            cboM23ProbeLength.Text = GetComboData(dsDataSetM23Features, "ProbeLength", cSpecMeter.ProbeLength_MeterSize)

            ' For non-L/2 codes the M23 combo is left as it was; only the text box shows the code.
            ' For "L" or "2" both are set.
            If Strings.Left(cSpecMeter.ElectronicsMounting, 1) <> "L" And _
                           Strings.Left(cSpecMeter.ElectronicsMounting, 1) <> "2" Then
                txtM23ElectronicsMounting.Text = cSpecMeter.ElectronicsMounting
            Else
                cboM23ElectronicsMounting.Text = GetComboData(dsDataSetM23Features, "ElectronicsMounting", cSpecMeter.ElectronicsMounting)
                txtM23ElectronicsMounting.Text = cSpecMeter.ElectronicsMounting
            End If

            cboM23DisplayOption.Text = GetComboData(dsDataSetM23Features, "DisplayOption", cSpecMeter.DisplayOptions)
            cboM23InputPower.Text = GetComboData(dsDataSetM23Features, "InputPower", cSpecMeter.InputPower)
            cboM23OutputSignal.Text = GetComboData(dsDataSetM23Features, "OutputSignal", cSpecMeter.OutputSignal)
            cboM23ProcessTemperature.Text = GetComboData(dsDataSetM23Features, "ProcessTemperature", cSpecMeter.ProcessTemperature)
            cboM23PressureTransducer.Text = GetComboData(dsDataSetM23Features, "PressureTransducer", cSpecMeter.PressureTransducer)
            cboM23ProcessConnection.Text = GetComboData(dsDataSetM23Features, "ProcessConnection", cSpecMeter.ProcessConnection_Flange)

            'Force reselect meter size in top part of form
            gbModelM22.Visible = False
            gbModelM23.Visible = True
            cSizedMeterM23 = New clsSizedMeters("MODEL_M23")
            cSizedMeterM23.cMeterM23.MeterSizeName = cSpecMeter.MeterSizeName
            cSizedMeterM23.cMeterM23.MeterInsideDiameter = cSpecMeter.InsideDiameter
            cSizedMeterM23.cMeterM23.MeterInsideDiameterUnit = cSpecMeter.InsidiameterUnit
            ResizeMeter(cSizedMeterM23)
            cSizedMeterM23 = Nothing
            cboM23ParentModelNumber.Text = cboM23ParentModelNumber.Items.Item(1)
            txtM23ParentModelNumber.Text = "DVE"

        End If

        ' The selected accessories DataSet is taken by reference, so grid edits act on the meter's
        ' own data. Both grids bind to a table named "Accessories".
        dsSelectedAccessories = cSpecMeter.SelectedAccessories
        dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")


        dgAvailableAccessories.DataSource = cSpecMeter.AvailableAccessories.Tables("Accessories")
        dsAvailableAccessories = cSpecMeter.AvailableAccessories
        'get the specified meter warnings
        txtSpecifiedMeterWarnings.Text = cSpecMeter.SpecifiedMeterWarnings
        'get the serial number
        txtSerialNumber.Text = cSpecMeter.SerialNumber
        'get the special notes
        txtSpecialNotes.Text = cSpecMeter.SpecialNotes
        'get the model code
        UpdateModelCode()
    End Sub
    ''' <summary>
    ''' Sorts a view of sTable by ordercode and uses Find on that sort key to get the row index. It
    ''' then returns the row's description. Find returns -1 when the code is absent, and reading row
    ''' -1 throws. A missing table or a null description also throws. Every such failure is caught
    ''' and returns "V".
    ''' </summary>
    Private Function GetComboData(ByRef dsDataSet As DataSet, ByVal sTable As String, ByVal sData As String) As String
        Try
            Dim dvData As New DataView
            Dim j As Integer
            Dim sDescription As String

            ' Find searches only on the Sort columns, so the sort must be set before Find is
            ' called.
            dvData.Table = dsDataSet.Tables(sTable)
            dvData.Sort = "ordercode ASC"
            j = dvData.Find(sData)
            sDescription = dvData.Item(j)("description")
            dvData.Dispose()
            Return sDescription
        Catch
            Return "V"
        End Try

    End Function

    ''' <summary>
    ''' Moves forward one meter. The index is 1-based and is clamped to Count, and Next is disabled
    ''' once the last meter is reached. Example: with 3 meters at index 2, a click sets the index to
    ''' 3, disables Next and shows "3 of 3".
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim i As Integer

        'Reset the index based on whether the previous button or the next button is pressed
        iMeterIndex = iMeterIndex + 1

        i = 1
        If iMeterIndex >= colSpecifiedMeters.Count Then
            btnNext.Enabled = False
            iMeterIndex = colSpecifiedMeters.Count
        End If
        ' The loop variable is the form field cCurrentlySpecifiedMeter. Exiting at position
        ' iMeterIndex therefore leaves that field holding the meter to show.
        For Each cCurrentlySpecifiedMeter In colSpecifiedMeters
            If i = iMeterIndex Then Exit For
            i = i + 1
        Next
        UpdateForm(cCurrentlySpecifiedMeter)
        btnPrevious.Enabled = True
        StatusBar1.Panels(0).Text = iMeterIndex & " of " & colSpecifiedMeters.Count
    End Sub
    ''' <summary>
    ''' Unlike most of the other change handlers, this one also sets bUserClick. Only
    ''' cboM23PressureTransducer_Click does the same.
    ''' </summary>
    Private Sub cboM22Size_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22Size.Click
        bUserClick = True
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True


    End Sub

    ''' <summary>
    ''' Removes the meter at iMeterIndex and closes the form when none remain. Otherwise it pulls
    ''' the index back inside the collection, sets the buttons and reloads the meter now at that
    ''' position.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim i As Integer

        ' An Integer argument removes by position.
        colSpecifiedMeters.Remove(iMeterIndex)
        cCurrentlySpecifiedMeter = Nothing
        If colSpecifiedMeters.Count = 0 Then
            Me.Close()
        Else
            ' Deleting the last meter moves the index back one. Example: deleting meter 3 of 3
            ' leaves Count 2 and index 2.
            If iMeterIndex > colSpecifiedMeters.Count Then
                iMeterIndex = colSpecifiedMeters.Count
            End If
            If colSpecifiedMeters.Count < 2 Then
                btnPrevious.Enabled = False
                btnNext.Enabled = False
            Else
                If iMeterIndex > 1 Then
                    ' Next stays enabled only when more than two meters remain and the index is
                    ' not the last. Example: deleting meter 2 of 4 leaves index 2 of 3, so both
                    ' buttons are on. Deleting 3 of 3 gives index 2 of 2, so only Previous is on.
                    If colSpecifiedMeters.Count > 2 And colSpecifiedMeters.Count <> iMeterIndex Then
                        btnPrevious.Enabled = True
                        btnNext.Enabled = True
                    Else
                        btnPrevious.Enabled = True
                        btnNext.Enabled = False
                    End If
                Else
                    ' At index 1 with two or more meters left, there is nothing before and
                    ' something after.
                    btnPrevious.Enabled = False
                    btnNext.Enabled = True
                End If
            End If
            i = 1
            For Each cCurrentlySpecifiedMeter In colSpecifiedMeters
                If i = iMeterIndex Then Exit For
                i = i + 1
            Next
            UpdateForm(cCurrentlySpecifiedMeter)
            StatusBar1.Panels(0).Text = iMeterIndex & " of " & colSpecifiedMeters.Count
        End If
    End Sub

    ''' <summary>
    ''' The tag number also feeds the model code, so it is recomputed on each keystroke as well as
    ''' flagging the change.
    ''' </summary>
    Private Sub txtM23TagNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtM23TagNumber.TextChanged
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' Each combo Click handler in this run does the same thing: it raises the change flag and
    ''' enables the store controls. Nothing else in this file enables those controls besides
    ''' AddToCollection.
    ''' </summary>
    Private Sub cboM23ParentModelNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM23ParentModelNumber.Click

        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM23ProcessFluid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM23ProcessFluid.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM23ProbeLength_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM23ProbeLength.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM23ElectronicsMounting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM23ElectronicsMounting.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM23DisplayOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM23DisplayOption.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM23InputPower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM23InputPower.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM23OutputSignal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM23OutputSignal.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM23ProcessTemperature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM23ProcessTemperature.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM23PressureTransducer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM23PressureTransducer.Click
        bUserClick = True
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub


    Private Sub cboM23ProcessConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM23ProcessConnection.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    ''' <summary>
    ''' Same as the M23 tag handler: it flags the change and rebuilds the model code.
    ''' </summary>
    Private Sub txtM22TagNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtM22TagNumber.TextChanged
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
        UpdateModelCode()
    End Sub

    Private Sub cboM22ParentModelNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22ParentModelNumber.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM22ProcessFluid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22ProcessFluid.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM22Material_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22Material.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM22Flange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22Flange.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM22ElectronicsMounting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22ElectronicsMounting.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM22DisplayOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22DisplayOption.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM22InputPower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22InputPower.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM22OutputSignal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22OutputSignal.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM22ProcessTemperature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22ProcessTemperature.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub cboM22PressureTransducer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboM22PressureTransducer.Click
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub
    ''' <summary>
    ''' Only recomputes the model code; toggling this box does not mark the form as changed.
    ''' </summary>
    Private Sub cbDoNotPrintMeter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDoNotPrintMeter.Click
        UpdateModelCode()
    End Sub

    Private Sub txtSerialNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSerialNumber.TextChanged
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub txtSpecialNotes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpecialNotes.TextChanged
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    Private Sub btnPrintSizing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintSizing.Click
        PrintSizingData()
    End Sub
    ''' <summary>
    ''' Builds the printout from the whole collection, not just the meter on screen. It prints only
    ''' when the dialog returns OK. Unlike mnuPrint_Click it has no Try, so a print failure
    ''' propagates to the caller.
    ''' </summary>
    Private Sub PrintSizingData()

        Dim frmPrintSizingData As New frmPrint
        Dim objResult As DialogResult

        frmPrintSizingData.PrintCustomerData(colSpecifiedMeters)

        objResult = frmPrintSizingData.PrintDialog1.ShowDialog()
        If objResult = Windows.Forms.DialogResult.OK Then
            frmPrintSizingData.docApplication.Print()
        End If
        frmPrintSizingData.Close()
        frmPrintSizingData.Dispose()

    End Sub

    Private Sub mnuPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPreview.Click
        PrintPreviewData()
    End Sub
    ''' <summary>
    ''' Any failure while building or showing the preview is reported with a message box. The print
    ''' form is disposed either way.
    ''' </summary>
    Private Sub PrintPreviewData()
        Dim frmPrintPreviewSizingData As New frmPrint

        Try
            frmPrintPreviewSizingData.PrintPreviewCustomerData(colSpecifiedMeters)
            frmPrintPreviewSizingData.PrintPreviewDialog1.ShowDialog()
        Catch
            MsgBox("Print Error.", MsgBoxStyle.Critical, "Error Printing")
        End Try
        frmPrintPreviewSizingData.Dispose()
    End Sub
    ''' <summary>
    ''' Like PrintSizingData, but the dialog also offers print-to-file and a page range, and errors
    ''' are caught and reported.
    ''' </summary>
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        Dim frmPrintSizingData As New frmPrint
        Dim objResult As DialogResult

        Try
            frmPrintSizingData.PrintCustomerData(colSpecifiedMeters)
            frmPrintSizingData.PrintDialog1.AllowPrintToFile = True
            frmPrintSizingData.PrintDialog1.AllowSomePages = True
            objResult = frmPrintSizingData.PrintDialog1.ShowDialog()
            If objResult = Windows.Forms.DialogResult.OK Then
                frmPrintSizingData.docApplication.Print()
            End If
        Catch
            MsgBox("Print Error.", MsgBoxStyle.Critical, "Error Printing")
        End Try
        frmPrintSizingData.Close()
        frmPrintSizingData.Dispose()
    End Sub

    ''' <summary>
    ''' Appends the current meter and makes it the current one (iMeterIndex, its 1-based position).
    ''' </summary>
    Public Sub AddToCollection()

        ' The index is taken before Add, so it equals the new meter's 1-based position. Example:
        ' with 2 meters it becomes 3.
        iMeterIndex = colSpecifiedMeters.Count + 1
        colSpecifiedMeters.Add(cCurrentlySpecifiedMeter)

        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons.Item(6).Enabled = True
        mnuStoreToDatabase.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows cMeter as meter 1 without adding it to the collection. The change flag and store
    ''' controls are reset after UpdateForm. This order matters because UpdateForm's text
    ''' assignments can fire TextChanged handlers that set them.
    ''' </summary>
    Public Sub SetupSpecifiedMeter(ByRef cMeter As clsSpecifiedMeter)
        cCurrentlySpecifiedMeter = cMeter
        iMeterIndex = 1
        UpdateForm(cCurrentlySpecifiedMeter)
        bApplicationChangesMade = False
        btnDatabaseStore.Enabled = False
        ToolBar1.Buttons.Item(6).Enabled = False
        mnuStoreToDatabase.Enabled = False
    End Sub
    ''' <summary>
    ''' Rebuilds cMeter's available accessories: it loads the full list for its parent number and
    ''' removes every entry whose ordercode matches a selected one.
    ''' </summary>
    Public Sub RemoveAvailableAccessories(ByRef cMeter As clsSpecifiedMeter)
        Dim i As Integer
        Dim j As Integer
        Dim dsSelected As DataSet
        Dim dsAvailable As DataSet

        dsSelected = cMeter.SelectedAccessories
        ' The extra parentheses pass the property value as an expression, so nothing is written
        ' back to ParentNumber even if the parameter is ByRef.
        LoadMeterAccessories((cMeter.ParentNumber))
        ' Working on a copy leaves the form's loaded dsAvailableAccessories untouched while rows
        ' are deleted.
        dsAvailable = dsAvailableAccessories.Copy

        With dsAvailable
            For j = 0 To dsSelected.Tables(0).Rows.Count - 1
                For i = 0 To dsAvailable.Tables(0).Rows.Count - 1
                    ' CStr on both sides compares the codes as strings. A DBNull ordercode would
                    ' make CStr throw.
                    If CStr(dsSelected.Tables(0).Rows(j).Item("ordercode")) = CStr(dsAvailable.Tables(0).Rows(i).Item("ordercode")) Then
                        dsAvailable.Tables(0).Rows(i).Delete()
                        ' AcceptChanges removes the deleted row at once, shifting later rows up.
                        ' The For bound was fixed when the inner loop started, so Exit For is
                        ' needed before the index runs past the shrunken table. It also means only
                        ' the first match per selected code is removed.
                        dsAvailable.AcceptChanges()
                        Exit For
                    End If
                Next
            Next
            ' A further copy is stored on the meter, so the meter does not share rows with the
            ' working set.
            cMeter.AvailableAccessories = dsAvailable.Copy
            dsSelected.Dispose()
            dsAvailableAccessories.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Dispatches on the button's Tag string; a tag not listed does nothing. Cut, Copy and Paste
    ''' pass the tag itself as the command name.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim sButtonName As String = CStr(e.Button.Tag)
        Select Case sButtonName
            Case "Print"
                PrintSizingData()
            Case "PrintPreview"
                PrintPreviewData()
            Case "DatabaseStore"
                StoreToDatabase()
            Case "SaveFile"
                ' The toolbar's event args are passed along; the menu handler does not read them.
                mnuSaveToFile_Click(sender, e)
            Case "SizingHelp"
                MessageBox.Show("Help files are not currently available.")
            Case "Cut", "Copy", "Paste"
                EditNotes(sButtonName)
        End Select
    End Sub

    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        EditNotes("Cut")
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        EditNotes("Copy")
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        EditNotes("Paste")
    End Sub

    ''' <summary>
    ''' Under Mono a click on the toolbar takes the focus, so the notes box that loses it to the
    ''' toolbar (which disables cut, copy and paste before the click arrives) gets it back.
    ''' </summary>
    Private txtNotesBoxLeftForToolBar As TextBox

    ''' <summary>
    ''' The box is recorded only when focus has moved to the toolbar, not when it goes anywhere
    ''' else.
    ''' </summary>
    Private Sub NotesBox_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSerialNumber.LostFocus, txtSpecialNotes.LostFocus
        If ActiveControl Is ToolBar1 Then txtNotesBoxLeftForToolBar = CType(sender, TextBox)
    End Sub

    Private Sub ToolBar1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar1.GotFocus
        ' The field is cleared after use, so a later toolbar focus from another control moves
        ' nothing.
        If txtNotesBoxLeftForToolBar IsNot Nothing Then txtNotesBoxLeftForToolBar.Focus()
        txtNotesBoxLeftForToolBar = Nothing
    End Sub

    ''' <summary>
    ''' Cuts, copies or pastes in the serial number or special notes box, whichever has the focus;
    ''' the menu items and toolbar buttons are enabled only while one of them has it.
    ''' </summary>
    Private Sub EditNotes(ByVal sCommand As String)
        ' Defaults to the special notes box. The serial box is used only when it holds the focus,
        ' so with neither focused the command acts on the notes.
        Dim txtNotesBox As TextBox = txtSpecialNotes
        If txtSerialNumber.Focused Then txtNotesBox = txtSerialNumber
        Select Case sCommand
            Case "Cut"
                txtNotesBox.Cut()
            Case "Copy"
                txtNotesBox.Copy()
            Case "Paste"
                txtNotesBox.Paste()
        End Select
    End Sub

    Private Sub cbDoNotPrintMeter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuSaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveToFile.Click
        ' Only files with the .vta extension are offered. StoreApplicationData runs only when the
        ' user confirms a path.
        SaveFileDialog1.Filter = "Sizing Files (*.vta)|*.vta"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            StoreApplicationData(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub mnuPrintHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintHeader.Click
        Dim frmPrintPreferences As New frmPrintPreferences
        frmPrintPreferences.ShowDialog()
        frmPrintPreferences.Dispose()
    End Sub

    Private Sub mnuSizingHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSizingHelp.Click
        MessageBox.Show("Help files are not currently available.")
    End Sub

    Private Sub txtSpecialNotes_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpecialNotes.GotFocus
        ' Enables toolbar buttons 11 to 13 together with the Cut, Copy and Paste menu items. The
        ' serial number handler below does the same, and nothing in this file disables them again.
        ToolBar1.Buttons.Item(11).Enabled = True
        ToolBar1.Buttons.Item(12).Enabled = True
        ToolBar1.Buttons.Item(13).Enabled = True
        mnuCut.Enabled = True
        mnuCopy.Enabled = True
        mnuPaste.Enabled = True
    End Sub

    Private Sub txtSerialNumber_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSerialNumber.GotFocus
        ToolBar1.Buttons.Item(11).Enabled = True
        ToolBar1.Buttons.Item(12).Enabled = True
        ToolBar1.Buttons.Item(13).Enabled = True
        mnuCut.Enabled = True
        mnuCopy.Enabled = True
        mnuPaste.Enabled = True
    End Sub

    Private Sub txtM23ElectronicsMounting_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtM23ElectronicsMounting.Enter

    End Sub

    ''' <summary>
    ''' Checks a cable length typed as a number. An empty box is left as it is and skips the
    ''' refresh. A value above 17.0 is reset to 17.0 using cDefaults.LengthDisplayDigitsFormat,
    ''' stored on the current meter, marked as a change, and focus moves to the display option box.
    ''' Example: "20" becomes 17.0 and is stored.
    ''' </summary>
    Private Sub txtM23ElectronicsMounting_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtM23ElectronicsMounting.LostFocus
        Dim dblCableLength As Double

        If txtM23ElectronicsMounting.Text.Length = 0 Then
            txtM23ElectronicsMounting.Text = ""
        Else
            Try
                ' CDbl follows the current culture, which is why the KeyPress filter admits both
                ' comma and period.
                dblCableLength = CDbl(txtM23ElectronicsMounting.Text)
                If dblCableLength > 17.0# Then
                    txtM23ElectronicsMounting.Text = Format(17.0#, cDefaults.LengthDisplayDigitsFormat)
                    MsgBox("The remote cable length cannot be above 17.0 meters." & Chr(Keys.Return) _
                           & "The value has been placed at the maximum of 17.0 meters.", _
                    MsgBoxStyle.Critical, "Cable Length Error")
                End If
                cCurrentlySpecifiedMeter.ElectronicsMounting = txtM23ElectronicsMounting.Text
                bApplicationChangesMade = True
                btnDatabaseStore.Enabled = True
                ToolBar1.Buttons.Item(6).Enabled = True
                mnuStoreToDatabase.Enabled = True
                txtM23DisplayOption.Focus()
            Catch
                ' Text that is not a number but starts with "R" or "3" passes without a message,
                ' though it is not stored on the meter. Any other non-number is cleared.
                If Strings.Left(txtM23ElectronicsMounting.Text, 1) = "R" Or _
                           Strings.Left(txtM23ElectronicsMounting.Text, 1) = "3" Then
                Else
                    MsgBox("Value entered was not in the correct format." & Chr(Keys.Return) _
                           & "Check the format.", _
                          MsgBoxStyle.Critical, "Cable Length Value Error")
                    txtM23ElectronicsMounting.Text = ""
                End If
            End Try
            'Update the rest of the dropdowns based on what is entered
            UpdateForm(cCurrentlySpecifiedMeter)
        End If
    End Sub

    ''' <summary>
    ''' Drops every typed key except digits, comma, period and backspace. Text set by code is not
    ''' filtered.
    ''' </summary>
    Private Sub txtM23ElectronicsMounting_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtM23ElectronicsMounting.KeyPress
        If Not Char.IsDigit(e.KeyChar) And e.KeyChar.ToString <> "," And _
        e.KeyChar.ToString <> "." And e.KeyChar.ToString <> vbBack Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Entering the box clears any text that is not exactly "L" or "2", including a length already
    ''' typed, and then asks for a cable length in meters.
    ''' </summary>
    Private Sub txtM22ElectronicsMountingM22_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtM22ElectronicsMountingM22.Enter
        If txtM22ElectronicsMountingM22.Text <> "L" And txtM22ElectronicsMountingM22.Text <> "2" Then
            txtM22ElectronicsMountingM22.Clear()
            MsgBox("Enter the remote cable length in meters.", MsgBoxStyle.Information, _
                    "Remote Cable Length")
            txtM22ElectronicsMountingM22.Clear()
        End If
    End Sub


End Class
