''' <summary>
''' Holds a device's conversion register list and the user password register.
''' </summary>
Public Class DeviceRegisterClass
    Public Overridable Property ConversionRegisterList As New List(Of stRegisterList)
    'User's password
    Public UserPasswordRegister As stRegisterList
End Class
