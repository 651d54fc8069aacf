<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C19UC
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
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.lblAlertResponseProtocol = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSmbAlertPin = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblBusSpeed = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblErrorChecking = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.picRead = New System.Windows.Forms.PictureBox()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 163)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 235)
        Me.txtHelp.TabIndex = 823
        Me.txtHelp.Text = ""
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(101, 416)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 833
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'lblAlertResponseProtocol
        '
        Me.lblAlertResponseProtocol.AutoSize = True
        Me.lblAlertResponseProtocol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlertResponseProtocol.Location = New System.Drawing.Point(175, 117)
        Me.lblAlertResponseProtocol.Name = "lblAlertResponseProtocol"
        Me.lblAlertResponseProtocol.Size = New System.Drawing.Size(64, 15)
        Me.lblAlertResponseProtocol.TabIndex = 856
        Me.lblAlertResponseProtocol.Text = "Supported"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 117)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(173, 15)
        Me.Label7.TabIndex = 855
        Me.Label7.Text = "Alert Response Protocol : "
        '
        'lblSmbAlertPin
        '
        Me.lblSmbAlertPin.AutoSize = True
        Me.lblSmbAlertPin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSmbAlertPin.Location = New System.Drawing.Point(175, 86)
        Me.lblSmbAlertPin.Name = "lblSmbAlertPin"
        Me.lblSmbAlertPin.Size = New System.Drawing.Size(27, 15)
        Me.lblSmbAlertPin.TabIndex = 854
        Me.lblSmbAlertPin.Text = "Yes"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(57, 86)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(125, 15)
        Me.Label9.TabIndex = 853
        Me.Label9.Text = "SMBALERT# Pin : "
        '
        'lblBusSpeed
        '
        Me.lblBusSpeed.AutoSize = True
        Me.lblBusSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBusSpeed.Location = New System.Drawing.Point(175, 55)
        Me.lblBusSpeed.Name = "lblBusSpeed"
        Me.lblBusSpeed.Size = New System.Drawing.Size(54, 15)
        Me.lblBusSpeed.TabIndex = 852
        Me.lblBusSpeed.Text = "100 KHz"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(27, 55)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(155, 15)
        Me.Label10.TabIndex = 851
        Me.Label10.Text = "Maximum Bus Speed : "
        '
        'lblErrorChecking
        '
        Me.lblErrorChecking.AutoSize = True
        Me.lblErrorChecking.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErrorChecking.Location = New System.Drawing.Point(175, 24)
        Me.lblErrorChecking.Name = "lblErrorChecking"
        Me.lblErrorChecking.Size = New System.Drawing.Size(64, 15)
        Me.lblErrorChecking.TabIndex = 850
        Me.lblErrorChecking.Text = "Supported"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(21, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(161, 15)
        Me.Label11.TabIndex = 849
        Me.Label11.Text = "Packet Error Checking : "
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(166, 418)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 857
        Me.picRead.TabStop = False
        '
        'C19UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.lblAlertResponseProtocol)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblSmbAlertPin)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblBusSpeed)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblErrorChecking)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.txtHelp)
        Me.Name = "C19UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents lblAlertResponseProtocol As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblSmbAlertPin As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblBusSpeed As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblErrorChecking As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents picRead As System.Windows.Forms.PictureBox

End Class
