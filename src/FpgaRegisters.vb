''' <summary>
''' Names for the SVID002 dongle's FPGA registers and frame-row values, as the SVID register tool
''' uses them. Their values are the ones the literal twins of that code send: the SVID frames of
''' the multi-frame emulator and the 8-bit register routines (rows 3-5 = 4, row 6 = &amp;H9C),
''' register 14 = frames - 1, register 10 = load, register 15 = mode.
''' </summary>
Public Enum FpgaRegisters
    FPGA_REG_TRANSMISSION_ACTIVE = &HA
    FPGA_REG_SVID_TX_MODE_SELECT = &HE
    FPGA_REG_SVID_TX_PAYLOAD_SELECT = &HF
End Enum

Public Enum FpgaCommands
    FPGA_SEND_SVID_BIT_STREAM = &H9C
End Enum

Public Enum FpgaToHostControlWord
    FPGA_SVID_TX_FLAG_END_OF_FRAME = &H4
End Enum

''' <summary>
''' Written to FPGA_REG_SVID_TX_MODE_SELECT: the index of the last frame sent (5 frames for a
''' read, 1 for a transmit only).
''' </summary>
Public Enum SvidState
    SVID_TX_STATE = 0
    SVID_RX_STATE = 4
End Enum

''' <summary>
''' Passed as UsbTxRequest's write delay by PinLow, whose request bytes are SetTADelay(0)'s.
''' </summary>
Public Enum UsbRequest
    VR_UART_EMBED_JTAG_CMD = 5
End Enum
