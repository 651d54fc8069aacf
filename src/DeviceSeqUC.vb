''' <summary>
''' Builds the stack of LoopSeqUC rows for one device, picking the row count from the device's
''' family string. The constructor sizes LoopSeq before a helper fills it, and the helper also sets
''' this control's size and adds each row to Controls.
''' </summary>
Public Class DeviceSeqUC

    Public LoopSeq() As LoopSeqUC

    Public Sub New(ByVal index As Integer)

        ' Llamada necesaria para el Diseñador de Windows Forms.
        Me.InitializeComponent()

        ' A family not listed in either case leaves LoopSeq as Nothing and adds no rows.
        Select Case GlobalVariables.Device(index).Family
            Case "Manhattan"
                ReDim LoopSeq(0)

                AddManhattanSeq(index)

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", _
                "SugarloafR1"
                ReDim LoopSeq(1)
                AddEvsanorSeq(index)
        End Select
       
    End Sub
    Private Sub AddManhattanSeq(ByVal index As Integer)

        Me.Width = 704
        Me.Height = 20

        Dim ctrl As LoopSeqUC = New LoopSeqUC(index, 0)
        ctrl.Location = New System.Drawing.Point(0, 0)
        LoopSeq(0) = ctrl
        Me.Controls.Add(ctrl)
    End Sub

    Private Sub AddEvsanorSeq(ByVal index As Integer)

        Me.Width = 704
        Me.Height = 40

        For i As Integer = 0 To 1
            Dim ctrl As LoopSeqUC = New LoopSeqUC(index, i)
            ' Rows sit 20 units apart, scaled by Yscale; with Yscale 1.5, loop 1 lands at y=30.
            ctrl.Location = New System.Drawing.Point(0, CInt(20 * i * GlobalVariables.Yscale))
            LoopSeq(i) = ctrl
            Me.Controls.Add(ctrl)
        Next
    End Sub

End Class
