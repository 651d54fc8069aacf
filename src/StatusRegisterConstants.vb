''' <summary>
''' Holds the text labels for the PMBus status registers as ordered string tables. Entry i of each
''' table names bit i of its register, counting from the least significant bit, so STATUS_REG_WORD
''' has 16 entries for the 16-bit status word and each byte-wide register has 8. Bits with no
''' meaning here point to the shared "Unused" label, so every bit position of a register has a
''' non-empty label to look up.
''' </summary>
Module StatusRegisterConstants

    ''' <summary>
    ''' Several labels, such as Unused and the two phase fault constants, share identical text, so a
    ''' bit is identified only by its index and not by its label.
    ''' </summary>
    Public Const statusNONE_OF_THE_ABOVE As String = "None of the Above"
    Public Const statusCML As String = "Comm, Memory, Logic Event"
    Public Const statusTEMP As String = "Temperature Fault or Warning"
    Public Const statusVIN_UV_FAULT As String = "VIN_UV_FAULT"
    Public Const statusIOUT_OC_FAULT As String = "IOUT_OC_FAULT"
    Public Const statusVOUT_OV_FAULT As String = "VOUT_OV_FAULT"
    Public Const statusOFF As String = "Unit Is Off"
    Public Const statusUNUSED As String = "Unused"
    Public Const statusPOWER_GOOD As String = "POWER_GOOD Negated"
    Public Const statusMFR_SPECIFIC As String = "MFR_SPECIFIC"
    Public Const statusINPUT As String = "Input Fault or Warning"
    Public Const statusIOUT As String = "IOUT/POUT Fault or Warning"
    Public Const statusVOUT As String = "VOUT Fault or Warning"
    Public Const statusVOUT_OV_WARN As String = "VOUT_OV_WARNING"
    Public Const statusVOUT_UV_WARN As String = "VOUT_UV_WARNING"
    Public Const statusVOUT_UV_FAULT As String = "VOUT_UV_FAULT"
    Public Const statusVOUT_MAX_WARN As String = "VOUT_MAX Warning"
    Public Const statusTON_MAX_FAULT As String = "TON_MAX_FAULT"
    Public Const statusIOUT_OC_WARN As String = "IOUT_OC_WARNING"
    Public Const statusIOUT_CURRENT_SHARING_WARN As String = "Current Sharing Warning"
    Public Const statusIIN_OC_WARNING As String = "IIN_OC_WARNING"
    Public Const statusOFF_DUE_TO_VIN_UV As String = "OFF_DUE_TO_VIN_UV"
    Public Const statusVIN_UV_WARN As String = "VIN_UV_WARNING"
    Public Const statusVIN_OV_FAULT As String = "VIN_OV_FAULT"
    Public Const statusOT_WARN As String = "OT_WARNING"
    Public Const statusOT_FAULT As String = "OT_FAULT"
    Public Const statusINVALID_CMD As String = "Invalid/Unsupported command"
    Public Const statusINVALID_DATA As String = "Invalid/Unsupported Data, or send_too_many_bytes"
    Public Const statusPEC_FAIL As String = "PEC check fail"
    Public Const statusCML_ERROR As String = "read_bit_set_in_addr or send_too_few_bits or read_too_few_bits or command_too_short or read_too_many_bytes"
    Public Const statusPHASE_FAULT1 As String = "Phase Fault"
    Public Const statusTSEN_FAULT As String = "TSEN Fault"
    Public Const statusVAUX_UV_FAULT As String = "VAUX UV Fault"
    Public Const statusIOUT_PCIW As String = "IOUT phase current imbalance warning(HP only)"
    Public Const statusPHASE_FAULT2 As String = "Phase Fault"

    ''' <summary>
    ''' Bit 2 is the temperature summary and bit 1 the communication summary; bits 7 to 10 are
    ''' unused, bit 11 reports POWER_GOOD negated, and bits 13 to 15 summarise the input, IOUT/POUT
    ''' and VOUT registers below.
    ''' </summary>
    Public STATUS_REG_WORD() As String = {statusNONE_OF_THE_ABOVE, statusCML, statusTEMP, statusVIN_UV_FAULT, _
                                          statusIOUT_OC_FAULT, statusVOUT_OV_FAULT, statusOFF, statusUNUSED, _
                                          statusUNUSED, statusUNUSED, statusUNUSED, statusPOWER_GOOD, _
                                          statusMFR_SPECIFIC, statusINPUT, statusIOUT, statusVOUT}

    ''' <summary>
    ''' Fault flags sit in the high bits: a register value of &amp;H80 sets bit 7, VOUT_OV_FAULT,
    ''' while bits 0 and 1 have no label.
    ''' </summary>
    Public STATUS_REG_VOUT() As String = {statusUNUSED, statusUNUSED, statusTON_MAX_FAULT, statusVOUT_MAX_WARN, _
                                          statusVOUT_UV_FAULT, statusVOUT_UV_WARN, statusVOUT_OV_WARN, statusVOUT_OV_FAULT}

    Public STATUS_REG_IOUT() As String = {statusUNUSED, statusUNUSED, statusUNUSED, statusIOUT_CURRENT_SHARING_WARN, _
                                          statusUNUSED, statusIOUT_OC_WARN, statusUNUSED, statusIOUT_OC_FAULT}

    ''' <summary>
    ''' Bit 1 flags an input overcurrent warning and bit 3 that the unit is off because of low input
    ''' voltage.
    ''' </summary>
    Public STATUS_REG_INPUT() As String = {statusUNUSED, statusIIN_OC_WARNING, statusUNUSED, statusOFF_DUE_TO_VIN_UV, _
                                           statusUNUSED, statusVIN_UV_WARN, statusUNUSED, statusVIN_OV_FAULT}

    Public STATUS_REG_TEMP() As String = {statusUNUSED, statusUNUSED, statusUNUSED, statusUNUSED, _
                                          statusUNUSED, statusUNUSED, statusOT_WARN, statusOT_FAULT}

    ''' <summary>
    ''' Bit 1 carries one combined label for several communication errors; bits 5 to 7 are PEC
    ''' failure, invalid data and invalid command.
    ''' </summary>
    Public STATUS_REG_CML() As String = {statusUNUSED, statusCML_ERROR, statusUNUSED, statusUNUSED, _
                                         statusUNUSED, statusPEC_FAIL, statusINVALID_DATA, statusINVALID_CMD}

    ''' <summary>
    ''' All four low bits are labelled here, and bit 0 and bit 7 carry the same phase fault text.
    ''' </summary>
    Public STATUS_REG_MFR_SPECIFIC() As String = {statusPHASE_FAULT1, statusTSEN_FAULT, statusVAUX_UV_FAULT, statusIOUT_PCIW, _
                                                  statusUNUSED, statusUNUSED, statusUNUSED, statusPHASE_FAULT2}

End Module
