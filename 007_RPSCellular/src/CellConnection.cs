/*
 * Holds what Query reads from the first matching device record: IP address, phone number, and the
 * normalized ID it searched with.
 */
namespace RPSCellular
{
    class CellConnection
    {
        string m_ip;
        string m_phoneNumber;
        string m_MEID;

        public string IP
        {
            get { return m_ip; }
            set { m_ip = value; }
        }

        public string PhoneNumber
        {
            get { return m_phoneNumber; }
            set { m_phoneNumber = value; }
        }

        public string MEID
        {
            get { return m_MEID; }
            set { m_MEID = value; }
        }
    }
}
