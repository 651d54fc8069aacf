' A label acts as a file picker: clicking it opens a text file and parses each line into
' RangeleyConfigData for the configuration slot given by the label's Tag. The chosen path is kept
' in _configFile. FileName exposes that path and sets the label text with it. checkConfigFile
' decides whether a file is still unchosen by comparing the label text with the placeholder text
' that a failed load restores.
Imports System.IO

Public Class RangeleyProgrammerListUC

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub lblConfigFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblConfigFile.Click

        Dim dlgOpenFile As New OpenFileDialog()
        Dim strRead As StreamReader
        Dim tempStr, val As String
        Dim intAddr As Int32

        Dim ConfigNumber As Integer
        ' The label's Tag must hold an integer slot number; otherwise the click does nothing.
        If Not Integer.TryParse(CType(sender, Label).Tag.ToString(), ConfigNumber) Then Exit Sub

        With dlgOpenFile
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
        End With

        If dlgOpenFile.ShowDialog = DialogResult.OK Then
            lblConfigFile.Text = dlgOpenFile.FileName.Substring(dlgOpenFile.FileName.LastIndexOf("\") + 1)
            _configFile = dlgOpenFile.FileName

            ' A read or parse error ends loading with a message, keeping pairs already stored; the
            ' file then counts as not chosen.
            Try
                strRead = New StreamReader(dlgOpenFile.FileName)
                tempStr = strRead.ReadLine
                ' ReadLine returns Nothing at end of file, which VB compares equal to "", so
                ' parsing stops at the end of the file or at the first blank line.
                While tempStr <> ""
                    ' Lines starting with // are skipped; a line shorter than two characters
                    ' throws and ends loading through the Catch block.
                    If tempStr.Substring(0, 2) <> "//" Then
                        ' The hex text before the first space is the address; for example, "1A3
                        ' ff" gives &H1A3 = 419.
                        intAddr = CInt("&H" + tempStr.Substring(0, tempStr.IndexOf(" ")))
                        ' Addresses of 3072 (&HC00) and above are skipped without any error.
                        If intAddr < 3072 Then
                            ' Exactly two characters after the space are kept and uppercased, so
                            ' "1A3 ff" stores "FF" at address 419.
                            val = tempStr.Substring(tempStr.IndexOf(" ") + 1, 2).ToUpper
                            RangeleyConfigData(ConfigNumber, intAddr) = val
                        End If
                    End If
                    tempStr = strRead.ReadLine
                End While
            Catch ex As Exception
                MsgBox("Could not load config file: " & ex.Message, vbExclamation)
                lblConfigFile.Text = "Click to select a config file"
                _configFile = Nothing
            Finally
                If strRead IsNot Nothing Then strRead.Close()
            End Try

            ' The label text turns black only when loading finished without an error.
            If _configFile IsNot Nothing Then lblConfigFile.ForeColor = Color.Black
            dlgOpenFile.InitialDirectory = dlgOpenFile.FileName.Substring(0, dlgOpenFile.FileName.LastIndexOf("\"))
            dlgOpenFile.Dispose()
            dlgOpenFile = Nothing
        End If

    End Sub
    Private _configFile As String

    Public Property FileName As String
        Get
            Return _configFile
        End Get
        Set(ByVal value As String)
            _configFile = value
            lblConfigFile.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True when no file has been chosen and shows a prompt; it returns False otherwise.
    ''' </summary>
    Public Function checkConfigFile()
        Dim err As Boolean = False

        If lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", vbInformation)
            err = True
        End If

        Return err
    End Function
End Class
