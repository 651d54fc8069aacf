Public Module EvsanorPublic
    ''' <summary>
    ''' Indexed (slot, address): slots 0-15, addresses 0-3071, two hex digits each.
    ''' </summary>
    Public EvsanorConfigData(15, 3071) As String
    Public EvsanorMultipleImages As Boolean = False
End Module
