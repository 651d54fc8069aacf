Partial Public Class SugarloafR0PIDUC
    Inherits System.Windows.Forms.UserControl

#Region "Public Variables"

    ''' <summary>
    ''' Besides being the loadline default, this constant is written as the Rds10v of both IRFH8311
    ''' entries, so changing it also changes that part's data.
    ''' </summary>
#End Region

#Region "Private MOSFET + Peripheral Select"

    'Funciton Name:   Initialize Mosfet()
    'Funciton Args:   None
    'Funciton Return: Returns the number of MOSFET entries loaded
    Private Function InitializeMosfet() As Integer
        ' Fills both combo lists and both parameter arrays in one pass. All discrete parts come
        ' first and all power stages after them, because the handlers split the lists at
        ' mosfetCount. Preconditions: hsMosfet and lsMosfet must already hold at least 20
        ' elements, and powIRstages must already exist. Otherwise the assignments below throw.
        Dim i As Integer

        'first clear out the list

        cboHsMosfet.Items.Clear()
        ' Both lists are cleared before refilling so each combo item index again matches the array
        ' index written for it. Stale items would shift that mapping.
        cboLsMosfet.Items.Clear()
        ' Single index shared by the HS and LS arrays. Each part writes its HS and LS entries at
        ' the same i before moving on.
        i = 0


        ' enter the IRF6810
        cboHsMosfet.Items.Add("IRF6810_25V")                    'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IRF6810"                          'Part Number
        hsMosfet(i).Rds = 5.6F                                  'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 4.0F                               'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.4F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        hsMosfet(i).Vsp = 2.4F                                  'Voltage to for specified curren (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1038.0F                              'Input Capacitance
        hsMosfet(i).Coss = 325.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 2.58F                                 'Pre threshold gate charge
        hsMosfet(i).Qg = 7.4F                                   'Total Gate Charge
        hsMosfet(i).Qrr = 12.0F                                 'reverse recovery charge




        ' LS entry for the same part at the same index as the HS entry above. This keeps
        ' cboLsMosfet in the same item order as cboHsMosfet.
        cboLsMosfet.Items.Add("IRF6810_25V")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IRF6810"                          'Part Number
        lsMosfet(i).Rds = 5.6F                                  'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 4.0F                               'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.4F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 2.4F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 1038.0F                              'Input Capacitance
        lsMosfet(i).Coss = 325.0F                               'Output Capacitance
        lsMosfet(i).Qgs = 2.58F                                 'Pre threshold gate charge
        lsMosfet(i).Qg = 7.4F                                   'Total Gate Charge
        lsMosfet(i).Qrr = 12.0F                                 'reverse recovery charge


        ' Advance only after both the HS and LS entries are written, so the two arrays and the two
        ' lists stay in step.
        i = i + 1
        ' enter the IRF6811
        cboHsMosfet.Items.Add("IRF6811_25V")                    'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IRF6811"                          'Part Number
        hsMosfet(i).Rds = 4.1F                                  'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 2.8F                               'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.4F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 2.6F                                  'Voltage to for specified current (To Compare for Dead Time)
        hsMosfet(i).Ciss = 1590.0F                              'Input Capacitance
        hsMosfet(i).Coss = 460.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 3.6F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 11.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 23.0F                                 'reverse recovery charge




        cboLsMosfet.Items.Add("IRF6811_25V")                    'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IRF6811"                          'Part Number
        lsMosfet(i).Rds = 4.1F                                  'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 2.8F                               'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.4F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        lsMosfet(i).Vsp = 2.6F                                  'Voltage to for specified current (To Compare for Dead Time)
        lsMosfet(i).Ciss = 1590.0F                              'Input Capacitance
        lsMosfet(i).Coss = 460.0F                               'Output Capacitance
        lsMosfet(i).Qgs = 3.6F                                  'Pre threshold gate charge
        lsMosfet(i).Qg = 11.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 23.0F                                 'reverse recovery charge


        i = i + 1
        ' enter the IRFH8311
        cboHsMosfet.Items.Add("IRFH8311_30V")                   'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IRFH8311"                         'Part Number
        hsMosfet(i).Rds = 3.2F                                  'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = MAXLOADLINEVALUE                   'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.8F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.0F                                  'Voltage to for specified current (To Compare for Dead Time)
        hsMosfet(i).Ciss = 4960.0F                              'Input Capacitance
        hsMosfet(i).Coss = 1065.0F                              'Output Capacitance
        hsMosfet(i).Qgs = 13.6F                                 'Pre threshold gate charge
        hsMosfet(i).Qg = 30.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 47.0F                                 'reverse recovery charge


        cboLsMosfet.Items.Add("IRFH8311_30V")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IRFH8311"                         'Part Number
        lsMosfet(i).Rds = 3.2F                                  'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = MAXLOADLINEVALUE                   'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.8F                                  'Threshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.0F                                  'Voltage to for specified current (To Compare for Dead Time)
        lsMosfet(i).Ciss = 4960.0F                              'Input Capacitance
        lsMosfet(i).Coss = 1065.0F                              'Output Capacitance
        lsMosfet(i).Qgs = 13.6F                                 'Pre threshold gate charge
        lsMosfet(i).Qg = 30.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 47.0F                                 'reverse recovery charge

        i = i + 1
        ' enter the IRFH8316
        cboHsMosfet.Items.Add("IRFH8316_30V")                   'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IRFH8316"                         'Part Number
        hsMosfet(i).Rds = 3.4F                                  'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 2.4F                               'on resistance @10v Vgs
        hsMosfet(i).Rg = 1.1F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.7F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 2.5F                                  'Voltage to for specified current (To Compare for Dead Time)
        hsMosfet(i).Ciss = 3610.0F                              'Input Capacitance
        hsMosfet(i).Coss = 740.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 9.7F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 59.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 18.0F                                 'reverse recovery charge


        cboLsMosfet.Items.Add("IRFH8316_30V")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IRFH8316"                         'Part Number
        lsMosfet(i).Rds = 3.4F                                  'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 2.4F                               'on resistance @10v Vgs
        lsMosfet(i).Rg = 1.1F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.7F                                  'Threshold Voltage @ 1mA
        lsMosfet(i).Vsp = 2.5F                                  'Voltage to for specified current (To Compare for Dead Time)
        lsMosfet(i).Ciss = 3610.0F                              'Input Capacitance
        lsMosfet(i).Coss = 740.0F                               'Output Capacitance
        lsMosfet(i).Qgs = 9.7F                                  'Pre threshold gate charge
        lsMosfet(i).Qg = 59.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 18.0F                                 'reverse recovery charge

        i = i + 1
        ' enter the IRFH8318
        cboHsMosfet.Items.Add("IRFH8318_30V")                   'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IRFH8318"                         'Part Number
        hsMosfet(i).Rds = 4.6F                                  'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 3.1F                               'on resistance @10v Vgs
        hsMosfet(i).Rg = 1.7F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.8F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.0F                                  'Voltage to for specified current (To Compare for Dead Time)
        hsMosfet(i).Ciss = 3180.0F                              'Input Capacitance
        hsMosfet(i).Coss = 700.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 8.1F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 19.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 35.0F                                 'reverse recovery charge


        cboLsMosfet.Items.Add("IRFH8318_30V")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IRFH8318"                         'Part Number
        lsMosfet(i).Rds = 4.6F                                  'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 3.1F                               'on resistance @10v Vgs
        lsMosfet(i).Rg = 1.7F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.8F                                  'Threshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.0F                                  'Voltage to for specified current (To Compare for Dead Time)
        lsMosfet(i).Ciss = 3180.0F                              'Input Capacitance
        lsMosfet(i).Coss = 700.0F                               'Output Capacitance
        lsMosfet(i).Qgs = 8.1F                                  'Pre threshold gate charge
        lsMosfet(i).Qg = 19.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 35.0F                                 'reverse recovery charge


        i = i + 1
        ' enter the IRFH8321
        cboHsMosfet.Items.Add("IRFH8321_30V")                   'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IRFH8321"                         'Part Number
        hsMosfet(i).Rds = 6.8F                                  'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 4.9F                               'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.9F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.7F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 2.5F                                  'Voltage to for specified current (To Compare for Dead Time)
        hsMosfet(i).Ciss = 2600.0F                              'Input Capacitance
        hsMosfet(i).Coss = 530.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 6.9F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 19.4F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 20.0F                                 'reverse recovery charge

        cboLsMosfet.Items.Add("IRFH8321_30V")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IRFH8321"                         'Part Number
        lsMosfet(i).Rds = 6.8F                                  'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 4.9F                               'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.9F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.7F                                  'Threshold Voltage @ 1mA
        lsMosfet(i).Vsp = 2.5F                                  'Voltage to for specified current (To Compare for Dead Time)
        lsMosfet(i).Ciss = 2600.0F                              'Input Capacitance
        lsMosfet(i).Coss = 530.0F                               'Output Capacitance
        lsMosfet(i).Qgs = 6.9F                                  'Pre threshold gate charge
        lsMosfet(i).Qg = 19.4F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 20.0F                                 'reverse recovery charge


        i = i + 1
        ' enter the IRFH8330
        cboHsMosfet.Items.Add("IRFH8330_30V")                   'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IRFH8330"                         'Part Number
        hsMosfet(i).Rds = 9.9F                                  'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 6.6F                               'on resistance @10v Vgs
        hsMosfet(i).Rg = 1.8F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.8F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.1F                                  'Voltage to for specified current (To Compare for Dead Time)
        hsMosfet(i).Ciss = 1450.0F                              'Input Capacitance
        hsMosfet(i).Coss = 250.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 4.3F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 9.3F                                   'Total Gate Charge
        hsMosfet(i).Qrr = 23.0F                                 'reverse recovery charge


        cboLsMosfet.Items.Add("IRFH8330_30V")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IRFH8330"                         'Part Number
        lsMosfet(i).Rds = 9.9F                                  'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 6.6F                               'on resistance @10v Vgs
        lsMosfet(i).Rg = 1.8F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.8F                                  'Threshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.1F                                  'Voltage to for specified current (To Compare for Dead Time)
        lsMosfet(i).Ciss = 1450.0F                              'Input Capacitance
        lsMosfet(i).Coss = 250.0F                               'Output Capacitance
        lsMosfet(i).Qgs = 4.3F                                  'Pre threshold gate charge
        lsMosfet(i).Qg = 9.3F                                   'Total Gate Charge
        lsMosfet(i).Qrr = 23.0F                                 'reverse recovery charge

        ' This makes i = 7. Indices 0 to 6 are discrete parts, and every entry from here on is a
        ' power stage. Any new discrete part must be inserted above this point, or it will be
        ' treated as a stage.
        i = i + 1

        'enter IR3548
        cboHsMosfet.Items.Add("IR3548")                            'enter parts into Hs MOSFET list
        ' For a power stage the HS and LS entries describe the two switches of one device, so
        ' their values differ. The same part number on both sides is what the handlers keep
        ' matched.
        hsMosfet(i).PartNo = "IR3548"                         'Part Number
        hsMosfet(i).Rds = 4.04F                                 'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 3.46F                              'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.5F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1360.0F                              'Input Capacitance
        hsMosfet(i).Coss = 400.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 2.9F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 9.7F                                   'Total Gate Charge
        hsMosfet(i).Qrr = 10.0F                                 'reverse recovery charge


        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3548")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3548"                         'Part Number
        lsMosfet(i).Rds = 1.72F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 1.41F                              'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.5F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 3120.0F                              'Input Capacitance
        lsMosfet(i).Coss = 970.0F                               'Output Capacitance
        lsMosfet(i).Qgs = 7.0F                                  'Pre threshold gate charge
        lsMosfet(i).Qg = 22.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 46.0F                                 'reverse recovery charge

        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)


        i = i + 1

        'enter IR3550_60A
        cboHsMosfet.Items.Add("IR3550_60A")                            'enter parts into Hs MOSFET list
        ' PartNo drops the _60A suffix that the list text carries, so powIRstages gets the bare
        ' name. IR3551, IR3553 and IR3558 do the same, while IR3555 and later keep the suffix.
        hsMosfet(i).PartNo = "IR3550"                         'Part Number
        hsMosfet(i).Rds = 3.02F                                 'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 2.57F                              'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.5F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1723.0F                              'Input Capacitance
        hsMosfet(i).Coss = 486.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 12.0F                                 'Pre threshold gate charge
        hsMosfet(i).Qg = 12.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 14.0F                                 'reverse recovery charge


        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3550_60A")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3550"                         'Part Number
        lsMosfet(i).Rds = 1.17F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 0.98F                              'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.5F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 4855.0F                              'Input Capacitance
        lsMosfet(i).Coss = 1513.0F                              'Output Capacitance
        lsMosfet(i).Qgs = 32.0F                                 'Pre threshold gate charge
        lsMosfet(i).Qg = 32.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 37.0F                                 'reverse recovery charge


        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1

        'enter IR3551_50A
        cboHsMosfet.Items.Add("IR3551_50A")                            'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IR3551"                         'Part Number
        hsMosfet(i).Rds = 4.04F                                 'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 3.46F                              'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.5F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1360.0F                              'Input Capacitance
        hsMosfet(i).Coss = 400.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 9.7F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 9.7F                                   'Total Gate Charge
        hsMosfet(i).Qrr = 10.0F                                 'reverse recovery charge


        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3551_50A")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3551"                         'Part Number
        lsMosfet(i).Rds = 1.33F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 1.12F                              'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.5F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 3957.0F                              'Input Capacitance
        lsMosfet(i).Coss = 1250.0F                              'Output Capacitance
        lsMosfet(i).Qgs = 28.0F                                 'Pre threshold gate charge
        lsMosfet(i).Qg = 28.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 36.0F                                 'reverse recovery charge


        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1

        'enter IR3553_40A
        cboHsMosfet.Items.Add("IR3553_40A")                            'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IR3553"                         'Part Number
        hsMosfet(i).Rds = 7.33F                                 'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 7.0F                               'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.5F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 633.0F                               'Input Capacitance
        hsMosfet(i).Coss = 185.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 4.3F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 4.3F                                   'Total Gate Charge
        hsMosfet(i).Qrr = 5.6F                                  'reverse recovery charge

        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3553_40A")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3553"                         'Part Number
        lsMosfet(i).Rds = 1.82F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 1.49F                              'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.5F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 3120.0F                              'Input Capacitance
        lsMosfet(i).Coss = 970.0F                               'Output Capacitance
        lsMosfet(i).Qgs = 22.0F                                 'Pre threshold gate charge
        lsMosfet(i).Qg = 22.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 46.0F                                 'reverse recovery charge

        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1


        'enter IR3555_60A
        cboHsMosfet.Items.Add("IR3555_60A")                            'enter parts into Hs MOSFET list
        ' PartNo keeps the _60A suffix here, so the powIRstages entry for this stage matches its
        ' list text.
        hsMosfet(i).PartNo = "IR3555_60A"                         'Part Number
        hsMosfet(i).Rds = 2.83F                                 'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 2.38F                              'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1690.0F                              'Input Capacitance
        hsMosfet(i).Coss = 485.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 3.5F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 12.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 14.0F                                 'reverse recovery charge


        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3555_60A")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3555_60A"                         'Part Number
        lsMosfet(i).Rds = 0.87F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 0.75F                              'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 5140.0F                              'Input Capacitance
        lsMosfet(i).Coss = 1570.0F                              'Output Capacitance
        lsMosfet(i).Qgs = 11.5F                                 'Pre threshold gate charge
        lsMosfet(i).Qg = 38.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 43.0F                                 'reverse recovery charge


        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1

        'enter IR3555A_60A
        cboHsMosfet.Items.Add("IR3555A_60A")                            'enter parts into Hs MOSFET list
        ' Same values as IR3555_60A but a separate list entry and index, so both names appear in
        ' each list.
        hsMosfet(i).PartNo = "IR3555A_60A"                         'Part Number
        hsMosfet(i).Rds = 2.83F                                 'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 2.38F                              'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1690.0F                              'Input Capacitance
        hsMosfet(i).Coss = 485.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 3.5F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 12.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 14.0F                                 'reverse recovery charge


        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3555A_60A")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3555A_60A"                         'Part Number
        lsMosfet(i).Rds = 0.87F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 0.75F                              'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 5140.0F                              'Input Capacitance
        lsMosfet(i).Coss = 1570.0F                              'Output Capacitance
        lsMosfet(i).Qgs = 11.5F                                 'Pre threshold gate charge
        lsMosfet(i).Qg = 38.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 43.0F                                 'reverse recovery charge

        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1

        'enter IR3556_60A
        cboHsMosfet.Items.Add("IR3556_60A")                            'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IR3556_60A"                         'Part Numbe
        hsMosfet(i).Rds = 3.6F                                  'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 3.0F                               'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1375.0F                              'Input Capacitance
        hsMosfet(i).Coss = 392.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 3.9F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 11.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 6.5F                                  'reverse recovery charge


        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3556_60A")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3556_60A"                         'Part Number
        lsMosfet(i).Rds = 1.01F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 0.9F                               'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 4031.0F                              'Input Capacitance
        lsMosfet(i).Coss = 1248.0F                              'Output Capacitance
        lsMosfet(i).Qgs = 9.3F                                  'Pre threshold gate charge
        lsMosfet(i).Qg = 29.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 27.0F                                 'reverse recovery charge


        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1

        'enter IR3557_60A
        cboHsMosfet.Items.Add("IR3557_60A")                            'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IR3557_60A"                         'Part Numbe
        hsMosfet(i).Rds = 3.6F                                  'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 3.0F                               'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1375.0F                              'Input Capacitance
        hsMosfet(i).Coss = 392.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 3.9F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 11.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 6.5F                                  'reverse recovery charge


        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3557_60A")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3557_60A"                         'Part Number
        lsMosfet(i).Rds = 1.35F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 1.2F                               'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.43F                                  'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 3140.0F                              'Input Capacitance
        lsMosfet(i).Coss = 990.0F                               'Output Capacitance
        lsMosfet(i).Qgs = 7.7F                                  'Pre threshold gate charge
        lsMosfet(i).Qg = 25.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 21.0F                                 'reverse recovery charge


        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        'enter IR3558_45A
        cboHsMosfet.Items.Add("IR3558_45A")                            'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IR3558"                         'Part Number
        hsMosfet(i).Rds = 4.04F                                 'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 3.46F                              'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.5F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1360.0F                              'Input Capacitance
        hsMosfet(i).Coss = 400.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 9.7F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 9.7F                                   'Total Gate Charge
        hsMosfet(i).Qrr = 10.0F                                 'reverse recovery charge


        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3558_45A")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3558"                         'Part Number
        lsMosfet(i).Rds = 1.82F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 1.49F                              'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.5F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 3120.0F                              'Input Capacitance
        lsMosfet(i).Coss = 970.0F                               'Output Capacitance
        lsMosfet(i).Qgs = 22.0F                                 'Pre threshold gate charge
        lsMosfet(i).Qg = 22.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 46.0F                                 'reverse recovery charge

        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1

        'enter IR3575_60A
        cboHsMosfet.Items.Add("IR3575_60A")                            'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IR3575_60A"                         'Part Number
        hsMosfet(i).Rds = 3.02F                                 'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 2.57F                              'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.5F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1723.0F                              'Input Capacitance
        hsMosfet(i).Coss = 486.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 12.0F                                 'Pre threshold gate charge
        hsMosfet(i).Qg = 12.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 14.0F                                 'reverse recovery charge


        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3575_60A")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3575_60A"                         'Part Number
        lsMosfet(i).Rds = 1.17F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 0.98F                              'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.5F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 4855.0F                              'Input Capacitance
        lsMosfet(i).Coss = 1513.0F                              'Output Capacitance
        lsMosfet(i).Qgs = 32.0F                                 'Pre threshold gate charge
        lsMosfet(i).Qg = 32.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 37.0F                                 'reverse recovery charge


        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)


        i = i + 1

        'enter IR3578_60A
        cboHsMosfet.Items.Add("IR3578_60A")                            'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IR3578_60A"                         'Part Numbe
        hsMosfet(i).Rds = 3.4F                                  'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 2.9F                               'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1377.0F                              'Input Capacitance
        hsMosfet(i).Coss = 400.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 3.2F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 11.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 9.2F                                  'reverse recovery charge


        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3578_60A")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3578_60A"                         'Part Number
        lsMosfet(i).Rds = 0.99F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 0.86F                              'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 3932.0F                              'Input Capacitance
        lsMosfet(i).Coss = 1248.0F                              'Output Capacitance
        lsMosfet(i).Qgs = 8.1F                                  'Pre threshold gate charge
        lsMosfet(i).Qg = 30.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 27.0F                                 'reverse recovery charge


        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)


        i = i + 1

        'enter IR3579_60A
        cboHsMosfet.Items.Add("IR3579_60A")                            'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IR3579_60A"                         'Part Numbe
        hsMosfet(i).Rds = 2.83F                                 'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 2.38F                              'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1710.0F                              'Input Capacitance
        hsMosfet(i).Coss = 490.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 4.4F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 14.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 15.0F                                 'reverse recovery charge


        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3579_60A")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3579_60A"                         'Part Number
        lsMosfet(i).Rds = 0.87F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 0.75F                              'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.7F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 4770.0F                              'Input Capacitance
        lsMosfet(i).Coss = 1490.0F                              'Output Capacitance
        lsMosfet(i).Qgs = 11.8F                                 'Pre threshold gate charge
        lsMosfet(i).Qg = 37.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 40.0F                                 'reverse recovery charge

        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)

        i = i + 1
        'enter IR3579A_60A
        cboHsMosfet.Items.Add("IR3579A_60A")                            'enter parts into Hs MOSFET list
        hsMosfet(i).PartNo = "IR3579A_60A"                         'Part Number
        hsMosfet(i).Rds = 2.83F                                 'on resistance @4.5v Vgs
        hsMosfet(i).Rds10v = 2.38F                              'on resistance @10v Vgs
        hsMosfet(i).Rg = 0.6F                                   'Gate Resistance
        hsMosfet(i).Vth = 1.6F                                  'Threshold Voltage @ 1mA
        hsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified current (To Compare for DeadTime)
        hsMosfet(i).Ciss = 1710.0F                              'Input Capacitance
        hsMosfet(i).Coss = 490.0F                               'Output Capacitance
        hsMosfet(i).Qgs = 4.4F                                  'Pre threshold gate charge
        hsMosfet(i).Qg = 14.0F                                  'Total Gate Charge
        hsMosfet(i).Qrr = 15.0F                                 'reverse recovery charge


        ' integrated MOSFETS
        cboLsMosfet.Items.Add("IR3579A_60A")                            'Enter parts into LS Mosfet List
        lsMosfet(i).PartNo = "IR3579A_60A"                         'Part Number
        lsMosfet(i).Rds = 0.87F                                 'on resistance @4.5v Vgs
        lsMosfet(i).Rds10v = 0.75F                              'on resistance @10v Vgs
        lsMosfet(i).Rg = 0.7F                                   'Gate Resistance
        lsMosfet(i).Vth = 1.6F                                  'Thrshold Voltage @ 1mA
        lsMosfet(i).Vsp = 3.7F                                  'Voltage to for specified curren (To Compare for DeadTime)
        lsMosfet(i).Ciss = 4770.0F                              'Input Capacitance
        lsMosfet(i).Coss = 1490.0F                              'Output Capacitance
        lsMosfet(i).Qgs = 11.8F                                 'Pre threshold gate charge
        lsMosfet(i).Qg = 37.0F                                  'Total Gate Charge
        lsMosfet(i).Qrr = 40.0F                                 'reverse recovery charge

        'create on-chip stage name
        powIRstages.Add(hsMosfet(i).PartNo)

        ' The final increment turns the last index into a count.
        i = i + 1

        ' Returns the total number of entries, 20 here: 7 discrete parts at indices 0 to 6 and 13
        ' power stages at 7 to 19. This is not the count of discrete parts alone.
        Return i

    End Function

    'Funciton Name:   HS_MosfetSelectedIndexChanged
    'Funciton Args:   None
    'Funciton Return: none
    Private Sub cboHsMosfet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHsMosfet.SelectionChangeCommitted

        '    if the selection indicates a seperate HS and LS part
        If cboHsMosfet.SelectedIndex < mosfetCount Then
            ' An index below mosfetCount is a discrete part. A SelectedIndex of -1 also falls into
            ' this branch.
            lblHsMosfet.Text = "HS MOSFET"
            ' if the LS MOSFET is currently a power stage then assume that the user wants to force seperate stages
            ' set the low side semiconductor to match the high side semiconductor
            If cboLsMosfet.SelectedIndex >= mosfetCount Then
                ' The LS side takes the same discrete part as the HS side. Example: HS set to
                ' index 3 (IRFH8316) while LS was 10 (IR3553) gives LS index 3. This relies on
                ' both lists having identical item order. The handler runs on
                ' SelectionChangeCommitted, which fires only on user changes, so this assignment
                ' does not re-enter cboLsMosfet's handler.
                cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
                lblLsMosfet.Text = "LS MOSFET"
            End If
        Else
            ' A power stage supplies both switches, so both labels switch to the stage name. The
            ' LS list is then forced to the same index, so HS and LS always name the same stage.
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            ' selection is an on-chip stage.  stages must be matched
            cboLsMosfet.SelectedIndex = cboHsMosfet.SelectedIndex
        End If

    End Sub

    'Funciton Name:   LS_MosfetSelectedIndexChanged
    'Funciton Args:   None
    'Funciton Return: none
    Private Sub cboLsMosfet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLsMosfet.SelectionChangeCommitted
        ' Mirror of the HS handler, with the roles of the two lists swapped. An LS index below
        ' mosfetCount is a discrete part.
        If cboLsMosfet.SelectedIndex < mosfetCount Then
            lblLsMosfet.Text = "LS MOSFET"
            ' The HS side is moved only when it still holds a power stage. A discrete HS part
            ' stays as the user chose it.
            If cboHsMosfet.SelectedIndex >= mosfetCount Then
                ' The HS side takes the same discrete part as the LS side. Example: LS set to 5
                ' (IRFH8321) while HS was 12 gives HS index 5. This programmatic change does not
                ' raise SelectionChangeCommitted, so the HS handler does not run again.
                cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex
                lblHsMosfet.Text = "HS MOSFET"
            End If

        Else
            ' An LS power stage forces the HS list to the same stage index, keeping both sides on
            ' one device.
            lblHsMosfet.Text = "PowIRstage"
            lblLsMosfet.Text = "PowIRstage"
            'stages must be matched
            cboHsMosfet.SelectedIndex = cboLsMosfet.SelectedIndex


        End If
    End Sub
#End Region

    '********************************************************************************
    'Funciton Name:   picZout_Paint
    'Funciton Args:   draw on pibture box
    'Funciton Return: none
    '********************************************************************************
    Private Sub picZout_Paint(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.PaintEventArgs) Handles picZoutPlot.Paint


        ' Handles the Paint event of picZoutPlot and draws with the Graphics object from e. That
        ' object is valid only for the duration of this call.
        MyBase.OnPaint(e)
        ' Set before any drawing so that the grid and both curves are antialiased.
        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

        ' Grid goes first so that the curves drawn after it sit on top of the grid lines.
        DrawZoutGridLines(e.Graphics)

        ' Phase/gain curve is drawn before the LC curve. Where the two overlap, the LC curve stays
        ' visible.
        DrawZoutPhaseGainCurve(e.Graphics)

        ' Drawn last, so it covers everything drawn earlier in this paint.
        DrawZoutLCCurve(e.Graphics)

    End Sub

End Class
