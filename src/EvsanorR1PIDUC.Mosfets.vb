' Loads a fixed catalogue of switching devices into two parallel tables, one for the high-side
' switch and one for the low-side switch, and fills two combo boxes so that each combo index
' equals the table index. The lower indices hold discrete MOSFETs, whose high-side and low-side
' rows are identical. The higher indices hold integrated power stages, whose two rows differ, and
' each of these is also recorded in powIRstages. The two selection handlers use mosfetCount as the
' boundary between the two groups and keep the combos paired whenever a power stage is involved.
' The paint handler draws the Zout plot in layers: gridlines first, then the curves over them.
Imports System.Drawing.Drawing2D

Partial Public Class EvsanorR1PIDUC
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Builds the device catalogue one entry at a time and returns how many entries it wrote, which
    ''' is 20 (indices 0 through 19). hsMosfet and lsMosfet are written directly by index, so both
    ''' must already hold at least 20 elements. The combo boxes get their items in the same order,
    ''' which keeps combo index and table index the same.
    ''' </summary>
    Private Function InitializeMosfet() As Integer
        ' cnt is the shared position for both tables and both combos. It is advanced once per
        ' device, never per side, so the high-side and low-side rows of a device always land at
        ' the same index.
        Dim cnt As Integer

        ' Emptying the combos first keeps a repeated call from appending a second copy of the
        ' list. The tables need no clearing because each entry is overwritten in place at its
        ' index.
        cboHsMosfet.Items.Clear()
        cboLsMosfet.Items.Clear()

        'Name = Evsanor MOSFET device and the voltage it is rated for
        'PartNumber = Manufacturer part number
        cnt = 0
        ' Each device block adds the combo text first and then fills the row at cnt. The text
        ' shown to the user and the PartNo stored in the row are separate strings and need not
        ' match.
        cboHsMosfet.Items.Add("IRF6810_25V")
        hsMosfet(cnt).PartNo = "IRF6810"
        hsMosfet(cnt).Rds = 5.6
        hsMosfet(cnt).Rds10v = 4
        hsMosfet(cnt).Rg = 0.4
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 2.4
        hsMosfet(cnt).Ciss = 1038
        hsMosfet(cnt).Coss = 325
        hsMosfet(cnt).Qgs = 2.58
        hsMosfet(cnt).Qg = 7.4
        hsMosfet(cnt).Qrr = 12

        ' For discrete MOSFETs the low-side row copies the high-side row field for field, so the
        ' same part is modelled on both sides.
        cboLsMosfet.Items.Add("IRF6810_25V")
        lsMosfet(cnt).PartNo = "IRF6810"
        lsMosfet(cnt).Rds = 5.6
        lsMosfet(cnt).Rds10v = 4
        lsMosfet(cnt).Rg = 0.4
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 2.4
        lsMosfet(cnt).Ciss = 1038
        lsMosfet(cnt).Coss = 325
        lsMosfet(cnt).Qgs = 2.58
        lsMosfet(cnt).Qg = 7.4
        lsMosfet(cnt).Qrr = 12

        ' Every later block starts with this increment. Leaving one out would overwrite the
        ' previous device's rows while the combo still gained an item, and every later combo index
        ' would then point at the wrong row.
        cnt = cnt + 1
        cboHsMosfet.Items.Add("IRF6811_25V")
        hsMosfet(cnt).PartNo = "IRF6811"
        hsMosfet(cnt).Rds = 4.1
        hsMosfet(cnt).Rds10v = 2.8
        hsMosfet(cnt).Rg = 0.4
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 2.6
        hsMosfet(cnt).Ciss = 1590
        hsMosfet(cnt).Coss = 460
        hsMosfet(cnt).Qgs = 3.6
        hsMosfet(cnt).Qg = 11
        hsMosfet(cnt).Qrr = 23

        cboLsMosfet.Items.Add("IRF6811_25V")
        lsMosfet(cnt).PartNo = "IRF6811"
        lsMosfet(cnt).Rds = 4.1
        lsMosfet(cnt).Rds10v = 2.8
        lsMosfet(cnt).Rg = 0.4
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 2.6
        lsMosfet(cnt).Ciss = 1590
        lsMosfet(cnt).Coss = 460
        lsMosfet(cnt).Qgs = 3.6
        lsMosfet(cnt).Qg = 11
        lsMosfet(cnt).Qrr = 23

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IRFH8311_30V")
        hsMosfet(cnt).PartNo = "IRFH8311"
        hsMosfet(cnt).Rds = 3.2
        ' Rds10v for this part takes the MAXLOADLINEVALUE constant instead of a literal figure.
        ' Any code that reads Rds10v receives that constant for index 2.
        hsMosfet(cnt).Rds10v = MAXLOADLINEVALUE
        hsMosfet(cnt).Rg = 0.6
        hsMosfet(cnt).Vth = 1.8
        hsMosfet(cnt).Vsp = 3
        hsMosfet(cnt).Ciss = 4960
        hsMosfet(cnt).Coss = 1065
        hsMosfet(cnt).Qgs = 13.6
        hsMosfet(cnt).Qg = 30
        hsMosfet(cnt).Qrr = 47

        cboLsMosfet.Items.Add("IRFH8311_30V")
        lsMosfet(cnt).PartNo = "IRFH8311"
        lsMosfet(cnt).Rds = 3.2
        lsMosfet(cnt).Rds10v = MAXLOADLINEVALUE
        lsMosfet(cnt).Rg = 0.6
        lsMosfet(cnt).Vth = 1.8
        lsMosfet(cnt).Vsp = 3
        lsMosfet(cnt).Ciss = 4960
        lsMosfet(cnt).Coss = 1065
        lsMosfet(cnt).Qgs = 13.6
        lsMosfet(cnt).Qg = 30
        lsMosfet(cnt).Qrr = 47

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IRFH8316_30V")
        hsMosfet(cnt).PartNo = "IRFH8316"
        hsMosfet(cnt).Rds = 3.4
        hsMosfet(cnt).Rds10v = 2.4
        hsMosfet(cnt).Rg = 1.1
        hsMosfet(cnt).Vth = 1.7
        hsMosfet(cnt).Vsp = 2.5
        hsMosfet(cnt).Ciss = 3610
        hsMosfet(cnt).Coss = 740
        hsMosfet(cnt).Qgs = 9.7
        hsMosfet(cnt).Qg = 59
        hsMosfet(cnt).Qrr = 18

        cboLsMosfet.Items.Add("IRFH8316_30V")
        lsMosfet(cnt).PartNo = "IRFH8316"
        lsMosfet(cnt).Rds = 3.4
        lsMosfet(cnt).Rds10v = 2.4
        lsMosfet(cnt).Rg = 1.1
        lsMosfet(cnt).Vth = 1.7
        lsMosfet(cnt).Vsp = 2.5
        lsMosfet(cnt).Ciss = 3610
        lsMosfet(cnt).Coss = 740
        lsMosfet(cnt).Qgs = 9.7
        lsMosfet(cnt).Qg = 59
        lsMosfet(cnt).Qrr = 18

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IRFH8318_30V")
        hsMosfet(cnt).PartNo = "IRFH8318"
        hsMosfet(cnt).Rds = 4.6
        hsMosfet(cnt).Rds10v = 3.1
        hsMosfet(cnt).Rg = 1.7
        hsMosfet(cnt).Vth = 1.8
        hsMosfet(cnt).Vsp = 3
        hsMosfet(cnt).Ciss = 3180
        hsMosfet(cnt).Coss = 700
        hsMosfet(cnt).Qgs = 8.1
        hsMosfet(cnt).Qg = 19
        hsMosfet(cnt).Qrr = 35

        cboLsMosfet.Items.Add("IRFH8318_30V")
        lsMosfet(cnt).PartNo = "IRFH8318"
        lsMosfet(cnt).Rds = 4.6
        lsMosfet(cnt).Rds10v = 3.1
        lsMosfet(cnt).Rg = 1.7
        lsMosfet(cnt).Vth = 1.8
        lsMosfet(cnt).Vsp = 3
        lsMosfet(cnt).Ciss = 3180
        lsMosfet(cnt).Coss = 700
        lsMosfet(cnt).Qgs = 8.1
        lsMosfet(cnt).Qg = 19
        lsMosfet(cnt).Qrr = 35

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IRFH8321_30V")
        hsMosfet(cnt).PartNo = "IRFH8321"
        hsMosfet(cnt).Rds = 6.8
        hsMosfet(cnt).Rds10v = 4.9
        hsMosfet(cnt).Rg = 0.9
        hsMosfet(cnt).Vth = 1.7
        hsMosfet(cnt).Vsp = 2.5
        hsMosfet(cnt).Ciss = 2600
        hsMosfet(cnt).Coss = 530
        hsMosfet(cnt).Qgs = 6.9
        hsMosfet(cnt).Qg = 19.4
        hsMosfet(cnt).Qrr = 20

        cboLsMosfet.Items.Add("IRFH8321_30V")
        lsMosfet(cnt).PartNo = "IRFH8321"
        lsMosfet(cnt).Rds = 6.8
        lsMosfet(cnt).Rds10v = 4.9
        lsMosfet(cnt).Rg = 0.9
        lsMosfet(cnt).Vth = 1.7
        lsMosfet(cnt).Vsp = 2.5
        lsMosfet(cnt).Ciss = 2600
        lsMosfet(cnt).Coss = 530
        lsMosfet(cnt).Qgs = 6.9
        lsMosfet(cnt).Qg = 19.4
        lsMosfet(cnt).Qrr = 20

        cnt = cnt + 1
        ' IRFH8330 at index 6 is the last discrete entry. Its block adds nothing to powIRstages,
        ' and neither does any block before it.
        cboHsMosfet.Items.Add("IRFH8330_30V")
        hsMosfet(cnt).PartNo = "IRFH8330"
        hsMosfet(cnt).Rds = 9.9
        hsMosfet(cnt).Rds10v = 6.6
        hsMosfet(cnt).Rg = 1.8
        hsMosfet(cnt).Vth = 1.8
        hsMosfet(cnt).Vsp = 3.1
        hsMosfet(cnt).Ciss = 1450
        hsMosfet(cnt).Coss = 250
        hsMosfet(cnt).Qgs = 4.3
        hsMosfet(cnt).Qg = 9.3
        hsMosfet(cnt).Qrr = 23

        cboLsMosfet.Items.Add("IRFH8330_30V")
        lsMosfet(cnt).PartNo = "IRFH8330"
        lsMosfet(cnt).Rds = 9.9
        lsMosfet(cnt).Rds10v = 6.6
        lsMosfet(cnt).Rg = 1.8
        lsMosfet(cnt).Vth = 1.8
        lsMosfet(cnt).Vsp = 3.1
        lsMosfet(cnt).Ciss = 1450
        lsMosfet(cnt).Coss = 250
        lsMosfet(cnt).Qgs = 4.3
        lsMosfet(cnt).Qg = 9.3
        lsMosfet(cnt).Qrr = 23

        cnt = cnt + 1
        ' IR3548 at index 7 is the first power stage. From here on, the low-side row holds its own
        ' values: here Rds is 1.72 against 4.04 on the high side, and Ciss is 3120 against 1360.
        cboHsMosfet.Items.Add("IR3548")
        hsMosfet(cnt).PartNo = "IR3548"
        hsMosfet(cnt).Rds = 4.04
        hsMosfet(cnt).Rds10v = 3.46
        hsMosfet(cnt).Rg = 0.5
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 1360
        hsMosfet(cnt).Coss = 400
        hsMosfet(cnt).Qgs = 2.9
        hsMosfet(cnt).Qg = 9.7
        hsMosfet(cnt).Qrr = 10

        cboLsMosfet.Items.Add("IR3548")
        lsMosfet(cnt).PartNo = "IR3548"
        lsMosfet(cnt).Rds = 1.72
        lsMosfet(cnt).Rds10v = 1.41
        lsMosfet(cnt).Rg = 0.5
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 3120
        lsMosfet(cnt).Coss = 970
        lsMosfet(cnt).Qgs = 7
        lsMosfet(cnt).Qg = 22
        lsMosfet(cnt).Qrr = 46

        ' Each power stage records its high-side PartNo in powIRstages, giving 13 additions for
        ' indices 7 through 19. Because the stored string is the PartNo, any lookup in this list
        ' has to match PartNo, not the combo text.
        powIRstages.Add(hsMosfet(cnt).PartNo)

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IR3550_60A")
        ' For this entry the PartNo is "IR3550" while the combo shows "IR3550_60A". This pattern
        ' also holds for IR3548, IR3551, IR3553 and IR3558.
        hsMosfet(cnt).PartNo = "IR3550"
        hsMosfet(cnt).Rds = 3.02
        hsMosfet(cnt).Rds10v = 2.57
        hsMosfet(cnt).Rg = 0.5
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 1723
        hsMosfet(cnt).Coss = 486
        hsMosfet(cnt).Qgs = 12
        ' Qgs and Qg carry the same value here (12 on the high side, 32 on the low side). The same
        ' holds for IR3551, IR3553, IR3558 and IR3575, so any ratio of the two comes out as 1 for
        ' these parts.
        hsMosfet(cnt).Qg = 12
        hsMosfet(cnt).Qrr = 14

        cboLsMosfet.Items.Add("IR3550_60A")
        lsMosfet(cnt).PartNo = "IR3550"
        lsMosfet(cnt).Rds = 1.17
        lsMosfet(cnt).Rds10v = 0.98
        lsMosfet(cnt).Rg = 0.5
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 4855
        lsMosfet(cnt).Coss = 1513
        lsMosfet(cnt).Qgs = 32
        lsMosfet(cnt).Qg = 32
        lsMosfet(cnt).Qrr = 37

        powIRstages.Add(hsMosfet(cnt).PartNo)

        cnt = cnt + 1
        ' Apart from Qgs, IR3551's high-side row matches IR3548's. Its low-side row differs in
        ' Rds, Ciss, Coss and charge values.
        cboHsMosfet.Items.Add("IR3551_50A")
        hsMosfet(cnt).PartNo = "IR3551"
        hsMosfet(cnt).Rds = 4.04
        hsMosfet(cnt).Rds10v = 3.46
        hsMosfet(cnt).Rg = 0.5
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 1360
        hsMosfet(cnt).Coss = 400
        hsMosfet(cnt).Qgs = 9.7
        hsMosfet(cnt).Qg = 9.7
        hsMosfet(cnt).Qrr = 10

        cboLsMosfet.Items.Add("IR3551_50A")
        lsMosfet(cnt).PartNo = "IR3551"
        lsMosfet(cnt).Rds = 1.33
        lsMosfet(cnt).Rds10v = 1.12
        lsMosfet(cnt).Rg = 0.5
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 3957
        lsMosfet(cnt).Coss = 1250
        lsMosfet(cnt).Qgs = 28
        lsMosfet(cnt).Qg = 28
        lsMosfet(cnt).Qrr = 36

        powIRstages.Add(hsMosfet(cnt).PartNo)

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IR3553_40A")
        hsMosfet(cnt).PartNo = "IR3553"
        hsMosfet(cnt).Rds = 7.33
        hsMosfet(cnt).Rds10v = 7
        hsMosfet(cnt).Rg = 0.5
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 633
        hsMosfet(cnt).Coss = 185
        hsMosfet(cnt).Qgs = 4.3
        hsMosfet(cnt).Qg = 4.3
        hsMosfet(cnt).Qrr = 5.6

        cboLsMosfet.Items.Add("IR3553_40A")
        lsMosfet(cnt).PartNo = "IR3553"
        lsMosfet(cnt).Rds = 1.82
        lsMosfet(cnt).Rds10v = 1.49
        lsMosfet(cnt).Rg = 0.5
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 3120
        lsMosfet(cnt).Coss = 970
        lsMosfet(cnt).Qgs = 22
        lsMosfet(cnt).Qg = 22
        lsMosfet(cnt).Qrr = 46

        powIRstages.Add(hsMosfet(cnt).PartNo)

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IR3555_60A")
        ' From IR3555 onward, the PartNo keeps the current suffix and equals the combo text, so
        ' the strings added to powIRstages from here carry the suffix too.
        hsMosfet(cnt).PartNo = "IR3555_60A"
        hsMosfet(cnt).Rds = 2.83
        hsMosfet(cnt).Rds10v = 2.38
        hsMosfet(cnt).Rg = 0.6
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 1690
        hsMosfet(cnt).Coss = 485
        hsMosfet(cnt).Qgs = 3.5
        hsMosfet(cnt).Qg = 12
        hsMosfet(cnt).Qrr = 14

        cboLsMosfet.Items.Add("IR3555_60A")
        lsMosfet(cnt).PartNo = "IR3555_60A"
        lsMosfet(cnt).Rds = 0.87
        lsMosfet(cnt).Rds10v = 0.75
        lsMosfet(cnt).Rg = 0.6
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 5140
        lsMosfet(cnt).Coss = 1570
        lsMosfet(cnt).Qgs = 11.5
        lsMosfet(cnt).Qg = 38
        lsMosfet(cnt).Qrr = 43

        powIRstages.Add(hsMosfet(cnt).PartNo)

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IR3555A_60A")
        ' IR3555A repeats IR3555's values on both sides. The two entries differ only in their
        ' text, so selecting either one feeds identical numbers to later calculations.
        hsMosfet(cnt).PartNo = "IR3555A_60A"
        hsMosfet(cnt).Rds = 2.83
        hsMosfet(cnt).Rds10v = 2.38
        hsMosfet(cnt).Rg = 0.6
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 1690
        hsMosfet(cnt).Coss = 485
        hsMosfet(cnt).Qgs = 3.5
        hsMosfet(cnt).Qg = 12
        hsMosfet(cnt).Qrr = 14

        cboLsMosfet.Items.Add("IR3555A_60A")
        lsMosfet(cnt).PartNo = "IR3555A_60A"
        lsMosfet(cnt).Rds = 0.87
        lsMosfet(cnt).Rds10v = 0.75
        lsMosfet(cnt).Rg = 0.6
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 5140
        lsMosfet(cnt).Coss = 1570
        lsMosfet(cnt).Qgs = 11.5
        lsMosfet(cnt).Qg = 38
        lsMosfet(cnt).Qrr = 43

        powIRstages.Add(hsMosfet(cnt).PartNo)

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IR3556_60A")
        hsMosfet(cnt).PartNo = "IR3556_60A"
        hsMosfet(cnt).Rds = 3.6
        hsMosfet(cnt).Rds10v = 3
        hsMosfet(cnt).Rg = 0.6
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 1375
        hsMosfet(cnt).Coss = 392
        hsMosfet(cnt).Qgs = 3.9
        hsMosfet(cnt).Qg = 11
        hsMosfet(cnt).Qrr = 6.5

        cboLsMosfet.Items.Add("IR3556_60A")
        lsMosfet(cnt).PartNo = "IR3556_60A"
        lsMosfet(cnt).Rds = 1.01
        lsMosfet(cnt).Rds10v = 0.9
        lsMosfet(cnt).Rg = 0.6
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 4031
        lsMosfet(cnt).Coss = 1248
        lsMosfet(cnt).Qgs = 9.3
        lsMosfet(cnt).Qg = 29
        lsMosfet(cnt).Qrr = 27

        powIRstages.Add(hsMosfet(cnt).PartNo)

        cnt = cnt + 1
        ' IR3557's high-side row equals IR3556's. The two devices differ only on the low side.
        cboHsMosfet.Items.Add("IR3557_60A")
        hsMosfet(cnt).PartNo = "IR3557_60A"
        hsMosfet(cnt).Rds = 3.6
        hsMosfet(cnt).Rds10v = 3
        hsMosfet(cnt).Rg = 0.6
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 1375
        hsMosfet(cnt).Coss = 392
        hsMosfet(cnt).Qgs = 3.9
        hsMosfet(cnt).Qg = 11
        hsMosfet(cnt).Qrr = 6.5

        cboLsMosfet.Items.Add("IR3557_60A")
        lsMosfet(cnt).PartNo = "IR3557_60A"
        lsMosfet(cnt).Rds = 1.35
        lsMosfet(cnt).Rds10v = 1.2
        ' Rg here is 0.43, which differs from the high side's 0.6. Code that reads Rg from only
        ' one side sees a different gate resistance than the other side would give.
        lsMosfet(cnt).Rg = 0.43
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 3140
        lsMosfet(cnt).Coss = 990
        lsMosfet(cnt).Qgs = 7.7
        lsMosfet(cnt).Qg = 25
        lsMosfet(cnt).Qrr = 21

        powIRstages.Add(hsMosfet(cnt).PartNo)

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IR3558_45A")
        hsMosfet(cnt).PartNo = "IR3558"
        hsMosfet(cnt).Rds = 4.04
        hsMosfet(cnt).Rds10v = 3.46
        hsMosfet(cnt).Rg = 0.5
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 1360
        hsMosfet(cnt).Coss = 400
        hsMosfet(cnt).Qgs = 9.7
        hsMosfet(cnt).Qg = 9.7
        hsMosfet(cnt).Qrr = 10

        cboLsMosfet.Items.Add("IR3558_45A")
        lsMosfet(cnt).PartNo = "IR3558"
        lsMosfet(cnt).Rds = 1.82
        lsMosfet(cnt).Rds10v = 1.49
        lsMosfet(cnt).Rg = 0.5
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 3120
        lsMosfet(cnt).Coss = 970
        lsMosfet(cnt).Qgs = 22
        lsMosfet(cnt).Qg = 22
        lsMosfet(cnt).Qrr = 46

        powIRstages.Add(hsMosfet(cnt).PartNo)

        cnt = cnt + 1
        ' IR3575 repeats IR3550's values on both sides under a different name, which here is also
        ' its PartNo.
        cboHsMosfet.Items.Add("IR3575_60A")
        hsMosfet(cnt).PartNo = "IR3575_60A"
        hsMosfet(cnt).Rds = 3.02
        hsMosfet(cnt).Rds10v = 2.57
        hsMosfet(cnt).Rg = 0.5
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 1723
        hsMosfet(cnt).Coss = 486
        hsMosfet(cnt).Qgs = 12
        hsMosfet(cnt).Qg = 12
        hsMosfet(cnt).Qrr = 14

        cboLsMosfet.Items.Add("IR3575_60A")
        lsMosfet(cnt).PartNo = "IR3575_60A"
        lsMosfet(cnt).Rds = 1.17
        lsMosfet(cnt).Rds10v = 0.98
        lsMosfet(cnt).Rg = 0.5
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 4855
        lsMosfet(cnt).Coss = 1513
        lsMosfet(cnt).Qgs = 32
        lsMosfet(cnt).Qg = 32
        lsMosfet(cnt).Qrr = 37

        powIRstages.Add(hsMosfet(cnt).PartNo)

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IR3578_60A")
        hsMosfet(cnt).PartNo = "IR3578_60A"
        hsMosfet(cnt).Rds = 3.4
        hsMosfet(cnt).Rds10v = 2.9
        hsMosfet(cnt).Rg = 0.6
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 1377
        hsMosfet(cnt).Coss = 400
        hsMosfet(cnt).Qgs = 3.2
        hsMosfet(cnt).Qg = 11
        hsMosfet(cnt).Qrr = 9.2

        cboLsMosfet.Items.Add("IR3578_60A")
        lsMosfet(cnt).PartNo = "IR3578_60A"
        lsMosfet(cnt).Rds = 0.99
        lsMosfet(cnt).Rds10v = 0.86
        lsMosfet(cnt).Rg = 0.6
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 3932
        lsMosfet(cnt).Coss = 1248
        lsMosfet(cnt).Qgs = 8.1
        lsMosfet(cnt).Qg = 30
        lsMosfet(cnt).Qrr = 27

        powIRstages.Add(hsMosfet(cnt).PartNo)

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IR3579_60A")
        hsMosfet(cnt).PartNo = "IR3579_60A"
        hsMosfet(cnt).Rds = 2.83
        hsMosfet(cnt).Rds10v = 2.38
        hsMosfet(cnt).Rg = 0.6
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 1710
        hsMosfet(cnt).Coss = 490
        hsMosfet(cnt).Qgs = 4.4
        hsMosfet(cnt).Qg = 14
        hsMosfet(cnt).Qrr = 15

        cboLsMosfet.Items.Add("IR3579_60A")
        lsMosfet(cnt).PartNo = "IR3579_60A"
        lsMosfet(cnt).Rds = 0.87
        lsMosfet(cnt).Rds10v = 0.75
        ' The low-side Rg of 0.7 differs from the high side's 0.6 for this entry and for IR3579A.
        lsMosfet(cnt).Rg = 0.7
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 4770
        lsMosfet(cnt).Coss = 1490
        lsMosfet(cnt).Qgs = 11.8
        lsMosfet(cnt).Qg = 37
        lsMosfet(cnt).Qrr = 40

        powIRstages.Add(hsMosfet(cnt).PartNo)

        cnt = cnt + 1
        cboHsMosfet.Items.Add("IR3579A_60A")
        hsMosfet(cnt).PartNo = "IR3579A_60A"
        hsMosfet(cnt).Rds = 2.83
        hsMosfet(cnt).Rds10v = 2.38
        hsMosfet(cnt).Rg = 0.6
        hsMosfet(cnt).Vth = 1.6
        hsMosfet(cnt).Vsp = 3.7
        hsMosfet(cnt).Ciss = 1710
        hsMosfet(cnt).Coss = 490
        hsMosfet(cnt).Qgs = 4.4
        hsMosfet(cnt).Qg = 14
        hsMosfet(cnt).Qrr = 15

        cboLsMosfet.Items.Add("IR3579A_60A")
        lsMosfet(cnt).PartNo = "IR3579A_60A"
        lsMosfet(cnt).Rds = 0.87
        lsMosfet(cnt).Rds10v = 0.75
        lsMosfet(cnt).Rg = 0.7
        lsMosfet(cnt).Vth = 1.6
        lsMosfet(cnt).Vsp = 3.7
        lsMosfet(cnt).Ciss = 4770
        lsMosfet(cnt).Coss = 1490
        lsMosfet(cnt).Qgs = 11.8
        lsMosfet(cnt).Qg = 37
        lsMosfet(cnt).Qrr = 40

        ' This is the last device. cnt is now 19, the highest index written.
        powIRstages.Add(hsMosfet(cnt).PartNo)

        ' The count is one more than the last index, so 19 + 1 returns 20.
        Return cnt + 1
    End Function

    ''' <summary>
    ''' Runs only when the user commits a choice in the high-side combo. The SelectedIndex
    ''' assignments in these two handlers do not raise this event, so the two handlers never trigger
    ''' each other.
    ''' </summary>
    Private Sub cboHsMosfet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHsMosfet.SelectionChangeCommitted
        ' Indices below mosfetCount are treated as discrete MOSFETs, which may be paired with any
        ' other discrete part on the low side.
        If cboHsMosfet.SelectedIndex < mosfetCount Then
            lblHsMosfet.Text = "HS MOSFET"
            ' A discrete high-side choice cannot sit beside a power stage on the low side. If the
            ' low side currently shows a stage, it is moved to the same discrete part; for
            ' example, picking index 2 while the low side is at 9 sets the low side to 2. If the
            ' low side is already discrete, for example at 4, it is left unchanged.
            If cboLsMosfet.SelectedIndex >= mosfetCount Then
                cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
                lblLsMosfet.Text = "LS MOSFET"
            End If
        Else
            ' A power stage provides both switches, so both labels switch to PowIRstage.
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            ' The low side is forced to the same stage, which keeps its separate low-side row in
            ' use. For example, picking 9 on the high side moves the low side to 9 as well.
            cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the high-side handler with the two roles swapped, so the pairing rules hold
    ''' whichever combo the user changes.
    ''' </summary>
    Private Sub cboLsMosfet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLsMosfet.SelectionChangeCommitted
        If cboLsMosfet.SelectedIndex < mosfetCount Then
            lblLsMosfet.Text = "LS MOSFET"
            ' A discrete low-side choice pulls the high side off a power stage onto the same
            ' index. A high side that is already discrete keeps its own selection.
            If cboHsMosfet.SelectedIndex >= mosfetCount Then
                cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex
                lblHsMosfet.Text = "HS MOSFET"
            End If
        Else
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            ' Choosing a stage on the low side drags the high side to the same index, so the two
            ' sides never show two different stages or a stage paired with a discrete part.
            cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Redraws the Zout plot from scratch on every paint of the picture box. Nothing drawn here is
    ''' kept between paints.
    ''' </summary>
    Private Sub picZout_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picZoutPlot.Paint
        ' This calls the user control's own OnPaint with the picture box's paint arguments before
        ' drawing.
        MyBase.OnPaint(e)
        ' Antialiasing is set before any drawing so that the gridlines and both curves are
        ' smoothed. The calls below must stay in this order, because each later drawing is painted
        ' over the earlier ones and moving the gridlines last would draw them over the curves.
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        'Draw the gridlines on the Zout plots
        DrawZoutGridLines(e.Graphics)

        'Draw the Phase Gain curve for the Zout plot
        DrawZoutPhaseGainCurve(e.Graphics)

        'Draw the Droop 1/(s * L/C + 1) and L/C curve for the Zout plot
        DrawZoutLCCurve(e.Graphics)
    End Sub

End Class
