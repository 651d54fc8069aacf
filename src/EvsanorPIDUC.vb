' Declares the designer-generated half of a partial Windows Forms user control. It holds the
' voltage spinners, the capacitor-bank spinners, labels, group boxes, picture boxes, the preset
' track bar, the buttons and an output-impedance tab page, plus private numeric state. Fields
' declared here hold no assigned values, so numbers start at zero and the Boolean at False until
' other code of the class sets them.
Imports System.Numerics

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EvsanorPIDUC
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets Handles clauses elsewhere in the class bind to them.
    ''' Assigning a different control to one of these fields moves those handlers from the old
    ''' instance to the new one.
    ''' </summary>
    Friend WithEvents nudVin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label535 As System.Windows.Forms.Label
    Friend WithEvents Label536 As System.Windows.Forms.Label
    Friend WithEvents lblHsMosfet As System.Windows.Forms.Label
    Friend WithEvents nudVout As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLsMosfet As System.Windows.Forms.Label
    Friend WithEvents Label523 As System.Windows.Forms.Label
    Friend WithEvents Label526 As System.Windows.Forms.Label
    Friend WithEvents grpMLCC1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Banks 2 and 4 each have quantity, capacitance, ESR and ESL spinners, while bank 1 has only a
    ''' quantity spinner declared. Code that loops over banks cannot assume every bank has all four
    ''' fields.
    ''' </summary>
    Friend WithEvents nudBank4ESL As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents nudBank4ESR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents nudBank4Cap As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents nudBank4Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpBulk As System.Windows.Forms.GroupBox
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents nudBank1Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpMLCC2 As System.Windows.Forms.GroupBox
    Friend WithEvents nudBank2ESL As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents nudBank2ESR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents nudBank2Cap As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label159 As System.Windows.Forms.Label
    Friend WithEvents Label185 As System.Windows.Forms.Label
    Friend WithEvents Label186 As System.Windows.Forms.Label
    Friend WithEvents nudBank2Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnSavePID As System.Windows.Forms.Button
    Friend WithEvents lblPreset As System.Windows.Forms.Label
    Friend WithEvents trkPreset As System.Windows.Forms.TrackBar
    Friend WithEvents btnLoadPID As System.Windows.Forms.Button
    Friend WithEvents tabOutputImpedance As System.Windows.Forms.TabPage
    Friend WithEvents picZoutPlot As System.Windows.Forms.PictureBox
    Friend WithEvents btnPoleZero2Pid As System.Windows.Forms.Button

    Private _loopNumber As Integer

    ''' <summary>
    ''' These values are Single, so they carry about seven significant decimal digits. Results
    ''' computed with Double lose precision when stored here.
    ''' </summary>
    Private Kp As Single
    Private ki As Single
    Private Kd As Single
    Private lpf0 As Single
    Private lpf1 As Single
    Private lpf2 As Single

    ''' <summary>
    ''' switchingFreq and Fsw are separate fields of the same type, and nothing shown links them.
    ''' Setting one leaves the other unchanged.
    ''' </summary>
    Private switchingFreq As Single
    Private numberOfPhases As Integer
    Private Fsw As Single
    Private loadlineBW As Single
    Private loadlineEn As Boolean
    Private loadline As Single
    Private bodeCrossoverFreq As Single
    Private bodePhaseMargin As Single
    Private bodeGainMargin As Single

    Private L, DCR As Single

    ''' <summary>
    ''' Both maxima start at zero until other code of the class assigns them.
    ''' </summary>
    Private ZoutOLMax As Single
    Private ZoutMax As Single

End Class
