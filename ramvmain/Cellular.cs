// 007 RPSCellular: the cellular service, VPN, panel data, security level and history jobs as the
// main application runs them. The host gives the service its INI file and the operator's GUID, from
// which it loads its settings (the INI and the RPS database); here they come from the run's
// environment (scripts/setup.d/40-cellular.sh), as does the VPN settings file.
using System;
using System.Linq;
using BRATEZA.DataStorage;
using RPSCellular;
using CellularClient = RPSCellular.Cellular;

namespace ramvmain
{
    internal static class Cellular
    {
        public const string Usage = "settings | test [<password>] | activate <id> <segment IP> <plan> <account> <user> | plan <id> <plan> | suspend <id> | resume <id> | active <id> | lookup <id> | current <id> | plans [<plan>] | segments | sms <phone> <text> | tap <phone> <ip> <port> | tapb450 <phone> <ip> <port> <account> <panel type> | radio <id> | vpn [list | create|modify <id> <connection> <server> <user> <password> | delete <id>] | dial <vpn> <user> <password> | hangup <vpn> | panel <panel> [<cell>] | security <panel> | authority <operator> | card <number> | cardus1a <number> <length> | history <panel> <panel type> <name>";

        public static int Run(string[] args)
        {
            string job = args.Length > 0 ? args[0] : "";
            string[] a = args.Skip(1).ToArray();
            switch (job)
            {
                case "vpn":
                    return Vpn(a);
                case "dial":
                    return Print(new VPNService().ConnectToVPN(a[0], a[1], a[2]));
                case "hangup":
                    new VPNService().DisconnectFromVPN(a[0]);
                    return 0;
                case "panel":
                    PanelCellularData panel = new PanelCellularData();
                    panel.PanelGUID = a[0];
                    if (a.Length > 1)
                    {
                        panel.GetPanelCellularData(int.Parse(a[1]));
                    }
                    else
                    {
                        panel.LoadPanelCellularData();
                    }
                    return Print(string.Format("MEID {0} phone {1} IP {2} port {3} VPN {4}", panel.MEID, panel.PhoneNumber, panel.CellularIPAddress, panel.CellularPort, panel.UseVPN));
                case "security":
                    ReadSecurityLevel security = new ReadSecurityLevel();
                    security.ReadLoggedUserSecurityLevel(a[0]);
                    return Print(string.Format("operator {0} level {1}; minimum levels: basic {2} arming {3} disarming {4} door {5} mask {6}", security.OperatorGUID, security.UserAuthorityLevel,
                        security.DiagnosticsBasic, security.DiagnosticsAreaArming, security.DiagnosticsAreaDisarming, security.DiagnosticsDoor, security.MaskLevel));
                case "authority":
                    return Print(new ReadSecurityLevel().GETLoggedUserAuthorityLevel(a[0]));
                case "card":
                    ReadSecurityLevel card = new ReadSecurityLevel();
                    byte[] bytes = card.GetBytesForCardData(a[0]);
                    return Print(bytes == null ? "null" : BitConverter.ToString(bytes) + " " + card.GetCradDataValue(bytes));
                case "cardus1a":
                    ReadSecurityLevel us1a = new ReadSecurityLevel();
                    byte[] us1aBytes = us1a.GetBytesForCardDataForUS1A(a[0], int.Parse(a[1]));
                    return Print(BitConverter.ToString(us1aBytes) + " " + us1a.GetCradDataValueForUS1A(us1aBytes));
                case "history":
                    string guid = a[0], name = a[2];
                    int type = int.Parse(a[1]);
                    new clsHistory().ShowHistory(ref guid, ref type, ref name);
                    return 0;
            }
            CellularService service = new CellularService(Env("RPS_CELLULAR_INI"), Env("RPS_CELLULAR_OPERATOR"));
            string id = a.Length > 0 ? a[0] : null, ip = "", phone = "";
            switch (job)
            {
                case "settings":
                    WSStateInfo info = service.WSServiceInfo;
                    return Print(string.Format("URL {0} user {1} partner {2} proxy {3} global {4}:{5}", info.WebServiceURL, info.WSUser, info.WSPartnerID, info.UseProxy, service.GlobalIPAddress, service.GlobalPort));
                case "test":
                    if (a.Length > 0)
                    {
                        // The host's settings with another password, handed in as the host hands them.
                        service.WSServiceInfo.WSPassword = a[0];
                        service = CellularService.Create(service.WSServiceInfo);
                    }
                    string error;
                    CellularClient.WSConnectionStatus status = service.TestService(out error, true);
                    Console.WriteLine("{0} {1}", status, error);
                    return status == CellularClient.WSConnectionStatus.SUCCESS ? 0 : 1;
                case "activate":
                    return Print(service.Activate(id, a[1], a[2], a[3], a[4]));
                case "plan":
                    return Print(service.ConfigurePlan(id, int.Parse(a[1])));
                case "suspend":
                    return Print(service.SuspendPlan(id));
                case "resume":
                    return Print(service.UnsuspendPlan(id));
                case "active":
                    return Print(service.IsActivated(id));
                case "lookup":
                    bool found = service.GetPanelCellularDetailsFromMEID(ref id, ref ip, ref phone);
                    Console.WriteLine("IP {0} phone {1}", ip, phone);
                    return found ? 0 : 1;
                case "current":
                    int plan = 0;
                    bool suspended = false;
                    bool known = service.GetCurrentPlanID(id, ref plan, ref suspended);
                    Console.WriteLine("plan {0} suspended {1}", plan, suspended);
                    return known ? 0 : 1;
                case "plans":
                    CellularDataPlan[] plans = a.Length > 0 ? service.EnumeratePlans(int.Parse(a[0])) : service.EnumeratePlans();
                    foreach (CellularDataPlan p in plans ?? new CellularDataPlan[0])
                    {
                        Console.WriteLine("{0} {1} ({2}) {3} {4} MB, {5} SMS", p.PlanID, p.Name, p.SimpleName, p.PlanType, p.DataPlanMax, p.SMSMax);
                    }
                    return plans != null ? 0 : 1;
                case "segments":
                    IPSegments[] segments = service.EnumerateIPSegments();
                    foreach (IPSegments s in segments ?? new IPSegments[0])
                    {
                        Console.WriteLine("{0} {1} {2} {3}", s.IPSeg, s.Name, s.OperatorName, s.APN);
                    }
                    return segments != null ? 0 : 1;
                case "sms":
                    service.SendSMS(id, a[1]);
                    return 0;
                case "tap":
                    service.SendShoulderTap(id, a[1], a[2]);
                    return 0;
                case "tapb450":
                    service.SendShoulderTapB450(id, a[1], a[2], a[3], int.Parse(a[4]));
                    return 0;
                case "radio":
                    CellularClient.RadioTech radio = service.GetRadioType(ref id);
                    Console.WriteLine("{0} {1}", radio, id);
                    return 0;
            }
            Console.WriteLine("ramvmain cellular " + Usage);
            return 1;
        }

