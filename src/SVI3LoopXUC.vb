''' <summary>
''' Lists the SVI3 registers of one loop of the selected device and lets the user inspect, read and
''' write each one through an embedded SVI3RegisterAccessUC panel. Load builds the list, places the
''' panel and subscribes to its events. PopulateSvi3RegisterListView then sets the two loop flags
''' and fills the list from the register table. Selecting a row sets the panel's spinner range,
''' value, description and register key, and the panel's spinner event decodes by that key. The read
''' and write buttons look up the row's word index and bit field in the same table and move one
''' 16-bit word between the device buffer and the bus. Load must run before populate, and populate
''' must run before any selection, read or write.
''' </summary>
Public Class SVI3LoopXUC

#Region "Variables"
    Dim xUnit As Single
    Dim yUnit As Single
    ''' <summary>
    ''' Stays Nothing until Load creates it, so every member that touches the list only works after
    ''' Load. That includes the three events named in the Handles clause of lvwSummary_click.
    ''' Because the list is built in code rather than in the designer, its columns, position, size
    ''' and styles are all set by hand in Load.
    ''' </summary>
    Private WithEvents lvwSummary As FlickerFreeListView
    ''' <summary>
    ''' Created with the control and public, so other code can reach it before Load. Its events are
    ''' only wired once Load has run.
    ''' </summary>
    Public ucSvi3RegAccess As New SVI3RegisterAccessUC
    ''' <summary>
    ''' Column use in this class: 0 is the loop tag, 1 the register group, 2 the display name, 3 the
    ''' register key, 4 the buffer word index, 5 the field start counted from bit 15, and 6 the
    ''' field width in bits. The declared size does not matter, because each populate replaces the
    ''' whole array.
    ''' </summary>
    Private reg(500, 7) As String
    ''' <summary>
    ''' Set only by PopulateSvi3RegisterListView. At most one is True, and every lookup in this
    ''' class chooses the Loop0 or Loop1 row from them.
    ''' </summary>
    Private loadLoop1SVi3 As Boolean = False
    Private loadLoop2SVi3 As Boolean = False
#End Region

