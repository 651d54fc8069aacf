' Runs the wizard's design-inputs page. It keeps the two loops' phase counts and the input voltage
' limits consistent, and enables each loop tab's controls according to that loop's phase count.
' The write button first saves the settings and puts the design into the selected device slot.
' Only when the button reads "Write to Device" does it also send the design over I2C. The
' writtenToGUIOrDevice flag set there, together with savedToFiles, is polled by a timer that
' decides whether Quit is shown.
Imports BelbeTia.GlobalVariables
Imports BelbeTia.UsbCommandModule
Imports BelbeTia.UtilityModule

Partial Public Class SaddlebackDesignWizard
    Inherits System.Windows.Forms.Form

    Private Sub nudLoop1Phases_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1Phases.ValueChanged
        ' The two loops share at most 10 phases, and Loop 2 is always the one cut back: raising
        ' Loop 1 to 7 while Loop 2 is 5 sets Loop 2 to 3.
        If (nudLoop1Phases.Value + nudLoop2Phases.Value) > 10 Then
            SetValue(nudLoop2Phases, CSng(10 - nudLoop1Phases.Value))
        End If
        DisableInactiveLoopControls()
    End Sub

    Private Sub nudLoop2Phases_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2Phases.ValueChanged
        ' Even when Loop 2 itself was raised, Loop 2 is clamped, so Loop 1 keeps its value: with
        ' Loop 1 at 6, raising Loop 2 to 5 gives 4.
        If (nudLoop1Phases.Value + nudLoop2Phases.Value) > 10 Then
            SetValue(nudLoop2Phases, CSng(10 - nudLoop1Phases.Value))
        End If
        DisableInactiveLoopControls()
    End Sub

    ''' <summary>
    ''' A loop with 0 phases has every control on its tab disabled except its phase selector, which
    ''' stays usable so the loop can be turned back on.
    ''' </summary>
    Private Sub DisableInactiveLoopControls()
        For Each ChildControl As Object In tabDesignInputsLoop1.Controls
            If ChildControl.name <> nudLoop1Phases.Name Then
                If nudLoop1Phases.Value = 0 Then
                    ChildControl.Enabled = False
                Else ChildControl.Enabled = True
                End If
            End If
        Next
        For Each ChildControl As Object In tabDesignInputsLoop2.Controls
            If ChildControl.name <> nudLoop2Phases.Name Then
                If nudLoop2Phases.Value = 0 Then
                    ChildControl.Enabled = False
                Else ChildControl.Enabled = True
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps min no greater than max by pulling min down: lowering max to 4 while min is 5 sets min
    ''' to 4.
    ''' </summary>
    Private Sub nudVinMax_ValueChanged(sender As Object, e As EventArgs) Handles nudVinMax.ValueChanged
        If nudVinMax.Value < nudVinMin.Value Then
            SetValue(nudVinMin, CSng(nudVinMax.Value))
        End If
    End Sub

    ''' <summary>
    ''' The mirror rule pulls max up: raising min to 6 while max is 5 sets max to 6.
    ''' </summary>
    Private Sub nudVinMin_ValueChanged(sender As Object, e As EventArgs) Handles nudVinMin.ValueChanged
        If nudVinMin.Value > nudVinMax.Value Then
            SetValue(nudVinMax, CSng(nudVinMin.Value))
        End If
    End Sub

    Private Sub btnWriteToGUI_Click(sender As Object, e As EventArgs) Handles btnWriteToGUI.Click

        Dim errorCode As Integer = 0
        ' Clears the status icon and tooltip first so a result from an earlier attempt is not
        ' shown during this one.
        picWriteToGUIorDevice.BackgroundImage = Nothing
        ttDesignWizard.SetToolTip(picWriteToGUIorDevice, "")

        ' A nonzero result from SaveSettings stops the write before the device slot is touched.
        errorCode = SaveSettings()
        If errorCode = 0 Then
            ' Runs before the slot is replaced by the design.
            KeepDeviceIdentity(DeviceInDesign, Device(SelectedDeviceIndex))
            Device(SelectedDeviceIndex) = DeviceInDesign
            picWriteToGUIorDevice.BackgroundImage = My.Resources.Ok
            ttDesignWizard.SetToolTip(picWriteToGUIorDevice, "Successfully wrote to GUI!")
            writtenToGUIOrDevice = True
        Else
            picWriteToGUIorDevice.BackgroundImage = My.Resources.Close
            ttDesignWizard.SetToolTip(picWriteToGUIorDevice, "Failed to write to GUI!")
            writtenToGUIOrDevice = False
            Exit Sub
        End If

        ' The device write is chosen by the button caption. If it fails, the design has already
        ' replaced the device slot, yet the flag ends up False.
        If btnWriteToGUI.Text = "Write to Device" Then
            errorCode = i2cWriteSaddlebackDevice()
            If errorCode = 0 Then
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

    ''' <summary>
    ''' Chooses one of four schematics from the two loops' output scale buttons. If neither button
    ''' of a loop is checked, no branch matches and the current image stays.
    ''' </summary>
    Private Sub ChangeDesignInputWindowSchematics()
        picDesignSchematics.BackgroundImageLayout = ImageLayout.Stretch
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
        ' The custom tooltip appears only while the button itself is visible.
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
        ' Quit is shown only after the design has been saved to files or written somewhere, and it
        ' is hidden again if the last write failed.
        If savedToFiles = True Or writtenToGUIOrDevice = True Then
            btnQuit.Visible = True
        Else : btnQuit.Visible = False
        End If
    End Sub

End Class
