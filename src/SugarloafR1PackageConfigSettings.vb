''' <summary>
''' A form that turns a five-character binary package configuration string into four pin combo box
''' selections, and turns the selections back into a number. The constructor decodes the string
''' right after InitializeComponent, so the combo boxes already exist when their indexes are set.
''' Characters 0, 1 and 2 each pick Pin21, Pin22 and Pin47 as index 0 or 1. Characters 3–4 form a
''' two-bit Pin50 field. SaveSettings rebuilds the string in that same order.
''' </summary>
Public Class SugarloafR1PackageConfigSettings
    'Bit position of PackagePad
    Const PIN_21_WARNL2 As Integer = 0
    Const PIN_22_WARNL1 As Integer = 0
    Const PIN_47_EN_L2 As Integer = 0
    Const PIN_50_TSEN2 As Integer = 0

    Const PIN_21_IMON As Integer = 1
    Const PIN_22_CATFLT As Integer = 1
    Const PIN_47_PWROK As Integer = 1
    Const PIN_50_VAUXSEN As Integer = 1


    Const VAUXSEN As String = "VAUXSEN"
    Const TSEN2 As String = "TSEN2"
    Const IMON As String = "IMON"
    Const CATFLT As String = "CATFLT"
    Const EN_L2 As String = "EN_L2"
    Const WARNL1 As String = "WARNL1"
    Const WARNL2 As String = "WARNL2"
    Const PWROK As String = "PWROK"
    Const NOT_COMPATIBLE As String = "Not Compatible"

    Public savedSuccess As Boolean = False

    Private Sub AcadiaR1R2PackageConfigSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Public Sub New(ByVal strPackageConfig As String)
        InitializeComponent()
        DecodePackageConfig(strPackageConfig)
    End Sub


    ''' <summary>
    ''' The string needs at least five characters, because Substring(3, 2) throws on anything
    ''' shorter.
    ''' </summary>
    Private Sub DecodePackageConfig(ByVal strPackageConfig As String)

        'Pin21:WARNL2/IMON
        Me.cboPin21.SelectedIndex = Bin2Int(strPackageConfig.Substring(0, 1), False)
        'Pin22:WARNL1/CATFLT
        Me.cboPin22.SelectedIndex = Bin2Int(strPackageConfig.Substring(1, 1), False)
        'Pin47:EN_L2/PWROK
        Me.cboPin47.SelectedIndex = Bin2Int(strPackageConfig.Substring(2, 1), False)
        'Pin50:TSEN2/VAUXSEN
        If (Bin2Int(strPackageConfig.Substring(3, 2), False) = 2 Or Bin2Int(strPackageConfig.Substring(3, 2), False) = 3) Then
            ' The field values 2 ("10") and 3 ("11") both select the third entry. On save that
            ' entry writes "10", so a stored 3 comes back as 2.
            Me.cboPin50.SelectedIndex = 2
        Else
            Me.cboPin50.SelectedIndex = Bin2Int(strPackageConfig.Substring(3, 2), False)
        End If

    End Sub

    ''' <summary>
    ''' Bits are appended in decode order. For example, indexes 1, 0, 1 and 2 give "10110". For
    ''' Pin21–Pin47, an index other than 0 or 1 appends nothing, which shifts the later bits left.
    ''' </summary>
    Public Function SaveSettings() As Integer
        Dim binaryNumber As String = ""
        'Pin21:WARNL2/IMON
        Select Case Me.cboPin21.SelectedIndex
            Case 1
                binaryNumber = "1"
            Case 0
                binaryNumber = "0"
        End Select

        'Pin22:WARNL1/CATFLT
        Select Case Me.cboPin22.SelectedIndex
            Case 0
                binaryNumber &= "0"
            Case 1
                binaryNumber &= "1"
        End Select
        'Pin47:EN_L2/PWROK
        Select Case Me.cboPin47.SelectedIndex
            Case 0
                binaryNumber &= "0"
            Case 1
                binaryNumber &= "1"

        End Select
        'Pin50:TSEN2/VAUXSEN
        Select Case Me.cboPin50.SelectedIndex
            Case 0
                binaryNumber &= "00"
            Case 1
                binaryNumber &= "01"

            ' This branch covers any index other than 0 or 1, including -1 when nothing is
            ' selected.
            Case Else
                binaryNumber &= "10"

        End Select

        Return Bin2Int(binaryNumber, False)


    End Function


End Class
