''' <summary>
''' A user control that re-raises its child controls' events as its own public events, so a hosting
''' form can react to the register value spinner, the value label's text, and the read and write
''' buttons. Each handler passes the control itself as sender and forwards the original event
''' arguments unchanged.
''' </summary>
Public Class SVI3RegisterAccessUC


    Public Event nudRegValueSvi3PageChangeEvent As EventHandler
    Public Event lblSvi3PageRegisterValueChangeEvent As EventHandler
    Public Event btnReadFromRegSvi3PageClickEvent As EventHandler
    Public Event btnWriteFromRegSvi3PageClickEvent As EventHandler
    Public Sub New()

        ' Required for Windows Form Designer support
        Me.InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub nudRegValueSvi3Page_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudRegValueSvi3Page.ValueChanged
        RaiseEvent nudRegValueSvi3PageChangeEvent(Me, e) 'RaiseEvent CLIENTS
    End Sub

    ''' <summary>
    ''' TextChanged also fires when code sets the label's text, so hosts are notified of
    ''' programmatic updates as well as user edits.
    ''' </summary>
    Private Sub lblSvi3PageRegisterValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSvi3PageRegisterValue.TextChanged
        RaiseEvent lblSvi3PageRegisterValueChangeEvent(Me, e) 'RaiseEvent CLIENTS
    End Sub

    Private Sub btnReadFromRegSvi3Page_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadFromRegSvi3Page.Click
        RaiseEvent btnReadFromRegSvi3PageClickEvent(Me, e) 'RaiseEvent CLIENTS
    End Sub

    ''' <summary>
    ''' The write button's click is raised as btnWriteFromRegSvi3PageClickEvent, so hosts must
    ''' subscribe under that name.
    ''' </summary>
    Private Sub btnWriteToRegSvi3Page_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteToRegSvi3Page.Click
        RaiseEvent btnWriteFromRegSvi3PageClickEvent(Me, e) 'RaiseEvent CLIENTS
    End Sub
End Class
