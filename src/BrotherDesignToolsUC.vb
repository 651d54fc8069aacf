''' <summary>Design Tools tab of BrotherDeviceUC: the Brother design forms.</summary>
Public Class BrotherDesignToolsUC
    Inherits TileMenuUC

    Public Sub New()
        ' Each tile gets a title, a subtitle, an image, a colour and a lambda that returns a new
        ' form. Building this menu creates none of the seven forms itself, and each call of a
        ' lambda gives a fresh instance, so no form state carries over between openings.
        MyBase.New()
        AddTile("Device Settings", "RSENSE, IIN OC, VOUT OV, ORFET and VDRV", My.Resources.System, Color.FromArgb(251, 176, 65), Function() New BrotherDeviceSettings)
        AddTile("Device Operating Mode", "ISENIN fault checking", My.Resources.Mode, Color.FromArgb(23, 93, 116), Function() New BrotherDeviceOperatingMode)
        AddTile("I2C Addressing", "I2C address and resistor offset", My.Resources.Resistor_Address_Offset, Color.FromArgb(0, 100, 50), Function() New BrotherI2CAddressing)
        AddTile("ISEN/IIN Settings", "ISENIN thresholds", My.Resources.Isense, Color.FromArgb(59, 123, 147), Function() New BrotherISENINSettings)
        AddTile("Offset Adjustment", "IOB offset trims", My.Resources.Offset, Color.FromArgb(88, 23, 109), Function() New BrotherOffsetAdjustment)
        ' The decoder and comparator tiles come last, after the five design forms, so the menu
        ' order is set by the order of these calls.
        AddTile("Register Map Decoder", "Register data and information", My.Resources.UT_DTB, Color.FromArgb(177, 35, 48), Function() New BrotherRegMapDecoder)
        AddTile("Comparator", "Compare two register maps", My.Resources.Comparison, Color.FromArgb(196, 96, 1), Function() New BrotherComparator)
    End Sub

End Class
