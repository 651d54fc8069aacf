''' <summary>
''' The ControlStyles flags FlickerFreeListView sets, by the names it uses (BelbeTia.Opaque etc.).
''' </summary>
Public Module ControlStyleNames
    Public Const Opaque As ControlStyles = ControlStyles.Opaque
    Public Const OptimizedDoubleBuffer As ControlStyles = ControlStyles.OptimizedDoubleBuffer
    Public Const ResizeRedraw As ControlStyles = ControlStyles.ResizeRedraw
    Public Const AllPaintingInWmPaint As ControlStyles = ControlStyles.AllPaintingInWmPaint
    Public Const EnableNotifyMessage As ControlStyles = ControlStyles.EnableNotifyMessage
End Module
