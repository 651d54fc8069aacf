' Builds the catalogue of switching parts that can be picked for the high-side (HS) and low-side
' (LS) positions, keeps the two pickers consistent, and paints the Zout plot. InitializeMosfet
' fills both combo boxes and the hsMosfet and lsMosfet arrays in lockstep, so a combo box index is
' also the array index of that part's parameters. It also appends the integrated-stage part
' numbers to powIRstages. The selection handlers depend on that shared indexing and on
' mosfetCount: entries below it may be paired freely as HS and LS MOSFETs, while an entry at or
' above it is one PowIRstage whose two halves must sit at the same index in both boxes. The paint
' handler layers a grid and two curves onto picZoutPlot.
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class EvsanorPIDUC
    Inherits System.Windows.Forms.UserControl

#Region "Members"

    ''' <summary>
    ''' Used only as the Rds10v of both IRFH8311 entries, so changing it changes that part's numbers
    ''' on both sides at once.
    ''' </summary>
    Private Const MAXLOADLINEVALUE As Single = 2.1
#End Region


    '''<summary>
    '''Initializes the list of Mosfet to be selected from
    '''</summary>
    '''<remarks></remarks>
    Private Function InitializeMosfet() As Integer
        'Initialize the list
        cboHsMosfet.Items.Clear()
        cboLsMosfet.Items.Clear()

        ' One counter serves both boxes and both arrays. Each part bumps it exactly once, before
        ' its HS block, so a part's HS item, LS item, hsMosfet slot and lsMosfet slot always share
        ' an index; an HS/LS block added without its partner shifts every later entry.
        Dim index As Integer = 0

        'Create the database of mosfet FETs and PowIRstages
        cboHsMosfet.Items.Add("IRF6810_25V")  'HS
        ' PartNo drops the voltage suffix that the display text carries, so code matching on
        ' PartNo must not compare against the combo box text.
        hsMosfet(index).PartNo = "IRF6810"
        hsMosfet(index).Rds = 5.6
        hsMosfet(index).Rds10v = 4
        hsMosfet(index).Rg = 0.4
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 2.4
        hsMosfet(index).Ciss = 1038
        hsMosfet(index).Coss = 325
        hsMosfet(index).Qgs = 2.58
        hsMosfet(index).Qg = 7.4
        hsMosfet(index).Qrr = 12


        ' For the discrete parts in slots 0 to 6, the LS block repeats the HS values field for
        ' field. An edit to one side has to be copied to the other by hand.
        cboLsMosfet.Items.Add("IRF6810_25V")  'LS
        lsMosfet(index).PartNo = "IRF6810"
        lsMosfet(index).Rds = 5.6
        lsMosfet(index).Rds10v = 4
        lsMosfet(index).Rg = 0.4
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 2.4
        lsMosfet(index).Ciss = 1038
        lsMosfet(index).Coss = 325
        lsMosfet(index).Qgs = 2.58
        lsMosfet(index).Qg = 7.4
        lsMosfet(index).Qrr = 12


        ' Skipping this increment would overwrite the previous slot while the combo boxes still
        ' gained an item, leaving every later selection pointing one slot past its data.
        index += 1
        cboHsMosfet.Items.Add("IRF6811_25V")
        hsMosfet(index).PartNo = "IRF6811"
        hsMosfet(index).Rds = 4.1
        hsMosfet(index).Rds10v = 2.8
        hsMosfet(index).Rg = 0.4
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 2.6
        hsMosfet(index).Ciss = 1590
        hsMosfet(index).Coss = 460
        hsMosfet(index).Qgs = 3.6
        hsMosfet(index).Qg = 11
        hsMosfet(index).Qrr = 23

        cboLsMosfet.Items.Add("IRF6811_25V")
        lsMosfet(index).PartNo = "IRF6811"
        lsMosfet(index).Rds = 4.1
        lsMosfet(index).Rds10v = 2.8
        lsMosfet(index).Rg = 0.4
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 2.6
        lsMosfet(index).Ciss = 1590
        lsMosfet(index).Coss = 460
        lsMosfet(index).Qgs = 3.6
        lsMosfet(index).Qg = 11
        lsMosfet(index).Qrr = 23

        index += 1
        cboHsMosfet.Items.Add("IRFH8311_30V")  'HS
        hsMosfet(index).PartNo = "IRFH8311"
        hsMosfet(index).Rds = 3.2
        ' For every other part Rds10v is a literal, and in every entry of this table it is lower
        ' than Rds; here 2.1 against 3.2.
        hsMosfet(index).Rds10v = MAXLOADLINEVALUE
        hsMosfet(index).Rg = 0.6
        hsMosfet(index).Vth = 1.8
        hsMosfet(index).Vsp = 3.0
        hsMosfet(index).Ciss = 4960
        hsMosfet(index).Coss = 1065
        hsMosfet(index).Qgs = 13.6
        hsMosfet(index).Qg = 30.0
        hsMosfet(index).Qrr = 47

        cboLsMosfet.Items.Add("IRFH8311_30V")  'LS
        lsMosfet(index).PartNo = "IRFH8311"
        lsMosfet(index).Rds = 3.2
        lsMosfet(index).Rds10v = MAXLOADLINEVALUE
        lsMosfet(index).Rg = 0.6
        lsMosfet(index).Vth = 1.8
        lsMosfet(index).Vsp = 3.0
        lsMosfet(index).Ciss = 4960
        lsMosfet(index).Coss = 1065
        lsMosfet(index).Qgs = 13.6
        lsMosfet(index).Qg = 30.0
        lsMosfet(index).Qrr = 47

        index += 1
        cboHsMosfet.Items.Add("IRFH8316_30V")  'HS
        hsMosfet(index).PartNo = "IRFH8316"
        hsMosfet(index).Rds = 3.4
        hsMosfet(index).Rds10v = 2.4
        hsMosfet(index).Rg = 1.1
        hsMosfet(index).Vth = 1.7
        hsMosfet(index).Vsp = 2.5
        hsMosfet(index).Ciss = 3610
        hsMosfet(index).Coss = 740
        hsMosfet(index).Qgs = 9.7
        hsMosfet(index).Qg = 59.0
        hsMosfet(index).Qrr = 18

        cboLsMosfet.Items.Add("IRFH8316_30V")  'LS
        lsMosfet(index).PartNo = "IRFH8316"
        lsMosfet(index).Rds = 3.4
        lsMosfet(index).Rds10v = 2.4
        lsMosfet(index).Rg = 1.1
        lsMosfet(index).Vth = 1.7
        lsMosfet(index).Vsp = 2.5
        lsMosfet(index).Ciss = 3610
        lsMosfet(index).Coss = 740
        lsMosfet(index).Qgs = 9.7
        lsMosfet(index).Qg = 59.0
        lsMosfet(index).Qrr = 18

        index += 1
        cboHsMosfet.Items.Add("IRFH8318_30V")  'HS
        hsMosfet(index).PartNo = "IRFH8318"
        hsMosfet(index).Rds = 4.6
        hsMosfet(index).Rds10v = 3.1
        hsMosfet(index).Rg = 1.7
        hsMosfet(index).Vth = 1.8
        hsMosfet(index).Vsp = 3.0
        hsMosfet(index).Ciss = 3180
        hsMosfet(index).Coss = 700
        hsMosfet(index).Qgs = 8.1
        hsMosfet(index).Qg = 19
        hsMosfet(index).Qrr = 35

        cboLsMosfet.Items.Add("IRFH8318_30V")  'LS
        lsMosfet(index).PartNo = "IRFH8318"
        lsMosfet(index).Rds = 4.6
        lsMosfet(index).Rds10v = 3.1
        lsMosfet(index).Rg = 1.7
        lsMosfet(index).Vth = 1.8
        lsMosfet(index).Vsp = 3.0
        lsMosfet(index).Ciss = 3180
        lsMosfet(index).Coss = 700
        lsMosfet(index).Qgs = 8.1
        lsMosfet(index).Qg = 19
        lsMosfet(index).Qrr = 35

        index += 1
        cboHsMosfet.Items.Add("IRFH8321_30V")  'HS
        hsMosfet(index).PartNo = "IRFH8321"
        hsMosfet(index).Rds = 6.8
        hsMosfet(index).Rds10v = 4.9
        hsMosfet(index).Rg = 0.9
        hsMosfet(index).Vth = 1.7
        hsMosfet(index).Vsp = 2.5
        hsMosfet(index).Ciss = 2600
        hsMosfet(index).Coss = 530
        hsMosfet(index).Qgs = 6.9
        hsMosfet(index).Qg = 19.4
        hsMosfet(index).Qrr = 20

        cboLsMosfet.Items.Add("IRFH8321_30V")  'LS
        lsMosfet(index).PartNo = "IRFH8321"
        lsMosfet(index).Rds = 6.8
        lsMosfet(index).Rds10v = 4.9
        lsMosfet(index).Rg = 0.9
        lsMosfet(index).Vth = 1.7
        lsMosfet(index).Vsp = 2.5
        lsMosfet(index).Ciss = 2600
        lsMosfet(index).Coss = 530
        lsMosfet(index).Qgs = 6.9
        lsMosfet(index).Qg = 19.4
        lsMosfet(index).Qrr = 20

        index += 1
        cboHsMosfet.Items.Add("IRFH8330_30V")  'HS
        hsMosfet(index).PartNo = "IRFH8330"
        hsMosfet(index).Rds = 9.9
        hsMosfet(index).Rds10v = 6.6
        hsMosfet(index).Rg = 1.8
        hsMosfet(index).Vth = 1.8
        hsMosfet(index).Vsp = 3.1
        hsMosfet(index).Ciss = 1450
        hsMosfet(index).Coss = 250
        hsMosfet(index).Qgs = 4.3
        hsMosfet(index).Qg = 9.3
        hsMosfet(index).Qrr = 23

        cboLsMosfet.Items.Add("IRFH8330_30V")  'LS
        lsMosfet(index).PartNo = "IRFH8330"
        lsMosfet(index).Rds = 9.9
        lsMosfet(index).Rds10v = 6.6
        lsMosfet(index).Rg = 1.8
        lsMosfet(index).Vth = 1.8
        lsMosfet(index).Vsp = 3.1
        lsMosfet(index).Ciss = 1450
        lsMosfet(index).Coss = 250
        lsMosfet(index).Qgs = 4.3
        lsMosfet(index).Qg = 9.3
        lsMosfet(index).Qrr = 23

        index += 1
        ' First integrated stage, at index 7. From here on the HS and LS values differ, because
        ' each side holds its own half's figures, and every entry's PartNo is appended to
        ' powIRstages right after its LS block, 13 entries in all.
        cboHsMosfet.Items.Add("IR3548")  'HS
        hsMosfet(index).PartNo = "IR3548"
        hsMosfet(index).Rds = 4.04
        hsMosfet(index).Rds10v = 3.46
        hsMosfet(index).Rg = 0.5
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 1360
        hsMosfet(index).Coss = 400
        hsMosfet(index).Qgs = 2.9
        hsMosfet(index).Qg = 9.7
        hsMosfet(index).Qrr = 10

        cboLsMosfet.Items.Add("IR3548")  'LS
        lsMosfet(index).PartNo = "IR3548"
        lsMosfet(index).Rds = 1.72
        lsMosfet(index).Rds10v = 1.41
        lsMosfet(index).Rg = 0.5
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 3120
        lsMosfet(index).Coss = 970
        lsMosfet(index).Qgs = 7
        lsMosfet(index).Qg = 22
        lsMosfet(index).Qrr = 46

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        index += 1
        cboHsMosfet.Items.Add("IR3550_60A")  'HS
        ' PartNo is "IR3550" while the combo text is "IR3550_60A". powIRstages therefore receives
        ' the suffix-less form for IR3548 to IR3553 and for IR3558, but the suffixed form for the
        ' other stages, so lookups in it must use exactly these PartNo strings.
        hsMosfet(index).PartNo = "IR3550"
        hsMosfet(index).Rds = 3.02
        hsMosfet(index).Rds10v = 2.57
        hsMosfet(index).Rg = 0.5
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 1723
        hsMosfet(index).Coss = 486
        hsMosfet(index).Qgs = 12
        hsMosfet(index).Qg = 12
        hsMosfet(index).Qrr = 14

        cboLsMosfet.Items.Add("IR3550_60A")   'LS
        lsMosfet(index).PartNo = "IR3550"
        lsMosfet(index).Rds = 1.17
        lsMosfet(index).Rds10v = 0.98
        lsMosfet(index).Rg = 0.5
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 4855
        lsMosfet(index).Coss = 1513
        lsMosfet(index).Qgs = 32
        lsMosfet(index).Qg = 32
        lsMosfet(index).Qrr = 37

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        index += 1
        cboHsMosfet.Items.Add("IR3551_50A")  'HS
        hsMosfet(index).PartNo = "IR3551"
        hsMosfet(index).Rds = 4.04
        hsMosfet(index).Rds10v = 3.46
        hsMosfet(index).Rg = 0.5
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 1360
        hsMosfet(index).Coss = 400
        hsMosfet(index).Qgs = 9.7
        hsMosfet(index).Qg = 9.7
        hsMosfet(index).Qrr = 10

        cboLsMosfet.Items.Add("IR3551_50A")   'LS
        lsMosfet(index).PartNo = "IR3551"
        lsMosfet(index).Rds = 1.33
        lsMosfet(index).Rds10v = 1.12
        lsMosfet(index).Rg = 0.5
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 3957
        lsMosfet(index).Coss = 1250
        lsMosfet(index).Qgs = 28
        lsMosfet(index).Qg = 28
        lsMosfet(index).Qrr = 36

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        index += 1
        cboHsMosfet.Items.Add("IR3553_40A")  'HS
        hsMosfet(index).PartNo = "IR3553"
        hsMosfet(index).Rds = 7.33
        hsMosfet(index).Rds10v = 7.0
        hsMosfet(index).Rg = 0.5
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 633
        hsMosfet(index).Coss = 185
        hsMosfet(index).Qgs = 4.3
        hsMosfet(index).Qg = 4.3
        hsMosfet(index).Qrr = 5.6

        cboLsMosfet.Items.Add("IR3553_40A")   'LS
        lsMosfet(index).PartNo = "IR3553"
        lsMosfet(index).Rds = 1.82
        lsMosfet(index).Rds10v = 1.49
        lsMosfet(index).Rg = 0.5
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 3120
        lsMosfet(index).Coss = 970
        lsMosfet(index).Qgs = 22
        lsMosfet(index).Qg = 22
        lsMosfet(index).Qrr = 46

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        index += 1
        cboHsMosfet.Items.Add("IR3555_60A")  'HS
        ' From this entry on, PartNo matches the combo text exactly, suffix included, except for
        ' IR3558, which returns to the suffix-less form.
        hsMosfet(index).PartNo = "IR3555_60A"
        hsMosfet(index).Rds = 2.83
        hsMosfet(index).Rds10v = 2.38
        hsMosfet(index).Rg = 0.6
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 1690
        hsMosfet(index).Coss = 485
        hsMosfet(index).Qgs = 3.5
        hsMosfet(index).Qg = 12
        hsMosfet(index).Qrr = 14

        cboLsMosfet.Items.Add("IR3555_60A")   'LS
        lsMosfet(index).PartNo = "IR3555_60A"
        lsMosfet(index).Rds = 0.87
        lsMosfet(index).Rds10v = 0.75
        lsMosfet(index).Rg = 0.6
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 5140
        lsMosfet(index).Coss = 1570
        lsMosfet(index).Qgs = 11.5
        lsMosfet(index).Qg = 38
        lsMosfet(index).Qrr = 43

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        index += 1
        cboHsMosfet.Items.Add("IR3555A_60A")  'HS
        ' Every number here repeats the IR3555_60A entry. The two remain separate slots, so an
        ' edit to one is not seen by the other.
        hsMosfet(index).PartNo = "IR3555A_60A"
        hsMosfet(index).Rds = 2.83
        hsMosfet(index).Rds10v = 2.38
        hsMosfet(index).Rg = 0.6
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 1690
        hsMosfet(index).Coss = 485
        hsMosfet(index).Qgs = 3.5
        hsMosfet(index).Qg = 12
        hsMosfet(index).Qrr = 14

        cboLsMosfet.Items.Add("IR3555A_60A")   'LS
        lsMosfet(index).PartNo = "IR3555A_60A"
        lsMosfet(index).Rds = 0.87
        lsMosfet(index).Rds10v = 0.75
        lsMosfet(index).Rg = 0.6
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 5140
        lsMosfet(index).Coss = 1570
        lsMosfet(index).Qgs = 11.5
        lsMosfet(index).Qg = 38
        lsMosfet(index).Qrr = 43

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        index += 1
        cboHsMosfet.Items.Add("IR3556_60A")  'HS
        hsMosfet(index).PartNo = "IR3556_60A"
        hsMosfet(index).Rds = 3.6
        hsMosfet(index).Rds10v = 3
        hsMosfet(index).Rg = 0.6
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 1375
        hsMosfet(index).Coss = 392
        hsMosfet(index).Qgs = 3.9
        hsMosfet(index).Qg = 11
        hsMosfet(index).Qrr = 6.5

        cboLsMosfet.Items.Add("IR3556_60A")   'LS
        lsMosfet(index).PartNo = "IR3556_60A"
        lsMosfet(index).Rds = 1.01
        lsMosfet(index).Rds10v = 0.9
        lsMosfet(index).Rg = 0.6
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 4031
        lsMosfet(index).Coss = 1248
        lsMosfet(index).Qgs = 9.3
        lsMosfet(index).Qg = 29
        lsMosfet(index).Qrr = 27

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        index += 1
        cboHsMosfet.Items.Add("IR3557_60A")  'HS
        hsMosfet(index).PartNo = "IR3557_60A"
        hsMosfet(index).Rds = 3.6
        hsMosfet(index).Rds10v = 3
        hsMosfet(index).Rg = 0.6
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 1375
        hsMosfet(index).Coss = 392
        hsMosfet(index).Qgs = 3.9
        hsMosfet(index).Qg = 11
        hsMosfet(index).Qrr = 6.5

        cboLsMosfet.Items.Add("IR3557_60A")   'LS
        lsMosfet(index).PartNo = "IR3557_60A"
        lsMosfet(index).Rds = 1.35
        lsMosfet(index).Rds10v = 1.2
        lsMosfet(index).Rg = 0.43
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 3140
        lsMosfet(index).Coss = 990
        lsMosfet(index).Qgs = 7.7
        lsMosfet(index).Qg = 25
        lsMosfet(index).Qrr = 21

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        index += 1
        cboHsMosfet.Items.Add("IR3558_45A")  'HS
        ' The HS numbers repeat IR3551's HS block and the LS numbers repeat IR3553's LS block.
        ' These are separate copies that must be edited individually.
        hsMosfet(index).PartNo = "IR3558"
        hsMosfet(index).Rds = 4.04
        hsMosfet(index).Rds10v = 3.46
        hsMosfet(index).Rg = 0.5
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 1360
        hsMosfet(index).Coss = 400
        hsMosfet(index).Qgs = 9.7
        hsMosfet(index).Qg = 9.7
        hsMosfet(index).Qrr = 10

        cboLsMosfet.Items.Add("IR3558_45A")   'LS
        lsMosfet(index).PartNo = "IR3558"
        lsMosfet(index).Rds = 1.82
        lsMosfet(index).Rds10v = 1.49
        lsMosfet(index).Rg = 0.5
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 3120
        lsMosfet(index).Coss = 970
        lsMosfet(index).Qgs = 22
        lsMosfet(index).Qg = 22
        lsMosfet(index).Qrr = 46

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        index += 1
        cboHsMosfet.Items.Add("IR3575_60A")  'HS
        ' All values on both sides repeat the IR3550 entry at index 8.
        hsMosfet(index).PartNo = "IR3575_60A"
        hsMosfet(index).Rds = 3.02
        hsMosfet(index).Rds10v = 2.57
        hsMosfet(index).Rg = 0.5
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 1723
        hsMosfet(index).Coss = 486
        hsMosfet(index).Qgs = 12
        hsMosfet(index).Qg = 12
        hsMosfet(index).Qrr = 14

        cboLsMosfet.Items.Add("IR3575_60A")   'LS
        lsMosfet(index).PartNo = "IR3575_60A"
        lsMosfet(index).Rds = 1.17
        lsMosfet(index).Rds10v = 0.98
        lsMosfet(index).Rg = 0.5
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 4855
        lsMosfet(index).Coss = 1513
        lsMosfet(index).Qgs = 32
        lsMosfet(index).Qg = 32
        lsMosfet(index).Qrr = 37

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        index += 1
        cboHsMosfet.Items.Add("IR3578_60A")  'HS
        hsMosfet(index).PartNo = "IR3578_60A"
        hsMosfet(index).Rds = 3.4
        hsMosfet(index).Rds10v = 2.9
        hsMosfet(index).Rg = 0.6
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 1377
        hsMosfet(index).Coss = 400
        hsMosfet(index).Qgs = 3.2
        hsMosfet(index).Qg = 11
        hsMosfet(index).Qrr = 9.2

        cboLsMosfet.Items.Add("IR3578_60A")   'LS
        lsMosfet(index).PartNo = "IR3578_60A"
        lsMosfet(index).Rds = 0.99
        lsMosfet(index).Rds10v = 0.86
        lsMosfet(index).Rg = 0.6
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 3932
        lsMosfet(index).Coss = 1248
        lsMosfet(index).Qgs = 8.1
        lsMosfet(index).Qg = 30
        lsMosfet(index).Qrr = 27

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        index += 1
        cboHsMosfet.Items.Add("IR3579_60A")  'HS
        hsMosfet(index).PartNo = "IR3579_60A"
        hsMosfet(index).Rds = 2.83
        hsMosfet(index).Rds10v = 2.38
        hsMosfet(index).Rg = 0.6
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 1710
        hsMosfet(index).Coss = 490
        hsMosfet(index).Qgs = 4.4
        hsMosfet(index).Qg = 14
        hsMosfet(index).Qrr = 15

        cboLsMosfet.Items.Add("IR3579_60A")   'LS
        lsMosfet(index).PartNo = "IR3579_60A"
        lsMosfet(index).Rds = 0.87
        lsMosfet(index).Rds10v = 0.75
        lsMosfet(index).Rg = 0.7
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 4770
        lsMosfet(index).Coss = 1490
        lsMosfet(index).Qgs = 11.8
        lsMosfet(index).Qg = 37
        lsMosfet(index).Qrr = 40

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        index += 1
        ' All values on both sides repeat the IR3579_60A entry at index 18.
        cboHsMosfet.Items.Add("IR3579A_60A")  'HS
        hsMosfet(index).PartNo = "IR3579A_60A"
        hsMosfet(index).Rds = 2.83
        hsMosfet(index).Rds10v = 2.38
        hsMosfet(index).Rg = 0.6
        hsMosfet(index).Vth = 1.6
        hsMosfet(index).Vsp = 3.7
        hsMosfet(index).Ciss = 1710
        hsMosfet(index).Coss = 490
        hsMosfet(index).Qgs = 4.4
        hsMosfet(index).Qg = 14
        hsMosfet(index).Qrr = 15

        cboLsMosfet.Items.Add("IR3579A_60A")   'LS
        lsMosfet(index).PartNo = "IR3579A_60A"
        lsMosfet(index).Rds = 0.87
        lsMosfet(index).Rds10v = 0.75
        lsMosfet(index).Rg = 0.7
        lsMosfet(index).Vth = 1.6
        lsMosfet(index).Vsp = 3.7
        lsMosfet(index).Ciss = 4770
        lsMosfet(index).Coss = 1490
        lsMosfet(index).Qgs = 11.8
        lsMosfet(index).Qg = 37
        lsMosfet(index).Qrr = 40

        'Keep a list of powIRstages
        powIRstages.Add(hsMosfet(index).PartNo)

        ' index was last used for slot 19, so adding 1 gives 20, the item count of each combo box
        ' and the number of populated slots in each array.
        Return index + 1
    End Function

    ''' <summary>
    ''' Bound to SelectionChangeCommitted, which WinForms raises only when the user commits a
    ''' choice. Setting cboLsMosfet.SelectedIndex below therefore does not run the LS handler, so
    ''' the two handlers cannot trigger each other in a loop.
    ''' </summary>
    Private Sub cboHsMosfet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHsMosfet.SelectionChangeCommitted

        ' Indexes below mosfetCount are handled as discrete MOSFETs; any other index is handled as
        ' a PowIRstage.
        If cboHsMosfet.SelectedIndex < mosfetCount Then
            lblHsMosfet.Text = "HS MOSFET"

            ' A discrete HS part cannot be paired with a PowIRstage LS. Example: LS shows a stage
            ' at index 9 and the user picks HS index 2; LS moves to 2 and its label is reset. If
            ' LS already shows a discrete part, it is left alone, so mixed discrete pairs are
            ' allowed.
            If cboLsMosfet.SelectedIndex >= mosfetCount Then
                cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
                lblLsMosfet.Text = "LS MOSFET"
            End If
        Else
            ' A PowIRstage supplies both halves, so both labels change and LS is forced onto the
            ' same index. Picking HS index 9 sets LS to 9 whatever LS showed before.
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the HS handler with the roles swapped. After either handler runs, the boxes hold
    ''' either two discrete parts or the same PowIRstage index in both.
    ''' </summary>
    Private Sub cboLsMosfet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLsMosfet.SelectionChangeCommitted

        If cboLsMosfet.SelectedIndex < mosfetCount Then
            lblLsMosfet.Text = "LS MOSFET"

            ' Example: HS shows a stage at index 12 and the user picks LS index 4; HS becomes 4
            ' and is relabelled "HS MOSFET".
            If cboHsMosfet.SelectedIndex >= mosfetCount Then
                cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex
                lblHsMosfet.Text = "HS MOSFET"
            End If
        Else
            ' Choosing a stage from the LS box drags HS to the same index, so the pair always
            ' refers to one stage.
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex
        End If

    End Sub

    ''' <summary>
    ''' Runs whenever picZoutPlot repaints and draws onto that picture box's Graphics surface from
    ''' the event arguments.
    ''' </summary>
    Private Sub picZout_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picZoutPlot.Paint
        ' The same event arguments are handed to this control's own OnPaint before any plot
        ' drawing takes place.
        Call MyBase.OnPaint(e)
        ' Set before the draw calls so the grid and both curves render antialiased; any drawing
        ' done before this line would stay jagged.
        e.Graphics.SmoothingMode =
              Drawing.Drawing2D.SmoothingMode.AntiAlias
        ' The grid is drawn first, so the curves drawn after it appear on top. The LC curve is
        ' drawn last and lies over the phase/gain curve wherever they cross.
        Call DrawZoutGridLines(e.Graphics)

        Call DrawZoutPhaseGainCurve(e.Graphics)
        Call DrawZoutLCCurve(e.Graphics)

    End Sub

End Class
