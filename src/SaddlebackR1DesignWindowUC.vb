''' <summary>
''' Design Window tab of SaddlebackR1DeviceUC: hosts the SaddlebackR1 design wizard (a Form shown inside
''' this control), made when the tab is first shown.
''' </summary>
Public Class SaddlebackR1DesignWindowUC
    Inherits UserControl

    Friend Wizard As SaddlebackR1DesignWizard

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible AndAlso Wizard Is Nothing Then
            Wizard = New SaddlebackR1DesignWizard With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Dock = DockStyle.Fill}
            Controls.Add(Wizard)
            Wizard.Show()
        End If
    End Sub

End Class
