<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HE2UC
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
        Me.grpAcadiaR1BE2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtLastSVIDData = New System.Windows.Forms.TextBox()
        Me.txtLastSVIDCommand = New System.Windows.Forms.TextBox()
        Me.lblLastSVIDData = New System.Windows.Forms.Label()
        Me.lblLastSVIDCommand = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLast2ndSVIDData = New System.Windows.Forms.TextBox()
        Me.txtLast2ndSVIDCommand = New System.Windows.Forms.TextBox()
        Me.lblLast2ndSVIDData = New System.Windows.Forms.Label()
        Me.lblLast2ndSVIDCommand = New System.Windows.Forms.Label()
        Me.grpAcadiaR0AE2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt2ndLastSVIDData = New System.Windows.Forms.TextBox()
        Me.txt2ndLastSVIDCommand = New System.Windows.Forms.TextBox()
        Me.lbl2ndLastSVIDData = New System.Windows.Forms.Label()
        Me.lbl2ndLastSVIDCommand = New System.Windows.Forms.Label()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAcadiaR1BE2.SuspendLayout()
        Me.grpAcadiaR0AE2.SuspendLayout()
        Me.SuspendLayout()
        '
        'picWrite
        '
        Me.picWrite.Location = New System.Drawing.Point(206, 410)
        Me.picWrite.Name = "picWrite"
        Me.picWrite.Size = New System.Drawing.Size(22, 22)
        Me.picWrite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWrite.TabIndex = 979
        Me.picWrite.TabStop = False
        Me.picWrite.Visible = False
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(96, 410)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 978
        Me.picRead.TabStop = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 144)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 245)
        Me.txtHelp.TabIndex = 977
        Me.txtHelp.Text = ""
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(32, 407)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 976
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.SystemColors.Control
        Me.btnWrite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(142, 407)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(59, 27)
        Me.btnWrite.TabIndex = 975
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = False
        Me.btnWrite.Visible = False
        '
        'grpAcadiaR1BE2
        '
        Me.grpAcadiaR1BE2.Controls.Add(Me.Label3)
        Me.grpAcadiaR1BE2.Controls.Add(Me.Label4)
        Me.grpAcadiaR1BE2.Controls.Add(Me.txtLastSVIDData)
        Me.grpAcadiaR1BE2.Controls.Add(Me.txtLastSVIDCommand)
        Me.grpAcadiaR1BE2.Controls.Add(Me.lblLastSVIDData)
        Me.grpAcadiaR1BE2.Controls.Add(Me.lblLastSVIDCommand)
        Me.grpAcadiaR1BE2.Controls.Add(Me.Label2)
        Me.grpAcadiaR1BE2.Controls.Add(Me.Label1)
        Me.grpAcadiaR1BE2.Controls.Add(Me.txtLast2ndSVIDData)
        Me.grpAcadiaR1BE2.Controls.Add(Me.txtLast2ndSVIDCommand)
        Me.grpAcadiaR1BE2.Controls.Add(Me.lblLast2ndSVIDData)
        Me.grpAcadiaR1BE2.Controls.Add(Me.lblLast2ndSVIDCommand)
        Me.grpAcadiaR1BE2.Location = New System.Drawing.Point(1, 3)
        Me.grpAcadiaR1BE2.Name = "grpAcadiaR1BE2"
        Me.grpAcadiaR1BE2.Size = New System.Drawing.Size(256, 135)
        Me.grpAcadiaR1BE2.TabIndex = 992
        Me.grpAcadiaR1BE2.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(170, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(12, 13)
        Me.Label3.TabIndex = 1003
        Me.Label3.Text = "x"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(170, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 13)
        Me.Label4.TabIndex = 1002
        Me.Label4.Text = "x"
        '
        'txtLastSVIDData
        '
        Me.txtLastSVIDData.Location = New System.Drawing.Point(185, 43)
        Me.txtLastSVIDData.Name = "txtLastSVIDData"
        Me.txtLastSVIDData.Size = New System.Drawing.Size(54, 20)
        Me.txtLastSVIDData.TabIndex = 1001
        Me.txtLastSVIDData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLastSVIDCommand
        '
        Me.txtLastSVIDCommand.Location = New System.Drawing.Point(185, 18)
        Me.txtLastSVIDCommand.Name = "txtLastSVIDCommand"
        Me.txtLastSVIDCommand.Size = New System.Drawing.Size(54, 20)
        Me.txtLastSVIDCommand.TabIndex = 1000
        Me.txtLastSVIDCommand.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLastSVIDData
        '
        Me.lblLastSVIDData.AutoSize = True
        Me.lblLastSVIDData.Location = New System.Drawing.Point(17, 46)
        Me.lblLastSVIDData.Name = "lblLastSVIDData"
        Me.lblLastSVIDData.Size = New System.Drawing.Size(81, 13)
        Me.lblLastSVIDData.TabIndex = 999
        Me.lblLastSVIDData.Text = "Last SVID Data"
        '
        'lblLastSVIDCommand
        '
        Me.lblLastSVIDCommand.AutoSize = True
        Me.lblLastSVIDCommand.Location = New System.Drawing.Point(17, 21)
        Me.lblLastSVIDCommand.Name = "lblLastSVIDCommand"
        Me.lblLastSVIDCommand.Size = New System.Drawing.Size(105, 13)
        Me.lblLastSVIDCommand.TabIndex = 998
        Me.lblLastSVIDCommand.Text = "Last SVID Command"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(170, 110)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 13)
        Me.Label2.TabIndex = 997
        Me.Label2.Text = "x"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(170, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(12, 13)
        Me.Label1.TabIndex = 996
        Me.Label1.Text = "x"
        '
        'txtLast2ndSVIDData
        '
        Me.txtLast2ndSVIDData.Location = New System.Drawing.Point(185, 107)
        Me.txtLast2ndSVIDData.Name = "txtLast2ndSVIDData"
        Me.txtLast2ndSVIDData.Size = New System.Drawing.Size(54, 20)
        Me.txtLast2ndSVIDData.TabIndex = 995
        Me.txtLast2ndSVIDData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLast2ndSVIDCommand
        '
        Me.txtLast2ndSVIDCommand.Location = New System.Drawing.Point(185, 82)
        Me.txtLast2ndSVIDCommand.Name = "txtLast2ndSVIDCommand"
        Me.txtLast2ndSVIDCommand.Size = New System.Drawing.Size(54, 20)
        Me.txtLast2ndSVIDCommand.TabIndex = 994
        Me.txtLast2ndSVIDCommand.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLast2ndSVIDData
        '
        Me.lblLast2ndSVIDData.AutoSize = True
        Me.lblLast2ndSVIDData.Location = New System.Drawing.Point(17, 110)
        Me.lblLast2ndSVIDData.Name = "lblLast2ndSVIDData"
        Me.lblLast2ndSVIDData.Size = New System.Drawing.Size(114, 13)
        Me.lblLast2ndSVIDData.TabIndex = 993
        Me.lblLast2ndSVIDData.Text = "2nd to Last SVID Data"
        '
        'lblLast2ndSVIDCommand
        '
        Me.lblLast2ndSVIDCommand.AutoSize = True
        Me.lblLast2ndSVIDCommand.Location = New System.Drawing.Point(17, 85)
        Me.lblLast2ndSVIDCommand.Name = "lblLast2ndSVIDCommand"
        Me.lblLast2ndSVIDCommand.Size = New System.Drawing.Size(138, 13)
        Me.lblLast2ndSVIDCommand.TabIndex = 992
        Me.lblLast2ndSVIDCommand.Text = "2nd to Last SVID Command"
        '
        'grpAcadiaR0AE2
        '
        Me.grpAcadiaR0AE2.Controls.Add(Me.Label5)
        Me.grpAcadiaR0AE2.Controls.Add(Me.Label6)
        Me.grpAcadiaR0AE2.Controls.Add(Me.txt2ndLastSVIDData)
        Me.grpAcadiaR0AE2.Controls.Add(Me.txt2ndLastSVIDCommand)
        Me.grpAcadiaR0AE2.Controls.Add(Me.lbl2ndLastSVIDData)
        Me.grpAcadiaR0AE2.Controls.Add(Me.lbl2ndLastSVIDCommand)
        Me.grpAcadiaR0AE2.Location = New System.Drawing.Point(1, 144)
        Me.grpAcadiaR0AE2.Name = "grpAcadiaR0AE2"
        Me.grpAcadiaR0AE2.Size = New System.Drawing.Size(256, 72)
        Me.grpAcadiaR0AE2.TabIndex = 993
        Me.grpAcadiaR0AE2.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(170, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 13)
        Me.Label5.TabIndex = 1003
        Me.Label5.Text = "x"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(170, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 13)
        Me.Label6.TabIndex = 1002
        Me.Label6.Text = "x"
        '
        'txt2ndLastSVIDData
        '
        Me.txt2ndLastSVIDData.Location = New System.Drawing.Point(185, 43)
        Me.txt2ndLastSVIDData.Name = "txt2ndLastSVIDData"
        Me.txt2ndLastSVIDData.Size = New System.Drawing.Size(54, 20)
        Me.txt2ndLastSVIDData.TabIndex = 1001
        Me.txt2ndLastSVIDData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2ndLastSVIDCommand
        '
        Me.txt2ndLastSVIDCommand.Location = New System.Drawing.Point(185, 18)
        Me.txt2ndLastSVIDCommand.Name = "txt2ndLastSVIDCommand"
        Me.txt2ndLastSVIDCommand.Size = New System.Drawing.Size(54, 20)
        Me.txt2ndLastSVIDCommand.TabIndex = 1000
        Me.txt2ndLastSVIDCommand.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl2ndLastSVIDData
        '
        Me.lbl2ndLastSVIDData.AutoSize = True
        Me.lbl2ndLastSVIDData.Location = New System.Drawing.Point(17, 46)
        Me.lbl2ndLastSVIDData.Name = "lbl2ndLastSVIDData"
        Me.lbl2ndLastSVIDData.Size = New System.Drawing.Size(102, 13)
        Me.lbl2ndLastSVIDData.TabIndex = 999
        Me.lbl2ndLastSVIDData.Text = "2nd Last SVID Data"
        '
        'lbl2ndLastSVIDCommand
        '
        Me.lbl2ndLastSVIDCommand.AutoSize = True
        Me.lbl2ndLastSVIDCommand.Location = New System.Drawing.Point(17, 21)
        Me.lbl2ndLastSVIDCommand.Name = "lbl2ndLastSVIDCommand"
        Me.lbl2ndLastSVIDCommand.Size = New System.Drawing.Size(126, 13)
        Me.lbl2ndLastSVIDCommand.TabIndex = 998
        Me.lbl2ndLastSVIDCommand.Text = "2nd Last SVID Command"
        '
        'HE2UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.grpAcadiaR0AE2)
        Me.Controls.Add(Me.grpAcadiaR1BE2)
        Me.Controls.Add(Me.picWrite)
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Name = "HE2UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAcadiaR1BE2.ResumeLayout(False)
        Me.grpAcadiaR1BE2.PerformLayout()
        Me.grpAcadiaR0AE2.ResumeLayout(False)
        Me.grpAcadiaR0AE2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picWrite As System.Windows.Forms.PictureBox
    Friend WithEvents picRead As System.Windows.Forms.PictureBox
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents grpAcadiaR1BE2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtLastSVIDData As System.Windows.Forms.TextBox
    Friend WithEvents txtLastSVIDCommand As System.Windows.Forms.TextBox
    Friend WithEvents lblLastSVIDData As System.Windows.Forms.Label
    Friend WithEvents lblLastSVIDCommand As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLast2ndSVIDData As System.Windows.Forms.TextBox
    Friend WithEvents txtLast2ndSVIDCommand As System.Windows.Forms.TextBox
    Friend WithEvents lblLast2ndSVIDData As System.Windows.Forms.Label
    Friend WithEvents lblLast2ndSVIDCommand As System.Windows.Forms.Label
    Friend WithEvents grpAcadiaR0AE2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt2ndLastSVIDData As System.Windows.Forms.TextBox
    Friend WithEvents txt2ndLastSVIDCommand As System.Windows.Forms.TextBox
    Friend WithEvents lbl2ndLastSVIDData As System.Windows.Forms.Label
    Friend WithEvents lbl2ndLastSVIDCommand As System.Windows.Forms.Label

End Class
