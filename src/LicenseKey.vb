''' <summary>
''' Where the licence file is kept: the program's folder (Help > Activate License copies the chosen
''' file here).
''' </summary>
Public Module LicenseKey
    Public ReadOnly Property LicenseStorageLocation As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    Public ReadOnly Property LicenseFullPath As String
        Get
            Return IO.Path.Combine(LicenseStorageLocation, "License.txt")
        End Get
    End Property
End Module
