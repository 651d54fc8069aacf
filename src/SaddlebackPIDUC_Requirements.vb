''' <summary>
''' A requirements window that shows design limits next to current values read live from controls
''' owned by another form. The constructor stores references to those controls. Load starts Timer1,
''' and each tick rebuilds the requirement labels from the controls' current text. The labels
''' therefore follow edits made elsewhere for as long as this window stays open.
''' </summary>
Public Class SaddlebackPIDUC_Requirements

    Private Sub AcadiaR1PIDUC_Requirements_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Timer1.Start()

    End Sub

    ''' <summary>
    ''' The controls are only stored here; their text is read on every tick rather than copied once.
    ''' </summary>
    Sub New(ByRef FcoMin As TextBox, ByRef txtFcoAT As TextBox, ByRef FcoMax As TextBox, ByRef FoAT As TextBox, ByRef FoMin As TextBox, ByRef txtZero1AT As TextBox, ByRef txtZero2AT As TextBox, ByRef FoMax As TextBox, ByRef PMMin As TextBox, ByRef txtPMAT As TextBox, ByRef PMMax As TextBox, ByRef GMMin As TextBox, ByRef txtGMAT As TextBox, ByRef GMMax As TextBox, ByRef FactorMin As TextBox, ByRef KdControl As Label, ByRef Kpole1Control As Label, ByRef Kpole2Control As Label, ByRef FactorMax As TextBox)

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

    Dim _FcoMinControl As TextBox
    Dim _FcoControl As TextBox
    Dim _FcoMaxControl As TextBox
    Dim _FoControl As TextBox
    Dim _FoMinControl As TextBox
    Dim _Zero1Control As TextBox
    Dim _Zero2Control As TextBox
    Dim _FoMaxControl As TextBox
    Dim _PMMinControl As TextBox
    Dim _PMControl As TextBox
    Dim _PMMaxControl As TextBox
    Dim _GMMinControl As TextBox
    Dim _GMControl As TextBox
    Dim _GMMaxControl As TextBox
    Dim _KdControl As Label
    Dim _Kpole1Control, _Kpole2Control As Label
    Dim _FactorMinControl As TextBox
    Dim _FactorMaxControl As TextBox

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' This line only joins strings, so it sits outside the Try and still updates when the
        ' numeric lines below fail.
        lblFcoReq.Text = "Crossover Frequency: " & _FcoMinControl.Text & "KHz < " & _FcoControl.Text & "KHz < " & _FcoMaxControl.Text & "KHz"
        ' Zero is local, so each tick it starts at 0 and stays 0 when either zero reads
        ' "Imaginary".
        Dim Zero As Single
        ' The labels are set in order, so a failed conversion leaves the earlier ones updated and
        ' the later ones unchanged.
        Try
            If _Zero1Control.Text <> "Imaginary" And _Zero2Control.Text <> "Imaginary" Then
                ' This keeps the smaller zero: "2.5" and "1.2" give 1.2, which shows as
                ' "1200.0Hz".
                If CSng(_Zero1Control.Text) > CSng(_Zero2Control.Text) Then
                    Zero = _Zero2Control.Text
                Else : Zero = _Zero1Control.Text
                End If
            End If
            ' The limits multiply the two texts by implicit conversion: min "0.5" with Fo "20"
            ' gives "10Hz".
            lblDominantZeroReq.Text = "Dominant Zero: " & _FoMinControl.Text * _FoControl.Text & "Hz < " & Format(Zero * 1000, "0.0Hz") & " < " & _FoMaxControl.Text * _FoControl.Text & "Hz"
            lblPMReq.Text = "Phase Margin: " & _PMMinControl.Text & "degrees < " & _PMControl.Text & "degrees < " & _PMMaxControl.Text & "degrees"
            lblGMReq.Text = "Gain Margin: " & _GMMinControl.Text & "dB < " & _GMControl.Text & "dB < " & _GMMaxControl.Text & "dB"
            ' The displayed value is the product of the three label texts, rounded to three
            ' decimals.
            lblFactorReq.Text = "Factor: " & _FactorMinControl.Text & " < " & Format(_KdControl.Text * _Kpole1Control.Text * _Kpole2Control.Text, "0.000") & " < " & _FactorMaxControl.Text
        Catch ex As InvalidCastException
            ' The other window's text is not numeric right now; keep the labels until a later tick.
        End Try

    End Sub
End Class
