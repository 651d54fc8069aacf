' Declares the fields of a Windows Forms form for protection settings: OVP and UVP threshold combo
' boxes for loop 1 and loop 2, their relative-threshold enables, a forced fixed OVP checkbox and
' group box, a TSEN2 checkbox, read-out labels and an ErrorProvider. Each control is a Friend
' WithEvents field, so handlers can bind to its events through Handles clauses. Two constants give
' the loop indices.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SugarloafR0Protection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing assigns this field here, so it holds Nothing until a value is set.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach each control, not only this form.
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
    Friend WithEvents chkEnFocedFixedOVP As System.Windows.Forms.CheckBox
    Friend WithEvents grpOVPForceFixedThreshold As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each setting has a Loop1 and a Loop2 combo box, so keep the pair in step when adding or
    ''' renaming one.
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
    ''' An ErrorProvider can mark a control with an error icon and message through SetError.
    ''' </summary>
    Friend WithEvents epProtection As System.Windows.Forms.ErrorProvider
    Friend WithEvents chkTsen2En As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' With no As clause, these constants take Integer from their literals and are Private by
    ''' default. The values 0 and 1 index loop 1 and loop 2 from zero.
    ''' </summary>
    Const LOOP_1 = 0
    Const LOOP_2 = 1

    ''' <summary>
    ''' A Dim field is Private by default, and this String is Nothing until something assigns it.
    ''' </summary>
    Dim packageConfig As String

End Class
