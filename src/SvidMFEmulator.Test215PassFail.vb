' Grades one two-command test run on the emulator form. It compares what the list view shows
' against what each pair of command codes should leave behind, and returns either the failure
' messages joined together or a pass summary of the ending registers. It first takes the ACK,
' returned-data and status cells of the first two rows as the two commands' responses. It then
' calls GetStatus_251 and reads column 14 of the first five rows as the ending register state. The
' expected targets and timing parameters depend on the text in cboIntelMode, so that combo must
' hold its final value before this runs. A Select on command_a_Code, with a Select on
' command_b_Code inside it, picks the checks; some pairs branch on whether A_PS_Status reached a
' computed threshold.
Imports BelbeTia.SvidMFEmulator
Imports System.Math
Imports BelbeTia.UtilityModule


Partial Public Class SvidMFEmulator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Codes and data arrive as text and are compared as strings, so a code must be written exactly
    ''' as the Case labels are, two characters such as "04"; "4" matches nothing and grades as a
    ''' pass. The data arguments are compared directly with register cells after Substring(2), so
    ''' they must use that same bare hex form. Each call runs GetStatus_251, so this is not only a
    ''' read of the list view.
    ''' </summary>
    Private Function TOOONEFIVE_PassFail(ByVal command_a_Code As String, ByVal command_a_Data As String, ByVal command_b_Code As String, ByVal command_b_Data As String) As String

        'Read Status registers

        Dim A_PS_Status As String = lvwSvidTool.Items(0).SubItems(11).Text
        ' These first-row cells are captured before GetStatus_251 runs. Column 14 of this row is
        ' read again after that call and compared with register targets rather than command
        ' responses, so taking this snapshot later would grade the refreshed text instead of
        ' command A's reply.
        Dim A_ACK As String = lvwSvidTool.Items(0).SubItems(13).Text
        ' A_Data keeps the whole cell text with its prefix, which is why it is compared with
        ' literals such as "0xFF" and "0x01" and not with bare hex digits. In every pair it must
        ' be "0xFF", except when command A is 07, where it must be "0x01".
        Dim A_Data As String = lvwSvidTool.Items(0).SubItems(14).Text
        Dim A_Parity As String = lvwSvidTool.Items(0).SubItems(15).Text

        ' The second row holds command B's response in the same columns as command A's. B_ACK is
        ' graded against "10", or against "11" on one branch of a timed check. B_Data is graded
        ' against "0xFF", "0x01" or "0x00" depending on the pair.
        Dim B_PS_Status As String = lvwSvidTool.Items(1).SubItems(11).Text
        Dim B_ACK As String = lvwSvidTool.Items(1).SubItems(13).Text
        Dim B_Data As String = lvwSvidTool.Items(1).SubItems(14).Text
        Dim B_Parity As String = lvwSvidTool.Items(1).SubItems(15).Text

        'Get the status of all Voltage Regulators
        GetStatus_251()

        ' After GetStatus_251, column 14 of rows 0 to 4 is read as the ending value of five
        ' registers. Substring(2) drops the first two characters, so a cell such as "0x3A" becomes
        ' "3A" and can be compared with bare hex targets and with the command data strings. A cell
        ' shorter than two characters makes Substring throw ArgumentOutOfRangeException, and the
        ' list view needs at least five items, or Items throws.
        Dim A_VID As String = lvwSvidTool.Items(0).SubItems(14).Text.Substring(2)
        ' B_PS comes from the same second-row cell that B_Data was read from before the refresh.
        ' Most pairs expect "00"; pairs whose state ends with a code 03 expect "02"; pairs with a
        ' code 04 expect that command's data. The timed pairs choose between two of these
        ' depending on A_PS_Status.
        Dim B_PS As String = lvwSvidTool.Items(1).SubItems(14).Text.Substring(2)
        ' Checked case by case, MultiVR must stay "00" in every pair except command A 05 followed
        ' by command B 06, where it must equal command_b_Data.
        Dim MultiVR As String = lvwSvidTool.Items(2).SubItems(14).Text.Substring(2)
        ' WriteTarget must equal PIVO_Target unless a code 05 is involved. When command B is 05 it
        ' must equal command_b_Data whatever A was. When only command A is 05 it must equal
        ' command_a_Data, so B's 05 data takes precedence over A's.
        Dim WriteTarget As String = lvwSvidTool.Items(3).SubItems(14).Text.Substring(2)
        ' WP0 must equal WP0_Target unless a code 06 is involved. When command B is 06 it must
        ' equal command_b_Data, except in the A 05 then B 06 pair, which grades MultiVR against
        ' B's data and keeps WP0 at its target. When only command A is 06 it must equal
        ' command_a_Data.
        Dim WP0 As String = lvwSvidTool.Items(4).SubItems(14).Text.Substring(2)

        'Get Expected values
        Dim PIVO_Target As String = "3A"
        ' Together with PIVO_Target just above, these are the default expected ending values of
        ' the WriteTarget and WP0 registers. Only the VR12.5 mode replaces them, so IMVP8 and any
        ' other combo text are graded against these defaults.
        Dim WP0_Target As String = "25"
        ' Voltage_High is not changed by any mode. It serves two roles. In the later-code pairs
        ' (command A 04 to 07 followed by B 04 to 07) it is the expected ending VID. In every
        ' timed pair it is one end of the distance that sets the settling threshold.
        Dim Voltage_High As String = "50"

        ' The mode text must match exactly. "VR12.5" swaps both register targets; any other text,
        ' including an empty combo, keeps the defaults.
        Select Case cboIntelMode.Text
            Case "VR12.5"
                PIVO_Target = "30"
                WP0_Target = "FE"
            Case Else

        End Select

        ' IMPV8 is True only when the combo text is exactly "IMVP8". It selects both the current
        ' and step values below and the smaller dynamic step, and it is tested before the VR12.5
        ' branch so its values take priority.
        Dim IMPV8 As Boolean = False
        If cboIntelMode.Text = "IMVP8" Then
            IMPV8 = True
        End If


        ' VR_MaxCurrent and VR_InitialDacStep are the two divisors used by the settling
        ' thresholds. Defaults are 25 and 25 / 4 = 6.25; IMVP8 gives 30 and 30 / 2 = 15; VR12.5
        ' gives 20 and 20 / 4 = 5. The step is first computed from the default current, so each
        ' branch that changes the current must recompute the step after it. Otherwise the step
        ' would stay at 6.25.
        Dim VR_MaxCurrent As Single = 25
        Dim VR_InitialDacStep As Single = VR_MaxCurrent / 4
        ' The nested Select in the Else part only acts on "VR12.5", so any mode other than IMVP8
        ' and VR12.5 keeps 25 and 6.25.
        If IMPV8 Then
            VR_MaxCurrent = 30
            VR_InitialDacStep = VR_MaxCurrent / 2
        Else
            Select Case cboIntelMode.Text
                Case "VR12.5"
                    VR_MaxCurrent = 20
                    VR_InitialDacStep = VR_MaxCurrent / 4
                Case Else

            End Select

        End If

        ' VR_DynamicDacStep is the numerator of every computed threshold: 10 normally, 5 under
        ' IMVP8. It is an Integer, but the threshold expressions use the / operator, which
        ' produces a Double. Fractional thresholds such as 33.33 are therefore kept when
        ' A_PS_Status is compared with them.
        Dim VR_DynamicDacStep As Integer = 10
        If IMPV8 Then VR_DynamicDacStep = 5

        ' stepSpeed scales every computed threshold by 100. Worked example in default mode: if the
        ' converted codes differ by 16, the threshold is 16 * 10 / 25 * 100 = 640. A status of 640
        ' or more then takes the "reached" branch, and anything lower takes the other branch.
        Dim stepSpeed As Integer = 100

        ' ErrorStringTT1 collects every failed check in the order the checks run. Messages are
        ' appended back to back with no separator, so several failures read as one continuous
        ' string. It stays empty only if no check in the chosen case failed.
        Dim ErrorStringTT1 As String = ""
        ' ACK and returned-data messages get "A" or "B" appended, so the report names which
        ' command row held the bad response. Every message starts with "Fail:", which lets a
        ' caller tell a failure string from the pass summary.
        Dim ACK_ErrorStartString As String = "Fail: Incorrect ACK on Command "
        Dim Data_ErrorStartString As String = "Fail: Incorrect Returned Data on Command "
        ' The Ending messages embed the value read after GetStatus_251. A failed register check
        ' therefore reports the actual register text, but not the value that was expected.
        Dim VID_ErrorStartString As String = "Fail: Incorrect Ending VID: " & A_VID
        Dim PS_ErrorStartString As String = "Fail: Incorrect Ending PS: " & B_PS
        Dim MultiVR_ErrorStartString As String = "Fail: Incorrect Ending MultiVR: " & MultiVR
        Dim WriteTarget_ErrorStartString As String = "Fail: Incorrect Ending Write Target: " & WriteTarget
        Dim WP0_ErrorStartString As String = "Fail: Incorrect Ending WP0: " & WP0

        ' Command A's code picks the group of checks. A code that is not listed falls to Case
        ' Else, runs no checks and returns the pass summary. The same happens when command B's
        ' code is missing from an inner Select, for example "08".
        Select Case command_a_Code
            ' Command A 01 group: A must ACK "10" with data "0xFF" in every B case. The expected
            ' ending state is then set by command B, and two B codes use a settling threshold
            ' measured from command A's data to Voltage_High.
            Case "01"

                Select Case command_b_Code
                    ' B codes 01 and 02 share one set of checks. Both commands must answer "10"
                    ' and "0xFF", the ending VID must equal B's data, PS must be "00", and
                    ' MultiVR, WriteTarget and WP0 must sit at their mode targets.
                    Case "01", "02"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 03 grades the same as 01 and 02 except that PS must end at "02" instead of
                    ' "00", while the ending VID still follows B's data.
                    Case "03"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "02" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 04 is timed. B's ACK and the ending PS both depend on whether A_PS_Status
                    ' reached the threshold for the move between command A's data and
                    ' Voltage_High. The returned data, the VID and the other registers are graded
                    ' the same way on either branch.
                    Case "04"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        ' The threshold is the absolute difference of the two hex strings after
                        ' Hex2Bin and Bin2Int, times VR_DynamicDacStep, divided by VR_MaxCurrent,
                        ' times stepSpeed. At or above it, B must ACK "10"; below it, B must ACK
                        ' "11". Example in VR12.5 mode with a difference of 4: 4 * 10 / 20 * 100 =
                        ' 200. Abs makes the direction of the move irrelevant.
                        If CDbl(A_PS_Status) >= Abs(Bin2Int(Hex2Bin(command_a_Data, -1), False) - Bin2Int(Hex2Bin(Voltage_High, -1), False)) * VR_DynamicDacStep / VR_MaxCurrent * stepSpeed Then
                            If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        ElseIf B_ACK <> "11" Then
                            ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        End If

                        ' B's returned data must be "0xFF" on both branches; only the ACK and PS
                        ' depend on timing.
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        ' The ending VID must equal command A's data here, not B's, whether or not
                        ' the threshold was reached.
                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString

                        ' This is the same threshold expression again. When it is reached, PS must
                        ' equal B's data; otherwise PS must still be "00". Editing only one of the
                        ' two expressions would let the ACK check and the PS check disagree about
                        ' which branch applies.
                        If CDbl(A_PS_Status) >= Abs(Bin2Int(Hex2Bin(command_a_Data, -1), False) - Bin2Int(Hex2Bin(Voltage_High, -1), False)) * VR_DynamicDacStep / VR_MaxCurrent * stepSpeed Then
                            If B_PS <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        ElseIf B_PS <> "00" Then
                            ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        End If

                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 05: both commands answer "10" and "0xFF", the VID stays at command A's
                    ' data, PS is "00", and WriteTarget must equal B's data.
                    Case "05"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 06: the VID stays at command A's data, WriteTarget stays at PIVO_Target,
                    ' and WP0 must equal B's data.
                    Case "06"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 07: B's ACK is fixed at "10", but its returned data depends on settling.
                    ' It must be "0x01" at or above the threshold and "0x00" below it. The ending
                    ' registers are graded the same way either way.
                    Case "07"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        Dim respTime As Integer = Abs(Bin2Int(Hex2Bin(command_a_Data, -1), False) - Bin2Int(Hex2Bin(Voltage_High, -1), False)) * VR_DynamicDacStep / VR_MaxCurrent * stepSpeed
                        ' This uses the same threshold formula as B 04 in this group, with
                        ' VR_MaxCurrent as the divisor. In default mode a difference of 8 gives 8
                        ' * 10 / 25 * 100 = 320.
                        If CDbl(A_PS_Status) >= Abs(Bin2Int(Hex2Bin(command_a_Data, -1), False) - Bin2Int(Hex2Bin(Voltage_High, -1), False)) * VR_DynamicDacStep / VR_MaxCurrent * stepSpeed Then
                            If B_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"
                        ElseIf B_Data <> "0x00" Then
                            ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"
                        End If


                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString

                    ' B 09: the ending VID must equal WP0_Target rather than either command's
                    ' data, and every other register must be at its default, with PS "00".
                    Case "09"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                End Select

            ' The command A 02 group mirrors the A 01 group case for case: the same B codes,
            ' registers and literals. The only difference is that its timed checks divide by
            ' VR_InitialDacStep instead of VR_MaxCurrent.
            Case "02"
                Select Case command_b_Code
                    ' B 01 and 02 after A 02: both answer "10" and "0xFF", the VID follows B's
                    ' data and the other registers sit at their targets with PS "00".
                    Case "01", "02"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 03 after A 02: the same as B 01 and 02 except that PS must end at "02".
                    Case "03"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "02" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 04 after A 02 is timed. B's ACK and the ending PS hinge on a threshold
                    ' computed with the initial step. The returned data and the VID, which must
                    ' equal A's data, do not depend on it.
                    Case "04"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        ' With VR_InitialDacStep as the divisor the threshold grows. Per unit of
                        ' difference, default mode gives 10 / 6.25 * 100 = 160 (against 40 with
                        ' VR_MaxCurrent), IMVP8 gives 5 / 15 * 100 ≈ 33.3, and VR12.5 gives 10 / 5
                        ' * 100 = 200. At or above it B must ACK "10"; below it, "11".
                        If CDbl(A_PS_Status) >= Abs(Bin2Int(Hex2Bin(command_a_Data, -1), False) - Bin2Int(Hex2Bin(Voltage_High, -1), False)) * VR_DynamicDacStep / VR_InitialDacStep * stepSpeed Then
                            If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        ElseIf B_ACK <> "11" Then
                            ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        End If

                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString

                        ' This must stay identical to the expression used for the ACK check so
                        ' both decisions fall on the same side. Reached means PS equals B's data;
                        ' not reached means PS stays "00".
                        If CDbl(A_PS_Status) >= Abs(Bin2Int(Hex2Bin(command_a_Data, -1), False) - Bin2Int(Hex2Bin(Voltage_High, -1), False)) * VR_DynamicDacStep / VR_InitialDacStep * stepSpeed Then
                            If B_PS <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        ElseIf B_PS <> "00" Then
                            ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        End If

                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 05 after A 02: WriteTarget must equal B's data, the VID stays at A's data,
                    ' and PS is "00".
                    Case "05"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 06 after A 02: WP0 must equal B's data, the VID stays at A's data, and
                    ' WriteTarget stays at PIVO_Target.
                    Case "06"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 07 after A 02: B must ACK "10", and its returned data is timed with the
                    ' initial-step threshold.
                    Case "07"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        ' At or above the initial-step threshold, B's data must be "0x01"; below
                        ' it, "0x00". Example in VR12.5 mode with a difference of 2: 2 * 10 / 5 *
                        ' 100 = 400.
                        If CDbl(A_PS_Status) >= Abs(Bin2Int(Hex2Bin(command_a_Data, -1), False) - Bin2Int(Hex2Bin(Voltage_High, -1), False)) * VR_DynamicDacStep / VR_InitialDacStep * stepSpeed Then
                            If B_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"
                        ElseIf B_Data <> "0x00" Then
                            ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"
                        End If

                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 09 after A 02: graded exactly like B 09 after A 01, with the VID expected
                    ' at WP0_Target.
                    Case "09"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                End Select

            ' The command A 03 group has no threshold computed from the codes. In its B cases that
            ' follow a write, PS keeps the "02" that A 03 leaves, except B 04, which sets it from
            ' B's data, and B 09, which expects "00".
            Case "03"
                Select Case command_b_Code
                    Case "01", "02"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' Both commands 03: the VID follows B's data and PS must be "02".
                    Case "03"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "02" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 04 after A 03 is untimed. B must ACK "10" with "0xFF", the VID must equal
                    ' A's data, and PS must equal B's data regardless of A_PS_Status.
                    Case "04"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 05 after A 03: PS stays at "02" while WriteTarget takes B's data and the
                    ' VID stays at A's data.
                    Case "05"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "02" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 06 after A 03: PS stays at "02" while WP0 takes B's data.
                    Case "06"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "02" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 07 after A 03: B's ACK is fixed at "10", and its returned data is timed
                    ' against a constant instead of a computed distance.
                    Case "07"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        ' This threshold is the literal 1500, so it does not change with mode,
                        ' codes or data. A status of 1500 or more requires "0x01"; anything lower
                        ' requires "0x00".
                        If CDbl(A_PS_Status) >= 1500 Then
                            If B_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"
                        ElseIf B_Data <> "0x00" Then
                            ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"
                        End If

                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "02" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 09 after A 03: PS must return to "00" and the VID must equal WP0_Target.
                    Case "09"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                End Select

            ' The command A 04 group has no timed checks. For B 04 to 07 the VID is expected to
            ' have reached Voltage_High and PS to hold code 04 data; for B 01 to 03 the VID
            ' follows B's data.
            Case "04"
                Select Case command_b_Code
                    ' B 01 and 02 after A 04: the VID follows B's data and PS is "00", the same
                    ' expectations as in the earlier groups.
                    Case "01", "02"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 03 after A 04: the VID follows B's data and PS must be "02".
                    Case "03"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "02" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' Both commands 04: the VID must equal Voltage_High and PS must equal B's
                    ' data, the later of the two writes.
                    Case "04"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 05 after A 04: PS keeps A's data while WriteTarget takes B's data, with
                    ' the VID at Voltage_High.
                    Case "05"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 06 after A 04: PS keeps A's data and WP0 takes B's data.
                    Case "06"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 07 after A 04: untimed. Both commands answer "10", and B's data must be
                    ' "0x01" whatever the status cell shows.
                    Case "07"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 09 after A 04: the VID goes to WP0_Target and PS to "00", even though A
                    ' was 04.
                    Case "09"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                End Select

            ' Command A 05 group: WriteTarget must hold A's data in every B case except 05, where
            ' B's data replaces it. There are no timed checks.
            Case "05"
                Select Case command_b_Code
                    ' B 01 and 02 after A 05: the VID follows B's data, PS is "00", and
                    ' WriteTarget keeps A's data.
                    Case "01", "02"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 03 after A 05: the same as B 01 and 02 except that PS must be "02".
                    Case "03"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "02" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 04 after A 05: the VID must be Voltage_High, PS must follow B's data, and
                    ' WriteTarget still holds A's data.
                    Case "04"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' Both commands 05: WriteTarget must equal B's data, PS stays "00", and the
                    ' VID is Voltage_High.
                    Case "05"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 06 after A 05: the VID is Voltage_High and WriteTarget keeps A's data.
                    Case "06"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        ' This is the only pair in which MultiVR is graded against a command's
                        ' data rather than "00"; WP0 in this pair stays at WP0_Target.
                        If MultiVR <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 07 after A 05: B's data must be "0x01" with no timing condition, and
                    ' WriteTarget keeps A's data.
                    Case "07"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 09 after A 05: the VID must equal WP0_Target, PS is "00", and WriteTarget
                    ' still holds A's data.
                    Case "09"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                End Select

            ' Command A 06 group: WP0 must hold A's data in every B case except 06, where B's data
            ' replaces it. There are no timed checks.
            Case "06"
                Select Case command_b_Code
                    ' B 01 and 02 after A 06: the VID follows B's data and WP0 keeps A's data.
                    Case "01", "02"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 03 after A 06: PS must be "02" and WP0 keeps A's data.
                    Case "03"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "02" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 04 after A 06: the VID must be Voltage_High, PS must equal B's data, and
                    ' WP0 keeps A's data.
                    Case "04"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 05 after A 06: WriteTarget takes B's data and WP0 keeps A's data.
                    Case "05"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' Both commands 06: WP0 must equal B's data and the VID must be Voltage_High.
                    Case "06"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 07 after A 06: B's data must be "0x01", untimed, and WP0 keeps A's data.
                    Case "07"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 09 after A 06: both commands answer "10" and "0xFF", and WP0 keeps A's
                    ' data.
                    Case "09"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        ' In this B 09 case the VID is compared with command A's data, while the
                        ' other B 09 cases compare it with WP0_Target.
                        If A_VID <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_a_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                End Select

            ' Command A 07 group: A's returned data must be "0x01" instead of "0xFF" in every B
            ' case. Otherwise the expectations follow the untimed pattern of groups 04 to 06.
            Case "07"
                Select Case command_b_Code
                    ' B 01 and 02 after A 07: the VID follows B's data and PS is "00".
                    Case "01", "02"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 03 after A 07: PS must be "02".
                    Case "03"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "02" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 04 after A 07: the VID must be Voltage_High and PS must equal B's data.
                    Case "04"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 05 after A 07: WriteTarget must equal B's data.
                    Case "05"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 06 after A 07: WP0 must equal B's data.
                    Case "06"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' Both commands 07: each must return "0x01", and all registers sit at their
                    ' targets with the VID at Voltage_High.
                    Case "07"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> Voltage_High Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 09 after A 07: the VID is expected at WP0_Target, and A still returns
                    ' "0x01".
                    Case "09"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                End Select
            ' Command A 09 group: the untimed B cases expect the VID at WP0_Target. B 03, 04 and
            ' 07 are timed, and their distance is taken between WP0_Target and Voltage_High rather
            ' than from any command data. Their threshold is therefore fixed for a given mode.
            Case "09"
                Select Case command_b_Code
                    ' B 01 and 02 after A 09: the VID follows B's data and PS is "00".
                    Case "01", "02"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 03 after A 09 is timed, and B's ACK, the VID and PS all switch together on
                    ' the same condition.
                    Case "03"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        ' Here the ACK branches run opposite to the B 04 pattern: at or above the
                        ' threshold B must ACK "11", below it "10". Default-mode example for a
                        ' difference of 20 between the two converted constants: 20 * 10 / 25 * 100
                        ' = 800.
                        If CDbl(A_PS_Status) >= Abs(Bin2Int(Hex2Bin(Voltage_High, -1), False) - Bin2Int(Hex2Bin(WP0_Target, -1), False)) * VR_DynamicDacStep / VR_MaxCurrent * stepSpeed Then
                            If B_ACK <> "11" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        ElseIf B_ACK <> "10" Then
                            ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        End If

                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        ' When the threshold is reached, the VID must equal WP0_Target; when it is
                        ' not, the VID must equal B's data.
                        If CDbl(A_PS_Status) >= Abs(Bin2Int(Hex2Bin(Voltage_High, -1), False) - Bin2Int(Hex2Bin(WP0_Target, -1), False)) * VR_DynamicDacStep / VR_MaxCurrent * stepSpeed Then
                            If A_VID <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        ElseIf A_VID <> command_b_Data Then
                            ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        End If

                        ' When the threshold is reached, PS must be "00"; otherwise it must be
                        ' "02". This matches the VID branches just above.
                        If CDbl(A_PS_Status) >= Abs(Bin2Int(Hex2Bin(Voltage_High, -1), False) - Bin2Int(Hex2Bin(WP0_Target, -1), False)) * VR_DynamicDacStep / VR_MaxCurrent * stepSpeed Then
                            If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        ElseIf B_PS <> "02" Then
                            ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        End If

                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 04 after A 09 is timed. B's ACK and PS depend on the threshold, and the
                    ' VID must be WP0_Target on both branches.
                    Case "04"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        ' The operands are swapped compared with the B 03 case, but Abs makes the
                        ' threshold identical. Here the branches follow the usual order: at or
                        ' above it B must ACK "10", below it "11".
                        If CDbl(A_PS_Status) >= Abs(Bin2Int(Hex2Bin(WP0_Target, -1), False) - Bin2Int(Hex2Bin(Voltage_High, -1), False)) * VR_DynamicDacStep / VR_MaxCurrent * stepSpeed Then
                            If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        ElseIf B_ACK <> "11" Then
                            ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        End If

                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString

                        ' Reached means PS must equal B's data; not reached means PS must still be
                        ' "00".
                        If CDbl(A_PS_Status) >= Abs(Bin2Int(Hex2Bin(WP0_Target, -1), False) - Bin2Int(Hex2Bin(Voltage_High, -1), False)) * VR_DynamicDacStep / VR_MaxCurrent * stepSpeed Then
                            If B_PS <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        ElseIf B_PS <> "00" Then
                            ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        End If

                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 05 after A 09: the VID must equal WP0_Target and WriteTarget must equal
                    ' B's data.
                    Case "05"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 06 after A 09: the VID must equal WP0_Target and WP0 must equal B's data.
                    Case "06"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> command_b_Data Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' B 07 after A 09: B's ACK is fixed at "10" and its returned data is timed.
                    Case "07"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        ' This uses the same mode-fixed threshold as the other timed cases in this
                        ' group. At or above it B's data must be "0x01"; below it, "0x00".
                        If CDbl(A_PS_Status) >= Abs(Bin2Int(Hex2Bin(WP0_Target, -1), False) - Bin2Int(Hex2Bin(Voltage_High, -1), False)) * VR_DynamicDacStep / VR_MaxCurrent * stepSpeed Then
                            If B_Data <> "0x01" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"
                        ElseIf B_Data <> "0x00" Then
                            ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"
                        End If

                        If A_VID <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                    ' Both commands 09: all registers at their targets, with the VID equal to
                    ' WP0_Target.
                    Case "09"
                        If A_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "A"
                        If A_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "A"

                        If B_ACK <> "10" Then ErrorStringTT1 = ErrorStringTT1 & ACK_ErrorStartString & "B"
                        If B_Data <> "0xFF" Then ErrorStringTT1 = ErrorStringTT1 & Data_ErrorStartString & "B"

                        If A_VID <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & VID_ErrorStartString
                        If B_PS <> "00" Then ErrorStringTT1 = ErrorStringTT1 & PS_ErrorStartString
                        If MultiVR <> "00" Then ErrorStringTT1 = ErrorStringTT1 & MultiVR_ErrorStartString
                        If WriteTarget <> PIVO_Target Then ErrorStringTT1 = ErrorStringTT1 & WriteTarget_ErrorStartString
                        If WP0 <> WP0_Target Then ErrorStringTT1 = ErrorStringTT1 & WP0_ErrorStartString
                End Select

            ' Any other command A code skips every check, so the empty error string below yields
            ' the pass summary.
            Case Else
        End Select

        ' An empty string means no check appended a message, which includes pairs that matched no
        ' case. The pass summary then lists the five ending register values read after
        ' GetStatus_251. Its "Write Target:" label has no space after the colon, unlike the other
        ' labels.
        If ErrorStringTT1 = "" Then
            ErrorStringTT1 = "Pass,VID: " _
            & A_VID & ",PS: " _
            & B_PS & ",MultiVR: " _
            & MultiVR & ",Write Target:" _
            & WriteTarget & ",WP0: " _
            & WP0
        End If

        ' The result starts with "Pass," or with "Fail:". A failure string never contains the pass
        ' summary, because the summary is built only when no message was appended.
        Return ErrorStringTT1

    End Function

End Class
