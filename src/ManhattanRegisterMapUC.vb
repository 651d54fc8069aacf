Imports System.IO

''' <summary>
''' Register map tab of ManhattanDeviceUC: the 256 byte registers, with the fields of
''' ManhattanPMBusReg (addresses in hex).
''' </summary>
Public Class ManhattanRegisterMapUC
    Inherits RegisterMapGridUC

    Public Sub New()
        MyBase.New()
        ' The 256 matches the register count used by the block write and the map file methods
        ' below, and "Manhattan" is the same family name passed to LoadRegisterFile.
        SetRegisterTable(ManhattanPMBusReg, True, False, 256, "Manhattan")
    End Sub

    Protected Overrides Function ReadDevice() As Integer
        Return i2cReadAllRegister()
    End Function

    Protected Overrides Function WriteDevice() As Integer
        ' Sends the whole map as one block starting at register 0, while WriteRegister below sends
        ' a single address.
        Return i2cWriteBlockRegister(0, 256)
    End Function

    Protected Overrides Function WriteRegister(ByVal address As Integer) As Integer
        Return i2cWriteRegister(address)
    End Function

    Protected Overrides Function LoadMap(ByVal fd As FileDialog) As String()
        ' Both map file operations work on the currently selected device through the shared
        ' methods below.
        Return LoadManhattanRegisterMap(SelectedDeviceIndex, fd)
    End Function

    Protected Overrides Sub SaveMap(ByVal fd As FileDialog)
        SaveManhattanRegisterMap(SelectedDeviceIndex, fd)
    End Sub

    Public Shared Function LoadManhattanRegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog) As String()
        Return LoadRegisterFile(deviceIndex, targetFile, 256, "Manhattan")
    End Function

    ''' <summary>Writes the 256 registers as "ADDR DATA" lines under a CRC32 line.</summary>
    Public Shared Sub SaveManhattanRegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog)
        ' A fixed en-US culture keeps the date line in the same format whatever the machine's
        ' regional settings are.
        Dim format As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-us")
        Dim regString As New List(Of String)
        regString.Add("//Config File Version : 2.0")
        regString.Add("//Device Family : Manhattan")
        regString.Add("//Created Date : " & System.DateTime.Now.ToString("G", format))
        regString.Add("//Created by : " & System.Windows.Forms.SystemInformation.UserName)
        ' Each line is the address as four hex digits, then the stored buffer text; for example, k
        ' = 26 gives "001A " followed by Buffer(26).
        For k As Integer = 0 To 255
            regString.Add(Hex(k).PadLeft(4, "0"c) & " " & Device(deviceIndex).Buffer(k))
        Next
        Using textOut As New StreamWriter(targetFile.FileName)
            ' The checksum covers all 260 header and register lines, is padded to eight hex
            ' digits, and is written above them, so it is not part of its own input.
            textOut.WriteLine("//CRC32 : 0x" & Hex(CalculateCRC32(regString.ToArray, regString.Count)).PadLeft(8, "0"c))
            For Each line As String In regString
                textOut.WriteLine(line)
            Next
        End Using
        ' This is reached only after the writer has closed normally, so an exception while writing
        ' leaves ConfigFile unchanged.
        Device(deviceIndex).ConfigFile = targetFile.FileName
    End Sub

End Class
