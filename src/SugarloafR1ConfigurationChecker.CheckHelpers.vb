' Validates the selected device's register words and fills two arrays of stCheckerList entries,
' one for errors and one for warnings. Each Check helper reads a word through GetWordRegisterValue
' for SelectedDeviceIndex. When the word breaks the helper's rule, it appends an entry at the
' index noErrorItem or noWarningItem and advances that counter, so the counters must be reset and
' the arrays sized before a checking pass. The Load handler caches the VOUT and TON_RISE values
' and records the original form, group box and column sizes. The resize handlers use those sizes,
' guarded by formLoaded, to scale the layout.
Option Strict Off
Partial Public Class SugarloafR1ConfigurationChecker
    Inherits System.Windows.Forms.Form

    ' Loop 0 selected Vout command
    ' Loop 1 selected Vout command
    ' Loop 0 selected Vout mode
    ' Loop 1 selected Vout mode
    ' Loop 0 selected TON Rise
    ' Loop 1 selected TON Rise
    ' Record the current item number in ErrorItem Check List
    ' Record the current item number in WarningItem CheckList
    ' Array to store all error items.
    ' Array to store all warning items.

    'The following variables are used to adjust sub tab size.
    ' The following variables are used to adjust sub tab size.

    Private Sub CheckRegisterRangeGreater(ByVal register As stRegisterList, ByVal regLowerLimit As Integer, ByVal suggestedValue As Integer, ByVal reason As String, ByVal isError As Boolean)

        ' The word is flagged when it is less than or equal to regLowerLimit, so a limit of 10
        ' flags a value of 10 too. The caller's suggestedValue becomes NewValue.
        Dim regVal As Integer
        regVal = GetWordRegisterValue(SelectedDeviceIndex, register)

        If regVal <= regLowerLimit Then
            Dim sngSuggestVal As Integer = suggestedValue
            Dim aRegister As New stCheckerList
            aRegister.Register = register
            aRegister.Value = CInt(regVal.ToString)
            aRegister.NewValue = CInt(sngSuggestVal.ToString)
            aRegister.Explained = reason
            aRegister.Warning = ""
            If isError = True Then
                ErrorItemCheckList(noErrorItem) = aRegister
                noErrorItem += 1
            Else
                WarningItemCheckList(noWarningItem) = aRegister
                noWarningItem += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' The word passes when it equals either correct value. A failing word always gets
    ''' correctValue2 as its suggested NewValue, never correctValue1.
    ''' </summary>
    Private Sub CheckRegisterValues(ByVal register As stRegisterList, ByVal correctValue1 As Integer, ByVal correctValue2 As Integer, ByVal reason As String, ByVal isError As Boolean)

        Dim regVal As Integer = 0
        regVal = GetWordRegisterValue(SelectedDeviceIndex, register)

        If (regVal <> correctValue1) And (regVal <> correctValue2) Then
            Dim aRegister As New stCheckerList
            aRegister.Register = register
            aRegister.Value = CInt(regVal.ToString)
            aRegister.NewValue = CInt(correctValue2.ToString)
            aRegister.Explained = reason
            aRegister.Warning = ""
            If isError = True Then
                ErrorItemCheckList(noErrorItem) = aRegister
                noErrorItem += 1
            Else
                WarningItemCheckList(noWarningItem) = aRegister
                noWarningItem += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exact-match check. The recorded NewValue is the single correct value, and Warning is left
    ''' empty as in every helper here.
    ''' </summary>
    Private Sub CheckRegisterValue(ByVal register As stRegisterList, ByVal correctValue As Integer, ByVal reason As String, ByVal isError As Boolean)

        Dim regVal As Integer = 0
        regVal = GetWordRegisterValue(SelectedDeviceIndex, register)

        If regVal <> correctValue Then
            Dim aRegister As New stCheckerList
            aRegister.Register = register
            aRegister.Value = CInt(regVal.ToString)
            aRegister.NewValue = CInt(correctValue.ToString)
            aRegister.Explained = reason
            aRegister.Warning = ""
            If isError = True Then
                ErrorItemCheckList(noErrorItem) = aRegister
                noErrorItem += 1
            Else
                WarningItemCheckList(noWarningItem) = aRegister
                noWarningItem += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both bounds are inclusive. A failing word is clamped to the nearer bound for NewValue; with
    ''' min 5 and max 20, a value of 3 suggests 5 and a value of 25 suggests 20.
    ''' </summary>
    Private Sub CheckRegisterRange(ByVal register As stRegisterList, ByVal min As Integer, ByVal max As Integer, ByVal reason As String, ByVal isError As Boolean)

        Dim regVal As Integer = 0
        regVal = GetWordRegisterValue(SelectedDeviceIndex, register)

        If regVal < min Or regVal > max Then
            Dim aRegister As New stCheckerList
            aRegister.Register = register
            aRegister.Value = CInt(regVal.ToString)
            If regVal < min Then
                aRegister.NewValue = CInt(min.ToString)
            ElseIf regVal > max Then
                aRegister.NewValue = CInt(max.ToString)
            End If
            aRegister.Explained = reason
            aRegister.Warning = ""
            If isError = True Then
                ErrorItemCheckList(noErrorItem) = aRegister
                noErrorItem += 1
            Else
                WarningItemCheckList(noWarningItem) = aRegister
                noWarningItem += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes when the word equals value exactly or lies within min..max. With value 0, min 5 and
    ''' max 20, a word of 0 passes, while a word of 3 is flagged with NewValue 5. A flagged word is
    ''' always outside the range, so one of the two clamp branches always sets NewValue.
    ''' </summary>
    Private Sub CheckValueOrRange(ByVal register As stRegisterList, ByVal value As Integer, ByVal min As Integer, ByVal max As Integer, ByVal reason As String, ByVal isError As Boolean)

        Dim regVal As Integer
        regVal = GetWordRegisterValue(SelectedDeviceIndex, register)

        If regVal <> value And (regVal < min Or regVal > max) Then
            Dim aRegister As New stCheckerList
            aRegister.Register = register
            aRegister.Value = CInt(regVal.ToString)
            If regVal < min Then
                aRegister.NewValue = CInt(min.ToString)
            ElseIf regVal > max Then
                aRegister.NewValue = CInt(max.ToString)
            End If

            aRegister.Explained = reason
            aRegister.Warning = ""
            If isError = True Then
                ErrorItemCheckList(noErrorItem) = aRegister
                noErrorItem += 1
            Else
                WarningItemCheckList(noWarningItem) = aRegister
                noWarningItem += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' The register and the limit are both decoded from their 5-bit exponent and 11-bit mantissa
    ''' before comparing, because raw words with different exponents do not order by size. For
    ''' example, mantissa 400 with exponent -2 gives 100. The word is flagged when its decoded value
    ''' is greater than or equal to the decoded limit.
    ''' </summary>
    Private Sub CheckRegisterRangeSmaller(ByVal register As stRegisterList, ByVal regUpperLimit As Integer, ByVal suggestedValue As Integer, ByVal reason As String, ByVal isError As Boolean)

        Dim regVal As Integer
        Dim binVal As String
        Dim exponent As Integer
        Dim mantissa As Integer
        Dim lhc As Single
        Dim regUpperLimitBin As String
        Dim regUpperLimitExponent As Integer
        Dim regUpperLimitMantissa As Integer
        Dim regUpperLimitLinearValue As Single


        regVal = GetWordRegisterValue(SelectedDeviceIndex, register)
        binVal = Int2Bin(regVal)                              'Convert decimal system to binary.  
        exponent = Bin2Int(binVal.Substring(0, 5), True)      'Binary format: The first 5 bit is the exponent and the rest 11 bit is mantissa.
        mantissa = Bin2Int(binVal.Substring(5), False)        'Read the mantissa as integer
        lhc = mantissa * (2 ^ exponent)                       'Get the linear value.

        regUpperLimitBin = Int2Bin(regUpperLimit)
        regUpperLimitExponent = Bin2Int(regUpperLimitBin.Substring(0, 5), True)      'Binary format: The first 5 bit is the exponent and the rest 11 bit is mantissa.
        regUpperLimitMantissa = Bin2Int(regUpperLimitBin.Substring(5), False)        'Read the mantissa as integer
        regUpperLimitLinearValue = regUpperLimitMantissa * (2 ^ regUpperLimitExponent)                       'Get the linear value.

        ' Equality counts as failing here, which is the opposite of
        ' CheckRegisterRangeGreaterOrEqual, where only a strictly smaller value fails.
        If lhc >= regUpperLimitLinearValue Then
            Dim sngSuggestVal As Integer = suggestedValue
            Dim aRegister As New stCheckerList
            aRegister.Register = register
            aRegister.Value = CInt(regVal.ToString)
            aRegister.NewValue = CInt(sngSuggestVal.ToString)
            aRegister.Explained = reason
            aRegister.Warning = ""
            If isError = True Then
                ErrorItemCheckList(noErrorItem) = aRegister
                noErrorItem += 1
            Else
                WarningItemCheckList(noWarningItem) = aRegister
                noWarningItem += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Decodes the register and regLowerLimit the same way as CheckRegisterRangeSmaller. It flags
    ''' only when the decoded value is strictly below the decoded limit, so an equal value passes.
    ''' </summary>
    Private Sub CheckRegisterRangeGreaterOrEqual(ByVal register As stRegisterList, ByVal regLowerLimit As Integer, ByVal suggestedValue As Integer, ByVal reason As String, ByVal isError As Boolean)

        Dim regVal As Integer
        Dim binVal As String
        Dim exponent As Integer
        Dim mantissa As Integer
        Dim lhc As Single
        Dim regLowerLimitBin As String
        Dim regLowerLimitExponent As Integer
        Dim regLowerLimitMantissa As Integer
        Dim regLowerLimitLinearValue As Single


        regVal = GetWordRegisterValue(SelectedDeviceIndex, register)
        binVal = Int2Bin(regVal)                              'Convert decimal system to binary.  
        exponent = Bin2Int(binVal.Substring(0, 5), True)      'Binary format: The first 5 bit is the exponent and the rest 11 bit is mantissa.
        mantissa = Bin2Int(binVal.Substring(5), False)        'Read the mantissa as integer
        lhc = mantissa * (2 ^ exponent)                       'Get the linear value.

        regLowerLimitBin = Int2Bin(regLowerLimit)
        regLowerLimitExponent = Bin2Int(regLowerLimitBin.Substring(0, 5), True)      'Binary format: The first 5 bit is the exponent and the rest 11 bit is mantissa.
        regLowerLimitMantissa = Bin2Int(regLowerLimitBin.Substring(5), False)        'Read the mantissa as integer
        regLowerLimitLinearValue = regLowerLimitMantissa * (2 ^ regLowerLimitExponent)                       'Get the linear value.

        If lhc < regLowerLimitLinearValue Then
            Dim sngSuggestVal As Integer = suggestedValue
            Dim aRegister As New stCheckerList
            aRegister.Register = register
            aRegister.Value = CInt(regVal.ToString)
            aRegister.NewValue = CInt(sngSuggestVal.ToString)
            aRegister.Explained = reason
            aRegister.Warning = ""
            If isError = True Then
                ErrorItemCheckList(noErrorItem) = aRegister
                noErrorItem += 1
            Else
                WarningItemCheckList(noWarningItem) = aRegister
                noWarningItem += 1
            End If
        End If

    End Sub

    Private Function DecodeLinear11Value(ByVal loopIndex As Integer, ByVal pmbusCommand As Integer) As Single

        'This function will decode PMBus linear11 format value and return linear value.

        Dim dataByte1 As Byte
        Dim dataByte2 As Byte
        Dim binString As String
        Dim exponentBin As String
        Dim mantissaBin As String
        Dim exponent As Single
        Dim mantissa As Single
        Dim linearValue As Single

        ' Each loop owns a 1024-entry block after the first 1024, with the command area 512
        ' entries into it and two hex-text entries per command. For example, loop 0 and command
        ' &H21 give 1024 + 512 + 66 = 1602.
        Dim loc As Integer = (loopIndex + 1) * 1024 + 512 + pmbusCommand * 2
        dataByte1 = CByte("&H" + Device(SelectedDeviceIndex).Buffer(loc))
        dataByte2 = CByte("&H" + Device(SelectedDeviceIndex).Buffer(loc + 1))

        ' The entry at loc is the low byte, so the byte at loc + 1 is placed first to give the
        ' high-to-low bit string that the 5-bit exponent split needs.
        binString = Byte2Bin(dataByte2) + Byte2Bin(dataByte1)
        mantissaBin = binString.Substring(5)
        exponentBin = binString.Substring(0, 5)
        mantissa = Bin2Int(mantissaBin)
        exponent = Sbin2Sng(exponentBin)
        ' Command &H28 alone gets a further fixed scale factor on top of mantissa times 2 to the
        ' exponent.
        If pmbusCommand = &H28 Then
            linearValue = mantissa * 2 ^ exponent * 1953.125 / 100000
        Else
            linearValue = mantissa * 2 ^ exponent
        End If

        Return linearValue

    End Function

    ''' <summary>
    ''' Reads the same two buffer entries as DecodeLinear11Value but treats all 16 bits as one
    ''' mantissa with a fixed exponent of -8. For example, a word of 384 decodes to 1.5.
    ''' </summary>
    Private Function DecodeLinear16Value(ByVal loopIndex As Integer, ByVal pmbusCommand As Integer) As Single

        'This function will decode PMBus Direct format value and return linear value.
        Dim dataByte1 As Byte
        Dim dataByte2 As Byte
        Dim binString As String
        Dim mantissa As Single
        Dim linearValue As Single

        Dim loc As Integer = (loopIndex + 1) * 1024 + 512 + pmbusCommand * 2
        dataByte1 = CByte("&H" + Device(SelectedDeviceIndex).Buffer(loc))
        dataByte2 = CByte("&H" + Device(SelectedDeviceIndex).Buffer(loc + 1))

        binString = Byte2Bin(dataByte2) + Byte2Bin(dataByte1)
        mantissa = Bin2Int(binString)
        linearValue = mantissa * (2 ^ -8)

        Return linearValue

    End Function

    ''' <summary>
    ''' Must run before any check that reads the cached loop values. It also records every original
    ''' size that the resize handlers scale from.
    ''' </summary>
    Private Sub SugarloafConfigurationChecker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim L0_voutModeVal As Integer
        Dim L1_voutModeVal As Integer
        Dim L0_voutCommandVal As Integer
        Dim L1_voutCommandVal As Integer


        'Get the value of all necessay registers
        cboSelectConfigMode.SelectedIndex = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.DEVICE_PERSONALITY)
        ' Only the low 5 bits of VOUT_MODE are kept and passed to Bin2Int with True, giving the
        ' exponent used below.
        L0_voutModeVal = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_MODE), 5), True)
        L1_voutModeVal = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_MODE), 5), True)
        L0_voutCommandVal = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_COMMAND)
        L1_voutCommandVal = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_COMMAND)
        L0_voutMode = L0_voutModeVal
        L1_voutMode = L1_voutModeVal
        ' The command word is scaled by 2 to the mode exponent; for example, a word of 3072 with
        ' mode -12 gives 0.75.
        L0_voutCommand = L0_voutCommandVal * (2 ^ L0_voutMode)
        L1_voutCommand = L1_voutCommandVal * (2 ^ L1_voutMode)

        L0_tonRise = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_TON_RISE)
        L1_tonRise = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_TON_RISE)

        '-----Record original tab size-----'
        formLoaded = True
        ' Each coefficient is a column's share of its list width; a 150-pixel column in a
        ' 600-pixel list stores 0.25.
        ReDim errorItemColumnWidthCoefficient(lvwErrorItems.Columns.Count - 1)
        ReDim warningItemColumnWidthCoefficient(lvwWarningItems.Columns.Count - 1)
        For i = 0 To lvwErrorItems.Columns.Count - 1
            errorItemColumnWidthCoefficient(i) = (lvwErrorItems.Columns.Item(i).Width) / lvwErrorItems.Size.Width
        Next
        '-----Record original configuration checker warning list tab size-----'
        For i = 0 To lvwWarningItems.Columns.Count - 1
            warningItemColumnWidthCoefficient(i) = (lvwWarningItems.Columns.Item(i).Width) / lvwWarningItems.Size.Width
        Next

        ' These starting sizes are the base that SugarloafConfigurationChecker_SizeChanged adds
        ' the growth to, so they must be captured before any later resize.
        originalHeight = Me.Size.Height 'Original form height
        originalWidth = Me.Size.Width 'Original form width
        originalErrorBoxHeight = grpConfigCheckerError.Size.Height 'Original error group box height
        originalErrorBoxWidth = grpConfigCheckerError.Size.Width 'Oroginal error group box width


        originalWarningBoxHeight = grpConfigCheckerWarning.Size.Height 'Original warning group box height
        originalWarningBoxWidth = grpConfigCheckerWarning.Size.Width   'Original warning group box width
    End Sub

    ''' <summary>
    ''' Only the first noWarningItem rows are toggled, so the list must hold at least that many
    ''' items.
    ''' </summary>
    Private Sub chkWarningItemCheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWarningItemCheckAll.CheckedChanged
        If chkWarningItemCheckAll.Checked = True Then
            For i = 0 To noWarningItem - 1
                lvwWarningItems.Items.Item(i).Checked = True
            Next
        Else
            For i = 0 To noWarningItem - 1
                lvwWarningItems.Items.Item(i).Checked = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Re-applies the stored coefficients; with 0.25 stored, an 800-pixel list gets a 200-pixel
    ''' column. formLoaded keeps this from running before Load has filled the coefficient arrays.
    ''' </summary>
    Private Sub AdjustTabSize()
        'This subroutine will be called when the size of tab changed. It will reposition the tab accordingly.
        If formLoaded = True Then

            For i = 0 To lvwErrorItems.Columns.Count - 1
                lvwErrorItems.Columns.Item(i).Width = errorItemColumnWidthCoefficient(i) * lvwErrorItems.Size.Width
            Next
            'Adjust the size of configuration checker warning list.
            For i = 0 To lvwWarningItems.Columns.Count - 1
                lvwWarningItems.Columns.Item(i).Width = warningItemColumnWidthCoefficient(i) * lvwWarningItems.Size.Width
            Next

        End If
    End Sub

    ''' <summary>
    ''' Either list resizing rescales the columns of both lists.
    ''' </summary>
    Private Sub lvwErrorItems_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwErrorItems.SizeChanged
        AdjustTabSize()
    End Sub

    Private Sub lvwWarningItems_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwWarningItems.SizeChanged
        AdjustTabSize()
    End Sub

    ''' <summary>
    ''' Each of the two group boxes gets the full width change but only half the height change. A
    ''' form grown by 100 pixels tall and 40 wide adds 50 to each box height and 40 to each width.
    ''' With Option Strict Off, the halved Double is rounded to even when stored as Integer, so a
    ''' growth of 101 gives 50.
    ''' </summary>
    Private Sub SugarloafConfigurationChecker_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

        Dim extYcoeff As Integer = (Me.Size.Height - originalHeight) / 2      'The extension coeffecient in Y direction when the form size changed.
        Dim extXcoeff As Integer = (Me.Size.Width - originalWidth)           'The extension coeffecient in X direction when the form size changed.
        ' SizeChanged can fire before Load has recorded the original sizes, so boxes are only
        ' resized once formLoaded is set.
        If formLoaded = True Then
            grpConfigCheckerError.Size = New System.Drawing.Size(originalErrorBoxWidth + extXcoeff, originalErrorBoxHeight + extYcoeff)
            grpConfigCheckerWarning.Size = New System.Drawing.Size(originalWarningBoxWidth + extXcoeff, originalWarningBoxHeight + extYcoeff)
        End If

    End Sub

End Class
