Imports BelbeTia.Hardware
Imports BelbeTia.SharedValue
Imports BelbeTia.StandardDialog
Imports BelbeTia.Utilities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RangeleyPowerSaving
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Single is a value type, so these readings are 0 until they are assigned, never Nothing.
    ''' </summary>
    Private loop1Vin As Single
    Private loop1Vout As Single
    Private loop2Vin As Single
    Private loop2Vout As Single

    ''' <summary>
    ''' Shows each loop's phase-shedding slider and label for phases 1 up to the loop's phase
    ''' count and hides the rest.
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
