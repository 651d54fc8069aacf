' Builds the catalogue of switching parts offered for the high side and low side, keeps the two
' part pickers consistent, and paints the Zout plot. InitializeMosfet clears both combo boxes and
' then fills hsMosfet and lsMosfet one slot at a time, adding each combo item in the same order. A
' combo's SelectedIndex is therefore the array slot holding that choice's parameters. Entries that
' are combined stages also have their PartNo appended to powIRstages, and all of them come after
' the discrete parts. The two SelectionChangeCommitted handlers compare the selected index with
' mosfetCount to tell a discrete part from a stage, relabel the pickers, and pull the other picker
' onto the same index when a stage is involved.
Partial Public Class SaddlebackR1PIDUC
    Inherits System.Windows.Forms.UserControl



    ''' <summary>
    ''' Returns the number of slots written, which is the index one past the last entry: 7 discrete
    ''' parts plus 13 stages gives 20. hsMosfet and lsMosfet must each have room for at least that
    ''' many entries, because every block writes straight into slot index. Because the combo items
    ''' and the array slots are written in step, a selection can be turned into parameters by index
    ''' alone.
    ''' </summary>
    Private Function InitializeMosfet() As Integer
        ' Running slot number shared by both arrays and both combo boxes. Keeping one counter for
        ' all four keeps cboHsMosfet item i, cboLsMosfet item i, hsMosfet(i) and lsMosfet(i)
        ' describing the same choice.
        Dim index As Integer

        ' Clearing first restarts item positions at 0 so they line up with the array slots about
        ' to be written, and stops a second call from doubling the lists.
        cboHsMosfet.Items.Clear()
        cboLsMosfet.Items.Clear()
        ' Slot 0 is the first entry. The first seven slots (0 to 6) are discrete parts, and slots
        ' 7 to 19 are stages.
        index = 0

        '----------------------------------------------------------------------------
        ' these values are taken from IRF6810 datasheet rev 6/23/2010
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IRF6810_25V")

        ' The combo text ("IRF6810_25V") and PartNo ("IRF6810") are separate strings. Anything
        ' that looks a part up by name has to compare against the one it was written for, since
        ' the two often differ.
        hsMosfet(index).PartNo = "IRF6810"
        hsMosfet(index).Rds = 5.6
        ' In every entry in this list, Rds10v is smaller than Rds, for example 4.0 against 5.6
        ' here.
        hsMosfet(index).Rds10v = 4.0
        hsMosfet(index).Rg = 0.4     ' 0.4 (0.71) ohms
        hsMosfet(index).Vth = 1.6     ' 1 adj to 1.6
        hsMosfet(index).Vsp = 2.4
        hsMosfet(index).Ciss = 1038
        hsMosfet(index).Coss = 325
        hsMosfet(index).Qgs = 2.58
        hsMosfet(index).Qg = 7.4
        hsMosfet(index).Qrr = 12

        '----------------------------------------------------------------------------
        ' these values are taken from IRF6810 datasheet 5/15/2012
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IRF6810_25V")

        ' For each of the seven discrete parts, the low-side values are identical to the high-side
        ' ones. Picking the same discrete index on both combos therefore models the same device on
        ' both sides.
        lsMosfet(index).PartNo = "IRF6810"
        lsMosfet(index).Rds = 5.6
        lsMosfet(index).Rds10v = 4.0
        lsMosfet(index).Rg = 0.4     ' 0.4 (0.71) ohms
        lsMosfet(index).Vth = 1.6     ' 1 adj to 1.6
        lsMosfet(index).Vsp = 2.4
        lsMosfet(index).Ciss = 1038
        lsMosfet(index).Coss = 325
        lsMosfet(index).Qgs = 2.58
        lsMosfet(index).Qg = 7.4
        lsMosfet(index).Qrr = 12

        ' The increment comes only after both the high-side and low-side slots for this part are
        ' filled. Moving it between the two blocks would put the low-side values one slot ahead of
        ' their combo item.
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IRF6811 datasheet rev 6/30/2010
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IRF6811_25V")

        ' Same block pattern as above: combo item first, then every field of the slot at index.
        ' Leaving a field unset here would leave whatever value that slot already held.
        hsMosfet(index).PartNo = "IRF6811"
        hsMosfet(index).Rds = 4.1
        hsMosfet(index).Rds10v = 2.8
        hsMosfet(index).Rg = 0.4     ' 0.4 (0.71) ohms
        hsMosfet(index).Vth = 1.6     ' 1 adj to 1.6
        hsMosfet(index).Vsp = 2.6
        hsMosfet(index).Ciss = 1590
        hsMosfet(index).Coss = 460
        hsMosfet(index).Qgs = 3.6
        hsMosfet(index).Qg = 11
        hsMosfet(index).Qrr = 23

        '----------------------------------------------------------------------------
        ' these values are taken from IRF6811 datasheet rev 6/30/2010
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IRF6811_25V")

        lsMosfet(index).PartNo = "IRF6811"
        lsMosfet(index).Rds = 4.1
        lsMosfet(index).Rds10v = 2.8
        lsMosfet(index).Rg = 0.4     ' 0.4 (0.71) ohms
        lsMosfet(index).Vth = 1.6     ' 1 adj to 1.6
        lsMosfet(index).Vsp = 2.6
        lsMosfet(index).Ciss = 1590
        lsMosfet(index).Coss = 460
        lsMosfet(index).Qgs = 3.6
        lsMosfet(index).Qg = 11
        lsMosfet(index).Qrr = 23

        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IRFH8311 datasheet rev 9/19/2011
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IRFH8311_30V")

        hsMosfet(index).PartNo = "IRFH8311"
        hsMosfet(index).Rds = 3.2
        hsMosfet(index).Rds10v = 2.1
        hsMosfet(index).Rg = 0.6     ' 0.6 (0.9) ohms
        hsMosfet(index).Vth = 1.8     ' 1.3 adj to 1.8
        ' The middle term of the sum matches the unadjusted Vth given in the comment above it:
        ' 0.25 + 1.3 + 1.45 = 3.0.
        hsMosfet(index).Vsp = 3.0     ' 0.25+1.3+1.45
        hsMosfet(index).Ciss = 4960
        hsMosfet(index).Coss = 1065
        hsMosfet(index).Qgs = 13.6
        hsMosfet(index).Qg = 30
        hsMosfet(index).Qrr = 47

        '----------------------------------------------------------------------------
        ' these values are taken from IRFH8311 datasheet rev 9/19/2011
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IRFH8311_30V")

        lsMosfet(index).PartNo = "IRFH8311"
        lsMosfet(index).Rds = 3.2
        lsMosfet(index).Rds10v = 2.1
        lsMosfet(index).Rg = 0.6     ' 0.6 (0.9) ohms
        lsMosfet(index).Vth = 1.8     ' 1.3 adj to 1.8
        lsMosfet(index).Vsp = 3.0     ' 0.25+1.3+1.45
        lsMosfet(index).Ciss = 4960
        lsMosfet(index).Coss = 1065
        lsMosfet(index).Qgs = 13.6
        lsMosfet(index).Qg = 30
        lsMosfet(index).Qrr = 47

        ' Slot 3 follows. Each increment advances both arrays and both combo lists by exactly one
        ' position.
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IRFH8316 datasheet rev 10/20/2011
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IRFH8316_30V")

        hsMosfet(index).PartNo = "IRFH8316"
        hsMosfet(index).Rds = 3.4
        hsMosfet(index).Rds10v = 2.4
        ' IRFH8316 has the largest Qg among the discrete parts (59).
        hsMosfet(index).Rg = 1.1     ' 1.1 ohms
        hsMosfet(index).Vth = 1.7     ' 1.2 adj to 1.7
        hsMosfet(index).Vsp = 2.5
        hsMosfet(index).Ciss = 3610
        hsMosfet(index).Coss = 740
        hsMosfet(index).Qgs = 9.7
        hsMosfet(index).Qg = 59
        hsMosfet(index).Qrr = 18

        '----------------------------------------------------------------------------
        ' these values are taken from IRFH8316 datasheet rev 10/20/2011
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IRFH8316_30V")

        lsMosfet(index).PartNo = "IRFH8316"
        lsMosfet(index).Rds = 3.4
        lsMosfet(index).Rds10v = 2.4
        lsMosfet(index).Rg = 1.1     ' 1.1 ohms
        lsMosfet(index).Vth = 1.7     ' 1.2 adj to 1.7
        lsMosfet(index).Vsp = 2.5
        lsMosfet(index).Ciss = 3610
        lsMosfet(index).Coss = 740
        lsMosfet(index).Qgs = 9.7
        lsMosfet(index).Qg = 59
        lsMosfet(index).Qrr = 18

        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IRFH8318 datasheet rev 6/20/2010
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IRFH8318_30V")

        hsMosfet(index).PartNo = "IRFH8318"
        hsMosfet(index).Rds = 4.6
        hsMosfet(index).Rds10v = 3.1
        hsMosfet(index).Rg = 1.7     ' 1.7 (2.6) ohms
        hsMosfet(index).Vth = 1.8     ' 1.3 adj to 1.8
        hsMosfet(index).Vsp = 3.0     ' 0.25+1.3+1.45
        hsMosfet(index).Ciss = 3180
        hsMosfet(index).Coss = 700
        hsMosfet(index).Qgs = 8.1
        hsMosfet(index).Qg = 19
        hsMosfet(index).Qrr = 35

        '----------------------------------------------------------------------------
        ' these values are taken from IRFH8318 datasheet rev 6/20/2010
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IRFH8318_30V")

        lsMosfet(index).PartNo = "IRFH8318"
        lsMosfet(index).Rds = 4.6
        lsMosfet(index).Rds10v = 3.1
        lsMosfet(index).Rg = 1.7     ' 1.7 (2.6) ohms
        lsMosfet(index).Vth = 1.8     ' 1.3 adj to 1.8
        lsMosfet(index).Vsp = 3.0     ' 0.25+1.3+1.45
        lsMosfet(index).Ciss = 3180
        lsMosfet(index).Coss = 700
        lsMosfet(index).Qgs = 8.1
        lsMosfet(index).Qg = 19
        lsMosfet(index).Qrr = 35

        ' Slot 5 follows. The discrete entries are not sorted by any field, so their order is
        ' fixed only by the order of these blocks.
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IRFH8321 datasheet rev 11/4/2010
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IRFH8321_30V")

        hsMosfet(index).PartNo = "IRFH8321"
        hsMosfet(index).Rds = 6.8
        hsMosfet(index).Rds10v = 4.9
        hsMosfet(index).Rg = 0.9     ' 0.9 (2.0) ohms
        hsMosfet(index).Vth = 1.7     ' 1.2 adj to 1.7
        hsMosfet(index).Vsp = 2.5
        hsMosfet(index).Ciss = 2600
        hsMosfet(index).Coss = 530
        hsMosfet(index).Qgs = 6.9
        hsMosfet(index).Qg = 19.4
        hsMosfet(index).Qrr = 20

        '----------------------------------------------------------------------------
        ' these values are taken from IRFH8321 datasheet rev 11/4/2010
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IRFH8321_30V")

        lsMosfet(index).PartNo = "IRFH8321"
        lsMosfet(index).Rds = 6.8
        lsMosfet(index).Rds10v = 4.9
        lsMosfet(index).Rg = 0.9     ' 0.9 (2.0) ohms
        lsMosfet(index).Vth = 1.7     ' 1.2 adj to 1.7
        lsMosfet(index).Vsp = 2.5
        lsMosfet(index).Ciss = 2600
        lsMosfet(index).Coss = 530
        lsMosfet(index).Qgs = 6.9
        lsMosfet(index).Qg = 19.4
        lsMosfet(index).Qrr = 20

        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IRFH8330 datasheet rev 3/22/2010
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IRFH8330_30V")

        hsMosfet(index).PartNo = "IRFH8330"
        hsMosfet(index).Rds = 9.9
        hsMosfet(index).Rds10v = 6.6
        hsMosfet(index).Rg = 1.8     ' 1.8 (3.1) ohms
        hsMosfet(index).Vth = 1.8     ' 1.4 adj to 1.8
        ' Same pattern as the other 3.0 entries, with the middle term 1.4: 0.25 + 1.4 + 1.45 =
        ' 3.1.
        hsMosfet(index).Vsp = 3.1     ' 0.25+1.4+1.45
        hsMosfet(index).Ciss = 1450
        hsMosfet(index).Coss = 250
        hsMosfet(index).Qgs = 4.3
        hsMosfet(index).Qg = 9.3
        hsMosfet(index).Qrr = 23

        '----------------------------------------------------------------------------
        ' these values are taken from IRFH8330 datasheet rev 3/22/2010
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IRFH8330_30V")

        lsMosfet(index).PartNo = "IRFH8330"
        lsMosfet(index).Rds = 9.9
        lsMosfet(index).Rds10v = 6.6
        lsMosfet(index).Rg = 1.8     ' 1.8 (3.1) ohms
        lsMosfet(index).Vth = 1.8     ' 1.4 adj to 1.8
        lsMosfet(index).Vsp = 3.1     ' 0.25+1.4+1.45
        lsMosfet(index).Ciss = 1450
        lsMosfet(index).Coss = 250
        lsMosfet(index).Qgs = 4.3
        lsMosfet(index).Qg = 9.3
        lsMosfet(index).Qrr = 23

        ' Slot 7 is the first stage. From here on, every block also appends its PartNo to
        ' powIRstages.
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3548 datasheet rev
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3548")

        ' For this stage the combo text and PartNo are both "IR3548". The next few stages instead
        ' use a bare PartNo with a current suffix only in the combo text.
        hsMosfet(index).PartNo = "IR3548"
        hsMosfet(index).Rds = 4.04
        hsMosfet(index).Rds10v = 3.46
        hsMosfet(index).Rg = 0.5     ' 0.4 ohms
        hsMosfet(index).Vth = 1.6     ' 1.0 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.0+2.5
        hsMosfet(index).Ciss = 1360
        hsMosfet(index).Coss = 400
        hsMosfet(index).Qgs = 2.9
        hsMosfet(index).Qg = 9.7
        hsMosfet(index).Qrr = 10

        '----------------------------------------------------------------------------
        ' these values are taken from IR3548 datasheet rev
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3548")

        ' In every stage entry, the low-side values differ from the high side: Rds is lower and
        ' Ciss is larger. Here that is 1.72 against 4.04, and 3120 against 1360.
        lsMosfet(index).PartNo = "IR3548"
        lsMosfet(index).Rds = 1.72
        lsMosfet(index).Rds10v = 1.41
        lsMosfet(index).Rg = 0.5     ' 0.5 ohms
        lsMosfet(index).Vth = 1.6     ' 1.0 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.0+2.5
        lsMosfet(index).Ciss = 3120
        lsMosfet(index).Coss = 970
        lsMosfet(index).Qgs = 7.0
        lsMosfet(index).Qg = 22
        lsMosfet(index).Qrr = 46

        ' Appended after both sides are filled and before index moves, so it records the PartNo of
        ' the slot just written. powIRstages is not cleared here, so its contents accumulate with
        ' each call.
        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3550 datasheet
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3550_60A")

        ' The combo shows "IR3550_60A", but PartNo and therefore the powIRstages entry are just
        ' "IR3550".
        hsMosfet(index).PartNo = "IR3550"
        hsMosfet(index).Rds = 3.02
        hsMosfet(index).Rds10v = 2.57
        hsMosfet(index).Rg = 0.5     ' 0.8 ohms
        hsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        hsMosfet(index).Ciss = 1723
        hsMosfet(index).Coss = 486
        ' Qgs and Qg are equal in both IR3550 entries (12 and 32). The same holds for IR3551,
        ' IR3553, IR3558 and IR3575.
        hsMosfet(index).Qgs = 12
        hsMosfet(index).Qg = 12
        hsMosfet(index).Qrr = 14

        '----------------------------------------------------------------------------
        ' these values are taken from IR3550 datasheet
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3550_60A")

        lsMosfet(index).PartNo = "IR3550"
        lsMosfet(index).Rds = 1.17
        lsMosfet(index).Rds10v = 0.98
        lsMosfet(index).Rg = 0.5     ' 0.5 ohms
        lsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        lsMosfet(index).Ciss = 4855
        lsMosfet(index).Coss = 1513
        lsMosfet(index).Qgs = 32
        lsMosfet(index).Qg = 32
        lsMosfet(index).Qrr = 37

        ' powIRstages receives the high-side PartNo. For every stage here, the low-side PartNo is
        ' the same string, so either side would give the same name.
        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3551 datasheet
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3551_50A")

        ' These high-side values are identical to IR3558's high side in slot 15. The two entries
        ' are told apart only by slot, combo text and PartNo.
        hsMosfet(index).PartNo = "IR3551"
        hsMosfet(index).Rds = 4.04
        hsMosfet(index).Rds10v = 3.46
        hsMosfet(index).Rg = 0.5     ' 0.5 ohms
        hsMosfet(index).Vth = 1.6     ' 1.6 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        hsMosfet(index).Ciss = 1360
        hsMosfet(index).Coss = 400
        hsMosfet(index).Qgs = 9.7
        hsMosfet(index).Qg = 9.7
        hsMosfet(index).Qrr = 10

        '----------------------------------------------------------------------------
        ' these values are taken from IR3551 datasheet
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3551_50A")

        lsMosfet(index).PartNo = "IR3551"
        ' Low-side Rds 1.33 against high-side 4.04 for this stage.
        lsMosfet(index).Rds = 1.33
        lsMosfet(index).Rds10v = 1.12
        lsMosfet(index).Rg = 0.5     ' 1.1 ohms
        lsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        lsMosfet(index).Ciss = 3957
        lsMosfet(index).Coss = 1250
        lsMosfet(index).Qgs = 28
        lsMosfet(index).Qg = 28
        lsMosfet(index).Qrr = 36

        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3553 datasheet
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3553_40A")

        ' IR3553 has the smallest high-side Ciss and Coss in the list (633 and 185).
        hsMosfet(index).PartNo = "IR3553"
        hsMosfet(index).Rds = 7.33
        hsMosfet(index).Rds10v = 7.0
        hsMosfet(index).Rg = 0.5     ' 0.5 ohms
        hsMosfet(index).Vth = 1.6     ' 1.2 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.0+2.5
        hsMosfet(index).Ciss = 633
        hsMosfet(index).Coss = 185
        hsMosfet(index).Qgs = 4.3
        hsMosfet(index).Qg = 4.3
        hsMosfet(index).Qrr = 5.6

        '----------------------------------------------------------------------------
        ' these values are taken from IR3553 datasheet
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3553_40A")

        ' These low-side values are identical to IR3558's low side in slot 15.
        lsMosfet(index).PartNo = "IR3553"
        lsMosfet(index).Rds = 1.82
        lsMosfet(index).Rds10v = 1.49
        lsMosfet(index).Rg = 0.5     ' 1.1 ohms
        lsMosfet(index).Vth = 1.6     ' 1.2 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.0+2.5
        lsMosfet(index).Ciss = 3120
        lsMosfet(index).Coss = 970
        lsMosfet(index).Qgs = 22
        lsMosfet(index).Qg = 22
        lsMosfet(index).Qrr = 46

        ' Slot 10 is recorded.
        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3555 datasheet rev 11/23/2010
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3555_60A")

        ' From this stage on, PartNo includes the current suffix, so powIRstages names from here
        ' look like "IR3555_60A" rather than the bare form used for IR3550 to IR3553.
        hsMosfet(index).PartNo = "IR3555_60A"
        hsMosfet(index).Rds = 2.83
        hsMosfet(index).Rds10v = 2.38
        hsMosfet(index).Rg = 0.6     ' 0.6 ohms
        hsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        hsMosfet(index).Ciss = 1690
        hsMosfet(index).Coss = 485
        hsMosfet(index).Qgs = 3.5
        hsMosfet(index).Qg = 12
        hsMosfet(index).Qrr = 14

        '----------------------------------------------------------------------------
        ' these values are taken from IR3555 datasheet rev 11/23/2010
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3555_60A")

        lsMosfet(index).PartNo = "IR3555_60A"
        ' At 0.87, this is the lowest low-side Rds in the list. IR3579 and IR3579A share it.
        lsMosfet(index).Rds = 0.87
        lsMosfet(index).Rds10v = 0.75
        lsMosfet(index).Rg = 0.6     ' 0.6 ohms
        lsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        lsMosfet(index).Ciss = 5140
        lsMosfet(index).Coss = 1570
        lsMosfet(index).Qgs = 11.5
        lsMosfet(index).Qg = 38
        lsMosfet(index).Qrr = 43

        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3555A datasheet rev 7/12/2010
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3555A_60A")

        ' IR3555A carries exactly the same numbers as IR3555 in slot 11. Only PartNo and the combo
        ' text differ.
        hsMosfet(index).PartNo = "IR3555A_60A"
        hsMosfet(index).Rds = 2.83
        hsMosfet(index).Rds10v = 2.38
        hsMosfet(index).Rg = 0.6     ' 0.6 ohms
        hsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        hsMosfet(index).Ciss = 1690
        hsMosfet(index).Coss = 485
        hsMosfet(index).Qgs = 3.5
        hsMosfet(index).Qg = 12
        hsMosfet(index).Qrr = 14

        '----------------------------------------------------------------------------
        ' these values are taken from IR3555A datasheet rev 7/12/2010
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3555A_60A")

        lsMosfet(index).PartNo = "IR3555A_60A"
        lsMosfet(index).Rds = 0.87
        lsMosfet(index).Rds10v = 0.75
        lsMosfet(index).Rg = 0.6     ' 0.6 ohms
        lsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        lsMosfet(index).Ciss = 5140
        lsMosfet(index).Coss = 1570
        lsMosfet(index).Qgs = 11.5
        lsMosfet(index).Qg = 38
        lsMosfet(index).Qrr = 43

        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3556 datasheet rev 12/2/2010
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3556_60A")

        ' The high-side values for IR3556 and IR3557 are identical. Their low-side entries differ.
        hsMosfet(index).PartNo = "IR3556_60A"
        hsMosfet(index).Rds = 3.6
        hsMosfet(index).Rds10v = 3.0
        hsMosfet(index).Rg = 0.6     ' 0.6 ohms
        hsMosfet(index).Vth = 1.6     ' 1.2 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.2+2.5
        hsMosfet(index).Ciss = 1375
        hsMosfet(index).Coss = 392
        hsMosfet(index).Qgs = 3.9
        hsMosfet(index).Qg = 11
        hsMosfet(index).Qrr = 6.5

        '----------------------------------------------------------------------------
        ' these values are taken from IR3556 datasheet rev 12/2/2010
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3556_60A")

        lsMosfet(index).PartNo = "IR3556_60A"
        lsMosfet(index).Rds = 1.01
        lsMosfet(index).Rds10v = 0.9
        lsMosfet(index).Rg = 0.6     ' 0.6 ohms
        lsMosfet(index).Vth = 1.6     ' 1.2 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.2+2.5
        lsMosfet(index).Ciss = 4031
        lsMosfet(index).Coss = 1248
        lsMosfet(index).Qgs = 9.3
        lsMosfet(index).Qg = 29
        lsMosfet(index).Qrr = 27

        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3557 datasheet rev 06/22/2010
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3557_60A")

        hsMosfet(index).PartNo = "IR3557_60A"
        hsMosfet(index).Rds = 3.6
        hsMosfet(index).Rds10v = 3.0
        hsMosfet(index).Rg = 0.6     ' 0.6 ohms
        hsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        hsMosfet(index).Ciss = 1375
        hsMosfet(index).Coss = 392
        hsMosfet(index).Qgs = 3.9
        hsMosfet(index).Qg = 11
        hsMosfet(index).Qrr = 6.5

        '----------------------------------------------------------------------------
        ' these values are taken from IR3557 datasheet rev 06/22/2010
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3557_60A")

        lsMosfet(index).PartNo = "IR3557_60A"
        lsMosfet(index).Rds = 1.35
        lsMosfet(index).Rds10v = 1.2
        ' IR3557 is the only stage whose low-side Rg (0.43) differs from its high-side Rg (0.6).
        lsMosfet(index).Rg = 0.43    ' 0.43 ohms
        lsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        lsMosfet(index).Ciss = 3140
        lsMosfet(index).Coss = 990
        lsMosfet(index).Qgs = 7.7
        lsMosfet(index).Qg = 25
        lsMosfet(index).Qrr = 21

        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3558 datasheet
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3558_45A")

        ' PartNo is the bare "IR3558" although the combo shows "IR3558_45A", so powIRstages
        ' receives "IR3558".
        hsMosfet(index).PartNo = "IR3558"
        hsMosfet(index).Rds = 4.04
        hsMosfet(index).Rds10v = 3.46
        hsMosfet(index).Rg = 0.5     ' 0.5 ohms
        hsMosfet(index).Vth = 1.6     ' 1.6 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        hsMosfet(index).Ciss = 1360
        hsMosfet(index).Coss = 400
        hsMosfet(index).Qgs = 9.7
        hsMosfet(index).Qg = 9.7
        hsMosfet(index).Qrr = 10

        '----------------------------------------------------------------------------
        ' these values are taken from IR3558 datasheet
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3558_45A")

        lsMosfet(index).PartNo = "IR3558"
        lsMosfet(index).Rds = 1.82
        lsMosfet(index).Rds10v = 1.49
        lsMosfet(index).Rg = 0.5     ' 1.1 ohms
        lsMosfet(index).Vth = 1.6     ' 1.2 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.0+2.5
        lsMosfet(index).Ciss = 3120
        lsMosfet(index).Coss = 970
        lsMosfet(index).Qgs = 22
        lsMosfet(index).Qg = 22
        lsMosfet(index).Qrr = 46

        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3575_60A datasheet rev 04/23/2010
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3575_60A")

        ' Every numeric field of IR3575, on both sides, equals IR3550 in slot 8.
        hsMosfet(index).PartNo = "IR3575_60A"
        hsMosfet(index).Rds = 3.02
        hsMosfet(index).Rds10v = 2.57
        hsMosfet(index).Rg = 0.5     ' 0.8 ohms
        hsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        hsMosfet(index).Ciss = 1723
        hsMosfet(index).Coss = 486
        hsMosfet(index).Qgs = 12
        hsMosfet(index).Qg = 12
        hsMosfet(index).Qrr = 14

        '----------------------------------------------------------------------------
        ' these values are taken from IR3575_60A datasheet rev 04/23/2010
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3575_60A")

        lsMosfet(index).PartNo = "IR3575_60A"
        lsMosfet(index).Rds = 1.17
        lsMosfet(index).Rds10v = 0.98
        lsMosfet(index).Rg = 0.5     ' 0.5 ohms
        lsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        lsMosfet(index).Ciss = 4855
        lsMosfet(index).Coss = 1513
        lsMosfet(index).Qgs = 32
        lsMosfet(index).Qg = 32
        lsMosfet(index).Qrr = 37

        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3578 datasheet rev 12/2/2010
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3578_60A")

        ' IR3578 has the same high-side Rds form as its neighbours but its own values. Rds10v is
        ' 2.9, still below Rds, like every other entry.
        hsMosfet(index).PartNo = "IR3578_60A"
        hsMosfet(index).Rds = 3.4
        hsMosfet(index).Rds10v = 2.9
        hsMosfet(index).Rg = 0.6     ' 0.6 ohms
        hsMosfet(index).Vth = 1.6     ' 1.2 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.2+2.5
        hsMosfet(index).Ciss = 1377
        hsMosfet(index).Coss = 400
        hsMosfet(index).Qgs = 3.2
        hsMosfet(index).Qg = 11
        hsMosfet(index).Qrr = 9.2

        '----------------------------------------------------------------------------
        ' these values are taken from IR3578 datasheet rev 12/2/2010
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3578_60A")

        lsMosfet(index).PartNo = "IR3578_60A"
        lsMosfet(index).Rds = 0.99
        lsMosfet(index).Rds10v = 0.86
        lsMosfet(index).Rg = 0.6     ' 0.6 ohms
        lsMosfet(index).Vth = 1.6     ' 1.2 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.2+2.5
        lsMosfet(index).Ciss = 3932
        lsMosfet(index).Coss = 1248
        lsMosfet(index).Qgs = 8.1
        lsMosfet(index).Qg = 30
        lsMosfet(index).Qrr = 27

        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3579 datasheet rev 9/9/2010
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3579_60A")

        ' IR3579 and IR3579A in slot 19 carry identical numbers on both sides.
        hsMosfet(index).PartNo = "IR3579_60A"
        hsMosfet(index).Rds = 2.83
        hsMosfet(index).Rds10v = 2.38
        hsMosfet(index).Rg = 0.6     ' 0.6 ohms
        hsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        hsMosfet(index).Ciss = 1710
        hsMosfet(index).Coss = 490
        hsMosfet(index).Qgs = 4.4
        hsMosfet(index).Qg = 14
        hsMosfet(index).Qrr = 15

        '----------------------------------------------------------------------------
        ' these values are taken from IR3579 datasheet rev 9/9/2010
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3579_60A")

        ' Low-side Rg is 0.7 here, against 0.6 on the high side.
        lsMosfet(index).PartNo = "IR3579_60A"
        lsMosfet(index).Rds = 0.87
        lsMosfet(index).Rds10v = 0.75
        lsMosfet(index).Rg = 0.7     ' 0.7 ohms
        lsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        lsMosfet(index).Ciss = 4770
        lsMosfet(index).Coss = 1490
        lsMosfet(index).Qgs = 11.8
        lsMosfet(index).Qg = 37
        lsMosfet(index).Qrr = 40

        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        '----------------------------------------------------------------------------
        ' these values are taken from IR3579A datasheet rev 3/16/2011
        '----------------------------------------------------------------------------
        cboHsMosfet.Items.Add("IR3579A_60A")

        hsMosfet(index).PartNo = "IR3579A_60A"
        hsMosfet(index).Rds = 2.83
        hsMosfet(index).Rds10v = 2.38
        hsMosfet(index).Rg = 0.6     ' 0.6 ohms
        hsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        hsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        hsMosfet(index).Ciss = 1710
        hsMosfet(index).Coss = 490
        hsMosfet(index).Qgs = 4.4
        hsMosfet(index).Qg = 14
        hsMosfet(index).Qrr = 15

        '----------------------------------------------------------------------------
        ' these values are taken from IR3579A datasheet rev 3/16/2011
        '----------------------------------------------------------------------------
        cboLsMosfet.Items.Add("IR3579A_60A")

        lsMosfet(index).PartNo = "IR3579A_60A"
        lsMosfet(index).Rds = 0.87
        lsMosfet(index).Rds10v = 0.75
        lsMosfet(index).Rg = 0.7     ' 0.7 ohms
        lsMosfet(index).Vth = 1.6     ' 1.1 adj to 1.6
        lsMosfet(index).Vsp = 3.7     ' 1.2+1.1+2.5
        lsMosfet(index).Ciss = 4770
        lsMosfet(index).Coss = 1490
        lsMosfet(index).Qgs = 11.8
        lsMosfet(index).Qg = 37
        lsMosfet(index).Qrr = 40

        ' Last stage. The powIRstages entry and the final increment leave index at 20.
        powIRstages.Add(hsMosfet(index).PartNo)
        index += 1

        ' index now equals the number of slots filled, 20 for this list. Both combos hold that
        ' many items.
        Return index

    End Function

    ''' <summary>
    ''' Runs on SelectionChangeCommitted, which WinForms raises only for user-committed changes, not
    ''' when SelectedIndex is set in code. The assignments to cboLsMosfet below therefore do not
    ''' start the low-side handler, and the two handlers cannot call each other in a loop. Indexes
    ''' below mosfetCount are treated as discrete parts, and the rest as stages.
    ''' </summary>
    Private Sub cboHsMosfet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHsMosfet.SelectionChangeCommitted

        ' A discrete high-side choice leaves the low side free to hold any other discrete part.
        ' For example, HS at 3 with LS at 5 keeps LS at 5. An index of -1 also passes this test,
        ' because it is below mosfetCount.
        If cboHsMosfet.SelectedIndex < mosfetCount Then
            lblHsMosfet.Text = "HS MOSFET"
            ' The low side still points at a stage, which cannot pair with a discrete high side.
            ' It is pulled to the same discrete index. For example, HS changed to 3 while LS is at
            ' 9 makes LS 3.
            If cboLsMosfet.SelectedIndex >= mosfetCount Then
                cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
                ' The low-side label is reset only in this branch. If the low side was already
                ' discrete, its label is left as it is.
                lblLsMosfet.Text = "LS MOSFET"
            End If
        Else
            ' A stage covers both sides, so both labels switch and the low side is forced to the
            ' same index. For example, picking HS 9 while LS is at 2 makes LS 9. This works
            ' because both combos hold the same items in the same order.
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the high-side handler with the roles swapped. It is also raised only by
    ''' user-committed changes, so setting cboHsMosfet.SelectedIndex here does not start the
    ''' high-side handler.
    ''' </summary>
    Private Sub cboLsMosfet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLsMosfet.SelectionChangeCommitted

        ' Discrete low-side choice: the high side keeps its discrete selection unless it points at
        ' a stage.
        If cboLsMosfet.SelectedIndex < mosfetCount Then
            lblLsMosfet.Text = "LS MOSFET"
            ' For example, LS changed to 4 while HS is at 12 makes HS 4 and restores the "HS
            ' MOSFET" label.
            If cboHsMosfet.SelectedIndex >= mosfetCount Then
                cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex
                lblHsMosfet.Text = "HS MOSFET"
            End If
        Else
            ' The low side picked a stage, so both pickers must name the same stage. The high side
            ' follows the low side's index, and both labels read "PowIRstage".
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex

        End If

    End Sub

    ''' <summary>
    ''' Handles Paint for picZoutPlot. e.Graphics belongs to this paint pass only, so all drawing
    ''' for the plot happens inside this call.
    ''' </summary>
    Private Sub picZout_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picZoutPlot.Paint

        MyBase.OnPaint(e)
        ' Set before any drawing, so the grid and both curves, drawn on this same Graphics, are
        ' anti-aliased.
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' The grid is drawn first so the two curves are painted over it rather than hidden beneath
        ' it.
        DrawZoutGridLines(e.Graphics)
        ' Drawn after the grid and before the LC curve, so where the two curves cross, the LC
        ' curve ends up on top.
        DrawZoutPhaseGainCurve(e.Graphics)
        ' Drawn last, so it sits above both the grid and the phase/gain curve.
        DrawZoutLCCurve(e.Graphics)
    End Sub

End Class
