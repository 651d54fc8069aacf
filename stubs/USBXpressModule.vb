' Stands for: the USB adapter's driver library (the SI_* functions and the open handle that
' UsbCommandModule and the other screens call). Behind it sits EmulatedAdapter (stubs/EmulatedAdapter.vb),
' which stands for the adapter itself and the chips on its I2C bus. With no settings file named by the
' environment variable BELBETIA_ADAPTER, no adapter is found and the program runs offline.
Imports System.Runtime.CompilerServices

Public Module USBXpressModule

    Public Const SI_SUCCESS As Integer = 0
    Public Const SI_DEVICE_NOT_FOUND As Integer = &HFF
    Public Const SI_READ_TIMED_OUT As Integer = &H12
    ''' <summary>The screens that once talked to a bench instrument compare UsbError with this; 0 as for SI_SUCCESS.</summary>
    Public Const VI_SUCCESS As Integer = 0

    Public hUSBDevice As Integer

    Public Function SI_GetNumDevices(ByRef numDevices As Integer) As Integer
        numDevices = 0
        If EmulatedAdapter.Current Is Nothing Then Return SI_DEVICE_NOT_FOUND
        numDevices = 1
        Return SI_SUCCESS
    End Function

    ''' <summary>Option 0 gives the adapter's serial string, zero-terminated, into the caller's array.</summary>
    Public Function SI_GetProductString(ByVal deviceNum As Integer, ByRef productString As Byte, ByVal options As Integer) As Integer
        Dim adapter = EmulatedAdapter.Current
        If adapter Is Nothing OrElse deviceNum <> 0 Then Return SI_DEVICE_NOT_FOUND
        Dim text = System.Text.Encoding.ASCII.GetBytes(adapter.Serial)
        For i = 0 To text.Length - 1
            Unsafe.Add(productString, i) = text(i)
        Next
        Unsafe.Add(productString, text.Length) = 0
        Return SI_SUCCESS
    End Function

    Public Function SI_Open(ByVal deviceNum As UInteger, ByRef handle As Integer) As Integer
        If EmulatedAdapter.Current Is Nothing OrElse deviceNum <> 0 Then Return SI_DEVICE_NOT_FOUND
        handle = 1
        Return SI_SUCCESS
    End Function

    Public Function SI_Close(ByVal handle As Integer) As Integer
        If EmulatedAdapter.Current IsNot Nothing Then EmulatedAdapter.Current.Flush()
        Return SI_SUCCESS
    End Function

    Public Function SI_SetTimeouts(ByVal readTimeout As Integer, ByVal writeTimeout As Integer) As Integer
        Return SI_SUCCESS
    End Function

    Public Function SI_FlushBuffers(ByVal handle As Integer, ByVal flushTransmit As Byte, ByVal flushReceive As Byte) As Integer
        If EmulatedAdapter.Current Is Nothing Then Return SI_DEVICE_NOT_FOUND
        If flushReceive <> 0 Then EmulatedAdapter.Current.Flush()
        Return SI_SUCCESS
    End Function

    ''' <summary>Hands the frame (bytesToWrite bytes from the caller's array) to the adapter.</summary>
    Public Function SI_Write(ByVal handle As Integer, ByRef buffer As Byte, ByVal bytesToWrite As Integer, ByRef bytesWritten As Integer, ByVal overlapped As Integer) As Integer
        bytesWritten = 0
        Dim adapter = EmulatedAdapter.Current
        If adapter Is Nothing Then Return SI_DEVICE_NOT_FOUND
        Dim frame(bytesToWrite - 1) As Byte
        For i = 0 To bytesToWrite - 1
            frame(i) = Unsafe.Add(buffer, i)
        Next
        adapter.Receive(frame)
        bytesWritten = bytesToWrite
        Return SI_SUCCESS
    End Function

    ''' <summary>Moves up to bytesToRead waiting reply bytes into the caller's array from its first element.</summary>
    Public Function SI_Read(ByVal handle As Integer, ByRef buffer As Byte, ByVal bytesToRead As Integer, ByRef bytesReturned As Integer, ByVal overlapped As Integer) As Integer
        bytesReturned = 0
        Dim adapter = EmulatedAdapter.Current
        If adapter Is Nothing Then Return SI_DEVICE_NOT_FOUND
        Dim reply = adapter.Send(bytesToRead)
        For i = 0 To reply.Length - 1
            Unsafe.Add(buffer, i) = reply(i)
        Next
        bytesReturned = reply.Length
        If bytesReturned < bytesToRead Then Return SI_READ_TIMED_OUT
        Return SI_SUCCESS
    End Function

End Module
