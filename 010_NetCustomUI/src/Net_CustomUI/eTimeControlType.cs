/*
 * Two time control types, HHMM and MMSS, numbered 0 and 1.
 */
namespace Net_CustomUI
{
    public enum eTimeControlType
    {
        HHMM = 0,
        MMSS = 1,
    }
}
