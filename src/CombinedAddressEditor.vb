''' <summary>
''' Allows the user to combine devices on the same PMBus or I2c address
''' </summary>

Public Class CombinedAddressEditor
    ''' <summary>
    ''' I2c Address of the underlying device
    ''' </summary>

    Public i2cAddress As Byte
    ''' <summary>
    ''' PMBus Address of each loop
    ''' </summary>

    Public pmbusAddress(4) As Byte
    ''' <summary>
    ''' Loop text
    ''' </summary>

    Public loopText(4) As String
    ''' <summary>
    ''' Device text
    ''' </summary>

    Public deviceText As String
    ''' <summary>
    ''' Used to house controls
    ''' </summary>

    Dim newLabel As Label
    ''' <summary>
    ''' Allows the user to access the address fields
    ''' </summary>

    Dim newAddress(5) As NumericUpDown
    ''' <summary>
    ''' Used to access the control that configures the device and loop text
    ''' </summary>

    Dim newText(5) As TextBox

    Private Sub CombinedAddressEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddControls()
    End Sub
    ''' <summary>
    ''' Adds controls to the form
    ''' </summary>

    Private Sub AddControls()

        'The device has an unused virtual device for I2c addressable devices
        '   Each of those loops need to be added
        'Also add an additional loop for device text
        Dim loops As Integer = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops + 1

        'Make the form the correct size
        Me.Size = New System.Drawing.Size(420 * GlobalVariables.Xscale, (160 + 40 * (loops - 2)) * GlobalVariables.Yscale)

        'Add the OK and Cancel Button
        ' Move them to an appropriate location
        btnOK.Location = New System.Drawing.Point(107 * GlobalVariables.Xscale, (88 + 37 * (loops - 2)) * GlobalVariables.Yscale)
        ' loops is NumberOfLoops + 1, so each extra loop moves the buttons down 37 before scaling.
        ' For example, 2 loops gives a y of 88 + 37 = 125.
        btnCancel.Location = New System.Drawing.Point(231 * GlobalVariables.Xscale, (88 + 37 * (loops - 2)) * GlobalVariables.Yscale)

        'Add the label, and then define the location based off of the scales
        newLabel = New Label
        newLabel.Location = New System.Drawing.Point(98 * GlobalVariables.Xscale, 18 * GlobalVariables.Yscale)
        newLabel.Text = "I2C 0x"
        newLabel.Size = New System.Drawing.Size(40, 13)
        newLabel.AutoSize = True
        newLabel.BackColor = Color.Transparent
        Me.Controls.Add(newLabel)

        'Add the I2Caddress, single number
        newAddress(0) = New NumericUpDown
        newAddress(0).Location = New System.Drawing.Point(140 * GlobalVariables.Xscale, 15 * GlobalVariables.Yscale)
        newAddress(0).Size = New System.Drawing.Size(45, 20)
        newAddress(0).Hexadecimal = True
        newAddress(0).Maximum = 127
        newAddress(0).TextAlign = HorizontalAlignment.Center
        Me.Controls.Add(newAddress(0))
        ' Maximum is already 127, so a stored address above that throws here rather than being
        ' clipped.
        newAddress(0).Value = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cAddress

        'Add the device text
        newLabel = New Label
        newLabel.Text = "Node Text"
        newLabel.Location = New System.Drawing.Point(200 * GlobalVariables.Xscale, 18 * GlobalVariables.Yscale)
        newLabel.Size = New System.Drawing.Size(57, 13)
        newLabel.AutoSize = True
        newLabel.BackColor = Color.Transparent
        Me.Controls.Add(newLabel)

        'Add a textbox to control the device text, allow the user to change
        newText(0) = New TextBox
        newText(0).Name = "deviceText"
        newText(0).Location = New System.Drawing.Point(260 * GlobalVariables.Xscale, 15 * GlobalVariables.Yscale)
        newText(0).Size = New System.Drawing.Size(124, 20)
        Me.Controls.Add(newText(0))
        newText(0).Text = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).DeviceText
        ' deviceText holds the current text from load onward, so it is set even if the dialog is
        ' cancelled.
        deviceText = newText(0).Text

        'Brother devices cannot be combined
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family <> "Brother" Then

            'Now loop through and add all of the loops with default values of the current address
            For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1

                'Add the label, and then define the location based off of the scales
                newLabel = New Label
                ' Rows are 35 apart before scaling, so loop 2 sits at 54 + 70 = 124.
                newLabel.Location = New System.Drawing.Point(15 * GlobalVariables.Xscale, (54 + 35 * i) * GlobalVariables.Yscale)
                newLabel.Text = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).LoopText
                newLabel.Size = New System.Drawing.Size(60, 13)
                newLabel.AutoSize = True
                newLabel.BackColor = Color.Transparent
                Me.Controls.Add(newLabel)

                'Add the label, and then define the location based off of the scales
                newLabel = New Label
                newLabel.Location = New System.Drawing.Point(80 * GlobalVariables.Xscale, (54 + 35 * i) * GlobalVariables.Yscale)
                newLabel.Text = "PMBus 0x"
                newLabel.Size = New System.Drawing.Size(58, 13)
                newLabel.AutoSize = True
                newLabel.BackColor = Color.Transparent
                Me.Controls.Add(newLabel)

                'Add a numeric UD control for the address
                newAddress(i + 1) = New NumericUpDown
                newAddress(i + 1).Location = New System.Drawing.Point(140 * GlobalVariables.Xscale, (51 + 35 * i) * GlobalVariables.Yscale)
                newAddress(i + 1).Size = New System.Drawing.Size(45, 20)
                newAddress(i + 1).Maximum = 127
                ' Maximum is set before Value, so an address above 127 throws
                ' ArgumentOutOfRangeException. The handler is added after this line, so filling in
                ' the stored address does not copy it to the other loops.
                newAddress(i + 1).Value = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).PMBusAddress
                newAddress(i + 1).Hexadecimal = True
                newAddress(i + 1).TextAlign = HorizontalAlignment.Center

                'If the family has a canary, only allow that one to be changed and the rest follow
                If (GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "Evsanor" Or
                    GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "Saddleback" Or
                    GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "EvsanorR1" Or
                    GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "SaddlebackR1" Or
                    GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "SugarloafR0" Or
                    GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family = "SugarloafR1") And
                    i > 0 Then
                    ' For these families only the first loop can be edited. The other loops copy
                    ' its address through PMBus_Address_Change.
                    newAddress(i + 1).Enabled = False
                End If

                'Add the control to the form's control list
                Me.Controls.Add(newAddress(i + 1))

                'Create the control so that when the address is changed, the slave devices follow the master
                AddHandler newAddress(i + 1).ValueChanged, AddressOf PMBus_Address_Change

                'Add the device text
                newLabel = New Label
                newLabel.Text = "Node Text"
                newLabel.Location = New System.Drawing.Point(200 * GlobalVariables.Xscale, (54 + 35 * i) * GlobalVariables.Yscale)
                newLabel.Size = New System.Drawing.Size(57, 13)
                newLabel.AutoSize = True
                newLabel.BackColor = Color.Transparent
                Me.Controls.Add(newLabel)

                'Add a textbox to control the device text, allow the user to change
                newText(i + 1) = New TextBox
                newText(i + 1).Name = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).LoopText & "Text"
                newText(i + 1).Location = New System.Drawing.Point(260 * GlobalVariables.Xscale, (52 + 35 * i) * GlobalVariables.Yscale)
                newText(i + 1).Size = New System.Drawing.Size(124, 20)
                newText(i + 1).Text = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(i).LoopText
                Me.Controls.Add(newText(i + 1))

            Next
        End If

    End Sub

    ''' <summary>
    ''' Used to cancel out of the form
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' btnCancel has DialogResult Cancel, so only i2cAddress and the loop arrays are left
        ' unfilled.
        Me.Close()
    End Sub

    ''' <summary>
    ''' btnOK has DialogResult OK, so the form closes after this handler runs and the caller reads
    ''' the public fields. For Brother devices the loop arrays are never filled and keep their
    ''' defaults.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        i2cAddress = newAddress(0).Value
        deviceText = newText(0).Text

        'Brother devices cannot be combined
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family <> "Brother" Then

            ' The pmbusAddress and loopText arrays hold indices 0 to 4. newAddress and newText
            ' hold 0 to 5, with index 0 used for the device. NumberOfLoops must therefore be 5 or
            ' fewer.
            For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1

                ' The control's range is 0 to 127, so its Decimal value fits in a Byte.
                pmbusAddress(i) = newAddress(i + 1).Value
                loopText(i) = newText(i + 1).Text

            Next
        End If
    End Sub

    ''' <summary>
    ''' Matches the address for "slave" devices
    ''' </summary>
    Private Sub PMBus_Address_Change(sender As Object, e As EventArgs)

        ' Only the PMBus address controls use this handler, so the sender is always a
        ' NumericUpDown.
        Dim NewNumeric As NumericUpDown = CType(sender, NumericUpDown)

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            ' This family list must match the one in AddControls that disables every loop after
            ' the first. Otherwise the user could edit a loop that gets overwritten as soon as
            ' another loop changes.
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                For i As Integer = 0 To GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops - 1
                    ' Setting Value raises ValueChanged on each control, which calls this handler
                    ' again. NumericUpDown raises the event only when the value actually changes,
                    ' so the calls stop once every loop holds the same address.
                    newAddress(i + 1).Value = NewNumeric.Value
                Next
        End Select

    End Sub
End Class
