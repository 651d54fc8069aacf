' Hosts the Torritix command panel, placed near the form's top-left corner.
Imports System.Math

Public Class TorritixPMBus

    Public ucTorritixPMBusCommand As New TorritixPMBusCommandUC()
    Dim xUnit As Single
    Dim yUnit As Single

    Private Sub TorritixPMBus_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' For example, a 602-pixel-wide form gives xUnit 2, placing the panel at x = 4.
        Me.xUnit = Me.Size.Width / 301
        Me.yUnit = Me.Size.Height / 562
        Me.ucTorritixPMBusCommand.Location = New Point(CInt(2 * xUnit), CInt(2 * yUnit))
        Me.Controls.Add(Me.ucTorritixPMBusCommand)

    End Sub


End Class
