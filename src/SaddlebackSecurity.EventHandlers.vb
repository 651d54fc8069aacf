''' <summary>
''' Controls and layout are declared in the designer half of this partial class.
''' </summary>
Partial Class SaddlebackSecurity

    ''' <summary>
    ''' The selected device's buffer values are loaded into the controls once, when the form loads.
    ''' </summary>
    Private Sub Security_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SaddlebackSecurityCommon.ShowSecurity(Me)
    End Sub

    ''' <summary>
    ''' Both Lock Forever radios share this handler, so the override note follows whichever of them
    ''' changes.
    ''' </summary>
    Private Sub LockForever_CheckedChanged(sender As Object, e As EventArgs) Handles radWriteLockForever.CheckedChanged, radReadLockForever.CheckedChanged
        SaddlebackSecurityCommon.ShowLockForever(Me)
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        SaddlebackSecurityCommon.ApplySecurity(Me)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The form closes only when ApplySecurity wrote something. A refused Lock Forever write
        ' keeps it open so the override can be checked.
        If SaddlebackSecurityCommon.ApplySecurity(Me) Then Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnEnter_Click(sender As Object, e As EventArgs) Handles btnEnter.Click
        SaddlebackSecurityCommon.EnterPassword(Me)
    End Sub

End Class
