' Lets the user pick a text config file by clicking a label, parses its lines into
' ConfigFile(configIndex).Buffer, and enables the three checkboxes only once a file is chosen. The
' label's text holds that state: the placeholder text means no file, and checkConfigFile tests for
' exactly that string. Setting FileName also changes the label, so it also passes that check.
Imports System.IO

Public Class ProgrammingListUC
    Private _configFile As String

    Private Sub lblDevice_Click(sender As Object, e As System.EventArgs) Handles lblDevice.Click

    End Sub

    Private Sub lblConfigFile_Click(sender As Object, e As System.EventArgs) Handles lblConfigFile.Click
        Dim dialog As OpenFileDialog = New OpenFileDialog()
        Dim sr As System.IO.StreamReader
        Dim line As String
        Dim mtp As Integer
        Dim i As Integer
        Dim value As String
        Dim configIndex As Integer

        ' The clicked label's Tag picks which ConfigFile entry receives the data; a non-integer
        ' Tag ends the click before any dialog opens.
        If Not Int32.TryParse(CType(sender, Label).Tag.ToString(), configIndex) Then
            Return
        End If


        With dialog
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
        End With

        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Shows only the part after the last backslash, e.g. "C:\cfg\a.txt" shows "a.txt".
            lblConfigFile.Text = dialog.FileName.Substring(dialog.FileName.LastIndexOf("\") + 1)

            _configFile = dialog.FileName     'Store the name of the config file selected.


            ' A bad line ends reading with a message and clears the file choice. Pairs stored
            ' before it are kept.
            Try
                sr = New StreamReader(dialog.FileName)

                line = sr.ReadLine


                ' ReadLine returns Nothing at end of file, which VB compares equal to "", so
                ' reading stops there or at the first blank line.
                While line <> ""
                    ' A line shorter than two characters makes Substring throw, which the Catch
                    ' reports as an invalid file.
                    If line.Substring(0, 2) = "//" Then 'Ignore lines that start with //
                        'Ignore these lines
                    Else
                        ' Text before the first space is a hex address and the next two characters
                        ' the value; "1A 3f" gives mtp 26 and value "3F". A line with no space
                        ' makes Substring throw.
                        mtp = CInt("&H" & line.Substring(0, line.IndexOf(" ")))
                        value = line.Substring(line.IndexOf(" ") + 1, 2).ToUpper()

                        ConfigFile(configIndex).Buffer(mtp) = value

                    End If
                    line = sr.ReadLine      'Read next line

                End While

            Catch ex As Exception
                MsgBox("The selected file is not a valid config file." & vbCrLf & ex.Message, vbOKOnly Or vbExclamation)
                lblConfigFile.Text = "Click to select a config file"
                _configFile = Nothing
                dialog.Dispose()
                Return
            Finally
                If sr IsNot Nothing Then
                    sr.Close()
                End If
            End Try

            lblConfigFile.ForeColor = Color.Black
            dialog.InitialDirectory = dialog.FileName.Substring(0, dialog.FileName.LastIndexOf("\"))
            dialog.Dispose()
            dialog = Nothing
        Else
            dialog.Dispose()
        End If
    End Sub

    Public Property FileName() As String
        Set(ByVal value As String)
            _configFile = value
            lblConfigFile.Text = value
        End Set
        Get
            Return _configFile
        End Get
    End Property


    Private Sub chkUser_Click(sender As Object, e As System.EventArgs) Handles chkUser.Click
        If chkUser.Checked = True Then
            checkConfigFile()
        End If
    End Sub

    Private Sub chkTrim_Click(sender As Object, e As System.EventArgs) Handles chkTrim.Click
        If chkTrim.Checked = True Then
            checkConfigFile()
        End If
    End Sub
    Private Sub chkMfr_Click(sender As Object, e As System.EventArgs) Handles chkMfr.Click
        If chkMfr.Checked = True Then
            checkConfigFile()
        End If
    End Sub

    Public Function checkConfigFile()
        Dim result As Boolean = False

        ' Must match the placeholder text set in the Catch above.
        If lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", vbInformation)
            ' True means no file is chosen; all three boxes are cleared, not only the one clicked.
            result = True

            chkTrim.Checked = False
            chkMfr.Checked = False
            chkUser.Checked = False

        End If

        Return result

    End Function
End Class
