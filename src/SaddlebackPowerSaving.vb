' Declares a Windows Forms dialog with controls for two loops (track bars, labels, check boxes and
' a numeric up/down), plus Apply, OK, Cancel and Help buttons and a status-strip message label.
' The constructor runs InitializeComponent, and Dispose releases the components container before
' calling the base form's Dispose.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SaddlebackPowerSaving
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets handlers declared with Handles clauses bind to these controls, and
    ''' assigning a new control to a field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents nudLoop1LeTh As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblLoop1LeTh As System.Windows.Forms.Label
    Friend WithEvents chkLoop1AutoPsMode As System.Windows.Forms.CheckBox
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblDriverType As System.Windows.Forms.Label
    Friend WithEvents tkbLoop2Phase3Delta As System.Windows.Forms.TrackBar
    Friend WithEvents tkbLoop2Phase2Delta As System.Windows.Forms.TrackBar
    Friend WithEvents lblLoop2Phase3Delta As System.Windows.Forms.Label
    Friend WithEvents lblLoop2Phase2Delta As System.Windows.Forms.Label
    Friend WithEvents lblLoop2Vout As System.Windows.Forms.Label
    Friend WithEvents lblLoop2Vin As System.Windows.Forms.Label
    Friend WithEvents lblLoop1Vout As System.Windows.Forms.Label
    Friend WithEvents lblLoop1Vin As System.Windows.Forms.Label
    Friend WithEvents chkLoop2DoubleDEPulseWidth As System.Windows.Forms.CheckBox
    Friend WithEvents chkLoop1DoubleDEPulseWidth As System.Windows.Forms.CheckBox
    Friend WithEvents tkbLoop2Phase4Delta As System.Windows.Forms.TrackBar
    Friend WithEvents lblLoop2Phase4Delta As System.Windows.Forms.Label
    Friend WithEvents tkbLoop1Phase9Delta As System.Windows.Forms.TrackBar
    Friend WithEvents lblLoop1Phase9Delta As System.Windows.Forms.Label
    Friend WithEvents tkbLoop1Phase8Delta As System.Windows.Forms.TrackBar
    Friend WithEvents lblLoop1Phase8Delta As System.Windows.Forms.Label

    ''' <summary>
    ''' Like the other three Single fields, this starts at 0 until assigned.
    ''' </summary>
    Private loop1Vin As Single

    Private loop1Vout As Single

    Private loop2Vin As Single

    Private loop2Vout As Single

    ''' <summary>
    ''' Control fields hold Nothing until assigned, so InitializeComponent runs first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed resources are released only when disposing is True; during finalization the
            ' container is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form's cleanup still runs if disposing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
