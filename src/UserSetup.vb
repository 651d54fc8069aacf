' Checks three text inputs on a setup form as the user types: a switching frequency and two bus
' addresses. Each TextChanged handler calls its Check routine. That routine clears its own flag,
' tests the text in a fixed order, sets a pass or fail icon and message, and then recomputes
' ErrorStatusForm. All flags start True, so the form counts as invalid until every field has
' passed a check. MarkUserErrors colours the fields that still fail orange and re-runs their
' checks, and a later passing check turns a box white again.
Imports System.Text.RegularExpressions
Public Class UserSetup
    ''' <summary>
    ''' Public summary of the three private flags below; only UpdateErrorStatusForm keeps it in step
    ''' with them.
    ''' </summary>
    Public ErrorStatusForm As Boolean = True
    Private ErrorStatusFsw As Boolean = True
    Private ErrorStatusPMBusAddress As Boolean = True
    Private ErrorStatusI2CAddress As Boolean = True

    ''' <summary>
    ''' Matches digits followed by exactly one trailing period, such as "12.", but not "12.5" or
    ''' ".5".
    ''' </summary>
    Dim RegEx_CheckSingleFormatMissingDecimalZeros As New Regex("^[\d]+\.{1}$")
    ''' <summary>
    ''' Matches lowercase letters only, so uppercase text such as "A" gets past this test and fails
    ''' later in the CInt conversion instead.
    ''' </summary>
    Dim charRegEx As New Regex("[a-z]")

    Private Sub UserSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the children of the first control are rescaled. The type names must match exactly,
        ' so subclasses of these controls keep their font.
        For Each cntrl In Controls(0).Controls
            With cntrl
                If .GetType.Name = "Label" Or .GetType.Name = "Button" Or .GetType.Name = "TextBox" Or .GetType.Name = "ComboBox" Then
                    .Font = FontSizeCalculator.CalculateFontSize(.Font)
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' Turns "12." into "12.0" when focus leaves. The new Text raises TextChanged, so CheckFsw runs
    ''' again and still rejects the value because of the period.
    ''' </summary>
    Private Sub txtFsw_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFsw.LostFocus
        If RegEx_CheckSingleFormatMissingDecimalZeros.IsMatch(txtFsw.Text) Then
            txtFsw.Text = Trim(txtFsw.Text) & "0"
        End If
    End Sub

    Private Sub txtFsw_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFsw.TextChanged
        CheckFsw()
    End Sub
    Private Sub CheckFsw()
        Dim FswInt As Integer
        Dim FswTextBox As String
        Dim ErrorString As String = ""

        FswTextBox = txtFsw.Text
        ErrorStatusFsw = False
        Dim MinFSW As Integer = 166
        Dim MaxFSW As Integer = 1500
        Dim NotAnInt As String = "•Switching Frequency must be an integer number between " & MinFSW & " and " & MaxFSW & "." & vbCrLf
        Dim NoNumbersFSW As String = "•Switching Frequency cannot contain letters." & vbCrLf
        ' In VB, comparing a string with = Nothing is also true for an empty string, so a cleared
        ' box takes this branch.
        If FswTextBox = Nothing Then
            ErrorString = NotAnInt
            ErrorStatusFsw = True
        ElseIf charRegEx.IsMatch(FswTextBox) Then
            ErrorString = NoNumbersFSW
            ErrorStatusFsw = True
        ElseIf FswTextBox.Contains(".") Then
            ErrorString = NotAnInt
            ErrorStatusFsw = True
        Else
            Try
                ' Text that CInt cannot convert, such as "1 2", goes to the Catch and gets the
                ' same message as a range failure. For example, 1500 passes, while 165 and 1501
                ' fail.
                FswInt = CInt(Trim(FswTextBox))

                If FswInt < MinFSW Or FswInt > MaxFSW Then
                    ErrorStatusFsw = True
                    ErrorString = NotAnInt
                End If
            Catch ex As Exception
                ErrorStatusFsw = True
                ErrorString = NotAnInt
            End Try
        End If
        If ErrorStatusFsw Then
            picFswError.BackgroundImage = My.Resources.Resources.Close_2
            picFswError.Visible = True
            lblFswError.Text = ErrorString
        Else
            picFswError.BackgroundImage = My.Resources.Resources.Ok_2
            picFswError.Visible = True
            lblFswError.Text = ""
            ' Only a pass resets the colour, so an orange box set by MarkUserErrors stays orange
            ' while its field still fails.
            txtFsw.BackColor = Color.White
        End If
        UpdateErrorStatusForm()
    End Sub
    Private Sub txtPMBusAddress_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPMBusAddress.TextChanged
        CheckPMBusAddress()
    End Sub
    Private Sub CheckPMBusAddress()
        Dim AddrTextBox As String = txtPMBusAddress.Text
        Dim ErrorString As String = ""
        ErrorStatusPMBusAddress = False
        ' The branches run in order. Hex2Int is only reached for text that isHex accepted and that
        ' is at most two characters long; a three-character entry such as "100" fails on length
        ' before any conversion.
        If AddrTextBox = Nothing Then
            ErrorString = "•Address must be a hex value" & vbCrLf
            ErrorStatusPMBusAddress = True
        ElseIf Not isHex(AddrTextBox) Then
            ErrorString = "•Address must be a hex value" & vbCrLf
            ErrorStatusPMBusAddress = True
        ElseIf AddrTextBox.Length > 2 Then
            ErrorString = "•Address must be a 7-bit address" & vbCrLf
            ErrorStatusPMBusAddress = True
        ElseIf Hex2Int(AddrTextBox) > 127 Then
            ErrorString = "•Address must be a 7-bit address" & vbCrLf
            ErrorStatusPMBusAddress = True
        ElseIf reservedAddresses.Contains(CByte(Hex2Int(AddrTextBox))) Then
            ErrorString = "•Address is reserved" & vbCrLf
            ErrorStatusPMBusAddress = True
        End If

        If ErrorStatusPMBusAddress Then
            picPMBusAddressError.BackgroundImage = My.Resources.Resources.Close_2
            picPMBusAddressError.Visible = True
            lblPMBusAddressError.Text = ErrorString
        Else
            picPMBusAddressError.BackgroundImage = My.Resources.Resources.Ok_2
            picPMBusAddressError.Visible = True
            lblPMBusAddressError.Text = ""
            txtPMBusAddress.BackColor = Color.White
        End If
        UpdateErrorStatusForm()
    End Sub

    Private Sub txtI2CAddress_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtI2CAddress.TextChanged
        CheckI2CAddress()
    End Sub
    ''' <summary>
    ''' Applies the same rules and the same reserved list as CheckPMBusAddress, but sets its own
    ''' flag and its own icon and label.
    ''' </summary>
    Private Sub CheckI2CAddress()
        Dim AddrTextBox As String = txtI2CAddress.Text
        Dim ErrorString As String = ""
        ErrorStatusI2CAddress = False
        If AddrTextBox = Nothing Then
            ErrorString = "•Address must be a hex value" & vbCrLf
            ErrorStatusI2CAddress = True
        ElseIf Not isHex(AddrTextBox) Then
            ErrorString = "•Address must be a hex value" & vbCrLf
            ErrorStatusI2CAddress = True
        ElseIf AddrTextBox.Length > 2 Then
            ErrorString = "•Address must be a 7-bit address" & vbCrLf
            ErrorStatusI2CAddress = True
        ElseIf Hex2Int(AddrTextBox) > 127 Then
            ErrorString = "•Address must be a 7-bit address" & vbCrLf
            ErrorStatusI2CAddress = True
        ElseIf reservedAddresses.Contains(CByte(Hex2Int(AddrTextBox))) Then
            ErrorString = "•Address is reserved" & vbCrLf
            ErrorStatusI2CAddress = True
        End If

        If ErrorStatusI2CAddress Then
            picI2CAddressError.BackgroundImage = My.Resources.Resources.Close_2
            picI2CAddressError.Visible = True
            lblI2CAddressError.Text = ErrorString
        Else
            picI2CAddressError.BackgroundImage = My.Resources.Resources.Ok_2
            picI2CAddressError.Visible = True
            lblI2CAddressError.Text = ""
            txtI2CAddress.BackColor = Color.White
        End If
        UpdateErrorStatusForm()
    End Sub

    Private Sub UpdateErrorStatusForm()
        ' True if any one field currently fails.
        ErrorStatusForm = ErrorStatusFsw Or ErrorStatusI2CAddress Or ErrorStatusPMBusAddress
    End Sub

    ''' <summary>
    ''' Each failing box is coloured orange before its check re-runs. The check only restores white
    ''' on success, so the orange stays visible while the field is still wrong.
    ''' </summary>
    Public Sub MarkUserErrors()

        If ErrorStatusFsw Then
            txtFsw.BackColor = Color.Orange
            CheckFsw()
        End If

        If ErrorStatusI2CAddress Then
            txtI2CAddress.BackColor = Color.Orange
            CheckI2CAddress()
        End If

        If ErrorStatusPMBusAddress Then
            txtPMBusAddress.BackColor = Color.Orange
            CheckPMBusAddress()
        End If

    End Sub

End Class
