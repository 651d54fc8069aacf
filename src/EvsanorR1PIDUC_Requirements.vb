''' <summary>
''' Shows a read-only summary of the compensator requirements by rebuilding each label from
''' TextBoxes and Labels that belong to another form. The constructor keeps references to those
''' controls. The Load handler starts Timer1, and every tick re-reads their current Text. Edits made
''' on the other form therefore appear here on the next tick, without any explicit notification
''' between the forms.
''' </summary>
Public Class EvsanorR1PIDUC_Requirements

    Private Sub AcadiaR1PIDUC_Requirements_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The refresh starts only once the form loads, so the control references stored by the
        ' constructor are already set before the first tick reads them.
        Timer1.Start()
    End Sub

    Private _FcoMinControl As System.Windows.Forms.TextBox
    Private _FcoControl As TextBox
    Private _FcoMaxControl As System.Windows.Forms.TextBox
    Private _FoControl As System.Windows.Forms.TextBox
    Private _FoMinControl As System.Windows.Forms.TextBox
    Private _Zero1Control As System.Windows.Forms.TextBox
    Private _Zero2Control As System.Windows.Forms.TextBox
    Private _FoMaxControl As System.Windows.Forms.TextBox
    Private _PMMinControl As System.Windows.Forms.TextBox
    Private _PMControl As System.Windows.Forms.TextBox
    Private _PMMaxControl As System.Windows.Forms.TextBox
    Private _GMMinControl As System.Windows.Forms.TextBox
    Private _GMControl As System.Windows.Forms.TextBox
    Private _GMMaxControl As System.Windows.Forms.TextBox
    Private _KdControl As System.Windows.Forms.Label
    Private _Kpole1Control As System.Windows.Forms.Label
    Private _Kpole2Control As System.Windows.Forms.Label
    Private _FactorMinControl As System.Windows.Forms.TextBox
    Private _FactorMaxControl As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The parameters are ByRef, but only their references are copied into the fields, and the
    ''' callers' variables are never reassigned here.
    ''' </summary>
    Public Sub New(ByRef FcoMin As System.Windows.Forms.TextBox, ByRef txtFcoAT As TextBox, ByRef FcoMax As System.Windows.Forms.TextBox, ByRef FoAT As System.Windows.Forms.TextBox, ByRef FoMin As System.Windows.Forms.TextBox, ByRef txtZero1AT As System.Windows.Forms.TextBox, ByRef txtZero2AT As System.Windows.Forms.TextBox, ByRef FoMax As System.Windows.Forms.TextBox, ByRef PMMin As System.Windows.Forms.TextBox, ByRef txtPMAT As System.Windows.Forms.TextBox, ByRef PMMax As System.Windows.Forms.TextBox, ByRef GMMin As System.Windows.Forms.TextBox, ByRef txtGMAT As System.Windows.Forms.TextBox, ByRef GMMax As System.Windows.Forms.TextBox, ByRef FactorMin As System.Windows.Forms.TextBox, ByRef KdControl As System.Windows.Forms.Label, ByRef Kpole1Control As System.Windows.Forms.Label, ByRef Kpole2Control As System.Windows.Forms.Label, ByRef FactorMax As System.Windows.Forms.TextBox)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _FcoMinControl = FcoMin
        _FcoControl = txtFcoAT
        _FcoMaxControl = FcoMax
        _FoControl = FoAT
        _FoMinControl = FoMin
        _Zero1Control = txtZero1AT
        _Zero2Control = txtZero2AT
        _FoMaxControl = FoMax
        _PMMinControl = PMMin
        _PMControl = txtPMAT
        _PMMaxControl = PMMax
        _GMMinControl = GMMin
        _GMControl = txtGMAT
        _GMMaxControl = GMMax
        _FactorMinControl = FactorMin
        _KdControl = KdControl
        _Kpole1Control = Kpole1Control
        _Kpole2Control = Kpole2Control
        _FactorMaxControl = FactorMax
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The range values are concatenated exactly as typed, so this label shows whatever strings
        ' the fields hold, even non-numeric ones.
        lblFcoReq.Text = "Crossover Frequency: " & _FcoMinControl.Text & "KHz < " & _FcoControl.Text & "KHz < " & _FcoMaxControl.Text & "KHz"
        Dim DominentZero As Single
        ' Either zero field may hold "Imaginary", and in that case DominentZero stays 0 and
        ' displays as 0.0Hz. When both are numeric, the smaller one is used, so 2.5 and 4 gives
        ' 2.5.
        If _Zero1Control.Text <> "Imaginary" And _Zero2Control.Text <> "Imaginary" Then
            If CSng(_Zero1Control.Text) > CSng(_Zero2Control.Text) Then
                DominentZero = CSng(_Zero2Control.Text)
            Else
                DominentZero = CSng(_Zero1Control.Text)
            End If
        End If
        ' Multiplying the string fields makes VB convert them to numbers, so FoMin 0.5 and Fo 1200
        ' gives 600Hz. Non-numeric text makes that conversion throw on this tick. The zero is
        ' scaled by 1000, so 2.5 displays as 2500.0Hz.
        lblDominantZeroReq.Text = "Dominant Zero: " & _FoMinControl.Text * _FoControl.Text & "Hz < " & Format(DominentZero * 1000, "0.0Hz") & " < " & _FoMaxControl.Text * _FoControl.Text & "Hz"
        lblPMReq.Text = "Phase Margin: " & _PMMinControl.Text & "degrees < " & _PMControl.Text & "degrees < " & _PMMaxControl.Text & "degrees"
        lblGMReq.Text = "Gain Margin: " & _GMMinControl.Text & "dB < " & _GMControl.Text & "dB < " & _GMMaxControl.Text & "dB"
        ' The factor is the product of the three label texts converted to numbers, shown to three
        ' decimals, so 2, 0.5 and 3 display as 3.000.
        lblFactorReq.Text = "Factor: " & _FactorMinControl.Text & " < " & Format(_KdControl.Text * _Kpole1Control.Text * _Kpole2Control.Text, "0.000") & " < " & _FactorMaxControl.Text
    End Sub
End Class
