' Lets the user pick a text config file by clicking a label, then loads its address/value lines
' into SaddlebackR1ConfigData under the config number taken from that label's Tag. Each line gives
' a hex address, a space and a two-character value, and lines starting with "//" are skipped.
' FileName exposes or presets the chosen path, and checkConfigFile tells callers whether a file
' has been chosen yet, judged only by the label text.
Imports System.IO
Public Class SaddlebackR1ConfigFileListUC

    Private _configFile As String
    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub lblConfigFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConfigFile.Click
        Dim oFile As New OpenFileDialog
        Dim dataLine As String
        Dim location As Integer
        Dim configFile As StreamReader
        Dim value As String
        Dim configNumber As Integer
        ' The Tag must hold an integer config number, otherwise the click does nothing.
        If Not Int32.TryParse(DirectCast(sender, Label).Tag.ToString, configNumber) Then Exit Sub

        With oFile
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
        End With

        If oFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblConfigFile.Text = oFile.FileName.Substring(oFile.FileName.LastIndexOf("\") + 1)
            _configFile = oFile.FileName
            Try
                configFile = New StreamReader(oFile.FileName)
                dataLine = configFile.ReadLine
                ' ReadLine gives Nothing at the end of the file, which VB compares equal to "", so
                ' reading stops at the end or at the first blank line.
                Do Until dataLine = ""
                    ' A line shorter than two characters, or one with no space, throws here; the
                    ' catch ends loading there with a message, clears the file choice and keeps the
                    ' entries already stored.
                    If dataLine.Substring(0, 2) <> "//" Then
                        ' Example: "1A3 ff" gives location &H1A3 = 419 and value "FF".
                        location = CInt("&H" & (dataLine.Substring(0, dataLine.IndexOf(" "))))
                        ' Addresses at or above &HC00 are ignored.
                        If location < &HC00 Then ' 256*12=3072
                            value = dataLine.Substring(dataLine.IndexOf(" ") + 1, 2).ToUpper
                            SaddlebackR1ConfigData(configNumber, location) = value
                        End If
                    End If
                    dataLine = configFile.ReadLine
                Loop
            Catch ex As Exception
                MsgBox("The selected file is not a valid config file." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
                lblConfigFile.Text = "Click to select a config file"
                _configFile = Nothing
                oFile.Dispose()
                Return
            Finally
                If configFile IsNot Nothing Then configFile.Close()
            End Try
            lblConfigFile.ForeColor = Color.Black
            oFile.InitialDirectory = oFile.FileName.Substring(0, oFile.FileName.LastIndexOf("\"))
            oFile.Dispose()
            oFile = Nothing
        Else
            oFile.Dispose()
        End If

    End Sub
    Public Property FileName() As String
        Get
            Return _configFile
        End Get
        Set(ByVal value As String)
            _configFile = value
            ' A click shows only the file name, but this shows the whole value given.
            lblConfigFile.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Returns True when no file is chosen, after telling the user, and False once a file has been
    ''' picked.
    ''' </summary>
    Function checkConfigFile()
        Dim status As Boolean = False
        If lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", MsgBoxStyle.Information)
            status = True
        End If
        Return status
    End Function
End Class
