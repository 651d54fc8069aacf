<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserInputs
    Inherits System.Windows.Forms.UserControl

    'UserInputs overrides dispose to clean up the component list.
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
        Me.lblVoutScaleBounds = New System.Windows.Forms.Label()
        Me.lblVinError = New System.Windows.Forms.Label()
        Me.picVinError = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblIoutError = New System.Windows.Forms.Label()
        Me.picIoutError = New System.Windows.Forms.PictureBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblVoutBounds = New System.Windows.Forms.Label()
        Me.txtVout = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtIout = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtVin = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.picVoutError = New System.Windows.Forms.PictureBox()
        Me.lblVoutError = New System.Windows.Forms.Label()
        Me.cboVoutScaleLoop = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.picVinError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIoutError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVoutError, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Controls.Add(Me.lblVoutScaleBounds, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblVinError, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.picVinError, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblIoutError, 4, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.picIoutError, 3, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblVoutBounds, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtVout, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.txtIout, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtVin, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.picVoutError, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblVoutError, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cboVoutScaleLoop, 1, 5)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1920, 1080)
        Me.TableLayoutPanel1.TabIndex = 24
        '
        'lblVoutScaleBounds
        '
        Me.lblVoutScaleBounds.BackColor = System.Drawing.Color.Transparent
        Me.lblVoutScaleBounds.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVoutScaleBounds.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVoutScaleBounds.ForeColor = System.Drawing.Color.Black
        Me.lblVoutScaleBounds.Location = New System.Drawing.Point(847, 486)
        Me.lblVoutScaleBounds.Name = "lblVoutScaleBounds"
        Me.lblVoutScaleBounds.Size = New System.Drawing.Size(243, 108)
        Me.lblVoutScaleBounds.TabIndex = 45
        Me.lblVoutScaleBounds.Text = "Recommended Value: 1"
        Me.lblVoutScaleBounds.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblVinError
        '
        Me.lblVinError.AutoSize = True
        Me.lblVinError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVinError.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVinError.Location = New System.Drawing.Point(1422, 162)
        Me.lblVinError.Name = "lblVinError"
        Me.lblVinError.Size = New System.Drawing.Size(495, 108)
        Me.lblVinError.TabIndex = 44
        Me.lblVinError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picVinError
        '
        Me.picVinError.BackgroundImage = My.Resources.Resources.Close_2
        Me.picVinError.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picVinError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picVinError.Location = New System.Drawing.Point(1288, 165)
        Me.picVinError.Name = "picVinError"
        Me.picVinError.Size = New System.Drawing.Size(128, 102)
        Me.picVinError.TabIndex = 43
        Me.picVinError.TabStop = False
        Me.picVinError.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(847, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(243, 162)
        Me.Label7.TabIndex = 42
        Me.Label7.Text = "1.2 V - 21 V"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(3, 594)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(838, 108)
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "Scale Loop Factor:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIoutError
        '
        Me.lblIoutError.AutoSize = True
        Me.lblIoutError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIoutError.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIoutError.Location = New System.Drawing.Point(1422, 810)
        Me.lblIoutError.Name = "lblIoutError"
        Me.lblIoutError.Size = New System.Drawing.Size(495, 108)
        Me.lblIoutError.TabIndex = 33
        Me.lblIoutError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picIoutError
        '
        Me.picIoutError.BackgroundImage = My.Resources.Resources.Close_2
        Me.picIoutError.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picIoutError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picIoutError.Location = New System.Drawing.Point(1288, 813)
        Me.picIoutError.Name = "picIoutError"
        Me.picIoutError.Size = New System.Drawing.Size(128, 102)
        Me.picIoutError.TabIndex = 32
        Me.picIoutError.TabStop = False
        Me.picIoutError.Visible = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(847, 702)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(243, 108)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "1 A - 35 A"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblVoutBounds
        '
        Me.lblVoutBounds.BackColor = System.Drawing.Color.Transparent
        Me.lblVoutBounds.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVoutBounds.Font = New System.Drawing.Font("Calibri", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVoutBounds.ForeColor = System.Drawing.Color.Black
        Me.lblVoutBounds.Location = New System.Drawing.Point(847, 270)
        Me.lblVoutBounds.Name = "lblVoutBounds"
        Me.lblVoutBounds.Size = New System.Drawing.Size(243, 108)
        Me.lblVoutBounds.TabIndex = 27
        Me.lblVoutBounds.Text = "0.5 V - 3.3 V"
        Me.lblVoutBounds.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtVout
        '
        Me.txtVout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVout.Font = New System.Drawing.Font("Calibri", 48.0!)
        Me.txtVout.Location = New System.Drawing.Point(847, 381)
        Me.txtVout.MaxLength = 5
        Me.txtVout.Name = "txtVout"
        Me.txtVout.Size = New System.Drawing.Size(243, 86)
        Me.txtVout.TabIndex = 26
        Me.txtVout.Text = "1.0"
        Me.txtVout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(1096, 810)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(186, 108)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "A"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIout
        '
        Me.txtIout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtIout.Font = New System.Drawing.Font("Calibri", 48.0!)
        Me.txtIout.Location = New System.Drawing.Point(847, 813)
        Me.txtIout.MaxLength = 4
        Me.txtIout.Name = "txtIout"
        Me.txtIout.Size = New System.Drawing.Size(243, 86)
        Me.txtIout.TabIndex = 19
        Me.txtIout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(3, 810)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(838, 108)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Output Current (Iout):"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(1096, 378)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(186, 108)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "V"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(3, 378)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(838, 108)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Output Voltage (Vout):"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(1096, 162)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(186, 108)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "V"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtVin
        '
        Me.txtVin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVin.Font = New System.Drawing.Font("Calibri", 48.0!)
        Me.txtVin.Location = New System.Drawing.Point(847, 165)
        Me.txtVin.Name = "txtVin"
        Me.txtVin.Size = New System.Drawing.Size(243, 86)
        Me.txtVin.TabIndex = 13
        Me.txtVin.Text = "12.0"
        Me.txtVin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(3, 162)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(838, 108)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Input Voltage (Vin):"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'picVoutError
        '
        Me.picVoutError.BackgroundImage = My.Resources.Resources.Close_2
        Me.picVoutError.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picVoutError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picVoutError.Location = New System.Drawing.Point(1288, 381)
        Me.picVoutError.Name = "picVoutError"
        Me.picVoutError.Size = New System.Drawing.Size(128, 102)
        Me.picVoutError.TabIndex = 30
        Me.picVoutError.TabStop = False
        Me.picVoutError.Visible = False
        '
        'lblVoutError
        '
        Me.lblVoutError.AutoSize = True
        Me.lblVoutError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVoutError.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVoutError.Location = New System.Drawing.Point(1422, 378)
        Me.lblVoutError.Name = "lblVoutError"
        Me.lblVoutError.Size = New System.Drawing.Size(495, 108)
        Me.lblVoutError.TabIndex = 31
        Me.lblVoutError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboVoutScaleLoop
        '
        Me.cboVoutScaleLoop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboVoutScaleLoop.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboVoutScaleLoop.FormattingEnabled = True
        Me.cboVoutScaleLoop.Items.AddRange(New Object() {"1", "1/2", "1/4", "1/8"})
        Me.cboVoutScaleLoop.Location = New System.Drawing.Point(847, 597)
        Me.cboVoutScaleLoop.Name = "cboVoutScaleLoop"
        Me.cboVoutScaleLoop.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cboVoutScaleLoop.Size = New System.Drawing.Size(243, 86)
        Me.cboVoutScaleLoop.TabIndex = 41
        Me.cboVoutScaleLoop.Text = "1"
        '
        'UserInputs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "UserInputs"
        Me.Size = New System.Drawing.Size(1920, 1080)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.picVinError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIoutError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVoutError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblIoutError As System.Windows.Forms.Label
    Friend WithEvents picIoutError As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblVoutBounds As System.Windows.Forms.Label
    Friend WithEvents txtVout As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtIout As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtVin As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents picVoutError As System.Windows.Forms.PictureBox
    Friend WithEvents lblVoutError As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboVoutScaleLoop As System.Windows.Forms.ComboBox
    Friend WithEvents picVinError As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblVinError As System.Windows.Forms.Label
    Friend WithEvents lblVoutScaleBounds As System.Windows.Forms.Label
End Class
