Imports System.Data.OleDb

''' <summary>
''' Lists the stored applications (dsAppOpenOnly.Application) or the customers
''' (dsDataSetCustomer.Customer), whichever the caller binds DataGrid1 to. Open closes it with
''' DialogResult OK (on the form and on btnOpen) on the chosen row; Cancel closes it without.
''' </summary>
Public Class frmDataBaseOpen
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGrid1 As New System.Windows.Forms.DataGrid
    Friend WithEvents btnOpen As New System.Windows.Forms.Button
    Friend WithEvents btnCancel As New System.Windows.Forms.Button
    Friend dsAppOpenOnly As New dsAppOpenOnlyDataSet
    Friend dsDataSetCustomer As New dsCustomerDataSet

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        ' The rows must stay in database order: the callers read the chosen row by its index.
        Me.DataGrid1.AllowSorting = False
        Me.DataGrid1.ReadOnly = True
        Me.DataGrid1.Location = New System.Drawing.Point(8, 8)
        Me.DataGrid1.Size = New System.Drawing.Size(576, 280)
        Me.DataGrid1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.btnOpen.Text = "Open"
        Me.btnOpen.Location = New System.Drawing.Point(428, 296)
        Me.btnOpen.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(509, 296)
        Me.btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.AcceptButton = Me.btnOpen
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(592, 328)
        ' The buttons come first in tab order: Mono's DataGrid throws when it takes the focus while
        ' its table has no rows.
        Me.Controls.AddRange(New Control() {Me.btnOpen, Me.btnCancel, Me.DataGrid1})
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Open from Database"
        Me.ResumeLayout(False)
    End Sub

    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' With no rows there is nothing to choose (Mono's CurrentRowIndex is then 0, not -1).
        If CType(DataGrid1.DataSource, DataTable).Rows.Count = 0 Then Exit Sub
        btnOpen.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class

''' <summary>
''' The stored applications, in the order GetApplicationInformation reads them.
''' </summary>
Public Class dsAppOpenOnlyDataSet
    Inherits DataSet

    Public Sub New()
        GetSpecifiedTableData(New OleDbConnection(sApplicationsConnectionString), New OleDbDataAdapter, "Application", "ORDER BY ApplicationIndex", "Application", Me)
    End Sub

    Public ReadOnly Property Application As DataTable
        Get
            Return Tables("Application")
        End Get
    End Property
End Class

''' <summary>
''' The customers, in the order GetCustomerIndex reads them.
''' </summary>
Public Class dsCustomerDataSet
    Inherits DataSet

    Public Sub New()
        GetSpecifiedTableData(New OleDbConnection(sApplicationsConnectionString), New OleDbDataAdapter, "Customer", "ORDER BY CustomerIndex", "Customer", Me)
    End Sub

    Public ReadOnly Property Customer As DataTable
        Get
            Return Tables("Customer")
        End Get
    End Property
End Class
