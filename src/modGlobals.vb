''' <summary>
''' Holds the program-wide constants and shared state that every module reads and writes. It names
''' the product models and defines short code strings for flange ratings, mounting types, lengths,
''' meter types and outputs. It also holds the global application, defaults and customer objects,
''' the meter collections, a change flag and the shared DataSets. The fluid calculations read
''' cApplication for the fluid type and the minimum process conditions. CheckStartup clears
''' bApplicationChangesMade after a file loads, so the loaded state does not count as an edit.
''' </summary>
Module modGlobals
    'Global Declarations for Application (General)
    Public Const AppDataPath As String = "\Databases\"
    Public Const InlineModel As String = "M22"
    Public Const InsertionModel As String = "M23"
    Public Const InlineModelStr As String = "Pro-V Model M22"
    Public Const InsertionModelStr As String = "Pro-V Model M23"
    Public Const ProductLineStr As String = "Pro-V"
    Public Const HelpMenuStr As String = "Vortex Sizing Help..."

    ''' <summary>
    ''' Built once, when the module is first used, from the executable's folder.
    ''' </summary>
    Public helpfile As String = Application.StartupPath + "\selectvortex.hlp" 'the help file

    Public cApplication As clsApplicationInfo
    Public cDefaults As clsDefaults
    Public cCustomer As clsCustomer

    'Global Declarations for Viewing
    Public colSizedMeters As Collection
    Public colSpecifiedMeters As Collection

    Public bApplicationChangesMade As Boolean
    Public g_SelectedMeter As Integer

    ''' <summary>
    ''' Members take 0 to 3 in declaration order, so inserting or reordering members changes the
    ''' integer each one stands for.
    ''' </summary>
    Enum FlowRateTypes
        VOLUMETRIC
        MASSFLOW
        STANDARD
        NORMAL
    End Enum

    'Global Constants - KEEP THESE THE SAME OR CUSTOMER DATABASES WILL NOT MATCH
    'Flange Types
    Public Const WAFER As String = "W"

    'Flange Ratings Designations
    Public Const ANSI_150 As String = "150"
    Public Const ANSI_300 As String = "300"
    Public Const ANSI_600 As String = "600"
    Public Const DN_PN16 As String = "16"
    Public Const DN_PN40 As String = "40"
    Public Const DN_PN64 As String = "64"

    Public Const RemoteStr As String = "R()"
    Public Const LocalStr As String = "L"

    ' Mounting Types
    Public Const CNPT As String = "CNPT"
    ''' <summary>
    ''' Each mounting code is a C or P prefix followed by a flange rating string above or NPT. Some
    ''' P codes add a trailing R.
    ''' </summary>
    Public Const C150 As String = "C150"
    Public Const C16 As String = "C16"
    Public Const C300 As String = "C300"
    Public Const C40 As String = "C40"
    Public Const C600 As String = "C600"
    Public Const C64 As String = "C64"
    Public Const PNPT As String = "PNPT"
    Public Const P150 As String = "P150"
    Public Const P16 As String = "P16"
    Public Const P300 As String = "P300"
    Public Const P40 As String = "P40"
    Public Const PNPTR As String = "PNPTR"
    Public Const P150R As String = "P150R"
    Public Const P16R As String = "P16R"
    Public Const P300R As String = "P300R"
    Public Const P40R As String = "P40R"
    Public Const P600R As String = "P600R"
    Public Const P600 As String = "P600"
    Public Const P64R As String = "P64R"
    Public Const P64 As String = "P64"



    Public Const StandardLength As String = "SL"
    Public Const CompactLength As String = "CL"
    Public Const ExtendedLength As String = "EL"

    ''' <summary>
    ''' These are meter type codes. The two EM variants are hyphenated, unlike the others.
    ''' </summary>
    Public Const V_METER As String = "V"
    Public Const VT_METER As String = "VT"
    Public Const VTP_METER As String = "VTP"
    Public Const VTEM_METER As String = "VT-EM"
    Public Const VTPEM_METER As String = "VTP-EM"
    Public Const VTEP_METER As String = "VTEP"

    'Outputs
    Public Const LOOP_OUTPUT As String = "1AHL"
    Public Const LOOP_POWERED As String = "DCL"

    Public Const ONE_OUTPUT As String = "1AH"

    Public Const NO_ALARM_MODBUS_OUTPUT As String = "1AM"

    ''' <summary>
    ''' These are full display descriptions, not short codes like the output constants above.
    ''' </summary>
    Public Const HART_ONLY As String = "One analog output (4-20 mA), one pulse, HART"
    Public Const MODBUS_ONLY As String = "One analog output (4-20 mA), one pulse, MODBUS"

    'Global Database Interconnections
    Public dsgDataSetUnits As New DataSet
    ''' <summary>
    ''' Each DataSet is created empty at module initialization and shared program-wide.
    ''' </summary>
    Public dsgDataSetMeters As New DataSet
    Public dsDataSetM22Features As New DataSet
    Public dsDataSetM23Features As New DataSet


End Module
