' A designer-generated Windows Forms dialog that declares a numeric up-down, checkboxes, trackbars
' and labels for two loops, plus OK, Cancel, Apply and Help buttons and a status strip message
' label. Four Single fields hold an input and output value for each loop. The constructor runs
' InitializeComponent, and Dispose releases the components container before the base form.
' Importing System.Math lets its functions be called without qualification.
Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SaddlebackR1PowerSaving
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind to these controls' events; each field
    ''' holds Nothing until assigned.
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
    ''' Each of these starts at 0 until assigned.
    ''' </summary>
    Private loop1Vin As Single
    Private loop1Vout As Single
    Private loop2Vin As Single
    Private loop2Vout As Single

    ''' <summary>
    ''' InitializeComponent is called first, as the designer pattern expects, so the controls exist
    ''' before anything else uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' The container is released only on an explicit Dispose call, not from a finalizer,
            ' and only if it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
