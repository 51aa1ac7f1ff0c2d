// Stand-in for the CBS cloud REST service (008 RPSCloud): plain HTTP on 127.0.0.1 under
// {url}/rest/intrusion/, Basic authentication with the dealer's id and password, the routes and
// status codes CBSRESTful reads. Dealers, their licences, panels, tokens and relay sessions are kept
// in memory for the run. Usage: CloudService <port> <dealer>:<password>:<licences>[:inactive] ...
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Web.Script.Serialization;

namespace CloudService
{
    internal class Dealer
    {
        public string Password;
        public int FreeLicences;
        public bool Active;
    }

    internal class Panel
    {
        public string Dealer, FriendlyName, AccountNumber, Destination, ExpirationDate, Token, RelayProtocol;
        public bool HasValidLicense;
    }

    internal static class Program
    {
        private const int ProtocolVersion = 1;
        private static readonly Dictionary<string, Dealer> Dealers = new Dictionary<string, Dealer>();
        private static readonly SortedDictionary<string, Panel> Panels = new SortedDictionary<string, Panel>();
        private static readonly JavaScriptSerializer Json = new JavaScriptSerializer();
        private static string relayBase;

        private static void Main(string[] args)
        {
            foreach (string[] dealer in args.Skip(1).Select(a => a.Split(':')))
            {
                Dealers[dealer[0]] = new Dealer { Password = dealer[1], FreeLicences = int.Parse(dealer[2]), Active = dealer.Length < 4 };
            }
            relayBase = "ws://127.0.0.1:" + args[0] + "/relay/";
            HttpListener listener = new HttpListener();
            listener.Prefixes.Add("http://127.0.0.1:" + args[0] + "/rest/intrusion/");
            listener.Start();
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                int status;
                object reply = null;
                try
                {
                    status = Answer(context.Request, ref reply);
                }
                catch (Exception ex)
                {
                    Console.Error.WriteLine(ex);
                    status = 400;
                }
                context.Response.StatusCode = status;
                if (reply != null)
                {
                    byte[] body = Encoding.UTF8.GetBytes(Json.Serialize(reply));
                    context.Response.ContentType = "application/json";
                    context.Response.ContentLength64 = body.Length;
                    context.Response.OutputStream.Write(body, 0, body.Length);
                }
                context.Response.Close();
            }
        }

        private static int Answer(HttpListenerRequest request, ref object reply)
        {
            string[] auth = Encoding.UTF8.GetString(Convert.FromBase64String((request.Headers["Authorization"] ?? "Basic ").Substring(6))).Split(new[] { ':' }, 2);
            Dealer dealer;
            if (auth.Length < 2 || !Dealers.TryGetValue(auth[0], out dealer) || dealer.Password != auth[1])
            {
                return 401;
            }
            if (!dealer.Active)
            {
                return 424;
            }
            string[] path = request.Url.AbsolutePath.Substring("/rest/intrusion/".Length).Split('/');
            if (path[0] == "protocol_support")
            {
                // The version served is supported, the older ones are deprecated.
                int asked;
                bool known = int.TryParse(request.QueryString["protocolVersion"], out asked) && asked >= 0;
                reply = new { State = known && asked == ProtocolVersion ? "SUPPORTED" : known && asked < ProtocolVersion ? "DEPRECATED" : "UNSUPPORTED" };
                return 200;
            }
            if (path[0] != "v" + ProtocolVersion || path.Length < 2)
            {
                return 404;
            }
            if (path[1] == "user_evaluator")
            {
                return 204;
            }
            if (path[1] != "panels")
            {
                return 404;
            }
            if (path.Length == 2)
            {
                return ListPanels(auth[0], request, ref reply);
            }
            Panel panel;
            Panels.TryGetValue(path[2], out panel);
            if (panel != null && panel.Dealer != auth[0])
            {
                return 403;
            }
            if (path.Length == 3 && request.HttpMethod == "PUT")
            {
                return UpdatePanel(path[2], panel, auth[0], dealer, Read<Dictionary<string, object>>(request));
            }
            if (panel == null)
            {
                return 404;
            }
            string action = path.Length > 3 ? path[3] : "";
            switch (request.HttpMethod + " " + action)
            {
                case "GET ":
                    reply = Detail(path[2], panel);
                    return 200;
                case "POST connections":
                    return Connect(path[2], panel, (string)Read<Dictionary<string, object>>(request)["relayProtocol"], ref reply);
                case "POST token":
                    panel.Token = Guid.NewGuid().ToString("N");
                    reply = new { token = panel.Token };
                    return 201;
                case "DELETE token":
                    // The token ends the panel's relay session with it.
                    panel.Token = null;
                    panel.RelayProtocol = null;
                    return 204;
            }
            return 404;
        }

        private static int ListPanels(string dealer, HttpListenerRequest request, ref object reply)
        {
            int first = int.Parse(request.QueryString["firstResult"] ?? "0");
            int max = int.Parse(request.QueryString["maxResult"] ?? "50");
            List<KeyValuePair<string, Panel>> own = Panels.Where(p => p.Value.Dealer == dealer).ToList();
            reply = new
            {
                properties = new { hasNext = first + max < own.Count },
                panels = own.Skip(first).Take(max).Select(p => Detail(p.Key, p.Value)).ToList(),
            };
            return 200;
        }

        // Registers the panel or changes it; hasValidLicense takes a licence from the dealer's
        // (412 when none is free) or gives it back.
        private static int UpdatePanel(string id, Panel panel, string dealerName, Dealer dealer, Dictionary<string, object> update)
        {
            bool wanted = (bool)update["hasValidLicense"];
            bool held = panel != null && panel.HasValidLicense;
            if (wanted && !held && dealer.FreeLicences == 0)
            {
                return 412;
            }
            panel = panel ?? (Panels[id] = new Panel { Dealer = dealerName });
            panel.FriendlyName = (string)update["friendlyName"];
            panel.AccountNumber = (string)update["accountNumber"];
            panel.Destination = (string)update["destination"];
            if (wanted != held)
            {
                dealer.FreeLicences += wanted ? -1 : 1;
                panel.HasValidLicense = wanted;
                panel.ExpirationDate = wanted ? DateTime.UtcNow.AddYears(1).ToString("yyyy-MM-dd") : null;
                panel.RelayProtocol = wanted ? panel.RelayProtocol : null;
            }
            return 204;
        }

        // Opens the panel's relay session for the protocol asked; 409 while it is open for the other.
        private static int Connect(string id, Panel panel, string protocol, ref object reply)
        {
            if (!panel.HasValidLicense)
            {
                return 412;
            }
            if (protocol != "RPS" && protocol != "Mode2")
            {
                return 400;
            }
            if (panel.RelayProtocol != null && panel.RelayProtocol != protocol)
            {
                return 409;
            }
            panel.RelayProtocol = protocol;
            reply = new { relayAddress = relayBase + protocol + "/" + id };
            return 200;
        }

        private static object Detail(string id, Panel panel)
        {
            return new
            {
                panelID = id,
                friendlyName = panel.FriendlyName,
                accountNumber = panel.AccountNumber,
                destination = panel.Destination,
                hasValidLicense = panel.HasValidLicense ? "true" : "false",
                connected = panel.RelayProtocol != null ? "true" : "false",
                expirationDate = panel.ExpirationDate,
            };
        }

        private static T Read<T>(HttpListenerRequest request)
        {
            using (StreamReader reader = new StreamReader(request.InputStream, Encoding.UTF8))
            {
                return Json.Deserialize<T>(reader.ReadToEnd());
            }
        }
    }
}
