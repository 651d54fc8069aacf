' STAND-IN for the VISA COM library "Ivi.Visa.Interop" (instrument I/O over GPIB), which the SVID
' register tool and the SVP PMBus tool use to drive a lab power supply. No instrument is reached:
' a session opened here only records, in FormattedIO488.Sent, each command written to it as
' "<resource> <command>". Only the members the program calls are here.
Namespace Global.Ivi.Visa.Interop

    Public Enum AccessMode
        NO_LOCK = 0
        EXCLUSIVE_LOCK = 1
        SHARED_LOCK = 2
    End Enum

    Public Class VisaSession
        Public ReadOnly ResourceName As String
        Public Sub New(ByVal resourceName As String)
            Me.ResourceName = resourceName
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class ResourceManager
        Public Function Open(ByVal resourceName As String, Optional ByVal mode As AccessMode = AccessMode.NO_LOCK,
                             Optional ByVal openTimeout As Integer = 2000, Optional ByVal optionString As String = "") As VisaSession
            Return New VisaSession(resourceName)
        End Function
    End Class

    Public Class FormattedIO488
        Public Shared ReadOnly Sent As New List(Of String)
        Public Property IO As VisaSession

        Public Sub WriteString(ByVal data As String, Optional ByVal flushAndEND As Boolean = True)
            SyncLock Sent
                Sent.Add(IO.ResourceName & " " & data)
            End SyncLock
        End Sub
    End Class

End Namespace
