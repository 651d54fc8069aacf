' A dialog for editing a node's text plus its I2C and PMBus addresses, with every property read
' and written straight through to its control, so the caller sets the properties before showing
' the dialog and reads them back after it closes. The address getters narrow the NumericUpDown
' Decimal to Byte, and the setters pass the value as a Single to UtilityModule.SetValue.
' I2CEnabled and PMbusEnabled enable or disable the panel that holds each address.
Imports System.Windows.Forms

Public Class TextAddressEditor
    Property I2CEnabled() As Boolean
        Get
            Return pnlI2CAddress.Enabled()
        End Get
        Set(ByVal value As Boolean)
            pnlI2CAddress.Enabled() = value
        End Set
    End Property

    Property PMbusEnabled() As Boolean
        Get
            Return pnlPMBusAddress.Enabled
        End Get
        Set(ByVal value As Boolean)
            pnlPMBusAddress.Enabled = value
        End Set
    End Property
    Property NodeText() As String
        Get
            Return txtNodeText.Text
        End Get
        Set(ByVal value As String)
            txtNodeText.Text = value
        End Set
    End Property

    Property I2CAddress() As Byte
        Get
            ' The implicit Decimal-to-Byte conversion throws an OverflowException if the control's
            ' value lies outside 0 to 255.
            Return nudI2CAddress.Value
        End Get
        Set(ByVal value As Byte)
            UtilityModule.SetValue(nudI2CAddress, CSng(value))
        End Set
    End Property

    Property PMBusAddress() As Byte
        Get
            Return nudPMBusAddress.Value
        End Get
        Set(ByVal value As Byte)
            UtilityModule.SetValue(nudPMBusAddress, CSng(value))
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Each property is backed by its own control, so these assignments write each control's
        ' value back onto itself, with the addresses passing through the Byte conversion and
        ' SetValue.
        NodeText = txtNodeText.Text
        PMBusAddress = nudPMBusAddress.Value
        I2CAddress = nudI2CAddress.Value
        Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' DialogResult is cancel such that the callee knows whether or not to take a current curser change
        Me.Close()
    End Sub
    Private Sub TextAddressEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
