' The tests share the program's globals (Device(), the adapter stand-in), so they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

Friend Module UserAnswers
    ''' <summary>Closes each modal window (a message box, a question) as it opens, as a user would; Stop it when done.</summary>
    Friend Function ClosingModalWindows() As Timer
        Dim user As New Timer With {.Interval = 100}
        AddHandler user.Tick, Sub()
                                  For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                      f.Close()
                                  Next
                              End Sub
        user.Start()
        Return user
    End Function
End Module
