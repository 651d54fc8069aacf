''' <summary>The multiple config file generator on the SugarloafR1 rows and config slots.</summary>
Public Class SugarloafR1MultipleConfigFileGenerator
    Inherits SugarloafR0MultipleConfigFileGenerator

    Protected Overrides ReadOnly Property Family As String
        Get
            Return "SugarloafR1"
        End Get
    End Property

    Protected Overrides Function NewRow() As UserControl
        Return New SugarloafR1ConfigFileListUC
    End Function

    Protected Overrides ReadOnly Property ConfigData As String(,)
        Get
            Return SugarloafR1ConfigData
        End Get
    End Property

End Class
