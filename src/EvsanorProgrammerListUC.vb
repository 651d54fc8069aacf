' A user control that lets the user click a label to choose a text config file, then parses it
' into the shared EvsanorPublic.EvsanorConfigData table, in the row given by the label's Tag. Each
' non-comment line holds a hex address, a space and a two-character value. The label's placeholder
' text marks the "no file chosen" state that checkConfigFile tests.
Imports System.Windows.Forms
Public Class EvsanorProgrammerListUC
    Private _configFile As String

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub lblConfigFile_Click(sender As Object, e As EventArgs) Handles lblConfigFile.Click
        Dim openfiledialog As New System.Windows.Forms.OpenFileDialog()
        Dim LoadFile As System.IO.StreamReader = Nothing
        Dim FileLine As String
        Dim DataAddress As Integer
        Dim DataSend As String
        Dim ConfigIndex As Integer

        ' A Tag that does not parse as an integer ends the handler before any dialog opens.
        If Not Integer.TryParse(CType(sender, System.Windows.Forms.Label).Tag.ToString, ConfigIndex) Then Exit Sub

        With openfiledialog
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            .CheckFileExists = False
        End With

        If (openfiledialog.ShowDialog() = DialogResult.OK) Then

            Me.lblConfigFile.Text = openfiledialog.FileName.Substring(openfiledialog.FileName.LastIndexOf("\") + 1)

            Me._configFile = openfiledialog.FileName
            'update global config array
            Try
                LoadFile = New System.IO.StreamReader(openfiledialog.FileName)

                FileLine = LoadFile.ReadLine

                ' Reading stops at the first empty line or at end of file, because ReadLine then
                ' returns Nothing, which VB treats as equal to "".
                While (FileLine <> "")
                    ' A line shorter than two characters, or one with no space, raises an
                    ' exception that ends the load in the Catch block.
                    If FileLine.Substring(0, 2) = "//" Then
                    Else
                        ' For example, "1A0 ff" gives address 416 and stored value "FF".
                        DataAddress = CInt("&H" & FileLine.Substring(0, FileLine.IndexOf(" ")))
                        If DataAddress < 3072 Then
                            DataSend = FileLine.Substring(FileLine.IndexOf(" ") + 1, 2).ToUpper
                            EvsanorPublic.EvsanorConfigData(ConfigIndex, DataAddress) = DataSend
                        End If
                    End If
                    FileLine = LoadFile.ReadLine()

                End While

            Catch ex As Exception
                ' The label is reset to the placeholder, so checkConfigFile reports that no file
                ' is selected. Values written before the failure stay in the array.
                MsgBox("Could not load config file: " & ex.Message, MsgBoxStyle.Exclamation)
                Me.lblConfigFile.Text = "Click to select a config file"
                Me._configFile = Nothing
            Finally
                If LoadFile IsNot Nothing Then LoadFile.Close()
            End Try
            Me.lblConfigFile.ForeColor = System.Drawing.Color.Black ' for easy data entry set this label as true
            openfiledialog.InitialDirectory = openfiledialog.FileName.Substring(0, openfiledialog.FileName.LastIndexOf("\"))
            openfiledialog.Dispose()
            openfiledialog = Nothing
        Else
            openfiledialog.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Setting this property shows the full path on the label but does not load the file.
    ''' </summary>
    Public Property FileName() As String
        Set(ByVal value As String)
            Me._configFile = value
            Me.lblConfigFile.Text = value
        End Set

        Get
            Return Me._configFile
        End Get

    End Property

    Public Function checkConfigFile()
        Dim bCancel As Boolean
        bCancel = False
        ' The method returns True, meaning cancel, only while the label still shows the
        ' placeholder.
        If Me.lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", MsgBoxStyle.Information)
            bCancel = True
        End If
        Return bCancel
    End Function

End Class
