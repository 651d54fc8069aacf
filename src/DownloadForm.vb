' Downloads an Intel HEX firmware image to a USB device through the SI_ calls, starting when the
' form is first shown. DownloadingFirmware first switches the device into its bootloader and
' reopens it if needed. DownloadMemory then parses the file into Memory and PageFlags, and
' WriteFlashMemory sends the command sequence: set keys, erase, write and CRC-check each flagged
' page, write the signature, read it back, clear keys. Every device exchange goes through the
' shared handle hUSBDevice, and the sequence ends with a soft reset, closing the handle and
' restarting the USB timer.
Imports System
Imports System.IO

Public Class DownloadForm

    ''' <summary>
    ''' Path of the hex file, set through SetHexFile before the form is shown and read only by
    ''' DownloadingFirmware.
    ''' </summary>
    Dim HexFile As String
    ''' <summary>
    ''' Indexed by page number (byte address \ 512); 1 means the hex image put at least one byte in
    ''' that page, 0 means untouched.
    ''' </summary>
    Dim PageFlags(126) As Integer
    ''' <summary>
    ''' Flash image addressed by absolute byte address. For example, address &amp;H1400 = 5120 is
    ''' the first byte of page 10. It is filled with 255 before parsing, so bytes the hex file does
    ''' not cover are sent as 255.
    ''' </summary>
    Dim Memory(PAGE_SIZE * 126) As Byte
    ''' <summary>
    ''' Sum of PageFlags over pages 0 to 125, used only to size the progress bar.
    ''' </summary>
    Dim NumPagesToWrite As Integer
    Dim devinfo As DeviceInfo = New DeviceInfo()

    ''' <summary>
    ''' Only pages APP_START_PAGE to APP_END_PAGE (10 to 124, bytes 5120 to 64000) are written,
    ''' whatever else the hex file flags.
    ''' </summary>
    Const PAGE_SIZE As UInt32 = 512
    Const APP_START_PAGE As UInt32 = 10
    Const APP_END_PAGE As UInt32 = 124
    ''' <summary>
    ''' Compared with the signature that GetDeviceInfo reads back after WriteSignature.
    ''' </summary>
    Const REF_SIGNATURE As UInt32 = &H3DC2

    ''' <summary>
    ''' Number of bytes GetDeviceInfo reads back for CMD_GET_DEVICE_INFO.
    ''' </summary>
    Const DEVICE_INFO_BLOCK_RET_LENGTH As Int32 = 9
    ''' <summary>
    ''' Command codes, always sent as the first byte of an SI_Write buffer.
    ''' </summary>
    Const CMD_GET_DEVICE_INFO As Byte = &H0
    Const CMD_SET_PAGE As Byte = &H1
    Const CMD_ERASE_PAGE As Byte = &H2
    Const CMD_WRITE_PAGE As Byte = &H3
    Const CMD_CRC_PAGE As Byte = &H4
    Const CMD_SW_RESET As Byte = &H5
    Const CMD_SET_FLASH_KEYS As Byte = &H6
    Const CMD_WRITE_SIGNATURE As Byte = &H7

    ''' <summary>
    ''' Status bytes in device replies; only COMMAND_OK and SIGNATURE_NOT_ERASED are tested, in
    ''' WriteSignature.
    ''' </summary>
    Const COMMAND_OK As Byte = &H0
    Const COMMAND_FAILED As Byte = &H1
    Const UNKNOWN_COMMAND As Byte = &H2
    Const SIGNATURE_NOT_ERASED As Byte = &H3
    Const FLASH_KEYS_NOT_SET As Byte = &H4

    Public WriteOnly Property SetHexFile() As String
        Set(ByVal value As String)
            HexFile = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        MyBase.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Refresh first so the labels paint before the blocking download runs on the UI thread.
    ''' </summary>
    Private Sub DownloadForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Me.Refresh()
        DownloadingFirmware()

    End Sub

    ''' <summary>
    ''' Runs entirely on the UI thread and uses Thread.Sleep for device timing, so the form is
    ''' unresponsive until it ends; Exit stays disabled meanwhile.
    ''' </summary>
    Private Sub DownloadingFirmware()
        ' Holds SI_ return codes; SI_GetNumDevices returning 0 is treated as success.
        Dim devNum As Int32 = 1234
        Dim pnvNumDevices As Int32
        Dim devst(256) As Byte
        Dim device_num As UInt32
        Dim i As Int32
        Dim found As Boolean = False


        If UsbOk Then

            If BootloaderMode = False Then

                btnExit.Enabled = False
                lblPercent.Text = "0%"
                lblProgress.Text = "Switch to bootloader mode"
                ProgressBar1.Value = 0

                'Stop the current events timer
                StopUsbTimer()

                ' After the switch command the handle is closed and UsbOk cleared, because the
                ' device must be found again by product string.
                Call SwitchToBootloader()

                System.Threading.Thread.Sleep(50)

                SI_Close(hUSBDevice)
                UsbOk = False

                System.Threading.Thread.Sleep(1000)

                'Get num usb devices, retry for 10 sec
                For i = 0 To 4 Step 1

                    devNum = SI_GetNumDevices(pnvNumDevices)
                    If (devNum = 0) Then
                        ' Every device's product string is checked. The loop keeps going after a
                        ' match, so a later match opens again.
                        For cc As Integer = 0 To pnvNumDevices - 1 Step 1

                            devNum = SI_GetProductString(cc, devst(0), 0)
                            UsbDeviceType = ConvertToVBString(devst)

                            If (UsbDeviceType = "usb2bl1") Or (UsbDeviceType = "usb2bl1~") Or (UsbDeviceType = "svidbl1") Or _
                               (UsbDeviceType = "svidbl1~") Or (UsbDeviceType = "usb4bl1") Or (UsbDeviceType = "usb4bl1~") Then

                                device_num = cc
                                devNum = SI_SetTimeouts(200, 200)
                                devNum = SI_Open(device_num, hUSBDevice)
                                found = True
                                ' Names ending in "~" set BootloaderMode True, plain bootloader
                                ' names set it False.
                                If (UsbDeviceType = "usb2bl1~") Or (UsbDeviceType = "svidbl1~") Or (UsbDeviceType = "usb4bl1~") Then
                                    BootloaderMode = True
                                Else
                                    BootloaderMode = False
                                End If

                            End If

                        Next
                        If found Then
                            Exit For
                        End If
                        System.Threading.Thread.Sleep(2000)
                    Else
                        System.Threading.Thread.Sleep(2000)
                    End If

                Next


            End If

            ' The download goes ahead whether or not the scan found a device; any failure shows up
            ' as a False from DownloadMemory.
            System.Threading.Thread.Sleep(1000)
            lblProgress.Text = "Updating the dongle firmware..."

            If DownloadMemory(HexFile) = False Then
                MsgBox("Failed to update firmware.", MsgBoxStyle.Critical)
            Else
                lblProgress.Text = "Firmware update completed. Click Exit to quit."
                lblPercent.Text = "100%"
                ProgressBar1.Value = ProgressBar1.Maximum
            End If

            ' The reset, close and timer restart run after both success and failure.
            Call SoftReset()
            System.Threading.Thread.Sleep(10)
            SI_Close(hUSBDevice) 'Restart Timer
            System.Threading.Thread.Sleep(10)
            StartUsbTimer()
            System.Threading.Thread.Sleep(1000)
            btnExit.Enabled = True

        Else
            MsgBox("No Microcontroller detected.", MsgBoxStyle.OkOnly)
        End If

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Sends the single byte CMD_SW_RESET and reads no reply; exceptions are swallowed, so the
    ''' caller never sees a failure.
    ''' </summary>
    Public Sub SoftReset()
        Dim Buf(0) As Byte
        Dim ret As Int32
        Dim SerialBytesWritten As Int32
        Dim lengthToWrite As Int32

        lengthToWrite = 1
        Buf(0) = CMD_SW_RESET

        Try
            SerialBytesWritten = 0
            ret = SI_Write(hUSBDevice, Buf(0), lengthToWrite, SerialBytesWritten, 0)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sends the three bytes 1, 0 and APP_START_PAGE (10) with no reply read. Errors are swallowed,
    ''' so only the later device scan shows whether it worked.
    ''' </summary>
    Public Sub SwitchToBootloader()

        Dim Buf(2) As Byte
        Dim ret As Int32
        Dim SerialBytesWritten As Int32
        Dim lengthToWrite As Int32

        lengthToWrite = 3
        Buf(0) = 1
        Buf(1) = 0
        Buf(2) = APP_START_PAGE

        Try
            SerialBytesWritten = 0
            ret = SI_Write(hUSBDevice, Buf(0), lengthToWrite, SerialBytesWritten, 0)

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Parses the file, counts the flagged pages and sets the progress bar: Maximum is pages + 2
    ''' and Value starts at 1. It then returns the result of the whole write sequence.
    ''' </summary>
    Public Function DownloadMemory(ByVal hexFile As String) As Boolean

        If ReadHexImage(hexFile) = False Then
            Return False
        End If

        ' Page 126 is not counted.
        For cc As Integer = 0 To 125 Step 1
            NumPagesToWrite += PageFlags(cc)
        Next

        ProgressBar1.Maximum = NumPagesToWrite + 2
        ProgressBar1.Value = 1

        Return WriteFlashMemory()

    End Function

    ''' <summary>
    ''' Reads records until the exact end record ":00000001FF". It returns False if the file is
    ''' missing, a line is empty or lacks ':', a checksum fails, or any exception occurs, such as
    ''' bad hex or an address past Memory. A file with no end record gives Nothing from ReadLine,
    ''' which compares equal to "" and returns False. Only the byte count and the 16-bit address are
    ''' used; the record type is summed but not acted on.
    ''' </summary>
    Private Function ReadHexImage(ByVal hexFile As String) As Boolean
        Dim cc As Integer
        Dim Line As String
        Dim checksum As UInt32 = 0
        Dim data_buffer As Integer
        Dim address_buffer As Integer

        If File.Exists(hexFile) Then

            For cc = 0 To ((PAGE_SIZE * 126) - 1) Step 1
                Memory(cc) = 255
            Next

            For cc = 0 To 126 Step 1
                PageFlags(cc) = 0
            Next

            ' The Finally closes the reader on every path, including the Returns inside the Try.
            Dim Sr As StreamReader = New StreamReader(hexFile)

            Try

                Line = Sr.ReadLine()
                While (Line <> ":00000001FF")

                    If Line = "" OrElse Line.Substring(0, 1) <> ":" Then
                        Return False
                    End If

                    data_buffer = CInt("&H" & Line.Substring(1, 2))

                    address_buffer = CInt("&H" & Line.Substring(3, 4))

                    ' Sums the four header bytes at character positions 1, 3, 5 and 7: count,
                    ' address high, address low and type.
                    For cc = 0 To 3 Step 1
                        checksum += CUInt("&H" & Line.Substring((cc * 2) + 1, 2))
                    Next

                    ' Each data byte marks its page. For example, address &H1400 + 3 marks page
                    ' 5123 \ 512 = 10.
                    For cc = 0 To data_buffer - 1 Step 1
                        Memory(address_buffer + cc) = CByte("&H" & Line.Substring(9 + (cc * 2), 2))
                        PageFlags((address_buffer + cc) \ 512) = 1
                        checksum += Memory(address_buffer + cc)
                    Next

                    ' After the loop cc equals data_buffer, including 0 for an empty record, so
                    ' this reads the checksum byte just after the data.
                    checksum += CUInt("&H" & Line.Substring(9 + (cc * 2), 2))

                    ' A valid record sums to 0 mod 256. For example, ":0100000055AA" gives
                    ' 01+00+00+00+55+AA = &H100, so the remainder is 0.
                    checksum = checksum Mod 256

                    If checksum <> 0 Then
                        Return False
                    End If

                    Line = Sr.ReadLine()
                    checksum = 0

                End While

            Catch e As Exception
                Return False
            Finally
                Sr.Close()

            End Try

        Else
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Steps must run in this order. Any failure returns at once, leaving the flash keys set, since
    ''' only the final step clears them.
    ''' </summary>
    Private Function WriteFlashMemory() As Boolean

        If Not SetFlashKeyCodes(&HA5, &HF1) Then
            Return False
        End If

        ' Page 124 is erased up front even if the image has no data for it.
        If Not ErasePage(APP_END_PAGE) Then
            Return False
        End If

        Dim currentPage As Byte
        Dim crcPage As UInt32

        ' currentPage is a Byte; the range 10 to 124 fits.
        For currentPage = APP_START_PAGE To APP_END_PAGE Step 1

            crcPage = 0

            If PageFlags(currentPage) = 1 Then
                ' WritePage erases the page, writes it and returns the device's CRC. This is
                ' compared with a CRC of the same 512 bytes of Memory computed locally.
                If WritePage(Memory, currentPage, crcPage) = False Then
                    Return False
                End If

                If (crcPage <> CheckSoftwareCRCPage(currentPage)) Then
                    Return False
                End If

                ProgressBar1.PerformStep()
                lblPercent.Text = Format((ProgressBar1.Value / ProgressBar1.Maximum), "#0%")
                Me.Refresh()
            End If

        Next

        ' The signature is written only after every page has verified. It is then read back and
        ' must equal REF_SIGNATURE.
        If WriteSignature() = False Then
            Return False
        End If

        If GetDeviceInfo() = False Then
            Return False
        End If

        If devinfo.signature <> REF_SIGNATURE Then
            Return False
        End If

        ' Keys are cleared with 0, 0 as the last step.
        If SetFlashKeyCodes(0, 0) = False Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Writes command, key0 and key1, waits 5 ms, then reads a one-byte reply. Success needs a full
    ''' write and one byte read back; the reply's value is not examined.
    ''' </summary>
    Private Function SetFlashKeyCodes(ByVal key0 As Byte, ByVal key1 As Byte) As Boolean
        Dim buffer(2) As Byte
        Dim ret As Int32
        Dim SerialBytesWritten As Int32
        Dim lengthToWrite As Int32
        Dim lengthToRead As Int32

        buffer(0) = CMD_SET_FLASH_KEYS
        buffer(1) = key0
        buffer(2) = key1

        lengthToWrite = 3
        lengthToRead = 1

        Try

            SerialBytesWritten = 0
            ret = SI_Write(hUSBDevice, buffer(0), lengthToWrite, SerialBytesWritten, 0)
            If (SerialBytesWritten <> lengthToWrite) Or (ret <> 0) Then
                Return False
            End If

            System.Threading.Thread.Sleep(5)

            SerialBytesWritten = 0
            ret = SI_Read(hUSBDevice, buffer(0), lengthToRead, SerialBytesWritten, 0)
            If (SerialBytesWritten <> lengthToRead) Or (ret <> 0) Then
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function


    ''' <summary>
    ''' Selects the page that the following erase acts on, using the same write, 5 ms wait and
    ''' one-byte reply pattern.
    ''' </summary>
    Private Function SetPage(ByVal page As Byte) As Boolean
        Dim buffer(1) As Byte
        Dim ret As Int32
        Dim SerialBytesWritten As Int32
        Dim lengthToWrite As Int32
        Dim lengthToRead As Int32

        buffer(0) = CMD_SET_PAGE
        buffer(1) = page

        lengthToWrite = 2
        lengthToRead = 1

        Try

            SerialBytesWritten = 0
            ret = SI_Write(hUSBDevice, buffer(0), lengthToWrite, SerialBytesWritten, 0)
            If (SerialBytesWritten <> lengthToWrite) Or (ret <> 0) Then
                Return False
            End If

            System.Threading.Thread.Sleep(5)

            SerialBytesWritten = 0
            ret = SI_Read(hUSBDevice, buffer(0), lengthToRead, SerialBytesWritten, 0)
            If (SerialBytesWritten <> lengthToRead) Or (ret <> 0) Then
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Calls SetPage, then sends CMD_ERASE_PAGE and waits 20 ms for the erase before reading the
    ''' one-byte reply.
    ''' </summary>
    Private Function ErasePage(ByVal page As Byte) As Boolean
        Dim buffer(0) As Byte
        Dim ret As Int32
        Dim SerialBytesWritten As Int32
        Dim lengthToWrite As Int32
        Dim lengthToRead As Int32

        buffer(0) = CMD_ERASE_PAGE
        lengthToWrite = 1
        lengthToRead = 1


        If SetPage(page) = False Then
            Return False
        End If

        Try
            SerialBytesWritten = 0
            ret = SI_Write(hUSBDevice, buffer(0), lengthToWrite, SerialBytesWritten, 0)
            If (SerialBytesWritten <> lengthToWrite) Or (ret <> 0) Then
                Return False
            End If

            System.Threading.Thread.Sleep(20)

            SerialBytesWritten = 0
            ret = SI_Read(hUSBDevice, buffer(0), lengthToRead, SerialBytesWritten, 0)
            If (SerialBytesWritten <> lengthToRead) Or (ret <> 0) Then
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function


    ''' <summary>
    ''' Sends the page in two halves of 256 bytes, each framed as CMD_WRITE_PAGE, the part index,
    ''' then the data. Each half must get two status bytes of 0, with 40 ms between them. After part
    ''' 1, two more bytes give the device CRC, high byte first, returned through pageCRC.
    ''' </summary>
    Private Function WritePage(ByVal data() As Byte, ByVal page As Byte, ByRef pageCRC As UInt32) As Boolean

        Dim cc As UInt32
        Dim buffer(514) As Byte
        Dim ret As Int32
        Dim SerialBytesWritten As Int32
        Dim lengthToWrite As Int32
        Dim lengthToRead As Int32
        Dim part As Byte
        Dim crcPart As UInt32 = 0
        Dim cmd(0) As Byte
        Dim buff(1) As Byte

        If ErasePage(page) Then

            For part = 0 To 1 Step 1

                cc = 0UL

                buffer(0) = CMD_WRITE_PAGE
                buffer(1) = part

                'write the page
                For idx As Integer = 0 To 255 Step 1
                    ' PAGE_SIZE is UInt32, so page * PAGE_SIZE widens and does not overflow the
                    ' Byte. For example, page 10, part 1, idx 0 reads Memory(5376).
                    buffer(idx + 2) = data((page * PAGE_SIZE) + idx + (part * 256))
                Next

                Try
                    SerialBytesWritten = 0
                    lengthToWrite = 256 + 2
                    ret = SI_Write(hUSBDevice, buffer(0), lengthToWrite, SerialBytesWritten, 0)

                    lengthToRead = 0
                    crcPart = 0

                    If (SerialBytesWritten <> lengthToWrite) Or (ret <> 0) Then
                        Return False
                    End If

                    System.Threading.Thread.Sleep(5)

                    lengthToRead = 1
                    ' On these reads only the return code is checked, not the count of bytes read.
                    If SI_Read(hUSBDevice, cmd(0), lengthToRead, SerialBytesWritten, 0) <> 0 Then
                        Return False
                    End If

                    If (cmd(0) = 0) Then
                        System.Threading.Thread.Sleep(40)
                    Else
                        Return False
                    End If

                    If SI_Read(hUSBDevice, cmd(0), lengthToRead, SerialBytesWritten, 0) <> 0 Then
                        Return False
                    End If

                    If (cmd(0) = 0) Then

                        If (part = 1) Then
                            System.Threading.Thread.Sleep(5)

                            buff(0) = 0
                            buff(1) = 0

                            lengthToRead = 2
                            If SI_Read(hUSBDevice, buff(0), lengthToRead, SerialBytesWritten, 0) = 0 Then
                                ' Combines the high and low bytes. For example, &H11 and &H89 give
                                ' &H1189.
                                pageCRC = buff(0) * 256 + buff(1)
                            Else
                                Return False
                            End If

                        End If
                    Else
                        Return False
                    End If

                Catch ex As Exception
                    Return False
                End Try

            Next

        Else
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Sends &amp;HC2 then &amp;H3D. Any reply other than COMMAND_OK fails, with
    ''' SIGNATURE_NOT_ERASED tested first.
    ''' </summary>
    Private Function WriteSignature() As Boolean

        Dim buffer(3) As Byte
        Dim cc As UInt32 = 0
        Dim ret As Int32
        Dim SerialBytesWritten As Int32
        Dim lengthToWrite As Int32
        Dim lengthToRead As Int32
        Dim cmd As UInt32 = 0

        buffer(0) = CMD_WRITE_SIGNATURE
        buffer(1) = &HC2
        buffer(2) = &H3D
        lengthToWrite = 3
        lengthToRead = 1

        Try
            SerialBytesWritten = 0
            ret = SI_Write(hUSBDevice, buffer(0), lengthToWrite, SerialBytesWritten, 0)
            If (SerialBytesWritten <> lengthToWrite) Or (ret <> 0) Then
                Return False
            End If

            System.Threading.Thread.Sleep(5)

            If SI_Read(hUSBDevice, buffer(0), lengthToRead, SerialBytesWritten, 0) = 0 Then
                If (buffer(0) = SIGNATURE_NOT_ERASED) Then
                    Return False
                ElseIf (buffer(0) <> COMMAND_OK) Then
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Reads 9 bytes into a 10-byte buffer and unpacks them into devinfo; a read failure or
    ''' exception returns False.
    ''' </summary>
    Private Function GetDeviceInfo() As Boolean
        Dim cmd(0) As Byte
        Dim buff(9) As Byte
        Dim cc As UInt32 = 0
        Dim ret As Int32
        Dim serialCount As Int32
        Dim lengthToWrite As Int32
        Dim lengthToRead As Int32

        cmd(0) = CMD_GET_DEVICE_INFO
        Try

            serialCount = 0
            lengthToWrite = 1
            ret = SI_Write(hUSBDevice, cmd(0), lengthToWrite, serialCount, 0)
            If (serialCount <> lengthToWrite) Or (ret <> 0) Then
                Return False
            End If

            System.Threading.Thread.Sleep(5)

            lengthToRead = DEVICE_INFO_BLOCK_RET_LENGTH
            If SI_Read(hUSBDevice, buff(0), lengthToRead, serialCount, 0) = 0 Then
                devinfo.BL_FW_ver_high = buff(0)
                devinfo.BL_FW_ver_low = buff(1)
                ' Bytes 2 and 3 are packed decimal digits. For example, &H25 gives 2*10 + 5 = 25.
                devinfo.USBX_FWLib_ver_high = (((buff(2) And &HF0) \ 16) * 10) + (buff(2) And &HF)
                devinfo.USBX_FWLib_ver_low = (((buff(3) And &HF0) \ 16) * 10) + (buff(3) And &HF)
                ' A low value that is a multiple of ten is divided by ten. For example, &H30 gives
                ' 30, then 3.
                If (devinfo.USBX_FWLib_ver_low Mod 10 = 0) Then
                    devinfo.USBX_FWLib_ver_low /= 10
                End If
                devinfo.App_FW_ver_high = buff(4)
                devinfo.App_FW_ver_low = buff(5)

                ' Byte 6 is the high byte. It matches REF_SIGNATURE when byte 6 is &H3D and byte 7
                ' is &HC2, the reverse of the order WriteSignature sends them.
                devinfo.signature = buff(6) * &H100 + buff(7)

                devinfo.devCode = buff(8)
            Else
                Return False
            End If


        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Runs UpdateCRC over the 512 bytes starting at page * 512, from 0 with no final step, giving
    ''' the value that WritePage's device CRC must equal.
    ''' </summary>
    Private Function CheckSoftwareCRCPage(ByVal page As Byte) As UInt32
        Dim i As UInt32
        Dim CRC As UInt32 = 0
        For i = 0 To PAGE_SIZE - 1 Step 1
            CRC = UpdateCRC(CRC, Memory(((page * PAGE_SIZE) + i)))
        Next
        Return CRC

    End Function

    ''' <summary>
    ''' Reflected 16-bit CRC using polynomial &amp;H8408, processing the low bit first. For example,
    ''' crc 0 with byte &amp;H01 becomes &amp;H8408 after the first bit and &amp;H1189 after all
    ''' eight.
    ''' </summary>
    Private Function UpdateCRC(ByVal crc As UInt32, ByVal newbyte As Byte) As UInt32
        Const poly As UInt32 = &H8408
        Dim cc As Integer
        crc = crc Xor newbyte
        For cc = 0 To 7 Step 1
            If (crc And &H1) Then
                crc = (crc >> 1) Xor poly
            Else
                crc = crc >> 1
            End If
        Next
        Return crc
    End Function

End Class
