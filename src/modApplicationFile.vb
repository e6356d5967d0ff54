Imports System.Reflection

''' <summary>
''' Saving and opening a sizing file (.vta): a DataSet's XML with its schema, one table per kind of
''' data (Application, Pipe, Condition with the minimum, nominal and maximum rows in that order,
''' Customer, Meter with one row per specified meter, Accessories with the 1-based number of the
''' meter each selected accessory belongs to). A column holds each property of the same name.
''' </summary>
Module modApplicationFile
    Public Sub StoreApplicationData(ByVal sFileName As String)
        Dim dsFile As New DataSet("VortexSizer")
        Dim iMeter As Integer = 0

        dsFile.Tables.Add("Accessories")
        dsFile.Tables("Accessories").Columns.Add("Meter", GetType(Integer))
        dsFile.Tables("Accessories").Columns.Add("Qty")
        dsFile.Tables("Accessories").Columns.Add("OrderCode")
        dsFile.Tables("Accessories").Columns.Add("Description")
        AddObjectRow(dsFile, "Application", cApplication)
        AddObjectRow(dsFile, "Pipe", cApplication.cPipeData)
        AddObjectRow(dsFile, "Condition", cApplication.cProcessCondMin)
        AddObjectRow(dsFile, "Condition", cApplication.cProcessCondNom)
        AddObjectRow(dsFile, "Condition", cApplication.cProcessCondMax)
        AddObjectRow(dsFile, "Customer", cCustomer)
        ' colSpecifiedMeters is Nothing after a database load.
        If Not colSpecifiedMeters Is Nothing Then
            For Each cMeter As clsSpecifiedMeter In colSpecifiedMeters
                iMeter += 1
                AddObjectRow(dsFile, "Meter", cMeter)
                For Each drAccessory As DataRow In cMeter.SelectedAccessories.Tables("Accessories").Rows
                    dsFile.Tables("Accessories").Rows.Add(iMeter, drAccessory("Qty"), drAccessory("OrderCode"), drAccessory("Description"))
                Next
            Next
        End If
        dsFile.WriteXml(sFileName, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>
    ''' Reads a file written by StoreApplicationData into cApplication, cCustomer and a new
    ''' colSpecifiedMeters; a file that cannot be read throws.
    ''' </summary>
    Public Sub LoadApplicationData(ByVal sFileName As String)
        Dim dsFile As New DataSet
        Dim colMeters As New Collection
        Dim cMeter As clsSpecifiedMeter
        Dim dsAccessories As DataSet

        dsFile.ReadXml(sFileName)
        ReadObjectRow(dsFile.Tables("Application").Rows(0), cApplication)
        ReadObjectRow(dsFile.Tables("Pipe").Rows(0), cApplication.cPipeData)
        ReadObjectRow(dsFile.Tables("Condition").Rows(0), cApplication.cProcessCondMin)
        ReadObjectRow(dsFile.Tables("Condition").Rows(1), cApplication.cProcessCondNom)
        ReadObjectRow(dsFile.Tables("Condition").Rows(2), cApplication.cProcessCondMax)
        ReadObjectRow(dsFile.Tables("Customer").Rows(0), cCustomer)
        ' The Meter table is made by its first row, so a file without meters has none.
        If dsFile.Tables.Contains("Meter") Then
            For Each drMeter As DataRow In dsFile.Tables("Meter").Rows
                cMeter = New clsSpecifiedMeter
                ReadObjectRow(drMeter, cMeter)
                dsAccessories = cMeter.SelectedAccessories
                For Each drAccessory As DataRow In dsFile.Tables("Accessories").Select("Meter = " & (colMeters.Count + 1))
                    dsAccessories.Tables("Accessories").Rows.Add(drAccessory("Qty"), drAccessory("OrderCode"), drAccessory("Description"))
                Next
                cMeter.SelectedAccessories = dsAccessories
                colMeters.Add(cMeter)
            Next
        End If
        colSpecifiedMeters = colMeters
    End Sub

    ''' <summary>
    ''' The properties a file keeps of an object: those it can read and write, but not its DataSets.
    ''' </summary>
    Private Function FileProperties(ByVal oObject As Object) As List(Of PropertyInfo)
        Dim colProperties As New List(Of PropertyInfo)
        For Each pProperty As PropertyInfo In oObject.GetType.GetProperties(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If pProperty.CanRead And pProperty.CanWrite And Not pProperty.PropertyType Is GetType(DataSet) Then colProperties.Add(pProperty)
        Next
        Return colProperties
    End Function

    ''' <summary>
    ''' Adds a row of oObject's properties to table sTable, making the table on first use; an enum is
    ''' kept as its name.
    ''' </summary>
    Private Sub AddObjectRow(ByVal dsFile As DataSet, ByVal sTable As String, ByVal oObject As Object)
        Dim drRow As DataRow
        Dim oValue As Object
        If Not dsFile.Tables.Contains(sTable) Then
            dsFile.Tables.Add(sTable)
            For Each pProperty As PropertyInfo In FileProperties(oObject)
                dsFile.Tables(sTable).Columns.Add(pProperty.Name, If(pProperty.PropertyType.IsEnum, GetType(String), pProperty.PropertyType))
            Next
        End If
        drRow = dsFile.Tables(sTable).NewRow
        For Each pProperty As PropertyInfo In FileProperties(oObject)
            oValue = pProperty.GetValue(oObject, Nothing)
            If pProperty.PropertyType.IsEnum Then oValue = oValue.ToString
            drRow(pProperty.Name) = If(oValue, DBNull.Value)
        Next
        dsFile.Tables(sTable).Rows.Add(drRow)
    End Sub

    ''' <summary>
    ''' Sets oObject's properties from the row's columns of the same names; empty columns are skipped.
    ''' </summary>
    Private Sub ReadObjectRow(ByVal drRow As DataRow, ByVal oObject As Object)
        Dim oValue As Object
        For Each pProperty As PropertyInfo In FileProperties(oObject)
            oValue = drRow(pProperty.Name)
            If Not IsDBNull(oValue) Then
                If pProperty.PropertyType.IsEnum Then oValue = [Enum].Parse(pProperty.PropertyType, CStr(oValue))
                pProperty.SetValue(oObject, oValue, Nothing)
            End If
        Next
    End Sub
End Module
