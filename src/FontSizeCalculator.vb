''' <summary>
''' Font for a control of the design-wizard panels: the designer sizes are for a 96 dpi screen and
''' are scaled back to it on a screen of another resolution.
''' </summary>
Public Module FontSizeCalculator
    Public Function CalculateFontSize(ByVal font As Font) As Font
        Dim dpi As Single
        Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            dpi = g.DpiY
        End Using
        Return New Font(font.FontFamily, font.Size * 96.0F / dpi, font.Style, font.Unit)
    End Function
End Module
