' Lets the user pick a text config file by clicking a label, then parses it into one row of the
' shared SaddlebackR1ConfigData table. The label's Tag chooses that row. Each non-comment line
' holds a hex address and a two-character data byte, which is stored as a string at that address.
' FileName exposes the chosen path. checkConfigFile reports whether a file still has to be picked
' by comparing the label text with its placeholder.
Imports System.Windows.Forms
Imports System.IO

Public Class SaddlebackR1ProgrammerListUC
    Dim _configFile As String

    ''' <summary>
    ''' The sender's Tag must parse as an integer, which selects the table row the file fills;
    ''' otherwise the click does nothing.
    ''' </summary>
    Private Sub lblConfigFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConfigFile.Click
        Dim ConfigLine As String
        Dim openFile As New Windows.Forms.OpenFileDialog
        Dim strmCnfg As StreamReader = Nothing
        Dim writeAddr As Integer
        Dim writeData As String
        Dim ConfigNo As Integer

        'verify the cast is sucessful
        If Integer.TryParse(DirectCast(sender, Label).Tag.ToString, ConfigNo) = False Then Exit Sub

        'begin a file browser
        With openFile
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
        End With

        'Check if user have selected the file
        If openFile.ShowDialog = DialogResult.OK Then
            lblConfigFile.Text = openFile.FileName.Substring(openFile.FileName.LastIndexOf("\") + 1)
            _configFile = openFile.FileName
            'read in hex file
            Try
                strmCnfg = New StreamReader(openFile.FileName)
                ' ReadLine returns Nothing at end of file, which VB treats as equal to "", so the
                ' loop stops at end of file or at the first blank line.
                ConfigLine = strmCnfg.ReadLine

                'do until the end of line character
                Do Until ConfigLine = ""
                    ' Lines starting with // are skipped; a line shorter than two characters
                    ' throws and is reported as an invalid file.
                    If ConfigLine.Substring(0, 2) <> "//" Then
                        ' The address is the hex text before the first space, so "1A 3f" gives
                        ' address 26 and data "3F"; addresses of 3072 or more fall outside the
                        ' table and are ignored.
                        writeAddr = CInt("&H" & ConfigLine.Substring(0, ConfigLine.IndexOf(" ")))
                        If writeAddr < 3072 Then
                            writeData = ConfigLine.Substring(ConfigLine.IndexOf(" ") + 1, 2).ToUpper
                            SaddlebackR1ConfigData(ConfigNo, writeAddr) = writeData
                        End If
                    End If
                    'read in the next line
                    ConfigLine = strmCnfg.ReadLine
                Loop
            Catch ex As Exception
                MsgBox("The selected file is not a valid config file." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
                lblConfigFile.Text = "Click to select a config file"
                _configFile = Nothing
                openFile.Dispose()
                Return
            Finally
                If strmCnfg IsNot Nothing Then strmCnfg.Close()
            End Try
            lblConfigFile.ForeColor = Color.Black
            openFile.InitialDirectory = openFile.FileName.Substring(0, openFile.FileName.LastIndexOf("\"))
            openFile.Dispose()
            openFile = Nothing
        Else
            openFile.Dispose()
        End If
    End Sub

    Public Property FileName() As String
        Get
            Return _configFile
        End Get
        Set(ByVal value As String)
            _configFile = value
            lblConfigFile.Text = value
        End Set
    End Property

    Public Function checkConfigFile()
        Dim Status As Boolean
        Status = False
        ' Returns True when no file is chosen yet, detected by the placeholder text that the error
        ' path restores.
        If lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", MsgBoxStyle.Information)
            Status = True
        End If
        Return Status
    End Function
End Class
