' Fills the high-side and low-side part tables together with their two drop-down lists, keeps the
' two selections consistent when the user commits a choice, and paints the output-impedance plot.
' InitializeMosfet must run before either list is used. Item k of each combo box maps to element k
' of hsMosfet and lsMosfet, so a selected index can be used directly as the array index. Indices
' below mosfetCount are treated as separate parts that can be mixed freely. Indices at or above it
' are treated as combined stages, so both lists are forced onto the same entry.
Partial Public Class SaddlebackPIDUC
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Writes every field of each entry in hsMosfet and lsMosfet and adds the matching combo text,
    ''' keeping index i the same across all four collections. Returns the number of entries written,
    ''' which is 20 as shown (i ends at 19). Both arrays must already hold at least that many
    ''' elements, or the indexed writes throw IndexOutOfRangeException.
    ''' </summary>
    Private Function InitializeMosfet() As Integer

        ' Clearing first lets the lists be rebuilt from index 0, so their item positions line up
        ' again with array positions written from i = 0. powIRstages is not cleared here, so
        ' calling this again appends every stage part number a second time.
        cboHsMosfet.Items.Clear()
        cboLsMosfet.Items.Clear()
        ' i is the shared slot index. It is bumped once before each new entry, never between the
        ' high-side and low-side halves of the same entry.
        Dim i As Integer = 0


        ' The combo text need not equal PartNo. Here the list shows a suffix that PartNo leaves
        ' out, so lookups must use the array field, not the displayed string.
        cboHsMosfet.Items.Add("IRF6810_25V")
        hsMosfet(i).PartNo = "IRF6810"
        hsMosfet(i).Rds = 5.6
        hsMosfet(i).Rds10v = 4
        hsMosfet(i).Rg = 0.4
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 2.4
        hsMosfet(i).Ciss = 1038
        hsMosfet(i).Coss = 325
        hsMosfet(i).Qgs = 2.58
        hsMosfet(i).Qg = 7.4
        hsMosfet(i).Qrr = 12


        ' For indices 0 to 6 the low-side row repeats the high-side row value for value, so either
        ' list can pick the same discrete part for both positions.
        cboLsMosfet.Items.Add("IRF6810_25V")
        lsMosfet(i).PartNo = "IRF6810"
        lsMosfet(i).Rds = 5.6
        lsMosfet(i).Rds10v = 4.0
        lsMosfet(i).Rg = 0.4
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 2.4
        lsMosfet(i).Ciss = 1038
        lsMosfet(i).Coss = 325
        lsMosfet(i).Qgs = 2.58
        lsMosfet(i).Qg = 7.4
        lsMosfet(i).Qrr = 12

        ' From here each block follows the same pattern: advance i, add the high-side item and
        ' row, then add the low-side item and row at the same index.
        i = i + 1
        cboHsMosfet.Items.Add("IRF6811_25V")
        hsMosfet(i).PartNo = "IRF6811"
        hsMosfet(i).Rds = 4.1
        hsMosfet(i).Rds10v = 2.8
        hsMosfet(i).Rg = 0.4
        hsMosfet(i).Vth = 1.6
        hsMosfet(i).Vsp = 2.6
        hsMosfet(i).Ciss = 1590
        hsMosfet(i).Coss = 460
        hsMosfet(i).Qgs = 3.6
        hsMosfet(i).Qg = 11
        hsMosfet(i).Qrr = 23

        cboLsMosfet.Items.Add("IRF6811_25V")
        lsMosfet(i).PartNo = "IRF6811"
        lsMosfet(i).Rds = 4.1
        lsMosfet(i).Rds10v = 2.8
        lsMosfet(i).Rg = 0.4
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 2.6
        lsMosfet(i).Ciss = 1590
        lsMosfet(i).Coss = 460
        lsMosfet(i).Qgs = 3.6
        lsMosfet(i).Qg = 11
        lsMosfet(i).Qrr = 23

        i = i + 1
        cboHsMosfet.Items.Add("IRFH8311_30V")
        hsMosfet(i).PartNo = "IRFH8311"
        hsMosfet(i).Rds = 3.2
        ' This entry stores the constant MAXLOADLINEVALUE in Rds10v on both sides instead of a
        ' figure, so any code reading Rds10v gets that constant for index 2.
        hsMosfet(i).Rds10v = MAXLOADLINEVALUE
        hsMosfet(i).Rg = 0.6
        hsMosfet(i).Vth = 1.8
        hsMosfet(i).Vsp = 3.0
        hsMosfet(i).Ciss = 4960
        hsMosfet(i).Coss = 1065
        hsMosfet(i).Qgs = 13.6
        hsMosfet(i).Qg = 30
        hsMosfet(i).Qrr = 47

        cboLsMosfet.Items.Add("IRFH8311_30V")
        lsMosfet(i).PartNo = "IRFH8311"
        lsMosfet(i).Rds = 3.2
        lsMosfet(i).Rds10v = MAXLOADLINEVALUE
        lsMosfet(i).Rg = 0.6
        lsMosfet(i).Vth = 1.8
        lsMosfet(i).Vsp = 3.0
        lsMosfet(i).Ciss = 4960
        lsMosfet(i).Coss = 1065
        lsMosfet(i).Qgs = 13.6
        lsMosfet(i).Qg = 30
        lsMosfet(i).Qrr = 47


        i = i + 1
        cboHsMosfet.Items.Add("IRFH8316_30V")
        hsMosfet(i).PartNo = "IRFH8316"
        hsMosfet(i).Rds = 3.4
        hsMosfet(i).Rds10v = 2.4
        hsMosfet(i).Rg = 1.1
        hsMosfet(i).Vth = 1.7
        hsMosfet(i).Vsp = 2.5
        hsMosfet(i).Ciss = 3610
        hsMosfet(i).Coss = 740
        hsMosfet(i).Qgs = 9.7
        hsMosfet(i).Qg = 59
        hsMosfet(i).Qrr = 18

        cboLsMosfet.Items.Add("IRFH8316_30V")
        lsMosfet(i).PartNo = "IRFH8316"
        lsMosfet(i).Rds = 3.4
        lsMosfet(i).Rds10v = 2.4
        lsMosfet(i).Rg = 1.1
        lsMosfet(i).Vth = 1.7
        lsMosfet(i).Vsp = 2.5
        lsMosfet(i).Ciss = 3610
        lsMosfet(i).Coss = 740
        lsMosfet(i).Qgs = 9.7
        lsMosfet(i).Qg = 59
        lsMosfet(i).Qrr = 18

        i = i + 1
        cboHsMosfet.Items.Add("IRFH8318_30V")
        hsMosfet(i).PartNo = "IRFH8318"
        hsMosfet(i).Rds = 4.6
        hsMosfet(i).Rds10v = 3.1
        hsMosfet(i).Rg = 1.7
        hsMosfet(i).Vth = 1.8
        hsMosfet(i).Vsp = 3
        hsMosfet(i).Ciss = 3180
        hsMosfet(i).Coss = 700
        hsMosfet(i).Qgs = 8.1
        hsMosfet(i).Qg = 19
        hsMosfet(i).Qrr = 35

        cboLsMosfet.Items.Add("IRFH8318_30V")
        lsMosfet(i).PartNo = "IRFH8318"
        lsMosfet(i).Rds = 4.6
        lsMosfet(i).Rds10v = 3.1
        lsMosfet(i).Rg = 1.7
        lsMosfet(i).Vth = 1.8
        lsMosfet(i).Vsp = 3
        lsMosfet(i).Ciss = 3180
        lsMosfet(i).Coss = 700
        lsMosfet(i).Qgs = 8.1
        lsMosfet(i).Qg = 19
        lsMosfet(i).Qrr = 35

        i = i + 1
        cboHsMosfet.Items.Add("IRFH8321_30V")
        hsMosfet(i).PartNo = "IRFH8321"
        hsMosfet(i).Rds = 6.8
        hsMosfet(i).Rds10v = 4.9
        hsMosfet(i).Rg = 0.9
        hsMosfet(i).Vth = 1.7
        hsMosfet(i).Vsp = 2.5
        hsMosfet(i).Ciss = 2600
        hsMosfet(i).Coss = 530
        hsMosfet(i).Qgs = 6.9
        hsMosfet(i).Qg = 19.4
        hsMosfet(i).Qrr = 20

        cboLsMosfet.Items.Add("IRFH8321_30V")
        lsMosfet(i).PartNo = "IRFH8321"
        lsMosfet(i).Rds = 6.8
        lsMosfet(i).Rds10v = 4.9
        lsMosfet(i).Rg = 0.9
        lsMosfet(i).Vth = 1.7
        lsMosfet(i).Vsp = 2.5
        lsMosfet(i).Ciss = 2600
        lsMosfet(i).Coss = 530
        lsMosfet(i).Qgs = 6.9
        lsMosfet(i).Qg = 19.4
        lsMosfet(i).Qrr = 20

        i = i + 1
        cboHsMosfet.Items.Add("IRFH8330_30V")
        hsMosfet(i).PartNo = "IRFH8330"
        hsMosfet(i).Rds = 9.9
        hsMosfet(i).Rds10v = 6.6
        hsMosfet(i).Rg = 1.8
        hsMosfet(i).Vth = 1.8
        hsMosfet(i).Vsp = 3.1
        hsMosfet(i).Ciss = 1450
        hsMosfet(i).Coss = 250
        hsMosfet(i).Qgs = 4.3
        hsMosfet(i).Qg = 9.3
        hsMosfet(i).Qrr = 23

        cboLsMosfet.Items.Add("IRFH8330_30V")
        lsMosfet(i).PartNo = "IRFH8330"
        lsMosfet(i).Rds = 9.9
        lsMosfet(i).Rds10v = 6.6
        lsMosfet(i).Rg = 1.8
        lsMosfet(i).Vth = 1.8
        lsMosfet(i).Vsp = 3.1
        lsMosfet(i).Ciss = 1450
        lsMosfet(i).Coss = 250
        lsMosfet(i).Qgs = 4.3
        lsMosfet(i).Qg = 9.3
        lsMosfet(i).Qrr = 23

        i = i + 1
        ' Index 7 is the first entry whose high-side and low-side rows hold different values, and
        ' the first whose PartNo is recorded in powIRstages. Every later entry follows the same
        ' pattern.
        cboHsMosfet.Items.Add("IR3548")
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

        cboLsMosfet.Items.Add("IR3548")
        lsMosfet(i).PartNo = "IR3548"
        ' The low-side row of a stage differs from its high-side row, so a stage entry cannot be
        ' mixed with another entry's other half. The selection handlers enforce this.
        lsMosfet(i).Rds = 1.72
        lsMosfet(i).Rds10v = 1.41
        lsMosfet(i).Rg = 0.5
        lsMosfet(i).Vth = 1.6
        lsMosfet(i).Vsp = 3.7
        lsMosfet(i).Ciss = 3120
        lsMosfet(i).Coss = 970
        lsMosfet(i).Qgs = 7.0
        lsMosfet(i).Qg = 22
        lsMosfet(i).Qrr = 46

        ' Only the high-side PartNo is recorded, which equals the low-side PartNo in every stage
        ' entry shown. Entries are added in index order, so if the list starts empty, position k
        ' in powIRstages matches array index k + 7.
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        cboHsMosfet.Items.Add("IR3550_60A")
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

        cboLsMosfet.Items.Add("IR3550_60A")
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
        cboHsMosfet.Items.Add("IR3551_50A")
        hsMosfet(i).PartNo = "IR3551"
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

        cboLsMosfet.Items.Add("IR3551_50A")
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

        i = i + 1
        cboHsMosfet.Items.Add("IR3553_40A")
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

        cboLsMosfet.Items.Add("IR3553_40A")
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
        cboHsMosfet.Items.Add("IR3555_60A")
        ' From this entry on, PartNo keeps the same suffix as the combo text. Indices 8, 9, 10 and
        ' 15 drop it, so string matches against PartNo must use the exact stored form.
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

        cboLsMosfet.Items.Add("IR3555_60A")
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
        ' Every value in this entry equals the one before it; only the names differ, so choosing
        ' either gives the same figures. The same holds for the last two entries.
        cboHsMosfet.Items.Add("IR3555A_60A")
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

        cboLsMosfet.Items.Add("IR3555A_60A")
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
        cboHsMosfet.Items.Add("IR3556_60A")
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

        cboLsMosfet.Items.Add("IR3556_60A")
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
        cboHsMosfet.Items.Add("IR3557_60A")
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

        cboLsMosfet.Items.Add("IR3557_60A")
        lsMosfet(i).PartNo = "IR3557_60A"
        lsMosfet(i).Rds = 1.35
        lsMosfet(i).Rds10v = 1.2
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
        cboHsMosfet.Items.Add("IR3558_45A")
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

        cboLsMosfet.Items.Add("IR3558_45A")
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
        cboHsMosfet.Items.Add("IR3575_60A")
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

        cboLsMosfet.Items.Add("IR3575_60A")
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
        cboHsMosfet.Items.Add("IR3578_60A")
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

        cboLsMosfet.Items.Add("IR3578_60A")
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
        cboHsMosfet.Items.Add("IR3579_60A")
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

        cboLsMosfet.Items.Add("IR3579_60A")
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
        cboHsMosfet.Items.Add("IR3579A_60A")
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

        cboLsMosfet.Items.Add("IR3579A_60A")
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

        ' i holds the last index written, so i + 1 is the entry count. For example, the final
        ' block sets i to 19, so this returns 20.
        Return i + 1

    End Function

    ''' <summary>
    ''' Runs on SelectionChangeCommitted, which fires on user commits but not on code that sets
    ''' SelectedIndex. The assignments below therefore do not trigger the low-side handler in turn.
    ''' </summary>
    Private Sub cboHsMosfet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHsMosfet.SelectionChangeCommitted

        ' Below mosfetCount the high-side choice is a discrete part and may differ from the
        ' low-side one.
        If cboHsMosfet.SelectedIndex < mosfetCount Then
            lblHsMosfet.Text = "HS MOSFET"
            ' If the low-side list still points at a stage, it is pulled onto the same discrete
            ' index, so the two lists never hold one stage entry and one discrete entry together.
            If cboLsMosfet.SelectedIndex >= mosfetCount Then
                cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
                lblLsMosfet.Text = "LS MOSFET"
            End If
        Else
            ' A stage entry supplies both halves, so both labels switch to the stage text.
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            ' This forces the low-side list onto the same stage. For example, committing index 9
            ' on the high side, with mosfetCount at or below 9, also moves the low side to index
            ' 9.
            cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
        End If

    End Sub


    ''' <summary>
    ''' Mirrors the high-side handler with the roles swapped. It also fires only on user commits, so
    ''' setting cboHsMosfet.SelectedIndex here does not re-enter the other handler.
    ''' </summary>
    Private Sub cboLsMosfet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLsMosfet.SelectionChangeCommitted

        If cboLsMosfet.SelectedIndex < mosfetCount Then
            lblLsMosfet.Text = "LS MOSFET"
            ' Leaving a stage on the low side drags the high side onto the same discrete index,
            ' keeping the no-mixing rule from either direction.
            If cboHsMosfet.SelectedIndex >= mosfetCount Then
                cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex
                lblHsMosfet.Text = "HS MOSFET"
            End If
        Else
            ' Both labels switch together because a stage selection always covers both positions
            ' after the next line runs.
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            ' This keeps both lists on the same stage index, so the high-side and low-side arrays
            ' are read from the same entry.
            cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex
        End If


    End Sub

    ''' <summary>
    ''' Repaints the plot from scratch on every Paint event. Each helper draws straight onto the
    ''' supplied Graphics, so nothing drawn persists between paints.
    ''' </summary>
    Private Sub picZout_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picZoutPlot.Paint

        MyBase.OnPaint(e)
        ' Antialiasing is set before any helper runs, so the grid and both curves are all drawn
        ' smoothed.
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' The grid is drawn first so that the phase/gain curve and the LC curve, drawn afterwards
        ' in that order, paint over it rather than being hidden by it.
        DrawZoutGridLines(e.Graphics)
        DrawZoutPhaseGainCurve(e.Graphics)
        DrawZoutLCCurve(e.Graphics)

    End Sub

End Class