        private static string Env(string name)
        {
            return Environment.GetEnvironmentVariable(name);
        }

        private static int Vpn(string[] a)
        {
            VPNService vpn = new VPNService();
            vpn.ConfigPath = Env("RPS_CELLULAR_VPN");
            string job = a.Length > 0 ? a[0] : "list";
            if (job == "create" || job == "modify")
            {
                CVPNData data = CVPNData.Create();
                data.VPNID = a[1];
                data.VPNConnectionName = a[2];
                data.VPNServerName = a[3];
                data.VPNUserName = a[4];
                data.VPNPassword = a[5];
                data.Dirty = true;
                if (job == "create")
                {
                    vpn.CreateVPNData(data);
                }
                else
                {
                    vpn.ModifyVPNData(data);
                }
            }
            else if (job == "delete")
            {
                return Print(vpn.DeleteVPNData(a[1]));
            }
            int count = vpn.GetVPNConnectionCount();
            for (int i = 0; i < count; i++)
            {
                string vpnId = "", connection = "", server = "", user = "", password = "";
                vpn.GetVPNConnectionData(i, ref vpnId, ref connection, ref server, ref user, ref password);
                Console.WriteLine("{0} {1} {2} {3} {4}", vpnId, connection, server, user, password);
            }
            return 0;
        }

        private static int Print(object result)
        {
            Console.WriteLine(result);
            return result is bool && !(bool)result || result is CellularClient.VPNConnectStatus && (CellularClient.VPNConnectStatus)result != 0 ? 1 : 0;
        }
    }
}
