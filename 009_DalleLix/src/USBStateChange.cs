/*
 * Runs a hidden, borderless form whose window messages are fed to a DetectUSBChange. When that
 * reports a change, a background thread lists the COM ports. For each port whose description, cut
 * at the last "(", contains the configured name, it raises OnUSBChange. Dispose aborts that thread
 * if it is still running.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using DalleLix;
using System.Threading;

namespace DalleLix
{
    public class USBStateChange : Form, IDisposable
    {
        public delegate void USBEvent();
        public event USBEvent OnUSBChange;

        private string m_USBname = string.Empty;
        private DetectUSBChange m_detectUSBChange;
        private Thread thread;
        /// <summary>
        /// With an empty name no detector is created, so WndProc forwards nothing and OnUSBChange
        /// never fires.
        /// </summary>
        public USBStateChange(string usbName)
        {
            InitializeComponent();


            if (usbName != String.Empty)
            {
                m_USBname = usbName;

                m_detectUSBChange = new DetectUSBChange();
                // Register the DriveDetector event.
                m_detectUSBChange.USBChangeOccurred += new DetectUSBChange.DriveDetectorEventHandler(OnUsbChangeOccurred);
            }
        }

        private void InitializeComponent()
        {
            this.SuspendLayout();
            this.ControlBox = false;
            this.FormBorderStyle = FormBorderStyle.None;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "USBStateChange";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.WindowState = FormWindowState.Minimized;
            this.ResumeLayout(false);
        }

        protected override void WndProc(ref Message m)
        {

            // The form's own handling runs first, and then the same message is forwarded to the
            // detector.
            base.WndProc(ref m);
            if (m_detectUSBChange != null)
            {
                m_detectUSBChange.WndProc(ref m);
            }
        }
        /// <summary>
        /// Each change starts a new MTA thread so the scan stays off the window's thread. The field
        /// keeps only the most recent thread.
        /// </summary>
        private void OnUsbChangeOccurred(object o, DriveDetectorEventArgs a)
        {
            ThreadStart threadStarter = new ThreadStart(GetUSBDevices);

            thread = new Thread(threadStarter);
            thread.SetApartmentState(ApartmentState.MTA);
            thread.Start();
        }
        /// <summary>
        /// Runs on the worker thread, so OnUSBChange handlers are called off the UI thread. The
        /// event fires once for each matching port, so a single scan can raise it several times.
        /// For example, "USB Serial Port (COM3)" is trimmed to "USB Serial Port " before the match.
        /// Any exception ends the scan silently.
        /// </summary>
        private void GetUSBDevices()
        {

            try
            {
                List<COMPortInfo> ports = COMPortInfo.GetCOMPortsInfo();

                List<string> data = new List<string>();
                foreach (COMPortInfo comPort in ports)
                {
                    string description = comPort.Description;
                    description = description.Substring(0, description.LastIndexOf("("));
                    string readout = string.Format("{0} - {1}",
                                        comPort.Name,
                                        description);
                    data.Add(readout);
                    if (description.Contains(m_USBname))
                    {
                        if (OnUSBChange != null)
                        {
                            OnUSBChange();
                        }
                    }
                }
            }
            catch (Exception)
            {
                // for now just swallow error
            }
        }

        #region IDisposable Members

        /// <summary>
        /// Declared with new, this Dispose is reached through a USBStateChange reference or through
        /// IDisposable. A call through a Form reference reaches the base Dispose instead.
        /// </summary>
        public new void Dispose()
        {
            if (thread != null)
            {
                if (thread.IsAlive)
                {
                    thread.Abort();
                }
            }
        }

        #endregion
    }
}
