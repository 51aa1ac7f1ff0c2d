using System.Collections.Generic;

namespace DalleLix
{
    /// <summary>
    /// A COM port present on the system and its device description, e.g. "COM3" and
    /// "USB Serial Device (COM3)", as USBStateChange lists them after a device change.
    /// </summary>
    public class COMPortInfo
    {
        public string Name { get; set; }
        public string Description { get; set; }

        /// <summary>
        /// The present ports that the USB device entries of the registry name, each with its
        /// friendly name (the same scan GetUSBPortNumber uses).
        /// </summary>
        public static List<COMPortInfo> GetCOMPortsInfo()
        {
            List<COMPortInfo> ports = new List<COMPortInfo>();
            foreach (KeyValuePair<string, string> port in new GetUSBPortNumber().BuildPortNameHash(System.IO.Ports.SerialPort.GetPortNames()))
            {
                ports.Add(new COMPortInfo { Name = port.Key, Description = port.Value });
            }
            return ports;
        }
    }
}
