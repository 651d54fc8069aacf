<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SugarloafR1PowerSaving
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets any code in the same assembly reach this control, and WithEvents lets methods of
    ''' this partial class attach to its events with a Handles clause; assigning a new control to
    ''' the field moves those handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents nudLoop1LeTh As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblLoop1LeTh As System.Windows.Forms.Label
    Friend WithEvents chkLoop1AutoPsMode As System.Windows.Forms.CheckBox
    Friend WithEvents btnApply As System.Windows.Forms.Button
    ''' <summary>
    ''' tssMessage is a ToolStripStatusLabel, an item hosted inside a strip rather than a standalone
    ''' control, so it shows only once it is placed in StatusStrip1's Items collection.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblDriverType As System.Windows.Forms.Label
    ''' <summary>
    ''' Phase delta settings come in TrackBar and Label pairs: loop 2 covers phases 2 to 7 and loop
    ''' 1 covers phases 8 to 15, with each label named after its track bar, so adding a phase means
    ''' declaring both fields.
    ''' </summary>
    Friend WithEvents tkbLoop2Phase3Delta As System.Windows.Forms.TrackBar
    Friend WithEvents tkbLoop2Phase2Delta As System.Windows.Forms.TrackBar
    Friend WithEvents lblLoop2Phase3Delta As System.Windows.Forms.Label
    Friend WithEvents lblLoop2Phase2Delta As System.Windows.Forms.Label
    Friend WithEvents lblLoop2Vout As System.Windows.Forms.Label
    Friend WithEvents lblLoop2Vin As System.Windows.Forms.Label
    Friend WithEvents lblLoop1Vout As System.Windows.Forms.Label
    Friend WithEvents lblLoop1Vin As System.Windows.Forms.Label
    ''' <summary>
    ''' There is one DoubleDEPulseWidth check box per loop, matching the per-loop Vin and Vout
    ''' fields below.
    ''' </summary>
    Friend WithEvents chkLoop2DoubleDEPulseWidth As System.Windows.Forms.CheckBox
    Friend WithEvents chkLoop1DoubleDEPulseWidth As System.Windows.Forms.CheckBox
    Friend WithEvents tkbLoop2Phase4Delta As System.Windows.Forms.TrackBar
    Friend WithEvents lblLoop2Phase4Delta As System.Windows.Forms.Label
    Friend WithEvents tkbLoop1Phase8Delta As System.Windows.Forms.TrackBar
    Friend WithEvents lblLoop1Phase8Delta As System.Windows.Forms.Label
    Friend WithEvents tkbLoop1Phase15Delta As System.Windows.Forms.TrackBar
    Friend WithEvents tkbLoop1Phase14Delta As System.Windows.Forms.TrackBar
    Friend WithEvents tkbLoop1Phase13Delta As System.Windows.Forms.TrackBar
    Friend WithEvents tkbLoop1Phase12Delta As System.Windows.Forms.TrackBar
    Friend WithEvents tkbLoop1Phase11Delta As System.Windows.Forms.TrackBar
    Friend WithEvents tkbLoop1Phase10Delta As System.Windows.Forms.TrackBar
    Friend WithEvents tkbLoop1Phase9Delta As System.Windows.Forms.TrackBar
    Friend WithEvents lblLoop1Phase15Delta As System.Windows.Forms.Label
    Friend WithEvents lblLoop1Phase14Delta As System.Windows.Forms.Label
    Friend WithEvents lblLoop1Phase13Delta As System.Windows.Forms.Label
    Friend WithEvents lblLoop1Phase12Delta As System.Windows.Forms.Label
    Friend WithEvents lblLoop1Phase11Delta As System.Windows.Forms.Label
    Friend WithEvents lblLoop1Phase10Delta As System.Windows.Forms.Label
    Friend WithEvents lblLoop1Phase9Delta As System.Windows.Forms.Label
    Friend WithEvents tkbLoop2Phase7Delta As System.Windows.Forms.TrackBar
    Friend WithEvents tkbLoop2Phase6Delta As System.Windows.Forms.TrackBar
    Friend WithEvents tkbLoop2Phase5Delta As System.Windows.Forms.TrackBar
    Friend WithEvents lblLoop2Phase7Delta As System.Windows.Forms.Label
    Friend WithEvents lblLoop2Phase6Delta As System.Windows.Forms.Label
    Friend WithEvents lblLoop2Phase5Delta As System.Windows.Forms.Label
    ''' <summary>
    ''' Field order in this list has no effect on where a control appears or on its tab order, which
    ''' come from control properties such as Location and TabIndex.
    ''' </summary>
    Friend WithEvents btnHelp As System.Windows.Forms.Button

#Region "Declarations"
    ''' <summary>
    ''' Dim at class level makes these fields Private to this form. As Single fields they hold 0.0
    ''' until they are assigned, so anything that reads them first sees zero volts.
    ''' </summary>
    Dim loop1Vin, loop1Vout As Single
    ''' <summary>
    ''' Loop 2 keeps its own input and output values, separate from loop 1's pair, so the two loops
    ''' can hold different voltages at the same time.
    ''' </summary>
    Dim loop2Vin, loop2Vout As Single


#End Region

#Region "Subroutines"

#End Region

End Class
