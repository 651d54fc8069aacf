<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C79UC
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
        Me.lblBit0 = New System.Windows.Forms.Label()
        Me.lblBit1 = New System.Windows.Forms.Label()
        Me.lblBit2 = New System.Windows.Forms.Label()
        Me.lblBit3 = New System.Windows.Forms.Label()
        Me.lblBit4 = New System.Windows.Forms.Label()
        Me.lblBit5 = New System.Windows.Forms.Label()
        Me.lblBit6 = New System.Windows.Forms.Label()
        Me.lblBit7 = New System.Windows.Forms.Label()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        Me.lblBit8 = New System.Windows.Forms.Label()
        Me.lblBit9 = New System.Windows.Forms.Label()
        Me.lblBit10 = New System.Windows.Forms.Label()
        Me.lblBit11 = New System.Windows.Forms.Label()
        Me.lblBit12 = New System.Windows.Forms.Label()
        Me.lblBit13 = New System.Windows.Forms.Label()
        Me.lblBit14 = New System.Windows.Forms.Label()
        Me.lblBit15 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.picRead = New System.Windows.Forms.PictureBox()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBit0
        '
        Me.lblBit0.AutoSize = True
        Me.lblBit0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit0.Location = New System.Drawing.Point(61, 294)
        Me.lblBit0.Name = "lblBit0"
        Me.lblBit0.Size = New System.Drawing.Size(163, 15)
        Me.lblBit0.TabIndex = 877
        Me.lblBit0.Text = "Bit 0 : NONE OF THE ABOVE"
        '
        'lblBit1
        '
        Me.lblBit1.AutoSize = True
        Me.lblBit1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit1.Location = New System.Drawing.Point(61, 276)
        Me.lblBit1.Name = "lblBit1"
        Me.lblBit1.Size = New System.Drawing.Size(66, 15)
        Me.lblBit1.TabIndex = 876
        Me.lblBit1.Text = "Bit 1 : CML"
        '
        'lblBit2
        '
        Me.lblBit2.AutoSize = True
        Me.lblBit2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit2.Location = New System.Drawing.Point(61, 258)
        Me.lblBit2.Name = "lblBit2"
        Me.lblBit2.Size = New System.Drawing.Size(131, 15)
        Me.lblBit2.TabIndex = 875
        Me.lblBit2.Text = "Bit 2 : TEMPERATURE"
        '
        'lblBit3
        '
        Me.lblBit3.AutoSize = True
        Me.lblBit3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit3.Location = New System.Drawing.Point(61, 240)
        Me.lblBit3.Name = "lblBit3"
        Me.lblBit3.Size = New System.Drawing.Size(126, 15)
        Me.lblBit3.TabIndex = 874
        Me.lblBit3.Text = "Bit 3 : VIN_UV_FAULT"
        '
        'lblBit4
        '
        Me.lblBit4.AutoSize = True
        Me.lblBit4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit4.Location = New System.Drawing.Point(61, 222)
        Me.lblBit4.Name = "lblBit4"
        Me.lblBit4.Size = New System.Drawing.Size(136, 15)
        Me.lblBit4.TabIndex = 873
        Me.lblBit4.Text = "Bit 4 : IOUT_OC_FAULT"
        '
        'lblBit5
        '
        Me.lblBit5.AutoSize = True
        Me.lblBit5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit5.Location = New System.Drawing.Point(61, 204)
        Me.lblBit5.Name = "lblBit5"
        Me.lblBit5.Size = New System.Drawing.Size(139, 15)
        Me.lblBit5.TabIndex = 872
        Me.lblBit5.Text = "Bit 5 : VOUT_OV_FAULT"
        '
        'lblBit6
        '
        Me.lblBit6.AutoSize = True
        Me.lblBit6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit6.Location = New System.Drawing.Point(61, 186)
        Me.lblBit6.Name = "lblBit6"
        Me.lblBit6.Size = New System.Drawing.Size(63, 15)
        Me.lblBit6.TabIndex = 871
        Me.lblBit6.Text = "Bit 6 : OFF"
        '
        'lblBit7
        '
        Me.lblBit7.AutoSize = True
        Me.lblBit7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit7.Location = New System.Drawing.Point(61, 168)
        Me.lblBit7.Name = "lblBit7"
        Me.lblBit7.Size = New System.Drawing.Size(72, 15)
        Me.lblBit7.TabIndex = 870
        Me.lblBit7.Text = "Bit 7 : BUSY"
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(101, 408)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 869
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 320)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 70)
        Me.txtHelp.TabIndex = 868
        Me.txtHelp.Text = ""
        '
        'lblBit8
        '
        Me.lblBit8.AutoSize = True
        Me.lblBit8.Enabled = False
        Me.lblBit8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit8.Location = New System.Drawing.Point(61, 137)
        Me.lblBit8.Name = "lblBit8"
        Me.lblBit8.Size = New System.Drawing.Size(104, 15)
        Me.lblBit8.TabIndex = 885
        Me.lblBit8.Text = "Bit 0 : UNKNOWN"
        '
        'lblBit9
        '
        Me.lblBit9.AutoSize = True
        Me.lblBit9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit9.Location = New System.Drawing.Point(61, 119)
        Me.lblBit9.Name = "lblBit9"
        Me.lblBit9.Size = New System.Drawing.Size(82, 15)
        Me.lblBit9.TabIndex = 884
        Me.lblBit9.Text = "Bit 1 : OTHER"
        '
        'lblBit10
        '
        Me.lblBit10.AutoSize = True
        Me.lblBit10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit10.Location = New System.Drawing.Point(61, 101)
        Me.lblBit10.Name = "lblBit10"
        Me.lblBit10.Size = New System.Drawing.Size(71, 15)
        Me.lblBit10.TabIndex = 883
        Me.lblBit10.Text = "Bit 2 : FANS"
        '
        'lblBit11
        '
        Me.lblBit11.AutoSize = True
        Me.lblBit11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit11.Location = New System.Drawing.Point(61, 83)
        Me.lblBit11.Name = "lblBit11"
        Me.lblBit11.Size = New System.Drawing.Size(135, 15)
        Me.lblBit11.TabIndex = 882
        Me.lblBit11.Text = "Bit 3 : POWER_GOOD#"
        '
        'lblBit12
        '
        Me.lblBit12.AutoSize = True
        Me.lblBit12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit12.Location = New System.Drawing.Point(61, 65)
        Me.lblBit12.Name = "lblBit12"
        Me.lblBit12.Size = New System.Drawing.Size(127, 15)
        Me.lblBit12.TabIndex = 881
        Me.lblBit12.Text = "Bit 4 : MFR_SPECIFIC"
        '
        'lblBit13
        '
        Me.lblBit13.AutoSize = True
        Me.lblBit13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit13.Location = New System.Drawing.Point(61, 47)
        Me.lblBit13.Name = "lblBit13"
        Me.lblBit13.Size = New System.Drawing.Size(76, 15)
        Me.lblBit13.TabIndex = 880
        Me.lblBit13.Text = "Bit 5 : INPUT"
        '
        'lblBit14
        '
        Me.lblBit14.AutoSize = True
        Me.lblBit14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit14.Location = New System.Drawing.Point(61, 29)
        Me.lblBit14.Name = "lblBit14"
        Me.lblBit14.Size = New System.Drawing.Size(104, 15)
        Me.lblBit14.TabIndex = 879
        Me.lblBit14.Text = "Bit 6 : IOUT/POUT"
        '
        'lblBit15
        '
        Me.lblBit15.AutoSize = True
        Me.lblBit15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBit15.Location = New System.Drawing.Point(61, 11)
        Me.lblBit15.Name = "lblBit15"
        Me.lblBit15.Size = New System.Drawing.Size(72, 15)
        Me.lblBit15.TabIndex = 878
        Me.lblBit15.Text = "Bit 7 : VOUT"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 222)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 16)
        Me.Label9.TabIndex = 886
        Me.Label9.Text = "Low"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(17, 239)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 16)
        Me.Label10.TabIndex = 887
        Me.Label10.Text = "Byte"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 16)
        Me.Label11.TabIndex = 889
        Me.Label11.Text = "Byte"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(16, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 16)
        Me.Label12.TabIndex = 888
        Me.Label12.Text = "High"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(25, 153)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(210, 15)
        Me.Label13.TabIndex = 890
        Me.Label13.Text = "============================="
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(165, 411)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 917
        Me.picRead.TabStop = False
        '
        'C79UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblBit8)
        Me.Controls.Add(Me.lblBit9)
        Me.Controls.Add(Me.lblBit10)
        Me.Controls.Add(Me.lblBit11)
        Me.Controls.Add(Me.lblBit12)
        Me.Controls.Add(Me.lblBit13)
        Me.Controls.Add(Me.lblBit14)
        Me.Controls.Add(Me.lblBit15)
        Me.Controls.Add(Me.lblBit0)
        Me.Controls.Add(Me.lblBit1)
        Me.Controls.Add(Me.lblBit2)
        Me.Controls.Add(Me.lblBit3)
        Me.Controls.Add(Me.lblBit4)
        Me.Controls.Add(Me.lblBit5)
        Me.Controls.Add(Me.lblBit6)
        Me.Controls.Add(Me.lblBit7)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.txtHelp)
        Me.Name = "C79UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBit0 As System.Windows.Forms.Label
    Friend WithEvents lblBit1 As System.Windows.Forms.Label
    Friend WithEvents lblBit2 As System.Windows.Forms.Label
    Friend WithEvents lblBit3 As System.Windows.Forms.Label
    Friend WithEvents lblBit4 As System.Windows.Forms.Label
    Friend WithEvents lblBit5 As System.Windows.Forms.Label
    Friend WithEvents lblBit6 As System.Windows.Forms.Label
    Friend WithEvents lblBit7 As System.Windows.Forms.Label
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents lblBit8 As System.Windows.Forms.Label
    Friend WithEvents lblBit9 As System.Windows.Forms.Label
    Friend WithEvents lblBit10 As System.Windows.Forms.Label
    Friend WithEvents lblBit11 As System.Windows.Forms.Label
    Friend WithEvents lblBit12 As System.Windows.Forms.Label
    Friend WithEvents lblBit13 As System.Windows.Forms.Label
    Friend WithEvents lblBit14 As System.Windows.Forms.Label
    Friend WithEvents lblBit15 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents picRead As System.Windows.Forms.PictureBox

End Class
