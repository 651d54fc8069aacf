' Shows one device's status panel in a small window that the user drags by pressing anywhere on
' the form. The mouse handlers share the drag flag and cursor offset: MouseDown sets them,
' MouseMove repositions while dragging, and MouseUp stops it. AddDeviceStatus rebuilds the
' contents for a device index and sizes the window to that device's loop count.
Imports System.Linq

Public Class FloatingStatusForm
    Public DeviceStatusAdded As Boolean = False
    ''' <summary>
    ''' Read once when the form is created; later selection changes don't update it. Nothing while
    ''' the board has no device yet.
    ''' </summary>
    Dim currentDeviceStatus As DeviceStatusUC = If(SelectedDeviceIndex < DeviceStatus.Count, DeviceStatus(SelectedDeviceIndex), Nothing)
    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer
    ''' <summary>
    ''' Base width, fixed height and per-loop height that AddDeviceStatus uses to size the form.
    ''' </summary>
    Dim formx As Integer = 146
    Dim formy As Integer = 49
    Dim loopy As Integer = 130

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Keeps the cursor's offset from the form's top-left corner, so the form moves without jumping
    ''' to the pointer.
    ''' </summary>
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        drag = True  'Sets drag to true
        mousex = Windows.Forms.Cursor.Position.X - Me.Left 'Sets mousex
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top 'Sets mousey
    End Sub
    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If drag Then  'Checks if drag is set to True
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey 'Sets Form Position
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub Form1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        drag = False
    End Sub

    Private MinButton As Button

    Private Sub MinButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Public Sub AddDeviceStatus(ByVal deviceIterator As Integer)
        ' Controls.Clear only detaches controls, so the old buttons are disposed first. The status
        ' panel is detached but not disposed, because it belongs to the shared DeviceStatus
        ' collection and is added again below.
        For Each oldButton As Button In Me.Controls.OfType(Of Button)().ToList()
            oldButton.Dispose()
        Next
        Me.Controls.Clear()

        Dim btnClose As New Button
        btnClose.Size = New Size(25 * Xscale, 12 * Yscale)
        btnClose.Location = New Point(120 * Xscale, 2 * Yscale)
        btnClose.BackColor = Color.LightGray
        MinButton = New Button
        ' This button minimizes the window rather than closing it.
        AddHandler btnClose.Click, AddressOf MinButton_Click
        Me.Controls.Add(btnClose)
        '=============================================
        DeviceStatus(deviceIterator).Location = New Point(0, 15 * Yscale)
        Me.Controls.Add(DeviceStatus(deviceIterator))
        ' Only the loop part of the height is scaled. For 2 loops with Yscale 2, the height is 49
        ' + 130*2*2 = 569.
        Me.Size = New Size(formx * Xscale, formy + loopy * Device(deviceIterator).NumberOfLoops * Yscale)
        ' Hex gives no leading zero, so PadLeft turns address 5 into "0x05".
        DeviceStatus(deviceIterator).lblTitle.Text = Device(deviceIterator).DeviceText + "  0x" + Hex(Device(deviceIterator).i2cAddress).PadLeft(2, "0")
        For loopItterator As Integer = 0 To Device(deviceIterator).NumberOfLoops - 1
            ' Loops in the "Brother" family get a blank title, no arrow and different tooltip
            ' labels.
            If Device(deviceIterator).Family <> "Brother" Then
                DeviceStatus(deviceIterator).LoopStatus(loopItterator).Title = Device(deviceIterator).LoopNumber(loopItterator).LoopText
                DeviceStatus(deviceIterator).LoopStatus(loopItterator).EnableArrow = True
            Else 'Temporary fix for Brother
                DeviceStatus(deviceIterator).LoopStatus(loopItterator).Title = ""
                DeviceStatus(deviceIterator).LoopStatus(loopItterator).EnableArrow = False
                DeviceStatus(deviceIterator).LoopStatus(loopItterator).VoutTooltip = "Vin P"
                DeviceStatus(deviceIterator).LoopStatus(loopItterator).IoutTooltip = "Vdrv"
            End If
        Next loopItterator

        ' Set only after the whole rebuild has finished.
        DeviceStatusAdded = True

    End Sub
End Class
