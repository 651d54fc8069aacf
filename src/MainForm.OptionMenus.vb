' Handles the main form's menu and toolbar actions. These include exporting the selected device's
' register buffer as text rows, switching between online and offline mode, opening the helper
' windows and the help PDF, and copying a chosen license file into the license storage location.
' Another handler writes a 3072-entry defaults array declaration from the device buffer. The
' handlers read and write shared state imported from GlobalVariables, such as Device,
' SelectedDeviceIndex, OnlineMode, SkipReservedAddresses and recentlyLoadedRegMap. A Dispose
' override releases the designer components before handing off to the base form.
Imports System.IO
Imports BelbeTia.GlobalVariables
Imports BelbeTia.Functions
Imports BelbeTia.SharedSubs

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Form components"

#End Region

    Private Sub tsmSaveRegisterMapInCsv_Click(sender As Object, e As EventArgs) Handles tsmSaveRegisterMapInCsv.Click
        Dim SaveDialog As New System.Windows.Forms.SaveFileDialog
        With SaveDialog
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .OverwritePrompt = True
            .Title = "Save File"
            ' The dialog is only pointed at a folder and file when a register map path has been
            ' recorded; otherwise it keeps its own defaults.
            If recentlyLoadedRegMap <> "" Then
                ' Splits the last loaded path into its folder and file name, so the dialog reopens
                ' in that folder with that file name preselected.
                .InitialDirectory = Path.GetDirectoryName(recentlyLoadedRegMap)
                .FileName = Path.GetFileName(recentlyLoadedRegMap)
            End If
        End With

        ' If an output file was selected, write the contents of the register buffer to the file. 
        If SaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The StreamWriter creates the chosen file, or overwrites it if it exists, which the
            ' overwrite prompt has already confirmed with the user.
            Dim oWrite As IO.StreamWriter = New StreamWriter(SaveDialog.FileName)
            Dim num As Integer
            Dim j As Integer
            Dim output As String

            ' The listed families export 192 rows of 16 entries, covering buffer indices 0 to
            ' 3071. Every other family exports 16 rows, covering indices 0 to 255. For example,
            ' row num = 2 and column j = 5 reads Buffer(2 * 16 + 5) = Buffer(37).
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley", "SugarloafR0", "SugarloafR1"
                    For num = 0 To 191
                        output = ""
                        For j = 0 To 15
                            ' Each value is wrapped in double quotes and followed by a comma and
                            ' space. Each finished row ends in " _", so the rows read like
                            ' continued lines of a Visual Basic array initializer.
                            output = output & """" & Device(SelectedDeviceIndex).Buffer(num * 16 + j) & """, "
                        Next
                        output = output & " _" 'Add new line
                        oWrite.WriteLine(output)
                    Next
                Case Else
                    For num = 0 To 15
                        output = ""
                        For j = 0 To 15
                            output = output & """" & Device(SelectedDeviceIndex).Buffer(num * 16 + j) & """, "
                        Next
                        output = output & " _" 'Add new line
                        oWrite.WriteLine(output)
                    Next
            End Select
            oWrite.Close()
        End If

        ' Cleanup and exit.
        SaveDialog.Dispose()
        SaveDialog = Nothing
    End Sub

    ''' <summary>
    ''' Toggles the mode of the tool between online and offline mode.
    ''' </summary>
    Private Sub tssMode_Click(sender As Object, e As EventArgs) Handles tssMode.Click
        ' The current state is read from the label text, so any text other than exactly "Offline
        ' Mode" switches the tool to offline. Going online also resets the status message to a
        ' black "Ready"; going offline leaves the message as it was.
        If tssMode.Text = "Offline Mode" Then
            tssMode.Text = "Online Mode"
            tssMode.BackColor = System.Drawing.Color.White
            OnlineMode = True
            tssMessage.Text = "Ready"
            tssMessage.ForeColor = System.Drawing.Color.Black
        Else
            tssMode.Text = "Offline Mode"
            tssMode.BackColor = System.Drawing.Color.Yellow
            OnlineMode = False
        End If
    End Sub

    Private Sub tsmHP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Shows the SVP PMBus communicator subform.
    ''' </summary>
    Private Sub tsmSvpPMBus_Click(sender As Object, e As EventArgs) Handles tsmSvpPMBus.Click
        SvpPMBus.Show()
    End Sub

    Private Sub tsbClearFault_Click(sender As Object, e As EventArgs) Handles tsbClearFault.Click
        clearFaults()
    End Sub

    Private Sub tsbCRC8Calculator_Click(sender As Object, e As EventArgs) Handles tsbCRC8Calculator.Click
        Dim CRCCheck As New CRC8Check()
        CRCCheck.Show()
    End Sub

    ''' <summary>
    ''' Copies the menu item's check state into the shared SkipReservedAddresses flag.
    ''' </summary>
    Private Sub tsmScanBusSkipReservedAddress_CheckedChanged(sender As Object, e As EventArgs) Handles tsmScanBusSkipReservedAddress.CheckedChanged
        If tsmScanBusSkipReservedAddress.Checked = True Then
            SkipReservedAddresses = True
        Else
            SkipReservedAddresses = False
        End If
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            ' The path is relative, so it resolves against the current working directory. Any
            ' exception from Process.Start, not only a missing file, shows the same message.
            System.Diagnostics.Process.Start(".\Help\BoardLevel\HF_MainGUI.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub

    Private Sub tsmActivateLicense_Click(sender As Object, e As EventArgs) Handles tsmActivateLicense.Click
        Dim OpenDialog As New System.Windows.Forms.OpenFileDialog()
        With OpenDialog
            .DefaultExt = "txt"
            .Filter = "License Files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            ' With CheckFileExists off, the dialog can return OK for a typed name that does not
            ' exist. The File.Exists test below routes that case to the error message instead of
            ' the copy.
            .CheckFileExists = False
            .InitialDirectory = FileIO.SpecialDirectories.Desktop
        End With

        Dim result As DialogResult = OpenDialog.ShowDialog()

        If (result = Windows.Forms.DialogResult.OK And IO.File.Exists(OpenDialog.FileName)) Then 'If a file was selected and file exists
            'Delete any existing license files from the license location
            If IO.File.Exists(LicenseKey.LicenseFullPath) Then
                ' An existing license is removed first because File.Copy without an overwrite
                ' argument throws when the destination file already exists.
                IO.File.Delete(LicenseKey.LicenseFullPath)
            End If

            'Make sure that the storage location exists
            If Not IO.Directory.Exists(LicenseKey.LicenseStorageLocation) Then
                IO.Directory.CreateDirectory(LicenseKey.LicenseStorageLocation)
            End If

            'Copy the file into the appropriate location
            IO.File.Copy(OpenDialog.FileName, LicenseKey.LicenseFullPath)

            'Show success message
            OpenDialog.Dispose()
            OpenDialog = Nothing
            MsgBox("License file successfully copied." & vbCrLf & "Please restart the GUI to load the license file.", MsgBoxStyle.Information, "License file loaded")
        ElseIf result = Windows.Forms.DialogResult.Cancel Then 'The user pressed the cancel button
            Exit Sub
        Else 'An unexpected error occurred
            ' This branch is reached when OK was pressed for a file that does not exist, or when
            ' the dialog returned a result other than OK or Cancel.
            MsgBox("An unexpected error occurred while attempting to copy the license file into the appropriate directory. Please manually copy the license file into the following directory: " & vbCrLf & Application.StartupPath, MsgBoxStyle.Exclamation, "Could not copy license file")
        End If
    End Sub

    Private Sub tsmGenerateDefaultArray_Click(sender As Object, e As EventArgs) Handles tsmGenerateDefaultArray.Click
        'Initialize an openfile dialog and assign the filter
        Dim OpenDialog As New System.Windows.Forms.OpenFileDialog()
        With OpenDialog
            .DefaultExt = "txt"
            .Filter = "License Files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
            .InitialDirectory = FileIO.SpecialDirectories.Desktop
        End With

        'Display the dialog
        Dim result As DialogResult = OpenDialog.ShowDialog()

        ' Although this is an open dialog, the chosen file is written to, creating it or replacing
        ' its contents, because CheckFileExists allows names that do not exist.
        If result = Windows.Forms.DialogResult.OK Then
            'Save the generated default array to an output file
            Dim oWrite As IO.StreamWriter = New StreamWriter(OpenDialog.FileName)
            oWrite.WriteLine("Private SugarloafR1Defaults() As String = { _")

            Dim output As String = ""
            Dim num As Integer
            ' 3072 entries are written 16 to a line, giving 192 lines. The line is flushed
            ' whenever num Mod 16 = 15, that is at num = 15, 31, up to 3071. Each value is
            ' left-padded to two characters, so "A" becomes "0A".
            For num = 0 To 3071
                output = output & """" & Device(SelectedDeviceIndex).Buffer(num).PadLeft(2, "0"c) & """, "
                If num Mod 16 = 15 Then
                    output = output & "_"
                    oWrite.WriteLine(output)
                    output = ""
                End If
            Next
            oWrite.Close()
        End If
    End Sub

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

End Class
