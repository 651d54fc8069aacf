''' <summary>
''' Controls and layout are declared in the designer partial of this class.
''' </summary>
Public Partial Class EvsanorR1Security

    ''' <summary>
    ''' Each handler here passes this form instance to a helper that does the work.
    ''' </summary>
    Private Sub Security_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ShowSecurity(Me)
    End Sub

    ''' <summary>
    ''' One handler serves both lock-forever radio buttons, so it runs whenever either one's checked
    ''' state changes.
    ''' </summary>
    Private Sub LockForever_CheckedChanged(sender As Object, e As EventArgs) Handles radWriteLockForever.CheckedChanged, radReadLockForever.CheckedChanged
        ShowLockForever(Me)
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ApplySecurity(Me)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The form closes only when ApplySecurity returns True, so a failed apply keeps it open;
        ' the Apply button above ignores that result.
        If ApplySecurity(Me) Then Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel closes the form without calling ApplySecurity.
        Close()
    End Sub

    Private Sub btnEnter_Click(sender As Object, e As EventArgs) Handles btnEnter.Click
        EnterPassword(Me)
    End Sub

End Class
