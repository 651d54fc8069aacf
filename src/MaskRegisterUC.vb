''' <summary>
''' The customer mask-register panels (D8h MASK_STATUS_WORD, D9h MASK_STATUS_TEMP, DAh
''' MASK_STATUS_CML, DBh MASK_MANUFACTURER). PMBusCommandUC creates them and keeps them hidden:
''' no command table lists these codes, so they hold no controls. CD8CUC, CD9CUC, CDACUC and
''' CDBCUC are this panel under the names PMBusCommandUC uses.
''' </summary>
Public Class MaskRegisterUC
End Class

Public Class CD8CUC
    Inherits MaskRegisterUC
End Class

Public Class CD9CUC
    Inherits MaskRegisterUC
End Class

Public Class CDACUC
    Inherits MaskRegisterUC
End Class

Public Class CDBCUC
    Inherits MaskRegisterUC
End Class
