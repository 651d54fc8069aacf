''' <summary>
''' Shows average input power from the READ_EIN block (PMBus command &amp;H86): the energy gained
''' divided by the samples counted since the previous reading. btnRead_Click reads the six bytes
''' from the bus, and UpdateUC decodes the same fields from a bit string. Both share
''' LastEnergyCountIn and LastSampleCountIn, so each result depends on the reading made before it by
''' either path.
''' </summary>
Public Class C86UC

#Region "Functions"
    Public WriteOnly Property UpdateUC As String
        Set(value As String)
            Dim EnergyCount As Integer, CurrentSample As Integer, RawSample As Integer
            Dim EnergyCountNow As Single, EnergyAccumulator As Single, AveragePower As Single

            CurrentSample = Bin2Int(value.Substring(24, 8) & value.Substring(32, 8) & value.Substring(40, 8), False)
            RawSample = CurrentSample
            ' An unchanged sample count means no new data and would divide by zero, so nothing is
            ' updated.
            If CurrentSample = LastSampleCountIn Then Exit Property
            ' When the counter wraps, a last count of MaxSampleCount − 10 and a current count of 5
            ' give CurrentSample = 15 with the last count taken as 0, so the divisor is 15.
            If CurrentSample < LastSampleCountIn Then
                CurrentSample = MaxSampleCount - LastSampleCountIn + CurrentSample
                LastSampleCountIn = 0
            End If
            EnergyAccumulator = Bin2Int(value.Substring(0, 16), False)
            EnergyCount = Bin2Int(value.Substring(16, 8), False)

            EnergyCountNow = EnergyCount * MaxDirectFormatValue + EnergyAccumulator
            AveragePower = (EnergyCountNow - LastEnergyCountIn) / (CurrentSample - LastSampleCountIn)

            LastEnergyCountIn = EnergyCountNow
            ' The raw count is stored rather than the adjusted one, so the next comparison uses
            ' the device's own counter.
            LastSampleCountIn = RawSample

            lblVout.Text = Format(AveragePower, "0.000 W")
            picRead.Image = Nothing

        End Set
    End Property
#End Region

#Region "Buttons"
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim Value() As Byte = {0, 0, 0, 0, 0, 0}
        Dim Byte2Read As Byte
        Dim CurrentSample As Integer, RawSample As Integer
        Dim EnergyCount As Integer
        Dim EnergyCountNow As Single, EnergyAccumulator As Single, AveragePower As Single

        Byte2Read = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing

        Value = pmbReadBlock(Byte2Read, SelectedLoopIndex, &H86, 6)

        If UsbError = 0 Then

            picRead.Image = My.Resources.Ok

            ' Bytes 3 to 5 are a 24-bit count, low byte first: 10, 0, 1 gives 65546.
            CurrentSample = Value(5) * 65536 + Value(4) * 256 + Value(3)
            If CurrentSample = LastSampleCountIn Then Exit Sub
            RawSample = CurrentSample
            If CurrentSample < LastSampleCountIn Then
                CurrentSample = MaxSampleCount - LastSampleCountIn + CurrentSample
                LastSampleCountIn = 0
            End If
            ' Byte 1 leads the bit string, so bytes 0 and 1 form a little-endian accumulator; byte
            ' 2 is its rollover count.
            EnergyAccumulator = Bin2Int(Byte2Bin(Value(1)) & Byte2Bin(Value(0)), False)
            EnergyCount = Bin2Int(Byte2Bin(Value(2)), False)

            EnergyCountNow = EnergyCount * MaxDirectFormatValue + EnergyAccumulator
            AveragePower = (EnergyCountNow - LastEnergyCountIn) / (CurrentSample - LastSampleCountIn)

            LastEnergyCountIn = EnergyCountNow
            LastSampleCountIn = RawSample

            lblVout.Text = Format(AveragePower, "0.000 W")
            picRead.Image = My.Resources.Ok

        Else

            picRead.Image = My.Resources.Close

        End If
    End Sub
#End Region

#Region "Subs"
    ''' <summary>
    ''' The help text is filled once, when the control loads.
    ''' </summary>
    Private Sub C86UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtHelp.Clear()

        AppendRegularText(txtHelp, "The READ_EIN command returns data for the accumulated input energy, in watts, seen by the VR. Please see the PMBus literature for more information.  ")

        txtHelp.ReadOnly = True
    End Sub


#End Region


End Class
