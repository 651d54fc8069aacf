Public Class MapViewComparator
    'Object variables for the user controls
    Private f1 As MapViewComparatorUC
    Private f2 As MapViewComparatorUC

    'String Arrays to hold the buffer data
    Dim f1Buffer As String()
    Dim f2Buffer As String()


    'Perform compare and makes the changes highlighted RED to indicate a compare difference
    Public Sub PerformCompare()
        ' Families other than these two load but are never compared, so no cell turns red.
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor"
                'Iteration 1: Phase I
                For i As Integer = 0 To 191
                    For j As Integer = 0 To 7
                        ' Column 0 is skipped, and values start at column j + 1.
                        Dim f1s As String = f1.dgvRegisterMap.Item(j + 1, i).Value.ToString()
                        Dim f2s As String = f2.dgvRegisterMap.Item(j + 1, i).Value.ToString()
                        If f1s <> f2s Then
                            f1.dgvRegisterMap.Item(j + 1, i).Style.BackColor = Color.Tomato
                            f2.dgvRegisterMap.Item(j + 1, i).Style.BackColor = Color.Tomato
                        End If
                    Next
                Next
            Case "Manhattan"
                'Iteration 1: Phase I
                For i As Integer = 0 To 15
                    For j As Integer = 0 To 15
                        Dim f1s As String = f1.dgvRegisterMap.Item(j + 1, i).Value.ToString()
                        Dim f2s As String = f2.dgvRegisterMap.Item(j + 1, i).Value.ToString()
                        If f1s <> f2s Then
                            f1.dgvRegisterMap.Item(j + 1, i).Style.BackColor = Color.Tomato
                            f2.dgvRegisterMap.Item(j + 1, i).Style.BackColor = Color.Tomato
                        End If
                    Next
                Next
        End Select

    End Sub

    'Constructor
    Public Sub New(ByVal config1Buffer As String(), ByVal config2Buffer As String())
        InitializeComponent()

        ' The buffers are kept until Load, because the controls that show them are created there.
        f1Buffer = config1Buffer
        f2Buffer = config2Buffer
    End Sub

    'Loads the configurations into the two MapViewComparatorUC controls and compares them
    Public Sub UpdateConfig(ByVal updateBuffer1Values() As String, ByVal updateBuffer2Values() As String)
        f1.loadConfig(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family, updateBuffer1Values)
        f2.loadConfig(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family, updateBuffer2Values)
        PerformCompare()
    End Sub

    'Synchronize scrolling
    'Updates the second form scrolbar based on the first form
    Private Sub f1SynchronizeScrolling()
        f2.dgvRegisterMap.FirstDisplayedScrollingRowIndex = f1.dgvRegisterMap.FirstDisplayedScrollingRowIndex
        f2.dgvRegisterMap.HorizontalScrollingOffset = f1.dgvRegisterMap.HorizontalScrollingOffset
    End Sub
    'Updates the first form scrolbar based on the second form
    Private Sub f2SynchronizeScrolling()
        f1.dgvRegisterMap.FirstDisplayedScrollingRowIndex = f2.dgvRegisterMap.FirstDisplayedScrollingRowIndex
        f1.dgvRegisterMap.HorizontalScrollingOffset = f2.dgvRegisterMap.HorizontalScrollingOffset
    End Sub
    'Creates the two user controls, loads the configurations into them and synchronizes their scrolling
    Private Sub AcadiaComparator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        f1 = New MapViewComparatorUC(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
        f1.Location = New Point(CInt(5 * GlobalVariables.Xscale), CInt(12 * GlobalVariables.Yscale))
        Me.Controls.Add(f1)
        f2 = New MapViewComparatorUC(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family)
        ' The second map sits 515 units to the right, scaled like the first.
        f2.Location = New Point(CInt(515 * GlobalVariables.Xscale), CInt(12 * GlobalVariables.Yscale))
        Me.Controls.Add(f2)

        ' Compare only after both controls exist and are on the form, because the compare reads
        ' cells from both grids.
        UpdateConfig(f1Buffer, f2Buffer)

        ' Scroll handlers are attached after both grids are loaded, since each handler writes into
        ' the other grid.
        AddHandler f1.dgvRegisterMap.Scroll, AddressOf f1SynchronizeScrolling
        AddHandler f2.dgvRegisterMap.Scroll, AddressOf f2SynchronizeScrolling
    End Sub
    'When the window is closed by the user, it simply hides the window using the Hide() method
    Private Sub AcadiaMapViewComparator_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only owner closing, an application exit call, Windows shutdown/logoff or task manager
        ' really closes the form. Every other reason, including the user's close button, is
        ' cancelled and the form is hidden so it can be shown again.
        If Not (e.CloseReason = CloseReason.FormOwnerClosing) And Not (e.CloseReason = CloseReason.ApplicationExitCall) And Not (e.CloseReason = CloseReason.WindowsShutDown) And Not (e.CloseReason = CloseReason.TaskManagerClosing) Then
            e.Cancel = True       ' Close only when the application is going away.
            Me.Hide()
        End If
    End Sub
End Class
