<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C37UC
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.nudDevice = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudOrder = New System.Windows.Forms.NumericUpDown()
        Me.picWrite = New System.Windows.Forms.PictureBox()
        Me.picRead = New System.Windows.Forms.PictureBox()
        CType(Me.nudDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(10, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 16)
        Me.Label1.TabIndex = 915
        Me.Label1.Text = "Total Number of Devices"
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.SystemColors.Control
        Me.btnWrite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(156, 412)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(59, 27)
        Me.btnWrite.TabIndex = 914
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(12, 84)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 312)
        Me.txtHelp.TabIndex = 913
        Me.txtHelp.Text = ""
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(46, 412)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 912
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'nudDevice
        '
        Me.nudDevice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudDevice.Location = New System.Drawing.Point(192, 14)
        Me.nudDevice.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudDevice.Name = "nudDevice"
        Me.nudDevice.Size = New System.Drawing.Size(51, 22)
        Me.nudDevice.TabIndex = 911
        Me.nudDevice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudDevice.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(85, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 16)
        Me.Label2.TabIndex = 917
        Me.Label2.Text = "Order Number"
        '
        'nudOrder
        '
        Me.nudOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudOrder.Location = New System.Drawing.Point(192, 46)
        Me.nudOrder.Maximum = New Decimal(New Integer() {14, 0, 0, 0})
        Me.nudOrder.Name = "nudOrder"
        Me.nudOrder.Size = New System.Drawing.Size(51, 22)
        Me.nudOrder.TabIndex = 916
        Me.nudOrder.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'picWrite
        '
        Me.picWrite.Location = New System.Drawing.Point(220, 415)
        Me.picWrite.Name = "picWrite"
        Me.picWrite.Size = New System.Drawing.Size(22, 22)
        Me.picWrite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWrite.TabIndex = 919
        Me.picWrite.TabStop = False
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(110, 415)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 918
        Me.picRead.TabStop = False
        '
        'C37UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.picWrite)
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudOrder)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.nudDevice)
        Me.Name = "C37UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.nudDevice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents nudDevice As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudOrder As System.Windows.Forms.NumericUpDown
    Friend WithEvents picWrite As System.Windows.Forms.PictureBox
    Friend WithEvents picRead As System.Windows.Forms.PictureBox

End Class
