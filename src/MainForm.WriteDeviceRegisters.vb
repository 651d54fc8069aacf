Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ' Write Register
    Private Sub WriteDeviceRegisters()

        ' Status code shown at the end: 0 shows "Ready", -1 means the USB adapter is not ready,
        ' and any other value is reported as a device or I2C connection problem. If the family
        ' matches no case below, it stays 0 and "Ready" is shown without anything being written.
        Dim DummyError As Integer = 0
        Dim ret As Integer, i As Byte
        Dim PMBusSlaveAddr1 As Byte, PMBusSlaveAddr2 As Byte
        Dim temp1 As String, temp2 As String

        ' Disable all other actions when one action is in process
        If tssMessage.BackColor = Color.Orange Then Return
        ' Orange marks a write in progress, and the check above returns at once while it is set.
        ' Only the last statement of this method sets it back to white, so if an exception leaves
        ' the method early, the bar stays orange and later calls do nothing.
        tssMessage.BackColor = Color.Orange

        ' Write PMBus device registers
        Select Case Device(SelectedDeviceIndex).Family

            ' The SugarloafR0, SugarloafR1 and Rangeley cases run the same sequence: clear the
            ' address lock, work out the bus addresses twice, unlock trimming, write the settings,
            ' lock trimming and clear the password. The two Saddleback cases skip the trimming
            ' steps.
            Case Is = "SugarloafR0"

                If UsbOk Then
                    ' Writing goes ahead only when i2cOK equals 2 or ForceI2cPMBusOk is set;
                    ' otherwise -2 is reported.
                    If (Device(SelectedDeviceIndex).i2cOK = 2) Or (ForceI2cPMBusOk) Then
                        'Save i2c and PMBus address info for firmware r0
                        temp1 = Device(SelectedDeviceIndex).Buffer(SugarloafR0RegisterList.SugarloafR0.I2C_USE_ADDR_OFFSET.Address)
                        ' Together with the line above, this keeps both buffer entries of the
                        ' I2C_USE_ADDR_OFFSET word as the user set them. They are saved before the
                        ' device word is read, so they can be put back once the addresses have
                        ' been worked out from the device's current setting.
                        temp2 = Device(SelectedDeviceIndex).Buffer(SugarloafR0RegisterList.SugarloafR0.I2C_USE_ADDR_OFFSET.Address + 1)
                        ret = i2cReadWord(SugarloafR0RegisterList.SugarloafR0.I2C_USE_ADDR_OFFSET.Address)

                        ' Ensure 'Restrict I2C address cahnging via I2C' is not enabled
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.I2C_PMB_ADDR_LOCK, &H0)
                        ' The lock is cleared before any address register is written, so those
                        ' writes are not blocked.
                        ret = i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.I2C_PMB_ADDR_LOCK.Address)

                        ' Check 'I2C_USE_ADDR_OFFSET' bit to determine whether to use PROG pin voltaghe setting or defined I2C address
                        If GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.I2C_USE_ADDR_OFFSET) = 1 Then
                            ' Now check 'PROG' input pin setting
                            ret = i2cReadWord(SugarloafR0RegisterList.SugarloafR0.LATCHED_PROG.Address)
                            ' The latched PROG value is the offset added to both base addresses
                            ' below. CByte raises OverflowException if the value is above 255.
                            i = CByte(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LATCHED_PROG))
                        Else
                            i = 0
                        End If

                        ' Save i2c address in device class
                        ret = i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.I2C_DEVICE_ADDR.Address)
                        ' Example: an I2C_DEVICE_ADDR of &H40 with a PROG offset of 3 gives an I2C
                        ' address of &H43. With overflow checks on, a base plus offset above 255
                        ' raises OverflowException instead of wrapping.
                        PMBusSlaveAddr1 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.I2C_DEVICE_ADDR))
                        ' An i2cAddress of 10 is kept as it is; any other value is replaced with
                        ' the base plus the offset.
                        If Device(SelectedDeviceIndex).i2cAddress <> 10 Then Device(SelectedDeviceIndex).i2cAddress = CByte(PMBusSlaveAddr1 + i)

                        ' Save PMBus address in each loop
                        PMBusSlaveAddr2 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.PMB_DEVICE_ADDR))
                        ' Both loops share one PMBus address: the PMB_DEVICE_ADDR base plus the
                        ' same offset used for the I2C address.
                        Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = CByte(PMBusSlaveAddr2 + i)
                        Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = CByte(PMBusSlaveAddr2 + i)

                        ' Now write back the I2C_USE_ADDR_OFFSET value
                        Device(SelectedDeviceIndex).Buffer(SugarloafR0RegisterList.SugarloafR0.I2C_USE_ADDR_OFFSET.Address) = temp1
                        Device(SelectedDeviceIndex).Buffer(SugarloafR0RegisterList.SugarloafR0.I2C_USE_ADDR_OFFSET.Address + 1) = temp2

                        ' This is the second pass, now with the user's I2C_USE_ADDR_OFFSET back in
                        ' the buffer. It makes the stored I2C and PMBus addresses follow the
                        ' offset setting that is written to the chip.
                        If GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.I2C_USE_ADDR_OFFSET) = 1 Then
                            ret = i2cReadWord(SugarloafR0RegisterList.SugarloafR0.LATCHED_PROG.Address)
                            i = CByte(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LATCHED_PROG))
                        Else
                            i = 0
                        End If

                        ' Save i2c address in device class
                        ret = i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.I2C_USE_ADDR_OFFSET.Address)
                        ' The word written just above is I2C_USE_ADDR_OFFSET, and I2C_DEVICE_ADDR
                        ' was already written in the first pass. The addresses here are recomputed
                        ' from the buffer values.
                        PMBusSlaveAddr1 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.I2C_DEVICE_ADDR))
                        If Device(SelectedDeviceIndex).i2cAddress <> 10 Then Device(SelectedDeviceIndex).i2cAddress = CByte(PMBusSlaveAddr1 + i)

                        ' Save PMBus address in each loop
                        PMBusSlaveAddr2 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.PMB_DEVICE_ADDR))
                        Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = CByte(PMBusSlaveAddr2 + i)
                        Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = CByte(PMBusSlaveAddr2 + i)

                        ' Trimming
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK, &H0)
                        ' Trimming is unlocked here and locked again after the settings write, so
                        ' that write sits between the two lock changes.
                        ret = i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK.Address)
                        ret = i2cReadWord(SugarloafR0RegisterList.SugarloafR0.TRIM_PASSWORD_CORRECT.Address)
                        ' The password is sent only when TRIM_PASSWORD_CORRECT reads 0. If the
                        ' chip already reports it correct, no password write is made.
                        If GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_PASSWORD_CORRECT) = 0 Then
                            UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD, &HA55A)
                            ret = i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD.Address)
                        End If

                        ' This result is kept unless it is 0, in which case the result of the final
                        ' password-clear write below is used instead.
                        DummyError = i2cWriteSugarloafR0Device()

                        ' Lock the banks
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK, &H1)
                        ret = i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK.Address)

                        ' Re-lock the device. Not needed in this tool, but it is required when in production
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD, &H0)
                        ' This writes 0 to TRIM_TRY_PASSWORD after the banks are locked. Its
                        ' result becomes the status code if the settings write succeeded, and a
                        ' nonzero value is reported as a device or I2C problem.
                        ret = i2cWriteWord(SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD.Address)
                        If DummyError = 0 Then DummyError = ret
                    Else
                        ' -2 means the I2C link is not ready; address handling and the settings
                        ' write are skipped entirely.
                        DummyError = -2
                    End If
                Else
                    ' -1 means the USB adapter is not available, so nothing is sent to the chip.
                    DummyError = -1
                End If

            ' This runs the same sequence as SugarloafR0, using the SugarloafR1 register list and
            ' writer.
            Case Is = "SugarloafR1"

                If UsbOk Then
                    If (Device(SelectedDeviceIndex).i2cOK = 2) Or (ForceI2cPMBusOk) Then
                        'Save i2c and PMBus address info
                        temp1 = Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET.Address)
                        temp2 = Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET.Address + 1)
                        ret = i2cReadWord(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET.Address)

                        ' Ensure 'Restrict I2C address cahnging via I2C' is not enabled
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.I2C_PMB_ADDR_LOCK, &H0)
                        ret = i2cWriteWord(SugarloafR1RegisterList.SugarloafR1.I2C_PMB_ADDR_LOCK.Address)

                        ' Check 'I2C_USE_ADDR_OFFSET' bit to determine whether to use PROG pin voltaghe setting or defined I2C address
                        If GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET) = 1 Then
                            ' Now check 'PROG' input pin setting
                            ret = i2cReadWord(SugarloafR1RegisterList.SugarloafR1.LATCHED_PROG.Address)
                            i = CByte(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LATCHED_PROG))
                        Else
                            i = 0
                        End If

                        ' Save i2c address in device class
                        ret = i2cWriteWord(SugarloafR1RegisterList.SugarloafR1.I2C_DEVICE_ADDR.Address)
                        PMBusSlaveAddr1 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.I2C_DEVICE_ADDR))
                        If Device(SelectedDeviceIndex).i2cAddress <> 10 Then Device(SelectedDeviceIndex).i2cAddress = CByte(PMBusSlaveAddr1 + i)

                        ' Save PMBus address in each loop
                        PMBusSlaveAddr2 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.PMB_DEVICE_ADDR))
                        Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = CByte(PMBusSlaveAddr2 + i)
                        Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = CByte(PMBusSlaveAddr2 + i)

                        ' Now write back the I2C_USE_ADDR_OFFSET value
                        Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET.Address) = temp1
                        Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET.Address + 1) = temp2

                        If GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET) = 1 Then
                            ret = i2cReadWord(SugarloafR1RegisterList.SugarloafR1.LATCHED_PROG.Address)
                            i = CByte(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LATCHED_PROG))
                        Else
                            i = 0
                        End If

                        ' Save i2c address in device class
                        ret = i2cWriteWord(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET.Address)
                        PMBusSlaveAddr1 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.I2C_DEVICE_ADDR))
                        If Device(SelectedDeviceIndex).i2cAddress <> 10 Then Device(SelectedDeviceIndex).i2cAddress = CByte(PMBusSlaveAddr1 + i)

                        ' Save PMBus address in each loop
                        PMBusSlaveAddr2 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.PMB_DEVICE_ADDR))
                        Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = CByte(PMBusSlaveAddr2 + i)
                        Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = CByte(PMBusSlaveAddr2 + i)

                        ' Trimming
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK, &H0)
                        ret = i2cWriteWord(SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address)
                        ret = i2cReadWord(SugarloafR1RegisterList.SugarloafR1.TRIM_PASSWORD_CORRECT.Address)
                        If GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_PASSWORD_CORRECT) = 0 Then
                            UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD, &HA55A)
                            ret = i2cWriteWord(SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD.Address)
                        End If

                        DummyError = i2cWriteSugarloafR1Device()

                        ' Lock the banks
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK, &H1)
                        ret = i2cWriteWord(SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address)

                        ' Re-lock the device. Not needed in this tool, but it is required when in production
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD, &H0)
                        ret = i2cWriteWord(SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD.Address)
                        If DummyError = 0 Then DummyError = ret
                    Else
                        DummyError = -2
                    End If
                Else
                    DummyError = -1
                End If

            ' The address handling matches the Sugarloaf cases but reads PROG_PIN_VALUE for the
            ' offset. There is no trim unlock, password or relock around the write.
            Case Is = "Saddleback"

                If UsbOk Then
                    If (Device(SelectedDeviceIndex).i2cOK = 2) Or (ForceI2cPMBusOk) Then
                        'Save i2c and PMBus address info
                        temp1 = Device(SelectedDeviceIndex).Buffer(SaddlebackRegisterList.Saddleback.I2C_USE_ADDR_OFFSET.Address)
                        temp2 = Device(SelectedDeviceIndex).Buffer(SaddlebackRegisterList.Saddleback.I2C_USE_ADDR_OFFSET.Address + 1)
                        ret = i2cReadWord(SaddlebackRegisterList.Saddleback.I2C_USE_ADDR_OFFSET.Address)

                        ' Ensure 'Restrict I2C address cahnging via I2C' is not enabled
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.I2C_PMB_ADDR_LOCK, &H0)
                        ret = i2cWriteWord(SaddlebackRegisterList.Saddleback.I2C_PMB_ADDR_LOCK.Address)

                        ' Check 'I2C_USE_ADDR_OFFSET' bit to determine whether to use PROG pin voltaghe setting or defined I2C address
                        If GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.I2C_USE_ADDR_OFFSET) = 1 Then
                            ' Now check 'PROG' input pin setting
                            ret = i2cReadWord(SaddlebackRegisterList.Saddleback.PROG_PIN_VALUE.Address)
                            i = CByte(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.PROG_PIN_VALUE))
                        Else
                            i = 0
                        End If

                        ' Save i2c address in device class
                        ret = i2cWriteWord(SaddlebackRegisterList.Saddleback.I2C_DEVICE_ADDR.Address)
                        PMBusSlaveAddr1 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.I2C_DEVICE_ADDR))
                        If Device(SelectedDeviceIndex).i2cAddress <> 10 Then Device(SelectedDeviceIndex).i2cAddress = CByte(PMBusSlaveAddr1 + i)

                        ' Save PMBus address in each loop
                        PMBusSlaveAddr2 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.PMB_DEVICE_ADDR))
                        Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = CByte(PMBusSlaveAddr2 + i)
                        Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = CByte(PMBusSlaveAddr2 + i)

                        ' Now write back the I2C_USE_ADDR_OFFSET value
                        Device(SelectedDeviceIndex).Buffer(SaddlebackRegisterList.Saddleback.I2C_USE_ADDR_OFFSET.Address) = temp1
                        Device(SelectedDeviceIndex).Buffer(SaddlebackRegisterList.Saddleback.I2C_USE_ADDR_OFFSET.Address + 1) = temp2

                        If GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.I2C_USE_ADDR_OFFSET) = 1 Then
                            ret = i2cReadWord(SaddlebackRegisterList.Saddleback.PROG_PIN_VALUE.Address)
                            i = CByte(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.PROG_PIN_VALUE))
                        Else
                            i = 0
                        End If

                        ' Save i2c address in device class
                        ret = i2cWriteWord(SaddlebackRegisterList.Saddleback.I2C_USE_ADDR_OFFSET.Address)
                        PMBusSlaveAddr1 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.I2C_DEVICE_ADDR))
                        If Device(SelectedDeviceIndex).i2cAddress <> 10 Then Device(SelectedDeviceIndex).i2cAddress = CByte(PMBusSlaveAddr1 + i)

                        ' Save PMBus address in each loop
                        PMBusSlaveAddr2 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.PMB_DEVICE_ADDR))
                        Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = CByte(PMBusSlaveAddr2 + i)
                        Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = CByte(PMBusSlaveAddr2 + i)

                        ' No step follows this write, so the writer's result is the status code.
                        DummyError = i2cWriteSaddlebackDevice()
                    Else
                        DummyError = -2
                    End If
                Else
                    DummyError = -1
                End If

            ' The steps match Saddleback but use the SaddlebackR1 register list. The settings
            ' write calls the same i2cWriteSaddlebackDevice as Saddleback.
            Case Is = "SaddlebackR1"

                If UsbOk Then
                    If (Device(SelectedDeviceIndex).i2cOK = 2) Or (ForceI2cPMBusOk) Then
                        'Save i2c and PMBus address info
                        temp1 = Device(SelectedDeviceIndex).Buffer(SaddlebackR1RegisterList.SaddlebackR1.I2C_USE_ADDR_OFFSET.Address)
                        temp2 = Device(SelectedDeviceIndex).Buffer(SaddlebackR1RegisterList.SaddlebackR1.I2C_USE_ADDR_OFFSET.Address + 1)
                        ret = i2cReadWord(SaddlebackR1RegisterList.SaddlebackR1.I2C_USE_ADDR_OFFSET.Address)

                        ' Ensure 'Restrict I2C address cahnging via I2C' is not enabled
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.I2C_PMB_ADDR_LOCK, &H0)
                        ret = i2cWriteWord(SaddlebackR1RegisterList.SaddlebackR1.I2C_PMB_ADDR_LOCK.Address)

                        ' Check 'I2C_USE_ADDR_OFFSET' bit to determine whether to use PROG pin voltaghe setting or defined I2C address
                        If GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.I2C_USE_ADDR_OFFSET) = 1 Then
                            ' Now check 'PROG' input pin setting
                            ret = i2cReadWord(SaddlebackR1RegisterList.SaddlebackR1.PROG_PIN_VALUE.Address)
                            i = CByte(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PROG_PIN_VALUE))
                        Else
                            i = 0
                        End If

                        ' Save i2c address in device class
                        ret = i2cWriteWord(SaddlebackR1RegisterList.SaddlebackR1.I2C_DEVICE_ADDR.Address)
                        PMBusSlaveAddr1 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.I2C_DEVICE_ADDR))
                        If Device(SelectedDeviceIndex).i2cAddress <> 10 Then Device(SelectedDeviceIndex).i2cAddress = CByte(PMBusSlaveAddr1 + i)

                        ' Save PMBus address in each loop
                        PMBusSlaveAddr2 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PMB_DEVICE_ADDR))
                        Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = CByte(PMBusSlaveAddr2 + i)
                        Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = CByte(PMBusSlaveAddr2 + i)

                        ' Now write back the I2C_USE_ADDR_OFFSET value
                        Device(SelectedDeviceIndex).Buffer(SaddlebackR1RegisterList.SaddlebackR1.I2C_USE_ADDR_OFFSET.Address) = temp1
                        Device(SelectedDeviceIndex).Buffer(SaddlebackR1RegisterList.SaddlebackR1.I2C_USE_ADDR_OFFSET.Address + 1) = temp2

                        If GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.I2C_USE_ADDR_OFFSET) = 1 Then
                            ret = i2cReadWord(SaddlebackR1RegisterList.SaddlebackR1.PROG_PIN_VALUE.Address)
                            i = CByte(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PROG_PIN_VALUE))
                        Else
                            i = 0
                        End If

                        ' Save i2c address in device class
                        ret = i2cWriteWord(SaddlebackR1RegisterList.SaddlebackR1.I2C_USE_ADDR_OFFSET.Address)
                        PMBusSlaveAddr1 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.I2C_DEVICE_ADDR))
                        If Device(SelectedDeviceIndex).i2cAddress <> 10 Then Device(SelectedDeviceIndex).i2cAddress = CByte(PMBusSlaveAddr1 + i)

                        ' Save PMBus address in each loop
                        PMBusSlaveAddr2 = CByte(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PMB_DEVICE_ADDR))
                        Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = CByte(PMBusSlaveAddr2 + i)
                        Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = CByte(PMBusSlaveAddr2 + i)

                        DummyError = i2cWriteSaddlebackDevice()
                    Else
                        DummyError = -2
                    End If
                Else
                    DummyError = -1
                End If

            ' This runs the same sequence as SugarloafR0 with the Rangeley register list. As in
            ' the other cases, I2C_USE_ADDR_OFFSET is read before the address lock is cleared.
            Case Is = "Rangeley"

                If UsbOk Then
                    If (Device(SelectedDeviceIndex).i2cOK = 2) Or (ForceI2cPMBusOk) Then
                        'Save i2c and PMBus address info
                        temp1 = Device(SelectedDeviceIndex).Buffer(RangeleyRegisterList.Rangeley.I2C_USE_ADDR_OFFSET.Address)
                        temp2 = Device(SelectedDeviceIndex).Buffer(RangeleyRegisterList.Rangeley.I2C_USE_ADDR_OFFSET.Address + 1)

                        ' Save i2c and PMBus address info
                        ' Check 'I2C_USE_ADDR_OFFSET' bit to determine whether to use PROG pin voltaghe setting or defined I2C address
                        ret = i2cReadWord(RangeleyRegisterList.Rangeley.I2C_USE_ADDR_OFFSET.Address)

                        ' Ensure 'Restrict I2C address cahnging via I2C' is not enabled
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.I2C_PMB_ADDR_LOCK, &H0)
                        ret = i2cWriteWord(RangeleyRegisterList.Rangeley.I2C_PMB_ADDR_LOCK.Address)

                        If GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.I2C_USE_ADDR_OFFSET) = 1 Then
                            ' Now check 'PROG' input pin setting
                            ret = i2cReadWord(RangeleyRegisterList.Rangeley.LATCHED_PROG.Address)
                            i = CByte(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LATCHED_PROG))
                        Else
                            i = 0
                        End If

                        ' Save i2c address in device class
                        ret = i2cWriteWord(RangeleyRegisterList.Rangeley.I2C_DEVICE_ADDR.Address)
                        PMBusSlaveAddr1 = CByte(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.I2C_DEVICE_ADDR))
                        If Device(SelectedDeviceIndex).i2cAddress <> 10 Then Device(SelectedDeviceIndex).i2cAddress = CByte(PMBusSlaveAddr1 + i)

                        ' Save PMBus address in each loop
                        PMBusSlaveAddr2 = CByte(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.PMB_DEVICE_ADDR))
                        Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = CByte(PMBusSlaveAddr2 + i)
                        Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = CByte(PMBusSlaveAddr2 + i)

                        ' Now write back the I2C_USE_ADDR_OFFSET value
                        Device(SelectedDeviceIndex).Buffer(RangeleyRegisterList.Rangeley.I2C_USE_ADDR_OFFSET.Address) = temp1
                        Device(SelectedDeviceIndex).Buffer(RangeleyRegisterList.Rangeley.I2C_USE_ADDR_OFFSET.Address + 1) = temp2

                        If GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.I2C_USE_ADDR_OFFSET) = 1 Then
                            ' Now check 'PROG' input pin setting
                            ret = i2cReadWord(RangeleyRegisterList.Rangeley.LATCHED_PROG.Address)
                            i = CByte(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LATCHED_PROG))
                        Else
                            i = 0
                        End If

                        ' Save i2c address in device class
                        ret = i2cWriteWord(RangeleyRegisterList.Rangeley.I2C_USE_ADDR_OFFSET.Address)
                        PMBusSlaveAddr1 = CByte(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.I2C_DEVICE_ADDR))
                        If Device(SelectedDeviceIndex).i2cAddress <> 10 Then Device(SelectedDeviceIndex).i2cAddress = CByte(PMBusSlaveAddr1 + i)

                        ' Save PMBus address in each loop
                        PMBusSlaveAddr2 = CByte(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.PMB_DEVICE_ADDR))
                        Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = CByte(PMBusSlaveAddr2 + i)
                        Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = CByte(PMBusSlaveAddr2 + i)

                        ' Trimming
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.TRIM_LOCK, &H0)
                        ret = i2cWriteWord(RangeleyRegisterList.Rangeley.TRIM_LOCK.Address)
                        ret = i2cReadWord(RangeleyRegisterList.Rangeley.TRIM_PASSWORD_CORRECT.Address)
                        If GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.TRIM_PASSWORD_CORRECT) = 0 Then
                            UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.TRIM_TRY_PASSWORD, &HA55A)
                            ret = i2cWriteWord(RangeleyRegisterList.Rangeley.TRIM_TRY_PASSWORD.Address)
                        End If

                        ' As in the Sugarloaf cases, this result is replaced by the final
                        ' password-clear write only when it is 0.
                        DummyError = i2cWriteRangeleyDevice()

                        ' Lock the banks
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.TRIM_LOCK, &H1)
                        ret = i2cWriteWord(RangeleyRegisterList.Rangeley.TRIM_LOCK.Address)

                        ' Re-lock the device. Not needed in this tool, but it is required when in production
                        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.TRIM_TRY_PASSWORD, &H0)
                        ret = i2cWriteWord(RangeleyRegisterList.Rangeley.TRIM_TRY_PASSWORD.Address)
                        If DummyError = 0 Then DummyError = ret
                    Else
                        DummyError = -2
                    End If
                Else
                    DummyError = -1
                End If

        End Select

        ' Handle the error and update GUI
        If DummyError = 0 Then
            ' Every attempt that reaches this point ends with BackColor set back to white, which
            ' lets the next write start.
            tssMessage.Text = "Ready"
            tssMessage.ForeColor = Color.Black
        ElseIf DummyError = -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        Else
            ' This branch covers -2 and any nonzero code other than -1 returned by the settings
            ' or final write.
            tssMessage.Text = "Check device 3.3V and i2c connection/address"
            tssMessage.ForeColor = Color.Red
        End If

        ' This ends the busy state set at the start. If it is skipped, the guard at the top blocks
        ' every later write.
        tssMessage.BackColor = Color.White

    End Sub

End Class
