''' <summary>
''' Builds the LoopVoutUC rows for one device: one row for the "Manhattan" family and two for the
''' other listed families. The constructor must size LoopVout before the helper stores rows into it,
''' and the helper also sets this control's size and stacks the rows vertically.
''' </summary>
Public Class DeviceVoutUC

    Public LoopVout() As LoopVoutUC

#Region "Constructors"
    Public Sub New(ByVal index As Integer)

        ' Llamada necesaria para el Diseñador de Windows Forms.
        Me.InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Select Case GlobalVariables.Device(index).Family
            Case "Manhattan"
                ReDim LoopVout(0)

                AddManhattanVout(index)

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", _
                "SugarloafR1"
                ReDim LoopVout(1)
                AddEvsanorVout(index)
        End Select
    End Sub
#End Region

    Private Sub AddManhattanVout(ByVal index As Integer)
        Me.Width = 604
        Me.Height = 20

        Dim ctrl As LoopVoutUC = New LoopVoutUC(index, 0)
        ctrl.Location = New System.Drawing.Point(0, 0)
        LoopVout(0) = ctrl
        Me.Controls.Add(ctrl)
    End Sub
    Private Sub AddEvsanorVout(ByVal index As Integer)
        Me.Width = 604
        Me.Height = 40

        For i As Integer = 0 To 1
            Dim ctrl As LoopVoutUC = New LoopVoutUC(index, i)
            ' With Yscale 1.25, loop 1 is placed at y=25.
            ctrl.Location = New System.Drawing.Point(0, CInt(20 * i * GlobalVariables.Yscale))
            LoopVout(i) = ctrl
            Me.Controls.Add(ctrl)
        Next
    End Sub

End Class
