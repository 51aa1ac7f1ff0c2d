namespace Net_CustomUI
{
    /// <summary>
    /// The point types of frmPointType_Response, numbered as its point type lists hold them.
    /// </summary>
    public enum PointType
    {
        Hour24 = 0x00,
        PartOn = 0x01,
        Interior = 0x02,
        InteriorFollower = 0x03,
        keyswitchMaintained = 0x04,
        keyswitchMomentary = 0x05,
        OpenClosePoint = 0x06,
        FirePoint = 0x0A,
        AccessoryACSupervision = 0x0B,
        GasPoint = 0x0C,
        CustomFunction = 0x0D,
    }
}
