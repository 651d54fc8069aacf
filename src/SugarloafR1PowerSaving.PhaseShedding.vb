Partial Public Class SugarloafR1PowerSaving

    ''' <summary>
    ''' Shows the phase shedding track bars and labels of each loop only up to the loop's phase
    ''' count.
    ''' </summary>
    Private Sub DisplayPhaseShedding()
        For loopNo As Integer = 0 To 1
            Dim phases As Integer = Device(SelectedDeviceIndex).LoopNumber(loopNo).NumberOfPhases
            Dim grp As GroupBox = If(loopNo = 0, grpLoop1PhaseShedding, grpLoop2PhaseShedding)
            For Each ctrl As Control In grp.Controls
                Dim name As String = ctrl.Name.Replace("tkbLoop" & (loopNo + 1).ToString & "Phase", "").Replace("lblLoop" & (loopNo + 1).ToString & "Phase", "")
                Dim phase As Integer
                If Integer.TryParse(name.Replace("Thresh", "").Replace("Delta", ""), phase) Then
                    ctrl.Visible = (phase <= phases)
                End If
            Next
        Next
    End Sub

End Class
