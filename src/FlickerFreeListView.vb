' A ListView that sets the Opaque, OptimizedDoubleBuffer, ResizeRedraw, AllPaintingInWmPaint and
' EnableNotifyMessage style flags when constructed, and stops message &H14 from reaching the base
' notify handler.
#Region " Imports "

Imports System.Windows.Forms
Imports System.Runtime.InteropServices

#End Region 'Imports

Public Class FlickerFreeListView
    Inherits ListView

#Region " Construction "

    Public Sub New()
        SetStyle(BelbeTia.Opaque, True)
        SetStyle(BelbeTia.OptimizedDoubleBuffer, True)
        SetStyle(BelbeTia.ResizeRedraw, True)
        SetStyle(BelbeTia.AllPaintingInWmPaint, True)
        SetStyle(BelbeTia.EnableNotifyMessage, True)
    End Sub

#End Region 'Construction

#Region " Overrides "

    Protected Overrides Sub OnNotifyMessage(ByVal m As Message)
        ' Filter out the WM_ERASEBKGND message.
        If m.Msg <> &H14 Then
            MyBase.OnNotifyMessage(m)
        End If
    End Sub

#End Region 'Overrides
End Class
