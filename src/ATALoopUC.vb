''' <summary>
''' One loop of an ATA (transient) form: fast control entry/exit thresholds, V lift and diode
''' brake. Shared by the families whose ATA forms use these controls; a family class fills them
''' from its own registers with ShowField.
''' </summary>
Public Class ATALoopUC

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>Sets the box's range to the field's width and shows the field's value.</summary>
    Protected Sub ShowField(ByVal nud As NumericUpDown, ByVal register As stRegisterList)
        nud.Maximum = 2 ^ register.Length - 1
        SetValue(nud, GetWordRegisterValue(SelectedDeviceIndex, register))
    End Sub

End Class
