Imports System.Drawing.Drawing2D

Partial Public Class RangeleyPIDUC
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Rebuilds both lists and fills both arrays in lockstep, one high-side and one low-side record
    ''' per index. Returns the number of entries, 20 here. Nothing here sizes the arrays or creates
    ''' powIRstages, so both arrays must already hold at least 20 elements. Discrete parts are added
    ''' first and power stages after, and the handlers depend on that order through mosfetCount.
    ''' </summary>
    Private Function InitializeMosfet() As Integer
        ' idx is both the array slot and the list position of the entry being written. Each block
        ' adds exactly one item to each list before idx moves on, so item n of cboHsMosfet and
        ' cboLsMosfet always describes hsMosfet(n) and lsMosfet(n).
        Dim idx As Integer

        ' Clearing first makes list positions start at 0 again, matching the array indices that
        ' are overwritten below. powIRstages is not cleared here.
        cboHsMosfet.Items.Clear()
        ' Both lists are cleared together so that they stay the same length after a repeated call.
        ' Clearing only one would shift its positions against the arrays and against the other
        ' list.
        cboLsMosfet.Items.Clear()

        ' Every block below writes the same eleven fields on both records. A field added to the
        ' records has to be set in all forty record writes, or this method leaves it unset for
        ' that entry.
        idx = 0
        ' RestoreSettings restores a choice through SelectedIndex, using the stored per-loop
        ' number rather than this text. Reordering or inserting blocks therefore changes which
        ' part a saved setting points to.
        cboHsMosfet.Items.Add("IRF6810_25V")
        ' The list text carries a voltage suffix ("_25V") that PartNo drops, so list text and
        ' PartNo are not interchangeable strings.
        hsMosfet(idx).PartNo = "IRF6810"
        ' In every record of this method Rds10v is below Rds; here it is 4.0 against 5.6.
        hsMosfet(idx).Rds = 5.6
        hsMosfet(idx).Rds10v = 4.0
        hsMosfet(idx).Rg = 0.4
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 2.4
        hsMosfet(idx).Ciss = 1038.0
        hsMosfet(idx).Coss = 325.0
        ' Across all records written here Qgs never exceeds Qg.
        hsMosfet(idx).Qgs = 2.58
        hsMosfet(idx).Qg = 7.4
        hsMosfet(idx).Qrr = 12.0

        ' For a discrete part the low-side record repeats the high-side data, because the same
        ' part can sit in either position.
        cboLsMosfet.Items.Add("IRF6810_25V")
        ' The low-side record is assigned field by field and not copied from hsMosfet(idx), so
        ' changing a discrete part's data means editing both blocks.
        lsMosfet(idx).PartNo = "IRF6810"
        lsMosfet(idx).Rds = 5.6
        lsMosfet(idx).Rds10v = 4.0
        lsMosfet(idx).Rg = 0.4
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 2.4
        lsMosfet(idx).Ciss = 1038.0
        lsMosfet(idx).Coss = 325.0
        lsMosfet(idx).Qgs = 2.58
        lsMosfet(idx).Qg = 7.4
        lsMosfet(idx).Qrr = 12.0

        ' Advancing idx before the next block keeps lists and arrays aligned. Without it the next
        ' part would overwrite slot 0 while each list still grew to two items.
        idx += 1
        cboHsMosfet.Items.Add("IRF6811_25V")
        ' As with every discrete part, PartNo is the list text with its suffix removed, so
        ' IRF6811_25V becomes IRF6811.
        hsMosfet(idx).PartNo = "IRF6811"
        hsMosfet(idx).Rds = 4.1
        hsMosfet(idx).Rds10v = 2.8
        hsMosfet(idx).Rg = 0.4
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 2.6
        hsMosfet(idx).Ciss = 1590.0
        hsMosfet(idx).Coss = 460.0
        hsMosfet(idx).Qgs = 3.6
        hsMosfet(idx).Qg = 11.0
        hsMosfet(idx).Qrr = 23.0

        cboLsMosfet.Items.Add("IRF6811_25V")
        lsMosfet(idx).PartNo = "IRF6811"
        lsMosfet(idx).Rds = 4.1
        lsMosfet(idx).Rds10v = 2.8
        lsMosfet(idx).Rg = 0.4
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 2.6
        lsMosfet(idx).Ciss = 1590.0
        lsMosfet(idx).Coss = 460.0
        lsMosfet(idx).Qgs = 3.6
        lsMosfet(idx).Qg = 11.0
        lsMosfet(idx).Qrr = 23.0

        idx += 1
        cboHsMosfet.Items.Add("IRFH8311_30V")
        hsMosfet(idx).PartNo = "IRFH8311"
        hsMosfet(idx).Rds = 3.2
        hsMosfet(idx).Rds10v = 2.1
        hsMosfet(idx).Rg = 0.6
        hsMosfet(idx).Vth = 1.8
        hsMosfet(idx).Vsp = 3.0
        hsMosfet(idx).Ciss = 4960.0
        hsMosfet(idx).Coss = 1065.0
        hsMosfet(idx).Qgs = 13.6
        hsMosfet(idx).Qg = 30.0
        hsMosfet(idx).Qrr = 47.0

        cboLsMosfet.Items.Add("IRFH8311_30V")
        lsMosfet(idx).PartNo = "IRFH8311"
        lsMosfet(idx).Rds = 3.2
        lsMosfet(idx).Rds10v = 2.1
        lsMosfet(idx).Rg = 0.6
        lsMosfet(idx).Vth = 1.8
        lsMosfet(idx).Vsp = 3.0
        lsMosfet(idx).Ciss = 4960.0
        lsMosfet(idx).Coss = 1065.0
        lsMosfet(idx).Qgs = 13.6
        lsMosfet(idx).Qg = 30.0
        lsMosfet(idx).Qrr = 47.0

        idx += 1
        cboHsMosfet.Items.Add("IRFH8316_30V")
        hsMosfet(idx).PartNo = "IRFH8316"
        hsMosfet(idx).Rds = 3.4
        hsMosfet(idx).Rds10v = 2.4
        hsMosfet(idx).Rg = 1.1
        hsMosfet(idx).Vth = 1.7
        hsMosfet(idx).Vsp = 2.5
        hsMosfet(idx).Ciss = 3610.0
        hsMosfet(idx).Coss = 740.0
        hsMosfet(idx).Qgs = 9.7
        hsMosfet(idx).Qg = 59.0
        hsMosfet(idx).Qrr = 18.0

        cboLsMosfet.Items.Add("IRFH8316_30V")
        lsMosfet(idx).PartNo = "IRFH8316"
        lsMosfet(idx).Rds = 3.4
        lsMosfet(idx).Rds10v = 2.4
        lsMosfet(idx).Rg = 1.1
        lsMosfet(idx).Vth = 1.7
        lsMosfet(idx).Vsp = 2.5
        lsMosfet(idx).Ciss = 3610.0
        lsMosfet(idx).Coss = 740.0
        lsMosfet(idx).Qgs = 9.7
        lsMosfet(idx).Qg = 59.0
        lsMosfet(idx).Qrr = 18.0

        idx += 1
        cboHsMosfet.Items.Add("IRFH8318_30V")
        hsMosfet(idx).PartNo = "IRFH8318"
        hsMosfet(idx).Rds = 4.6
        hsMosfet(idx).Rds10v = 3.1
        hsMosfet(idx).Rg = 1.7
        hsMosfet(idx).Vth = 1.8
        hsMosfet(idx).Vsp = 3.0
        hsMosfet(idx).Ciss = 3180.0
        hsMosfet(idx).Coss = 700.0
        hsMosfet(idx).Qgs = 8.1
        hsMosfet(idx).Qg = 19.0
        hsMosfet(idx).Qrr = 35.0

        cboLsMosfet.Items.Add("IRFH8318_30V")
        lsMosfet(idx).PartNo = "IRFH8318"
        lsMosfet(idx).Rds = 4.6
        lsMosfet(idx).Rds10v = 3.1
        lsMosfet(idx).Rg = 1.7
        lsMosfet(idx).Vth = 1.8
        lsMosfet(idx).Vsp = 3.0
        lsMosfet(idx).Ciss = 3180.0
        lsMosfet(idx).Coss = 700.0
        lsMosfet(idx).Qgs = 8.1
        lsMosfet(idx).Qg = 19.0
        lsMosfet(idx).Qrr = 35.0

        idx += 1
        cboHsMosfet.Items.Add("IRFH8321_30V")
        hsMosfet(idx).PartNo = "IRFH8321"
        hsMosfet(idx).Rds = 6.8
        hsMosfet(idx).Rds10v = 4.9
        hsMosfet(idx).Rg = 0.9
        hsMosfet(idx).Vth = 1.7
        hsMosfet(idx).Vsp = 2.5
        hsMosfet(idx).Ciss = 2600.0
        hsMosfet(idx).Coss = 530.0
        hsMosfet(idx).Qgs = 6.9
        hsMosfet(idx).Qg = 19.4
        hsMosfet(idx).Qrr = 20.0

        cboLsMosfet.Items.Add("IRFH8321_30V")
        lsMosfet(idx).PartNo = "IRFH8321"
        lsMosfet(idx).Rds = 6.8
        lsMosfet(idx).Rds10v = 4.9
        lsMosfet(idx).Rg = 0.9
        lsMosfet(idx).Vth = 1.7
        lsMosfet(idx).Vsp = 2.5
        lsMosfet(idx).Ciss = 2600.0
        lsMosfet(idx).Coss = 530.0
        lsMosfet(idx).Qgs = 6.9
        lsMosfet(idx).Qg = 19.4
        lsMosfet(idx).Qrr = 20.0

        idx += 1
        cboHsMosfet.Items.Add("IRFH8330_30V")
        hsMosfet(idx).PartNo = "IRFH8330"
        hsMosfet(idx).Rds = 9.9
        hsMosfet(idx).Rds10v = 6.6
        hsMosfet(idx).Rg = 1.8
        hsMosfet(idx).Vth = 1.8
        hsMosfet(idx).Vsp = 3.1
        hsMosfet(idx).Ciss = 1450.0
        hsMosfet(idx).Coss = 250.0
        hsMosfet(idx).Qgs = 4.3
        hsMosfet(idx).Qg = 9.3
        hsMosfet(idx).Qrr = 23.0

        cboLsMosfet.Items.Add("IRFH8330_30V")
        lsMosfet(idx).PartNo = "IRFH8330"
        lsMosfet(idx).Rds = 9.9
        lsMosfet(idx).Rds10v = 6.6
        lsMosfet(idx).Rg = 1.8
        lsMosfet(idx).Vth = 1.8
        lsMosfet(idx).Vsp = 3.1
        lsMosfet(idx).Ciss = 1450.0
        lsMosfet(idx).Coss = 250.0
        lsMosfet(idx).Qgs = 4.3
        lsMosfet(idx).Qg = 9.3
        lsMosfet(idx).Qrr = 23.0

        ' idx is 7 here. The seven discrete parts fill slots 0 to 6, and the thirteen power stages
        ' take 7 to 19. The handlers treat an index below mosfetCount as discrete, so that split
        ' matches this table only while mosfetCount equals the number of discrete blocks above.
        idx += 1
        ' From here on every entry is a power stage: one package holding both switches. Its
        ' high-side and low-side records differ, and each stage is also added to powIRstages.
        cboHsMosfet.Items.Add("IR3548")
        hsMosfet(idx).PartNo = "IR3548"
        ' Every power stage in this table keeps Vth 1.6 and Vsp 3.7 on both of its records.
        hsMosfet(idx).Rds = 4.04
        hsMosfet(idx).Rds10v = 3.46
        hsMosfet(idx).Rg = 0.5
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 1360.0
        hsMosfet(idx).Coss = 400.0
        hsMosfet(idx).Qgs = 2.9
        hsMosfet(idx).Qg = 9.7
        hsMosfet(idx).Qrr = 10.0

        cboLsMosfet.Items.Add("IR3548")
        lsMosfet(idx).PartNo = "IR3548"
        ' In every stage of this table the low-side record has a lower Rds and larger Ciss, Coss,
        ' Qgs, Qg and Qrr than its high side; here Rds is 1.72 against 4.04.
        lsMosfet(idx).Rds = 1.72
        lsMosfet(idx).Rds10v = 1.41
        lsMosfet(idx).Rg = 0.5
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 3120.0
        lsMosfet(idx).Coss = 970.0
        lsMosfet(idx).Qgs = 7.0
        lsMosfet(idx).Qg = 22.0
        lsMosfet(idx).Qrr = 46.0

        ' Registration uses the high-side PartNo. Both records of a stage carry the same name, so
        ' either would give the same string.
        powIRstages.Add(hsMosfet(idx).PartNo)

        idx += 1
        cboHsMosfet.Items.Add("IR3550_60A")
        ' PartNo drops the "_60A" shown in the list, so "IR3550" is the string that reaches
        ' powIRstages.
        hsMosfet(idx).PartNo = "IR3550"
        hsMosfet(idx).Rds = 3.02
        hsMosfet(idx).Rds10v = 2.57
        hsMosfet(idx).Rg = 0.5
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 1723.0
        hsMosfet(idx).Coss = 486.0
        hsMosfet(idx).Qgs = 12.0
        ' For this stage Qgs equals Qg on both records (12 and 32). IR3551, IR3553, IR3558 and
        ' IR3575_60A follow the same pattern, unlike IR3548 above.
        hsMosfet(idx).Qg = 12.0
        hsMosfet(idx).Qrr = 14.0

        cboLsMosfet.Items.Add("IR3550_60A")
        lsMosfet(idx).PartNo = "IR3550"
        lsMosfet(idx).Rds = 1.17
        lsMosfet(idx).Rds10v = 0.98
        lsMosfet(idx).Rg = 0.5
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 4855.0
        lsMosfet(idx).Coss = 1513.0
        lsMosfet(idx).Qgs = 32.0
        lsMosfet(idx).Qg = 32.0
        lsMosfet(idx).Qrr = 37.0

        powIRstages.Add(hsMosfet(idx).PartNo)

        idx += 1
        cboHsMosfet.Items.Add("IR3551_50A")
        ' PartNo is again the bare name, "IR3551", without the list's "_50A".
        hsMosfet(idx).PartNo = "IR3551"
        ' These high-side numbers repeat IR3548's high side except Qgs, and IR3558 below repeats
        ' this high side exactly. Each copy is set on its own, so editing one leaves the others
        ' unchanged.
        hsMosfet(idx).Rds = 4.04
        hsMosfet(idx).Rds10v = 3.46
        hsMosfet(idx).Rg = 0.5
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 1360.0
        hsMosfet(idx).Coss = 400.0
        hsMosfet(idx).Qgs = 9.7
        hsMosfet(idx).Qg = 9.7
        hsMosfet(idx).Qrr = 10.0

        cboLsMosfet.Items.Add("IR3551_50A")
        lsMosfet(idx).PartNo = "IR3551"
        lsMosfet(idx).Rds = 1.33
        lsMosfet(idx).Rds10v = 1.12
        lsMosfet(idx).Rg = 0.5
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 3957.0
        lsMosfet(idx).Coss = 1250.0
        lsMosfet(idx).Qgs = 28.0
        lsMosfet(idx).Qg = 28.0
        lsMosfet(idx).Qrr = 36.0

        powIRstages.Add(hsMosfet(idx).PartNo)

        idx += 1
        cboHsMosfet.Items.Add("IR3553_40A")
        hsMosfet(idx).PartNo = "IR3553"
        hsMosfet(idx).Rds = 7.33
        hsMosfet(idx).Rds10v = 7.0
        hsMosfet(idx).Rg = 0.5
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 633.0
        hsMosfet(idx).Coss = 185.0
        hsMosfet(idx).Qgs = 4.3
        hsMosfet(idx).Qg = 4.3
        hsMosfet(idx).Qrr = 5.6

        cboLsMosfet.Items.Add("IR3553_40A")
        lsMosfet(idx).PartNo = "IR3553"
        ' This low-side record is repeated unchanged by IR3558 further down.
        lsMosfet(idx).Rds = 1.82
        lsMosfet(idx).Rds10v = 1.49
        lsMosfet(idx).Rg = 0.5
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 3120.0
        lsMosfet(idx).Coss = 970.0
        lsMosfet(idx).Qgs = 22.0
        lsMosfet(idx).Qg = 22.0
        lsMosfet(idx).Qrr = 46.0

        powIRstages.Add(hsMosfet(idx).PartNo)

        idx += 1
        ' List text and PartNo are both "IR3555_60A" here, so the string added to powIRstages
        ' matches what the list shows.
        cboHsMosfet.Items.Add("IR3555_60A")
        ' From this entry on, the PartNo keeps the current suffix, as in IR3555_60A, unlike IR3550
        ' above. Anything compared with powIRstages must use these exact strings.
        hsMosfet(idx).PartNo = "IR3555_60A"
        hsMosfet(idx).Rds = 2.83
        hsMosfet(idx).Rds10v = 2.38
        hsMosfet(idx).Rg = 0.6
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 1690.0
        hsMosfet(idx).Coss = 485.0
        hsMosfet(idx).Qgs = 3.5
        hsMosfet(idx).Qg = 12.0
        hsMosfet(idx).Qrr = 14.0

        cboLsMosfet.Items.Add("IR3555_60A")
        lsMosfet(idx).PartNo = "IR3555_60A"
        lsMosfet(idx).Rds = 0.87
        lsMosfet(idx).Rds10v = 0.75
        lsMosfet(idx).Rg = 0.6
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 5140.0
        lsMosfet(idx).Coss = 1570.0
        lsMosfet(idx).Qgs = 11.5
        lsMosfet(idx).Qg = 38.0
        lsMosfet(idx).Qrr = 43.0

        powIRstages.Add(hsMosfet(idx).PartNo)

        idx += 1
        cboHsMosfet.Items.Add("IR3555A_60A")
        ' IR3555A_60A sets the same twenty numbers as IR3555_60A and differs only in its names.
        ' Positions 11 and 12 therefore carry identical data.
        hsMosfet(idx).PartNo = "IR3555A_60A"
        hsMosfet(idx).Rds = 2.83
        hsMosfet(idx).Rds10v = 2.38
        hsMosfet(idx).Rg = 0.6
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 1690.0
        hsMosfet(idx).Coss = 485.0
        hsMosfet(idx).Qgs = 3.5
        hsMosfet(idx).Qg = 12.0
        hsMosfet(idx).Qrr = 14.0

        cboLsMosfet.Items.Add("IR3555A_60A")
        lsMosfet(idx).PartNo = "IR3555A_60A"
        lsMosfet(idx).Rds = 0.87
        lsMosfet(idx).Rds10v = 0.75
        lsMosfet(idx).Rg = 0.6
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 5140.0
        lsMosfet(idx).Coss = 1570.0
        lsMosfet(idx).Qgs = 11.5
        lsMosfet(idx).Qg = 38.0
        lsMosfet(idx).Qrr = 43.0

        powIRstages.Add(hsMosfet(idx).PartNo)

        idx += 1
        cboHsMosfet.Items.Add("IR3556_60A")
        hsMosfet(idx).PartNo = "IR3556_60A"
        hsMosfet(idx).Rds = 3.6
        hsMosfet(idx).Rds10v = 3.0
        hsMosfet(idx).Rg = 0.6
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 1375.0
        hsMosfet(idx).Coss = 392.0
        hsMosfet(idx).Qgs = 3.9
        hsMosfet(idx).Qg = 11.0
        hsMosfet(idx).Qrr = 6.5

        cboLsMosfet.Items.Add("IR3556_60A")
        lsMosfet(idx).PartNo = "IR3556_60A"
        lsMosfet(idx).Rds = 1.01
        lsMosfet(idx).Rds10v = 0.9
        lsMosfet(idx).Rg = 0.6
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 4031.0
        lsMosfet(idx).Coss = 1248.0
        lsMosfet(idx).Qgs = 9.3
        lsMosfet(idx).Qg = 29.0
        lsMosfet(idx).Qrr = 27.0

        powIRstages.Add(hsMosfet(idx).PartNo)

        idx += 1
        cboHsMosfet.Items.Add("IR3557_60A")
        hsMosfet(idx).PartNo = "IR3557_60A"
        hsMosfet(idx).Rds = 3.6
        hsMosfet(idx).Rds10v = 3.0
        hsMosfet(idx).Rg = 0.6
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 1375.0
        hsMosfet(idx).Coss = 392.0
        hsMosfet(idx).Qgs = 3.9
        hsMosfet(idx).Qg = 11.0
        hsMosfet(idx).Qrr = 6.5

        cboLsMosfet.Items.Add("IR3557_60A")
        lsMosfet(idx).PartNo = "IR3557_60A"
        lsMosfet(idx).Rds = 1.35
        lsMosfet(idx).Rds10v = 1.2
        ' The low-side Rg of 0.43 differs from the high side's 0.6. IR3579_60A is the only other
        ' stage whose two records differ in Rg (0.6 against 0.7).
        lsMosfet(idx).Rg = 0.43
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 3140.0
        lsMosfet(idx).Coss = 990.0
        lsMosfet(idx).Qgs = 7.7
        lsMosfet(idx).Qg = 25.0
        lsMosfet(idx).Qrr = 21.0

        powIRstages.Add(hsMosfet(idx).PartNo)

        idx += 1
        cboHsMosfet.Items.Add("IR3558_45A")
        ' Unlike the stages around it, PartNo here is "IR3558" without the list's "_45A", and that
        ' bare name is what powIRstages receives.
        hsMosfet(idx).PartNo = "IR3558"
        ' This high side copies IR3551's high side, and the low-side block below copies IR3553's
        ' low side.
        hsMosfet(idx).Rds = 4.04
        hsMosfet(idx).Rds10v = 3.46
        hsMosfet(idx).Rg = 0.5
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 1360.0
        hsMosfet(idx).Coss = 400.0
        hsMosfet(idx).Qgs = 9.7
        hsMosfet(idx).Qg = 9.7
        hsMosfet(idx).Qrr = 10.0

        cboLsMosfet.Items.Add("IR3558_45A")
        lsMosfet(idx).PartNo = "IR3558"
        lsMosfet(idx).Rds = 1.82
        lsMosfet(idx).Rds10v = 1.49
        lsMosfet(idx).Rg = 0.5
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 3120.0
        lsMosfet(idx).Coss = 970.0
        lsMosfet(idx).Qgs = 22.0
        lsMosfet(idx).Qg = 22.0
        lsMosfet(idx).Qrr = 46.0

        powIRstages.Add(hsMosfet(idx).PartNo)

        idx += 1
        cboHsMosfet.Items.Add("IR3575_60A")
        ' IR3575_60A repeats IR3550's numbers on both records, under a PartNo that keeps its
        ' suffix.
        hsMosfet(idx).PartNo = "IR3575_60A"
        hsMosfet(idx).Rds = 3.02
        hsMosfet(idx).Rds10v = 2.57
        hsMosfet(idx).Rg = 0.5
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 1723.0
        hsMosfet(idx).Coss = 486.0
        hsMosfet(idx).Qgs = 12.0
        hsMosfet(idx).Qg = 12.0
        hsMosfet(idx).Qrr = 14.0

        cboLsMosfet.Items.Add("IR3575_60A")
        lsMosfet(idx).PartNo = "IR3575_60A"
        lsMosfet(idx).Rds = 1.17
        lsMosfet(idx).Rds10v = 0.98
        lsMosfet(idx).Rg = 0.5
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 4855.0
        lsMosfet(idx).Coss = 1513.0
        lsMosfet(idx).Qgs = 32.0
        lsMosfet(idx).Qg = 32.0
        lsMosfet(idx).Qrr = 37.0

        powIRstages.Add(hsMosfet(idx).PartNo)

        idx += 1
        cboHsMosfet.Items.Add("IR3578_60A")
        hsMosfet(idx).PartNo = "IR3578_60A"
        hsMosfet(idx).Rds = 3.4
        hsMosfet(idx).Rds10v = 2.9
        hsMosfet(idx).Rg = 0.6
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 1377.0
        hsMosfet(idx).Coss = 400.0
        hsMosfet(idx).Qgs = 3.2
        hsMosfet(idx).Qg = 11.0
        hsMosfet(idx).Qrr = 9.2

        cboLsMosfet.Items.Add("IR3578_60A")
        lsMosfet(idx).PartNo = "IR3578_60A"
        lsMosfet(idx).Rds = 0.99
        lsMosfet(idx).Rds10v = 0.86
        lsMosfet(idx).Rg = 0.6
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 3932.0
        lsMosfet(idx).Coss = 1248.0
        lsMosfet(idx).Qgs = 8.1
        lsMosfet(idx).Qg = 30.0
        lsMosfet(idx).Qrr = 27.0

        powIRstages.Add(hsMosfet(idx).PartNo)

        idx += 1
        cboHsMosfet.Items.Add("IR3579_60A")
        hsMosfet(idx).PartNo = "IR3579_60A"
        hsMosfet(idx).Rds = 2.83
        hsMosfet(idx).Rds10v = 2.38
        hsMosfet(idx).Rg = 0.6
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 1710.0
        hsMosfet(idx).Coss = 490.0
        hsMosfet(idx).Qgs = 4.4
        hsMosfet(idx).Qg = 14.0
        hsMosfet(idx).Qrr = 15.0

        cboLsMosfet.Items.Add("IR3579_60A")
        lsMosfet(idx).PartNo = "IR3579_60A"
        lsMosfet(idx).Rds = 0.87
        lsMosfet(idx).Rds10v = 0.75
        lsMosfet(idx).Rg = 0.7
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 4770.0
        lsMosfet(idx).Coss = 1490.0
        lsMosfet(idx).Qgs = 11.8
        lsMosfet(idx).Qg = 37.0
        lsMosfet(idx).Qrr = 40.0

        powIRstages.Add(hsMosfet(idx).PartNo)

        idx += 1
        cboHsMosfet.Items.Add("IR3579A_60A")
        ' IR3579A_60A repeats IR3579_60A exactly, in the same way IR3555A_60A repeats IR3555_60A.
        hsMosfet(idx).PartNo = "IR3579A_60A"
        hsMosfet(idx).Rds = 2.83
        hsMosfet(idx).Rds10v = 2.38
        hsMosfet(idx).Rg = 0.6
        hsMosfet(idx).Vth = 1.6
        hsMosfet(idx).Vsp = 3.7
        hsMosfet(idx).Ciss = 1710.0
        hsMosfet(idx).Coss = 490.0
        hsMosfet(idx).Qgs = 4.4
        hsMosfet(idx).Qg = 14.0
        hsMosfet(idx).Qrr = 15.0

        cboLsMosfet.Items.Add("IR3579A_60A")
        lsMosfet(idx).PartNo = "IR3579A_60A"
        lsMosfet(idx).Rds = 0.87
        lsMosfet(idx).Rds10v = 0.75
        lsMosfet(idx).Rg = 0.7
        lsMosfet(idx).Vth = 1.6
        lsMosfet(idx).Vsp = 3.7
        lsMosfet(idx).Ciss = 4770.0
        lsMosfet(idx).Coss = 1490.0
        lsMosfet(idx).Qgs = 11.8
        lsMosfet(idx).Qg = 37.0
        lsMosfet(idx).Qrr = 40.0

        powIRstages.Add(hsMosfet(idx).PartNo)

        ' One more step makes idx a count rather than the last index: the last entry sits at 19,
        ' so 19 + 1 = 20 is returned.
        idx += 1

        ' The result is 20: 7 discrete parts plus 13 power stages. Because powIRstages is not
        ' cleared, each call appends its 13 names again.
        Return idx

    End Function

