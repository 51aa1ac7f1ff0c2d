/*
 * Transport contract that Network opens, sends through, receives from and closes; the ref
 * parameters let an implementation write values back to the caller.
 */
namespace DalleLix
{
    public interface IConnectProtocol
    {
        int RemotePort { get; }
        
        void Open(ref string port, ref int timeOut);

        void Close();

        int Send(ref object data, ref string ip, ref string port, DalleLix.Network.IPVersion ipVersion);

        int Receive(ref object data, ref string ip);
    }
}
