' Displays one loop's status as a title plus input and output voltage and current, Vcc and
' temperature labels, each with an optional icon and tooltip, and a power button image. Every
' public property is write-only and copies its value straight into a child control, so the control
' keeps no readings and callers cannot read them back. Tooltips use a larger bold font: the Popup
' handler sizes each tooltip for that font, and the Draw handler then paints the text into that
' size.
Option Strict On
Option Explicit On

Public Class LoopStatusUC
    ''' <summary>
    ''' Shared by the Popup and Draw handlers. Both must measure and paint with the same font, or
    ''' the text would not fit the box sized for it.
    ''' </summary>
    Private ToolTipFont As New Font("Arial", 12, FontStyle.Bold)
    Public WriteOnly Property Title As String
        Set(value As String)
            Me.lblTitle.Text = value
        End Set
    End Property

    Public WriteOnly Property TitleColor As Color
        Set(value As Color)
            Me.lblTitle.BackColor = value
        End Set
    End Property

    Public WriteOnly Property Vin As String
        Set(value As String)
            Me.lblVin.Text = value
        End Set
    End Property
    Public WriteOnly Property Iin As String
        Set(value As String)
            Me.lblIin.Text = value
        End Set
    End Property

    Public WriteOnly Property Vout As String
        Set(value As String)
            Me.lblVout.Text = value
        End Set
    End Property

    Public WriteOnly Property Iout As String
        Set(value As String)
            Me.lblIout.Text = value
        End Set
    End Property
    Public WriteOnly Property Vcc As String
        Set(value As String)
            Me.lblVcc.Text = value
        End Set
    End Property
    Public WriteOnly Property Temp As String
        Set(value As String)
            Me.lblTemp.Text = value
        End Set
    End Property

    Public WriteOnly Property PowerImage As Image
        Set(value As Image)
            Me.btnPower.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Fault text has no label of its own. It becomes the title label's tooltip, shown when
    ''' hovering over the title.
    ''' </summary>
    Public WriteOnly Property Fault As String
        Set(value As String)
            Me.ToolTip1.SetToolTip(Me.lblTitle, value)
        End Set
    End Property

    Public WriteOnly Property VinImage As Image
        Set(value As Image)
            Me.lblVin.Image = value
        End Set
    End Property

    Public WriteOnly Property IinImage As Image
        Set(value As Image)
            Me.lblIin.Image = value
        End Set
    End Property

    Public WriteOnly Property VccImage As Image
        Set(value As Image)
            Me.lblVcc.Image = value
        End Set
    End Property
    Public WriteOnly Property VoutImage As Image
        Set(value As Image)
            Me.lblVout.Image = value
        End Set
    End Property
    Public WriteOnly Property IoutImage As Image
        Set(value As Image)
            Me.lblIout.Image = value
        End Set
    End Property
    Public WriteOnly Property TempImage As Image
        Set(value As Image)
            Me.lblTemp.Image = value
        End Set
    End Property

    ''' <summary>
    ''' This only toggles the arrow label's visibility.
    ''' </summary>
    Public WriteOnly Property EnableArrow As Boolean
        Set(value As Boolean)
            Me.lblArrow.Visible = value
        End Set
    End Property
    ''' <summary>
    ''' Each tooltip setter attaches text to one reading's label through the single shared ToolTip1.
    ''' A new value replaces that label's previous text.
    ''' </summary>
    Public WriteOnly Property VinTooltip As String
        Set(value As String)

            Me.ToolTip1.SetToolTip(Me.lblVin, value)
        End Set
    End Property

    Public WriteOnly Property IinTooltip As String
        Set(value As String)

            Me.ToolTip1.SetToolTip(Me.lblIin, value)
        End Set
    End Property

    Public WriteOnly Property VccTooltip As String
        Set(value As String)
            Me.ToolTip1.SetToolTip(Me.lblVcc, value)
        End Set
    End Property

    Public WriteOnly Property VoutTooltip As String
        Set(value As String)
            Me.ToolTip1.SetToolTip(Me.lblVout, value)
        End Set
    End Property

    Public WriteOnly Property IoutTooltip As String
        Set(value As String)
            Me.ToolTip1.SetToolTip(Me.lblIout, value)
        End Set
    End Property

    Public WriteOnly Property TempTooltip As String
        Set(value As String)

            Me.ToolTip1.SetToolTip(Me.lblTemp, value)
        End Set
    End Property

    Private Sub ToolTip1_Draw(sender As Object, e As System.Windows.Forms.DrawToolTipEventArgs) Handles ToolTip1.Draw
        'Draw the standard background and border.
        e.DrawBackground()
        e.DrawBorder()
        ' Painting into e.Bounds makes DrawString wrap and clip the text to the size the Popup
        ' handler chose.
        e.Graphics.DrawString(e.ToolTipText, ToolTipFont, Brushes.Black, e.Bounds)
    End Sub


    Private Sub ToolTip1_Popup(sender As Object, e As System.Windows.Forms.PopupEventArgs) Handles ToolTip1.Popup
        ' This runs before the tooltip appears. It measures the text of whichever control
        ' triggered the tooltip, using ToolTipFont, so the box fits the larger font instead of the
        ' standard one.
        e.ToolTipSize = TextRenderer.MeasureText(Me.ToolTip1.GetToolTip(e.AssociatedControl), ToolTipFont)
    End Sub

End Class
