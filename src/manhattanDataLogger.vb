''' <summary>
''' Logs device readings to a CSV file while counting down an hours/minutes/seconds duration. The
''' button click opens the file, writes the header and starts TimerLogger. Each tick bumps
''' LogCounter, and once it reaches nudLogInterval, UpdateDataLogger reads all registers and
''' WriteDataLogger appends one row. oLogger, LogCounter and DataLoggingGo are shared across these
''' handlers, and the file stays open until Stop or the countdown reaching zero closes it.
''' </summary>
Public Class manhattanDataLogger
	Dim DataLoggingGo As Boolean = False
	Dim oLogger As IO.StreamWriter
	Dim LogCounter As Integer
	Dim LastLogDirectory As String = ""

	Private Sub btnDataLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataLog.Click
		Dim i, j As Integer
		Dim f As New SaveFileDialog

		' The button colour doubles as the state flag: YellowGreen means idle, so a click starts
		' logging; any other colour means a click stops it.
		If btnDataLog.BackColor = Color.YellowGreen Then
			'let user define filename
			With f
				.DefaultExt = "csv"
				.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
				.FilterIndex = 1
				.OverwritePrompt = True
				.Title = "Save File"
				.InitialDirectory = LastLogDirectory
			End With

			If f.ShowDialog = Windows.Forms.DialogResult.OK Then
				LogCounter = 0
				' Set up stream writer:
				oLogger = New IO.StreamWriter(f.FileName)

				'Write header line:
				oLogger.WriteLine("Fail Code,Vout (V),Iout (A),Vin (A),Temp (C)")

				'get path:
				j = 1
				' j ends on the last backslash, e.g. "C:\logs\a.csv" gives j=8 and keeps
				' "C:\logs"; with no backslash j stays 1 and the directory becomes empty.
				For i = 1 To f.FileName.Length
					If Mid(f.FileName, i, 1) = "\" Then
						j = i
					End If
				Next
				LastLogDirectory = Mid(f.FileName, 1, j - 1)
				f.Dispose()
				f = Nothing

				'start timer btn clicked:
				btnDataLog.BackColor = Color.DarkOrange
				btnDataLog.Text = "Stop"
				TimerLogger.Start()
				DataLoggingGo = True
			End If
		Else
			'if data logging click again to stop logging:
			btnDataLog.BackColor = Color.YellowGreen
			btnDataLog.Text = "Start"
			TimerLogger.Stop()
			DataLoggingGo = False
			oLogger.Close()
		End If
	End Sub

	Private Sub TimerLogger_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLogger.Tick
		' The timer is restarted only by the countdown branches below, so it stays stopped once
		' all three counters reach zero.
		TimerLogger.Stop()
		'put what you want to repeat here:
		If DataLoggingGo = True Then
			LogCounter += 1
			' An interval of 0 or 1 writes a row on every tick.
			If LogCounter >= Convert.ToInt32(nudLogInterval.Value) Then
				LogCounter = 0
				UpdateDataLogger()
			End If
		End If

		' timer non-log related function:
		If nudDataLogS.Value = 0 Then
			If nudDataLogM.Value = 0 Then
				If nudDataLogH.Value = 0 Then
					'end of time
					btnDataLog.BackColor = Color.YellowGreen
					btnDataLog.Text = "Start"
					DataLoggingGo = False
					oLogger.Close()
				Else
					SetValue(nudDataLogH, nudDataLogH.Value - 1)
					SetValue(nudDataLogM, 59)
					SetValue(nudDataLogS, 59)
					TimerLogger.Start()
				End If
			Else
				SetValue(nudDataLogM, nudDataLogM.Value - 1)
				SetValue(nudDataLogS, 59)
				TimerLogger.Start()
			End If
		Else
			SetValue(nudDataLogS, nudDataLogS.Value - 1)
			TimerLogger.Start()
		End If
	End Sub

	Private Sub UpdateDataLogger()
		' Unless i2cOK is 2, ticks pass without reading, logging or updating the status.
		If Device(SelectedDeviceIndex).i2cOK = 2 Then
			Select Case i2cReadAllRegister()
				Case 0
					WriteDataLogger()
					tssMessage.Text = "Ready"
					tssMessage.ForeColor = Color.Black
				Case -1
					tssMessage.Text = "Check USB cable connections"
					tssMessage.ForeColor = Color.Red
				Case Else
					tssMessage.Text = "Check device 3.3V and i2c connections"
					tssMessage.ForeColor = Color.Red
			End Select
			tssMessage.BackColor = Color.White
		End If
	End Sub

	Private Sub WriteDataLogger()
		Dim vout, femtosecond, temp, iout, vin As String
		Dim int2c(1) As Byte
		Dim airmantissa, airexponent, binary As String

		Dim TFVAL As Single
		Dim i2cAddress As Byte

		i2cAddress = Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2
		int2c = pmbReadWord(i2cAddress, &H29)

		' The high byte comes first, so the first five bits are the exponent and the rest the
		' mantissa; TFVAL = mantissa × 2^exponent.
		binary = Byte2Bin(int2c(1)) & Byte2Bin(int2c(0))
		airmantissa = binary.Substring(5)
		airexponent = binary.Substring(0, 5)
		TFVAL = (Sbin2Sng(airmantissa)) * (2 ^ (Sbin2Sng(airexponent)))

		femtosecond = "x" & Device(SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.FAIL_CODE_STICKY.Address)

		' Buffer entries are parsed as hex, e.g. "64" is 100, giving 60 C after the 40 offset.
		temp = (CInt("&H" & Device(SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.TEMP_BYTE.Address)) - 40).ToString
		vout = Format(CSng("&H" & Device(SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.OUTPUT_VOLTAGE.Address)) / 64 / TFVAL, "0.000")
		' e.g. "28" is 40, which gives an output current of 10.0 A.
		iout = Format(CSng("&H" & Device(SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.OUTPUT_CURRENT_BYTE1.Address)) / 4, "##0.0")

		vin = Format(CSng("&H" & Device(SelectedDeviceIndex).Buffer(ManhattanRegisterList.Manhattan.V12_SUPPLY.Address)) / 8, "##0.0")

		' Column order matches the header written at start.
		oLogger.WriteLine(femtosecond & "," & vout & "," & iout & "," & vin & "," & temp)
	End Sub

End Class
