' Loads a saved board design into the form. It checks the header line, reads the format version
' after "Version ", and clears the current devices, device tree and status panel. It then parses
' devices and their loops with one of three readers, for versions 2, 3 and 4. Version 2 reads
' lines in a fixed order, while versions 3 and 4 read "name: value" lines and apply them to
' DeviceClass and LoopClass objects by reflection after AddDevice creates each device. On success
' it rebuilds the window title, the expanded tree and one DeviceStatusUC per device.
Option Explicit On
Imports System.IO
Imports System.Threading
Imports System.Globalization
Partial Public Class MainForm
    Inherits Form

#Region "Design File"
    ''' <summary>
    ''' designFile is the path to read; it is passed ByRef but only read here. Any exception inside
    ''' the Try, such as an unopenable file, a failed conversion or a missing dictionary key, goes
    ''' to the Catch below, which reports the last line read.
    ''' </summary>
    Private Sub LoadDesignFile(ByRef designFile As String)
        Dim OpenDesignDialog As New OpenFileDialog                                              'Load Design File
        Dim FirstName As String
        Dim DevNum As Integer = 0
        Dim designVersion As Integer = 0
        Dim line As String
        Dim sr As StreamReader
        Dim Add_IC As String
        ' These Type objects look up property names taken from the file and set them by reflection
        ' in the version 3 and 4 readers.
        Dim devClass As Type = GetType(DeviceClass)
        Dim LoopClass As Type = GetType(DeviceClass.LoopClass)
        ' Captured before any culture change so that the Catch can restore it if a version 4 file
        ' fails after switching culture.
        Dim startCulture As CultureInfo = Thread.CurrentThread.CurrentCulture

        ' Both timers stay stopped while Device, DeviceStatus and the tree are cleared and
        ' rebuilt. Every Exit Sub below, and the normal end of the method, restarts them.
        UsbCommandModule.StopUsbTimer()
        Timer1.Stop()

        Try
            sr = File.OpenText(designFile)
            line = sr.ReadLine()
            ' The header is checked before anything is cleared, so a wrong file leaves the current
            ' design in place.
            If Not line.Contains("BelbeTia Design File") Then
                MsgBox("Incorrect design file.", MsgBoxStyle.Information)
                sr.Close()
                Timer1.Start()
                UsbCommandModule.StartUsbTimer()
                Exit Sub
            End If

            ' The text after "Version " is converted implicitly to Integer, so a header ending
            ' "Version 4" gives 4. Text that does not convert throws into the Catch.
            designVersion = line.Substring(line.IndexOf("Version ") + 8)
            TotalDevice = 0
            CurrentRegMap = ""
            DeviceChange = False

            ' From here on the old design is gone, so a later failure leaves an empty or partly
            ' loaded design.
            Device.Clear()
            DeviceStatus.Clear()
            CurrentPanel = pnlBoardStatus
            pnlDevice.Hide()
            pnlPMBus.Hide()
            trvDeviceMgr.Nodes.Clear()

            Select Case designVersion
                Case 2

                    Dim i As Integer = 0
                    Dim e As Integer

                    ' Skips blank lines and any line containing "//", so the first remaining line
                    ' is taken as the board name.
                    Do While line = "" Or line.Contains("//")
                        line = sr.ReadLine()
                    Loop

                    InitializeDevMgr()
                    ' IndexOf(":") + 2 skips the colon and one following space. Every value below
                    ' is cut from its line the same way.
                    trvDeviceMgr.Nodes("Board").Text = line.Substring(line.IndexOf(":") + 2)

                    line = sr.ReadLine()

                    ' Each pass reads one device block in fixed order: a header line, name,
                    ' configuration file, text, I2C address, loop count, loop texts, loop PMBus
                    ' addresses and 16 buffer rows.
                    Do While Not sr.Peek = -1

                        Do While line = "" Or line.Contains("//")
                            line = sr.ReadLine()
                        Loop

                        ' The line left after skipping is discarded, and the name comes from the
                        ' line after it.
                        line = sr.ReadLine()
                        FirstName = line.Substring(line.IndexOf(":") + 2)
                        AddDevice(FirstName)

                        line = sr.ReadLine()
                        ' Only a value containing a backslash is taken as a path; anything else
                        ' stores the placeholder text.
                        If line.Contains("\") Then
                            Device(DevNum).ConfigFile = line.Substring(line.IndexOf(":") + 2)
                        Else
                            Device(DevNum).ConfigFile = "No configuration file specified"
                        End If

                        line = sr.ReadLine()
                        Device(DevNum).DeviceText = line.Substring(line.IndexOf(":") + 2)
                        line = sr.ReadLine()
                        ' The "&H" prefix makes a later numeric conversion read the value as
                        ' hexadecimal, so "1A" is stored as "&H1A".
                        Device(DevNum).i2cAddress = "&H" & line.Substring(line.IndexOf(":") + 2)

                        line = sr.ReadLine()
                        ' Converted implicitly; it sets how many LoopText lines and then how many
                        ' PMBusAddress lines follow.
                        Device(DevNum).NumberOfLoops = line.Substring(line.IndexOf(":") + 2)

                        For i = 0 To Device(DevNum).NumberOfLoops - 1
                            line = sr.ReadLine()
                            Device(DevNum).LoopNumber(i).LoopText = line.Substring(line.IndexOf(":") + 2)
                        Next

                        For i = 0 To Device(DevNum).NumberOfLoops - 1
                            line = sr.ReadLine()
                            Device(DevNum).LoopNumber(i).PMBusAddress = "&H" & line.Substring(line.IndexOf(":") + 2)
                        Next

                        ' Each buffer row holds 16 two-character values three columns apart, so
                        ' value e starts at column e*3. Row i, value e goes to index i*16+e; for
                        ' example, row 2 value 5 goes to index 37. The 16 rows fill 256 entries.
                        For i = 0 To 15
                            line = sr.ReadLine()
                            For e = 0 To 15
                                Device(DevNum).Buffer(i * 16 + e) = line.Substring(e * 3, 2)
                            Next
                        Next

                        Dim DeviceFamily As String
                        DeviceFamily = Device(DevNum).Family

                        ' DevNum must match the index AddDevice gives the next device, because
                        ' Device(DevNum) is written throughout the block above.
                        DevNum += 1
                        ' The line after the block becomes the starting point for the skip loop at
                        ' the top of the next pass.
                        line = sr.ReadLine()
                    Loop

                Case 3

                    Do While line = "" Or line.Contains("//")
                        line = sr.ReadLine()
                    Loop

                    InitializeDevMgr()
                    trvDeviceMgr.Nodes("Board").Text = line.Substring(line.IndexOf(":") + 2)

                    ' Discards the line after the board name before device blocks are searched
                    ' for.
                    line = sr.ReadLine()

                    ' Lines outside a DeviceClass block are read and ignored until a line contains
                    ' "DeviceClass".
                    Do While Not sr.Peek = -1                          'Reading Device and LoopClass(s)
                        line = sr.ReadLine()
                        If line.Contains("DeviceClass") Then           'Start reading device settings
                            Dim devPara As New Dictionary(Of String, Object)

                            ' Property lines are read until the next line starts with "/". That
                            ' terminator is left unread and is consumed later by the loop-header
                            ' search. The body runs before the first check, so at least one
                            ' property line must follow the DeviceClass line.
                            Do                                         'Loop until "/" is reached
                                line = sr.ReadLine()

                                ' Every property line must contain ":"; otherwise IndexOf returns
                                ' -1, Substring throws and the Catch reports this line.
                                Dim propName = line.Substring(0, line.IndexOf(":")) 'Find property name

                                If propName = "Family" Then
                                    ' Family is kept only in FirstName, taken after the first
                                    ' space. It picks the buffer size and the preset handling
                                    ' below and is never set on the device.
                                    FirstName = line.Substring(line.IndexOf(" ") + 1)
                                    Continue Do
                                End If

                                If propName = "Buffer" Then
                                    Dim propVal() As String

                                    ' The families listed here get 0xC00 values (192 rows of 16,
                                    ' 3072 in all); others get 256 values in 16 rows. The Family
                                    ' line must come before Buffer for this choice to apply, since
                                    ' FirstName holds no family until then.
                                    If FirstName = "Evsanor" Or FirstName = "EvsanorR1" Or FirstName = "SugarloafR0" Or
                                        FirstName = "SugarloafR1" Or FirstName = "Rangeley" Then
                                        propVal = New String(&HBFF) {}

                                        For x As Integer = 0 To 191
                                            line = sr.ReadLine()
                                            For y As Integer = 0 To 15
                                                propVal(x * 16 + y) = line.Substring(y * 3, 2)
                                            Next
                                        Next
                                    Else
                                        propVal = New String(&HFF) {}

                                        For x As Integer = 0 To 15
                                            line = sr.ReadLine()
                                            For y As Integer = 0 To 15
                                                propVal(x * 16 + y) = line.Substring(y * 3, 2)
                                            Next
                                        Next
                                    End If

                                    ' Stored under BufferLoadDesign rather than Buffer, so the
                                    ' reflection pass sets that property instead.
                                    propName = "BufferLoadDesign"
                                    devPara.Add(propName, propVal)
                                    Continue Do

                                End If

                                ' NoLoop is the file's name for the NumberOfLoops property.
                                If propName = "NoLoop" Then
                                    propName = "NumberOfLoops"
                                End If

                                ' These two names are read past without being stored.
                                If propName = "smbAlert" Or propName = "ChipEnables" Then
                                    Continue Do
                                End If

                                ' Any name that reaches here must be a DeviceClass property. If
                                ' GetProperty returns Nothing, dp.PropertyType throws and the
                                ' Catch reports this line.
                                Dim dp = devClass.GetProperty(propName)
                                Dim propType As String = dp.PropertyType.Name

                                ' The value text is converted implicitly to the property's type,
                                ' so Double and Single parse with the thread's current culture.
                                ' Types other than the six listed are skipped, and a repeated name
                                ' makes Dictionary.Add throw.
                                Select Case propType
                                    Case "Byte"
                                        Dim propVal As Byte = line.Substring(line.IndexOf(":") + 2)
                                        devPara.Add(propName, propVal)

                                    Case "Boolean"
                                        Dim propVal As Boolean = line.Substring(line.IndexOf(":") + 2)
                                        devPara.Add(propName, propVal)

                                    Case "Double"
                                        Dim propVal As Double = line.Substring(line.IndexOf(":") + 2)
                                        devPara.Add(propName, propVal)

                                    Case "Int32"
                                        Dim propVal As Integer = line.Substring(line.IndexOf(":") + 2)
                                        devPara.Add(propName, propVal)

                                    Case "Single"
                                        Dim propVal As Single = line.Substring(line.IndexOf(":") + 2)
                                        devPara.Add(propName, propVal)

                                    Case "String"
                                        Dim propVal As String = line.Substring(line.IndexOf(":") + 2)
                                        devPara.Add(propName, propVal)

                                End Select

                            Loop Until ChrW(sr.Peek()) = "/"           'Done

                            ' AddDevice needs the PartNumber value, so every DeviceClass block
                            ' must have a PartNumber line. The new device is then taken to be the
                            ' last entry of Device.
                            AddDevice(CType(devPara("PartNumber"), String))
                            ' Values are applied only after the whole block is read, so
                            ' NumberOfLoops is set before the loop sections below use it as their
                            ' count.
                            For Each kvp In devPara                    'Update settings for device
                                Dim cp = devClass.GetProperty(kvp.Key)
                                If cp IsNot Nothing And cp.CanWrite Then cp.SetValue(Device(Device.Count - 1), kvp.Value, Nothing)
                            Next

                            ' One section is read per loop, named LoopClass1, LoopClass2 and so
                            ' on; loop index 0 looks for "LoopClass1".
                            For x As Integer = 0 To Device(Device.Count - 1).NumberOfLoops - 1
                                Dim lpPara As New Dictionary(Of String, Object)
                                Dim LoopName As String = "LoopClass" & x + 1

                                ' The search runs past the "/" line. Reaching end of stream or
                                ' another DeviceClass first stops the whole load with a message,
                                ' leaving the devices already added in Device.
                                Do
                                    line = sr.ReadLine()
                                    If sr.EndOfStream Or line.Contains("DeviceClass") Then
                                        Add_IC &= "This design file does not contain a " & LoopName & " for Device" &
                                            Device.Count & Environment.NewLine
                                        sr.Close()
                                        MsgBox(Add_IC, MsgBoxStyle.Information)
                                        Timer1.Start()
                                        UsbCommandModule.StartUsbTimer()
                                        Exit Sub
                                    End If
                                Loop Until line.Contains(LoopName)

                                ' Unlike the device block, this loop also stops at end of stream,
                                ' so the last loop section of a file need not end with "/".
                                Do                                     'Loop until "/" is reached
                                    line = sr.ReadLine()

                                    Dim propName = line.Substring(0, line.IndexOf(":")) 'Find property name

                                    ' PresetPID is 10 rows of 5 space-separated numbers, each
                                    ' converted implicitly to Byte. Four values are cut at spaces
                                    ' and the rest of the row is the fifth; row 3 fills indices 15
                                    ' to 19.
                                    If propName = "PresetPID" Then
                                        Dim propVal(49) As Byte

                                        For k As Integer = 0 To 9
                                            line = sr.ReadLine()

                                            For l As Integer = 0 To 3
                                                propVal(k * 5 + l) = line.Substring(0, line.IndexOf(" "))
                                                line = line.Substring(line.IndexOf(" ") + 1)
                                            Next

                                            propVal(k * 5 + 4) = line
                                        Next

                                        propName = "PresetPIDLoadDesign"
                                        lpPara.Add(propName, propVal)
                                        Continue Do
                                    End If

                                    ' PresetATA is 10 rows of 6 values stored as strings at index
                                    ' k*6+l. A row of exactly three spaces becomes six "0" values,
                                    ' and so does every row for the two families named below. Each
                                    ' row is still read, so the stream stays aligned.
                                    If propName = "PresetATA" Then
                                        Dim propVal(59) As String

                                        For k As Integer = 0 To 9
                                            line = sr.ReadLine()

                                            If line = "   " Then
                                                For l As Integer = 0 To 5
                                                    propVal(k * 6 + l) = CType(0, String)
                                                Next
                                            ElseIf FirstName = "Manhattan" Or FirstName = "ManhattanSVID" Then
                                                For l As Integer = 0 To 5
                                                    propVal(k * 6 + l) = CType(0, String)
                                                Next
                                            Else
                                                ' Five values are cut at spaces and the rest of the
                                                ' row is the sixth. A row with fewer than five
                                                ' spaces throws into the Catch.
                                                For l As Integer = 0 To 4
                                                    propVal(k * 6 + l) = line.Substring(0, line.IndexOf(" "))
                                                    line = line.Substring(line.IndexOf(" ") + 1)
                                                Next

                                                propVal(k * 6 + 5) = line
                                            End If

                                        Next

                                        propName = "PresetATALoadDesign"
                                        lpPara.Add(propName, propVal)
                                        Continue Do
                                    End If

                                    ' Same reflection lookup and implicit conversion as the device
                                    ' block, but against LoopClass.
                                    Dim dp = LoopClass.GetProperty(propName)
                                    Dim propType As String = dp.PropertyType.Name

                                    Select Case propType
                                        Case "Byte"
                                            Dim propVal As Byte = line.Substring(line.IndexOf(":") + 2)
                                            lpPara.Add(propName, propVal)

                                        Case "Boolean"
                                            Dim propVal As Boolean = line.Substring(line.IndexOf(":") + 2)
                                            lpPara.Add(propName, propVal)

                                        Case "Double"
                                            Dim propVal As Double = line.Substring(line.IndexOf(":") + 2)
                                            lpPara.Add(propName, propVal)

                                        Case "Int32"
                                            Dim propVal As Integer = line.Substring(line.IndexOf(":") + 2)
                                            lpPara.Add(propName, propVal)

                                        Case "Single"
                                            Dim propVal As Single = line.Substring(line.IndexOf(":") + 2)
                                            lpPara.Add(propName, propVal)

                                        Case "String"
                                            Dim propVal As String = line.Substring(line.IndexOf(":") + 2)
                                            lpPara.Add(propName, propVal)

                                    End Select

                                Loop While ChrW(sr.Peek()) <> "/" And Not sr.EndOfStream 'Done

                                ' The collected loop values are applied to LoopNumber(x) of the
                                ' device just added.
                                For Each kvp In lpPara                 'Update settings for device
                                    Dim cp = LoopClass.GetProperty(kvp.Key)
                                    If cp IsNot Nothing And cp.CanWrite Then cp.SetValue(Device(Device.Count - 1).LoopNumber(x), kvp.Value, Nothing)
                                Next
                                lpPara.Clear()
                            Next

                        End If
                    Loop

                Case 4

                    Dim OldCulture As CultureInfo
                    Dim OldNumberFormat As NumberFormatInfo
                    Dim IsBoard As Boolean = False

                    ' In version 4 the second line is read directly, with no skipping of blank or
                    ' comment lines; a culture line is followed by the line that names the board.
                    line = sr.ReadLine()
                    ' When present, the culture line switches the thread culture so the implicit
                    ' Double and Single conversions below use the file's decimal separator.
                    ' IsBoard records that the culture must be restored.
                    If line.Contains("Culture") Then
                        OldCulture = Thread.CurrentThread.CurrentCulture
                        OldNumberFormat = New CultureInfo(OldCulture.Name).NumberFormat
                        ' The culture name is followed by the decimal separator character.
                        FirstName = line.Substring(line.IndexOf("Culture ") + 8, line.Length - line.IndexOf("Culture ") - 9)
                        ' FirstName holds the text after "Culture " minus its last character. For
                        ' "Culture fr-FR," the start is 8 and the length is 14 - 9 = 5, giving
                        ' "fr-FR". Clone gives a writable copy whose NumberFormat can be changed.
                        Dim NewCulture As CultureInfo = CType(CultureInfo.CreateSpecificCulture(FirstName).Clone(), CultureInfo)
                        ' The last character of the line, "," in that example, becomes the decimal
                        ' separator.
                        NewCulture.NumberFormat.NumberDecimalSeparator = StrReverse(line).Substring(0, 1)
                        Thread.CurrentThread.CurrentCulture = NewCulture
                        IsBoard = True
                        ' The board-name line follows the culture line. Without a culture line,
                        ' the line already read is taken as the board name.
                        line = sr.ReadLine()
                    End If

                    InitializeDevMgr()
                    trvDeviceMgr.Nodes("Board").Text = line.Substring(line.IndexOf(":") + 2)

                    line = sr.ReadLine()

                    Do While Not sr.Peek = -1                          'Reading Device and LoopClass(s)
                        line = sr.ReadLine()
                        If line.Contains("DeviceClass") Then           'Start reading device settings
                            Dim devPara As New Dictionary(Of String, Object)

                            Do                                         'Loop until "/" is reached
                                line = sr.ReadLine()

                                Dim propName = line.Substring(0, line.IndexOf(":")) 'Find property name

                                If propName = "Family" Then
                                    FirstName = line.Substring(line.IndexOf(" ") + 1)
                                    Continue Do
                                End If

                                If propName = "Buffer" Then

                                    ' Same as version 3, except that the 3072-value layout also
                                    ' covers the two Saddleback names.
                                    Select Case FirstName
                                        Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0",
                                        "SugarloafR1", "Rangeley"

                                            Dim propVal(&HBFF) As String

                                            For x As Integer = 0 To 191
                                                line = sr.ReadLine()
                                                For y As Integer = 0 To 15
                                                    propVal(x * 16 + y) = line.Substring(y * 3, 2)
                                                Next
                                            Next
                                            propName = "BufferLoadDesign"
                                            devPara.Add(propName, propVal)

                                        Case Else

                                            Dim propVal(&HFF) As String

                                            For x As Integer = 0 To 15
                                                line = sr.ReadLine()
                                                For y As Integer = 0 To 15
                                                    propVal(x * 16 + y) = line.Substring(y * 3, 2)
                                                Next
                                            Next
                                            propName = "BufferLoadDesign"
                                            devPara.Add(propName, propVal)
                                    End Select
                                    Continue Do
                                End If

                                ' Unlike version 3, any exception here is swallowed and the line
                                ' is dropped, whether from a name that is not a DeviceClass
                                ' property, a value that does not convert or a repeated name.
                                Try
                                    Dim dp = devClass.GetProperty(propName)
                                    Dim propType As String = dp.PropertyType.Name

                                    Select Case propType
                                        Case "Byte"
                                            Dim propVal As Byte = line.Substring(line.IndexOf(":") + 2)
                                            devPara.Add(propName, propVal)

                                        Case "Boolean"
                                            Dim propVal As Boolean = line.Substring(line.IndexOf(":") + 2)
                                            devPara.Add(propName, propVal)

                                        Case "Double"
                                            Dim propVal As Double = line.Substring(line.IndexOf(":") + 2)
                                            devPara.Add(propName, propVal)

                                        Case "Int32"
                                            Dim propVal As Integer = line.Substring(line.IndexOf(":") + 2)
                                            devPara.Add(propName, propVal)

                                        Case "Single"
                                            Dim propVal As Single = line.Substring(line.IndexOf(":") + 2)
                                            devPara.Add(propName, propVal)

                                        Case "String"
                                            Dim propVal As String = line.Substring(line.IndexOf(":") + 2)
                                            devPara.Add(propName, propVal)

                                    End Select
                                Catch ex As Exception

                                End Try

                            Loop Until ChrW(sr.Peek()) = "/"           'Done

                            ' Same PartNumber requirement and reflection pass as version 3.
                            AddDevice(CType(devPara("PartNumber"), String))
                            For Each kvp In devPara                    'Update settings for device
                                Dim cp = devClass.GetProperty(kvp.Key)
                                If cp IsNot Nothing And cp.CanWrite Then cp.SetValue(Device(Device.Count - 1), kvp.Value, Nothing)
                            Next

                            For x As Integer = 0 To Device(Device.Count - 1).NumberOfLoops - 1
                                Dim lpPara As New Dictionary(Of String, Object)
                                Dim LoopName As String = "LoopClass" & x + 1

                                Do
                                    line = sr.ReadLine()
                                    If sr.EndOfStream Or line.Contains("DeviceClass") Then
                                        Add_IC &= "This design file does not contain a " & LoopName & " for Device" &
                                            Device.Count & Environment.NewLine
                                        ' The culture is restored before leaving, because this
                                        ' exit skips both the Catch and the restore after the
                                        ' device loop.
                                        If IsBoard Then Thread.CurrentThread.CurrentCulture = OldCulture
                                        sr.Close()
                                        MsgBox(Add_IC, MsgBoxStyle.Information)
                                        Timer1.Start()
                                        UsbCommandModule.StartUsbTimer()
                                        Exit Sub
                                    End If
                                Loop Until line.Contains(LoopName)

                                Do                                     'Loop until "/" is reached

                                    line = sr.ReadLine()

                                    Dim propName = line.Substring(0, line.IndexOf(":")) 'Find property name

                                    ' Version 4 names the preset blocks PresetPIDs and PresetATAs;
                                    ' their row layouts match version 3.
                                    If propName = "PresetPIDs" Then
                                        Dim propVal(49) As Byte

                                        For k As Integer = 0 To 9
                                            line = sr.ReadLine()

                                            For l As Integer = 0 To 3
                                                propVal(k * 5 + l) = line.Substring(0, line.IndexOf(" "))
                                                line = line.Substring(line.IndexOf(" ") + 1)
                                            Next

                                            propVal(k * 5 + 4) = line
                                        Next

                                        propName = "PresetPIDLoadDesign"
                                        lpPara.Add(propName, propVal)
                                        Continue Do
                                    End If

                                    If propName = "PresetATAs" Then
                                        Dim propVal(59) As String

                                        For k As Integer = 0 To 9
                                            line = sr.ReadLine()


                                            ' There is no family exception here; only a row of
                                            ' exactly three spaces becomes six "0" values.
                                            If line = "   " Then
                                                For l As Integer = 0 To 5
                                                    propVal(k * 6 + l) = CType(0, String)
                                                Next

                                            Else
                                                For l As Integer = 0 To 4
                                                    propVal(k * 6 + l) = line.Substring(0, line.IndexOf(" "))
                                                    line = line.Substring(line.IndexOf(" ") + 1)
                                                Next

                                                propVal(k * 6 + 5) = line
                                            End If


                                        Next

                                        propName = "PresetATALoadDesign"
                                        lpPara.Add(propName, propVal)
                                        Continue Do
                                    End If


                                    ' In version 4 the NoLoop rename applies to loop properties
                                    ' rather than device properties.
                                    If propName = "NoLoop" Then
                                        propName = "NumberOfLoops"
                                    End If


                                    ' Exceptions are swallowed as in the device block, so loop
                                    ' lines with unknown names are ignored.
                                    Try
                                        Dim dp = LoopClass.GetProperty(propName)
                                        Dim propType As String = dp.PropertyType.Name

                                        Select Case propType
                                            Case "Byte"
                                                Dim propVal As Byte = line.Substring(line.IndexOf(":") + 2)
                                                lpPara.Add(propName, propVal)

                                            Case "Boolean"
                                                Dim propVal As Boolean = line.Substring(line.IndexOf(":") + 2)
                                                lpPara.Add(propName, propVal)

                                            Case "Double"
                                                Dim propVal As Double = line.Substring(line.IndexOf(":") + 2)
                                                lpPara.Add(propName, propVal)

                                            Case "Int32"
                                                Dim propVal As Integer = line.Substring(line.IndexOf(":") + 2)
                                                lpPara.Add(propName, propVal)

                                            Case "Single"
                                                Dim propVal As Single = line.Substring(line.IndexOf(":") + 2)
                                                lpPara.Add(propName, propVal)

                                            Case "String"
                                                Dim propVal As String = line.Substring(line.IndexOf(":") + 2)
                                                lpPara.Add(propName, propVal)

                                        End Select
                                    Catch ex As Exception

                                    End Try


                                Loop While ChrW(sr.Peek()) <> "/" And Not sr.EndOfStream 'Done

                                For Each kvp In lpPara                 'Update settings for device
                                    Dim cp = LoopClass.GetProperty(kvp.Key)
                                    If cp IsNot Nothing And cp.CanWrite Then cp.SetValue(Device(Device.Count - 1).LoopNumber(x), kvp.Value, Nothing)
                                Next
                                lpPara.Clear()
                            Next
                        End If

                    Loop

                    ' On normal completion of a version 4 read, the culture from before the
                    ' culture line is restored.
                    If IsBoard Then Thread.CurrentThread.CurrentCulture = OldCulture


                Case Else
                    ' Add_IC starts as Nothing, which VB concatenation treats as empty, so the
                    ' message is only this line.
                    Add_IC &= "This version of the GUI cannot support Design File v" & designVersion & Environment.NewLine
                    sr.Close()
                    MsgBox(Add_IC, MsgBoxStyle.Information)
                    Timer1.Start()
                    UsbCommandModule.StartUsbTimer()
                    Exit Sub

            End Select

        Catch ex As Exception

            ' Restores the culture captured on entry, which also undoes a version 4 culture switch
            ' interrupted by the error.
            Thread.CurrentThread.CurrentCulture = startCulture
            ' line holds the last line read, so the message shows where parsing stopped.
            MsgBox("Reading """ & designFile & """ error on line: " & line)
            If sr IsNot Nothing Then sr.Close()
            Timer1.Start()

            UsbCommandModule.StartUsbTimer()

            Exit Sub
        End Try

        sr.Close()

        Me.Text = "BelbeTia Build " & My.Application.Info.Version.Build & " - " & designFile

        ' The title shows the build number and file path, with a prefix when BetaVersion is set.
        If BetaVersion Then
            Me.Text = "#### Beta Still in Development #### " & "BelbeTia Build " & My.Application.Info.Version.Build & " - " & designFile
        Else
            Me.Text = "BelbeTia Build " & My.Application.Info.Version.Build & " - " & designFile
        End If


        'Select active row then expand all the nodes
        trvDeviceMgr.SelectedNode = trvDeviceMgr.Nodes("Board")

        TreeViewExpand = True
        trvDeviceMgr.SelectedNode.ExpandAll()

        'Reset board status
        pnlBoardStatus.Controls.Clear()
        ' Creates one status control per device, passing it its index x. TotalDevice was zeroed
        ' before parsing, so the loop covers only the count the parse left in it.
        For x As Integer = 0 To (TotalDevice - 1)
            Dim ucDeviceStatus As DeviceStatusUC = New DeviceStatusUC(x)  'Pass index value to board status
            DeviceStatus(x) = ucDeviceStatus
            With ucDeviceStatus
                ' Controls sit side by side 155 units apart, scaled by Xscale. For x = 2 with
                ' Xscale 1, X is 315 and Y is 5 * Yscale.
                .Location = New Point(5 + 155 * x * Xscale, 5 * Yscale)
            End With
            ' Hex gives the address digits, padded to two, so an address of 10 shows as "0x0A".
            DeviceStatus(x).lblTitle.Text = Device(x).DeviceText & "  0x" & Hex(Device(x).i2cAddress).PadLeft(2, "0")

            'Put loop name onto device status
            For y As Integer = 0 To Device(x).NumberOfLoops - 1
                ' Devices of family Brother get no loop title, no arrow and relabelled tooltips;
                ' every other family shows its loop text.
                If Device(x).Family <> "Brother" Then
                    DeviceStatus(x).LoopStatus(y).Title = Device(x).LoopNumber(y).LoopText
                    DeviceStatus(x).LoopStatus(y).EnableArrow = True
                Else
                    DeviceStatus(x).LoopStatus(y).Title = ""
                    DeviceStatus(x).LoopStatus(y).EnableArrow = False
                    DeviceStatus(x).LoopStatus(y).VoutTooltip = "Vin P"
                    DeviceStatus(x).LoopStatus(y).IoutTooltip = "Vdrv"
                End If

            Next
            DevNum += 1
            pnlBoardStatus.Controls.Add(ucDeviceStatus)
        Next

        pnlBoardStatus.Show()
        CurrentPanel = pnlBoardStatus       'Set current panel to board status

        ActivePanel = "Board Status"
        ' The timers restart only after the devices and their status controls exist.
        Timer1.Start()
        UsbCommandModule.StartUsbTimer()             'Start timer
    End Sub
#End Region
End Class
