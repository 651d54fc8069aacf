' Validates three entries on this form as the user types (output voltage, output current and input
' voltage), showing an ok or error picture and message beside each box. Each TextChanged handler
' calls its Check routine, which sets that box's private status flag, updates its indicators and
' then calls UpdateErrorStatusForm to combine the three flags into ErrorStatusForm. When the input
' voltage passes, its check sets voutMax to 0.86 times that voltage and re-runs the output voltage
' check, so the Vout limit follows Vin. The public MarkUserErrors lets other code highlight
' failing boxes in orange.
Imports System.Text.RegularExpressions
Public Class UserInputs
    ''' <summary>
    ''' All flags start True, so ErrorStatusForm reports an error until every box has passed its
    ''' check at least once.
    ''' </summary>
    Public ErrorStatusForm As Boolean = True
    Private ErrorStatusVout As Boolean = True
    Private ErrorStatusIout As Boolean = True
    Private ErrorStatusVin As Boolean = True
    ''' <summary>
    ''' Matches digits followed by exactly one trailing decimal point, such as "3.", but not "3.0"
    ''' or ".5".
    ''' </summary>
    Dim RegEx_CheckSingleFormatMissingDecimalZeros As Regex = New Regex("^[\d]+\.{1}$")
    Dim RegEx_CheckSingleFormatNonIntegerDecimal As Regex = New Regex("^[\d]+\.{1}[1-9]+$")
    ''' <summary>
    ''' Only lowercase a to z count as letters, so an entry such as "1e2" gets the letter message.
    ''' </summary>
    Dim charRegEx As Regex = New Regex("[a-z]")
    ''' <summary>
    ''' Upper Vout limit. It starts at 3.3 and is replaced whenever CheckVin passes; for example,
    ''' Vin 12 gives 10.32.
    ''' </summary>
    Dim voutMax As Single = 3.3
    Private Sub UserInputs_Load(sender As Object, e As EventArgs) Handles MyBase.Load ' Set all labels, texboxes and buttons to the proper font size

        ' Only controls inside the form's first child container are resized, not controls further
        ' down or directly on the form.
        For Each ctrl In Me.Controls(0).Controls
            Select Case ctrl.GetType().Name
                Case "Label", "Button", "TextBox", "ComboBox"
                    ctrl.Font = FontSizeCalculator.CalculateFontSize(ctrl.Font)
            End Select
        Next

    End Sub
    Private Sub txtVout_LostFocus(sender As Object, e As EventArgs) Handles txtVout.LostFocus
        If RegEx_CheckSingleFormatMissingDecimalZeros.IsMatch(txtVout.Text) Then
            ' Turns "2." into "2.0". Setting Text raises TextChanged, so CheckVout runs again on
            ' the completed value.
            txtVout.Text = Trim(txtVout.Text) & "0"
        End If
    End Sub
    Private Sub txtVout_TextChanged(sender As Object, e As EventArgs) Handles txtVout.TextChanged
        'ErrorStatusVout is False when User input is formatted correctly and passes tests.
        CheckVout()
    End Sub
    Private Sub CheckVout()
        Dim voutMin As Single = 0.5
        Dim voutMaxErr As String = "•Output Voltage must be a number between " & voutMin & " V and " & voutMax & " V." & vbNewLine
        Dim voutLetterErr As String = "•Output Voltage cannot contain letters." & vbNewLine

        Dim userInputString As String = txtVout.Text
        Dim outputString As String = ""
        Dim userInputNum As Single

        ' Assume good until proven bad
        ErrorStatusVout = False

        ' An empty string equals Nothing in a VB string comparison, so a cleared box gets the
        ' range message.
        If userInputString = Nothing Then
            outputString = voutMaxErr
            ErrorStatusVout = True
        ElseIf charRegEx.IsMatch(userInputString) Then
            outputString = voutLetterErr
            ErrorStatusVout = True
        Else
            Try
                ' Implicit String to Single conversion. Text that does not parse throws and is
                ' reported below with the range message.
                userInputNum = Trim(userInputString)
                ' Compares against the current voutMax, so the same Vout can pass or fail
                ' depending on the last valid Vin.
                If (userInputNum < voutMin Or userInputNum > voutMax) Then
                    ErrorStatusVout = True
                    outputString = voutMaxErr
                End If
            Catch ex As Exception
                ErrorStatusVout = True
                outputString = voutMaxErr
            End Try
        End If

        If ErrorStatusVout = True Then
            picVoutError.BackgroundImage = My.Resources.Close_2
            picVoutError.Visible = True
            lblVoutError.Text = outputString
        Else
            picVoutError.BackgroundImage = My.Resources.Ok_2
            picVoutError.Visible = True
            lblVoutError.Text = ""
            txtVout.BackColor = Color.White

            ' The first band that matches wins: 1.8 gives 1, 3.0 gives 1/2, 7.5 gives 1/4, and 12
            ' or more gives 1/8.
            Select Case CSng(txtVout.Text)
                Case Is < 2.5
                    lblVoutScaleBounds.Text = "Recommended Value: 1"
                Case Is < 5
                    lblVoutScaleBounds.Text = "Recommended Value: 1/2"
                Case Is < 10
                    lblVoutScaleBounds.Text = "Recommended Value: 1/4"
                Case Else
                    lblVoutScaleBounds.Text = "Recommended Value: 1/8"
            End Select

        End If

        UpdateErrorStatusForm()

    End Sub
    Private Sub txtIout_LostFocus(sender As Object, e As EventArgs) Handles txtIout.LostFocus

        ' If user does not enter a number after the decimal, add a zero
        If RegEx_CheckSingleFormatMissingDecimalZeros.IsMatch(txtIout.Text) Then
            ' Same completion as for Vout. The change triggers CheckIout again.
            txtIout.Text = Trim(txtIout.Text) & "0"
        End If

    End Sub
    Private Sub txtIout_TextChanged(sender As Object, e As EventArgs) Handles txtIout.TextChanged
        ' ErrorStatusIout is False when User input for output current is formatted correctly and passes tests.
        CheckIout()
    End Sub
    Private Sub CheckIout()

        Dim outputString As String = ""

        Dim userInputString As String = txtIout.Text

        ' Assume good until proven bad
        ErrorStatusIout = False

        Dim iMin As Single = 1.0
        Dim iMax As Single = 35.0

        Dim ioutMaxErr As String = "•Output Current must be an integer number between " & iMin & " and " & iMax & "." & vbNewLine
        Dim ioutLetterErr As String = "•Output Current cannot contain letters." & vbNewLine

        Dim userInputNum As Single

        If userInputString = Nothing Then
            outputString = ioutMaxErr
            ErrorStatusIout = True
        ElseIf charRegEx.IsMatch(userInputString) Then
            outputString = ioutLetterErr
            ErrorStatusIout = True
        Else
            Try
                userInputNum = Trim(userInputString)
                ' Rounds down to the nearest multiple of 0.5, so only halves and whole numbers
                ' pass. For example, 7.3 Mod 0.5 is about 0.3, which leaves 7.0.
                If userInputNum Mod 0.5 <> 0 Then
                    userInputNum = userInputNum - (userInputNum Mod 0.5)
                    ' Writing Text raises TextChanged, so CheckIout runs again on "7.0" before
                    ' this call continues with its own rounded value.
                    txtIout.Text = Format(userInputNum, "0.0")

                End If

                If (userInputNum < iMin Or userInputNum > iMax) Then
                    ErrorStatusIout = True
                    outputString = ioutMaxErr
                End If
            Catch ex As Exception
                ErrorStatusIout = True
                outputString = ioutMaxErr
            End Try
        End If

        If ErrorStatusIout = True Then
            picIoutError.BackgroundImage = My.Resources.Close_2
            picIoutError.Visible = True
            lblIoutError.Text = outputString
        Else
            picIoutError.BackgroundImage = My.Resources.Ok_2
            picIoutError.Visible = True
            lblIoutError.Text = ""
            txtIout.BackColor = Color.White
        End If

        UpdateErrorStatusForm()

    End Sub

    Private Sub txtVin_TextChanged(sender As Object, e As EventArgs) Handles txtVin.TextChanged

        ' Check User Input, if it passes all requirements then ErrorStatusVin = False
        Dim outputString As String = ""
        ' CheckVin resets this flag again itself, so the flag's final value comes from CheckVin.
        ErrorStatusVin = False
        CheckVin()

    End Sub
    Private Sub CheckVin()

        Dim outputString As String = ""

        Dim userInputString As String = txtVin.Text

        ' Assume good until proven bad
        ErrorStatusVin = False

        Dim vinMin As Single = 1.2
        Dim vinMax As Single = 21.0

        Dim vinMaxErr As String = "•Input Voltage must be a number between " & vinMin & " V and " & vinMax & " V." & vbNewLine
        Dim vinLetterErr As String = "•Input Voltage cannot contain letters." & vbNewLine

        Dim userInputNum As Single

        ' An empty Vin, letters or an out-of-range value all leave voutMax at its last value, and
        ' Vout is not rechecked.
        If userInputString = Nothing Then
            outputString = vinMaxErr
            ErrorStatusVin = True
        ElseIf charRegEx.IsMatch(userInputString) Then
            outputString = vinLetterErr
            ErrorStatusVin = True
        Else
            Try
                userInputNum = Trim(userInputString)
                If (userInputNum < vinMin Or userInputNum > vinMax) Then
                    ErrorStatusVin = True
                    outputString = vinMaxErr
                End If
            Catch ex As Exception
                ErrorStatusVin = True
                outputString = vinMaxErr
            End Try
        End If

        If ErrorStatusVin = True Then
            picVinError.BackgroundImage = My.Resources.Close_2
            picVinError.Visible = True
            lblVinError.Text = outputString
        Else
            picVinError.BackgroundImage = My.Resources.Ok_2
            picVinError.Visible = True
            lblVinError.Text = ""
            txtVin.BackColor = Color.White

            ' The trimmed text is converted implicitly. For example, Vin 5 gives voutMax 4.3 and
            ' the label "0.5 V - 4.3 V".
            voutMax = 0.86 * Trim(txtVin.Text)
            lblVoutBounds.Text = "0.5 V - " & voutMax & " V"

            ' Revalidates the existing Vout against the new limit, so an empty Vout box now also
            ' shows its error icon.
            CheckVout()


        End If
        UpdateErrorStatusForm()
    End Sub
    Public Sub UpdateErrorStatusForm() ' Updates ErrorStatusForm with a High if any error remain anywhere in the form.
        ' Becomes True as soon as any one of the three flags is True.
        ErrorStatusForm = ErrorStatusVout Or ErrorStatusIout Or ErrorStatusVin
    End Sub
    Public Sub MarkUserErrors() ' Marks sections with orange backgrounds that contain errors.
        ' The orange colour is set before the check. Each Check routine resets BackColor to white
        ' only when it passes, so the orange stays while the error remains, and re-running the
        ' check refreshes the message.
        If ErrorStatusVout = True Then
            txtVout.BackColor = Color.Orange
            CheckVout()
        End If
        If ErrorStatusIout = True Then
            txtIout.BackColor = Color.Orange
            CheckIout()
        End If
        If ErrorStatusVin = True Then
            txtVin.BackColor = Color.Orange
            CheckVin()
        End If
    End Sub

End Class
