' Loads meter feature and accessory lists from OleDb tables into datasets, fills the M22 and M23
' combo boxes from them, and picks default or stored selections. The Get…Information methods load
' each feature number into its own named table, and the Update…ComboBoxes methods list those
' tables' descriptions sorted by code. The Update…TextBoxes, SetupMeterSize and SetupMeterFlange
' methods then select entries by index, so the combos must be filled first.
' SetupAccessoriesDataset caches two accessory datasets, and SetupMeterAccessories or
' LoadMeterAccessories copies one of them depending on the meter type.
Imports System.Data.OleDb


Partial Public Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs two queries on the same Accessories table. The insertion set takes item numbers 4 and 7
    ''' ordered by Index, and the meter set takes only 7 with no ORDER BY. Both accessory-selection
    ''' methods below call Copy on these datasets, so this must run first or they fail with a
    ''' NullReferenceException.
    ''' </summary>
    Private Sub SetupAccessoriesDataset()
        dsMeterAccessories = New DataSet
        dsInsertionAccessories = New DataSet
        GetSpecifiedTableData(OleDbConMeterAccessories, OleDbDaMeterAccessories, "Accessories", "WHERE (ItemNumber = 4 Or ItemNumber = 7) ORDER BY Index ASC", "Accessories", dsInsertionAccessories)
        GetSpecifiedTableData(OleDbConMeterAccessories, OleDbDaMeterAccessories, "Accessories", "WHERE (ItemNumber = 7 )", "Accessories", dsMeterAccessories)
    End Sub

    ''' <summary>
    ''' Only "MODEL_M22" gets the meter set, and any other string gets the insertion set.
    ''' DataSet.Copy copies data as well as structure, so grid edits never touch the cached sets.
    ''' The meter object receives its own second copy, so edits made in the grid after this call do
    ''' not reach it.
    ''' </summary>
    Public Sub SetupMeterAccessories(ByVal MeterType As String)
        If MeterType = "MODEL_M22" Then
            dsAvailableAccessories = dsMeterAccessories.Copy()
        Else
            dsAvailableAccessories = dsInsertionAccessories.Copy()
        End If
        dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables(0)
        cCurrentlySpecifiedMeter.AvailableAccessories = dsAvailableAccessories.Copy
    End Sub

    ''' <summary>
    ''' Unlike SetupMeterAccessories, this also sends "DVH" to the meter set, and it only refreshes
    ''' dsAvailableAccessories without rebinding the grid or updating the meter object.
    ''' </summary>
    Public Sub LoadMeterAccessories(ByVal MeterType As String)
        If MeterType = "MODEL_M22" Or MeterType = "DVH" Then
            dsAvailableAccessories = dsMeterAccessories.Copy()
        Else
            dsAvailableAccessories = dsInsertionAccessories.Copy()
        End If
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim AboutForm As New frmAbout
        AboutForm.ShowDialog()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The parent combo gets two fixed entries, with In-line at index 0 and Insertion at index 1.
    ''' Each feature number is loaded into a table named by the fifth argument, and those names are
    ''' the keys that UpdateM23ComboBoxes and the other combo helpers look up. Unlike M22, this
    ''' loads probe length (5) and process connection (11) and omits numbers 2 to 4.
    ''' </summary>
    Public Sub GetModelM23Information()
        cboM23ParentModelNumber.Items.Clear()
        cboM23ParentModelNumber.Items.Add("In-line Multi-Parameter Vortex Flow Meter")
        cboM23ParentModelNumber.Items.Add("Insertion Multi-Parameter Vortex Flow Meter")

        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 0", "ParentNumber", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 1", "ProcessFluid", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 5", "ProbeLength", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 6", "ElectronicsMounting", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 12", "DisplayOption", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 7", "InputPower", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 8", "OutputSignal", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 9", "ProcessTemperature", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 10", "PressureTransducer", dsDataSetM23Features) 'pressure transducer
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 11", "ProcessConnection", dsDataSetM23Features)
    End Sub

    ''' <summary>
    ''' Six of the loaded tables are listed here. ParentNumber, OutputSignal, PressureTransducer and
    ''' ProcessConnection are loaded but not bound by this method.
    ''' </summary>
    Public Sub UpdateM23ComboBoxes()
        UpdateComboBox(dsDataSetM23Features, cboM23ProcessFluid, "ProcessFluid")
        UpdateComboBox(dsDataSetM23Features, cboM23ProbeLength, "ProbeLength")
        UpdateComboBox(dsDataSetM23Features, cboM23ElectronicsMounting, "ElectronicsMounting")
        UpdateComboBox(dsDataSetM23Features, cboM23DisplayOption, "DisplayOption")
        UpdateComboBox(dsDataSetM23Features, cboM23InputPower, "InputPower")
        UpdateComboBox(dsDataSetM23Features, cboM23ProcessTemperature, "ProcessTemperature")
    End Sub

    ''' <summary>
    ''' Requires UpdateM23ComboBoxes to have run, because Items(0) on an empty combo throws
    ''' ArgumentOutOfRangeException. The parent defaults to index 1, Insertion. The mounting code
    ''' box is set to "L" whatever text item 0 holds.
    ''' </summary>
    Public Sub UpdateM23TextBoxes()
        cboM23ParentModelNumber.Text = cboM23ParentModelNumber.Items(1)
        cboM23ProcessFluid.Text = cboM23ProcessFluid.Items(0)
        cboM23ProbeLength.Text = cboM23ProbeLength.Items(0)
        cboM23ElectronicsMounting.Text = cboM23ElectronicsMounting.Items(0)
        txtM23ElectronicsMounting.Text = "L"
        cboM23InputPower.Text = cboM23InputPower.Items(0)
        cboM23ProcessTemperature.Text = cboM23ProcessTemperature.Items(0)
    End Sub

    ''' <summary>
    ''' Loads flange (2), material (3) and size (4), which M23 lacks, and has no probe length or
    ''' process connection.
    ''' </summary>
    Public Sub GetModelM22Information()
        cboM22ParentModelNumber.Items.Clear()
        cboM22ParentModelNumber.Items.Add("In-line Multi-Parameter Vortex Flow Meter")
        cboM22ParentModelNumber.Items.Add("Insertion Multi-Parameter Vortex Flow Meter")

        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 0", "ParentNumber", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 1", "ProcessFluid", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 2", "Flange", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 3", "Material", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 4", "Size", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 6", "ElectronicsMounting", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 12", "DisplayOption", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 7", "InputPower", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 8", "OutputSignal", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 9", "ProcessTemperature", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 10", "PressureTransducer", dsDataSetM22Features)
    End Sub

    ''' <summary>
    ''' Each combo's item order follows the table's code sort, and that order is the index order
    ''' SetupMeterSize and SetupMeterFlange depend on.
    ''' </summary>
    Public Sub UpdateM22ComboBoxes()
        UpdateComboBox(dsDataSetM22Features, cboM22ProcessFluid, "ProcessFluid")
        UpdateComboBox(dsDataSetM22Features, cboM22Flange, "Flange")
        UpdateComboBox(dsDataSetM22Features, cboM22Size, "Size")
        UpdateComboBox(dsDataSetM22Features, cboM22Material, "Material")
        UpdateComboBox(dsDataSetM22Features, cboM22ElectronicsMounting, "ElectronicsMounting")
        UpdateComboBox(dsDataSetM22Features, cboM22DisplayOption, "DisplayOption")
        UpdateComboBox(dsDataSetM22Features, cboM22InputPower, "InputPower")
        UpdateComboBox(dsDataSetM22Features, cboM22ProcessTemperature, "ProcessTemperature")
    End Sub

    ''' <summary>
    ''' Same precondition as UpdateM23TextBoxes, but the parent defaults to index 0, In-line, and
    ''' the display option is set as well.
    ''' </summary>
    Public Sub UpdateM22TextBoxes()
        cboM22ParentModelNumber.Text = cboM22ParentModelNumber.Items(0)
        cboM22ProcessFluid.Text = cboM22ProcessFluid.Items(0)
        cboM22Flange.Text = cboM22Flange.Items(0)
        cboM22Size.Text = cboM22Size.Items(0)
        cboM22Material.Text = cboM22Material.Items(0)
        cboM22ElectronicsMounting.Text = cboM22ElectronicsMounting.Items(0)
        cboM22DisplayOption.Text = cboM22DisplayOption.Items(0)
        cboM22InputPower.Text = cboM22InputPower.Items(0)
        cboM22ProcessTemperature.Text = cboM22ProcessTemperature.Items(0)
    End Sub

    ''' <summary>
    ''' Maps a size label to a fixed position in cboM22Size. This assumes the Size table, sorted by
    ''' code, yields these 15 entries in this order, with the wafer sizes at 9 to 14. For example,
    ''' "Wafer 2"" / DN 50 / JIS 50" selects Items(12). A doubled quote is a literal inch mark. An
    ''' unmatched label leaves the current selection unchanged.
    ''' </summary>
    Public Sub SetupMeterSize(ByVal sMeterSelected As String)
        Select Case sMeterSelected
            Case "½"" / DN 15 / JIS 15"
                cboM22Size.Text = cboM22Size.Items(0)
            Case "¾"" / DN 20 / JIS 20"
                cboM22Size.Text = cboM22Size.Items(1)
            Case "1"" / DN 25 / JIS 25"
                cboM22Size.Text = cboM22Size.Items(2)
            Case "1,5"" / DN 40 / JIS 40"
                cboM22Size.Text = cboM22Size.Items(3)
            Case "2"" / DN 50 / JIS 50"
                cboM22Size.Text = cboM22Size.Items(4)
            Case "3"" / DN 80 / JIS 80"
                cboM22Size.Text = cboM22Size.Items(5)
            Case "4"" / DN 100 / JIS 100"
                cboM22Size.Text = cboM22Size.Items(6)
            Case "6"" / DN 150 / JIS 150"
                cboM22Size.Text = cboM22Size.Items(7)
            Case "8"" / DN 200 / JIS 200"
                cboM22Size.Text = cboM22Size.Items(8)

            Case "Wafer ¾"" / DN 20 / JIS 20"
                cboM22Size.Text = cboM22Size.Items(9)
            Case "Wafer 1"" / DN 25 / JIS 25"
                cboM22Size.Text = cboM22Size.Items(10)
            Case "Wafer 1,5"" / DN 40 / JIS 40"
                cboM22Size.Text = cboM22Size.Items(11)
            Case "Wafer 2"" / DN 50 / JIS 50"
                cboM22Size.Text = cboM22Size.Items(12)
            Case "Wafer 3"" / DN 80 / JIS 80"
                cboM22Size.Text = cboM22Size.Items(13)
            Case "Wafer 4"" / DN 100 / JIS 100"
                cboM22Size.Text = cboM22Size.Items(14)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Reads the stored flange from the meter object, so cCurrentlySpecifiedMeter must be set
    ''' first. Each index accepts either of two strings, such as "J16" or "K", which both select
    ''' Items(7). "0" and "150"/"1" all land on index 0. Any other value leaves the selection
    ''' unchanged.
    ''' </summary>
    Public Sub SetupMeterFlange()
        Dim sFlangeCode As String

        sFlangeCode = cCurrentlySpecifiedMeter.ProcessConnection_Flange

        Select Case sFlangeCode
            Case "0"
                cboM22Flange.Text = cboM22Flange.Items(0)
            Case "150", "1"
                cboM22Flange.Text = cboM22Flange.Items(0)
            Case "300", "2"
                cboM22Flange.Text = cboM22Flange.Items(1)
            Case "600", "3"
                cboM22Flange.Text = cboM22Flange.Items(2)
            Case "40", "5"
                cboM22Flange.Text = cboM22Flange.Items(3)
            Case "64", "6"
                cboM22Flange.Text = cboM22Flange.Items(4)
            Case "100", "7"
                cboM22Flange.Text = cboM22Flange.Items(5)
            Case "J10", "J"
                cboM22Flange.Text = cboM22Flange.Items(6)
            Case "J16", "K"
                cboM22Flange.Text = cboM22Flange.Items(7)
            Case "J20", "L"
                cboM22Flange.Text = cboM22Flange.Items(8)
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Sorting the view by code makes the combo order independent of the row order in the table.
    ''' The loop runs to the table's row count, which matches the view because the view has no row
    ''' filter. A DBNull description would make CStr throw.
    ''' </summary>
    Private Sub UpdateComboBox(ByRef dsDataSet As DataSet, ByRef cboBox As ComboBox, ByVal sTableName As String)
        Dim dvTempView As New DataView
        Dim I As Integer
        Dim iCount As Integer

        iCount = dsDataSet.Tables(sTableName).Rows.Count
        dvTempView.Table = dsDataSet.Tables(sTableName)
        dvTempView.Sort = "code ASC"
        cboBox.Items.Clear()

        For I = 0 To iCount - 1
            cboBox.Items.Add(CStr(dvTempView.Item(I)("description")))
        Next

        dvTempView.Dispose()
    End Sub

    ''' <summary>
    ''' The view is sorted by OrderCode, so Find("2") searches that column and returns a view index,
    ''' or -1, which would make Item(I) throw. With power "L" and fluid "V", only the "2" row is
    ''' offered. For other fluids, all rows are listed in view order, so the found index is also the
    ''' matching combo index.
    ''' </summary>
    Private Sub UpdateOutputSignalCombo(ByRef dsDataSet As DataSet, ByRef cboBox As ComboBox, ByVal txtBox As TextBox, ByVal sTableName As String, ByVal FluidType As String, ByVal Power As String)
        Dim dvTempView As New DataView
        Dim I As Integer
        Dim iCount As Integer

        iCount = dsDataSet.Tables(sTableName).Rows.Count
        dvTempView.Table = dsDataSet.Tables(sTableName)
        dvTempView.Sort = "OrderCode ASC"
        cboBox.Items.Clear()

        If Power = "L" Then
            If FluidType = "V" Then
                I = dvTempView.Find("2")
                cboBox.Items.Add(CStr(dvTempView.Item(I)("description")))
                cboBox.Text = cboBox.Items(0)
                txtBox.Text = dvTempView.Item(I)("OrderCode")
            Else
                For I = 0 To iCount - 1
                    cboBox.Items.Add(CStr(dvTempView.Item(I)("description")))
                Next
                I = dvTempView.Find("2")
                cboBox.Text = cboBox.Items(I)
                txtBox.Text = dvTempView.Item(I)("OrderCode")
            End If
        Else
            ' For other power values, fluid "V" gets two fixed descriptions, and every other fluid
            ' gets all rows. The second-to-last item is then selected, and its order code is read
            ' from the view row at the same position. For example, five rows select index 3, and
            ' the two fixed "V" entries select index 0, which is the first sorted row. At least
            ' two items are needed, or index -1 throws.
            If FluidType = "V" Then
                cboBox.Items.Add("One analog output (4-20 mA), one pulse, HART")
                cboBox.Items.Add("One analog output (4-20 mA), one pulse, MODBUS")
            Else
                For I = 0 To iCount - 1
                    cboBox.Items.Add(CStr(dvTempView.Item(I)("description")))
                Next
            End If
            txtBox.Text = dvTempView.Item(cboBox.Items.Count - 2)("OrderCode")
            cboBox.Text = cboBox.Items(cboBox.Items.Count - 2)
        End If
        dvTempView.Dispose()
    End Sub

    ''' <summary>
    ''' The fluid test reads txtM23ProcessFluid whatever dataset is passed, so this helper is tied
    ''' to the M23 form fields. Fluid codes V, T, E and VTEP get only the lowest-code row, and any
    ''' other code lists them all.
    ''' </summary>
    Private Sub UpdatePressureTransducerCombo(ByRef dsDataSet As DataSet, ByRef cboBox As ComboBox, ByVal sTableName As String)
        Dim dvTempView As New DataView
        Dim I As Integer
        Dim iCount As Integer

        iCount = dsDataSet.Tables(sTableName).Rows.Count
        dvTempView.Table = dsDataSet.Tables(sTableName)
        dvTempView.Sort = "code ASC"
        cboBox.Items.Clear()


        If txtM23ProcessFluid.Text = "V" Or txtM23ProcessFluid.Text = "T" Or txtM23ProcessFluid.Text = "E" Or txtM23ProcessFluid.Text = "VTEP" Then
            cboBox.Items.Add(CStr(dvTempView.Item(0)("description")))
        Else
            For I = 0 To iCount - 1
                cboBox.Items.Add(CStr(dvTempView.Item(I)("description")))
            Next
        End If


        ' The first item is always selected, so an empty table makes both Item(0) and Items(0)
        ' throw.
        cboBox.Text = cboBox.Items(0)
        dvTempView.Dispose()
    End Sub

End Class
