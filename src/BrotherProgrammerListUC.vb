''' <summary>
''' Lets the user pick a config text file by clicking a label, validates it and keeps its path for
''' FileName and checkConfigFile. Each non-comment line is parsed as a hex address, a space and a
''' two-character value. Any parsing error shows a message and resets both the label and the path,
''' so checkConfigFile sees the prompt text again.
''' </summary>
Public Class BrotherProgrammerListUC
    Dim _configFile As String

    Private Sub lblConfigFile_Click(sender As System.Object, e As System.EventArgs) Handles lblConfigFile.Click
        Dim myOpenDialog As New OpenFileDialog
        Dim myStreamReader As System.IO.StreamReader
        Dim myLine As String
        Dim myAddress As Integer
        Dim mySegment As String

        'select file of brother programmer's config data setting file
        Dim index As Integer
        ' The clicked label's Tag must parse as an integer, otherwise the click is ignored before
        ' any dialog opens.
        If Not Integer.TryParse(CType(sender, Label).Tag.ToString, index) Then Return

        With myOpenDialog
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
        End With

        If myOpenDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            lblConfigFile.Text = myOpenDialog.FileName.Substring(myOpenDialog.FileName.LastIndexOf("\") + 1)
            _configFile = myOpenDialog.FileName
            'Check the file content format
            Try
                myStreamReader = New System.IO.StreamReader(myOpenDialog.FileName)

                myLine = myStreamReader.ReadLine
                ' Reading stops at the first blank line or at end of file, because a Nothing line
                ' compares equal to an empty string.
                While myLine <> ""
                    ' A line shorter than two characters, or one with no space or non-hex text,
                    ' throws here and lands in the Catch below.
                    If myLine.Substring(0, 2) <> "//" Then
                        myAddress = CType("&H" & myLine.Substring(0, myLine.IndexOf(" ")), Integer)
                        ' From 3072 (256*12) up the value is not read; for example "0A0 FF" gives
                        ' address 160 and value "FF".
                        If myAddress >= (256 * 12) Then
                        Else
                            mySegment = myLine.Substring(myLine.IndexOf(" ") + 1, 2).ToUpper
                        End If
                    End If
                    myLine = myStreamReader.ReadLine
                End While

            Catch myError As Exception
                MsgBox("The selected file is not a valid config file." & vbCrLf & myError.Message, vbOKOnly Or vbExclamation)
                lblConfigFile.Text = "Click to select a config file"
                _configFile = Nothing
                myOpenDialog.Dispose()
                Return
            Finally
                If myStreamReader IsNot Nothing Then myStreamReader.Close()
            End Try

            lblConfigFile.ForeColor = Color.Black

            myOpenDialog.InitialDirectory = myOpenDialog.FileName.Substring(0, myOpenDialog.FileName.LastIndexOf("\"))
            myOpenDialog.Dispose()
            myOpenDialog = Nothing
        End If
    End Sub

    Public Property FileName As String
        Get
            Return _configFile
        End Get
        Set(value As String)
            _configFile = value
            ' Unlike a click, which shows only the file name, setting this shows the whole value
            ' in the label.
            lblConfigFile.Text = value
        End Set
    End Property

    Public Function checkConfigFile()
        Dim myReturnValue As Boolean = False

        ' Returns True, after telling the user, when no file has been chosen.
        If lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", vbOKOnly Or vbInformation)
            myReturnValue = True
        End If

        Return myReturnValue
    End Function
End Class