#Region "Event Handlers"

    ''' <summary>
    ''' SelectionChangeCommitted is raised only for a user choice, so the SelectedIndex assignments
    ''' below do not re-enter the other box's handler. Rule kept: a power stage is always selected
    ''' in both boxes at the same index, because one stage supplies both switches.
    ''' </summary>
    Private Sub cboHsMosfet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboHsMosfet.SelectionChangeCommitted
        ' The discrete or stage test uses the same index < mosfetCount split that RestoreSettings
        ' uses to choose these labels, so both places show the same label for a given index.
        If (cboHsMosfet.SelectedIndex < mosfetCount) Then
            lblHsMosfet.Text = "HS MOSFET"
            ' A discrete high side cannot pair with a power-stage low side, so the low side moves
            ' to the same discrete part. If the low side was already discrete, it keeps its own
            ' choice and its label is left as is.
            If (cboLsMosfet.SelectedIndex >= mosfetCount) Then
                ' Example: the low side is on IR3553_40A (index 10) and the user picks
                ' IRFH8311_30V (index 2) on the high side. The low side is then set to 2 as well
                ' and relabelled.
                cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
                lblLsMosfet.Text = "LS MOSFET"
            End If
        Else
            ' A stage fills both positions, so both labels switch together.
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            ' Mirroring the index only selects the same stage because both lists were filled in
            ' the same order.
            cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the high-side handler with the roles swapped. Change the two handlers
    ''' together.
    ''' </summary>
    Private Sub cboLsMosfet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLsMosfet.SelectionChangeCommitted
        If (cboLsMosfet.SelectedIndex < mosfetCount) Then
            lblLsMosfet.Text = "LS MOSFET"
            ' A power-stage high side left over from an earlier choice cannot pair with a discrete
            ' low side, so it follows to the same discrete part.
            If (cboHsMosfet.SelectedIndex >= mosfetCount) Then
                ' Example: the high side is on IR3558_45A (index 15) and the user picks
                ' IRF6810_25V (index 0) on the low side. The high side becomes 0 and shows "HS
                ' MOSFET".
                cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex
                lblHsMosfet.Text = "HS MOSFET"
            End If
        Else
            ' Choosing a stage on the low side always pulls the high side to the same stage and
            ' overrides any discrete choice there. For example, low side 8 sets the high side to 8
            ' (IR3550_60A).
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Paints the output-impedance chart on picZoutPlot each time that control repaints.
    ''' </summary>
    Private Sub picZout_Paint(sender As Object, e As PaintEventArgs) Handles picZoutPlot.Paint

        ' This passes the picture box's paint arguments to the user control's own OnPaint, which
        ' raises this control's Paint event with that Graphics before the chart is drawn.
        MyBase.OnPaint(e)

        ' Set before any drawing so the grid and all curves are anti-aliased.
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' The call order sets the layering: the grid goes down first and each later curve paints
        ' over what came before.
        DrawZoutGridLines(e.Graphics)
        ' Painting only draws data that is already stored. When the Zout tab is clicked,
        ' tbcPID_Click runs CalculateBodePhaseGain and then invalidates picZoutPlot, which leads
        ' here with fresh data.
        DrawZoutPhaseGainCurve(e.Graphics)
        ' The LC curve is drawn last, so it lies on top of the phase and gain curve wherever the
        ' two cross.
        DrawZoutLCCurve(e.Graphics)

    End Sub

#End Region

End Class
