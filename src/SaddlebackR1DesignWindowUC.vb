''' <summary>
''' Design Window tab of SaddlebackR1DeviceUC: hosts the SaddlebackR1 design wizard.
''' </summary>
Public Class SaddlebackR1DesignWindowUC
    Inherits UserControl

End Class
