''' <summary>
''' Maps a package-configuration bit string onto four pin combo boxes and packs the chosen options
''' back into an integer. The constructor decodes only after InitializeComponent, because the combo
''' boxes must exist before their selections can be set. DecodePackageConfig reads characters 0 to 4
''' of the string, and SaveSettings rebuilds a five-character string in the same order before
''' passing it to Bin2Int.
''' </summary>
Public Class SugarloafR0PackageConfigSettings

    Private Const PIN_21_WARNL2 As Integer = 0
    Private Const PIN_21_IMON As Integer = 1
    Private Const PIN_22_WARNL1 As Integer = 0
    Private Const PIN_22_CATFLT As Integer = 1
    Private Const PIN_47_EN_L2 As Integer = 0
    Private Const PIN_47_PWROK As Integer = 1
    Private Const PIN_50_TSEN2 As Integer = 0
    Private Const PIN_50_VAUXSEN As Integer = 1

    Private Const VAUXSEN As String = "VAUXSEN"
    Private Const TSEN2 As String = "TSEN2"
    Private Const IMON As String = "IMON"
    Private Const CATFLT As String = "CATFLT"
    Private Const EN_L2 As String = "EN_L2"
    Private Const WARNL1 As String = "WARNL1"
    Private Const WARNL2 As String = "WARNL2"
    Private Const PWROK As String = "PWROK"
    Private Const NOT_COMPATIBLE As String = "Not Compatible"

    Public savedSuccess As Boolean = False

    Private Sub AcadiaR1R2PackageConfigSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub New(ByVal strPackageConfig As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DecodePackageConfig(strPackageConfig)
    End Sub

    ''' <summary>
    ''' The string needs at least five characters or Substring throws. Each single character becomes
    ''' the combo index for its pin, and characters 3 and 4 together select the pin 50 option.
    ''' </summary>
    Private Sub DecodePackageConfig(ByVal strPackageConfig As String)

        'bit0 = pin21 = WARN#2_L2 or IMON
        cboPin21.SelectedIndex = Bin2Int(strPackageConfig.Substring(0, 1), False)

        'bit1 = pin22 = WARN#_L1 or CATFLT
        cboPin22.SelectedIndex = Bin2Int(strPackageConfig.Substring(1, 1), False)

        'bit2 = pin47 = EN_L2 or PWROK
        cboPin47.SelectedIndex = Bin2Int(strPackageConfig.Substring(2, 1), False)

        'bit 3:4 = pin50 = TSEN2 or VAUXSEN
        If Bin2Int(strPackageConfig.Substring(3, 2), False) = 2 Or Bin2Int(strPackageConfig.Substring(3, 2), False) = 3 Then
            ' Field values 2 and 3 both pick the third item, so "11" shows index 2 and is saved
            ' back as "10".
            cboPin50.SelectedIndex = 2
        Else
            cboPin50.SelectedIndex = Bin2Int(strPackageConfig.Substring(3, 2), False)
        End If


    End Sub

    Public Function SaveSettings() As Integer
        Dim str As String = ""

        'pin21
        Select Case cboPin21.SelectedIndex
            Case 1
                str = "1"
            Case 0
                str = "0"
        End Select

        'pin22
        Select Case cboPin22.SelectedIndex
            Case 0
                str &= "0"
            Case 1
                str &= "1"
        End Select

        'pin47
        Select Case cboPin47.SelectedIndex
            Case 0
                str &= "0"
            Case 1
                str &= "1"
        End Select

        'pin50
        Select Case cboPin50.SelectedIndex
            Case 0
                str &= "00"
            Case 1
                str &= "01"
            ' Any index other than 0 or 1 writes "10", matching the decode rule for values 2 and
            ' 3.
            Case Else
                str &= "10"
        End Select

        Return Bin2Int(str, False)
    End Function


End Class
