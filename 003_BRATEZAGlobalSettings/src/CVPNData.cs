namespace BRATEZA.DataStorage
{
    /// <summary>
    /// One VPN connection of the settings file (007 VPNService): its id, connection name, server,
    /// user and password (held decrypted). Dirty is false while the record matches the file.
    /// </summary>
    public class CVPNData
    {
        public static CVPNData Create()
        {
            return new CVPNData();
        }

        public string VPNID { get; set; }
        public string VPNConnectionName { get; set; }
        public string VPNServerName { get; set; }
        public string VPNUserName { get; set; }
        public string VPNPassword { get; set; }
        public bool Dirty { get; set; }
    }
}
