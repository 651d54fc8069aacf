''' <summary>
''' Lets the user click a label to pick a text config file, then loads its hex offset and value
''' lines into RangeleyPublic.RangeleyConfigData under the config number held in the label's Tag.
''' The label shows the chosen file name, or a placeholder prompt when loading fails, while
''' _configFile keeps the full path and FileName exposes it. checkConfigFile detects "no file" only
''' by that prompt text, so the prompt strings must stay identical.
''' </summary>
Public Class RangeleyConfigFileListUC

    Private _configFile As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub lblConfigFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConfigFile.Click
        Dim ofd As New OpenFileDialog
        Dim sr As System.IO.StreamReader = Nothing
        Dim s As String
        Dim hexValue As Integer
        Dim name As String
        Dim configNo As Integer

        ' A Tag that does not parse as an integer ends the handler before any dialog opens.
        If Integer.TryParse(CType(sender, Label).Tag.ToString, configNo) = False Then
            Exit Sub
        End If

        With ofd
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = True
        End With

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then

            'Set the form
            lblConfigFile.Text = ofd.FileName.Substring(ofd.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
            _configFile = ofd.FileName
            Try

                ' Reading stops at the first empty line. A malformed line ends the load with a
                ' message and clears the file choice; values stored before it stay in the table.
                sr = New System.IO.StreamReader(ofd.FileName)
                s = sr.ReadLine

                'Load the text file
                While s <> ""

                    'Check if the line not a comment line
                    If s.Substring(0, 2) <> "//" Then

                        'Read the offset
                        hexValue = CInt("&H" & s.Substring(0, s.IndexOf(" ")))

                        'Read the value
                        If hexValue < 3072 Then
                            ' Takes the two characters after the first space, so "1A ff" stores
                            ' "FF" at offset 26; offsets 3072 and above are skipped.
                            name = s.Substring(s.IndexOf(" ") + 1, 2).ToUpper
                            RangeleyPublic.RangeleyConfigData(configNo, hexValue) = name
                        End If

                    End If
                    s = sr.ReadLine

                End While
            Catch ex As Exception
                ' Lines shorter than two characters or with no space make Substring throw and land
                ' here, as do non-hex offsets.
                MsgBox("The selected file is not a valid config file." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
                lblConfigFile.Text = "Click to select a config file"
                _configFile = Nothing
                ofd.Dispose()
                Return
            Finally
                If sr IsNot Nothing Then
                    sr.Close()
                End If
            End Try

            lblConfigFile.ForeColor = Color.Black
            ofd.InitialDirectory = ofd.FileName.Substring(0, ofd.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
            ofd.Dispose()
            ofd = Nothing
        Else
            ofd.Dispose()
        End If
    End Sub

    'Public read-wite property for the config file
    Public Property FileName() As String
        Get
            Return _configFile
        End Get
        Set(ByVal value As String)
            ' Unlike the click handler, the setter puts the whole value on the label rather than
            ' just the file name.
            _configFile = value
            lblConfigFile.Text = value
        End Set
    End Property

    Public Function checkConfigFile()
        Dim hasError As Boolean = False
        ' Returns True when the label still shows the prompt.
        If lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", MsgBoxStyle.Information)
            hasError = True
        End If
        Return hasError
    End Function
End Class
