''' <summary>
''' Two data-holder classes describe a flow meter: clsSizedMeters holds one sizing result, and
''' clsSpecifiedMeter holds the order details of the meter that was chosen. In clsSizedMeters, most
''' measured values (flows, velocities, pressure drop) are stored with their own unit string and
''' their own warning string. The Reynolds limits instead pair a number with an integer rating and a
''' warning. The string constructor picks which model object to create from the meter text, so only
''' one of cMeterM22 and cMeterM23 is ever set, and the other stays Nothing. clsSpecifiedMeter keeps
''' two accessory DataSets and hands out copies of them, while every other field is a plain get/set
''' value.
''' </summary>
Public Class clsSizedMeters
    'Definitions
    Private sMeterType As String
    ''' <summary>
    ''' The flow limits, velocities and pressure drop each use three fields: a number, a separate
    ''' unit string and a warning string. Nothing in this class converts between units, so a caller
    ''' must read the unit field together with its value.
    ''' </summary>
    Private dblMeterMinimumFlow As Double
    Private sMeterMinimumFlowUnit As String
    Private sMinFlowWarning As String
    Private dblMeterMaximumFlow As Double
    Private sMeterMaximumFlowUnit As String
    Private sMaxFlowWarning As String
    ''' <summary>
    ''' The pressure drop is stored as calculated and is not checked against any limit here; a
    ''' caller fills in sPressureDropWarning.
    ''' </summary>
    Private dblPressureDrop As Double
    Private sPressureDropUnits As String
    Private sPressureDropWarning As String
    ''' <summary>
    ''' The Reynolds limits have no unit field, because they are dimensionless, and carry an integer
    ''' rating next to the value and the warning text.
    ''' </summary>
    Private dblMinimumReynolds As Double
    Private iMinReyRating As Integer
    Private sMinReyWarning As String
    Private dblMaximumReynolds As Double
    Private iMaxReyRating As Integer
    Private sMaxReyWarning As String
    ''' <summary>
    ''' Minimum, nominal and maximum velocity are separate fields, and nothing enforces their order
    ''' (min &lt;= nominal &lt;= max), so callers must keep it themselves.
    ''' </summary>
    Private dblMinimumVelocity As Double
    Private sMinimumVelocityUnit As String
    Private sMinVelocityWarning As String
    Private dblNominalVelocity As Double
    Private sNominalVelocityUnit As String
    Private sNomVelocityWarning As String
    Private dblMaximumVelocity As Double
    Private sMaximumVelocityUnit As String
    Private sMaxVelocityWarning As String
    ''' <summary>
    ''' The velocity range is stored as given and is not derived here from the minimum and maximum
    ''' velocity fields.
    ''' </summary>
    Private dblVelocityRange As Double
    Private sVelocityRangeUnits As String
    Private sVelRangeWarning As String
    ''' <summary>
    ''' The string constructor starts this flag at True, so a meter counts as suitable until a
    ''' caller sets it to False.
    ''' </summary>
    Private bApplicationSuitability As Boolean
    Private sApplicationWarning As String
    ''' <summary>
    ''' This Boolean is separate from the ApplicationWarning text, and no code here keeps the two
    ''' consistent.
    ''' </summary>
    Private bAppWarning As Boolean

    ''' <summary>
    ''' Which of these two is created depends on the text passed to New(sMeter), and callers must
    ''' check for Nothing before they use either one.
    ''' </summary>
    Public cMeterM22 As clsModelM22
    Public cMeterM23 As clsModelM23

    ''' <summary>
    ''' The parameterless constructor sets nothing, so numbers are 0, the Booleans (suitability
    ''' included) are False, strings are Nothing and both model objects are Nothing.
    ''' </summary>
    Public Sub New()
    End Sub

    'Public Properties of the class
    Public Property MeterType() As String
        Get
            ' This returns the text that was passed to New(sMeter), exactly as it was given.
            Return sMeterType
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Public Property MeterMinimumFlow() As Double
        Get
            Return dblMeterMinimumFlow
        End Get
        Set(ByVal Value As Double)
            dblMeterMinimumFlow = Value
        End Set
    End Property
    Public Property MeterMinimumFlowUnit() As String
        Get
            Return sMeterMinimumFlowUnit
        End Get
        Set(ByVal Value As String)
            sMeterMinimumFlowUnit = Value
        End Set
    End Property
    Public Property MinFlowWarning() As String
        Get
            Return sMinFlowWarning
        End Get
        Set(ByVal Value As String)
            sMinFlowWarning = Value
        End Set
    End Property
    Public Property MeterMaximumFlow() As Double
        Get
            Return dblMeterMaximumFlow
        End Get
        Set(ByVal Value As Double)
            dblMeterMaximumFlow = Value
        End Set
    End Property
    Public Property MeterMaximumFlowUnit() As String
        Get
            Return sMeterMaximumFlowUnit
        End Get
        Set(ByVal Value As String)
            sMeterMaximumFlowUnit = Value
        End Set
    End Property
    Public Property MaxFlowWarning() As String
        Get
            Return sMaxFlowWarning
        End Get
        Set(ByVal Value As String)
            sMaxFlowWarning = Value
        End Set
    End Property
    Public Property PressureDrop() As Double
        Get
            Return dblPressureDrop
        End Get
        Set(ByVal Value As Double)
            dblPressureDrop = Value
        End Set
    End Property
    Public Property PressureDropUnits() As String
        Get
            Return sPressureDropUnits
        End Get
        Set(ByVal Value As String)
            sPressureDropUnits = Value
        End Set
    End Property
    Public Property PressureDropWarning() As String
        Get
            Return sPressureDropWarning
        End Get
        Set(ByVal Value As String)
            sPressureDropWarning = Value
        End Set
    End Property
    Public Property MinimumReynolds() As Double
        Get
            Return dblMinimumReynolds
        End Get
        Set(ByVal Value As Double)
            dblMinimumReynolds = Value
        End Set
    End Property
    ''' <summary>
    ''' The integer rating is kept apart from the Reynolds value, and no mapping between the two is
    ''' done in this class.
    ''' </summary>
    Public Property MinReyRating() As Integer
        Get
            Return iMinReyRating
        End Get
        Set(ByVal Value As Integer)
            iMinReyRating = Value
        End Set
    End Property
    Public Property MinReyWarning() As String
        Get
            Return sMinReyWarning
        End Get
        Set(ByVal Value As String)
            sMinReyWarning = Value
        End Set
    End Property
    Public Property MaximumReynolds() As Double
        Get
            Return dblMaximumReynolds
        End Get
        Set(ByVal Value As Double)
            dblMaximumReynolds = Value
        End Set
    End Property
    Public Property MaxReyRating() As Integer
        Get
            Return iMaxReyRating
        End Get
        Set(ByVal Value As Integer)
            iMaxReyRating = Value
        End Set
    End Property
    Public Property MaxReyWarning() As String
        Get
            Return sMaxReyWarning
        End Get
        Set(ByVal Value As String)
            sMaxReyWarning = Value
        End Set
    End Property
    Public Property MinimumVelocity() As Double
        Get
            Return dblMinimumVelocity
        End Get
        Set(ByVal Value As Double)
            dblMinimumVelocity = Value
        End Set
    End Property
    Public Property MinimumVelocityUnit() As String
        Get
            Return sMinimumVelocityUnit
        End Get
        Set(ByVal Value As String)
            sMinimumVelocityUnit = Value
        End Set
    End Property
    Public Property MinVelocityWarning() As String
        Get
            Return sMinVelocityWarning
        End Get
        Set(ByVal Value As String)
            sMinVelocityWarning = Value
        End Set
    End Property
    Public Property NominalVelocity() As Double
        Get
            Return dblNominalVelocity
        End Get
        Set(ByVal Value As Double)
            dblNominalVelocity = Value
        End Set
    End Property
    Public Property NominalVelocityUnit() As String
        Get
            Return sNominalVelocityUnit
        End Get
        Set(ByVal Value As String)
            sNominalVelocityUnit = Value
        End Set
    End Property
    Public Property NomVelocityWarning() As String
        Get
            Return sNomVelocityWarning
        End Get
        Set(ByVal Value As String)
            sNomVelocityWarning = Value
        End Set
    End Property
    Public Property MaximumVelocity() As Double
        Get
            Return dblMaximumVelocity
        End Get
        Set(ByVal Value As Double)
            dblMaximumVelocity = Value
        End Set
    End Property
    Public Property MaximumVelocityUnit() As String
        Get
            Return sMaximumVelocityUnit
        End Get
        Set(ByVal Value As String)
            sMaximumVelocityUnit = Value
        End Set
    End Property
    Public Property MaxVelocityWarning() As String
        Get
            Return sMaxVelocityWarning
        End Get
        Set(ByVal Value As String)
            sMaxVelocityWarning = Value
        End Set
    End Property
    Public Property VelocityRange() As Double
        Get
            Return dblVelocityRange
        End Get
        Set(ByVal Value As Double)
            dblVelocityRange = Value
        End Set
    End Property
    Public Property VelocityRangeUnits() As String
        Get
            Return sVelocityRangeUnits
        End Get
        Set(ByVal Value As String)
            sVelocityRangeUnits = Value
        End Set
    End Property
    Public Property VelRangeWarning() As String
        Get
            Return sVelRangeWarning
        End Get
        Set(ByVal Value As String)
            sVelRangeWarning = Value
        End Set
    End Property
    ''' <summary>
    ''' The default here depends on the constructor: it is True after New(sMeter) and False after
    ''' New().
    ''' </summary>
    Public Property ApplicationSuitability() As Boolean
        Get
            Return bApplicationSuitability
        End Get
        Set(ByVal Value As Boolean)
            bApplicationSuitability = Value
        End Set
    End Property
    Public Property ApplicationWarning() As String
        Get
            Return sApplicationWarning
        End Get
        Set(ByVal Value As String)
            sApplicationWarning = Value
        End Set
    End Property
    Public Property AppWarning() As Boolean
        Get
            Return bAppWarning
        End Get
        Set(ByVal Value As Boolean)
            bAppWarning = Value
        End Set
    End Property


    ''' <summary>
    ''' The meter text is compared with "MODEL_M22" using VB's = operator, which is case-sensitive
    ''' under the default binary comparison. For example, "MODEL_M22" creates cMeterM22, while
    ''' "model_m22", "MODEL_M23", "" or Nothing all fall to the Else branch and create cMeterM23.
    ''' </summary>
    Public Sub New(ByVal sMeter As String)
        If sMeter = "MODEL_M22" Then 'Model_M22 (Standard)
            cMeterM22 = New clsModelM22
        Else 'Model_M23
            cMeterM23 = New clsModelM23
        End If

        ' The raw text is kept, not the branch that was taken, so MeterType may read "XYZ" even
        ' though an M23 model was created.
        sMeterType = sMeter
        bApplicationSuitability = True
        ' The warnings start as "" rather than Nothing, so callers can append to them or compare
        ' them with "" without a null check. This holds only after this constructor, not after
        ' New().
        sMinFlowWarning = ""
        sMaxFlowWarning = ""
        sPressureDropWarning = ""
        sMinReyWarning = ""
        sMaxReyWarning = ""
        sMinVelocityWarning = ""
        sNomVelocityWarning = ""
        sMaxVelocityWarning = ""
        sVelRangeWarning = ""
        sApplicationWarning = ""


    End Sub

