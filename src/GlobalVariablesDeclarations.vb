Option Explicit On
Option Strict On

Module GlobalVariables
    Public ActiveDesign As String = ""
    ''' <summary>
    ''' Unlike ActiveDesign, this starts as Nothing rather than "".
    ''' </summary>
    Public ActivePanel As String

    ''' <summary>
    ''' This is a structure, so copying an array element into a variable and editing it leaves the
    ''' array unchanged. Edit through the indexed element instead.
    ''' </summary>
    Public Structure stManhattanCheckerList
        Dim Register As stRegisterList
        Dim ValueHex As String
        Dim NewValueHex As String
        Dim Explained As String
        Dim Warning As String

        Sub New(ByVal register As stRegisterList, ByVal valueHex As String, ByVal newValueHex As String, ByVal explained As String, ByVal warning As String)
            ' VB names ignore case, so each parameter hides its field and only Me. reaches the
            ' field; dropping Me. would assign the parameter to itself.
            Me.Register = register
            Me.ValueHex = valueHex
            Me.NewValueHex = newValueHex
            Me.Explained = explained
            Me.Warning = warning
        End Sub
    End Structure

    ''' <summary>
    ''' Unlike the hex-string variant above, this one keeps the old and new values as Integers. The
    ''' implicit parameterless constructor leaves Explained and Warning as Nothing.
    ''' </summary>
    Public Structure stCheckerList
        Dim Register As stRegisterList
        Dim Value As Integer
        Dim NewValue As Integer
        Dim Explained As String
        Dim Warning As String

        Sub New(ByVal register As stRegisterList, ByVal value As Integer, ByVal newValue As Integer, ByVal explained As String, ByVal warning As String)
            Me.Register = register
            Me.Value = value
            Me.NewValue = newValue
            Me.Explained = explained
            Me.Warning = warning
        End Sub
    End Structure
    ''' <summary>
    ''' VB array bounds are inclusive: this holds 201 entries (0 to 200), and the one below holds
    ''' 401 (0 to 400).
    ''' </summary>
    Public CheckerList(200) As stCheckerList
    Public ManhattanCheckerList(400) As stManhattanCheckerList
    Public TotalCheckerList As Integer
    '***********************************************************************************************
    '*********************************** PMBUS PROTOCOL ********************************************
    '***********************************************************************************************
    ' Declares structure STPMBUSCOMMAND
    Public Structure stPMBusCommand
        ''' <summary>
        ''' As a Byte, the code is limited to 0–255.
        ''' </summary>
        Dim Code As Byte
        Dim Command As String
        Dim Type As String
        Dim NumberOfBytes As Integer

        Sub New(ByVal Code As Byte, ByVal Command As String, ByVal Type As String, ByVal NumberOfBytes As Integer)
            Me.Code = Code
            Me.Command = Command
            Me.Type = Type
            Me.NumberOfBytes = NumberOfBytes
        End Sub
    End Structure

    Public Structure DetectedDevice
        Dim i2cAddress As String
        Dim pmbusAddress1 As String
        Dim pmbusAddress2 As String
        Dim partNumber As String
        Dim siliconVersion As String

        Sub New(ByVal i2cAddress As String, ByVal pmbusAddress1 As String, ByVal pmbusAddress2 As String, _
                ByVal partNumber As String, ByVal siliconVersion As String)

            Me.i2cAddress = i2cAddress
            Me.pmbusAddress1 = pmbusAddress1
            Me.pmbusAddress2 = pmbusAddress2
            Me.partNumber = partNumber
            Me.siliconVersion = siliconVersion
        End Sub
    End Structure

    ''' <summary>
    ''' Members come in pairs where MAX = MIN + 1 and MIN is even, for example LOOP_2_CURRENT_MIN =
    ''' 2 and MAX = 3. Value Mod 2 tells the two apart, and inserting a member would shift every
    ''' later pair.
    ''' </summary>
    Public Enum MuxedMinMax As Integer
        LOOP_1_CURRENT_MIN = 0
        LOOP_1_CURRENT_MAX = 1
        LOOP_2_CURRENT_MIN = 2
        LOOP_2_CURRENT_MAX = 3
        LOOP_1_INPUT_CURRENT_MIN = 4
        LOOP_1_INPUT_CURRENT_MAX = 5
        LOOP_2_INPUT_CURRENT_MIN = 6
        LOOP_2_INPUT_CURRENT_MAX = 7
        LOOP_1_OUTPUT_VOLTAGE_MIN = 8
        LOOP_1_OUTPUT_VOLTAGE_MAX = 9
        LOOP_2_OUTPUT_VOLTAGE_MIN = 10
        LOOP_2_OUTPUT_VOLTAGE_MAX = 11
        INPUT_VOLTAGE_MIN = 12
        INPUT_VOLTAGE_MAX = 13
        TEMP1_MIN = 14
        TEMP1_MAX = 15
        TEMP2_MIN = 16
        TEMP2_MAX = 17
    End Enum

    Public OTFaultLimit As Integer
    Public OTWarnLimit As Integer

    '***********************************************************************************************
    '********************************* GUI VARIABLES ***********************************************
    '***********************************************************************************************
    Public AutoWrite As Boolean
    Public AutoLoadFormerDesign As Boolean
    ''' <summary>
    ''' These are named Boolean flags: True means signed and False means unsigned.
    ''' </summary>
    Public Const SIGNED As Boolean = True
    Public Const UNSIGNED As Boolean = False

    ' ********************************************************************************************
    ' Declares global constants values
    ' ********************************************************************************************
    Public Board As New BoardClass()
    Public Device As New List(Of DeviceClass)
    Public DeviceStatus As New List(Of DeviceStatusUC)

    Public RegisterModified As Boolean = False
    Public ShowFloatingStatus As Boolean = False
    Public EnableMouseOverTip As Boolean
    Public OnlineMode As Boolean = True

    Public LastEnergyCountIn As Single = 0.0F
    Public LastEnergyCountOut As Single = 0.0F
    Public LastSampleCountIn As Integer = 0
    Public LastSampleCountOut As Integer = 0
    Public MaxDirectFormatValue As Single = 83804160000.0F
    ''' <summary>
    ''' This equals 2^24 − 1, the largest value that fits in 24 unsigned bits.
    ''' </summary>
    Public MaxSampleCount As Integer = 16777215
    Public ShowRegisterMapFirst As Boolean = True
    Public EnableTelemetryUpdate As Boolean = True
    Public ValidValue As Boolean = True
    Public SalemPH7PH8Update As Boolean = False
    Public DoNotShowScanOptionAgain As Boolean = False
    Public EnableCRC8 As Boolean = True
    Public SkipReservedAddresses As Boolean = True


    '****** POWER DEVICES ******
    ' Declare configuration file variables; only these variables are updated in file
    ' when it is loaded or written

    Public ConfigFile(15) As DeviceClass   ' Use only for buffer and temporary save

    Public TotalDevice As Integer = 0

    '****** GLOBAL VARIABLES ******
    Public SelectedDeviceIndex As Integer = 0    ' Stores the index of selected device currently in use
    Public SelectedLoopIndex As Integer = 0      ' Stores the index of selected loop in use

    Public Xscale As Single
    Public Yscale As Single

    Public Const MAXLOOPS As Integer = 4        ' Defines number of loops
    Public Const MAXDEVICE As Integer = 99        ' Defines maximum value of power device address (should be 99)

    Public CsvSeparator As String = ","        ' Defines CSV separator depending on PC Regional options
    Public StartupMainUI As String = "GUI Design"       ' Defines which main UI BelbeTia should start on (GUI design or sequence progamming)
    Public SvidTxLoopEn As Boolean

    ''' <summary>
    ''' This value is stored on its own. Nothing here recomputes it when the resistor values below
    ''' change.
    ''' </summary>
    Public VauxDividerRatio As Single = 0.071F
    Public VauxResistorHigh As Single = 13000.0F
    Public VauxResistorLow As Single = 1000.0F
    Public VR1256Mode As Boolean = False

    '****** FILES ******
    Public Const CONST_CONFIG_FILE As Integer = 1    ' Defines integer associated to type of file
    Public Const CONST_ATE_FILE As Integer = 2        ' Defines integer associated to type of file
    Public Const CONST_INTEL_HEX_FILE As Integer = 3    ' Defines integer associated to type of file

    '****** FLASH FUNCTIONS *******
    Public NackPosition As Integer          ' Stores Acknowldgement position (0 = success, other value = first byte to return a NACK)
    Public ReceivedPEC As String            ' PEC received with data
    Public CalculatedPEC As String          ' Calculated PEC
    Public CorrectTxPEC As String          ' Calculated PEC and Ack integrated if incorrect (for sequence write and Hex write)
    Public TransmittedPEC As String   ' PEC transmitted in sequence
    Public ClearFaultsGo As Boolean         ' True if user wants to clear faults before entering flash mode

    ' The order of registers must remain during the flash sequence
    Public VccRegister(7) As String
    Public VdrvRegister(7) As String
    Public TempRegister0(7) As String
    Public TempRegister1(7) As String
    ''' <summary>
    ''' Bounds (7, 4) give 8 × 5 entries, indexed 0–7 by 0–4.
    ''' </summary>
    Public VinRegister(7, 4) As String
    Public VoutModeRegister(7, 4) As String
    Public VoutRegister(7, 4) As String
    Public IoutRegister(7, 4) As String
    Public FaultRegister(7, 4) As String
    Public PowerStage As String

End Module

Public Structure stRegisterList
    Dim Address As Integer
    Dim Offset As Integer
    Dim Length As Integer
    Dim Name As String

    ''' <summary>
    ''' The argument order (name, address, offset, length) differs from the field order, so
    ''' positional calls must put the name first.
    ''' </summary>
    Sub New(ByVal name As String, ByVal address As Integer, ByVal offset As Integer, ByVal length As Integer)
        Me.Address = address
        Me.Offset = offset
        Me.Length = length
        Me.Name = name
    End Sub
End Structure
