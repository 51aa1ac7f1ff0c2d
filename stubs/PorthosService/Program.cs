// Stand-in for the cellular operator's "Porthos" SOAP web service (PorthosWSF2.asmx) that 007
// RPSCellular calls: SOAP 1.1, document/literal, namespace https://www.wyless.net/, on 127.0.0.1.
// Every operation checks the Credential header (Authenticate answers an empty version to wrong
// credentials, the others a SOAP fault). The modems it activates are kept in memory with their
// address, phone number, plan and suspension, so that one call's change shows in the next; Search
// runs over them, the partner's price plans and the network segments of the catalogue file; each
// SMS it is asked to send is appended to the SMS log as "<MSISDN><tab><text>". A GET answers 200.
// Usage: PorthosService <port> <login> <password> <partnerId> <catalogue> <sms log>
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace PorthosService
{
    internal class Modem
    {
        public string Id, Network, Phone, IP, PlanId;
        public bool Active;
    }

    internal static class Program
    {
        private static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        private static readonly XNamespace Ns = "https://www.wyless.net/";
        private static readonly XNamespace Xsi = "http://www.w3.org/2001/XMLSchema-instance";
        private static readonly List<Modem> Modems = new List<Modem>();
        private static readonly Dictionary<string, string> Plans = new Dictionary<string, string>();
        private static readonly List<string[]> Segments = new List<string[]>();
        private static readonly Dictionary<string, int> NextHost = new Dictionary<string, int>();
        private static string login, password, partnerId, smsLog;
        private static int batches;

        private static void Main(string[] args)
        {
            login = args[1];
            password = args[2];
            partnerId = args[3];
            smsLog = args[5];
            foreach (string line in File.ReadAllLines(args[4]).Where(l => l.Length > 0 && l[0] != '#'))
            {
                string[] words = line.Split(new[] { ' ' }, 3);
                if (words[0] == "plan")
                {
                    Plans[words[1]] = words[2];
                }
                else
                {
                    Segments.Add(line.Split(' ').Skip(1).ToArray());
                }
            }
            HttpListener listener = new HttpListener();
            listener.Prefixes.Add("http://127.0.0.1:" + args[0] + "/");
            listener.Start();
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                XElement reply;
                context.Response.StatusCode = 200;
                if (context.Request.HttpMethod == "GET")
                {
                    reply = new XElement("html", new XElement("body", "PorthosWSF2 web service"));
                }
                else
                {
                    try
                    {
                        reply = Envelope(Answer(XDocument.Load(context.Request.InputStream).Root));
                    }
                    catch (Exception ex)
                    {
                        context.Response.StatusCode = 500;
                        reply = Envelope(new XElement(Soap + "Fault", new XElement("faultcode", "soap:Client"), new XElement("faultstring", ex.Message)));
                    }
                }
                byte[] body = Encoding.UTF8.GetBytes(reply.ToString(SaveOptions.DisableFormatting));
                context.Response.ContentType = "text/xml; charset=utf-8";
                context.Response.ContentLength64 = body.Length;
                context.Response.OutputStream.Write(body, 0, body.Length);
                context.Response.Close();
            }
        }

        private static XElement Envelope(XElement body)
        {
            return new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap), new XAttribute(XNamespace.Xmlns + "xsi", Xsi), new XElement(Soap + "Body", body));
        }

        private static string Value(XElement parent, string name)
        {
            return (string)parent.Element(Ns + name) ?? "";
        }

        private static XElement Answer(XElement envelope)
        {
            XElement call = envelope.Element(Soap + "Body").Elements().First();
            string op = call.Name.LocalName;
            XElement credential = envelope.Elements(Soap + "Header").Elements(Ns + "Credential").FirstOrDefault();
            bool known = credential != null && Value(credential, "Login") == login && Value(credential, "Password") == password && Value(credential, "PartnerId") == partnerId;
            if (op == "Authenticate")
            {
                return Reply(op, known ? "1.0" : "");
            }
            if (!known)
            {
                throw new Exception("Authentication failed: unknown login, password or partner id");
            }
            XElement input = call.Elements().FirstOrDefault();
            IEnumerable<XElement> items = input != null ? input.Elements() : Enumerable.Empty<XElement>();
            switch (op)
            {
                case "Search":
                    return Reply(op, new XElement(Ns + "records", Search(Value(call, "searchTable"), Value(call, "queryFilters"))));
                case "SingleSendSMS":
                    File.AppendAllText(smsLog, Value(input, "MSISDN") + "\t" + Value(input, "TextMessage") + "\n");
                    return Response(op, "Success", "Sent");
                case "SingleActivateSIM":
                    return Response(op, Activate(Value(input, "SIMNo"), "GSM", Value(input, "PricePlanId"), Value(input, "SegmentIP")));
                case "SingleChangePlan":
                    return Response(op, ChangePlan(Find(Value(input, "SIMNo"), null), Value(input, "PricePlanId")));
                case "SingleSuspendSIM":
                case "SingleRestoreSIM":
                    return Response(op, SetActive(Find(Value(input, "SIMNo"), null), op == "SingleRestoreSIM"));
                case "SingleSIMInquiry":
                case "SingleCDMAInquiry":
                    Modem modem = op == "SingleSIMInquiry" ? Find(Value(input, "SIMNo"), null) : Find(null, Value(input, "Connection"));
                    return modem == null ? Response(op, "Failed", "Not Found") : Response(op, "Success", modem.Active ? "Active" : "Suspended");
                case "BulkActivateCDMA":
                    return Bulk(op, items.Select(i => Activate(Value(i, "NetworkID"), "CDMA", Value(i, "PricePlanId"), Value(i, "SegmentIP"))));
                case "BulkChangePlanCDMA":
                    return Bulk(op, items.Select(i => ChangePlan(Find(null, Value(i, "Connection")), Value(i, "PricePlanId"))));
                case "BulkSuspendCDMA":
                case "BulkRestoreCDMA":
                    return Bulk(op, items.Select(i => SetActive(Find(null, Value(i, "Connection")), op == "BulkRestoreCDMA")));
            }
            throw new Exception("Operation " + op + " is not offered by this service");
        }

        private static XElement Reply(string op, params object[] result)
        {
            return new XElement(Ns + (op + "Response"), new XAttribute("xmlns", Ns.NamespaceName), new XElement(Ns + (op + "Result"), result));
        }

        private static XElement Response(string op, params string[] resultAndStatus)
        {
            return Reply(op, new XElement(Ns + "Result", resultAndStatus[0]), new XElement(Ns + "Status", resultAndStatus[1]));
        }

        // A batch is taken at once: In-Progress when every item was accepted.
        private static XElement Bulk(string op, IEnumerable<string[]> results)
        {
            string[] failed = results.ToList().FirstOrDefault(r => r[0] != "Success");
            return Reply(op, new XElement(Ns + "BatchId", "BATCH" + ++batches), new XElement(Ns + "Result", failed == null ? "In-Progress" : "Failed"));
        }

        private static Modem Find(string id, string phone)
        {
            return Modems.FirstOrDefault(m => m.Id == id || m.Phone == phone);
        }

        private static string[] Activate(string id, string network, string planId, string segmentIP)
        {
            string[] segment = Segments.FirstOrDefault(s => s[0] == segmentIP);
            if (id == "" || segment == null || !Plans.ContainsKey(planId))
            {
                return new[] { "Failed", "Unknown device, segment or price plan" };
            }
            Modem modem = Find(id, null);
            if (modem == null)
            {
                // The next host address of the segment, and the next phone number of the service.
                int host;
                NextHost.TryGetValue(segmentIP, out host);
                NextHost[segmentIP] = ++host;
                byte[] ip = IPAddress.Parse(segmentIP).GetAddressBytes();
                ip[2] += (byte)(host / 256);
                ip[3] += (byte)(host % 256);
                modem = new Modem { Id = id, Network = network, IP = new IPAddress(ip).ToString(), Phone = (5550100000L + Modems.Count + 1).ToString() };
                Modems.Add(modem);
            }
            modem.PlanId = planId;
            modem.Active = true;
            return new[] { "Success", "Active" };
        }

        private static string[] ChangePlan(Modem modem, string planId)
        {
            if (modem == null || !Plans.ContainsKey(planId))
            {
                return new[] { "Failed", "Unknown device or price plan" };
            }
            modem.PlanId = planId;
            return new[] { "Success", modem.Active ? "Active" : "Suspended" };
        }

        private static string[] SetActive(Modem modem, bool active)
        {
            if (modem == null)
            {
                return new[] { "Failed", "Not Found" };
            }
            modem.Active = active;
            return new[] { "Success", active ? "Active" : "Suspended" };
        }

        // The filters the client sends: "SIMID = '<id>'" and "COMPANYID = <id> AND ..."; the
        // network segments are searched without one.
        private static IEnumerable<XElement> Search(string table, string filter)
        {
            switch (table)
            {
                case "MobileConnections":
                    string id = Regex.Match(filter, @"SIMID = '((?:[^']|'')*)'").Groups[1].Value.Replace("''", "'");
                    return Modems.Where(m => m.Id == id).Select(m => Record("MobileConnection", "IP", m.IP, "Phone", m.Phone, "PlanID", m.PlanId, "ActivationStatus", m.Active ? "true" : "false"));
                case "PricePlan":
                    string company = Regex.Match(filter, @"COMPANYID = (\d+)").Groups[1].Value;
                    return Plans.Where(p => company == partnerId).Select(p => Record("PricePlan", "Id", p.Key, "Name", p.Value));
                case "NetworkSegments":
                    return Segments.Select(s => Record("NetworkSegment", "IP", s[0], "Name", s[1], "OperatorName", s[2], "APN", s[3]));
            }
            throw new Exception("Unknown search table " + table);
        }

        private static XElement Record(string type, params string[] fields)
        {
            XElement record = new XElement(Ns + "PorthosBase", new XAttribute(Xsi + "type", type));
            for (int i = 0; i < fields.Length; i += 2)
            {
                record.Add(new XElement(Ns + fields[i], fields[i + 1]));
            }
            return record;
        }
    }
}
