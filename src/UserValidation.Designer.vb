<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserValidation
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblOT_WARN_LIMIT = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblOT_FAULT_RESPONSE = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblOT_FAULT_LIMIT = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblVOUT_UV_FAULT_RESPONSE = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.lblVOUT_UV_FAULT_LIMIT = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.lblVOUT_UV_WARN_LIMIT = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.lblVOUT_OV_WARN_LIMIT = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.lblVOUT_OV_FAULT_RESPONSE = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.lblVOUT_OV_FAULT_LIMIT = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblIOUT_OC_WARN_LIMIT = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblIOUT_OC_FAULT_RESPONSE = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.lblIOUT_OC_FAULT_LIMIT = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.lblVIN_OFF = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.lblVIN_ON = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.lblVIN_OV_FAULT_RESPONSE = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.lblVIN_OV_FAULT_LIMIT = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.lblIoutPeak = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.lblVinSupply = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.lblFCCM = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.lblI2CAddress = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.lblPMBusAddress = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lblFREQUENCY_SWITCH = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.lblVOUT_TRANSITION_RATE = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lblVOUT_MARGIN_LOW = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.lblVOUT_MARGIN_HIGH = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.lblVOUT_SCALE_LOOP = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.lblVOUT_COMMAND = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lblEnablePinBehavior = New System.Windows.Forms.Label()
        Me.lblTOFF_FALL = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblTOFF_DELAY = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblTON_RISE = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblTON_DELAY = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblEnablePinPolarity = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblStartupConditions = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox7, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox6, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox5, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox4, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1920, 1080)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TableLayoutPanel8)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(963, 273)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(954, 156)
        Me.GroupBox7.TabIndex = 7
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Temperature Limits"
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 3
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.Label1, 2, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.lblOT_WARN_LIMIT, 1, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.Label6, 0, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.lblOT_FAULT_RESPONSE, 1, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label8, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.lblOT_FAULT_LIMIT, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Label57, 0, 0)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(3, 36)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 3
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(948, 117)
        Me.TableLayoutPanel8.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(619, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(326, 39)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "°C"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(619, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(326, 39)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "°C"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOT_WARN_LIMIT
        '
        Me.lblOT_WARN_LIMIT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOT_WARN_LIMIT.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOT_WARN_LIMIT.ForeColor = System.Drawing.Color.Black
        Me.lblOT_WARN_LIMIT.Location = New System.Drawing.Point(477, 78)
        Me.lblOT_WARN_LIMIT.Name = "lblOT_WARN_LIMIT"
        Me.lblOT_WARN_LIMIT.Size = New System.Drawing.Size(136, 39)
        Me.lblOT_WARN_LIMIT.TabIndex = 42
        Me.lblOT_WARN_LIMIT.Text = "90"
        Me.lblOT_WARN_LIMIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(3, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(468, 39)
        Me.Label6.TabIndex = 41
        Me.Label6.Text = "Temp OT Warn Limit:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOT_FAULT_RESPONSE
        '
        Me.TableLayoutPanel8.SetColumnSpan(Me.lblOT_FAULT_RESPONSE, 2)
        Me.lblOT_FAULT_RESPONSE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOT_FAULT_RESPONSE.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOT_FAULT_RESPONSE.ForeColor = System.Drawing.Color.Black
        Me.lblOT_FAULT_RESPONSE.Location = New System.Drawing.Point(477, 39)
        Me.lblOT_FAULT_RESPONSE.Name = "lblOT_FAULT_RESPONSE"
        Me.lblOT_FAULT_RESPONSE.Size = New System.Drawing.Size(468, 39)
        Me.lblOT_FAULT_RESPONSE.TabIndex = 40
        Me.lblOT_FAULT_RESPONSE.Text = "Shutdown"
        Me.lblOT_FAULT_RESPONSE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(3, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(468, 39)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Temp OT Fault Response:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOT_FAULT_LIMIT
        '
        Me.lblOT_FAULT_LIMIT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOT_FAULT_LIMIT.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOT_FAULT_LIMIT.ForeColor = System.Drawing.Color.Black
        Me.lblOT_FAULT_LIMIT.Location = New System.Drawing.Point(477, 0)
        Me.lblOT_FAULT_LIMIT.Name = "lblOT_FAULT_LIMIT"
        Me.lblOT_FAULT_LIMIT.Size = New System.Drawing.Size(136, 39)
        Me.lblOT_FAULT_LIMIT.TabIndex = 38
        Me.lblOT_FAULT_LIMIT.Text = "100"
        Me.lblOT_FAULT_LIMIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label57
        '
        Me.Label57.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label57.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Black
        Me.Label57.Location = New System.Drawing.Point(3, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(468, 39)
        Me.Label57.TabIndex = 37
        Me.Label57.Text = "Temp OT Fault Limit:"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.TableLayoutPanel7)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(3, 759)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(954, 318)
        Me.GroupBox6.TabIndex = 6
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Output Voltage Limits"
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 3
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.lblVOUT_UV_FAULT_RESPONSE, 1, 5)
        Me.TableLayoutPanel7.Controls.Add(Me.Label81, 0, 5)
        Me.TableLayoutPanel7.Controls.Add(Me.Label82, 2, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.Label83, 2, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label84, 2, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label85, 2, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.lblVOUT_UV_FAULT_LIMIT, 1, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.Label87, 0, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.lblVOUT_UV_WARN_LIMIT, 1, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label89, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.lblVOUT_OV_WARN_LIMIT, 1, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label91, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.lblVOUT_OV_FAULT_RESPONSE, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label93, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.lblVOUT_OV_FAULT_LIMIT, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label95, 0, 0)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(3, 36)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 6
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(948, 279)
        Me.TableLayoutPanel7.TabIndex = 0
        '
        'lblVOUT_UV_FAULT_RESPONSE
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.lblVOUT_UV_FAULT_RESPONSE, 2)
        Me.lblVOUT_UV_FAULT_RESPONSE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVOUT_UV_FAULT_RESPONSE.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVOUT_UV_FAULT_RESPONSE.ForeColor = System.Drawing.Color.Black
        Me.lblVOUT_UV_FAULT_RESPONSE.Location = New System.Drawing.Point(477, 230)
        Me.lblVOUT_UV_FAULT_RESPONSE.Name = "lblVOUT_UV_FAULT_RESPONSE"
        Me.lblVOUT_UV_FAULT_RESPONSE.Size = New System.Drawing.Size(468, 49)
        Me.lblVOUT_UV_FAULT_RESPONSE.TabIndex = 52
        Me.lblVOUT_UV_FAULT_RESPONSE.Text = "Shutdown"
        Me.lblVOUT_UV_FAULT_RESPONSE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label81
        '
        Me.Label81.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label81.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.Black
        Me.Label81.Location = New System.Drawing.Point(3, 230)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(468, 49)
        Me.Label81.TabIndex = 51
        Me.Label81.Text = "Vout UV Fault Response:"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label82
        '
        Me.Label82.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label82.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.Color.Black
        Me.Label82.Location = New System.Drawing.Point(666, 184)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(279, 46)
        Me.Label82.TabIndex = 50
        Me.Label82.Text = "V"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label83
        '
        Me.Label83.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label83.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Black
        Me.Label83.Location = New System.Drawing.Point(666, 138)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(279, 46)
        Me.Label83.TabIndex = 49
        Me.Label83.Text = "V"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label84
        '
        Me.Label84.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label84.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.Black
        Me.Label84.Location = New System.Drawing.Point(666, 92)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(279, 46)
        Me.Label84.TabIndex = 48
        Me.Label84.Text = "V"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label85
        '
        Me.Label85.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label85.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Black
        Me.Label85.Location = New System.Drawing.Point(666, 0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(279, 46)
        Me.Label85.TabIndex = 47
        Me.Label85.Text = "V"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVOUT_UV_FAULT_LIMIT
        '
        Me.lblVOUT_UV_FAULT_LIMIT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVOUT_UV_FAULT_LIMIT.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVOUT_UV_FAULT_LIMIT.ForeColor = System.Drawing.Color.Black
        Me.lblVOUT_UV_FAULT_LIMIT.Location = New System.Drawing.Point(477, 184)
        Me.lblVOUT_UV_FAULT_LIMIT.Name = "lblVOUT_UV_FAULT_LIMIT"
        Me.lblVOUT_UV_FAULT_LIMIT.Size = New System.Drawing.Size(183, 46)
        Me.lblVOUT_UV_FAULT_LIMIT.TabIndex = 46
        Me.lblVOUT_UV_FAULT_LIMIT.Text = "0.800"
        Me.lblVOUT_UV_FAULT_LIMIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label87
        '
        Me.Label87.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label87.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.Black
        Me.Label87.Location = New System.Drawing.Point(3, 184)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(468, 46)
        Me.Label87.TabIndex = 45
        Me.Label87.Text = "Vout UV Fault Limit:"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVOUT_UV_WARN_LIMIT
        '
        Me.lblVOUT_UV_WARN_LIMIT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVOUT_UV_WARN_LIMIT.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVOUT_UV_WARN_LIMIT.ForeColor = System.Drawing.Color.Black
        Me.lblVOUT_UV_WARN_LIMIT.Location = New System.Drawing.Point(477, 138)
        Me.lblVOUT_UV_WARN_LIMIT.Name = "lblVOUT_UV_WARN_LIMIT"
        Me.lblVOUT_UV_WARN_LIMIT.Size = New System.Drawing.Size(183, 46)
        Me.lblVOUT_UV_WARN_LIMIT.TabIndex = 44
        Me.lblVOUT_UV_WARN_LIMIT.Text = "0.900"
        Me.lblVOUT_UV_WARN_LIMIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label89
        '
        Me.Label89.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label89.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.Color.Black
        Me.Label89.Location = New System.Drawing.Point(3, 138)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(468, 46)
        Me.Label89.TabIndex = 43
        Me.Label89.Text = "Vout UV Warn Limit:"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVOUT_OV_WARN_LIMIT
        '
        Me.lblVOUT_OV_WARN_LIMIT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVOUT_OV_WARN_LIMIT.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVOUT_OV_WARN_LIMIT.ForeColor = System.Drawing.Color.Black
        Me.lblVOUT_OV_WARN_LIMIT.Location = New System.Drawing.Point(477, 92)
        Me.lblVOUT_OV_WARN_LIMIT.Name = "lblVOUT_OV_WARN_LIMIT"
        Me.lblVOUT_OV_WARN_LIMIT.Size = New System.Drawing.Size(183, 46)
        Me.lblVOUT_OV_WARN_LIMIT.TabIndex = 42
        Me.lblVOUT_OV_WARN_LIMIT.Text = "1.100"
        Me.lblVOUT_OV_WARN_LIMIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label91
        '
        Me.Label91.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label91.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.ForeColor = System.Drawing.Color.Black
        Me.Label91.Location = New System.Drawing.Point(3, 92)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(468, 46)
        Me.Label91.TabIndex = 41
        Me.Label91.Text = "Vout OV Warn Limit:"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVOUT_OV_FAULT_RESPONSE
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.lblVOUT_OV_FAULT_RESPONSE, 2)
        Me.lblVOUT_OV_FAULT_RESPONSE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVOUT_OV_FAULT_RESPONSE.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVOUT_OV_FAULT_RESPONSE.ForeColor = System.Drawing.Color.Black
        Me.lblVOUT_OV_FAULT_RESPONSE.Location = New System.Drawing.Point(477, 46)
        Me.lblVOUT_OV_FAULT_RESPONSE.Name = "lblVOUT_OV_FAULT_RESPONSE"
        Me.lblVOUT_OV_FAULT_RESPONSE.Size = New System.Drawing.Size(468, 46)
        Me.lblVOUT_OV_FAULT_RESPONSE.TabIndex = 40
        Me.lblVOUT_OV_FAULT_RESPONSE.Text = "Shutdown"
        Me.lblVOUT_OV_FAULT_RESPONSE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label93
        '
        Me.Label93.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label93.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.ForeColor = System.Drawing.Color.Black
        Me.Label93.Location = New System.Drawing.Point(3, 46)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(468, 46)
        Me.Label93.TabIndex = 39
        Me.Label93.Text = "Vout OV Fault Response:"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVOUT_OV_FAULT_LIMIT
        '
        Me.lblVOUT_OV_FAULT_LIMIT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVOUT_OV_FAULT_LIMIT.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVOUT_OV_FAULT_LIMIT.ForeColor = System.Drawing.Color.Black
        Me.lblVOUT_OV_FAULT_LIMIT.Location = New System.Drawing.Point(477, 0)
        Me.lblVOUT_OV_FAULT_LIMIT.Name = "lblVOUT_OV_FAULT_LIMIT"
        Me.lblVOUT_OV_FAULT_LIMIT.Size = New System.Drawing.Size(183, 46)
        Me.lblVOUT_OV_FAULT_LIMIT.TabIndex = 38
        Me.lblVOUT_OV_FAULT_LIMIT.Text = "1.200"
        Me.lblVOUT_OV_FAULT_LIMIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label95
        '
        Me.Label95.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label95.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.ForeColor = System.Drawing.Color.Black
        Me.Label95.Location = New System.Drawing.Point(3, 0)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(468, 46)
        Me.Label95.TabIndex = 37
        Me.Label95.Text = "Vout OV Fault Limit:"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(963, 111)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(954, 156)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Output Current Limits"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblIOUT_OC_WARN_LIMIT, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblIOUT_OC_FAULT_RESPONSE, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label75, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblIOUT_OC_FAULT_LIMIT, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label77, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 36)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(948, 117)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(619, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(326, 39)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "A"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(619, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(326, 39)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "A"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIOUT_OC_WARN_LIMIT
        '
        Me.lblIOUT_OC_WARN_LIMIT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIOUT_OC_WARN_LIMIT.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIOUT_OC_WARN_LIMIT.ForeColor = System.Drawing.Color.Black
        Me.lblIOUT_OC_WARN_LIMIT.Location = New System.Drawing.Point(477, 78)
        Me.lblIOUT_OC_WARN_LIMIT.Name = "lblIOUT_OC_WARN_LIMIT"
        Me.lblIOUT_OC_WARN_LIMIT.Size = New System.Drawing.Size(136, 39)
        Me.lblIOUT_OC_WARN_LIMIT.TabIndex = 42
        Me.lblIOUT_OC_WARN_LIMIT.Text = "110"
        Me.lblIOUT_OC_WARN_LIMIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(3, 78)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(468, 39)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "Iout OC Warn Limit:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIOUT_OC_FAULT_RESPONSE
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblIOUT_OC_FAULT_RESPONSE, 2)
        Me.lblIOUT_OC_FAULT_RESPONSE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIOUT_OC_FAULT_RESPONSE.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIOUT_OC_FAULT_RESPONSE.ForeColor = System.Drawing.Color.Black
        Me.lblIOUT_OC_FAULT_RESPONSE.Location = New System.Drawing.Point(477, 39)
        Me.lblIOUT_OC_FAULT_RESPONSE.Name = "lblIOUT_OC_FAULT_RESPONSE"
        Me.lblIOUT_OC_FAULT_RESPONSE.Size = New System.Drawing.Size(468, 39)
        Me.lblIOUT_OC_FAULT_RESPONSE.TabIndex = 40
        Me.lblIOUT_OC_FAULT_RESPONSE.Text = "Shutdown"
        Me.lblIOUT_OC_FAULT_RESPONSE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label75
        '
        Me.Label75.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label75.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Black
        Me.Label75.Location = New System.Drawing.Point(3, 39)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(468, 39)
        Me.Label75.TabIndex = 39
        Me.Label75.Text = "Iout OC Fault Response:"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIOUT_OC_FAULT_LIMIT
        '
        Me.lblIOUT_OC_FAULT_LIMIT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIOUT_OC_FAULT_LIMIT.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIOUT_OC_FAULT_LIMIT.ForeColor = System.Drawing.Color.Black
        Me.lblIOUT_OC_FAULT_LIMIT.Location = New System.Drawing.Point(477, 0)
        Me.lblIOUT_OC_FAULT_LIMIT.Name = "lblIOUT_OC_FAULT_LIMIT"
        Me.lblIOUT_OC_FAULT_LIMIT.Size = New System.Drawing.Size(136, 39)
        Me.lblIOUT_OC_FAULT_LIMIT.TabIndex = 38
        Me.lblIOUT_OC_FAULT_LIMIT.Text = "120"
        Me.lblIOUT_OC_FAULT_LIMIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label77
        '
        Me.Label77.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label77.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Black
        Me.Label77.Location = New System.Drawing.Point(3, 0)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(468, 39)
        Me.Label77.TabIndex = 37
        Me.Label77.Text = "Iout OC Fault Limit:"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TableLayoutPanel6)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(963, 435)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(954, 318)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Input Voltage Limits"
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 3
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.Label60, 2, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.Label61, 2, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.Label63, 2, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.lblVIN_OFF, 1, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.Label65, 0, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.lblVIN_ON, 1, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.Label67, 0, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.lblVIN_OV_FAULT_RESPONSE, 1, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Label71, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.lblVIN_OV_FAULT_LIMIT, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Label73, 0, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 36)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 4
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(948, 279)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'Label60
        '
        Me.Label60.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label60.Font = New System.Drawing.Font("Calibri", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Black
        Me.Label60.Location = New System.Drawing.Point(619, 207)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(326, 72)
        Me.Label60.TabIndex = 50
        Me.Label60.Text = "V"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label61
        '
        Me.Label61.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label61.Font = New System.Drawing.Font("Calibri", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Black
        Me.Label61.Location = New System.Drawing.Point(619, 138)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(326, 69)
        Me.Label61.TabIndex = 49
        Me.Label61.Text = "V"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label63
        '
        Me.Label63.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label63.Font = New System.Drawing.Font("Calibri", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.Black
        Me.Label63.Location = New System.Drawing.Point(619, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(326, 69)
        Me.Label63.TabIndex = 47
        Me.Label63.Text = "V"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVIN_OFF
        '
        Me.lblVIN_OFF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVIN_OFF.Font = New System.Drawing.Font("Calibri", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVIN_OFF.ForeColor = System.Drawing.Color.Black
        Me.lblVIN_OFF.Location = New System.Drawing.Point(477, 207)
        Me.lblVIN_OFF.Name = "lblVIN_OFF"
        Me.lblVIN_OFF.Size = New System.Drawing.Size(136, 72)
        Me.lblVIN_OFF.TabIndex = 46
        Me.lblVIN_OFF.Text = "9.6"
        Me.lblVIN_OFF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label65
        '
        Me.Label65.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label65.Font = New System.Drawing.Font("Calibri", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.Black
        Me.Label65.Location = New System.Drawing.Point(3, 207)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(468, 72)
        Me.Label65.TabIndex = 45
        Me.Label65.Text = "Vin Off Threshold:"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVIN_ON
        '
        Me.lblVIN_ON.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVIN_ON.Font = New System.Drawing.Font("Calibri", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVIN_ON.ForeColor = System.Drawing.Color.Black
        Me.lblVIN_ON.Location = New System.Drawing.Point(477, 138)
        Me.lblVIN_ON.Name = "lblVIN_ON"
        Me.lblVIN_ON.Size = New System.Drawing.Size(136, 69)
        Me.lblVIN_ON.TabIndex = 44
        Me.lblVIN_ON.Text = "10.8"
        Me.lblVIN_ON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label67
        '
        Me.Label67.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label67.Font = New System.Drawing.Font("Calibri", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Black
        Me.Label67.Location = New System.Drawing.Point(3, 138)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(468, 69)
        Me.Label67.TabIndex = 43
        Me.Label67.Text = "Vin On Threshold:"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVIN_OV_FAULT_RESPONSE
        '
        Me.TableLayoutPanel6.SetColumnSpan(Me.lblVIN_OV_FAULT_RESPONSE, 2)
        Me.lblVIN_OV_FAULT_RESPONSE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVIN_OV_FAULT_RESPONSE.Font = New System.Drawing.Font("Calibri", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVIN_OV_FAULT_RESPONSE.ForeColor = System.Drawing.Color.Black
        Me.lblVIN_OV_FAULT_RESPONSE.Location = New System.Drawing.Point(477, 69)
        Me.lblVIN_OV_FAULT_RESPONSE.Name = "lblVIN_OV_FAULT_RESPONSE"
        Me.lblVIN_OV_FAULT_RESPONSE.Size = New System.Drawing.Size(468, 69)
        Me.lblVIN_OV_FAULT_RESPONSE.TabIndex = 40
        Me.lblVIN_OV_FAULT_RESPONSE.Text = "Shutdown"
        Me.lblVIN_OV_FAULT_RESPONSE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label71
        '
        Me.Label71.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label71.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.Black
        Me.Label71.Location = New System.Drawing.Point(3, 69)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(468, 69)
        Me.Label71.TabIndex = 39
        Me.Label71.Text = "Vin OV Fault Response:"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVIN_OV_FAULT_LIMIT
        '
        Me.lblVIN_OV_FAULT_LIMIT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVIN_OV_FAULT_LIMIT.Font = New System.Drawing.Font("Calibri", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVIN_OV_FAULT_LIMIT.ForeColor = System.Drawing.Color.Black
        Me.lblVIN_OV_FAULT_LIMIT.Location = New System.Drawing.Point(477, 0)
        Me.lblVIN_OV_FAULT_LIMIT.Name = "lblVIN_OV_FAULT_LIMIT"
        Me.lblVIN_OV_FAULT_LIMIT.Size = New System.Drawing.Size(136, 69)
        Me.lblVIN_OV_FAULT_LIMIT.TabIndex = 38
        Me.lblVIN_OV_FAULT_LIMIT.Text = "14.4"
        Me.lblVIN_OV_FAULT_LIMIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label73
        '
        Me.Label73.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label73.Font = New System.Drawing.Font("Calibri", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.Black
        Me.Label73.Location = New System.Drawing.Point(3, 0)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(468, 69)
        Me.Label73.TabIndex = 37
        Me.Label73.Text = "Vin OV Fault Limit:"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TableLayoutPanel5)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(3, 111)
        Me.GroupBox4.Name = "GroupBox4"
        Me.TableLayoutPanel1.SetRowSpan(Me.GroupBox4, 2)
        Me.GroupBox4.Size = New System.Drawing.Size(954, 318)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "General Settings"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.Label59, 2, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.Label58, 2, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.lblIoutPeak, 1, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.Label47, 0, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.lblVinSupply, 1, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.Label49, 0, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.lblFCCM, 1, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.Label51, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.lblI2CAddress, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label53, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.lblPMBusAddress, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label55, 0, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 36)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 5
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(948, 279)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'Label59
        '
        Me.Label59.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label59.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.Black
        Me.Label59.Location = New System.Drawing.Point(666, 220)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(279, 59)
        Me.Label59.TabIndex = 50
        Me.Label59.Text = "A"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label58
        '
        Me.Label58.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label58.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.Black
        Me.Label58.Location = New System.Drawing.Point(666, 165)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(279, 55)
        Me.Label58.TabIndex = 49
        Me.Label58.Text = "V"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIoutPeak
        '
        Me.lblIoutPeak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIoutPeak.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIoutPeak.ForeColor = System.Drawing.Color.Black
        Me.lblIoutPeak.Location = New System.Drawing.Point(477, 220)
        Me.lblIoutPeak.Name = "lblIoutPeak"
        Me.lblIoutPeak.Size = New System.Drawing.Size(183, 59)
        Me.lblIoutPeak.TabIndex = 46
        Me.lblIoutPeak.Text = "100"
        Me.lblIoutPeak.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label47
        '
        Me.Label47.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label47.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Location = New System.Drawing.Point(3, 220)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(468, 59)
        Me.Label47.TabIndex = 45
        Me.Label47.Text = "Peak Iout:"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVinSupply
        '
        Me.lblVinSupply.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVinSupply.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVinSupply.ForeColor = System.Drawing.Color.Black
        Me.lblVinSupply.Location = New System.Drawing.Point(477, 165)
        Me.lblVinSupply.Name = "lblVinSupply"
        Me.lblVinSupply.Size = New System.Drawing.Size(183, 55)
        Me.lblVinSupply.TabIndex = 44
        Me.lblVinSupply.Text = "12.0"
        Me.lblVinSupply.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label49
        '
        Me.Label49.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label49.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(3, 165)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(468, 55)
        Me.Label49.TabIndex = 43
        Me.Label49.Text = "Vin Supply:"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFCCM
        '
        Me.lblFCCM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFCCM.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFCCM.ForeColor = System.Drawing.Color.Black
        Me.lblFCCM.Location = New System.Drawing.Point(477, 110)
        Me.lblFCCM.Name = "lblFCCM"
        Me.lblFCCM.Size = New System.Drawing.Size(183, 55)
        Me.lblFCCM.TabIndex = 42
        Me.lblFCCM.Text = "Yes"
        Me.lblFCCM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label51
        '
        Me.Label51.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label51.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(3, 110)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(468, 55)
        Me.Label51.TabIndex = 41
        Me.Label51.Text = "FCCM Mode:"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblI2CAddress
        '
        Me.lblI2CAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblI2CAddress.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblI2CAddress.ForeColor = System.Drawing.Color.Black
        Me.lblI2CAddress.Location = New System.Drawing.Point(477, 55)
        Me.lblI2CAddress.Name = "lblI2CAddress"
        Me.lblI2CAddress.Size = New System.Drawing.Size(183, 55)
        Me.lblI2CAddress.TabIndex = 40
        Me.lblI2CAddress.Text = "0x10"
        Me.lblI2CAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label53
        '
        Me.Label53.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label53.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Black
        Me.Label53.Location = New System.Drawing.Point(3, 55)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(468, 55)
        Me.Label53.TabIndex = 39
        Me.Label53.Text = "I2C Address:"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPMBusAddress
        '
        Me.lblPMBusAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPMBusAddress.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPMBusAddress.ForeColor = System.Drawing.Color.Black
        Me.lblPMBusAddress.Location = New System.Drawing.Point(477, 0)
        Me.lblPMBusAddress.Name = "lblPMBusAddress"
        Me.lblPMBusAddress.Size = New System.Drawing.Size(183, 55)
        Me.lblPMBusAddress.TabIndex = 38
        Me.lblPMBusAddress.Text = "0x40"
        Me.lblPMBusAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label55
        '
        Me.Label55.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label55.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Black
        Me.Label55.Location = New System.Drawing.Point(3, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(468, 55)
        Me.Label55.TabIndex = 37
        Me.Label55.Text = "PMBus Address:"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel4)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(963, 759)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(954, 318)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Vout Settings"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label33, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label29, 2, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.Label30, 2, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.Label31, 2, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label32, 2, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.lblFREQUENCY_SWITCH, 1, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.Label36, 0, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.lblVOUT_TRANSITION_RATE, 1, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.Label38, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.lblVOUT_MARGIN_LOW, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label40, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.lblVOUT_MARGIN_HIGH, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label42, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.lblVOUT_SCALE_LOOP, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label44, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.lblVOUT_COMMAND, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label46, 0, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 36)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 6
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66666!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66666!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(948, 279)
        Me.TableLayoutPanel4.TabIndex = 1
        '
        'Label33
        '
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label33.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(619, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(326, 46)
        Me.Label33.TabIndex = 55
        Me.Label33.Text = "V"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label29.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(619, 230)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(326, 49)
        Me.Label29.TabIndex = 54
        Me.Label29.Text = "kHz"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label30.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(619, 184)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(326, 46)
        Me.Label30.TabIndex = 53
        Me.Label30.Text = "mV / us"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label31.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(619, 138)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(326, 46)
        Me.Label31.TabIndex = 52
        Me.Label31.Text = "V"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label32.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(619, 92)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(326, 46)
        Me.Label32.TabIndex = 51
        Me.Label32.Text = "V"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFREQUENCY_SWITCH
        '
        Me.lblFREQUENCY_SWITCH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFREQUENCY_SWITCH.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFREQUENCY_SWITCH.ForeColor = System.Drawing.Color.Black
        Me.lblFREQUENCY_SWITCH.Location = New System.Drawing.Point(477, 230)
        Me.lblFREQUENCY_SWITCH.Name = "lblFREQUENCY_SWITCH"
        Me.lblFREQUENCY_SWITCH.Size = New System.Drawing.Size(136, 49)
        Me.lblFREQUENCY_SWITCH.TabIndex = 49
        Me.lblFREQUENCY_SWITCH.Text = "800"
        Me.lblFREQUENCY_SWITCH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label36
        '
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label36.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(3, 230)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(468, 49)
        Me.Label36.TabIndex = 47
        Me.Label36.Text = "Switching Frequency:"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVOUT_TRANSITION_RATE
        '
        Me.lblVOUT_TRANSITION_RATE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVOUT_TRANSITION_RATE.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVOUT_TRANSITION_RATE.ForeColor = System.Drawing.Color.Black
        Me.lblVOUT_TRANSITION_RATE.Location = New System.Drawing.Point(477, 184)
        Me.lblVOUT_TRANSITION_RATE.Name = "lblVOUT_TRANSITION_RATE"
        Me.lblVOUT_TRANSITION_RATE.Size = New System.Drawing.Size(136, 46)
        Me.lblVOUT_TRANSITION_RATE.TabIndex = 46
        Me.lblVOUT_TRANSITION_RATE.Text = "1"
        Me.lblVOUT_TRANSITION_RATE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label38
        '
        Me.Label38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label38.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(3, 184)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(468, 46)
        Me.Label38.TabIndex = 45
        Me.Label38.Text = "Vout Transition Rate:"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVOUT_MARGIN_LOW
        '
        Me.lblVOUT_MARGIN_LOW.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVOUT_MARGIN_LOW.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVOUT_MARGIN_LOW.ForeColor = System.Drawing.Color.Black
        Me.lblVOUT_MARGIN_LOW.Location = New System.Drawing.Point(477, 138)
        Me.lblVOUT_MARGIN_LOW.Name = "lblVOUT_MARGIN_LOW"
        Me.lblVOUT_MARGIN_LOW.Size = New System.Drawing.Size(136, 46)
        Me.lblVOUT_MARGIN_LOW.TabIndex = 44
        Me.lblVOUT_MARGIN_LOW.Text = "0.950"
        Me.lblVOUT_MARGIN_LOW.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        Me.Label40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label40.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(3, 138)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(468, 46)
        Me.Label40.TabIndex = 43
        Me.Label40.Text = "Vout Margin Low:"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVOUT_MARGIN_HIGH
        '
        Me.lblVOUT_MARGIN_HIGH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVOUT_MARGIN_HIGH.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVOUT_MARGIN_HIGH.ForeColor = System.Drawing.Color.Black
        Me.lblVOUT_MARGIN_HIGH.Location = New System.Drawing.Point(477, 92)
        Me.lblVOUT_MARGIN_HIGH.Name = "lblVOUT_MARGIN_HIGH"
        Me.lblVOUT_MARGIN_HIGH.Size = New System.Drawing.Size(136, 46)
        Me.lblVOUT_MARGIN_HIGH.TabIndex = 42
        Me.lblVOUT_MARGIN_HIGH.Text = "1.050"
        Me.lblVOUT_MARGIN_HIGH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label42
        '
        Me.Label42.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label42.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(3, 92)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(468, 46)
        Me.Label42.TabIndex = 41
        Me.Label42.Text = "Vout Margin High:"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVOUT_SCALE_LOOP
        '
        Me.lblVOUT_SCALE_LOOP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVOUT_SCALE_LOOP.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVOUT_SCALE_LOOP.ForeColor = System.Drawing.Color.Black
        Me.lblVOUT_SCALE_LOOP.Location = New System.Drawing.Point(477, 46)
        Me.lblVOUT_SCALE_LOOP.Name = "lblVOUT_SCALE_LOOP"
        Me.lblVOUT_SCALE_LOOP.Size = New System.Drawing.Size(136, 46)
        Me.lblVOUT_SCALE_LOOP.TabIndex = 40
        Me.lblVOUT_SCALE_LOOP.Text = "1"
        Me.lblVOUT_SCALE_LOOP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label44
        '
        Me.Label44.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label44.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(3, 46)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(468, 46)
        Me.Label44.TabIndex = 39
        Me.Label44.Text = "Vout Scale Loop Factor:"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVOUT_COMMAND
        '
        Me.lblVOUT_COMMAND.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVOUT_COMMAND.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVOUT_COMMAND.ForeColor = System.Drawing.Color.Black
        Me.lblVOUT_COMMAND.Location = New System.Drawing.Point(477, 0)
        Me.lblVOUT_COMMAND.Name = "lblVOUT_COMMAND"
        Me.lblVOUT_COMMAND.Size = New System.Drawing.Size(136, 46)
        Me.lblVOUT_COMMAND.TabIndex = 38
        Me.lblVOUT_COMMAND.Text = "1.000"
        Me.lblVOUT_COMMAND.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label46
        '
        Me.Label46.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label46.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(3, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(468, 46)
        Me.Label46.TabIndex = 37
        Me.Label46.Text = "Vout Voltage:"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 435)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(954, 318)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Startup && Shutdown Conditions"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label28, 2, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Label27, 2, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label26, 2, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label25, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.lblEnablePinBehavior, 1, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.lblTOFF_FALL, 1, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Label22, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.Label21, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.lblTOFF_DELAY, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label12, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.lblTON_RISE, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label14, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.lblTON_DELAY, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label16, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.lblEnablePinPolarity, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label18, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblStartupConditions, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label20, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 36)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 7
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(948, 279)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label28.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(666, 195)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(279, 39)
        Me.Label28.TabIndex = 54
        Me.Label28.Text = "ms"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label27.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(666, 156)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(279, 39)
        Me.Label27.TabIndex = 53
        Me.Label27.Text = "ms"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label26.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(666, 117)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(279, 39)
        Me.Label26.TabIndex = 52
        Me.Label26.Text = "ms"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label25.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(666, 78)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(279, 39)
        Me.Label25.TabIndex = 51
        Me.Label25.Text = "ms"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEnablePinBehavior
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.lblEnablePinBehavior, 2)
        Me.lblEnablePinBehavior.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEnablePinBehavior.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnablePinBehavior.ForeColor = System.Drawing.Color.Black
        Me.lblEnablePinBehavior.Location = New System.Drawing.Point(477, 234)
        Me.lblEnablePinBehavior.Name = "lblEnablePinBehavior"
        Me.lblEnablePinBehavior.Size = New System.Drawing.Size(468, 45)
        Me.lblEnablePinBehavior.TabIndex = 50
        Me.lblEnablePinBehavior.Text = "Follow Shutdown Time"
        Me.lblEnablePinBehavior.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTOFF_FALL
        '
        Me.lblTOFF_FALL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTOFF_FALL.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOFF_FALL.ForeColor = System.Drawing.Color.Black
        Me.lblTOFF_FALL.Location = New System.Drawing.Point(477, 195)
        Me.lblTOFF_FALL.Name = "lblTOFF_FALL"
        Me.lblTOFF_FALL.Size = New System.Drawing.Size(183, 39)
        Me.lblTOFF_FALL.TabIndex = 49
        Me.lblTOFF_FALL.Text = "1"
        Me.lblTOFF_FALL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label22.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(3, 234)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(468, 45)
        Me.Label22.TabIndex = 48
        Me.Label22.Text = "Enable Pin Behavior:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label21.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(3, 195)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(468, 39)
        Me.Label21.TabIndex = 47
        Me.Label21.Text = "Shutdown Fall Time:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTOFF_DELAY
        '
        Me.lblTOFF_DELAY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTOFF_DELAY.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOFF_DELAY.ForeColor = System.Drawing.Color.Black
        Me.lblTOFF_DELAY.Location = New System.Drawing.Point(477, 156)
        Me.lblTOFF_DELAY.Name = "lblTOFF_DELAY"
        Me.lblTOFF_DELAY.Size = New System.Drawing.Size(183, 39)
        Me.lblTOFF_DELAY.TabIndex = 46
        Me.lblTOFF_DELAY.Text = "0"
        Me.lblTOFF_DELAY.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(3, 156)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(468, 39)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "Shutdown Delay:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTON_RISE
        '
        Me.lblTON_RISE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTON_RISE.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTON_RISE.ForeColor = System.Drawing.Color.Black
        Me.lblTON_RISE.Location = New System.Drawing.Point(477, 117)
        Me.lblTON_RISE.Name = "lblTON_RISE"
        Me.lblTON_RISE.Size = New System.Drawing.Size(183, 39)
        Me.lblTON_RISE.TabIndex = 44
        Me.lblTON_RISE.Text = "1"
        Me.lblTON_RISE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(3, 117)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(468, 39)
        Me.Label14.TabIndex = 43
        Me.Label14.Text = "Startup Rise Time:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTON_DELAY
        '
        Me.lblTON_DELAY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTON_DELAY.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTON_DELAY.ForeColor = System.Drawing.Color.Black
        Me.lblTON_DELAY.Location = New System.Drawing.Point(477, 78)
        Me.lblTON_DELAY.Name = "lblTON_DELAY"
        Me.lblTON_DELAY.Size = New System.Drawing.Size(183, 39)
        Me.lblTON_DELAY.TabIndex = 42
        Me.lblTON_DELAY.Text = "0"
        Me.lblTON_DELAY.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(3, 78)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(468, 39)
        Me.Label16.TabIndex = 41
        Me.Label16.Text = "Startup Delay:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEnablePinPolarity
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.lblEnablePinPolarity, 2)
        Me.lblEnablePinPolarity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEnablePinPolarity.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnablePinPolarity.ForeColor = System.Drawing.Color.Black
        Me.lblEnablePinPolarity.Location = New System.Drawing.Point(477, 39)
        Me.lblEnablePinPolarity.Name = "lblEnablePinPolarity"
        Me.lblEnablePinPolarity.Size = New System.Drawing.Size(468, 39)
        Me.lblEnablePinPolarity.TabIndex = 40
        Me.lblEnablePinPolarity.Text = "High"
        Me.lblEnablePinPolarity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label18.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(3, 39)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(468, 39)
        Me.Label18.TabIndex = 39
        Me.Label18.Text = "Enable Pin Polarity:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStartupConditions
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.lblStartupConditions, 2)
        Me.lblStartupConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStartupConditions.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartupConditions.ForeColor = System.Drawing.Color.Black
        Me.lblStartupConditions.Location = New System.Drawing.Point(477, 0)
        Me.lblStartupConditions.Name = "lblStartupConditions"
        Me.lblStartupConditions.Size = New System.Drawing.Size(468, 39)
        Me.lblStartupConditions.TabIndex = 38
        Me.lblStartupConditions.Text = "Enable Pin && OPERATION"
        Me.lblStartupConditions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label20.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(3, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(468, 39)
        Me.Label20.TabIndex = 37
        Me.Label20.Text = "Startup Conditions:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label5, 2)
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(1914, 108)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Device has been Configured!"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UserValidation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "UserValidation"
        Me.Size = New System.Drawing.Size(1920, 1080)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblEnablePinBehavior As System.Windows.Forms.Label
    Friend WithEvents lblTOFF_FALL As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblTOFF_DELAY As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblTON_RISE As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblTON_DELAY As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblEnablePinPolarity As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblStartupConditions As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lblFREQUENCY_SWITCH As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents lblVOUT_TRANSITION_RATE As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents lblVOUT_MARGIN_LOW As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents lblVOUT_MARGIN_HIGH As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents lblVOUT_SCALE_LOOP As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents lblVOUT_COMMAND As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblOT_WARN_LIMIT As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblOT_FAULT_RESPONSE As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblOT_FAULT_LIMIT As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblVOUT_UV_FAULT_RESPONSE As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents lblVOUT_UV_FAULT_LIMIT As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents lblVOUT_UV_WARN_LIMIT As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents lblVOUT_OV_WARN_LIMIT As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents lblVOUT_OV_FAULT_RESPONSE As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents lblVOUT_OV_FAULT_LIMIT As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblIOUT_OC_WARN_LIMIT As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblIOUT_OC_FAULT_RESPONSE As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents lblIOUT_OC_FAULT_LIMIT As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents lblVIN_OFF As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents lblVIN_ON As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents lblVIN_OV_FAULT_RESPONSE As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents lblVIN_OV_FAULT_LIMIT As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents lblIoutPeak As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents lblVinSupply As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents lblFCCM As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents lblI2CAddress As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents lblPMBusAddress As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
