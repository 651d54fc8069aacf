' Lets the user pick a text config file by clicking a label, then parses its lines into the shared
' SugarloafR0ConfigData table, in the row given by the label's Tag. Each line holds a hex address,
' a space and a two-character value. The chosen path and folder are kept so the next dialog opens
' in that folder. checkConfigFile and FileName read or set that state through the label text.
Imports System.IO

Public Class SugarloafR0ProgrammerListUC

    Private _configFile As String
    Private _configDir As String

    Private Sub lblConfigFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblConfigFile.Click
        Dim myStreamReader As StreamReader
        Dim s As String
        Dim inData As String
        Dim A As Int32

        'get the ID of the sender
        Dim id As Integer
        ' A Tag that is not an integer makes the click do nothing; the Tag value must lie in 0..15
        ' or the array write throws and the file is reported as invalid.
        If Not Integer.TryParse(DirectCast(sender, Label).Tag.ToString(), id) Then

            Exit Sub
        End If

        ' Create open file dialog
        Dim dlg As New OpenFileDialog()

        With dlg
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
            .InitialDirectory = _configDir
        End With

        ' Show open file dialog box
        If (dlg.ShowDialog() = DialogResult.OK) Then

            lblConfigFile.Text = dlg.FileName.Substring(dlg.FileName.LastIndexOf("\") + 1)

            _configFile = dlg.FileName

            Try
                myStreamReader = New StreamReader(dlg.FileName)
                ''Open the file
                ''read the 1st line
                inData = myStreamReader.ReadLine()

                ''loop until end-of-file
                While (inData <> "")
                    'get the address
                    If inData.Substring(0, 2) <> "//" Then 'skip lines starting with "//"
                        ' A line such as "1A3 ff" gives A = &H1A3 = 419 and s = "FF".
                        A = CInt("&H" & inData.Substring(0, inData.IndexOf(" ")))

                        'ignore address >= 0xC00 = 3072
                        If (A < &HC00) Then
                            'get just the data (xx) and set the array
                            s = inData.Substring(inData.IndexOf(" ") + 1, 2).ToUpper()
                            SugarloafR0Public.SugarloafR0ConfigData(id, A) = s
                        End If
                    End If

                    'read the next line
                    inData = myStreamReader.ReadLine()
                End While

            Catch ex As Exception
                ' Entries already written to the table before the failing line stay there.
                MsgBox("The selected file is not a valid config file." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
                lblConfigFile.Text = "Click to select a config file"
                _configFile = Nothing
                dlg.Dispose()
                Return
            Finally
                If myStreamReader IsNot Nothing Then
                    myStreamReader.Close()
                End If
            End Try

            lblConfigFile.ForeColor = Color.Black
            'Save the directory
            _configDir = dlg.FileName.Substring(0, dlg.FileName.LastIndexOf("\"))
            dlg.Dispose()
            dlg = Nothing
        Else
            dlg.Dispose()
        End If
    End Sub

    Public Function checkConfigFile()
        Dim i As Boolean = False
        ' Returns True, after showing a message, when the label still shows the prompt, meaning no
        ' file has been accepted.
        If lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", MsgBoxStyle.Information)
            i = True
        End If
        Return i
    End Function

    Public Property FileName() As String
        Get
            Return _configFile
        End Get
        Set(value As String)
            _configFile = value
            ' Shows the full value, unlike a click, which shows only the file name.
            lblConfigFile.Text = value
        End Set
    End Property

End Class
