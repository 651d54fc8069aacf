''' <summary>
''' Loads a per-row table of configuration bytes from text files and tracks which file was chosen.
''' Clicking the control's label opens a file dialog, reads the chosen file, and writes its values
''' into the shared EvsanorR1ConfigData grid. The row written is taken from the clicked label's Tag.
''' Each non-comment line holds a hex address, a space and a two-character value. FileName exposes
''' the remembered path, and checkConfigFile reports True while the label still shows its prompt
''' text.
''' </summary>
Public Module EvsanorR1Public
    ''' <summary>
    ''' Grid of 16 rows by 3072 addresses, holding two uppercased characters per filled cell; cells
    ''' not in a file keep their previous contents.
    ''' </summary>
    Public EvsanorR1ConfigData(15, 3071) As String
    Public EvsanorR1MultipleImages As Boolean = False
    Public Const EVSANORR1_OTP_USER_MAX As Integer = 29
    Public Const EVSANORR1_OTP_CNFG_MAX As Integer = 5
    Public Const EVSANORR1_OTP_TRIM_MAX As Integer = 3
End Module
Partial Public Class EvsanorR1ProgrammerListUC

    Private _configFile As String

    Private Sub lblConfigFile_Click(sender As Object, e As EventArgs) Handles lblConfigFile.Click
        Dim dlgConfigFile As OpenFileDialog = New OpenFileDialog
        Dim configRecord As String
        Dim configNo As Integer
        Dim configValue As String
        Dim configFile As IO.StreamReader
        Dim row As Integer
        Dim loaded As Boolean = False

        ' A non-numeric Tag exits silently before any dialog is shown.
        If Integer.TryParse(CType(sender, Label).Tag.ToString, row) = False Then Exit Sub

        With dlgConfigFile
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
        End With

        If dlgConfigFile.ShowDialog = DialogResult.OK Then
            lblConfigFile.Text = dlgConfigFile.FileName.Substring(dlgConfigFile.FileName.LastIndexOf("\") + 1)
            _configFile = dlgConfigFile.FileName
            Try
                configFile = New IO.StreamReader(dlgConfigFile.FileName)
                configRecord = configFile.ReadLine
                ' ReadLine returns Nothing at end of file, which VB compares equal to "", so
                ' loading stops at end of file or at the first blank line.
                While configRecord <> ""
                    ' Check for line comment
                    If configRecord.Substring(0, 2) <> "//" Then
                        ' For example, "1A0 ff" gives configNo &H1A0 = 416 and the value "FF"; a
                        ' line without a space throws, which ends the load.
                        configNo = CInt("&H" & configRecord.Substring(0, configRecord.IndexOf(" ")))
                        ' Addresses must fit the 0 to 3071 second index of EvsanorR1ConfigData.
                        If configNo < 3072 Then
                            configValue = configRecord.Substring(configRecord.IndexOf(" ") + 1, 2).ToUpper
                            EvsanorR1ConfigData(row, configNo) = configValue
                        End If
                    End If
                    configRecord = configFile.ReadLine
                End While
                ' Set only after the whole file has been read; lines stored before a failure stay
                ' in the grid.
                loaded = True
            Catch ex As Exception
                MsgBox("Could not read config file: " & ex.Message, MsgBoxStyle.Exclamation)
            Finally
                If configFile IsNot Nothing Then configFile.Close()
            End Try

            If loaded Then lblConfigFile.ForeColor = Color.Black
            dlgConfigFile.InitialDirectory = dlgConfigFile.FileName.Substring(0, dlgConfigFile.FileName.LastIndexOf("\"))
            dlgConfigFile.Dispose()
            dlgConfigFile = Nothing
        End If
    End Sub

    Public Property FileName As String
        Get
            Return _configFile
        End Get
        Set(value As String)
            _configFile = value
            ' Unlike a click, this shows the full value as given rather than only the file name.
            lblConfigFile.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True as an error flag when no file has been selected.
    ''' </summary>
    Public Function checkConfigFile()
        Dim error_ As Boolean = False

        If lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", MsgBoxStyle.Information)
            error_ = True
        End If

        Return error_

    End Function


End Class
