''' <summary>
''' Board status card of one device: its title and one LoopStatusUC row per loop.
''' </summary>
Public Class DeviceStatusUC
    ''' <summary>
    ''' One row per loop of the device, top to bottom.
    ''' </summary>
    Public LoopStatus() As LoopStatusUC

    Sub New(ByVal deviceIndex As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim numberOfLoops As Integer = Device(deviceIndex).NumberOfLoops
        ReDim LoopStatus(numberOfLoops - 1)
        For i As Integer = 0 To numberOfLoops - 1
            LoopStatus(i) = New LoopStatusUC
            LoopStatus(i).Location = New Point(5, 26 + 130 * i)
            Me.Controls.Add(LoopStatus(i))
        Next
        Me.Size = New Size(151, 29 + 130 * numberOfLoops)

    End Sub
End Class
