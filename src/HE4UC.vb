''' <summary>
''' A user control for viewing and setting one PMBus byte, command code 228, on the currently
''' selected device and loop. It does this through combo boxes. Read and write both target the same
''' command byte. The low three bits hold the operational phase count, and bits 5:3 select which
''' IOUT_MAX register applies. Each bus call is followed by a check of the shared UsbError value,
''' and a status picture shows whether it succeeded.
''' </summary>
Public Class HE4UC
    Public Sub UpdateUC()
        ' Doubling the stored address shifts it one bit left, into the addressed-byte form passed
        ' to the read and write helpers.
        Dim PMBusAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim DataBits As String
        Dim Data As Byte

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' If the read fails, the combo boxes keep their previous selections, and no status picture
        ' is shown.
        Data = pmbReadByte(PMBusAddress, 228)
        If UsbError = 0 Then
            ' With the eight-character string ordered most significant bit first, characters 5 to
            ' 7 are bits 2:0 and characters 2 to 4 are bits 5:3. Each 3-bit value maps straight to
            ' a combo index from 0 to 7.
            DataBits = Int2Bin(Data, 8)

            'Populate the number of operational phases
            cboNumOpPhases.SelectedIndex = Bin2Int(DataBits.Substring(5, 3), False)

            'Populate the ICCMAX capability of the phase configuration
            cboMfrIoutMax.SelectedIndex = Bin2Int(DataBits.Substring(2, 3), False)
        End If
    End Sub

    ''' <summary>
    ''' This does the same decode as UpdateUC, but it also reports success or failure in picRead.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim PMBusAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim DataBits As String
        Dim Data As Byte

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Data = pmbReadByte(PMBusAddress, 228)
        If UsbError = 0 Then
            DataBits = Int2Bin(Data, 8)

            'Populate the number of operational phases
            cboNumOpPhases.SelectedIndex = Bin2Int(DataBits.Substring(5, 3), False)

            'Populate the ICCMAX capability of the phase configuration
            cboMfrIoutMax.SelectedIndex = Bin2Int(DataBits.Substring(2, 3), False)

            ' Shown only after both combo boxes were filled from a successful read.
            picRead.Image = My.Resources.Resources.Ok
        Else
            picRead.Image = My.Resources.Resources.Close
        End If

        Return
    End Sub

    ''' <summary>
    ''' This rebuilds the byte from the two combo selections and writes it back to command 228.
    ''' </summary>
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim PMBusAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim DataBits As String
        Dim Data As Byte

        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Number of operational phases and IOUT_MAX capability of the phase configuration
        DataBits = Int2Bin(cboMfrIoutMax.SelectedIndex, 3) & Int2Bin(cboNumOpPhases.SelectedIndex, 3)
        ' The six-character string puts the IOUT index in bits 5:3 and the phase index in bits
        ' 2:0, so bits 7:6 go out as zero. For example, IOUT index 3 and phase index 2 give "011"
        ' & "010", which is "011010", or 26.
        Data = Bin2Int(DataBits, False)

        ' Success is judged only by UsbError. The register is not read back to confirm the value.
        pmbWriteByte(PMBusAddress, 228, Data)
        If UsbError = 0 Then
            picWrite.Image = My.Resources.Resources.Ok
        Else
            picWrite.Image = My.Resources.Resources.Close
        End If

        Return
    End Sub

    Public Sub New()
        InitializeComponent()
        Return
    End Sub

    ''' <summary>
    ''' This fills the help box with the bit layout that matches the decode and encode above.
    ''' </summary>
    Public Sub CustomizeUC()
        txtHelp.Clear()
        AppendRegularText(txtHelp, "Sets the number of operational phases and IOUT_MAX (ICCMAX load) capability of the multi-phase VRD." & vbCrLf)
        AppendRegularText(txtHelp, "● Data bits selection as follows: " & vbCrLf & vbCrLf)

        AppendRegularText(txtHelp, "-------------------------------------------")
        AppendRegularText(txtHelp, "<2:0>  Sets the number of operational phases" & vbCrLf)
        AppendRegularText(txtHelp, "value     Meaning" & vbCrLf)
        AppendRegularText(txtHelp, "000     Single phase operation" & vbCrLf)
        AppendRegularText(txtHelp, "001     Two-phase operation" & vbCrLf)
        AppendRegularText(txtHelp, "010     Three-phase operation" & vbCrLf)
        AppendRegularText(txtHelp, "011     Four-phase operation" & vbCrLf)
        AppendRegularText(txtHelp, "100     Five-phase operation" & vbCrLf)
        AppendRegularText(txtHelp, "101     Six-phase operation" & vbCrLf)
        AppendRegularText(txtHelp, "110     Seven-phase operation" & vbCrLf)
        AppendRegularText(txtHelp, "111     Eight-phase operation" & vbCrLf & vbCrLf)

        AppendRegularText(txtHelp, "-------------------------------------------")
        AppendRegularText(txtHelp, "<5:3>  Sets ICCMAX capability of the phase configuration (points to specific MFR_IOUT_MAX registers)" & vbCrLf)
        AppendRegularText(txtHelp, "value     Meaning" & vbCrLf)
        AppendRegularText(txtHelp, "000     IOUT1_MAX [1 or 2-ph]" & vbCrLf)
        AppendRegularText(txtHelp, "001     IOUT2_MAX [2-ph]" & vbCrLf)
        AppendRegularText(txtHelp, "010     IOUT3_MAX [3-ph]" & vbCrLf)
        AppendRegularText(txtHelp, "011     IOUT4_MAX [4-ph]" & vbCrLf)
        AppendRegularText(txtHelp, "100     IOUT5_MAX [5-ph]" & vbCrLf)
        AppendRegularText(txtHelp, "101     IOUT6_MAX [6-ph]" & vbCrLf)
        AppendRegularText(txtHelp, "110     IOUT7_MAX [7-ph]" & vbCrLf)
        AppendRegularText(txtHelp, "111     IOUT8_MAX [8-ph]" & vbCrLf & vbCrLf)

        AppendRegularText(txtHelp, "-------------------------------------------")
        AppendRegularText(txtHelp, "<7:6>  Reserved.")

        ' Set after all the text is appended, so the user cannot edit the help.
        txtHelp.ReadOnly = True
        Return
    End Sub
End Class
