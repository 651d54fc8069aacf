<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserSetup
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
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblI2CAddressError = New System.Windows.Forms.Label()
        Me.lblPMBusAddressError = New System.Windows.Forms.Label()
        Me.picPMBusAddressError = New System.Windows.Forms.PictureBox()
        Me.picI2CAddressError = New System.Windows.Forms.PictureBox()
        Me.lblFswError = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtI2CAddress = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPMBusAddress = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.picFswError = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFsw = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboStartupCondition = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.picPMBusAddressError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picI2CAddressError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFswError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 44.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 26.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblI2CAddressError, 4, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPMBusAddressError, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.picPMBusAddressError, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.picI2CAddressError, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFswError, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtI2CAddress, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPMBusAddress, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.picFswError, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFsw, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cboStartupCondition, 1, 8)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 10
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 4.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1920, 1080)
        Me.TableLayoutPanel1.TabIndex = 25
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(847, 432)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(243, 108)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = "Reserved Addresses: 0x00 - 0x0D, 0x28, 0x37, 0x61, 0x78 - 0x7F"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(847, 216)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(243, 108)
        Me.Label9.TabIndex = 51
        Me.Label9.Text = "Reserved Addresses: 0x00 - 0x0D, 0x28, 0x37, 0x61, 0x78 - 0x7F"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblI2CAddressError
        '
        Me.lblI2CAddressError.AutoSize = True
        Me.lblI2CAddressError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblI2CAddressError.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblI2CAddressError.Location = New System.Drawing.Point(1422, 540)
        Me.lblI2CAddressError.Name = "lblI2CAddressError"
        Me.lblI2CAddressError.Size = New System.Drawing.Size(495, 108)
        Me.lblI2CAddressError.TabIndex = 50
        Me.lblI2CAddressError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPMBusAddressError
        '
        Me.lblPMBusAddressError.AutoSize = True
        Me.lblPMBusAddressError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPMBusAddressError.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPMBusAddressError.Location = New System.Drawing.Point(1422, 324)
        Me.lblPMBusAddressError.Name = "lblPMBusAddressError"
        Me.lblPMBusAddressError.Size = New System.Drawing.Size(495, 108)
        Me.lblPMBusAddressError.TabIndex = 49
        Me.lblPMBusAddressError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picPMBusAddressError
        '
        Me.picPMBusAddressError.BackgroundImage = My.Resources.Resources.Close_2
        Me.picPMBusAddressError.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picPMBusAddressError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picPMBusAddressError.Location = New System.Drawing.Point(1288, 327)
        Me.picPMBusAddressError.Name = "picPMBusAddressError"
        Me.picPMBusAddressError.Size = New System.Drawing.Size(128, 102)
        Me.picPMBusAddressError.TabIndex = 48
        Me.picPMBusAddressError.TabStop = False
        Me.picPMBusAddressError.Visible = False
        '
        'picI2CAddressError
        '
        Me.picI2CAddressError.BackgroundImage = My.Resources.Resources.Close_2
        Me.picI2CAddressError.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picI2CAddressError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picI2CAddressError.Location = New System.Drawing.Point(1288, 543)
        Me.picI2CAddressError.Name = "picI2CAddressError"
        Me.picI2CAddressError.Size = New System.Drawing.Size(128, 102)
        Me.picI2CAddressError.TabIndex = 47
        Me.picI2CAddressError.TabStop = False
        Me.picI2CAddressError.Visible = False
        '
        'lblFswError
        '
        Me.lblFswError.AutoSize = True
        Me.lblFswError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFswError.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFswError.Location = New System.Drawing.Point(1422, 108)
        Me.lblFswError.Name = "lblFswError"
        Me.lblFswError.Size = New System.Drawing.Size(495, 108)
        Me.lblFswError.TabIndex = 46
        Me.lblFswError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(3, 756)
        Me.Label5.Name = "Label5"
        Me.TableLayoutPanel1.SetRowSpan(Me.Label5, 3)
        Me.Label5.Size = New System.Drawing.Size(838, 324)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Power On When:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(1096, 540)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(186, 108)
        Me.Label4.TabIndex = 41
        Me.Label4.Text = "h"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(1096, 324)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(186, 108)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "h"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtI2CAddress
        '
        Me.txtI2CAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtI2CAddress.Font = New System.Drawing.Font("Calibri", 48.0!)
        Me.txtI2CAddress.Location = New System.Drawing.Point(847, 543)
        Me.txtI2CAddress.MaxLength = 5
        Me.txtI2CAddress.Name = "txtI2CAddress"
        Me.txtI2CAddress.Size = New System.Drawing.Size(243, 86)
        Me.txtI2CAddress.TabIndex = 39
        Me.txtI2CAddress.Text = "10"
        Me.txtI2CAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(3, 540)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(838, 108)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Base I2C Address:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPMBusAddress
        '
        Me.txtPMBusAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPMBusAddress.Font = New System.Drawing.Font("Calibri", 48.0!)
        Me.txtPMBusAddress.Location = New System.Drawing.Point(847, 327)
        Me.txtPMBusAddress.MaxLength = 5
        Me.txtPMBusAddress.Name = "txtPMBusAddress"
        Me.txtPMBusAddress.Size = New System.Drawing.Size(243, 86)
        Me.txtPMBusAddress.TabIndex = 37
        Me.txtPMBusAddress.Text = "40"
        Me.txtPMBusAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(3, 324)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(838, 108)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Base PMBus Address:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'picFswError
        '
        Me.picFswError.BackgroundImage = My.Resources.Resources.Close_2
        Me.picFswError.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picFswError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picFswError.Location = New System.Drawing.Point(1288, 111)
        Me.picFswError.Name = "picFswError"
        Me.picFswError.Size = New System.Drawing.Size(128, 102)
        Me.picFswError.TabIndex = 34
        Me.picFswError.TabStop = False
        Me.picFswError.Visible = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(847, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(243, 108)
        Me.Label11.TabIndex = 29
        Me.Label11.Text = "166kHz - 1500kHz"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(1096, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(186, 108)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "kHz"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFsw
        '
        Me.txtFsw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFsw.Font = New System.Drawing.Font("Calibri", 48.0!)
        Me.txtFsw.Location = New System.Drawing.Point(847, 111)
        Me.txtFsw.MaxLength = 5
        Me.txtFsw.Name = "txtFsw"
        Me.txtFsw.Size = New System.Drawing.Size(243, 86)
        Me.txtFsw.TabIndex = 22
        Me.txtFsw.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(3, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(838, 108)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Switching Frequency (Fsw):"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboStartupCondition
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cboStartupCondition, 2)
        Me.cboStartupCondition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboStartupCondition.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStartupCondition.FormattingEnabled = True
        Me.cboStartupCondition.Items.AddRange(New Object() {"1. Start when Power present", "2. Respond to Operation on/off only", "3. Respond to EN pin only", "4. Respond to Operation on/off AND EN pin"})
        Me.cboStartupCondition.Location = New System.Drawing.Point(847, 899)
        Me.cboStartupCondition.Name = "cboStartupCondition"
        Me.cboStartupCondition.Size = New System.Drawing.Size(435, 32)
        Me.cboStartupCondition.TabIndex = 43
        Me.cboStartupCondition.Text = "1. Start when Power present"
        '
        'UserSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "UserSetup"
        Me.Size = New System.Drawing.Size(1920, 1080)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.picPMBusAddressError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picI2CAddressError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFswError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picFswError As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtFsw As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtI2CAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPMBusAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboStartupCondition As System.Windows.Forms.ComboBox
    Friend WithEvents lblFswError As System.Windows.Forms.Label
    Friend WithEvents lblI2CAddressError As System.Windows.Forms.Label
    Friend WithEvents lblPMBusAddressError As System.Windows.Forms.Label
    Friend WithEvents picPMBusAddressError As System.Windows.Forms.PictureBox
    Friend WithEvents picI2CAddressError As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
