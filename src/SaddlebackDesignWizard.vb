Imports BelbeTia.UCDevice
Imports BelbeTia.GlobalVariables
Imports BelbeTia.WriteToDeviceMethods

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SaddlebackDesignWizard
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses. Assigning a new control to one of
    ''' these fields moves its handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents btnWriteToGUI As System.Windows.Forms.Button
    ''' <summary>
    ''' Being Friend, these fields can be reached from any code in the same assembly. Renaming one
    ''' therefore breaks every outside reference as well as every Handles clause that names it.
    ''' </summary>
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    ''' <summary>
    ''' A TabPage's Visible property does not take its header off a TabControl. A page leaves the
    ''' tab strip only when it is removed from the TabPages collection. SelectedIndex is zero-based
    ''' and reads -1 when no page is selected.
    ''' </summary>
    Friend WithEvents tabDesignWizard As System.Windows.Forms.TabControl
    Friend WithEvents tabGetStarted As System.Windows.Forms.TabPage
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents btnStartFromExistingDesign As System.Windows.Forms.Button
    Friend WithEvents btnLoadStandardDesign As System.Windows.Forms.Button
    Friend WithEvents btnStartNewDesign As System.Windows.Forms.Button
    Friend WithEvents tabDesignInputs As System.Windows.Forms.TabPage
    Friend WithEvents Label69 As System.Windows.Forms.Label
    ''' <summary>
    ''' tabDesignInputsLoops is a separate TabControl from tabDesignWizard, with its own
    ''' SelectedIndex. Changing the outer control's page does not change which inner page is
    ''' selected.
    ''' </summary>
    Friend WithEvents tabDesignInputsLoops As System.Windows.Forms.TabControl
    Friend WithEvents tabDesignInputsLoop1 As System.Windows.Forms.TabPage
    Friend WithEvents Label66 As System.Windows.Forms.Label
    ''' <summary>
    ''' Checking one AutoCheck RadioButton clears the others only within the same parent container.
    ''' CheckedChanged is raised on both the newly checked button and the cleared one, so a handler
    ''' that acts on the change should test Checked first.
    ''' </summary>
    Friend WithEvents radLoop1VoutScale0p5 As System.Windows.Forms.RadioButton
    Friend WithEvents radLoop1VoutScale1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    ''' <summary>
    ''' Setting Value outside Minimum..Maximum throws ArgumentOutOfRangeException, so loaded values
    ''' must fit the configured range before they are assigned.
    ''' </summary>
    Friend WithEvents nudLoop1VoutDroop As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents nudLoop1Rpcb1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nudLoop1IoutMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    ''' <summary>
    ''' This control's Value is Decimal. Code that reads it into Single or Double needs an explicit
    ''' conversion.
    ''' </summary>
    Friend WithEvents nudLoop1Vout As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    ''' <summary>
    ''' When this Decimal Value is read into an Integer with CInt, halves round to even. A value of
    ''' 2.5 becomes 2 and 3.5 becomes 4 if DecimalPlaces lets a fraction through.
    ''' </summary>
    Friend WithEvents nudLoop1Phases As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Disabling a GroupBox disables every control inside it. While the group is off, each child's
    ''' Enabled reads False even if it was set True.
    ''' </summary>
    Friend WithEvents grpLoop1Cout4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents nudL1Bank4ESR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents nudL1Bank4Cap As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    ''' <summary>
    ''' Banks 2 to 4 of each loop each pair Quantity, Cap and ESR NumericUpDown fields under their
    ''' own GroupBox field. They are separate named fields rather than an array, so code that walks
    ''' the banks must pick each field by name.
    ''' </summary>
    Friend WithEvents nudL1Bank4Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpLoop1Cout3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    ''' <summary>
    ''' Visual Basic identifiers are case-insensitive, so a reference spelled nudL1Bank3ESR resolves
    ''' to this field. A second declaration that differs from it only in case would be a duplicate
    ''' and would not compile.
    ''' </summary>
    Friend WithEvents nudl1Bank3ESR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents nudL1Bank3Cap As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents nudL1Bank3Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grpLoop1Cout2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents nudL1Bank2ESR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents nudL1Bank2Cap As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label159 As System.Windows.Forms.Label
    Friend WithEvents Label185 As System.Windows.Forms.Label
    Friend WithEvents Label186 As System.Windows.Forms.Label
    ''' <summary>
    ''' The lower-case l in this name is resolved the same case-insensitive way, so
    ''' nudL1Bank2Quantity and nudl1Bank2Quantity name one field.
    ''' </summary>
    Friend WithEvents nudl1Bank2Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpLoop1Cout1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents nudL1Bank1Quantity As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' ValueChanged is raised when code assigns Value as well as when the user edits it, but only
    ''' when the new value differs from the old one. Filling these controls from a stored design
    ''' therefore runs any handler attached here.
    ''' </summary>
    Friend WithEvents nudLoop1Fsw As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudLoop1LoutInd As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents nudLoop1LoutDCR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents nudLoop1LoutIsat As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' Loop 2 declares the same control kinds as Loop 1, field for field, with Loop2 or L2 in place
    ''' of Loop1 or L1. Code that treats both loops alike needs a matching change in the other loop
    ''' whenever one loop's controls change.
    ''' </summary>
    Friend WithEvents tabDesignInputsLoop2 As System.Windows.Forms.TabPage
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents radLoop2VoutScale0p5 As System.Windows.Forms.RadioButton
    Friend WithEvents radLoop2VoutScale1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents nudLoop2VoutDroop As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents nudLoop2Rpcb1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents nudLoop2IoutMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents nudLoop2Vout As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents nudLoop2Phases As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpLoop2Cout4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents nudL2Bank4ESR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents nudL2Bank4Cap As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents nudL2Bank4Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpLoop2Cout3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents nudL2Bank3ESR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents nudL2Bank3Cap As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents nudL2Bank3Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents grpLoop2Cout2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents nudL2Bank2ESR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents nudL2Bank2Cap As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents nudL2Bank2Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpLoop2Cout1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents nudL2Bank1Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudLoop2Fsw As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents nudLoop2LoutInd As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents nudLoop2LoutDCR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents nudLoop2LoutIsat As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Nothing in these declarations requires the minimum to stay below the maximum, so a check
    ''' that needs that order has to compare the two values itself.
    ''' </summary>
    Friend WithEvents nudVinMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudVinMax As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' CheckedChanged is raised when code sets Checked as well as on a user click. Setting Checked
    ''' to the value it already holds raises nothing.
    ''' </summary>
    Friend WithEvents chkVDRVMonitoring As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Assigning a new Image to a PictureBox does not dispose the previous Image. Whoever loaded an
    ''' Image keeps responsibility for releasing it.
    ''' </summary>
    Friend WithEvents picDesignSchematics As System.Windows.Forms.PictureBox
    Friend WithEvents tabConfigChecker As System.Windows.Forms.TabPage
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents grpConfigCheckerWarning As System.Windows.Forms.GroupBox
    Friend WithEvents chkWarningItemCheckAll As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' In Details view, the first column shows an item's Text and each later column shows
    ''' SubItems(n). Column order therefore fixes which SubItem index holds which value. For
    ''' example, with four columns the fourth reads SubItems(3).
    ''' </summary>
    Friend WithEvents lvwWarningItems As System.Windows.Forms.ListView
    ''' <summary>
    ''' Register, CurrentValue, SuggestedValue and Explanation are ColumnHeader objects, not data
    ''' values. Renaming them changes only the column fields, not any stored value.
    ''' </summary>
    Friend WithEvents Register As System.Windows.Forms.ColumnHeader
    Friend WithEvents CurrentValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents SuggestedValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents Explanation As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpConfigCheckerError As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Items.Clear removes the rows but keeps the columns. Columns.Clear would detach the
    ''' ColumnHeader objects that the fields below still point to.
    ''' </summary>
    Friend WithEvents lvwErrorItems As System.Windows.Forms.ListView
    ''' <summary>
    ''' This column header keeps its declared name. Code that refers to it must use that exact
    ''' spelling.
    ''' </summary>
    Friend WithEvents clnRegsiter As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnCurrentValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnCorrectedValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnExplanation As System.Windows.Forms.ColumnHeader
    Friend WithEvents tabDesignSummary As System.Windows.Forms.TabPage
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents tabRegList As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lvwCommonRegDecode As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents RegisterValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents RegisterDecoded As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Each register-decode ListView has its own three ColumnHeader fields. Sorting, resizing or
    ''' clearing one list's columns leaves the other lists untouched.
    ''' </summary>
    Friend WithEvents lvwLoop1RegDecode As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwLoop2RegDecode As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Check is a ColumnHeader, not a Boolean flag.
    ''' </summary>
    Friend WithEvents Check As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblDesignSummaryLoop2Note As System.Windows.Forms.Label
    ''' <summary>
    ''' A hidden or disabled Button cannot be clicked or take focus, and PerformClick does nothing
    ''' while it cannot be selected. Whatever sets Visible here decides whether the quit path is
    ''' reachable at all.
    ''' </summary>
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    ''' <summary>
    ''' A PictureBox raises Click but cannot take keyboard focus. These image controls respond to
    ''' the mouse only, unless code offers another route to the same action.
    ''' </summary>
    Friend WithEvents picSaveToFiles As System.Windows.Forms.PictureBox
    Friend WithEvents picWriteToGUIorDevice As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' One ToolTip component can hold a tip for many controls, keyed by control.
    ''' </summary>
    Friend WithEvents ttDesignWizard As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may change button
    ''' visibility without marshalling. It raises nothing until it is enabled.
    ''' </summary>
    Friend WithEvents tmrQuitButtonVisibility As System.Windows.Forms.Timer
    ''' <summary>
    ''' A Label never takes focus. With UseMnemonic on, an ampersand mnemonic in its Text moves
    ''' focus to the next control in tab order, so tab order decides which input the shortcut
    ''' reaches.
    ''' </summary>
    Friend WithEvents Label72 As System.Windows.Forms.Label

End Class
