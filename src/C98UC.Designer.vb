<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C98UC
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblVout = New System.Windows.Forms.Label()
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.lblPart1 = New System.Windows.Forms.Label()
        Me.lblPart2 = New System.Windows.Forms.Label()
        Me.picRead = New System.Windows.Forms.PictureBox()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblVout
        '
        Me.lblVout.AutoSize = True
        Me.lblVout.BackColor = System.Drawing.Color.Gainsboro
        Me.lblVout.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVout.ForeColor = System.Drawing.Color.Black
        Me.lblVout.Location = New System.Drawing.Point(81, 10)
        Me.lblVout.Name = "lblVout"
        Me.lblVout.Size = New System.Drawing.Size(98, 20)
        Me.lblVout.TabIndex = 949
        Me.lblVout.Text = "Compliant to"
        Me.lblVout.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 105)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 287)
        Me.txtHelp.TabIndex = 948
        Me.txtHelp.Text = ""
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(99, 410)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 947
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'lblPart1
        '
        Me.lblPart1.AutoSize = True
        Me.lblPart1.BackColor = System.Drawing.Color.Gainsboro
        Me.lblPart1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPart1.ForeColor = System.Drawing.Color.Black
        Me.lblPart1.Location = New System.Drawing.Point(21, 41)
        Me.lblPart1.Name = "lblPart1"
        Me.lblPart1.Size = New System.Drawing.Size(218, 16)
        Me.lblPart1.TabIndex = 950
        Me.lblPart1.Text = "PMBus Specification Part I - Rev 1.x"
        Me.lblPart1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPart2
        '
        Me.lblPart2.AutoSize = True
        Me.lblPart2.BackColor = System.Drawing.Color.Gainsboro
        Me.lblPart2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPart2.ForeColor = System.Drawing.Color.Black
        Me.lblPart2.Location = New System.Drawing.Point(21, 57)
        Me.lblPart2.Name = "lblPart2"
        Me.lblPart2.Size = New System.Drawing.Size(221, 16)
        Me.lblPart2.TabIndex = 951
        Me.lblPart2.Text = "PMBus Specification Part II - Rev 1.x"
        Me.lblPart2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(163, 413)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 952
        Me.picRead.TabStop = False
        '
        'C98UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.lblPart2)
        Me.Controls.Add(Me.lblPart1)
        Me.Controls.Add(Me.lblVout)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.btnRead)
        Me.Name = "C98UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblVout As System.Windows.Forms.Label
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents lblPart1 As System.Windows.Forms.Label
    Friend WithEvents lblPart2 As System.Windows.Forms.Label
    Friend WithEvents picRead As System.Windows.Forms.PictureBox

End Class