#Region "Load"

    ''' <summary>
    ''' Runs when the control first loads. Every step either creates or adds something: the list,
    ''' the access panel in Controls, and four event subscriptions. Nothing here undoes them, so the
    ''' panel's events stay wired to this instance for its lifetime.
    ''' </summary>
    Private Sub SVI3LoopXUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Assigning the WithEvents field is what attaches the Handles clauses of lvwSummary_click.
        ' PopulateSvi3RegisterListView and both button handlers need this instance, so they must
        ' not run before Load.
        lvwSummary = New FlickerFreeListView


        ' PopulateSvi3RegisterListView fills the four columns in this order: the display name as
        ' item text, then the address with its bit span, the access text and the decimal value.
        ' The widths add up to 130 + 75 + 50 + 70 = 325 pixels, which fits inside the 364-pixel
        ' list width set below.
        lvwSummary.Columns.Add("Register", 130, HorizontalAlignment.Center)
        lvwSummary.Columns.Add("Address", 75, HorizontalAlignment.Left)
        lvwSummary.Columns.Add("R/W", 50, HorizontalAlignment.Left)
        lvwSummary.Columns.Add("Value", 70, HorizontalAlignment.Center)

        ' The list is added to PanelSvi3ListView's Controls rather than to this control, so 0,0 is
        ' the panel's top-left corner and the list's position moves with the panel.
        lvwSummary.Location = New System.Drawing.Point(0, 0)
        lvwSummary.Name = ("lvwSummary")
        lvwSummary.Size = New System.Drawing.Size(364, 389)
        ' Details view is what shows the columns and subitems. In the other ListView views only
        ' the item text would be visible, and the address, access and value columns would not
        ' appear.
        lvwSummary.View = View.Details
        ' With full-row select, a click in any column selects the row. lvwSummary_click therefore
        ' finds a selected item whichever column was clicked, not only when the first column's
        ' text was hit.
        lvwSummary.FullRowSelect = True
        lvwSummary.GridLines = True
        ' Headers cannot be clicked, so rows stay in table order and the alternating colours stay
        ' in step.
        lvwSummary.HeaderStyle = ColumnHeaderStyle.Nonclickable

        lvwSummary.BorderStyle = BorderStyle.FixedSingle
        Me.PanelSvi3ListView.Controls.Add(lvwSummary)

        PanelSvi3ListView.BorderStyle = BorderStyle.FixedSingle
        ' The space around the panel at load time. With the designer sizes this is 712 - 364 = 348
        ' wide and 555 - 465 = 90 high.
        xUnit = (Me.Size.Width) - (PanelSvi3ListView.Width)
        yUnit = (Me.Size.Height) - (PanelSvi3ListView.Height)

        ' Placed right of the panel, which ends at x = 19 + 364 = 383. That leaves an 18-pixel
        ' gap.
        ucSvi3RegAccess.Location = New Point(401, 50)
        ' The location of 401,50 is in this control's own coordinates, because the access panel
        ' goes into Me.Controls, not into PanelSvi3ListView like the list does.
        ucSvi3RegAccess.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(ucSvi3RegAccess)

        ' These four events connect the access panel's spinner, label and buttons to this control.
        ' They are wired in Load, so the panel does nothing before Load runs.
        AddHandler ucSvi3RegAccess.nudRegValueSvi3PageChangeEvent, AddressOf nudRegValueSvi3PageHandler
        AddHandler ucSvi3RegAccess.lblSvi3PageRegisterValueChangeEvent, AddressOf lblSvi3PageRegisterValueChangeHandler
        AddHandler ucSvi3RegAccess.btnReadFromRegSvi3PageClickEvent, AddressOf btnReadFromRegSvi3PageClick
        AddHandler ucSvi3RegAccess.btnWriteFromRegSvi3PageClickEvent, AddressOf btnWriteFromRegSvi3PageClick

    End Sub

#End Region

#Region "Subs"
    ''' <summary>
    ''' Rebuilds the list for the selected device and loop. It sets the loop flags that the click,
    ''' read and write handlers depend on, and it changes GlobalVariables.SelectedLoopIndex as a
    ''' side effect.
    ''' </summary>
    Sub PopulateSvi3RegisterListView()

        Dim Col1 As String
        Dim Col2 As String
        ' The two background colours for listed rows. The toggle index below picks entry 0 or 1,
        ' so the first listed row is always white whatever rows were skipped before it.
        Dim UpdateColors() As Color = {Color.White, Color.FromArgb(222, 252, 222)}
        Dim lvi As ListViewItem
        Dim index As Integer
        ' Set only inside the Select Case, from the loop flags, and then passed to
        ' GetWordRegisterValue for the Value column. It is declared once for the whole method
        ' rather than inside the loop, so its value carries from one listed row to the next.
        Dim curReg As stRegisterList
        Dim Value As Integer

        ' Both flags are cleared first, so loop text that is neither "Loop 1" nor "Loop 2" leaves
        ' the list empty. Lookups in the read and write handlers then find no row.
        loadLoop1SVi3 = False
        loadLoop2SVi3 = False

        ' Remaps the shared SelectedLoopIndex in place: 2 becomes 0, and every other value becomes
        ' 1. Because the global itself is overwritten, a second call sees 0 or 1 and always lands
        ' on 1.
        If GlobalVariables.SelectedLoopIndex = 2 Then 'Which loop is index
            GlobalVariables.SelectedLoopIndex = 0
        Else
            GlobalVariables.SelectedLoopIndex = 1
        End If

        ' Looks up the loop text of the device chosen by SelectedDeviceIndex at the loop index
        ' just remapped above. Only an exact match on "Loop 1" or "Loop 2" sets a flag.
        ' Surrounding spaces or other wording leave both flags False, and the list then stays
        ' empty.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).LoopText = "Loop 1" Then
            loadLoop1SVi3 = True
        End If

        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).LoopText = "Loop 2" Then
            loadLoop2SVi3 = True
        End If

        ' Rows from an earlier populate are removed before the table is scanned, so calling this
        ' again for another device or loop replaces the list rather than appending to it. Any
        ' selection goes with the items. The access panel is not touched here and keeps what it
        ' last showed until the next click or key event on the list.
        lvwSummary.Items.Clear()
        ' The whole table is replaced on each populate. The read and write lookups use whatever
        ' this assignment returned.
        reg = RangeleyRegisterDesigner.RangeleyRegDesigner


        ' index is the colour toggle for listed rows only. Rows skipped by the filters do not
        ' break the alternation.
        index = 0
        ' reg.Length counts every element of the two-dimensional array, not its rows. So the upper
        ' bound alone does not end the scan. The check on 535 stops it, and rows from 535 onward
        ' are never listed.
        For i = 0 To reg.Length - 2
            If (i = 535) Then Exit For
            ' The UI loop text and the table tag are offset by one: "Loop 1" matches rows tagged
            ' "Loop0", and "Loop 2" matches rows tagged "Loop1". VB And/Or evaluate both sides,
            ' which is harmless here because both sides are plain comparisons.
            If ((loadLoop1SVi3 And reg(i, 0) = "Loop0") Or (loadLoop2SVi3 And reg(i, 0) = "Loop1")) Then
                ' Second filter after the loop tag. Only rows whose group column is exactly "SVI3"
                ' are listed. A row that passes the loop test but belongs to another group is
                ' skipped without advancing the colour toggle.
                If reg(i, 1) = "SVI3" Then
                    Col1 = reg(i, 2)                                                                'register
                    ' Items.Add returns the new item, and each later SubItems.Add appends to it.
                    ' The order of those calls alone decides which column each text lands in, so
                    ' inserting or removing a call shifts every column after it.
                    lvi = lvwSummary.Items.Add(Col1)
                    ' The Address column shows the word index in hex, then the field's bit span.
                    ' reg(i, 5) counts bit positions from bit 15 downward, so the high bit is 15 -
                    ' pos and the low bit is 16 - pos - width. For example, index 32 with pos 4
                    ' and width 4 shows "x20 [11:8]". A width of 1 gives equal high and low bits,
                    ' such as [11:11].
                    Col2 = ("x" + Hex(reg(i, 4)) + " [" + (15 - CInt(reg(i, 5))).ToString + ":" + (16 - CInt(reg(i, 5)) - CInt(reg(i, 6))).ToString + "]")     'Address
                    lvi.SubItems.Add(Col2)

                    ' Every SVI3 key in the table needs a case here. The access column and curReg
                    ' are set only inside a matching case. A key with no case adds no access text
                    ' and reuses curReg from the row before.
                    Select Case reg(i, 3)
                        ' Each case picks the L0 constant when the first loop flag is set and the
                        ' L1 constant when the second is, matching the Loop0 or Loop1 tag the row
                        ' has already passed. The access text is only a label. Nothing in this
                        ' class reads it back, and the buttons' visibility and enabled state are
                        ' set separately per register in lvwSummary_click.
                        Case "svi3_version"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_VERSION
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_VERSION
                            End If
                            ' Marked "R" here, and lvwSummary_click hides the write button for
                            ' this register and shows its value in a label instead of the spinner.
                            ' The list and the panel agree that this one is read-only.
                            lvi.SubItems.Add("R")
                        Case "svi3_ten_bit_tel_avail"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_TEN_BIT_TEL_AVAIL
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_TEN_BIT_TEL_AVAIL
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "svi3_sixteen_bit_tel_avail"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_SIXTEEN_BIT_TEL_AVAIL
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_SIXTEEN_BIT_TEL_AVAIL
                            End If
                            ' Labelled "N/A". lvwSummary_click disables both buttons and the
                            ' spinner for this register, so its word still appears in the Value
                            ' column here but cannot be read or written from the panel.
                            lvi.SubItems.Add("N/A")
                        Case "svi3_max_vout_supported"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_MAX_VOUT_SUPPORTED
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_MAX_VOUT_SUPPORTED
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "svi3_min_vout_supported"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_MIN_VOUT_SUPPORTED
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_MIN_VOUT_SUPPORTED
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "svi3_v_in_scale"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_V_IN_SCALE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_V_IN_SCALE
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "svi3_i_out_scale"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_I_OUT_SCALE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_I_OUT_SCALE
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "svi3_i_in_scale"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_I_IN_SCALE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_I_IN_SCALE
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "svi3_default_slew_rate"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_DEFAULT_SLEW_RATE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_DEFAULT_SLEW_RATE
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "svi3_vid_default_voltage"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_VID_DEFAULT_VOLTAGE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_VID_DEFAULT_VOLTAGE
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "svi3_log_mode"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_LOG_MODE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_LOG_MODE

                            End If
                            lvi.SubItems.Add("R/W")
                        Case "svi3_ocp_warn_min_pulse"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_OCP_WARN_MIN_PULSE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_OCP_WARN_MIN_PULSE
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "svi3_ocp_fault_delay"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_OCP_FAULT_DELAY
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_OCP_FAULT_DELAY
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "svi3_ocp_thresh"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_OCP_THRESH
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_OCP_THRESH
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "svi3_ocp_warn_thresh"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_OCP_WARN_THRESH
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_OCP_WARN_THRESH
                            End If
                            lvi.SubItems.Add("R/W")
                        ' From this case on, the table keys drop the svi3_ prefix while the
                        ' constant names keep it. A case string must match reg(i, 3) in the table
                        ' exactly, not the constant it selects.
                        Case "ll_adjust"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_ll_ADJUST
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_ll_ADJUST
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "decay_conditions"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_DECAY_CONDITIONS
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_DECAY_CONDITIONS
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "down_slew_rate"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_DOWN_SLEW_RATE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_DOWN_SLEW_RATE
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "up_slew_rate"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_UP_SLEW_RATE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_UP_SLEW_RATE

                            End If
                            lvi.SubItems.Add("R/W")
                        Case "vid_max"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_VID_MAX
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_VID_MAX
                            End If
                            lvi.SubItems.Add("R/W")
                        ' The key vout_offset selects the VID_OFFSET constants. lvwSummary_click
                        ' reaches this register through the display text "Svi3 Vout Offset" and
                        ' stores vout_offset in txtBoxRegister. The key, the constant name and the
                        ' display text are three separate strings that must all stay consistent
                        ' with the table.
                        Case "vout_offset"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_VID_OFFSET
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_VID_OFFSET
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "ten_bit_tel_en"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_TEN_BIT_TEL_EN
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_TEN_BIT_TEL_EN
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "vid_min"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_VID_MIN
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_VID_MIN
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "otp_thresh"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_OTP_THRESH
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_OTP_THRESH
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "vrhot_thresh"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_VRHOT_THRESH
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_VRHOT_THRESH
                            End If
                            lvi.SubItems.Add("R/W")

                        ' Phase Shed 1 and 2 use separate constants but are handled alike
                        ' everywhere in this class, with the same 0..15 spinner range and no
                        ' description text.
                        Case "phase_shed_1"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_PHASE_SHED_1
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_PHASE_SHED_1
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "phase_shed_2"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_PHASE_SHED_2
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_PHASE_SHED_2
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "ovp_ref"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_OVP_REF
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_OVP_REF
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "ovp_delta"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_OVP_DELTA
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_OVP_DELTA
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "uvp_ref"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_UVP_REF
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_UVP_REF
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "uvp_delta"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_UVP_DELTA
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_UVP_DELTA
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "debug_temp1_override"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_DEBUG_TEMP1_OVERRIDE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_DEBUG_TEMP1_OVERRIDE
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "debug_enabled"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_DEBUG_ENABLED
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_DEBUG_ENABLED
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "debug_vout_override"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_DEBUG_VOUT_OVERRIDE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_DEBUG_VOUT_OVERRIDE
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "debug_iout_override"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_DEBUG_IOUT_OVERRIDE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_DEBUG_IOUT_OVERRIDE
                            End If
                            lvi.SubItems.Add("R/W")
                        Case "debug_output_override"
                            If loadLoop1SVi3 Then
                                curReg = Rangeley.L0_SVI3_DEBUG_OUTPUT_OVERRIDE
                            ElseIf loadLoop2SVi3 Then
                                curReg = Rangeley.L1_SVI3_DEBUG_OUTPUT_OVERRIDE
                            End If
                            lvi.SubItems.Add("R/W")
                    End Select

                    ' The Value column shows the word returned for curReg as a decimal number,
                    ' without the field extraction that the read button performs.
                    Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                    ' The value is the next subitem after the access text. It only lands in the
                    ' fourth column when one of the cases above added an access text first.
                    lvi.SubItems.Add(CStr(Value))

                    ' Listed rows alternate between white and pale green. The Mod 2 keeps index at
                    ' 0 or 1, so it always stays inside UpdateColors.
                    lvi.BackColor = UpdateColors(index)
                    ' ListViewItem.UseItemStyleForSubItems is left at its default of True, so the
                    ' item's BackColor already paints the whole row, including the Value column.
                    ' The subitem colours only show if that property is turned off.
                    lvi.SubItems(0).BackColor = UpdateColors(index)
                    lvi.SubItems(1).BackColor = UpdateColors(index)
                    lvi.SubItems(2).BackColor = UpdateColors(index)
                    index = (index + 1) Mod 2

                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Inclusive range test. Note the argument order is value, max, min, with max before min. Every
    ''' caller passes the spinner's Maximum and then its Minimum, so swapping them would reject
    ''' every value except when max equals min.
    ''' </summary>
    Private Function CheckRegisterValueValidity(ByVal value As Integer, ByVal max As Integer, ByVal min As Integer) As Boolean
        ' Both bounds are inclusive, and VB And evaluates both comparisons. With the I Out Scale
        ' range of 3..6, the values 3 and 6 pass while 2 and 7 fail. With 0..255, any byte passes
        ' and a negative value fails.
        If value >= min And value <= max Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "Function Click"

    ''' <summary>
    ''' Also bound to KeyDown and KeyUp, so moving the selection with the keyboard refreshes the
    ''' panel the same way a click does.
    ''' </summary>
    Private Sub lvwSummary_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwSummary.Click, lvwSummary.KeyDown, lvwSummary.KeyUp

        Dim lvi As ListViewItem
        Dim curReg As stRegisterList
        Dim Value As Integer
        Dim isRegisterValid As Boolean = False

        ' Every field of the access panel is cleared on each click or key event. A register that
        ' sets fewer fields therefore never shows values left over from the previous selection.
        ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""
        ' Cleared first, then set from the selected row's text further down, but only when a row
        ' is selected. Clicking empty space or releasing a key on an empty list leaves the title
        ' blank.
        ucSvi3RegAccess.lblSvi3Page.Text = ""
        ' The range is widened before Value = 0 is assigned. With the previous register's range
        ' still in place, assigning 0 first would throw; for example, "I In Scale" leaves Minimum
        ' at 5.
        ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
        ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
        ' Assigning 0 is only allowed because the range set on the two lines above includes 0.
        ' Assigning Minimum would do the same here, since Minimum is 0.
        ucSvi3RegAccess.nudRegValueSvi3Page.Value = 0
        ' txtBoxRegister is the key nudRegValueSvi3PageHandler decodes by. With the text cleared,
        ' none of that handler's branches match until a branch below stores a new key.
        ucSvi3RegAccess.txtBoxRegister.Text = ""
        ucSvi3RegAccess.txtBoxRegDecodeVal.Text = ""
        ucSvi3RegAccess.lblSvi3PageRegisterValue.Text = ""
        ' Both status images are cleared, so an Ok or Close from an earlier read or write never
        ' stays beside a newly selected register.
        ucSvi3RegAccess.picWrite.Image = Nothing
        ucSvi3RegAccess.picRead.Image = Nothing


        ' With nothing selected, the method ends with the fields cleared. The buttons are not
        ' reset on this path, so they keep the visibility and enabled state the last selected
        ' register gave them. For example, after Sixteen Bit Telemetry Avail both stay disabled.
        If lvwSummary.SelectedItems.Count > 0 Then
            ' Default state for a selected register: both buttons shown and enabled, and spinner
            ' and label hidden. Each branch below then shows what it needs or overrides these
            ' settings.
            ucSvi3RegAccess.btnReadFromRegSvi3Page.Visible = True
            ' The write button is made visible again here because the SVI3 Version branch hides
            ' it. Without this line, it would stay hidden for every register selected after that
            ' one.
            ucSvi3RegAccess.btnWriteToRegSvi3Page.Visible = True
            ucSvi3RegAccess.nudRegValueSvi3Page.Visible = False
            ucSvi3RegAccess.lblSvi3PageRegisterValue.Visible = False

            ucSvi3RegAccess.btnReadFromRegSvi3Page.Enabled = True
            ucSvi3RegAccess.btnWriteToRegSvi3Page.Enabled = True
            ucSvi3RegAccess.nudRegValueSvi3Page.Enabled = True

            ' ListView MultiSelect is left at its default of True. With several rows selected,
            ' only the first one drives the panel, and the read and write handlers use it as well.
            lvi = lvwSummary.SelectedItems(0)
            ' The panel title is the display text, which is also the string every branch below
            ' compares against.
            ucSvi3RegAccess.lblSvi3Page.Text = lvi.Text

            ' Branches are picked by display text, so each string must match reg(i, 2) in the
            ' table exactly, including case, as in "Down Slew rate". Text that matches no branch
            ' leaves the panel cleared with only the two buttons shown.
            If lvi.Text = "SVI3 Version" Then
                ' This is the only branch that hides the write button. Sixteen Bit Telemetry Avail
                ' disables it instead, and every other register leaves it visible and enabled.
                ucSvi3RegAccess.btnWriteToRegSvi3Page.Visible = False
                ' Read-only register: the value label takes the spinner's place at the same
                ' position. The write button stays hidden.
                ucSvi3RegAccess.lblSvi3PageRegisterValue.Location = New Point(125, 60)
                ucSvi3RegAccess.lblSvi3PageRegisterValue.Visible = True

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_VERSION
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_VERSION
                End If
                ' The label shows the number from GetWordRegisterValue in decimal with no range
                ' check, because a label, unlike the spinner, accepts any text.
                ucSvi3RegAccess.lblSvi3PageRegisterValue.Text = CStr(GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg))
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Indicates the version of SVI3 for which the slave is compliant."
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_version"
                ' No decode is shown for this register, and nudRegValueSvi3PageHandler has no
                ' branch for svi3_version, so the decode box stays empty.
                ucSvi3RegAccess.txtBoxRegDecodeVal.Text = ""

            ElseIf lvi.Text = "Ten Bit Telemetry Avail" Then
                ' Every editable register places the spinner at 125,60, the same spot the version
                ' label uses. Since each branch makes only one of the two visible, they never
                ' overlap.
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Enabled = True
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ' An Increment of 1 makes the arrow buttons step through every whole number in the
                ' range. This matches the whole-number field values the write converts with
                ' Int2Bin.
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_TEN_BIT_TEL_AVAIL
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_TEN_BIT_TEL_AVAIL
                End If

                ' GetWordRegisterValue receives the device index and the loop-specific constant.
                ' Its result is compared with the spinner range below before it is shown.
                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ' The register key is set before the spinner value is assigned. Any value-change
                ' handling keyed on this text then decodes against the newly selected register
                ' rather than the previous one.
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_ten_bit_tel_avail"
                ' Assigning a NumericUpDown Value outside its Minimum..Maximum throws
                ' ArgumentOutOfRangeException. That is why the read value is checked against the
                ' range set just above before it is assigned. An out-of-range value shows as the
                ' Minimum instead, so "I Out Scale" reading 7 shows 3.
                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))

                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ' Falling back to Minimum keeps the assignment within range. For this 0..255
                    ' range, a read of 300 shows as 0 while the Value column in the list still
                    ' shows 300.
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If

                ' The decode box is not set in this branch itself. It is filled only if assigning
                ' the spinner value above leads to nudRegValueSvi3PageHandler, which has a branch
                ' for this key.
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Indicates which types of 10-bit telemetry are available. "
            ElseIf lvi.Text = "Sixteen Bit Telemetry Avail" Then
                ' All bits of this register are treated as reserved. No value is read, the buttons
                ' and spinner are disabled, and the spinner keeps the 0 set during the reset.
                ucSvi3RegAccess.btnReadFromRegSvi3Page.Enabled = False
                ' Disabling rather than hiding keeps both buttons visible but unclickable.
                ' btnReadFromRegSvi3PageClick and btnWriteFromRegSvi3PageClick therefore cannot be
                ' reached from the panel for this register.
                ucSvi3RegAccess.btnWriteToRegSvi3Page.Enabled = False
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ucSvi3RegAccess.nudRegValueSvi3Page.Enabled = False

                ' The key is stored even though no value is decoded. nudRegValueSvi3PageHandler
                ' has no branch for this key, so the fixed decode text on the next line is what
                ' stays shown.
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_sixteen_bit_tel_avail"
                ucSvi3RegAccess.txtBoxRegDecodeVal.Text = "all bits are reserved"
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Indicates which types of 16-bit telemetry are available. "

            ElseIf lvi.Text = "Max Vout Support" Then
                ' Same layout and 0..255 range as Ten Bit Telemetry Avail. The Max and Min Vout
                ' branches differ only in constant, key and description.
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_MAX_VOUT_SUPPORTED
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_MAX_VOUT_SUPPORTED
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_max_vout_supported"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Maximum output voltage supported by voltage regulator."

            ElseIf lvi.Text = "Min Vout Support" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_MIN_VOUT_SUPPORTED
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_MIN_VOUT_SUPPORTED
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_min_vout_supported"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Minimum non-zero output voltage supported by voltage regulator"

            ElseIf lvi.Text = "V In Scale" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' The range 0..2 includes the scale value 2 named in the description. A read of 3
                ' falls outside it and shows as 0.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 2
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_V_IN_SCALE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_V_IN_SCALE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_v_in_scale"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Indicates the range and resolution for the reported Input Voltage. Rangeley supports VIN" & _
                                                                " scale value 2 (0 - 32 V) only."

            ElseIf lvi.Text = "I Out Scale" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' Maximum 6 is set before Minimum 3. Coming from the reset range 0..255, the range
                ' goes to 0..6 and then 3..6 and is never inverted. A read of 2 or 7 shows as 3.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 6
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 3
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_I_OUT_SCALE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_I_OUT_SCALE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_i_out_scale"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Indicates the range and resolution for the reported Output Current."

            ElseIf lvi.Text = "I In Scale" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' Maximum is set before Minimum. Coming from the reset range of 0..255, this
                ' narrows to 5..6 without the range ever being inverted.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 6
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 5
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_I_IN_SCALE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_I_IN_SCALE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_i_in_scale"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Indicates the range and resolution for the reported Input Current. " & _
                                                                "Rangeley supports IIN scale values of 5 (1/16 A) and 6 (1/8 A)."

            ElseIf lvi.Text = "Default Slew Rate" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' The range 0..3 covers values that fit in two bits. A read of 4 shows as 0.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 3
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_DEFAULT_SLEW_RATE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_DEFAULT_SLEW_RATE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_default_slew_rate"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Default slew rate."


            ElseIf lvi.Text = "VID Default Voltage" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' The range 0..15 covers four-bit values. A read of 16 shows as 0.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 15
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_VID_DEFAULT_VOLTAGE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_VID_DEFAULT_VOLTAGE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_vid_default_voltage"


                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Default VID value."


            ElseIf lvi.Text = "Log Mode" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' The range 0..1 is a single-bit setting. Any read other than 0 or 1 shows as 0.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 1
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_LOG_MODE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_LOG_MODE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_log_mode"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Select the behavior of the SVI3 transaction log."

            ElseIf lvi.Text = "OCP Warn Min Pulse" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' The range 0..31 covers five-bit values. This register, the other three OCP
                ' registers and LL Adjust get an empty description. nudRegValueSvi3PageHandler has
                ' no branch for their keys either, so only the spinner number is shown for them.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 31
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_OCP_WARN_MIN_PULSE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_OCP_WARN_MIN_PULSE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_ocp_warn_min_pulse"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""

            ElseIf lvi.Text = "OCP Fault Delay" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' The range 0..7 covers three-bit values. A read of 8 shows as 0.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 7
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_OCP_FAULT_DELAY
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_OCP_FAULT_DELAY
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_ocp_fault_delay"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""

            ElseIf lvi.Text = "OCP Threshold" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' Full byte range, so any read from 0 to 255 is shown unchanged in the spinner.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_OCP_THRESH
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_OCP_THRESH
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_ocp_thresh"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""

            ElseIf lvi.Text = "OCP Warn Threshold" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_OCP_WARN_THRESH
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_OCP_WARN_THRESH
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "svi3_ocp_warn_thresh"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""

            ElseIf lvi.Text = "LL Adjust" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' LL Adjust shares the 0..31 range of OCP Warn Min Pulse and, like it, has no
                ' decode branch in nudRegValueSvi3PageHandler.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 31
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_ll_ADJUST
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_ll_ADJUST
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "ll_adjust"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""

            ElseIf lvi.Text = "Decay Conditions" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' The same 0..7 range as OCP Fault Delay, but this key does have a decode branch
                ' in nudRegValueSvi3PageHandler, so its decode box is filled when the spinner
                ' changes.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 7
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_DECAY_CONDITIONS
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_DECAY_CONDITIONS
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "decay_conditions"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Down voltage decay enabled for the following conditions."

            ElseIf lvi.Text = "Down Slew rate" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' A single bit, 0..1, whereas Up Slew rate below takes 0..15. A read of 2 here
                ' shows as 0.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 1
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_DOWN_SLEW_RATE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_DOWN_SLEW_RATE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "down_slew_rate"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Slew rate when decay conditions not met (i.e., active slew rate control)"

            ElseIf lvi.Text = "Up Slew rate" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' Up slew rate is reg * 2.5 + 2.5 mV/us over 0..15. For example, 3 gives 10 mV/us,
                ' and 15 gives 40 mV/us.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 15
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_UP_SLEW_RATE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_UP_SLEW_RATE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "up_slew_rate"
                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Slew rate for positive VID changes. Slew rate = reg[3:0] * 2.5 + 2.5 mV/us."

            ElseIf lvi.Text = "Vid Max" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' VID max is reg * 10 mV + 250 mV, with 0 meaning disabled. For example, 100 gives
                ' 1250 mV, and 255 gives 2800 mV.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_VID_MAX
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_VID_MAX
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "vid_max"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ' This is the only branch that fills the decode box directly, and it decodes Value
                ' as read rather than the spinner's value. For a read within 0..255 the two agree.
                ' For a read above 255, the spinner shows 0 but the decode still describes the
                ' number as read.
                ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "vid_max", Value, Nothing)
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Maximum settable VID command. 0 = disabled. Maximum VID = reg[7:0] * 10 mV + 250mV"


            ElseIf lvi.Text = "Svi3 Vout Offset" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' Offset is reg * 5 - 250 mV, with 0 meaning disabled. For example, 50 gives 0 mV,
                ' 60 gives +50 mV, and 255 gives +1025 mV.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    ' The VID_OFFSET constants are used here, although the key stored in
                    ' txtBoxRegister below is vout_offset.
                    curReg = Rangeley.L0_SVI3_VID_OFFSET
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_VID_OFFSET
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "vout_offset"


                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Voltage offset applied to VID, VID_MIN, VID_MAX, OVP_THRESH and UVP_THRESH. 0 = disabled (no offset)." & _
                                                                " Offset = reg[7:0] * 5 - 250 mV"

            ElseIf lvi.Text = "Ten Bit Tel En" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' Ten Bit Tel En gets the full byte range, the same as Ten Bit Telemetry Avail,
                ' and each has its own decode branch in nudRegValueSvi3PageHandler.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_TEN_BIT_TEL_EN
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_TEN_BIT_TEL_EN
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "ten_bit_tel_en"


                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Controls which types of 10-bit telemetry are enabled."

            ElseIf lvi.Text = "Vid Min" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' VID min uses the same scale as VID max. For example, 55 gives 800 mV, and 0
                ' means disabled.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_VID_MIN
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_VID_MIN
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "vid_min"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Minimum settable VID command. 0 = disabled. Minimum VID = reg[7:0] * 10 mV + 250 mV"

            ElseIf lvi.Text = "OTP Thresh" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' OTP threshold is reg - 40 °C, with 0 meaning disabled. For example, 125 gives 85
                ' °C, and 255 gives 215 °C.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ' Apart from its constant, key and description, this branch is the same as VRHot
                ' Thresh below, including the 0..255 range and the decode branch in
                ' nudRegValueSvi3PageHandler.
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_OTP_THRESH
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_OTP_THRESH
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "otp_thresh"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Over temperature protection threshold. 0 = disabled. OTP Threshold = reg[7:0] - 40 °C"

            ElseIf lvi.Text = "VRHot Thresh" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' VRHOT threshold uses the same scale as OTP. For example, 140 gives 100 °C.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_VRHOT_THRESH
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_VRHOT_THRESH
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "vrhot_thresh"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Voltage regulator hot warning threshold. 0 = disabled. VRHOT Threshold = reg[7:0] - 40 °C"

            ElseIf lvi.Text = "Phase Shed 1" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' Four-bit range 0..15. A read of 16 shows as 0, and the description stays empty
                ' for both phase shed registers.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 15
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_PHASE_SHED_1
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_PHASE_SHED_1
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "phase_shed_1"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""


            ElseIf lvi.Text = "Phase Shed 2" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 15
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_PHASE_SHED_2
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_PHASE_SHED_2
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "phase_shed_2"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""

            ElseIf lvi.Text = "OVP Ref" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' The range 0..1 matches the two references in the description: 0 for VID and 1
                ' for VID_MAX.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 1
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_OVP_REF
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_OVP_REF
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "ovp_ref"


                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Reference to set over-voltage protection threshold. 0 = VID, 1 = VID_MAX."


            ElseIf lvi.Text = "OVP Delta" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' OVP delta is reg * 50 + 50 mV over 0..7, with 0 meaning disabled. For example, 3
                ' gives 200 mV, and 7 gives 400 mV.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 7
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_OVP_DELTA
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_OVP_DELTA
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "ovp_delta"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Delta value to set over-voltage protection threshold. 0 = disabled. OVP Delta = ovp_delta * 50 + 50 mV"

            ElseIf lvi.Text = "UVP Ref" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' The range 0..1 matches the two references in the description: 0 for VID and 1
                ' for VID_MIN.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 1
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_UVP_REF
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_UVP_REF
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "uvp_ref"


                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Reference to set under-voltage protection threshold. 0 = VID, 1 = VID_MIN."

            ElseIf lvi.Text = "UVP Delta" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' UVP delta is reg * (-50) - 50 mV over 0..7, with 0 meaning disabled. For
                ' example, 3 gives -200 mV, and 7 gives -400 mV.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 7
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_UVP_DELTA
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_UVP_DELTA
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "uvp_delta"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = "Delta value to set under-voltage protection threshold. 0 = disabled. UVP Delta = uvp_delta * (- 50) - 50 mV"


            ElseIf lvi.Text = "Debug Temp1 Override" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' This register and Debug Enabled below both take the full 0..255 range and get an
                ' empty description. Both still have decode branches in
                ' nudRegValueSvi3PageHandler.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_DEBUG_TEMP1_OVERRIDE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_DEBUG_TEMP1_OVERRIDE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "debug_temp1_override"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum

                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""

            ElseIf lvi.Text = "Debug Enabled" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 255
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_DEBUG_ENABLED
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_DEBUG_ENABLED
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "debug_enabled"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""


            ElseIf lvi.Text = "Debug Vout Override" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' Debug Vout Override and Debug Iout Override share a 0..1 range. Debug Output
                ' Override below takes 0..2.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 1
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_DEBUG_VOUT_OVERRIDE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_DEBUG_VOUT_OVERRIDE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "debug_vout_override"


                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""


            ElseIf lvi.Text = "Debug Iout Override" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 1
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_DEBUG_IOUT_OVERRIDE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_DEBUG_IOUT_OVERRIDE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "debug_iout_override"


                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""

            ElseIf lvi.Text = "Debug Output Override" Then
                ucSvi3RegAccess.nudRegValueSvi3Page.Location = New Point(125, 60)
                ucSvi3RegAccess.nudRegValueSvi3Page.Visible = True
                ' The range 0..2 needs two bits. A read of 3 shows as 0.
                ucSvi3RegAccess.nudRegValueSvi3Page.Maximum = 2
                ucSvi3RegAccess.nudRegValueSvi3Page.Minimum = 0
                ucSvi3RegAccess.nudRegValueSvi3Page.Increment = 1

                If loadLoop1SVi3 Then
                    curReg = Rangeley.L0_SVI3_DEBUG_OUTPUT_OVERRIDE
                ElseIf loadLoop2SVi3 Then
                    curReg = Rangeley.L1_SVI3_DEBUG_OUTPUT_OVERRIDE
                End If

                Value = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, curReg)
                ucSvi3RegAccess.txtBoxRegister.Text = "debug_output_override"

                isRegisterValid = CheckRegisterValueValidity(Value, CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Maximum), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Minimum))
                If isRegisterValid = True Then
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = Value
                Else
                    ucSvi3RegAccess.nudRegValueSvi3Page.Value = ucSvi3RegAccess.nudRegValueSvi3Page.Minimum
                End If
                ' After this last ElseIf there is no Else. A display name not listed in this chain
                ' leaves the spinner hidden and the panel cleared, with only the two buttons
                ' showing.
                ucSvi3RegAccess.richtxtBoxRegDescription.Text = ""
            End If

        End If
    End Sub



    ''' <summary>
    ''' Runs when the access panel raises its spinner change event. Because it reads txtBoxRegister,
    ''' the selection handler sets that text before assigning the spinner value.
    ''' </summary>
    Private Sub nudRegValueSvi3PageHandler()

        ' NumericUpDown.Value is a Decimal, so CInt converts it. With the ranges lvwSummary_click
        ' sets, it stays within 0..255.
        Dim Value As Integer = CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Value)
        Dim regDetails As stRegisterList

        ' Decodes according to whichever register key the selection handler last put in
        ' txtBoxRegister. Keys with no branch here, such as svi3_version,
        ' svi3_sixteen_bit_tel_avail, the OCP registers and ll_adjust, leave the decode box
        ' unchanged.
        If ucSvi3RegAccess.txtBoxRegister.Text = "svi3_ten_bit_tel_avail" Then
            ' Each test compares the whole key text. The tests are separate Ifs rather than
            ' ElseIf, so every test runs on each change, but one key can match only one of them.
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "svi3_ten_bit_tel_avail", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "svi3_max_vout_supported" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "svi3_max_vout_supported", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "svi3_min_vout_supported" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "svi3_min_vout_supported", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "svi3_v_in_scale" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "svi3_v_in_scale", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "svi3_i_out_scale" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "svi3_i_out_scale", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "svi3_i_in_scale" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "svi3_i_in_scale", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "svi3_default_slew_rate" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "svi3_default_slew_rate", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "svi3_vid_default_voltage" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "svi3_vid_default_voltage", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "svi3_log_mode" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "svi3_log_mode", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "decay_conditions" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "decay_conditions", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "down_slew_rate" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "down_slew_rate", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "up_slew_rate" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "up_slew_rate", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "vid_max" Then
            ' For vid_max, lvwSummary_click has already filled the decode box from the value as
            ' read. This branch replaces that text with the decode of the current spinner value
            ' each time the spinner changes.
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "vid_max", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "vout_offset" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "vout_offset", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "ten_bit_tel_en" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "ten_bit_tel_en", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "vid_min" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "vid_min", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "otp_thresh" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "otp_thresh", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "vrhot_thresh" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "vrhot_thresh", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "phase_shed_1" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "phase_shed_1", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "phase_shed_2" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "phase_shed_2", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "ovp_ref" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "ovp_ref", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "ovp_delta" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "ovp_delta", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "uvp_ref" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "uvp_ref", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "uvp_delta" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "uvp_delta", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "debug_temp1_override" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "debug_temp1_override", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "debug_enabled" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "debug_enabled", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "debug_vout_override" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "debug_vout_override", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "debug_iout_override" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "debug_iout_override", Value, Nothing)
        End If

        If ucSvi3RegAccess.txtBoxRegister.Text = "debug_output_override" Then
            ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue("Rangeley", "debug_output_override", Value, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Writes the spinner value into the selected register's bit field. It updates the buffered
    ''' word first, then sends that word over I2C when the device's bus state allows.
    ''' </summary>
    Private Sub btnWriteFromRegSvi3PageClick()

        ' The word index, the bit position counted from bit 15 and the field width are all copied
        ' from the matched table row before any buffer access.
        Dim index As Integer
        Dim readDataBin As String
        Dim newDataBin As String
        Dim startBinary As String
        Dim endBinary As String
        Dim regPos As Integer
        Dim RegSize As Integer
        Dim check As Boolean = False

        ' returnCode stays -1 unless i2cWriteWord runs. An unmatched register, or a bus state that
        ' skips the write, therefore ends with the Close image rather than Ok.
        Dim returnCode As Integer = -1
        ' Every failure inside, such as an empty selection, a table cell that CInt cannot convert,
        ' or a splice past the end of the string, ends in the catch. The catch shows Close without
        ' raising a message.
        Try

            ' SelectedItems(0) throws when nothing is selected. The catch then ends the
            ' handler with the write status image showing Close.
            Dim selectRegister As String = lvwSummary.SelectedItems(0).Text
            ' Scans the same rows as the populate loop, with the same stop at 535, so a register
            ' listed there can also be found here.
            For i = 0 To reg.Length - 2
                If (i = 535) Then Exit For
                ' Read and write also find the row by display name plus loop tag. Display names
                ' must therefore be unique within a loop, and the first matching row wins.
                If reg(i, 2) = selectRegister Then
                    ' The loop flags set by the last populate decide which loop's row is used.
                    ' With neither flag set, check stays False and nothing is written.
                    If (loadLoop1SVi3 And reg(i, 0) = "Loop0") Then
                        index = CInt(reg(i, 4))
                        regPos = CInt(reg(i, 5))
                        RegSize = CInt(reg(i, 6))
                        check = True
                        Exit For
                    End If
                    ' Reached only when the Loop0 test did not exit. While the first flag is set,
                    ' a row with the same name but tagged Loop1 is passed over, and the scan moves
                    ' on to later rows.
                    If (loadLoop2SVi3 And reg(i, 0) = "Loop1") Then
                        index = CInt(reg(i, 4))
                        regPos = CInt(reg(i, 5))
                        RegSize = CInt(reg(i, 6))
                        check = True
                        Exit For
                    End If
                End If
            Next
            ' With no matching row, the buffer is left untouched, returnCode stays -1 and the
            ' status image shows Close.
            If check = True Then

                ' Buffer(index + 1) holds the high byte and Buffer(index) the low byte. Putting
                ' the high byte first makes string position 0 equal to bit 15, which is how reg(i,
                ' 5) counts. The splice below relies on that order.
                readDataBin = Hex2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer((index) + 1) & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer((index)), 4)
                ' The new value must fit in RegSize bits. Here only the spinner range set when the
                ' register was selected bounds it.
                newDataBin = Int2Bin(CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Value), RegSize)
                ' startBinary holds the regPos bits above the field. With regPos 4, that is
                ' characters 0 to 3, which are bits 15 to 12.
                startBinary = readDataBin.Substring(0, regPos)
                ' The splice needs regPos + RegSize to be no more than the string length (16
                ' characters, as the byte split below assumes). Otherwise Substring throws, the
                ' catch shows Close, and no write is sent.
                endBinary = readDataBin.Substring(regPos + RegSize)
                ' Read-modify-write of one field inside the 16-bit word. For example, the word is
                ' 0x1234 = "0001001000110100", with pos 4, width 4 and new value 15. That gives
                ' "0001" & "1111" & "00110100" = 0x1F34. Bits outside the field keep the values
                ' read from the buffer.
                readDataBin = startBinary & newDataBin & endBinary
                ' Characters 8 to 15 are the low byte and go back to Buffer(index). Characters 0
                ' to 7 are the high byte and go to Buffer(index + 1). This mirrors the order used
                ' to build the string.
                GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer((index)) = Bin2Hex(readDataBin.Substring(8, 8))
                ' Continuing the example, "0001111100110100" gives "00110100", the bits of 0x34,
                ' for Buffer(index) and "00011111", the bits of 0x1F, for Buffer(index + 1).
                GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer((index) + 1) = Bin2Hex(readDataBin.Substring(0, 8))
                ' The buffer already holds the new field at this point, even when this check fails
                ' and nothing is sent over the bus. A later read or list refresh that uses the
                ' buffer will show the unsent value.
                If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Or ForceI2cPMBusOk = True Then

                    ' i2cWriteWord is passed only the word index, so the new word has to be in the
                    ' buffer before this call. That is why the buffer is updated first.
                    returnCode = i2cWriteWord(index)

                End If
            End If

            If returnCode = 0 Then
                ucSvi3RegAccess.picWrite.Image = My.Resources.Ok
            Else
                ucSvi3RegAccess.picWrite.Image = My.Resources.Close
            End If

        Catch ex As Exception
            ' If i2cWriteWord itself throws, Close is shown here while the buffer keeps the new
            ' word spliced in above.
            ucSvi3RegAccess.picWrite.Image = My.Resources.Close
        End Try

    End Sub

    ''' <summary>
    ''' Reads the selected register's word over I2C when the bus state allows. It then shows the
    ''' field value in the spinner and its decoded text.
    ''' </summary>
    Private Sub btnReadFromRegSvi3PageClick()

        Dim index As Integer
        Dim regPos As Integer
        Dim RegSize As Integer
        Dim value1 As String
        Dim value1Bin As String
        Dim newvalue1 As String
        Dim returnCode As Integer = -1
        Dim Value As String = "0000"
        Dim selectRegister As String
        Dim check As Boolean = False

        Try
            ' With nothing selected, SelectedItems(0) throws, and the catch shows Close on the
            ' read status image.
            selectRegister = lvwSummary.SelectedItems(0).Text
            ' i is declared outside the For on purpose. After Exit For it still indexes the
            ' matched row, and the field position, width and register key read further down all
            ' come from reg(i, ...). If the loop declared its own i, those later lines would have
            ' no row to refer to.
            Dim i As Integer
            For i = 0 To reg.Length - 2
                If (i = 535) Then Exit For
                If reg(i, 2) = selectRegister Then
                    If (loadLoop1SVi3 And reg(i, 0) = "Loop0") Then
                        index = CInt(reg(i, 4))
                        check = True
                        Exit For
                    End If
                    If (loadLoop2SVi3 And reg(i, 0) = "Loop1") Then
                        index = CInt(reg(i, 4))
                        check = True
                        Exit For
                    End If
                End If
            Next
            ' Only the word index is taken inside the loop. Position and width are read after it
            ' using the retained i.
            If check = True Then
                ' Same bus condition as the write: i2cOK equal to 2, or the ForceI2cPMBusOk
                ' override set.
                If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Or ForceI2cPMBusOk = True Then

                    ' i2cReadWord is also given only the word index. The field is then taken from
                    ' Buffer(index) and Buffer(index + 1) below, so the read result has to reach
                    ' the buffer for the spinner to show it.
                    returnCode = i2cReadWord(index)
                End If

                ' The field is decoded from the buffer whether or not the bus read ran. When the
                ' bus check fails, the spinner and decode box show the buffer's current contents
                ' while the status image shows Close.
                value1 = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer((index) + 1) & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer((index))

                ' The high byte comes first, as in the write, so character 0 of value1Bin is bit
                ' 15. As a second example, word 0x1F34 with pos 8 and width 8 gives "00110100",
                ' which is 52.
                value1Bin = Hex2Bin(value1, -1)
                ' regPos and RegSize are read here, after the loop, from the row that i still
                ' points to. They are only used when check is True, which means i stopped on a
                ' matching row.
                regPos = CInt(reg(i, 5))
                RegSize = CInt(reg(i, 6))
                ' Extracts the field using the same bit numbering as the write. For example, word
                ' 0x1F34 with pos 4 and width 4 gives "1111", which is 15.
                newvalue1 = value1Bin.Substring(regPos, RegSize)
                ' The value passes through SetValue rather than a direct assignment to the
                ' spinner's Value.
                SetValue(ucSvi3RegAccess.nudRegValueSvi3Page, Bin2Int(newvalue1, False))
                ' The decode here uses the device's own family and the table key from reg(i, 3).
                ' It does not use the text held in txtBoxRegister.
                ucSvi3RegAccess.txtBoxRegDecodeVal.Text = DecodeRegisterValue(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family, reg(i, 3), CInt(ucSvi3RegAccess.nudRegValueSvi3Page.Value), Nothing)
            End If

            ' returnCode is 0 only when i2cReadWord ran and returned 0. Any other outcome shows
            ' Close.
            If returnCode = 0 Then
                ucSvi3RegAccess.picRead.Image = My.Resources.Ok
            Else
                ucSvi3RegAccess.picRead.Image = My.Resources.Close
            End If

        Catch ex As Exception
            ' An exception after i2cReadWord has returned 0 still ends here, so Close is shown
            ' even though the bus read itself succeeded.
            ucSvi3RegAccess.picRead.Image = My.Resources.Close
        End Try
    End Sub

    ''' <summary>
    ''' Subscribed in Load to the panel's label change event. Its body is empty, so that event
    ''' causes no action in this control.
    ''' </summary>
    Private Sub lblSvi3PageRegisterValueChangeHandler()
    End Sub

#End Region

End Class
