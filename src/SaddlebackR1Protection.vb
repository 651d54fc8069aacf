''' <summary>
''' This class handles the protection 
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SaddlebackR1Protection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared without an initializer, so it stays Nothing until some code assigns a container to
    ''' it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses,
    ''' and assigning a new control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents lblL2OTP As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    ''' <summary>
    ''' Controls from here through cboLoop1OvpThreshold mostly come in Loop1/Loop2 or L1/L2 pairs by
    ''' name, so a change made for one loop usually needs the matching change for the other.
    ''' </summary>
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
    ''' The field name is spelled chkEnFocedFixedOVP, and any code that refers to it must use that
    ''' exact spelling.
    ''' </summary>
    Friend WithEvents chkEnFocedFixedOVP As System.Windows.Forms.CheckBox
    Friend WithEvents grpOVPForceFixedThreshold As System.Windows.Forms.GroupBox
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
    ''' An ErrorProvider shows an icon with a message beside a control once SetError is called for
    ''' that control, and keeps showing it until the message is cleared.
    ''' </summary>
    Friend WithEvents epProtection As System.Windows.Forms.ErrorProvider

    'Loop instances
    Const LOOP_1 As Integer = 0
    ''' <summary>
    ''' A Const with no access modifier is Private here. The loops are numbered from zero, with
    ''' LOOP_1 as 0 and LOOP_2 as 1, so these values can index zero-based arrays or lists directly.
    ''' </summary>
    Const LOOP_2 As Integer = 1

End Class
