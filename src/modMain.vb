Option Explicit On

Module modMain

    <STAThread()> _
    Public Sub Main()
        InitializeGlobals()
        Dim myform As New frmApplication
        CheckStartup(myform)
        Application.Run(myform)

    End Sub
    ''' <summary>
    ''' Creates the globals that modGlobals leaves Nothing and fills the unit and meter tables from
    ''' the data that ships with the program.
    ''' </summary>
    Public Sub InitializeGlobals()
        cApplication = New clsApplicationInfo
        cDefaults = New clsDefaults
        cCustomer = New clsCustomer
        colSizedMeters = New Collection
        colSpecifiedMeters = New Collection
        LoadUnitTables()
        LoadMeterTables()
    End Sub
    Public Sub CheckStartup(ByRef myform As frmApplication)
        ' Any exception skips every remaining step, so the flag, buttons and timer change only
        ' after a complete load.
        Try
            Dim stmpName As String
            Dim i As Integer
            Dim iLength As Integer
            ' user specified a document to open at startup
            stmpName = Environment.CommandLine
            iLength = Len(stmpName)
            i = InStr(stmpName, ".exe", CompareMethod.Text)
            ' Keeps all that follows ".exe", less the spaces and quotes around the file name.
            stmpName = Mid(stmpName, i + 4, iLength)
            stmpName = stmpName.Trim(""""c, " "c)
            LoadApplicationData(stmpName)
            myform.UpdateFormWithApp()
            myform.UpdateCalculatedData()
            bApplicationChangesMade = False
            myform.btnDatabaseStore.Enabled = False
            myform.ToolBar1.Buttons(6).Enabled = False
            myform.Timer1.Enabled = True

        Catch
        End Try
    End Sub
    Public Sub ShowCustomerInformation(ByVal CustomerAction As Integer)

        Dim myCustomer As frmCustomer

        If CustomerAction = 0 Then
            myCustomer = New frmCustomer("0")
        ElseIf cCustomer.CustomerIndex = "" Or CustomerAction = -1 Then
            myCustomer = New frmCustomer("")
        Else
            myCustomer = New frmCustomer(cCustomer.CustomerIndex)
        End If
        ' Action 0 opens with index "0" and advances with nextCustomer; -1 or an empty index opens
        ' with "".
        If CustomerAction = 0 Then myCustomer.nextCustomer()
        myCustomer.ShowDialog()
        ' A form shown with ShowDialog is not disposed on close, so it is disposed here.
        myCustomer.Dispose()
    End Sub
End Module
