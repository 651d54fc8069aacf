''' <summary>
''' Converts user-entered PID settings and a slew-rate code into values adjusted for the selected
''' device family. The family string selects a table in each function. Kp and Kd have a
''' phase-count-dependent offset subtracted and are floored at zero. Kpoles gets a
''' phase-count-dependent offset added, with no floor. The three PID functions read the phase count
''' from the shared Device array at SelectedDeviceIndex, so that index and the loop's NumberOfPhases
''' must be set before they are called. A family that a function does not list reaches End Function
''' without a Return, so the function yields Integer's default of 0.
''' </summary>
Module UtilityModule

    ''' <summary>
    ''' Gets its result from a nested table: the family picks a group, then the code picks a
    ''' formula. All three groups share the arithmetic for codes 0 to 14 and differ only at code 15.
    ''' A code outside 0 to 15, or an unlisted family, hits no Return, so the function gives 0.
    ''' </summary>
    Private Function FastSlewRate(ByVal family As String, ByVal value As Integer) As Integer

        Select Case family
            Case "Evsanor", "EvsanorR1", "Rangeley", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                'Final VRhot level is EOT Low x 5 + 10mV
                Select Case value
                    ' Example: code 0 gives 10 and code 12 gives 10 + 60 = 70.
                    Case 0 To 12
                        Return 10 + (value * 5)
                    ' Codes 13 and 14 use a base of 15 instead of 10. Code 13 therefore gives 80,
                    ' a step of 10 from code 12 rather than 5, and code 14 gives 85.
                    Case 13, 14
                        Return 15 + (value * 5)
                    Case 15
                        ' Here 90 equals what the 13-and-14 formula would also give, 15 + 75.
                        Return 90
                End Select
            Case "Lucas", "LucasB" ' and new version of Summit
                'Final VRhot level is EOT Low x 5 + 10mV
                Select Case value
                    Case 0 To 12
                        Return 10 + (value * 5)
                    Case 13, 14
                        Return 15 + (value * 5)
                    Case 15
                        ' This table matches the Evsanor group except for code 15, which gives 95
                        ' instead of 90.
                        Return 95
                End Select
            ' This table is identical to the Lucas table, including the final value at code 15.
            Case "Manhattan", "ManhattanSVID" 'Evolution
                Select Case value
                    Case 0 To 12
                        Return 10 + (value * 5)
                    Case 13, 14
                        Return 15 + (value * 5)
                    Case 15
                        Return 95
                End Select
        End Select

    End Function

    ''' <summary>
    ''' Returns nudKpValue minus an offset chosen from the loop's phase count, floored at 0. The
    ''' Manhattan families are the exception and return the input untouched. For the Evsanor,
    ''' Rangeley and Saddleback groups, LoopSelect is used directly as the LoopNumber index. The
    ''' Lucas group maps it differently, as described below.
    ''' </summary>
    Public Function ModifyKp(ByVal family As String, ByVal nudKpValue As Integer, ByVal LoopSelect As Integer) As Integer

        Select Case family
            Case "Evsanor", "EvsanorR1"

                'Deactivate offset applied by Digital Power Design software
                Select Case Device(SelectedDeviceIndex).LoopNumber(LoopSelect).NumberOfPhases
                    ' One phase never shifts the value; only the clamp below can change it.
                    Case 1
                        nudKpValue = nudKpValue + 0
                    Case 2
                        nudKpValue = nudKpValue - 2
                    Case 3
                        nudKpValue = nudKpValue - 3
                    Case 4
                        nudKpValue = nudKpValue - 4
                    Case 5
                        nudKpValue = nudKpValue - 4
                    Case 6
                        nudKpValue = nudKpValue - 5
                    Case 7
                        nudKpValue = nudKpValue - 5
                    ' Every phase count of 8 or more takes the same offset of 6, so 12 phases and
                    ' a Kp of 20 give 14. A phase count of 0 or less matches no case, and the
                    ' value goes to the clamp unchanged.
                    Case Is >= 8
                        nudKpValue = nudKpValue - 6
                End Select

                ' Keeps the result non-negative. For example, 3 phases and a Kp of 2 give 2 - 3 =
                ' -1, which becomes 0.
                If nudKpValue < 0 Then
                    nudKpValue = 0
                End If

                Return nudKpValue

            ' These offsets are much larger than the Evsanor ones. With 4 phases, a Kp of 10 gives
            ' 10 - 16 = -6, which is clamped to 0. Phase counts above 16 are not listed and pass
            ' through unchanged.
            Case "Rangeley", "SugarloafR0", "SugarloafR1"

                'Deactivate offset applied by Digital Power Design software
                Select Case Device(SelectedDeviceIndex).LoopNumber(LoopSelect).NumberOfPhases
                    ' The offsets grow with every phase count up to 16. Both 13 and 14 phases
                    ' subtract 30.
                    Case 1
                        nudKpValue = nudKpValue + 0
                    Case 2
                        nudKpValue = nudKpValue - 8
                    Case 3
                        nudKpValue = nudKpValue - 13
                    Case 4
                        nudKpValue = nudKpValue - 16
                    Case 5
                        nudKpValue = nudKpValue - 19
                    Case 6
                        nudKpValue = nudKpValue - 21
                    Case 7
                        nudKpValue = nudKpValue - 22
                    Case 8
                        nudKpValue = nudKpValue - 24
                    Case 9
                        nudKpValue = nudKpValue - 25
                    Case 10
                        nudKpValue = nudKpValue - 27
                    Case 11
                        nudKpValue = nudKpValue - 28
                    Case 12
                        nudKpValue = nudKpValue - 29
                    Case 13
                        nudKpValue = nudKpValue - 30
                    Case 14
                        nudKpValue = nudKpValue - 30
                    Case 15
                        nudKpValue = nudKpValue - 31
                    ' Example: 16 phases and a Kp of 40 give 40 - 32 = 8.
                    Case 16
                        nudKpValue = nudKpValue - 32
                End Select

                If nudKpValue < 0 Then
                    nudKpValue = 0
                End If

                Return nudKpValue

            ' This Kp table is identical to the Evsanor one.
            Case "Saddleback", "SaddlebackR1"

                'Deactivate offset applied by Digital Power Design software
                Select Case Device(SelectedDeviceIndex).LoopNumber(LoopSelect).NumberOfPhases
                    Case 1
                        nudKpValue = nudKpValue + 0
                    Case 2
                        nudKpValue = nudKpValue - 2
                    Case 3
                        nudKpValue = nudKpValue - 3
                    Case 4
                        nudKpValue = nudKpValue - 4
                    Case 5
                        nudKpValue = nudKpValue - 4
                    Case 6
                        nudKpValue = nudKpValue - 5
                    Case 7
                        nudKpValue = nudKpValue - 5
                    Case Is >= 8
                        nudKpValue = nudKpValue - 6
                End Select

                ' Same floor as the other families: a Kp of 3 with 6 phases gives -2, which
                ' becomes 0.
                If nudKpValue < 0 Then
                    nudKpValue = 0
                End If

                Return nudKpValue

            Case "Lucas", "LucasB" ' and new version of Summit

                'Deactivate offset applied by Digital Power Design software
                If Device(SelectedDeviceIndex).PartNumber = "IR3590" Or Device(SelectedDeviceIndex).PartNumber = "IR3590B" Then
                    If LoopSelect = 1 Then
                        ' This Lucas table differs from the Evsanor one at 5 phases, which
                        ' subtract 5, and at 7 phases, which subtract 6. It has no case above 8,
                        ' so 9 or more phases leave the value unchanged. Example: 5 phases and a
                        ' Kp of 12 give 7.
                        Select Case Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases
                            Case 1
                                nudKpValue = nudKpValue + 0
                            Case 2
                                nudKpValue = nudKpValue - 2
                            Case 3
                                nudKpValue = nudKpValue - 3
                            Case 4
                                nudKpValue = nudKpValue - 4
                            Case 5
                                nudKpValue = nudKpValue - 5
                            Case 6
                                nudKpValue = nudKpValue - 5
                            Case 7
                                nudKpValue = nudKpValue - 6
                            Case 8
                                nudKpValue = nudKpValue - 6
                        End Select
                    End If
                Else
                    ' For other Lucas parts, LoopSelect 1 reads loop 0's phase count and any other
                    ' LoopSelect reads loop 1's. The LoopSelect value itself is never the
                    ' LoopNumber index here.
                    If LoopSelect = 1 Then
                        Select Case Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases
                            Case 1
                                nudKpValue = nudKpValue + 0
                            Case 2
                                nudKpValue = nudKpValue - 2
                            Case 3
                                nudKpValue = nudKpValue - 3
                            Case 4
                                nudKpValue = nudKpValue - 4
                            Case 5
                                nudKpValue = nudKpValue - 5
                            Case 6
                                nudKpValue = nudKpValue - 5
                            Case 7
                                nudKpValue = nudKpValue - 6
                            Case 8
                                nudKpValue = nudKpValue - 6
                        End Select
                    Else
                        ' This is the same table as the loop 0 one above, applied with loop 1's
                        ' phase count.
                        Select Case Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases
                            Case 1
                                nudKpValue = nudKpValue + 0
                            Case 2
                                nudKpValue = nudKpValue - 2
                            Case 3
                                nudKpValue = nudKpValue - 3
                            Case 4
                                nudKpValue = nudKpValue - 4
                            Case 5
                                nudKpValue = nudKpValue - 5
                            Case 6
                                nudKpValue = nudKpValue - 5
                            Case 7
                                nudKpValue = nudKpValue - 6
                            Case 8
                                nudKpValue = nudKpValue - 6
                        End Select
                    End If
                End If

                ' The clamp covers all three Lucas paths, including the ones that applied no
                ' offset. A negative input therefore always leaves this branch as 0.
                If nudKpValue < 0 Then
                    nudKpValue = 0
                End If

                Return nudKpValue

            ' No offset and no clamp, so a negative input is returned as it is.
            Case "Manhattan", "ManhattanSVID" 'Evolution

                'Use full range
                Return nudKpValue

        End Select

    End Function

    ''' <summary>
    ''' Follows the same structure as ModifyKp, with the same LoopSelect handling, the same floor at
    ''' 0, Manhattan passing through and unlisted families giving 0. Only the per-phase offsets are
    ''' larger. For example, Evsanor with 5 phases subtracts 9 here against 4 for Kp.
    ''' </summary>
    Public Function ModifyKd(ByVal family As String, ByVal nudKdValue As Integer, ByVal LoopSelect As Integer) As Integer

        Select Case family

            Case "Evsanor", "EvsanorR1"

                'Deactivate inherent offset
                Select Case Device(SelectedDeviceIndex).LoopNumber(LoopSelect).NumberOfPhases
                    ' With one phase the offset is zero, and a count of 0 or less matches nothing
                    ' and leaves the value as given.
                    Case 1
                        nudKdValue = nudKdValue + 0
                    Case 2
                        nudKdValue = nudKdValue - 4
                    Case 3
                        nudKdValue = nudKdValue - 6
                    Case 4
                        nudKdValue = nudKdValue - 8
                    Case 5
                        nudKdValue = nudKdValue - 9
                    Case 6
                        nudKdValue = nudKdValue - 10
                    Case 7
                        nudKdValue = nudKdValue - 11
                    ' Eight or more phases subtract 12. Example: 4 phases and a Kd of 20 give 12,
                    ' while 10 phases and a Kd of 10 give -2, which is clamped to 0.
                    Case Is >= 8
                        nudKdValue = nudKdValue - 12
                End Select

                If nudKdValue < 0 Then
                    nudKdValue = 0
                End If

                Return nudKdValue

            Case "Rangeley", "SugarloafR0", "SugarloafR1"

                ' The offsets run up to 16 phases, and counts above 16 pass through unchanged.
                ' Example: 8 phases and a Kd of 50 give 2, while a Kd of 40 gives -8, which is
                ' clamped to 0.
                Select Case Device(SelectedDeviceIndex).LoopNumber(LoopSelect).NumberOfPhases

                    Case 1
                        nudKdValue = nudKdValue + 0
                    Case 2
                        nudKdValue = nudKdValue - 16
                    Case 3
                        nudKdValue = nudKdValue - 25
                    Case 4
                        nudKdValue = nudKdValue - 32
                    Case 5
                        nudKdValue = nudKdValue - 37
                    Case 6
                        nudKdValue = nudKdValue - 41
                    Case 7
                        nudKdValue = nudKdValue - 45
                    Case 8
                        nudKdValue = nudKdValue - 48
                    Case 9
                        nudKdValue = nudKdValue - 51
                    Case 10
                        nudKdValue = nudKdValue - 53
                    Case 11
                        nudKdValue = nudKdValue - 55
                    Case 12
                        nudKdValue = nudKdValue - 57
                    Case 13
                        nudKdValue = nudKdValue - 59
                    Case 14
                        nudKdValue = nudKdValue - 61
                    Case 15
                        nudKdValue = nudKdValue - 63
                    Case 16
                        nudKdValue = nudKdValue - 64
                End Select

                ' Floors the result at 0, as every other non-Manhattan branch does.
                If nudKdValue < 0 Then
                    nudKdValue = 0
                End If

                Return nudKdValue

            ' This table differs from the Evsanor one from 8 phases up. Here 8 phases subtract 12
            ' and 9 or more subtract 13, whereas Evsanor stops at 12.
            Case "Saddleback", "SaddlebackR1"

                'Deactivate inherent offset
                Select Case Device(SelectedDeviceIndex).LoopNumber(LoopSelect).NumberOfPhases
                    Case 1
                        nudKdValue = nudKdValue + 0
                    Case 2
                        nudKdValue = nudKdValue - 4
                    Case 3
                        nudKdValue = nudKdValue - 6
                    Case 4
                        nudKdValue = nudKdValue - 8
                    Case 5
                        nudKdValue = nudKdValue - 9
                    Case 6
                        nudKdValue = nudKdValue - 10
                    Case 7
                        nudKdValue = nudKdValue - 11
                    Case 8
                        nudKdValue = nudKdValue - 12
                    Case Is >= 9
                        nudKdValue = nudKdValue - 13
                End Select

                If nudKdValue < 0 Then
                    nudKdValue = 0
                End If

                Return nudKdValue

            Case "Lucas", "LucasB" ' and new version of Summit

                'Deactivate inherent offset
                If Device(SelectedDeviceIndex).PartNumber = "IR3590" Or Device(SelectedDeviceIndex).PartNumber = "IR3590B" Then
                    If LoopSelect = 1 Then
                        Select Case Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases
                            Case 1
                                nudKdValue = nudKdValue + 0
                            Case 2
                                nudKdValue = nudKdValue - 4
                            Case 3
                                nudKdValue = nudKdValue - 6
                            Case 4
                                nudKdValue = nudKdValue - 8
                            Case 5
                                nudKdValue = nudKdValue - 9
                            Case 6
                                nudKdValue = nudKdValue - 10
                            Case 7
                                nudKdValue = nudKdValue - 11
                            Case 8
                                nudKdValue = nudKdValue - 12
                        End Select
                    End If
                Else
                    If LoopSelect = 1 Then
                        Select Case Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases
                            Case 1
                                nudKdValue = nudKdValue + 0
                            Case 2
                                nudKdValue = nudKdValue - 4
                            Case 3
                                nudKdValue = nudKdValue - 6
                            Case 4
                                nudKdValue = nudKdValue - 8
                            Case 5
                                nudKdValue = nudKdValue - 9
                            Case 6
                                nudKdValue = nudKdValue - 10
                            Case 7
                                nudKdValue = nudKdValue - 11
                            Case 8
                                nudKdValue = nudKdValue - 12
                        End Select
                    Else
                        ' Loop 1's phase count drives the offset whenever LoopSelect is not 1 on
                        ' parts other than IR3590 and IR3590B.
                        Select Case Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases
                            Case 1
                                nudKdValue = nudKdValue + 0
                            Case 2
                                nudKdValue = nudKdValue - 4
                            Case 3
                                nudKdValue = nudKdValue - 6
                            Case 4
                                nudKdValue = nudKdValue - 8
                            Case 5
                                nudKdValue = nudKdValue - 9
                            Case 6
                                nudKdValue = nudKdValue - 10
                            Case 7
                                nudKdValue = nudKdValue - 11
                            Case 8
                                nudKdValue = nudKdValue - 12
                        End Select
                    End If
                End If

                ' One clamp covers every Lucas path, so a Kd of 5 with 4 phases comes out as 0,
                ' not -3.
                If nudKdValue < 0 Then
                    nudKdValue = 0
                End If

                Return nudKdValue

            ' Returned without offset or clamp.
            Case "Manhattan", "ManhattanSVID" 'Evolution

                'Use full range
                Return nudKdValue

        End Select

    End Function

    ''' <summary>
    ''' Unlike Kp and Kd, this function adds the phase-count offset and applies no floor at zero.
    ''' With 1 phase, an input of -3 stays -3; with 2 phases it becomes -1. The family and
    ''' LoopSelect handling otherwise mirror ModifyKp, and an unlisted family yields 0.
    ''' </summary>
    Public Function ModifyKpoles(ByVal family As String, ByVal nudKpolesValue As Integer, ByVal LoopSelect As Integer) As Integer

        Select Case family

            ' Rangeley and Sugarloaf share the small Evsanor table here, not their own larger
            ' tables as in Kp and Kd. Example: 4 phases and a value of 10 gives 14.
            Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                Select Case Device(SelectedDeviceIndex).LoopNumber(LoopSelect).NumberOfPhases
                    ' Subtracting 0 leaves a single-phase value unchanged. A phase count of 0 or
                    ' less matches no case and returns the input as given.
                    Case 1
                        nudKpolesValue = nudKpolesValue - 0
                    Case 2
                        nudKpolesValue = nudKpolesValue + 2
                    Case 3
                        nudKpolesValue = nudKpolesValue + 3
                    Case 4
                        nudKpolesValue = nudKpolesValue + 4
                    Case 5
                        nudKpolesValue = nudKpolesValue + 4
                    Case 6
                        nudKpolesValue = nudKpolesValue + 5
                    Case 7
                        nudKpolesValue = nudKpolesValue + 6
                    ' Seven phases already add 6, so every count from 7 upward gives the same
                    ' result.
                    Case Is >= 8
                        nudKpolesValue = nudKpolesValue + 6
                End Select
                Return nudKpolesValue

            ' This matches the Evsanor table except at 7 phases, which add 5 instead of 6.
            Case "Saddleback", "SaddlebackR1"
                ' Same table as above apart from the 7-phase entry, and it uses the same direct
                ' LoopSelect indexing.
                Select Case Device(SelectedDeviceIndex).LoopNumber(LoopSelect).NumberOfPhases
                    Case 1
                        nudKpolesValue = nudKpolesValue - 0
                    Case 2
                        nudKpolesValue = nudKpolesValue + 2
                    Case 3
                        nudKpolesValue = nudKpolesValue + 3
                    Case 4
                        nudKpolesValue = nudKpolesValue + 4
                    Case 5
                        nudKpolesValue = nudKpolesValue + 4
                    Case 6
                        nudKpolesValue = nudKpolesValue + 5
                    Case 7
                        nudKpolesValue = nudKpolesValue + 5
                    Case Is >= 8
                        nudKpolesValue = nudKpolesValue + 6
                End Select
                Return nudKpolesValue

            Case "Lucas", "LucasB" ' and new version of Summit
                ' Follows the same part and LoopSelect-to-loop mapping as in ModifyKp. For IR3590
                ' and IR3590B parts, any LoopSelect other than 1 returns the input unchanged.
                If Device(SelectedDeviceIndex).PartNumber = "IR3590" Or Device(SelectedDeviceIndex).PartNumber = "IR3590B" Then
                    If LoopSelect = 1 Then
                        ' This table adds 5 at 5 phases where the Evsanor table adds 4. It has no
                        ' entry above 8 phases, so 9 or more add nothing. Example: 5 phases and a
                        ' value of 10 give 15.
                        Select Case Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases
                            Case 1
                                nudKpolesValue = nudKpolesValue + 0
                            Case 2
                                nudKpolesValue = nudKpolesValue + 2
                            Case 3
                                nudKpolesValue = nudKpolesValue + 3
                            Case 4
                                nudKpolesValue = nudKpolesValue + 4
                            Case 5
                                nudKpolesValue = nudKpolesValue + 5
                            Case 6
                                nudKpolesValue = nudKpolesValue + 5
                            Case 7
                                nudKpolesValue = nudKpolesValue + 6
                            Case 8
                                nudKpolesValue = nudKpolesValue + 6
                        End Select
                    End If
                Else
                    If LoopSelect = 1 Then
                        Select Case Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases
                            Case 1
                                nudKpolesValue = nudKpolesValue + 0
                            Case 2
                                nudKpolesValue = nudKpolesValue + 2
                            Case 3
                                nudKpolesValue = nudKpolesValue + 3
                            Case 4
                                nudKpolesValue = nudKpolesValue + 4
                            Case 5
                                nudKpolesValue = nudKpolesValue + 5
                            Case 6
                                nudKpolesValue = nudKpolesValue + 5
                            Case 7
                                nudKpolesValue = nudKpolesValue + 6
                            Case 8
                                nudKpolesValue = nudKpolesValue + 6
                        End Select
                    Else
                        ' Loop 1's phase count is used here, with the same offsets as the loop 0
                        ' table.
                        Select Case Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases
                            Case 1
                                nudKpolesValue = nudKpolesValue + 0
                            Case 2
                                nudKpolesValue = nudKpolesValue + 2
                            Case 3
                                nudKpolesValue = nudKpolesValue + 3
                            Case 4
                                nudKpolesValue = nudKpolesValue + 4
                            Case 5
                                nudKpolesValue = nudKpolesValue + 5
                            Case 6
                                nudKpolesValue = nudKpolesValue + 5
                            Case 7
                                nudKpolesValue = nudKpolesValue + 6
                            Case 8
                                nudKpolesValue = nudKpolesValue + 6
                        End Select
                    End If
                End If

                ' No clamp here, so the result can stay negative if the input was.
                Return nudKpolesValue

            Case "Manhattan", "ManhattanSVID" 'Evolution
                ' Manhattan families get the value back exactly as entered.
                Return nudKpolesValue

        End Select

    End Function

End Module
