''' <summary>
''' This form shows the free OTP slots in each section and programs the next free slot in each
''' checked section.
''' </summary>
Public Class ManhattanProgrammer

    'Manhattan has 256x37 bit banks
    'Each image section is dedicated for one data type
    'Different data type have different length
    'To avoid reprogramming, MTP bits are always programmed once all together; they either set left/right zero quadrant or One quadrant
    'MTP bit is programmed by setting PTR regmap, then program with
    'Trim section           MTP_PTR[10:8] = 3'd011
    'Module section         MTP_PTR[15:0] = 16'd0000
    'not used section       MTP_PTR[14:12] = 3'd010
    'Mfr section            MTP_PTR[14:12] = 3'd011

    'Manhattan datasheet page 53
    'To increase programming speed, programmer should check the OTP memory left size by reading ZQ_OTP_TRIM_PTR, ZQ_OTP_MFR_PTR, ZQ_OTP_USR_PTR
    'Start/Stop writing at start by setting the Bit OTP_CLOCK_EN to 1
    'Identify the highest address left for FRIM, MFR and USER, after finding the size, these paramters are available from the buffer

    'In send byte mode, the master device sends a single byte. This command writes only one byte and does not allow for receiving any data byte from the slave.
    'ei..In the manhattan, let's send a word or 2x bytes
    'Manhattan OTP memory has 256x 37 bits; the first 36 bits store the datatype; the 37th bit stores the parity generated from the 36 stored bits
    'In the manhattan OTP memory reading mechanism, extra parity is stored in the I2C command
    'For each 36-bit datatype, a zero quadrant or one quadrant expected for each data entity
    '5bits (7:3): row = 256
    '2bits (2:1): 4 quadrants
    '1bit  (0) : parity column

    '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
    '| Memory totas 256x37; bit7 to bit3 stores the OTP Address, bit bit2 and bit1 store the image
    '| Image = 00 = first 1/4 of 37-bit    : parity left
    '| Image = 01 = second 1/4 of 37-bit
    '| Image = 10 = third 1/4 of the 37-bit: parity right
    '| Image = 11 = fourth 1/4 of the 37-bit
    '| Bit0 stores the parity
    '| When manhattan wants to read frmo the OTP, manhattan will not read the parity bit, manhattan reads 36 bits and then re-calculated the parity
    '| Memory[36]= parityLeft = parityRight = parity calculated from the bit[0:35]
    '| After each OTP read or write, manhattan recalculate the parity and tell the external customer if error happens.

    Dim ManhattanConfigData(256) As String

    ''' <summary>
    ''' A VB array declared as (2) holds three elements, so these bounds must stay equal to the _MAX
    ''' constants minus one.
    ''' </summary>
    Private lblTrimSquare(2) As Label ' Trim square, trim has 3 location
    Private lblUserSquare(8) As Label ' User square, 9 location
    Private lblMfrSquare(2) As Label 'MFR square, 3 location
    Dim TrimLeft As Integer
    Dim UserLeft As Integer
    Dim MfrLeft As Integer

    Dim NoImages As Integer

    ''' <summary>
    ''' These constants are the number of slots in each section. They drive the repaint loops and
    ''' the "all free" count.
    ''' </summary>
    Private Const Manhattan_OTP_TRIM_MAX = 3
    Private Const Manhattan_OTP_USER_MAX = 9
    Private Const Manhattan_OTP_MFR_MAX = 3

    Private Sub MultiDeviceProgrammer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AddMtpLeftSquare()
        Call UpdateMtpLeft()

        ' The User box is enabled from the designer for every level. FAE also gets Mfr.
        If GlobalVariables.Board.UserLevel = "FAE" Then
            chkMfr.Enabled = True
        End If

        ' These two levels also get the Trim section.
        If GlobalVariables.Board.UserLevel = "ICDESIGN" Or GlobalVariables.Board.UserLevel = "POWERUSER" Then
            chkTrim.Enabled = True
            chkMfr.Enabled = True
        End If
    End Sub

    Private Sub AddMtpLeftSquare()
        Dim c As Label
        Dim i As Integer
        For i = 0 To 2
            c = New Label
            c.AutoSize = False
            c.Anchor = System.Windows.Forms.AnchorStyles.None
            c.BackColor = System.Drawing.Color.LightGray
            c.Font = New System.Drawing.Font("Arial", 7, System.Drawing.FontStyle.Regular)
            c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            ' The 15-pixel step is one less than the 16-pixel width, so neighbouring borders
            ' overlap. The rows at y = 24, 47 and 70 line up with the Trim, User and Mfr
            ' checkboxes.
            c.Location = New System.Drawing.Point((120 + 15 * i) * GlobalVariables.Xscale, 24 * GlobalVariables.Yscale)
            c.Size = New System.Drawing.Size(16 * GlobalVariables.Xscale, 16 * GlobalVariables.Yscale)
            c.Text = (2 - i).ToString
            c.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            c.Name = "lblTrimLeft" + i.ToString
            ' Squares are stored in reverse of screen order, so index k shows the text k and index
            ' 0 is the rightmost square. UpdateMtpLeft greys slots starting from index 0.
            lblTrimSquare(2 - i) = c
            Me.Controls.Add(c)
        Next

        For i = 0 To 8
            c = New Label
            c.AutoSize = False
            c.Anchor = System.Windows.Forms.AnchorStyles.None
            c.BackColor = System.Drawing.Color.LightGray
            c.Font = New System.Drawing.Font("Arial", 7, System.Drawing.FontStyle.Regular)
            c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            c.Location = New System.Drawing.Point((120 + 15 * i) * GlobalVariables.Xscale, 47 * GlobalVariables.Yscale)
            c.Size = New System.Drawing.Size(16 * GlobalVariables.Xscale, 16 * GlobalVariables.Yscale)
            c.Text = (8 - i).ToString
            c.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            c.Name = "lblUserLeft" + i.ToString
            lblUserSquare(8 - i) = c
            Me.Controls.Add(c)
        Next

        For i = 0 To 2
            c = New Label
            c.AutoSize = False
            c.Anchor = System.Windows.Forms.AnchorStyles.None
            c.BackColor = System.Drawing.Color.LightGray
            c.Font = New System.Drawing.Font("Arial", 7, System.Drawing.FontStyle.Regular)
            c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            c.Location = New System.Drawing.Point((120 + 15 * i) * GlobalVariables.Xscale, 70 * GlobalVariables.Yscale)
            c.Size = New System.Drawing.Size(16 * GlobalVariables.Xscale, 16 * GlobalVariables.Yscale)
            c.Text = (2 - i).ToString
            c.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            c.Name = "lblMfrLeft" + i.ToString
            lblMfrSquare(2 - i) = c
            Me.Controls.Add(c)
        Next
    End Sub

    ''' <summary>
    ''' This reads the three pointer registers and sets the left counts that btnProgram_Click uses
    ''' to choose the next slot.
    ''' </summary>
    Private Sub UpdateMtpLeft()
        Dim i As Integer
        Dim data As Integer

        'TrimPtr Circuit use OTP_CLOCK_EN to control MTP Comamnd end; This clock is enabled only when there is a writing/read command
        'If this clock is disabled, the value of trimPtr can not be updated; so the port value here = "111"
        TrimLeft = 0
        ' Every square is first painted free (YellowGreen) and then the used ones are greyed, so a
        ' repaint never leaves stale colours behind.
        data = UsbCommandModule.GetRegisterValue(GlobalVariables.SelectedDeviceIndex, ManhattanRegisterList.Manhattan.OTP_TRIM_PTR)
        For i = 0 To Manhattan_OTP_TRIM_MAX - 1
            lblTrimSquare(i).BackColor = Color.YellowGreen
        Next
        ' The trim pointer holds the index of the last slot used, and 7 (all three bits set) means
        ' the pointer could not be updated, so every slot counts as free. For example, 0 greys
        ' square 0 and leaves 2 - 0 = 2 slots.
        If data <> 7 Then
            For i = 0 To data
                lblTrimSquare(i).BackColor = Color.LightGray
            Next
            TrimLeft = 2 - data
        Else
            TrimLeft = Manhattan_OTP_TRIM_MAX
        End If
        lblTrimLeft.Text = TrimLeft.ToString

        'UsrPtr Circuit use OTP_CLOCK_EN to control MTP Comamnd end; This clock is enabled only when there is a writing/read command
        'If this clock is disabled, the value of UsrPtr can not be updated; so the port value here = "11111"
        UserLeft = 0
        data = UsbCommandModule.GetRegisterValue(GlobalVariables.SelectedDeviceIndex, ManhattanRegisterList.Manhattan.OTP_USR_PTR)
        For i = 0 To Manhattan_OTP_USER_MAX - 1
            lblUserSquare(i).BackColor = Color.YellowGreen
        Next
        ' The user pointer is four bits wide, so 15 is its all-ones value and means all 9 slots
        ' are free. For example, 3 greys squares 0 to 3 and leaves 8 - 3 = 5.
        If data <> 15 Then
            For i = 0 To data
                lblUserSquare(i).BackColor = Color.LightGray
            Next
            UserLeft = 8 - data
        Else
            UserLeft = Manhattan_OTP_USER_MAX
        End If
        lblUserLeft.Text = UserLeft.ToString

        'MfrPtr Circuit use OTP_CLOCK_EN to control MTP Comamnd end; This clock is enabled only when there is a writing/read command
        'If this clock is disabled, the value of MfrPtr can not be updated; so the port value here = "111"
        MfrLeft = 0
        data = UsbCommandModule.GetRegisterValue(GlobalVariables.SelectedDeviceIndex, ManhattanRegisterList.Manhattan.OTP_MFR_PTR)
        For i = 0 To Manhattan_OTP_MFR_MAX - 1
            lblMfrSquare(i).BackColor = Color.YellowGreen
        Next
        ' This uses the same rule as trim: 7 means all 3 slots are free, otherwise the slots left
        ' are 2 - data.
        If data <> 7 Then
            For i = 0 To data
                lblMfrSquare(i).BackColor = Color.LightGray
            Next
            MfrLeft = 2 - data
        Else
            MfrLeft = Manhattan_OTP_MFR_MAX
        End If
        lblMfrLeft.Text = MfrLeft.ToString
    End Sub

    Private Sub btnCheckMtpLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckMtpLeft.Click
        ' The Orange back colour works as a busy flag, so a second click during a run is ignored.
        If btnCheckMtpLeft.BackColor = Color.Orange Then
            Exit Sub
        End If

        btnCheckMtpLeft.BackColor = Color.Orange

        Dim errorCode As Integer
        errorCode = UsbCommandModule.i2cReadAllRegister()
        If errorCode = 0 Then
            txtLog.Text = "    MTP left updated correctly. Ready for programming."
            Call UpdateMtpLeft()
            ' Programming is enabled only after a full register read has succeeded and the slot
            ' counts have been refreshed.
            btnProgram.Enabled = True
        Else
            txtLog.Text = "    Error : Check i2c/USB connections and the device Vcc"
        End If
        btnCheckMtpLeft.BackColor = Color.White
    End Sub

    Private Sub btnProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgram.Click
        ' This uses the same Orange busy guard as Check MTP Left.
        If btnProgram.BackColor = Color.Orange Then
            Exit Sub
        End If
        btnProgram.BackColor = Color.Orange
        Dim error_code As Integer
        Dim ImageIndex As Integer
        Dim temp As Integer

        txtLog.Text = "Programming ..." + Microsoft.VisualBasic.vbCrLf
        chkTrim.BackColor = Color.White
        chkUser.BackColor = Color.White
        chkMfr.BackColor = Color.White

        ' The aborted run returns before any register is written, so the device is left untouched.
        If chkUser.Checked = False And chkTrim.Checked = False And chkMfr.Checked = False Then
            txtLog.AppendText("    Please check a section first." + Microsoft.VisualBasic.vbCrLf)
            txtLog.AppendText("Programming aborted" + Microsoft.VisualBasic.vbCrLf)
            btnProgram.BackColor = Color.White
            Exit Sub
        End If

        ' The current low-power setting is kept so it can be restored once programming has
        ' finished.
        temp = UsbCommandModule.GetRegisterValue(GlobalVariables.SelectedDeviceIndex, ManhattanRegisterList.Manhattan.LOW_POWER_ON_ENABLE)

        UsbCommandModule.UpdateRegisterValue(ManhattanRegisterList.Manhattan.LOW_POWER_ON_ENABLE, 0)
        error_code = UsbCommandModule.i2cWriteRegister(ManhattanRegisterList.Manhattan.LOW_POWER_ON_ENABLE.Address)

        ' The pointer circuits only update while OTP_CLOCK_EN is 1, so the clock is enabled before
        ' any section is programmed.
        UsbCommandModule.UpdateRegisterValue(ManhattanRegisterList.Manhattan.OTP_CLOCK_EN, 1)
        error_code = UsbCommandModule.i2cWriteRegister(ManhattanRegisterList.Manhattan.OTP_CLOCK_EN.Address)

        ' Program OTP TRIM
        ImageIndex = Manhattan_OTP_TRIM_MAX - TrimLeft
        If chkTrim.Checked = True Then
            If TrimLeft > 0 Then
                txtLog.AppendText("Program trim section image " + ImageIndex.ToString + Microsoft.VisualBasic.vbCrLf)
                If ProgramTrim(ImageIndex) Then
                    chkTrim.BackColor = Color.LightGreen
                Else
                    chkTrim.BackColor = Color.Tomato
                End If
            Else
                txtLog.AppendText("No trim MTP left. Trim is not programmer" + Microsoft.VisualBasic.vbCrLf)
            End If
        End If

        ' Program OTP User
        ImageIndex = Manhattan_OTP_USER_MAX - UserLeft
        If chkUser.Checked = True Then
            If UserLeft > 0 Then
                txtLog.AppendText("Program User section image " + ImageIndex.ToString + Microsoft.VisualBasic.vbCrLf)
                If ProgramUser(ImageIndex) Then
                    chkUser.BackColor = Color.LightGreen
                Else
                    chkUser.BackColor = Color.Tomato
                End If
            Else
                txtLog.AppendText("No User MTP left. User section is not programmer" + Microsoft.VisualBasic.vbCrLf)
            End If
        End If

        ' Program OTP Mfr
        ImageIndex = Manhattan_OTP_MFR_MAX - MfrLeft
        If chkMfr.Checked = True Then
            If MfrLeft > 0 Then
                txtLog.AppendText("Program Mfr section image " + ImageIndex.ToString + Microsoft.VisualBasic.vbCrLf)
                If ProgramMfr(ImageIndex) Then
                    chkMfr.BackColor = Color.LightGreen
                Else
                    chkMfr.BackColor = Color.Tomato
                End If
            Else
                txtLog.AppendText("No Mfr MTP left. Mfr is not programmer" + Microsoft.VisualBasic.vbCrLf)
            End If
        End If

        ' The read runs after all selected sections, whether or not they succeeded.
        ReadMTP()

        ' The saved low-power setting is restored even if a section failed.
        UsbCommandModule.UpdateRegisterValue(ManhattanRegisterList.Manhattan.LOW_POWER_ON_ENABLE, temp)
        error_code = UsbCommandModule.i2cWriteRegister(ManhattanRegisterList.Manhattan.LOW_POWER_ON_ENABLE.Address)

        ' Read the register again to update the board RegisterBuffer
        error_code = UsbCommandModule.i2cReadAllRegister()
        ' The slot counts are rebuilt from the register read just above, so the squares reflect
        ' what the device now reports.
        Call UpdateMtpLeft()
        txtLog.AppendText("Programming done")
        btnProgram.BackColor = Color.White
        ' After programming, the button stays disabled until Check MTP Left succeeds again, so the
        ' next run starts from fresh slot counts.
        btnProgram.Enabled = False
    End Sub

    Private Function ReadMTP() As Boolean
        Dim strCommand As String
        Dim error_code As Integer
        UsbCommandModule.UpdateRegisterValue(ManhattanRegisterList.Manhattan.OTP_CLOCK_EN, 1)
        error_code = UsbCommandModule.i2cWriteRegister(ManhattanRegisterList.Manhattan.OTP_CLOCK_EN.Address)
        ' The read command "3E" is written straight into the device buffer and then sent. Success
        ' is judged by the same three-bit status check used for programming.
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address) = "3E"
        error_code = UsbCommandModule.i2cWriteRegister(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address)
        System.Threading.Thread.Sleep(50)
        error_code = UsbCommandModule.I2cReadRegister(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address)
        strCommand = UtilityModule.Hex2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address), -1).Substring(0, 3)

        If error_code = 0 And strCommand = "000" Then
            txtLog.AppendText("   Read MTP succeeded" + Microsoft.VisualBasic.vbCrLf)
            Return True
        End If
        txtLog.AppendText("   Error : read OTP failed" + Microsoft.VisualBasic.vbCrLf)
        Return False
    End Function

    Private Function ProgramTrim(ByVal nextPtr As Integer) As Boolean
        Dim strCommand As String
        Dim errorCode As Integer
        ' The command byte is the prefix "01010" followed by the 3-bit slot index. For example,
        ' slot 1 gives "01010001".
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address) = UtilityModule.Bin2Hex("01010" + UtilityModule.Int2Bin(nextPtr, 3))
        errorCode = UsbCommandModule.i2cWriteRegister(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address)
        System.Threading.Thread.Sleep(50)

        errorCode = UsbCommandModule.I2cReadRegister(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address)
        strCommand = UtilityModule.Hex2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address), -1).Substring(0, 3)

        ' A step counts as done only when the I2C read succeeds and the top three bits of the
        ' read-back command are all zero.
        If errorCode = 0 And strCommand.Substring(0, 3) = "000" Then
            chkTrim.BackColor = Color.LightGreen
            txtLog.AppendText("   Programming succeeded" + Microsoft.VisualBasic.vbCrLf)
            Return True
        End If
        chkTrim.BackColor = Color.Tomato
        txtLog.AppendText("   Error : programming failed due to timeout" + Microsoft.VisualBasic.vbCrLf)
        Return False
    End Function

    Private Function ProgramUser(ByVal nextPtr As Integer) As Boolean
        Dim strCommand As String
        Dim errorCode As Integer
        ' The user prefix is four bits long because its slot index needs four bits for 9 slots.
        ' For example, slot 4 gives "01000100".
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address) = UtilityModule.Bin2Hex("0100" + UtilityModule.Int2Bin(nextPtr, 4))
        errorCode = UsbCommandModule.i2cWriteRegister(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address)
        ' The status register is read back only once, after a fixed wait that is longer here than
        ' for trim or Mfr. If the device has not finished by then, the step is reported as a
        ' timeout.
        System.Threading.Thread.Sleep(200)

        errorCode = UsbCommandModule.I2cReadRegister(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address)
        strCommand = UtilityModule.Hex2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address), -1).Substring(0, 3)

        If errorCode = 0 And strCommand.Substring(0, 3) = "000" Then
            chkUser.BackColor = Color.LightGreen
            txtLog.AppendText("   Programming succeeded" + Microsoft.VisualBasic.vbCrLf)
            Return True
        End If
        chkUser.BackColor = Color.Tomato
        txtLog.AppendText("   Error : programming failed due to timeout" + Microsoft.VisualBasic.vbCrLf)
        Return False
    End Function

    Private Function ProgramMfr(ByVal nextPtr As Integer) As Boolean
        Dim strCommand As String
        Dim errorCode As Integer
        ' The Mfr prefix "01011" differs from the trim prefix only in its last bit.
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address) = UtilityModule.Bin2Hex("01011" + UtilityModule.Int2Bin(nextPtr, 3))
        errorCode = UsbCommandModule.i2cWriteRegister(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address)
        System.Threading.Thread.Sleep(50)

        errorCode = UsbCommandModule.I2cReadRegister(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address)
        strCommand = UtilityModule.Hex2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address), -1).Substring(0, 3)

        If errorCode = 0 And strCommand.Substring(0, 3) = "000" Then
            chkMfr.BackColor = Color.LightGreen
            txtLog.AppendText("   Programming succeeded" + Microsoft.VisualBasic.vbCrLf)
            Return True
        End If

        chkMfr.BackColor = Color.Tomato
        txtLog.AppendText("   Error : programming failed due to timeout" + Microsoft.VisualBasic.vbCrLf)
        Return False
    End Function
End Class
