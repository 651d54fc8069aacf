' Declares the controls and shared values of a form that shows and edits output protection
' settings for two loops: overvoltage and undervoltage thresholds with their relative-threshold
' enables, a forced fixed overvoltage threshold, overtemperature labels, and a sensor enable
' checkbox. Each loop has a matching set of labels and combo boxes, so logic written for loop 1
' has a counterpart for loop 2. Every control is declared WithEvents, so any part of this partial
' class can attach handlers with Handles clauses. The two loop constants and the package string
' are the only state here outside the controls.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.DataVisualization.Charting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SugarloafR1Protection
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Labels such as this one hold no state of their own: whatever they display has to be set
    ''' elsewhere in the class.
    ''' </summary>
    Friend WithEvents lblL2OTP As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents grpVoutOVP As System.Windows.Forms.GroupBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lblFixedOVPThr As System.Windows.Forms.Label
    Friend WithEvents lblL1OVPThr As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents lblL2OVPThr As System.Windows.Forms.Label
    Friend WithEvents grpVoutUVP As System.Windows.Forms.GroupBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblL1UVPThr As System.Windows.Forms.Label
    Friend WithEvents lblL2UVPThr As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents lblL2EnRelativeUVP As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents lblL1EnRelativeUVP As System.Windows.Forms.Label
    Friend WithEvents lblL2EnRelativeOVP As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents lblL1EnRelativeOVP As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents lblForceFixedOVP As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    ''' <summary>
    ''' This checkbox sits beside the forced fixed threshold group, so changing one loop's
    ''' overvoltage behaviour may need both controls kept consistent.
    ''' </summary>
    Friend WithEvents chkEnFocedFixedOVP As System.Windows.Forms.CheckBox
    Friend WithEvents grpOVPForceFixedThreshold As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The combo boxes come in loop 2 and loop 1 pairs, so any change to one loop's choices should
    ''' be mirrored in its partner.
    ''' </summary>
    Friend WithEvents cboLoop2ReltiveUVPThrEn As System.Windows.Forms.ComboBox
    Friend WithEvents cboLoop1ReltiveUVPThrEn As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cboLoop2UvpThreshold As System.Windows.Forms.ComboBox
    Friend WithEvents cboLoop1UvpThreshold As System.Windows.Forms.ComboBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents cboLoop2ReltiveOVPThrEn As System.Windows.Forms.ComboBox
    Friend WithEvents cboLoop1ReltiveOVPThrEn As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboLoop2OvpThreshold As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents cboLoop1OvpThreshold As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' An ErrorProvider shows an icon and message beside a chosen control, for marking rejected
    ''' entries without a dialog.
    ''' </summary>
    Friend WithEvents epProtection As System.Windows.Forms.ErrorProvider
    Friend WithEvents chkTsen2En As System.Windows.Forms.CheckBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button

    'Global constants
    Const LOOP_1 As Integer = 0
    ''' <summary>
    ''' The loop constants are zero-based (0 and 1), so they can index two-element arrays or lists
    ''' directly.
    ''' </summary>
    Const LOOP_2 As Integer = 1

    ' =========
    ' Globals
    ' =========
    Dim packageConfig As String

End Class
