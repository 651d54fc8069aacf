Imports System.Drawing.Imaging
Imports DeviceClasses

Partial Module UtilityModule

    ''' <summary>
    ''' Recomputes the phase count of both loops from the device's registers and stores it in
    ''' LoopNumber(0) for loop 1 and LoopNumber(1) for loop 2. A family not listed below leaves both
    ''' stored counts as they were.
    ''' </summary>
    Public Sub UpdatePhaseCount(ByVal DeviceIndex As Integer)
        Select Case GlobalVariables.Device(DeviceIndex).Family
            Case "Evsanor"
                ' For the Evsanor and Saddleback families the register holds one less than the
                ' phase count. The value is capped by the matching trim register before one is
                ' added. For example, ACTIVE_MAX 5 with ACTIVE_MAX_TRIM 3 gives 3 and then 4
                ' phases, while ACTIVE_MAX 2 with trim 3 stays 2 and gives 3 phases.
                Dim Loop1Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorRegisterList.Evsanor.LOOP_1_PHASE_ACTIVE_MAX)
                Dim Loop2Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorRegisterList.Evsanor.LOOP_2_PHASE_ACTIVE_MAX)
                ' The cap only ever lowers the value, so the recorded count never exceeds the trim
                ' value plus one.
                If Loop1Phases > UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorRegisterList.Evsanor.LOOP_1_PHASE_ACTIVE_MAX_TRIM) Then Loop1Phases = UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorRegisterList.Evsanor.LOOP_1_PHASE_ACTIVE_MAX_TRIM)
                If Loop2Phases > UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorRegisterList.Evsanor.LOOP_2_PHASE_ACTIVE_MAX_TRIM) Then Loop2Phases = UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorRegisterList.Evsanor.LOOP_2_PHASE_ACTIVE_MAX_TRIM)
                ' One is added before the disable check so that a disabled loop ends at 0 rather
                ' than 1.
                Loop1Phases += 1
                Loop2Phases += 1
                'If the loop 1 output is disabled then the # of phases is 0
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorRegisterList.Evsanor.DISABLE_OUTPUT), 2).Substring(1) = 1 Then
                    ' DISABLE_OUTPUT is turned into a two-character binary string. Its last
                    ' character flags loop 1 and its first character flags loop 2.
                    Loop1Phases = 0
                End If
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorRegisterList.Evsanor.DISABLE_OUTPUT), 2).Substring(0, 1) = 1 Then
                    ' Each loop is zeroed on its own flag, so either loop or both can end with 0
                    ' phases.
                    Loop2Phases = 0
                End If
                Device(DeviceIndex).LoopNumber(0).NumberOfPhases = Loop1Phases
                Device(DeviceIndex).LoopNumber(1).NumberOfPhases = Loop2Phases
                Exit Select
            Case "EvsanorR1"
                ' This uses the same clamp, add-one and disable steps as Evsanor, read from the
                ' EvsanorR1 register list.
                Dim Loop1Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_1_PHASE_ACTIVE_MAX)
                Dim Loop2Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_2_PHASE_ACTIVE_MAX)
                If Loop1Phases > UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_1_PHASE_ACTIVE_MAX_TRIM) Then Loop1Phases = UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_1_PHASE_ACTIVE_MAX_TRIM)
                If Loop2Phases > UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_2_PHASE_ACTIVE_MAX_TRIM) Then Loop2Phases = UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_2_PHASE_ACTIVE_MAX_TRIM)
                Loop1Phases += 1
                Loop2Phases += 1
                'If the loop 1 output is disabled then the # of phases is 0
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorR1RegisterList.EvsanorR1.DISABLE_OUTPUT), 2).Substring(1) = 1 Then
                    Loop1Phases = 0
                End If
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorR1RegisterList.EvsanorR1.DISABLE_OUTPUT), 2).Substring(0, 1) = 1 Then
                    Loop2Phases = 0
                End If
                Device(DeviceIndex).LoopNumber(0).NumberOfPhases = Loop1Phases
                Device(DeviceIndex).LoopNumber(1).NumberOfPhases = Loop2Phases
                Exit Select
            Case "Saddleback"
                ' This uses the same clamp, add-one and disable steps as Evsanor, read from the
                ' Saddleback register list.
                Dim Loop1Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackRegisterList.Saddleback.LOOP_1_PHASE_ACTIVE_MAX)
                Dim Loop2Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackRegisterList.Saddleback.LOOP_2_PHASE_ACTIVE_MAX)
                If Loop1Phases > UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackRegisterList.Saddleback.LOOP_1_PHASE_ACTIVE_MAX_TRIM) Then Loop1Phases = UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackRegisterList.Saddleback.LOOP_1_PHASE_ACTIVE_MAX_TRIM)
                If Loop2Phases > UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackRegisterList.Saddleback.LOOP_2_PHASE_ACTIVE_MAX_TRIM) Then Loop2Phases = UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackRegisterList.Saddleback.LOOP_2_PHASE_ACTIVE_MAX_TRIM)
                Loop1Phases += 1
                Loop2Phases += 1
                'If the loop 1 output is disabled then the # of phases is 0
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackRegisterList.Saddleback.DISABLE_OUTPUT), 2).Substring(1) = 1 Then
                    Loop1Phases = 0
                End If
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackRegisterList.Saddleback.DISABLE_OUTPUT), 2).Substring(0, 1) = 1 Then
                    Loop2Phases = 0
                End If
                Device(DeviceIndex).LoopNumber(0).NumberOfPhases = Loop1Phases
                Device(DeviceIndex).LoopNumber(1).NumberOfPhases = Loop2Phases
                Exit Select
            Case "SaddlebackR1"
                ' This uses the same clamp, add-one and disable steps as Evsanor, read from the
                ' SaddlebackR1 register list.
                Dim Loop1Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX)
                Dim Loop2Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE_ACTIVE_MAX)
                If Loop1Phases > UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX_TRIM) Then Loop1Phases = UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX_TRIM)
                If Loop2Phases > UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE_ACTIVE_MAX_TRIM) Then Loop2Phases = UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE_ACTIVE_MAX_TRIM)
                Loop1Phases += 1
                Loop2Phases += 1
                'If the loop 1 output is disabled then the # of phases is 0
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.DISABLE_OUTPUT), 2).Substring(1) = 1 Then
                    Loop1Phases = 0
                End If
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.DISABLE_OUTPUT), 2).Substring(0, 1) = 1 Then
                    Loop2Phases = 0
                End If
                Device(DeviceIndex).LoopNumber(0).NumberOfPhases = Loop1Phases
                Device(DeviceIndex).LoopNumber(1).NumberOfPhases = Loop2Phases
                Exit Select
            Case "SugarloafR0"
                ' For the Sugarloaf and Rangeley families the register value is recorded as the
                ' phase count directly. There is no trim clamp and no added one, so ACTIVE_MAX 4
                ' records 4 phases. Moving a device between these two groups changes its count by
                ' one.
                Dim Loop1Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE_ACTIVE_MAX)
                Dim Loop2Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_2_PHASE_ACTIVE_MAX)
                'If the loop 1 output is disabled then the # of phases is 0
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.DISABLE_OUTPUT), 2).Substring(1) = 1 Then
                    ' Here the disable flag is the only thing that changes the value read from the
                    ' register.
                    Loop1Phases = 0
                End If
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.DISABLE_OUTPUT), 2).Substring(0, 1) = 1 Then
                    Loop2Phases = 0
                End If
                Device(DeviceIndex).LoopNumber(0).NumberOfPhases = Loop1Phases
                Device(DeviceIndex).LoopNumber(1).NumberOfPhases = Loop2Phases
                Exit Select
            Case "SugarloafR1"
                ' This follows the SugarloafR0 handling: no clamp and no added one.
                Dim Loop1Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_MAX)
                Dim Loop2Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_MAX)
                'If the loop 1 output is disabled then the # of phases is 0
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR1RegisterList.SugarloafR1.DISABLE_OUTPUT), 2).Substring(1) = 1 Then
                    Loop1Phases = 0
                End If
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR1RegisterList.SugarloafR1.DISABLE_OUTPUT), 2).Substring(0, 1) = 1 Then
                    Loop2Phases = 0
                End If
                Device(DeviceIndex).LoopNumber(0).NumberOfPhases = Loop1Phases
                Device(DeviceIndex).LoopNumber(1).NumberOfPhases = Loop2Phases
                Exit Select
            Case "Rangeley"
                ' This follows the SugarloafR0 handling: no clamp and no added one.
                Dim Loop1Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, RangeleyRegisterList.Rangeley.LOOP_1_PHASE_ACTIVE_MAX)
                Dim Loop2Phases As Integer = UsbCommandModule.GetWordRegisterValue(DeviceIndex, RangeleyRegisterList.Rangeley.LOOP_2_PHASE_ACTIVE_MAX)
                'If the loop 1 output is disabled then the # of phases is 0
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, RangeleyRegisterList.Rangeley.DISABLE_OUTPUT), 2).Substring(1) = 1 Then
                    Loop1Phases = 0
                End If
                If Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, RangeleyRegisterList.Rangeley.DISABLE_OUTPUT), 2).Substring(0, 1) = 1 Then
                    Loop2Phases = 0
                End If
                Device(DeviceIndex).LoopNumber(0).NumberOfPhases = Loop1Phases
                Device(DeviceIndex).LoopNumber(1).NumberOfPhases = Loop2Phases
                Exit Select
        End Select
    End Sub


    ''' <summary>
    ''' Records the device's control personality in DeviceMode and, for each loop, whether its
    ''' output voltage follows AVS or PMBus. A family not listed below leaves all of these values as
    ''' they were.
    ''' </summary>
    Public Sub UpdateDeviceMode(ByVal DeviceIndex As Integer)
        Dim TempString As String = ""
        Select Case GlobalVariables.Device(DeviceIndex).Family
            Case "Evsanor"
                ' These families have no personality register read here and are always recorded as
                ' PMBus/AVS.
                GlobalVariables.Device(DeviceIndex).DeviceMode = "PMBus/AVS"
                ' OPERATION is read as an eight-character binary string. AVS requires the first
                ' character to be "1" and the third and fourth characters to be "11". The second
                ' character is ignored. For example, "10110000" and "11110000" give AVS, while
                ' "10000000" and "00110000" give PMBus. Every pattern that fails the test is
                ' recorded as PMBus.
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorRegisterList.Evsanor.L0_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 1 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "AVS"
                Else
                    'Loop 1 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "PMBus"
                End If
                ' Loop 2 gets the same test, applied to its own OPERATION register.
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorRegisterList.Evsanor.L1_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 2 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "AVS"
                Else
                    'Loop 2 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "PMBus"
                End If
            Case "EvsanorR1"
                ' Like Evsanor, this is fixed at PMBus/AVS with the same per-loop AVS test.
                GlobalVariables.Device(DeviceIndex).DeviceMode = "PMBus/AVS"
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 1 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "AVS"
                Else
                    'Loop 1 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "PMBus"
                End If
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 2 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "AVS"
                Else
                    'Loop 2 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "PMBus"
                End If
            Case "Saddleback"
                ' Like Evsanor, this is fixed at PMBus/AVS with the same per-loop AVS test.
                GlobalVariables.Device(DeviceIndex).DeviceMode = "PMBus/AVS"
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackRegisterList.Saddleback.L0_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 1 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "AVS"
                Else
                    'Loop 1 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "PMBus"
                End If
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackRegisterList.Saddleback.L1_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 2 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "AVS"
                Else
                    'Loop 2 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "PMBus"
                End If
            Case "SaddlebackR1"
                ' Like Evsanor, this is fixed at PMBus/AVS with the same per-loop AVS test.
                GlobalVariables.Device(DeviceIndex).DeviceMode = "PMBus/AVS"
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 1 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "AVS"
                Else
                    'Loop 1 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "PMBus"
                End If
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 2 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "AVS"
                Else
                    'Loop 2 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "PMBus"
                End If
            Case "SugarloafR0"
                ' DEVICE_PERSONALITY selects DeviceMode. A value outside 0 to 2 matches no case,
                ' so DeviceMode keeps whatever it held before.
                Select Case UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.DEVICE_PERSONALITY)
                    Case 0
                        GlobalVariables.Device(DeviceIndex).DeviceMode = "PMBus/AVS"
                    Case 1
                        GlobalVariables.Device(DeviceIndex).DeviceMode = "LANLETRA"
                        ' Personality 1 is the only one that writes VRMode here. Personalities 0
                        ' and 2 leave VRMode unchanged, so a previous SVI2 survives a switch away
                        ' from LANLETRA.
                        GlobalVariables.Device(DeviceIndex).VRMode = "SVI2"
                    Case 2
                        GlobalVariables.Device(DeviceIndex).DeviceMode = "NVIDIA"
                End Select
                ' The per-loop AVS test runs for every personality, so an LANLETRA or NVIDIA device
                ' still gets a VoutControlMode for each loop.
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 1 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "AVS"
                Else
                    'Loop 1 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "PMBus"
                End If
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 2 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "AVS"
                Else
                    'Loop 2 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "PMBus"
                End If
            Case "SugarloafR1"
                ' This uses the same personality mapping as SugarloafR0, including SVI2 for
                ' personality 1.
                Select Case UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR1RegisterList.SugarloafR1.DEVICE_PERSONALITY)
                    Case 0
                        GlobalVariables.Device(DeviceIndex).DeviceMode = "PMBus/AVS"
                    Case 1
                        GlobalVariables.Device(DeviceIndex).DeviceMode = "LANLETRA"
                        GlobalVariables.Device(DeviceIndex).VRMode = "SVI2"
                    Case 2
                        GlobalVariables.Device(DeviceIndex).DeviceMode = "NVIDIA"
                End Select
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 1 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "AVS"
                Else
                    'Loop 1 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "PMBus"
                End If
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 2 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "AVS"
                Else
                    'Loop 2 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "PMBus"
                End If
            Case "Rangeley"
                ' Rangeley extends the mapping with personalities 3 to 5. A value above 5 leaves
                ' DeviceMode unchanged.
                Select Case UsbCommandModule.GetWordRegisterValue(DeviceIndex, RangeleyRegisterList.Rangeley.DEVICE_PERSONALITY)
                    Case 0
                        GlobalVariables.Device(DeviceIndex).DeviceMode = "PMBus/AVS"
                    Case 1
                        ' Unlike the Sugarloaf families, personality 1 here does not write VRMode.
                        GlobalVariables.Device(DeviceIndex).DeviceMode = "LANLETRA"
                    Case 2
                        GlobalVariables.Device(DeviceIndex).DeviceMode = "NVIDIA"
                    Case 3
                        GlobalVariables.Device(DeviceIndex).DeviceMode = "AMDSVI3Loop0"
                    Case 4
                        GlobalVariables.Device(DeviceIndex).DeviceMode = "AMDSVI3Loop1"
                    Case 5
                        GlobalVariables.Device(DeviceIndex).DeviceMode = "AMDSVI3Loop0AndLoop1"
                End Select
                ' The per-loop AVS test is the same as in the other families and is independent of
                ' the personality read above.
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, RangeleyRegisterList.Rangeley.L0_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 1 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "AVS"
                Else
                    'Loop 1 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(0).VoutControlMode = "PMBus"
                End If
                TempString = Int2Bin(UsbCommandModule.GetWordRegisterValue(DeviceIndex, RangeleyRegisterList.Rangeley.L1_CMD_OPERATION), 8)
                If TempString.Substring(0, 1) = "1" And TempString.Substring(2, 2) = "11" Then
                    'Loop 2 is in AVS Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "AVS"
                Else
                    'Loop 2 is in PMBus Mode
                    GlobalVariables.Device(DeviceIndex).LoopNumber(1).VoutControlMode = "PMBus"
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Resets VRMode to VR12.0 and resets LANLETRAMode to SVI1 unless it is already SVI3.
    ''' </summary>
    Public Sub UpdateVRMode(ByVal DeviceIndex As Integer)
        Dim NewMode As String = "VR12.0"
        Dim NewLANLETRA As String = "SVI1"
        GlobalVariables.Device(DeviceIndex).VRMode = NewMode
        ' An LANLETRAMode of SVI3 is kept. Any other value, including an empty one, becomes SVI1.
        If GlobalVariables.Device(DeviceIndex).LANLETRAMode <> "SVI3" Then GlobalVariables.Device(DeviceIndex).LANLETRAMode = NewLANLETRA
    End Sub
End Module
