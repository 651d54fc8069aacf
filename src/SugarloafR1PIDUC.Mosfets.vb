' Builds the catalogue of switch parts that the control offers and keeps the high-side and
' low-side choices consistent. InitializeMosfet fills the parallel hsMosfet and lsMosfet tables
' and the two combo boxes in the same order, so a combo's SelectedIndex is also the table index.
' It also appends the names of the combined-stage entries to powIRstages, and it returns the entry
' count. The two selection handlers compare a committed index against mosfetCount: an index below
' it is a separate part on each side, and one at or above it makes both combos point to the same
' entry. The Zout plot is repainted with grid lines, then the phase/gain curve, then the LC curve.
Imports System.Drawing.Drawing2D
Imports System.Math

Partial Public Class SugarloafR1PIDUC
    Inherits System.Windows.Forms.UserControl
    Private Const MAXLOADLINEVALUE As Single = 2.1

    ''' <summary>
    ''' Writes indices 0 through 19 of hsMosfet and lsMosfet, so both tables must have at least 20
    ''' slots or the first out-of-range write throws. Returns i + 1, which is 20.
    ''' </summary>
    Private Function InitializeMosfet() As Integer
        Dim i As Integer

        ' Both combos are emptied first so that a repeated call does not leave old items in front
        ' of the new ones. Item position must match the table index, and the handlers rely on
        ' that.
        cboHsMosfet.Items.Clear()
        cboLsMosfet.Items.Clear()
        ' i is the shared row index for the combo items and both tables. Each block writes the
        ' high-side row and the low-side row at the same i before incrementing it.
        i = 0

        ' The combo text can differ from PartNo, as here with "IRF6810_25V" against "IRF6810".
        ' Code that needs the part name should read PartNo through the index, not parse the item
        ' text.
        cboHsMosfet.Items.Add("IRF6810_25V")          'MOSFET0
        hsMosfet(i).PartNo = "IRF6810"
        hsMosfet(i).Rds = 5.6
        hsMosfet(i).Rds10v = 4.0
        hsMosfet(i).Rg = 0.4
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 2.4
        hsMosfet(i).Ciss = 1038                                 'From IR spreadsheet
        hsMosfet(i).Coss = 325
        hsMosfet(i).Qgs = 2.58
        hsMosfet(i).Qg = 7.4
        hsMosfet(i).Qrr = 12

        ' For entries 0 to 6 the low-side record is a copy of the high-side record, so picking the
        ' same index on both combos gives two identical discrete parts.
        cboLsMosfet.Items.Add("IRF6810_25V")          'MOSFET0
        lsMosfet(i).PartNo = "IRF6810"
        lsMosfet(i).Rds = 5.6
        lsMosfet(i).Rds10v = 4.0
        lsMosfet(i).Rg = 0.4
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 2.4
        lsMosfet(i).Ciss = 1038                                 'From IR spreadsheet
        lsMosfet(i).Coss = 325
        lsMosfet(i).Qgs = 2.58
        lsMosfet(i).Qg = 7.4
        lsMosfet(i).Qrr = 12

        ' Each new entry takes the next free row. Adding, removing or reordering a block shifts
        ' every later index, and with it the index range that the handlers treat as combined
        ' stages.
        i = i + 1
        cboHsMosfet.Items.Add("IRF6811_25V") 'MOSFET1
        hsMosfet(i).PartNo = "IRF6811"
        hsMosfet(i).Rds = 4.1
        hsMosfet(i).Rds10v = 2.8
        hsMosfet(i).Rg = 0.4
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 2.6
        hsMosfet(i).Ciss = 1590                                 'From IR spreadsheet
        hsMosfet(i).Coss = 460
        hsMosfet(i).Qgs = 3.6
        hsMosfet(i).Qg = 11
        hsMosfet(i).Qrr = 23

        cboLsMosfet.Items.Add("IRF6811_25V") 'MOSFET1
        lsMosfet(i).PartNo = "IRF6811"
        lsMosfet(i).Rds = 4.1
        lsMosfet(i).Rds10v = 2.8
        lsMosfet(i).Rg = 0.4
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 2.6
        lsMosfet(i).Ciss = 1590                                 'From IR spreadsheet
        lsMosfet(i).Coss = 460
        lsMosfet(i).Qgs = 3.6
        lsMosfet(i).Qg = 11
        lsMosfet(i).Qrr = 23

        i = i + 1
        cboHsMosfet.Items.Add("IRFH8311_30V") 'MOSFET2
        hsMosfet(i).PartNo = "IRFH8311"
        hsMosfet(i).Rds = 3.2
        hsMosfet(i).Rds10v = 2.1
        hsMosfet(i).Rg = 0.6
        hsMosfet(i).Vth = 1.8
        hsMosfet(i).Vsp = 3.0
        hsMosfet(i).Ciss = 4960                                 'From IR spreadsheet
        hsMosfet(i).Coss = 1065
        hsMosfet(i).Qgs = 13.6
        hsMosfet(i).Qg = 30
        hsMosfet(i).Qrr = 47

        cboLsMosfet.Items.Add("IRFH8311_30V") 'MOSFET2
        lsMosfet(i).PartNo = "IRFH8311"
        lsMosfet(i).Rds = 3.2
        lsMosfet(i).Rds10v = 2.1
        lsMosfet(i).Rg = 0.6
        lsMosfet(i).Vth = 1.8
        lsMosfet(i).Vsp = 3.0
        lsMosfet(i).Ciss = 4960                                 'From IR spreadsheet
        lsMosfet(i).Coss = 1065
        lsMosfet(i).Qgs = 13.6
        lsMosfet(i).Qg = 30
        lsMosfet(i).Qrr = 47

        i = i + 1
        cboHsMosfet.Items.Add("IRFH8316_30V") 'MOSFET3
        hsMosfet(i).PartNo = "IRFH8316"
        hsMosfet(i).Rds = 3.4
        hsMosfet(i).Rds10v = 2.4
        hsMosfet(i).Rg = 1.1
        hsMosfet(i).Vth = 1.7
        hsMosfet(i).Vsp = 2.5
        hsMosfet(i).Ciss = 3610                                 'From IR spreadsheet
        hsMosfet(i).Coss = 740
        hsMosfet(i).Qgs = 9.7
        hsMosfet(i).Qg = 59
        hsMosfet(i).Qrr = 18

        cboLsMosfet.Items.Add("IRFH8316_30V") 'MOSFET3
        lsMosfet(i).PartNo = "IRFH8316"
        lsMosfet(i).Rds = 3.4
        lsMosfet(i).Rds10v = 2.4
        lsMosfet(i).Rg = 1.1
        lsMosfet(i).Vth = 1.7
        lsMosfet(i).Vsp = 2.5
        lsMosfet(i).Ciss = 3610                                 'From IR spreadsheet
        lsMosfet(i).Coss = 740
        lsMosfet(i).Qgs = 9.7
        lsMosfet(i).Qg = 59
        lsMosfet(i).Qrr = 18

        i = i + 1
        cboHsMosfet.Items.Add("IRFH8318_30V") 'MOSFET4
        hsMosfet(i).PartNo = "IRFH8318"
        hsMosfet(i).Rds = 4.6
        hsMosfet(i).Rds10v = 3.1
        hsMosfet(i).Rg = 1.7
        hsMosfet(i).Vth = 1.8
        hsMosfet(i).Vsp = 3.0
        hsMosfet(i).Ciss = 3180                                 'From IR spreadsheet
        hsMosfet(i).Coss = 700
        hsMosfet(i).Qgs = 8.1
        hsMosfet(i).Qg = 19
        hsMosfet(i).Qrr = 35

        cboLsMosfet.Items.Add("IRFH8318_30V") 'MOSFET4
        lsMosfet(i).PartNo = "IRFH8318"
        lsMosfet(i).Rds = 4.6
        lsMosfet(i).Rds10v = 3.1
        lsMosfet(i).Rg = 1.7
        lsMosfet(i).Vth = 1.8
        lsMosfet(i).Vsp = 3.0
        lsMosfet(i).Ciss = 3180                                 'From IR spreadsheet
        lsMosfet(i).Coss = 700
        lsMosfet(i).Qgs = 8.1
        lsMosfet(i).Qg = 19
        lsMosfet(i).Qrr = 35

        i = i + 1
        cboHsMosfet.Items.Add("IRFH8321_30V") 'MOSFET5
        hsMosfet(i).PartNo = "IRFH8321"
        hsMosfet(i).Rds = 6.8
        hsMosfet(i).Rds10v = 4.9
        hsMosfet(i).Rg = 0.9
        hsMosfet(i).Vth = 1.7
        hsMosfet(i).Vsp = 2.5
        hsMosfet(i).Ciss = 2600                                 'From IR spreadsheet
        hsMosfet(i).Coss = 530
        hsMosfet(i).Qgs = 6.9
        hsMosfet(i).Qg = 19.4
        hsMosfet(i).Qrr = 20

        cboLsMosfet.Items.Add("IRFH8321_30V") 'MOSFET5
        lsMosfet(i).PartNo = "IRFH8321"
        lsMosfet(i).Rds = 6.8
        lsMosfet(i).Rds10v = 4.9
        lsMosfet(i).Rg = 0.9
        lsMosfet(i).Vth = 1.7
        lsMosfet(i).Vsp = 2.5
        lsMosfet(i).Ciss = 2600                                 'From IR spreadsheet
        lsMosfet(i).Coss = 530
        lsMosfet(i).Qgs = 6.9
        lsMosfet(i).Qg = 19.4
        lsMosfet(i).Qrr = 20

        i = i + 1
        cboHsMosfet.Items.Add("IRFH8330_30V") 'MOSFET6
        hsMosfet(i).PartNo = "IRFH8330"
        hsMosfet(i).Rds = 9.9
        hsMosfet(i).Rds10v = 6.6
        hsMosfet(i).Rg = 1.8
        hsMosfet(i).Vth = 1.8
        hsMosfet(i).Vsp = 3.1
        hsMosfet(i).Ciss = 1450                                 'From IR spreadsheet
        hsMosfet(i).Coss = 250
        hsMosfet(i).Qgs = 4.3
        hsMosfet(i).Qg = 9.3
        hsMosfet(i).Qrr = 23

        cboLsMosfet.Items.Add("IRFH8330_30V") 'MOSFET6
        lsMosfet(i).PartNo = "IRFH8330"
        lsMosfet(i).Rds = 9.9
        lsMosfet(i).Rds10v = 6.6
        lsMosfet(i).Rg = 1.8
        lsMosfet(i).Vth = 1.8
        lsMosfet(i).Vsp = 3.1
        lsMosfet(i).Ciss = 1450                                 'From IR spreadsheet
        lsMosfet(i).Coss = 250
        lsMosfet(i).Qgs = 4.3
        lsMosfet(i).Qg = 9.3
        lsMosfet(i).Qrr = 23

        i = i + 1
        ' From this entry on, the two sides hold different values at the same index; here the
        ' low-side Rds is 1.72 against 4.04 on the high side. An index at or past mosfetCount is
        ' meant to be read as a high-side/low-side pair, which is why the handlers force both
        ' combos to the same index there.
        cboHsMosfet.Items.Add("IR3548") 'MOSFET7
        hsMosfet(i).PartNo = "IR3548"
        hsMosfet(i).Rds = 4.04
        hsMosfet(i).Rds10v = 3.46
        hsMosfet(i).Rg = 0.5
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 1360
        hsMosfet(i).Coss = 400
        hsMosfet(i).Qgs = 2.9
        hsMosfet(i).Qg = 9.7
        hsMosfet(i).Qrr = 10

        cboLsMosfet.Items.Add("IR3548") 'MOSFET7
        lsMosfet(i).PartNo = "IR3548"
        lsMosfet(i).Rds = 1.72
        lsMosfet(i).Rds10v = 1.41
        lsMosfet(i).Rg = 0.5
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 3120
        lsMosfet(i).Coss = 970
        lsMosfet(i).Qgs = 7
        lsMosfet(i).Qg = 22
        lsMosfet(i).Qrr = 46
        ' Each entry from index 7 to 19 appends its high-side PartNo here, which is 13 names in
        ' all. Unlike the combo boxes, powIRstages is not cleared at the start of this function.
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        ' The numbers in this block match the IR3575_60A entry at index 16 on both sides. Only the
        ' text and PartNo differ.
        cboHsMosfet.Items.Add("IR3550_60A") 'MOSFET8
        hsMosfet(i).PartNo = "IR3550"
        hsMosfet(i).Rds = 3.02
        hsMosfet(i).Rds10v = 2.57
        hsMosfet(i).Rg = 0.5
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 1723
        hsMosfet(i).Coss = 486
        hsMosfet(i).Qgs = 12
        hsMosfet(i).Qg = 12
        hsMosfet(i).Qrr = 14

        cboLsMosfet.Items.Add("IR3550_60A") 'MOSFET8
        lsMosfet(i).PartNo = "IR3550"
        lsMosfet(i).Rds = 1.17
        lsMosfet(i).Rds10v = 0.98
        lsMosfet(i).Rg = 0.5
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 4855
        lsMosfet(i).Coss = 1513
        lsMosfet(i).Qgs = 32
        lsMosfet(i).Qg = 32
        lsMosfet(i).Qrr = 37
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        cboHsMosfet.Items.Add("IR3551_50A") 'MOSFET9
        hsMosfet(i).PartNo = "IR3551"
        hsMosfet(i).Rds = 4.04
        hsMosfet(i).Rds10v = 3.46
        hsMosfet(i).Rg = 0.5
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 1360
        hsMosfet(i).Coss = 400
        ' In this entry Qgs and Qg hold the same value, 9.7 on the high side and 28 on the low
        ' side. The same holds for several other stage entries, so code that uses their difference
        ' gets zero for them.
        hsMosfet(i).Qgs = 9.7
        hsMosfet(i).Qg = 9.7
        hsMosfet(i).Qrr = 10

        cboLsMosfet.Items.Add("IR3551_50A") 'MOSFET9
        lsMosfet(i).PartNo = "IR3551"
        lsMosfet(i).Rds = 1.33
        lsMosfet(i).Rds10v = 1.12
        lsMosfet(i).Rg = 0.5
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 3957
        lsMosfet(i).Coss = 1250
        lsMosfet(i).Qgs = 28
        lsMosfet(i).Qg = 28
        lsMosfet(i).Qrr = 36
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1  'MOSFET10
        cboHsMosfet.Items.Add("IR3553_40A") 'MOSFET10
        hsMosfet(i).PartNo = "IR3553"
        hsMosfet(i).Rds = 7.33
        hsMosfet(i).Rds10v = 7
        hsMosfet(i).Rg = 0.5
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 633
        hsMosfet(i).Coss = 185
        hsMosfet(i).Qgs = 4.3
        hsMosfet(i).Qg = 4.3
        hsMosfet(i).Qrr = 5.6

        cboLsMosfet.Items.Add("IR3553_40A") 'MOSFET10
        lsMosfet(i).PartNo = "IR3553"
        lsMosfet(i).Rds = 1.82
        lsMosfet(i).Rds10v = 1.49
        lsMosfet(i).Rg = 0.5
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 3120
        lsMosfet(i).Coss = 970
        lsMosfet(i).Qgs = 22
        lsMosfet(i).Qg = 22
        lsMosfet(i).Qrr = 46
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        cboHsMosfet.Items.Add("IR3555_60A") 'MOSFET11
        ' From this entry on, PartNo keeps the current suffix, as in "IR3555_60A". Earlier stages
        ' such as "IR3550" drop it, so string matching against PartNo or powIRstages must use each
        ' exact form.
        hsMosfet(i).PartNo = "IR3555_60A"
        hsMosfet(i).Rds = 2.83
        hsMosfet(i).Rds10v = 2.38
        hsMosfet(i).Rg = 0.6
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 1690
        hsMosfet(i).Coss = 485
        hsMosfet(i).Qgs = 3.5
        hsMosfet(i).Qg = 12
        hsMosfet(i).Qrr = 14

        cboLsMosfet.Items.Add("IR3555_60A") 'MOSFET11
        lsMosfet(i).PartNo = "IR3555_60A"
        lsMosfet(i).Rds = 0.87
        lsMosfet(i).Rds10v = 0.75
        lsMosfet(i).Rg = 0.6
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 5140
        lsMosfet(i).Coss = 1570
        lsMosfet(i).Qgs = 11.5
        lsMosfet(i).Qg = 38
        lsMosfet(i).Qrr = 43
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        cboHsMosfet.Items.Add("IR3555A_60A") 'MOSFET12
        hsMosfet(i).PartNo = "IR3555A_60A"
        hsMosfet(i).Rds = 2.83
        hsMosfet(i).Rds10v = 2.38
        hsMosfet(i).Rg = 0.6
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 1690
        hsMosfet(i).Coss = 485
        hsMosfet(i).Qgs = 3.5
        hsMosfet(i).Qg = 12
        hsMosfet(i).Qrr = 14

        cboLsMosfet.Items.Add("IR3555A_60A") 'MOSFET12
        lsMosfet(i).PartNo = "IR3555A_60A"
        lsMosfet(i).Rds = 0.87
        lsMosfet(i).Rds10v = 0.75
        lsMosfet(i).Rg = 0.6
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 5140
        lsMosfet(i).Coss = 1570
        lsMosfet(i).Qgs = 11.5
        lsMosfet(i).Qg = 38
        lsMosfet(i).Qrr = 43
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        cboHsMosfet.Items.Add("IR3556_60A") 'MOSFET13
        hsMosfet(i).PartNo = "IR3556_60A"
        hsMosfet(i).Rds = 3.6
        hsMosfet(i).Rds10v = 3
        hsMosfet(i).Rg = 0.6
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 1375
        hsMosfet(i).Coss = 392
        hsMosfet(i).Qgs = 3.9
        hsMosfet(i).Qg = 11
        hsMosfet(i).Qrr = 6.5

        cboLsMosfet.Items.Add("IR3556_60A") 'MOSFET13
        lsMosfet(i).PartNo = "IR3556_60A"
        lsMosfet(i).Rds = 1.01
        lsMosfet(i).Rds10v = 0.9
        lsMosfet(i).Rg = 0.6
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 4031
        lsMosfet(i).Coss = 1248
        lsMosfet(i).Qgs = 9.3
        lsMosfet(i).Qg = 29
        lsMosfet(i).Qrr = 27
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        cboHsMosfet.Items.Add("IR3557_60A") 'MOSFET14
        hsMosfet(i).PartNo = "IR3557_60A"
        hsMosfet(i).Rds = 3.6
        hsMosfet(i).Rds10v = 3
        hsMosfet(i).Rg = 0.6
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 1375
        hsMosfet(i).Coss = 392
        hsMosfet(i).Qgs = 3.9
        hsMosfet(i).Qg = 11
        hsMosfet(i).Qrr = 6.5

        cboLsMosfet.Items.Add("IR3557_60A") 'MOSFET14
        lsMosfet(i).PartNo = "IR3557_60A"
        lsMosfet(i).Rds = 1.35
        lsMosfet(i).Rds10v = 1.2
        ' This low-side Rg, 0.43, differs from the high-side 0.6. It is one of the few stage
        ' entries where the gate resistances are not equal.
        lsMosfet(i).Rg = 0.43
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 3140
        lsMosfet(i).Coss = 990
        lsMosfet(i).Qgs = 7.7
        lsMosfet(i).Qg = 25
        lsMosfet(i).Qrr = 21
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        cboHsMosfet.Items.Add("IR3558_45A") 'MOSFET15
        hsMosfet(i).PartNo = "IR3558"
        hsMosfet(i).Rds = 4.04
        hsMosfet(i).Rds10v = 3.46
        hsMosfet(i).Rg = 0.5
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 1360
        hsMosfet(i).Coss = 400
        hsMosfet(i).Qgs = 9.7
        hsMosfet(i).Qg = 9.7
        hsMosfet(i).Qrr = 10

        cboLsMosfet.Items.Add("IR3558_45A") 'MOSFET15
        lsMosfet(i).PartNo = "IR3558"
        lsMosfet(i).Rds = 1.82
        lsMosfet(i).Rds10v = 1.49
        lsMosfet(i).Rg = 0.5
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 3120
        lsMosfet(i).Coss = 970
        lsMosfet(i).Qgs = 22
        lsMosfet(i).Qg = 22
        lsMosfet(i).Qrr = 46
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        cboHsMosfet.Items.Add("IR3575_60A") 'MOSFET16
        hsMosfet(i).PartNo = "IR3575_60A"
        hsMosfet(i).Rds = 3.02
        hsMosfet(i).Rds10v = 2.57
        hsMosfet(i).Rg = 0.5
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 1723
        hsMosfet(i).Coss = 486
        hsMosfet(i).Qgs = 12
        hsMosfet(i).Qg = 12
        hsMosfet(i).Qrr = 14

        cboLsMosfet.Items.Add("IR3575_60A") 'MOSFET16
        lsMosfet(i).PartNo = "IR3575_60A"
        lsMosfet(i).Rds = 1.17
        lsMosfet(i).Rds10v = 0.98
        lsMosfet(i).Rg = 0.5
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 4855
        lsMosfet(i).Coss = 1513
        lsMosfet(i).Qgs = 32
        lsMosfet(i).Qg = 32
        lsMosfet(i).Qrr = 37
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        cboHsMosfet.Items.Add("IR3578_60A") 'MOSFET17
        hsMosfet(i).PartNo = "IR3578_60A"
        hsMosfet(i).Rds = 3.4
        hsMosfet(i).Rds10v = 2.9
        hsMosfet(i).Rg = 0.6
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 1377
        hsMosfet(i).Coss = 400
        hsMosfet(i).Qgs = 3.2
        hsMosfet(i).Qg = 11
        hsMosfet(i).Qrr = 9.2

        cboLsMosfet.Items.Add("IR3578_60A") 'MOSFET17
        lsMosfet(i).PartNo = "IR3578_60A"
        lsMosfet(i).Rds = 0.99
        lsMosfet(i).Rds10v = 0.86
        lsMosfet(i).Rg = 0.6
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 3932
        lsMosfet(i).Coss = 1248
        lsMosfet(i).Qgs = 8.1
        lsMosfet(i).Qg = 30
        lsMosfet(i).Qrr = 27
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        cboHsMosfet.Items.Add("IR3579_60A") 'MOSFET18
        hsMosfet(i).PartNo = "IR3579_60A"
        hsMosfet(i).Rds = 2.83
        hsMosfet(i).Rds10v = 2.38
        hsMosfet(i).Rg = 0.6
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 1710
        hsMosfet(i).Coss = 490
        hsMosfet(i).Qgs = 4.4
        hsMosfet(i).Qg = 14
        hsMosfet(i).Qrr = 15

        cboLsMosfet.Items.Add("IR3579_60A") 'MOSFET18
        lsMosfet(i).PartNo = "IR3579_60A"
        lsMosfet(i).Rds = 0.87
        lsMosfet(i).Rds10v = 0.75
        lsMosfet(i).Rg = 0.7
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 4770
        lsMosfet(i).Coss = 1490
        lsMosfet(i).Qgs = 11.8
        lsMosfet(i).Qg = 37
        lsMosfet(i).Qrr = 40
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        cboHsMosfet.Items.Add("IR3579A_60A") 'MOSFET19
        hsMosfet(i).PartNo = "IR3579A_60A"
        hsMosfet(i).Rds = 2.83
        hsMosfet(i).Rds10v = 2.38
        hsMosfet(i).Rg = 0.6
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 3.7
        hsMosfet(i).Ciss = 1710
        hsMosfet(i).Coss = 490
        hsMosfet(i).Qgs = 4.4
        hsMosfet(i).Qg = 14
        hsMosfet(i).Qrr = 15

        cboLsMosfet.Items.Add("IR3579A_60A") 'MOSFET19
        lsMosfet(i).PartNo = "IR3579A_60A"
        lsMosfet(i).Rds = 0.87
        lsMosfet(i).Rds10v = 0.75
        lsMosfet(i).Rg = 0.7
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 4770
        lsMosfet(i).Coss = 1490
        lsMosfet(i).Qgs = 11.8
        lsMosfet(i).Qg = 37
        lsMosfet(i).Qrr = 40
        powIRstages.Add(hsMosfet(i).PartNo)

        ' i is the last written index, 19, so adding 1 turns it into the number of entries.
        Return i + 1
    End Function

    ''' <summary>
    ''' The handler is wired to SelectionChangeCommitted, which WinForms raises only for a user's
    ''' choice, not when SelectedIndex is assigned in code. The assignments below therefore do not
    ''' call the other combo's handler back and cannot loop.
    ''' </summary>
    Private Sub cboHsMosfet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHsMosfet.SelectionChangeCommitted

        ' An index below mosfetCount is taken as a discrete part, and any other index as a
        ' combined stage shared by both sides.
        If (cboHsMosfet.SelectedIndex < mosfetCount) Then
            lblHsMosfet.Text = "HS MOSFET"
            ' If the low side was showing a combined stage, it cannot stay paired with a discrete
            ' high side. It is moved to the same discrete index, and its label is restored, so
            ' both sides become the same part. If the low side was already discrete, its index and
            ' label are left as they are.
            If cboLsMosfet.SelectedIndex >= mosfetCount Then
                cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
                lblLsMosfet.Text = "LS MOSFET"
            End If
        Else
            ' Both labels change because a combined stage covers both switch positions.
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            ' Both combos are forced to the same index; for example, picking index 9 on the high
            ' side while the low side is on 2 moves the low side to 9. Both sides then read their
            ' own row 9, which holds different high-side and low-side numbers.
            cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
        End If

    End Sub

    ''' <summary>
    ''' This mirrors the high-side handler with the roles swapped, so the same pairing rules hold
    ''' whichever combo the user changes.
    ''' </summary>
    Private Sub cboLsMosfet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLsMosfet.SelectionChangeCommitted

        If (cboLsMosfet.SelectedIndex < mosfetCount) Then
            lblLsMosfet.Text = "LS MOSFET"
            ' A high side left on a combined stage is pulled down to the low side's discrete
            ' index, so both combos show the same part.
            If cboHsMosfet.SelectedIndex >= mosfetCount Then
                cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex
                lblHsMosfet.Text = "HS MOSFET"
            End If
        Else
            ' Both labels change and the high side follows to the same index, so the pair always
            ' refers to one stage row.
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex
        End If

    End Sub

    ''' <summary>
    ''' Runs each time picZoutPlot repaints and draws on the picture box's Graphics. Nothing drawn
    ''' here is kept, so each repaint starts again from the grid.
    ''' </summary>
    Private Sub picZout_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picZoutPlot.Paint
        ' This calls the user control's own OnPaint with the picture box's event arguments. It is
        ' not the picture box's base painting.
        Call MyBase.OnPaint(e)

        ' Antialiasing is set on the shared Graphics before any drawing call, so the grid and both
        ' curves are all drawn smoothed.
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        ' The grid is drawn first so that the two curves painted after it appear on top of the
        ' lines.
        DrawZoutGridLines(e.Graphics)
        DrawZoutPhaseGainCurve(e.Graphics)
        ' The LC curve is drawn last, so where it crosses the phase/gain curve it covers it.
        DrawZoutLCCurve(e.Graphics)
    End Sub

End Class
