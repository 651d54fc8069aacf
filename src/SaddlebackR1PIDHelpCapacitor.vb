Friend Class SaddlebackR1PIDHelpCapacitor

    ''' <summary>
    ''' Every control stays Nothing until InitializeComponent runs, so call it first.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
