''' <summary>
''' Holds no code; the designer partial builds the code box, command list and sort button.
''' </summary>
Public Class TorritixPMBusCommandUC

End Class
