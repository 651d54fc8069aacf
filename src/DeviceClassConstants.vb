''' <summary>
''' Holds the shared string and integer values that identify device families, part numbers,
''' manufacturers and settings modes, VID control methods, regulator design labels and loop status
''' slots. Other code compares against these values, so changing a value changes what matches.
''' Constants with no As clause take the type of their literal, which is String for the names and
''' Integer for the loop status indices. The two switcher-type members at the end are declared as
''' public fields rather than Const.
''' </summary>
Public Module DeviceClassConstants
 'xml file-based Device class constants
 Public Const DEVICE_BROTHER = "Brother"
 Public Const DEVICE_LUCAS = "Lucas"
 Public Const DEVICE_LUCASB = "LucasB"
 Public Const DEVICE_MANHATTAN = "Manhattan"
 Public Const DEVICE_MANHATTANSVID = "ManhattanSVID"
 Public Const DEVICE_EVSANOR = "Evsanor"
 Public Const DEVICE_EVSANORR1 = "EvsanorR1"
 Public Const DEVICE_SADDLEBACK = "Saddleback"
 Public Const DEVICE_SADDLEBACKR1 = "SaddlebackR1"
 Public Const DEVICE_SUGARLOAFR0 = "SugarloafR0"
 Public Const DEVICE_SUGARLOAFR1 = "SugarloafR1"
 Public Const DEVICE_RANGELEY = "Rangeley"
 '================================================================================================

 'PMBus PN
 Public Const PN_IR35220 = "IR35220"
 Public Const PN_IR3590 = "IR3590"
 Public Const PN_IR3595 = "IR3595"
 Public Const PN_IR3590B = "IR3590B"
 Public Const PN_IR3595B = "IR3595B"
 Public Const PN_IR38060 = "IR38060"
 Public Const PN_IR38062 = "IR38062"
 Public Const PN_IR38063 = "IR38063"
 Public Const PN_IR38064 = "IR38064"
 Public Const PN_IR38163 = "IR38163"
 Public Const PN_IR38165 = "IR38165"
 Public Const PN_IR38263 = "IR38263"
 Public Const PN_IR38265 = "IR38265"
 Public Const PN_IR38363 = "IR38363"
 Public Const PN_IR38365 = "IR38365"
 Public Const PN_IR38060R3 = "IR38060R3"
 Public Const PN_IR38062R3 = "IR38062R3"
 Public Const PN_IR38063R3 = "IR38063R3"
 Public Const PN_IR38064R3 = "IR38064R3"
 Public Const PN_IR35221 = "IR35221"
 Public Const PN_IR35221R1 = "IR35221R1"
 Public Const PN_IR35219 = "IR35219"
 Public Const PN_IR35219R0 = "IR35219R0"
 Public Const PN_IR35223 = "IR35223"
 Public Const PN_XDPE132G5A = "XDPE132G5A"
 Public Const PN_XDPE132G5B = "XDPE132G5B"
 Public Const PN_XDPE132G5C = "XDPE132G5C"
 Public Const PN_XDPE132G5D = "XDPE132G5D"
 Public Const PN_XDPE132G5H = "XDPE132G5H"
 Public Const PN_XDPE132G5DORH = "XDPE132G5D/H"
 Public Const PN_XDPE162C5 = "XDPE162C5"
 Public Const PN_XDPE162G5 = "XDPE162G5"
 Public Const PN_XDPE132G5AR1 = "XDPE132G5AR1"


 '================================================================================================
 'Device manufacturrer
 Public Const DM_INTEL = "Intel"
 Public Const DM_MPOL = "MPOL"
 ''' <summary>
 ''' DM_LANLETRA and CONST_LANLETRA hold the same text, so a value compared against either constant
 ''' matches both.
 ''' </summary>
 Public Const DM_LANLETRA = "LANLETRA"
 Public Const DM_GPU = "GPU"
 Public Const DM_NVIDIA = "NVIDIA"
 Public Const DM_IBM = "IBM"
 Public Const DM_PMBUS_AVS = "PMBus/AVS"
 Public Const DM_INVALID = "Invalid"

 '================================================================================================
 'GlobalVariables.Settings.DeviceManufacturer values
 Public Const DM_SVID = "SVID"
 Public Const DM_PVID = "PVID"
 Public Const DM_SVIDPMBUS = "SVIDPmbus"
 Public Const DM_PVIDPMBUS = "PVIDPmbus"
 Public Const DM_SVI3LOOPZERO = "AMDSVI3Loop0"
 Public Const DM_SVI3LOOPONE = "AMDSVI3Loop1"
 ''' <summary>
 ''' This third loop value names both loops in one string, so it is a distinct setting and not a
 ''' combination of the two single-loop values.
 ''' </summary>
 Public Const DM_SVI3BOTHLOOPS = "AMDSVI3Loop0AndLoop1"

 '================================================================================================
 'VID Control Method: to differentiate multiple groups of PMBus devices that can be handled by common PMBus functions with minimal variations and difference in code
 Public Const VCM_PMBUS = "PMBus"
 Public Const VCM_AVS = "AVS" 'GX device with supports PMBus doesn't necessary have to support the "AVS" VID format.  It is defined here for future use.


 '================================================================================================
 'Brother/Lucas/LucasB/Manhattan/ManhattanSVID/Evsanor/EvsanorR1/Saddleback power controllers
 'Voltage Regulator Designs (VRD) 
 Public Const VR_VR120 = "VR12.0"
 Public Const VR_VR125 = "VR12.5"
 Public Const VR_VR126 = "VR12.6"
 Public Const VR_VR130 = "VR13.0"
 Public Const VR_IMVP8 = "IMVP8"
 Public Const VR_INVALID = "Invalid"

 'Intel AVS/VID recommendation 
 Public Const VR_SVI10 = "SVI1"
 Public Const VR_SVI20 = "SVI2"
 Public Const VR_SVI30 = "SVI3"

 '================================================================================================
 'LoopStatus
 '0 = Vin 
 '1 = Iin 
 '2 = Vout
 '3 = Iout 
 '4 = Temp
'5 = Vcc
 Public Const LOOPSTATUS_VIN = 0
 Public Const LOOPSTATUS_IIN = 1
 Public Const LOOPSTATUS_VOUT = 2
 Public Const LOOPSTATUS_IOUT = 3
 Public Const LOOPSTATUS_TEMP = 4
 Public Const LOOPSTATUS_VCC = 5

 '================================================================================================
 'GlobalVariables.Settings.Device constants
 Public Const CONST_LANLETRA = "LANLETRA"
 Public Const CONST_HP_MODE = "HP"
 Public Const CONST_TORRITIX_MODE = "TORRITIX"
 Public Const CONST_STANDARD_MODE = "STANDARD"
 ''' <summary>
 ''' Because these two are fields and not Const, they can be reassigned at run time, and they cannot
 ''' be used where a constant expression is required.
 ''' </summary>
 Public CONST_SWITCHERTYPE_SWITCHER As String = "Switcher"
 Public CONST_SWITCHERTYPE_LDO As String = "LDO"

End Module
