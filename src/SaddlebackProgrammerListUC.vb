' A user control that lets the user pick a text config file by clicking its label, then parses the
' file into one row of the shared SaddlebackConfigData table. The label's Tag selects the row. The
' label's text also records whether a file is chosen, which checkConfigFile tests.
Imports System.IO

Public Class SaddlebackProgrammerListUC
    Private _configFile As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub lblConfigFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConfigFile.Click
        Dim configFileOFD As OpenFileDialog
        Dim inFile As StreamReader = Nothing
        Dim inLine As String
        Dim inUserAddress As Integer
        Dim inData As String
        Dim myConfigNumber As Integer

        configFileOFD = New OpenFileDialog
        ' The Tag must parse as an integer and becomes the row index, so Tag "2" fills
        ' SaddlebackConfigData(2, …). Any other Tag makes the click do nothing.
        If Not Int32.TryParse(DirectCast(sender, Label).Tag.ToString, myConfigNumber) Then Exit Sub
        With configFileOFD
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
        End With
        If configFileOFD.ShowDialog = DialogResult.OK Then
            Me.lblConfigFile.Text = configFileOFD.FileName.Substring(configFileOFD.FileName.LastIndexOf("\") + 1)
            _configFile = configFileOFD.FileName

            ' Any parse or index error ends reading with a message and clears the file choice;
            ' rows already stored in the table stay there.
            Try
                inFile = New StreamReader(configFileOFD.FileName)
                inLine = inFile.ReadLine ' Read config file line by line

                ' At end of file ReadLine returns Nothing, which VB compares equal to "". Reading
                ' therefore stops at end of file or at the first blank line.
                Do Until (inLine = "")
                    ' Only lines starting with "//" are skipped. Every other line must hold a hex
                    ' address, a space, then at least two data characters.
                    If inLine.Substring(0, 2) <> "//" Then ' Must be at the beginning of the line

                        ' Setup to read the 3072 bytes of config data into my data store.
                        inUserAddress = CInt("&H" & inLine.Substring(0, inLine.IndexOf(" ")))

                        ' For example, the line "0A1 3f" gives address &H0A1 = 161 and stores "3F"
                        ' in column 161. Addresses of 3072 and above are ignored, which keeps
                        ' writes inside the table's 0 to 3071 columns.
                        If inUserAddress < 3072 Then ' We now have the binary user address
                            inData = inLine.Substring(inLine.IndexOf(" ") + 1, 2).ToUpper
                            SaddlebackConfigData(myConfigNumber, inUserAddress) = inData
                        End If
                    End If
                    inLine = inFile.ReadLine
                Loop
            Catch ex As Exception
                MsgBox("The selected file is not a valid config file." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
                Me.lblConfigFile.Text = "Click to select a config file"
                _configFile = Nothing
                configFileOFD.Dispose()
                Return
            Finally
                ' Runs on success and also after the Catch's early Return, so the reader is closed
                ' on both paths.
                If inFile IsNot Nothing Then inFile.Close()
            End Try
            Me.lblConfigFile.ForeColor = Drawing.Color.Black
            configFileOFD.InitialDirectory = configFileOFD.FileName.Substring(0, configFileOFD.FileName.LastIndexOf("\"))
        End If
        configFileOFD.Dispose()
        configFileOFD = Nothing
    End Sub

    ''' <summary>
    ''' The setter shows the full path in the label, while the click handler shows only the part
    ''' after the last backslash. The setter loads no data.
    ''' </summary>
    Public Property FileName() As String
        Set(ByVal value As String)
            _configFile = value
            lblConfigFile.Text = value
        End Set
        Get
            Return _configFile
        End Get
    End Property

    ''' <summary>
    ''' Returns True, after prompting the user, only while the label still shows the placeholder
    ''' text. Otherwise it returns False.
    ''' </summary>
    Public Function checkConfigFile()
        Dim hoseWater As Boolean = False

        If Me.lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", MsgBoxStyle.Information)
            hoseWater = True
        End If
        Return hoseWater
    End Function
End Class
