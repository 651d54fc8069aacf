''' <summary>
''' Dialog that loads eight decay-related word registers of the selected device into its controls
''' and writes them back through UpdateRegisters. Controls named L1 map to the L0_ registers and
''' controls named L2 to the L1_ registers. Apply and OK both write all eight values, and OK then
''' closes. Cancel closes without writing, so edits made after the last Apply are dropped.
''' Constructing the form also displays it, since the constructor calls Show.
''' </summary>
Public Class RangeleyDVIDAdvanced

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Show()
    End Sub

    Private Sub RangeleyDVIDAdvanced_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = Device(SelectedDeviceIndex).PartNumber.ToString & " Decay Settings"
        ' When the second loop has zero phases its group is disabled, but its controls are still
        ' filled below and UpdateRegisters still writes them.
        If Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases = 0 Then
            grpBoxLoop2DVID.Enabled = False
        Else
            grpBoxLoop2DVID.Enabled = True
        End If

        ' Each register value is assigned straight into a control, so it must lie within the
        ' NumericUpDown's Minimum to Maximum range, or be a valid item index for a combo box, or
        ' WinForms throws.
        nudL1ViddacHiRes.Value = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_VID_DAC_HIGH_RES)
        nudL1NevDecDown.Value = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_NEVER_DECAY_DOWN)
        cboBoxL1AlwDecDown.SelectedIndex = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_ALWAYS_DECAY_DOWN)
        cmbBoxL1VidDecMode.SelectedIndex = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_VID_DECAY_MODE)


        nudL2ViddacHiRes.Value = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_VID_DAC_HIGH_RES)
        nudL2NevDecDown.Value = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_NEVER_DECAY_DOWN)
        cboBoxL2AlwDecDown.SelectedIndex = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_ALWAYS_DECAY_DOWN)
        cmbBoxL2VidDecMode.SelectedIndex = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_VID_DECAY_MODE)

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        UpdateRegisters()
        Me.Close()
    End Sub

    Private Sub cboBoxL1AlwDecDown_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBoxL1AlwDecDown.SelectedIndexChanged

    End Sub

    Private Sub cmbBoxL1VidDecMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBoxL1VidDecMode.SelectedIndexChanged

    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        UpdateRegisters()
    End Sub

    ''' <summary>
    ''' Writes the same eight registers the load step reads. Combo boxes store their SelectedIndex
    ''' as the value, so the third item writes 2. Spinner decimals go through CInt, which rounds to
    ''' the nearest whole number.
    ''' </summary>
    Private Sub UpdateRegisters()

        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_VID_DAC_HIGH_RES, CInt(nudL1ViddacHiRes.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_NEVER_DECAY_DOWN, CInt(nudL1NevDecDown.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_ALWAYS_DECAY_DOWN, cboBoxL1AlwDecDown.SelectedIndex)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_VID_DECAY_MODE, cmbBoxL1VidDecMode.SelectedIndex)


        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_VID_DAC_HIGH_RES, CInt(nudL2ViddacHiRes.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_NEVER_DECAY_DOWN, CInt(nudL2NevDecDown.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_ALWAYS_DECAY_DOWN, cboBoxL2AlwDecDown.SelectedIndex)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_VID_DECAY_MODE, cmbBoxL2VidDecMode.SelectedIndex)

    End Sub

End Class
