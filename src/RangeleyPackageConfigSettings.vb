' Presents a 5-bit package configuration as four pin-function combo boxes and turns the user's
' choices back into a number. The constructor labels each pin with its number for the selected
' device, then decodes the incoming bit string into combo selections. SaveSettings rebuilds the
' bit string in the same order (bit 0 for the first pin, bits 1-2 for the second, bits 3 and 4 for
' the last two) and returns it through Bin2Int.
Option Explicit On

Public Class RangeleyPackageConfigSettings
    Const PIN_20_OR_18_VRHOT = 0
    Const PIN_20_OR_18_OCP_L = 1
    Const PIN_26_OR_24_SVTI = 0
    Const PIN_26_OR_24_EN_L2 = 1
    Const PIN_26_OR_24_IMON = 2
    Const PIN_47_OR_41_EN_L2 = 0
    Const PIN_47_OR_41_CATFAULT = 1
    Const PIN_50_OR_44_TSEN2 = 0
    Const PIN_50_OR_44_VAUXSEN = 1

    Const VAUXSEN = "VAUXSEN"
    Const TSEN2 = "TSEN2"
    Const IMON = "IMON"
    Const CATFLT = "CATFLT"
    Const EN_L2 = "EN_L2"
    Const WARNL1 = "WARNL1"
    Const WARNL2 = "WARNL2"
    Const PWROK = "PWROK"
    Const NOT_COMPATIBLE = "Not Compatible"


    Public savedSuccess As Boolean = False
    ''' <summary>
    ''' The form cannot shrink below its designed size and cannot grow past 300 by 300 pixels.
    ''' </summary>
    Private Sub RangeleyPackageConfigSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MinimumSize = New Size(Me.Width, Me.Height)
        Me.MaximumSize = New Size(300, 300)
        Me.MaximizeBox = False

    End Sub
    Public Sub New(ByVal strPackageConfig As String)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).PartNumber = "XDPE162G5" Then
            ' Only XDPE162G5 uses pin numbers 20, 26, 47 and 50; every other part gets 18, 24, 41
            ' and 44, appended to the designer label text.
            Me.lblPin20or18.Text = Me.lblPin20or18.Text & " 20"
            Me.lblPin26or24.Text = Me.lblPin26or24.Text & " 26"
            Me.lblPin47or41.Text = Me.lblPin47or41.Text & " 47"
            Me.lblPin50or44.Text = Me.lblPin50or44.Text & " 50"
        Else
            Me.lblPin20or18.Text = Me.lblPin20or18.Text & " 18"
            Me.lblPin26or24.Text = Me.lblPin26or24.Text & " 24"
            Me.lblPin47or41.Text = Me.lblPin47or41.Text & " 41"
            Me.lblPin50or44.Text = Me.lblPin50or44.Text & " 44"
        End If

        ' Decoding runs after InitializeComponent, so the combo boxes already hold their items
        ' when their indexes are set.
        DecodePackageConfig(strPackageConfig)
    End Sub

    ''' <summary>
    ''' strPackageConfig needs at least five characters; each slice is read as a number by Bin2Int
    ''' and used as a combo index.
    ''' </summary>
    Private Sub DecodePackageConfig(ByVal strPackageConfig As String)
        Me.cboPin20or18.SelectedIndex = Bin2Int(strPackageConfig.Substring(0, 1), False)

        ' The two-bit field maps 0 and 1 straight through, 2 ("10") to index 2 and 3 ("11") to
        ' index 1, so "11" loads as the same choice as "01".
        If Bin2Int(strPackageConfig.Substring(1, 2), False) = 2 Then
            Me.cboPin26or24.SelectedIndex = 2
        ElseIf Bin2Int(strPackageConfig.Substring(1, 2), False) = 3 Then
            Me.cboPin26or24.SelectedIndex = 1
        Else
            Me.cboPin26or24.SelectedIndex = Bin2Int(strPackageConfig.Substring(1, 2), False)
        End If

        Me.cboPin47or41.SelectedIndex = Bin2Int(strPackageConfig.Substring(3, 1), False)
        Me.cboPin50or44.SelectedIndex = Bin2Int(strPackageConfig.Substring(4, 1), False)
    End Sub

    Public Function SaveSettings() As Integer
        Dim strBinarySettings As String = ""

        Select Case cboPin20or18.SelectedIndex
            Case PIN_20_OR_18_VRHOT
                strBinarySettings = "0"
            Case PIN_20_OR_18_OCP_L
                strBinarySettings = "1"
        End Select

        ' Index 2, and any other index not matched, writes "10"; index 1 writes "01", so a loaded
        ' "11" is saved back as "01".
        Select Case cboPin26or24.SelectedIndex
            Case PIN_26_OR_24_SVTI
                strBinarySettings = strBinarySettings & "00"
            Case PIN_26_OR_24_EN_L2
                strBinarySettings = strBinarySettings & "01"
            Case Else
                strBinarySettings = strBinarySettings & "10"
        End Select

        Select Case cboPin47or41.SelectedIndex
            Case PIN_47_OR_41_EN_L2
                strBinarySettings = strBinarySettings & "0"
            Case PIN_47_OR_41_CATFAULT
                strBinarySettings = strBinarySettings & "1"
        End Select

        Select Case cboPin50or44.SelectedIndex
            Case PIN_50_OR_44_TSEN2
                strBinarySettings = strBinarySettings & "0"
            Case PIN_50_OR_44_VAUXSEN
                strBinarySettings = strBinarySettings & "1"
        End Select

        ' For example, indexes 1, 1, 1, 0 give "1" & "01" & "1" & "0" = "10110".
        Return Bin2Int(strBinarySettings, False)

    End Function
End Class
