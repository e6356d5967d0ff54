Partial Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblModelCode As System.Windows.Forms.Label
    Friend WithEvents txtM23ProcessConnection As System.Windows.Forms.TextBox
    Friend WithEvents cboM23ProcessConnection As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23ProcessConnection As System.Windows.Forms.Label
    Friend WithEvents txtM23PressureTransducer As System.Windows.Forms.TextBox
    Friend WithEvents cboM23PressureTransducer As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23PressureTransducer As System.Windows.Forms.Label
    Friend WithEvents txtM23ProcessTemperature As System.Windows.Forms.TextBox
    Friend WithEvents cboM23ProcessTemperature As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23ProcessTemperature As System.Windows.Forms.Label
    Friend WithEvents txtM23OutputSignal As System.Windows.Forms.TextBox
    Friend WithEvents cboM23OutputSignal As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23OutputSignal As System.Windows.Forms.Label
    Friend WithEvents txtM23InputPower As System.Windows.Forms.TextBox
    Friend WithEvents cboM23InputPower As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23InputPower As System.Windows.Forms.Label
    Friend WithEvents txtM23ElectronicsMounting As System.Windows.Forms.TextBox
    Friend WithEvents cboM23ElectronicsMounting As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23ElectronicsMounting As System.Windows.Forms.Label
    Friend WithEvents txtM23ProbeLength As System.Windows.Forms.TextBox
    Friend WithEvents cboM23ProbeLength As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23ProbeLength As System.Windows.Forms.Label
    Friend WithEvents txtM23ProcessFluid As System.Windows.Forms.TextBox
    Friend WithEvents cboM23ProcessFluid As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23ProcessFluid As System.Windows.Forms.Label
    Friend WithEvents txtM23ParentModelNumber As System.Windows.Forms.TextBox
    Friend WithEvents cboM23ParentModelNumber As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23ParentModelNumber As System.Windows.Forms.Label
    Friend WithEvents lblM23TagNumber As System.Windows.Forms.Label
    Friend WithEvents txtM23TagNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtM23DisplayOption As System.Windows.Forms.TextBox
    Friend WithEvents lblM23DisplayOption As System.Windows.Forms.Label
    Friend WithEvents cboM23DisplayOption As System.Windows.Forms.ComboBox
    Friend WithEvents cboM22DisplayOption As System.Windows.Forms.ComboBox
    Friend WithEvents txtM22DisplayOption As System.Windows.Forms.TextBox
    Friend WithEvents lblM22DisplayOption As System.Windows.Forms.Label
    Friend WithEvents txtM22PressureTransducer As System.Windows.Forms.TextBox
    Friend WithEvents cboM22PressureTransducer As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22PressureTransducer As System.Windows.Forms.Label
    Friend WithEvents txtM22ProcessTemperature As System.Windows.Forms.TextBox
    Friend WithEvents cboM22ProcessTemperature As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22ProcessTemperature As System.Windows.Forms.Label
    Friend WithEvents txtM22OutputSignal As System.Windows.Forms.TextBox
    Friend WithEvents cboM22OutputSignal As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22OutputSignal As System.Windows.Forms.Label
    Friend WithEvents txtM22InputPower As System.Windows.Forms.TextBox
    Friend WithEvents cboM22InputPower As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22InputPower As System.Windows.Forms.Label
    Friend WithEvents txtM22ElectronicsMountingM22 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Builds the screen for the main window fmApplication, which it reads and updates later (units,
    ''' loading from the database). The caller then sets up the meter through the public members.
    ''' </summary>
    Public Sub New(ByVal fmApplication As frmApplication)
        MyBase.New()
        fmApplicationForm = fmApplication
        InitializeComponent()
        SetupAccessoriesDataset()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuSaveToFile = New System.Windows.Forms.MenuItem
        Me.mnuStoreToDatabase = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuPrintHeader = New System.Windows.Forms.MenuItem
        Me.mnuPrintPreview = New System.Windows.Forms.MenuItem
        Me.mnuPrint = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuClose = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuCut = New System.Windows.Forms.MenuItem
        Me.mnuCopy = New System.Windows.Forms.MenuItem
        Me.mnuPaste = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuChangeUnits = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuSizingHelp = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.tbNew = New System.Windows.Forms.ToolBarButton
        Me.tbOpen = New System.Windows.Forms.ToolBarButton
        Me.tbSave = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.tbLoad = New System.Windows.Forms.ToolBarButton
        Me.tbStore = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.tbPrint = New System.Windows.Forms.ToolBarButton
        Me.tbPrintPreview = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.tbCut = New System.Windows.Forms.ToolBarButton
        Me.tbCopy = New System.Windows.Forms.ToolBarButton
        Me.tbPaste = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.tbHelp = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblModelCode = New System.Windows.Forms.Label
        Me.txtModelCode = New System.Windows.Forms.TextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpSizing = New System.Windows.Forms.TabPage
        Me.dgvSelectedMeter = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tpModelCode = New System.Windows.Forms.TabPage
        Me.gbModelM22 = New System.Windows.Forms.GroupBox
        Me.gbModelM23 = New System.Windows.Forms.GroupBox
        Me.lblM22TagNumber = New System.Windows.Forms.Label
        Me.txtM22TagNumber = New System.Windows.Forms.TextBox
        Me.lblM22ParentNumber = New System.Windows.Forms.Label
        Me.cboM22ParentModelNumber = New System.Windows.Forms.ComboBox
        Me.txtM22ParentModelNumber = New System.Windows.Forms.TextBox
        Me.lblM22ProcessFluid = New System.Windows.Forms.Label
        Me.cboM22ProcessFluid = New System.Windows.Forms.ComboBox
        Me.txtM22ProcessFluid = New System.Windows.Forms.TextBox
        Me.lblM22MaterialSize = New System.Windows.Forms.Label
        Me.cboM22Size = New System.Windows.Forms.ComboBox
        Me.cboM22Material = New System.Windows.Forms.ComboBox
        Me.txtM22MeterSize = New System.Windows.Forms.TextBox
        Me.txtM22Material = New System.Windows.Forms.TextBox
        Me.lblM22Flange = New System.Windows.Forms.Label
        Me.cboM22Flange = New System.Windows.Forms.ComboBox
        Me.txtM22Flange = New System.Windows.Forms.TextBox
        Me.lblM22ElectronicsMounting = New System.Windows.Forms.Label
        Me.cboM22ElectronicsMounting = New System.Windows.Forms.ComboBox
        Me.txtM22ElectronicsMountingM22 = New System.Windows.Forms.TextBox
        Me.lblM22DisplayOption = New System.Windows.Forms.Label
        Me.cboM22DisplayOption = New System.Windows.Forms.ComboBox
        Me.txtM22DisplayOption = New System.Windows.Forms.TextBox
        Me.lblM22InputPower = New System.Windows.Forms.Label
        Me.cboM22InputPower = New System.Windows.Forms.ComboBox
        Me.txtM22InputPower = New System.Windows.Forms.TextBox
        Me.lblM22OutputSignal = New System.Windows.Forms.Label
        Me.cboM22OutputSignal = New System.Windows.Forms.ComboBox
        Me.txtM22OutputSignal = New System.Windows.Forms.TextBox
        Me.lblM22ProcessTemperature = New System.Windows.Forms.Label
        Me.cboM22ProcessTemperature = New System.Windows.Forms.ComboBox
        Me.txtM22ProcessTemperature = New System.Windows.Forms.TextBox
        Me.lblM22PressureTransducer = New System.Windows.Forms.Label
        Me.cboM22PressureTransducer = New System.Windows.Forms.ComboBox
        Me.txtM22PressureTransducer = New System.Windows.Forms.TextBox
        Me.lblM23TagNumber = New System.Windows.Forms.Label
        Me.txtM23TagNumber = New System.Windows.Forms.TextBox
        Me.lblM23ParentModelNumber = New System.Windows.Forms.Label
        Me.cboM23ParentModelNumber = New System.Windows.Forms.ComboBox
        Me.txtM23ParentModelNumber = New System.Windows.Forms.TextBox
        Me.lblM23ProcessFluid = New System.Windows.Forms.Label
        Me.cboM23ProcessFluid = New System.Windows.Forms.ComboBox
        Me.txtM23ProcessFluid = New System.Windows.Forms.TextBox
        Me.lblM23ProbeLength = New System.Windows.Forms.Label
        Me.cboM23ProbeLength = New System.Windows.Forms.ComboBox
        Me.txtM23ProbeLength = New System.Windows.Forms.TextBox
        Me.lblM23ElectronicsMounting = New System.Windows.Forms.Label
        Me.cboM23ElectronicsMounting = New System.Windows.Forms.ComboBox
        Me.txtM23ElectronicsMounting = New System.Windows.Forms.TextBox
        Me.lblM23DisplayOption = New System.Windows.Forms.Label
        Me.cboM23DisplayOption = New System.Windows.Forms.ComboBox
        Me.txtM23DisplayOption = New System.Windows.Forms.TextBox
        Me.lblM23InputPower = New System.Windows.Forms.Label
        Me.cboM23InputPower = New System.Windows.Forms.ComboBox
        Me.txtM23InputPower = New System.Windows.Forms.TextBox
        Me.lblM23OutputSignal = New System.Windows.Forms.Label
        Me.cboM23OutputSignal = New System.Windows.Forms.ComboBox
        Me.txtM23OutputSignal = New System.Windows.Forms.TextBox
        Me.lblM23ProcessTemperature = New System.Windows.Forms.Label
        Me.cboM23ProcessTemperature = New System.Windows.Forms.ComboBox
        Me.txtM23ProcessTemperature = New System.Windows.Forms.TextBox
        Me.lblM23PressureTransducer = New System.Windows.Forms.Label
        Me.cboM23PressureTransducer = New System.Windows.Forms.ComboBox
        Me.txtM23PressureTransducer = New System.Windows.Forms.TextBox
        Me.lblM23ProcessConnection = New System.Windows.Forms.Label
        Me.cboM23ProcessConnection = New System.Windows.Forms.ComboBox
        Me.txtM23ProcessConnection = New System.Windows.Forms.TextBox
        Me.tpAccessories = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.dgAvailableAccessories = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn4 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn5 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnRemoveItem = New System.Windows.Forms.Button
        Me.btnRemoveAll = New System.Windows.Forms.Button
        Me.btnIncrement = New System.Windows.Forms.Button
        Me.btnDecrement = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.dgSelectedAccessories = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.tpWarnings = New System.Windows.Forms.TabPage
        Me.txtSpecifiedMeterWarnings = New System.Windows.Forms.TextBox
        Me.tpNotes = New System.Windows.Forms.TabPage
        Me.gbNotes = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSerialNumber = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSpecialNotes = New System.Windows.Forms.TextBox
        Me.cbDoNotPrintMeter = New System.Windows.Forms.CheckBox
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnDatabaseLoad = New System.Windows.Forms.Button
        Me.btnDatabaseStore = New System.Windows.Forms.Button
        Me.btnCustomer = New System.Windows.Forms.Button
        Me.btnPrintSizing = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.sbpMeterPosition = New System.Windows.Forms.StatusBarPanel
        Me.sbpDate = New System.Windows.Forms.StatusBarPanel
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OleDbConMeters = New System.Data.OleDb.OleDbConnection(sMetersConnectionString)
        Me.OleDbConMeterAccessories = New System.Data.OleDb.OleDbConnection(sMetersConnectionString)
        Me.OleDbConNewApps = New System.Data.OleDb.OleDbConnection(sApplicationsConnectionString)
        Me.OleDbConNewAppUpdate = New System.Data.OleDb.OleDbConnection(sApplicationsConnectionString)
        Me.OleDbDaModelM22Features = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDaModelM23Features = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDaMeterAccessories = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDaApplication = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDaNewApps = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDaAppPipes = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDaProcessParams = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDaOtherGas = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDaOtherLiquids = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDaLiquifiedGas = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDaSpecMeters = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDaAccessories = New System.Data.OleDb.OleDbDataAdapter
        Me.TabControl1.SuspendLayout()
        Me.tpSizing.SuspendLayout()
        CType(Me.dgvSelectedMeter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpModelCode.SuspendLayout()
        Me.gbModelM22.SuspendLayout()
        Me.gbModelM23.SuspendLayout()
        Me.tpAccessories.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgAvailableAccessories, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgSelectedAccessories, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpWarnings.SuspendLayout()
        Me.tpNotes.SuspendLayout()
        Me.gbNotes.SuspendLayout()
        CType(Me.sbpMeterPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7})
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSaveToFile, Me.mnuStoreToDatabase, Me.MenuItem2, Me.mnuPrintHeader, Me.mnuPrintPreview, Me.mnuPrint, Me.MenuItem3, Me.mnuClose})
        Me.MenuItem1.Text = "&File"
        Me.mnuSaveToFile.Index = 0
        Me.mnuSaveToFile.Text = "&Save to File..."
        Me.mnuStoreToDatabase.Index = 1
        Me.mnuStoreToDatabase.Text = "S&tore to Database"
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "-"
        Me.mnuPrintHeader.Index = 3
        Me.mnuPrintHeader.Text = "Print &Header..."
        Me.mnuPrintPreview.Index = 4
        Me.mnuPrintPreview.Text = "Print Pre&view..."
        Me.mnuPrint.Index = 5
        Me.mnuPrint.Text = "&Print..."
        Me.MenuItem3.Index = 6
        Me.MenuItem3.Text = "-"
        Me.mnuClose.Index = 7
        Me.mnuClose.Text = "&Close"
        Me.MenuItem5.Index = 1
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCut, Me.mnuCopy, Me.mnuPaste})
        Me.MenuItem5.Text = "&Edit"
        Me.mnuCut.Enabled = False
        Me.mnuCut.Index = 0
        Me.mnuCut.Text = "Cu&t"
        Me.mnuCopy.Enabled = False
        Me.mnuCopy.Index = 1
        Me.mnuCopy.Text = "&Copy"
        Me.mnuPaste.Enabled = False
        Me.mnuPaste.Index = 2
        Me.mnuPaste.Text = "&Paste"
        Me.MenuItem6.Index = 2
        Me.MenuItem6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuChangeUnits, Me.mnuOptions})
        Me.MenuItem6.Text = "&Options"
        Me.mnuChangeUnits.Index = 0
        Me.mnuChangeUnits.Text = "Change &Units..."
        Me.mnuOptions.Index = 1
        Me.mnuOptions.Text = "Update &User Units"
        Me.MenuItem7.Index = 3
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSizingHelp, Me.MenuItem9, Me.mnuAbout})
        Me.MenuItem7.Text = "&Help"
        Me.mnuSizingHelp.Index = 0
        Me.mnuSizingHelp.Text = "Sizing Help..."
        Me.MenuItem9.Index = 1
        Me.MenuItem9.Text = "-"
        Me.mnuAbout.Index = 2
        Me.mnuAbout.Text = "&About..."
        '
        'ToolBar1 (the code reaches buttons 6 and 11 to 13 by index; without art the buttons show text)
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.tbNew, Me.tbOpen, Me.tbSave, Me.ToolBarButton2, Me.tbLoad, Me.tbStore, Me.ToolBarButton3, Me.tbPrint, Me.tbPrintPreview, Me.ToolBarButton4, Me.tbCut, Me.tbCopy, Me.tbPaste, Me.ToolBarButton5, Me.tbHelp})
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(800, 28)
        Me.ToolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.tbNew.Enabled = False
        Me.tbNew.ImageIndex = 0
        Me.tbNew.Text = "New"
        Me.tbOpen.Enabled = False
        Me.tbOpen.ImageIndex = 1
        Me.tbOpen.Text = "Open"
        Me.tbSave.ImageIndex = 2
        Me.tbSave.Tag = "SaveFile"
        Me.tbSave.Text = "Save"
        Me.tbSave.ToolTipText = "Save to file"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.tbLoad.Enabled = False
        Me.tbLoad.ImageIndex = 3
        Me.tbLoad.Text = "Load"
        Me.tbStore.ImageIndex = 4
        Me.tbStore.Tag = "DatabaseStore"
        Me.tbStore.Text = "Store"
        Me.tbStore.ToolTipText = "Store to database"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.tbPrint.ImageIndex = 5
        Me.tbPrint.Tag = "Print"
        Me.tbPrint.Text = "Print"
        Me.tbPrint.ToolTipText = "Print the sizing"
        Me.tbPrintPreview.ImageIndex = 6
        Me.tbPrintPreview.Tag = "PrintPreview"
        Me.tbPrintPreview.Text = "Preview"
        Me.tbPrintPreview.ToolTipText = "Print preview"
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.tbCut.Enabled = False
        Me.tbCut.ImageIndex = 7
        Me.tbCut.Tag = "Cut"
        Me.tbCut.Text = "Cut"
        Me.tbCopy.Enabled = False
        Me.tbCopy.ImageIndex = 8
        Me.tbCopy.Tag = "Copy"
        Me.tbCopy.Text = "Copy"
        Me.tbPaste.Enabled = False
        Me.tbPaste.ImageIndex = 9
        Me.tbPaste.Tag = "Paste"
        Me.tbPaste.Text = "Paste"
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.tbHelp.ImageIndex = 10
        Me.tbHelp.Tag = "SizingHelp"
        Me.tbHelp.Text = "Help"
        Me.tbHelp.ToolTipText = "Sizing help"
        '
        'ImageList1 (blank placeholder images; frmSpecifyMeter_Load replaces image 20)
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        For iImage As Integer = 0 To 20
            Me.ImageList1.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        '
        'lblModelCode, txtModelCode
        '
        Me.lblModelCode.Location = New System.Drawing.Point(12, 43)
        Me.lblModelCode.Name = "lblModelCode"
        Me.lblModelCode.Size = New System.Drawing.Size(80, 20)
        Me.lblModelCode.Text = "Model Code:"
        Me.txtModelCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtModelCode.Location = New System.Drawing.Point(95, 40)
        Me.txtModelCode.Name = "txtModelCode"
        Me.txtModelCode.ReadOnly = True
        Me.txtModelCode.Size = New System.Drawing.Size(400, 22)
        Me.txtModelCode.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpSizing)
        Me.TabControl1.Controls.Add(Me.tpModelCode)
        Me.TabControl1.Controls.Add(Me.tpAccessories)
        Me.TabControl1.Controls.Add(Me.tpWarnings)
        Me.TabControl1.Controls.Add(Me.tpNotes)
        Me.TabControl1.Location = New System.Drawing.Point(8, 72)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(784, 420)
        '
        'tpSizing
        '
        Me.tpSizing.Controls.Add(Me.dgvSelectedMeter)
        Me.tpSizing.Name = "tpSizing"
        Me.tpSizing.Text = "Sizing"
        Me.dgvSelectedMeter.AllowUserToAddRows = False
        Me.dgvSelectedMeter.AllowUserToDeleteRows = False
        Me.dgvSelectedMeter.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvSelectedMeter.ColumnHeadersVisible = False
        Me.dgvSelectedMeter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.dgvSelectedMeter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSelectedMeter.Name = "dgvSelectedMeter"
        Me.dgvSelectedMeter.ReadOnly = True
        Me.dgvSelectedMeter.RowHeadersVisible = False
        Me.Column1.HeaderText = "Sizing"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 230
        Me.Column2.HeaderText = "Value"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 200
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column3.HeaderText = "Warnings"
        Me.Column3.Name = "Column3"
        '
        'tpModelCode: the in-line (M22) and insertion (M23) group boxes lie over each other; the
        'parent model number choice shows one of them.
        '
        Me.tpModelCode.Controls.Add(Me.gbModelM22)
        Me.tpModelCode.Controls.Add(Me.gbModelM23)
        Me.tpModelCode.Name = "tpModelCode"
        Me.tpModelCode.Text = "Model Code"
        Me.gbModelM22.Controls.Add(Me.lblM22TagNumber)
        Me.gbModelM22.Controls.Add(Me.txtM22TagNumber)
        Me.gbModelM22.Controls.Add(Me.lblM22ParentNumber)
        Me.gbModelM22.Controls.Add(Me.cboM22ParentModelNumber)
        Me.gbModelM22.Controls.Add(Me.txtM22ParentModelNumber)
        Me.gbModelM22.Controls.Add(Me.lblM22ProcessFluid)
        Me.gbModelM22.Controls.Add(Me.cboM22ProcessFluid)
        Me.gbModelM22.Controls.Add(Me.txtM22ProcessFluid)
        Me.gbModelM22.Controls.Add(Me.lblM22MaterialSize)
        Me.gbModelM22.Controls.Add(Me.cboM22Size)
        Me.gbModelM22.Controls.Add(Me.cboM22Material)
        Me.gbModelM22.Controls.Add(Me.txtM22MeterSize)
        Me.gbModelM22.Controls.Add(Me.txtM22Material)
        Me.gbModelM22.Controls.Add(Me.lblM22Flange)
        Me.gbModelM22.Controls.Add(Me.cboM22Flange)
        Me.gbModelM22.Controls.Add(Me.txtM22Flange)
        Me.gbModelM22.Controls.Add(Me.lblM22ElectronicsMounting)
        Me.gbModelM22.Controls.Add(Me.cboM22ElectronicsMounting)
        Me.gbModelM22.Controls.Add(Me.txtM22ElectronicsMountingM22)
        Me.gbModelM22.Controls.Add(Me.lblM22DisplayOption)
        Me.gbModelM22.Controls.Add(Me.cboM22DisplayOption)
        Me.gbModelM22.Controls.Add(Me.txtM22DisplayOption)
        Me.gbModelM22.Controls.Add(Me.lblM22InputPower)
        Me.gbModelM22.Controls.Add(Me.cboM22InputPower)
        Me.gbModelM22.Controls.Add(Me.txtM22InputPower)
        Me.gbModelM22.Controls.Add(Me.lblM22OutputSignal)
        Me.gbModelM22.Controls.Add(Me.cboM22OutputSignal)
        Me.gbModelM22.Controls.Add(Me.txtM22OutputSignal)
        Me.gbModelM22.Controls.Add(Me.lblM22ProcessTemperature)
        Me.gbModelM22.Controls.Add(Me.cboM22ProcessTemperature)
        Me.gbModelM22.Controls.Add(Me.txtM22ProcessTemperature)
        Me.gbModelM22.Controls.Add(Me.lblM22PressureTransducer)
        Me.gbModelM22.Controls.Add(Me.cboM22PressureTransducer)
        Me.gbModelM22.Controls.Add(Me.txtM22PressureTransducer)
        Me.gbModelM22.Location = New System.Drawing.Point(8, 6)
        Me.gbModelM22.Name = "gbModelM22"
        Me.gbModelM22.Size = New System.Drawing.Size(730, 336)
        Me.gbModelM22.Text = "Model DVH"
        Me.lblM22TagNumber.Location = New System.Drawing.Point(10, 23)
        Me.lblM22TagNumber.Name = "lblM22TagNumber"
        Me.lblM22TagNumber.Size = New System.Drawing.Size(150, 20)
        Me.lblM22TagNumber.Text = "Tag Number:"
        Me.txtM22TagNumber.Location = New System.Drawing.Point(165, 20)
        Me.txtM22TagNumber.Name = "txtM22TagNumber"
        Me.txtM22TagNumber.Size = New System.Drawing.Size(200, 20)
        Me.lblM22ParentNumber.Location = New System.Drawing.Point(10, 51)
        Me.lblM22ParentNumber.Name = "lblM22ParentNumber"
        Me.lblM22ParentNumber.Size = New System.Drawing.Size(150, 20)
        Me.lblM22ParentNumber.Text = "Parent Model Number:"
        Me.cboM22ParentModelNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM22ParentModelNumber.Location = New System.Drawing.Point(165, 48)
        Me.cboM22ParentModelNumber.Name = "cboM22ParentModelNumber"
        Me.cboM22ParentModelNumber.Size = New System.Drawing.Size(470, 21)
        Me.txtM22ParentModelNumber.Location = New System.Drawing.Point(645, 48)
        Me.txtM22ParentModelNumber.Name = "txtM22ParentModelNumber"
        Me.txtM22ParentModelNumber.ReadOnly = True
        Me.txtM22ParentModelNumber.Size = New System.Drawing.Size(70, 20)
        Me.txtM22ParentModelNumber.TabStop = False
        Me.lblM22ProcessFluid.Location = New System.Drawing.Point(10, 79)
        Me.lblM22ProcessFluid.Name = "lblM22ProcessFluid"
        Me.lblM22ProcessFluid.Size = New System.Drawing.Size(150, 20)
        Me.lblM22ProcessFluid.Text = "Process Fluid:"
        Me.cboM22ProcessFluid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM22ProcessFluid.Location = New System.Drawing.Point(165, 76)
        Me.cboM22ProcessFluid.Name = "cboM22ProcessFluid"
        Me.cboM22ProcessFluid.Size = New System.Drawing.Size(470, 21)
        Me.txtM22ProcessFluid.Location = New System.Drawing.Point(645, 76)
        Me.txtM22ProcessFluid.Name = "txtM22ProcessFluid"
        Me.txtM22ProcessFluid.ReadOnly = True
        Me.txtM22ProcessFluid.Size = New System.Drawing.Size(70, 20)
        Me.txtM22ProcessFluid.TabStop = False
        Me.lblM22MaterialSize.Location = New System.Drawing.Point(10, 107)
        Me.lblM22MaterialSize.Name = "lblM22MaterialSize"
        Me.lblM22MaterialSize.Size = New System.Drawing.Size(150, 20)
        Me.lblM22MaterialSize.Text = "Material / Size:"
        Me.cboM22Size.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM22Size.Location = New System.Drawing.Point(165, 104)
        Me.cboM22Size.Name = "cboM22Size"
        Me.cboM22Size.Size = New System.Drawing.Size(300, 21)
        Me.cboM22Material.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM22Material.Location = New System.Drawing.Point(475, 104)
        Me.cboM22Material.Name = "cboM22Material"
        Me.cboM22Material.Size = New System.Drawing.Size(160, 21)
        Me.txtM22MeterSize.Location = New System.Drawing.Point(645, 104)
        Me.txtM22MeterSize.Name = "txtM22MeterSize"
        Me.txtM22MeterSize.ReadOnly = True
        Me.txtM22MeterSize.Size = New System.Drawing.Size(70, 20)
        Me.txtM22MeterSize.TabStop = False
        Me.txtM22Material.Location = New System.Drawing.Point(645, 104)
        Me.txtM22Material.Name = "txtM22Material"
        Me.txtM22Material.ReadOnly = True
        Me.txtM22Material.Size = New System.Drawing.Size(70, 20)
        Me.txtM22Material.TabStop = False
        Me.txtM22Material.Visible = False
        Me.lblM22Flange.Location = New System.Drawing.Point(10, 135)
        Me.lblM22Flange.Name = "lblM22Flange"
        Me.lblM22Flange.Size = New System.Drawing.Size(150, 20)
        Me.lblM22Flange.Text = "Flange:"
        Me.cboM22Flange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM22Flange.Location = New System.Drawing.Point(165, 132)
        Me.cboM22Flange.Name = "cboM22Flange"
        Me.cboM22Flange.Size = New System.Drawing.Size(470, 21)
        Me.txtM22Flange.Location = New System.Drawing.Point(645, 132)
        Me.txtM22Flange.Name = "txtM22Flange"
        Me.txtM22Flange.ReadOnly = True
        Me.txtM22Flange.Size = New System.Drawing.Size(70, 20)
        Me.txtM22Flange.TabStop = False
        Me.lblM22ElectronicsMounting.Location = New System.Drawing.Point(10, 163)
        Me.lblM22ElectronicsMounting.Name = "lblM22ElectronicsMounting"
        Me.lblM22ElectronicsMounting.Size = New System.Drawing.Size(150, 20)
        Me.lblM22ElectronicsMounting.Text = "Electronics Mounting:"
        Me.cboM22ElectronicsMounting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM22ElectronicsMounting.Location = New System.Drawing.Point(165, 160)
        Me.cboM22ElectronicsMounting.Name = "cboM22ElectronicsMounting"
        Me.cboM22ElectronicsMounting.Size = New System.Drawing.Size(470, 21)
        Me.txtM22ElectronicsMountingM22.Location = New System.Drawing.Point(645, 160)
        Me.txtM22ElectronicsMountingM22.Name = "txtM22ElectronicsMountingM22"
        Me.txtM22ElectronicsMountingM22.Size = New System.Drawing.Size(70, 20)
        Me.lblM22DisplayOption.Location = New System.Drawing.Point(10, 191)
        Me.lblM22DisplayOption.Name = "lblM22DisplayOption"
        Me.lblM22DisplayOption.Size = New System.Drawing.Size(150, 20)
        Me.lblM22DisplayOption.Text = "Display Option:"
        Me.cboM22DisplayOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM22DisplayOption.Location = New System.Drawing.Point(165, 188)
        Me.cboM22DisplayOption.Name = "cboM22DisplayOption"
        Me.cboM22DisplayOption.Size = New System.Drawing.Size(470, 21)
        Me.txtM22DisplayOption.Location = New System.Drawing.Point(645, 188)
        Me.txtM22DisplayOption.Name = "txtM22DisplayOption"
        Me.txtM22DisplayOption.ReadOnly = True
        Me.txtM22DisplayOption.Size = New System.Drawing.Size(70, 20)
        Me.txtM22DisplayOption.TabStop = False
        Me.lblM22InputPower.Location = New System.Drawing.Point(10, 219)
        Me.lblM22InputPower.Name = "lblM22InputPower"
        Me.lblM22InputPower.Size = New System.Drawing.Size(150, 20)
        Me.lblM22InputPower.Text = "Input Power:"
        Me.cboM22InputPower.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM22InputPower.Location = New System.Drawing.Point(165, 216)
        Me.cboM22InputPower.Name = "cboM22InputPower"
        Me.cboM22InputPower.Size = New System.Drawing.Size(470, 21)
        Me.txtM22InputPower.Location = New System.Drawing.Point(645, 216)
        Me.txtM22InputPower.Name = "txtM22InputPower"
        Me.txtM22InputPower.ReadOnly = True
        Me.txtM22InputPower.Size = New System.Drawing.Size(70, 20)
        Me.txtM22InputPower.TabStop = False
        Me.lblM22OutputSignal.Location = New System.Drawing.Point(10, 247)
        Me.lblM22OutputSignal.Name = "lblM22OutputSignal"
        Me.lblM22OutputSignal.Size = New System.Drawing.Size(150, 20)
        Me.lblM22OutputSignal.Text = "Output Signal:"
        Me.cboM22OutputSignal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM22OutputSignal.Location = New System.Drawing.Point(165, 244)
        Me.cboM22OutputSignal.Name = "cboM22OutputSignal"
        Me.cboM22OutputSignal.Size = New System.Drawing.Size(470, 21)
        Me.txtM22OutputSignal.Location = New System.Drawing.Point(645, 244)
        Me.txtM22OutputSignal.Name = "txtM22OutputSignal"
        Me.txtM22OutputSignal.ReadOnly = True
        Me.txtM22OutputSignal.Size = New System.Drawing.Size(70, 20)
        Me.txtM22OutputSignal.TabStop = False
        Me.lblM22ProcessTemperature.Location = New System.Drawing.Point(10, 275)
        Me.lblM22ProcessTemperature.Name = "lblM22ProcessTemperature"
        Me.lblM22ProcessTemperature.Size = New System.Drawing.Size(150, 20)
        Me.lblM22ProcessTemperature.Text = "Process Temperature:"
        Me.cboM22ProcessTemperature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM22ProcessTemperature.Location = New System.Drawing.Point(165, 272)
        Me.cboM22ProcessTemperature.Name = "cboM22ProcessTemperature"
        Me.cboM22ProcessTemperature.Size = New System.Drawing.Size(470, 21)
        Me.txtM22ProcessTemperature.Location = New System.Drawing.Point(645, 272)
        Me.txtM22ProcessTemperature.Name = "txtM22ProcessTemperature"
        Me.txtM22ProcessTemperature.ReadOnly = True
        Me.txtM22ProcessTemperature.Size = New System.Drawing.Size(70, 20)
        Me.txtM22ProcessTemperature.TabStop = False
        Me.lblM22PressureTransducer.Location = New System.Drawing.Point(10, 303)
        Me.lblM22PressureTransducer.Name = "lblM22PressureTransducer"
        Me.lblM22PressureTransducer.Size = New System.Drawing.Size(150, 20)
        Me.lblM22PressureTransducer.Text = "Pressure Sensor:"
        Me.cboM22PressureTransducer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM22PressureTransducer.Location = New System.Drawing.Point(165, 300)
        Me.cboM22PressureTransducer.Name = "cboM22PressureTransducer"
        Me.cboM22PressureTransducer.Size = New System.Drawing.Size(470, 21)
        Me.txtM22PressureTransducer.Location = New System.Drawing.Point(645, 300)
        Me.txtM22PressureTransducer.Name = "txtM22PressureTransducer"
        Me.txtM22PressureTransducer.ReadOnly = True
        Me.txtM22PressureTransducer.Size = New System.Drawing.Size(70, 20)
        Me.txtM22PressureTransducer.TabStop = False
        Me.gbModelM23.Controls.Add(Me.lblM23TagNumber)
        Me.gbModelM23.Controls.Add(Me.txtM23TagNumber)
        Me.gbModelM23.Controls.Add(Me.lblM23ParentModelNumber)
        Me.gbModelM23.Controls.Add(Me.cboM23ParentModelNumber)
        Me.gbModelM23.Controls.Add(Me.txtM23ParentModelNumber)
        Me.gbModelM23.Controls.Add(Me.lblM23ProcessFluid)
        Me.gbModelM23.Controls.Add(Me.cboM23ProcessFluid)
        Me.gbModelM23.Controls.Add(Me.txtM23ProcessFluid)
        Me.gbModelM23.Controls.Add(Me.lblM23ProbeLength)
        Me.gbModelM23.Controls.Add(Me.cboM23ProbeLength)
        Me.gbModelM23.Controls.Add(Me.txtM23ProbeLength)
        Me.gbModelM23.Controls.Add(Me.lblM23ElectronicsMounting)
        Me.gbModelM23.Controls.Add(Me.cboM23ElectronicsMounting)
        Me.gbModelM23.Controls.Add(Me.txtM23ElectronicsMounting)
        Me.gbModelM23.Controls.Add(Me.lblM23DisplayOption)
        Me.gbModelM23.Controls.Add(Me.cboM23DisplayOption)
        Me.gbModelM23.Controls.Add(Me.txtM23DisplayOption)
        Me.gbModelM23.Controls.Add(Me.lblM23InputPower)
        Me.gbModelM23.Controls.Add(Me.cboM23InputPower)
        Me.gbModelM23.Controls.Add(Me.txtM23InputPower)
        Me.gbModelM23.Controls.Add(Me.lblM23OutputSignal)
        Me.gbModelM23.Controls.Add(Me.cboM23OutputSignal)
        Me.gbModelM23.Controls.Add(Me.txtM23OutputSignal)
        Me.gbModelM23.Controls.Add(Me.lblM23ProcessTemperature)
        Me.gbModelM23.Controls.Add(Me.cboM23ProcessTemperature)
        Me.gbModelM23.Controls.Add(Me.txtM23ProcessTemperature)
        Me.gbModelM23.Controls.Add(Me.lblM23PressureTransducer)
        Me.gbModelM23.Controls.Add(Me.cboM23PressureTransducer)
        Me.gbModelM23.Controls.Add(Me.txtM23PressureTransducer)
        Me.gbModelM23.Controls.Add(Me.lblM23ProcessConnection)
        Me.gbModelM23.Controls.Add(Me.cboM23ProcessConnection)
        Me.gbModelM23.Controls.Add(Me.txtM23ProcessConnection)
        Me.gbModelM23.Location = New System.Drawing.Point(8, 6)
        Me.gbModelM23.Name = "gbModelM23"
        Me.gbModelM23.Size = New System.Drawing.Size(730, 336)
        Me.gbModelM23.Text = "Model DVE"
        Me.gbModelM23.Visible = False
        Me.lblM23TagNumber.Location = New System.Drawing.Point(10, 23)
        Me.lblM23TagNumber.Name = "lblM23TagNumber"
        Me.lblM23TagNumber.Size = New System.Drawing.Size(150, 20)
        Me.lblM23TagNumber.Text = "Tag Number:"
        Me.txtM23TagNumber.Location = New System.Drawing.Point(165, 20)
        Me.txtM23TagNumber.Name = "txtM23TagNumber"
        Me.txtM23TagNumber.Size = New System.Drawing.Size(200, 20)
        Me.lblM23ParentModelNumber.Location = New System.Drawing.Point(10, 51)
        Me.lblM23ParentModelNumber.Name = "lblM23ParentModelNumber"
        Me.lblM23ParentModelNumber.Size = New System.Drawing.Size(150, 20)
        Me.lblM23ParentModelNumber.Text = "Parent Model Number:"
        Me.cboM23ParentModelNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM23ParentModelNumber.Location = New System.Drawing.Point(165, 48)
        Me.cboM23ParentModelNumber.Name = "cboM23ParentModelNumber"
        Me.cboM23ParentModelNumber.Size = New System.Drawing.Size(470, 21)
        Me.txtM23ParentModelNumber.Location = New System.Drawing.Point(645, 48)
        Me.txtM23ParentModelNumber.Name = "txtM23ParentModelNumber"
        Me.txtM23ParentModelNumber.ReadOnly = True
        Me.txtM23ParentModelNumber.Size = New System.Drawing.Size(70, 20)
        Me.txtM23ParentModelNumber.TabStop = False
        Me.lblM23ProcessFluid.Location = New System.Drawing.Point(10, 79)
        Me.lblM23ProcessFluid.Name = "lblM23ProcessFluid"
        Me.lblM23ProcessFluid.Size = New System.Drawing.Size(150, 20)
        Me.lblM23ProcessFluid.Text = "Process Fluid:"
        Me.cboM23ProcessFluid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM23ProcessFluid.Location = New System.Drawing.Point(165, 76)
        Me.cboM23ProcessFluid.Name = "cboM23ProcessFluid"
        Me.cboM23ProcessFluid.Size = New System.Drawing.Size(470, 21)
        Me.txtM23ProcessFluid.Location = New System.Drawing.Point(645, 76)
        Me.txtM23ProcessFluid.Name = "txtM23ProcessFluid"
        Me.txtM23ProcessFluid.ReadOnly = True
        Me.txtM23ProcessFluid.Size = New System.Drawing.Size(70, 20)
        Me.txtM23ProcessFluid.TabStop = False
        Me.lblM23ProbeLength.Location = New System.Drawing.Point(10, 107)
        Me.lblM23ProbeLength.Name = "lblM23ProbeLength"
        Me.lblM23ProbeLength.Size = New System.Drawing.Size(150, 20)
        Me.lblM23ProbeLength.Text = "Probe Length:"
        Me.cboM23ProbeLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM23ProbeLength.Location = New System.Drawing.Point(165, 104)
        Me.cboM23ProbeLength.Name = "cboM23ProbeLength"
        Me.cboM23ProbeLength.Size = New System.Drawing.Size(470, 21)
        Me.txtM23ProbeLength.Location = New System.Drawing.Point(645, 104)
        Me.txtM23ProbeLength.Name = "txtM23ProbeLength"
        Me.txtM23ProbeLength.ReadOnly = True
        Me.txtM23ProbeLength.Size = New System.Drawing.Size(70, 20)
        Me.txtM23ProbeLength.TabStop = False
        Me.lblM23ElectronicsMounting.Location = New System.Drawing.Point(10, 135)
        Me.lblM23ElectronicsMounting.Name = "lblM23ElectronicsMounting"
        Me.lblM23ElectronicsMounting.Size = New System.Drawing.Size(150, 20)
        Me.lblM23ElectronicsMounting.Text = "Electronics Mounting:"
        Me.cboM23ElectronicsMounting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM23ElectronicsMounting.Location = New System.Drawing.Point(165, 132)
        Me.cboM23ElectronicsMounting.Name = "cboM23ElectronicsMounting"
        Me.cboM23ElectronicsMounting.Size = New System.Drawing.Size(470, 21)
        Me.txtM23ElectronicsMounting.Location = New System.Drawing.Point(645, 132)
        Me.txtM23ElectronicsMounting.Name = "txtM23ElectronicsMounting"
        Me.txtM23ElectronicsMounting.Size = New System.Drawing.Size(70, 20)
        Me.lblM23DisplayOption.Location = New System.Drawing.Point(10, 163)
        Me.lblM23DisplayOption.Name = "lblM23DisplayOption"
        Me.lblM23DisplayOption.Size = New System.Drawing.Size(150, 20)
        Me.lblM23DisplayOption.Text = "Display Option:"
        Me.cboM23DisplayOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM23DisplayOption.Location = New System.Drawing.Point(165, 160)
        Me.cboM23DisplayOption.Name = "cboM23DisplayOption"
        Me.cboM23DisplayOption.Size = New System.Drawing.Size(470, 21)
        Me.txtM23DisplayOption.Location = New System.Drawing.Point(645, 160)
        Me.txtM23DisplayOption.Name = "txtM23DisplayOption"
        Me.txtM23DisplayOption.ReadOnly = True
        Me.txtM23DisplayOption.Size = New System.Drawing.Size(70, 20)
        Me.txtM23DisplayOption.TabStop = False
        Me.lblM23InputPower.Location = New System.Drawing.Point(10, 191)
        Me.lblM23InputPower.Name = "lblM23InputPower"
        Me.lblM23InputPower.Size = New System.Drawing.Size(150, 20)
        Me.lblM23InputPower.Text = "Input Power:"
        Me.cboM23InputPower.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM23InputPower.Location = New System.Drawing.Point(165, 188)
        Me.cboM23InputPower.Name = "cboM23InputPower"
        Me.cboM23InputPower.Size = New System.Drawing.Size(470, 21)
        Me.txtM23InputPower.Location = New System.Drawing.Point(645, 188)
        Me.txtM23InputPower.Name = "txtM23InputPower"
        Me.txtM23InputPower.ReadOnly = True
        Me.txtM23InputPower.Size = New System.Drawing.Size(70, 20)
        Me.txtM23InputPower.TabStop = False
        Me.lblM23OutputSignal.Location = New System.Drawing.Point(10, 219)
        Me.lblM23OutputSignal.Name = "lblM23OutputSignal"
        Me.lblM23OutputSignal.Size = New System.Drawing.Size(150, 20)
        Me.lblM23OutputSignal.Text = "Output Signal:"
        Me.cboM23OutputSignal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM23OutputSignal.Location = New System.Drawing.Point(165, 216)
        Me.cboM23OutputSignal.Name = "cboM23OutputSignal"
        Me.cboM23OutputSignal.Size = New System.Drawing.Size(470, 21)
        Me.txtM23OutputSignal.Location = New System.Drawing.Point(645, 216)
        Me.txtM23OutputSignal.Name = "txtM23OutputSignal"
        Me.txtM23OutputSignal.ReadOnly = True
        Me.txtM23OutputSignal.Size = New System.Drawing.Size(70, 20)
        Me.txtM23OutputSignal.TabStop = False
        Me.lblM23ProcessTemperature.Location = New System.Drawing.Point(10, 247)
        Me.lblM23ProcessTemperature.Name = "lblM23ProcessTemperature"
        Me.lblM23ProcessTemperature.Size = New System.Drawing.Size(150, 20)
        Me.lblM23ProcessTemperature.Text = "Process Temperature:"
        Me.cboM23ProcessTemperature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM23ProcessTemperature.Location = New System.Drawing.Point(165, 244)
        Me.cboM23ProcessTemperature.Name = "cboM23ProcessTemperature"
        Me.cboM23ProcessTemperature.Size = New System.Drawing.Size(470, 21)
        Me.txtM23ProcessTemperature.Location = New System.Drawing.Point(645, 244)
        Me.txtM23ProcessTemperature.Name = "txtM23ProcessTemperature"
        Me.txtM23ProcessTemperature.ReadOnly = True
        Me.txtM23ProcessTemperature.Size = New System.Drawing.Size(70, 20)
        Me.txtM23ProcessTemperature.TabStop = False
        Me.lblM23PressureTransducer.Location = New System.Drawing.Point(10, 275)
        Me.lblM23PressureTransducer.Name = "lblM23PressureTransducer"
        Me.lblM23PressureTransducer.Size = New System.Drawing.Size(150, 20)
        Me.lblM23PressureTransducer.Text = "Pressure Sensor:"
        Me.cboM23PressureTransducer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM23PressureTransducer.Location = New System.Drawing.Point(165, 272)
        Me.cboM23PressureTransducer.Name = "cboM23PressureTransducer"
        Me.cboM23PressureTransducer.Size = New System.Drawing.Size(470, 21)
        Me.txtM23PressureTransducer.Location = New System.Drawing.Point(645, 272)
        Me.txtM23PressureTransducer.Name = "txtM23PressureTransducer"
        Me.txtM23PressureTransducer.ReadOnly = True
        Me.txtM23PressureTransducer.Size = New System.Drawing.Size(70, 20)
        Me.txtM23PressureTransducer.TabStop = False
        Me.lblM23ProcessConnection.Location = New System.Drawing.Point(10, 303)
        Me.lblM23ProcessConnection.Name = "lblM23ProcessConnection"
        Me.lblM23ProcessConnection.Size = New System.Drawing.Size(150, 20)
        Me.lblM23ProcessConnection.Text = "Process Connection:"
        Me.cboM23ProcessConnection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboM23ProcessConnection.Location = New System.Drawing.Point(165, 300)
        Me.cboM23ProcessConnection.Name = "cboM23ProcessConnection"
        Me.cboM23ProcessConnection.Size = New System.Drawing.Size(470, 21)
        Me.txtM23ProcessConnection.Location = New System.Drawing.Point(645, 300)
        Me.txtM23ProcessConnection.Name = "txtM23ProcessConnection"
        Me.txtM23ProcessConnection.ReadOnly = True
        Me.txtM23ProcessConnection.Size = New System.Drawing.Size(70, 20)
        Me.txtM23ProcessConnection.TabStop = False
        '
        'tpAccessories
        '
        Me.tpAccessories.Controls.Add(Me.GroupBox3)
        Me.tpAccessories.Controls.Add(Me.btnAdd)
        Me.tpAccessories.Controls.Add(Me.btnRemoveItem)
        Me.tpAccessories.Controls.Add(Me.btnRemoveAll)
        Me.tpAccessories.Controls.Add(Me.btnIncrement)
        Me.tpAccessories.Controls.Add(Me.btnDecrement)
        Me.tpAccessories.Controls.Add(Me.GroupBox4)
        Me.tpAccessories.Name = "tpAccessories"
        Me.tpAccessories.Text = "Accessories"
        Me.GroupBox3.Controls.Add(Me.dgAvailableAccessories)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(320, 360)
        Me.GroupBox3.Text = "Available Accessories"
        Me.dgAvailableAccessories.CaptionVisible = False
        Me.dgAvailableAccessories.DataMember = ""
        Me.dgAvailableAccessories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAvailableAccessories.Name = "dgAvailableAccessories"
        Me.dgAvailableAccessories.ReadOnly = True
        Me.dgAvailableAccessories.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2})
        Me.DataGridTableStyle2.DataGrid = Me.dgAvailableAccessories
        Me.DataGridTableStyle2.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn4, Me.DataGridTextBoxColumn5})
        Me.DataGridTableStyle2.MappingName = "Accessories"
        Me.DataGridTableStyle2.ReadOnly = True
        Me.DataGridTableStyle2.RowHeadersVisible = False
        Me.DataGridTextBoxColumn4.HeaderText = "Order Code"
        Me.DataGridTextBoxColumn4.MappingName = "ordercode"
        Me.DataGridTextBoxColumn4.Width = 70
        Me.DataGridTextBoxColumn5.HeaderText = "Description"
        Me.DataGridTextBoxColumn5.MappingName = "description"
        Me.DataGridTextBoxColumn5.Width = 220
        Me.btnAdd.Location = New System.Drawing.Point(334, 60)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(100, 26)
        Me.btnAdd.Text = "&Add >"
        Me.btnRemoveItem.Location = New System.Drawing.Point(334, 96)
        Me.btnRemoveItem.Name = "btnRemoveItem"
        Me.btnRemoveItem.Size = New System.Drawing.Size(100, 26)
        Me.btnRemoveItem.Text = "< &Remove"
        Me.btnRemoveAll.Location = New System.Drawing.Point(334, 132)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(100, 26)
        Me.btnRemoveAll.Text = "<< Remove A&ll"
        Me.btnIncrement.Location = New System.Drawing.Point(334, 190)
        Me.btnIncrement.Name = "btnIncrement"
        Me.btnIncrement.Size = New System.Drawing.Size(100, 26)
        Me.btnIncrement.Text = "Qty &+1"
        Me.btnDecrement.Location = New System.Drawing.Point(334, 226)
        Me.btnDecrement.Name = "btnDecrement"
        Me.btnDecrement.Size = New System.Drawing.Size(100, 26)
        Me.btnDecrement.Text = "Qty &-1"
        Me.GroupBox4.Controls.Add(Me.dgSelectedAccessories)
        Me.GroupBox4.Location = New System.Drawing.Point(442, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(326, 360)
        Me.GroupBox4.Text = "Selected Accessories"
        Me.dgSelectedAccessories.CaptionVisible = False
        Me.dgSelectedAccessories.DataMember = ""
        Me.dgSelectedAccessories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSelectedAccessories.Name = "dgSelectedAccessories"
        Me.dgSelectedAccessories.ReadOnly = True
        Me.dgSelectedAccessories.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.DataGridTableStyle1.DataGrid = Me.dgSelectedAccessories
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn1, Me.DataGridTextBoxColumn2, Me.DataGridTextBoxColumn3})
        Me.DataGridTableStyle1.MappingName = "Accessories"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        Me.DataGridTextBoxColumn1.HeaderText = "Qty"
        Me.DataGridTextBoxColumn1.MappingName = "Qty"
        Me.DataGridTextBoxColumn1.Width = 35
        Me.DataGridTextBoxColumn2.HeaderText = "Order Code"
        Me.DataGridTextBoxColumn2.MappingName = "OrderCode"
        Me.DataGridTextBoxColumn2.Width = 70
        Me.DataGridTextBoxColumn3.HeaderText = "Description"
        Me.DataGridTextBoxColumn3.MappingName = "Description"
        Me.DataGridTextBoxColumn3.Width = 200
        '
        'tpWarnings
        '
        Me.tpWarnings.Controls.Add(Me.txtSpecifiedMeterWarnings)
        Me.tpWarnings.Name = "tpWarnings"
        Me.tpWarnings.Text = "Warnings"
        Me.txtSpecifiedMeterWarnings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSpecifiedMeterWarnings.Multiline = True
        Me.txtSpecifiedMeterWarnings.Name = "txtSpecifiedMeterWarnings"
        Me.txtSpecifiedMeterWarnings.ReadOnly = True
        Me.txtSpecifiedMeterWarnings.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'tpNotes
        '
        Me.tpNotes.Controls.Add(Me.gbNotes)
        Me.tpNotes.Name = "tpNotes"
        Me.tpNotes.Text = "Notes"
        Me.gbNotes.Controls.Add(Me.Label1)
        Me.gbNotes.Controls.Add(Me.txtSerialNumber)
        Me.gbNotes.Controls.Add(Me.Label2)
        Me.gbNotes.Controls.Add(Me.txtSpecialNotes)
        Me.gbNotes.Controls.Add(Me.cbDoNotPrintMeter)
        Me.gbNotes.Location = New System.Drawing.Point(8, 6)
        Me.gbNotes.Name = "gbNotes"
        Me.gbNotes.Size = New System.Drawing.Size(760, 350)
        Me.gbNotes.Text = "Meter Notes"
        Me.Label1.Location = New System.Drawing.Point(12, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.Text = "Serial Number:"
        Me.txtSerialNumber.Location = New System.Drawing.Point(120, 24)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.Size = New System.Drawing.Size(250, 20)
        Me.Label2.Location = New System.Drawing.Point(12, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.Text = "Special Notes:"
        Me.txtSpecialNotes.Location = New System.Drawing.Point(120, 56)
        Me.txtSpecialNotes.Multiline = True
        Me.txtSpecialNotes.Name = "txtSpecialNotes"
        Me.txtSpecialNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSpecialNotes.Size = New System.Drawing.Size(620, 240)
        Me.cbDoNotPrintMeter.Location = New System.Drawing.Point(120, 308)
        Me.cbDoNotPrintMeter.Name = "cbDoNotPrintMeter"
        Me.cbDoNotPrintMeter.Size = New System.Drawing.Size(250, 24)
        Me.cbDoNotPrintMeter.Text = "Do not print this meter"
        '
        'Buttons under the tabs
        '
        Me.btnPrevious.Location = New System.Drawing.Point(8, 500)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(90, 26)
        Me.btnPrevious.Text = "< &Previous"
        Me.btnNext.Location = New System.Drawing.Point(105, 500)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(90, 26)
        Me.btnNext.Text = "&Next >"
        Me.btnDelete.Location = New System.Drawing.Point(202, 500)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 26)
        Me.btnDelete.Text = "&Delete Meter"
        Me.btnDatabaseLoad.Location = New System.Drawing.Point(299, 500)
        Me.btnDatabaseLoad.Name = "btnDatabaseLoad"
        Me.btnDatabaseLoad.Size = New System.Drawing.Size(90, 26)
        Me.btnDatabaseLoad.Text = "&Load..."
        Me.btnDatabaseStore.Location = New System.Drawing.Point(396, 500)
        Me.btnDatabaseStore.Name = "btnDatabaseStore"
        Me.btnDatabaseStore.Size = New System.Drawing.Size(90, 26)
        Me.btnDatabaseStore.Text = "&Store"
        Me.btnCustomer.Location = New System.Drawing.Point(493, 500)
        Me.btnCustomer.Name = "btnCustomer"
        Me.btnCustomer.Size = New System.Drawing.Size(90, 26)
        Me.btnCustomer.Text = "C&ustomer..."
        Me.btnPrintSizing.Location = New System.Drawing.Point(590, 500)
        Me.btnPrintSizing.Name = "btnPrintSizing"
        Me.btnPrintSizing.Size = New System.Drawing.Size(90, 26)
        Me.btnPrintSizing.Text = "P&rint..."
        Me.btnClose.Location = New System.Drawing.Point(687, 500)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 26)
        Me.btnClose.Text = "&Close"
        '
        'StatusBar1 (panel 0 shows "n of m" meters)
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 538)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpMeterPosition, Me.sbpDate})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(800, 22)
        Me.sbpMeterPosition.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sbpMeterPosition.Name = "sbpMeterPosition"
        Me.sbpDate.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbpDate.Name = "sbpDate"
        Me.sbpDate.Text = Today.ToShortDateString
        '
        'frmSpecifyMeter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.lblModelCode)
        Me.Controls.Add(Me.txtModelCode)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnDatabaseLoad)
        Me.Controls.Add(Me.btnDatabaseStore)
        Me.Controls.Add(Me.btnCustomer)
        Me.Controls.Add(Me.btnPrintSizing)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ToolBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmSpecifyMeter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Specify Meter"
        Me.TabControl1.ResumeLayout(False)
        Me.tpSizing.ResumeLayout(False)
        CType(Me.dgvSelectedMeter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpModelCode.ResumeLayout(False)
        Me.gbModelM22.ResumeLayout(False)
        Me.gbModelM22.PerformLayout()
        Me.gbModelM23.ResumeLayout(False)
        Me.gbModelM23.PerformLayout()
        Me.tpAccessories.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgAvailableAccessories, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.dgSelectedAccessories, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpWarnings.ResumeLayout(False)
        Me.tpWarnings.PerformLayout()
        Me.tpNotes.ResumeLayout(False)
        Me.gbNotes.ResumeLayout(False)
        Me.gbNotes.PerformLayout()
        CType(Me.sbpMeterPosition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
