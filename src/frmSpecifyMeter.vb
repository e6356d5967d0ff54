' Declares the fields of a Windows Forms form: a meter index, a clsSpecifiedMeter reference, a
' click flag, four accessory DataSets and a frmApplication reference, followed by the menu,
' toolbar, tab, grid, button and status bar controls and a set of OLE DB data adapters and
' commands. No methods appear, so no call order is set here. Fields declared WithEvents can have
' their events bound with Handles clauses. Fields declared with Dim are Private by default inside
' a class, just like those declared Private.
Imports System.Data.OleDb

Partial Public Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    'Dimension variables used in this form.
    Dim iMeterIndex As Integer
    ''' <summary>
    ''' Like every reference field here, this is Nothing until something assigns it, so code that
    ''' reads its members first needs an assigned meter object.
    ''' </summary>
    Dim cCurrentlySpecifiedMeter As clsSpecifiedMeter
    ''' <summary>
    ''' As a Boolean field it starts as False, so the form begins in the state that counts as no
    ''' user click.
    ''' </summary>
    Dim bUserClick As Boolean     'Flag for checking if the user has clicked a button or and initial 
    'focus setting has occured.
    Private dsSelectedAccessories As DataSet        'Dataset that holds all selected accessories
    ''' <summary>
    ''' All four DataSets start as Nothing; none is created by its declaration.
    ''' </summary>
    Private dsMeterAccessories As DataSet           'Dataset with all available meter accessories
    Private dsInsertionAccessories As DataSet       'Dataset with all available insertion accessories
    Private dsAvailableAccessories As DataSet       'Union of the data available for the form
    ''' <summary>
    ''' The three text box columns below are declared as separate fields. A DataGridView column only
    ''' shows once it has been added to the grid's Columns collection.
    ''' </summary>
    Friend WithEvents dgvSelectedMeter As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtModelCode As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declared without WithEvents, so Handles clauses cannot bind to this form reference's events;
    ''' only AddHandler could subscribe to them.
    ''' </summary>
    Private fmApplicationForm As frmApplication

    ''' <summary>
    ''' An IContainer releases every component added to it when its own Dispose is called.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' MainMenu and MenuItem are the older menu classes. A MenuItem appears only after it has been
    ''' added to a MenuItems collection of the main menu or of a parent item.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A ToolBar raises one ButtonClick event and passes the clicked ToolBarButton in its event
    ''' arguments. A single handler can therefore compare e.Button against tbNew, tbOpen, tbSave and
    ''' the other buttons declared below.
    ''' </summary>
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbLoad As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbStore As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPrint As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' A ToolBar can draw button images from an ImageList, with each button picking its image by
    ''' ImageIndex.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tbPrintPreview As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbCut As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbCopy As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPaste As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The three TabPage fields that follow show as tabs only once they have been added to this
    ''' control's TabPages collection.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpModelCode As System.Windows.Forms.TabPage
    Friend WithEvents tpAccessories As System.Windows.Forms.TabPage
    Friend WithEvents tpSizing As System.Windows.Forms.TabPage
    Friend WithEvents btnDatabaseLoad As System.Windows.Forms.Button
    Friend WithEvents btnDatabaseStore As System.Windows.Forms.Button
    Friend WithEvents btnCustomer As System.Windows.Forms.Button
    Friend WithEvents btnPrintSizing As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    ''' <summary>
    ''' A StatusBar draws its StatusBarPanels only when ShowPanels is True. Otherwise it shows just
    ''' its own Text.
    ''' </summary>
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents sbpMeterPosition As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpDate As System.Windows.Forms.StatusBarPanel
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cbDoNotPrintMeter As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' An OleDbDataAdapter runs its SelectCommand during Fill. During Update it runs its Insert,
    ''' Update or Delete command for each DataRow, according to that row's RowState (Added, Modified
    ''' or Deleted). The numbered command fields are that kind of command object.
    ''' </summary>
    Friend WithEvents OleDbInsertCommand5 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand5 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDaOtherLiquids As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbDeleteCommand8 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand8 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand8 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand8 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' DataGrid is the older grid control. A DataGridTableStyle takes effect only when its
    ''' MappingName equals the name of the bound DataTable; otherwise the grid falls back to default
    ''' columns.
    ''' </summary>
    Friend WithEvents dgSelectedAccessories As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn
    ''' <summary>
    ''' Same pairing as above: this grid, its table style and the two text box columns that follow.
    ''' </summary>
    Friend WithEvents dgAvailableAccessories As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn4 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn5 As System.Windows.Forms.DataGridTextBoxColumn
    ''' <summary>
    ''' An Update on an adapter without a needed Insert, Update or Delete command throws an
    ''' InvalidOperationException when a row in that state is met. Each adapter's usable operations
    ''' therefore depend on which commands it is given.
    ''' </summary>
    Friend WithEvents OleDbDaAppPipes As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbDeleteCommand5 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand9 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand9 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand5 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDaProcessParams As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbDeleteCommand10 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand10 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand10 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand10 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDaFluids As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' These four commands carry no Select, Insert, Update or Delete prefix in their names.
    ''' </summary>
    Friend WithEvents OleDbCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDaOtherGas As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbDeleteCommand7 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand7 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand7 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand7 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Two more adapters, each of which can fill and update DataTables through its own command
    ''' objects.
    ''' </summary>
    Friend WithEvents OleDbDaSpecMeters As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbDaAccessories As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand12 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand11 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand9 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand9 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand11 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand4 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Print and print preview entries sit among the menu items. Like the others, they can be bound
    ''' to Click handlers because they are declared WithEvents.
    ''' </summary>
    Friend WithEvents mnuPrintPreview As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveToFile As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ShowDialog on a SaveFileDialog returns DialogResult.OK when the user confirms, and FileName
    ''' then holds the chosen path. On Cancel, FileName should not be used.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrintHeader As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSizingHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStoreToDatabase As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeUnits As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Another adapter, with the four commands it can use declared just after it.
    ''' </summary>
    Friend WithEvents OleDbDaLiquifiedGas As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand13 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand12 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand11 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand11 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Declared last among the fields. Like every control here, it shows only after it has been
    ''' added to a Controls collection of the form, a tab page or another container.
    ''' </summary>
    Friend WithEvents txtM22Material As System.Windows.Forms.TextBox

#End Region

End Class
