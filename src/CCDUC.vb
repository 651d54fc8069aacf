''' <summary>
''' Shows ten phase-fault indicators coloured from the bits of a two-byte status word. CustomizeUC
''' builds the indicator labels and stores them in PhaseFault, but only for Saddleback families. It
''' must therefore run before UpdateUC, which would otherwise reach unset array entries. UpdateUC
''' paints each indicator red for a set bit and green for a clear one.
''' </summary>
Public Class CCDUC
    Private exponent As Single
    ''' <summary>
    ''' Ten slots, indexes 0 to 9, one per phase; only CustomizeUC fills them.
    ''' </summary>
    Dim PhaseFault(9) As Label

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value() As Byte)
            Dim msg As String

            msg = Byte2Bin(value(1)) & Byte2Bin(value(0))
            For i As Integer = 0 To 9
                ' Index 15 - i picks bit i of the word, counting from the least significant bit of
                ' byte 0; if byte 0 is 05h, phases 1 and 3 turn red.
                If (CDbl(msg.Substring(15 - i, 1)) = 1) Then
                    PhaseFault(i).BackColor = Color.Red
                Else
                    PhaseFault(i).BackColor = Color.YellowGreen
                End If
            Next
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim value(1) As Byte
        Dim PMBAddress As Byte

        PMBAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing

        value = pmbReadWord(PMBAddress, 205)
        If UsbError = 0 Then
            Dim msg As String

            msg = Byte2Bin(value(1)) & Byte2Bin(value(0))

        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()
        If (Device(SelectedDeviceIndex).Family = "Saddleback" Or Device(SelectedDeviceIndex).Family = "SaddlebackR1") Then

            For i As Integer = 0 To 9
                Dim peakLabel As Label

                peakLabel = New Label()
                peakLabel.Text = "Phase " & CStr(i + 1)
                peakLabel.Name = "lblPhase" & CStr(i + 1)
                ' Captions sit at fixed, unscaled pixel positions, while the indicators beside
                ' them are scaled by Xscale and Yscale; rows are 22 pixels apart.
                peakLabel.Location = New Point(140, 16 + 22 * i)
                Me.Controls.Add(peakLabel)

                Dim faultLabel As New Label
                faultLabel.AutoSize = False
                faultLabel.BorderStyle = BorderStyle.FixedSingle

                faultLabel.Location = New Point(CInt(100 * Xscale), CInt((18 + i * 22) * Yscale))
                faultLabel.Size = New Size(CInt(14 * Xscale), CInt(8 * Yscale))
                faultLabel.Text = ""

                Me.Controls.Add(faultLabel)
                PhaseFault(i) = faultLabel

            Next

            AppendRegularText(txtHelp, "Returns phase fault for each phase from 1 to 10.")

        End If
        txtHelp.ReadOnly = True
    End Sub


End Class
