' Holds program-wide state and code tables shared across modules. These include order-code strings
' for models, flanges, lengths, meter types and outputs, plus the application, defaults, customer
' and meter-collection objects. The class-typed globals stay Nothing until InitializeGlobals
' creates them before the main form runs, so code such as the fluid calculations that reads
' cApplication depends on that startup order. Option Compare Binary makes string comparisons in
' this module case-sensitive.
Option Strict On
Option Explicit On
Option Compare Binary

Module modGlobals


    ''' <summary>
    ''' The explicit values let the flow basis be stored or compared as a plain integer from 0 to 3.
    ''' </summary>
    Public Enum FlowRateTypes
        VOLUMETRIC = 0
        MASSFLOW = 1
        STANDARD = 2
        NORMAL = 3
    End Enum
    ''' <summary>
    ''' Evaluated once, when the module is first used, so the help file is looked for beside the
    ''' running executable whatever the current directory is.
    ''' </summary>
    Public helpfile As String = System.Windows.Forms.Application.StartupPath & "\DalvetoSizer.hlp"

    'Meter Models

    Public Const AppDataPath As String = "\"
    Public Const InlineModel As String = "DVH"
    Public Const InsertionModel As String = "DVE"
    Public Const InlineModelStr As String = "Dalvetos Model DVH"
    Public Const InsertionModelStr As String = "Dalvetos Model DVE"

    Public Const ProductLineStr As String = "Dalvetos"
    Public Const HelpMenuStr As String = "Dalvetos Sizing Help..."

    'Flange Types
    Public Const WAFER As String = "1234567"
    ''' <summary>
    ''' ANSI and DN codes are the bare class number as text, while JIS codes add a letter prefix.
    ''' </summary>
    Public Const ANSI_150 As String = "150"
    Public Const ANSI_300 As String = "300"
    Public Const ANSI_600 As String = "600"
    Public Const DN_PN16 As String = "16"
    Public Const DN_PN40 As String = "40"
    Public Const DN_PN64 As String = "64"
    Public Const DN_PN100 As String = "100"
    Public Const JIS_10K_J1 As String = "J10"
    Public Const JIS_16K_K As String = "J16"
    Public Const JIS_20K_J2 As String = "J20"
    Public Const JIS_30K_J3 As String = "J30"
    Public Const JIS_40K_J4 As String = "J40"
    Public Const JIS_10K_Y1 As String = "Y10"
    Public Const JIS_20K_Y2 As String = "Y20"
    Public Const RemoteStr As String = ""
    Public Const RemoteStr1 As String = ""
    Public Const LocalStr As String = "S"
    Public Const CNPT As String = "PA"
    Public Const C150 As String = "PB"
    Public Const C16 As String = "PC"
    Public Const C300 As String = "PD"
    Public Const C40 As String = "PE"
    Public Const C600 As String = "PF"
    Public Const C64 As String = "PG"
    Public Const CFJ3K As String = "CFJ3K"
    Public Const PNPT As String = "PH"
    Public Const P150 As String = "PI"
    Public Const P16 As String = "PJ"
    Public Const P300 As String = "PK"
    Public Const P40 As String = "PL"
    Public Const PGJ3K As String = "PGJ3K"
    Public Const PGJ4K As String = "PGJ4K"
    Public Const PNPTR As String = "PM"
    Public Const P150R As String = "PN"
    Public Const P16R As String = "PO"
    Public Const P300R As String = "PP"
    Public Const P40R As String = "PQ"
    Public Const P600R As String = "PR"
    Public Const P64R As String = "PS"
    Public Const PGJ3R As String = "PGJ3R"
    Public Const ENPTR As String = "PT"
    Public Const E5016R As String = "PU"
    Public Const E5040R As String = "PV"
    Public Const E5064R As String = "PW"
    Public Const E150R As String = "PY"
    Public Const E300R As String = "PZ"
    Public Const E600R As String = "P1"
    ''' <summary>
    ''' These letters collide with other codes: S with LocalStr, E with VTEM_METER, and M with
    ''' NO_ALARM_MODBUS_OUTPUT and VTPEM_METER. A letter alone therefore does not say which field it
    ''' belongs to and must be compared only within its own field.
    ''' </summary>
    Public Const StandardLength As String = "S"
    Public Const CompactLength As String = "C"
    Public Const ExtendedLength As String = "E"
    'Meter Types
    Public Const V_METER As String = "V"
    Public Const VT_METER As String = "T"
    Public Const VTP_METER As String = "P"
    Public Const VTEM_METER As String = "E"
    Public Const VTPEM_METER As String = "M"
    Public Const VTEP_METER As String = "VTEP"
    'Output options
    Public Const LOOP_OUTPUT As String = "2"
    Public Const LOOP_POWERED As String = "L"
    Public Const ONE_OUTPUT As String = "H"
    Public Const NO_ALARM_MODBUS_OUTPUT As String = "M"
    Public Const SPECIAL_STUFF As String = "X"


    ''' <summary>
    ''' These are full description strings, unlike the single-letter output codes above.
    ''' </summary>
    Public Const HART_ONLY As String = "One analog output (4-20 mA), one pulse, HART"
    Public Const MODBUS_ONLY As String = "One analog output (4-20 mA), one pulse, MODBUS"

    Public cApplication As clsApplicationInfo
    Public cDefaults As clsDefaults
    Public cCustomer As clsCustomer
    ''' <summary>
    ''' These are VB Collections, so items are indexed from 1. Both are created empty by
    ''' InitializeGlobals.
    ''' </summary>
    Public colSizedMeters As Collection
    Public colSpecifiedMeters As Collection
    ''' <summary>
    ''' CheckStartup clears this after loading a file named on the command line, so a freshly opened
    ''' document starts out unchanged.
    ''' </summary>
    Public bApplicationChangesMade As Boolean

    ''' <summary>
    ''' Declared As New, these data sets exist as soon as the module loads, unlike the class-typed
    ''' globals above that wait for InitializeGlobals.
    ''' </summary>
    Public dsgDataSetUnits As New DataSet
    Public dsgDataSetMeters As New DataSet

    Public g_SelectedMeter As Integer

    Public dsDataSetM22Features As New DataSet
    Public dsDataSetM23Features As New DataSet

End Module
