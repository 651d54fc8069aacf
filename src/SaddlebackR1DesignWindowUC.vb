''' <summary>
''' Design Window tab of SaddlebackR1DeviceUC: hosts the SaddlebackR1 design wizard (a Form shown inside
''' this control).
''' </summary>
Public Class SaddlebackR1DesignWindowUC
    Inherits UserControl

    Friend ReadOnly Wizard As New SaddlebackR1DesignWizard With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Dock = DockStyle.Fill}

    Public Sub New()
        Controls.Add(Wizard)
        Wizard.Show()
    End Sub

End Class
