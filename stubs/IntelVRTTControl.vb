' Stands for: the VRTT load tool's vendor class as the IR35223 phase-current calibration names it
' (IntelVRTTControl.InitializeVRTT(loop)); it opens the same simulated load as stubs/LoadTester.vb.
Public Class IntelVRTTControl

    Public Shared Function InitializeVRTT(ByVal loopNumber As Integer) As Integer
        Return LoadTester.InitializeVRTT(loopNumber)
    End Function

End Class
