' Sets up the window when it loads: it calls CKeyDictionary, puts four menu items into
' ControlHandles, and sets the global ComPortNumber from the COM port string from
' Registry_GetSerialCOMPort. It then creates the Tabs object and creates and initialises oMTP_Reg,
' in that order.
Option Strict On
Option Explicit On

Imports System.IO.Ports

Class MainWindow
    Dim PrimaryTabsObject As Tabs
    Public oMTP_Reg As MTP_RegisterProgramming


    Private Sub MainWindow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim serialport_temp As String
        Dim Registers As String(,)
        Debug.WriteLine(vbNewLine + "LOADING---------------" + vbNewLine)
        '______________________GLOBALS________________________

        CKeyDictionary()
        ControlHandles.MenuFile_NVMSave = Menu_MSEBackupFile
        ControlHandles.MenuFile_NVMRestore = Menu_RestoreFromMSEFile
        ControlHandles.MenuFile_NVMBurn = Menu_BurnToFlash
        ControlHandles.MenuFile_LoadChipDefaults = Menu_LoadChipDefaults
        Registers = GetRegisterList(RegisterPage.Loop0)

        '______________________LOAD Data________________________
        Try
            serialport_temp = Registry_GetSerialCOMPort()
            ' Substring(3) drops the first three characters, so "COM4" gives 4. If the call fails,
            ' or the remaining text is empty or not numeric, the empty Catch leaves ComPortNumber
            ' unchanged and loading continues.
            ComPortNumber = CInt(serialport_temp.Substring(3)) ' Global COM number
        Catch
        End Try

        '______________________Instantiate tabs________________________
        Debug.WriteLine("Loading main tabs object...")
        Dim Tabs_Obj As New Tabs
        PrimaryTabsObject = Tabs_Obj

        Debug.WriteLine("Loading NVM register programming...")
        oMTP_Reg = New MTP_RegisterProgramming
        ' Init runs straight after construction, so oMTP_Reg is initialised once the load handler
        ' returns.
        oMTP_Reg.Init()

        Debug.WriteLine("Loading complete.")
        Debug.WriteLine(vbNewLine + "END------------------" + vbNewLine)
    End Sub

End Class
