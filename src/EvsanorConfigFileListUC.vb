' A user control that lets the user pick a text file by clicking a label, then loads it into
' EvsanorPublic.EvsanorConfigData under the slot number held in the label's Tag. Each line that
' does not start with "//" is read as a hexadecimal index, a space and a two-character value. The
' chosen path is kept in a field that the FileName property also sets, while the check function
' only tests the label text.
Imports System.IO
Imports System.IO.Ports

Public Class EvsanorConfigFileListUC

    Dim _configFile As String

    Private Sub lblConfigFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConfigFile.Click
        Dim cfbw As New OpenFileDialog()
        Dim pcsr As StreamReader
        Dim configLine As String
        Dim config As Integer
        Dim data As String
        Dim configNo As Integer
        Dim loadFailed As Boolean = False

        ' The label's Tag must parse as an integer, or the click does nothing.
        If Not Integer.TryParse(CType(sender, Label).Tag.ToString, configNo) Then Exit Sub


        With cfbw
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
        End With

        If cfbw.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblConfigFile.Text = cfbw.FileName.Substring(cfbw.FileName.LastIndexOf("\") + 1)
            _configFile = cfbw.FileName

            ' A malformed line stops loading with a message, keeping entries already stored.
            Try
                pcsr = New StreamReader(cfbw.FileName)
                configLine = pcsr.ReadLine
                ' Loading stops at the first empty line or at end of file, since a Nothing from
                ' ReadLine compares equal to "".
                While configLine <> ""
                    If configLine.Substring(0, 2) <> "//" Then
                        ' For example, "1F0 ab" gives index 496 and stored value "AB".
                        config = CInt("&H" & configLine.Substring(0, configLine.IndexOf(" ")))
                        ' Indices of 3072 and above are skipped without error.
                        If config < 3072 Then
                            data = configLine.Substring(configLine.IndexOf(" ") + 1, 2).ToUpper
                            EvsanorPublic.EvsanorConfigData(configNo, config) = data
                        End If
                    End If
                    configLine = pcsr.ReadLine
                End While
            Catch ex As Exception
                MsgBox("Could not load config file: " & ex.Message, MsgBoxStyle.Exclamation)
                loadFailed = True
            Finally
                If pcsr IsNot Nothing Then pcsr.Close()
            End Try

            lblConfigFile.ForeColor = If(loadFailed, Color.Red, Color.Black)
            cfbw.InitialDirectory = cfbw.FileName.Substring(0, cfbw.FileName.LastIndexOf("\"))

            cfbw.Dispose()
            cfbw = Nothing
        End If
    End Sub

    Public Property FileName As String
        Set(ByVal value As String)
            _configFile = value
            lblConfigFile.Text = value
        End Set
        Get
            Return _configFile
        End Get
    End Property

    Function checkConfigFile() As Object
        Dim cancid = False
        ' This matches only the default prompt text, so a name set through FileName counts as
        ' chosen; True means no file was chosen.
        If lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", MsgBoxStyle.Information)
            cancid = True
        End If
        Return cancid
    End Function


End Class
