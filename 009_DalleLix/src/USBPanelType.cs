/*
 * Names the USB panel kinds; GetUS1BPortNumber requests the US1B type.
 */
namespace DalleLix
{
    public enum USBPanelType
    {
        US1B = 0x00,
        US1A = 0x01
    }
}
