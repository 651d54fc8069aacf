' Writes the current board design to a text file and handles the Tools menu items that toggle
' polling flags or open debugger and emulator windows. Saving walks every device in
' GlobalVariables, then each of its loops, and uses reflection to emit one "Name: value" line per
' property, with special multi-line blocks for the buffer and the PID and ATA presets. The menu
' handlers share state through UsbCommandModule, GlobalVariables and this form's remembered file
' paths and emulator-window fields. Emulator windows are gated on the connected dongle's part
' number, and two of them are kept as single reusable instances.
Imports System.IO
Imports System.Threading
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Reflection
Imports BelbeTia.PMBusCommandList

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Global Variables"
#End Region

#Region "Function with private access"
    ''' <summary>
    ''' Bound to both the toolbar button and the menu item; after a successful save the window title
    ''' is rebuilt to show the build number and the saved path.
    ''' </summary>
    Private Sub tsmSaveDesign_Click(sender As System.Object, e As System.EventArgs) Handles tsbSaveDesign.Click, tsmSaveDesign.Click

        Dim sd As New SaveFileDialog
        With sd
            .DefaultExt = "pcd"
            .Filter = "OpenPower Design Files (*.pcd)|*.pcd|All files (*.*)|*.*"
            .FilterIndex = 1
            .OverwritePrompt = True
            .Title = "Save File"

            ' When a register map was loaded earlier, the dialog opens in its folder with its name
            ' suggested, so saving over the loaded design takes one click.
            If recentlyLoadedRegMap <> "" Then
                .InitialDirectory = Path.GetDirectoryName(recentlyLoadedRegMap)
                .FileName = Path.GetFileName(recentlyLoadedRegMap)
            End If

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                SaveDesign(sd.FileName)
                If BetaVersion Then
                    Me.Text = "#### Beta Still in Development #### BelbeTia Build " & My.Application.Info.Version.Build & " - " & sd.FileName
                Else
                    Me.Text = "BelbeTia Build " & My.Application.Info.Version.Build & " - " & sd.FileName
                End If
            End If
        End With

        ' The dialog is disposed explicitly because it was created with New rather than placed on
        ' the form.
        sd.Dispose()
        sd = Nothing

    End Sub

    ''' <summary>
    ''' Output is line-based: two header comments, the board name, then for each device a "// Device
    ''' No." block of device properties followed by one "// LoopClass" block per loop. Property
    ''' values come from ToString, which formats numbers with the current culture; the Culture
    ''' header records that culture's name and decimal separator.
    ''' </summary>
    Private Sub SaveDesign(ByVal fileName As String)

        ' Each buffer line holds 16 values, so a family with 192 lines writes 3072 entries and one
        ' with 16 lines writes 256.
        Const numberOfBufferRows As Integer = 16
        Dim sw As StreamWriter
        Dim sCurrentLine As String
        Dim madeRowQualifier As String
        Dim numberOfBufferColumns As Integer
        Dim objValue As Object
        Dim ci As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture

        Try
            sw = New StreamWriter(fileName)
            sw.WriteLine("// BelbeTia Design File - Version 4", ci)
            sw.WriteLine("// Culture " & System.Threading.Thread.CurrentThread.CurrentCulture.Name & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, ci)
            sw.WriteLine("Board : " & Me.trvDeviceMgr.Nodes("Board").Text, ci)

            For j As Integer = 0 To GlobalVariables.TotalDevice - 1
                sw.WriteLine("//", ci)
                sw.WriteLine("// Device No. " & (j + 1).ToString, ci)
                sw.WriteLine("//", ci)
                sw.WriteLine("// DeviceClass", ci)
                ' Properties are read by reflection, so a new DeviceClass property is saved
                ' automatically unless it is named in one of the skip cases below.
                Dim dde As Type = GetType(DeviceClass)
                Dim deviceClassItems As New List(Of String)
                Dim listofPropertyNames As String

                For Each pi As PropertyInfo In dde.GetProperties(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
                    listofPropertyNames = pi.Name

                    ' GetProperties can return the same name more than once, for example when a
                    ' derived member hides a base one. The list, rebuilt for each device, keeps
                    ' only the first occurrence.
                    If Not deviceClassItems.Contains(listofPropertyNames) Then
                        Select Case listofPropertyNames
                            Case "BufferLoadDesign", "loadDefaultValues"
                            ' do nothing
                            ' these are properties but no need to save it
                            Case "Buffer"

                                '-=-=-=- Determine how many rows for the buffer to display on save -=-=-=
                                Select Case GlobalVariables.Device(j).Family
                                    ' Families not named in either case leave
                                    ' numberOfBufferColumns at the value set for an earlier
                                    ' device, or 0 if none was set. With 0, only the "Buffer:"
                                    ' header is written.
                                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                                        numberOfBufferColumns = 192

                                    Case "Brother", "Manhattan"
                                        numberOfBufferColumns = 16
                                End Select
                                ' "Dim i" below is reused in this block to indicate the column number.
                                sw.WriteLine("Buffer:")
                                For i As Integer = 0 To numberOfBufferColumns - 1
                                    sCurrentLine = GlobalVariables.Device(j).Buffer(i * numberOfBufferRows) ' (i * 16) is the increment between columns
                                    For k = 1 To numberOfBufferRows - 1
                                        ' Example: for i = 2 the line joins Buffer(32) through
                                        ' Buffer(47), separated by single spaces.
                                        sCurrentLine = sCurrentLine & " " & GlobalVariables.Device(j).Buffer((i * numberOfBufferRows) + k)
                                    Next
                                    sw.Write(sCurrentLine & vbCrLf, ci)
                                Next
                            ' These names are not written, so they get no line in the file.
                            Case "i2cOK", "MuxedReadOnly", "PhaseCurrent", "UserMtpPtr", "MfrMtpLeft", "UserMtpLeft", "MfrMtpPtr", "MtpFlag", "MinMax", _
                                  "maxPhaseConfig", "i2cTemp1", "i2cTemp2", "i2cVcc", "phaseFault", "i2cVdrv", "Vin", "Vaux", "Vaux2", "UserInputVin", _
                                  "UserInputIoutMax", "LocalBuffer", "UserInputAddrOffset", "WizardError"
                            'do nothing.
                            Case Else
                                ' A Nothing value is written as the literal text "Nothing" rather
                                ' than as an empty field.
                                objValue = pi.GetValue(GlobalVariables.Device(j), Nothing)
                                sw.WriteLine(listofPropertyNames & ": " & If(objValue Is Nothing, "Nothing", objValue.ToString))

                        End Select
                        deviceClassItems.Add(listofPropertyNames)
                    End If
                Next

                '-=-=-=- Save a layer down, the LoopClass variables -=-=-=-
                For k As Integer = 0 To GlobalVariables.Device(j).NumberOfLoops - 1
                    sw.WriteLine("//", ci)
                    sw.WriteLine("// LoopClass" & CType(k + 1, String), ci)

                    ' Unlike the device block, loop properties are not de-duplicated, so a name
                    ' returned twice would be written twice.
                    Dim lop As Type = GetType(DeviceClass.LoopClass)
                    For Each pi As PropertyInfo In lop.GetProperties(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
                        listofPropertyNames = pi.Name

                        Select Case listofPropertyNames
                            Case "FailCode", "LoopState", "LoopStatus", "PMBusOK", "PMBusReadBuffer", "VoutMode", "smbAlert", "ChipEnable", "SwitcherType"
                            ' do nothing

                            Case "PresetPIDLoadDesign", "PresetATALoadDesign"
                            ' do nothing
                            ' these are properties but no need to save it
                            Case "PresetPIDs"
                                sw.WriteLine("PresetPIDs:")
                                ' Exactly ten preset slots, 0 through 9, are written. PresetPIDs
                                ' must therefore hold at least ten entries, or indexing throws and
                                ' the save stops.
                                For i As Integer = 0 To 9
                                    ' Each line carries five space-separated gains in the fixed
                                    ' order Kp, Ki, Kd, Kpole1, Kpole2.
                                    sCurrentLine = GlobalVariables.Device(j).LoopNumber(k).PresetPIDs(i).Kp & " " & _
                                        GlobalVariables.Device(j).LoopNumber(k).PresetPIDs(i).Ki & " " & _
                                        GlobalVariables.Device(j).LoopNumber(k).PresetPIDs(i).Kd & " " & _
                                        GlobalVariables.Device(j).LoopNumber(k).PresetPIDs(i).Kpole1 & " " & _
                                        GlobalVariables.Device(j).LoopNumber(k).PresetPIDs(i).Kpole2
                                    sw.Write(sCurrentLine & vbCrLf, ci)
                                Next
                            Case "PresetATAs"
                                sw.WriteLine("PresetATAs:")
                                For i As Integer = 0 To 9
                                    ' Each line carries six space-separated fields in the fixed
                                    ' order P, D, Hth, Lth, Shape, DiodeBrake.
                                    sCurrentLine = GlobalVariables.Device(j).LoopNumber(k).PresetATAs(i).P & " " & _
                                        GlobalVariables.Device(j).LoopNumber(k).PresetATAs(i).D & " " & _
                                        GlobalVariables.Device(j).LoopNumber(k).PresetATAs(i).Hth & " " & _
                                        GlobalVariables.Device(j).LoopNumber(k).PresetATAs(i).Lth & " " & _
                                        GlobalVariables.Device(j).LoopNumber(k).PresetATAs(i).Shape & " " & _
                                        GlobalVariables.Device(j).LoopNumber(k).PresetATAs(i).DiodeBrake
                                    sw.Write(sCurrentLine & vbCrLf, ci)
                                Next

                            Case Else
                                objValue = pi.GetValue(GlobalVariables.Device(j).LoopNumber(k), Nothing)
                                sw.WriteLine(listofPropertyNames & ": " & If(objValue Is Nothing, "Nothing", objValue.ToString))
                        End Select
                    Next
                Next
            Next

        Catch ex As Exception
            ' Any failure shows the exception text, and the file keeps whatever was written before
            ' the error.
            MsgBox(ex)
        Finally
            ' Closing in Finally flushes the buffered output and releases the file even when
            ' writing throws.
            If sw IsNot Nothing Then sw.Close()
        End Try

    End Sub

    Private Sub tsmforcei2cpmbusok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmForceI2cPMBusOk.Click

        ' The item's current Checked state is copied into the USB module flag.
        If tsmForceI2cPMBusOk.Checked Then
            UsbCommandModule.ForceI2cPMBusOk = True
        Else
            UsbCommandModule.ForceI2cPMBusOk = False
        End If

    End Sub

    ''' <summary>
    ''' The USB board-status polling flag and the global telemetry flag are always set together, so
    ''' the two stay in step.
    ''' </summary>
    Private Sub tsmCheckSystemStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEnableTelemetryUpdate.Click
        If tsmEnableTelemetryUpdate.Checked Then
            UsbCommandModule.CheckBoardStatus = True
            GlobalVariables.EnableTelemetryUpdate = True
        Else
            UsbCommandModule.CheckBoardStatus = False
            GlobalVariables.EnableTelemetryUpdate = False
        End If
    End Sub

    Private Sub tsmShowFloatingStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmShowFloatingStatus.Click
        If tsmShowFloatingStatus.Checked Then
            GlobalVariables.ShowFloatingStatus = True
            ' The floating window appears only after device status has been added and while a
            ' non-root tree node (Level not 0) is selected. Unchecking hides it in every case.
            If FloatingStatus.DeviceStatusAdded AndAlso trvDeviceMgr.SelectedNode IsNot Nothing AndAlso (trvDeviceMgr.SelectedNode.Level <> 0) Then FloatingStatus.Show()
        Else
            GlobalVariables.ShowFloatingStatus = False
            FloatingStatus.Hide()
        End If
    End Sub

    ''' <summary>
    ''' The chosen hex file is remembered and handed to a modal download window.
    ''' </summary>
    Private Sub tsmDownloadFirmware_Click(sender As Object, e As EventArgs)

        Dim odg As New OpenFileDialog
        Dim DeviceType As Integer = 0

        With odg
            .DefaultExt = "hex"
            .Filter = "Hex files (*.hex)|*.hex|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False

            ' The remembered path is split at its last backslash into a folder and a file name.
            If recentlyLoadedHexFile <> "" Then
                ' recentlyLoadedHexFile must contain at least one backslash. With none, LastIndexOf
                ' returns -1 and Substring(0, -1) throws.
                .InitialDirectory = recentlyLoadedHexFile.Substring(0, recentlyLoadedHexFile.LastIndexOf("\"))
                .FileName = recentlyLoadedHexFile.Substring(recentlyLoadedHexFile.LastIndexOf("\") + 1)
            End If

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Stored so that the next download opens in the same folder.
                recentlyLoadedHexFile = odg.FileName

                Dim DownloadFirmwareForm As New DownloadForm
                ' The hex path is passed in before ShowDialog, so the download form has it when it
                ' loads.
                DownloadFirmwareForm.SetHexFile = odg.FileName
                DownloadFirmwareForm.ShowDialog()
            End If
        End With

    End Sub

    Private Sub tsbI2cDebugger_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbI2cDebugger.Click
        ' Every click opens another independent, non-modal debugger window.
        Dim frm As New I2CBusDebugger
        frm.Show()
    End Sub

    Private Sub tsmSVIDEmulator_Click(sender As System.Object, e As System.EventArgs) Handles tsmSvidMFEmulator.Click
        ' Access requires the dongle part number to equal exactly "SVID002".
        If UsbCommandModule.DonglePN = "SVID002" Then
            Dim frm As New SvidMFEmulator
            frm.Show()
        Else
            MsgBox("You need an SVID002 dongle to use this feature.")
        End If
    End Sub

    Private Sub tsmSviddfEmulator_Click(sender As System.Object, e As System.EventArgs) Handles tsmSvidDFEmulator.Click
        If UsbCommandModule.DonglePN = "SVID002" Then
            ' With no devices added, the user is told to add one first.
            If GlobalVariables.TotalDevice = 0 Then
                MsgBox("Please add a device first", MsgBoxStyle.Information)
            Else
            End If
        Else
            MsgBox("You need an SVID002 dongle to use this feature.")
        End If
    End Sub

    Private Sub tsmSVIDSniffer_Click(sender As Object, e As EventArgs) Handles tsmSvidSniffer.Click
        ' The sniffer dongle reports the type "sniffer" and no part number; the form's Start checks it.
        Dim frm As New SVIDSniffer
        frm.Show()
    End Sub

    Private Sub tsbfrmLanletraSvi2_Click(sender As System.Object, e As System.EventArgs) Handles tsmLanletraSvi2Emulator.Click
        If UsbCommandModule.DonglePN = "SVID002" Then
            ' Only one SVI2 emulator is kept. A closed window is disposed, so IsDisposed triggers
            ' a fresh one, while a live one is just brought to the front.
            If frmLanletraSvi2 Is Nothing OrElse frmLanletraSvi2.IsDisposed Then
                ' All PMBus devices are read only when a new emulator is created, and before it is
                ' constructed.
                UsbCommandModule.ReadingAllPMBusDevices()
                frmLanletraSvi2 = New LanletraSvi2Emulator
                frmLanletraSvi2.Show()
                frmLanletraSvi2.Focus()
            Else
                frmLanletraSvi2.Focus()
            End If
        Else
            MsgBox("You need an SVID002 dongle to use this feature.")
        End If
    End Sub

    Private Sub tsmLanletraSvi3Emulator_Click(sender As Object, e As EventArgs) Handles tsmLanletraSvi3Emulator.Click
        ' Or evaluates both sides, so GlobalVariables.Board must be non-null even when the dongle
        ' matches. Power users get in without the dongle, while other users still see the dongle
        ' message.
        If UsbCommandModule.DonglePN = "SVID002" Or GlobalVariables.Board.UserLevel = "POWERUSER" Then
            If frmLanletraSvi3 Is Nothing OrElse frmLanletraSvi3.IsDisposed Then

                ' Same single-instance reuse as the SVI2 emulator, but with no PMBus device read
                ' before creation.
                frmLanletraSvi3 = New frmLanletraSvi3Emulator
                frmLanletraSvi3.Show()
                frmLanletraSvi3.Focus()
            Else
                frmLanletraSvi3.Focus()
            End If
        Else
            MsgBox("You need an SVID002 dongle to use this feature.")
        End If
    End Sub

#End Region

End Class
