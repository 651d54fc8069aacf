' Runs the wizard's design-inputs page. It keeps the two loops' phase counts and the input-voltage
' limits consistent, and enables each loop's controls only while that loop has phases. To commit a
' design, it runs SaveSettings, calls KeepDeviceIdentity, then puts DeviceInDesign into the
' selected Device slot. It also writes over I2C when the button reads "Write to Device". The
' writtenToGUIOrDevice flag set here, together with savedToFiles, is polled by a timer that shows
' or hides Quit.
Partial Public Class SaddlebackR1DesignWizard
    Inherits System.Windows.Forms.Form

    Private Sub nudLoop1Phases_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1Phases.ValueChanged
        ' The two loops share a cap of 10 phases, and loop 2 absorbs any excess: loop 1 raised to
        ' 7 with loop 2 at 5 sets loop 2 to 3.
        If nudLoop1Phases.Value + nudLoop2Phases.Value > 10 Then SetValue(nudLoop2Phases, 10 - nudLoop1Phases.Value)
        DisableInactiveLoopControls()
    End Sub

    Private Sub nudLoop2Phases_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2Phases.ValueChanged
        ' Loop 2 is also the one clamped when loop 2 itself was raised, so raising it to 6 with
        ' loop 1 at 7 snaps it back to 3.
        If nudLoop1Phases.Value + nudLoop2Phases.Value > 10 Then SetValue(nudLoop2Phases, 10 - nudLoop1Phases.Value)
        DisableInactiveLoopControls()
    End Sub

    ''' <summary>
    ''' A loop with zero phases has every control on its tab disabled except its own phase counter,
    ''' which stays usable so the loop can be re-enabled; any nonzero count re-enables them all.
    ''' </summary>
    Private Sub DisableInactiveLoopControls()
        Dim obj As Object
        For Each obj In tabDesignInputsLoop1.Controls
            If obj.name <> nudLoop1Phases.Name Then
                If nudLoop1Phases.Value = 0 Then
                    obj.Enabled = False
                Else
                    obj.Enabled = True
                End If
            End If
        Next
        For Each ctrl As Object In tabDesignInputsLoop2.Controls
            If ctrl.name <> nudLoop2Phases.Name Then
                If nudLoop2Phases.Value = 0 Then
                    ctrl.Enabled = False
                Else
                    ctrl.Enabled = True
                End If
            End If
        Next
    End Sub

    Private Sub nudVinMax_ValueChanged(sender As Object, e As EventArgs) Handles nudVinMax.ValueChanged
        ' Lowering the maximum below the minimum drags the minimum down to match, so the limits
        ' can never cross.
        If nudVinMax.Value < nudVinMin.Value Then
            SetValue(nudVinMin, nudVinMax.Value)
        End If
    End Sub

    Private Sub nudVinMin_ValueChanged(sender As Object, e As EventArgs) Handles nudVinMin.ValueChanged
        ' Raising the minimum above the maximum pushes the maximum up to equal it.
        If nudVinMin.Value > nudVinMax.Value Then
            SetValue(nudVinMax, nudVinMin.Value)
        End If
    End Sub

    Private Sub btnSaveToGUI_Click(sender As Object, e As EventArgs)
        ' A nonzero SaveSettings result leaves the device list untouched.
        If SaveSettings() <> 0 Then Exit Sub
        'replace the selected device with DeviceInDesign
        KeepDeviceIdentity(DeviceInDesign, Device(SelectedDeviceIndex))
        Device(SelectedDeviceIndex) = DeviceInDesign
        If btnWriteToGUI.Text = "Write to Device" Then i2cWriteSaddlebackDevice()
    End Sub

    Private Sub ChangeDesignInputWindowSchematics()
        picDesignSchematics.BackgroundImageLayout = Windows.Forms.ImageLayout.Stretch
        ' Picks one of four schematics from the pair of scale selections; if either loop has
        ' neither scale checked, no branch matches and the current image stays.
        If radLoop1VoutScale0p5.Checked = True And radLoop2VoutScale0p5.Checked = True Then
            picDesignSchematics.BackgroundImage = My.Resources.DesignSchematics_L1L2VS0p5
        ElseIf radLoop1VoutScale1.Checked = True And radLoop2VoutScale1.Checked = True Then
            picDesignSchematics.BackgroundImage = My.Resources.DesignSchematics_L1L2VS1
        ElseIf radLoop1VoutScale0p5.Checked = True And radLoop2VoutScale1.Checked = True Then
            picDesignSchematics.BackgroundImage = My.Resources.DesignSchematics_L1VS0p5_L2VS1
        ElseIf radLoop1VoutScale1.Checked = True And radLoop2VoutScale0p5.Checked = True Then
            picDesignSchematics.BackgroundImage = My.Resources.DesignSchematics_L1VS1_L2VS0p5
        End If
    End Sub

    Private Sub btnWriteToGUI_MouseEnter(sender As Object, e As EventArgs) Handles btnWriteToGUI.MouseEnter
        If btnWriteToGUI.Visible = True Then
            tooltipWriteToGUIButton.Visible = True
            tooltipWriteToGUIButton.BringToFront()
        End If
    End Sub
    Private Sub btnWriteToGUI_MouseLeave(sender As Object, e As EventArgs) Handles btnWriteToGUI.MouseLeave
        tooltipWriteToGUIButton.Visible = False
    End Sub

    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub tmrQuitButtonVisibility_Tick(sender As Object, e As EventArgs) Handles tmrQuitButtonVisibility.Tick
        ' Quit is shown once either the design was saved to files or a write succeeded.
        If savedToFiles = True Or writtenToGUIOrDevice = True Then
            btnQuit.Visible = True
        Else
            btnQuit.Visible = False
        End If
    End Sub

    Private Sub btnWriteToGUI_Click(sender As Object, e As EventArgs) Handles btnWriteToGUI.Click
        Dim result As Integer = 0
        ' Clearing the status first keeps a previous result from showing during this attempt.
        picWriteToGUIorDevice.BackgroundImage = Nothing
        ttDesignWizard.SetToolTip(picWriteToGUIorDevice, "")

        result = SaveSettings()
        'replace the selected device with DeviceInDesign
        If result = 0 Then
            KeepDeviceIdentity(DeviceInDesign, Device(SelectedDeviceIndex))
            Device(SelectedDeviceIndex) = DeviceInDesign
            picWriteToGUIorDevice.BackgroundImage = My.Resources.Ok
            ttDesignWizard.SetToolTip(picWriteToGUIorDevice, "Successfully wrote to GUI!")
            writtenToGUIOrDevice = True
        Else
            picWriteToGUIorDevice.BackgroundImage = My.Resources.Close
            ttDesignWizard.SetToolTip(picWriteToGUIorDevice, "Failed to write to GUI!")
            writtenToGUIOrDevice = False
            ' Leaving here keeps a failed save from ever reaching the device write.
            Exit Sub
        End If

        ' The device write result overrides the GUI status, so a failed I2C write clears
        ' writtenToGUIOrDevice even though the Device slot was already replaced.
        If btnWriteToGUI.Text = "Write to Device" Then
            result = i2cWriteSaddlebackDevice()
            If result = 0 Then
                picWriteToGUIorDevice.BackgroundImage = My.Resources.Ok
                ttDesignWizard.SetToolTip(picWriteToGUIorDevice, "Successfully wrote to device!")
                writtenToGUIOrDevice = True
            Else
                picWriteToGUIorDevice.BackgroundImage = My.Resources.Close
                ttDesignWizard.SetToolTip(picWriteToGUIorDevice, "Failed to write to device!")
                writtenToGUIOrDevice = False
            End If
        End If
    End Sub

End Class
