<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HE0UC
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
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.lblLast6thSVIDCommand = New System.Windows.Forms.Label()
        Me.lblLast6thSVIDData = New System.Windows.Forms.Label()
        Me.txtLast6thSVIDCommand = New System.Windows.Forms.TextBox()
        Me.txtLast6thSVIDData = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtLast5thSVIDData = New System.Windows.Forms.TextBox()
        Me.txtLast5thSVIDCommand = New System.Windows.Forms.TextBox()
        Me.lblLast5thSVIDData = New System.Windows.Forms.Label()
        Me.lblLast5thSVIDCommand = New System.Windows.Forms.Label()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picWrite
        '
        Me.picWrite.Location = New System.Drawing.Point(206, 413)
        Me.picWrite.Name = "picWrite"
        Me.picWrite.Size = New System.Drawing.Size(22, 22)
        Me.picWrite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWrite.TabIndex = 945
        Me.picWrite.TabStop = False
        Me.picWrite.Visible = False
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(96, 413)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 944
        Me.picRead.TabStop = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 148)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 244)
        Me.txtHelp.TabIndex = 943
        Me.txtHelp.Text = ""
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(32, 410)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 942
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.SystemColors.Control
        Me.btnWrite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(142, 410)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(59, 27)
        Me.btnWrite.TabIndex = 941
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = False
        Me.btnWrite.Visible = False
        '
        'lblLast6thSVIDCommand
        '
        Me.lblLast6thSVIDCommand.AutoSize = True
        Me.lblLast6thSVIDCommand.Location = New System.Drawing.Point(29, 90)
        Me.lblLast6thSVIDCommand.Name = "lblLast6thSVIDCommand"
        Me.lblLast6thSVIDCommand.Size = New System.Drawing.Size(123, 13)
        Me.lblLast6thSVIDCommand.TabIndex = 946
        Me.lblLast6thSVIDCommand.Text = "Last 6th SVID Command"
        '
        'lblLast6thSVIDData
        '
        Me.lblLast6thSVIDData.AutoSize = True
        Me.lblLast6thSVIDData.Location = New System.Drawing.Point(29, 115)
        Me.lblLast6thSVIDData.Name = "lblLast6thSVIDData"
        Me.lblLast6thSVIDData.Size = New System.Drawing.Size(99, 13)
        Me.lblLast6thSVIDData.TabIndex = 947
        Me.lblLast6thSVIDData.Text = "Last 6th SVID Data"
        '
        'txtLast6thSVIDCommand
        '
        Me.txtLast6thSVIDCommand.Location = New System.Drawing.Point(175, 87)
        Me.txtLast6thSVIDCommand.Name = "txtLast6thSVIDCommand"
        Me.txtLast6thSVIDCommand.Size = New System.Drawing.Size(54, 20)
        Me.txtLast6thSVIDCommand.TabIndex = 948
        Me.txtLast6thSVIDCommand.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLast6thSVIDData
        '
        Me.txtLast6thSVIDData.Location = New System.Drawing.Point(175, 112)
        Me.txtLast6thSVIDData.Name = "txtLast6thSVIDData"
        Me.txtLast6thSVIDData.Size = New System.Drawing.Size(54, 20)
        Me.txtLast6thSVIDData.TabIndex = 949
        Me.txtLast6thSVIDData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(160, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(12, 13)
        Me.Label1.TabIndex = 950
        Me.Label1.Text = "x"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(160, 115)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 13)
        Me.Label2.TabIndex = 951
        Me.Label2.Text = "x"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(160, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(12, 13)
        Me.Label3.TabIndex = 957
        Me.Label3.Text = "x"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(160, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 13)
        Me.Label4.TabIndex = 956
        Me.Label4.Text = "x"
        '
        'txtLast5thSVIDData
        '
        Me.txtLast5thSVIDData.Location = New System.Drawing.Point(175, 48)
        Me.txtLast5thSVIDData.Name = "txtLast5thSVIDData"
        Me.txtLast5thSVIDData.Size = New System.Drawing.Size(54, 20)
        Me.txtLast5thSVIDData.TabIndex = 955
        Me.txtLast5thSVIDData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLast5thSVIDCommand
        '
        Me.txtLast5thSVIDCommand.Location = New System.Drawing.Point(175, 23)
        Me.txtLast5thSVIDCommand.Name = "txtLast5thSVIDCommand"
        Me.txtLast5thSVIDCommand.Size = New System.Drawing.Size(54, 20)
        Me.txtLast5thSVIDCommand.TabIndex = 954
        Me.txtLast5thSVIDCommand.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLast5thSVIDData
        '
        Me.lblLast5thSVIDData.AutoSize = True
        Me.lblLast5thSVIDData.Location = New System.Drawing.Point(29, 51)
        Me.lblLast5thSVIDData.Name = "lblLast5thSVIDData"
        Me.lblLast5thSVIDData.Size = New System.Drawing.Size(99, 13)
        Me.lblLast5thSVIDData.TabIndex = 953
        Me.lblLast5thSVIDData.Text = "Last 5th SVID Data"
        '
        'lblLast5thSVIDCommand
        '
        Me.lblLast5thSVIDCommand.AutoSize = True
        Me.lblLast5thSVIDCommand.Location = New System.Drawing.Point(29, 26)
        Me.lblLast5thSVIDCommand.Name = "lblLast5thSVIDCommand"
        Me.lblLast5thSVIDCommand.Size = New System.Drawing.Size(123, 13)
        Me.lblLast5thSVIDCommand.TabIndex = 952
        Me.lblLast5thSVIDCommand.Text = "Last 5th SVID Command"
        '
        'HE0UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtLast5thSVIDData)
        Me.Controls.Add(Me.txtLast5thSVIDCommand)
        Me.Controls.Add(Me.lblLast5thSVIDData)
        Me.Controls.Add(Me.lblLast5thSVIDCommand)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLast6thSVIDData)
        Me.Controls.Add(Me.txtLast6thSVIDCommand)
        Me.Controls.Add(Me.lblLast6thSVIDData)
        Me.Controls.Add(Me.lblLast6thSVIDCommand)
        Me.Controls.Add(Me.picWrite)
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Name = "HE0UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picWrite As System.Windows.Forms.PictureBox
    Friend WithEvents picRead As System.Windows.Forms.PictureBox
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents lblLast6thSVIDCommand As System.Windows.Forms.Label
    Friend WithEvents lblLast6thSVIDData As System.Windows.Forms.Label
    Friend WithEvents txtLast6thSVIDCommand As System.Windows.Forms.TextBox
    Friend WithEvents txtLast6thSVIDData As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtLast5thSVIDData As System.Windows.Forms.TextBox
    Friend WithEvents txtLast5thSVIDCommand As System.Windows.Forms.TextBox
    Friend WithEvents lblLast5thSVIDData As System.Windows.Forms.Label
    Friend WithEvents lblLast5thSVIDCommand As System.Windows.Forms.Label

End Class
