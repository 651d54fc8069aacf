Imports System.IO.Ports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EvsanorR1Protection
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents, so any method in this class can attach to these controls' events
    ''' through a Handles clause instead of wiring them by hand with AddHandler.
    ''' </summary>
    Friend WithEvents lblEnVinUVP As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents lblL1UVLowThr As System.Windows.Forms.Label
    Friend WithEvents lblL2UVHighThr As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    ''' <summary>
    ''' The three group boxes (grpOTP, grpVoutOVP, grpVoutUVP) each group one kind of protection
    ''' setting; the lbl fields show values, while the numbered labels carry no name that ties them
    ''' to a setting.
    ''' </summary>
    Friend WithEvents grpOTP As System.Windows.Forms.GroupBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents lblL1OTP As System.Windows.Forms.Label
    Friend WithEvents lblL2VRHOT As System.Windows.Forms.Label
    Friend WithEvents lblTSENS2 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents lblL1VRHOT As System.Windows.Forms.Label
    Friend WithEvents lblL2OTP As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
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

    'Constants
    Const LOOP_1 As Integer = 0
    ''' <summary>
    ''' LOOP_1 is 0 and LOOP_2 is 1. Together they fit a zero-based index with one slot per loop.
    ''' Changing either value moves every lookup that uses it, and giving both the same value would
    ''' make the two loops share one slot.
    ''' </summary>
    Const LOOP_2 As Integer = 1

    ''' <summary>
    ''' Runs when the form's Load event fires, which happens before the form is first shown.
    ''' RestoreProtection receives the form itself and runs first, so the four handler calls after
    ''' it act on whatever state it leaves.
    ''' </summary>
    Private Sub Protection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RestoreProtection(Me)
        ' The scroll handlers are called directly with Nothing as both sender and event args, not
        ' by a user scroll, so they must not read either argument; each call runs the same code a
        ' real scroll would.
        trkLoop1MaxTemp_Scroll(Nothing, Nothing)
        trkLoop2MaxTemp_Scroll(Nothing, Nothing)
        ' The two threshold handlers, one per loop, are run the same way as the two temperature
        ' handlers above.
        trkLoop1OVtpThresh_Scroll(Nothing, Nothing)
        trkLoop2OvtpThresh_Scroll(Nothing, Nothing)
    End Sub

End Class
