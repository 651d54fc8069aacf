''' <summary>
''' Part number of a chip from the product-ID byte the bus scan reports (the IDs ValidPartNumber accepts).
''' The AVSBus parts are those whose product-ID register reads 6A, 6C, 76, 7C, 8D or 8E. The silicon version
''' refines a part afterwards at the scan (XDPE132G5A..H, IR35221R1, IR35219R0); one part number per ID here.
''' </summary>
Public Module ProductIdModule

    Public Function IDtoPN(ByVal productId As Byte, ByVal silicon As Byte) As String
        Select Case productId
            Case Asc("0") : Return PN_IR38060
            Case Asc("2") : Return PN_IR38062
            Case Asc("3") : Return PN_IR38063
            Case Asc("4") : Return PN_IR38064
            Case Asc("j") : Return PN_IR35221
            Case Asc("k") : Return PN_IR35220
            Case Asc("l") : Return PN_IR35223
            Case Asc("v") : Return PN_IR35219
            Case Asc("|") : Return PN_XDPE132G5A
            Case &H8D : Return PN_XDPE162C5
            Case &H8E : Return PN_XDPE162G5
            Case Else : Return ""
        End Select
    End Function

End Module
