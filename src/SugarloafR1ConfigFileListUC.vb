' Lets the user pick a text config file through a clickable label, loads its register entries into
' the shared SugarloafR1ConfigData array, and reports whether a file has been chosen. The label's
' Tag picks which configuration slot is filled, and the label turns red when loading stops on an
' error. The folder of the last chosen file is kept so the next dialog opens there.
Option Strict On
Imports System.IO

Public Class SugarloafR1ConfigFileListUC
    Private _configFile As String 'the file name and path
    Private _lastDirectory As String 'folder of the last chosen file
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Private Sub lblConfigFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConfigFile.Click
        Dim reg As Integer
        Dim ofd As New OpenFileDialog
        Dim inString As String
        Dim usbAddress As String
        Dim stm As StreamReader
        Dim ind As Integer
        Dim loadFailed As Boolean = False

        ' The label's Tag must hold an integer, which becomes the first index into
        ' SugarloafR1ConfigData; a missing or non-numeric Tag makes the click do nothing.
        If Integer.TryParse(CType(sender, Label).Tag.ToString, ind) = False Then
            Exit Sub
        End If
        With ofd
            .DefaultExt = "txt"
            .Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
            ' Empty on the first click, so the dialog uses its own starting folder until a file
            ' has been picked.
            .InitialDirectory = _lastDirectory
            .CheckFileExists = False
        End With
        If ofd.ShowDialog = DialogResult.OK Then
            ' Only the part after the last backslash is shown, while _configFile keeps the full
            ' path.
            lblConfigFile.Text = ofd.FileName.Substring(ofd.FileName.LastIndexOf("\") + 1)
            _configFile = ofd.FileName
            ' Any exception ends the load with a message, keeping entries already stored.
            Try
                ' stm is a local object variable, so it is still Nothing if this constructor
                ' throws; the Finally check depends on that.
                stm = New StreamReader(ofd.FileName)

                inString = stm.ReadLine
                ' ReadLine returns Nothing at end of file, and VB compares Nothing equal to "", so
                ' the loop ends at end of file or at the first blank line.
                While inString <> ""
                    If inString.Substring(0, 2) <> "//" Then
                        ' The text before the first space is read as hex, and the two characters
                        ' after that space are the stored value; for example, "1A0 3f" stores "3F"
                        ' at SugarloafR1ConfigData(ind, 416).
                        reg = CInt("&H" + inString.Substring(0, inString.IndexOf(" ")))
                        If reg < &HC00 Then
                            usbAddress = inString.Substring(inString.IndexOf(" ") + 1, 2).ToUpper
                            SugarloafR1ConfigData(ind, reg) = usbAddress 'Array to store all configurations from a configuration file
                        End If
                    End If
                    inString = stm.ReadLine
                End While
            Catch ex As Exception
                MsgBox("Could not load config file: " & ex.Message, MsgBoxStyle.Exclamation)
                loadFailed = True
            Finally
                If stm IsNot Nothing Then
                    stm.Close()
                End If
            End Try
            ' Red marks a file that failed partway, and black marks a full load.
            lblConfigFile.ForeColor = If(loadFailed, Color.Red, Color.Black)
            ' This is only updated after a file is chosen with OK, so cancelling keeps the
            ' previous folder.
            _lastDirectory = ofd.FileName.Substring(0, ofd.FileName.LastIndexOf("\"))
            ofd.Dispose()
            ofd = Nothing
        Else
            ofd.Dispose()
        End If

    End Sub
    Public Property FileName() As String
        Get
            Return _configFile
        End Get
        Set(ByVal value As String)
            Me._configFile = value
            ' Unlike a click, the setter puts the whole value on the label, path included.
            Me.lblConfigFile.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a Boolean boxed as Object: True, after a prompt, while the label still shows its
    ''' initial prompt text, and False once any file name has been shown.
    ''' </summary>
    Public Function checkConfigFile() As Object
        Dim isError As Boolean = False
        If lblConfigFile.Text = "Click to select a config file" Then
            MsgBox("Please select a config file.", MsgBoxStyle.Information)
            isError = True
        End If
        Return isError
    End Function
End Class
