' Lets the user pick a text config file and loads it into one slot of the shared
' SugarloafR1ConfigData array, where the slot number comes from the clicked label's Tag. Each line
' is parsed as a hex address and a two-character value. The chosen path and its folder are kept
' for later use, and the folder becomes the starting point of the next dialog. checkConfigFile
' reports whether a file has been picked by checking the label's prompt text.
Imports System.IO
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.VisualBasic

Public Class SugarloafR1ProgrammerListUC

    Private _configFile As String
    Private _configDir As String
    Private Sub lblConfigFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConfigFile.Click

        Dim configFileDialog As New OpenFileDialog
        Dim lineStr As String
        Dim memoryAddrInt As Integer
        Dim memoryValueStr As String
        Dim sReader As StreamReader = Nothing
        Dim configNo As Integer

        ' The Tag must parse as an integer, which is used as the first array index (0 to 15);
        ' otherwise the click does nothing.
        If Not Integer.TryParse(CType(sender, Label).Tag.ToString, configNo) Then Exit Sub

        With configFileDialog
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            ' A file that does not exist is not rejected by the dialog; opening it throws and is
            ' handled by the Catch below.
            .CheckFileExists = False
            .InitialDirectory = _configDir
        End With

        If configFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

            lblConfigFile.Text = configFileDialog.FileName.Substring(configFileDialog.FileName.LastIndexOf("\") + 1)   'Set label to remove directory
            _configFile = configFileDialog.FileName

            Try

                sReader = New IO.StreamReader(configFileDialog.FileName)
                lineStr = sReader.ReadLine

                ' Reading stops at the first empty line or at end of file, since ReadLine returns
                ' Nothing there.
                While lineStr <> ""
                    If (lineStr.Substring(0, 2)) <> "//" Then
                        ' For example, "0A1 ff" gives address &H0A1 = 161 and stored value "FF"; a
                        ' line without a space, or shorter than two characters, throws.
                        memoryAddrInt = CInt("&H" & lineStr.Substring(0, lineStr.IndexOf(" ")))
                        ' Addresses at or above 3072 fall outside the array's second dimension and
                        ' are skipped.
                        If memoryAddrInt < 3072 Then
                            memoryValueStr = lineStr.Substring(lineStr.IndexOf(" ") + 1, 2).ToUpper
                            SugarloafR1ConfigData(configNo, memoryAddrInt) = memoryValueStr
                        End If
                    End If
                    lineStr = sReader.ReadLine
                End While

            Catch ex As Exception
                MsgBox("The selected file is not a valid config file." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
                ' Restoring the prompt text makes checkConfigFile treat the control as having no
                ' file.
                lblConfigFile.Text = "Click to select a config file"
                _configFile = Nothing
                configFileDialog.Dispose()
                Return
            Finally
                If sReader IsNot Nothing Then sReader.Close()
            End Try


            lblConfigFile.ForeColor = Color.Black
            _configDir = configFileDialog.FileName.Substring(0, configFileDialog.FileName.LastIndexOf("\"))
            configFileDialog.Dispose()
            configFileDialog = Nothing

        Else
            configFileDialog.Dispose()
        End If

    End Sub


    Public Property FileName As String
        Set(value As String)
            _configFile = value
            lblConfigFile.Text = value
        End Set
        Get
            Return _configFile
        End Get
    End Property

    ''' <summary>
    ''' Returns True, meaning an error, while the label still shows the prompt text.
    ''' </summary>
    Public Function checkConfigFile()

        Dim configFileError As Boolean = False

        If lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", MsgBoxStyle.Information)
            configFileError = True
        End If

        Return configFileError

    End Function


End Class
