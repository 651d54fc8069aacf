<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C38UC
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
        Me.picWrite = New System.Windows.Forms.PictureBox()
        Me.picRead = New System.Windows.Forms.PictureBox()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.nudVout = New System.Windows.Forms.NumericUpDown()
        Me.lblUnit = New System.Windows.Forms.Label()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picWrite
        '
        Me.picWrite.Location = New System.Drawing.Point(220, 415)
        Me.picWrite.Name = "picWrite"
        Me.picWrite.Size = New System.Drawing.Size(22, 22)
        Me.picWrite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWrite.TabIndex = 926
        Me.picWrite.TabStop = False
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(110, 415)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 925
        Me.picRead.TabStop = False
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.SystemColors.Control
        Me.btnWrite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(156, 412)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(59, 27)
        Me.btnWrite.TabIndex = 923
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 70)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 326)
        Me.txtHelp.TabIndex = 922
        Me.txtHelp.Text = ""
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(46, 412)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 921
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'nudVout
        '
        Me.nudVout.DecimalPlaces = 3
        Me.nudVout.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVout.Increment = New Decimal(New Integer() {78125, 0, 0, 327680})
        Me.nudVout.Location = New System.Drawing.Point(56, 15)
        Me.nudVout.Maximum = New Decimal(New Integer() {9921875, 0, 0, 262144})
        Me.nudVout.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.nudVout.Name = "nudVout"
        Me.nudVout.Size = New System.Drawing.Size(111, 29)
        Me.nudVout.TabIndex = 920
        Me.nudVout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.ForeColor = System.Drawing.Color.Black
        Me.lblUnit.Location = New System.Drawing.Point(167, 17)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(26, 24)
        Me.lblUnit.TabIndex = 927
        Me.lblUnit.Text = "%"
        '
        'C38UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.picWrite)
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.nudVout)
        Me.Name = "C38UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picWrite As System.Windows.Forms.PictureBox
    Friend WithEvents picRead As System.Windows.Forms.PictureBox
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents nudVout As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblUnit As System.Windows.Forms.Label

End Class
