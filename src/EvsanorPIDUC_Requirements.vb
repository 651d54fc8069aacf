''' <summary>
''' Shows a window that mirrors requirement ranges held in controls owned by another form. The
''' constructor stores references to those text boxes and labels, and once the form loads a timer
''' repeatedly rebuilds five summary labels from their current text. Nothing is written back, and
''' each tick reads the caller's controls afresh, so edits made there appear here on the next tick.
''' </summary>
Public Class EvsanorPIDUC_Requirements
    ''' <summary>
    ''' References to the caller's controls, kept so that each tick reads their live text instead of
    ''' a snapshot taken at construction.
    ''' </summary>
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
    ''' Polling starts only on load, so the summary labels keep their designer text until the form
    ''' is shown.
    ''' </summary>
    Private Sub AcadiaR1PIDUC_Requirements_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Timer1.Start()
    End Sub


    ''' <summary>
    ''' Every control passed in must be non-null, since each tick reads the Text of all of them.
    ''' </summary>
    Public Sub New(ByRef FcoMin As TextBox, ByRef txtFcoAT As TextBox, ByRef FcoMax As TextBox, ByRef FoAT As TextBox, ByRef FoMin As TextBox, ByRef txtZero1AT As TextBox, ByRef txtZero2AT As TextBox, ByRef FoMax As TextBox, ByRef PMMin As TextBox, ByRef txtPMAT As TextBox, ByRef PMMax As TextBox, ByRef GMMin As TextBox, _
                   ByRef txtGMAT As TextBox, ByRef GMMax As TextBox, ByRef FactorMin As TextBox, ByRef KdControl As Label, ByRef Kpole1Control As Label, ByRef Kpole2Control As Label, ByRef FactorMax As TextBox)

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

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        'Places Requirement Text Boxes into requirements Window
        lblFcoReq.Text = "Crossover Frequency: " & _FcoMinControl.Text & "KHz < " & _FcoControl.Text & "KHz < " & _FcoMaxControl.Text & "KHz"
        ' Stays 0 when either zero reads "Imaginary", so the dominant zero then shows as 0.0Hz.
        Dim Zerotemp As Single
        If (_Zero1Control.Text <> "Imaginary") And (_Zero2Control.Text <> "Imaginary") Then
            ' Picks the smaller of the two real zeros; for example, 2.5 and 1.2 give 1.2, which is
            ' shown below as 1200.0Hz.
            If CType(_Zero1Control.Text, Single) > CType(_Zero2Control.Text, Single) Then
                Zerotemp = _Zero2Control.Text
            Else
                Zerotemp = _Zero1Control.Text
            End If
        End If
        ' The bounds are the min and max factors times the Fo text; for example, factors 0.5 and 2
        ' with Fo 10 give 5Hz and 20Hz.
        lblDominantZeroReq.Text = "Dominant Zero: " & CType(_FoMinControl.Text, Double) * CType(_FoControl.Text, Double) & "Hz < " & Format(Zerotemp * 1000, "0.0Hz") & " < " & CType(_FoMaxControl.Text, Double) * CType(_FoControl.Text, Double) & "Hz"
        lblPMReq.Text = "Phase Margin: " & _PMMinControl.Text & "degrees < " & _PMControl.Text & "degrees < " & _PMMaxControl.Text & "degrees"
        lblGMReq.Text = "Gain Margin: " & _GMMinControl.Text & "dB < " & _GMControl.Text & "dB < " & _GMMaxControl.Text & "dB"
        ' The middle value is the product of the three label values; for example, 2, 0.5 and 3 are
        ' shown as 3.000.
        lblFactorReq.Text = "Factor: " & _FactorMinControl.Text & " < " & Format(CType(_KdControl.Text, Double) * CType(_Kpole1Control.Text, Double) * CType(_Kpole2Control.Text, Double), "0.000") & " < " & _FactorMaxControl.Text

    End Sub
End Class
