/*
 * Declares a parameterless receive delegate and a matching callback interface.
 */
using DalleLix;

namespace DalleLix
{
    public delegate void ReceiveDelegate();
    public interface ReceiveEvents
    {
        void OnReceive();
    }
}
