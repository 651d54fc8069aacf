Partial Public Class SugarloafR1ConfigurationChecker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the check recipe the combo box selects on the register values held for the device and
    ''' lists what it found: errors in the upper list, warnings (with a tick box) in the lower one.
    ''' </summary>
    Private Sub btnChecker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChecker.Click
        ' Room for every check of the longest recipe (282 in the LANLETRA SVI2 14+2 one).
        ReDim ErrorItemCheckList(299)
        ReDim WarningItemCheckList(299)
        noErrorItem = 0
        noWarningItem = 0

        Select Case cboSelectConfigMode.SelectedIndex
            Case 0
                CheckLANLETRA_SVI2_14Plus2()
            Case 1
                CheckLANLETRA_SVI2_14Plus0()
            Case 2
                CheckPMBus_AVS_14Plus2()
            Case 3
                CheckPMBus_AVS_14Plus0()
            Case 4
                Checknvidia_14Plus2()
            Case 5
                Checknvidia_14Plus0()
        End Select

        lvwErrorItems.Items.Clear()
        For i As Integer = 0 To noErrorItem - 1
            Dim item As ListViewItem = lvwErrorItems.Items.Add(ErrorItemCheckList(i).Register.Name)
            item.SubItems.Add(ErrorItemCheckList(i).Value.ToString)
            item.SubItems.Add(ErrorItemCheckList(i).NewValue.ToString)
            item.SubItems.Add(ErrorItemCheckList(i).Explained)
        Next

        lvwWarningItems.CheckBoxes = True
        lvwWarningItems.Items.Clear()
        For i As Integer = 0 To noWarningItem - 1
            Dim item As ListViewItem = lvwWarningItems.Items.Add("")
            item.SubItems.Add(WarningItemCheckList(i).Register.Name)
            item.SubItems.Add(WarningItemCheckList(i).Value.ToString)
            item.SubItems.Add(WarningItemCheckList(i).NewValue.ToString)
            item.SubItems.Add(WarningItemCheckList(i).Explained)
            item.Checked = chkWarningItemCheckAll.Checked
        Next

    End Sub

    ''' <summary>
    ''' Puts the suggested value of every error item and of every ticked warning item in the
    ''' registers, writes the device, then checks again.
    ''' </summary>
    Private Sub btnFix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFix.Click
        For i As Integer = 0 To noErrorItem - 1
            UpdateWordRegisterValue(SelectedDeviceIndex, ErrorItemCheckList(i).Register, ErrorItemCheckList(i).NewValue)
        Next
        For i As Integer = 0 To noWarningItem - 1
            If lvwWarningItems.Items(i).Checked Then
                UpdateWordRegisterValue(SelectedDeviceIndex, WarningItemCheckList(i).Register, WarningItemCheckList(i).NewValue)
            End If
        Next

        If Device(SelectedDeviceIndex).i2cOK = 2 And tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            Dim status As Integer = i2cWriteSugarloafR1Device()
            If status = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf status = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
            tssMessage.BackColor = Color.White
        End If

        btnChecker_Click(sender, e)
    End Sub

End Class
