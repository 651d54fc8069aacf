' Lets the user click a label to pick a text file, then loads that file's lines into the shared
' SugarloafR0ConfigData table, indexed by the label's Tag number and a hex address. The control
' remembers the chosen path and folder, the folder being the next dialog's starting point.
' checkConfigFile reports True while no file has been chosen.
Imports System.IO

Public Class SugarloafR0ConfigFileListUC

    Private _configFile As String
    Private _configDir As String
    Sub New()
        InitializeComponent()
    End Sub

    Private Sub lblConfigFile_Click(sender As System.Object, e As System.EventArgs) Handles lblConfigFile.Click
        Dim ar As Integer
        Dim buf As String
        Dim at As String
        Dim fd As New OpenFileDialog
        Dim myStreamReader As StreamReader
        Dim no As Integer
        Dim loadFailed As Boolean = False

        ' Tag must parse as an integer, since it selects the table's first index; otherwise the
        ' click is ignored.
        If Not Integer.TryParse(DirectCast(sender, Label).Tag.ToString, no) Then
            Exit Sub
        End If


        With fd
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
            .InitialDirectory = _configDir
        End With

        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblConfigFile.Text = fd.FileName.Substring(fd.FileName.LastIndexOf("\") + 1)
            Me._configFile = fd.FileName
            Try
                myStreamReader = New StreamReader(fd.FileName)
                buf = myStreamReader.ReadLine
                ' ReadLine returns Nothing at end of file, which VB compares equal to "", so
                ' reading also stops at the first blank line.
                Do Until buf = ""
                    If buf.Substring(0, 2) <> "//" Then
                        ' A line "1A0 ff" gives address &H1A0 = 416 and stores "FF" there.
                        ar = CInt("&H" & buf.Substring(0, buf.IndexOf(" ")))
                        ' Addresses of &HC00 (3072) or more are skipped.
                        If (ar < &HC00) Then
                            at = buf.Substring(buf.IndexOf(" ") + 1, 2).ToUpper
                            SugarloafR0Public.SugarloafR0ConfigData(no, ar) = at
                        End If

                    End If
                    buf = myStreamReader.ReadLine
                Loop
            Catch ex As Exception
                MsgBox("Could not load config file: " & ex.Message, vbExclamation)
                loadFailed = True
            Finally
                If myStreamReader IsNot Nothing Then
                    myStreamReader.Close()
                End If
            End Try
            Me.lblConfigFile.ForeColor = If(loadFailed, Color.Red, Color.Black)
            _configDir = fd.FileName.Substring(0, fd.FileName.LastIndexOf("\"))
            fd.Dispose()
            fd = Nothing
        Else
            fd.Dispose()
        End If

    End Sub

    Public Property FileName() As String
        Get
            Return _configFile
        End Get
        Set(value As String)
            _configFile = value
            lblConfigFile.Text = value
        End Set
    End Property

    Public Function checkConfigFile()
        Dim ret As Boolean = False

        ' This is the label's default prompt; setting FileName replaces it, so this check then
        ' passes.
        If lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", vbInformation)

            ret = True
        End If

        Return ret
    End Function
End Class
