using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.IO.Ports;
using Microsoft.Win32;

namespace DalleLix
{
    /// <summary>
    /// Finds a USB panel's COM port number by matching registry FriendlyName values against known
    /// name fragments.
    /// </summary>
    public class GetUSBPortNumber
    {
        /// <summary>
        /// These are substrings matched with IndexOf, so an entry matches any friendly name that
        /// contains it.
        /// </summary>
        private string[] US1APanelFriendlyPortNames = 
        {
            "US1A Application",
        };
       
        private string[] US1BPanelFriendlyPortNames = 
        {
            "USB, RPS to Ixdalin ST-IN CP",
            "US1B Bootloader",
        };

        private USBPanelType m_panelType;
        public USBPanelType PanelType
        {
            get { return m_panelType; } 
            set { m_panelType = value; } 
        }

        public int GetCOMMPort()
        {
            int retValue = GetCOMMPort(m_panelType);
            return retValue;            
        }

        //
        // Public facing method
        //
        public int GetCOMMPort(USBPanelType panelType)
        {
            int retValue = -1;            
            // First build a hashmap of all the ports that show up that are in the system registry.
            Dictionary<string, string> portnameMap = BuildPortNameHash(SerialPort.GetPortNames());                        

            string[] friendly_port_names = null;
            // Then look for a friendly port name "USB" as shown in this device's device description like
            // "USB-RPS to Ixdalin ST-IN"
            // "US1B Bootloader"
            if (panelType == USBPanelType.US1B)
                friendly_port_names = US1BPanelFriendlyPortNames;
            else if (panelType == USBPanelType.US1A)
                friendly_port_names = US1APanelFriendlyPortNames;

            foreach (KeyValuePair<string, string> kvp in portnameMap)
            {
                foreach (string portName in friendly_port_names)
                {
                    // Some times the registry entry may not have the associated Friendly name. Hence check for not -1 instead of != 0
                    if (kvp.Value.IndexOf(portName) != -1)
                    {
                        // Takes the first run of digits in the port name, so "COM12" gives 12.
                        Match match = Regex.Match(kvp.Key, @"[0-9]+");
                        // If the port name has no digits, TryParse fails and the result becomes 0
                        // rather than -1.
                        bool parsedOk = Int32.TryParse(match.Value, out retValue);                                               
                        break;
                    }
                }
            }            
            
            return retValue;
        }
        //
        // Build portname hash map
        //
        internal Dictionary<string, string> BuildPortNameHash(string[] portsToMap)
        {
            Dictionary<string, string> targetMap = new Dictionary<string, string>();
            // Mine the registry, starting HKLM\SYSTEM\CurrentControlSet\Enum\USB" and cycle recursively through the sub_keys under it
            MineRegistryForPortName("SYSTEM\\CurrentControlSet\\Enum\\USB", targetMap, portsToMap);
            return targetMap;
        }

        //
        // Mine the registry, starting HKLM\SYSTEM\CurrentControlSet\Enum\USB" and cycle recursively through the sub_keys under it
        // 
        void MineRegistryForPortName(string startKeyPath, Dictionary<string, string> targetMap, string[] portsToMap)
        {
            // No need to continue if ports match found
            if (targetMap.Count >= portsToMap.Length) { return; }
         
            using (RegistryKey HKLM = Microsoft.Win32.Registry.LocalMachine)
            {
                try
                {
                    using (RegistryKey startKey = HKLM.OpenSubKey(startKeyPath))
                    {
                        // Get all the values
                        string[] subkeynames = startKey.GetSubKeyNames();
                        // If we have reached a reg key like HKLM\SYSTEM\ControlSet002\Enum\USB\VID_1774&PID_1001\None\0000\Device Parameters
                        if (arrayContains(subkeynames, "Device Parameters") && (startKeyPath != "SYSTEM\\CurrentControlSet\\Enum"))
                        {
                            object portOb = Microsoft.Win32.Registry.GetValue(@"HKEY_LOCAL_MACHINE\" + startKeyPath + "\\Device Parameters", "PortName", null);
                            // Ports not present on the system are skipped, so registry entries for
                            // unplugged devices stay out of the map.
                            if (portOb == null || !arrayContains(portsToMap, portOb.ToString())) { return; }
                            // we have one of the ports we're looking for
                            // now look for the friendly name that windows associates with the port.
                            // FriendlyName gets us there
                            object friendlyOb = Microsoft.Win32.Registry.GetValue(@"HKEY_LOCAL_MACHINE\" + startKeyPath, "FriendlyName", null);
                            string friendlyName = "N/A";
                            if (friendlyOb != null)
                            {
                                friendlyName = friendlyOb.ToString();
                            }
                            // Adds the port to the name if it is missing, so "US1B Bootloader" on
                            // COM5 becomes "US1B Bootloader (COM5)".
                            if (!friendlyName.Contains(portOb.ToString()))
                            {
                                friendlyName = string.Format("{0} ({1})", friendlyName, portOb);
                            }
                            // The indexer overwrites, so a port found under two device keys keeps
                            // the last friendly name instead of throwing on a duplicate key.
                            targetMap[portOb.ToString()] = friendlyName;
                        } // end if on the base key we're looking for
                        else
                        {
                            // Keep recursively mining the Registry like UDisk for a USB serial port on an active USB port
                            foreach (string skn in subkeynames)
                            {
                                MineRegistryForPortName(startKeyPath + "\\" + skn, targetMap, portsToMap);
                            }
                        }
                    }
                }
                catch (System.Exception)
                {
                    System.Console.WriteLine(@"Error accessing key '{0}'.. Skipping..", startKeyPath);
                }
            }
        }
        
        //
        // Helper method
        // Using IndexOf(stringToBeFound) instead of a foolproof Equals() or Contains() method, because i have seen
        // .Equals() and .Contains() fail at times. But .IndexOf() has never failed. Hence using the reliable.
        //
        bool arrayContains(string[] arrStrings, string stringToFind)
        {
            bool retValue = false;
            foreach(string str in arrStrings)
            {
                // Registry key names are case-insensitive (Mono's registry keeps them in lower case).
                if (str.IndexOf(stringToFind, StringComparison.OrdinalIgnoreCase) != -1)
                {                    
                    retValue = true;
                    break;
                }
            }            
            return retValue;
        }
    }
}
