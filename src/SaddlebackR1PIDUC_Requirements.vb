''' <summary>
''' A window that shows a caller's design requirements as summary lines and keeps them current while
''' it is open. The constructor stores references to text boxes and labels owned by the caller. Load
''' starts Timer1, and each tick re-reads their current text and rebuilds the summary labels. Edits
''' made on the calling form therefore appear here on the next tick without any further call.
''' </summary>
Public Class SaddlebackR1PIDUC_Requirements
    Private _FcoMinControl As TextBox
    Private _FcoControl As TextBox
    Private _FcoMaxControl As TextBox
    Private _FoControl As TextBox
    Private _FoMinControl As TextBox
    Private _Zero1Control As TextBox
    Private _Zero2Control As TextBox
    Private _FoMaxControl As TextBox
    Private _PMMinControl As TextBox
    Private _PMControl As TextBox
    Private _PMMaxControl As TextBox
    Private _GMMinControl As TextBox
    Private _GMControl As TextBox
    Private _GMMaxControl As TextBox
    Private _KdControl As Label
    Private _Kpole1Control As Label
    Private _Kpole2Control As Label
    Private _FactorMinControl As TextBox
    Private _FactorMaxControl As TextBox

    ''' <summary>
    ''' The constructor has already stored the control references by this point, so the first tick
    ''' can read them.
    ''' </summary>
    Private Sub AcadiaR1PIDUC_Requirements_Load(sender As Object, e As EventArgs) Handles Me.Load
        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Arguments are positional, so callers must keep this exact order, with FactorMin before the
    ''' three Kd/Kpole labels and FactorMax last.
    ''' </summary>
    Public Sub New(ByRef FcoMin As TextBox, ByRef txtFcoAT As TextBox, ByRef FcoMax As TextBox, ByRef FoAT As TextBox, ByRef FoMin As TextBox, ByRef txtZero1AT As TextBox, ByRef txtZero2AT As TextBox, ByRef FoMax As TextBox, ByRef PMMin As TextBox, ByRef txtPMAT As TextBox, ByRef PMMax As TextBox, ByRef GMMin As TextBox, ByRef txtGMAT As TextBox, ByRef GMMax As TextBox, ByRef FactorMin As TextBox, ByRef KdControl As Label, ByRef Kpole1Control As Label, ByRef Kpole2Control As Label, ByRef FactorMax As TextBox)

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

    ''' <summary>
    ''' The crossover, phase margin and gain margin lines join the text exactly as typed, so an
    ''' empty box leaves only its unit, as in "KHz &lt; KHz".
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        lblFcoReq.Text = "Crossover Frequency: " + _FcoMinControl.Text + "KHz < " + _FcoControl.Text + "KHz < " + _FcoMaxControl.Text + "KHz"
        Dim TempDZ As Single
        If _Zero1Control.Text <> "Imaginary" And _Zero2Control.Text <> "Imaginary" AndAlso IsNumeric(_Zero1Control.Text) AndAlso IsNumeric(_Zero2Control.Text) Then
            ' Text that is not numeric also leaves TempDZ at 0.
            If CSng(_Zero1Control.Text) > CSng(_Zero2Control.Text) Then
                ' The smaller zero is taken as the dominant one: zeros of 2.5 and 1.2 give TempDZ
                ' = 1.2.
                TempDZ = _Zero2Control.Text
            Else
                TempDZ = _Zero1Control.Text
            End If
        End If
        If IsNumeric(_FoMinControl.Text) AndAlso IsNumeric(_FoControl.Text) AndAlso IsNumeric(_FoMaxControl.Text) Then
            ' Both bounds are Fo scaled by the min/max factors, and the kHz zero is multiplied by
            ' 1000. FoMin 0.5, Fo 1000, FoMax 2 and TempDZ 1.2 give "500Hz < 1200.0Hz < 2000Hz".
            ' If any Fo field is not numeric, the label keeps its earlier text.
            lblDominantZeroReq.Text = "Dominant Zero: " & CDbl(_FoMinControl.Text) * CDbl(_FoControl.Text) & "Hz < " & Format(TempDZ * 1000, "0.0Hz") & " < " & CDbl(_FoMaxControl.Text) * CDbl(_FoControl.Text) & "Hz"
        End If
        lblPMReq.Text = "Phase Margin: " + _PMMinControl.Text + "degrees < " + _PMControl.Text + "degrees < " + _PMMaxControl.Text + "degrees"
        lblGMReq.Text = "Gain Margin: " + _GMMinControl.Text + "dB < " + _GMControl.Text + "dB < " + _GMMaxControl.Text + "dB"
        ' The product Kd × Kpole1 × Kpole2 is shown with three decimals, so 2 × 0.5 × 1.5 appears
        ' as 1.500.
        lblFactorReq.Text = "Factor: " & _FactorMinControl.Text & " < " & Format((CDbl(_KdControl.Text) * CDbl(_Kpole1Control.Text)) * CDbl(_Kpole2Control.Text), "0.000") & " < " & _FactorMaxControl.Text
    End Sub
End Class
