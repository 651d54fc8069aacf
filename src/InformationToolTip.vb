''' <summary>
''' Shows help text for a button in the rich text box, picking the text by the button label passed
''' to the constructor.
''' </summary>
Public Class InformationToolTip
    Dim NoCRC8File As Integer = 0
    Dim CRC8File As Integer = 1

    ''' <summary>
    ''' InitializeComponent must run first because it creates rtbInformation, which
    ''' SetInformationText then writes to.
    ''' </summary>
    Public Sub New(ByVal selectedButton As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetInformationText(selectedButton)
    End Sub

    Private Sub SetInformationText(ByVal selectedButton As String)
        ' A label that matches no Case, including an empty string, leaves the box with whatever
        ' text the designer gave it.
        Select Case selectedButton
            Case "Save Design"
                rtbInformation.Text = "Two formats of files will be saved:" & vbCrLf & vbCrLf & _
                "1. pcd - design file which includes config data and design settings such as inductor and capacitor values." & vbCrLf & vbCrLf & _
                "2. txt - config file only includes register values."
            Case "Write to GUI"
                rtbInformation.Text = "Device is not connected." & vbCrLf & "Click this button to save all register values into the GUI buffers."
            Case "Write to Device"
                rtbInformation.Text = "Device is connected." & vbCrLf & "Click this button to write all register values into the device."
        End Select
    End Sub
End Class