End Class

''' <summary>
''' clsSpecifiedMeter holds the order and specification data for one chosen meter, along with its
''' accessories, printing flags and free-text warnings and notes.
''' </summary>
Public Class clsSpecifiedMeter

    'Definitions
    Private dblInsideDiameter As Double
    ''' <summary>
    ''' The external zero and full scale start at 0.0, and nothing here requires that zero scale be
    ''' below full scale.
    ''' </summary>
    Private dblExtZeroScale As Double
    Private dblExtFullScale As Double
    Private sInsidiameterUnit As String
    Private sMeterSizeName As String
    Private sTagNumber As String
    Private sParentNumber As String
    Private sProcessFluid As String
    Private sElectronicsMounting As String
    Private sDisplayOptions As String
    Private sInputPower As String
    Private sOutputSignal As String
    Private sProcessTemperature As String
    ''' <summary>
    ''' The constructor stores the text "P0", not the digit, so callers should compare against the
    ''' text form.
    ''' </summary>
    Private sPressureTransducer As String '0=P0, 1=P1
    Private sEnergy As String

    ''' <summary>
    ''' The default is the text "150", set in the constructor.
    ''' </summary>
    Private sProcessConnection_Flange As String '150=Flange ANSI150 1.15 bar, 300=Flange ANSI300 51 bar
    Private sConnectionMaterial As String
    Private sProbeLength_MeterSize As String
    ''' <summary>
    ''' The constructor stores the full material text, not "0", so the value is display text rather
    ''' than a code.
    ''' </summary>
    Private sMeterMaterial As String '0= st.st. 1.4404 / 316 L, 1=Hastelloy B2

    ''' <summary>
    ''' The selected table has Qty, OrderCode and Description columns, while the available table has
    ''' only OrderCode and Description. Code that copies rows from one to the other must add Qty
    ''' itself.
    ''' </summary>
    Private dsSelectedAccessories As DataSet
    Private dsAvailableAccessories As DataSet

    Private sWarnings As String 'Used to store warnings for a specified meter such as Temperature Limit reached

    Private sSerialNumber As String 'Serial number of specified meter
    Private sSpecialNotes As String 'Special Notes

    Private bPrintInfo As Boolean
    ''' <summary>
    ''' The meter index is not set in the constructor, so it starts at 0 until a caller assigns it.
    ''' </summary>
    Private iMeterIndex As Integer 'Meter index of specified meter 
    Private bHasBeenPrinted As Boolean 'Boolean for whether meter has been printed

    'Public Properties of the class
    Public Property InsideDiameter() As Double
        Get
            Return dblInsideDiameter
        End Get
        Set(ByVal Value As Double)
            dblInsideDiameter = Value
        End Set
    End Property
    Public Property ExtZeroScale() As Double
        Get
            Return dblExtZeroScale
        End Get
        Set(ByVal Value As Double)
            dblExtZeroScale = Value
        End Set
    End Property
    Public Property ExtFullScale() As Double
        Get
            Return dblExtFullScale
        End Get
        Set(ByVal Value As Double)
            dblExtFullScale = Value
        End Set
    End Property
    Public Property InsidiameterUnit() As String
        Get
            Return sInsidiameterUnit
        End Get
        Set(ByVal Value As String)
            sInsidiameterUnit = Value
        End Set
    End Property


    Public Property MeterSizeName() As String
        Get
            Return sMeterSizeName
        End Get
        Set(ByVal Value As String)
            sMeterSizeName = Value
        End Set
    End Property
    Public Property TagNumber() As String
        Get
            Return sTagNumber
        End Get
        Set(ByVal Value As String)
            sTagNumber = Value
        End Set
    End Property
    Public Property ParentNumber() As String
        Get
            Return sParentNumber
        End Get
        Set(ByVal Value As String)
            sParentNumber = Value
        End Set
    End Property
    Public Property ProcessFluid() As String
        Get
            Return sProcessFluid
        End Get
        Set(ByVal Value As String)
            sProcessFluid = Value
        End Set
    End Property
    Public Property ElectronicsMounting() As String
        Get
            Return sElectronicsMounting
        End Get
        Set(ByVal Value As String)
            sElectronicsMounting = Value
        End Set
    End Property
    Public Property DisplayOptions() As String
        Get
            Return sDisplayOptions
        End Get
        Set(ByVal Value As String)
            sDisplayOptions = Value
        End Set
    End Property
    Public Property InputPower() As String
        Get
            Return sInputPower
        End Get
        Set(ByVal Value As String)
            sInputPower = Value
        End Set
    End Property
    Public Property OutputSignal() As String
        Get
            Return sOutputSignal
        End Get
        Set(ByVal Value As String)
            sOutputSignal = Value
        End Set
    End Property
    Public Property ProcessTemperature() As String
        Get
            Return sProcessTemperature
        End Get
        Set(ByVal Value As String)
            sProcessTemperature = Value
        End Set
    End Property
    Public Property PressureTransducer() As String
        Get
            Return sPressureTransducer
        End Get
        Set(ByVal Value As String)
            sPressureTransducer = Value
        End Set
    End Property


    Public Property ProcessConnection_Flange() As String
        Get
            Return sProcessConnection_Flange
        End Get
        Set(ByVal Value As String)
            sProcessConnection_Flange = Value
        End Set
    End Property
    Public Property ConnectionMaterial() As String
        Get
            Return sConnectionMaterial
        End Get
        Set(ByVal Value As String)
            sConnectionMaterial = Value
        End Set
    End Property
    Public Property ProbeLength_MeterSize() As String
        Get
            Return sProbeLength_MeterSize
        End Get
        Set(ByVal Value As String)
            sProbeLength_MeterSize = Value
        End Set
    End Property
    Public Property MeterMaterial() As String
        Get
            Return sMeterMaterial
        End Get
        Set(ByVal Value As String)
            sMeterMaterial = Value
        End Set
    End Property

    ''' <summary>
    ''' DataSet.Copy returns a new DataSet with the same schema and rows. Edits to the returned
    ''' object therefore never reach the stored one, and a caller must assign the changed DataSet
    ''' back through the setter.
    ''' </summary>
    Public Property SelectedAccessories() As DataSet
        Get
            Return dsSelectedAccessories.Copy()

        End Get
        Set(ByVal Value As DataSet)
            ' The passed DataSet is stored by reference, so the caller and this object share it
            ' after the call. AcceptChanges then commits pending edits on that shared object: rows
            ' marked Added or Modified become Unchanged, and rows marked Deleted are removed. If
            ' Value is Nothing, the field is set first and AcceptChanges then throws a
            ' NullReferenceException.
            dsSelectedAccessories = Value
            dsSelectedAccessories.AcceptChanges()
        End Set
    End Property
    Public Property AvailableAccessories() As DataSet
        Get
            ' As with SelectedAccessories, the getter returns a separate copy, so changes to it
            ' have no effect until it is set back.
            Return dsAvailableAccessories.Copy()

        End Get
        Set(ByVal Value As DataSet)
            ' The same sharing and AcceptChanges behaviour as the selected-accessories setter
            ' applies here.
            dsAvailableAccessories = Value
            dsAvailableAccessories.AcceptChanges()
        End Set
    End Property
    ''' <summary>
    ''' The property is named SpecifiedMeterWarnings but reads and writes sWarnings, which the
    ''' constructor starts as "".
    ''' </summary>
    Public Property SpecifiedMeterWarnings() As String
        Get
            Return sWarnings
        End Get
        Set(ByVal Value As String)
            sWarnings = Value
        End Set
    End Property
    Public Property SerialNumber() As String
        Get
            Return sSerialNumber
        End Get
        Set(ByVal Value As String)
            sSerialNumber = Value
        End Set
    End Property
    Public Property SpecialNotes() As String
        Get
            Return sSpecialNotes
        End Get
        Set(ByVal Value As String)
            sSpecialNotes = Value
        End Set
    End Property
    ''' <summary>
    ''' PrintInfo and HasBeenPrinted are independent flags, both False after construction, and this
    ''' class never sets either one.
    ''' </summary>
    Public Property PrintInfo() As Boolean
        Get
            Return bPrintInfo
        End Get
        Set(ByVal Value As Boolean)
            bPrintInfo = Value
        End Set
    End Property
    Public Property MeterIndex() As Integer
        Get
            Return iMeterIndex
        End Get
        Set(ByVal Value As Integer)
            iMeterIndex = Value
        End Set
    End Property
    Public Property HasBeenPrinted() As Boolean
        Get
            Return bHasBeenPrinted
        End Get
        Set(ByVal Value As Boolean)
            bHasBeenPrinted = Value
        End Set
    End Property

    ''' <summary>
    ''' The constructor gives every field except MeterSizeName and iMeterIndex a starting value.
    ''' MeterSizeName stays Nothing and the index stays 0.
    ''' </summary>
    Public Sub New()
        dblInsideDiameter = 0.0
        dblExtZeroScale = 0.0
        dblExtFullScale = 0.0
        sInsidiameterUnit = ""
        sTagNumber = ""
        sParentNumber = ""
        sProcessFluid = ""
        sElectronicsMounting = ""
        sDisplayOptions = ""
        sInputPower = ""
        sOutputSignal = ""
        sProcessTemperature = ""
        ' The pressure transducer, flange and materials get fixed defaults here, so a new meter
        ' already carries a complete standard specification for these fields.
        sPressureTransducer = "P0"
        sProcessConnection_Flange = "150"
        sConnectionMaterial = "st.st. 1.4404 / 316 L"

        sProbeLength_MeterSize = ""
        sMeterMaterial = "st.st. 1.4404 / 316 L"

        ' Columns.Add with only a name creates String columns, so Qty holds text and must be
        ' parsed before any arithmetic.
        dsSelectedAccessories = New DataSet
        dsSelectedAccessories.Tables.Add("Accessories")
        dsSelectedAccessories.Tables("Accessories").Columns.Add("Qty")
        dsSelectedAccessories.Tables("Accessories").Columns.Add("OrderCode")
        dsSelectedAccessories.Tables("Accessories").Columns.Add("Description")

        ' The available list uses the same table name, "Accessories", so code can reach either
        ' DataSet through Tables("Accessories").
        dsAvailableAccessories = New DataSet
        dsAvailableAccessories.Tables.Add("Accessories")
        dsAvailableAccessories.Tables("Accessories").Columns.Add("OrderCode")
        dsAvailableAccessories.Tables("Accessories").Columns.Add("Description")
        ' The warnings, serial number and notes start as "" so they can be appended to or printed
        ' without null checks.
        sWarnings = ""
        sSerialNumber = ""
        sSpecialNotes = ""
        bPrintInfo = False
        bHasBeenPrinted = False
    End Sub

End Class
