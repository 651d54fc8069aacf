''' <summary>
''' Declares a public class whose body defines no members or behaviour.
''' </summary>
Public Class HelpNegativeCurrent

End Class
