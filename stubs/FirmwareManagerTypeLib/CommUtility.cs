// Stand-in for the main application's panel link (its ICommUtility) and for the panel behind it.
// The panel's state is given as name=value arguments of the run (the public fields below, e.g.
// PanelType=76 Armed=true AuthRefusals=2 Module=B426:1.0.0 ModuleResult=fail CorruptByte=10).
// Requests are answered through IFirmwareUpdate.UpdateStatus, posted to the wizard's (UI) thread;
// what the link does is printed and kept in Log.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using BRATEZA.GlobalSettings;

namespace FirmwareManagerTypeLib
{
    public class CommUtility : ICommUtility
    {
        public int PanelType = 74;
        public string Revision = "2.1.0";
        public string Hardware = "3.0";
        public bool AcFail, MissingBattery, LowBattery, Armed;
        public int AuthRefusals;
        public bool InSync = true;
        /// <summary>The module on the panel's bus, "type:version" ("" for none).</summary>
        public string Module = "";
        /// <summary>How the panel's module update ends: success, fail or disconnect.</summary>
        public string ModuleResult = "success";
        public int DisconnectMinutes = 5;
        /// <summary>A received byte the link corrupts (-1: none).</summary>
        public int CorruptByte = -1;
        public readonly List<string> Log = new List<string>();

        private IFirmwareUpdate m_oWizard;
        private Control m_oInvoker;
        private byte[] m_abSent = new byte[0];
        private readonly List<byte> m_abReceived = new List<byte>();
        private string m_sModuleFile;

        public CommUtility(IEnumerable<string> aState)
        {
            foreach (string[] aItem in aState.Select(s => s.Split(new[] { '=' }, 2)))
            {
                FieldInfo oField = GetType().GetField(aItem[0], BindingFlags.Public | BindingFlags.Instance | BindingFlags.IgnoreCase);
                if (oField == null || aItem.Length < 2)
                {
                    throw new ArgumentException("panel state: " + string.Join("=", aItem));
                }
                oField.SetValue(this, Convert.ChangeType(aItem[1], oField.FieldType, CultureInfo.InvariantCulture));
            }
        }

        private void Say(string sLine)
        {
            lock (Log)
            {
                Log.Add(sLine);
            }
            Console.WriteLine("panel link: " + sLine);
        }

        private void Notify(IFirmwareUpdate.NotifyStatus eStatus, string sMessage, int iValue, params bool[] aResult)
        {
            bool[] aFlags = new bool[4];
            aResult.CopyTo(aFlags, 0);
            m_oInvoker.BeginInvoke((MethodInvoker)(() => m_oWizard.UpdateStatus(eStatus, sMessage, ref aFlags, ref iValue)));
        }

        public void setWizardObject(IFirmwareUpdate wizard)
        {
            m_oWizard = wizard;
            // Replies go to the wizard's thread through a control made on it.
            m_oInvoker = new Control();
            m_oInvoker.CreateControl();
        }

        public object getPanelType() => PanelType;
        public string getPanelRevision() => Revision;
        public string getHardwareRevision() => Hardware;

        public void getPanelStatus()
        {
            Say($"panel status: AC fail {AcFail}, missing battery {MissingBattery}, low battery {LowBattery}");
            Notify(IFirmwareUpdate.NotifyStatus.checkPanelStatus, "", 0, AcFail, MissingBattery, LowBattery);
        }

        public void getAreaStatus()
        {
            Say("area status: armed " + Armed);
            Notify(IFirmwareUpdate.NotifyStatus.checkAreaStatus, "", 0, Armed);
        }

        public void ReqOnsiteAuth() => Say("on-site firmware authorisation requested");

        public void IsOnsiteAuthGranted()
        {
            bool bGranted = AuthRefusals <= 0;
            AuthRefusals--;
            Say("on-site authorisation granted: " + bGranted);
            Notify(IFirmwareUpdate.NotifyStatus.checkOnSiteAuth, "", 0, bGranted);
        }

        public void checkPanelSync()
        {
            Say("panel in sync: " + InSync);
            Notify(IFirmwareUpdate.NotifyStatus.checkPanelSync, "", 0, InSync);
        }

        /// <summary>
        /// details: module type, firmware Version, HWMin, HWMax. Configured when a module of that type
        /// is on the bus at another version.
        /// </summary>
        public void IsModuleConfigured(ArrayList details)
        {
            string[] aModule = Module.Split(':');
            bool bConfigured = aModule[0] == (string)details[0] && aModule.Length > 1 && new Version(aModule[1]) != (Version)details[1];
            m_sModuleFile = details[0] + ":" + details[1];
            Say($"module {details[0]} {details[1]} (hardware {details[2]} to {details[3]}): on the bus as {Module}, configured {bConfigured}");
            Notify(IFirmwareUpdate.NotifyStatus.isModuleConfigured, "", 0, bConfigured);
        }

        /// <summary>
        /// Sends the image from offset in 225-byte packets; the panel acknowledges each one, the last
        /// one ends the transfer.
        /// </summary>
        public void sendPayload(int offset, ref byte[] payload)
        {
            m_abSent = payload;
            m_abReceived.Clear();
            int iPackets = (payload.Length - offset + 224) / 225;
            for (int i = 0; i < iPackets; i++)
            {
                byte[] abPacket = payload.Skip(offset + 225 * i).Take(225).ToArray();
                foreach (byte b in abPacket)
                {
                    m_abReceived.Add(m_abReceived.Count == CorruptByte ? (byte)~b : b);
                }
                Say($"packet {i + 1} of {iPackets}: {abPacket.Length} bytes");
                Notify(IFirmwareUpdate.NotifyStatus.SendPayload, "", 0, true, i == iPackets - 1);
            }
        }

        /// <summary>
        /// The panel's CRC over the bytes it received against the link's over the bytes it sent, both
        /// filled to length with 0xFF.
        /// </summary>
        public void compareCRC(int length)
        {
            Func<IEnumerable<byte>, string> crc = bytes => BitConverter.ToString(CUtility.GetCRC(bytes.Concat(Enumerable.Repeat((byte)0xFF, Math.Max(0, length - bytes.Count()))).Take(length).ToArray()));
            string sPanel = crc(m_abReceived), sSent = crc(m_abSent);
            Say($"CRC over {length} bytes: panel {sPanel}, sent {sSent}");
            Notify(IFirmwareUpdate.NotifyStatus.CompareCRC, "", 0, true, sPanel == sSent);
        }

        public void ApplyModuleFirmware()
        {
            Say("module firmware applied: " + ModuleResult);
            for (int i = 0; i <= 100; i += 25)
            {
                Notify(IFirmwareUpdate.NotifyStatus.ModuleUpdateProgress, "", i);
            }
            if (ModuleResult == "success")
            {
                Module = m_sModuleFile;
            }
            Notify(IFirmwareUpdate.NotifyStatus.PanelComplete, DisconnectMinutes.ToString(), 100, false, ModuleResult == "fail", ModuleResult == "success", ModuleResult == "disconnect");
        }

        public void rebootPanel(bool reconnect) => Say("panel reboot, reconnect afterwards: " + reconnect);
        public void cancelOperation() => Say("operation cancelled");
        public void DisconnectForModuleUpdate() => Say("disconnected for the module update");
        public void WriteToActivity(string activity) => Say("activity: " + activity);
        public void reconnectToPanel() => Say("reconnecting to the panel");
        public void DisconnectFromPanel() => Say("disconnected from the panel");
        public void ReloadAfterAutoUpgrdae(bool upgraded) => Say("account reloaded after the automatic upgrade: " + upgraded);
    }
}
