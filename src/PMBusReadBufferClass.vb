''' <summary>
''' Allocates one zero-filled byte buffer for each PMBus command of a device family and reads or
''' writes single bytes in them by command index and byte index. The constructor walks the family's
''' command list in order, so buffer N belongs to the Nth command in that list. The "Brother" family
''' and any unrecognised family string leave the list empty, so every BufferData access on such an
''' instance throws.
''' </summary>
Public Class PMBusReadBufferClass

 ''' <summary>
 ''' Filled only by the constructor, and its order matches the order of the command list that was
 ''' used.
 ''' </summary>
 Private _dataList As New List(Of Byte())

 Public Sub New(ByVal family As String)
  Select Case family
   Case "Manhattan"
    For Each cmd As GlobalVariables.stPMBusCommand In PMBusCommandList.ManhattanPMBusCommand
     Dim cmdBuffer As Byte()
     ' A VB array bound is the upper index, so New Byte(n) holds n+1 bytes. Type W gets 1 byte.
     ' SMBALERT_MASK gets a fixed size whatever its NumberOfBytes is. Type B gets NumberOfBytes+2,
     ' and other types get NumberOfBytes+1. For example, with NumberOfBytes=2, type B gives 4
     ' bytes and any other type gives 3. Type W is checked first, so a W-typed SMBALERT_MASK gets
     ' 1 byte.
     If cmd.Type = "W" Then
      cmdBuffer = New Byte(0) {}
     ElseIf cmd.Command = "SMBALERT_MASK" Then 'SMBALERT_MASK
      cmdBuffer = New Byte(14) {}
     ElseIf cmd.Type = "B" Then
      cmdBuffer = New Byte(cmd.NumberOfBytes + 1) {}
     Else
      cmdBuffer = New Byte(cmd.NumberOfBytes) {}
     End If

     _dataList.Add(cmdBuffer)
    Next

   Case "Evsanor", "EvsanorR1"
    For Each cmd As GlobalVariables.stPMBusCommand In PMBusCommandList.EvsanorPMBusCommandSwitcher
     Dim cmdBuffer As Byte()
     If cmd.Type = "W" Then
      cmdBuffer = New Byte(0) {}
     ElseIf cmd.Command = "SMBALERT_MASK" Then 'SMBALERT_MASK
      ' For this family the fixed SMBALERT_MASK buffer is 18 bytes, while Manhattan's is 15.
      cmdBuffer = New Byte(17) {}
     ElseIf cmd.Type = "B" Then
      cmdBuffer = New Byte(cmd.NumberOfBytes + 1) {}
     Else
      cmdBuffer = New Byte(cmd.NumberOfBytes) {}
     End If

     _dataList.Add(cmdBuffer)
    Next

   Case "Brother"

   Case "Saddleback", "SaddlebackR1"
    For Each cmd As GlobalVariables.stPMBusCommand In PMBusCommandList.SaddlebackPMBusCommandSwitcher
     Dim cmdBuffer As Byte()
     If cmd.Type = "W" Then
      cmdBuffer = New Byte(0) {}
     ElseIf cmd.Command = "SMBALERT_MASK" Then 'SMBALERT_MASK
      cmdBuffer = New Byte(17) {}
     ElseIf cmd.Type = "B" Then
      cmdBuffer = New Byte(cmd.NumberOfBytes + 1) {}
     Else
      cmdBuffer = New Byte(cmd.NumberOfBytes) {}
     End If

     _dataList.Add(cmdBuffer)
    Next

    ' Both Sugarloaf revisions are built from the R0 command list, and SMBALERT_MASK gets 13
    ' bytes.
    Case "SugarloafR0", "SugarloafR1"
        For Each cmd As GlobalVariables.stPMBusCommand In PMBusCommandList.SugarloafR0PMBusCommandSwitcher
            Dim cmdBuffer As Byte()
            If cmd.Type = "W" Then
                cmdBuffer = New Byte(0) {}
            ElseIf cmd.Command = "SMBALERT_MASK" Then 'SMBALERT_MASK
                cmdBuffer = New Byte(12) {}
            ElseIf cmd.Type = "B" Then
                cmdBuffer = New Byte(cmd.NumberOfBytes + 1) {}
            Else
                cmdBuffer = New Byte(cmd.NumberOfBytes) {}
            End If

            _dataList.Add(cmdBuffer)
        Next

    Case "Rangeley"
        For Each cmd As GlobalVariables.stPMBusCommand In PMBusCommandList.RangeleyPMBusCommandSwitcher
            Dim cmdBuffer As Byte()
            If cmd.Type = "W" Then
                cmdBuffer = New Byte(0) {}
            ElseIf cmd.Command = "SMBALERT_MASK" Then 'SMBALERT_MASK
                cmdBuffer = New Byte(12) {}
            ElseIf cmd.Type = "B" Then
                cmdBuffer = New Byte(cmd.NumberOfBytes + 1) {}
            Else
                cmdBuffer = New Byte(cmd.NumberOfBytes) {}
            End If

            _dataList.Add(cmdBuffer)
        Next

   End Select
 End Sub

 ''' <summary>
    ''' Gets/Set Buffer by row and column index 
    ''' </summary>
    ''' <param name="listIndex">Command index to the byte array list. </param>
    ''' <param name="byteIndex">Index to the byte array</param>
    ''' <value> Byte value to be put into the buffer</value>
    ''' <returns>Byte</returns>
 Public Property BufferData(ByVal listIndex As Integer, ByVal byteIndex As Integer) As Byte
  Get
   ' Nothing checks the indices first. An out-of-range listIndex throws
   ' ArgumentOutOfRangeException from the List, and an out-of-range byteIndex throws
   ' IndexOutOfRangeException from the array.
   Return _dataList(listIndex)(byteIndex)
  End Get
  Set(value As Byte)
   ' Writes directly into the stored array, so the change is seen by every later Get on the same
   ' indices.
   _dataList(listIndex)(byteIndex) = value
  End Set
 End Property


End Class
