Imports System.Math
Imports System.Net.IPAddress
Partial Public Class SvidMFEmulator
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Form Disign"
#End Region

#Region "Loop per Frame"

#End Region

#Region "Tests"

    ''' <summary>
    ''' Clears the frame list, loads the command set for the selected mode, runs it, waits, then
    ''' clears the list again.
    ''' </summary>
    Private Sub Initialize_251_Test()

        Dim tmpLpFrame As Integer = NoSvidFrame

        For intLpFrame As Integer = 1 To tmpLpFrame
            ' Always removes the first row, so the row count must be at least NoSvidFrame or
            ' Item(0) throws. With zero frames nothing is removed.
            Me.lvwSvidTool.Items().Item(0).Remove()
        Next
        NoSvidFrame = 0
        ' set to "0" for all Frame Number
        'and set numeric range from previous test
        Me.nudStLpFrame.Maximum = 0
        ' rebuild New SVID Frame List For Test
        If cboIntelMode.Text = "VR12.5" Then

            AddSVIDCommand("05", "30", "2")
            AddSVIDCommand("06", "FE", "2")
            AddSVIDCommand("01", "50", "200000")
            AddSVIDCommand("07", "10", "2")
            AddSVIDCommand("05", "34", "2")
            AddSVIDCommand("06", "00", "2")
            AddSVIDCommand("05", "30", "2")

        Else
            AddSVIDCommand("01", "50", "200000")
            AddSVIDCommand("07", "10", "2")
            AddSVIDCommand("05", "34", "2")
            AddSVIDCommand("06", "00", "2")
            AddSVIDCommand("05", "3A", "2")
            AddSVIDCommand("06", "25", "2")

        End If

        ' Run all
        Me.btnStRun.PerformClick()
        ' Only waits while the status label is orange, so the run must turn it orange before this
        ' check. DoEvents lets the form keep processing the run meanwhile.
        While Me.tssMessage.BackColor = Color.Orange
            Application.DoEvents()
        End While

        ' set to "0" for all Frame Number
        'and set numeric range from previous test


        Dim UpLpFrame = NoSvidFrame

        For intLpFrame As Integer = 1 To UpLpFrame
            Me.lvwSvidTool.Items().Item(0).Remove()
        Next
        NoSvidFrame = 0
        Me.nudStLpFrame.Maximum = 0

    End Sub

#End Region

#Region "Get Status"


    ''' <summary>
    ''' Unlike Initialize_251_Test, the frames stay in the list after the run.
    ''' </summary>
    Private Sub GetStatus_251()
        Dim tmpLpFrame As Integer = NoSvidFrame

        For intLpFrame As Integer = 1 To tmpLpFrame
            Me.lvwSvidTool.Items().Item(0).Remove()
        Next

        NoSvidFrame = 0
        ' set to "0" for all Frame Number
        'and set numeric range from previous test
        Me.nudStLpFrame.Maximum = 0
        AddSVIDCommand("07", "31", "2")
        AddSVIDCommand("07", "32", "2")
        AddSVIDCommand("07", "34", "2")
        AddSVIDCommand("07", "35", "2")
        ' Only the last status read depends on the mode.
        If cboIntelMode.Text = "VR12.5" Then
            AddSVIDCommand("07", "30", "2")
        Else
            AddSVIDCommand("07", "3A", "2")
        End If
        ' Run all
        Me.btnStRun.PerformClick()
        While Me.tssMessage.BackColor = Color.Orange
            Application.DoEvents()
        End While
    End Sub

#End Region

End Class
